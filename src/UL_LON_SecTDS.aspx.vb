' Declares the state and control references of an ASP.NET Web Forms page class. It has no methods,
' so every member is a field. The plain Dim fields start as Nothing or False. ASP.NET builds a new
' page instance for each request, so these fields keep nothing between postbacks unless code
' stores them elsewhere. The Protected WithEvents fields are set by the framework from controls in
' the page markup whose IDs match the field names, and WithEvents lets methods of this class
' handle their events through Handles clauses.
Imports System.Collections.ObjectModel
Imports TTDataAccess
Imports WELNONOFRW.FRW
Imports WELNONO.FRW
Imports WELNONO.ColP
Imports System
Imports System.Data
Imports System.Xml
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.UI
Imports System.Web
Imports WELNONO.DAL_WELNONO
Imports System.Text
Imports System.Math
Imports WELNONO.WELNONOCommon
Imports System.Configuration.ConfigurationManager
Imports WELNONO.OM_Loans
Imports DAL_LOANS
Partial Public Class UL_LON_SecTDS
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    ''' <summary>
    ''' Dim at class level makes these fields Private. Being String, each holds Nothing until it is
    ''' assigned.
    ''' </summary>
    Dim strlang As String
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String
    ''' <summary>
    ''' Only the reference is declared and no DataSet is created, so reading its tables before an
    ''' assignment throws a NullReferenceException.
    ''' </summary>
    Dim dsFlds As DataSet

    ''' <summary>
    ''' The empty parentheses declare an unsized array of VB Collection objects. It stays Nothing
    ''' until a ReDim or an assignment gives it bounds. The array indexes from 0, while each
    ''' Collection inside it indexes from 1.
    ''' </summary>
    Dim ColnEntVar() As Collection
    Dim StrScrType As String

    ''' <summary>
    ''' A Boolean field defaults to False, and it starts at False again on every request because
    ''' each request gets a fresh page instance.
    ''' </summary>
    Dim IsChildPage As Boolean

    Dim ActionTag As String



    ''' <summary>
    ''' An HTML server control field is set only when the markup has a runat="server" element with
    ''' the same ID; a field with no match stays Nothing.
    ''' </summary>
    Protected WithEvents btnChildMnu As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnParent As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnClose As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHome As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnLogout As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnExit As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHelp As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnGetIt As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Xml web controls render XML content into the page and are bound by ID like the controls
    ''' above.
    ''' </summary>
    Protected WithEvents Xml1 As System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As System.Web.UI.WebControls.Xml
    Protected WithEvents msgvalue As System.Web.UI.WebControls.Label
    Protected WithEvents btnGHUHidden As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Hidden inputs carry their Value through the form post, so unlike the Dim fields they can
    ''' hold data from one request to the next.
    ''' </summary>
    Protected WithEvents HDNCommon As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnPageQryStrVal As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScrType As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgvalue As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnHdnErrMsg As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents txtGetIt As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents btnToolHidden As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents ToolTxt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents PrevToolTxt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgTxt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnMenuID As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScreenID As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Hdnxml As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdndt As System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Label and table-cell references; text given to them is written into the rendered HTML of the
    ''' response.
    ''' </summary>
    Protected WithEvents LBLCmpName As System.Web.UI.WebControls.Label
    Protected WithEvents tdMenuPath As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdBankName As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdPrdDesc As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdBusDt As System.Web.UI.HtmlControls.HtmlTableCell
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
    ''' <summary>
    ''' Buttons declared WithEvents so their ServerClick events can be handled in this class.
    ''' </summary>
    Protected WithEvents BTNADDRESS As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BTNInterestParameter As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BTNInterestRate As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BTNRepaymentCalc As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BTNRepaymentSch As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' For a DropDownList, the chosen item comes back on postback through SelectedValue or
    ''' SelectedIndex, and SelectedIndex is -1 when the list has no items.
    ''' </summary>
    Protected WithEvents CBOCyID As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOIntVariance As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOSanctnAuth As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOSplRateID As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOMortBy As System.Web.UI.WebControls.DropDownList
    ''' <summary>
    ''' A CheckBox has a single Checked flag, while a CheckBoxList can have several items selected
    ''' at once, each read through its Selected property.
    ''' </summary>
    Protected WithEvents CHKAcctLevelAdd As System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHKWhetherRepatriate As System.Web.UI.WebControls.CheckBox
    Protected WithEvents CKLChargeId As System.Web.UI.WebControls.CheckBoxList
    ''' <summary>
    ''' The entered text of a TextBox server control is read back from its Text property after a
    ''' postback.
    ''' </summary>
    Protected WithEvents DLBLPrdID As System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTAcctID As System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTAppRegNo As System.Web.UI.WebControls.TextBox

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

#End Region


End Class
