' Declares the per-request state shared by the other parts of the UL_LoanOnCashCertificate_Add
' page class: helper, data-access, security, audit and XML-message objects built afresh with each
' page instance, plus a delimiter, an empty error-message element and the page names.
Imports System
Imports System.Web
Imports System.Xml
Imports System.Diagnostics
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONO.DAL_WELNONO
Imports WELNONO.OM_Loans
Partial Public Class UL_LoanOnCashCertificate_Add
    Inherits System.Web.UI.Page

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

#Region " Method/Function "
    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' Field initializers run in declaration order, so objUIFunctions must stay declared above this
    ''' line or the call fails on Nothing.
    ''' </summary>
    Public StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim dsXML As New DataSet
    ''' <summary>
    ''' Starts as an empty ERRMSG element.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Dim blnAllowOverride As Boolean = False
    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Dim objSecurity As New WELNONO.SAM.ClsSecurity()
    Dim ObjWELNONO As New DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    Dim objOMan As New OM_Loans.OM_AcctCreation
    Private objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    Dim objEncoder As New WELNONOFRW.FRW.TTDeveloper.Encoder
    Dim blnHasChildPage As Boolean = True
    ''' <summary>
    ''' Page names are kept as fields rather than repeated as literals.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_LoanOnCashCertificate_View.aspx"
    Dim StrAddPageName As String = "UL_LoanOnCashCertificate_Add.aspx"

#End Region
    Dim ObjDAL As New DAL_SAMCommon

End Class
