' Holds the per-instance state of the in-principal page: helper, data-access and messaging
' objects, default flags and page names, all created when the page object is constructed.
Imports System.Web.UI.Page
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO.StringWriter
Imports System.Web
Imports System.Security.Permissions
Imports WELNONO.DAL_WELNONO
Imports WELNONO.OM_Loans
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONO.SAM
Partial Public Class UL_InPrincipal
    Inherits System.Web.UI.Page
    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' Field initializers run in declaration order, so objUIFunctions must stay declared above this
    ''' line or the delimiter call would be made on Nothing.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim dsXML As New DataSet
    ''' <summary>
    ''' Starts as an empty ERRMSG element.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Dim blnAllowOverride As Boolean = False
    Dim objAudTrl As New DAL_AuditTrial
    Dim objSecurity As New ClsSecurity
    Dim ObjWELNONO As New DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    Dim objOMan As New OM_InPrincipal
    Dim objErr As New ErrorHandler
    Dim objTdll As New StrManip
    Dim blnHasChildPage As Boolean = False
    ''' <summary>
    ''' Both page names point back to this same page.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_InPrincipal.aspx"
    Dim StrAddPageName As String = "UL_InPrincipal.aspx"

    ''' <summary>
    ''' The field initializers above run before this empty body.
    ''' </summary>
    Public Sub New()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    End Sub

End Class
