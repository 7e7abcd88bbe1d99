' The object managers' maker-checker actions, through the toolbar of the Security Valuation
' screen (UL_LON_SecValue, OM_LON_SecValue, table SAM_tERT), read back from the page and PostgreSQL.
Public Class OMTests
    Private Const Url As String = "/UL_LON_SecValue.aspx?MID=LON10&SCR=SCR10&MPT=Loans/LON_SecValue&ACR=NMVDFCARGHUEPL"
    Private ReadOnly AcctID As String = "T" & Guid.NewGuid().ToString("N").Substring(0, 8)

    ' A toolbar action as the page's script sends it, with the key of this test and other fields
    Private Function Act(ByVal page As WebPage, ByVal tag As String, ByVal ParamArray fields() As String) As WebPage
        Dim values As New List(Of String) From {"ToolTxt", tag, "btnToolHidden", "", "TXTBrID", "1", "TXTPrdID", "2", "TXTAcctID", AcctID}
        values.AddRange(fields)
        Return page.Post(values.ToArray())
    End Function

    Private Function Saved(ByVal fileNo As String) As WebPage
        Dim page As WebPage = Act(New Browser().Get(Url), "N")
        page = Act(page, "C", "TXTFileno", fileNo)
        Assert.Contains("waiting for authorisation", page.Html)
        Return page
    End Function

    Private Function Status() As Object
        Return Db.Scalar("SELECT status FROM om_trecord WHERE omname = 'OM_LON_SecValue' AND keyval = @p0", "1|2|" & AcctID)
    End Function

    <Fact>
    Public Sub SaveThenApprove()
        Dim page As WebPage = Saved("F-1")
        Assert.Equal("UNAUTHORISED", Status())
        Assert.Equal("F-1", Db.Scalar("SELECT fileno FROM sam_tert WHERE brid = '1' AND prdid = '2' AND acctid = @p0", AcctID))
        Assert.Equal(1L, Db.Scalar("SELECT count(*) FROM ttunauthdata WHERE keyfields = @p0", "1|2|" & AcctID))
        page = Act(page, "A")
        Assert.Contains("Record approved", page.Html)
        Assert.Equal("AUTHORISED", Status())
        Assert.Equal(0L, Db.Scalar("SELECT count(*) FROM ttunauthdata WHERE keyfields = @p0", "1|2|" & AcctID))
        ' an approved record has nothing left to approve
        Assert.Contains("No unauthorised record", Act(page, "A").Html)
    End Sub

    <Fact>
    Public Sub SaveWithoutTheAccountIsRefused()
        Dim page As WebPage = Act(Act(New Browser().Get(Url), "N"), "C", "TXTAcctID", "")
        Assert.Contains("Enter AcctID", page.Html)
    End Sub

    <Fact>
    Public Sub Execute()
        Act(Act(New Browser().Get(Url), "N"), "E", "TXTFileno", "E-1")
        Assert.Equal("EXECUTED", Status())
        Assert.Equal("E-1", Db.Scalar("SELECT fileno FROM sam_tert WHERE acctid = @p0", AcctID))
    End Sub

    <Fact>
    Public Sub Reject()
        Act(Saved("F-1"), "R")
        Assert.Equal("REJECTED", Status())
    End Sub

    <Fact>
    Public Sub NewRecordWithAnExistingKeyIsRefused()
        Saved("F-1")
        Dim page As WebPage = Act(Act(New Browser().Get(Url), "N"), "C", "TXTFileno", "F-2")
        Assert.Contains("already exists", page.Html)
        Assert.Equal("F-1", Db.Scalar("SELECT fileno FROM sam_tert WHERE acctid = @p0", AcctID))
    End Sub

    <Fact>
    Public Sub DraftThenGetDraft()
        Dim page As WebPage = Act(Act(New Browser().Get(Url), "N"), "F", "TXTFileno", "D-1")
        Assert.Contains("Draft saved", page.Html)
        Assert.Null(Status())
        page = Act(page.Post("ToolTxt", "L", "btnToolHidden", ""), "G")
        Assert.Equal("D-1", page.Value("TXTFileno"))
    End Sub

    <Fact>
    Public Sub HistoryAfterAChange()
        Dim page As WebPage = Act(Saved("F-1"), "A")
        page = Act(Act(page, "M"), "C", "TXTFileno", "F-2")
        Assert.Equal("F-2", Db.Scalar("SELECT fileno FROM sam_tert WHERE acctid = @p0", AcctID))
        page = Act(page, "H")
        Assert.Equal("F-1", page.Value("TXTFileno"))
    End Sub

    <Fact>
    Public Sub GetUnauthorised()
        Dim page As WebPage = Act(Saved("F-1").Post("ToolTxt", "L", "btnToolHidden", ""), "U")
        Assert.Equal("F-1", page.Value("TXTFileno"))
    End Sub

    <Fact>
    Public Sub Delete()
        ' another menu's unauthorised record of the same key stays; another screen's record, of
        ' another table, keeps none of this screen's rows
        Db.Scalar("INSERT INTO ttunauthdata (mnuid, keyfields) VALUES ('LON07', @p0) RETURNING 1", "1|2|" & AcctID)
        Db.Scalar("INSERT INTO om_trecord (omname, keyval, status) VALUES ('OM_AcctPayOuts', @p0, 'AUTHORISED') RETURNING 1", "1|2|" & AcctID)
        Dim page As WebPage = Act(Act(Saved("F-1"), "M"), "D")
        Assert.Contains("Record deleted", page.Html)
        Assert.Null(Status())
        Assert.Equal(0L, Db.Scalar("SELECT count(*) FROM sam_tert WHERE acctid = @p0", AcctID))
        Assert.Equal("LON07", Db.Scalar("SELECT string_agg(mnuid, ',') FROM ttunauthdata WHERE keyfields = @p0", "1|2|" & AcctID))
    End Sub

    ' SAM_tERT is written by the ERT screen too: its record keeps the row, and this screen no longer finds its own
    <Fact>
    Public Sub DeleteKeepsTheRowOfAnotherScreenOfTheTable()
        Db.Scalar("INSERT INTO om_trecord (omname, keyval, status) VALUES ('OM_LON_ERT', @p0, 'AUTHORISED') RETURNING 1", "1|2|" & AcctID)
        Dim page As WebPage = Act(Act(Saved("F-1"), "M"), "D")
        Assert.Equal("DELETED", Status())
        Assert.Equal(1L, Db.Scalar("SELECT count(*) FROM sam_tert WHERE acctid = @p0", AcctID))
        Assert.Contains("No record found for the key 1|2|" & AcctID, Act(page, "M").Html)
    End Sub

    <Fact>
    Public Sub FetchOfAMissingKey()
        Dim page As WebPage = Act(New Browser().Get(Url), "M")
        Assert.Contains("No record found for the key 1|2|" & AcctID, page.Html)
    End Sub

    <Fact>
    Public Sub PrintOpensTheReportOfTheRecord()
        Dim page As WebPage = Act(Act(Saved("F-1"), "M"), "P")
        Dim report As String = System.Text.RegularExpressions.Regex.Match(page.Html, "window.open\('([^']*)'").Groups(1).Value
        Dim html As String = New Browser().Get(report).Html
        Assert.Contains("F-1", html)
        ' and what the screen keeps in TBLCONTROL
        Assert.Contains("<th>OprBrID</th>", html)
    End Sub
End Class
