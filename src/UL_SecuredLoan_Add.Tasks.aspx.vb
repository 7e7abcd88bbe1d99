' Initializes the page and runs named task groups for it, and supplies the captions for its
' controls. FnPageInitFuncs stamps the current date and time into a column and round-trips the
' entity columns and field dataset through objOMan.FnInitPage as XML. It then calls FnExecuteTask,
' which reads a pipe-separated group of task names from the "evTaskName" column and keeps it in
' ViewState("ScrTaskName"). Each name is then run twice: once in the browser, through a registered
' startup script, and once on the server, through FnExeCuteServerTasks. FnXMLforCaption returns a
' fixed XML table that maps control names to the captions shown for them.
Imports System.Collections.Generic
Imports System.Web.Script.Serialization


Partial Public Class UL_SecuredLoan_Add
    Inherits System.Web.UI.Page


#Region "Page Related Function"
    ''' <summary>
    ''' Returns the first element of the array that FnInitPage gives back. As a side effect, it
    ''' reloads the columns from that call's XML and starts the task group. Callers get the return
    ''' value only if the init call and every task both succeed, because each failure is rethrown
    ''' unchanged.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Try
            ' Now is read once so the date part and the time part below come from the same
            ' instant. Reading it twice could give a date and a time that straddle midnight.
            Dim dtNow As DateTime = Now
            ' The stored text is the date in Global_asax.DateFormat, two spaces, then
            ' TimeSpan.ToString of the time of day. For example, with a format of "dd/MM/yyyy",
            ' 14:05:09.1234567 on 3 March 2021 gives "03/03/2021  14:05:09.1234567".
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString(), False)
            ' The current columns and field dataset are serialized to one XML string and sent
            ' together with blnAllowOverride. The reply must have at least two elements, because
            ' indexes 0 and 1 are both read; a shorter array raises IndexOutOfRangeException,
            ' which is rethrown.
            Dim StrRtnInf() As String = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' Element 1 is parsed back into the same ColnEntVar and dsFlds objects, so values set
            ' by the init call replace the local ones before any task is read.
            objXmlMsg.FuncGetXMLString(StrRtnInf(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            ' The result is assigned before the tasks run. An exception from FnExecuteTask still
            ' discards it, because the Catch only rethrows.
            FnPageInitFuncs = StrRtnInf(0)
            ' This runs after the reply XML has been loaded, so the task group it reads from
            ' "evTaskName" is the one present after initialization.
            FnExecuteTask()
        Catch
            ' A bare Throw rethrows with the original stack trace. These Try blocks handle nothing
            ' themselves; they pass every failure to the caller.
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Works in two modes chosen by FnName. With a name, it builds client script: "A|B" with
    ''' "FnExecuteTasks" gives "FnExecuteTasks('A');FnExecuteTasks('B');". With an empty name, it
    ''' runs each piece on the server in order and returns Nothing, because tempStr is never
    ''' assigned.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim Index As Integer
            Dim lastIndex As Integer
            Dim Result As String()
            Dim tempStr As String
            ' Split of an empty string yields one empty element, not zero. FnExecuteTask only
            ' calls this with a non-empty group, which avoids a call for a blank task name.
            Result = Split(Value, "|")
            ' Index runs from 0 through Length - 1, so every piece is visited exactly once, in the
            ' order it appears in Value.
            lastIndex = Result.Length - 1
            For Index = 0 To lastIndex
                If FnName <> "" Then
                    ' tempStr starts as Nothing, and string concatenation treats Nothing as empty,
                    ' so the first call needs no separate initialization. Each task name is placed
                    ' between single quotes exactly as given.
                    tempStr += FnName & "('" & Result(Index) & "');"
                Else
                    ' Server mode: each name goes to the Select Case dispatcher. A name that
                    ' matches no case does nothing.
                    FnExeCuteServerTasks(Result(Index))
                End If
            Next
            ' Returns the built script in client mode, or Nothing in server mode. The server-mode
            ' caller ignores the value.
            Return tempStr
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Runs the current task group on both sides: it registers browser script for it, then performs
    ''' the same names on the server. IsFromPB only decides which script key is used. No value is
    ''' ever assigned to the result, so it returns Nothing.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            ' The group is kept in ViewState so it is carried with the page's posted state, and
            ' later reads in this request use the stored copy.
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            ' ViewState returns an Object, and a comparison with "" treats a missing entry
            ' (Nothing) as empty. So when no task group is stored, no script is registered, no
            ' server task runs and storage is not written.
            If ViewState("ScrTaskName") <> "" Then
                ' The group is turned into one script block containing a FnExecuteTasks call for
                ' each name. For "X|Y" the block calls FnExecuteTasks('X') and then
                ' FnExecuteTasks('Y') when the page loads in the browser.
                Dim ScriptToBeRun As String = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                If IsFromPB = False Then
                    ' RegisterStartupScript ignores a second registration under a key already used
                    ' in the same request. Two distinct keys therefore let a normal call and a
                    ' call with IsFromPB = True both emit their script.
                    RegisterStartupScript("ExecuteTask", ScriptToBeRun)
                Else
                    RegisterStartupScript("DefaultExecuteTask", ScriptToBeRun)
                End If
                ' Second pass over the same group in server mode, so the server tasks run in the
                ' same order as the client calls.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                ' Called only when a task group was present, and only after every server task has
                ' finished.
                AsgnEntColintoStorage()
            End If

        Catch
            Throw
        End Try
    End Function

#End Region

#Region "XML String For Column Caption"
    ''' <summary>
    ''' Builds a fixed XML document with a DETAIL root and one Table element per page control. Each
    ''' Table pairs PageCtlName, the control's name, with PageCtlCaption, the text shown for it. The
    ''' output never changes between calls.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        Try

            ' Captions do not always follow the control names: BalanceDays is shown as "Moratorium
            ' Days", InstallmentAmount as "Principal Repayment Amount", MemLName as "Account Name"
            ' and OpeningDt as "First Disb Date". Many entries, such as AddressHdn, simply repeat
            ' the name as the caption. The PGCaption entry holds the page title, "Secured Loan".
            ' To change what a user sees, edit only the PageCtlCaption text; PageCtlName must keep
            ' matching the control.
            Return "<DETAIL>" + _
                   "  <Table>" + _
                   "    <PageCtlName>AccountInformation</PageCtlName>" + _
                   "    <PageCtlCaption>AccountInformation</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>AcctCharge</PageCtlName>" + _
                   "    <PageCtlCaption>AcctCharge</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>AcctID</PageCtlName>" + _
                   "    <PageCtlCaption>Account ID</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>AcctLevelAdd</PageCtlName>" + _
                   "    <PageCtlCaption>Account Level Address</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>ADDRESS</PageCtlName>" + _
                   "    <PageCtlCaption>Address</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>AddressHdn</PageCtlName>" + _
                   "    <PageCtlCaption>AddressHdn</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>AddressRdOnly</PageCtlName>" + _
                   "    <PageCtlCaption>AddressRdOnly</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>AlterAcctID</PageCtlName>" + _
                   "    <PageCtlCaption>Alternative Account ID</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>AppliedAmt</PageCtlName>" + _
                   "    <PageCtlCaption>Applied Amount</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>AppRegNo</PageCtlName>" + _
                   "    <PageCtlCaption>Application Register Number</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>BalanceDays</PageCtlName>" + _
                   "    <PageCtlCaption>Moratorium Days</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>BrID</PageCtlName>" + _
                   "    <PageCtlCaption>Branch ID</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>BrID_FK</PageCtlName>" + _
                   "    <PageCtlCaption>BrID_FK</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>BusnsDate</PageCtlName>" + _
                   "    <PageCtlCaption>Business Date</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>ChargeId</PageCtlName>" + _
                   "    <PageCtlCaption>A/C Charge</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>CusBrID</PageCtlName>" + _
                   "    <PageCtlCaption>Customer Branch ID</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>CusID</PageCtlName>" + _
                   "    <PageCtlCaption>Customer/Folio NO</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>CusID_FK</PageCtlName>" + _
                   "    <PageCtlCaption>CusID_FK</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>CustomerInformation</PageCtlName>" + _
                   "    <PageCtlCaption>CustomerInformation</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>CyID</PageCtlName>" + _
                   "    <PageCtlCaption>Currency</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>DefaulterList</PageCtlName>" + _
                   "    <PageCtlCaption>Defaulter List</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>DOB</PageCtlName>" + _
                   "    <PageCtlCaption>Date of Birth</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>EFI</PageCtlName>" + _
                   "    <PageCtlCaption>EFI</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>EmpDgnCd</PageCtlName>" + _
                   "    <PageCtlCaption>Designation</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>ExpiryDt</PageCtlName>" + _
                   "    <PageCtlCaption>Date of Expiry</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>FirstMonInst</PageCtlName>" + _
                   "    <PageCtlCaption>First Month Installment Amount</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>GroupID</PageCtlName>" + _
                   "    <PageCtlCaption>GroupID</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>HdnRepaySch</PageCtlName>" + _
                   "    <PageCtlCaption>HdnRepaySch</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>Initial</PageCtlName>" + _
                   "    <PageCtlCaption>Initial</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>InstallmentAmount</PageCtlName>" + _
                   "    <PageCtlCaption>Principal Repayment Amount</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>InterestInformation</PageCtlName>" + _
                   "    <PageCtlCaption>InterestInformation</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>InterestParameter</PageCtlName>" + _
                   "    <PageCtlCaption>Interest Parameter</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>InterestRate</PageCtlName>" + _
                   "    <PageCtlCaption>Rate of Interest</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>IntParam</PageCtlName>" + _
                   "    <PageCtlCaption>IntParam</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>IntVariance</PageCtlName>" + _
                   "    <PageCtlCaption>Interest Variance</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>IntVarRate</PageCtlName>" + _
                   "    <PageCtlCaption>Interest Variance Rate</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>IntVarTemp</PageCtlName>" + _
                   "    <PageCtlCaption>IntVarTemp</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>IntVarTmp</PageCtlName>" + _
                   "    <PageCtlCaption>IntVarTmp</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>LnAmt</PageCtlName>" + _
                   "    <PageCtlCaption>Loan Amount</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>LoanInformation</PageCtlName>" + _
                   "    <PageCtlCaption>LoanInformation</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>LSONO</PageCtlName>" + _
                   "    <PageCtlCaption>LSO NO</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>MemFatHusFName</PageCtlName>" + _
                   "    <PageCtlCaption>Account Father / Husband First Name</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>MemFatHusLName</PageCtlName>" + _
                   "    <PageCtlCaption>SurName</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>MemFatHusMName</PageCtlName>" + _
                   "    <PageCtlCaption>Account Father / Husband Middle Name</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>MemFName</PageCtlName>" + _
                   "    <PageCtlCaption>Account First Name</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>MemId</PageCtlName>" + _
                   "    <PageCtlCaption>Member ID</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>MemLName</PageCtlName>" + _
                   "    <PageCtlCaption>Account Name</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>MemMName</PageCtlName>" + _
                   "    <PageCtlCaption>Account Middle Name</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>MnuID</PageCtlName>" + _
                   "    <PageCtlCaption>MnuID</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>MoratoriumMonth</PageCtlName>" + _
                   "    <PageCtlCaption>Moratorium Months</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>OpeningDt</PageCtlName>" + _
                   "    <PageCtlCaption>First Disb Date</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>OprBrID</PageCtlName>" + _
                   "    <PageCtlCaption>Operation Branch ID</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>Param</PageCtlName>" + _
                   "    <PageCtlCaption>Param</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>ParamValue</PageCtlName>" + _
                   "    <PageCtlCaption>ParamValue</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>PGCaption</PageCtlName>" + _
                   "    <PageCtlCaption>Secured Loan</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>PrdID</PageCtlName>" + _
                   "    <PageCtlCaption>Product ID</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>PrdID_FK</PageCtlName>" + _
                   "    <PageCtlCaption>PrdID_FK</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>ProcessingDt</PageCtlName>" + _
                   "    <PageCtlCaption>Processing Date</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>PurpofLn</PageCtlName>" + _
                   "    <PageCtlCaption>Purpose of Loan</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>RemarkInformation</PageCtlName>" + _
                   "    <PageCtlCaption>RemarkInformation</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>Remarks</PageCtlName>" + _
                   "    <PageCtlCaption>Remarks</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>RepaymentCalc</PageCtlName>" + _
                   "    <PageCtlCaption>Repayment Calculation</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>RepaymentInformation</PageCtlName>" + _
                   "    <PageCtlCaption>RepaymentInformation</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>RepaymentSch</PageCtlName>" + _
                   "    <PageCtlCaption>Repayment Schedule</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>RepayStDt</PageCtlName>" + _
                   "    <PageCtlCaption>Prin. Repay St. Date</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>RepayTemp</PageCtlName>" + _
                   "    <PageCtlCaption>RepayTemp</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>RestMonthInst</PageCtlName>" + _
                   "    <PageCtlCaption>Rest Month Installment Amount</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>ROI</PageCtlName>" + _
                   "    <PageCtlCaption>ROI</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>SanctionAmt</PageCtlName>" + _
                   "    <PageCtlCaption>Sanction Amount</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>SanctionBy</PageCtlName>" + _
                   "    <PageCtlCaption>Sanction Officer</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>SanctionDt</PageCtlName>" + _
                   "    <PageCtlCaption>Date of  Sanction</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>SanctnAuth</PageCtlName>" + _
                   "    <PageCtlCaption>Sanction Authority</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>ScrMVal</PageCtlName>" + _
                   "    <PageCtlCaption>ScrMVal</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>SectorCode</PageCtlName>" + _
                   "    <PageCtlCaption>Sector </PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>SplRateID</PageCtlName>" + _
                   "    <PageCtlCaption>Special Rate</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>SurType</PageCtlName>" + _
                   "    <PageCtlCaption>SurType</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>Tag</PageCtlName>" + _
                   "    <PageCtlCaption>Tag</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>TenureDays</PageCtlName>" + _
                   "    <PageCtlCaption>Period In Days</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>TenureMonths</PageCtlName>" + _
                   "    <PageCtlCaption>Period In Months</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>TenureYears</PageCtlName>" + _
                   "    <PageCtlCaption>Tenure Years</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>Title</PageCtlName>" + _
                   "    <PageCtlCaption>Title</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>TotEligibleAmt</PageCtlName>" + _
                   "    <PageCtlCaption>Loan Eligible Amount</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>ValueDt</PageCtlName>" + _
                   "    <PageCtlCaption>Value Date</PageCtlCaption>" + _
                   "  </Table>" + _
                   "  <Table>" + _
                   "    <PageCtlName>WhetherRepatriate</PageCtlName>" + _
                   "    <PageCtlCaption>Whether Repatriate</PageCtlCaption>" + _
                   "  </Table>" + _
                   "</DETAIL>"

        Catch
            ' Rethrows as is; a literal return can only fail in exceptional runtime conditions.
            Throw
        End Try
    End Function
#End Region
#Region " Bind Function"

    ''' <summary>
    ''' Declared without an As clause, so it returns Object, and since nothing is assigned it always
    ''' returns Nothing. It performs server-side work for a single task name from the group split by
    ''' FnSplitTaskGrp.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
        Try
#Region "Bind Chk Interest Variance Combo Tasks"
            ' Each name is matched as a whole string against eight codes. Every matching case
            ' calls FnCtlSpecTasks for the same three controls: CBOIntVariance, CBOSplRateID and
            ' CKLChargeId. Any other name, including an empty one, matches no case and does
            ' nothing.
            Select Case TaskName
                ' Codes ending in "N" handle CBOIntVariance first and CKLChargeId last, with
                ' CBOSplRateID between them.
                Case "NMDPAONINTDIVN"
                    FnCtlSpecTasks("CBOIntVariance")
                    FnCtlSpecTasks("CBOSplRateID")
                    FnCtlSpecTasks("CKLChargeId")
                ' Codes ending in "Y" use the reverse order: CKLChargeId first and CBOIntVariance
                ' last. Keep this ordering rule if a code is added, since each control is
                ' processed after the one before it.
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
                ' The VUHPAO codes repeat the NMDPAO cases exactly; only the prefix differs. The
                ' same final letter therefore gives the same order of calls.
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
                ' Last case. Its order matches the other codes ending in "Y": charge, special
                ' rate, then interest variance.
                Case "VUHPAOYINTDIVY"
                    FnCtlSpecTasks("CKLChargeId")
                    FnCtlSpecTasks("CBOSplRateID")
                    FnCtlSpecTasks("CBOIntVariance")
            End Select
#End Region

        Catch
            ' Failures from any FnCtlSpecTasks call end the loop in FnSplitTaskGrp, so later task
            ' names in the group are not run on the server.
            Throw

        End Try
    End Function

#End Region

End Class
