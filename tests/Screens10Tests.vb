' The loan application register (UL_LnApplnReg_Add, UL_LnApplnReg_View), the in-principle appraisal
' (UL_InPrincipal), the risk assessment (UL_RiskAssessment) and the letter of credit
' (UL_LetterOfCredit_Add) over HTTP, read back from the page and PostgreSQL (customers C001..C003
' from db/screens_06.sql, lists from db/screens_10.sql).
Imports System.Net
Imports System.Text.RegularExpressions

Public Class Screens10Tests
    Private Const LnAddUrl As String = "/UL_LnApplnReg_Add.aspx?MID=LON12&SCR=SCR12&MPT=Loans/LnApplnReg&ACR=NMVDFCARGHUEPL"
    Private Const LnViewUrl As String = "/UL_LnApplnReg_View.aspx?MID=LON12&SCR=SCR12&MPT=Loans/LnApplnReg&ACR=NMVDFCARGHUEPL"
    Private Const LcUrl As String = "/UL_LetterOfCredit_Add.aspx?MID=LON11&SCR=SCR11&MPT=Loans/LetterOfCredit&ACR=NMVDFCARGHUEPL"
    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test's records sit under their own key,
    ''' "T" and eight hex digits, used as application number, customer or account depending on the
    ''' screen.
    ''' </summary>
    Private ReadOnly Key As String = "T" & Guid.NewGuid().ToString("N").Substring(0, 8)

    ' Each record screen: address, key controls, a field with its stored column, the stored table
    ' and its key column, the object manager, and the control that shows the field on V
    Private Shared Function Screen(ByVal name As String) As String()
        Select Case name
            Case "LnApplnReg" : Return {LnAddUrl, "TXTBrID", "TXTPrdID", "TXTLANo", "TXTPurpose", "purpose", "lon_tlnapplnreg", "lano", "OM_LnApplnReg", "VLBPurpose"}
            Case "InPrincipal" : Return {"/UL_InPrincipal.aspx?MID=LON05&SCR=SCR05&MPT=Loans/InPrincipal&ACR=NMVDFCARGHUEPL", "TXTBrID", "TXTPrdID", "TXTCusID", "TXTProjCost", "ltxtprojcost", "brs_tinstent", "cusid", "OM_InPrincipal", "TXTProjCost"}
            Case "RiskAssessment" : Return {"/UL_RiskAssessment.aspx?MID=LON18&SCR=SCR18&MPT=Loans/RiskAssessment&ACR=NMVDFCARGHUEPL", "TXTBrID", "TXTPrdID", "TXTAcctID", "TXTOCC1", "maxscoreocc", "brs_tinstent", "acctid", "OM_RiskAssessment", "TXTOCC1"}
            Case Else : Return {LcUrl, "TXTBrID", "LBLPrdID", "TXTAcctID", "TXTBenName", "benname", "lon_tlccreation", "acctid", "OM_LetterOfCredit", "TXTBenName"}
        End Select
    End Function

    ' A toolbar action as the page's script sends it, with this test's key and other fields
    Private Function Act(ByVal s() As String, ByVal page As WebPage, ByVal tag As String, ByVal ParamArray fields() As String) As WebPage
        ' For single-letter tags only G, H and U match the substring test and go through
        ' btnGHUHidden.
        Dim button As String = IIf("GHU".Contains(tag), "btnGHUHidden", "btnToolHidden")
        ' ToolTxt and the button come first here, then branch 001, product P10 and Key, then the
        ' caller's fields; tests that send the key control again (the A&B and upper-cased keys)
        ' expect their value to be the one used.
        Dim values As New List(Of String) From {"ToolTxt", tag, button, "", s(1), "001", s(2), "P10", s(3), Key}
        values.AddRange(fields)
        Return page.Post(values.ToArray())
    End Function

    ' A new record with the field set to "first"
    Private Function Saved(ByVal s() As String) As WebPage
        ' N and C both go through Act, so both posts carry the key; the page returned by the save
        ' is handed back for further actions.
        Dim page As WebPage = Act(s, Act(s, New Browser().Get(s(0)), "N"), "C", s(4), "first")
        Assert.Contains("waiting for authorisation", page.Html)
        Return page
    End Function

    Private Function Stored(ByVal s() As String) As Object
        ' Column, table and key column come from Screen and are joined into the SQL text; only Key
        ' is a parameter, and the delete and draft tests expect Nothing when no row matches.
        Return Db.Scalar("SELECT " & s(5) & " FROM " & s(6) & " WHERE brid = '001' AND prdid = 'P10' AND " & s(7) & " = @p0", Key)
    End Function

    Private Function Status(ByVal s() As String) As Object
        ' The key is matched exactly as "001|P10|" & Key, with no wildcard.
        Return Db.Scalar("SELECT status FROM om_trecord WHERE omname = @p0 AND keyval = @p1", s(8), "001|P10|" & Key)
    End Function

    Private Shared Function Message(ByVal page As WebPage) As String
        Return Regex.Match(page.Html.Replace("\u003c", "<").Replace("\u003e", ">"), "<MSGVALUE>(.*?)</MSGVALUE>").Groups(1).Value
    End Function

#Region "The toolbar of each record screen"
    <Theory, InlineData("LnApplnReg"), InlineData("InPrincipal"), InlineData("RiskAssessment"), InlineData("LetterOfCredit")>
    Public Sub AddSavesAnUnauthorisedRecord(ByVal name As String)
        ' Saved already checks the message; the row and the UNAUTHORISED status are then read from
        ' the database.
        Saved(Screen(name))
        Assert.Equal("first", Stored(Screen(name)))
        Assert.Equal("UNAUTHORISED", Status(Screen(name)))
    End Sub

    <Theory, InlineData("LnApplnReg"), InlineData("InPrincipal"), InlineData("RiskAssessment"), InlineData("LetterOfCredit")>
    Public Sub ModifyChangesTheStoredRecord(ByVal name As String)
        Dim s() As String = Screen(name)
        ' M on the saved page loads the record, so the field shows "first" before the change.
        Dim page As WebPage = Act(s, Saved(s), "M")
        Assert.Equal("first", page.Value(s(4)))
        ' The page from C is not checked; the stored column must show "second".
        Act(s, page, "C", s(4), "second")
        Assert.Equal("second", Stored(s))
    End Sub

    <Theory, InlineData("LnApplnReg", "UL_LnApplnReg_View.aspx"), InlineData("InPrincipal", "UL_InPrincipal.aspx"), InlineData("RiskAssessment", "UL_RiskAssessment.aspx"), InlineData("LetterOfCredit", "UL_LetterOfCredit_View.aspx")>
    Public Sub ViewOpensTheRecordOnItsViewPage(ByVal name As String, ByVal viewPage As String)
        Dim s() As String = Screen(name)
        Saved(s)
        ' V from a fresh add page moves the application register and the letter of credit to their
        ' view pages, while the in-principle and risk screens stay where they are; s(9) names the
        ' control holding the value there.
        Dim page As WebPage = Act(s, New Browser().Get(s(0)), "V")
        Assert.Contains(viewPage, page.Url)
        Assert.Equal("first", page.Value(s(9)))
    End Sub

    <Theory, InlineData("LnApplnReg"), InlineData("InPrincipal"), InlineData("RiskAssessment"), InlineData("LetterOfCredit")>
    Public Sub DeleteRemovesTheRecord(ByVal name As String)
        Dim s() As String = Screen(name)
        ' After D the stored row is gone, and a later M from a new Browser reports no record for
        ' the full key.
        Assert.Equal("Record deleted", Message(Act(s, Act(s, Saved(s), "M"), "D")))
        Assert.Null(Stored(s))
        Assert.Equal("No record found for the key 001|P10|" & Key, Message(Act(s, New Browser().Get(s(0)), "M")))
    End Sub

    <Theory, InlineData("LnApplnReg"), InlineData("InPrincipal"), InlineData("RiskAssessment"), InlineData("LetterOfCredit")>
    Public Sub ClearAfterDeleteEmptiesTheDeletedRecord(ByVal name As String)
        Dim s() As String = Screen(name)
        ' L is posted directly rather than through Act, so the key is not sent again, and both the
        ' key and the field must come back empty.
        Dim page As WebPage = Act(s, Act(s, Saved(s), "M"), "D").Post("ToolTxt", "L", "btnToolHidden", "")
        Assert.Equal("", page.Value(s(3)))
        Assert.Equal("", page.Value(s(4)))
    End Sub

    ' The ampersand of the key comes back as an entity in the message XML, which the page still reads
    <Theory, InlineData("LnApplnReg", "M"), InlineData("LnApplnReg", "V"), InlineData("InPrincipal", "M"), InlineData("RiskAssessment", "M"), InlineData("LetterOfCredit", "M")>
    Public Sub MessageOfAKeyWithAnAmpersandIsShown(ByVal name As String, ByVal tag As String)
        Dim s() As String = Screen(name)
        ' Only the V case of the application register starts from its view page; the other cases
        ' post to the add page.
        Dim page As WebPage = New Browser().Get(If(tag = "V", LnViewUrl, s(0)))
        ' The key control is sent again as "A&B" after the default Key, and the message must begin
        ' with the key up to the A.
        Assert.StartsWith("No record found for the key 001|P10|A", Message(Act(s, page, tag, s(3), "A&B")))
    End Sub

    <Theory, InlineData("LnApplnReg"), InlineData("InPrincipal"), InlineData("RiskAssessment"), InlineData("LetterOfCredit")>
    Public Sub DraftThenGetDraft(ByVal name As String)
        Dim s() As String = Screen(name)
        ' F from new-record mode saves a draft, which leaves no row in the stored table; G from a
        ' new Browser returns it.
        Assert.Equal("Draft saved", Message(Act(s, Act(s, New Browser().Get(s(0)), "N"), "F", s(4), "draft")))
        Assert.Null(Stored(s))
        Assert.Equal("draft", Act(s, New Browser().Get(s(0)), "G").Value(s(4)))
    End Sub

    <Theory, InlineData("LnApplnReg"), InlineData("InPrincipal"), InlineData("RiskAssessment"), InlineData("LetterOfCredit")>
    Public Sub ApproveAuthorisesAndRejectRefusesOnlyAnUnauthorisedRecord(ByVal name As String)
        Dim s() As String = Screen(name)
        Saved(s)
        ' A from a new Browser approves the saved record, after which R has nothing waiting and
        ' says so for the full key.
        Assert.Equal("Record approved", Message(Act(s, New Browser().Get(s(0)), "A")))
        Assert.Equal("AUTHORISED", Status(s))
        Assert.Equal("No unauthorised record for the key 001|P10|" & Key, Message(Act(s, New Browser().Get(s(0)), "R")))
        ' Modifying and saving makes the record wait for approval again, so R now rejects it and
        ' the status becomes REJECTED.
        Act(s, Act(s, New Browser().Get(s(0)), "M"), "C", s(4), "second")
        Assert.Equal("Record rejected", Message(Act(s, New Browser().Get(s(0)), "R")))
        Assert.Equal("REJECTED", Status(s))
    End Sub

    <Theory, InlineData("LnApplnReg"), InlineData("InPrincipal"), InlineData("RiskAssessment"), InlineData("LetterOfCredit")>
    Public Sub UnauthorisedFetchesTheRecordWaitingForApproval(ByVal name As String)
        Dim s() As String = Screen(name)
        Saved(s)
        Assert.Equal("first", Act(s, New Browser().Get(s(0)), "U").Value(s(4)))
    End Sub

    <Theory, InlineData("LnApplnReg"), InlineData("InPrincipal"), InlineData("RiskAssessment"), InlineData("LetterOfCredit")>
    Public Sub HistoryShowsTheVersionBeforeTheChange(ByVal name As String)
        Dim s() As String = Screen(name)
        ' Once the change is saved, H returns the version before it.
        Act(s, Act(s, Saved(s), "M"), "C", s(4), "second")
        Assert.Equal("first", Act(s, New Browser().Get(s(0)), "H").Value(s(4)))
    End Sub

    <Theory, InlineData("LnApplnReg"), InlineData("InPrincipal"), InlineData("RiskAssessment"), InlineData("LetterOfCredit")>
    Public Sub PrintOpensTheReportOfTheRecord(ByVal name As String)
        Dim s() As String = Screen(name)
        Saved(s)
        Dim page As WebPage = Act(s, New Browser().Get(s(0)), "P")
        ' The pipes of the key appear as %7c in the report address opened with window.open.
        Assert.Contains("window.open('/stubs/OMReport.aspx?OM=" & s(8) & "&KEY=001%7cP10%7c" & Key, page.Html)
    End Sub

    <Theory, InlineData("LnApplnReg"), InlineData("InPrincipal"), InlineData("RiskAssessment"), InlineData("LetterOfCredit")>
    Public Sub ClearEmptiesTheFormAndCancelLeavesTheRecord(ByVal name As String)
        Dim s() As String = Screen(name)
        Saved(s)
        ' A typed value is cleared by L posted straight after, with no key re-sent.
        Dim page As WebPage = Act(s, New Browser().Get(s(0)), "N").Post(s(4), "typed", "ToolTxt", "L", "btnToolHidden", "")
        Assert.Equal("", page.Value(s(4)))
        ' Z cancels the modify: the key control empties and the stored value stays "first", so the
        ' typed change is not saved.
        page = Act(s, New Browser().Get(s(0)), "M").Post(s(4), "changed", "ToolTxt", "Z", "btnToolHidden", "")
        Assert.Equal("", page.Value(s(3)))
        Assert.Equal("first", Stored(s))
    End Sub
#End Region

#Region "UL_LnApplnReg_Add and UL_LnApplnReg_View"
    <Fact>
    Public Sub CustomerLookupFillsTheApplicantAndRefusesAnUnknownOne()
        Dim s() As String = Screen("LnApplnReg")
        ' TXTCusID is posted on its own after N; the lookup fills member number, title and last
        ' name from customer C001.
        Dim page As WebPage = Act(s, New Browser().Get(LnAddUrl), "N").Post("TXTCusID", "C001")
        Assert.Equal("M1001", page.Value("TXTMemNo"))
        Assert.Equal("Mr", page.Value("CBOTitle"))
        Assert.Equal("Sharma", page.Value("TXTMemLName"))
        ' The address arrives as dataset XML held HTML-encoded in a hidden field's value.
        Assert.Contains("value=""&lt;NewDataSet>&lt;Table>&lt;Add1>12 MG Road", page.Html)
        Assert.Equal("Customer C999 does not exist", Message(page.Post("TXTCusID", "C999")))
    End Sub

    <Fact>
    Public Sub JointApplicantsGoIntoTheGridAndStayWithTheRecord()
        Dim s() As String = Screen("LnApplnReg")
        Dim page As WebPage = Act(s, New Browser().Get(LnAddUrl), "N").Post("TXTCusID", "C001")
        ' The applicant's own ID is refused as joint applicant.
        Assert.Equal("The joint applicant is the applicant", Message(page.Post("TXTJointID", "C001")))
        page = page.Post("TXTJointID", "C002")
        Assert.Equal("Anita", page.Value("TXTAppFName"))
        ' The add button puts the looked-up joint applicant into the grid with type J.
        page = page.Post("CBOType", "J", "btnAddToGRDGRID", "")
        ' Both GridXml calls read page as it stood before this line, holding the C002 row; the
        ' grid XML goes with each post so the second add builds on it.
        page = page.Post("TXTJointID", "C003", "GRDGRID$GridXml", GridXml(page)).Post("CBOType", "G", "btnAddToGRDGRID", "", "GRDGRID$GridXml", GridXml(page))
        ' The save carries the grid, so after M from a new Browser the grid counts two rows, C002
        ' with its member number and name and C003 with type G.
        Act(s, page, "C", "GRDGRID$GridXml", GridXml(page))
        page = Act(s, New Browser().Get(LnAddUrl), "M")
        Assert.Equal("2", page.Value("GRDGRID$RecCnt"))
        Assert.Contains("<td align="""">C002</td><td align="""">M1002</td><td align="""">Anita</td>", page.Html)
        Assert.Contains("<td align="""">G</td><td align="""">C003</td>", page.Html)
    End Sub

    <Fact>
    Public Sub AddPageOpensTheApplicantAndNomineeAddressesToEdit()
        Dim page As WebPage = Act(Screen("LnApplnReg"), New Browser().Get(LnAddUrl), "N").Post("TXTCusID", "C001")
        ' On the add page the address window is editable: HDNAddRO stays empty and the script
        ' hands HDNAddress to the dialog.
        Dim address As WebPage = page.Post("ADDADDRESS", "")
        Assert.Equal("", address.Value("HDNAddRO"))
        Assert.Contains("argobject.str=document.getElementById('HDNAddress').value", address.Html)
        ' The nominee address button's script writes the dialog's result back into HDNNominAddr.
        Assert.Contains("document.getElementById('HDNNominAddr').value=objAdd.str", page.Post("ADDNomAdd", "").Html)
    End Sub

    ' The grid's rows as the page holds them (the helper's reader stops at the first '>' of a value)
    Private Shared Function GridXml(ByVal page As WebPage) As String
        ' The hidden grid value is cut out of the HTML up to its closing quote and HTML-decoded,
        ' giving the XML the grid expects back in a post.
        Return WebUtility.HtmlDecode(Regex.Match(page.Html, "name=""GRDGRID\$GridXml"" id=""GRDGRID_GridXml"" value=""([^""]*)""").Groups(1).Value)
    End Function

    <Fact>
    Public Sub ViewPageShowsTheAddressesReadOnlyAndHandsModifyToTheAddPage()
        Dim s() As String = Screen("LnApplnReg")
        Saved(s)
        Dim page As WebPage = Act(s, New Browser().Get(LnViewUrl), "V")
        Assert.Equal("first", page.Value("VLBPurpose"))
        Dim address As WebPage = page.Post("ADDADDRESS", "")
        ' On the view page the same address window is read-only, with HDNAddRO set to Y.
        Assert.Equal("Y", address.Value("HDNAddRO"))
        Assert.Contains("argobject.str=document.getElementById('HDNAddress').value", address.Html)
        Assert.Contains("document.getElementById('HDNNominAddr').value=objAdd.str", page.Post("ADDNomAdd", "").Html)
        ' M on the view page sends the user to the add page.
        Assert.Contains("UL_LnApplnReg_Add.aspx", page.Post("ToolTxt", "M", "btnToolHidden", "").Url)
    End Sub
#End Region

#Region "UL_InPrincipal and UL_RiskAssessment: the 20 rating lists"
    ''' <summary>
    ''' Eighteen lists; LCBoIncase1 and LcboBus1, which exclude each other, make up the region's
    ''' twenty and have a test of their own.
    ''' </summary>
    Private Shared ReadOnly Ratings() As String = {"LCBOOCC1", "LCboPos1", "LCboAGE1", "LCBoEdu1", "LCBoser1", "LcboGood1", "LcboCib1", "LcboIIr1", "LcboOth1", "LcboNet1", "LcboLtv1", "LcboPrime1", "LcboAdd1", "LcboMode1", "LcboBorr1", "Lcboper1", "LcboRepay1", "Lcbocheq1"}

    ' The first lists rated High (6), the next one Medium (4) or Low (2) as given
    Private Shared Function Rated(ByVal page As WebPage, ByVal highs As Integer, ByVal ParamArray others() As String) As WebPage
        ' Every list is posted on each call, so values from an earlier call are replaced; lists
        ' past the high and given ones go as "", which adds nothing to the total.
        Dim values As New List(Of String)
        For i As Integer = 0 To Ratings.Length - 1
            values.Add(Ratings(i))
            ' With highs = 15 and others {"4"}, indices 0 to 14 get 6, index 15 gets 4, and 16 and
            ' 17 get "".
            values.Add(If(i < highs, "6", If(i - highs < others.Length, others(i - highs), "")))
        Next
        Return page.Post(values.ToArray())
    End Function

    <Theory, InlineData("InPrincipal"), InlineData("RiskAssessment")>
    Public Sub RatingsAreTotalledAndGraded(ByVal name As String)
        Dim page As WebPage = Act(Screen(name), New Browser().Get(Screen(name)(0)), "N")
        ' Each row is highs, two others, total and grade: 16 × 6 + 2 + 2 = 100 gives S1, 16 × 6 =
        ' 96 gives S2, 15 × 6 + 4 = 94 gives S3, and 15 × 6 = 90 gives S4.
        For Each c As String() In {New String() {"16", "2", "2", "100", "S1"}, New String() {"16", "", "", "96", "S2"}, New String() {"15", "4", "", "94", "S3"}, New String() {"15", "", "", "90", "S4"}}
            page = Rated(page, CInt(c(0)), c(1), c(2))
            Assert.Equal(c(3), page.Value("Txttotal"))
            Assert.Equal(c(4), page.Value("TxtRisk"))
        Next
    End Sub

    <Theory, InlineData("InPrincipal"), InlineData("RiskAssessment")>
    Public Sub IncomeAndBusinessRatingsExcludeEachOther(ByVal name As String)
        ' A nonzero income rating disables the business list, shown by ASP.NET's aspNetDisabled
        ' class.
        Dim page As WebPage = Act(Screen(name), New Browser().Get(Screen(name)(0)), "N").Post("LCBoIncase1", "4")
        Assert.Matches("<select name=""LcboBus1""[^>]*class=""aspNetDisabled""", page.Html)
        ' Income back at 0 frees the business list; a business rating of 2 alone totals 2 and
        ' disables the income list.
        page = page.Post("LCBoIncase1", "0").Post("LcboBus1", "2")
        Assert.Equal("2", page.Value("Txttotal"))
        Assert.Matches("<select name=""LCBoIncase1""[^>]*class=""aspNetDisabled""", page.Html)
    End Sub

    <Fact>
    Public Sub RiskAssessmentReopensWithTheSavedRatingsSelected()
        Dim s() As String = Screen("RiskAssessment")
        ' The ratings are posted onto the new-record page before the save; the stored occ column
        ' holds the word High rather than the 6 posted.
        Act(s, Act(s, New Browser().Get(s(0)), "N").Post("LCBOOCC1", "6", "LcboGood1", "2"), "C")
        Assert.Equal("High", Db.Scalar("SELECT occ FROM brs_tinstent WHERE acctid = @p0", Key))
        ' M selects 6 and 2 again in their lists.
        Dim page As WebPage = Act(s, New Browser().Get(s(0)), "M")
        Assert.Equal("6", page.Value("LCBOOCC1"))
        Assert.Equal("2", page.Value("LcboGood1"))
        ' Z empties the computed total and grade.
        page = page.Post("ToolTxt", "Z", "btnToolHidden", "")
        Assert.Equal("", page.Value("Txttotal"))
        Assert.Equal("", page.Value("TxtRisk"))
        ' V followed by L clears the list selections.
        Assert.Equal("", Act(s, New Browser().Get(s(0)), "V").Post("ToolTxt", "L", "btnToolHidden", "").Value("LCBOOCC1"))
    End Sub

    <Fact>
    Public Sub InPrincipalKeepsTheLoanPurposeOfItsList()
        Dim s() As String = Screen("InPrincipal")
        ' The loan purpose and TTDSSENP go with the save and come back on M.
        Act(s, Act(s, New Browser().Get(s(0)), "N"), "C", "CBOLoanPur", "VEH", "TTDSSENP", "Y")
        Dim page As WebPage = Act(s, New Browser().Get(s(0)), "M")
        Assert.Equal("VEH", page.Value("CBOLoanPur"))
        Assert.Equal("Y", page.Value("TTDSSENP"))
        ' A rating changes the total, and Z then empties total and grade.
        page = page.Post("LCBOOCC1", "6").Post("ToolTxt", "Z", "btnToolHidden", "")
        Assert.Equal("", page.Value("Txttotal"))
        Assert.Equal("", page.Value("TxtRisk"))
    End Sub

    <Fact>
    Public Sub GetItOpensTheInPrincipalRecordOfItsCustomer()
        Dim s() As String = Screen("InPrincipal")
        ' The key control is sent upper-cased in both posts, after the default Key, so the record
        ' is kept under the upper-case ID.
        Act(s, Act(s, New Browser().Get(s(0)), "N", s(3), UCase(Key)), "C", s(3), UCase(Key), s(4), "first")
        ' txtGetIt with btnGetIt opens the record with no toolbar action, its key upper-cased to
        ' match the saved one.
        Dim page As WebPage = New Browser().Get(s(0)).Post("txtGetIt", "INP|M|001|P10|" & UCase(Key), "btnGetIt", "")
        Assert.Equal("first", page.Value(s(4)))
    End Sub

    <Theory, InlineData("InPrincipal"), InlineData("RiskAssessment")>
    Public Sub AddressWindowIsReadOnlyInView(ByVal name As String)
        Dim s() As String = Screen(name)
        Saved(s)
        ' On V the address window is read-only, flagged by HDNAddressRO, and opened as a modal
        ' dialog.
        Dim page As WebPage = Act(s, New Browser().Get(s(0)), "V").Post("ADDAddress", "")
        Assert.Equal("Y", page.Value("HDNAddressRO"))
        Assert.Contains("window.showModalDialog('/Includes/UL_Address.aspx'", page.Html)
    End Sub
#End Region

#Region "UL_LetterOfCredit_Add"
    <Fact>
    Public Sub CustomerLookupFillsTheApplicantAndItsAddressShownOnly()
        Dim s() As String = Screen("LetterOfCredit")
        Dim page As WebPage = Act(s, New Browser().Get(LcUrl), "N")
        ' The address button with no customer yet asks for the ID.
        Assert.Equal("Enter the customer ID", Message(page.Post("BTNADDRESS", "")))
        page = page.Post("TXTCustomerID", "C001")
        ' The lookup fills C001's full name and marks its address as shown only.
        Assert.Equal("Ravi Kumar Sharma", page.Value("TXTCustName"))
        Assert.Equal("Y", page.Value("HDNCusAddressRdOnly"))
        ' The button then passes HDNCusAddressHdn to the address dialog.
        Assert.Contains("argobject.str=document.getElementById('HDNCusAddressHdn').value", page.Post("BTNADDRESS", "").Html)
        Assert.Equal("Customer C404 does not exist", Message(page.Post("TXTCustomerID", "C404")))
    End Sub

    <Fact>
    Public Sub BeneficiaryAddressIsEditableButReadOnlyInView()
        Dim s() As String = Screen("LetterOfCredit")
        Dim page As WebPage = Act(s, New Browser().Get(LcUrl), "N").Post("BTNBenAddr", "")
        ' On a new record the beneficiary address is editable (N), and the script writes the
        ' dialog's result into HDNBenAddressHdn.
        Assert.Equal("N", page.Value("HDNBenAddressRdOnly"))
        Assert.Contains("document.getElementById('HDNBenAddressHdn').value=objAdd.str", page.Html)
        ' The address XML is saved straight through the hidden field.
        Act(s, page, "C", "HDNBenAddressHdn", "<DETAIL><Address><City>Hamburg</City></Address></DETAIL>")
        ' Stored reads only indices 5 to 7, so this array names benaddr of lon_tlccreation by
        ' acctid and leaves the rest empty.
        Assert.Contains("Hamburg", Stored(New String() {"", "", "", "", "", "benaddr", "lon_tlccreation", "acctid"}))
        ' On V the same button marks the beneficiary address read-only.
        Assert.Equal("Y", Act(s, New Browser().Get(LcUrl), "V").Post("BTNBenAddr", "").Value("HDNBenAddressRdOnly"))
    End Sub
#End Region
End Class
