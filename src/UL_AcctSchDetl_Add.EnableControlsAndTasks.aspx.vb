' Moves page data between the web controls, the dataset dsFlds and the back-end manager objOMan,
' and turns the task names the back end returns into browser script. The save, print, UI-event and
' page-init calls share one round trip. Each one copies the controls into dsFlds (except page
' init) and stamps evDateTime. It then serializes dsFlds with ColnEntVar through objXmlMsg, sends
' the XML, reads element 1 of the reply back through objXmlMsg, and returns element 0 as the
' status, where "-1" lets the caller carry on. Every round trip ends in FnExecuteTask, which reads
' evTaskName and registers one startup script calling FnExecuteTasks for each task.
' FnShowNonKeyFlds switches the form between key entry and detail entry by enabling one group and
' disabling the other.
Imports WELNONOFRW.FRW.TTErrorHandler

Partial Public Class UL_AcctSchDetl_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Resets row 0 of every table the page uses; numeric columns go back to 0.
    ''' </summary>
    Public Function FnClearDataset()
        Try
            Dim TblName As String
            Dim Col As Data.DataColumn
            ' Six tables are visited in this fixed order. A table with no rows first gets a blank
            ' one, so the Rows(0) writes below always have a row to work on.
            For Each TblName In New String() {"LON_tAcctSchDetl", "TBLCONTROL", "LON_tInstEnt", "LON_tAcctBaln", "TBLCONTROLDEF", "TBLOMTASK"}
                If (dsFlds.Tables(TblName).Rows.Count <= 0) Then
                    Dim drNew As Data.DataRow = dsFlds.Tables(TblName).NewRow
                    dsFlds.Tables(TblName).Rows.Add(drNew)
                End If
                ' TBLOMTASK keeps its row untouched inside the loop and is reset by
                ' ProcClearOMTaskDS once every other table is done.
                If TblName <> "TBLOMTASK" Then
                    For Each Col In dsFlds.Tables(TblName).Columns
                        ' Only columns typed Double get 0. A column of any other type, including
                        ' other numeric types, is set to an empty string.
                        If Col.DataType Is GetType(System.Double) Then
                            dsFlds.Tables(TblName).Rows(0).Item(Col.ColumnName) = 0
                        Else
                            dsFlds.Tables(TblName).Rows(0).Item(Col.ColumnName) = ""
                        End If
                    Next
                End If
            Next
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Switches between key entry and detail entry. Non-key controls take ShwNonKeyflds and key
    ''' controls take its opposite. So True opens the detail fields and locks the key fields, and
    ''' False does the reverse.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            ' On a child page every parent-frame group is disabled whatever the mode, so only this
            ' page's own controls follow ShwNonKeyflds. On a top-level page the parent frame
            ' follows the same split as this page.
            If IsChildPage Then
                FnEnableParentFrmCtls(False)
                FnEnableParentFrmSubCtls(False)
                FnEnableParentFrmKeyCtls(False)
                FnEnableParentFrmSubKeyCtls(False)
            Else
                FnEnableParentFrmCtls(ShwNonKeyflds)
                FnEnableParentFrmSubCtls(ShwNonKeyflds)
                FnEnableParentFrmKeyCtls(Not ShwNonKeyflds)
                FnEnableParentFrmSubKeyCtls(Not ShwNonKeyflds)
            End If

            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not ShwNonKeyflds)
            FnEnableSubKeyCtls(Not ShwNonKeyflds)

            ' Focus follows the group that was just enabled: the first detail control for True,
            ' the first key control for False. Passing IsSetFocus as False changes the enabled
            ' states without moving focus.
            If IsSetFocus Then
                If ShwNonKeyflds Then
                    FnFocusToFirstCtl()
                Else
                    FnFocusToFirstKCtl()
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Puts focus on TXTBrID only when it is enabled; otherwise focus stays where it was.
    ''' </summary>
    Public Function FnFocusToFirstKCtl()
        Try
            If IsChildPage Then
                If TXTBrID.Enabled = True Then SetFocus("TXTBrID")
            Else
                If TXTBrID.Enabled = True Then SetFocus("TXTBrID")

            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Saves the current form through FnSetToDB and returns the status string from element 0 of the
    ''' reply. blnAllowOverride is sent with the request.
    ''' </summary>
    Public Function FnExecuteValues()
        Try
            ' The array returned by the back end replaces this one, so its declared size does not
            ' limit what comes back.
            Dim MyReqstVals(1) As String

            ' Controls are copied into dsFlds first, so the XML sent carries what is on screen
            ' rather than the values last loaded.
            FnAssignToDataset() 'To Assign the Data from Page to Dataset
            Dim dtNow As DateTime = Now
            ' The timestamp is the date in Global_asax.DateFormat, then two spaces, then
            ' TimeSpan.ToString of the time of day, so the time part looks like
            ' "14:05:09.1234567".
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            ' The dataset and the entity collection are serialized into one XML request. Any
            ' message raised while building it goes into StrErrMsg.
            MyReqstVals = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' Element 1 of the reply is XML that is passed with dsFlds, ColnEntVar and
            ' StrDetXmlSchema to be read back. Errors returned by the back end land in
            ' StrRtnErrMsg.
            objXmlMsg.FuncGetXMLString(MyReqstVals(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = MyReqstVals(0)
            ' Tasks are handled only after the reply has been read back, so the task names it
            ' carries are the ones scheduled. False registers the script under the "ExecuteTask"
            ' key.
            FnExecuteTask(False) 'to execute the tasks raised from AM/DBMAN
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reports a control event to the back end by control and event name, for example
    ''' ("CBOConPrepay", "SelectedIndexChanged"). Returns its status, where "-1" is the value the
    ''' handlers treat as success.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            Dim MyReqstVals(0) As String
            FnAssignToDataset() 'To Assign the Data from Page to Dataset
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            ' The steps match the save path, but FnCallFrmUIEvent gets the control and event names
            ' and a fixed False instead of blnAllowOverride.
            MyReqstVals = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, False)
            objXmlMsg.FuncGetXMLString(MyReqstVals(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = MyReqstVals(0)
            FnExecuteTask(False) 'to execute the tasks raised from AM/DBMAN
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Asks the back end to initialise the page and returns its status. Unlike the save and event
    ''' paths, the dataset is sent as it stands, without reading the controls into it first.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Try
            Dim MyReqstVals(1) As String
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            MyReqstVals = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), False)
            objXmlMsg.FuncGetXMLString(MyReqstVals(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = MyReqstVals(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Splits a "|"-separated list of task names. With FnName set, it returns one script call per
    ''' task: "T1|T2" with "FnExecuteTasks" gives "FnExecuteTasks('T1');FnExecuteTasks('T2');". With
    ''' FnName empty, it hands each name to FnExeCuteServerTasks and builds no string.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim TaskGrp() As String = Split(Value, "|")
            Dim intTGEIDCnt As Integer
            Dim TGEIDCnt As Integer
            TGEIDCnt = TaskGrp.Length - 1
            ' Every element is visited, including empty ones from doubled or trailing separators,
            ' so "T1||" yields three calls, two of them with an empty name.
            For intTGEIDCnt = 0 To TGEIDCnt
                If FnName <> "" Then
                    FnSplitTaskGrp = FnSplitTaskGrp & FnName & "('" & TaskGrp(intTGEIDCnt) & "');"
                Else
                    FnExeCuteServerTasks((TaskGrp(intTGEIDCnt)))
                End If
            Next intTGEIDCnt
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reads the pending task names from evTaskName and keeps them in ViewState("ScrTaskName").
    ''' When any exist, each task is scheduled twice over: once as browser script and once through
    ''' the server-side pass of FnSplitTaskGrp.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            Dim strScript As String
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            If (ViewState("ScrTaskName") <> "") Then
                strScript = "<SCRIPT language='javascript'>" + FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") + "</SCRIPT>"
                ' The key records the caller: "ExecuteTask" after a back-end round trip,
                ' "DefaultExecuteTask" when IsFromPB is True. A key already registered in this
                ' request keeps its first script, so a second call with the same key adds nothing
                ' to the page.
                If (IsFromPB = False) Then
                    RegisterStartupScript("ExecuteTask", strScript)
                Else
                    RegisterStartupScript("DefaultExecuteTask", strScript)
                End If
                ' The same list is split again with no function name, this time handing each task
                ' to the server-side pass.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                ' The entity collection is passed to AsgnEntColintoStorage only when tasks were
                ' found; with no tasks nothing is stored here.
                AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Returns a fixed XML string with a DETAIL root and one Table element per page control. Each
    ''' element pairs the control name (PageCtlName) with the caption shown for it (PageCtlCaption).
    ''' Nothing in the text depends on the request, so every call returns the same string in the
    ''' order written.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        Try
            FnXMLforCaption = "<DETAIL>" & _
                        "  <Table>" & _
                        "    <PageCtlName>AcctID</PageCtlName>" & _
                        "    <PageCtlCaption>Account ID</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>AcctName</PageCtlName>" & _
                        "    <PageCtlCaption>Account Name</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>BrID</PageCtlName>" & _
                        "    <PageCtlCaption>Branch ID</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>BusnsDate</PageCtlName>" & _
                        "    <PageCtlCaption>Business Date</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>EffDate</PageCtlName>" & _
                        "    <PageCtlCaption>Effect Date</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>EFI</PageCtlName>" & _
                        "    <PageCtlCaption>EFI</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>ExpiryDt</PageCtlName>" & _
                        "    <PageCtlCaption>Current Expiry Date</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>ExtendAmt</PageCtlName>" & _
                        "    <PageCtlCaption>Extended Amount</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>ExtendedDays</PageCtlName>" & _
                        "    <PageCtlCaption>Extended Days</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>ExtendedMonths</PageCtlName>" & _
                        "    <PageCtlCaption>Extended Months</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>FirstmonInstAmt</PageCtlName>" & _
                        "    <PageCtlCaption>First Month Installment Amount</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>InterestInformation</PageCtlName>" & _
                        "    <PageCtlCaption>InterestInformation</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>IntParam</PageCtlName>" & _
                        "    <PageCtlCaption>IntParam</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>IntVariance</PageCtlName>" & _
                        "    <PageCtlCaption>Interest Variance</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>IntVarRate</PageCtlName>" & _
                        "    <PageCtlCaption>Interst Variance Rate</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>LnAmt</PageCtlName>" & _
                        "    <PageCtlCaption>Loan Amount</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>OpeningDt</PageCtlName>" & _
                        "    <PageCtlCaption>Loan Date</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>OprBrID</PageCtlName>" & _
                        "    <PageCtlCaption>OprBrID</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>PGCaption</PageCtlName>" & _
                        "    <PageCtlCaption>Loan Rephasement</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>PrdID</PageCtlName>" & _
                        "    <PageCtlCaption>Product ID</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>PreviousRevisedDate</PageCtlName>" & _
                        "    <PageCtlCaption>Previous Revised Date</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>PrinRepayamt</PageCtlName>" & _
                        "    <PageCtlCaption>Principal Repayment Amount</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>PurPose</PageCtlName>" & _
                        "    <PageCtlCaption>PurPose</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>RateofInterest</PageCtlName>" & _
                        "    <PageCtlCaption>Rate of Interest</PageCtlCaption>" & _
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
                        "    <PageCtlName>RepayCalc</PageCtlName>" & _
                        "    <PageCtlCaption>Repayment Calculation</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>RepaymentCalc</PageCtlName>" & _
                        "    <PageCtlCaption>RepaymentCalc</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>RepaymentInformation</PageCtlName>" & _
                        "    <PageCtlCaption>RepaymentInformation</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>RepaySch</PageCtlName>" & _
                        "    <PageCtlCaption>RepaySch</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>RepayTemp</PageCtlName>" & _
                        "    <PageCtlCaption>RepayTemp</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>RepSch</PageCtlName>" & _
                        "    <PageCtlCaption>Repayment Schedule</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>RestMonInstAmt</PageCtlName>" & _
                        "    <PageCtlCaption>Rest Month Installment Amount</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>RevDate</PageCtlName>" & _
                        "    <PageCtlCaption>Revised Date</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>RevDays</PageCtlName>" & _
                        "    <PageCtlCaption>Revised Days</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>RevExpDate</PageCtlName>" & _
                        "    <PageCtlCaption>Revised Expiry Date</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>RevID</PageCtlName>" & _
                        "    <PageCtlCaption>Revision ID</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>RevIntVariance</PageCtlName>" & _
                        "    <PageCtlCaption>Revised Interest Variance</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>RevIntVarRate</PageCtlName>" & _
                        "    <PageCtlCaption>RevInterestVarRate</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>RevLnAmt</PageCtlName>" & _
                        "    <PageCtlCaption>Revised Loan Amount</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>RevMonths</PageCtlName>" & _
                        "    <PageCtlCaption>Revised Months</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>ROI</PageCtlName>" & _
                        "    <PageCtlCaption>ROI</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>TenureDays</PageCtlName>" & _
                        "    <PageCtlCaption>Tenure Days</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>TenureMonths</PageCtlName>" & _
                        "    <PageCtlCaption>Tenure Months</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>TotOS</PageCtlName>" & _
                        "    <PageCtlCaption>OutStanding Amount</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>Emidt</PageCtlName>" & _
                        "    <PageCtlCaption>EMI Start Date</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>EmiRevision</PageCtlName>" & _
                        "    <PageCtlCaption>Revision With Adv.Collection</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>ReOptn</PageCtlName>" & _
                        "    <PageCtlCaption>Revision Option</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>RevEMi</PageCtlName>" & _
                        "    <PageCtlCaption>Revised Repayment Amount</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>TenureOptn</PageCtlName>" & _
                        "    <PageCtlCaption>Want To</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>TmpRevDays</PageCtlName>" & _
                        "    <PageCtlCaption>Revised Days</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>TmpRevMon</PageCtlName>" & _
                        "    <PageCtlCaption>Revised Months</PageCtlCaption>" & _
                        "  </Table>" & _
                        "</DETAIL>"
        Catch
            Throw
        End Try
    End Function

    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Takes the same round trip as FnExecuteValues, sending through FnSetToDB with
    ''' blnAllowOverride, and returns the status from element 0. FnExecuteTask runs with its default
    ''' IsFromPB of False, so its script goes under the "ExecuteTask" key.
    ''' </summary>
    Public Function FnPrintValues()
        Try
            FnAssignToDataset()
            Dim strResult() As String
            Dim dtNow As DateTime = Now
            ' Here + joins the strings just as & does in the other round trips, so the timestamp
            ' has the same "date  time" form.
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, False)
            strResult = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strResult(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = strResult(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean) As Object
        Return Nothing
    End Function

    Public Function FnEnableSubCtls(ByVal Enabled As Boolean) As Object
        Return Nothing
    End Function

    ''' <summary>
    ''' Handles a new selection in CBOConPrepay. It reports the change to the back end, then either
    ''' shows the returned message or refreshes the form from the reply.
    ''' </summary>
    Private Sub CBOConPrepay_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBOConPrepay.SelectedIndexChanged
        Dim UIEventRet As Object
        Dim SplValueOM As String

        Try
            ' The attribute is only written into the control's rendered markup for the browser; it
            ' plays no part in this server-side handler.
            CBOConPrepay.Attributes.Add("OnSelectedIndexChanged", "fnOnProcessStart();")
            UIEventRet = FnUIEventRtnFuncs("CBOConPrepay", "SelectedIndexChanged")
            ' Any status other than "-1" is a message to show. IsFromEvent is set to
            ' "True#CBOConPrepay", so the text after "#" names the control to return focus to once
            ' the message is answered. The handler then leaves before the focus and script steps
            ' below.
            If UIEventRet <> "-1" Then
                Me.ViewState("IsFromEvent") = "True#CBOConPrepay"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            Else
                ' On success the controls are refilled from the dataset the back end returned, and
                ' the session values it supplied are applied after that.
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()
            End If
            ' evOMSplValue, when not empty, is script text from the back end. It is registered as
            ' it is under this control's key.
            If Not Me.FnRtnColValue("evOMSplValue") = "" Then
                SplValueOM = Me.FnRtnColValue("evOMSplValue")
                RegisterStartupScript("CBOConPrepay", SplValueOM)
            End If
            ' Focus goes back to the combo only on the success path; the message path has already
            ' exited.
            SetFocus("CBOConPrepay")
        Catch ex As Exception
            ' Any exception is published, then turned into a message in the user's language and
            ' stored in Session("TTErrMsg"). The user is then redirected to the shared error page.
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err().Number, Err().Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

End Class
