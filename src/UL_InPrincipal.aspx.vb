' Declares the instance state of the partial ASP.NET page class UL_InPrincipal: language,
' error-message, XML caption and schema strings, a dataset, a collection array, and screen-type,
' child-page and action values.
#Region "Imports"

Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports System.Web.UI.HtmlControls

Imports System.Data
Imports System.Web
Imports System.Web.UI.Page
Imports Microsoft.VisualBasic
Imports System.Convert
Imports System.DBNull
Imports System.Math
Imports TTConstant
Imports TTDateWeb.TTControl
Imports WELNONO.DAL_WELNONO.clsWELNONO
Imports WELNONO.SAM

Imports WELNONO.OM_Loans.OM_InPrincipal

#End Region

Partial Public Class UL_InPrincipal
    Inherits System.Web.UI.Page

    Private designerPlaceholderDeclaration As System.Object

#Region "Global Objects Declaration"

    'Object Declaration For UIFunctions,FRAMEWORK

    Dim strlang As String
    Dim StrRtnErrMsg As String

    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String
    Dim dsFlds As DataSet


#End Region

#Region "User Defined Variable"

    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until it is sized with ReDim or assigned.
    ''' </summary>
    Dim ColnEntVar() As Collection
    Private StrScrType As String
    ''' <summary>
    ''' A Boolean field, so it starts as False until code sets it.
    ''' </summary>
    Private IsChildPage As Boolean
    Dim ActionTag As String

#End Region

#Region "Checking whether page has childs "
#End Region

End Class
