' Declares the server-side fields for an ASP.NET Web Forms page: HTML input buttons, hidden
' inputs, table cells, labels, text boxes, a check box, XML controls and div containers, plus a
' few private working fields. ASP.NET matches each protected control field to the markup element
' whose ID has the same name and assigns it while building the page, so a field that is renamed
' without its markup stays Nothing. Because the controls are declared WithEvents, methods can
' attach to their events with Handles clauses. The private fields belong to one page instance, and
' ASP.NET builds a new instance for each request.
Imports WELNONOFRW
Imports OM_LOANS
Imports WELNONO.FRW.TTDOMCreator
Imports DAL_WELNONO
Imports WELNONO.DAL_LOANS
Imports System.Xml
Imports WELNONO.FRW.TTDeveloper
Imports WELNONOFRW.FRW
Imports OM_EXCEPT
Imports PRDT_ACCT

Partial Public Class UL_ColtRltDetls_View
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Plain HTML input buttons running on the server. One posts back and raises ServerClick only
    ''' if its markup runs at the server and a handler is attached. Otherwise it acts only in client
    ''' script.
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
    ''' Xml controls render an XML document, optionally through an XSLT transform, at the point
    ''' where they sit in the markup. Their content has to be set before rendering or they emit
    ''' nothing.
    ''' </summary>
    Protected WithEvents Xml1 As System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As System.Web.UI.WebControls.Xml
    ''' <summary>
    ''' Unlike the HTML hidden inputs below, this Label's Text is not posted with the form. It
    ''' survives a postback only through view state.
    ''' </summary>
    Protected WithEvents msgvalue As System.Web.UI.WebControls.Label
    Protected WithEvents btnGHUHidden As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' The browser posts a hidden input's Value back with the form. That makes these the fields
    ''' that carry values between a render and the next postback, including values changed by client
    ''' script. The private fields further down are rebuilt empty on every request.
    ''' </summary>
    Protected WithEvents HDNCommon As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnDynTlBrChange As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnPageQryStrVal As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScrType As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgvalue As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnHdnErrMsg As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' The Value of an HTML text input posts back as typed. An empty box yields an empty string,
    ''' not Nothing.
    ''' </summary>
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
    ''' Table cells whose InnerText or InnerHtml can be set on the server to fill header and status
    ''' areas. InnerText is HTML-encoded when rendered and InnerHtml is not.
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
    ''' <summary>
    ''' A hidden field like the others. Its Value arrives as a string, so any numeric use needs
    ''' conversion and a check for an empty value.
    ''' </summary>
    Protected WithEvents HDN_HDU_PK_ID As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnGrdRecStatus As System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Server TextBox controls post their Text back. A TextBox that is disabled or read-only in the
    ''' browser may not post a changed value. The Label controls mixed in here only display text.
    ''' </summary>
    Protected WithEvents VLBVehicleType As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBArticleValue As System.Web.UI.WebControls.TextBox
    Protected WithEvents LVLBSecOwnedBy As System.Web.UI.WebControls.Label
    Protected WithEvents LVLBColDetail As System.Web.UI.WebControls.Label
    Protected WithEvents LVLBAuditorName As System.Web.UI.WebControls.Label
    Protected WithEvents LMULLegalOpinion As System.Web.UI.WebControls.Label
    Protected WithEvents LVLBHypothecationDetl As System.Web.UI.WebControls.Label
    Protected WithEvents HDNBrID_FK As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents VLBSalesTrnOver As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBValueOfStock As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBQuantity_LON_tFurnMchDetl As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBRegnNo As System.Web.UI.WebControls.TextBox
    Protected WithEvents HDNCollType As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNColl_ID_LON_tFurnMchDetl As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents LVLBArticleValue As System.Web.UI.WebControls.Label
    Protected WithEvents VVLBInsurTo As System.Web.UI.WebControls.Label
    Protected WithEvents VLBUnitSqfeet_Meter As System.Web.UI.WebControls.TextBox
    Protected WithEvents DVLBSecOwnerBrID As System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' HTML buttons placed beside the text boxes. Like the buttons above, they post back only when
    ''' wired to a server handler.
    ''' </summary>
    Protected WithEvents TTFTXTBrID As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents DTXTPrdID As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBAssNotedDate As System.Web.UI.WebControls.TextBox
    Protected WithEvents MULDocDetails As System.Web.UI.WebControls.TextBox
    Protected WithEvents LVLBPurchaseDate As System.Web.UI.WebControls.Label
    Protected WithEvents VLBStatus As System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTBrID As System.Web.UI.WebControls.TextBox
    Protected WithEvents VVLBDocDueDt As System.Web.UI.WebControls.Label
    Protected WithEvents VLBUndividedShare As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBSecWorth As System.Web.UI.WebControls.TextBox
    Protected WithEvents LVLBPurchaseDate_LON_tConsArtDetl As System.Web.UI.WebControls.Label
    Protected WithEvents LVLBChassisNo As System.Web.UI.WebControls.Label
    Protected WithEvents LVLBDoc_In As System.Web.UI.WebControls.Label
    Protected WithEvents LVLBInsurTo As System.Web.UI.WebControls.Label
    Protected WithEvents HDNColl_ID_LON_tCollatAMDetl As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents VHDNCollType As System.Web.UI.WebControls.Label
    Protected WithEvents VVLBColDetail As System.Web.UI.WebControls.Label
    Protected WithEvents LVLBLocation As System.Web.UI.WebControls.Label
    Protected WithEvents TTFTXTPrdID As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents VVLBEncumFrmDt As System.Web.UI.WebControls.Label
    Protected WithEvents LVLBValue_per_Unit As System.Web.UI.WebControls.Label
    Protected WithEvents LVLBEncumToDt As System.Web.UI.WebControls.Label
    Protected WithEvents DVLBAssetType As System.Web.UI.WebControls.TextBox
    Protected WithEvents VVLBManufactureDate As System.Web.UI.WebControls.Label
    Protected WithEvents LVLBInsurFrm As System.Web.UI.WebControls.Label
    Protected WithEvents HDNHdnColtDocuments As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents LMULDescr As System.Web.UI.WebControls.Label
    Protected WithEvents LVLBDate_Of_Purchase As System.Web.UI.WebControls.Label
    Protected WithEvents MULLegalOpinion As System.Web.UI.WebControls.TextBox
    Protected WithEvents LVLBDocNo As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' A browser submits a check box only when it is ticked. The CheckBox control reads a missing
    ''' value as Checked = False.
    ''' </summary>
    Protected WithEvents CHKRtOfDupKey As System.Web.UI.WebControls.CheckBox
    Protected WithEvents VLBIncome As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBModelYear As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBInsurAmt As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBElecFileName As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBColDetail As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBAuditorName As System.Web.UI.WebControls.TextBox
    Protected WithEvents LVLBRegnNo As System.Web.UI.WebControls.Label
    Protected WithEvents LVLBUndividedShare As System.Web.UI.WebControls.Label
    Protected WithEvents VLBAssetType As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBElecFilePath As System.Web.UI.WebControls.TextBox
    Protected WithEvents LVLBValuationDate As System.Web.UI.WebControls.Label
    Protected WithEvents LVLBArticleDesc As System.Web.UI.WebControls.Label
    Protected WithEvents LVLBInsurDesc As System.Web.UI.WebControls.Label
    Protected WithEvents VLBEncumFrmDt As System.Web.UI.WebControls.TextBox
    Protected WithEvents LVLBInsurPremAmt As System.Web.UI.WebControls.Label
    Protected WithEvents HDNBusnsDate As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents VVLBCollDate As System.Web.UI.WebControls.Label
    Protected WithEvents LVLBAssNotedDate As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' A server-side HTML button. Clicking it posts back only if a ServerClick handler or client
    ''' script triggers the submit.
    ''' </summary>
    Protected WithEvents btnAddToGRDColtDetGrd As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents LVLBTotValue As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Label controls whose Text can be set at run time. When they are set in code, the value is
    ''' lost on postback unless view state is enabled.
    ''' </summary>
    Protected WithEvents LTXTPGCaption As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_PROPERTY As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_AUTOMOBILES As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_FORM_SECURITY As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_CONSUMER_ARTICLES As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_STOCK_IN_TRADE As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_FURNITURE_MACHINERY As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_SECURITYDOCUMENTS As System.Web.UI.WebControls.Label
    Protected WithEvents btnHidden As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' HtmlGenericControl fields map to div elements. Setting Visible = False on the server drops
    ''' the element and all its children from the output, so client script cannot find them. Hiding
    ''' with CSS keeps them.
    ''' </summary>
    Protected WithEvents divDet As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As System.Web.UI.HtmlControls.HtmlGenericControl

    ''' <summary>
    ''' The Visual Studio Web Forms designer template declares this field. It holds Nothing unless
    ''' it is assigned.
    ''' </summary>
    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' Fields declared with Dim at class level are Private. Each request gets a new page instance,
    ''' so these start as Nothing or False on every postback.
    ''' </summary>
    Dim strlang As String
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String
    ''' <summary>
    ''' Starts as Nothing. Code must assign a DataSet before reading its Tables, or it throws a
    ''' NullReferenceException.
    ''' </summary>
    Dim dsFlds As DataSet

    ''' <summary>
    ''' An array of VB Collection objects that starts as Nothing. It must be sized with ReDim before
    ''' elements are set. Each Collection inside is 1-based, unlike the 0-based array holding it.
    ''' </summary>
    Dim ColnEntVar() As Collection
    ''' <summary>
    ''' Defaults to False on every request unless set again, because it is not stored in view state
    ''' or a hidden field.
    ''' </summary>
    Dim IsChildPage As Boolean

End Class
