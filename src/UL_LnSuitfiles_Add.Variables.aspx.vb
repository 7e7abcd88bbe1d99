Imports System.Web.UI.WebControls
Imports System.Web.UI
IMports Microsoft.VisualBasic
Imports System.Web
Partial Public Class UL_LnSuitfiles_Add
    Inherits System.Web.UI.Page
    '------------------------------------------------------------
    'Program Name     :     UL_LnSuitfiles_Add.aspx
    'Application Name :     
    'Version          :     v1.0
    'Purpose          :     LoanSuit
    'Created Date     :     02/05/2009
    'Modified date    :     
    'Page Designation :
    '  P       :      Process
    '  S       :      Search
    '  B       :      Blank
    '------------------------------------------------------------

    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' Field initializers run in declaration order, so objUIFunctions must stay declared above this
    ''' line. If it were moved below, this call would run on Nothing and throw. The delimiter is
    ''' fetched once per page instance, which means once per request.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")

    Dim dsXML As New DataSet 'dsXML dataset for file information
    ''' <summary>
    ''' Starts as an empty ERRMSG element rather than an empty string, so it is well-formed XML
    ''' before any message is added.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Dim blnAllowOverride As Boolean = False
    ''' <summary>
    ''' This and the helpers below are created anew with each page instance, so their instance state
    ''' never carries from one request to the next.
    ''' </summary>
    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Dim objSecurity As New SAM.ClsSecurity
    Dim ObjWELNONO As New WELNONO.DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    Dim objOMan As New OM_Loans.OM_LoanSuit

    Dim objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    Dim objEncoder As New WELNONOFRW.FRW.TTDeveloper.Encoder

    Dim blnHasChildPage As Boolean = False
    ''' <summary>
    ''' Public so the page class built from the markup, which derives from this class, can read it.
    ''' The screen has no view page: a record is opened on this page itself.
    ''' </summary>
    Public StrOpenPageName As String = "UL_LnSuitfiles_Add.aspx"
    ''' <summary>
    ''' Names this page itself.
    ''' </summary>
    Public StrAddPageName As String = "UL_LnSuitfiles_Add.aspx"
    Dim ObjDAL As New DAL_SAMCommon

    ''' <summary>
    ''' Every field initializer above runs inside this constructor, after the base Page constructor.
    ''' An exception from any New or from FnGetDelimiter therefore fails construction of the page
    ''' itself.
    ''' </summary>
    Public Sub New()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    End Sub
End Class
