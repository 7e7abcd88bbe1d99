' Declares the state of a partial page class for viewing loan application registrations: its HTML
' controls, the helper objects built for each page instance, and the flags and page names the rest
' of the class works with.
Imports System
Imports System.EventArgs
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.Services
Imports System.Xml
Imports System.Web
Imports System.Web.HttpContext
Imports System.Security.Principal
Imports System.Data.OleDb
Imports System.Web.UI.HtmlControls
Imports WELNONOFRW
Partial Public Class UL_LnApplnReg_View
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Declared WithEvents so that event handlers in the class can attach to these controls through
    ''' Handles clauses.
    ''' </summary>
    Protected WithEvents btnChildMnu As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnParent As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents divDet As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    Private designerPlaceholderDeclaration As System.Object

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    ''' <summary>
    ''' Field initializers run in declaration order each time ASP.NET creates the page, which it
    ''' does on every request, so these helpers are never shared between requests.
    ''' </summary>
    Dim objTdll As New FRW.TTDeveloper.StrManip
    Dim objOMan As New OM_Loans.OM_LnApplnReg
    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' Needs objUIFunctions, declared just above, to be constructed first; moving this line above
    ''' it would throw a null reference when the page is created.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim strlang As String
    Dim dsXML As New DataSet
    ''' <summary>
    ''' Starts as an empty ERRMSG XML element rather than an empty string.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    ''' <summary>
    ''' Stays False unless code in the class sets it.
    ''' </summary>
    Dim blnAllowOverride As Boolean = False
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String
    Dim dsFlds As DataSet
    Dim objAudTrl As New FRW.TTAuditTrail.DAL_AuditTrial
    Dim objSecurity As New SAM.ClsSecurity
    Dim ObjWELNONO As New DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    Dim ColnEntVar() As Collection
    Dim StrScrType As String
    Dim objErr As New FRW.TTErrorHandler.ErrorHandler
    Dim IsChildPage As Boolean
    Dim blnHasChildPage As Boolean = False
    Dim StrOpenPageName As String = "UL_LnApplnReg_View.aspx"
    Dim StrAddPageName As String = "UL_LnApplnReg_Add.aspx"
#End Region

End Class
