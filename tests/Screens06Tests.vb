' The secured-loan screens (UL_SecuredLoan_Add, UL_SecuredLoan_View, UL_LON_SecTDS) and the loan-account
' events of src/OM_Loans/Rules/LoanRules.vb, over HTTP, read back from the page and PostgreSQL
' (customers C001/C002/C003 and product SL01 at 10.50 % from db/screens_06.sql).
Imports System.Text.RegularExpressions

''' <summary>
''' Each test gets its own AcctID, so tests work on separate rows. Steps that start from New
''' Browser().Get read the account back from the server by its key, not from the page of an earlier
''' step.
''' </summary>
Public Class Screens06Tests
    Private Const AddUrl As String = "/UL_SecuredLoan_Add.aspx?MID=LON19&SCR=SCR19&MPT=Loans/SecuredLoan&ACR=NMVDFCARGHUEPL"
    Private Const ViewUrl As String = "/UL_SecuredLoan_View.aspx?MID=LON19&SCR=SCR19&MPT=Loans/SecuredLoan&ACR=NMVDFCARGHUEPL"
    Private Const TdsUrl As String = "/UL_LON_SecTDS.aspx?MID=LON09&SCR=SCR09&MPT=Loans/LON_SecTDS&ACR=NMVDFCARGHUEPL"
    ''' <summary>
    ''' The ID is "S" and the first eight hex digits of a new GUID in upper case, nine characters in
    ''' all. A value such as S3F2A9C1B gives the om_trecord key "001|SL01|S3F2A9C1B".
    ''' </summary>
    Private ReadOnly AcctID As String = "S" & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()

    ' A toolbar action on the Add page as its script sends it, with this test's key and other fields
    Private Function Act(ByVal page As WebPage, ByVal tag As String, ByVal ParamArray fields() As String) As WebPage
        ' The toolbar tag and the three key pairs come first, then the caller's fields. Branch 001
        ' and product SL01 make up the first two parts of the keyval that Status reads.
        Dim values As New List(Of String) From {"ToolTxt", tag, "btnToolHidden", "", "TXTBrID", "001", "LBLPrdID", "SL01", "TXTAcctID", AcctID}
        values.AddRange(fields)
        Return page.Post(values.ToArray())
    End Function

    ' A new account of customer C001: 100000 for 12 months from 01/01/2026
    Private Function Opened() As WebPage
        ' The customer ID is posted as a step of its own, ahead of the save. The customer name
        ' that AddSavesTheAccountWithItsCustomer expects in memfname therefore has to come from
        ' that lookup.
        Dim page As WebPage = Act(New Browser().Get(AddUrl), "N").Post("TXTCusID", "C001")
        ' Later tests compare stored and fetched values against these three figures, such as lnamt
        ' "100000".
        page = Act(page, "C", "TTCLnAmt", "100000", "TTNTenureMonths", "12", "TTDOpeningDt", "01/01/2026")
        ' Every test that builds on Opened stops here if the save did not end waiting for
        ' authorisation.
        Assert.Contains("waiting for authorisation", page.Html)
        Return page
    End Function

    ' The same on UL_LON_SecTDS (product TDS01)
    Private Function ActTds(ByVal page As WebPage, ByVal tag As String, ByVal ParamArray fields() As String) As WebPage
        ' The pairs are the same as in Act, but the product is TDS01, so this page's records carry
        ' keys of the form 001|TDS01|account.
        Dim values As New List(Of String) From {"ToolTxt", tag, "btnToolHidden", "", "TXTBrID", "001", "LBLPrdID", "TDS01", "TXTAcctid", AcctID}
        values.AddRange(fields)
        Return page.Post(values.ToArray())
    End Function

    Private Function OpenedTds() As WebPage
        ' Unlike Opened, the customer C002 and the amount go in the same save post.
        Dim page As WebPage = ActTds(ActTds(New Browser().Get(TdsUrl), "N"), "C", "TXTCusID", "C002", "TTCLnAmt", "50000")
        Assert.Contains("waiting for authorisation", page.Html)
        Return page
    End Function

    Private Function Inst(ByVal column As String) As Object
        ' Only column names written in the tests are joined into the SQL; the account is bound as
        ' @p0. Where no row exists, the tests expect Nothing (Assert.Null).
        Return Db.Scalar("SELECT " & column & " FROM lon_tinstent WHERE brid = '001' AND prdid = 'SL01' AND acctid = @p0", AcctID)
    End Function

    Private Function Status() As Object
        ' Only the OM_AcctCreation record is read; records of OM_LON_SecTDS are checked in place
        ' in the tests.
        Return Db.Scalar("SELECT status FROM om_trecord WHERE omname = 'OM_AcctCreation' AND keyval = @p0", "001|SL01|" & AcctID)
    End Function

#Region "UL_SecuredLoan_Add: the toolbar"
    ''' <summary>
    ''' Both the looked-up customer fields and the entered amount must land in the same lon_tinstent
    ''' row, with the record left UNAUTHORISED.
    ''' </summary>
    <Fact>
    Public Sub AddSavesTheAccountWithItsCustomer()
        Opened()
        Assert.Equal("C001", Inst("cusid"))
        Assert.Equal("Ravi", Inst("memfname"))
        Assert.Equal("100000", Inst("lnamt"))
        Assert.Equal("UNAUTHORISED", Status())
    End Sub

    ''' <summary>
    ''' M refills the page from the store before C writes the new amount over it.
    ''' </summary>
    <Fact>
    Public Sub ModifyChangesTheStoredAccount()
        Dim page As WebPage = Act(Opened(), "M")
        Assert.Equal("100000", page.Value("TTCLnAmt"))
        Act(page, "C", "TTCLnAmt", "150000")
        Assert.Equal("150000", Inst("lnamt"))
    End Sub

    ''' <summary>
    ''' V from a fresh Add page moves to the View page, whose VLB fields show the stored account.
    ''' </summary>
    <Fact>
    Public Sub ViewOpensTheViewPageWithTheAccount()
        Opened()
        Dim page As WebPage = Act(New Browser().Get(AddUrl), "V")
        Assert.Contains("UL_SecuredLoan_View.aspx", page.Url)
        Assert.Equal("C001", page.Value("VLBCusID"))
        Assert.Equal("100000", page.Value("VLBLnAmt"))
    End Sub

    ''' <summary>
    ''' After D, a later M on the same key reports the full key in its message.
    ''' </summary>
    <Fact>
    Public Sub DeleteRemovesTheAccount()
        Dim page As WebPage = Act(Act(Opened(), "M"), "D")
        Assert.Contains("Record deleted", page.Html)
        Assert.Null(Inst("acctid"))
        Assert.Contains("No record found for the key 001|SL01|" & AcctID, Act(page, "M").Html)
    End Sub

    ''' <summary>
    ''' A draft writes no lon_tinstent row. G on a new browser still gets it back, so the draft is
    ''' kept on the server under the posted key.
    ''' </summary>
    <Fact>
    Public Sub DraftThenGetDraft()
        Dim page As WebPage = Act(Act(New Browser().Get(AddUrl), "N").Post("TXTCusID", "C002"), "F")
        Assert.Contains("Draft saved", page.Html)
        Assert.Null(Inst("acctid"))
        page = Act(Act(New Browser().Get(AddUrl), "L"), "G")
        Assert.Equal("C002", page.Value("TXTCusID"))
    End Sub

    ''' <summary>
    ''' The change to 90000 is made after approval. H then returns 100000, the approved value and
    ''' not the current one.
    ''' </summary>
    <Fact>
    Public Sub ApproveThenHistoryAfterAChange()
        Dim page As WebPage = Act(Opened(), "A")
        Assert.Contains("Record approved", page.Html)
        Assert.Equal("AUTHORISED", Status())
        Act(Act(page, "M"), "C", "TTCLnAmt", "90000")
        Assert.Equal("100000", Act(New Browser().Get(AddUrl), "H").Value("TTCLnAmt"))
    End Sub

    ''' <summary>
    ''' Once rejected, the record is no longer unauthorised, so U finds nothing to fetch.
    ''' </summary>
    <Fact>
    Public Sub RejectThenUnauthorisedFindsNothing()
        Act(Opened(), "R")
        Assert.Equal("REJECTED", Status())
        Assert.Contains("No unauthorised record", Act(New Browser().Get(AddUrl), "U").Html)
    End Sub

    ''' <summary>
    ''' L empties the page first, so the C001 that U shows can only come from the saved unauthorised
    ''' record.
    ''' </summary>
    <Fact>
    Public Sub UnauthorisedFetchesTheSavedAccount()
        Dim page As WebPage = Act(Act(Opened(), "L"), "U")
        Assert.Equal("C001", page.Value("TXTCusID"))
    End Sub

    <Fact>
    Public Sub PrintOpensTheReportOfTheAccount()
        ' P answers with a window.open script. The regex takes the URL between its first pair of
        ' single quotes, and the report at that URL must contain the account ID.
        Dim page As WebPage = Act(Act(Opened(), "M"), "P")
        Dim report As String = Regex.Match(page.Html, "window.open\('([^']*)'").Groups(1).Value
        Assert.Contains(AcctID, New Browser().Get(report).Html)
    End Sub

    <Fact>
    Public Sub ClearAfterASaveAndCancelEmptyThePage()
        ' L right after a save empties the page. M on a new page then proves the record was still
        ' kept, and Z empties the fetched page.
        Assert.Equal("", Opened().Post("ToolTxt", "L", "btnToolHidden", "").Value("TXTCusID"))
        Dim page As WebPage = Act(New Browser().Get(AddUrl), "M")
        Assert.Equal("C001", page.Value("TXTCusID"))
        Assert.Equal("", page.Post("ToolTxt", "Z", "btnToolHidden", "").Value("TXTCusID"))
    End Sub

    <Fact>
    Public Sub ClearAfterASaveEmptiesTheDatesAndCustomerBranch()
        ' The pairs are given as one array to the ParamArray of Act. The same array serves both
        ' pages.
        Dim dates() As String = {"TXTCusBrID", "001", "TTDSanctionDt", "20/12/2025", "TTDValueDt", "02/01/2026", "TTCLnAmt", "100000"}
        Dim page As WebPage = Act(Act(New Browser().Get(AddUrl), "N").Post("TXTCusID", "C001"), "C", dates).Post("ToolTxt", "L", "btnToolHidden", "")
        ' A join of three empty values with "|" is "||", so any value left behind fails the test.
        Assert.Equal("||", String.Join("|", page.Value("TXTCusBrID"), page.Value("TTDSanctionDt"), page.Value("TTDValueDt")))
        page = ActTds(ActTds(New Browser().Get(TdsUrl), "N").Post("TXTCusID", "C002"), "C", dates).Post("ToolTxt", "L", "btnToolHidden", "")
        Assert.Equal("||", String.Join("|", page.Value("TXTCusBrID"), page.Value("TTDSanctionDt"), page.Value("TTDValueDt")))
    End Sub

    <Fact>
    Public Sub ChildMenuOpensTheChosenScreen()
        ' The query string ends in CHILD=YES. The exact URL must come back inside the FnOpenWindow
        ' call.
        Dim child As String = "/UL_AcctSchDetl_Add.aspx?MID=LON02&SCR=SCR02&MPT=Loans/AcctSchDetl&ACR=NMVDFCARGHUEPL&CHILD=YES"
        Dim page As WebPage = Act(Opened(), "M").Post("HDNCommon", child, "btnChildMnu", "")
        Assert.Contains("FnOpenWindow('" & child & "')", page.Html)
    End Sub
#End Region

#Region "The loan-account events"
    <Fact>
    Public Sub CustomerLookupFillsTheCustomer()
        ' C003 fills the name, the date of birth, and the read-only flag "Y" for the customer's
        ' address.
        Dim page As WebPage = Act(New Browser().Get(AddUrl), "N").Post("TXTCusID", "C003")
        Assert.Equal("John Mathew", page.Value("DTXTCusID"))
        Assert.Equal("21/01/1968", page.Value("LBLDOB"))
        Assert.Equal("Y", page.Value("HDNAddressRdOnly"))
    End Sub

    <Fact>
    Public Sub UnknownCustomerIsReported()
        ' An unknown ID gives a message that names the ID.
        Dim page As WebPage = Act(New Browser().Get(AddUrl), "N").Post("TXTCusID", "C999")
        Assert.Contains("Customer C999 does not exist", page.Html)
    End Sub

    <Fact>
    Public Sub AddressWindowShowsTheCustomerAddressOnly()
        Dim page As WebPage = Act(New Browser().Get(AddUrl), "N").Post("TXTCusID", "C002")
        ' An empty HDNAddressHdn makes the address window show the customer's address read-only.
        ' The second case posts BTNADDRESS with no customer and is refused.
        page = page.Post("BTNADDRESS", "", "HDNAddressHdn", "")
        Assert.Contains("/Includes/UL_Address.aspx", page.Html)
        Assert.Contains("4 Park Street", page.Html)
        Assert.Equal("Y", page.Value("HDNAddressRdOnly"))
        Assert.Contains("Enter the customer ID", Act(New Browser().Get(AddUrl), "N").Post("BTNADDRESS", "").Html)
    End Sub

    <Fact>
    Public Sub AccountLevelAddressIsEditableAndKeptWithTheAccount()
        Dim page As WebPage = Act(New Browser().Get(AddUrl), "N").Post("TXTCusID", "C001")
        ' Ticking the account-level box switches the address flag to "N", so this address can be
        ' edited and is saved with the account.
        page = page.Post("CHKAcctLevelAdd", "on")
        Assert.Equal("N", page.Value("HDNAddressRdOnly"))
        Act(page, "C", "HDNAddressHdn", "<NewDataSet><Table><Add1>9 New Road</Add1></Table></NewDataSet>")
        Assert.Contains("9 New Road", Act(New Browser().Get(AddUrl), "M").Html)
    End Sub

    <Fact>
    Public Sub InterestParameterAndRateOfTheProduct()
        ' The product's parameter must mention Reducing. The rate is SL01's 10.50 plus the "+"
        ' variance of 1.5, which is 12.00. The unknown product XX is refused by name.
        Dim page As WebPage = Act(New Browser().Get(AddUrl), "N").Post("BTNInterestParameter", "")
        Assert.Contains("Reducing", page.Value("HDNIntParam"))
        page = page.Post("CBOIntVariance", "+", "TTNIntVarRate", "1.5", "BTNInterestRate", "")
        Assert.Equal("12.00", page.Value("HDNROI"))
        Assert.Contains("Product XX does not exist", page.Post("LBLPrdID", "XX", "BTNInterestRate", "").Html)
    End Sub

    <Fact>
    Public Sub RepaymentCalcWorksOutTheInstalment()
        ' TTDRepayStDt 11/02/2026 is ten days after 01/02/2026, one month after opening.
        Dim page As WebPage = Act(New Browser().Get(AddUrl), "N", "TTCLnAmt", "100000", "TTNTenureMonths", "12", "TTDOpeningDt", "01/01/2026", "TTDRepayStDt", "11/02/2026")
        page = page.Post("BTNRepaymentCalc", "")
        ' 100000 at 10.50 % over 12 months; the 10 days past the first month add 287.67 of interest
        Assert.Equal("8814.86", page.Value("LBLRestMonthInst"))
        ' 8814.86 less 875, one month's interest on 100000 at 10.50/12 %, gives 7939.86.
        Assert.Equal("7939.86", page.Value("LBLInstallmentAmount"))
        ' Interest of 100000 × 10.50 % × 10/365 is 287.67, and 8814.86 + 287.67 = 9102.53.
        Assert.Equal("9102.53", page.Value("LBLFirstMonInst"))
        ' Opening on 01/01/2026 plus 12 months gives expiry on 01/01/2027.
        Assert.Equal("01/01/2027", page.Value("LBLExpiryDt"))
        ' A tenure of 0 is refused, with the message asserted here.
        Assert.Contains("Enter the loan amount", page.Post("TTNTenureMonths", "0", "BTNRepaymentCalc", "").Html)
    End Sub

    <Fact>
    Public Sub RepaymentScheduleRunsTheBalanceDown()
        ' Twelve months with two of moratorium should leave ten instalment rows.
        Dim page As WebPage = Act(New Browser().Get(AddUrl), "N", "TTCLnAmt", "100000", "TTNTenureMonths", "12", "TTNMoratoriumMonth", "2", "TTDOpeningDt", "01/01/2026")
        page = page.Post("BTNRepaymentSch", "")
        Dim sch As New DataSet
        ' The schedule is held in the hidden field as DataSet XML and is read back with ReadXml.
        sch.ReadXml(New IO.StringReader(page.Value("HDNHdnRepaySch")))
        Assert.Equal(10, sch.Tables(0).Rows.Count)
        ' The first due date is three months after opening: the two months of moratorium and then
        ' the first month.
        Assert.Equal("01/04/2026", sch.Tables(0).Rows(0)("DueDate"))
        ' The tenth and last row must bring the balance to 0.00.
        Assert.Equal("0.00", sch.Tables(0).Rows(9)("ClosingBal"))
    End Sub
#End Region

#Region "UL_SecuredLoan_View and UL_LON_SecTDS"
    <Fact>
    Public Sub ViewPageFetchesAndOffersTheAccountButtons()
        Opened()
        ' On the View page, V with the key fetches the account. DVLBCusID carries the customer's
        ' full name.
        Dim page As WebPage = New Browser().Get(ViewUrl).Post("ToolTxt", "V", "btnToolHidden", "", "TXTBrID", "001", "LBLPrdID", "SL01", "TXTAcctID", AcctID)
        Assert.Equal("Ravi Kumar Sharma", page.Value("DVLBCusID"))
        page = page.Post("BTNRepaymentCalc", "")
        ' The View page works out the same 8814.86 as the Add page for the same 100000 over 12
        ' months.
        Assert.Equal("8814.86", page.Value("VLBRestMonthInst"))
        Assert.Contains("Rate of interest: 10.50", page.Post("BTNInterestRate", "").Html)
    End Sub

    <Fact>
    Public Sub ViewPageCancelEmptiesTheSanctionAndValueDates()
        ' This account is saved with sanction and value dates so that Z has something to empty.
        Act(Act(New Browser().Get(AddUrl), "N").Post("TXTCusID", "C001"), "C", "TTCLnAmt", "100000", "TTDSanctionDt", "20/12/2025", "TTDValueDt", "02/01/2026")
        Dim page As WebPage = New Browser().Get(ViewUrl).Post("ToolTxt", "U", "btnToolHidden", "", "TXTBrID", "001", "LBLPrdID", "SL01", "TXTAcctID", AcctID)
        ' U fetches the unauthorised save, whose dates the View page shows.
        Assert.Equal("20/12/2025", page.Value("VLBSanctionDt"))
        page = page.Post("ToolTxt", "Z", "btnToolHidden", "")
        ' Both dates empty makes "|", and a date left in either field fails the test.
        Assert.Equal("|", page.Value("VLBSanctionDt") & "|" & page.Value("VLBValueDt"))
    End Sub

    <Fact>
    Public Sub ViewPageHandsModifyToTheAddPage()
        Opened()
        Dim page As WebPage = New Browser().Get(ViewUrl).Post("ToolTxt", "V", "btnToolHidden", "", "TXTBrID", "001", "LBLPrdID", "SL01", "TXTAcctID", AcctID)
        ' M on the View page hands over to the Add page with the account already loaded. The C
        ' that follows posts no key fields, so the key comes from that loaded page.
        page = page.Post("ToolTxt", "M", "btnToolHidden", "")
        Assert.Contains("UL_SecuredLoan_Add.aspx", page.Url)
        Assert.Equal("100000", page.Value("TTCLnAmt"))
        page.Post("ToolTxt", "C", "btnToolHidden", "", "TTCLnAmt", "150000")
        Assert.Equal("150000", Inst("lnamt"))
    End Sub

    <Fact>
    Public Sub ViewPagePrintsTheFetchedAccount()
        Opened()
        Dim page As WebPage = New Browser().Get(ViewUrl).Post("ToolTxt", "V", "btnToolHidden", "", "TXTBrID", "001", "LBLPrdID", "SL01", "TXTAcctID", AcctID)
        page = page.Post("ToolTxt", "P", "btnToolHidden", "")
        ' The report link names OM_AcctCreation, the same record whose status Status reads.
        Assert.Contains("/stubs/OMReport.aspx?OM=OM_AcctCreation", page.Html)
    End Sub

    <Fact>
    Public Sub SecTdsSavesTheContactsAndOtherScreensFindTheAccount()
        Dim page As WebPage = ActTds(New Browser().Get(TdsUrl), "N").Post("TXTCusID", "C002")
        Assert.Equal("Anita Desai", page.Value("DTXTCusID"))
        ' The contact fields and PAN must each land in their own columns of the TDS01 row.
        page = ActTds(page, "C", "TxtLandline", "0201234567", "TxtMobile", "9876543210", "TXTEmail", "a@b.in", "TxtFax", "0207654321", "TxtPAN", "ABCDE1234F", "TTCLnAmt", "50000")
        Assert.Contains("waiting for authorisation", page.Html)
        Dim row As DataRow = Db.Rows("SELECT * FROM lon_tinstent WHERE brid = '001' AND prdid = 'TDS01' AND acctid = @p0", AcctID).Rows(0)
        Assert.Equal("C002|0201234567|9876543210|a@b.in|0207654321|ABCDE1234F", String.Join("|", row("cusid"), row("landline"), row("mobile"), row("email"), row("fax"), row("pan")))
        Assert.Equal("ABCDE1234F", ActTds(New Browser().Get(TdsUrl), "M").Value("TxtPAN"))
        page = New Browser().Get("/UL_LoanMort_Add.aspx?MID=LON15&SCR=SCR15&MPT=Loans/LoanMort&ACR=NMVDFCARGHUEPL")
        ' The mortgage screen takes the product as TXTPrdID and must find the account saved by
        ' this page.
        page = page.Post("ToolTxt", "M", "btnToolHidden", "", "TXTBrID", "001", "TXTPrdID", "TDS01", "TXTAcctID", AcctID)
        Assert.DoesNotContain("No record found", page.Html)
    End Sub

    <Fact>
    Public Sub SecTdsModifyApproveThenHistory()
        ' The change to 60000 comes before approval, so the approved value is 60000. The later
        ' 70000 is what H must not return.
        ActTds(ActTds(OpenedTds(), "M"), "C", "TTCLnAmt", "60000")
        Assert.Contains("Record approved", ActTds(New Browser().Get(TdsUrl), "A").Html)
        Dim page As WebPage = ActTds(ActTds(New Browser().Get(TdsUrl), "M"), "C", "TTCLnAmt", "70000")
        Assert.Equal("70000", Db.Scalar("SELECT lnamt FROM lon_tinstent WHERE prdid = 'TDS01' AND acctid = @p0", AcctID))
        Assert.Equal("60000", ActTds(page, "H").Value("TTCLnAmt"))
    End Sub

    <Fact>
    Public Sub SecTdsDraftThenGetDraft()
        ' The draft from N and F comes back through G on a new browser.
        Assert.Contains("Draft saved", ActTds(ActTds(New Browser().Get(TdsUrl), "N"), "F", "TXTCusID", "C003").Html)
        Assert.Equal("C003", ActTds(New Browser().Get(TdsUrl), "G").Value("TXTCusID"))
    End Sub

    <Fact>
    Public Sub SecTdsUnauthorisedThenReject()
        ' L empties the page, so C002 comes from U. R then sets the record's status under
        ' OM_LON_SecTDS.
        Assert.Equal("C002", ActTds(ActTds(OpenedTds(), "L"), "U").Value("TXTCusID"))
        Assert.Contains("Record rejected", ActTds(New Browser().Get(TdsUrl), "R").Html)
        Assert.Equal("REJECTED", Db.Scalar("SELECT status FROM om_trecord WHERE omname = 'OM_LON_SecTDS' AND keyval = @p0", "001|TDS01|" & AcctID))
    End Sub

    <Fact>
    Public Sub SecTdsPrintThenDelete()
        ' P and D are both posted from the same fetched page.
        Dim page As WebPage = ActTds(OpenedTds(), "M")
        Assert.Contains("/stubs/OMReport.aspx?OM=OM_LON_SecTDS", ActTds(page, "P").Html)
        Assert.Contains("Record deleted", ActTds(page, "D").Html)
        Assert.Equal(0L, Db.Scalar("SELECT count(*) FROM lon_tinstent WHERE prdid = 'TDS01' AND acctid = @p0", AcctID))
    End Sub

    ''' <summary>
    ''' V on this page opens the secured-loan View page, not a view of its own.
    ''' </summary>
    <Fact>
    Public Sub SecTdsViewOpensTheSecuredLoanViewPage()
        OpenedTds()
        Dim page As WebPage = ActTds(New Browser().Get(TdsUrl), "V")
        Assert.Contains("UL_SecuredLoan_View.aspx", page.Url)
        Assert.Equal("C002", page.Value("VLBCusID"))
    End Sub

    <Fact>
    Public Sub SecTdsClearAfterASaveAndCancel()
        ' L after the save empties the page. Z after M does the same on a fetched page.
        Assert.Equal("", OpenedTds().Post("ToolTxt", "L", "btnToolHidden", "").Value("TXTCusID"))
        Assert.Equal("", ActTds(New Browser().Get(TdsUrl), "M").Post("ToolTxt", "Z", "btnToolHidden", "").Value("TXTCusID"))
    End Sub

    <Fact>
    Public Sub SuitFiledDateIsStoredOnBothPages()
        Act(Act(New Browser().Get(AddUrl), "N"), "C", "TXTCusID", "C001", "TTSFSFDDT", "15/03/2026", "TXTSecVal", "555000")
        ActTds(ActTds(New Browser().Get(TdsUrl), "N"), "C", "TXTCusID", "C002", "TTSFSFDDT", "16/03/2026", "TXTSecVal", "555000")
        ' The date is stored as text. The aggregate is ordered by prdid, and SL01 sorts before
        ' TDS01, so the Add page's date comes first.
        Assert.Equal("15/03/2026|16/03/2026", Db.Scalar("SELECT string_agg(ttsfsfddt, '|' ORDER BY prdid) FROM lon_tinstent WHERE acctid = @p0", AcctID))
    End Sub

    <Fact>
    Public Sub SecTdsGetItOpensTheRecord()
        OpenedTds()
        ' The pipe-separated value ends with the branch|product|account key. Posting it with
        ' btnGetIt fills the page without any toolbar action.
        Dim page As WebPage = New Browser().Get(TdsUrl).Post("txtGetIt", "STD|M|001|TDS01|" & AcctID, "btnGetIt", "")
        Assert.Equal("TDS01", page.Value("LBLPrdID"))
        Assert.Equal("50000", page.Value("TTCLnAmt"))
    End Sub

    <Fact>
    Public Sub SecTdsEventsAnswerFromTheProduct()
        ' The repayment calculation and the customer lookup both also answer on this page, with
        ' TDS01 as the product.
        Dim page As WebPage = ActTds(New Browser().Get(TdsUrl), "N", "TTCLnAmt", "200000", "TTNTenureMonths", "24")
        Assert.Equal("9136.95", page.Post("BTNRepaymentCalc", "").Value("LBLRestMonthInst"))
        Assert.Contains("Customer C999 does not exist", page.Post("TXTCusID", "C999").Html)
    End Sub
#End Region
End Class
