' Code-behind for a loan application register page. It resets the page's working DataSet dsFlds,
' switches which group of controls can be edited, and sends dsFlds as XML to objOMan for save,
' print, page-init and control-event calls. Each of those calls stamps evDateTime, serialises
' dsFlds through objXmlMsg, writes element 1 of the reply back into dsFlds and returns element 0
' to the caller. FnExecuteTask then reads evTaskName from the refreshed dataset and registers one
' client-side FnExecuteTasks call per task, and it also runs the same tasks on the server. The
' caption XML is a fixed map from control names to display labels.
Imports System.Data.SqlClient
Imports System.web
Imports System.Web.UI.WebControls
Imports System.text
Imports System.Data
Imports TTUTILITY.LoansLogErrors
Imports TTDateWeb
Imports TTUTILITY

Partial Public Class UL_LnApplnReg_Add
    Inherits System.Web.UI.Page

#Region "Page objects Declaration"
#End Region

#Region "Clear Dataset"

    ''' <summary>
    ''' Makes sure each of the six tables has at least one row, then blanks the non-key columns of
    ''' row 0 only. Text columns are set to "" and amounts or counters to 0, and any rows after the
    ''' first are left unchanged. The function has no return type and never assigns a result, so
    ''' callers get Nothing.
    ''' </summary>
    Public Function FnClearDataset()
        Try
            Dim dr As DataRow, drLON_tLnApplnReg As DataRow, drSAM_tAddDetl As DataRow, drTBL As DataRow, drLON_tLnApplnRegDetl As DataRow, drTBLCDef As DataRow
            ' Rows(0) below would throw on an empty table, so a blank row is added first. For
            ' example, a table with 0 rows gets one new row, while a table with 3 rows gets no new
            ' row and only its first row is cleared.
            If dsFlds.Tables("LON_tLnApplnReg").Rows.Count <= 0 Then
                drLON_tLnApplnReg = dsFlds.Tables("LON_tLnApplnReg").NewRow
                dsFlds.Tables("LON_tLnApplnReg").Rows.Add(drLON_tLnApplnReg)
            End If
            With dsFlds.Tables("LON_tLnApplnReg").Rows(0)
                'Populate Non Key Fields In Dataset
                .Item("DBrID") = ""
                .Item("BrID") = ""
                .Item("DPrdID") = ""
                .Item("PrdID") = ""
                .Item("DLANo") = ""
                .Item("LANo") = ""
                .Item("ReceiptDate") = ""
                .Item("PrdName") = ""
                .Item("CusID") = ""
                .Item("MemNo") = ""
                .Item("Title") = ""
                .Item("Initial") = ""
                .Item("MemLName") = ""
                .Item("Purpose") = ""
                .Item("LoanNo") = ""
                .Item("AmtApplied") = 0
                .Item("AmtRecommended") = 0
                .Item("SancAmt") = 0
                .Item("LoanAmt") = 0
                .Item("ServCharge") = ""
                .Item("ServAmout") = 0
                .Item("ServDate") = ""
                .Item("RecNo") = 0
                .Item("ApplnStatus") = ""
                .Item("InspectionDate") = ""
                .Item("LSONO") = 0
                .Item("LSONODate") = ""
                .Item("DateoffirstDisb") = ""
                .Item("DateoffinalDisb") = ""
                .Item("BCS_Sent_HO") = ""
                .Item("EVC_Sent_HO") = ""
                .Item("DSanctionBy") = ""
                .Item("SanctionBy") = ""
                .Item("SancDate") = ""

            End With
            ' SAM_tAddDetl follows the same add-if-empty, then clear-row-0 rule, with ADDRESS as
            ' its only non-key column.
            If dsFlds.Tables("SAM_tAddDetl").Rows.Count <= 0 Then
                drSAM_tAddDetl = dsFlds.Tables("SAM_tAddDetl").NewRow
                dsFlds.Tables("SAM_tAddDetl").Rows.Add(drSAM_tAddDetl)
            End If
            With dsFlds.Tables("SAM_tAddDetl").Rows(0)
                'Populate Non Key Fields In Dataset
                .Item("ADDRESS") = ""
            End With
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                drTBL = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(drTBL)
            End If
            ' These reset values leave the grid with no row XML, no totals XML, an empty
            ' deleted-rows list and a record count of 0.
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                'Populate Non Key Fields In Dataset
                .Item("GRID_GrdXml") = ""
                .Item("GRID_TotXml") = ""
                .Item("GRID_DelRows") = ""
                .Item("GRID_GridRecCnt") = 0
                .Item("Address") = ""
                .Item("BusnsDate") = ""
                .Item("AddRO") = ""
                .Item("OprBrID") = ""
                .Item("AddCO") = ""
                .Item("NominAddr") = ""
            End With
            If dsFlds.Tables("LON_tLnApplnRegDetl").Rows.Count <= 0 Then
                drLON_tLnApplnRegDetl = dsFlds.Tables("LON_tLnApplnRegDetl").NewRow
                dsFlds.Tables("LON_tLnApplnRegDetl").Rows.Add(drLON_tLnApplnRegDetl)
            End If
            With dsFlds.Tables("LON_tLnApplnRegDetl").Rows(0)
                'Populate Non Key Fields In Dataset
                .Item("Type") = ""
                .Item("JointID") = ""
                .Item("MemberNo") = ""
                .Item("AppFName") = ""
                .Item("AppLName") = ""
            End With

            ' TBLCONTROLDEF follows the same pattern, and its four text columns are blanked.
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                drTBLCDef = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drTBLCDef)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                'Populate Non Key Fields In Dataset
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With

            ' A row is only guaranteed here. Clearing its columns is left to ProcClearOMTaskDS,
            ' which runs after this, so the row exists when it is called.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                dr = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(dr)
            End If
            'Call To Clear Task Dataset
            ProcClearOMTaskDS(dsFlds)

        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Show Non Key Fields"

    ''' <summary>
    ''' Key and non-key controls are always put in opposite states. When ShwNonKeyflds is True,
    ''' non-key controls are enabled and key controls disabled, and when it is False the reverse
    ''' holds. On a child page, all four parent-form groups are disabled whatever the flag, while
    ''' this page's own controls still follow it.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            'Enable or disable controls when page loads
            If IsChildPage = True Then 'Disable all the ParentForm Controls when Child Page is Loaded 
                Call FnEnableParentFrmCtls(False)
                Call FnEnableParentFrmSubCtls(False)
                Call FnEnableParentFrmKeyCtls(False)
                Call FnEnableParentFrmSubKeyCtls(False)
            Else
                Call FnEnableParentFrmCtls(ShwNonKeyflds)
                Call FnEnableParentFrmSubCtls(ShwNonKeyflds)
                Call FnEnableParentFrmKeyCtls(Not ShwNonKeyflds)
                Call FnEnableParentFrmSubKeyCtls(Not ShwNonKeyflds)
            End If
            Call FnEnableCtls(ShwNonKeyflds)
            Call FnEnableSubCtls(ShwNonKeyflds)
            Call FnEnableKeyCtls(Not ShwNonKeyflds)
            Call FnEnableSubKeyCtls(Not ShwNonKeyflds)

            'Set Focus To The First Control When The Page Loads
            If IsSetFocus = True Then
                If ShwNonKeyflds = True Then
                    Call FnFocusToFirstCtl()
                Else
                    Call FnFocusToFirstKCtl()
                End If
            End If

        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Focus To First Control When Page Load"
    ''' <summary>
    ''' In both page modes focus goes to TXTBrID, and only when that box is enabled. A disabled key
    ''' box therefore never receives focus. SetFocus is given the control ID as a string.
    ''' </summary>
    Public Function FnFocusToFirstKCtl()
        Try
            'Set Focus To The First Control When The Page Loads
            If IsChildPage = True Then
                If TXTBrID.Enabled = True Then SetFocus("TXTBrID")
            Else
                If TXTBrID.Enabled = True Then SetFocus("TXTBrID")
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "'Execute Values"

    Public Function FnExecuteValues()
        Try
            Dim StrRtnXmlStr() As String
            ' FnAssignToDataset runs first, so the XML sent out reflects the current control
            ' values and not the last state of dsFlds.
            Call FnAssignToDataset()
            Dim dtNow As DateTime = Now
            ' The stamp is the date in Global_asax.DateFormat, then two spaces, then
            ' TimeOfDay.ToString. At 14:05:09.1234567 the time part reads "14:05:09.1234567", and
            ' at exactly 14:05:09 it reads "14:05:09".
            Call FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            ' FnSetToDB returns a string array. Element 0 goes back to the caller and element 1 is
            ' reply XML. A reply with fewer than two elements would raise an index error on the
            ' next line.
            StrRtnXmlStr = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(Me.ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            ' The reply is loaded back into dsFlds before FnExecuteTask runs, so the evTaskName
            ' that FnExecuteTask reads comes from this reply.
            objXmlMsg.FuncGetXMLString(StrRtnXmlStr(1), Me.ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = StrRtnXmlStr(0)
            Call FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "'Print Values"

    ''' <summary>
    ''' Runs the same steps, in the same order and with the same FnSetToDB call, as FnExecuteValues,
    ''' returning element 0 of the reply.
    ''' </summary>
    Public Function FnPrintValues()
        Try
            Dim StrRtnXmlStr() As String
            Call FnAssignToDataset()
            Dim dtNow As DateTime = Now
            Call FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            StrRtnXmlStr = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(Me.ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            objXmlMsg.FuncGetXMLString(StrRtnXmlStr(1), Me.ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = StrRtnXmlStr(0)
            Call FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "UI Event Functions"

    ''' <summary>
    ''' Follows the save sequence but sends the XML through FnCallFrmUIEvent along with the control
    ''' and event names. The reply for that control event then updates dsFlds and may schedule tasks
    ''' through evTaskName.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            Dim StrRtnXmlStr() As String
            Call FnAssignToDataset()
            Dim dtNow As DateTime = Now
            Call FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            StrRtnXmlStr = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(Me.ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRtnXmlStr(1), Me.ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = StrRtnXmlStr(0)
            Call FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Page Init Functions"

    ''' <summary>
    ''' Unlike the other round trips, this one does not call FnAssignToDataset. dsFlds is therefore
    ''' sent as it currently stands, with only evDateTime refreshed, and not read from the controls.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Try
            Dim StrRtnXmlStr() As String
            Dim dtNow As DateTime = Now
            Call FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            StrRtnXmlStr = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(Me.ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRtnXmlStr(1), Me.ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = StrRtnXmlStr(0)
            Call FnExecuteTask()

        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Execute Tasks"

    ''' <summary>
    ''' Splits a "|"-separated task list and works in one of two modes. With a non-empty FnName it
    ''' returns script text, so "A|B" with "FnExecuteTasks" gives
    ''' "FnExecuteTasks('A');FnExecuteTasks('B');". With an empty FnName it passes each piece to
    ''' FnExeCuteServerTasks and returns Nothing.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim StrCntValue() As String
            Dim intCnt, intCntLmt As Integer

            StrCntValue = Split(Value, "|")
            ' Split always yields at least one element, so the loop runs at least once. For "A|B"
            ' the limit is 1 and the loop visits indexes 0 and 1.
            intCntLmt = StrCntValue.Length - 1
            For intCnt = 0 To intCntLmt
                If FnName <> "" Then
                    ' On the first pass the function's own result is still Nothing, and Nothing &
                    ' "" evaluates to "", so the text starts empty and grows one call per task.
                    FnSplitTaskGrp = FnSplitTaskGrp & "" & FnName & "('" & StrCntValue(intCnt) & "');"
                Else
                    FnExeCuteServerTasks(StrCntValue(intCnt))
                End If
            Next intCnt
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Copies evTaskName into ViewState so the task list survives into later postbacks. When the
    ''' list is non-empty, it registers client script and runs the same tasks on the server before
    ''' calling AsgnEntColintoStorage. When the list is empty, it does nothing.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            Dim StrScriptFuncs As String
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            ' With late-bound comparison a Nothing value compares equal to "", so a missing task
            ' name is treated the same as an empty one.
            If ViewState("ScrTaskName") <> "" Then
                StrScriptFuncs = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                ' The script key depends on IsFromPB. RegisterStartupScript ignores a second
                ' script under a key already used in the same request, so separate keys let both
                ' the default call and a normal call emit their scripts.
                If IsFromPB = False Then
                    RegisterStartupScript("ExecuteTask", StrScriptFuncs)
                Else
                    RegisterStartupScript("DefaultExecuteTask", StrScriptFuncs)
                End If
                ' The server pass runs during this request, while the registered script runs only
                ' once the page reaches the browser. Server tasks therefore always run before the
                ' client ones.
                Call FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                Call AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Page Caption Function"
    ''' <summary>
    ''' Returns a constant XML document with a DETAIL root holding one Table element per control,
    ''' each pairing PageCtlName with the label to show. The PGCaption entry carries the page title,
    ''' and where no label was given the caption repeats the control name, as for AddCO or GRID.
    ''' </summary>
    Public Function FnXMLforCaption() As String

        Try
            ' The pieces are joined with no line breaks, so the result is a single line. The
            ' leading spaces in each piece remain as whitespace between elements.
            Return "<DETAIL>" & _
       "  <Table>" & _
       "    <PageCtlName>AddCO</PageCtlName>" & _
       "    <PageCtlCaption>AddCO</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>Address</PageCtlName>" & _
       "    <PageCtlCaption>Address</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>AddRO</PageCtlName>" & _
       "    <PageCtlCaption>AddRO</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>AmtApplied</PageCtlName>" & _
       "    <PageCtlCaption>Amount Applied</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>AmtRecommended</PageCtlName>" & _
       "    <PageCtlCaption>Amount Recommended</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>AppFName</PageCtlName>" & _
       "    <PageCtlCaption>FirstName</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>AppLName</PageCtlName>" & _
       "    <PageCtlCaption>LastName</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>ApplnStatus</PageCtlName>" & _
       "    <PageCtlCaption>Application Status</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>BCS_Sent_HO</PageCtlName>" & _
       "    <PageCtlCaption>BCS Sent Date</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>BrID</PageCtlName>" & _
       "    <PageCtlCaption>BranchID</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>BusnsDate</PageCtlName>" & _
       "    <PageCtlCaption>BusnsDate</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>CusID</PageCtlName>" & _
       "    <PageCtlCaption>Customer/Folio NO</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>DateoffinalDisb</PageCtlName>" & _
       "    <PageCtlCaption>Date Of Final Disb</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>DateoffirstDisb</PageCtlName>" & _
       "    <PageCtlCaption>Date Of First Disb</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>EVC_Sent_HO</PageCtlName>" & _
       "    <PageCtlCaption>EUC Sent Date</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>GRID</PageCtlName>" & _
       "    <PageCtlCaption>GRID</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>Initial</PageCtlName>" & _
       "    <PageCtlCaption>Initial</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>InspectionDate</PageCtlName>" & _
       "    <PageCtlCaption>InspectionDate</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>JointID</PageCtlName>" & _
       "    <PageCtlCaption>CustomerID</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>LANo</PageCtlName>" & _
       "    <PageCtlCaption>LoanApplication No</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>LoanAmt</PageCtlName>" & _
       "    <PageCtlCaption>Loan Amount</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>LoanNo</PageCtlName>" & _
       "    <PageCtlCaption>LoanNo</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>LSONO</PageCtlName>" & _
       "    <PageCtlCaption>LSONO</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>LSONODate</PageCtlName>" & _
       "    <PageCtlCaption>LSO  Date</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>MemberNo</PageCtlName>" & _
       "    <PageCtlCaption>MemberNo</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>MemLName</PageCtlName>" & _
       "    <PageCtlCaption>MemberLastName</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>MemNo</PageCtlName>" & _
       "    <PageCtlCaption>Member No.</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>NomAdd</PageCtlName>" & _
       "    <PageCtlCaption>Address</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>NominAddr</PageCtlName>" & _
       "    <PageCtlCaption>Address</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>OprBrID</PageCtlName>" & _
       "    <PageCtlCaption>OprBrID</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>PGCaption</PageCtlName>" & _
       "    <PageCtlCaption>LOAN APPLICATION REGISTER</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>PrdID</PageCtlName>" & _
       "    <PageCtlCaption>ProductID</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>PrdName</PageCtlName>" & _
       "    <PageCtlCaption>Loan Scheme</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>Purpose</PageCtlName>" & _
       "    <PageCtlCaption>Purpose of Loan</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>ReceiptDate</PageCtlName>" & _
       "    <PageCtlCaption>Date of Receipt</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>RecNo</PageCtlName>" & _
       "    <PageCtlCaption>RecNo</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>SancAmt</PageCtlName>" & _
       "    <PageCtlCaption>Sanction Amount</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>SancDate</PageCtlName>" & _
       "    <PageCtlCaption>Sanction Date</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>SanctionBy</PageCtlName>" & _
       "    <PageCtlCaption>Sanction By</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>ServAmout</PageCtlName>" & _
       "    <PageCtlCaption>Amout Collected</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>ServCharge</PageCtlName>" & _
       "    <PageCtlCaption>ServCharge</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>ServDate</PageCtlName>" & _
       "    <PageCtlCaption>Date</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>Title</PageCtlName>" & _
       "    <PageCtlCaption>Title</PageCtlCaption>" & _
       "  </Table>" & _
       "  <Table>" & _
       "    <PageCtlName>Type</PageCtlName>" & _
       "    <PageCtlCaption>CusType</PageCtlCaption>" & _
       "  </Table>" & _
       "</DETAIL>"
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Private Functions"

    ''' <summary>
    ''' Called once per task name by FnSplitTaskGrp when no script function name is given, and
    ''' receives a single piece such as "B" from "A|B", never the whole list.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
        'Do your server tasks here using Case statements
    End Function

#End Region

End Class
