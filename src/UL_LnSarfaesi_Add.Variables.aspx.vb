' Holds the page-level state of UL_LnSarfaesi_Add: helper, data-access, security, audit and XML
' objects created once per page instance, plus the delimiter, error-message and page-name fields
' that the rest of the partial class shares.
Imports OM_LOANS
Imports WELNONOFRW.FRW
Imports System.Xml
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data
Imports System.Web
Imports System.Web.Security
Imports System.Web.Services
Partial Class UL_LnSarfaesi_Add
    Inherits System.Web.UI.Page
    Dim objUIFunctions As New clsUIFunctions
    Dim objBConfg As New WELNONOFRW.FRW.CBS_Config.CBS_Config
    ''' <summary>
    ''' Field initializers run in declaration order, so objUIFunctions must stay declared above this
    ''' line; if it were declared below, it would still be Nothing here and the call would throw.
    ''' </summary>
    Public StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim dsXML As New DataSet
    ''' <summary>
    ''' Starts as an empty ERRMSG element rather than as an empty string.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Public blnAllowOverride As Boolean = False
    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Dim objSecurity As New WELNONO.SAM.ClsSecurity
    Dim ObjWELNONO As New WELNONO.DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    Dim objOMan As New WELNONO.OM_Loans.OM_LoanSarfaesi
    Dim objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    Dim objEncoder As New WELNONOFRW.FRW.TTDeveloper.Encoder
    Public blnHasChildPage As Boolean = False
    ''' <summary>
    ''' The open-page and add-page names both point at this same page.
    ''' </summary>
    Public StrOpenPageName As String = "UL_LnSarfaesi_Add.aspx"
    Public StrAddPageName As String = "UL_LnSarfaesi_Add.aspx"
    Public ObjDAL As New DAL_SAMCommon

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

End Class
