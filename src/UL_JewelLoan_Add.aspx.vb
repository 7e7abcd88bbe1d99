' Declares the server controls and page-level fields of the UL_JewelLoan_Add web page: caption
' labels for the consolidated jewel, loan, account, interest and remark sections, a hidden input
' button, two div containers, and variables for language, error text, XML caption and schema
' strings, a field DataSet and an array of collections.
Imports System
Imports System.Data
Imports Microsoft.VisualBasic
Imports WELNONOFRW.FRW
Imports System.Net.Sockets
Imports System.Text
Imports TTDateWeb.TTControl
Imports OM_MainPage.OperationManager
Imports System.Xml
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml.Xsl
Imports System.Web
Imports System.Web.HttpUtility
Imports WELNONOFRW.FRW.TTString
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTXMLMessage

Partial Public Class UL_JewelLoan_Add
    Inherits System.Web.UI.Page

    'Page Caption Change for each project

    Protected WithEvents LTXTGN_JewelConsolitatedInformation As Label
    Protected WithEvents LTXTGN_LoanInformation As Label
    Protected WithEvents LTXTGN_AccountInformation As Label
    Protected WithEvents LTXTGN_InterestInformation As Label
    Protected WithEvents LTXTGN_RemarkInformation As Label
    'Page Caption Change for each project

    Protected WithEvents btnHidden As HtmlInputButton
    ''' <summary>
    ''' Declared WithEvents, so server-side handlers can attach to these containers through Handles
    ''' clauses.
    ''' </summary>
    Protected WithEvents divDet As HtmlGenericControl
    Protected WithEvents divKeyF As HtmlGenericControl

    Private designerPlaceholderDeclaration As System.Object

	#Region "Variable Declaration"
    '================================
    Dim strlang As String
    Dim StrRtnErrMsg As String
    ''' <summary>
    ''' Both names get the single As String type, as VB applies it to every name in the list.
    ''' </summary>
    Dim StrXmlCaption, StrDetXmlSchema As String
    Dim dsFlds As DataSet
    ''' <summary>
    ''' An array declared without bounds stays Nothing until it is assigned or ReDim'd.
    ''' </summary>
    Dim ColnEntVar() As Collection
    Dim StrScrType As String
    ''' <summary>
    ''' Dim fields in a class are Private; IsChildPage is Boolean and ActionTag is String.
    ''' </summary>
    Dim IsChildPage As Boolean, ActionTag As String

#End Region

End Class
