' The pay-out instructions (UL_AcctPayOutsDetl_Add/_View), the schedule revision (UL_AcctSchDetl_Add/_View),
' the ERT (UL_LON_ERT) and the EMI calculator (UL_EMICalculator_MW_Add), over HTTP, read back from the page
' and PostgreSQL. The revision works on account 001/SL01/80001 of db/screens_08.sql: 420000 outstanding,
' 60 months, product SL01 at 10.50 % plus the account's 0.50.

Public Class Screens08Tests
    Private Const PayUrl As String = "/UL_AcctPayOutsDetl_Add.aspx?MID=LON01&SCR=SCR01&MPT=Loans/AcctPayOutsDetl&ACR=NMVDFCARGHUEPL"
    Private Const PayViewUrl As String = "/UL_AcctPayOutsDetl_View.aspx?MID=LON01&SCR=SCR01&MPT=Loans/AcctPayOutsDetl&ACR=NMVDFCARGHUEPL"
    Private Const SchUrl As String = "/UL_AcctSchDetl_Add.aspx?MID=LON02&SCR=SCR02&MPT=Loans/AcctSchDetl&ACR=NMVDFCARGHUEPL"
    Private Const SchViewUrl As String = "/UL_AcctSchDetl_View.aspx?MID=LON02&SCR=SCR02&MPT=Loans/AcctSchDetl&ACR=NMVDFCARGHUEPL"
    Private Const ErtUrl As String = "/UL_LON_ERT.aspx?MID=LON07&SCR=SCR07&MPT=Loans/LON_ERT&ACR=NMVDFCARGHUEPL"
    Private Const EmiUrl As String = "/UL_EMICalculator_MW_Add.aspx?MID=LON04&SCR=SCR04&MPT=Loans/EMICalculator_MW&ACR=NL"
    ''' <summary>
    ''' A per-instance field. Because xUnit builds the class anew for each test, every test works on
    ''' its own "P" plus eight hex characters account and leaves the others' rows alone.
    ''' </summary>
    Private ReadOnly AcctID As String = "P" & Guid.NewGuid().ToString("N").Substring(0, 8)
    ''' <summary>
    ''' Two pay-out rows: ECS with sequence 1 at 60 % and TRF with sequence 2 at 40 %, so the
    ''' sequences are distinct and the percentages sum to 100.
    ''' </summary>
    Private Const Grid As String = "<ROWS><ROW><PayOutType>ECS</PayOutType><SequenceNo>1</SequenceNo><CreditPercentage>60</CreditPercentage></ROW>" &
        "<ROW><PayOutType>TRF</PayOutType><SequenceNo>2</SequenceNo><CreditPercentage>40</CreditPercentage></ROW></ROWS>"

    ' A toolbar action as the page's script sends it, on the given key
    Private Shared Function Act(ByVal page As WebPage, ByVal tag As String, ByVal acct As String, ByVal ParamArray fields() As String) As WebPage
        ' Unlike the other screens' helper, the toolbar pair comes first here, followed by the
        ' keys (branch 001, product SL01 as TXTPrdID, account), then the caller's fields. An empty
        ' tag also matches "GHU".
        Dim values As New List(Of String) From {"ToolTxt", tag, IIf("GHU".Contains(tag), "btnGHUHidden", "btnToolHidden"), "", "TXTBrID", "001", "TXTPrdID", "SL01", "TXTAcctID", acct}
        values.AddRange(fields)
        Return page.Post(values.ToArray())
    End Function

    ' An ECS pay-out of this test's account, confirmed
    Private Function PayOutSaved() As WebPage
        Dim page As WebPage = Act(New Browser().Get(PayUrl), "N", AcctID).Post("TXTPayOutType", "ecs")
        Assert.Equal("ECS to another bank", page.Value("DTXTPayOutType"))
        ' The confirm carries the single instruction's fields together with the whole grid, whose
        ' percentages total 100.
        page = Act(page, "C", AcctID, "TTNSequenceNo", "1", "TTNCreditPercentage", "60", "TXTDestAcctNo", "998877", "GRDGrdAcctPayOut$GridXml", Grid)
        ' Pages of this group answer a confirm with "waiting for authorisation" rather than
        ' "Record saved".
        Assert.Contains("waiting for authorisation", page.Html)
        Return page
    End Function

    ' The sample account opened for its revision (M), the revised rate 1 % above the current one
    Private Shared Function Revising(ByVal ParamArray fields() As String) As WebPage
        ' M on the sample account 80001 (420000 outstanding, 60 months) fills the current terms.
        Dim page As WebPage = Act(New Browser().Get(SchUrl), "M", "80001")
        ' Resets every revision choice to a known state: no revised amount, no considered
        ' prepayment, no tenure option, 0 extended months, and +1 % variance. It then presses the
        ' rate button so that the proposed rate exists before the caller's fields are posted.
        page = page.Post("LBLRevLnAmt", "", "CBOConPrepay", "N", "CBOTenureOptn", "", "TTNExtendedMonths", "0", "CBORevIntVariance", "+", "TTNRevIntVarRate", "1", "BTNRateofInterest", "")
        ' The caller's fields follow in a separate post, so they work on top of the computed rate.
        Return page.Post(fields)
    End Function

#Region "UL_AcctPayOutsDetl_Add / _View"
    <Fact>
    Public Sub PayOutConfirmSavesTheInstruction()
        ' Only the database row is checked here, since PayOutSaved already asserted the page's
        ' answer.
        PayOutSaved()
        Dim row As DataRow = Db.Rows("SELECT * FROM sam_tacctpayouts WHERE brid = '001' AND prdid = 'SL01' AND acctid = @p0", AcctID).Rows(0)
        Assert.Equal("ECS", row("payouttype"))
        Assert.Equal("N", row("isownbank"))
        Assert.Equal("998877", row("destacctno"))
    End Sub

    <Fact>
    Public Sub PayOutTypeOpensTheFieldsItPaysThrough()
        Dim page As WebPage = Act(New Browser().Get(PayUrl), "N", AcctID)
        Dim ecs As String = page.Post("TXTPayOutType", "ECS").Html
        Assert.Contains("FnExecuteTasks('ECS')", ecs)
        ' An ECS type turns on the own-bank disbursement task as well, and keeps TXTPayOutAcctID's
        ' task group off.
        Assert.Contains("FnExecuteTasks('TSK_OWNBANK_DSB')", ecs)
        Assert.Contains("FnTaskGroupsProp('TXTPayOutAcctID','false'", ecs)
        Dim trf As WebPage = page.Post("TXTPayOutType", "TRF")
        Assert.Equal("Y", trf.Value("HDNIsOwnBank"))
        Assert.Contains("FnExecuteTasks('ECSDisable')", trf.Html)
        Assert.DoesNotContain("TSK_OWNBANK_DSB", trf.Html)
        ' An unknown type is reported by name instead of being accepted.
        Assert.Contains("Pay-out type XX does not exist", page.Post("TXTPayOutType", "XX").Html)
    End Sub

    <Fact>
    Public Sub GridValidationChecksSequencesAndPercentages()
        Dim page As WebPage = Act(New Browser().Get(PayUrl), "N", AcctID)
        Assert.Contains("The pay-out instructions are valid", page.Post("GRDGrdAcctPayOut$GridXml", Grid, "BTNGrdValdn", "").Html)
        ' Replacing 40 with 30 leaves 60 + 30 = 90.
        Assert.Contains("add up to 90, not 100", page.Post("GRDGrdAcctPayOut$GridXml", Grid.Replace(">40<", ">30<"), "BTNGrdValdn", "").Html)
        ' Only the second row's sequence number is the text ">2<", so the replacement makes both
        ' rows sequence 1.
        Assert.Contains("Sequence number 1 is repeated", page.Post("GRDGrdAcctPayOut$GridXml", Grid.Replace(">2<", ">1<"), "BTNGrdValdn", "").Html)
        ' Validating without any grid posted asks for rows first.
        Assert.Contains("Add the pay-out instructions to the grid", page.Post("BTNGrdValdn", "").Html)
    End Sub

    <Fact>
    Public Sub PayOutClearEmptiesThePayOutProduct()
        ' The payout product and its description are posted together with L, and Clear must empty
        ' both.
        Dim page As WebPage = Act(Act(New Browser().Get(PayUrl), "N", AcctID), "L", AcctID, "LBLPayOutPrdID", "SB01", "DLBLPayOutPrdID", "Savings")
        Assert.Equal("", page.Value("LBLPayOutPrdID"))
        Assert.Equal("", page.Value("DLBLPayOutPrdID"))
    End Sub

    <Fact>
    Public Sub PayOutViewShowsTheSavedInstruction()
        PayOutSaved()
        Dim page As WebPage = Act(New Browser().Get(PayViewUrl), "V", AcctID)
        Assert.Equal("ECS", page.Value("VLBPayOutType"))
        Assert.Equal("60", page.Value("VLBCreditPercentage"))
        ' A key with an extra "X" has no record, and the message repeats it in
        ' branch|product|account form.
        Assert.Contains("No record found for the key 001|SL01|" & AcctID & "X", Act(page, "V", AcctID & "X").Html)
    End Sub

    <Fact>
    Public Sub PayOutDeleteRemovesTheInstruction()
        ' Delete is sent after M on the page that saved the instruction.
        Dim page As WebPage = Act(Act(PayOutSaved(), "M", AcctID), "D", AcctID)
        Assert.Contains("Record deleted", page.Html)
        Assert.Null(Db.Scalar("SELECT acctid FROM sam_tacctpayouts WHERE acctid = @p0", AcctID))
    End Sub
    <Fact>
    Public Sub PayOutChildPageTakesTheLoanAccountOfItsParent()
        ' One browser is used throughout, so the parent's session carries the opened loan account
        ' into the child page.
        Dim br As New Browser
        Dim parent As WebPage = br.Get("/UL_SecuredLoan_Add.aspx?MID=LON19&SCR=SCR19&MPT=Loans/SecuredLoan&ACR=NMVDFCARGHUEPL")
        parent = parent.Post("ToolTxt", "M", "btnToolHidden", "", "TXTBrID", "001", "LBLPrdID", "SL01", "TXTAcctID", "80001")
        ' The child-menu post passes page and menu ID in HDNCommon, separated by a bar. The answer
        ' is only a script that opens the window, so the child page is then fetched directly.
        Assert.Contains("FnOpenWindow('UL_AcctPayOutsDetl_Add.aspx'", parent.Post("HDNCommon", "UL_AcctPayOutsDetl_Add.aspx|LON01", "btnChildMnu", "").Html)
        Dim child As WebPage = br.Get(PayUrl & "&CHILD=YES")
        Assert.Equal("80001", child.Value("TXTAcctID"))
        Assert.Equal("SL01", child.Value("TXTPrdID"))
    End Sub

    <Fact>
    Public Sub PayOutChildViewHandsModifyOnToTheChildAddPage()
        PayOutSaved()
        ' View on the child page, then M, must stay in child mode and keep the same account.
        Dim page As WebPage = Act(Act(New Browser().Get(PayViewUrl & "&CHILD=YES"), "V", AcctID), "M", AcctID)
        Assert.Contains("UL_AcctPayOutsDetl_Add.aspx", page.Url)
        Assert.Equal(AcctID, page.Value("TXTAcctID"))
        ' Confirming from there changes only the destination account, and the new value must reach
        ' the table.
        Assert.Contains("waiting for authorisation", Act(page, "C", AcctID, "TXTDestAcctNo", "554433").Html)
        Assert.Equal("554433", Db.Scalar("SELECT destacctno FROM sam_tacctpayouts WHERE acctid = @p0", AcctID))
    End Sub
#End Region

#Region "UL_AcctSchDetl_Add / _View"
    <Fact>
    Public Sub RevisedRateMovesTheCurrentRate()
        Dim page As WebPage = Revising()
        ' The current rate is the product's 10.50 plus the account's 0.50, which is 11.00. The
        ' proposed rate adds the 1 % variance to give 12.00.
        Assert.Equal("11.00", page.Value("LBLCurROI"))
        Assert.Equal("12.00", page.Value("LBLProROI"))
        ' A minus variance of 0.5 gives 11.00 − 0.50 = 10.50.
        Assert.Equal("10.50", page.Post("CBORevIntVariance", "-", "TTNRevIntVarRate", "0.5").Value("LBLProROI"))
    End Sub

    <Fact>
    Public Sub RevisionRevisesTheInstalmentAndConfirmSavesIt()
        ' E keeps a fixed tenure and revises the EMI. Extending by 12 months gives 60 + 12 = 72,
        ' and 72 months after 01/01/2027 is 01/01/2033.
        Dim page As WebPage = Revising("CBOReOptn", "E", "CBOTenureOptn", "+", "TTNExtendedMonths", "12", "TTDRevDate", "01/01/2027", "BTNRepayCalc", "")
        ' 420000 at 12 % a year over 72 months: 4200 × 1.01^72 / (1.01^72 − 1) = 4200 × 2.04710 /
        ' 1.04710 ≈ 8211.08.
        Assert.Equal("8211.08", page.Value("LBLRevEMi"))
        Assert.Equal("72", page.Value("LBLRevTenure"))
        Assert.Equal("01/01/2033", page.Value("LBLRevExpDate"))
        Assert.Contains("waiting for authorisation", Act(page, "C", "80001", "TXTRevID", "R1").Html)
        Assert.Equal("8211.08", Db.Scalar("SELECT eminew FROM lon_tacctschdetl WHERE brid = '001' AND prdid = 'SL01' AND acctid = '80001'"))
        Assert.Equal("8211.08", Act(New Browser().Get(SchViewUrl), "V", "80001").Value("VLBEFI"))
    End Sub

    <Fact>
    Public Sub RevisionRevisesTheTenureThatTheInstalmentRepays()
        ' T keeps the EMI and revises the tenure: −ln(1 − 4200 / 10000) / ln(1.01) ≈ 54.7, which
        ' becomes 55 months.
        Dim page As WebPage = Revising("CBOReOptn", "T", "TXTEmiAmt", "10000", "TTDRevDate", "01/01/2027", "BTNRepayCalc", "")
        Assert.Equal("55", page.Value("LBLRevTenure"))
        ' 4000 is less than the first month's interest of 420000 × 1 % = 4200, so no tenure can
        ' repay the loan.
        Assert.Contains("does not cover the interest", page.Post("TXTEmiAmt", "4000", "BTNRepayCalc", "").Html)
        Assert.Contains("Choose the revision option", page.Post("CBOReOptn", "", "BTNRepayCalc", "").Html)
    End Sub

    <Fact>
    Public Sub RevisedScheduleRepaysTheBalance()
        ' With no tenure option, the schedule runs over the original 60 months.
        Dim page As WebPage = Revising("CBOReOptn", "E", "TTDRevDate", "01/01/2027", "BTNRepSch", "")
        Dim sch As New DataSet
        sch.ReadXml(New IO.StringReader(page.Value("HDNRepaySch")))
        Assert.Equal(60, sch.Tables(0).Rows.Count)
        Assert.Equal("01/02/2027", sch.Tables(0).Rows(0)("DueDate"))
        ' The first month's interest is 420000 × 12 % / 12 = 4200.00, and the first due date falls
        ' one month after the revision date.
        Assert.Equal("4200.00", sch.Tables(0).Rows(0)("Interest"))
        Assert.Equal("0.00", sch.Tables(0).Rows(59)("Balance"))
    End Sub

    <Fact>
    Public Sub ConsideredPrepaymentLowersThePrincipal()
        ' A considered prepayment takes the advance off the principal: 420000 − 20000 = 400000.00.
        ' Setting it back to N restores 420000.00.
        Dim page As WebPage = Revising("HDNAdvColln", "20000", "CBOConPrepay", "Y")
        Assert.Equal("400000.00", page.Value("LBLRevLnAmt"))
        Assert.Equal("420000.00", page.Post("CBOConPrepay", "N").Value("LBLRevLnAmt"))
    End Sub
#End Region

    ' The maker-checker and draft actions of each record page of this group
    <Theory, InlineData(PayUrl, "TXTDestAcctNo", "111", "222"), InlineData(SchUrl, "TXTRevID", "R1", "R2"), InlineData(ErtUrl, "CBOPurpose", "ROI Change", "EMI Change")>
    Public Sub RecordWaitsForApprovalKeepsItsHistoryAndItsDraft(ByVal url As String, ByVal field As String, ByVal first As String, ByVal second As String)
        Act(Act(New Browser().Get(url), "N", AcctID), "C", AcctID, field, first)
        Assert.Contains("waiting for authorisation", Act(Act(New Browser().Get(url), "M", AcctID), "C", AcctID, field, second).Html)
        Assert.Equal(second, Act(New Browser().Get(url), "U", AcctID).Value(field))
        Assert.Equal(first, Act(New Browser().Get(url), "H", AcctID).Value(field))
        Assert.Contains("/stubs/OMReport.aspx?OM=", Act(New Browser().Get(url), "P", AcctID).Html)
        Assert.Contains("Record approved", Act(New Browser().Get(url), "A", AcctID).Html)
        ' Once the pending change has been approved nothing is left to reject, and the page
        ' reports that.
        Assert.Contains("No unauthorised record", Act(New Browser().Get(url), "R", AcctID).Html)
        ' The draft goes under a separate key (the account plus "D"), so it does not meet the
        ' record that was just approved.
        Assert.Contains("Draft saved", Act(Act(New Browser().Get(url), "N", AcctID & "D"), "F", AcctID & "D", field, first).Html)
        Assert.Equal(first, Act(New Browser().Get(url), "G", AcctID & "D").Value(field))
    End Sub

    <Fact>
    Public Sub ErtConfirmSavesThePurposeAndModifyReadsItBack()
        Dim page As WebPage = Act(New Browser().Get(ErtUrl), "N", AcctID)
        Assert.Contains("waiting for authorisation", Act(page, "C", AcctID, "CBOPurpose", "ROI Change").Html)
        Assert.Equal("ROI Change", Act(New Browser().Get(ErtUrl), "M", AcctID).Value("CBOPurpose"))
        Dim unauth As String = Act(New Browser().Get(ErtUrl), "U", AcctID).Html
        ' The unauthorised view of an ROI Change record shows the ROI panel and not the EMI panel.
        Assert.Contains("id=""PanelROI""", unauth)
        Assert.DoesNotContain("id=""PanelEMI""", unauth)
    End Sub

    <Fact>
    Public Sub ErtAddWithNoPurposeHidesTheCurrentTerms()
        Dim page As WebPage = Act(New Browser().Get(ErtUrl), "N", AcctID, "CBOPurpose", "ROI Change")
        Assert.Contains("id=""SubPanel1""", page.Html)
        ' Sending N again with an empty purpose must drop the current-terms panel that the ROI
        ' purpose showed.
        Assert.DoesNotContain("id=""SubPanel1""", Act(page, "N", AcctID, "CBOPurpose", "").Html)
    End Sub

    <Fact>
    Public Sub EmiCalculatorShowsTheInstalmentAndSchedule()
        Dim page As WebPage = New Browser().Get(EmiUrl)
        Dim result As WebPage = page.Post("LBLLoanAmount", "100000", "LBLRateofInterest", "12", "LBLDurMon", "12", "LBLFrequency", "M", "btnHidden", "")
        ' 100000 at 1 % a month over 12 months: 1000 × 1.01^12 / (1.01^12 − 1) = 1000 × 1.12683 /
        ' 0.12683 ≈ 8884.88.
        Assert.Equal("8884.88", result.Value("HDNEMI"))
        Assert.Equal("12", result.Value("GRDShowResult$RecCnt"))
        ' The schedule table must end with a zero balance.
        Assert.Contains("<td align="""">0.00</td></tr></table>", result.Html)
        ' The same 12 months paid quarterly give 4 rows.
        Assert.Equal("4", page.Post("LBLLoanAmount", "100000", "LBLRateofInterest", "12", "LBLDurMon", "12", "LBLFrequency", "Q", "btnHidden", "").Value("GRDShowResult$RecCnt"))
        ' W is not taken as a frequency.
        Assert.Contains("Enter the frequency", page.Post("LBLLoanAmount", "100000", "LBLDurMon", "12", "LBLFrequency", "W", "btnHidden", "").Html)
    End Sub

    <Fact>
    Public Sub EmiCalculatorCloseOpensItsTopMenu()
        Assert.Contains("FnLinkUp('/UL_SecuredLoan_Add.aspx?ACR=NMVDFCARGHUEPL&MID=LON19&SCR=SCR19&MPT=Loans/SecuredLoan')", New Browser().Get(EmiUrl).Post("BTNClose", "").Html)
    End Sub

    <Fact>
    Public Sub EmiCalculatorUpAndGetItOpenItsMenusWithOnlyItsOwnActions()
        Dim page As WebPage = New Browser().Get(EmiUrl)
        Assert.Contains("FnLinkUp('/UL_SecuredLoan_Add.aspx?ACR=NMVDFCARGHUEPL&MID=LON19", page.Post("__EVENTTARGET", "BtnParent").Html)
        ' The value posted back in HdnStrTag, NL, is the ACR value of the calculator's own URL.
        Assert.Equal("NL", page.Post("__EVENTTARGET", "btnGetIt", "txtGetIt", "emi").Value("HdnStrTag"))
    End Sub

End Class
