' Declares the server-side half of an ASP.NET Web Forms page: a typed field for each control the
' markup marks runat="server", followed by private per-request state. The file holds declarations
' only. The fields get values when the page framework binds the controls during construction, and
' when other parts of this Partial class write to them, since every part shares the same fields.
' The controls mix HTML server controls, standard Web controls, and controls from the TTtext and
' TTDateWeb libraries. Framework, XML, data and data-access namespaces are imported for use by the
' rest of the class.
Imports WELNONOFRW
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW
Imports System.Xml
Imports System.Data
Imports WELNONO.OM_Loans
Imports WELNONO.DAL_SAM
Imports WELNONO.DAL_COLLECTIONCLEARING
Imports WELNONO.DAL_FINANCIALARRANGEMENT
Imports WELNONO.DAL_LOANS
Imports System.web.Services
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports System.Web.SessionState
Imports System.Web.Security
Partial Class UL_LoanOnCashCertificate_Add
    Inherits System.Web.UI.Page

#Region "Controls"
    ''' <summary>
    ''' Each field here must keep the exact ID of a runat="server" control in the page markup.
    ''' ASP.NET assigns each control to the field of the same name when the page is built, so
    ''' renaming only one side leaves the field Nothing. Protected scope lets the class generated
    ''' from the markup, which derives from this one, reach the field. WithEvents is what lets a
    ''' method attach to a control through a Handles clause. The Global. prefix resolves each type
    ''' from the root namespace, so a nested name inside WELNONO or an imported namespace cannot
    ''' capture it.
    ''' </summary>
    Protected WithEvents btnChildMnu As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' HtmlInputButton renders a plain input element. Server code reacts to it only through its
    ''' ServerClick event, which runs after a postback raised by that button.
    ''' </summary>
    Protected WithEvents BtnParent As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnClose As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHome As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnLogout As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnExit As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHelp As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnGetIt As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' The Xml web control writes an XML document into the response, transformed by an XSLT
    ''' stylesheet when one is assigned. With no document or content set, it renders nothing.
    ''' </summary>
    Protected WithEvents Xml1 As Global.System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As Global.System.Web.UI.WebControls.Xml
    ''' <summary>
    ''' A Label writes its Text inside a span without HTML-encoding it, so any markup placed in Text
    ''' is rendered as markup rather than shown as characters.
    ''' </summary>
    Protected WithEvents msgvalue As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnGHUHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' A hidden input carries a string Value both ways. Server code sets it before rendering,
    ''' client script may change it, and the posted value replaces it on the next postback, so the
    ''' server reads whatever the browser last held.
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
    ''' A td with runat="server": setting InnerText HTML-encodes the text, while InnerHtml writes it
    ''' unencoded.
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
    Protected WithEvents hdnGrdRecStatus As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents BTNADDRESS As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnAddToGRDLODGrid As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BTNInterestParameter As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BTNInterestRate As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' A DropDownList keeps its items in view state between postbacks, so items loaded on the first
    ''' request stay unless view state is turned off. SelectedIndex is -1 when the list has no
    ''' items.
    ''' </summary>
    Protected WithEvents CBOCyID As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOIntVariance As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOSplRateID As Global.System.Web.UI.WebControls.DropDownList
    ''' <summary>
    ''' Browsers post nothing for an unchecked box, and the control reads that absence as unchecked.
    ''' Checked therefore always reflects the state at the last submit.
    ''' </summary>
    Protected WithEvents CHKAcctLevelAdd As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHKWhetherRepatriate As Global.System.Web.UI.WebControls.CheckBox
    ''' <summary>
    ''' A CheckBoxList allows several selected items at once. SelectedValue returns only the first
    ''' selected item's value, so code needing every choice must loop over Items and test each
    ''' Selected flag.
    ''' </summary>
    Protected WithEvents CKLChargeId As Global.System.Web.UI.WebControls.CheckBoxList
    Protected WithEvents DLBLCusBrID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DLBLPrdID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTAcctID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTAcctID_SAM_tLienRefDet As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTBrID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTBrID_SAM_tLienRefDet As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LMULRemarks As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTTCLnAmt As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTTCSanctionAmt As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTTDOpeningDt_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTTDSanctionDt_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTTNIntVarRate As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTAcctID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTAcctID_SAM_tLienRefDet As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTAlterAcctID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTBrID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTBrID_SAM_tLienRefDet As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPrdID_SAM_tLienRefDet As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPurpofLn As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTSectorCode As Global.System.Web.UI.WebControls.Label
    Protected WithEvents MULRemarks As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Typed from the TTtext.FRW namespace rather than System.Web.UI.WebControls. Its members and
    ''' postback behaviour are therefore those of that library, not of TextBox, even where the
    ''' L-prefixed Label beside it looks like a caption for a text box.
    ''' </summary>
    Protected WithEvents TTCLnAmt As Global.TTtext.FRW.TTtext
    Protected WithEvents TTCSanctionAmt As Global.TTtext.FRW.TTtext
    Protected WithEvents TTDOpeningDt As Global.TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents TTDSanctionDt As Global.TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents TTFLBLDefaulterList As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTAcctID As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTAcctID_SAM_tLienRefDet As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTBrID As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTBrID_SAM_tLienRefDet As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTPrdID_SAM_tLienRefDet As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTSectorCode As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTNIntVarRate As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTAcctID As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTAcctID_SAM_tLienRefDet As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTAlterAcctID As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTBrID As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTBrID_SAM_tLienRefDet As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTPrdID_SAM_tLienRefDet As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTPurpofLn As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTSectorCode As Global.TTtext.FRW.TTtext
    ''' <summary>
    ''' Like the L-prefixed fields, the V-prefixed fields are plain Labels: they post nothing back.
    ''' Text assigned in code is kept in view state, so it survives a postback only while view state
    ''' stays enabled.
    ''' </summary>
    Protected WithEvents VBTNADDRESS As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VCBOCyID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VGRDLODGrid As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VHDNAddressHdn As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VHDNTmpGrid As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VLBLCusBrID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VLBLCusID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VLBLDepDt As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VLBLMemLName As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VLBLTotEligibleAmt As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTCSanctionAmt As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTDOpeningDt_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTDSanctionDt_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTAcctID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTAcctID_SAM_tLienRefDet As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTBrID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTBrID_SAM_tLienRefDet As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTPrdID_SAM_tLienRefDet As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTSectorCode As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPGCaption As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_DepositInformation As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_CustomerInformation As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_LoanInformation As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_AccountInformation As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_InterestInformation As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_RemarkInformation As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' An HtmlGenericControl renders the element named in the markup. Setting Visible to False on
    ''' the server drops it and all its children from the output, unlike a CSS hide, which still
    ''' sends them to the browser.
    ''' </summary>
    Protected WithEvents divDet As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    ''' <summary>
    ''' Private and typed Object, so no markup control can bind to it and the class generated from
    ''' the markup cannot reach it.
    ''' </summary>
    Private designerPlaceholderDeclaration As System.Object
#End Region

#Region "Variables Decleration"
    ''' <summary>
    ''' Dim at class level declares Private instance fields. ASP.NET creates a new page object for
    ''' every request, so these fields start empty on each postback. A value that must persist has
    ''' to be saved in ViewState, Session or one of the hidden inputs above.
    ''' </summary>
    Dim strlang As String
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String
    ''' <summary>
    ''' Nothing until some code assigns a DataSet. Reading its Tables before that throws a
    ''' NullReferenceException.
    ''' </summary>
    Dim dsFlds As DataSet

    ''' <summary>
    ''' The array itself is Nothing until ReDim runs, and each slot is Nothing until given a New
    ''' Collection. A VB Collection is indexed from 1 while the array is indexed from 0. For
    ''' example, after ReDim ColnEntVar(2) there are three slots, 0 to 2, and the first item of slot
    ''' 0 is ColnEntVar(0).Item(1).
    ''' </summary>
    Dim ColnEntVar() As Collection
    Dim StrScrType As String
    ''' <summary>
    ''' Starts False on every request. The String fields above start as Nothing: VB's = operator
    ''' treats Nothing as equal to "", but calling a String method such as Trim on Nothing throws.
    ''' </summary>
    Dim IsChildPage As Boolean

    ''' <summary>
    ''' Not carried over between requests. If its value must still be known when the page posts
    ''' back, it has to be written to ViewState or a hidden input before the page renders.
    ''' </summary>
    Dim ActionTag As String

#End Region

End Class
