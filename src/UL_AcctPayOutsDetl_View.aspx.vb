' Declares a web page class whose fields build helper, data-access and security objects, and read
' a delimiter, as each page instance is constructed.
Imports System
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web
Imports WELNONOFRW
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONO.DAL_WELNONO
Partial Class UL_AcctPayOutsDetl_View

    Inherits System.Web.UI.Page

#Region "    Variables   "
    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' Field initializers run in declaration order, so objUIFunctions must stay declared above this
    ''' line or the delimiter call would hit an unset reference.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim strlang As String
    Dim dsXML As DataSet = New DataSet
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Dim blnAllowOverride As Boolean = False
    Dim StrXmlCaption As String
    Dim objAudTrl As New DAL_AuditTrial
    Dim objSecurity As New SAM.ClsSecurity
    Dim ObjWELNONO As New clsWELNONO
    Dim objXmlMsg As New FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    Dim StrScrType As String
    Dim objErr As New FRW.TTErrorHandler.ErrorHandler
    Private objTdll As New FRW.TTDeveloper.StrManip
    Dim objOMan As New OM_Loans.OM_AcctPayOuts
    Dim blnHasChildPage As Boolean = False
    Dim StrOpenPageName As String = "UL_AcctPayOutsDetl_View.aspx"
    Dim StrAddPageName As String = "UL_AcctPayOutsDetl_Add.aspx"

#End Region

    ''' <summary>
    ''' Visual Basic runs the field initializers above right after MyBase.New, so every helper
    ''' exists once the constructor finishes.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

#Region "        Designer Code   "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

#End Region

End Class
