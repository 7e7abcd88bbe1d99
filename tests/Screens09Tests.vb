' The collateral, security value, insurance and mortgage screens, run over HTTP as a
' user runs them: the toolbar sets ToolTxt and clicks btnToolHidden; an event posts the control.
Public Class Screens09Tests
    ''' <summary>
    ''' Where a test opens one of these addresses with a new Browser, what it reads back has come
    ''' through the server and the database, not through a page it held before.
    ''' </summary>
    Private Const cColl As String = "/UL_ColtRltDetls_Add.aspx?MID=LON03&SCR=SCR03&MPT=Loans/ColtRltDetls&ACR=NMVDFCARGHUEPL"
    Private Const cInsurance As String = "/UL_LON_Insurance.aspx?MID=LON08&SCR=SCR08&MPT=Loans/LON_Insurance&ACR=NMVDFCARGHUEPL"
    Private Const cSecValue As String = "/UL_LON_SecValue.aspx?MID=LON10&SCR=SCR10&MPT=Loans/LON_SecValue&ACR=NMVDFCARGHUEPL"
    Private Const cLoanMort As String = "/UL_LoanMort_Add.aspx?MID=LON15&SCR=SCR15&MPT=Loans/LoanMort&ACR=NMVDFCARGHUEPL"

    ' A new account number for each test, so that runs do not meet each other's records
    Private Shared Function NewAcct() As String
        ' "T" and the first nine hex digits of a GUID give a ten-character account, so two runs
        ' are unlikely to share a key.
        Return "T" & Guid.NewGuid().ToString("N").Substring(0, 9)
    End Function

    ' A toolbar action: the fields given, then ToolTxt and a click of btnToolHidden
    Private Shared Function Act(ByVal p As WebPage, ByVal strCode As String, ByVal ParamArray kv() As String) As WebPage
        ' The caller's name/value pairs go first and ToolTxt with the hidden button last, so the
        ' fields arrive in the same post as the action.
        Dim lst As New List(Of String)(kv)
        ' For single-letter codes only G, H and U match the substring test and go through
        ' btnGHUHidden; every other code goes through btnToolHidden.
        lst.AddRange(New String() {"ToolTxt", strCode, IIf("GHU".Contains(strCode), "btnGHUHidden", "btnToolHidden"), ""})
        Return p.Post(lst.ToArray())
    End Function

    ' New record on a page with the account key, saved with C
    Private Shared Function AddRecord(ByVal strUrl As String, ByVal strAcct As String, ByVal ParamArray kv() As String) As WebPage
        ' The page is fetched in its own Browser and put into new-record mode with N before any
        ' field is sent.
        Dim p As WebPage = Act(New Browser().Get(strUrl), "N")
        ' The key is branch 001, product HL and the given account; Status finds records by the
        ' "HL|account" end of this key.
        Dim lst As New List(Of String)(New String() {"TXTBrID", "001", "TXTPrdID", "HL", "TXTAcctID", strAcct})
        lst.AddRange(kv)
        ' The extra fields follow the key, and C saves them all in one post.
        Return Act(p, "C", lst.ToArray())
    End Function

    ' The record's status, by the end of its key (product and account)
    Private Shared Function Status(ByVal strOM As String, ByVal strAcct As String) As Object
        ' The leading % of LIKE matches any branch ahead of "HL|account"; the draft test expects
        ' Nothing once the record is deleted.
        Return Db.Scalar("SELECT status FROM om_trecord WHERE omname = @p0 AND keyval LIKE @p1", strOM, "%HL|" & strAcct)
    End Function

#Region "Insurance"
    <Fact>
    Public Sub InsuranceAddModifyApprove()
        Dim strAcct As String = NewAcct()
        ' The list of insurance types is already on the page before any action, which the check
        ' for Fire relies on.
        Dim p As WebPage = New Browser().Get(cInsurance)
        Assert.Contains("Insurance Details", p.Html)
        Assert.Contains("Fire", p.Html)
        ' The save runs in its own Browser; p then holds the saved page, and the later M and C act
        ' on it.
        p = AddRecord(cInsurance, strAcct, "TXTPolino", "POL1", "TXTPremamt", "1200", "CBOInsur", "FIRE")
        Assert.Contains("Record saved", p.Html)
        ' A saved record waits for approval as UNAUTHORISED until A.
        Assert.Equal("UNAUTHORISED", Status("OM_LON_Insurance", strAcct))
        ' M opens the saved record for change and C sends only the new premium; the policy and
        ' type must come through unchanged, as the row read next shows.
        p = Act(Act(p, "M"), "C", "TXTPremamt", "1500")
        ' The stored columns differ from the control names: TXTPremamt is kept in preamt and
        ' CBOInsur in insurtype.
        Dim dt As DataTable = Db.Rows("SELECT polino, preamt, insurtype FROM sam_tert WHERE prdid = 'HL' AND acctid = @p0", strAcct)
        Assert.Equal({"POL1", "1500", "FIRE"}, {dt.Rows(0)(0), dt.Rows(0)(1), dt.Rows(0)(2)})
        ' A on the same page approves the modified record, so the status moves to AUTHORISED.
        p = Act(p, "A")
        Assert.Contains("Record approved", p.Html)
        Assert.Equal("AUTHORISED", Status("OM_LON_Insurance", strAcct))
    End Sub

    <Fact>
    Public Sub InsuranceDraftClearGetDraftAndDelete()
        Dim strAcct As String = NewAcct()
        Dim p As WebPage = Act(New Browser().Get(cInsurance), "N")
        ' F saves a draft from new-record mode with the key and one policy number.
        p = Act(p, "F", "TXTBrID", "001", "TXTPrdID", "HL", "TXTAcctID", strAcct, "TXTPolino", "DRAFT1")
        Assert.Contains("Draft saved", p.Html)
        ' L clears the form, so the policy is empty before G brings it back.
        p = Act(p, "L")
        Assert.Equal("", p.Value("TXTPolino"))
        ' G finds the draft by product and account alone, with no branch sent.
        p = Act(p, "G", "TXTPrdID", "HL", "TXTAcctID", strAcct)
        Assert.Equal("DRAFT1", p.Value("TXTPolino"))
        ' C turns the loaded draft into a record, which is what D removes below.
        p = Act(p, "C")
        ' Z first cancels the current mode; D, given the key again, removes the record, after
        ' which Status finds no row.
        p = Act(Act(p, "Z"), "D", "TXTPrdID", "HL", "TXTAcctID", strAcct)
        Assert.Contains("Record deleted", p.Html)
        Assert.Null(Status("OM_LON_Insurance", strAcct))
    End Sub
#End Region

#Region "Security value"
    <Fact>
    Public Sub SecValueRejectHistoryAndView()
        Dim strAcct As String = NewAcct()
        ' The page title is checked on the page the save returns.
        Dim p As WebPage = AddRecord(cSecValue, strAcct, "TXTMarketval", "250000", "TXTSecID", "SEC1")
        Assert.Contains("Loan Security Value", p.Html)
        ' R straight after the save rejects the record still waiting for approval.
        p = Act(p, "R")
        Assert.Contains("Record rejected", p.Html)
        ' H lists the record's history, where the version saved before the rejection shows as
        ' UNAUTHORISED.
        p = Act(p, "H")
        Assert.Contains(">UNAUTHORISED<", p.Html)
        ' V for the security value stays on the same page, unlike collateral, and shows the stored
        ' market value with the REJECTED status.
        p = Act(p, "V")
        Assert.Contains("UL_LON_SecValue.aspx", p.Url)
        Assert.Equal("250000", p.Value("TXTMarketval"))
        Assert.Contains(">REJECTED<", p.Html)
    End Sub

    <Fact>
    Public Sub SecValueUnauthorisedAndPrint()
        Dim strAcct As String = NewAcct()
        Dim p As WebPage = AddRecord(cSecValue, strAcct, "TXTSecID", "SEC2", "TXTTBulk", "BULK2")
        ' Z cancels and empties the form, which the bulk field shows.
        p = Act(p, "Z")
        Assert.Equal("", p.Value("TXTTBulk"))
        ' U with the full key fetches the record still waiting for approval.
        p = Act(p, "U", "TXTBrID", "001", "TXTPrdID", "HL", "TXTAcctID", strAcct)
        Assert.Equal("SEC2", p.Value("TXTSecID"))
        ' P does not leave the page; it writes the report stub's address, with the object
        ' manager's name, into the HTML.
        p = Act(p, "P")
        Assert.Contains("/stubs/OMReport.aspx?OM=OM_LON_SecValue", p.Html)
    End Sub

    ' The last approver comes back with the record viewed
    <Fact>
    Public Sub SecValueShowsItsLastApprover()
        Dim strAcct As String = NewAcct()
        ' Txtlstappr is posted as an ordinary field of the save; V from another Browser reads it
        ' back from storage.
        AddRecord(cSecValue, strAcct, "Txtlstappr", "MGR1")
        Dim p As WebPage = Act(New Browser().Get(cSecValue), "V", "TXTBrID", "001", "TXTPrdID", "HL", "TXTAcctID", strAcct)
        Assert.Equal("MGR1", p.Value("Txtlstappr"))
    End Sub

    ' A message that echoes a key holding an ampersand is shown, not the error page
    <Fact>
    Public Sub SecValueMessageWithAnAmpersandIsShown()
        ' The account holds "R&D" ahead of a new key, so no record exists and the page must answer
        ' with its "no record" message.
        Dim p As WebPage = Act(New Browser().Get(cSecValue), "V", "TXTBrID", "001", "TXTPrdID", "HL", "TXTAcctID", "R&D" & NewAcct())
        Assert.Contains("UL_LON_SecValue.aspx", p.Url)
        ' Only the text up to the R is required, so the check holds however the ampersand and what
        ' follows it are rendered.
        Assert.Contains("No record found for the key 001|HL|R", p.Html)
    End Sub
#End Region

#Region "Collateral"
    <Fact>
    Public Sub CollateralSavedAndViewedOnTheViewPage()
        Dim strAcct As String = NewAcct()
        Dim p As WebPage = Act(New Browser().Get(cColl), "N")
        ' The fields are posted with no toolbar action, as a change of the security code posts the
        ' page; the reply carries the code's description and a script call for the TSK_PROP task.
        p = p.Post("TXTBrID", "001", "TXTPrdID", "HL", "TXTAcctID", strAcct, "TXTSecCode", "S01")
        Assert.Equal("Residential Property", p.Value("DTXTSecCode"))
        Assert.Contains("FnExecuteTasks('TSK_PROP')", p.Html)
        p = Act(p, "C", "TXTColl_ID", "COL" & strAcct, "TXTLocation", "Pune")
        Assert.Contains("Record saved", p.Html)
        ' The collateral type PROP is not among the posted fields; it is stored from security code
        ' S01.
        Assert.Equal("PROP", Db.Scalar("SELECT colltype FROM lon_tcollatdetl WHERE acctid = @p0", strAcct))
        ' V for collateral moves to a separate view page, whose labels carry a VLB prefix.
        p = Act(p, "V")
        Assert.Contains("UL_ColtRltDetls_View.aspx", p.Url)
        Assert.Equal("Pune", p.Value("VLBLocation"))
        Assert.Equal("COL" & strAcct, p.Value("VLBColl_ID"))
    End Sub

    <Fact>
    Public Sub ExistingCollateralIsPickedByItsID()
        Dim strAcct As String = NewAcct()
        ' This first record, saved with S02 and a registration number, is the collateral the new
        ' page picks up.
        AddRecord(cColl, strAcct, "TXTSecCode", "S02", "TXTColl_ID", "COL" & strAcct, "TXTRegnNo", "MH12AB1234")
        Dim p As WebPage = Act(New Browser().Get(cColl), "N")
        ' Ticking CHKCollExt makes the page enable the collateral ID through the TSK_COLLID_ENB
        ' task script.
        p = p.Post("CHKCollExt", "on")
        Assert.Contains("FnExecuteTasks('TSK_COLLID_ENB')", p.Html)
        ' Posting an existing ID copies that collateral's security code and registration number
        ' into the form and runs TSK_AM.
        p = p.Post("TXTColl_ID", "COL" & strAcct)
        Assert.Equal("S02", p.Value("TXTSecCode"))
        Assert.Equal("MH12AB1234", p.Value("TXTRegnNo"))
        Assert.Contains("FnExecuteTasks('TSK_AM')", p.Html)
        ' An ID with no stored collateral is answered by a message naming it.
        p = p.Post("TXTColl_ID", "NOSUCH" & strAcct)
        Assert.Contains("Collateral NOSUCH" & strAcct & " does not exist", p.Html)
    End Sub

    <Fact>
    Public Sub UnknownSecurityCodeIsRefused()
        ' S99 is refused with a message and the description stays empty.
        Dim p As WebPage = Act(New Browser().Get(cColl), "N").Post("TXTSecCode", "S99")
        Assert.Contains("Security code S99 does not exist", p.Html)
        Assert.Equal("", p.Value("DTXTSecCode"))
    End Sub

    <Fact>
    Public Sub CheckBoxesOpenAndClearTheirFields()
        Dim p As WebPage = Act(New Browser().Get(cColl), "N")
        ' With CHKInsurReq ticked, the insurance number field is shown ('y') and keeps its value.
        p = p.Post("CHKInsurReq", "on", "TXTInsurNo", "INS1")
        Assert.Contains("FnTaskGroupsProp('TXTInsurNo','y'", p.Html)
        ' A browser leaves an unticked box out of the form, so removing it from the page's fields
        ' is how the box is unticked here.
        p.Fields.Remove("CHKInsurReq")
        ' Posted unticked, the page empties the insurance number although INS1 is sent, and hides
        ' the field ('n').
        p = p.Post("TXTInsurNo", "INS1")
        Assert.Equal("", p.Value("TXTInsurNo"))
        Assert.Contains("FnTaskGroupsProp('TXTInsurNo','n'", p.Html)
        ' Unticking CHKIncomeEarned resets the income to 0 on the next post, which carries no
        ' other change.
        p = p.Post("CHKIncomeEarned", "on", "TTCIncome", "900")
        p.Fields.Remove("CHKIncomeEarned")
        Assert.Equal("0", p.Post().Value("TTCIncome"))
        ' Unticking CHKRtOfRCBook empties the RC book number the same way.
        p = p.Post("CHKRtOfRCBook", "on", "TXTRCBookNo", "RC9")
        p.Fields.Remove("CHKRtOfRCBook")
        Assert.Equal("", p.Post().Value("TXTRCBookNo"))
        ' CBONew_or_Old set to N forces the number of previous owners to 0, though 3 is posted.
        p = p.Post("CBONew_or_Old", "N", "TTNNoOfPrevOwners", "3")
        Assert.Equal("0", p.Value("TTNNoOfPrevOwners"))
    End Sub
#End Region

    ' The maker-checker and draft actions of the collateral and mortgage pages (the mortgage's account opened)
    <Theory, InlineData(cColl, "TXTLocation"), InlineData(cLoanMort, "TXTDOCNO")>
    Public Sub RecordWaitsForApprovalKeepsItsHistoryAndItsDraft(ByVal strUrl As String, ByVal strField As String)
        Dim strAcct As String = NewAcct()
        ' The mortgage page refuses an account with no authorised OM_AcctCreation record, so one
        ' is written first for both cases; RETURNING 1 gives the INSERT a row to return.
        Db.Rows("INSERT INTO om_trecord (omname, keyval, status) VALUES ('OM_AcctCreation', @p0, 'AUTHORISED') RETURNING 1", "001|HL|" & strAcct)
        ' strKey holds name/value pairs; index 5 is the account number.
        Dim strKey() As String = {"TXTBrID", "001", "TXTPrdID", "HL", "TXTAcctID", strAcct}
        ' The record is saved with "first" in the screen's own field, TXTLocation or TXTDOCNO.
        AddRecord(strUrl, strAcct, "TXTSecCode", "S01", strField, "first")
        ' Each step opens the page in a new Browser and sends the key, so it reaches the record
        ' through the server alone.
        Assert.Contains("Record saved", Act(Act(New Browser().Get(strUrl), "M", strKey), "C", strField, "second").Html)
        ' U shows the pending change "second", while H in the next step still shows "first", the
        ' version before it.
        Assert.Equal("second", Act(New Browser().Get(strUrl), "U", strKey).Value(strField))
        Assert.Equal("first", Act(New Browser().Get(strUrl), "H", strKey).Value(strField))
        Assert.Contains("Record approved", Act(New Browser().Get(strUrl), "A", strKey).Html)
        ' After approval nothing waits, so R answers that there is no unauthorised record.
        Assert.Contains("No unauthorised record", Act(New Browser().Get(strUrl), "R", strKey).Html)
        Assert.Contains("Record deleted", Act(Act(New Browser().Get(strUrl), "M", strKey), "D", strKey).Html)
        ' Appending D to the account gives the draft a key that is not the deleted record's.
        strKey(5) &= "D"
        ' The draft goes in from new-record mode with the changed key and the field set to
        ' "draft"; G with the same key brings it back.
        Assert.Contains("Draft saved", Act(Act(New Browser().Get(strUrl), "N"), "F", strKey.Concat({strField, "draft"}).ToArray()).Html)
        Assert.Equal("draft", Act(New Browser().Get(strUrl), "G", strKey).Value(strField))
    End Sub

#Region "Mortgage"
    <Fact>
    Public Sub MortgageOfAnOpenedAccountIsKept()
        Dim strAcct As String = NewAcct()
        ' With no opened account the save is refused with a message naming the full key, and no
        ' approval record is written.
        Dim p As WebPage = AddRecord(cLoanMort, strAcct, "TXTDOCNO", "DEED1")
        Assert.Contains("Loan account 001|HL|" & strAcct & " is not opened", p.Html)
        Assert.Null(Status("OM_LoanMort", strAcct))
        ' Writing the account's authorised creation record lets the next C on the same page save.
        Db.Rows("INSERT INTO om_trecord (omname, keyval, status) VALUES ('OM_AcctCreation', @p0, 'AUTHORISED') RETURNING 1", "001|HL|" & strAcct)
        p = Act(p, "C", "TXTDOCNO", "DEED1")
        Assert.Contains("Record saved", p.Html)
        ' Z empties the document number; V with the key then reloads it on the mortgage add page
        ' itself.
        p = Act(p, "Z")
        Assert.Equal("", p.Value("TXTDOCNO"))
        p = Act(p, "V", "TXTBrID", "001", "TXTPrdID", "HL", "TXTAcctID", strAcct)
        Assert.Contains("UL_LoanMort_Add.aspx", p.Url)
        Assert.Equal("DEED1", p.Value("TXTDOCNO"))
    End Sub

    ' The page sends only the account's key: 001/SL01/80001 of db/screens_08.sql, 500000 over 60 months at 11 %
    <Fact>
    Public Sub MortgageRepaymentWorksOnTheAccountsOwnFigures()
        ' Only branch, product and account are sent with N; the two buttons below post on their
        ' own with nothing else.
        Dim p As WebPage = Act(New Browser().Get(cLoanMort), "N", "TXTBrID", "001", "TXTPrdID", "SL01", "TXTAcctID", "80001")
        ' The expected instalment agrees with the annuity formula: r = 0.11 / 12 ≈ 0.0091667, (1 +
        ' r)^60 ≈ 1.72891, and 500000 × r × 1.72891 / 0.72891 ≈ 10871.2.
        Assert.Contains("alert('Instalment: 10871.21 a month for 60 months')", p.Post("BTNRepaymentCalc", "").Html)
        ' The schedule has a row for instalment 60, the account's term.
        Assert.Contains("<tr><td>60</td><td>01/01/2030</td>", p.Post("BTNRepaymentSch", "").Html)
    End Sub
#End Region

End Class
