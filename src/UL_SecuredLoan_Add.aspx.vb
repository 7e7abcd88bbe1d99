' Code-behind for an ASP.NET Web Forms page that inherits System.Web.UI.Page and declares its
' server controls as Protected WithEvents fields: HTML buttons and hidden inputs, Xml controls,
' labels, table cells, drop-down lists, check boxes, a check box list and text boxes. Below them
' are private fields for strings, an XML schema string, a DataSet, an array of VB Collection
' objects, a screen type, a child-page flag and an action tag. Some Imports name classes rather
' than namespaces, such as clsWELNONO and ClsFormSearch. In VB that brings their shared members
' into scope, so code can call them without a class prefix.
Imports System.Web
Imports System.Xml
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports TTDataAccess.ExceptionManager
Imports TTDataAccess.DBMgr
Imports TTDateWeb.TTControl.TTDateWeb
Imports WELNONO.DAL_WELNONO.clsWELNONO
Imports WELNONO.OM_MainPage
Imports WELNONO.OM_Loans
Imports WELNONO.OM_LOANS.OM_Common
Imports WELNONO.OM_LOANS.OM_Common.ClsFormSearch
Imports WELNONO.OM_LOANS.OM_ChartAcct
Imports DAL_SAMCommon


Partial Public Class UL_SecuredLoan_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Protected WithEvents lets event handlers attach to these controls through Handles clauses.
    ''' ASP.NET binds each field to the server control in the markup whose id matches the field
    ''' name, so renaming a field without changing that id leaves it Nothing at run time.
    ''' </summary>
    Protected WithEvents btnChildMnu As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnParent As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnClose As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHome As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnLogout As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnExit As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHelp As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnGetIt As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' An Xml control writes an XML document or string into the page output at its place in the
    ''' markup, and can first transform it with an XSLT file.
    ''' </summary>
    Protected WithEvents Xml1 As Global.System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As Global.System.Web.UI.WebControls.Xml
    Protected WithEvents msgvalue As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnGHUHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' HtmlInputHidden values are posted back with the form. Script in the browser can write to
    ''' them, and server code reads the new Value on the next request.
    ''' </summary>
    Protected WithEvents HDNCommon As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnPageQryStrVal As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScrType As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgvalue As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnHdnErrMsg As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents txtGetIt As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents btnToolHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents ToolTxt As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents PrevToolTxt As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgTxt As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnMenuID As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScreenID As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Hdnxml As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdndt As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents LBLCmpName As Global.System.Web.UI.WebControls.Label
    Protected WithEvents tdMenuPath As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdBankName As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdPrdDesc As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdBusDt As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbModifiedBy As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbModifiedDate As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbRecStatus As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbRecModifiedStatus As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbUsrPnl As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbDatePnl As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbOprTag As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbProcess As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HdnStrTag As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_HDU_PK_ID As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnDynTlBrChange As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_URL As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNDisableAll As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents BTNADDRESS As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BTNInterestParameter As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BTNInterestRate As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BTNRepaymentCalc As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BTNRepaymentSch As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' When view state is on, DropDownList items and the selected entry persist across postbacks. A
    ''' list filled on the first load therefore still holds its items after a postback without being
    ''' filled again.
    ''' </summary>
    Protected WithEvents CBOCyID As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOIntVariance As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOSanctnAuth As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOSplRateID As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOMortBy As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CHKAcctLevelAdd As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHKWhetherRepatriate As Global.System.Web.UI.WebControls.CheckBox
    ''' <summary>
    ''' A CheckBoxList allows several items to be ticked at once. Code finds the ticked ones by
    ''' looping over Items and testing each item's Selected property, because SelectedValue returns
    ''' only the first selected item.
    ''' </summary>
    Protected WithEvents CKLChargeId As Global.System.Web.UI.WebControls.CheckBoxList
    Protected WithEvents DLBLPrdID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTAcctID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LTXTGN_LoanInformation As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_AccountInformation As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_InterestInformation As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_RepaymentInformation As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_RemarkInformation As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' HtmlGenericControl wraps an element such as a div that is marked runat=server. Setting
    ''' Visible to False stops the element from rendering at all, while its Style collection can
    ''' hide it and still send it to the browser.
    ''' </summary>
    Protected WithEvents divDet As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents VCBOSanctnAuth As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTSecId As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPropId As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTSecVal As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTSecId As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTPropId As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTSecVal As Global.System.Web.UI.WebControls.Label

#Region " Web Form Designer Generated Code "
    Private designerPlaceholderDeclaration As System.Object
#End Region

    'Private variables for the Add and Modify functions
    ''' <summary>
    ''' ASP.NET creates a new page instance for every request. These fields and the ones below
    ''' therefore start empty on each postback, and anything needed across postbacks has to travel
    ''' in hidden inputs, view state or session. Dim at class level is Private, the same as the
    ''' Private declarations mixed in here.
    ''' </summary>
    Dim strlang As String
    Private StrRtnErrMsg As String
    Private StrXmlCaption As String
    Private StrDetXmlSchema As String
    ''' <summary>
    ''' DataSet and object fields such as dsFlds, dsXML, ObjWELNONO and objOMan are Nothing on
    ''' every request until they are assigned.
    ''' </summary>
    Private dsFlds As DataSet
    ''' <summary>
    ''' This array of Microsoft.VisualBasic.Collection is declared without bounds, so it stays
    ''' Nothing until ReDim or an assignment gives it a size. Each Collection in it indexes from 1,
    ''' not 0, and reading a key that is not present raises an exception.
    ''' </summary>
    Private ColnEntVar() As Collection
    Private StrScrType As String
    ''' <summary>
    ''' This Boolean starts as False on each request, so code must set it again during any request
    ''' that relies on it.
    ''' </summary>
    Private IsChildPage As Boolean
    Private ActionTag As String

End Class
