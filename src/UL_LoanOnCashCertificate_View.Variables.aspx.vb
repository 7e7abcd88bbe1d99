' Holds the page-level state for the loan-on-cash-certificate view page: helper, data-access,
' security, audit and XML objects created once per page instance, plus flags and the view and add
' page names.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.Page
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW.TTDateWeb
Imports mControlFn 'Reference to Common Function
Imports WELNONOFRW
Imports WELNONO.DAL_WELNONO
Imports DAL_LOANS
Imports WELNONO.SAM
Imports WELNONO.OM_Loans
Imports WELNONO.DAL_XML
Partial Class UL_LoanOnCashCertificate_View
    Inherits System.Web.UI.Page

    Dim objTdll = New WELNONOFRW.FRW.TTDeveloper.StrManip
    Dim objOMan As New OM_Loans.OM_AcctCreation
    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' Depends on objUIFunctions being declared above it, because initializers run top to bottom;
    ''' moving this line earlier would call a method on Nothing.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim dsXML As DataSet = New DataSet  ' To Binding XML Doc to cDataTable 
    ''' <summary>
    ''' Starts as an empty ERRMSG XML element rather than an empty string.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Dim blnAllowOverride As Boolean = False
    Dim objAudTrl As New FRW.TTAuditTrail.DAL_AuditTrial
    Dim objSecurity As New SAM.ClsSecurity
    Dim ObjWELNONO As New DAL_WELNONO.clsWELNONO
    Dim objXmlMsg = New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    Dim objErr As New FRW.TTErrorHandler.ErrorHandler
    Dim objEncoder As New FRW.TTDeveloper.Encoder
    Dim blnHasChildPage As Boolean = True
    Dim StrOpenPageName As String = "UL_LoanOnCashCertificate_View.aspx"
    Dim StrAddPageName As String = "UL_LoanOnCashCertificate_Add.aspx"

    ''' <summary>
    ''' The body is empty because all setup happens in the field initializers above, which VB runs
    ''' before this body.
    ''' </summary>
    Public Sub New()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

End Class
