' Holds the per-request state for the UL_ColtRltDetls_View page. Helper and data-access objects
' are created when the page instance is built, and a delimiter is read from objUIFunctions. It
' also keeps an empty DataSet, an empty error-message element, and the file names of this page and
' its add page.
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Diagnostics
Imports System.Web.UI
Imports System.Web.UI.Page
Imports System.Xml
Imports System.Xml.XPath
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports System.Math
Imports System.EventArgs
Imports System.Object
Imports System.Web.Mail
Imports System.Web.Mail.SmtpMail
Imports System.Text
Imports OM
Imports OM.Xsd
Imports OM.Xsd.ApplicationConfig
Imports OM.Host.WebPageConfig
Imports WELNONOFRW

Partial Public Class UL_ColtRltDetls_View : Inherits System.Web.UI.Page

    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' VB runs field initializers in declaration order, so objUIFunctions must stay above this
    ''' line; otherwise FnGetDelimiter would be called on Nothing.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim dsXML As New DataSet
    ''' <summary>
    ''' Starts as an empty ERRMSG element.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"

    ''' <summary>
    ''' The body is empty, but the field initializers above still run when it is called.
    ''' </summary>
    Public Sub New()
    End Sub

#Region "NaryTreeUtilization"

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
#End Region

#Region "Page Variables"

    ''' <summary>
    ''' Starts as False for each new page instance.
    ''' </summary>
    Dim blnAllowOverride As Boolean = False
    Dim objAudTrl As New FRW.TTAuditTrail.DAL_AuditTrial
    Dim objSecurity As New SAM.ClsSecurity
    Dim ObjWELNONO As New DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    Dim objErr As New FRW.TTErrorHandler.ErrorHandler
    Dim objTdll As New FRW.TTDeveloper.StrManip
    Dim objOMan As New OM_Loans.OM_CollDetl
    Dim objEncoder As New FRW.TTDeveloper.Encoder

#End Region

    Dim blnHasChildPage As Boolean = False
    ''' <summary>
    ''' Stored as bare .aspx file names, not paths.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_ColtRltDetls_View.aspx"
    Dim StrAddPageName As String = "UL_ColtRltDetls_Add.aspx"

#Region "Page Controls Declaration"
#End Region

End Class
