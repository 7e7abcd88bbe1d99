Imports System.Data

Imports ClosedXML.Excel

Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONO.DAL_WELNONO
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTDeveloper

Imports WELNONO.SAM
Imports TTDataAccess.DAL
Imports TTtext.FRW.TTTextBox

Imports DAL_OM_LOANS.DAL_OM_LOANS
Imports WELNONO.OM_Loans
Imports WELNONO.OM_MainPage

Partial Public Class UL_ColtRltDetls_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Each field here is bound by name to a server control in the page markup. The field name must
    ''' equal the ID of a control marked runat="server", and the declared type must be that
    ''' control's type or a base of it. If only one side is renamed, this field stays Nothing while
    ''' the markup gets a control of its own. If the types disagree, the page fails to compile on
    ''' its first request. WithEvents lets methods attach to a control's events with Handles
    ''' clauses, so renaming a field also detaches every handler that names it.
    ''' </summary>
    Protected WithEvents btnChildMnu As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Each HtmlInputButton renders as an input of type button, and its Value is only the caption
    ''' shown on it. Clicking it is not sent to the server as data the way a text input's value is.
    ''' </summary>
    Protected WithEvents BtnParent As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnClose As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHome As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnLogout As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnExit As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHelp As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnGetIt As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' The Xml control renders whatever XML source it is given, passed through its Transform when
    ''' one is set. With no document or content assigned it renders nothing, so Xml1 and Xml2 only
    ''' produce output after code gives them a source.
    ''' </summary>
    Protected WithEvents Xml1 As Global.System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As Global.System.Web.UI.WebControls.Xml
    ''' <summary>
    ''' Label.Text is written to the response without HTML encoding. Any text placed here or in
    ''' sbProcess that may hold user input must be encoded first, or markup inside it renders as
    ''' markup.
    ''' </summary>
    Protected WithEvents msgvalue As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnGHUHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' An HtmlInputHidden keeps its Value across a postback because the browser sends it back with
    ''' the form. Unlike the class-level fields below, it is restored on every request, so values
    ''' placed in these inputs are the ones that carry over from one request to the next.
    ''' </summary>
    Protected WithEvents HDNCommon As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Hidden inputs can be seen and changed in the browser. A value read back from any of them on
    ''' postback comes from the client and may differ from what the server last wrote.
    ''' </summary>
    Protected WithEvents HdnDynTlBrChange As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnPageQryStrVal As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScrType As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgvalue As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' ASP.NET adds a postback script to an HtmlInputButton's onclick only when a ServerClick
    ''' handler is attached. Without one, a click reaches the server only through client script on
    ''' the page.
    ''' </summary>
    Protected WithEvents btnHdnErrMsg As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' HtmlInputText.Value is refilled from the posted form on each postback. It reflects what the
    ''' user typed, not what the server set on the previous request.
    ''' </summary>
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
    ''' Setting InnerText on an HtmlTableCell HTML-encodes the text, while InnerHtml writes it as
    ''' markup. Either one replaces any child controls of the cell, so the two must not be combined
    ''' with controls added to these cells.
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
    Protected WithEvents hdnGrdRecStatus As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnAddToGRDCollatDoc As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnAddToGRDColtDetGrd As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Setting SelectedValue to a value that is not among a DropDownList's loaded items throws
    ''' ArgumentOutOfRangeException. The list must be filled before a value is selected.
    ''' </summary>
    Protected WithEvents CBOIncomePeriod As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBONew_or_Old As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOSalesPeriod As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOSecOwnedBy As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOStatus As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOType As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOUnitSqfeet_Meter As Global.System.Web.UI.WebControls.DropDownList
    ''' <summary>
    ''' On a postback, Checked, like the Text and SelectedValue of the other input controls, is
    ''' restored from posted data before Page_Load runs. Code in Page_Load that sets these values on
    ''' a postback overrides what the user chose.
    ''' </summary>
    Protected WithEvents CHKCollExt As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHKIncomeEarned As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHKInsurReq As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHKRtOfDupKey As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHKRtOfRCBook As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHKTradable As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHKUndividedShare As Global.System.Web.UI.WebControls.CheckBox
    ''' <summary>
    ''' DTTNArticleType and DTXTAcctID are plain TextBox controls whose IDs differ from
    ''' TTNArticleType and TXTAcctID. Each pair is two separate inputs, and a value written to one
    ''' does not appear in the other.
    ''' </summary>
    Protected WithEvents DTTNArticleType As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTAcctID As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' The TTFTXT fields are declared as buttons, not text inputs, so they carry no typed text.
    ''' Reading their Value gives the button caption.
    ''' </summary>
    Protected WithEvents TTFTXTColl_ID As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTPrdID As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTSecCode As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTSecOwnerBrID As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTSecOwnerCusID As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTVehicleType As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' These fields use the TTtext type from the imported TTtext.FRW namespace. The markup must
    ''' register that assembly's tag prefix, or the controls are not created as this type.
    ''' </summary>
    Protected WithEvents TTNArea As Global.TTtext.FRW.TTtext
    Protected WithEvents TTNArticleType As Global.TTtext.FRW.TTtext
    Protected WithEvents TTNChassisNo As Global.TTtext.FRW.TTtext
    Protected WithEvents TTNEngineNo As Global.TTtext.FRW.TTtext
    Protected WithEvents TTNModelYear As Global.TTtext.FRW.TTtext
    Protected WithEvents TTNNo_Of_Units As Global.TTtext.FRW.TTtext
    Protected WithEvents TTNNoOfPrevOwners As Global.TTtext.FRW.TTtext
    Protected WithEvents TTNQuantity As Global.TTtext.FRW.TTtext
    ''' <summary>
    ''' This is the second quantity field on the page. It carries a suffix because two controls
    ''' cannot share one ID in the same naming container.
    ''' </summary>
    Protected WithEvents TTNQuantity_LON_tFurnMchDetl As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTAcctID As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTArticleDesc As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTAssetType As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTAuditorName As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTBrID As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTColDetail As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTColl_ID As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTDoc_In As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTDocLocation As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTDocName As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTDocNo As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTElecFileName As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTElecFilePath As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTHypothecationDetl As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTInsurCoName As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTInsurNo As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTItemDesc As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTLocation As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTMakerName As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTManufactureBy As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTModel As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTModelType As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTPrdID As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTRCBookNo As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTRegnNo As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTSecCode As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTSecOwnerBrID As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTSecOwnerCusID As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTVehicleType As Global.TTtext.FRW.TTtext
    ''' <summary>
    ''' These labels are separate controls from the inputs whose names they repeat after the V
    ''' prefix. Nothing in this class links a label to its input, so renaming one does not rename
    ''' the other.
    ''' </summary>
    Protected WithEvents VCBOType As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VGRDCollatDoc As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VGRDColtDetGrd As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTCArticleValue As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTCIncome As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTCInsurAmt As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTCSecWorth As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTCTotValue As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTCValueOfStock As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTDAssNotedDate_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTDCollDate_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTDDate_Of_Purchase_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTDDate_Title_Deeds_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTDDocDt_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTDDocDueDt_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTDDueDate_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTDEncumFrmDt_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTDEncumToDt_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTDInsurFrm_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTDInsurTo_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTDManufactureDate_TEXT As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' The suffix keeps this ID apart from VTTDPurchaseDate_TEXT on the next line. Dropping it
    ''' makes the two IDs collide and the page fails to parse.
    ''' </summary>
    Protected WithEvents VTTDPurchaseDate_LON_tConsArtDetl_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTDPurchaseDate_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTDValuationDate_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTDValueDate_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTNArticleType As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTAcctID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTAssetType As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTAuditorName As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' A Label with Visible set to False renders nothing to the browser, so client script cannot
    ''' find it by ID. A Label with empty Text still renders its element.
    ''' </summary>
    Protected WithEvents VTXTBrID As Global.System.Web.UI.WebControls.Label

    Private designerPlaceholderDeclaration As System.Object

#Region "All Common Declaration Variables.."
    ''' <summary>
    ''' Fields declared with Dim at class level are Private. ASP.NET creates a new page instance for
    ''' each request, so each of these starts as Nothing, or False for the Boolean, on every request
    ''' and must be set again before use.
    ''' </summary>
    Dim strlang As String
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String
    ''' <summary>
    ''' dsFlds stays Nothing until code assigns a DataSet, and reading its Tables before then throws
    ''' NullReferenceException.
    ''' </summary>
    Dim dsFlds As DataSet
    ''' <summary>
    ''' ColnEntVar is declared with no bounds, so it starts as Nothing. It needs a ReDim or an
    ''' assignment before any element is read, because indexing it earlier throws
    ''' NullReferenceException. A ReDim without Preserve also drops any collections already stored
    ''' in it.
    ''' </summary>
    Dim ColnEntVar() As Collection
    ''' <summary>
    ''' IsChildPage is False at the start of each request. Any branch that depends on it takes the
    ''' non-child path until code sets it during that same request.
    ''' </summary>
    Dim IsChildPage As Boolean

    ''' <summary>
    ''' ActionTag is Nothing at the start of each request. Calling an instance member such as Trim
    ''' or Length on it before it is assigned throws NullReferenceException.
    ''' </summary>
    Dim ActionTag As String
#End Region


End Class
