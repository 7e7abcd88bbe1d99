' Holds the state of the page as fields: helper, security and data-access objects created with
' each page instance, the separator, message and flag settings, the page names, and fixed date
' bounds. ASP.NET builds a new page instance for each request, so these instance fields last only
' for that request.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Xml.XPath
Imports System.Web.UI.WebControls.WebControl
Imports System.Configuration
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTWebPage
Imports WELNONOFRW.FRW.TTXMLMessage

Partial Public Class UL_JewelLoan_Add : Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

#End Region

#Region "Webcontrol Directives"

#End Region

#Region "Variables"

	Dim objTariff As OM_Loans.OM_AcctCreation
	Dim objUIFunctions As New clsUIFunctions
	''' <summary>
	''' Field initializers run in the order they are declared, so objUIFunctions must stay above
	''' this line to exist before FnGetDelimiter is called.
	''' </summary>
	Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
	Dim dsXML As New DataSet		' Dataset Containing the XSD
	''' <summary>
	''' Starts as an empty ERRMSG element.
	''' </summary>
	Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
	Dim blnAllowOverride As Boolean = False
	Dim objAudTrl As New DAL_AuditTrial


	Dim objSecurity As New SAM.ClsSecurity
	Dim ObjWELNONO As New DAL_WELNONO.clsWELNONO
	Dim objXmlMsg As New clsXMLMessage
	Dim ObjOmMgr As New OM_MainPage
	Dim objOMan As New OM_Loans.OM_AcctCreation
	Dim objErr As New ErrorHandler
    Dim objTdll As New StrManip
    Dim objEncoder As New Encoder

    Private Shared enc As System.Text.UTF8Encoding
#End Region

#Region "Configuration Parameter"

	Dim blnHasChildPage As Boolean = True
    Dim StrOpenPageName As String = "UL_JewelLoan_View.aspx"
    Dim StrAddPageName As String = "UL_JewelLoan_Add.aspx"
    Dim ObjDAL As New DAL_SAMCommon

#End Region
#Region "Page Constatnts"

	''' <summary>
	''' Together with strToDate, spans the full four-digit year range of the yyyy-MM-dd format.
	''' </summary>
	Const strFromDate As String = "0001-01-01"
	Const strToDate As String = "9999-12-31"

#End Region


End Class
