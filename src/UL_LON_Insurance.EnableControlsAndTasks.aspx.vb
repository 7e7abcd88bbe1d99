' Backs the loan insurance entry page, which works in two modes: the key lookup fields (branch,
' product and account) are editable, or the detail fields are, and FnShowNonKeyFlds switches
' between them. All data lives in the shared dataset dsFlds, which FnClearDataset resets to one
' blank row per table. The save, print, UI-event and page-init functions all make the same round
' trip to objOMan. Each stamps evDateTime, sends dsFlds and ColnEntVar as XML, and loads the XML
' reply back into dsFlds. Each then runs the task names the reply left in evTaskName and returns
' the first element of the server result.
Imports System.Data.SqlClient
Imports WELNONOFRW.FRW.TTXMLMessage
Imports System.Data
Imports TTDatawrapper
Imports WELNONO.OM_Loans
Imports System.Web.UI.WebControls
Imports System.Web
Imports System.Web.UI

Partial Public Class UL_LON_Insurance
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Receives the error text from FuncGetXMLString each time a server reply is loaded back into
    ''' dsFlds.
    ''' </summary>
    Dim StrRtnErrMsg As String
    ''' <summary>
    ''' Passed with every reply to FuncGetXMLString along with the reply XML.
    ''' </summary>
    Dim StrDetXmlSchema As String
    ''' <summary>
    ''' Shared state for every function here: FnClearDataset blanks it, FnGetOrSetAddDet reads it,
    ''' and each server round trip serialises it and then overwrites it from the reply. The code
    ''' uses the tables SAM_tERT, TBLCONTROL, TBLCONTROLDEF and TBLOMTASK.
    ''' </summary>
    Dim dsFlds As DataSet
    ''' <summary>
    ''' Always passed together with dsFlds to both FuncSetXMLString and FuncGetXMLString, so it
    ''' travels in both directions of each round trip.
    ''' </summary>
    Dim ColnEntVar() As Collection
    ''' <summary>
    ''' When True, FnShowNonKeyFlds passes False to all four parent-form enable calls, whatever mode
    ''' is requested.
    ''' </summary>
    Dim IsChildPage As Boolean

    ''' <summary>
    ''' FnShowNonKeyFlds calls this with False on a child page and with the opposite of its mode
    ''' flag otherwise.
    ''' </summary>
    Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Toggles the three key lookup inputs together. Their disabled state is the inverse of
    ''' Enabled, and their CSS class becomes "find" when editable and "finddisabled" when not.
    ''' </summary>
    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
            Me.TTFTXTBrID.Disabled = Not Enabled
            Me.TTFTXTPrdID.Disabled = Not Enabled
            Me.TTFTXTAcctID.Disabled = Not Enabled
            ' The class attribute is dropped first so that each input ends up carrying only the
            ' style that matches its new state.
            Me.TTFTXTBrID.Attributes.Remove("Class")
            Me.TTFTXTPrdID.Attributes.Remove("Class")
            Me.TTFTXTAcctID.Attributes.Remove("Class")
            ' For example, FnShowNonKeyFlds(True) calls this with False, so all three inputs
            ' become disabled and get the class "finddisabled".
            If Enabled = True Then
                Me.TTFTXTBrID.Attributes.Add("Class", "find")
                Me.TTFTXTPrdID.Attributes.Add("Class", "find")
                Me.TTFTXTAcctID.Attributes.Add("Class", "find")
            Else
                Me.TTFTXTBrID.Attributes.Add("Class", "finddisabled")
                Me.TTFTXTPrdID.Attributes.Add("Class", "finddisabled")
                Me.TTFTXTAcctID.Attributes.Add("Class", "finddisabled")
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try

        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies one cell into the hidden field Hdnxml, and does so only when SetXml is True; with
    ''' False it does nothing. The value comes from row 0 of the table TableName, in the column
    ''' CtlName, so that table must exist and hold at least one row.
    ''' </summary>
    Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If SetXml = True Then
                ' CStr raises InvalidCastException on a DBNull cell, and the Catch rethrows it to
                ' the caller.
                Hdnxml.Value = CStr(dsFlds.Tables(TableName).Rows(0).Item(CtlName))
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Resets dsFlds to a blank state. Each table gets a row 0 if it is empty, then that row's
    ''' listed columns are set to empty strings. Rows after row 0 are left untouched, and a missing
    ''' table or column raises an exception that is rethrown.
    ''' </summary>
    Public Function FnClearDataset()
        Try
            ' The row must be created before the With block below, because reading Rows(0) on an
            ' empty table would raise IndexOutOfRangeException.
            If dsFlds.Tables("SAM_tERT").Rows.Count <= 0 Then
                Dim rowSAM_tERT As DataRow
                rowSAM_tERT = dsFlds.Tables("SAM_tERT").NewRow
                dsFlds.Tables("SAM_tERT").Rows.Add(rowSAM_tERT)
            End If
            With dsFlds.Tables("SAM_tERT").Rows(0)

                .Item("DPrdID") = ""
                .Item("PrdID") = ""
                .Item("DAcctID") = ""
                .Item("AcctID") = ""
                .Item("cusid") = ""
                .Item("Acctname") = ""
                .Item("Accstatus") = ""
                .Item("Disbstat") = ""
                .Item("Lontenure") = ""
                .Item("Expdate") = ""
                .Item("Insuexecby") = ""
                .Item("Comminu") = ""
                .Item("Loanroi") = ""
                .Item("Loanemi") = ""
                .Item("cersai") = ""
                .Item("Property") = ""
                .Item("Polino") = ""
                .Item("Policynatur") = ""
                .Item("Policover") = ""
                .Item("Insurtype") = ""
                .Item("Polibene") = ""
                .Item("policer") = ""
                .Item("Policostdt") = ""
                .Item("Policoendt") = ""
                .Item("Poliprstdt") = ""
                .Item("Poliprendt") = ""
                .Item("Lstprpaidt") = ""
                .Item("Lstnxtdudt") = ""
                .Item("MarBui") = ""
                .Item("Preamt") = ""
                .Item("Gsttax") = ""
                .Item("Toprem") = ""
                .Item("Prpayfr") = ""
                .Item("Polinomi") = ""
                .Item("Popapar") = ""
                .Item("Addicovdet") = ""
                .Item("Addrdetail") = ""
                .Item("Processedby") = ""
                .Item("ID") = ""
                .Item("contdet") = ""
                .Item("Attach") = ""

            End With
            ' TBLCONTROL gets the same treatment; only its OprBrID column is blanked.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim rowControl As DataRow
                rowControl = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(rowControl)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)

                .Item("OprBrID") = ""

            End With
            ' Makes sure TBLCONTROLDEF has a row 0 so its three columns can be blanked.
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim rowControlDEF As DataRow
                rowControlDEF = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(rowControlDEF)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)

                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""

            End With

            ' Only guarantees TBLOMTASK has a row. Its values are reset by ProcClearOMTaskDS,
            ' which receives the whole dataset.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim rowOMTask As DataRow
                rowOMTask = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(rowOMTask)
            End If
            ProcClearOMTaskDS(dsFlds)


        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Puts the page into key-entry or detail mode. Key controls always get the opposite state of
    ''' non-key controls, on this form and on the parent form. For example, ShwNonKeyflds=True
    ''' enables the details, locks the branch, product and account inputs, and focuses the first
    ''' detail control. With False the page returns to lookup mode and focuses the first key
    ''' control. IsSetFocus=False skips the focus step.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try

            ' On a child page every parent-form control is locked in both modes, so only this
            ' form's controls change.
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
            If IsSetFocus Then
                If ShwNonKeyflds Then
                    FnFocusToFirstCtl()
                Else
                    FnFocusToFirstKCtl()
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function FnFocusToFirstKCtl()
        Try

        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Save round trip. It calls FnAssignToDataset first, stamps the time, and sends the XML to
    ''' FnSetToDB. The reply is loaded back into dsFlds, and then any tasks the reply requested are
    ''' run. The return value is element 0 of the server's array.
    ''' </summary>
    Public Function FnExecuteValues()
        Dim strValues() As String
        Try
            FnAssignToDataset()
            ' Now is captured once so the date part and the time part of the stamp come from the
            ' same moment.
            Dim dtNow As DateTime = Now
            ' The stamp is the date in Global_asax.DateFormat, two spaces, then the TimeSpan text.
            ' For example, at 14:05:09.5 the time part is "14:05:09.5000000".
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            ' Element 0 of the returned array becomes the function result and element 1 must hold
            ' the reply XML, so an array shorter than two elements raises
            ' IndexOutOfRangeException.
            strValues = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' Replaces the contents of dsFlds and ColnEntVar with the server's reply, so any value
            ' read after this point reflects the server's changes.
            objXmlMsg.FuncGetXMLString(strValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = strValues(0)
            ' Runs only after the reply is loaded, because FnExecuteTask reads evTaskName from the
            ' refreshed data.
            FnExecuteTask()
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Follows the same steps as FnExecuteValues, including the FnSetToDB call. The two functions
    ''' differ only in name.
    ''' </summary>
    Public Function FnPrintValues()
        Dim strValues() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            strValues = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = strValues(0)
            FnExecuteTask()
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Same round trip, but it goes through FnCallFrmUIEvent so the server knows which control
    ''' raised which event. The control and event names are passed alongside the XML.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Dim strValues() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            strValues = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = strValues(0)
            FnExecuteTask()
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Unlike the other round trips, this one does not call FnAssignToDataset. dsFlds is sent
    ''' exactly as it stands, with only the new time stamp added, to FnInitPage.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Dim strValues() As String
        Try
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            strValues = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = strValues(0)
            FnExecuteTask()
        Catch ex As Exception
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Splits a pipe-separated task list. With a function name it returns client script, so "A|B"
    ''' with "FnExecuteTasks" gives "FnExecuteTasks('A');FnExecuteTasks('B');". With an empty name
    ''' it returns Nothing and instead calls FnExeCuteServerTasks once for each task name, in list
    ''' order.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim aryTemp() As String
            Dim intCnt, intCntTo As Integer
            aryTemp = Split(Value, "|")
            intCntTo = aryTemp.Length - 1
            For intCnt = 0 To intCntTo
                If FnName <> "" Then
                    ' The result starts as Nothing, which VB concatenation treats as an empty
                    ' string, so the first pass needs no initialisation.
                    FnSplitTaskGrp = FnSplitTaskGrp & FnName & "('" & aryTemp(intCnt) & "');"
                Else
                    FnExeCuteServerTasks(aryTemp(intCnt))
                End If
            Next
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Reads the task list the server left in evTaskName and keeps it in ViewState so it survives
    ''' the postback. If the list is not empty, it registers the matching client-side calls as a
    ''' startup script. It then runs the same tasks server-side and calls AsgnEntColintoStorage.
    ''' With an empty list nothing happens.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            Dim StrJvScrpt As String
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            If ViewState("ScrTaskName") <> "" Then
                StrJvScrpt = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(CStr(ViewState("ScrTaskName")), "FnExecuteTasks") & "</SCRIPT>"
                ' The script key depends on IsFromPB. Startup scripts with the same key are
                ' registered only once per request, so the two keys let both a normal call and an
                ' IsFromPB call emit their script in the same request.
                If Not IsFromPB Then
                    RegisterStartupScript("ExecuteTask", StrJvScrpt)
                Else
                    RegisterStartupScript("DefaultExecuteTask", StrJvScrpt)
                End If
                ' The server-side pass runs after the client script is built, and both passes use
                ' the same ViewState copy of the list.
                FnSplitTaskGrp(CStr(ViewState("ScrTaskName")), "")
                ' Storage is updated only when there were tasks to run.
                AsgnEntColintoStorage()
            End If

        Catch ex As Exception
            Throw

        End Try
    End Function
    Public Function FnXMLforCaption() As String
        Try
            ' Returns a fixed XML document with a DETAIL root. Each Table element pairs a control
            ' name (PageCtlName) with the label shown for it (PageCtlCaption). The text never
            ' depends on dsFlds or on the page state.
            FnXMLforCaption = "<DETAIL>" & _
  "  <Table>" & _
  "    <PageCtlName>AcctID</PageCtlName>" & _
  "    <PageCtlCaption>Account ID</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>BrID</PageCtlName>" & _
  "    <PageCtlCaption>Branch ID</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>PrdID</PageCtlName>" & _
  "    <PageCtlCaption>Product ID</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>cusid</PageCtlName>" & _
  "    <PageCtlCaption>Customer/Folio NO</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>Acctname</PageCtlName>" & _
  "    <PageCtlCaption>Account Name</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>Accstatus</PageCtlName>" & _
  "    <PageCtlCaption>Account Status</PageCtlCaption>" & _
  "  </Table> " & _
  "<Table>" & _
  "    <PageCtlName>Sancdate</PageCtlName>" & _
  "    <PageCtlCaption>Sanction date</PageCtlCaption>" & _
  "  </Table>" & _
  "<Table>" & _
  "    <PageCtlName>Disbstat</PageCtlName>" & _
  "    <PageCtlCaption>Disb status</PageCtlCaption>" & _
  "  </Table>" & _
  "<Table>" & _
  "    <PageCtlName>Lontenure</PageCtlName>" & _
  "    <PageCtlCaption>Loan Tenure</PageCtlCaption>" & _
  "  </Table>" & _
  "<Table>" & _
  "    <PageCtlName>Expdate</PageCtlName>" & _
  "    <PageCtlCaption>Expiry Date</PageCtlCaption>" & _
  "  </Table>" & _
  "<Table>" & _
  "    <PageCtlName>Insuexecby</PageCtlName>" & _
  "    <PageCtlCaption>Insurance Exec by</PageCtlCaption>" & _
  "  </Table>" & _
  "<Table>" & _
  "    <PageCtlName>Comminu</PageCtlName>" & _
  "    <PageCtlCaption>Communication</PageCtlCaption>" & _
  "  </Table>" & _
  "<Table>" & _
  "    <PageCtlName>Loanroi</PageCtlName>" & _
  "    <PageCtlCaption>Loan Roi</PageCtlCaption>" & _
  "  </Table>" & _
  "<Table>" & _
  "    <PageCtlName>Loanemi</PageCtlName>" & _
  "    <PageCtlCaption>Loan Emi</PageCtlCaption>" & _
  "  </Table>" & _
  "<Table>" & _
  "    <PageCtlName>Policynatur</PageCtlName>" & _
  "    <PageCtlCaption>Policy Nature</PageCtlCaption>" & _
  "  </Table>" & _
  "<Table>" & _
  "    <PageCtlName>Policover</PageCtlName>" & _
  "    <PageCtlCaption>Policy Cover</PageCtlCaption>" & _
  "  </Table>" & _
  "<Table>" & _
  "    <PageCtlName>Insurtype</PageCtlName>" & _
  "    <PageCtlCaption>Insurance Type</PageCtlCaption>" & _
  "  </Table>" & _
  "<Table>" & _
  "    <PageCtlName>Property</PageCtlName>" & _
  "    <PageCtlCaption>Property</PageCtlCaption>" & _
  "  </Table> " & _
  "<Table>" & _
  "    <PageCtlName>Polino</PageCtlName>" & _
  "    <PageCtlCaption>Policy Number</PageCtlCaption>" & _
  "  </Table> " & _
  "<Table>" & _
  "    <PageCtlName>policer</PageCtlName>" & _
  "    <PageCtlCaption>Policy Er</PageCtlCaption>" & _
  "  </Table> " & _
  "<Table>" & _
  "    <PageCtlName>Polibene</PageCtlName>" & _
  "    <PageCtlCaption>Policy Benefits</PageCtlCaption>" & _
  "  </Table>" & _
  "<Table>" & _
  "    <PageCtlName>Policostdt</PageCtlName>" & _
  "    <PageCtlCaption>Policy cost dt</PageCtlCaption>" & _
  "  </Table>" & _
  "<Table>" & _
  "    <PageCtlName>Policoendt</PageCtlName>" & _
  "    <PageCtlCaption>Policy End date</PageCtlCaption>" & _
  "  </Table>" & _
  "<Table>" & _
  "    <PageCtlName>Poliprstdt</PageCtlName>" & _
  "    <PageCtlCaption>Policy Pre stdt</PageCtlCaption>" & _
  "  </Table> " & _
  "<Table>" & _
  "    <PageCtlName>Poliprendt</PageCtlName>" & _
  "    <PageCtlCaption>Policy Prem Enddate</PageCtlCaption>" & _
  "  </Table>" & _
  "<Table>" & _
  "    <PageCtlName>Lstprpaidt</PageCtlName>" & _
  "    <PageCtlCaption>Last Premium date</PageCtlCaption>" & _
  "  </Table>" & _
  "<Table>" & _
  "    <PageCtlName>Lstnxtdudt</PageCtlName>" & _
  "    <PageCtlCaption>Last Next due date</PageCtlCaption>" & _
  "  </Table>" & _
  "<Table>" & _
  "    <PageCtlName>Preamt</PageCtlName>" & _
  "    <PageCtlCaption>Premium Amount</PageCtlCaption>" & _
  "  </Table>" & _
  "<Table>" & _
  "    <PageCtlName>Gsttax</PageCtlName>" & _
  "    <PageCtlCaption>Gst Tax</PageCtlCaption>" & _
  "  </Table>" & _
  "<Table>" & _
  "    <PageCtlName>Toprem</PageCtlName>" & _
  "    <PageCtlCaption>Total Premium</PageCtlCaption>" & _
  "  </Table>" & _
  "<Table>" & _
  "    <PageCtlName>Prpayfr</PageCtlName>" & _
  "    <PageCtlCaption>Prepayment frequency</PageCtlCaption>" & _
  "  </Table>" & _
  "<Table>" & _
  "    <PageCtlName>Lstprpaidt</PageCtlName>" & _
  "    <PageCtlCaption>Last Premium paid date</PageCtlCaption>" & _
  "  </Table>" & _
  "<Table>" & _
  "    <PageCtlName>Polinomi</PageCtlName>" & _
  "    <PageCtlCaption>Policy Nominee</PageCtlCaption>" & _
  "  </Table>" & _
  "<Table>" & _
  "    <PageCtlName>Popapar</PageCtlName>" & _
  "    <PageCtlCaption>Policy Payout particulars</PageCtlCaption>" & _
  "  </Table>" & _
  "<Table>" & _
  "    <PageCtlName>Addicovdet</PageCtlName>" & _
  "    <PageCtlCaption>Additional Coverage details</PageCtlCaption>" & _
  "  </Table>" & _
  "<Table>" & _
  "    <PageCtlName>Addrdetail</PageCtlName>" & _
  "    <PageCtlCaption>Address details</PageCtlCaption>" & _
  "  </Table>" & _
  "<Table>" & _
  "    <PageCtlName>Processedby</PageCtlName>" & _
  "    <PageCtlCaption>Processed By</PageCtlCaption>" & _
  "  </Table>" & _
  "<Table>" & _
  "    <PageCtlName>ID</PageCtlName>" & _
  "    <PageCtlCaption>Agent Id</PageCtlCaption>" & _
  "  </Table>" & _
  "<Table>" & _
  "    <PageCtlName>contdet</PageCtlName>" & _
  "    <PageCtlCaption>Contact Details</PageCtlCaption>" & _
  "  </Table>" & _
"</DETAIL>"
        Catch ex As Exception
            Throw
        End Try
    End Function
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
    End Function
End Class
