' Declares the server-side state of an ASP.NET page: protected WithEvents fields for its HTML and
' web controls, private helper objects and flags, and a constructor. The page framework fills each
' control field whose name matches a control ID in the markup, so renaming a field or an ID breaks
' that link. Helper objects are built by field initializers, which run in source order inside the
' constructor right after the base Page constructor. Because of this, each page instance, and so
' each request, gets its own set of helpers.
Imports System.Xml

Imports System.Web.UI

Imports System.Web.UI.WebControls

Imports System.Web


Imports System.Web.UI.HtmlControls

Imports System.Web.UI.Page

Imports WELNONO.AppConfiguration
Imports WELNONOFRW
Imports WELNONO.DAL_WELNONO
Imports WELNONO.ErrorHandler
Imports WELNONO.Controller
Imports WELNONO.LDP.ClsLDP
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTDeveloper
Imports UtilityModule

Imports System.Math
Imports CL_LoanCal.System.Text
Imports System.Web.Services
Imports WELNONO.DALCommon
Imports CL_LoanCal.InfoBk
Partial Public Class UL_EMICalculator_MW_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events through Handles clauses, and each
    ''' field stays Nothing until the framework binds it to the markup control with the same ID.
    ''' </summary>
    Protected WithEvents btnChildMnu As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHome As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnLogout As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnExit As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHelp As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnGHUHidden As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Hidden inputs carry string values that the browser posts back unchanged, so they can hold
    ''' state between client script and server code across postbacks.
    ''' </summary>
    Protected WithEvents HDNCommon As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnPageQryStrVal As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScrType As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgvalue As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnHdnErrMsg As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnToolHidden As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents ToolTxt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents PrevToolTxt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgTxt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnMenuID As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScreenID As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Hdnxml As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdndt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnStrTag As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_HDU_PK_ID As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnGrdRecStatus As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnAddToGRDShowResult As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' The Global prefix resolves Grid from the root namespace, since this class sits inside the
    ''' WELNONO namespace where a plain name would be looked up there first.
    ''' </summary>
    Protected WithEvents GRDShowResult As Global.Grid
    ''' <summary>
    ''' Despite the LBL prefix, these six fields are editable TextBox controls, while the LLBL
    ''' fields below are Label controls.
    ''' </summary>
    Protected WithEvents LBLDurDay As System.Web.UI.WebControls.TextBox
    Protected WithEvents LBLDurMon As System.Web.UI.WebControls.TextBox
    Protected WithEvents LBLFrequency As System.Web.UI.WebControls.TextBox
    Protected WithEvents LBLLoanAmount As System.Web.UI.WebControls.TextBox
    Protected WithEvents LBLRateofInterest As System.Web.UI.WebControls.TextBox
    Protected WithEvents LBLStartDate As System.Web.UI.WebControls.TextBox
    Protected WithEvents LLBLDurDay As System.Web.UI.WebControls.Label
    Protected WithEvents LLBLDurMon As System.Web.UI.WebControls.Label
    Protected WithEvents LLBLFrequency As System.Web.UI.WebControls.Label
    Protected WithEvents LLBLLoanAmount As System.Web.UI.WebControls.Label
    Protected WithEvents LLBLRateofInterest As System.Web.UI.WebControls.Label
    Protected WithEvents LLBLStartDate As System.Web.UI.WebControls.Label
    Protected WithEvents VGRDShowResult As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPGCaption As System.Web.UI.WebControls.Label
    Protected WithEvents divDet As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents sbOprTag As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents HDNDate As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNEMI As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNPrincipalDemand As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNInterestDemand As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNBalance As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNDurYr As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnHidden As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BTNClose As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnParent As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnGetIt As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' An Xml web control writes an XML document into the page output, optionally through an XSLT
    ''' transform.
    ''' </summary>
    Protected WithEvents Xml2 As System.Web.UI.WebControls.Xml
    Protected WithEvents tdBusDt As System.Web.UI.HtmlControls.HtmlTableCell

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

#End Region

    ''' <summary>
    ''' This must stay declared before StrSeperator, because VB runs field initializers in source
    ''' order and the delimiter lookup on the next line would otherwise hit a Nothing reference.
    ''' </summary>
    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' The delimiter is looked up once per page instance, using the literal key GetIt.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim strlang As String
    ''' <summary>
    ''' This DataSet is created empty here, unlike dsFlds below, which stays Nothing until code
    ''' assigns it.
    ''' </summary>
    Dim dsXML As New DataSet
    ''' <summary>
    ''' It starts as an empty ERRMSG element rather than an empty string, so it is already a
    ''' well-formed XML fragment before any message is added.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Dim blnAllowOverride As Boolean = False
    '++ To hold the returned Error Message
    Dim StrRtnErrMsg As String
    Private StrXmlCaption As String
    Private StrDetXmlSchema As String


    Private dsFlds As System.Data.DataSet
    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Dim objSecurity As New WELNONO.SAM.ClsSecurity
    Dim ObjWELNONO As New WELNONO.DAL_WELNONO.clsWELNONO
    Private objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Private ObjOmMgr As New OM_MainPage
    ''' <summary>
    ''' This array is declared without a size, so it is Nothing until code assigns or ReDims it, and
    ''' indexing it before that throws a NullReferenceException.
    ''' </summary>
    Private ColnEntVar() As Collection
    Dim objOMan As New DALCommon.ClsDAL_RepayCalc
    ''' <summary>
    ''' It has no initializer, but a Boolean defaults to False, so it starts out the same as the
    ''' explicitly initialized blnHasChildPage.
    ''' </summary>
    Dim IsChildPage As Boolean
    Dim ActionTag As String
    Dim objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    Dim blnHasChildPage As Boolean = False
    ''' <summary>
    ''' These are literal file names, not derived from the request, so they point to the right pages
    ''' only while those .aspx files keep these names.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_EMICalculator_MW_View.aspx"
    Dim StrAddPageName As String = "UL_EMICalculator_MW_Add.aspx"

    ''' <summary>
    ''' The instance field initializers run inside this constructor, directly after MyBase.New. As a
    ''' result, every helper created with New exists before Init, Load or any control event runs.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

End Class
