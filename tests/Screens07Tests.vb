' The jewel-loan and loan-on-cash-certificate screens, as a user runs them: the toolbar (ToolTxt and
' btnToolHidden, btnGHUHidden for G, H and U), the screens' own events and the view pages.
Public Class Screens07Tests
    ''' <summary>
    ''' Each screen is reached through the same MID, SCR, MPT and ACR query values on every request,
    ''' and each View URL differs from its Add URL only in the page name.
    ''' </summary>
    Private Const JL As String = "/UL_JewelLoan_Add.aspx?MID=LON06&SCR=SCR06&MPT=Loans/JewelLoan&ACR=NMVDFCARGHUEPL"
    Private Const JLView As String = "/UL_JewelLoan_View.aspx?MID=LON06&SCR=SCR06&MPT=Loans/JewelLoan&ACR=NMVDFCARGHUEPL"
    Private Const LC As String = "/UL_LoanOnCashCertificate_Add.aspx?MID=LON16&SCR=SCR16&MPT=Loans/LoanOnCashCertificate&ACR=NMVDFCARGHUEPL"
    Private Const LCView As String = "/UL_LoanOnCashCertificate_View.aspx?MID=LON16&SCR=SCR16&MPT=Loans/LoanOnCashCertificate&ACR=NMVDFCARGHUEPL"
    ''' <summary>
    ''' Two jewel rows for the grid: a chain (1 item, 20 gross, 2 ignored) and rings (2 items, 10
    ''' gross, 0 ignored), giving 3 items and a net weight of 18 + 10 = 28 for the valuation tests.
    ''' </summary>
    Private Const Jewels As String = "<ROWS><ROW><JewelType>CHAIN</JewelType><NoOfItems>1</NoOfItems><GrWt>20</GrWt><IgnoreWt>2</IgnoreWt></ROW>" &
        "<ROW><JewelType>RING</JewelType><NoOfItems>2</NoOfItems><GrWt>10</GrWt><IgnoreWt>0</IgnoreWt></ROW></ROWS>"

    ''' <summary>
    ''' Keeps the last nine digits of the clock's tick count, so IDs differ from run to run. For
    ''' example, ticks 638000000123456789 with prefix "J" give "J123456789". Two calls repeat an ID
    ''' only when their tick counts share those nine digits.
    ''' </summary>
    Private Shared Function NewAcct(ByVal prefix As String) As String
        Return prefix & (DateTime.Now.Ticks Mod 1000000000L)
    End Function

    ' A toolbar button of the page; the keys (branch, product, account) are typed first when given.
    Private Shared Function Tool(ByVal p As WebPage, ByVal code As String, ByVal ParamArray fields() As String) As WebPage
        ' The caller's name/value pairs come first, so the key fields and the toolbar action
        ' travel in the same post.
        Dim args As New List(Of String)(fields)
        ' The page expects G, H and U on btnGHUHidden and every other code on btnToolHidden, each
        ' with an empty value. An empty code also matches "GHU" and so goes to btnGHUHidden.
        args.AddRange(New String() {"ToolTxt", code, If("GHU".Contains(code), "btnGHUHidden", "btnToolHidden"), ""})
        Return p.Post(args.ToArray())
    End Function

    Private Shared Function Keys(ByVal p As WebPage, ByVal code As String, ByVal acct As String) As WebPage
        ' The product is chosen from the page's own URL: JL01 on the jewel-loan pages and LCC01 on
        ' the cash-certificate pages, because the same helper serves both screens.
        Dim isJL As Boolean = p.Url.Contains("JewelLoan")
        ' Every key post uses branch 001 and sends the product as LBLPrdID, not TXTPrdID.
        Return Tool(p, code, "TXTBrID", "001", "LBLPrdID", If(isJL, "JL01", "LCC01"), "TXTAcctID", acct)
    End Function

    ' A new account saved (N, C) on the page at url; returns its account ID
    Private Shared Function Saved(ByVal url As String, ByVal ParamArray fields() As String) As String
        ' The prefix follows the screen ("J" for jewel loan, "L" otherwise), so the two screens'
        ' test accounts stay apart.
        Dim acct As String = NewAcct(If(url.Contains("JewelLoan"), "J", "L"))
        ' N is sent with an empty account, so the new screen opens without a key. The real account
        ' ID only arrives with the confirm that follows.
        Dim p As WebPage = Keys(New Browser().Get(url), "N", "")
        Dim args As New List(Of String)(fields)
        ' The generated ID is added after the caller's fields and is posted in the same request as
        ' C.
        args.AddRange(New String() {"TXTAcctID", acct})
        p = Tool(p, "C", args.ToArray())
        ' A helper whose save fails stops the calling test here rather than returning an ID that
        ' has no row behind it.
        Assert.Contains("Record saved", p.Html)
        Return acct
    End Function

    Private Shared Function Status(ByVal prdId As String, ByVal acct As String) As String
        ' The key value joins branch, product and account with bars, e.g. "001|JL01|J123456789".
        ' The delete tests expect Nothing back once the record is gone.
        Return Db.Scalar("SELECT status FROM om_trecord WHERE omname = 'OM_AcctCreation' AND keyval = @p0", "001|" & prdId & "|" & acct)
    End Function

#Region "UL_JewelLoan_Add toolbar"
    <Fact>
    Public Sub JewelLoanAddAndConfirmSavesTheAccount()
        Dim acct As String = Saved(JL, "TXTCusID", "C001", "TTCLnAmt", "40000", "MULRemarks", "gold chain")
        ' Checks that the customer reached the loan table and that the record waits for
        ' authorisation, as every confirmed account does before A or R.
        Assert.Equal("C001", Db.Scalar("SELECT cusid FROM lon_tinstent WHERE brid = '001' AND prdid = 'JL01' AND acctid = @p0", acct))
        Assert.Equal("UNAUTHORISED", Status("JL01", acct))
    End Sub

    <Fact>
    Public Sub JewelLoanModifyChangesTheSavedAccount()
        Dim acct As String = Saved(JL, "TXTCusID", "C001", "TTCLnAmt", "40000", "CBOSplRateID", "STAFF")
        ' Each action starts from a freshly loaded page in a new browser, so the saved values must
        ' come from the store and not from the page that saved them.
        Dim p As WebPage = Keys(New Browser().Get(JL), "M", acct)
        Assert.Equal("40000", p.Value("TTCLnAmt"))
        Assert.Equal("STAFF", p.Value("CBOSplRateID"))
        ' Only the changed amount is posted. The other fields are carried by the page that M
        ' filled.
        p = Tool(p, "C", "TTCLnAmt", "30000")
        Assert.Equal("30000", Db.Scalar("SELECT lnamt FROM lon_tinstent WHERE prdid = 'JL01' AND acctid = @p0", acct))
    End Sub

    <Fact>
    Public Sub JewelLoanViewOpensTheAccountOnTheViewPage()
        Dim acct As String = Saved(JL, "TXTCusID", "C002", "TTCLnAmt", "25000")
        Dim p As WebPage = Keys(New Browser().Get(JL), "V", acct)
        Assert.Contains("UL_JewelLoan_View.aspx", p.Url)
        Assert.Equal("25000", p.Value("VLBLnAmt"))
        Assert.Equal("C002", p.Value("VLBCusID"))
    End Sub

    <Fact>
    Public Sub JewelLoanDeleteRemovesTheAccount()
        Dim acct As String = Saved(JL, "TXTCusID", "C001")
        Dim p As WebPage = Keys(New Browser().Get(JL), "D", acct)
        Assert.Contains("Record deleted", p.Html)
        ' Delete must take away both the loan row and its authorisation record.
        Assert.Equal(0, Db.Rows("SELECT 1 FROM lon_tinstent WHERE prdid = 'JL01' AND acctid = @p0", acct).Rows.Count)
        Assert.Null(Status("JL01", acct))
    End Sub

    <Fact>
    Public Sub JewelLoanDraftIsGotBack()
        ' A draft needs its own ID because Saved always confirms, and confirming would turn the
        ' draft into a record.
        Dim acct As String = NewAcct("J")
        Dim p As WebPage = Tool(Keys(New Browser().Get(JL), "N", ""), "F", "TXTAcctID", acct, "TXTCusID", "C002")
        Assert.Contains("Draft saved", p.Html)
        ' G in a new browser proves the draft was stored, not just kept on the page.
        p = Keys(New Browser().Get(JL), "G", acct)
        Assert.Equal("C002", p.Value("TXTCusID"))
    End Sub

    <Fact>
    Public Sub JewelLoanApproveAuthorisesTheAccount()
        Dim acct As String = Saved(JL, "TXTCusID", "C001")
        Assert.Contains("Record approved", Keys(New Browser().Get(JL), "A", acct).Html)
        Assert.Equal("AUTHORISED", Status("JL01", acct))
    End Sub

    <Fact>
    Public Sub JewelLoanRejectRejectsTheAccount()
        Dim acct As String = Saved(JL, "TXTCusID", "C001")
        Assert.Contains("Record rejected", Keys(New Browser().Get(JL), "R", acct).Html)
        Assert.Equal("REJECTED", Status("JL01", acct))
    End Sub

    <Fact>
    Public Sub JewelLoanUnauthorisedShowsTheAccountWaiting()
        Dim acct As String = Saved(JL, "TXTCusID", "C002", "TTCLnAmt", "15000")
        Dim p As WebPage = Keys(New Browser().Get(JL), "U", acct)
        Assert.Equal("15000", p.Value("TTCLnAmt"))
    End Sub

    <Fact>
    Public Sub JewelLoanHistoryShowsTheAccountBeforeItsChange()
        Dim acct As String = Saved(JL, "TXTCusID", "C001", "TTCLnAmt", "40000")
        ' The account is modified before H is asked for, so history has an earlier version to
        ' show: 40000 before the change to 30000.
        Tool(Keys(New Browser().Get(JL), "M", acct), "C", "TTCLnAmt", "30000")
        Assert.Equal("40000", Keys(New Browser().Get(JL), "H", acct).Value("TTCLnAmt"))
    End Sub

    <Fact>
    Public Sub JewelLoanPrintOpensTheReport()
        Dim acct As String = Saved(JL, "TXTCusID", "C001")
        Dim p As WebPage = Keys(New Browser().Get(JL), "P", acct)
        ' Print answers with a script that opens the report stub for the account-creation record,
        ' not with the report itself.
        Assert.Contains("window.open('/stubs/OMReport.aspx?OM=OM_AcctCreation", p.Html)
    End Sub

    <Fact>
    Public Sub JewelLoanCancelAndClearEmptyTheScreen()
        Dim acct As String = Saved(JL, "TXTCusID", "C001")
        ' Cancel (Z) after M must empty the fetched customer. Clear (L) after N must empty a
        ' customer just typed.
        Assert.Equal("", Tool(Keys(New Browser().Get(JL), "M", acct), "Z").Value("TXTCusID"))
        Dim p As WebPage = Tool(Keys(New Browser().Get(JL), "N", ""), "L", "TXTCusID", "C001")
        Assert.Equal("", p.Value("TXTCusID"))
    End Sub

    ' Cancel over an opened account empties its jewel option and its dates too
    <Fact>
    Public Sub JewelLoanCancelEmptiesTheOptionAndTheDates()
        ' The jewel option and both dates are saved, so that Cancel has non-empty values to empty.
        Dim acct As String = Saved(JL, "TXTCusID", "C001", "CBOJLOptionChg", "Cons", "TTDSanctionDt", "02/01/2025", "TTDOpeningDt", "03/01/2025")
        Dim p As WebPage = Tool(Keys(New Browser().Get(JL), "M", acct), "Z")
        Assert.Equal("", p.Value("CBOJLOptionChg"))
        Assert.Equal("", p.Value("TTDSanctionDt"))
        Assert.Equal("", p.Value("TTDOpeningDt"))
    End Sub

    <Fact>
    Public Sub JewelLoanModifyOfAnUnknownAccountAnswersWithAMessage()
        ' The message repeats the full key in the same branch|product|account form that Status
        ' uses.
        Assert.Contains("No record found for the key 001|JL01|NOSUCH", Keys(New Browser().Get(JL), "M", "NOSUCH").Html)
    End Sub
#End Region

#Region "UL_JewelLoan_Add events"
    <Fact>
    Public Sub JewelLoanCustomerLookupAndAddressWindow()
        ' Posting only the customer ID makes the page look up the name and address of C001 from
        ' the test data.
        Dim p As WebPage = Keys(New Browser().Get(JL), "N", "").Post("TXTCusID", "C001")
        Assert.Equal("Ravi Kumar Sharma", p.Value("DTXTCusID"))
        Assert.Contains("12 MG Road", p.Value("HDNAddressHdn"))
        ' The address button answers with the address window's page rather than filling fields.
        Assert.Contains("/Includes/UL_Address.aspx", p.Post("BTNAddress", "").Html)
        ' Ticking the account-level address box makes the address window editable, reported as N
        ' in HDNAddressRdOnly.
        Assert.Equal("N", p.Post("CHKAcctLevelAdd", "on").Value("HDNAddressRdOnly"))
    End Sub

    <Fact>
    Public Sub JewelLoanInterestParameterAndRate()
        Dim p As WebPage = Keys(New Browser().Get(JL), "N", "")
        Assert.Contains("Product JL01: Simple interest", p.Post("BTNInterestParameter", "").Html)
        ' The rate button fills the hidden rate field for product JL01 with 12.00.
        Assert.Equal("12.00", p.Post("BTNInterestRate", "").Value("HDNROI"))
    End Sub

    ' Individual weighing: each jewel is valued at 5000 a gram less 25 per cent, and the grid's rows add up to the totals
    <Fact>
    Public Sub JewelLoanOptionValuesTheJewelsOfTheGrid()
        ' The grid and the option are posted together, so the valuation runs over these rows.
        Dim p As WebPage = Keys(New Browser().Get(JL), "N", "").Post("GRDJLDetlGrid$GridXml", Jewels, "CBOJLOptionChg", "Indi")
        Assert.Equal("5000.00", p.Value("HDNJLMrktRate"))
        Assert.Equal("150.00", p.Value("LBLAppraiserFee"))
        Assert.Equal("3", p.Value("HDNTotNoOfJLItems"))
        ' Net weight is gross less ignored weight over both rows: (20 − 2) + (10 − 0) = 28.000.
        Assert.Equal("28.000", p.Value("LBLTotNetWt"))
        ' 28 grams at the market rate of 5000.00 give 140000.00. Less 25 per cent, that leaves
        ' 105000.00 eligible.
        Assert.Equal("140000.00", p.Value("LBLTotJLValue"))
        Assert.Equal("105000.00", p.Value("LBLTotEligibleAmt"))
        ' Per row for the chain: 18 grams × 5000 = 90000.00, and 75 per cent of that is 67500.00.
        Assert.Contains("<NetWt>18.000</NetWt><JLValue>90000.00</JLValue><EligibleAmt>67500.00</EligibleAmt>", p.Value("GRDJLDetlGrid$GridXml"))
    End Sub

    ' A jewel taken out of the grid or changed in it changes the totals
    <Fact>
    Public Sub JewelLoanGridChangesReachTheTotals()
        Dim p As WebPage = Keys(New Browser().Get(JL), "N", "").Post("GRDJLDetlGrid$GridXml", Jewels, "CBOJLOptionChg", "Indi")
        ' A single ring row with 12 grams gross and nothing ignored replaces the two-row grid.
        Dim oneRing As String = "<ROWS><ROW><JewelType>RING</JewelType><NoOfItems>2</NoOfItems><GrWt>12</GrWt><IgnoreWt>0</IgnoreWt></ROW></ROWS>"
        ' The sanction amount of 10000 lies well under the new eligible amount, so the totals can
        ' be read without a refusal.
        p = p.Post("GRDJLDetlGrid$GridXml", oneRing, "TTCSanctionAmt", "10000")
        Assert.Equal("2", p.Value("HDNTotNoOfJLItems"))
        ' The total gross weight is taken from the grid (12) rather than kept from the earlier
        ' rows.
        Assert.Equal("12", p.Value("TTNTotGrWt"))
        ' 12 grams × 5000 = 60000, and 75 per cent of that is 45000.00.
        Assert.Equal("45000.00", p.Value("LBLTotEligibleAmt"))
    End Sub

    ' Consolidated weighing: the typed total weights are valued at 5000 a gram less 30 per cent
    <Fact>
    Public Sub JewelLoanConsolidatedOptionValuesTheTypedWeights()
        ' Under the consolidated option no grid is posted. The typed totals alone are valued.
        Dim p As WebPage = Keys(New Browser().Get(JL), "N", "").Post("TTNTotGrWt", "40", "TTNTotIgnoreWt", "4", "CBOJLOptionChg", "Cons")
        Assert.Equal("100.00", p.Value("LBLAppraiserFee"))
        ' 40 typed gross less 4 ignored gives 36.000.
        Assert.Equal("36.000", p.Value("LBLTotNetWt"))
        ' 36 × 5000 = 180000, and 70 per cent of that is 126000.00.
        Assert.Equal("126000.00", p.Value("LBLTotEligibleAmt"))
    End Sub

    <Fact>
    Public Sub JewelLoanSanctionAboveWhatTheJewelsAllowIsRefused()
        Dim p As WebPage = Keys(New Browser().Get(JL), "N", "").Post("GRDJLDetlGrid$GridXml", Jewels, "CBOJLOptionChg", "Indi")
        ' The grid is posted again with the sanction amount, so the eligible amount is worked out
        ' afresh. 105000.01 is one paisa over it.
        Dim refused As WebPage = p.Post("GRDJLDetlGrid$GridXml", Jewels, "TTCSanctionAmt", "105000.01")
        Assert.Contains("The sanction amount 105000.01 is more than the eligible amount 105000.00 of the jewels", refused.Html)
        ' A sanction equal to the eligible amount, 105000, passes, so the limit includes its own
        ' value.
        Assert.DoesNotContain("Validations", p.Post("GRDJLDetlGrid$GridXml", Jewels, "TTCSanctionAmt", "105000").Html)
    End Sub
#End Region

#Region "UL_JewelLoan_View"
    <Fact>
    Public Sub JewelLoanViewButtonsAnswerOnAFetchedAccount()
        Dim acct As String = Saved(JL, "TXTCusID", "C001")
        ' The view page takes V and its keys itself, without going through the Add page.
        Dim p As WebPage = Keys(New Browser().Get(JLView), "V", acct)
        Assert.Equal("C001", p.Value("VLBCusID"))
        Assert.Contains("12 MG Road", p.Post("BTNAddress", "").Value("HDNAddressHdn"))
        Assert.Contains("Product JL01: Simple interest", p.Post("BTNInterestParameter", "").Html)
        Assert.Equal("12.00", p.Post("BTNInterestRate", "").Value("HDNROI"))
    End Sub

    <Fact>
    Public Sub JewelLoanViewHandsModifyToTheAddPage()
        Dim acct As String = Saved(JL, "TXTCusID", "C001")
        ' M is sent with no keys, relying on the account the view page already holds.
        Dim p As WebPage = Tool(Keys(New Browser().Get(JLView), "V", acct), "M")
        Assert.Contains("UL_JewelLoan_Add.aspx", p.Url)
    End Sub
#End Region

#Region "UL_LoanOnCashCertificate_Add toolbar"
    <Fact>
    Public Sub CashCertificateLoanAddAndConfirmSavesTheAccount()
        ' This screen names its customer field LBLCusID, where the jewel screen uses TXTCusID.
        Dim acct As String = Saved(LC, "LBLCusID", "C001", "TTCSanctionAmt", "50000")
        Assert.Equal("50000", Db.Scalar("SELECT sanctionamt FROM lon_tinstent WHERE prdid = 'LCC01' AND acctid = @p0", acct))
        Assert.Equal("UNAUTHORISED", Status("LCC01", acct))
    End Sub

    <Fact>
    Public Sub CashCertificateLoanModifyChangesTheSavedAccount()
        Dim acct As String = Saved(LC, "LBLCusID", "C001", "TTCSanctionAmt", "50000")
        Dim p As WebPage = Keys(New Browser().Get(LC), "M", acct)
        Assert.Equal("C001", p.Value("LBLCusID"))
        Tool(p, "C", "TTCSanctionAmt", "60000")
        Assert.Equal("60000", Db.Scalar("SELECT sanctionamt FROM lon_tinstent WHERE prdid = 'LCC01' AND acctid = @p0", acct))
    End Sub

    <Fact>
    Public Sub CashCertificateLoanViewOpensTheAccountOnTheViewPage()
        Dim acct As String = Saved(LC, "LBLCusID", "C002", "TTCSanctionAmt", "35000")
        Dim p As WebPage = Keys(New Browser().Get(LC), "V", acct)
        Assert.Contains("UL_LoanOnCashCertificate_View.aspx", p.Url)
        Assert.Equal("35000", p.Value("VLBSanctionAmt"))
    End Sub

    <Fact>
    Public Sub CashCertificateLoanDeleteRemovesTheAccount()
        Dim acct As String = Saved(LC, "LBLCusID", "C001")
        Assert.Contains("Record deleted", Keys(New Browser().Get(LC), "D", acct).Html)
        Assert.Null(Status("LCC01", acct))
    End Sub

    <Fact>
    Public Sub CashCertificateLoanDraftIsGotBack()
        Dim acct As String = NewAcct("L")
        Assert.Contains("Draft saved", Tool(Keys(New Browser().Get(LC), "N", ""), "F", "TXTAcctID", acct, "LBLCusID", "C002").Html)
        Assert.Equal("C002", Keys(New Browser().Get(LC), "G", acct).Value("LBLCusID"))
    End Sub

    <Fact>
    Public Sub CashCertificateLoanApproveAndReject()
        Dim approved As String = Saved(LC, "LBLCusID", "C001")
        ' Two separate accounts are saved so that approving one cannot hide the outcome of
        ' rejecting the other.
        Dim rejected As String = Saved(LC, "LBLCusID", "C001")
        Keys(New Browser().Get(LC), "A", approved)
        Keys(New Browser().Get(LC), "R", rejected)
        Assert.Equal("AUTHORISED", Status("LCC01", approved))
        Assert.Equal("REJECTED", Status("LCC01", rejected))
    End Sub

    <Fact>
    Public Sub CashCertificateLoanUnauthorisedAndHistory()
        Dim acct As String = Saved(LC, "LBLCusID", "C001", "TTCSanctionAmt", "50000")
        ' The modification confirms 60000, leaving 50000 as the earlier version.
        Tool(Keys(New Browser().Get(LC), "M", acct), "C", "TTCSanctionAmt", "60000")
        ' U shows the pending change (60000), while H shows the version before it (50000).
        Assert.Equal("60000", Keys(New Browser().Get(LC), "U", acct).Value("TTCSanctionAmt"))
        Assert.Equal("50000", Keys(New Browser().Get(LC), "H", acct).Value("TTCSanctionAmt"))
    End Sub

    <Fact>
    Public Sub CashCertificateLoanPrintCancelAndClear()
        Dim acct As String = Saved(LC, "LBLCusID", "C001")
        Assert.Contains("window.open('/stubs/OMReport.aspx?OM=OM_AcctCreation", Keys(New Browser().Get(LC), "P", acct).Html)
        ' Cancel after M must empty the customer, and Clear after N must empty the customer just
        ' typed.
        Assert.Equal("", Tool(Keys(New Browser().Get(LC), "M", acct), "Z").Value("LBLCusID"))
        Assert.Equal("", Tool(Keys(New Browser().Get(LC), "N", ""), "L", "LBLCusID", "C001").Value("LBLCusID"))
    End Sub

    <Fact>
    Public Sub CashCertificateLoanCancelEmptiesTheDates()
        Dim acct As String = Saved(LC, "LBLCusID", "C001", "TTDSanctionDt", "02/01/2025")
        Assert.Equal("", Tool(Keys(New Browser().Get(LC), "M", acct), "Z").Value("TTDSanctionDt"))
    End Sub
#End Region

#Region "UL_LoanOnCashCertificate_Add events"
    ' 100000 at 7.5 per cent a year from 01/01/2024 accrues 7520.55 by 01/01/2025; the lien grid's other deposit adds to the total
    <Fact>
    Public Sub CashCertificateLienFillsTheDepositAndTheTotal()
        Dim other As String = "<ROWS><ROW><BrID_SAM_tLienRefDet>001</BrID_SAM_tLienRefDet><PrdID_SAM_tLienRefDet>CC01</PrdID_SAM_tLienRefDet>" &
            "<AcctID_SAM_tLienRefDet>D1002</AcctID_SAM_tLienRefDet><EligibleAmt>51000.00</EligibleAmt></ROW></ROWS>"
        ' The business date, the other deposit's grid row and the key of deposit D1001 are posted
        ' at once, so the lien row and both totals are filled in one answer.
        Dim p As WebPage = Keys(New Browser().Get(LC), "N", "").Post("HDNBusnsDate", "01/01/2025", "GRDLODGrid$GridXml", other,
            "TXTBrID_SAM_tLienRefDet", "001", "TXTPrdID_SAM_tLienRefDet", "CC01", "TXTAcctID_SAM_tLienRefDet", "D1001")
        Assert.Equal("Ravi Kumar Sharma", p.Value("LBLApplntLName"))
        Assert.Equal("100000", p.Value("LBLDepAmt"))
        Assert.Equal("01/01/2027", p.Value("LBLMatDt"))
        ' From 01/01/2024 to 01/01/2025 is 366 days, since 2024 is a leap year. 100000 × 7.5 % ×
        ' 366 / 365 = 7520.547, which rounds to 7520.55.
        Assert.Equal("7520.55", p.Value("LBLDepAccruInt"))
        ' The eligible amount is the deposit plus its accrued interest: 100000 + 7520.55 =
        ' 107520.55.
        Assert.Equal("107520.55", p.Value("LBLEligibleAmt"))
        ' The grid's other deposit adds its 51000.00: 107520.55 + 51000.00 = 158520.55.
        Assert.Equal("158520.55", p.Value("LBLTotEligibleAmt"))
        ' with no date of its own the interest runs to the session's business date, shown in tdBusDt: 50000 at 7 per cent from 15/06/2024
        p = p.Post("HDNBusnsDate", "", "TXTAcctID_SAM_tLienRefDet", "D1002")
        ' Reads the business date that the page prints in the tdBusDt cell, taking the first run
        ' of characters after the opening tag that holds no space or "<". It parses that text as
        ' dd/MM/yyyy.
        Dim busDt As Date = Date.ParseExact(System.Text.RegularExpressions.Regex.Match(p.Html, "id=""tdBusDt""[^>]*>\s*([^<\s]*)").Groups(1).Value, "dd/MM/yyyy", Nothing)
        ' 3500 is a year's interest on 50000 at 7 per cent, prorated by days since 15/06/2024
        ' (written M/d/yyyy in the VB literal). For example, a business date of 15/06/2025 gives
        ' 365 days and 3500.00.
        Assert.Equal(Format(Math.Round(3500 * (busDt - #6/15/2024#).Days / 365, 2), "0.00"), p.Value("LBLDepAccruInt"))
    End Sub

    <Fact>
    Public Sub CashCertificateLienOnAnUnknownDepositAnswersWithAMessage()
        ' D9999 is not a deposit in the test data.
        Dim p As WebPage = Keys(New Browser().Get(LC), "N", "").Post("TXTBrID_SAM_tLienRefDet", "001", "TXTPrdID_SAM_tLienRefDet", "CC01", "TXTAcctID_SAM_tLienRefDet", "D9999")
        Assert.Contains("Deposit account 001/CC01/D9999 does not exist", p.Html)
    End Sub

    <Fact>
    Public Sub CashCertificateLoanAddressAndInterestButtons()
        ' The customer and the address button go in one post, so the address is looked up for
        ' C002. This page spells the button BTNADDRESS.
        Dim p As WebPage = Keys(New Browser().Get(LC), "N", "").Post("LBLCusID", "C002", "BTNADDRESS", "")
        Assert.Contains("4 Park Street", p.Value("HDNAddressHdn"))
        Assert.Equal("N", p.Post("CHKAcctLevelAdd", "on").Value("HDNAddressRdOnly"))
        Assert.Contains("Product LCC01: Simple interest", p.Post("BTNInterestParameter", "").Html)
        ' Product LCC01 carries its own rate, 9.50, where JL01 carries 12.00.
        Assert.Equal("9.50", p.Post("BTNInterestRate", "").Value("HDNROI"))
    End Sub
#End Region

#Region "UL_LoanOnCashCertificate_View"
    <Fact>
    Public Sub CashCertificateLoanViewButtonsAnswerOnAFetchedAccount()
        Dim acct As String = Saved(LC, "LBLCusID", "C002")
        Dim p As WebPage = Keys(New Browser().Get(LCView), "V", acct)
        Assert.Contains("4 Park Street", p.Post("BTNADDRESS", "").Value("HDNAddressHdn"))
        Assert.Contains("Product LCC01: Simple interest", p.Post("BTNInterestParameter", "").Html)
        Assert.Equal("9.50", p.Post("BTNInterestRate", "").Value("HDNROI"))
        ' Modify from the fetched view page hands over to the Add page, as on the jewel-loan view.
        Assert.Contains("UL_LoanOnCashCertificate_Add.aspx", Tool(p, "M").Url)
    End Sub
#End Region

End Class
