' Declares the controls and helper objects of an ASP.NET page class, together with page-level
' state that starts with fixed defaults. No request handling is shown; the only code that runs is
' the field initializers and the constructor. Field initializers run in the order they are
' declared, as part of construction, immediately after the base Page constructor. Since ASP.NET
' builds a new page object for each request, every helper object, the delimiter lookup and the
' default values are created again for each request.
Imports System.IO
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports CustomExceptionHandling.App_Code

Imports System.Data.SqlClient

Partial Public Class UL_AcctSchDetl_View
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' These control fields are Protected WithEvents so that the page class compiled from the
    ''' markup, which inherits from this class, can assign controls with matching IDs to them, and
    ''' so that Handles clauses can attach to their events. Renaming a field without renaming the
    ''' control ID breaks that link.
    ''' </summary>
    Protected WithEvents btnChildMnu As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnParent As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnClose As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHome As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnLogout As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnExit As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHelp As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents VTXTPrdID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LVLBTotOS As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Hidden input values are posted back with the form, so they carry values from one request to
    ''' the next while the other fields here are rebuilt.
    ''' </summary>
    Protected WithEvents HDNPreviousRevisedDate As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents VTXTRevID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LVLBExtendAmt As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPrdID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HDNIntParam As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents LVLBRevExpDate As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VLBOpeningDt As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBRevDate As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LTXTRevID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LVLBIntVarRate As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LVLBRevIntVariance As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LBTNRateofInterest As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LVLBEFI As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LBTNRepayCalc As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTAcctID As Global.TTtext.FRW.TTtext
    Protected WithEvents LVLBRevDays As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LVLBOpeningDt As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VLBRevLnAmt As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTRevID As Global.TTtext.FRW.TTtext
    Protected WithEvents LVLBAcctName As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LVLBExtendedMonths As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VLBPurPose As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VVLBExtendedDays As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTBrID As Global.TTtext.FRW.TTtext
    Protected WithEvents LTXTBrID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HDNRepayTemp As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents LVLBExtendedDays As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TTFTXTAcctID As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents VVLBRevDate As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VLBExpiryDt As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VVLBExtendedMonths As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VLBPrinRepayamt As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBFirstmonInstAmt As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LVLBFirstmonInstAmt As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTPrdID As Global.TTtext.FRW.TTtext
    Protected WithEvents DTXTBrID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HDNROI As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents TTFTXTPrdID As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BTNRepayCalc As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents VLBIntVariance As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LVLBRevMonths As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LVLBIntVariance As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LVLBRevLnAmt As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LMULRemarks As Global.System.Web.UI.WebControls.Label
    Protected WithEvents BTNRepSch As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents VLBRestMonInstAmt As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents BTNRateofInterest As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents DTXTRevID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LVLBPurPose As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VLBRevExpDate As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HDNBusnsDate As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents LTXTPGCaption As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_RepaymentInformation As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_InterestInformation As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_RemarkInformation As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' HtmlGenericControl lets server code set the visibility and attributes of the tag it wraps,
    ''' whatever that tag is.
    ''' </summary>
    Protected WithEvents divDet As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

#End Region

    ''' <summary>
    ''' This line must stay above the StrSeperator declaration. Initializers run in declaration
    ''' order, so if they were swapped, FnGetDelimiter would be called on Nothing and constructing
    ''' the page would throw.
    ''' </summary>
    Private objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' The delimiter is fetched once per page instance by passing "GetIt" exactly as written, and
    ''' is then reused for the rest of that request.
    ''' </summary>
    Private StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Private strlang As String
    ''' <summary>
    ''' A class-level Dim is Private. dsXML starts as an empty DataSet, while dsFlds below stays
    ''' Nothing until it is assigned.
    ''' </summary>
    Dim dsXML As New DataSet

    ''' <summary>
    ''' The error message starts as an empty ERRMSG element rather than an empty string.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Private blnAllowOverride As Boolean = False
    Private StrRtnErrMsg As String '-- To Return Error Message
    Private StrXmlCaption As String  ' -- To GetCaption from XMl cache file
    Private StrDetXmlSchema As String '-- XmlSchema
    Private dsFlds As DataSet
    ''' <summary>
    ''' Each of these helper objects is constructed as soon as the page object exists, before any
    ''' page event runs.
    ''' </summary>
    Private objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Private objSecurity As New SAM.ClsSecurity
    Private ObjWELNONO As New DAL_WELNONO.clsWELNONO
    Private objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage

    Private ObjOmMgr As New OM_MainPage
    ''' <summary>
    ''' The array has no size and is Nothing until it is assigned, so indexing it before then
    ''' throws.
    ''' </summary>
    Private ColnEntVar() As Collection
    Private objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler

    ''' <summary>
    ''' IsChildPage starts as False, the Boolean default, until it is set.
    ''' </summary>
    Dim IsChildPage As Boolean
    Private objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    Private objOMan As New OM_Loans.OM_AcctSchDetl
    Private objEncoder As New WELNONOFRW.FRW.TTDeveloper.Encoder
    Dim blnHasChildPage As Boolean = False '-- Variable to check whether current page has a sub screen or popup screen
    ''' <summary>
    ''' StrOpenPageName is the same as this page's own file name, and StrAddPageName names a
    ''' different page.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_AcctSchDetl_View.aspx"
    Dim StrAddPageName As String = "UL_AcctSchDetl_Add.aspx"

    ''' <summary>
    ''' MyBase.New runs first, and the field initializers above run immediately after it, so every
    ''' helper object and the delimiter are ready when construction returns.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
End Class
