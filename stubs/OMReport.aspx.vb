' Stand-in for the report server that Print (toolbar P) opens: the report server is not rebuilt.
' The object manager puts /stubs/OMReport.aspx?OM=<object manager>&KEY=<key fields "Br|Prd|Acct">
' in TBLCONTROLDEF.URL; this page lists the saved record: its status and its stored rows.
Public Class OMReport
    Inherits System.Web.UI.Page

    Private Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim typOM As Type = GetType(OM_Loans.OMBase).Assembly.GetType("WELNONO.OM_Loans." & Request.QueryString("OM"))
        If typOM Is Nothing OrElse Not typOM.IsSubclassOf(GetType(OM_Loans.OMBase)) Then
            Response.StatusCode = 404
            Response.Write("No such report")
            Exit Sub
        End If
        Dim objOMan As OM_Loans.OMBase = Activator.CreateInstance(typOM)
        Dim sb As New Text.StringBuilder("<html><head><title>Report</title></head><body>")
        sb.Append("<h1>" & HttpUtility.HtmlEncode(typOM.Name & " " & Request.QueryString("KEY")) & "</h1>")
        For Each dt As DataTable In objOMan.FnStoredRows(Request.QueryString("KEY") & "")
            sb.Append("<h2>" & HttpUtility.HtmlEncode(dt.TableName) & "</h2><table border=""1"">")
            For Each row As DataRow In dt.Rows
                For Each dc As DataColumn In dt.Columns
                    sb.Append("<tr><th>" & HttpUtility.HtmlEncode(dc.ColumnName) & "</th><td>" & HttpUtility.HtmlEncode(row(dc) & "") & "</td></tr>")
                Next
            Next
            sb.Append("</table>")
        Next
        Response.Write(sb.Append("</body></html>").ToString())
    End Sub

End Class
