' The recovery and post-dated cheque screens: SARFAESI action, suits filed and the
' post-dated cheques of a loan account, run over HTTP as a user runs them: the toolbar sets ToolTxt
' and clicks btnToolHidden; an event posts its control. Each test opens its own loan account on
' the secured-loan screen first, as the recovery screens need.
Public Class Screens11Tests
    ''' <summary>
    ''' Each screen is reached by its path and query string; ChequeRulesOfTheGrid swaps the MID
    ''' value to reach the cheque page under a menu that grants no rights.
    ''' </summary>
    Private Const cSarfaesi As String = "/UL_LnSarfaesi_Add.aspx?MID=LON13&SCR=SCR13&MPT=Loans/LnSarfaesi&ACR=NMVDFCARGHUEPL"
    Private Const cSuit As String = "/UL_LnSuitfiles_Add.aspx?MID=LON14&SCR=SCR14&MPT=Loans/LnSuitfiles&ACR=NMVDFCARGHUEPL"
    Private Const cPDC As String = "/UL_PDCScreen_NEW_EMP.aspx?MID=LON17&SCR=SCR17&MPT=Loans/PDCScreen_NEW_EMP&ACR=NMVDFCARGHUEPL"
    Private Const cLoanMort As String = "/UL_LoanMort_Add.aspx?MID=LON15&SCR=SCR15&MPT=Loans/LoanMort&ACR=NMVDFCARGHUEPL"
    ''' <summary>
    ''' xUnit builds a new instance for every test, so each test gets its own account: R plus the
    ''' first eight hex digits of a new GUID. Rows keyed by it never clash with another test's rows
    ''' or an earlier run's.
    ''' </summary>
    Private ReadOnly AcctID As String = "R" & Guid.NewGuid().ToString("N").Substring(0, 8)

    ''' <summary>
    ''' Opens the account before any test body runs. N starts a new record, then C saves it with
    ''' branch 001, product SL01, this account and 100000 over 12 months; the other screens key
    ''' their records on this account.
    ''' </summary>
    Public Sub New()
        Dim p As WebPage = New Browser().Get("/UL_SecuredLoan_Add.aspx?MID=LON19&SCR=SCR19&MPT=Loans/SecuredLoan&ACR=NMVDFCARGHUEPL")
        p = p.Post("ToolTxt", "N", "btnToolHidden", "")
        ' The result is not checked here. This page takes the product as LBLPrdID, while the
        ' screens under test take TXTPrdID in Act.
        p.Post("ToolTxt", "C", "btnToolHidden", "", "TXTBrID", "001", "LBLPrdID", "SL01", "TXTAcctID", AcctID, "TXTCusID", "C001", "TTCLnAmt", "100000", "TTNTenureMonths", "12", "TTDOpeningDt", "01/01/2026")
    End Sub

    ' A toolbar action with this test's account as the key
    Private Function Act(ByVal p As WebPage, ByVal strCode As String, ByVal ParamArray kv() As String) As WebPage
        ' The key fields come first and kv is appended, so a name repeated in kv wins, because
        ' Post writes the pairs in order into one dictionary.
        Dim lst As New List(Of String) From {"ToolTxt", strCode, "btnToolHidden", "", "TXTBrID", "001", "TXTPrdID", "SL01", "TXTAcctID", AcctID}
        lst.AddRange(kv)
        Return p.Post(lst.ToArray())
    End Function

    Private Function Saved(ByVal strUrl As String, ByVal ParamArray kv() As String) As WebPage
        ' A new Browser means new cookies, so each save runs in its own session. Read inside out:
        ' N, then C with kv.
        Dim p As WebPage = Act(Act(New Browser().Get(strUrl), "N"), "C", kv)
        Assert.Contains("waiting for authorisation", p.Html)
        Return p
    End Function

    Private Function Status(ByVal strOM As String) As Object
        ' The record key is branch, product and account joined by pipes, for example 001|SL01|R
        ' followed by eight hex digits. When there is no row the result is Nothing, which the
        ' delete tests check with Assert.Null.
        Return Db.Scalar("SELECT status FROM om_trecord WHERE omname = @p0 AND keyval = @p1", strOM, "001|SL01|" & AcctID)
    End Function

#Region "SARFAESI"
    <Fact>
    Public Sub SarfaesiSaveApproveModifyAndHistory()
        Dim p As WebPage = Saved(cSarfaesi, "TXTCourtName", "DRT Chennai", "cboTPA", "Y")
        Assert.Equal("UNAUTHORISED", Status("OM_LoanSarfaesi"))
        ' The approve result is not kept, so p stays the saved page and the next M posts from the
        ' fields that page carried.
        Assert.Contains("Record approved", Act(p, "A").Html)
        p = Act(p, "M")
        Assert.Equal({"DRT Chennai", "Y"}, {p.Value("TXTCourtName"), p.Value("cboTPA")})
        p = Act(p, "C", "TXTCourtName", "High Court")
        Assert.Contains("High Court", Db.Scalar("SELECT ctlxml FROM om_trecord WHERE omname = 'OM_LoanSarfaesi' AND keyval = @p0", "001|SL01|" & AcctID))
        ' H shows the history, which still holds the approved value rather than the change
        ' awaiting authorisation.
        Assert.Equal("DRT Chennai", Act(p, "H").Value("TXTCourtName"))
        ' Saving, approving and modifying on this screen leave the opened account as its single
        ' lon_tinstent row.
        Assert.Equal(1L, Db.Scalar("SELECT count(*) FROM lon_tinstent WHERE acctid = @p0", AcctID))
    End Sub

    <Fact>
    Public Sub SarfaesiOfAnAccountNeverOpenedIsRefused()
        Dim p As WebPage = Act(New Browser().Get(cSarfaesi), "N")
        ' Posted directly rather than through Act, since Act always sends this test's opened
        ' account as the key; the NO prefix names an account the constructor never opened.
        p = p.Post("ToolTxt", "C", "btnToolHidden", "", "TXTBrID", "001", "TXTPrdID", "SL01", "TXTAcctID", "NO" & AcctID)
        Assert.Contains("has not been opened", p.Html)
        Assert.Equal(0L, Db.Scalar("SELECT count(*) FROM lon_tinstent WHERE acctid = @p0", "NO" & AcctID))
        Assert.Equal(0L, Db.Scalar("SELECT count(*) FROM om_trecord WHERE keyval = @p0", "001|SL01|NO" & AcctID))
    End Sub

    <Fact>
    Public Sub SarfaesiDraftClearAndGetDraft()
        ' F keeps the typed value as a draft; L then empties the form, and G brings the draft
        ' back.
        Dim p As WebPage = Act(Act(New Browser().Get(cSarfaesi), "N"), "F", "TXTCourtName", "Draft court")
        Assert.Contains("Draft saved", p.Html)
        p = Act(p, "L")
        Assert.Equal("", p.Value("TXTCourtName"))
        Assert.Equal("Draft court", Act(p, "G").Value("TXTCourtName"))
    End Sub

    <Fact>
    Public Sub SarfaesiUnauthorisedRejectPrintAndDelete()
        ' Z after a save leaves an empty form, and U loads the unauthorised record back into it; R
        ' then rejects that record.
        Dim p As WebPage = Act(Saved(cSarfaesi, "TXTCourtName", "DRT Chennai"), "Z")
        Assert.Equal("", p.Value("TXTCourtName"))
        p = Act(p, "U")
        Assert.Equal("DRT Chennai", p.Value("TXTCourtName"))
        Assert.Contains("Record rejected", Act(p, "R").Html)
        Assert.Equal("REJECTED", Status("OM_LoanSarfaesi"))
        Assert.Contains("/stubs/OMReport.aspx?OM=OM_LoanSarfaesi", Act(p, "P").Html)
        Assert.Contains("Record deleted", Act(p, "D").Html)
        ' Delete removes the record row, so Status finds nothing, while the opened account row
        ' stays.
        Assert.Null(Status("OM_LoanSarfaesi"))
        Assert.Equal(1L, Db.Scalar("SELECT count(*) FROM lon_tinstent WHERE acctid = @p0", AcctID))
    End Sub

    ' V, then D on the viewed record: the page it hands D on to deletes it
    <Fact>
    Public Sub SarfaesiViewThenDeleteRemovesTheRecord()
        Dim p As WebPage = Act(Saved(cSarfaesi, "TXTCourtName", "DRT Chennai"), "V")
        Assert.Equal("DRT Chennai", p.Value("TXTCourtName"))
        ' Only the toolbar fields are given here, so every key field comes from what the viewed
        ' page carries, unlike Act, which adds the test's own key.
        Assert.Contains("Record deleted", p.Post("ToolTxt", "D", "btnToolHidden", "").Html)
        Assert.Null(Status("OM_LoanSarfaesi"))
    End Sub

    ' The customer typed on the pages that keep only the account's key: its name, or a message; the
    ' address window with its address (shown only); the address editable once the box is ticked
    <Fact>
    Public Sub CustomerLookupAddressAndAccountLevelBoxOnTheAccountKeyPages()
        For Each strUrl As String In {cSarfaesi, cSuit, cLoanMort}
            Dim p As WebPage = Act(New Browser().Get(strUrl), "N")
            ' The message page is not kept, so the next post starts again from the page after N.
            Assert.Contains("Customer NOCUS does not exist", p.Post("TXTCusID", "NOCUS").Html)
            p = p.Post("TXTCusID", "C001")
            Assert.Equal("Ravi Kumar Sharma", p.Value("DTXTCusID"))
            ' q is a separate response; the checkbox below is posted from p, the page with the
            ' customer filled in.
            Dim q As WebPage = p.Post("BTNADDRESS", "")
            Assert.Contains("/Includes/UL_Address.aspx", q.Html)
            Assert.Contains("12 MG Road", q.Value("HDNAddressHdn"))
            Assert.Equal("Y", q.Value("HDNAddressRdOnly"))
            ' on is what a browser posts for a ticked box with no value, the same default
            ' ReadFields uses.
            Assert.Equal("N", p.Post("CHKAcctLevelAdd", "on").Value("HDNAddressRdOnly"))
        Next
    End Sub

    <Fact>
    Public Sub SarfaesiLoanEventsAndNavigation()
        Dim p As WebPage = Act(New Browser().Get(cSarfaesi), "N")
        ' Every event here posts from the same p, so each runs on the fresh page after N and none
        ' sees another's result.
        Assert.Contains("Product SL01: Reducing interest", p.Post("BTNInterestParameter", "").Html)
        ' with no customer typed, the address window asks for one
        Assert.Contains("Enter the customer ID", p.Post("BTNADDRESS", "").Html)
        ' the loan figures are the opened account's: 100000 at 10.50 % over 12 months
        Assert.Contains("Instalment: 8814.86 a month for 12 months", p.Post("BTNRepaymentCalc", "").Html)
        Assert.Contains("FnLinkUp('/UL_LnSarfaesi_Add.aspx?ACR=NMVDFCARGHUEPL&MID=LON13", p.Post("BtnClose", "").Html)
        ' A screen code in the get-it box moves to another screen; Url is the address after
        ' redirects, which Send takes from the response.
        Assert.Contains("UL_LnSuitfiles_Add.aspx", p.Post("txtGetIt", "SUT", "btnGetIt", "").Url)
    End Sub
#End Region

#Region "Suits filed"
    <Fact>
    Public Sub SuitSaveModifyAndView()
        Dim p As WebPage = Saved(cSuit, "TXTSuitno", "OS 12/2026", "cbopossesion", "DRT")
        Assert.Contains("Debt Recovery Tribunal", p.Html)
        ' Read inside out: M loads the saved suit and C saves the new number, after which the
        ' record waits for authorisation again.
        p = Act(Act(p, "M"), "C", "TXTSuitno", "OS 13/2026")
        Assert.Equal("UNAUTHORISED", Status("OM_LoanSuit"))
        p = Act(p, "V")
        Assert.Contains("UL_LnSuitfiles_Add.aspx", p.Url)
        Assert.Equal({"OS 13/2026", "DRT"}, {p.Value("TXTSuitno"), p.Value("cbopossesion")})
    End Sub

    <Fact>
    Public Sub SuitEventsAndChildMenu()
        Dim p As WebPage = Act(New Browser().Get(cSuit), "N")
        ' The twelfth row is the last of the account's 12 monthly instalments.
        Assert.Contains("<tr><td>12</td><td>01/01/2027</td>", p.Post("BTNRepaymentSch", "").Html)
        Assert.Contains("Product SL01", p.Post("BTNInterestParameter", "").Html)
        ' TXTPrdID replaces the page's product for this one post only; p itself is unchanged.
        Assert.Contains("Product NOPRD does not exist", p.Post("TXTPrdID", "NOPRD", "BTNInterestParameter", "").Html)
        ' HDNCommon carries the child page's address, and btnChildMnu answers with a script that
        ' opens it.
        Assert.Contains("FnOpenWindow('/UL_AcctPayOutsDetl_Add.aspx?MID=LON01')", p.Post("HDNCommon", "/UL_AcctPayOutsDetl_Add.aspx?MID=LON01", "btnChildMnu", "").Html)
    End Sub
#End Region

#Region "Post-dated cheques"
    ' The cheque of a number added to the grid of the page, for this test's account
    Private Function AddCheque(ByVal p As WebPage, ByVal strNo As String, ByVal ParamArray kv() As String) As WebPage
        ' The base fields carry the cheque page's key (branch, PDC product and this account), the
        ' loan account and a default cheque with company 001 and amount 2500. kv is appended, so
        ' it can replace any of these, such as the date or the account.
        Dim lst As New List(Of String) From {"TXTBrID", "001", "TXTBRSPrdId", "PDC", "TXTBRSAcctId", AcctID, "TXTBRID_BRS_tInstrAcctLink", "001", "TXTPRDID", "SL01", "TXTAcctID", AcctID, _
            "TXTCMPID", "001", "TXTChequeNo", strNo, "TTDChequeDt", "01/02/2026", "TXTAmount", "2500", "BtnAddToGrd", "Add to Grid"}
        lst.AddRange(kv)
        Return p.Post(lst.ToArray())
    End Function

    Private Function PDCAct(ByVal p As WebPage, ByVal strCode As String) As WebPage
        ' The key here is the branch, the PDC product and this account as the BRS account, not the
        ' loan product that Act sends.
        Return p.Post("ToolTxt", strCode, "btnToolHidden", "", "TXTBrID", "001", "TXTBRSPrdId", "PDC", "TXTBRSAcctId", AcctID)
    End Function

    <Fact>
    Public Sub ChequesAddedToTheGridAreSavedWithTheRecord()
        ' Read inside out: N, then cheque 100001 with the default date, then 100002 with its own
        ' date.
        Dim p As WebPage = AddCheque(AddCheque(PDCAct(New Browser().Get(cPDC), "N"), "100001"), "100002", "TTDChequeDt", "01/03/2026")
        Assert.Contains("<td>100002</td><td>01/03/2026</td><td>001</td>", p.Html)
        ' each row's company list holds the companies, its own selected
        Assert.Matches("LBLChequesubmission[^>]*>\s*<option selected=""selected"" value=""001"">WELNONO</option>", p.Html)
        Assert.Contains("waiting for authorisation", PDCAct(p, "C").Html)
        ' The save links the BRS account to the loan account; both are AcctID here.
        Assert.Equal(AcctID, Db.Scalar("SELECT acctid FROM brs_tinstracctlink WHERE brsacctid = @p0", AcctID))
        ' L clears the page and M loads the saved record, so both rows now come from the database
        ' rather than from the earlier posts.
        p = PDCAct(PDCAct(p, "L"), "M")
        Assert.Contains("<td>100001</td>", p.Html)
        Assert.Contains("<td>100002</td>", p.Html)
    End Sub

    <Fact>
    Public Sub SaveBeforeAnyChequeKeepsTheRecord()
        Assert.Contains("waiting for authorisation", PDCAct(PDCAct(New Browser().Get(cPDC), "N"), "C").Html)
    End Sub

    <Fact>
    Public Sub ChequeRulesOfTheGrid()
        Dim p As WebPage = PDCAct(New Browser().Get(cPDC), "N")
        ' Each check posts from the same fresh p, so every cheque is judged against an empty grid;
        ' only the duplicate check adds 1 first and then adds it again.
        Assert.Contains("does not exist", AddCheque(p, "1", "TXTAcctID", "NOACCT").Html)
        Assert.Contains("Enter the cheque number and an amount", AddCheque(p, "1", "TXTAmount", "0").Html)
        Assert.Contains("Enter the cheque date as dd/MM/yyyy", AddCheque(p, "1", "TTDChequeDt", "31/02/2026").Html)
        Assert.Contains("Company NOCMP does not exist", AddCheque(p, "1", "TXTCMPID", "NOCMP").Html)
        Assert.Contains("Cheque 1 is already in the grid", AddCheque(AddCheque(p, "1"), "1").Html)
        ' without rights on the menu, Add to Grid and the OM button stop as the toolbar does
        Dim r As WebPage = New Browser().Get(cPDC.Replace("LON17", "LON99"))
        Assert.Contains("fnOnProcessEnd();", AddCheque(r, "1").Html)
        Assert.Contains("fnOnProcessEnd();", r.Post("btnHidden", "").Html)
    End Sub

    <Fact>
    Public Sub GridPageSizeGoToPageAndUpdate()
        ' A second company is needed for the row update; ON CONFLICT DO NOTHING lets the insert
        ' run again on a database that already has it.
        Db.Scalar("INSERT INTO SAM_tCmpMst VALUES ('002', 'OTHER') ON CONFLICT DO NOTHING")
        Dim p As WebPage = PDCAct(New Browser().Get(cPDC), "N")
        For i As Integer = 1 To 6
            ' The number is built by joining strings, giving 300001 to 300006.
            p = AddCheque(p, "30000" & i)
        Next
        ' Update of a row takes the company chosen on that row
        Assert.Contains("<td>300002</td><td>01/02/2026</td><td>002</td>", p.Post("__EVENTTARGET", "datagrid1$ctl03$ctl00", "datagrid1$ctl03$LBLChequesubmission", "002").Html)
        Assert.DoesNotContain("<td>300006</td>", p.Html)
        ' A pager postback: the event target alone names the link, and the page it opens holds the
        ' sixth cheque.
        p = p.Post("__EVENTTARGET", "datagrid1$ctl08$ctl01", "__EVENTARGUMENT", "")
        Assert.Contains("<td>300006</td>", p.Html)
        ' A page size of 4 over six cheques gives two pages, holding 4 rows and 2 rows.
        p = p.Post("ToolTxt", "M", "Button1", "Page Size", "TextBox1", "4")
        Assert.Contains("Of 2", p.Html)
        ' the box the last use left empty keeps the page size
        p = p.Post("Button1", "Page Size")
        Assert.Contains("<td>300004</td>", p.Html)
        Assert.DoesNotContain("<td>300005</td>", p.Html)
        ' Page number 1 shows 300005 but not 300004, so it is the second of the two pages.
        p = p.Post("Button2", "Go to Page", "TextBox2", "1")
        Assert.Contains("<td>300005</td>", p.Html)
        Assert.DoesNotContain("<td>300004</td>", p.Html)
        Assert.Contains("<td>300006</td>", p.Post("Button3", "Update").Html)
    End Sub
#End Region

End Class
