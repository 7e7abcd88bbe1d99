' Test helpers: a browser session against the running site (cookies, form fields, post back)
' and reads of the PostgreSQL database.
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions
Imports Npgsql

''' <summary>
''' One fetched response: the address it ended at, its body, the fields a browser would post, and
''' the Browser whose cookies later posts reuse.
''' </summary>
Public Class WebPage
    Public Url As String
    Public Html As String
    Public Fields As New Dictionary(Of String, String)
    Friend Browser As Browser

    ' Posts the form back with its own fields (view state included), the given fields changed.
    ' A button is pressed by naming it: Post("ToolTxt", "N", "btnToolHidden", "").
    Public Function Post(ByVal ParamArray nameValues() As String) As WebPage
        ' A copy, so a post never changes this page's fields; a test can post several times from
        ' one page, and each post starts from the same values.
        Dim data As New Dictionary(Of String, String)(Fields)
        For i As Integer = 0 To nameValues.Length - 1 Step 2
            ' Arguments come as name then value. A trailing name with no value gets an empty
            ' string, and a name given twice keeps its later value.
            data(nameValues(i)) = If(i + 1 < nameValues.Length, nameValues(i + 1), "")
        Next
        Return Browser.Send(Url, data)
    End Function

    ' The value of an input or textarea, or the selected option of a list, by id or name.
    Public Function Value(ByVal name As String) As String
        ' Keys are the name attributes ReadFields found; a name it did not find gives Nothing.
        Return If(Fields.ContainsKey(name), Fields(name), Nothing)
    End Function
End Class

Public Class Browser
    Public Shared ReadOnly Property Root() As String
        Get
            Dim s As String = Environment.GetEnvironmentVariable("WELNONO_URL")
            ' Trailing slashes are trimmed because every path the tests pass starts with one.
            Return If(String.IsNullOrEmpty(s), "http://127.0.0.1:8080", s.TrimEnd("/"c))
        End Get
    End Property

    ''' <summary>
    ''' Each Browser has its own container, so New Browser() starts a separate session, while pages
    ''' from one browser share its cookies.
    ''' </summary>
    Private Cookies As New CookieContainer

    Public Function [Get](ByVal path As String) As WebPage
        Return Send(Root & path, Nothing)
    End Function

    Friend Function Send(ByVal url As String, ByVal data As Dictionary(Of String, String)) As WebPage
        Dim req As HttpWebRequest = WebRequest.Create(url)
        req.CookieContainer = Cookies
        req.AllowAutoRedirect = True
        req.Timeout = 120000
        If data IsNot Nothing Then
            req.Method = "POST"
            req.ContentType = "application/x-www-form-urlencoded"
            Dim body As New StringBuilder
            For Each kv As KeyValuePair(Of String, String) In data
                If body.Length > 0 Then body.Append("&")
                ' Keys and values are URL-encoded and joined with ampersands; a Nothing value is
                ' sent as empty.
                body.Append(WebUtility.UrlEncode(kv.Key)).Append("=").Append(WebUtility.UrlEncode(If(kv.Value, "")))
            Next
            Dim bytes() As Byte = Encoding.UTF8.GetBytes(body.ToString)
            Using s As IO.Stream = req.GetRequestStream()
                s.Write(bytes, 0, bytes.Length)
            End Using
        End If
        Dim resp As HttpWebResponse
        Try
            resp = req.GetResponse()
        Catch ex As WebException When ex.Response IsNot Nothing
            resp = ex.Response
        End Try
        ' ResponseUri is the address after automatic redirects, and it is where Post sends next.
        Dim page As New WebPage With {.Browser = Me, .Url = resp.ResponseUri.ToString}
        Using r As New IO.StreamReader(resp.GetResponseStream())
            page.Html = r.ReadToEnd()
        End Using
        resp.Close()
        ReadFields(page)
        Return page
    End Function

    Private Shared Function Attr(ByVal tag As String, ByVal name As String) As String
        ' Only quoted values match: group 2 holds a double-quoted value, group 3 a single-quoted
        ' one. The leading whitespace stops a name such as value from matching inside data-value.
        Dim m As Match = Regex.Match(tag, "\s" & name & "\s*=\s*(""([^""]*)""|'([^']*)')", RegexOptions.IgnoreCase)
        If Not m.Success Then Return Nothing
        Return WebUtility.HtmlDecode(If(m.Groups(2).Success, m.Groups(2).Value, m.Groups(3).Value))
    End Function

    ' The fields a browser would post: inputs (checked boxes only), text areas and lists.
    Private Shared Sub ReadFields(ByVal page As WebPage)
        ' The alternation steps over quoted text, so a > inside an attribute value does not end
        ' the tag.
        For Each m As Match In Regex.Matches(page.Html, "<input\b(?:[^>""']|""[^""]*""|'[^']*')*>", RegexOptions.IgnoreCase)
            Dim name As String = Attr(m.Value, "name")
            If name Is Nothing Then Continue For
            Dim type As String = LCase(If(Attr(m.Value, "type"), "text"))
            ' Buttons are left out; one is sent only when a test names it in Post.
            If type = "submit" OrElse type = "button" OrElse type = "image" Then Continue For
            If (type = "checkbox" OrElse type = "radio") AndAlso Not Regex.IsMatch(m.Value, "\schecked\b", RegexOptions.IgnoreCase) Then Continue For
            ' A ticked box with no value posts on, and a later input with the same name replaces
            ' an earlier one.
            page.Fields(name) = If(Attr(m.Value, "value"), If(type = "checkbox", "on", ""))
        Next
        For Each m As Match In Regex.Matches(page.Html, "<textarea\b([^>]*)>(.*?)</textarea>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            Dim name As String = Attr(m.Groups(1).Value, "name")
            ' A leading line feed is dropped, as an HTML parser does right after the opening tag.
            If name IsNot Nothing Then page.Fields(name) = WebUtility.HtmlDecode(m.Groups(2).Value).TrimStart(vbLf)
        Next
        For Each m As Match In Regex.Matches(page.Html, "<select\b([^>]*)>(.*?)</select>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            Dim name As String = Attr(m.Groups(1).Value, "name")
            If name Is Nothing Then Continue For
            Dim opts As MatchCollection = Regex.Matches(m.Groups(2).Value, "<option\b[^>]*>", RegexOptions.IgnoreCase)
            Dim chosen As String = Nothing
            For Each o As Match In opts
                ' The first option is taken until a selected one appears, and the last selected
                ' option wins. For options A, B (selected) and C, the loop takes A, then B, and
                ' keeps B.
                If chosen Is Nothing OrElse Regex.IsMatch(o.Value, "\sselected\b", RegexOptions.IgnoreCase) Then chosen = If(Attr(o.Value, "value"), "")
            Next
            If chosen IsNot Nothing Then page.Fields(name) = chosen
        Next
    End Sub
End Class

Public Module Db
    Public ReadOnly Property ConnectionString() As String
        Get
            Dim s As String = Environment.GetEnvironmentVariable("WELNONO_DB")
            Return If(String.IsNullOrEmpty(s), "Host=127.0.0.1;Port=5432;Database=welnono;Username=welnono;Password=welnono", s)
        End Get
    End Property

    ' The rows a query returns; its values are passed as @p0, @p1, ...
    Public Function Rows(ByVal sql As String, ByVal ParamArray args() As Object) As DataTable
        Using cn As New NpgsqlConnection(ConnectionString)
            cn.Open()
            Using cmd As New NpgsqlCommand(sql, cn)
                For i As Integer = 0 To args.Length - 1
                    ' Parameter pN matches @pN in the SQL, and Nothing is sent as DBNull.
                    cmd.Parameters.AddWithValue("p" & i, If(args(i), DBNull.Value))
                Next
                Dim t As New DataTable
                Using r As NpgsqlDataReader = cmd.ExecuteReader()
                    t.Load(r)
                End Using
                Return t
            End Using
        End Using
    End Function

    Public Function Scalar(ByVal sql As String, ByVal ParamArray args() As Object) As Object
        Dim t As DataTable = Rows(sql, args)
        ' Returns the first column of the first row, or Nothing when no row comes back; a NULL
        ' column value comes back as DBNull.Value instead.
        Return If(t.Rows.Count = 0, Nothing, t.Rows(0)(0))
    End Function
End Module
