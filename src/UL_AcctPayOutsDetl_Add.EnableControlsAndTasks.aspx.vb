' Drives the payout account detail page: it switches the payout lookup fields and the key and
' non-key field groups between enabled and disabled, resets the shared dataset dsFlds to one blank
' row per table, and sends dsFlds to objOMan for execute, print, UI events and page init. Each of
' those calls stamps evDateTime, serialises dsFlds with objXmlMsg, merges the reply XML back into
' dsFlds and then calls FnExecuteTask. FnExecuteTask reads evTaskName from the refreshed data,
' splits it on "|", registers client script calls and dispatches the same names to server-side
' handlers. The page also supplies a fixed caption XML and, on child pages, passes parent menu,
' screen and dataset values to objOMan.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.Caching
Imports System.Xml
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls.WebControl


Imports Microsoft.VisualBasic
Imports System.Data.OleDb
Imports TTUtils.CV
Imports TTUtils
Imports VB = Microsoft.VisualBasic
Imports TTUTils.CommonUtils
Imports TTUTils.CommonValidator

Imports TTSystemcodes
Imports TTsession
Imports System.Web.Services

Partial Public Class UL_AcctPayOutsDetl_Add
    Inherits System.Web.UI.Page

#Region " WELNONO.0.0  Form level Variable/Procdure Declaration.....Page Level "

#End Region

#Region " WELNONO.0.1  Special Function for SAVE "

#End Region

#Region " WELNONO.0.2  Special Function(s) for Zoom Window "
#End Region
   

#Region " WELNONO.3.00  Client side Function(s) "
#End Region

#Region " WELNONO.3.01  Page Operational Function(s) Entry check  "


    ''' <summary>
    ''' Toggles the three payout lookup inputs together: Disabled follows the inverse of Enabled,
    ''' and the CSS class becomes "find" when enabled or "finddisabled" when disabled.
    ''' </summary>
    Public Function FnEnableSubCtls(ByVal Enabled As Boolean)

        Try
            TTFTXTPayOutType.Disabled = Not Enabled


            TTFTXTPayOutBrID.Disabled = Not Enabled

            TTFTXTPayOutAcctID.Disabled = Not Enabled

            ' The class attribute is removed before one is added, so the result depends only on
            ' Enabled and not on what an earlier call left behind.
            TTFTXTPayOutType.Attributes.Remove("Class")


            TTFTXTPayOutBrID.Attributes.Remove("Class")

            TTFTXTPayOutAcctID.Attributes.Remove("Class")

            If (Enabled = True) Then
                TTFTXTPayOutType.Attributes.Add("Class", "find")


                TTFTXTPayOutBrID.Attributes.Add("Class", "find")

                TTFTXTPayOutAcctID.Attributes.Add("Class", "find")

            Else
                TTFTXTPayOutType.Attributes.Add("Class", "finddisabled")

                TTFTXTPayOutBrID.Attributes.Add("Class", "finddisabled")

                TTFTXTPayOutAcctID.Attributes.Add("Class", "finddisabled")

            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies column CtlName of row 0 in the named dsFlds table into the hidden field Hdnxml, only
    ''' when SetXml is True; when it is False nothing happens. The table must have at least one row,
    ''' or the row access throws.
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
    ''' Resets the working dataset so the client always finds a first row to bind to. Each of the
    ''' four tables gets a row added only if it is empty, and then only row 0 is blanked; any
    ''' further rows are left as they are.
    ''' </summary>
    Public Function FnClearDataset()
        Dim DR As DataRow
        Dim drCtrl As DataRow
        Dim drCtrlDef As DataRow
        Dim DRTask As DataRow
        Try


            'Check if DR is there for Control. If to handle Tab Out Loop on Client side
            If dsFlds.Tables("SAM_tAcctPayOuts").Rows.Count <= 0 Then
                DR = dsFlds.Tables("SAM_tAcctPayOuts").NewRow
                dsFlds.Tables("SAM_tAcctPayOuts").Rows.Add(DR)
            End If
            With dsFlds.Tables("SAM_tAcctPayOuts").Rows(0)

                .Item("DBrID") = ""
                .Item("BrID") = ""
                .Item("DPrdID") = ""
                .Item("PrdID") = ""
                .Item("AcctID") = ""
                .Item("Remove") = ""
                .Item("PayOutID") = ""
                .Item("DPayOutType") = ""
                .Item("PayOutType") = ""
                ' Numeric columns such as SequenceNo and CreditPercentage are reset to 0 instead
                ' of "" so that they keep a value their column type can hold.
                .Item("SequenceNo") = 0
                .Item("IsOwnBank") = ""
                .Item("DPayOutBrID") = ""
                .Item("PayOutBrID") = ""
                .Item("DPayOutPrdID") = ""
                .Item("PayOutPrdID") = ""
                .Item("PayOutAcctID") = ""
                .Item("ExcessAmtCredit") = ""
                .Item("CreditPercentage") = 0
                .Item("DestMicrNo") = ""
                .Item("DestPrdID") = ""
                .Item("DestLdgrFolioNo") = ""
                .Item("DestAcctNo") = ""
                .Item("DestAcctName") = ""

            End With

            'Check if DR is there for Control. If to handle Tab Out Loop on Client side
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                drCtrl = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(drCtrl)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("AcctName") = ""
                .Item("GrdAcctPayOut_GrdXml") = ""
                .Item("GrdAcctPayOut_TotXml") = ""
                .Item("GrdAcctPayOut_DelRows") = ""
                .Item("GrdAcctPayOut_GridRecCnt") = 0
                .Item("PayoutAcctName") = ""
                .Item("MnuID") = ""
                .Item("ScrMVal") = ""
                .Item("OprBrID") = ""
                .Item("AmtLdgr") = ""
                .Item("PayoutAcctValue") = ""

            End With

            'Check if DR is there TBLCONTROLDEF.  Done only to avoid JS Error
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                drCtrlDef = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drCtrlDef)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With

            'Check if DR is there for T & V .. If to handle Tab Out Loop on Client side'
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                ' For TBLOMTASK only the existence of a row is ensured here; blanking its values
                ' is left to ProcClearOMTaskDS below.
                DRTask = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(DRTask)
            End If



            'Clear OM Task
            ProcClearOMTaskDS(dsFlds)

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sets the edit mode. ShwNonKeyflds True enables the non-key and sub controls and disables the
    ''' key controls; False does the opposite. Example: False disables the fields, enables the key
    ''' fields and, with IsSetFocus, focuses the first key control.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)

        Try

            ' On a child page the parent form's controls are all disabled whatever the mode, so
            ' the parent cannot be edited while the child is open.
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
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Puts focus on TXTBrID, only on a non-child page and only when that box is enabled; a child
    ''' page gets no key-field focus from this method.
    ''' </summary>
    Public Function FnFocusToFirstKCtl()

        Try
            If IsChildPage Then

            Else

                If TXTBrID.Enabled Then
                    SetFocus("TXTBrID")
                End If
            End If


        Catch
            Throw
        End Try
    End Function

#End Region

#Region " WELNONO.4  Menu/Tool Bar related Function(s) "
#End Region

#Region " WELNONO.6.00  Common Event Function(s) "

#Region " WELNONO.6.01  I/O Funtion call for UI Event FnCallFrmUIEvent() "

    ''' <summary>
    ''' Runs the execute action as a round trip: control values go into dsFlds, the dataset goes to
    ''' objOMan.FnSetToDB as XML, the reply is merged back, and element 0 of the reply is returned.
    ''' </summary>
    Public Function FnExecuteValues()

        Try

            FnAssignToDataset()
            'Calling Chng in Col Names
            Dim dtNow As DateTime = Now
            ' The timestamp is the date in Global_asax.DateFormat, then two spaces, then TimeSpan
            ' text. Example: 14:05:09.5 gives "…  14:05:09.5000000".
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim arrStrOutput() As String

            ' The returned array holds the result value in element 0 and the updated dataset XML
            ' in element 1.
            arrStrOutput = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            ' Merging the reply into dsFlds must happen before FnExecuteTask, because that method
            ' reads evTaskName from the refreshed data.
            objXmlMsg.FuncGetXMLString(arrStrOutput(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)


            FnExecuteValues = arrStrOutput(0)

#Region "PBS tasks Refresh/Disable etc.. Calling Code"
            FnExecuteTask()
#End Region

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Follows the same steps as FnExecuteValues and also calls FnSetToDB, so any difference
    ''' between print and execute has to come from the dataset contents, such as the menu or task
    ''' values, and not from this method.
    ''' </summary>
    Public Function FnPrintValues()

        Try

            FnAssignToDataset()
            'Calling Chng in Col Names
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim arrStrOutput() As String

            arrStrOutput = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            objXmlMsg.FuncGetXMLString(arrStrOutput(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)


            FnPrintValues = arrStrOutput(0)

#Region "PBS tasks Refresh/Disable etc.. Calling Code"
            FnExecuteTask()
#End Region

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same round trip as FnExecuteValues, but it goes through FnCallFrmUIEvent and passes the
    ''' control name and event name so the handler can act on that specific event.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String

        Try
            FnAssignToDataset()

            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim arrStrOutput() As String

            arrStrOutput = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)


            objXmlMsg.FuncGetXMLString(arrStrOutput(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnUIEventRtnFuncs = arrStrOutput(0)


#Region "PBS tasks Refresh/Disable etc.. Calling Code"
            FnExecuteTask()
#End Region


        Catch

            Throw
        End Try

    End Function


    ''' <summary>
    ''' Unlike the other round trips, this one does not call FnAssignToDataset; dsFlds is sent as it
    ''' stands, without first copying values from the controls.
    ''' </summary>
    Public Function FnPageInitFuncs() As String

        Try

            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim arrStrOutput() As String

            arrStrOutput = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)


            objXmlMsg.FuncGetXMLString(arrStrOutput(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnPageInitFuncs = arrStrOutput(0)


#Region "PBS tasks Refresh/Disable etc.. Calling Code"
            FnExecuteTask()
#End Region

        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Walks the "|"-separated task names. With FnName set, it returns one JavaScript call per
    ''' name: "A|B" with "FnExecuteTasks" gives "FnExecuteTasks('A');FnExecuteTasks('B');". With
    ''' FnName empty, it runs each name through FnExeCuteServerTasks and returns Nothing.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String

        Try

            Dim IntCnt As Integer, IntnoOfFlds As Integer
            Dim StrArr() As String
            StrArr = Split(Value, "|")
            IntnoOfFlds = StrArr.Length - 1
            For IntCnt = 0 To IntnoOfFlds

                If FnName <> "" Then
                    FnSplitTaskGrp = FnSplitTaskGrp & FnName & "('" & StrArr(IntCnt) & "');"
                Else
                    FnExeCuteServerTasks(StrArr(IntCnt))
                End If
            Next
        Catch
            Throw
        End Try
    End Function


#End Region

#Region " WELNONO.6.03  Function ExecuteTask for PBS Tasks "
    ''' <summary>
    ''' Reads the task list that the last round trip placed in evTaskName and keeps it in ViewState
    ''' for the page. When the list is not empty, it queues the client calls, runs the server
    ''' handlers and then calls AsgnEntColintoStorage.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String

        Try

            'Get the Value Pass from Pass Books

            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            Dim strPBTasksScript As String

            If ViewState("ScrTaskName") <> "" Then
                strPBTasksScript = "<SCRIPT language='javascript'>" + FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") + "</SCRIPT>"
                ' The two startup-script keys differ so that a pass book call and a normal call
                ' can each register a script in the same request; a second registration under the
                ' same key would be ignored.
                If IsFromPB = False Then
                    RegisterStartupScript("ExecuteTask", strPBTasksScript)

                Else
                    RegisterStartupScript("DefaultExecuteTask", strPBTasksScript)

                End If

                ' The same task list is split a second time, now with an empty function name, so
                ' every task also gets its server-side handling.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#Region " WELNONO.6.04  Function for XML for Caption "
    ''' <summary>
    ''' Returns fixed XML that maps each page control name to its display caption, with one
    ''' &lt;Table&gt; element per control under &lt;DETAIL&gt;. Entries whose caption equals the
    ''' name, such as MnuID, just show the raw name.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        Try
            FnXMLforCaption = "<DETAIL>" & _
  "" & _
  "  <Table>" & _
  "    <PageCtlName>AcctID</PageCtlName>" & _
  "    <PageCtlCaption>Account ID</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>AcctName</PageCtlName>" & _
  "    <PageCtlCaption>Account Name</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>AmtLdgr</PageCtlName>" & _
  "    <PageCtlCaption>AmtLdgr</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>BrID</PageCtlName>" & _
  "    <PageCtlCaption>Branch ID</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>CreditPercentage</PageCtlName>" & _
  "    <PageCtlCaption>Credit Percentage</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>DestAcctName</PageCtlName>" & _
  "    <PageCtlCaption>Dest Account Name</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>DestAcctNo</PageCtlName>" & _
  "    <PageCtlCaption>Dest Acct ID</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>DestLdgrFolioNo</PageCtlName>" & _
  "    <PageCtlCaption>Dest Ledger Folio No</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>DestMicrNo</PageCtlName>" & _
  "    <PageCtlCaption>Dest MICR No</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>DestPrdID</PageCtlName>" & _
  "    <PageCtlCaption>Dest Product ID</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>ExcessAmtCredit</PageCtlName>" & _
  "    <PageCtlCaption>Excess Amount Credit</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>GrdAcctPayOut</PageCtlName>" & _
  "    <PageCtlCaption>PayOut Accounts</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>GrdValdn</PageCtlName>" & _
  "    <PageCtlCaption>GrdValdn</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>IsOwnBank</PageCtlName>" & _
  "    <PageCtlCaption>Is Own Bank</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>MnuID</PageCtlName>" & _
  "    <PageCtlCaption>MnuID</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>OprBrID</PageCtlName>" & _
  "    <PageCtlCaption>OprBrID</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>PayOutAcctID</PageCtlName>" & _
  "    <PageCtlCaption>Payout Account ID</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>PayoutAcctName</PageCtlName>" & _
  "    <PageCtlCaption>Account Name</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>PayoutAcctValue</PageCtlName>" & _
  "    <PageCtlCaption>PayoutAcctValue</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>PayOutBrID</PageCtlName>" & _
  "    <PageCtlCaption>PayOut Branch ID</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>PayOutID</PageCtlName>" & _
  "    <PageCtlCaption>PayOut ID</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>PayOutPrdID</PageCtlName>" & _
  "    <PageCtlCaption>PayOut Product ID</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>PayOutType</PageCtlName>" & _
  "    <PageCtlCaption>Payout Type</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>PGCaption</PageCtlName>" & _
  "    <PageCtlCaption>PayOut Account Details</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>PrdID</PageCtlName>" & _
  "    <PageCtlCaption>Product ID</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>Remove</PageCtlName>" & _
  "    <PageCtlCaption>Remove </PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>ScrMVal</PageCtlName>" & _
  "    <PageCtlCaption>ScrMVal</PageCtlCaption>" & _
  "  </Table>" & _
  "  <Table>" & _
  "    <PageCtlName>SequenceNo</PageCtlName>" & _
  "    <PageCtlCaption>Sequence No</PageCtlCaption>" & _
  "  </Table>" & _
"</DETAIL>"
        Catch
            Throw
        End Try
    End Function

#End Region

#End Region

#Region " WELNONO.6.05  Execute Server task "

    ''' <summary>
    ''' Dispatches one server task by name; names that match no case are ignored. The ECS and
    ''' TSK_OWNBANK_DSB branches have no statements, and ECSDisable jumps to the EnableTask label at
    ''' the end of the function, so at present every branch returns without changing state.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)

        Try

            Select Case TaskName

                Case "ECS"

                Case "ECSDisable"
                    GoTo EnableTask
                Case "TSK_OWNBANK_DSB"

            End Select

        Catch
            Throw
        End Try
EnableTask:
    End Function

    ''' <summary>
    ''' On a child page only, takes the parent identifiers from Session("PrntIDs"). Element 0 is the
    ''' parent menu ID and element 1 is the parent screen ID; any later elements are ignored.
    ''' Example: "M01|S05" sets ParentMnuId "M01" and ParentScrId "S05", then loads the dataset
    ''' stored under Session("S05DsFlds").
    ''' </summary>
    Private Function FnAsgnPrntValToOMProp()
        Dim IntCnt As Integer, IntnoOfFlds As Integer
        Dim StrArr() As String
        Try

            If IsChildPage Then
                StrArr = FnSplit(Session("PrntIDs"), "|")
                IntnoOfFlds = StrArr.Length - 1
                For IntCnt = 0 To IntnoOfFlds
                    Select Case IntCnt
                        Case 0
                            'Assigning Parent Menu Id
                            objOMan.ParentMnuId = StrArr(0)
                        Case 1
                            'Assigning Parent Screen Id
                            objOMan.ParentScrId = StrArr(1)

                            ' The parent's whole session dataset is used as its XML because it
                            ' already carries every table objOMan needs, so no separate dataset
                            ' has to be built. A missing session entry would fail at GetXml.
                            Dim MainDs As DataSet = Session(StrArr(1) + "DsFlds")
                            'TBLCONTROLDEF is not part of session dataset dsfld
                            'so instead of associating seperate dataset now whole dataset dsfld is associated

                            objOMan.ParentXML = MainDs.GetXml()

                    End Select
                Next
            End If

        Catch
            Throw
        End Try

    End Function

#End Region

End Class
