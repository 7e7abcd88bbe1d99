' Declares the server controls and page-level fields of a web page class that inherits from
' System.Web.UI.Page. Each control field is Protected WithEvents, so ASP.NET binds it at run time
' to the markup element with the same ID, and other parts of the partial class can attach handlers
' with Handles clauses. Hidden inputs carry string values between the browser and the server on
' each postback. The Private fields exist only for the single request that creates the page
' instance.
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Drawing
Imports System.Data
Imports System.data.OleDb
Partial Public Class UL_RiskAssessment
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' An HtmlInputButton raises ServerClick only when its markup element runs at the server. Its
    ''' ID must match the field name exactly, or the field stays Nothing and any handler or property
    ''' access through it fails.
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
    ''' Xml controls write an XML document, optionally passed through an XSLT transform, straight
    ''' into the rendered output. Their document and transform sources are set on the control at run
    ''' time or in markup, not in these declarations.
    ''' </summary>
    Protected WithEvents Xml1 As Global.System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As Global.System.Web.UI.WebControls.Xml
    ''' <summary>
    ''' Label text is rendered inside a span element. A value assigned on one request survives the
    ''' next postback only through view state, so turning view state off means it must be set again
    ''' on every request.
    ''' </summary>
    Protected WithEvents msgvalue As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnGHUHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' HtmlInputHidden values travel inside the posted form. A value set on the server reaches
    ''' client script, and whatever the browser holds at submit time comes back in Value. Values are
    ''' always strings, so any number, date or flag stored in one must be converted when read back.
    ''' </summary>
    Protected WithEvents HDNCommon As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnPageQryStrVal As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScrType As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgvalue As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnHdnErrMsg As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' The text typed into this input comes back in Value on postback exactly as the browser sent
    ''' it, so the server must check and convert it before using it as data.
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
    ''' Server-side table cells let code fill InnerText or InnerHtml before rendering. InnerText is
    ''' HTML-encoded on output, while InnerHtml is written unchanged as markup.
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
    ''' <summary>
    ''' A web Label, unlike the HtmlTableCell fields around it, keeps its Text in view state, so it
    ''' behaves differently when the page posts back.
    ''' </summary>
    Protected WithEvents sbProcess As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HdnStrTag As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_HDU_PK_ID As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNDynTlBrChange As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_URL As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNDisableAll As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents ADDAddress As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' A DropDownList keeps its items in view state across postbacks. Reloading the items on every
    ''' request replaces them and loses the user's posted selection, so loading is normally guarded
    ''' by IsPostBack. Setting SelectedValue to a value that is not among the items throws.
    ''' </summary>
    Protected WithEvents CBOStatus As Global.System.Web.UI.WebControls.DropDownList
    ''' <summary>
    ''' The Text of each TextBox is restored from the posted form data on postback, after view state
    ''' is loaded. A value set on the server is therefore overwritten by what the browser sends
    ''' back.
    ''' </summary>
    Protected WithEvents DTXTBrID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTOBnkID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTOBrID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTPrdID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HDNAddressRO As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNBusnsDt As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNHAddTr As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNOprBrid As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' These Label fields are matched to markup by ID like every other control field. Only their
    ''' Text, and not their position, can be read or changed from these declarations.
    ''' </summary>
    Protected WithEvents LADDAddress As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LCBOStatus As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTTDAcctOpeningDate_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTAcctID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTAcctName As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTBnkAcctID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTBrID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTOBnkID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTOBrID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPrdID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTSigAuthority As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Each drop-down below is a separate control with its own item list and selection. The shared
    ''' name stems and numeric suffixes group them only by naming, so code that loops over a group
    ''' must build each ID exactly as declared, including its mixed letter case.
    ''' </summary>
    Protected WithEvents LCBoser2 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents LCBoIncase1 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents LCBoIncase2 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents LCBoIncase3 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents LcboBus1 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents LcboBus2 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents LcboGood1 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents LcboCib1 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents LcboCib2 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents LcboCib3 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents LcboIIr1 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents LcboIIr2 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents LcboIIr3 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents LcboOth1 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents LcboOth2 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents LcboNet1 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents LcboNet2 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents LcboNet3 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents LcboLtv1 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents LcboLtv2 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents LcboPrime1 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents LcboPrime2 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents LcboAdd1 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents LcboMode1 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents LcboMode2 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents LcboMode3 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents LcboBorr1 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents Lcboper1 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents Lcboper2 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents Lcboper3 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents LcboRepay1 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents LcboRepay2 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents LcboRepay3 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents LcboRepay4 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents Lcbocheq1 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents Lcbocheq2 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents Lcbocheq3 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents Lcbocheq4 As Global.System.Web.UI.WebControls.DropDownList

    Private designerPlaceholderDeclaration As System.Object

#Region "Variable Declartion"
#Region "Form Variable Declaration"
    ''' <summary>
    ''' Private fields are created anew with each page instance, and ASP.NET builds a new instance
    ''' for every request. Anything stored here is lost between postbacks unless it is written to
    ''' view state, session or a hidden input before the response ends.
    ''' </summary>
    Private strlang As String
    Private StrRtnErrMsg As String
    Private StrXmlCaption As String
    Private StrDetXmlSchema As String
    ''' <summary>
    ''' A DataSet held here is an in-memory copy that lasts only for the current request. Changes
    ''' made to it are not written anywhere unless code passes them to a data adapter or some other
    ''' store.
    ''' </summary>
    Private dsFlds As DataSet
    'Following Collection is use to carry the Other related informations (like Textbox,Lable positions) for a page
    Private ColnEntVar() As Collection   ' Array of collections for EntryLevel Variable info
    'Following String Variable is use to save the page type for new page. Also this variable is used to carry the Page Typr value to the child page through query string.
    Private StrScrType As String
    'Following Boolean variable is use to indicate whether the page is popup or not. If child page is present the page is child page else not.
    Private IsChildPage As Boolean
    'Following String variable is use to carry the ToolBar Action Tag value.
    Private ActionTag As String
    'Following variable is define  for customized error handling
    'Following Boolean variable is use to indicate whether the page has child popup page or not. If child popup page is not present the page of the variable is set as false
    'This variable contains the child popup Page Name,s
    'This variable contains the child popup add page name

#End Region
#End Region


End Class
