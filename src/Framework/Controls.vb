' The custom server controls of the pages. Markup registers them with
'   <%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="WELNONO" %>            <tt:TTtext ...>
'   <%@ Register TagPrefix="dt" Namespace="TTDateWeb.TTControl" Assembly="WELNONO" %>   <dt:TTDateWeb ...>
'   <%@ Register TagPrefix="gr" Namespace="WELNONO" Assembly="WELNONO" %>               <gr:Grid ...>
' (a page that declares Global.WELNONOFRW.Grid or Global.Grid registers that namespace, or "" for Global.Grid).

Namespace Global.TTtext.FRW

    ' A TextBox whose text is also read as a number.
    Public Class TTtext
        Inherits TextBox

        ' The text as a number; blank or other text gives 0.
        Public ReadOnly Property NumericValue() As Double
            Get
                Dim dblValue As Double
                Double.TryParse(Text, Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, dblValue)
                Return dblValue
            End Get
        End Property
    End Class

End Namespace

Namespace Global.TTDateWeb.TTControl

    ' A date TextBox: the date as text in the pattern of Global_asax.DateFormat.
    Public Class TTDateWeb
        Inherits TextBox
    End Class

End Namespace

' A grid whose rows round-trip as XML. GetGridXml holds the rows: any root element, each child of it
' a row, each child of a row a cell named by its field, e.g. <ROWS><ROW><JewelType>..</JewelType></ROW></ROWS>.
' Columns ("Caption:width:align:field,...") names the columns shown (every field of the first row when
' it is not set); HiddenColumns are fields not shown. The rows, totals, deleted rows and count are
' rendered into hidden inputs and read back from the post.
Public Class Grid
    Inherits WebControl
    Implements IPostBackDataHandler

    Private Function FnState(ByVal strName As String) As String
        Return If(CStr(ViewState(strName)), "")
    End Function

    Public Property GetGridXml() As String
        Get
            Return FnState("GridXml")
        End Get
        Set(ByVal Value As String)
            ViewState("GridXml") = Value
        End Set
    End Property

    Public Property GetTotXml() As String
        Get
            Return FnState("TotXml")
        End Get
        Set(ByVal Value As String)
            ViewState("TotXml") = Value
        End Set
    End Property

    Public Property GetDelRows() As String
        Get
            Return FnState("DelRows")
        End Get
        Set(ByVal Value As String)
            ViewState("DelRows") = Value
        End Set
    End Property

    Public Property GetRecCnt() As Integer
        Get
            Return CInt(Val(FnState("RecCnt")))
        End Get
        Set(ByVal Value As Integer)
            ViewState("RecCnt") = CStr(Value)
        End Set
    End Property

    Public WriteOnly Property Columns() As String
        Set(ByVal Value As String)
            ViewState("Columns") = Value
        End Set
    End Property

    Public WriteOnly Property HiddenColumns() As String
        Set(ByVal Value As String)
            ViewState("HiddenColumns") = Value
        End Set
    End Property

    Public WriteOnly Property TotalColumns() As String
        Set(ByVal Value As String)
            ViewState("TotalColumns") = Value
        End Set
    End Property

    Public WriteOnly Property DataSrc() As String
        Set(ByVal Value As String)
            ViewState("DataSrc") = Value
        End Set
    End Property

    Public Sub ClearGrid()
        GetGridXml = ""
        GetTotXml = ""
        GetDelRows = ""
        GetRecCnt = 0
    End Sub

    Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
        MyBase.OnPreRender(e)
        If Not Page Is Nothing Then Page.RegisterRequiresPostBack(Me)
    End Sub

    Public Function LoadPostData(ByVal postDataKey As String, ByVal postCollection As Specialized.NameValueCollection) As Boolean Implements IPostBackDataHandler.LoadPostData
        For Each strName As String In New String() {"GridXml", "TotXml", "DelRows", "RecCnt"}
            If Not postCollection(UniqueID & "$" & strName) Is Nothing Then ViewState(strName) = postCollection(UniqueID & "$" & strName)
        Next
        Return False
    End Function

    Public Sub RaisePostDataChangedEvent() Implements IPostBackDataHandler.RaisePostDataChangedEvent
    End Sub

    Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
        For Each strName As String In New String() {"GridXml", "TotXml", "DelRows", "RecCnt"}
            writer.Write("<input type=""hidden"" name=""" & UniqueID & "$" & strName & """ id=""" & ClientID & "_" & strName & """ value=""" & HttpUtility.HtmlAttributeEncode(FnState(strName)) & """ />")
        Next
        Dim xRows As XmlNodeList = Nothing
        If GetGridXml <> "" Then
            Dim xDoc As New XmlDocument
            xDoc.XmlResolver = Nothing
            xDoc.LoadXml(GetGridXml)
            xRows = xDoc.DocumentElement.SelectNodes("*")
        End If
        ' The columns: field, caption, width, align.
        Dim lstCols As New List(Of String())
        If FnState("Columns") <> "" Then
            For Each strCol As String In Split(FnState("Columns"), ",")
                Dim arrCol() As String = Split(strCol, ":")
                ReDim Preserve arrCol(3)
                lstCols.Add(New String() {arrCol(3), arrCol(0), arrCol(1), arrCol(2)})
            Next
        ElseIf Not xRows Is Nothing AndAlso xRows.Count > 0 Then
            For Each xCell As XmlNode In xRows(0).SelectNodes("*")
                lstCols.Add(New String() {xCell.Name, xCell.Name, "", ""})
            Next
        End If
        Dim arrHidden() As String = Split(FnState("HiddenColumns"), ",")
        lstCols.RemoveAll(Function(arrCol) Array.IndexOf(arrHidden, arrCol(0)) >= 0)
        ' The client script (UL_Common.js) adds, changes and removes rows by these settings.
        writer.Write("<table id=""" & ClientID & """ class=""Grid"" border=""1"" cellspacing=""0""")
        For Each strName As String In New String() {"Columns", "HiddenColumns", "TotalColumns", "DataSrc"}
            writer.Write(" data-" & strName.ToLower() & "=""" & HttpUtility.HtmlAttributeEncode(FnState(strName)) & """")
        Next
        writer.Write(If(Enabled, "", " disabled=""disabled""") & "><tr>")
        For Each arrCol As String() In lstCols
            writer.Write("<th style=""width:" & arrCol(2) & """>" & HttpUtility.HtmlEncode(arrCol(1)) & "</th>")
        Next
        writer.Write("</tr>")
        If Not xRows Is Nothing Then
            For Each xRow As XmlNode In xRows
                writer.Write("<tr>")
                For Each arrCol As String() In lstCols
                    Dim xCell As XmlNode = If(arrCol(0) = "", Nothing, xRow.SelectSingleNode(arrCol(0)))
                    writer.Write("<td align=""" & arrCol(3) & """>" & HttpUtility.HtmlEncode(If(xCell Is Nothing, "", xCell.InnerText)) & "</td>")
                Next
                writer.Write("</tr>")
            Next
        End If
        writer.Write("</table>")
    End Sub

End Class

Namespace Global.WELNONOFRW
    ' The same grid under the name ColtRltDetls_Add declares.
    Public Class Grid
        Inherits Global.WELNONO.Grid
    End Class
End Namespace

Namespace Global
    ' The same grid under the name EMICalculator_MW_Add declares.
    Public Class Grid
        Inherits Global.WELNONO.Grid
    End Class
End Namespace
