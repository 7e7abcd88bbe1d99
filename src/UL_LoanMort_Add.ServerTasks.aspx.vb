' Supplies the page with two server-side helpers. The first is a fixed XML table that pairs each
' page control name with the caption shown for it. The second is a dispatcher that turns a task
' code into a fixed sequence of control-specific tasks. Neither method touches page state itself;
' the dispatcher only passes control identifiers to FnCtlSpecTasks, so every effect comes from
' that routine. Both bodies sit in Try blocks whose Catch only rethrows, so exceptions reach the
' caller unchanged.
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Web
Imports System.Data.SqlClient
Imports System.Web.Script.Serialization
Imports System.Web.HttpContext
Imports System.Drawing.Color
Imports System.Web.Services
Imports System.Web.Script.Services
Imports System.Web.Services.WebService
Imports DAL_LOANS.Query
Imports TTDATECONTROLSWebTTDate
Imports TTDataAccess
Imports System.Net.Mail
Imports System.Data.OleDb
Imports ClosedXML.Excel

Partial Public Class UL_LoanMort_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Returns the same literal on every call, so changing a caption means editing the string
    ''' itself. The document has a DETAIL root holding one Table element per control, each with a
    ''' PageCtlName and a PageCtlCaption child. Loaded with DataSet.ReadXml, it becomes one table
    ''' named Table with those two string columns. A lookup on the name BalanceDays, for example,
    ''' yields Moratorium Days.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        ' Caption text is used exactly as written, so whitespace counts: the SectorCode caption
        ' ends in a space, and the SanctionDt caption has two spaces between words. Several rows,
        ' such as AddressHdn, IntParam or RepayTemp, use the control name itself as the caption.
        Try
            ' Entries run in case-insensitive alphabetical order of PageCtlName, and each name
            ' appears once. This is a raw XML literal, so a caption containing an ampersand or an
            ' angle bracket must be written as an entity such as &amp;. Otherwise the string is no
            ' longer well-formed XML.
            Return "<DETAIL>  <Table>    <PageCtlName>AccountInformation</PageCtlName>    <PageCtlCaption>AccountInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AcctCharge</PageCtlName>    <PageCtlCaption>AcctCharge</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AcctID</PageCtlName>    <PageCtlCaption>Account ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AcctLevelAdd</PageCtlName>    <PageCtlCaption>Account Level Address</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ADDRESS</PageCtlName>    <PageCtlCaption>Address</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AddressHdn</PageCtlName>    <PageCtlCaption>AddressHdn</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AddressRdOnly</PageCtlName>    <PageCtlCaption>AddressRdOnly</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AlterAcctID</PageCtlName>    <PageCtlCaption>Alternative Account ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AppliedAmt</PageCtlName>    <PageCtlCaption>Applied Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AppRegNo</PageCtlName>    <PageCtlCaption>Application Register Number</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BalanceDays</PageCtlName>    <PageCtlCaption>Moratorium Days</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BrID</PageCtlName>    <PageCtlCaption>Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BrID_FK</PageCtlName>    <PageCtlCaption>BrID_FK</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BusnsDate</PageCtlName>    <PageCtlCaption>Business Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ChargeId</PageCtlName>    <PageCtlCaption>A/C Charge</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CusBrID</PageCtlName>    <PageCtlCaption>Customer Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CusID</PageCtlName>    <PageCtlCaption>Customer/Folio NO</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CusID_FK</PageCtlName>    <PageCtlCaption>CusID_FK</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CustomerInformation</PageCtlName>    <PageCtlCaption>CustomerInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CyID</PageCtlName>    <PageCtlCaption>Currency</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DefaulterList</PageCtlName>    <PageCtlCaption>Defaulter List</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DOB</PageCtlName>    <PageCtlCaption>Date of Birth</PageCtlCaption>  </Table>  <Table>    <PageCtlName>EFI</PageCtlName>    <PageCtlCaption>EFI</PageCtlCaption>  </Table>  <Table>    <PageCtlName>EmpDgnCd</PageCtlName>    <PageCtlCaption>Designation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ExpiryDt</PageCtlName>    <PageCtlCaption>Date of Expiry</PageCtlCaption>  </Table>  <Table>    <PageCtlName>FirstMonInst</PageCtlName>    <PageCtlCaption>First Month Installment Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>GroupID</PageCtlName>    <PageCtlCaption>GroupID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>HdnRepaySch</PageCtlName>    <PageCtlCaption>HdnRepaySch</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Initial</PageCtlName>    <PageCtlCaption>Initial</PageCtlCaption>  </Table>  <Table>    <PageCtlName>InstallmentAmount</PageCtlName>    <PageCtlCaption>Principal Repayment Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>InterestInformation</PageCtlName>    <PageCtlCaption>InterestInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>InterestParameter</PageCtlName>    <PageCtlCaption>Interest Parameter</PageCtlCaption>  </Table>  <Table>    <PageCtlName>InterestRate</PageCtlName>    <PageCtlCaption>Rate of Interest</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntParam</PageCtlName>    <PageCtlCaption>IntParam</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntVariance</PageCtlName>    <PageCtlCaption>Interest Variance</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntVarRate</PageCtlName>    <PageCtlCaption>Interest Variance Rate</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntVarTemp</PageCtlName>    <PageCtlCaption>IntVarTemp</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntVarTmp</PageCtlName>    <PageCtlCaption>IntVarTmp</PageCtlCaption>  </Table>  <Table>    <PageCtlName>LnAmt</PageCtlName>    <PageCtlCaption>Loan Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>LoanInformation</PageCtlName>    <PageCtlCaption>LoanInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>LSONO</PageCtlName>    <PageCtlCaption>LSO NO</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemFatHusFName</PageCtlName>    <PageCtlCaption>Account Father / Husband First Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemFatHusLName</PageCtlName>    <PageCtlCaption>SurName</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemFatHusMName</PageCtlName>    <PageCtlCaption>Account Father / Husband Middle Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemFName</PageCtlName>    <PageCtlCaption>Account First Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemId</PageCtlName>    <PageCtlCaption>Member ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemLName</PageCtlName>    <PageCtlCaption>Account Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemMName</PageCtlName>    <PageCtlCaption>Account Middle Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MnuID</PageCtlName>    <PageCtlCaption>MnuID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MoratoriumMonth</PageCtlName>    <PageCtlCaption>Moratorium Months</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OpeningDt</PageCtlName>    <PageCtlCaption>First Disb Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OprBrID</PageCtlName>    <PageCtlCaption>Operation Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Param</PageCtlName>    <PageCtlCaption>Param</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ParamValue</PageCtlName>    <PageCtlCaption>ParamValue</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>Secured Loan</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PrdID</PageCtlName>    <PageCtlCaption>Product ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PrdID_FK</PageCtlName>    <PageCtlCaption>PrdID_FK</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ProcessingDt</PageCtlName>    <PageCtlCaption>Processing Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PurpofLn</PageCtlName>    <PageCtlCaption>Purpose of Loan</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RemarkInformation</PageCtlName>    <PageCtlCaption>RemarkInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Remarks</PageCtlName>    <PageCtlCaption>Remarks</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RepaymentCalc</PageCtlName>    <PageCtlCaption>Repayment Calculation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RepaymentInformation</PageCtlName>    <PageCtlCaption>RepaymentInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RepaymentSch</PageCtlName>    <PageCtlCaption>Repayment Schedule</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RepayStDt</PageCtlName>    <PageCtlCaption>Prin. Repay St. Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RepayTemp</PageCtlName>    <PageCtlCaption>RepayTemp</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RestMonthInst</PageCtlName>    <PageCtlCaption>Rest Month Installment Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ROI</PageCtlName>    <PageCtlCaption>ROI</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SanctionAmt</PageCtlName>    <PageCtlCaption>Sanction Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SanctionBy</PageCtlName>    <PageCtlCaption>Sanction Officer</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SanctionDt</PageCtlName>    <PageCtlCaption>Date of  Sanction</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SanctnAuth</PageCtlName>    <PageCtlCaption>Sanction Authority</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ScrMVal</PageCtlName>    <PageCtlCaption>ScrMVal</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SectorCode</PageCtlName>    <PageCtlCaption>Sector </PageCtlCaption>  </Table>  <Table>    <PageCtlName>SplRateID</PageCtlName>    <PageCtlCaption>Special Rate</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SurType</PageCtlName>    <PageCtlCaption>SurType</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Tag</PageCtlName>    <PageCtlCaption>Tag</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TenureDays</PageCtlName>    <PageCtlCaption>Period In Days</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TenureMonths</PageCtlName>    <PageCtlCaption>Period In Months</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TenureYears</PageCtlName>    <PageCtlCaption>Tenure Years</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Title</PageCtlName>    <PageCtlCaption>Title</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TotEligibleAmt</PageCtlName>    <PageCtlCaption>Loan Eligible Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ValueDt</PageCtlName>    <PageCtlCaption>Value Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>WhetherRepatriate</PageCtlName>    <PageCtlCaption>Whether Repatriate</PageCtlCaption>  </Table></DETAIL>"
        Catch
            ' A bare Throw rethrows the caught exception with its original stack trace, so callers
            ' see exactly what the Try body raised.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Runs the control-specific tasks bound to a task code, with one FnCtlSpecTasks call per
    ''' control in an order fixed here. The function has no As clause, so it is typed Object; since
    ''' it has no Return, it yields Nothing to any caller that reads its value. Codes are compared
    ''' with ordinary string equality, so the match is exact and case-sensitive unless Option
    ''' Compare Text is in effect.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
        ' Calls run one after another; if any call throws, the remaining calls in that Case are
        ' skipped and the exception propagates.
        Try
            ' All eight codes drive the same three controls, and only the last letter of the code
            ' decides the order. Codes ending in N start with CBOIntVariance and finish with
            ' CKLChargeId; codes ending in Y run the reverse. Neither the NMD/VUH prefix nor the
            ' N/Y after PAO changes the sequence, so NMDPAOYINTDIVN and VUHPAONINTDIVN make
            ' identical calls.
            Select Case TaskName
                ' Any code not listed here, including an empty string or Nothing, matches no Case
                ' and the method returns without calling anything.
                Case "NMDPAONINTDIVN"
                    'CBOIntVariance
                    'CBOSplRateID
                    'CKLChargeId
                    FnCtlSpecTasks("CBOIntVariance")
                    ' CBOSplRateID is the middle call in every Case, so its relative position
                    ' never changes, whichever end the sequence starts from.
                    FnCtlSpecTasks("CBOSplRateID")
                    ' For N-ending codes, CKLChargeId is handled last, after both rate-related
                    ' controls have been processed.
                    FnCtlSpecTasks("CKLChargeId")

                ' Same three controls as NMDPAONINTDIVN, reversed: CKLChargeId is handled first
                ' and CBOIntVariance last.
                Case "NMDPAONINTDIVY"
                    'CKLChargeId
                    'CBOSplRateID
                    'CBOIntVariance

                    FnCtlSpecTasks("CKLChargeId")
                    ' The middle step stays on CBOSplRateID here too, as in the N-ending Cases.
                    FnCtlSpecTasks("CBOSplRateID")
                    FnCtlSpecTasks("CBOIntVariance")

                ' Differs from NMDPAONINTDIVN only in the letter after PAO, yet it makes the same
                ' three calls in the same order, so both codes have identical effects in this
                ' method.
                Case "NMDPAOYINTDIVN"
                    'CBOIntVariance
                    'CBOSplRateID
                    'CKLChargeId
                    FnCtlSpecTasks("CBOIntVariance")
                    FnCtlSpecTasks("CBOSplRateID")
                    FnCtlSpecTasks("CKLChargeId")

                ' Matches NMDPAONINTDIVY call for call; the letter after PAO makes no difference
                ' to the sequence.
                Case "NMDPAOYINTDIVY"
                    'CKLChargeId
                    'CBOSplRateID
                    'CBOIntVariance
                    FnCtlSpecTasks("CKLChargeId")
                    FnCtlSpecTasks("CBOSplRateID")
                    ' CBOIntVariance is processed last for every Y-ending code, after CKLChargeId
                    ' has already been handled.
                    FnCtlSpecTasks("CBOIntVariance")

                ' The VUH codes mirror the NMD codes one for one. Each Case lists its calls
                ' separately, so changing a sequence for one prefix does not change the matching
                ' Case for the other.
                Case "VUHPAONINTDIVN"
                    'CBOIntVariance
                    'CBOSplRateID
                    'CKLChargeId
                    FnCtlSpecTasks("CBOIntVariance")
                    ' As in every Case, the control names passed here must match the names
                    ' FnCtlSpecTasks selects on; a misspelt name reaches it unchanged.
                    FnCtlSpecTasks("CBOSplRateID")
                    FnCtlSpecTasks("CKLChargeId")



                ' Reverse order as for all Y-ending codes: the charge control first, the interest
                ' variance control last.
                Case "VUHPAONINTDIVY"
                    'CKLChargeId
                    'CBOSplRateID
                    'CBOIntVariance
                    FnCtlSpecTasks("CKLChargeId")
                    FnCtlSpecTasks("CBOSplRateID")
                    FnCtlSpecTasks("CBOIntVariance")
                ' Identical calls to VUHPAONINTDIVN and to both NMD N-ending codes; only the code
                ' string differs.
                Case "VUHPAOYINTDIVN"
                    'CBOIntVariance
                    'CBOSplRateID
                    'CKLChargeId
                    FnCtlSpecTasks("CBOIntVariance")
                    FnCtlSpecTasks("CBOSplRateID")
                    FnCtlSpecTasks("CKLChargeId")

                ' Last listed code; it makes the same reversed three-call sequence as the other
                ' Y-ending codes.
                Case "VUHPAOYINTDIVY"
                    'CKLChargeId
                    'CBOSplRateID
                    'CBOIntVariance
                    FnCtlSpecTasks("CKLChargeId")
                    FnCtlSpecTasks("CBOSplRateID")
                    ' After this call the Select Case ends, and the function falls through to End
                    ' Function with no value assigned.
                    FnCtlSpecTasks("CBOIntVariance")
            End Select
        Catch
            ' Rethrows unchanged, so a failure inside any FnCtlSpecTasks call surfaces to the
            ' caller with its original stack trace.
            Throw
        End Try
    End Function
End Class
