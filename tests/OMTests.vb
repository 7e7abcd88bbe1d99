' The object managers' maker-checker actions, through the toolbar of the Security Valuation
' screen (UL_LON_SecValue, OM_LON_SecValue, table SAM_tERT), read back from the page and PostgreSQL;
' then the grids' rows, the address table and a new record's read tables on the screens that use them.
Imports System.Text.RegularExpressions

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
        Dim report As String = Regex.Match(page.Html, "window.open\('([^']*)'").Groups(1).Value
        Dim html As String = New Browser().Get(report).Html
        Assert.Contains("F-1", html)
        ' and what the screen keeps in TBLCONTROL
        Assert.Contains("<th>OprBrID</th>", html)
    End Sub

#Region "Grid rows, the address table, a new record's read tables"
    ' A toolbar action on the page, with the fields given
    Private Shared Function Tool(ByVal page As WebPage, ByVal tag As String, ByVal ParamArray fields() As String) As WebPage
        Dim values As New List(Of String)(fields)
        values.AddRange({"ToolTxt", tag, "btnToolHidden", ""})
        Return page.Post(values.ToArray())
    End Function

    ' A row as the grid's add button builds it: a cell for each field of the grid's area (its id less
    ' the control prefix), blank but for the values given
    Private Shared Function GridRow(ByVal page As WebPage, ByVal area As String, ByVal ParamArray values() As String) As String
        Dim html As String = Regex.Match(page.Html, "<table id=""" & area & """>.*?</table>", RegexOptions.Singleline).Value
        Dim row As String = ""
        For Each mt As Match In Regex.Matches(html, "<(?:input|select|textarea)[^>]*?\sid=""(D?)(?:TXT|TTN|TTC|TTD|CBO|MUL|LBL|HDN|CHK)(\w+)""")
            Dim cell As String = mt.Groups(1).Value & mt.Groups(2).Value
            Dim i As Integer = Array.IndexOf(values, cell)
            row &= "<" & cell & ">" & If(i >= 0, values(i + 1), "") & "</" & cell & ">"
        Next
        Return "<ROW>" & row & "</ROW>"
    End Function

    ' Each jewel of the grid is a row of lon_tjldetl under the account; a change replaces them and D removes them
    <Fact>
    Public Sub GridRowsAreRowsOfTheirTable()
        Const jl As String = "/UL_JewelLoan_Add.aspx?MID=LON06&SCR=SCR06&MPT=Loans/JewelLoan&ACR=NMVDFCARGHUEPL"
        Dim keys() As String = {"TXTBrID", "001", "LBLPrdID", "JL01", "TXTAcctID", AcctID}
        Dim page As WebPage = Tool(New Browser().Get(jl), "N", keys)
        Dim jewels As String = "<ROWS>" & GridRow(page, "JLDetlGrid", "JewelType", "CHAIN", "GrWt", "25.5", "IgnoreWt", "1.5") &
            GridRow(page, "JLDetlGrid", "JewelType", "RING", "GrWt", "30", "IgnoreWt", "2") & GridRow(page, "JLDetlGrid", "JewelType", "BANGLE", "GrWt", "12", "IgnoreWt", "0") & "</ROWS>"
        Tool(page, "C", "TXTBrID", "001", "LBLPrdID", "JL01", "TXTAcctID", AcctID, "TXTCusID", "C001", "GRDJLDetlGrid$GridXml", jewels)
        Dim sql As String = "SELECT string_agg(jeweltype || ' ' || grwt || '/' || ignorewt, ', ' ORDER BY jeweltype) FROM lon_tjldetl WHERE brid = '001' AND prdid = 'JL01' AND acctid = @p0"
        Assert.Equal("BANGLE 12/0, CHAIN 25.5/1.5, RING 30/2", Db.Scalar(sql, AcctID))
        page = Tool(New Browser().Get(jl), "M", keys)
        Assert.Contains("BANGLE", page.Value("GRDJLDetlGrid$GridXml"))
        ' a grid emptied of all its rows leaves none
        Tool(page, "C", "GRDJLDetlGrid$GridXml", "<ROWS/>")
        Assert.Equal(0L, Db.Scalar("SELECT count(*) FROM lon_tjldetl WHERE acctid = @p0", AcctID))
        page = Tool(New Browser().Get(jl), "M", keys)
        Tool(page, "C", "GRDJLDetlGrid$GridXml", "<ROWS>" & GridRow(page, "JLDetlGrid", "JewelType", "RING", "GrWt", "30", "IgnoreWt", "2") & "</ROWS>")
        Assert.Equal("RING 30/2", Db.Scalar(sql, AcctID))
        Tool(New Browser().Get(jl), "D", keys)
        Assert.Equal(0L, Db.Scalar("SELECT count(*) FROM lon_tjldetl WHERE acctid = @p0", AcctID))
    End Sub

    ' The existing-collateral lookup finds the second collateral of the grid, with its own section
    <Fact>
    Public Sub CollateralOfTheGridIsFoundByItsID()
        Const coll As String = "/UL_ColtRltDetls_Add.aspx?MID=LON03&SCR=SCR03&MPT=Loans/ColtRltDetls&ACR=NMVDFCARGHUEPL"
        Dim page As WebPage = Tool(New Browser().Get(coll), "N")
        Dim grid As String = "<ROWS>" & GridRow(page, "ColtDetGrd", "SecCode", "S01", "Coll_ID", "A" & AcctID, "Location", "Pune") &
            GridRow(page, "ColtDetGrd", "SecCode", "S02", "Coll_ID", "B" & AcctID, "RegnNo", "MH12AB1234") & "</ROWS>"
        Tool(page, "C", "TXTBrID", "001", "TXTPrdID", "HL", "TXTAcctID", AcctID, "GRDColtDetGrd$GridXml", grid)
        page = Tool(New Browser().Get(coll), "N").Post("CHKCollExt", "on").Post("TXTColl_ID", "B" & AcctID)
        Assert.Equal("S02", page.Value("TXTSecCode"))
        Assert.Equal("MH12AB1234", page.Value("TXTRegnNo"))
    End Sub

    ' The account's own address, kept on C, comes back when the account-level box is ticked again on M
    <Fact>
    Public Sub AccountLevelAddressIsFoundAgain()
        Const sl As String = "/UL_SecuredLoan_Add.aspx?MID=LON19&SCR=SCR19&MPT=Loans/SecuredLoan&ACR=NMVDFCARGHUEPL"
        Dim keys() As String = {"TXTBrID", "001", "LBLPrdID", "SL01", "TXTAcctID", AcctID}
        Dim page As WebPage = Tool(New Browser().Get(sl), "N", keys).Post("TXTCusID", "C001").Post("CHKAcctLevelAdd", "on")
        Tool(page, "C", "HDNAddressHdn", "<NewDataSet><Table><Add1>9 New Road</Add1></Table></NewDataSet>")
        page = Tool(New Browser().Get(sl), "M", keys)
        page.Fields.Remove("CHKAcctLevelAdd")
        page = page.Post()
        Assert.Contains("12 MG Road", page.Value("HDNAddressHdn"))
        Assert.Contains("9 New Road", page.Post("CHKAcctLevelAdd", "on").Value("HDNAddressHdn"))
    End Sub

    ' A revision started with N works from the account as M does: 11.25 less 0.25, its amount, the rate it saves
    <Fact>
    Public Sub NewRevisionStartsFromTheAccount()
        Const sch As String = "/UL_AcctSchDetl_Add.aspx?MID=LON02&SCR=SCR02&MPT=Loans/AcctSchDetl&ACR=NMVDFCARGHUEPL"
        Tool(Tool(New Browser().Get("/UL_SecuredLoan_Add.aspx?MID=LON19&SCR=SCR19&MPT=Loans/SecuredLoan&ACR=NMVDFCARGHUEPL"), "N", "TXTBrID", "001", "LBLPrdID", "SL02", "TXTAcctID", AcctID),
             "C", "TXTCusID", "C001", "TTCLnAmt", "100000", "TTNTenureMonths", "12", "TTDOpeningDt", "01/01/2026", "CBOIntVariance", "-", "TTNIntVarRate", "0.25")
        Dim keys() As String = {"TXTBrID", "001", "TXTPrdID", "SL02", "TXTAcctID", AcctID}
        Dim page As WebPage = Tool(New Browser().Get(sch), "N", keys).Post("CBORevIntVariance", "+", "TTNRevIntVarRate", "1.5", "BTNRateofInterest", "")
        Assert.Equal("11.00", page.Value("LBLCurROI"))
        page = page.Post("CBOReOptn", "E", "TTDRevDate", "01/01/2027", "BTNRepayCalc", "")
        Assert.Equal("", Regex.Match(page.Html, "<MSGVALUE>(.*?)</MSGVALUE>").Groups(1).Value)
        Tool(page, "C", "TXTRevID", "R1")
        page = Tool(New Browser().Get(sch), "M", keys).Post("CBORevIntVariance", "+", "TTNRevIntVarRate", "1.5", "BTNRateofInterest", "")
        Assert.Equal("12.50", page.Value("LBLProROI"))
    End Sub

    ' The letter of credit keeps the looked-up applicant's address when the address window is not opened
    <Fact>
    Public Sub LetterOfCreditKeepsTheApplicantsAddress()
        Const lc As String = "/UL_LetterOfCredit_Add.aspx?MID=LON11&SCR=SCR11&MPT=Loans/LetterOfCredit&ACR=NMVDFCARGHUEPL"
        Dim page As WebPage = Tool(New Browser().Get(lc), "N", "TXTBrID", "001", "LBLPrdID", "P10", "TXTAcctID", AcctID).Post("TXTCustomerID", "C002")
        Tool(page, "C")
        Assert.Contains("4 Park Street", Db.Scalar("SELECT address FROM sam_tadddetl WHERE brid = '001' AND prdid = 'P10' AND acctid = @p0", AcctID))
    End Sub
#End Region
End Class
