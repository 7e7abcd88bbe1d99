' Holds the per-instance state of this partial page class: helper objects created with each page
' instance, a dataset and string fields for XML and result text, a default error element, two
' flags, and the view and add page file names.
Imports System
Imports System.Data
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml
Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports System.Web.HttpServerUtility
Imports System.Math
Imports System.DateTime


Imports WELNONOFRW.FRW
Imports DAL_LOANS
Imports OM_LOANS


Partial Public Class UL_AcctSchDetl_Add
    Inherits System.Web.UI.Page

#Region "Variable Declaration"
    Dim objUIFunctions As New clsUIFunctions()
    ''' <summary>
    ''' Field initializers run in declaration order, so objUIFunctions must stay declared above this
    ''' line or the call runs on Nothing.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim dsXML As New DataSet()
    Dim strError As String
    Dim strGetitLkup As String
    Dim strXMl As String
    Dim strOPMessage As String
    Dim strResult As String
    ''' <summary>
    ''' Starts as an empty ERRMSG element, so this field holds well-formed XML even before any
    ''' message is set.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Dim blnAllowOverride As Boolean = False
    'P_History_audit
    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial()
    Dim objSecurity As New SAM.ClsSecurity()
    Dim ObjWELNONO As New DAL_WELNONO.clsWELNONO
    'XmlDocument
    Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    'Class Variables
    Dim objOMan As New OM_Loans.OM_AcctSchDetl
    Dim objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    Dim objEncoder As New WELNONOFRW.FRW.TTDeveloper.Encoder
    Dim blnHasChildPage As Boolean = False
    Dim StrOpenPageName As String = "UL_AcctSchDetl_View.aspx"
    Dim StrAddPageName As String = "UL_AcctSchDetl_Add.aspx"
#End Region

#Region "Web Form Designer Generated Code"

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

#End Region

End Class
