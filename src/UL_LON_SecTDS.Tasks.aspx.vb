' A partial page class that sets up a screen by trading state with objOMan, then runs the task
' names held in the evTaskName column both in the browser and on the server. FnPageInitFuncs
' stamps evDateTime, sends the string built by objXmlMsg from ColnEntVar and dsFlds to FnInitPage,
' and passes the second returned element back through objXmlMsg. It then calls FnExecuteTask.
' FnExecuteTask splits the pipe-separated task list twice through FnSplitTaskGrp: once into a
' startup script and once into server calls handled by FnExeCuteServerTasks. FnXMLforCaption
' supplies a fixed table of control names and captions.
Imports System.data
Imports System.data.SqlClient
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.UI
Partial Public Class UL_LON_SecTDS
    Inherits System.Web.UI.Page

    Public Function FnPageInitFuncs() As String
        Try
            Dim StrRtnXml() As String
            ' Now is read once, so the date part and the time part below come from the same
            ' instant and cannot straddle midnight.
            Dim dtNow As DateTime = Now
            ' The stamp is the date in Global_asax.DateFormat, two spaces, then the TimeSpan text,
            ' such as "14:05:09.1234567".
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            ' StrRtnXml must hold at least two elements. Element 0 becomes the return value and
            ' element 1 is passed on below. A shorter array raises an index error, which the Catch
            ' rethrows.
            StrRtnXml = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' This runs before FnExecuteTask, so the task list is read only after the init
            ' exchange with objOMan has finished.
            objXmlMsg.FuncGetXMLString(StrRtnXml(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            ' Assigning the function name sets the return value without leaving the Try.
            ' FnExecuteTask still runs after this line.
            FnPageInitFuncs = StrRtnXml(0)
            FnExecuteTask()
        Catch
            ' A bare Throw rethrows the same exception with its stack trace intact. Every method
            ' here uses this pattern, so errors reach the caller unchanged.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Works in two modes chosen by FnName. With a name, it returns one JavaScript call per task;
    ''' for example, "A|B" with "FnExecuteTasks" gives "FnExecuteTasks('A');FnExecuteTasks('B');".
    ''' With an empty name, it runs each task on the server and returns Nothing, because the result
    ''' is never assigned.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim ArrSubRowData() As String
            Dim Cntr2, I As Integer
            ' VB Split keeps empty pieces. "A||B" yields three entries, and the middle one is an
            ' empty task name; an input without a pipe yields a single entry.
            ArrSubRowData = Split(Value, "|")
            ' The upper bound is Length - 1 because the For loop includes its end value.
            Cntr2 = ArrSubRowData.Length - 1
            For I = 0 To Cntr2
                ' The empty-string test is the only thing that separates script building from
                ' server execution. Both callers depend on passing either a real function name or
                ' "".
                If FnName <> "" Then
                    ' The first pass concatenates onto the unassigned return value. The & operator
                    ' treats Nothing as an empty string, so the result starts cleanly.
                    FnSplitTaskGrp = FnSplitTaskGrp & FnName & "('" & ArrSubRowData(I) & "');"
                Else
                    ' Each piece is passed as is, without trimming. A name with stray spaces
                    ' matches no Case in FnExeCuteServerTasks and does nothing.
                    Call FnExeCuteServerTasks(ArrSubRowData(I))
                End If
            Next
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' IsFromPB only changes the key under which the script is registered. RegisterStartupScript
    ''' keeps the first script for a given key, so the two keys let one request register the task
    ''' script under both names.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String

        Try

            ' The task list is saved in ViewState. It is then read back from there below, not from
            ' the column again.
            Me.ViewState("ScrTaskName") = FnRtnColValue("evTaskName")

            ' A missing value is treated like an empty one. When no task is named, the method
            ' registers no script, runs no server task and skips AsgnEntColintoStorage.
            If Me.ViewState("ScrTaskName") <> "" Then

                ' For "T1|T2", the page receives <SCRIPT
                ' language='javascript'>FnExecuteTasks('T1');FnExecuteTasks('T2');</SCRIPT>.
                ' FnExecuteTasks must exist on the client page for this to run.
                Dim scriptString As String = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(Me.ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"

                If Not IsFromPB Then
                    RegisterStartupScript("ExecuteTask", scriptString)
                Else
                    RegisterStartupScript("DefaultExecuteTask", scriptString)
                End If

                ' The server pass runs during this request, while the registered script runs only
                ' after the page reaches the browser. Server-side control work therefore always
                ' happens before the client-side calls.
                FnSplitTaskGrp(Me.ViewState("ScrTaskName"), "")

                ' AsgnEntColintoStorage is called only after the server tasks, so anything they
                ' change is in place before this step.
                AsgnEntColintoStorage()

            End If

        Catch
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Returns a constant DETAIL document with one Table per control, pairing a PageCtlName with a
    ''' PageCtlCaption. Where the two match, no separate display text is given. The PGCaption entry
    ''' holds the page title. A literal return cannot throw, so the Catch here is never reached.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        Try

            ' Entries are ordered alphabetically by control name, ignoring case. Adding a control
            ' means adding a matching Table block inside the DETAIL element.
            Return "<DETAIL>  <Table>    <PageCtlName>AccountInformation</PageCtlName>    <PageCtlCaption>AccountInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AcctCharge</PageCtlName>    <PageCtlCaption>AcctCharge</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AcctID</PageCtlName>    <PageCtlCaption>Account ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AcctLevelAdd</PageCtlName>    <PageCtlCaption>Account Level Address</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ADDRESS</PageCtlName>    <PageCtlCaption>Address</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AddressHdn</PageCtlName>    <PageCtlCaption>AddressHdn</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AddressRdOnly</PageCtlName>    <PageCtlCaption>AddressRdOnly</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AlterAcctID</PageCtlName>    <PageCtlCaption>Alternative Account ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AppliedAmt</PageCtlName>    <PageCtlCaption>Applied Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AppRegNo</PageCtlName>    <PageCtlCaption>Application Register Number</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BalanceDays</PageCtlName>    <PageCtlCaption>Moratorium Days</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BrID</PageCtlName>    <PageCtlCaption>Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BrID_FK</PageCtlName>    <PageCtlCaption>BrID_FK</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BusnsDate</PageCtlName>    <PageCtlCaption>Business Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ChargeId</PageCtlName>    <PageCtlCaption>A/C Charge</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CusBrID</PageCtlName>    <PageCtlCaption>Customer Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CusID</PageCtlName>    <PageCtlCaption>Customer/Folio NO</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CusID_FK</PageCtlName>    <PageCtlCaption>CusID_FK</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CustomerInformation</PageCtlName>    <PageCtlCaption>CustomerInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CyID</PageCtlName>    <PageCtlCaption>Currency</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DefaulterList</PageCtlName>    <PageCtlCaption>Defaulter List</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DOB</PageCtlName>    <PageCtlCaption>Date of Birth</PageCtlCaption>  </Table>  <Table>    <PageCtlName>EFI</PageCtlName>    <PageCtlCaption>EFI</PageCtlCaption>  </Table>  <Table>    <PageCtlName>EmpDgnCd</PageCtlName>    <PageCtlCaption>Designation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ExpiryDt</PageCtlName>    <PageCtlCaption>Date of Expiry</PageCtlCaption>  </Table>  <Table>    <PageCtlName>FirstMonInst</PageCtlName>    <PageCtlCaption>First Month Installment Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>GroupID</PageCtlName>    <PageCtlCaption>GroupID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>HdnRepaySch</PageCtlName>    <PageCtlCaption>HdnRepaySch</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Initial</PageCtlName>    <PageCtlCaption>Initial</PageCtlCaption>  </Table>  <Table>    <PageCtlName>InstallmentAmount</PageCtlName>    <PageCtlCaption>Principal Repayment Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>InterestInformation</PageCtlName>    <PageCtlCaption>InterestInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>InterestParameter</PageCtlName>    <PageCtlCaption>Interest Parameter</PageCtlCaption>  </Table>  <Table>    <PageCtlName>InterestRate</PageCtlName>    <PageCtlCaption>Rate of Interest</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntParam</PageCtlName>    <PageCtlCaption>IntParam</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntVariance</PageCtlName>    <PageCtlCaption>Interest Variance</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntVarRate</PageCtlName>    <PageCtlCaption>Interest Variance Rate</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntVarTemp</PageCtlName>    <PageCtlCaption>IntVarTemp</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntVarTmp</PageCtlName>    <PageCtlCaption>IntVarTmp</PageCtlCaption>  </Table>  <Table>    <PageCtlName>LnAmt</PageCtlName>    <PageCtlCaption>Loan Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>LoanInformation</PageCtlName>    <PageCtlCaption>LoanInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>LSONO</PageCtlName>    <PageCtlCaption>LSO NO</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemFatHusFName</PageCtlName>    <PageCtlCaption>Account Father / Husband First Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemFatHusLName</PageCtlName>    <PageCtlCaption>SurName</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemFatHusMName</PageCtlName>    <PageCtlCaption>Account Father / Husband Middle Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemFName</PageCtlName>    <PageCtlCaption>Account First Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemId</PageCtlName>    <PageCtlCaption>Member ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemLName</PageCtlName>    <PageCtlCaption>Account Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemMName</PageCtlName>    <PageCtlCaption>Account Middle Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MnuID</PageCtlName>    <PageCtlCaption>MnuID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MoratoriumMonth</PageCtlName>    <PageCtlCaption>Moratorium Months</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OpeningDt</PageCtlName>    <PageCtlCaption>First Disb Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OprBrID</PageCtlName>    <PageCtlCaption>Operation Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Param</PageCtlName>    <PageCtlCaption>Param</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ParamValue</PageCtlName>    <PageCtlCaption>ParamValue</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>Secured Loan</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PrdID</PageCtlName>    <PageCtlCaption>Product ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PrdID_FK</PageCtlName>    <PageCtlCaption>PrdID_FK</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ProcessingDt</PageCtlName>    <PageCtlCaption>Processing Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PurpofLn</PageCtlName>    <PageCtlCaption>Purpose of Loan</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RemarkInformation</PageCtlName>    <PageCtlCaption>RemarkInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Remarks</PageCtlName>    <PageCtlCaption>Remarks</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RepaymentCalc</PageCtlName>    <PageCtlCaption>Repayment Calculation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RepaymentInformation</PageCtlName>    <PageCtlCaption>RepaymentInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RepaymentSch</PageCtlName>    <PageCtlCaption>Repayment Schedule</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RepayStDt</PageCtlName>    <PageCtlCaption>Prin. Repay St. Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RepayTemp</PageCtlName>    <PageCtlCaption>RepayTemp</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RestMonthInst</PageCtlName>    <PageCtlCaption>Rest Month Installment Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ROI</PageCtlName>    <PageCtlCaption>ROI</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SanctionAmt</PageCtlName>    <PageCtlCaption>Sanction Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SanctionBy</PageCtlName>    <PageCtlCaption>Sanction Officer</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SanctionDt</PageCtlName>    <PageCtlCaption>Date of  Sanction</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SanctnAuth</PageCtlName>    <PageCtlCaption>Sanction Authority</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ScrMVal</PageCtlName>    <PageCtlCaption>ScrMVal</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SectorCode</PageCtlName>    <PageCtlCaption>Sector </PageCtlCaption>  </Table>  <Table>    <PageCtlName>SplRateID</PageCtlName>    <PageCtlCaption>Special Rate</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SurType</PageCtlName>    <PageCtlCaption>SurType</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Tag</PageCtlName>    <PageCtlCaption>Tag</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TenureDays</PageCtlName>    <PageCtlCaption>Period In Days</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TenureMonths</PageCtlName>    <PageCtlCaption>Period In Months</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TenureYears</PageCtlName>    <PageCtlCaption>Tenure Years</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Title</PageCtlName>    <PageCtlCaption>Title</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TotEligibleAmt</PageCtlName>    <PageCtlCaption>Loan Eligible Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ValueDt</PageCtlName>    <PageCtlCaption>Value Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>WhetherRepatriate</PageCtlName>    <PageCtlCaption>Whether Repatriate</PageCtlCaption>  </Table></DETAIL>"

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Has no declared return type, so it returns Object, and since nothing is assigned, that value
    ''' is always Nothing. Its only caller, FnSplitTaskGrp, ignores the result.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
        Try
            ' Names that match no Case fall through silently, because there is no Case Else.
            ' Unknown or empty tasks are not an error.
            Select Case TaskName
                ' All eight cases call FnCtlSpecTasks for the same three controls and differ only
                ' in order. Codes ending in INTDIVN run CBOIntVariance first and CKLChargeId last.
                ' Codes ending in INTDIVY run them in reverse. The differing prefixes do not
                ' change which controls are touched.
                Case "NMDPAONINTDIVN"
                    FnCtlSpecTasks("CBOIntVariance")
                    FnCtlSpecTasks("CBOSplRateID")
                    FnCtlSpecTasks("CKLChargeId")
                ' In the reversed order, CKLChargeId is handled before the other two controls.
                ' This order is kept in every INTDIVY case below.
                Case "NMDPAONINTDIVY"
                    FnCtlSpecTasks("CKLChargeId")
                    FnCtlSpecTasks("CBOSplRateID")
                    FnCtlSpecTasks("CBOIntVariance")
                Case "NMDPAOYINTDIVN"
                    FnCtlSpecTasks("CBOIntVariance")
                    FnCtlSpecTasks("CBOSplRateID")
                    FnCtlSpecTasks("CKLChargeId")
                Case "NMDPAOYINTDIVY"
                    FnCtlSpecTasks("CKLChargeId")
                    FnCtlSpecTasks("CBOSplRateID")
                    FnCtlSpecTasks("CBOIntVariance")
                ' The VUH cases repeat the NMD sequences exactly. A change to one group has to be
                ' copied to the other to keep them matching.
                Case "VUHPAONINTDIVN"
                    FnCtlSpecTasks("CBOIntVariance")
                    FnCtlSpecTasks("CBOSplRateID")
                    FnCtlSpecTasks("CKLChargeId")
                Case "VUHPAONINTDIVY"
                    FnCtlSpecTasks("CKLChargeId")
                    FnCtlSpecTasks("CBOSplRateID")
                    FnCtlSpecTasks("CBOIntVariance")
                Case "VUHPAOYINTDIVN"
                    FnCtlSpecTasks("CBOIntVariance")
                    FnCtlSpecTasks("CBOSplRateID")
                    FnCtlSpecTasks("CKLChargeId")
                ' This last case follows the INTDIVY order. Adding a new code means choosing one
                ' of the two orders and adding its three calls here.
                Case "VUHPAOYINTDIVY"
                    FnCtlSpecTasks("CKLChargeId")
                    FnCtlSpecTasks("CBOSplRateID")
                    FnCtlSpecTasks("CBOIntVariance")
            End Select
        Catch
            ' Any failure from FnCtlSpecTasks is rethrown unchanged. A failure stops the remaining
            ' tasks in the list from running, and AsgnEntColintoStorage is skipped.
            Throw
        End Try
    End Function
End Class
