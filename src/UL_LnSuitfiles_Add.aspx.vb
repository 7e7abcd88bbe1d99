' Declares the typed control fields and a few string fields for a page class that derives from
' System.Web.UI.Page. ASP.NET binds each Protected WithEvents field to the markup control whose ID
' matches its name, so handlers written with Handles on these fields are attached once that
' control is assigned. No code in this part of the class reads or writes any of them. The fields
' give the rest of the class typed access to the controls. Hidden inputs carry values between
' browser and server on every postback, while the plain Dim fields start as Nothing on each
' request because every request creates a new page instance.
Imports TTDataAccess
Imports System.Exception
Imports System
Imports System.Data
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml
Imports System.Text
Imports System.Data.SqlClient
Imports WELNONOFRW.FRW
Imports TTtext.FRW
Imports TTDateWeb.TTControl
Imports WELNONOFRW.FRW.TTDynamicControl
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONO.OM.TTMainPage
Imports WELNONO.OM.WorkFlow
Imports WELNONO.OM_Loans


Partial Class UL_LnSuitfiles_Add
    Inherits System.Web.UI.Page


#Region "PAGE CONTROLS DECLARATION"

    ''' <summary>
    ''' Each field is matched to the markup by ID. If a field is renamed without changing the
    ''' control ID, the field stays Nothing at run time and any use of it throws a
    ''' NullReferenceException.
    ''' </summary>
    Protected WithEvents btnChildMnu As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnParent As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnClose As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHome As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnLogout As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnExit As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHelp As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Xml web controls write an XML document into the page output, optionally passed through an
    ''' XSLT transform.
    ''' </summary>
    Protected WithEvents Xml1 As System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As System.Web.UI.WebControls.Xml
    Protected WithEvents msgvalue As System.Web.UI.WebControls.Label
    Protected WithEvents btnGHUHidden As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' The browser posts hidden inputs back with the form, and their Value is read from that posted
    ''' data. This lets them keep state on the client between postbacks, which the server fields
    ''' below cannot do.
    ''' </summary>
    Protected WithEvents HDNCommon As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgvalue As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnHdnErrMsg As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnToolHidden As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents PrevToolTxt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgTxt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnMenuID As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScreenID As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdndt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents LBLCmpName As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' HtmlTableCell fields let server code set the text or inner HTML of these header cells before
    ''' the page renders.
    ''' </summary>
    Protected WithEvents tdMenuPath As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdBankName As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdPrdDesc As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdBusDt As System.Web.UI.HtmlControls.HtmlTableCell
    ''' <summary>
    ''' These status bar cells work the same way as the header cells: their content is set on the
    ''' server for each response.
    ''' </summary>
    Protected WithEvents sbModifiedBy As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbModifiedDate As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbRecStatus As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbRecModifiedStatus As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbUsrPnl As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbDatePnl As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbOprTag As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbProcess As System.Web.UI.WebControls.Label
    Protected WithEvents HdnStrTag As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_HDU_PK_ID As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnDynTlBrChange As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_URL As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNDisableAll As System.Web.UI.HtmlControls.HtmlInputHidden

    Protected WithEvents BTNADDRESS As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BTNInterestParameter As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BTNInterestRate As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BTNRepaymentCalc As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BTNRepaymentSch As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' A drop-down's selected value comes back from the posted form. Its item list survives a
    ''' postback only through view state or by being filled again.
    ''' </summary>
    Protected WithEvents CBOCyID As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOIntVariance As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOSanctnAuth As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOSplRateID As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOMortBy As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CHKAcctLevelAdd As System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHKWhetherRepatriate As System.Web.UI.WebControls.CheckBox
    Protected WithEvents CKLChargeId As System.Web.UI.WebControls.CheckBoxList
    Protected WithEvents DTXTPrdID As System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTAcctID As System.Web.UI.WebControls.TextBox

    Protected WithEvents DTXTAppRegNo As System.Web.UI.WebControls.TextBox



    '---------------------------- DETAIL CONTROLS DECLARATION ----------------------'

    Protected WithEvents VCBOSanctnAuth As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Labels render as span elements. Text set on the server is kept across postbacks through view
    ''' state when it is enabled.
    ''' </summary>
    Protected WithEvents LTXTSecId As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPropId As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTSecVal As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTSecId As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTPropId As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTSecVal As System.Web.UI.WebControls.Label

    ''' <summary>
    ''' These fields are typed as the imported TTDateWeb and TTtext controls. The markup must
    ''' therefore declare controls of exactly these types for ASP.NET to bind them.
    ''' </summary>
    Protected WithEvents TTnextdt As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents txtsuitnum As TTtext.FRW.TTtext
    Protected WithEvents txtpresentstat As TTtext.FRW.TTtext
#End Region

#Region "COMMON DECLARATION"
    Private designerPlaceholderDeclaration As System.Object
    ''' <summary>
    ''' A class-level Dim defaults to Private. Like ActionTag, it resets on every request, so a
    ''' value needed across postbacks must be set again or kept in a hidden input.
    ''' </summary>
    Dim StrXmlCaption As String

    Dim ActionTag As String
#End Region

End Class
