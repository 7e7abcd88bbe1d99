' Declares the shared fields of this page's partial class: helper objects for strings, account
' creation, UI, audit trail, security, XML messages, errors and encoding, plus the error-message
' holder, state flags and the view and add page names.
Imports WELNONOFRW.FRW
Imports WELNONO.OM_Loans
Imports WELNONOFRW.FRW.TTAuditTrail

Partial Public Class UL_JewelLoan_View
    Inherits System.Web.UI.Page

#Region "Global Data Declarations"

    Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    Dim objOMan As New OM_AcctCreation
    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' Field initializers run in declaration order, so objUIFunctions must stay declared above this
    ''' line to exist when the delimiter is fetched.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim dsXML As New DataSet
    ''' <summary>
    ''' Starts as an empty ERRMSG element.
    ''' </summary>
    Protected StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Protected blnAllowOverride As Boolean = False
    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Dim objSecurity As New WELNONO.SAM.ClsSecurity
    Dim ObjWELNONO As New WELNONO.DAL_WELNONO.clsWELNONO

    Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New WELNONO.OM_MainPage
    Dim objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Dim objEncoder As New WELNONOFRW.FRW.TTDeveloper.Encoder
    Protected blnHasChildPage As Boolean = False
    Dim StrOpenPageName As String = "UL_JewelLoan_View.aspx"
    Dim StrAddPageName As String = "UL_JewelLoan_Add.aspx"
#End Region

    Public Sub New()
    End Sub

    <DebuggerStepThrough()>
    Private Sub InitializeComponent()
    End Sub

End Class
