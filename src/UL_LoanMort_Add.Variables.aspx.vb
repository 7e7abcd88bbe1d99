Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports System.Data.SqlClient

Imports System.Web.Services
Imports System.Xml

Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONOFRW.FRW.TTDeveloper

Imports WELNONOFRW.FRW.TTAuditTrail

Imports WELNONO.SAM
Imports WELNONO.DAL_WELNONO
Imports WELNONOFRW.FRW.TTErrorHandler

''' <summary>
''' Screen Name  -   LoanMort.
''' </summary>
''' <remarks></remarks>
Partial Public Class UL_LoanMort_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' ASP.NET creates a new page instance for every request, including postbacks, so all the
    ''' fields below are rebuilt and reset each time. A value assigned during one request is gone on
    ''' the next unless it is stored somewhere else, such as a hidden field.
    ''' </summary>
    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' This initializer calls objUIFunctions, so it must stay below the line that creates that
    ''' object. Instance field initializers run in textual order, and moving this line higher would
    ''' make the call run on Nothing and throw a NullReferenceException while the page is being
    ''' constructed.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    ''' <summary>
    ''' Starts as an empty DataSet on every request. Any tables it holds are added during that same
    ''' request.
    ''' </summary>
    Dim dsXML As New DataSet
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Dim blnAllowOverride As Boolean = False

    ''' <summary>
    ''' Each of these helper objects is built during page construction, before any page event runs.
    ''' An exception thrown by one of their constructors therefore cannot be caught by error
    ''' handling inside the page's event handlers.
    ''' </summary>
    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Dim objSecurity As New WELNONO.SAM.ClsSecurity
    Dim ObjWELNONO As New WELNONO.DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    Dim objOMan As New OM_Loans.OM_LoanMort
    Dim objErr As New ErrorHandler
    Dim objTdll As New StrManip
    Dim objEncoder As New Encoder
    Dim blnHasChildPage As Boolean = False

    ''' <summary>
    ''' Holds the name of the page that views a record: this page, which shows it read-only.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_LoanMort_Add.aspx"
    ''' <summary>
    ''' Holds the name of this page itself. Renaming UL_LoanMort_Add.aspx means this string has to
    ''' change with it.
    ''' </summary>
    Dim StrAddPageName As String = "UL_LoanMort_Add.aspx"

    Dim ObjDAL As New DAL_SAMCommon

    ''' <summary>
    ''' VB runs all of the field initializers above inside this constructor, right after the base
    ''' Page constructor and before any statement added here. Code placed in this Sub can therefore
    ''' rely on every helper object and default value already being set.
    ''' </summary>
    Public Sub New()
    End Sub

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

#End Region

End Class
