' Holds per-request state for the secured loan view page: helper objects for UI, security, audit
' trail, XML messages, errors and account creation, plus default flags and page names. Field
' initializers run when each page instance is built, so all of these objects are created fresh for
' every request.
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONO.SAM
Imports WELNONO.DAL_WELNONO
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTExceptionHandler
Imports WELNONOFRW.FRW.TTDeveloper
Imports System.Data.OleDb
Imports System.Xml
Imports System.Web.UI.WebControls
Imports System.Web
Imports System.Web.HttpContext
Imports System.Text
Imports WELNONO.OM_Loans

Partial Public Class UL_SecuredLoan_View
    Inherits System.Web.UI.Page

    Public Sub New()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    End Sub

    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' Works only because objUIFunctions, declared just above, is already created; VB runs field
    ''' initializers in declaration order.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim dsXML As New DataSet
    ''' <summary>
    ''' Starts as an empty ERRMSG element, so it carries no message text until one is assigned.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Dim blnAllowOverride As Boolean = False
    Dim objAudTrl As New DAL_AuditTrial
    Dim objSecurity As New ClsSecurity
    Dim ObjWELNONO As New DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    Dim objErr As New ErrorHandler
    Dim objTdll As New StrManip
    Dim objOMan As New OM_Loans.OM_AcctCreation
    Dim objEncoder As New WELNONOFRW.FRW.TTDeveloper.Encoder
    Dim blnHasChildPage As Boolean = True
    Dim StrOpenPageName As String = "UL_SecuredLoan_View.aspx"
    Dim StrAddPageName As String = "UL_SecuredLoan_Add.aspx"

End Class
