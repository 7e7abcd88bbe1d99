' Declares the server-side fields of an ASP.NET page class that derives from System.Web.UI.Page:
' HTML input buttons, hidden inputs, table cells, labels, a text box, a text input and two Xml
' controls, followed by a few string and Boolean fields for per-request state. The class is
' Partial, so these declarations merge with every other Partial declaration of UL_AcctSchDetl_Add
' into one type. Each control field is Protected WithEvents, so a method elsewhere in the class
' can attach to a control's events through a Handles clause. ASP.NET fills a field only when the
' page markup declares a server control whose ID matches the field name; otherwise the field stays
' Nothing.
#Region "Imports"
Imports System
Imports System.Data
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebControl
Imports System.Web.UI.HtmlControls
Imports System.Xml
Imports System.Web.Services
Imports System.Web.Script.Services
Imports System.Web.Script.Serialization
Imports System.Text
#End Region

Partial Public Class UL_AcctSchDetl_Add
    Inherits System.Web.UI.Page

#Region " Controls "
    ''' <summary>
    ''' These HtmlInputButton fields raise a ServerClick event on postback only if the markup wires
    ''' one; each button renders as an input element, so its caption comes from the Value property
    ''' rather than a Text property.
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
    ''' The Global. prefix resolves each type from the root namespace. Without it, a name such as
    ''' System or TTtext would be looked up inside WELNONO first, because this class sits in
    ''' that namespace.
    ''' </summary>
    Protected WithEvents Xml1 As Global.System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As Global.System.Web.UI.WebControls.Xml
    ''' <summary>
    ''' A Label renders its Text inside a span without HTML-encoding it, so any text assigned here
    ''' from user data reaches the browser as markup.
    ''' </summary>
    Protected WithEvents msgvalue As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnGHUHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' The Value of each HtmlInputHidden travels with the form on every postback, so client script
    ''' and server code can pass values both ways through these fields. The browser still sends them
    ''' back unchecked, so server code sees whatever value the client submits.
    ''' </summary>
    Protected WithEvents HDNCommon As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnPageQryStrVal As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScrType As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgvalue As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnHdnErrMsg As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Unlike the hidden inputs, this is a visible text input; its Value likewise comes back from
    ''' the browser on postback.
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
    ''' Each HtmlTableCell renders as a td element; server code sets its content through InnerText,
    ''' which is encoded, or InnerHtml, which is not.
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
    Protected WithEvents BTNRateofInterest As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BTNRepayCalc As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BTNRepSch As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents HDNPrinDue As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Every field from here through LREVEMI is a Label except LBLAdvPrin. Labels only display text
    ''' and return no value on postback; their contents survive a postback only through view state.
    ''' </summary>
    Protected WithEvents LCBOReOptn As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VCBOReOptn As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LLBLRevEMi As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LCBORevType As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VCBORevType As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LLBLPrdName As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LLBLScheme As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LLBLAdvPrin As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Despite its LBL prefix, this field is a TextBox, so it accepts user input and its Text is
    ''' posted back and restored on the server, unlike the Label fields around it.
    ''' </summary>
    Protected WithEvents LBLAdvPrin As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LTXTPGCaption As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_CustomerInformation As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTEmiAmt As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label2 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LLBLRevTenure As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LLBLIntVariance As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LLBLIntVarRate As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LLBLCurROI As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LCBOConPrepay As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LLBLRevLnAmt As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VLBLRevLnAmt As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LLBLTmpRevMon As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LCBORevIntVariance As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTTNRevIntVarRate As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LLBLProROI As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LLBLCurTenure As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VMULRemarks As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VLBLEFI As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VLBLRevTenure As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VCBOConPrepay As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VLBLProROI As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label3 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label4 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LBLPurDesc As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LREVEMI As Global.System.Web.UI.WebControls.Label
#End Region

#Region " Web Form Designer Generated Code "
    ''' <summary>
    ''' Declared as Object and not assigned anywhere in this class declaration, so it stays Nothing.
    ''' </summary>
    Private designerPlaceholderDeclaration As System.Object

#End Region


#Region " Page Variables "


#End Region

#Region " Variable Declaration "
    ''' <summary>
    ''' Dim at class level is Private, so every field in this region is private to the class.
    ''' ASP.NET builds a new page instance for each request, so these fields start again on each
    ''' postback: the strings at Nothing and IsChildPage at False. Any value that must survive
    ''' between requests has to be kept in view state, a hidden input or session state.
    ''' </summary>
    Private strlang As String
    Dim StrXmlCaption As String
    Dim StrScrType As String
    Dim IsChildPage As Boolean
    Private ActionTag As String

#End Region


End Class
