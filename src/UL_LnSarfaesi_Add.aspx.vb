Imports System.Web.UI
Imports System.Web
Imports WELNONO.DAL_WELNONO
Imports TTControl = TTDateWeb.TTControl
Imports WELNONO.SAM
Imports System.Web.UI.WebControls
Imports WELNONO.OM_Loans
Imports System.Data
Imports System.Web.UI.HtmlControls
Partial Class UL_LnSarfaesi_Add
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Each Protected WithEvents field receives the control whose id matches its name when the page
    ''' built from the .aspx markup is created, so renaming a control id without renaming its field
    ''' leaves that field Nothing. WithEvents lets methods attach to the control's events through
    ''' Handles clauses, and assigning a new object to the field moves those handlers with it.
    ''' </summary>
    Protected WithEvents btnChildMnu As HtmlControls.HtmlInputButton
    Protected WithEvents BtnParent As HtmlControls.HtmlInputButton
    Protected WithEvents BtnClose As HtmlControls.HtmlInputButton
    Protected WithEvents BtnHome As HtmlControls.HtmlInputButton
    Protected WithEvents BtnLogout As HtmlControls.HtmlInputButton
    Protected WithEvents BtnExit As HtmlControls.HtmlInputButton
    Protected WithEvents BtnHelp As HtmlControls.HtmlInputButton
    Protected WithEvents btnGetIt As HtmlControls.HtmlInputButton
    ''' <summary>
    ''' The two Xml web controls render XML content, optionally through a transform, wherever they
    ''' sit in the markup; their source must be set before the page renders.
    ''' </summary>
    Protected WithEvents Xml1 As System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As System.Web.UI.WebControls.Xml
    Protected WithEvents msgvalue As System.Web.UI.WebControls.Label
    Protected WithEvents btnGHUHidden As HtmlControls.HtmlInputButton
    ''' <summary>
    ''' The HtmlInputHidden fields keep their Value across postbacks because the browser posts each
    ''' hidden input back with the form, so server code can read and write them on every request.
    ''' </summary>
    Protected WithEvents HDNCommon As HtmlControls.HtmlInputHidden
    Protected WithEvents HdnPageQryStrVal As HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Visual Basic ignores case in type names, so htmlInputHidden and HtmlInputHidden name the
    ''' same control type.
    ''' </summary>
    Protected WithEvents HdnScrType As HtmlControls.htmlInputHidden
    Protected WithEvents HdnErrMsgvalue As HtmlControls.htmlInputHidden
    Protected WithEvents btnHdnErrMsg As HtmlControls.HtmlInputButton
    Protected WithEvents txtGetIt As HtmlControls.HtmlInputText
    Protected WithEvents btnToolHidden As HtmlControls.HtmlInputButton
    Protected WithEvents ToolTxt As HtmlControls.htmlInputHidden
    Protected WithEvents PrevToolTxt As HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgTxt As HtmlControls.htmlInputHidden
    Protected WithEvents HdnMenuID As HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScreenID As HtmlControls.HtmlInputHidden
    Protected WithEvents Hdnxml As HtmlControls.htmlInputHidden
    Protected WithEvents hdndt As HtmlControls.HtmlInputHidden

    ''' <summary>
    ''' The table-cell fields (HtmlTableCell) are filled through InnerText or InnerHtml, and each
    ''' assignment replaces the cell's whole contents.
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
    ''' <summary>
    ''' This Object field starts as Nothing and no control is bound to it, because it is Private.
    ''' </summary>
    Private designerPlaceholderDeclaration As System.Object
    ''' <summary>
    ''' Class-level Dim fields are Private and hold state for one request only, since ASP.NET
    ''' creates a new page object for each request. Strings start as Nothing, not as an empty
    ''' string.
    ''' </summary>
    Dim strlang As String
    Protected WithEvents HdnStrTag As HtmlControls.htmlInputHidden
    Protected WithEvents HDN_HDU_PK_ID As HtmlControls.htmlInputHidden
    Protected WithEvents HdnDynTlBrChange As HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_URL As HtmlControls.HtmlInputHidden
    Protected WithEvents HDNDisableAll As HtmlControls.htmlInputHidden
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String
    ''' <summary>
    ''' dsFlds stays Nothing until something assigns a DataSet, so reading its Tables first would
    ''' throw a NullReferenceException.
    ''' </summary>
    Dim dsFlds As DataSet
    ''' <summary>
    ''' ColnEntVar is declared as an array with no bounds, so it is Nothing until a ReDim or an
    ''' assignment sizes it, and indexing it before then fails.
    ''' </summary>
    Dim ColnEntVar() As Collection
    Dim StrScrType As String
    ''' <summary>
    ''' IsChildPage starts as False on every request, because the field is not stored between
    ''' postbacks.
    ''' </summary>
    Dim IsChildPage As Boolean
    Dim ActionTag As String
    'Child Button
    Protected WithEvents BTNADDRESS As HtmlInputButton
    ''' <summary>
    ''' These HtmlInputButton fields raise ServerClick on the server only when the markup marks them
    ''' runat="server".
    ''' </summary>
    Protected WithEvents BTNInterestParameter As HtmlInputButton
    Protected WithEvents BTNInterestRate As HtmlInputButton
    Protected WithEvents BTNRepaymentCalc As HtmlInputButton
    Protected WithEvents BTNRepaymentSch As HtmlInputButton
    ''' <summary>
    ''' A DropDownList reports its choice through SelectedValue or SelectedIndex. With no items,
    ''' SelectedIndex is -1 and SelectedValue is an empty string.
    ''' </summary>
    Protected WithEvents CBOCyID As DropDownList
    Protected WithEvents CBOIntVariance As DropDownList
    Protected WithEvents CBOSanctnAuth As DropDownList
    Protected WithEvents CBOSplRateID As DropDownList
    Protected WithEvents CBOMortBy As DropDownList
    Protected WithEvents CHKAcctLevelAdd As CheckBox
    Protected WithEvents CHKWhetherRepatriate As CheckBox
    ''' <summary>
    ''' A CheckBoxList allows several selections at once, so code has to loop over Items and test
    ''' each Selected flag rather than read a single value.
    ''' </summary>
    Protected WithEvents CKLChargeId As CheckBoxList
    ''' <summary>
    ''' The DTXT fields are plain TextBox controls, whose Text is always a String, so numbers or
    ''' dates entered in them have to be parsed by the code that reads them.
    ''' </summary>
    Protected WithEvents DTXTPrdID As TextBox
    Protected WithEvents DTXTAcctID As TextBox
    Protected WithEvents DTXTAppRegNo As TextBox
    ''' <summary>
    ''' TTtext.FRW.TTtext fields come from the TTtext library, and code that reads or sets them
    ''' depends on that library's members.
    ''' </summary>
    Protected WithEvents TXTLoanNo As TTtext.FRW.TTtext
    Protected WithEvents TXTProductID As TTtext.FRW.TTtext
    Protected WithEvents TXTProductName As TTtext.FRW.TTtext
    Protected WithEvents TXTAccountID As TTtext.FRW.TTtext
    ''' <summary>
    ''' TTControl is the alias that the Imports section gives to TTDateWeb.TTControl, so every
    ''' TTControl.TTDateWeb field refers to the same date control type.
    ''' </summary>
    Protected WithEvents TTDAOFSANCTION As TTControl.TTDateWeb
    Protected WithEvents TXTBorrowerName As TTtext.FRW.TTtext
    Protected WithEvents TXTOSAmt As TTtext.FRW.TTtext
    ''' <summary>
    ''' TXTOSAmt1 to TXTOSAmt3 are separate fields with no array linking them, so code that handles
    ''' all of them must name each one.
    ''' </summary>
    Protected WithEvents TXTOSAmt1 As TTtext.FRW.TTtext
    Protected WithEvents TXTOSAmt2 As TTtext.FRW.TTtext
    Protected WithEvents TXTOSAmt3 As TTtext.FRW.TTtext
    Protected WithEvents TTDAOFNPA As TTControl.TTDateWeb
    ''' <summary>
    ''' The lower-case cbo fields are written with the full System.Web.UI.WebControls path but have
    ''' the same DropDownList type as the CBO fields above.
    ''' </summary>
    Protected WithEvents cboProperty As System.Web.UI.WebControls.DropDownList
    Protected WithEvents cboPerfection As System.Web.UI.WebControls.DropDownList
    Protected WithEvents cboTPA As System.Web.UI.WebControls.DropDownList
    Protected WithEvents TXTNature As TTtext.FRW.TTtext
    Protected WithEvents TXTChequeECSamt As TTtext.FRW.TTtext
    Protected WithEvents TXTNIAct As TTtext.FRW.TTtext
    Protected WithEvents TXTOccupied As TTtext.FRW.TTtext
    Protected WithEvents TTDAOFNOTICEISSEDT As TTControl.TTDateWeb
    Protected WithEvents TTDAOFACKNOWLEDGENOTICEISSEDT As TTControl.TTDateWeb
    Protected WithEvents TTDAOFPUBDMDNOTICEDT As TTControl.TTDateWeb
    Protected WithEvents TXTDemandedAmount As TTtext.FRW.TTtext
    Protected WithEvents TXTThroughSale As TTtext.FRW.TTtext
    Protected WithEvents TXTNotThroughSale As TTtext.FRW.TTtext
    Protected WithEvents TTDAOFPOSSIONDT As TTControl.TTDateWeb
    Protected WithEvents TTDPhysicalPossession As TTControl.TTDateWeb
    Protected WithEvents TTPublicationofPossession As TTControl.TTDateWeb
    Protected WithEvents TTDAOFEA As TTControl.TTDateWeb
    Protected WithEvents TXTNmEnfragncy As TTtext.FRW.TTtext
    Protected WithEvents TTDAOFAPPCMMDM As TTControl.TTDateWeb
    Protected WithEvents TTDAOFRECPITDMCMM As TTControl.TTDateWeb
    Protected WithEvents cboLglAction As System.Web.UI.WebControls.DropDownList
    Protected WithEvents TXTCourtName As TTtext.FRW.TTtext
    Protected WithEvents TXTCaseNum As TTtext.FRW.TTtext
    Protected WithEvents TTDNXTHRDT As TTControl.TTDateWeb
    Protected WithEvents TXTPurposeHearing As TTtext.FRW.TTtext
    Protected WithEvents TTDOFORDER As TTControl.TTDateWeb
    Protected WithEvents TXTGistOrder As TTtext.FRW.TTtext
    Protected WithEvents TXTStayOrder As TTtext.FRW.TTtext
    Protected WithEvents TTDAOFSALEDT As TTControl.TTDateWeb
    Protected WithEvents TTDSN2 As TTControl.TTDateWeb
    Protected WithEvents TTDSN3 As TTControl.TTDateWeb
    Protected WithEvents TTDSN4 As TTControl.TTDateWeb
    ''' <summary>
    ''' TTRES1 to TTRES4 are plain TextBox controls, not TTtext controls, so their values are read
    ''' through Text.
    ''' </summary>
    Protected WithEvents TTRES1 As TextBox
    Protected WithEvents TTRES2 As TextBox
    Protected WithEvents TTRES3 As TextBox
    Protected WithEvents TTRES4 As TextBox
    ''' <summary>
    ''' TTDDA1 to TTDDA4, like TTDSN2 to TTDSN4, are separate numbered fields, and adding another
    ''' number needs both a new field and a matching control id in the markup.
    ''' </summary>
    Protected WithEvents TTDDA1 As TTControl.TTDateWeb
    Protected WithEvents TTDDA2 As TTControl.TTDateWeb
    Protected WithEvents TTDDA3 As TTControl.TTDateWeb
    Protected WithEvents TTDDA4 As TTControl.TTDateWeb
    Protected WithEvents TTNOAuctions As TTtext.FRW.TTtext
    Protected WithEvents cboAuction As System.Web.UI.WebControls.DropDownList
    Protected WithEvents TXTNoBidders As TTtext.FRW.TTtext
    Protected WithEvents TTDAOFSUCCSSACT As TTControl.TTDateWeb
    Protected WithEvents TTAmtProperty As TTtext.FRW.TTtext
    Protected WithEvents TXTHighBidders As TTtext.FRW.TTtext
    Protected WithEvents TTDAOFSALECERTIFICATE As TTControl.TTDateWeb
    Protected WithEvents TTReasonsForAucation As TTtext.FRW.TTtext
    Protected WithEvents TTDetailsofStay As TTtext.FRW.TTtext
    Protected WithEvents TTPresentStatus As TTtext.FRW.TTtext
    Protected WithEvents cboBalanceOut As System.Web.UI.WebControls.DropDownList
    ''' <summary>
    ''' The fields from here to the end follow the same binding rule: each stays Nothing unless the
    ''' markup contains a server control with the same id and a compatible type.
    ''' </summary>
    Protected WithEvents TTDAOFSUIT As TTControl.TTDateWeb
    Protected WithEvents TXTPlaintAmount As TTtext.FRW.TTtext
    Protected WithEvents TTDOFHEARING As TTControl.TTDateWeb
    Protected WithEvents TXTHearingPur As TTtext.FRW.TTtext
    Protected WithEvents cboDecreed As System.Web.UI.WebControls.DropDownList
    Protected WithEvents cboEPfiled As System.Web.UI.WebControls.DropDownList
    Protected WithEvents TXTDetailofAC As TTtext.FRW.TTtext
    Protected WithEvents TXTNotSARFAESI As TTtext.FRW.TTtext
    Protected WithEvents TXTSARFAESI As TTtext.FRW.TTtext
    Protected WithEvents TXTProposedRecovery As TTtext.FRW.TTtext
    ''' <summary>
    ''' If the markup declares a control under this id with a different type, the page fails when it
    ''' is built instead of leaving the field Nothing.
    ''' </summary>
    Protected WithEvents TTDExpDateofRecovery As TTControl.TTDateWeb
End Class
