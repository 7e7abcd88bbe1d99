Imports System.Data
Imports System.Xml
Imports System.IO
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports WELNONO.DAL_WELNONO
Imports WELNONO.OM_Loans
Imports System.Web.UI.HtmlControls
Imports ClosedXML
Imports ClosedXML.Excel
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTDeveloper
Imports TTDateWeb.TTControl
Partial Public Class UL_LetterOfCredit_Add
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Must stay above StrSeperator, whose initializer calls FnGetDelimiter on this object. Field
    ''' initializers run in declaration order, so moving this line lower would leave objUIFunctions
    ''' Nothing at that point, and building the page would throw a NullReferenceException.
    ''' </summary>
    Dim objUIFunctions As New clsUIFunctions
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '  CONTROL NAME - UL_LetterOfCredit_Add.aspx
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt") 'for packing the toolbar seperator
    ''' <summary>
    ''' Nothing until assigned. Calling a String method on it before then throws a
    ''' NullReferenceException.
    ''' </summary>
    Dim strlang As String                               'to store the current session
    ''' <summary>
    ''' A new page object is built for every request, so this dataset and every other field here
    ''' start fresh on each postback. Nothing kept in a field carries over to the next round trip.
    ''' </summary>
    Dim dsXML As DataSet = New DataSet                  'to store the xml file into dataset
    ''' <summary>
    ''' Starts as an empty ERRMSG element rather than an empty string, so it is already well-formed
    ''' XML before any message is added to it.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"       'for storing the error message
    ''' <summary>
    ''' Override starts off at the beginning of every request and stays off until something sets it
    ''' to True.
    ''' </summary>
    Dim blnAllowOverride As Boolean = False             'to store if override is enabled
    Dim StrRtnErrMsg As String                          'return error message after validation
    Dim StrXmlCaption As String                         'to store the caption of the consolidated xml file
    Dim StrDetXmlSchema As String                       'to store the detailed xml schema
    ''' <summary>
    ''' Declared without New, so it stays Nothing until a dataset is assigned. Unlike dsXML, it
    ''' cannot be filled or read before that assignment.
    ''' </summary>
    Dim dsFlds As DataSet                               'to store the field values of the screen
    ''' <summary>
    ''' Built for every request, the same as the other objects created with New here.
    ''' </summary>
    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial  'instantiating the audit trail class
    Dim objSecurity As New WELNONO.SAM.ClsSecurity                   'instantaiting the security class
    ''' <summary>
    ''' ASP.NET fills each of these fields with the control in the markup whose ID matches the field
    ''' name. If a field or its control is renamed on one side only, the field stays Nothing and any
    ''' handler wired to it through WithEvents never runs.
    ''' </summary>
    Protected WithEvents btnChildMnu As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnParent As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnClose As System.Web.UI.HtmlControls.HtmlInputButton

    'placeholder declaration required by the Web Form Designer
    Private designerPlaceholderDeclaration As System.Object

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' Created again for every request, including postbacks that never use it, so any state it
    ''' holds lasts only for one request.
    ''' </summary>
    Dim ObjWELNONO As New WELNONO.DAL_WELNONO.clsWELNONO()

    'creation of instance for the com class for the xml message class
    Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage

    'creation of instance for the com class for the base manger page
    Dim ObjOmMgr As New OM_MainPage

    'to store the error number returned from the BC layer
    Dim ColnEntVar() As Collection

    'to store the Screen Type
    Dim StrScrType As String

    'creating the instance of the com class
    Dim objOMan As New WELNONO.OM_Loans.OM_LetterOfCredit

    ''' <summary>
    ''' IsChildPage starts as False and ActionTag below starts as Nothing on every request. Code
    ''' that reads either one must not assume a value from an earlier postback.
    ''' </summary>
    Dim IsChildPage As Boolean
    Dim ActionTag As String

    Dim objErr As New ErrorHandler
    ' to strip unwanted characters
    Dim objTdll As New StrManip
    'for encoding the string
    Dim objEncoder As New Encoder
    ''' <summary>
    ''' Starts as False on every request, for the same reason as the other fields.
    ''' </summary>
    Dim blnHasChildPage As Boolean = False
    ''' <summary>
    ''' Holds a file name as a fixed string. It must be kept in step with the actual file if that
    ''' page is renamed.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_LetterOfCredit_View.aspx"
    ''' <summary>
    ''' Holds this page's own file name. It is not read from the request, so it must be changed by
    ''' hand if this .aspx file is renamed.
    ''' </summary>
    Dim StrAddPageName As String = "UL_LetterOfCredit_Add.aspx"

End Class
