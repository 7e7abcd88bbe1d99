' Keeps an EMI calculator page's controls in step with the shared dataset dsFlds, so the page can
' send its state to the objOMan service and show what comes back. FnAssignToDataset copies labels,
' the result grid's serialized state and hidden fields into row 0 of TBLCONTROL and TBLCONTROLDEF.
' FnRetriveFromDs copies them back, and FnClearDataset blanks them. FnExecuteValues and
' FnUIEventRtnFuncs first write the controls into dsFlds, then stamp evDateTime, post the
' serialized dataset, load the reply into dsFlds and run the returned task group through
' FnExecuteTask. FnShowNonKeyFlds switches the page between editing key fields and editing non-key
' fields.
Imports WELNONOFRW.FRW
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Partial Public Class UL_EMICalculator_MW_Add
    Inherits System.Web.UI.Page
#Region "UI Variables"
#End Region
    ''' <summary>
    ''' Copies the page controls into the dataset and must run before dsFlds is serialized; both
    ''' server-calling methods below call it first for that reason.
    ''' </summary>
    Public Function FnAssignToDataset() As Object
        Try
            ' Each table holds its values in a single row 0, so an empty table gets a blank row
            ' first; without it, Rows(0) would throw an IndexOutOfRangeException.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim _dRowControl As DataRow
                _dRowControl = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(_dRowControl)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("LoanAmount") = LBLLoanAmount.Text
                .Item("RateofInterest") = LBLRateofInterest.Text
                .Item("DurMon") = LBLDurMon.Text
                .Item("DurDay") = LBLDurDay.Text
                .Item("Frequency") = LBLFrequency.Text

                ' The grid is stored as four columns (grid XML, totals XML, deleted rows, record
                ' count), which FnRetriveFromDs writes back through the same four members.
                .Item("ShowResult_GrdXml") = GRDShowResult.GetGridXml()
                .Item("ShowResult_TotXml") = GRDShowResult.GetTotXml()
                .Item("ShowResult_DelRows") = GRDShowResult.GetDelRows()
                .Item("ShowResult_GridRecCnt") = GRDShowResult.GetRecCnt()

                ' Result figures travel in hidden fields rather than visible controls, so they
                ' survive the round trip with the dataset.
                .Item("Date") = HDNDate.Value
                .Item("EMI") = HDNEMI.Value
                .Item("PrincipalDemand") = HDNPrincipalDemand.Value
                .Item("InterestDemand") = HDNInterestDemand.Value
                .Item("Balance") = HDNBalance.Value

                .Item("DurYr") = HDNDurYr.Value

            End With

            ' TBLCONTROLDEF holds only the HDU_PK_ID record key, kept apart from the editable
            ' values in TBLCONTROL.
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim _dRowControl As DataRow
                _dRowControl = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(_dRowControl)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value
            End With

            ' TBLOMTASK gets the same one-row guarantee before ProcClearOMTaskDS works on it.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim _dRowOMTask As DataRow
                _dRowOMTask = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(_dRowOMTask)
            End If
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Reverse of FnAssignToDataset: it reads row 0 of each table back into the controls, column
    ''' for column, creating an empty row first when a table has none.
    ''' </summary>
    Public Function FnRetriveFromDs() As Object
        Try
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim _dRowControl As DataRow
                _dRowControl = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(_dRowControl)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                ' Every value passes through FnChkDBNull with a target type name, so a column left
                ' as DBNull in a freshly added row does not go straight into a control property.
                LBLLoanAmount.Text = FnChkDBNull(.Item("LoanAmount"), "String")
                LBLRateofInterest.Text = FnChkDBNull(.Item("RateofInterest"), "String")
                LBLDurMon.Text = FnChkDBNull(.Item("DurMon"), "String")
                LBLDurDay.Text = FnChkDBNull(.Item("DurDay"), "String")
                LBLFrequency.Text = FnChkDBNull(.Item("Frequency"), "String")


                GRDShowResult.GetGridXml = FnChkDBNull(.Item("ShowResult_GrdXml"), "String")
                GRDShowResult.GetTotXml = FnChkDBNull(.Item("ShowResult_TotXml"), "String")
                GRDShowResult.GetDelRows = FnChkDBNull(.Item("ShowResult_DelRows"), "String")
                ' The record count is the only grid value read as Int32, which matches the 0 that
                ' FnClearDataset stores for it.
                GRDShowResult.GetRecCnt = FnChkDBNull(.Item("ShowResult_GridRecCnt"), "Int32")

                HDNDate.Value = FnChkDBNull(.Item("Date"), "String")
                HDNEMI.Value = FnChkDBNull(.Item("EMI"), "String")
                HDNPrincipalDemand.Value = FnChkDBNull(.Item("PrincipalDemand"), "String")
                HDNInterestDemand.Value = FnChkDBNull(.Item("InterestDemand"), "String")
                HDNBalance.Value = FnChkDBNull(.Item("Balance"), "String")

                HDNDurYr.Value = FnChkDBNull(.Item("DurYr"), "String")

            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim _dRowSystem As DataRow
                _dRowSystem = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(_dRowSystem)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim _dRowOMTask As DataRow
                _dRowOMTask = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(_dRowOMTask)
            End If
            ' FnGetOMTaskGroup runs only after TBLOMTASK is sure to have a row.
            FnGetOMTaskGroup(dsFlds)
        Catch
            Throw
        End Try
    End Function
    Public Function FnClearParentFrmCtls()

        Try
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Clears only the non-key controls (durations, grid, hidden results and record key); the loan
    ''' amount, rate and frequency labels are cleared separately by FnClearKeyCtls.
    ''' </summary>
    Public Function FnClearCtls()
        Try


            LBLDurMon.Text = ""
            LBLDurDay.Text = ""

            GRDShowResult.ClearGrid()
            HDNDate.Value = ""
            HDNEMI.Value = ""
            HDNPrincipalDemand.Value = ""
            HDNInterestDemand.Value = ""
            HDNBalance.Value = ""

            HDNDurYr.Value = ""

            HDN_HDU_PK_ID.Value = ""

        Catch
            Throw
        End Try
    End Function
    Public Function FnClearParentFrmKeyCtls()


        Try
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The key controls here are the same three labels that FnEnableKeyCtls switches, so clearing
    ''' and enabling stay split along the same line.
    ''' </summary>
    Public Function FnClearKeyCtls()
        Try


            LBLLoanAmount.Text = ""
            LBLRateofInterest.Text = ""
            LBLFrequency.Text = ""

        Catch
            Throw
        End Try
    End Function
    Public Function FnFocusToFirstCtl()
        Try
            If IsChildPage = True Then
            Else
            End If


        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)


        Try
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Enables or disables the non-key controls; the grid is also switched by FnEnableBtnCtls.
    ''' </summary>
    Public Function FnEnableCtls(ByVal Enabled As Boolean)
        Try


            LBLDurMon.Enabled = Enabled
            LBLDurDay.Enabled = Enabled

            GRDShowResult.Enabled = Enabled

        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)


        Try
        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try

            GRDShowResult.Enabled = Enabled

        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)


        Try
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Called with the opposite flag to FnEnableCtls by FnShowNonKeyFlds, so key labels and non-key
    ''' controls are never both enabled through that path.
    ''' </summary>
    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)

        Try
            LBLLoanAmount.Enabled = Enabled
            LBLRateofInterest.Enabled = Enabled
            LBLFrequency.Enabled = Enabled


        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)


        Try
        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)


        Try
        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Only when SetXml is True does it copy the named column from row 0 of the named table into
    ''' Hdnxml; with False nothing changes.
    ''' </summary>
    Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If SetXml Then
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0).Item(CtlName)
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Resets row 0 of each table to empty values instead of removing rows, so later reads still
    ''' find row 0.
    ''' </summary>
    Public Function FnClearDataset() As Object
        Try
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim _dRowControl As DataRow
                _dRowControl = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(_dRowControl)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("LoanAmount") = ""
                .Item("RateofInterest") = ""
                .Item("DurMon") = ""
                .Item("DurDay") = ""
                .Item("Frequency") = ""

                .Item("ShowResult_GrdXml") = ""
                .Item("ShowResult_TotXml") = ""
                .Item("ShowResult_DelRows") = ""
                ' Stored as 0 rather than an empty string because FnRetriveFromDs reads this
                ' column as Int32.
                .Item("ShowResult_GridRecCnt") = 0

                .Item("Date") = ""
                .Item("EMI") = ""
                .Item("PrincipalDemand") = ""
                .Item("InterestDemand") = ""
                .Item("Balance") = ""
                ' Close is blanked here even though the assign and retrieve pair never write or
                ' read it.
                .Item("Close") = ""

                .Item("DurYr") = ""

            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim _dRowControl As DataRow
                _dRowControl = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(_dRowControl)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
            End With
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim _dRowOMTask As DataRow
                _dRowOMTask = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(_dRowOMTask)
            End If
            ProcClearOMTaskDS(dsFlds)


        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' With ShwNonKeyflds True, non-key controls are enabled and key controls disabled; with False,
    ''' the reverse.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            ' On a child page every parent-frame control is disabled whatever the flag; otherwise
            ' the parent frame follows the same split as this page.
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
            ' Focus goes to the first control of whichever group was just enabled, and only when
            ' IsSetFocus is True.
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
    Public Function FnFocusToFirstKCtl()
        Try
            If IsChildPage Then
            Else

            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns element 0 of the service reply and loads element 1 back into dsFlds, so controls
    ''' must be refreshed from the dataset afterwards to show server changes.
    ''' </summary>
    Public Function FnExecuteValues()
        Dim strXmlReturn() As String
        Try
            Call FnAssignToDataset()
            Dim dtNow As DateTime = Now
            ' The timestamp is the date in Global_asax.DateFormat, two spaces, then the TimeSpan
            ' text, e.g. 14:05:09.1234567 when fractional seconds are present.
            Call FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            ' objXmlMsg serializes the whole dataset with ColnEntVar, and blnAllowOverride is
            ' passed through to the save.
            strXmlReturn = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' The reply XML overwrites dsFlds, so any task name it sets is what FnExecuteTask
            ' reads next.
            Call objXmlMsg.FuncGetXMLString(strXmlReturn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = strXmlReturn(0)
            Call FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Same sequence as FnExecuteValues, but the service is told which control and event fired
    ''' through CtlName and EventName.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Dim strXmlReturn() As String
        Try
            Call FnAssignToDataset()
            Dim dtNow As DateTime = Now
            Call FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            strXmlReturn = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(strXmlReturn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = strXmlReturn(0)
            Call FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Runs on page start without writing controls to the dataset or calling the service; it only
    ''' stamps the time and runs any pending task group.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Dim strXmlReturn() As String
        Try

            Dim dtNow As DateTime = Now
            Call FnChangeColValues("evDateTime", Format(dtNow.Date(), Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            Call FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' With a function name it returns a chain of JavaScript calls; with an empty name it passes
    ''' each task to FnExeCuteServerTasks and returns nothing built.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            'for each task in grp
            Dim intCnt As Integer
            Dim strArrCtls() As String
            ' Tasks are pipe-separated, e.g. "A|B" splits into "A" and "B"; an empty value still
            ' gives one empty element.
            strArrCtls = Split(Value, "|")
            For intCnt = 0 To strArrCtls.Length - 1
                ' For "A|B" and FnName "FnExecuteTasks" the result is
                ' FnExecuteTasks('A');FnExecuteTasks('B');, built up in the function's return
                ' value starting from empty.
                If FnName <> "" Then
                    FnSplitTaskGrp = FnSplitTaskGrp & FnName & "('" & strArrCtls(intCnt) & "');"
                Else
                    Call FnExeCuteServerTasks(strArrCtls(intCnt))
                End If
            Next
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Reads the task group from the evTaskName column and runs it on both client and server; a
    ''' missing or empty name skips both.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            ' Kept in ViewState so the task name is carried with the page across postbacks.
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            If ViewState("ScrTaskName") <> "" Then
                Dim ScrScript As String
                ' Task names are placed inside single quotes unescaped, so a name containing a
                ' quote would break the generated script.
                ScrScript = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                ' Two registration keys let a postback-triggered run and a normal run each
                ' register a script in the same request, since one key registers only once.
                If IsFromPB = False Then
                    RegisterStartupScript("ExecuteTask", ScrScript)
                Else
                    RegisterStartupScript("DefaultExecuteTask", ScrScript)
                End If
                ' The server-side pass runs after the client script is registered, splitting the
                ' same value again with no function name.
                Call FnSplitTaskGrp(ViewState("ScrTaskName"), "")
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns fixed XML in which each Table element pairs a control name with its display caption,
    ''' including PGCaption for the page title and StartDate.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        Try
            FnXMLforCaption = "<DETAIL>  <Table>    <PageCtlName>Balance</PageCtlName>    <PageCtlCaption>Balance</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Close</PageCtlName>    <PageCtlCaption>Close</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Date</PageCtlName>    <PageCtlCaption>Repayment Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DurDay</PageCtlName>    <PageCtlCaption>Duration Day</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DurMon</PageCtlName>    <PageCtlCaption>Duration Month</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DurYr</PageCtlName>    <PageCtlCaption>Duration Year</PageCtlCaption>  </Table>  <Table>    <PageCtlName>EMI</PageCtlName>    <PageCtlCaption>EMI</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Frequency</PageCtlName>    <PageCtlCaption>Frequency</PageCtlCaption>  </Table>  <Table>    <PageCtlName>InterestDemand</PageCtlName>    <PageCtlCaption>Interest Demand</PageCtlCaption>  </Table>  <Table>    <PageCtlName>LoanAmount</PageCtlName>    <PageCtlCaption>Loan Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>Repayment List</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PrincipalDemand</PageCtlName>    <PageCtlCaption>Principal Demand</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RateofInterest</PageCtlName>    <PageCtlCaption>Rate of Interest</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ShowResult</PageCtlName>    <PageCtlCaption>Show Result</PageCtlCaption>  </Table>  <Table>    <PageCtlName>StartDate</PageCtlName>    <PageCtlCaption>Repayment Start Date</PageCtlCaption>  </Table></DETAIL>"
        Catch
            Throw
        End Try
    End Function
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
    End Function
    ''' <summary>
    ''' Does work only on a child page, where it splits the session's PrntIDs value on pipe
    ''' characters into a zero-based array.
    ''' </summary>
    Private Function FnAsgnPrntValToOMProp()
        Try
            If IsChildPage = True Then
                Dim intcount As Integer
                Dim arrparntid() As String
                arrparntid = FnSplit(Session("PrntIDs"), "|")

                For intcount = 0 To arrparntid.Length - 1


                Next
            End If


        Catch
            Throw
        End Try
    End Function




End Class
