' Drives the loan-mortgage entry page's field states and its round trips to the server through
' objOMan. FnShowNonKeyFlds switches the page between key entry (branch, product and account boxes
' with their find buttons) and detail entry (deed, mortgage, encumbrance and registration fields),
' always giving the page's own two groups opposite states. FnClearCtls resets the screen and
' FnClearDataset resets the shared dataset dsFlds, leaving a row at index 0 in each table because
' later reads such as FnGetOrSetAddDet go straight to Rows(0). FnExecuteValues, FnPrintValues,
' FnUIEventRtnFuncs and FnPageInitFuncs each stamp evDateTime, send dsFlds as XML, hand the reply
' back to objXmlMsg together with dsFlds, and finish with FnExecuteTask, which turns the returned
' evTaskName list into browser script and server tasks.
Partial Public Class UL_LoanMort_Add
    Inherits System.Web.UI.Page

#Region "Generic Functions"

    ''' <summary>
    ''' Blanks the detail inputs and hidden fields on screen, and clears the selection in both
    ''' drop-downs; the matching dataset columns are blanked separately by FnClearDataset, so a full
    ''' reset calls both.
    ''' </summary>
    Public Function FnClearCtls()
        Try
            HDNBrID_FK.Value = ""
            HDNPrdID_FK.Value = ""
            HDNCusID_FK.Value = ""
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""
            TTDDODeedDt.Text = ""
            TTDDOCDt.Text = ""
            TTDDOMDt.Text = ""
            TTDDOMDt1.Text = ""
            TTDDOMDt2.Text = ""
            TTDDOMDt3.Text = ""
            TTDEcumFrmDt.Text = ""
            TTDEcumToDt.Text = ""
            TTDFurEcumFrmDt.Text = ""
            TTDFurEcumToDt.Text = ""
            TXTPincode.Text = ""
            TXTDocType.Text = ""
            TXTSubReg.Text = ""
            TTNDocNum.Text = ""
            CBOMortBy.ClearSelection()
            TXTDistrict.Text = ""
            TXTTaluka.Text = ""
            TTDEPORIGI.Text = ""
            TTDTPERFECT.Text = ""
            CBOBorrower.ClearSelection()
            TXTDOCNO.Text = ""
            TTDTDOC.Text = ""
            TXTSubregoffice.Text = ""
            TTLSTDT.Text = ""
            TTDECFRMDT.Text = ""
            TTDECTODT.Text = ""
            TTDRECPT.Text = ""

        Catch ex As Exception
            ' A bare Throw rethrows the same exception with its stack trace intact; the other
            ' members of this class use the same pattern.
            Throw
        End Try
    End Function
    Function FnClearParentFrmKeyCtls()
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Clears only the product and account boxes and their D-prefixed partners; TXTBrID keeps its
    ''' value.
    ''' </summary>
    Function FnClearKeyCtls()
        Try
            DTXTAcctID.Text = ""
            TXTAcctID.Text = ""
            DTXTPrdID.Text = ""
            TXTPrdID.Text = ""
        Catch ex As Exception
            Throw
        End Try
    End Function
    Function FnFocusToFirstCtl()
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function

#Region "enable disable fields"
    Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Sets every detail input to one state; FnShowNonKeyFlds always calls this with the opposite
    ''' value to the one it gives FnEnableKeyCtls.
    ''' </summary>
    Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            TTDDODeedDt.Enabled = Enabled
            TTDDOCDt.Enabled = Enabled
            TTDDOMDt.Enabled = Enabled
            TTDDOMDt1.Enabled = Enabled
            TTDDOMDt2.Enabled = Enabled
            TTDDOMDt3.Enabled = Enabled
            TTDEcumFrmDt.Enabled = Enabled
            TTDEcumToDt.Enabled = Enabled
            TTDFurEcumFrmDt.Enabled = Enabled
            TTDFurEcumToDt.Enabled = Enabled
            TXTPincode.Enabled = Enabled
            TXTDocType.Enabled = Enabled
            TXTSubReg.Enabled = Enabled
            TTNDocNum.Enabled = Enabled
            CBOMortBy.Enabled = Enabled
            TXTDistrict.Enabled = Enabled
            TXTTaluka.Enabled = Enabled
            TXTPincode.Enabled = Enabled
            TXTDOCNO.Enabled = Enabled
            TXTSubregoffice.Enabled = Enabled
            CBOBorrower.Enabled = Enabled
            TTDTPERFECT.Enabled = Enabled
            TTDDOCDt.Enabled = Enabled
            TTDEPORIGI.Enabled = Enabled
            TTLSTDT.Enabled = Enabled
            TTDRECPT.Enabled = Enabled
            TTDECFRMDT.Enabled = Enabled
            TTDECTODT.Enabled = Enabled
        Catch ex As Exception
            Throw
        End Try
    End Function
    Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function
    Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function
    Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The branch, product and account boxes form the key that identifies the record, so they are
    ''' open only while the detail fields are closed.
    ''' </summary>
    Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            TXTBrID.Enabled = Enabled
            TXTPrdID.Enabled = Enabled
            TXTAcctID.Enabled = Enabled
        Catch ex As Exception
            Throw
        End Try
    End Function
    Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sets the state of the two find buttons and swaps their CSS class, for example Enabled =
    ''' False gives Disabled = True with class "finddisabled", so the look matches the state.
    ''' </summary>
    Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
            TTFTXTBrID.Disabled = Not Enabled
            TTFTXTAcctID.Disabled = Not Enabled

            ' Removing the class before adding it leaves exactly one class value, whichever branch
            ' runs.
            TTFTXTBrID.Attributes.Remove("Class")
            TTFTXTAcctID.Attributes.Remove("Class")
            If Enabled = True Then
                TTFTXTBrID.Attributes.Add("Class", "find")
                TTFTXTAcctID.Attributes.Add("Class", "find")
            Else
                TTFTXTBrID.Attributes.Add("Class", "finddisabled")
                TTFTXTAcctID.Attributes.Add("Class", "finddisabled")
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function
    Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Copies column CtlName from row 0 of table TableName into Hdnxml when SetXml is True; with
    ''' False it leaves Hdnxml as it is, and an empty table makes Rows(0) throw.
    ''' </summary>
    Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If SetXml = True Then
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0).Item(CtlName)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Makes sure each of the four tables has a row at index 0 and blanks the listed columns of
    ''' that row; rows after the first are left untouched.
    ''' </summary>
    Function FnClearDataset()
        Try
            Dim rowNew As DataRow
            Dim rowCON As DataRow
            Dim rowCDEF As DataRow
            Dim rowOMTask As DataRow
            ' A new row is added only when the table is empty, so repeated calls never add more
            ' than one row.
            If dsFlds.Tables("LON_tInstEnt").Rows.Count <= 0 Then
                rowNew = dsFlds.Tables("LON_tInstEnt").NewRow
                dsFlds.Tables("LON_tInstEnt").Rows.Add(rowNew)
            End If
            With dsFlds.Tables("LON_tInstEnt").Rows(0)
                .Item("DBrID") = ""
                .Item("BrID") = ""
                .Item("DPrdID") = ""
                .Item("PrdID") = ""
                .Item("DAcctID") = ""
                .Item("AcctID") = ""
                .Item("BrID_FK") = ""
                .Item("PrdID_FK") = ""
                .Item("OprBrID") = ""
            End With
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                rowCON = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(rowCON)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("DODeedDt") = ""
                .Item("DOCDt") = ""
                .Item("DOMDt") = ""
                .Item("DOMDt1") = ""
                .Item("DOMDt2") = ""
                .Item("DOMDt3") = ""
                .Item("EcumFrmDt") = ""
                .Item("EcumToDt") = ""
                .Item("FurEcumFrmDt") = ""
                .Item("FurEcumToDt") = ""
                .Item("Pincode") = ""
                .Item("DocType") = ""
                .Item("SubReg") = ""
                .Item("DocNum") = ""
                .Item("MortBy") = ""
                .Item("District") = ""
                .Item("Taluka") = ""
                .Item("Original") = ""
                .Item("Perfect") = ""
                .Item("Borrower") = ""
                .Item("DocNo") = ""
                .Item("Subregoff") = ""
                .Item("Lstdt") = ""
                .Item("DTDOC") = ""
                .Item("ECFRMDT") = ""
                .Item("ECTODT") = ""
                .Item("RECPT") = ""
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                rowCDEF = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(rowCDEF)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                rowOMTask = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(rowOMTask)
            End If
            ' TBLOMTASK receives only the guaranteed row here, and its contents are then handed to
            ' ProcClearOMTaskDS.
            ProcClearOMTaskDS(dsFlds)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Example: ShwNonKeyflds = True on a page that is not a child page opens the parent-frame and
    ''' local detail controls, closes the key boxes, marks the find buttons "finddisabled" and then
    ''' calls FnFocusToFirstCtl.
    ''' </summary>
    Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            ' On a child page every parent-frame group is closed whatever ShwNonKeyflds says; only
            ' this page's own controls follow the flag.
            If IsChildPage = True Then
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
            If IsSetFocus = True Then
                If ShwNonKeyflds = True Then
                    FnFocusToFirstCtl()
                Else
                    FnFocusToFirstKCtl()
                End If
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' In either branch focus goes to TXTBrID, and only while that box is enabled, so a locked key
    ''' area gets no focus call.
    ''' </summary>
    Function FnFocusToFirstKCtl()
        Try
            If IsChildPage = True Then
                If TXTBrID.Enabled = True Then
                    SetFocus("TXTBrID")
                End If
            Else
                If TXTBrID.Enabled = True Then
                    SetFocus("TXTBrID")
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

#Region "Main Function calls"


    ''' <summary>
    ''' FnAssignToDataset runs first so the dsFlds sent below holds the values currently on screen.
    ''' </summary>
    Function FnExecuteValues()
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            ' The stamp is the date formatted with Global_asax.DateFormat, two spaces, then the
            ' TimeSpan text of the time of day, for example "14:05:09.1234567".
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString(), False)
            Dim arrMsg() As String  'PRB0044597
            ' The reply array must have at least two entries: element 1 is passed back into
            ' objXmlMsg with dsFlds, and element 0 becomes this function's result.
            arrMsg = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = arrMsg(0)
            ' Runs after the reply is read back, so it sees the evTaskName value that the reply
            ' carried into dsFlds.
            FnExecuteTask()
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Follows the same steps as FnExecuteValues, including the call to FnSetToDB.
    ''' </summary>
    Function FnPrintValues()
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString(), False)
            Dim arrMsg() As String  'PRB0044597
            arrMsg = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = arrMsg(0)
            FnExecuteTask()
        Catch ex As Exception
            Throw
        End Try
    End Function


    Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString(), False)
            Dim arrMsg() As String  'PRB0044597
            ' Passes the triggering control's name and event name to objOMan together with the
            ' dataset XML.
            arrMsg = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = arrMsg(0)
            FnExecuteTask()
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Unlike the other three calls it does not call FnAssignToDataset, so dsFlds is sent as it
    ''' already stands.
    ''' </summary>
    Function FnPageInitFuncs() As String
        Try
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString(), False)
            Dim arrMsg() As String  'PRB0044597
            arrMsg = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = arrMsg(0)
            FnExecuteTask()
        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Value is a pipe-separated task list. Example: Value "A|B" with FnName "FnExecuteTasks"
    ''' returns "FnExecuteTasks('A');FnExecuteTasks('B');". With FnName empty, each task is run on
    ''' the server through FnExeCuteServerTasks and no text is built.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim ArrValue() As String
            Dim i, Cnt As Integer
            ArrValue = Split(Value, "|")
            Cnt = ArrValue.Length - 1
            For i = 0 To Cnt
                If FnName <> "" Then
                    ' The result starts as Nothing, which VB concatenation treats as an empty
                    ' string, so the first piece needs no seeding.
                    FnSplitTaskGrp = FnSplitTaskGrp & FnName & "('" & ArrValue(i) & "');"
                Else
                    FnExeCuteServerTasks(ArrValue(i))
                End If
            Next
            Exit Function
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Keeps the task list in ViewState under "ScrTaskName", and when the list is not empty queues
    ''' it to run in the browser, runs it on the server, then calls AsgnEntColintoStorage.
    ''' </summary>
    Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            Me.ViewState("ScrTaskName") = FnRtnColValue("evTaskName")

            If Me.ViewState("ScrTaskName") <> "" Then
                Dim strScript As String = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(Me.ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"

                ' Separate script keys let a postback run and a normal run each register their own
                ' block in the same request, since a second registration under an existing key is
                ' ignored.
                If Not IsFromPB Then
                    RegisterStartupScript("ExecuteTask", strScript)
                Else
                    RegisterStartupScript("DefaultExecuteTask", strScript)
                End If
                ' Called with an empty FnName, the same list is also run task by task on the
                ' server.
                FnSplitTaskGrp(Me.ViewState("ScrTaskName"), "")
                AsgnEntColintoStorage()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region
End Class
