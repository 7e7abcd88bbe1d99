Partial Public Class UL_LoanOnCashCertificate_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Returns the caption table for this page as one XML string. A DETAIL root holds one Table
    ''' element per control, and each Table has exactly a PageCtlName and a PageCtlCaption. Keep
    ''' that shape when adding a control.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        ' The Catch only rethrows, so this behaves the same as a bare Return. The result is a
        ' single line with no XML declaration, and the spaces between tags stay in it as
        ' whitespace text. Captions go in as raw text, so a new caption containing an ampersand or
        ' a less-than sign must be written as &amp; or &lt;, or the string is no longer
        ' well-formed XML. Trailing and doubled spaces in captions, as in "Date of  Sanction", are
        ' kept exactly. Captions may repeat: AcctID and AcctID_SAM_tLienRefDet both show Account
        ' ID, so only PageCtlName tells entries apart.
        Try

            ' Entries are listed in alphabetical order of PageCtlName, ignoring case. Keep that
            ' order when adding an entry so a repeated name is easy to spot.
            Return "<DETAIL>" & _
          "  <Table>" & _
          "    <PageCtlName>AccountInformation</PageCtlName>" & _
          "    <PageCtlCaption>AccountInformation</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>AcctCharge</PageCtlName>" & _
          "    <PageCtlCaption>AcctCharge</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>AcctID</PageCtlName>" & _
          "    <PageCtlCaption>Account ID</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>AcctID_SAM_tLienRefDet</PageCtlName>" & _
          "    <PageCtlCaption>Account ID</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>AcctLevelAdd</PageCtlName>" & _
          "    <PageCtlCaption>Account Level Address </PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>AcctPBChk</PageCtlName>" & _
          "    <PageCtlCaption>AcctPBChk</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>AccType</PageCtlName>" & _
          "    <PageCtlCaption>AccType</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>ADDRESS</PageCtlName>" & _
          "    <PageCtlCaption>Address</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>AddressHdn</PageCtlName>" & _
          "    <PageCtlCaption>AddressHdn</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>AddressRdOnly</PageCtlName>" & _
          "    <PageCtlCaption>AddressRdOnly</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>AlterAcctID</PageCtlName>" & _
          "    <PageCtlCaption>Alternative Account ID</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>AppliedAmt</PageCtlName>" & _
          "    <PageCtlCaption>Applied Amount</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>ApplntLName</PageCtlName>" & _
          "    <PageCtlCaption>Account Name</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>Br_FKID</PageCtlName>" & _
          "    <PageCtlCaption>Br_FKID</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>BrID</PageCtlName>" & _
          "    <PageCtlCaption>Branch ID</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>BrID_FK</PageCtlName>" & _
          "    <PageCtlCaption>BrID_FK</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>BrID_SAM_tLienRefDet</PageCtlName>" & _
          "    <PageCtlCaption>Branch ID</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>BusnsDate</PageCtlName>" & _
          "    <PageCtlCaption>Business Date</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>ChargeId</PageCtlName>" & _
          "    <PageCtlCaption>A/C Charge</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>CusBrID</PageCtlName>" & _
          "    <PageCtlCaption>Customer Branch ID </PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>CusID</PageCtlName>" & _
          "    <PageCtlCaption>Customer/Folio NO</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>CusID_FK</PageCtlName>" & _
          "    <PageCtlCaption>CusID_FK</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>CustomerInformation</PageCtlName>" & _
          "    <PageCtlCaption>CustomerInformation</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>CyID</PageCtlName>" & _
          "    <PageCtlCaption>Currency</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>DefaulterList</PageCtlName>" & _
          "    <PageCtlCaption>Defaulter List</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>DepAccruInt</PageCtlName>" & _
          "    <PageCtlCaption>Deposit Accrued Interest </PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>DepAmt</PageCtlName>" & _
          "    <PageCtlCaption>Deposit Amount</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>DepDt</PageCtlName>" & _
          "    <PageCtlCaption>Date of Deposit</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>DepInterestRate</PageCtlName>" & _
          "    <PageCtlCaption>Deposit Rate of Interest</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>DepositInformation</PageCtlName>" & _
          "    <PageCtlCaption>DepositInformation</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>DOB</PageCtlName>" & _
          "    <PageCtlCaption>Date of Birth</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>EligibleAmt</PageCtlName>" & _
          "    <PageCtlCaption>Eligible Amount</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>ExpiryDt</PageCtlName>" & _
          "    <PageCtlCaption>Date of Expiry</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>Initial</PageCtlName>" & _
          "    <PageCtlCaption>Initial</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>InterestInformation</PageCtlName>" & _
          "    <PageCtlCaption>InterestInformation</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>InterestParameter</PageCtlName>" & _
          "    <PageCtlCaption>Interest Parameter</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>InterestRate</PageCtlName>" & _
          "    <PageCtlCaption>Rate of Interest</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>IntParam</PageCtlName>" & _
          "    <PageCtlCaption>IntParam</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>IntVariance</PageCtlName>" & _
          "    <PageCtlCaption>Interest Variance </PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>IntVarRate</PageCtlName>" & _
          "    <PageCtlCaption>Interest Variance Rate </PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>IntVarTemp</PageCtlName>" & _
          "    <PageCtlCaption>IntVarTemp</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>IntVarTmp</PageCtlName>" & _
          "    <PageCtlCaption>IntVarTmp</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>LnAmt</PageCtlName>" & _
          "    <PageCtlCaption>Loan Amount</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>LoanInformation</PageCtlName>" & _
          "    <PageCtlCaption>LoanInformation</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>LODGrid</PageCtlName>" & _
          "    <PageCtlCaption>LODGrid</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>MatDt</PageCtlName>" & _
          "    <PageCtlCaption>Date of Maturity</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>MemFatHusFName</PageCtlName>" & _
          "    <PageCtlCaption>Account Father / Husband First Name</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>MemFatHusLName</PageCtlName>" & _
          "    <PageCtlCaption>SurName</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>MemFatHusMName</PageCtlName>" & _
          "    <PageCtlCaption>Account Father / Husband Middle Name</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>MemFName</PageCtlName>" & _
          "    <PageCtlCaption>Account First Name</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>MemId</PageCtlName>" & _
          "    <PageCtlCaption>Member ID</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>MemLName</PageCtlName>" & _
          "    <PageCtlCaption>Account Name</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>MemMName</PageCtlName>" & _
          "    <PageCtlCaption>Account Middle Name</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>MnuID</PageCtlName>" & _
          "    <PageCtlCaption>MnuID</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>OpeningDt</PageCtlName>" & _
          "    <PageCtlCaption>First Disb Date</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>OprBrID</PageCtlName>" & _
          "    <PageCtlCaption>Operation Branch ID</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>PGCaption</PageCtlName>" & _
          "    <PageCtlCaption>Loan On Cash Certificate</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>Prd_FKID</PageCtlName>" & _
          "    <PageCtlCaption>Prd_FKID</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>PrdID</PageCtlName>" & _
          "    <PageCtlCaption>Product ID</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>PrdID_FK</PageCtlName>" & _
          "    <PageCtlCaption>PrdID_FK</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>PrdID_SAM_tLienRefDet</PageCtlName>" & _
          "    <PageCtlCaption>Product ID</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>ProcessingDt</PageCtlName>" & _
          "    <PageCtlCaption>Processing Date</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>PurpofLn</PageCtlName>" & _
          "    <PageCtlCaption>Purpose of Loan </PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>RemarkInformation</PageCtlName>" & _
          "    <PageCtlCaption>RemarkInformation</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>Remarks</PageCtlName>" & _
          "    <PageCtlCaption>Remarks</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>ROI</PageCtlName>" & _
          "    <PageCtlCaption>ROI</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>SanctionAmt</PageCtlName>" & _
          "    <PageCtlCaption>Sanction Amount</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>SanctionDt</PageCtlName>" & _
          "    <PageCtlCaption>Date of  Sanction</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>ScrMVal</PageCtlName>" & _
          "    <PageCtlCaption>ScrMVal</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>SectorCode</PageCtlName>" & _
          "    <PageCtlCaption>Sector</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>SplRateID</PageCtlName>" & _
          "    <PageCtlCaption>Special Rate</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>SurType</PageCtlName>" & _
          "    <PageCtlCaption>SurType</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>Title</PageCtlName>" & _
          "    <PageCtlCaption>Title</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>TmpGrid</PageCtlName>" & _
          "    <PageCtlCaption>TmpGrid</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>TotEligibleAmt</PageCtlName>" & _
          "    <PageCtlCaption>Loan Eligible Amount </PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>ValueDt</PageCtlName>" & _
          "    <PageCtlCaption>Value Date</PageCtlCaption>" & _
          "  </Table>" & _
          "  <Table>" & _
          "    <PageCtlName>WhetherRepatriate</PageCtlName>" & _
          "    <PageCtlCaption>Whether Repatriate</PageCtlCaption>" & _
          "  </Table></DETAIL>"

        Catch
            ' A bare Throw rethrows the caught exception with its original stack trace. Writing
            ' Throw with a variable here would restart the trace at this line.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Runs the control refreshes for one server task code. A code not listed below, including an
    ''' empty or Nothing value, matches no Case and does nothing, with no error.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
        ' With no As clause the function returns Object, and no path assigns a value, so every
        ' call yields Nothing and callers get nothing useful from the result. String matching in
        ' Select Case follows the Option Compare setting in effect. Under the default Binary
        ' setting it is exact and case-sensitive, so "vuhintdivy" or a code with trailing spaces
        ' runs nothing. VB Case blocks never fall through, so each code runs only its own three
        ' calls. Example: "VUHINTDIVY" matches the fourth Case and runs the charge, special rate
        ' and interest variance refreshes in that order, then returns Nothing.
        Try
            ' The NMD and VUH prefixes currently run identical sequences. Within each prefix, the
            ' N and Y codes differ only in call order. Editing one case leaves its twin unchanged,
            ' so change both if they are meant to stay alike.
            Select Case TaskName
                ' Codes ending in N refresh interest variance first, then special rate, then
                ' account charges.
                Case "NMDINTDIVN"
                    ' In each argument, the part after the CBO or CKL prefix matches a PageCtlName
                    ' in FnXMLforCaption: IntVariance, SplRateID and ChargeId. Renaming one of
                    ' those controls means changing it in every case here and in the caption
                    ' table. Because these names are plain strings, a misspelling is not caught at
                    ' compile time.
                    FnCtlSpecTasks("CBOIntVariance")
                    ' If the call above throws, the Catch rethrows at once. This refresh and the
                    ' charge refresh after it then do not run, and only part of the sequence is
                    ' applied.
                    FnCtlSpecTasks("CBOSplRateID")
                    ' Runs only after both other refreshes have returned without an exception, so
                    ' whatever they leave on the page is already in place when this runs. Moving
                    ' it earlier changes that.
                    FnCtlSpecTasks("CKLChargeId")
                ' Codes ending in Y run the same three refreshes in exactly reverse order, with
                ' charges first. Order is the only difference from the N code, so keep each
                ' sequence as written.
                Case "NMDINTDIVY"
                    ' Charges come first here, so an exception from the charge refresh stops both
                    ' later calls. In the N codes the same failure would come last, after the
                    ' other two were already done.
                    FnCtlSpecTasks("CKLChargeId")
                    ' Sits in the middle in both orders, so it always runs after exactly one of
                    ' the other two refreshes: charges for Y codes, interest variance for N codes.
                    FnCtlSpecTasks("CBOSplRateID")
                    ' The twin codes make the same three calls with the same arguments. Any
                    ' difference in their outcome therefore comes only from interest variance
                    ' running last here and first in the N codes.
                    FnCtlSpecTasks("CBOIntVariance")
                ' The four Case literals are distinct, so at most one Case can match a given
                ' value.
                Case "VUHINTDIVN"
                    ' Same sequence as NMDINTDIVN.
                    FnCtlSpecTasks("CBOIntVariance")
                    ' Same arguments as the NMDINTDIVN case, so a change to a control name must be
                    ' repeated here.
                    FnCtlSpecTasks("CBOSplRateID")
                    ' As in the NMD N case, the charge refresh runs last and only if the two calls
                    ' before it succeeded.
                    FnCtlSpecTasks("CKLChargeId")

                ' This is the last Case and there is no Case Else. Any value that matches none of
                ' the four literals, such as an unlisted prefix, leaves the function without
                ' calling anything.
                Case "VUHINTDIVY"
                    ' Same sequence as NMDINTDIVY.
                    FnCtlSpecTasks("CKLChargeId")
                    ' Runs after the charge refresh for this code, matching NMDINTDIVY step for
                    ' step.
                    FnCtlSpecTasks("CBOSplRateID")
                    ' After this final call, control leaves End Select and the function ends,
                    ' returning Nothing as on every other path.
                    FnCtlSpecTasks("CBOIntVariance")
            End Select
        Catch
            ' Rethrows with the original stack trace, as in FnXMLforCaption.
            Throw
        End Try
    End Function

End Class
