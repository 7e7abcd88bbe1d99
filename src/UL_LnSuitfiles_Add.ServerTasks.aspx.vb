' Holds two server-side helpers for the page and an event handler. FnXMLforCaption returns a fixed
' XML table that pairs each page control name with the caption to show for it.
' FnExeCuteServerTasks turns a task name into three FnCtlSpecTasks calls, on CBOIntVariance,
' CBOSplRateID and CKLChargeId, in an order set by the name. Neither method keeps state between
' calls. Both rethrow any exception unchanged, so the caller sees the original error.
Imports System.Data.SqlClient
Imports System.Data.OleDb

Partial Public Class UL_LnSuitfiles_Add
    Inherits System.Web.UI.Page

#Region "DECLARATIONS"

#End Region

#Region "Generate XML for Caption Language Translation"


    ''' <summary>
    ''' Returns an XML document whose root DETAIL holds one Table element per control, each pairing
    ''' a PageCtlName with its PageCtlCaption. The whole result is a single literal, so nothing is
    ''' read from the page, session or database, and every call returns the same text. Many captions
    ''' just repeat the control name, for example AddressHdn maps to AddressHdn. Others give display
    ''' text, for example BalanceDays maps to Moratorium Days and OpeningDt to First Disb Date.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        ' The Try block holds only the return of a literal, so in practice its handler has nothing
        ' to catch.
        Try
            ' The rows are in case-insensitive order of PageCtlName, for example ADDRESS before
            ' AddressHdn. Adding a row in that order makes duplicates easy to spot. The text is
            ' inserted verbatim into XML, so a caption containing & or < must be written as &amp;
            ' or &lt;, or the document will not parse. Captions are taken exactly as written,
            ' including inner and trailing spaces.
            Return "<DETAIL>  <Table>    <PageCtlName>AccountInformation</PageCtlName>    <PageCtlCaption>AccountInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AcctCharge</PageCtlName>    <PageCtlCaption>AcctCharge</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AcctID</PageCtlName>    <PageCtlCaption>Account ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AcctLevelAdd</PageCtlName>    <PageCtlCaption>Account Level Address</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ADDRESS</PageCtlName>    <PageCtlCaption>Address</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AddressHdn</PageCtlName>    <PageCtlCaption>AddressHdn</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AddressRdOnly</PageCtlName>    <PageCtlCaption>AddressRdOnly</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AlterAcctID</PageCtlName>    <PageCtlCaption>Alternative Account ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AppliedAmt</PageCtlName>    <PageCtlCaption>Applied Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AppRegNo</PageCtlName>    <PageCtlCaption>Application Register Number</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BalanceDays</PageCtlName>    <PageCtlCaption>Moratorium Days</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BrID</PageCtlName>    <PageCtlCaption>Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BrID_FK</PageCtlName>    <PageCtlCaption>BrID_FK</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BusnsDate</PageCtlName>    <PageCtlCaption>Business Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ChargeId</PageCtlName>    <PageCtlCaption>A/C Charge</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CusBrID</PageCtlName>    <PageCtlCaption>Customer Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CusID</PageCtlName>    <PageCtlCaption>Customer/Folio NO</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CusID_FK</PageCtlName>    <PageCtlCaption>CusID_FK</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CustomerInformation</PageCtlName>    <PageCtlCaption>CustomerInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CyID</PageCtlName>    <PageCtlCaption>Currency</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DefaulterList</PageCtlName>    <PageCtlCaption>Defaulter List</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DOB</PageCtlName>    <PageCtlCaption>Date of Birth</PageCtlCaption>  </Table>  <Table>    <PageCtlName>EFI</PageCtlName>    <PageCtlCaption>EFI</PageCtlCaption>  </Table>  <Table>    <PageCtlName>EmpDgnCd</PageCtlName>    <PageCtlCaption>Designation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ExpiryDt</PageCtlName>    <PageCtlCaption>Date of Expiry</PageCtlCaption>  </Table>  <Table>    <PageCtlName>FirstMonInst</PageCtlName>    <PageCtlCaption>First Month Installment Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>GroupID</PageCtlName>    <PageCtlCaption>GroupID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>HdnRepaySch</PageCtlName>    <PageCtlCaption>HdnRepaySch</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Initial</PageCtlName>    <PageCtlCaption>Initial</PageCtlCaption>  </Table>  <Table>    <PageCtlName>InstallmentAmount</PageCtlName>    <PageCtlCaption>Principal Repayment Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>InterestInformation</PageCtlName>    <PageCtlCaption>InterestInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>InterestParameter</PageCtlName>    <PageCtlCaption>Interest Parameter</PageCtlCaption>  </Table>  <Table>    <PageCtlName>InterestRate</PageCtlName>    <PageCtlCaption>Rate of Interest</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntParam</PageCtlName>    <PageCtlCaption>IntParam</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntVariance</PageCtlName>    <PageCtlCaption>Interest Variance</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntVarRate</PageCtlName>    <PageCtlCaption>Interest Variance Rate</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntVarTemp</PageCtlName>    <PageCtlCaption>IntVarTemp</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntVarTmp</PageCtlName>    <PageCtlCaption>IntVarTmp</PageCtlCaption>  </Table>  <Table>    <PageCtlName>LnAmt</PageCtlName>    <PageCtlCaption>Loan Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>LoanInformation</PageCtlName>    <PageCtlCaption>LoanInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>LSONO</PageCtlName>    <PageCtlCaption>LSO NO</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemFatHusFName</PageCtlName>    <PageCtlCaption>Account Father / Husband First Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemFatHusLName</PageCtlName>    <PageCtlCaption>SurName</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemFatHusMName</PageCtlName>    <PageCtlCaption>Account Father / Husband Middle Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemFName</PageCtlName>    <PageCtlCaption>Account First Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemId</PageCtlName>    <PageCtlCaption>Member ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemLName</PageCtlName>    <PageCtlCaption>Account Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemMName</PageCtlName>    <PageCtlCaption>Account Middle Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MnuID</PageCtlName>    <PageCtlCaption>MnuID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MoratoriumMonth</PageCtlName>    <PageCtlCaption>Moratorium Months</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OpeningDt</PageCtlName>    <PageCtlCaption>First Disb Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OprBrID</PageCtlName>    <PageCtlCaption>Operation Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Param</PageCtlName>    <PageCtlCaption>Param</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ParamValue</PageCtlName>    <PageCtlCaption>ParamValue</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>Secured Loan</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PrdID</PageCtlName>    <PageCtlCaption>Product ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PrdID_FK</PageCtlName>    <PageCtlCaption>PrdID_FK</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ProcessingDt</PageCtlName>    <PageCtlCaption>Processing Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PurpofLn</PageCtlName>    <PageCtlCaption>Purpose of Loan</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RemarkInformation</PageCtlName>    <PageCtlCaption>RemarkInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Remarks</PageCtlName>    <PageCtlCaption>Remarks</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RepaymentCalc</PageCtlName>    <PageCtlCaption>Repayment Calculation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RepaymentInformation</PageCtlName>    <PageCtlCaption>RepaymentInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RepaymentSch</PageCtlName>    <PageCtlCaption>Repayment Schedule</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RepayStDt</PageCtlName>    <PageCtlCaption>Prin. Repay St. Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RepayTemp</PageCtlName>    <PageCtlCaption>RepayTemp</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RestMonthInst</PageCtlName>    <PageCtlCaption>Rest Month Installment Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ROI</PageCtlName>    <PageCtlCaption>ROI</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SanctionAmt</PageCtlName>    <PageCtlCaption>Sanction Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SanctionBy</PageCtlName>    <PageCtlCaption>Sanction Officer</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SanctionDt</PageCtlName>    <PageCtlCaption>Date of  Sanction</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SanctnAuth</PageCtlName>    <PageCtlCaption>Sanction Authority</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ScrMVal</PageCtlName>    <PageCtlCaption>ScrMVal</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SectorCode</PageCtlName>    <PageCtlCaption>Sector </PageCtlCaption>  </Table>  <Table>    <PageCtlName>SplRateID</PageCtlName>    <PageCtlCaption>Special Rate</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SurType</PageCtlName>    <PageCtlCaption>SurType</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Tag</PageCtlName>    <PageCtlCaption>Tag</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TenureDays</PageCtlName>    <PageCtlCaption>Period In Days</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TenureMonths</PageCtlName>    <PageCtlCaption>Period In Months</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TenureYears</PageCtlName>    <PageCtlCaption>Tenure Years</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Title</PageCtlName>    <PageCtlCaption>Title</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TotEligibleAmt</PageCtlName>    <PageCtlCaption>Loan Eligible Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ValueDt</PageCtlName>    <PageCtlCaption>Value Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>WhetherRepatriate</PageCtlName>    <PageCtlCaption>Whether Repatriate</PageCtlCaption>  </Table></DETAIL>"

        Catch ex As Exception
            ' Throw with no operand rethrows the caught exception with its original stack trace,
            ' so the Try adds no handling of its own.
            Throw
        End Try
    End Function

#End Region

#Region "EXECUTE TASKS"

    ''' <summary>
    ''' Maps a task name to three FnCtlSpecTasks calls, on CBOIntVariance, CBOSplRateID and
    ''' CKLChargeId. Only the final segment of the name decides their order. Names ending INTDIVN
    ''' run CBOIntVariance first and CKLChargeId last, and names ending INTDIVY run the reverse.
    ''' CBOSplRateID is second in every case. No branch assigns a return value, so the function
    ''' yields Nothing for every input, matched or not.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String) As Object
        Try
            ' A TaskName that matches none of the eight Case labels falls through with no call and
            ' no error. For example, "NMDPAONINTDIV" without its last letter runs nothing. Nothing
            ' or an empty string also matches no label, so such a name is ignored rather than
            ' rejected.
            Select Case TaskName
                ' Order for an INTDIVN name: CBOIntVariance, then CBOSplRateID, then CKLChargeId.
                ' If one call throws, the calls after it in this case never run, because the
                ' exception leaves the Select at once.
                Case "NMDPAONINTDIVN"
                    FnCtlSpecTasks("CBOIntVariance")
                    FnCtlSpecTasks("CBOSplRateID")
                    FnCtlSpecTasks("CKLChargeId")
                ' The INTDIVY counterpart of the case above, with the same three calls reversed:
                ' CKLChargeId runs first and CBOIntVariance last. Reordering these lines changes
                ' which control FnCtlSpecTasks handles before the others.
                Case "NMDPAONINTDIVY"
                    FnCtlSpecTasks("CKLChargeId")
                    FnCtlSpecTasks("CBOSplRateID")
                    FnCtlSpecTasks("CBOIntVariance")
                ' Same calls, in the same order, as NMDPAONINTDIVN. The PAOY segment selects a
                ' separate label but does not change what runs.
                Case "NMDPAOYINTDIVN"
                    FnCtlSpecTasks("CBOIntVariance")
                    FnCtlSpecTasks("CBOSplRateID")
                    FnCtlSpecTasks("CKLChargeId")
                ' Same as NMDPAONINTDIVY: CKLChargeId first, CBOSplRateID second, CBOIntVariance
                ' last.
                Case "NMDPAOYINTDIVY"
                    FnCtlSpecTasks("CKLChargeId")
                    FnCtlSpecTasks("CBOSplRateID")
                    FnCtlSpecTasks("CBOIntVariance")
                ' The VUH labels repeat the NMD labels one for one. This case runs exactly what
                ' NMDPAONINTDIVN runs, starting with CBOIntVariance.
                Case "VUHPAONINTDIVN"
                    FnCtlSpecTasks("CBOIntVariance")
                    FnCtlSpecTasks("CBOSplRateID")
                    FnCtlSpecTasks("CKLChargeId")
                ' Matches NMDPAONINTDIVY and the other INTDIVY cases: CKLChargeId first,
                ' CBOIntVariance last.
                Case "VUHPAONINTDIVY"
                    FnCtlSpecTasks("CKLChargeId")
                    FnCtlSpecTasks("CBOSplRateID")
                    FnCtlSpecTasks("CBOIntVariance")
                ' Matches NMDPAOYINTDIVN. The VUH and PAOY segments together still give the plain
                ' INTDIVN order.
                Case "VUHPAOYINTDIVN"
                    FnCtlSpecTasks("CBOIntVariance")
                    FnCtlSpecTasks("CBOSplRateID")
                    FnCtlSpecTasks("CKLChargeId")
                ' Matches NMDPAOYINTDIVY. All four INTDIVY labels produce this same sequence of
                ' calls.
                Case "VUHPAOYINTDIVY"
                    FnCtlSpecTasks("CKLChargeId")
                    FnCtlSpecTasks("CBOSplRateID")
                    FnCtlSpecTasks("CBOIntVariance")
            End Select
        Catch ex As Exception
            ' Rethrows unchanged, so a failure inside FnCtlSpecTasks reaches the caller with its
            ' original stack trace. Calls that already ran before the failure are not undone here.
            Throw
        End Try
    End Function

#End Region


    ''' <summary>
    ''' The Handles clause binds this method to MULRemark's TextChanged event, so no AddHandler call
    ''' is needed. Because the body is empty, raising the event runs no code in this class.
    ''' </summary>
    Protected Sub MulRemark_TextChanged(sender As Object, e As EventArgs) Handles MULRemark.TextChanged

    End Sub
End Class
