' Declares, for an ASP.NET Web Forms page, one Protected WithEvents field per server control that
' code can reach, plus a few private working fields for text, a DataSet and an array of
' collections. Because the class is Partial, these declarations merge with every other Partial
' declaration of UL_SecuredLoan_View into one type, so methods declared anywhere in it use these
' fields directly. The page object, and so every field here, lives for one request only, so state
' that must survive a postback has to travel through hidden inputs or other persisted storage
' rather than through the Dim fields.
Imports System.Web.UI
Imports System.Web
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports WELNONOFRW
Imports WELNONO.Utilities
Imports System.Web.HttpServerUtility
Imports System.Data.OleDb
Imports WELNONOFRW.FRW.TTAuditTrail

Partial Public Class UL_SecuredLoan_View
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Protected lets the page class that ASP.NET generates from the markup, which inherits this
    ''' one, assign to each field the control whose ID matches its name. If a field is renamed
    ''' without changing that ID, the field stays Nothing at run time. WithEvents lets methods bind
    ''' to a control's events with a Handles clause, and reassigning the field moves those handlers
    ''' to the new object.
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
    ''' An Xml control writes an XML document, or the result of applying an XSLT transform to it,
    ''' straight into the page output.
    ''' </summary>
    Protected WithEvents Xml1 As Global.System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As Global.System.Web.UI.WebControls.Xml
    Protected WithEvents msgvalue As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnGHUHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Hidden inputs are posted back with the form, so their Value is how client script and server
    ''' code pass text to each other across postbacks. Whatever is put here can also be read in the
    ''' page source.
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
    ''' <summary>
    ''' Server-side table cells let code set a cell's content on each request. InnerText is
    ''' HTML-encoded, while InnerHtml is written out as given.
    ''' </summary>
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
    ''' When view state is enabled, DropDownList and CheckBoxList keep their items and selection
    ''' across postbacks. Rebinding them on every request therefore discards the user's choice
    ''' unless it is done only when IsPostBack is False.
    ''' </summary>
    Protected WithEvents CBOIntVariance As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOSanctnAuth As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOSplRateID As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CHKAcctLevelAdd As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHKWhetherRepatriate As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CKLChargeId As Global.System.Web.UI.WebControls.CheckBoxList
    ''' <summary>
    ''' A TextBox takes its Text from the posted form data on postback, except when ReadOnly is
    ''' True. In that case the server ignores the posted value and keeps what view state or code
    ''' set.
    ''' </summary>
    Protected WithEvents DLBLPrdID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTAcctID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTBrID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DVLBAppRegNo As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DVLBCusBrID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DVLBCusID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LVLBValueDt As Global.System.Web.UI.WebControls.Label
    Protected WithEvents MULRemarks As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' An HtmlInputButton raises ServerClick on the server only when the form posts back because of
    ''' it.
    ''' </summary>
    Protected WithEvents TTFTXTAcctID As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTBrID As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' These three fields are declared as TTtext rather than TextBox, so code must use that type's
    ''' own members rather than the TextBox members used by the fields around them.
    ''' </summary>
    Protected WithEvents TXTAcctID As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTBrID As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTLSONO As Global.TTtext.FRW.TTtext
    Protected WithEvents VBTNADDRESS As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VLBAlterAcctID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBAppliedAmt As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBAppRegNo As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBBalanceDays As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBCusBrID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBCusID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBCyID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBDOB As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBEmpDgnCd As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBExpiryDt As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBFirstMonInst As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBInstallmentAmount As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBIntVarRate As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBLnAmt As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBMemFatHusLName As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBMemId As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBMemLName As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBMoratoriumMonth As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBOpeningDt As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBPurpofLn As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBRepayStDt As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBRestMonthInst As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBSanctionAmt As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBSanctionBy As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBSanctionDt As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBSectorCode As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBSurType As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBTenureDays As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBTenureMonths As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBTotEligibleAmt As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBValueDt As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VTXTAcctID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTBrID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPGCaption As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_CustomerInformation As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_LoanInformation As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_AccountInformation As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_InterestInformation As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_RepaymentInformation As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_RemarkInformation As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Setting Visible to False on a generic container removes it and all its children from the
    ''' rendered HTML. Hiding it through its Style collection instead still sends the markup to the
    ''' browser.
    ''' </summary>
    Protected WithEvents divDet As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' Class-level Dim fields are Private and start as Nothing or False on every request, because
    ''' ASP.NET creates a new page object for each request.
    ''' </summary>
    Dim strlang As String
    Dim StrRtnErrMsg As String
    Dim StrDetXmlSchema As String
    Dim StrXmlCaption As String
    ''' <summary>
    ''' Stays Nothing until a DataSet is assigned to it, so reading its Tables before that throws a
    ''' NullReferenceException.
    ''' </summary>
    Dim dsFlds As DataSet
    ''' <summary>
    ''' The array itself is Nothing until ReDim sizes it, and each slot is Nothing until a New
    ''' Collection is stored in it. Collection items are indexed from 1, not 0, so an index of 0
    ''' throws.
    ''' </summary>
    Dim ColnEntVar() As Collection
    Dim StrScrType As String
    ''' <summary>
    ''' Starts as False on every request, because nothing in this declaration carries a value
    ''' forward from an earlier request.
    ''' </summary>
    Dim IsChildPage As Boolean

End Class
