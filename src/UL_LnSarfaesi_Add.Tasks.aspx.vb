' Sends the page's field data to objOMan as an XML string, reads the reply XML back into the same
' ColnEntVar and dsFlds fields, and then runs the tasks the reply names. The four public entry
' points (execute, print, UI event and page init) share that path: stamp evDateTime, call objOMan,
' unpack element 1 of the returned array as reply XML and return element 0. FnExecuteTask then
' reads evTaskName, a pipe-separated task list, and acts on it twice through FnSplitTaskGrp. First
' it registers a client script that calls FnExecuteTasks once per task. Then it runs the matching
' server tasks in FnExeCuteServerTasks. FnXMLforCaption supplies fixed control-name and caption
' pairs that do not depend on any field data.
Option Explicit On

Imports TTSession
Imports TTConstant
Imports System.Data
Imports TTData
Imports WELNONO.OM_Loans.OM_LoanSarfaesi
Imports TTDateFunc
Partial Class UL_LnSarfaesi_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs FnAssignToDataset, builds the request XML and sends it through FnSetToDB. It then loads
    ''' the reply into the fields and returns element 0 of the reply array. Any exception goes to
    ''' the caller unchanged.
    ''' </summary>
    Public Function FnExecuteValues() As Object
        Dim strError() As String
        Try
            ' Runs before the XML is built, so whatever FnAssignToDataset puts into the fields is
            ' part of the request.
            Call FnAssignToDataset()
            Dim dtNow As DateTime = Now
            ' The timestamp is the date formatted with Global_asax.DateFormat, then two spaces,
            ' then the time of day as TimeSpan text such as 14:05:09.1234567. It is set before the
            ' XML is built, so each request carries the moment it was sent.
            Call FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            ' FnSetToDB returns a string array whose element 1 is read as reply XML and element 0
            ' as the result. An array with fewer than two elements raises IndexOutOfRangeException
            ' here or on the next line.
            strError = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' The extra parentheses around strError(1) pass it by value, so FuncGetXMLString
            ' cannot write back into the array. The reply overwrites ColnEntVar and dsFlds, and
            ' StrRtnErrMsg and StrDetXmlSchema are also passed.
            objXmlMsg.FuncGetXMLString((strError(1)), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = strError(0)
            ' Must come after the reply is loaded, because FnExecuteTask reads evTaskName from the
            ' fields the reply has just updated.
            Call FnExecuteTask()
        Catch
            ' Rethrows with the original stack trace, so the Try block adds no handling of its
            ' own.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Goes through the same steps as FnExecuteValues, including the same FnSetToDB call and
    ''' blnAllowOverride flag. Only the function name differs.
    ''' </summary>
    Public Function FnPrintValues() As Object
        Dim strError() As String
        Try
            Call FnAssignToDataset()
            Dim dtNow As DateTime = Now
            Call FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            strError = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString((strError(1)), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = strError(0)
            Call FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same flow as FnExecuteValues, except that the request goes through FnCallFrmUIEvent together
    ''' with the control and event names. The server side can therefore tell which control raised
    ''' which event.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            Call FnAssignToDataset()
            Dim dtNow As DateTime = Now
            Call FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim StrError() As String
            ' CtlName and EventName are passed exactly as received; their format is left to the
            ' callee.
            StrError = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString((StrError(1)), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = StrError(0)
            Call FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Unlike the other three entry points, this one does not call FnAssignToDataset. The request
    ''' XML is built from ColnEntVar and dsFlds as they already stand, with only evDateTime
    ''' refreshed.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Try
            Dim dtNow As DateTime = Now
            Call FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim StrError() As String
            ' FnInitPage uses the same two-element reply contract as FnSetToDB: element 1 holds
            ' the reply XML and element 0 the result.
            StrError = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString((StrError(1)), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = StrError(0)
            Call FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Splits Value on "|" and works in one of two modes. With a function name it returns a script
    ''' string: for "A|B" and "FnExecuteTasks" it returns FnExecuteTasks('A');FnExecuteTasks('B');
    ''' in task order. With an empty name it runs each task on the server and returns Nothing,
    ''' because StrCode is never assigned.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim StrCode As String
            Dim StrValueArry() As String
            Dim intArLoop As Integer
            Dim intArCount As Integer
            ' A Value without "|" yields a one-element array, so a single task still gets one
            ' call. An empty Value yields one empty element.
            StrValueArry = Split(Value, "|")
            intArCount = StrValueArry.Length - 1
            For intArLoop = 0 To intArCount
                ' FnName is checked for each part, but it cannot change inside the loop, so every
                ' part follows the same branch.
                If Not (FnName = "") Then
                    StrCode = StrCode & FnName & "('" & StrValueArry(intArLoop) & "');"
                Else
                    ' Parts that match no case in FnExeCuteServerTasks do nothing there, so an
                    ' unknown task name is skipped on the server side.
                    Call FnExeCuteServerTasks(StrValueArry(intArLoop))
                End If
            Next intArLoop
            Return StrCode
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Acts only when evTaskName is non-empty. It first registers the client calls for each task
    ''' and then runs the server side of the same tasks. IsFromPB only chooses the startup-script
    ''' key.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        '09.05.2022 THIS FUNC always call from ON_Submit fn event of UI Page
        Dim StrFnName As String
        Try
            ' The task list is kept in ViewState, so it travels with the page across the postback.
            ' It is then converted to a string for both passes below.
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")  '"NMDPAONINTDIVN|NMDPAOYINTDIVN"
            ' ViewState returns Object; a missing entry compares equal to "" here, so Nothing also
            ' skips all task handling.
            If ViewState("ScrTaskName") <> "" Then
                StrFnName = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(CStr(ViewState("ScrTaskName")), "FnExecuteTasks") & "</SCRIPT>"
                If IsFromPB = False Then
                    ' RegisterStartupScript keeps the first script registered under a key for a
                    ' request and ignores later ones with the same key. Using two different keys
                    ' lets a call with IsFromPB set add its script next to a normal call in the
                    ' same request.
                    Me.RegisterStartupScript("ExecuteTask", StrFnName)
                Else
                    Me.RegisterStartupScript("DefaultExecuteTask", StrFnName)
                End If
                ' The second pass, with an empty function name, runs the server tasks. It comes
                ' after the script text has been built from the same list.
                Call FnSplitTaskGrp(CStr(ViewState("ScrTaskName")), "")
                ' Called only when a task list exists, after the server tasks have run.
                Call AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns a constant XML document. Each Table pairs a PageCtlName with its PageCtlCaption.
    ''' Some captions differ from the control name: for example, BalanceDays is shown as Moratorium
    ''' Days and OpeningDt as First Disb Date. Others simply repeat the name. The result never
    ''' depends on field data.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        Try
            FnXMLforCaption = "<DETAIL>  <Table>    <PageCtlName>AccountInformation</PageCtlName>    <PageCtlCaption>AccountInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AcctCharge</PageCtlName>    <PageCtlCaption>AcctCharge</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AcctID</PageCtlName>    <PageCtlCaption>Account ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AcctLevelAdd</PageCtlName>    <PageCtlCaption>Account Level Address</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ADDRESS</PageCtlName>    <PageCtlCaption>Address</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AddressHdn</PageCtlName>    <PageCtlCaption>AddressHdn</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AddressRdOnly</PageCtlName>    <PageCtlCaption>AddressRdOnly</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AlterAcctID</PageCtlName>    <PageCtlCaption>Alternative Account ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AppliedAmt</PageCtlName>    <PageCtlCaption>Applied Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AppRegNo</PageCtlName>    <PageCtlCaption>Application Register Number</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BalanceDays</PageCtlName>    <PageCtlCaption>Moratorium Days</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BrID</PageCtlName>    <PageCtlCaption>Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BrID_FK</PageCtlName>    <PageCtlCaption>BrID_FK</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BusnsDate</PageCtlName>    <PageCtlCaption>Business Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ChargeId</PageCtlName>    <PageCtlCaption>A/C Charge</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CusBrID</PageCtlName>    <PageCtlCaption>Customer Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CusID</PageCtlName>    <PageCtlCaption>Customer/Folio NO</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CusID_FK</PageCtlName>    <PageCtlCaption>CusID_FK</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CustomerInformation</PageCtlName>    <PageCtlCaption>CustomerInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CyID</PageCtlName>    <PageCtlCaption>Currency</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DefaulterList</PageCtlName>    <PageCtlCaption>Defaulter List</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DOB</PageCtlName>    <PageCtlCaption>Date of Birth</PageCtlCaption>  </Table>  <Table>    <PageCtlName>EFI</PageCtlName>    <PageCtlCaption>EFI</PageCtlCaption>  </Table>  <Table>    <PageCtlName>EmpDgnCd</PageCtlName>    <PageCtlCaption>Designation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ExpiryDt</PageCtlName>    <PageCtlCaption>Date of Expiry</PageCtlCaption>  </Table>  <Table>    <PageCtlName>FirstMonInst</PageCtlName>    <PageCtlCaption>First Month Installment Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>GroupID</PageCtlName>    <PageCtlCaption>GroupID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>HdnRepaySch</PageCtlName>    <PageCtlCaption>HdnRepaySch</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Initial</PageCtlName>    <PageCtlCaption>Initial</PageCtlCaption>  </Table>  <Table>    <PageCtlName>InstallmentAmount</PageCtlName>    <PageCtlCaption>Principal Repayment Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>InterestInformation</PageCtlName>    <PageCtlCaption>InterestInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>InterestParameter</PageCtlName>    <PageCtlCaption>Interest Parameter</PageCtlCaption>  </Table>  <Table>    <PageCtlName>InterestRate</PageCtlName>    <PageCtlCaption>Rate of Interest</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntParam</PageCtlName>    <PageCtlCaption>IntParam</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntVariance</PageCtlName>    <PageCtlCaption>Interest Variance</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntVarRate</PageCtlName>    <PageCtlCaption>Interest Variance Rate</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntVarTemp</PageCtlName>    <PageCtlCaption>IntVarTemp</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntVarTmp</PageCtlName>    <PageCtlCaption>IntVarTmp</PageCtlCaption>  </Table>  <Table>    <PageCtlName>LnAmt</PageCtlName>    <PageCtlCaption>Loan Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>LoanInformation</PageCtlName>    <PageCtlCaption>LoanInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>LSONO</PageCtlName>    <PageCtlCaption>LSO NO</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemFatHusFName</PageCtlName>    <PageCtlCaption>Account Father / Husband First Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemFatHusLName</PageCtlName>    <PageCtlCaption>SurName</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemFatHusMName</PageCtlName>    <PageCtlCaption>Account Father / Husband Middle Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemFName</PageCtlName>    <PageCtlCaption>Account First Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemId</PageCtlName>    <PageCtlCaption>Member ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemLName</PageCtlName>    <PageCtlCaption>Account Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemMName</PageCtlName>    <PageCtlCaption>Account Middle Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MnuID</PageCtlName>    <PageCtlCaption>MnuID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MoratoriumMonth</PageCtlName>    <PageCtlCaption>Moratorium Months</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OpeningDt</PageCtlName>    <PageCtlCaption>First Disb Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OprBrID</PageCtlName>    <PageCtlCaption>Operation Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Param</PageCtlName>    <PageCtlCaption>Param</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ParamValue</PageCtlName>    <PageCtlCaption>ParamValue</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>Secured Loan</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PrdID</PageCtlName>    <PageCtlCaption>Product ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PrdID_FK</PageCtlName>    <PageCtlCaption>PrdID_FK</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ProcessingDt</PageCtlName>    <PageCtlCaption>Processing Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PurpofLn</PageCtlName>    <PageCtlCaption>Purpose of Loan</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RemarkInformation</PageCtlName>    <PageCtlCaption>RemarkInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Remarks</PageCtlName>    <PageCtlCaption>Remarks</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RepaymentCalc</PageCtlName>    <PageCtlCaption>Repayment Calculation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RepaymentInformation</PageCtlName>    <PageCtlCaption>RepaymentInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RepaymentSch</PageCtlName>    <PageCtlCaption>Repayment Schedule</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RepayStDt</PageCtlName>    <PageCtlCaption>Prin. Repay St. Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RepayTemp</PageCtlName>    <PageCtlCaption>RepayTemp</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RestMonthInst</PageCtlName>    <PageCtlCaption>Rest Month Installment Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ROI</PageCtlName>    <PageCtlCaption>ROI</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SanctionAmt</PageCtlName>    <PageCtlCaption>Sanction Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SanctionBy</PageCtlName>    <PageCtlCaption>Sanction Officer</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SanctionDt</PageCtlName>    <PageCtlCaption>Date of  Sanction</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SanctnAuth</PageCtlName>    <PageCtlCaption>Sanction Authority</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ScrMVal</PageCtlName>    <PageCtlCaption>ScrMVal</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SectorCode</PageCtlName>    <PageCtlCaption>Sector </PageCtlCaption>  </Table>  <Table>    <PageCtlName>SplRateID</PageCtlName>    <PageCtlCaption>Special Rate</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SurType</PageCtlName>    <PageCtlCaption>SurType</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Tag</PageCtlName>    <PageCtlCaption>Tag</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TenureDays</PageCtlName>    <PageCtlCaption>Period In Days</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TenureMonths</PageCtlName>    <PageCtlCaption>Period In Months</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TenureYears</PageCtlName>    <PageCtlCaption>Tenure Years</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Title</PageCtlName>    <PageCtlCaption>Title</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TotEligibleAmt</PageCtlName>    <PageCtlCaption>Loan Eligible Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ValueDt</PageCtlName>    <PageCtlCaption>Value Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>WhetherRepatriate</PageCtlName>    <PageCtlCaption>Whether Repatriate</PageCtlCaption>  </Table></DETAIL>"
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Maps each of eight task names to three FnCtlSpecTasks calls on the same controls:
    ''' CBOIntVariance, CBOSplRateID and CKLChargeId. Names ending in DIVN call them in that order,
    ''' and names ending in DIVY call them in reverse. Any other name matches no case and does
    ''' nothing. The function never assigns a return value, so it returns Nothing.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String) As Object
        Try
            Select Case TaskName
                ' For example, NMDPAONINTDIVN handles CBOIntVariance first and CKLChargeId last.
                ' NMDPAONINTDIVY, below, reverses that order.
                Case "NMDPAONINTDIVN"
                    Call FnCtlSpecTasks("CBOIntVariance")
                    Call FnCtlSpecTasks("CBOSplRateID")
                    Call FnCtlSpecTasks("CKLChargeId")
                Case "NMDPAONINTDIVY"
                    Call FnCtlSpecTasks("CKLChargeId")
                    Call FnCtlSpecTasks("CBOSplRateID")
                    Call FnCtlSpecTasks("CBOIntVariance")
                Case "NMDPAOYINTDIVN"
                    Call FnCtlSpecTasks("CBOIntVariance")
                    Call FnCtlSpecTasks("CBOSplRateID")
                    Call FnCtlSpecTasks("CKLChargeId")
                Case "NMDPAOYINTDIVY"
                    Call FnCtlSpecTasks("CKLChargeId")
                    Call FnCtlSpecTasks("CBOSplRateID")
                    Call FnCtlSpecTasks("CBOIntVariance")
                ' The VUH names repeat the NMD pattern exactly: the same three controls in the
                ' same order for the matching DIVN or DIVY ending.
                Case "VUHPAONINTDIVN"
                    Call FnCtlSpecTasks("CBOIntVariance")
                    Call FnCtlSpecTasks("CBOSplRateID")
                    Call FnCtlSpecTasks("CKLChargeId")
                Case "VUHPAONINTDIVY"
                    Call FnCtlSpecTasks("CKLChargeId")
                    Call FnCtlSpecTasks("CBOSplRateID")
                    Call FnCtlSpecTasks("CBOIntVariance")
                Case "VUHPAOYINTDIVN"
                    Call FnCtlSpecTasks("CBOIntVariance")
                    Call FnCtlSpecTasks("CBOSplRateID")
                    Call FnCtlSpecTasks("CKLChargeId")
                Case "VUHPAOYINTDIVY"
                    Call FnCtlSpecTasks("CKLChargeId")
                    Call FnCtlSpecTasks("CBOSplRateID")
                    Call FnCtlSpecTasks("CBOIntVariance")
            End Select
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Handles MULRemark's TextChanged event with an empty body, so the event triggers no server
    ''' work on this page.
    ''' </summary>
    Protected Sub MulRemark_TextChanged(sender As Object, e As EventArgs) Handles MULRemark.TextChanged

    End Sub
End Class
