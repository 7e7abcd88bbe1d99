' Declares the server controls and helper objects of an ASP.NET web page whose controls include
' radio-button sets, panels and label/text-box pairs for revised ROI, new ROI, new EMI and new
' tenure values. The class holds only fields, their initializers and an empty constructor. Every
' helper object and default string is set up by field initializers when the page instance is
' constructed, so later code can read them without creating them.
Imports System.Data
Imports WELNONOFRW.FRW.TTRWFormUtil
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW.TTConstants
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONOFRW.FRW.TTJscriptUtil
Imports WELNONO.DAL_WELNONO
Imports WELNONOFRW.CLN.BAPL
Imports WELNONO.clsUIFunctions
Imports WELNONOFRW.FRW.TTXMLMessage
Imports System.Web.UI.WebControls
Imports WELNONO.OM_Framework
Imports WELNONO.SAM.ClsSecurity
Imports WELNONO.OM_Loans

Partial Public Class UL_LON_ERT
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Protected WithEvents fields let ASP.NET assign the markup control whose ID equals the field
    ''' name and let handlers attach through Handles clauses; renaming a field without its markup ID
    ''' leaves it Nothing.
    ''' </summary>
    Protected WithEvents btnChildMnu As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnParent As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnClose As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHome As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnLogout As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnExit As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHelp As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents Xml1 As Global.System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As Global.System.Web.UI.WebControls.Xml
    Protected WithEvents msgvalue As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnGHUHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents HDNCommon As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgvalue As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnHdnErrMsg As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents RBROI1 As Global.System.Web.UI.WebControls.RadioButton
    Protected WithEvents RBROI2 As Global.System.Web.UI.WebControls.RadioButton
    Protected WithEvents PanelROI As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents SubPanel1 As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents LTXTRevROI As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTRevROI As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LTXTNewROI As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTNewROI As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LTXTNewEMI As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTNewEMI As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LTXTNewTenr As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTNewTenr As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents RBEMI1 As Global.System.Web.UI.WebControls.RadioButton
    Protected WithEvents RBEMI2 As Global.System.Web.UI.WebControls.RadioButton
    Protected WithEvents RBTenr1 As Global.System.Web.UI.WebControls.RadioButton
    Protected WithEvents RBTenr2 As Global.System.Web.UI.WebControls.RadioButton
    Protected WithEvents PanelEMI As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents PanelTenr As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents RBROI3 As Global.System.Web.UI.WebControls.RadioButton
    Protected WithEvents RB3 As Global.System.Web.UI.WebControls.RadioButton
    Protected WithEvents RBEMI3 As Global.System.Web.UI.WebControls.RadioButton
    Protected WithEvents RBTenr3 As Global.System.Web.UI.WebControls.RadioButton

#Region " Web Form Designer Generated Code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

#End Region

#Region "Variable Declaration"

    Private ActionTag As String
    ''' <summary>
    ''' Each New field here is created once per page instance, and ASP.NET builds a fresh page
    ''' instance for every request, so none of their state survives between postbacks.
    ''' </summary>
    Private objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Private objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    Private objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' Field initializers run top to bottom, so objUIFunctions must stay declared above this line;
    ''' moving it below would make this call run on Nothing and throw while the page is constructed.
    ''' </summary>
    Private StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Private strlang As String


    Private dsXML As New DataSet
    ''' <summary>
    ''' Starts as an empty ERRMSG element, so code reading it before any error is recorded gets
    ''' well-formed XML with no message.
    ''' </summary>
    Private StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Private blnAllowOverride As Boolean = False
    Private StrXmlCaption As String
    Private StrDetXmlSchema As String
    Private dsFlds As DataSet
    Private objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Private objSecurity As New WELNONO.SAM.ClsSecurity
    Private ObjWELNONO As New DAL_WELNONO.clsWELNONO
    Private objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Private ObjOmMgr As New OM_MainPage
    Private objOMan As New OM_LON_ERT
    Private blnHasChildPage As Boolean = False
    ''' <summary>
    ''' Both page-name fields hold this page's own file name, so an open or add target built from
    ''' either points back to this same page.
    ''' </summary>
    Private StrOpenPageName As String = "UL_LON_ERT.aspx"
    Private StrAddPageName As String = "UL_LON_ERT.aspx"
#End Region

    ''' <summary>
    ''' The empty body still runs every field initializer above first, so constructing the page
    ''' builds all helper objects and default values.
    ''' </summary>
    Public Sub New()
    End Sub

End Class
