' Declares the instance fields of a partial ASP.NET page class, alongside an empty constructor and
' an empty designer initialization hook; every field below is created anew whenever a page object
' is constructed.
Imports System.Xml
Imports WELNONOFRW.FRW
Imports System.Web.UI.Page
Imports WELNONOFRW.FRW.TTReports
Imports WELNONOFRW.FRW.TTDictionary
Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Mail
Imports WELNONO.DAL_LOAN_Fields
Imports WELNONO.DAL_WELNONO_Fields
Imports WELNONO.Util
Imports System.Data.OleDb
Imports System.Diagnostics

Partial Public Class UL_RiskAssessment : Inherits System.Web.UI.Page

    ''' <summary>
    ''' Although empty, this constructor still runs the field initializers below as part of building
    ''' the page object.
    ''' </summary>
    Public Sub New()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Dim objUIFunctions As New clsUIFunctions()
    ''' <summary>
    ''' Field initializers run in declaration order, so objUIFunctions must stay declared above this
    ''' line or this call would be made on Nothing.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim dsXML As New DataSet
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Dim blnAllowOverride As Boolean = False
    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Dim objSecurity As New WELNONO.SAM.ClsSecurity()
    Dim ObjWELNONO As New DAL_WELNONO.clsWELNONO 'object for actual xml structure
    Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage  'object for om function 
    Dim objOMan As New WELNONO.OM_Loans.OM_RiskAssessment
    Dim objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    Dim strRootPath As String
    Dim blnHasChildPage As Boolean = False
    Private StrOpenPageName As String = "UL_RiskAssessment.aspx"
    Private StrAddPageName As String = "UL_RiskAssessment.aspx"


End Class
