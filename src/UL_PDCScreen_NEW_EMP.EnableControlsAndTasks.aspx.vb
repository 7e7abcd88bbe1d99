' Drives a cheque entry page by switching which controls can be edited, blanking the shared
' dataset dsFlds, and sending that dataset as XML through objOMan for page init, execute, print
' and UI events. Each of those calls stamps evDateTime, serializes dsFlds, reads the returned XML
' back into dsFlds and then calls FnExecuteTask. FnExecuteTask turns the pipe-separated evTaskName
' into client script calls and runs a server hook for each task. The paged datagrid keeps its data
' as XML in btnHidden between postbacks. Each grid handler parses that XML, edits it, writes it
' back and rebinds.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Partial Public Class UL_PDCScreen_NEW_EMP
    Inherits System.Web.UI.Page


#Region "     Global Variables     "

    '**** Place all Global Variables(which are to be stored in View State) applicable for the Page Below ****

#End Region

#Region "     Functions to be incorporated in the Page_Load Event     "

#Region "     Enable Controls     "

#Region "  Header Ctls  "

    ''' <summary>
    ''' Sets Enabled on the grid and the cheque detail (non-key) controls. FnShowNonKeyFlds passes
    ''' ShwNonKeyflds here, so these controls can be edited only while the non-key fields are shown.
    ''' It returns Nothing, like the other Fn functions here that assign no result.
    ''' </summary>
    Public Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            'Set the Required Header Controls either as ReadOnly or disabled depending On the 
            'Parameter passed (true/false)

            'If Ctls are to be set to readonly property , use objGlobalDefs.setreadonly method 

            'For DatagridCtls use     datagrid1.Enabled = Enabled     statement             
            datagrid1.Enabled = Enabled
            TXTChequeNo.Enabled = Enabled
            TTDChequeDt.Enabled = Enabled
            TXTAmount.Enabled = Enabled
            TXTBankName_SAM_tPDC.Enabled = Enabled
            TXTDraweeBranch.Enabled = Enabled
            TXTBRDID.Enabled = Enabled
            CBOChequesubmission.Enabled = Enabled
            TXTRECEIPT.Enabled = Enabled

        Catch
            ' A bare Throw rethrows the same exception with its original stack trace, so this
            ' Try/Catch passes every error to the caller unchanged.
            Throw
        End Try
    End Function

#End Region

#Region "  Header Sub Ctls  "

    Public Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try
            'Set the Required SubControls of HeaderDetails either as ReadOnly or disabled depending On the 
            'Parameter passed (true/false)

            'If Ctls are to be set to readonly property , use objGlobalDefs.setreadonly method 

            'For DatagridCtls use     datagrid1.Enabled = Enabled     statement 

        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try
            'Set the Required SubControls of HeaderDetails either as ReadOnly or disabled depending On the 
            'Parameter passed (true/false)

            'If Ctls are to be set to readonly property , use objGlobalDefs.setreadonly method 

            'For DatagridCtls use     datagrid1.Enabled = Enabled     statement 

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' FnShowNonKeyFlds calls this. As shown, its body sets no control, so the call leaves the page
    ''' as it was.
    ''' </summary>
    Public Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try
            'Set the Required SubControls of HeaderDetails either as ReadOnly or disabled depending On the 
            'Parameter passed (true/false)

            'If Ctls are to be set to readonly property , use objGlobalDefs.setreadonly method 

            'For DatagridCtls use     datagrid1.Enabled = Enabled     statement 

        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try
            'Set the Required SubControls of HeaderDetails either as ReadOnly or disabled depending On the 
            'Parameter passed (true/false)

            'If Ctls are to be set to readonly property , use objGlobalDefs.setreadonly method 

            'For DatagridCtls use     datagrid1.Enabled = Enabled     statement 

        Catch
            Throw
        End Try
    End Function

#End Region

#Region "  Footer Ctls  "

    Public Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try
            'Set the Required Footer Controls either as ReadOnly or disabled depending On the 
            'Parameter passed (true/false)

            'If Ctls are to be set to readonly property , use objGlobalDefs.setreadonly method 

            'For DatagridCtls use     datagrid1.Enabled = Enabled     statement  

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sets Enabled on the key (footer) fields, with TXTBrID among them. FnShowNonKeyFlds passes
    ''' Not ShwNonKeyflds, so these are always the inverse of the header controls: when the key
    ''' fields are editable, the cheque details are locked, and the reverse.
    ''' </summary>
    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            'Set the Required Footer Controls either as ReadOnly or disabled depending On the 
            'Parameter passed (true/false)

            'If Ctls are to be set to readonly property , use objGlobalDefs.setreadonly method 

            'For DatagridCtls use     datagrid1.Enabled = Enabled     statement
            TXTInstrNo.Enabled = Enabled
            TXTBankName.Enabled = Enabled
            TXTDraweeBr.Enabled = Enabled
            TXTBrID.Enabled = Enabled
            TTDProcessDt.Enabled = Enabled
            TXTBRSPrdId.Enabled = Enabled
            TXTBRSAcctId.Enabled = Enabled
            CBOChequeType.Enabled = Enabled
            TXTMICRNO.Enabled = Enabled


        Catch
            Throw
        End Try
    End Function

#End Region

#Region "  Footer Sub Ctls  "

    Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try
            'Set the Required SubControls of FooterDetails either as ReadOnly or disabled depending On the 
            'Parameter passed (true/false)

            'If Ctls are to be set to readonly property , use objGlobalDefs.setreadonly method 

            'For DatagridCtls use     datagrid1.Enabled = Enabled     statement

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Handles the three find controls beside the key fields. These use Disabled rather than
    ''' Enabled, so the flag is inverted: Enabled=True gives Disabled=False.
    ''' </summary>
    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
            'Set the Required SubControls of FooterDetails either as ReadOnly or disabled depending On the 
            'Parameter passed (true/false)

            'If Ctls are to be set to readonly property , use objGlobalDefs.setreadonly method 

            'For DatagridCtls use     datagrid1.Enabled = Enabled     statement 

            TTFTXTBrID.Disabled = Not Enabled
            TTFTXTBRSPrdId.Disabled = Not Enabled
            TTFTXTBRSAcctId.Disabled = Not Enabled

            ' The class attribute is removed before it is added again, so each control ends up
            ' with just the class chosen below.
            TTFTXTBrID.Attributes.Remove("Class")
            TTFTXTBRSPrdId.Attributes.Remove("Class")
            TTFTXTBRSAcctId.Attributes.Remove("Class")

            ' For example, Enabled=True gives each find control the class "find", and False gives
            ' "finddisabled". The look follows the state that was set just above.
            If Enabled Then
                TTFTXTBrID.Attributes.Add("Class", "find")
                TTFTXTBRSPrdId.Attributes.Add("Class", "find")
                TTFTXTBRSAcctId.Attributes.Add("Class", "find")
            Else
                TTFTXTBrID.Attributes.Add("Class", "finddisabled")
                TTFTXTBRSPrdId.Attributes.Add("Class", "finddisabled")
                TTFTXTBRSAcctId.Attributes.Add("Class", "finddisabled")
            End If

        Catch
            Throw
        End Try
    End Function

#End Region

#End Region

#Region "     Set UI Values to DB Values     "

    ''' <summary>
    ''' Acts only when SetXml is True. It then copies column CtlName of row 0 in table TableName
    ''' into Hdnxml. If the table has no rows, Rows(0) throws and the error is rethrown. With SetXml
    ''' False, nothing happens.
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
    ''' Blanks the page's working data. For each named table it first makes sure a row 0 exists and
    ''' then resets the listed fields of row 0 only. Any further rows are left as they are.
    ''' </summary>
    Public Function FnClearDataset()
        Try
            'Procedure to Clear DataSet.Tables(0).Tables(0)
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                ' An empty row is added only when the table has none, so the Rows(0) access that
                ' follows cannot fail.
                Dim TempRow As DataRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(TempRow)
            End If

            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("DBrID") = ""
                .Item("BrID") = ""
                .Item("ProcessDt") = ""
                .Item("Instrno") = ""
                .Item("DraweeBank") = ""
                .Item("BranchName") = ""
                .Item("Details_GrdXml") = ""
                .Item("Details_TotXml") = ""
                .Item("Details_DelRows") = ""
                ' The grid record count is reset to the number 0, while the other fields are reset
                ' to empty strings.
                .Item("Details_GridRecCnt") = 0
                .Item("DataGrid1") = ""
                .Item("ChequeType") = ""
                .Item("MICRNo") = ""
                .Item("RECEIPT") = ""
            End With

            If dsFlds.Tables("BRS_tBillsReceivDet").Rows.Count <= 0 Then
                Dim TempRow As DataRow = dsFlds.Tables("BRS_tBillsReceivDet").NewRow
                dsFlds.Tables("BRS_tBillsReceivDet").Rows.Add(TempRow)
            End If

            With dsFlds.Tables("BRS_tBillsReceivDet").Rows(0)
                .Item("DBRSPrdId") = ""
                .Item("BRSPrdId") = ""
                .Item("DBRSAcctId") = ""
                .Item("BRSAcctId") = ""
                .Item("BRDID") = ""
            End With

            If dsFlds.Tables("BRS_tInstrAcctLink").Rows.Count <= 0 Then
                Dim TempRow As DataRow = dsFlds.Tables("BRS_tInstrAcctLink").NewRow
                dsFlds.Tables("BRS_tInstrAcctLink").Rows.Add(TempRow)
            End If

            With dsFlds.Tables("BRS_tInstrAcctLink").Rows(0)
                .Item("BRID_BRS_tInstrAcctLink") = ""
                .Item("PRDID") = ""
                .Item("AcctID") = ""
            End With

            If dsFlds.Tables("SAM_tPDC").Rows.Count <= 0 Then
                Dim TempRow As DataRow = dsFlds.Tables("SAM_tPDC").NewRow
                dsFlds.Tables("SAM_tPDC").Rows.Add(TempRow)
            End If

            With dsFlds.Tables("SAM_tPDC").Rows(0)
                .Item("ChequeNo") = ""
                .Item("ChequeDt") = ""
                .Item("Amount") = ""
                .Item("BankName_SAM_tPDC") = ""
                .Item("DraweeBranch") = ""
                .Item("Chequesubmission") = ""
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim TempRow As DataRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(TempRow)
            End If

            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim TempRow As DataRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(TempRow)
            End If

            ' For TBLOMTASK this function only ensures a row 0 exists. Resetting its contents is
            ' left to ProcClearOMTaskDS, which receives the whole dataset.
            ProcClearOMTaskDS(dsFlds)

        Catch
            Throw
        End Try

    End Function

#End Region

#Region "     Toggle Display of NonKey Fields     "

    ''' <summary>
    ''' Switches the page between key entry and detail entry. For example, with ShwNonKeyflds=True
    ''' on a main page, the parent header controls are enabled and the parent key controls disabled,
    ''' this page's header is enabled and its key fields disabled, and focus goes to the first
    ''' non-key control. False reverses each of these and focuses TXTBrID.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, _
                                     Optional ByVal IsSetFocus As Boolean = True)
        Try
            'If Page is Called in ChildMode (from MainDBScreen) Then Code to DisableCtls of HD / FT / BT 
            'When ShwNonKeyflds is True Else Code to Enable Ctls of HD / FT / BT (of the calling Screen)

            If IsChildPage Then
                ' When the page runs as a child, every parent control group is disabled whatever
                ' the flag, so only this page's own controls follow ShwNonKeyflds.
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

            'Following Methods will disable Child Formm(Current pages' ie BSDB001 in this case)Controls
            'When  ShwNonKeyflds flag is set to False***

            FnEnableCtls(ShwNonKeyflds)
            ' The header and key groups always get opposite values, so exactly one of the two
            ' sections is editable after this call.
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not ShwNonKeyflds)
            FnEnableSubKeyCtls(Not ShwNonKeyflds)

            ' IsSetFocus defaults to True. Callers pass False to change the enabled state without
            ' moving the cursor.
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
#End Region

#Region "  Set Focus to the First Control  "

    ''' <summary>
    ''' Both branches do the same thing: they focus TXTBrID, but only when it is enabled. After
    ''' FnShowNonKeyFlds(False), FnEnableKeyCtls(True) has just enabled it.
    ''' </summary>
    Public Function FnFocusToFirstKCtl()
        Try
            'Function to set focus on the First KEy Ctl on the Page.
            If IsChildPage Then
                'If Page is Child of Main Page
                If TXTBrID.Enabled Then
                    SetFocus("TXTBrID")
                End If
            Else
                'If it is the Main Page
                If TXTBrID.Enabled Then
                    SetFocus("TXTBrID")
                End If

            End If

        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Execute function with values          "
    ''' <summary>
    ''' The order of steps matters. FnAssignToDataset first copies the UI into dsFlds so the
    ''' outgoing XML holds the user's input. Then evDateTime is stamped and the XML is sent through
    ''' FnSetToDB. Element 1 of the reply is read back into dsFlds, and element 0 is returned.
    ''' FnExecuteTask runs last, so it reads evTaskName from the refreshed data.
    ''' </summary>
    Public Function FnExecuteValues()

        Try

            FnAssignToDataset()

            Dim dtNow As DateTime = Now
            ' The timestamp is the date in Global_asax.DateFormat, two spaces, then the TimeSpan
            ' text of the time of day. For example, 14:05:09.1234567 gives the date followed by "
            ' 14:05:09.1234567".
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            Dim StrXmlStr() As String

            ' FnSetToDB returns a string array. Index 0 becomes this function's result, and index
            ' 1 is XML that FuncGetXMLString loads back into dsFlds.
            StrXmlStr = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, _
                                    dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrXmlStr(1), _
                                    ColnEntVar, dsFlds, _
                                    StrRtnErrMsg, StrDetXmlSchema)

            ' The result is assigned before FnExecuteTask runs, so any tasks it starts see dsFlds
            ' as the server returned it.
            FnExecuteValues = StrXmlStr(0)
            FnExecuteTask()

        Catch
            Throw
        End Try

    End Function
#End Region

#Region "Print Button functions "
    ''' <summary>
    ''' Follows the same steps as FnExecuteValues and also sends the data through FnSetToDB. The
    ''' order of assign, stamp, send, read back and execute task is the same.
    ''' </summary>
    Public Function FnPrintValues()

        Try

            FnAssignToDataset()

            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            Dim StrXmlStr() As String

            StrXmlStr = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, _
                                    dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrXmlStr(1), _
                                    ColnEntVar, dsFlds, _
                                    StrRtnErrMsg, StrDetXmlSchema)

            FnPrintValues = StrXmlStr(0)
            FnExecuteTask()

        Catch
            Throw
        End Try

    End Function
#End Region

#Region "     Rtn UI Event Functions/Triggers     "

    ''' <summary>
    ''' Follows the same round trip, but through FnCallFrmUIEvent, which also receives the control
    ''' name and event name. That lets the server respond to that particular control event.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            FnAssignToDataset()

            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            Dim StrXmlStr() As String

            StrXmlStr = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, _
                                    dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrXmlStr(1), _
                                    ColnEntVar, dsFlds, _
                                    StrRtnErrMsg, StrDetXmlSchema)

            FnUIEventRtnFuncs = StrXmlStr(0)
            FnExecuteTask()

        Catch
            Throw
        End Try
    End Function

#End Region

#Region "     Page Init/Load Event Tasks     "

    ''' <summary>
    ''' Unlike the execute, print and UI event paths, this does not call FnAssignToDataset, so
    ''' dsFlds is sent as it already stands rather than as read from the controls.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Try
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            Dim StrXmlStr() As String

            StrXmlStr = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, _
                                    dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrXmlStr(1), _
                                    ColnEntVar, dsFlds, _
                                    StrRtnErrMsg, StrDetXmlSchema)

            FnPageInitFuncs = StrXmlStr(0)
            FnExecuteTask()

        Catch
            Throw
        End Try
    End Function

#End Region

#End Region

#Region "     Common ExecuteTasks with One Param     "

    ''' <summary>
    ''' Works in two modes. With a FnName, it returns one script call per task. For example, "A|B"
    ''' with "FnExecuteTasks" gives "FnExecuteTasks('A');FnExecuteTasks('B');". With an empty
    ''' FnName, it calls FnExeCuteServerTasks once per task and returns Nothing.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim arrTaskNames() As String = Split(Value, "|")
            Dim Itr1 As Integer
            Dim Count As Integer = arrTaskNames.Length - 1

            For Itr1 = 0 To Count
                If FnName <> "" Then
                    ' The result starts as Nothing, which VB concatenation treats as an empty
                    ' string, so the first call appends cleanly.
                    FnSplitTaskGrp = FnSplitTaskGrp & FnName & "('" & arrTaskNames(Itr1) & "');"
                Else
                    FnExeCuteServerTasks(arrTaskNames(Itr1))
                End If
            Next

        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Reads evTaskName from the dataset and keeps it in ViewState, then emits the client script
    ''' and runs the server hook for each task. After that, AsgnEntColintoStorage is called. When
    ''' there are no tasks, none of this happens.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try

            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")

            ' A ViewState value of Nothing also compares equal to "" here, so a missing task name
            ' skips the block just as an empty one does.
            If ViewState("ScrTaskName") <> "" Then

                Dim Value As String
                Value = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"

                ' Two script keys are used because a startup script registered under a key that is
                ' already in use in the same request is ignored. Separate keys let the postback
                ' path and the other path each emit their calls.
                If Not IsFromPB Then
                    RegisterStartupScript("ExecuteTask", Value)
                Else
                    RegisterStartupScript("DefaultExecuteTask", Value)
                End If

                ' The server side of each task runs after the client script has been registered,
                ' in the same order as the names in evTaskName.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")

                AsgnEntColintoStorage()
            End If
            '**** Add/Modify any Page Specific task code below - CUser Defined Functions ****

        Catch
            Throw
        End Try
    End Function

#End Region

#Region "     Set Captions from XML     "

    ''' <summary>
    ''' Returns a fixed XML document of control name and caption pairs under DETAIL/Table elements.
    ''' It does not depend on dsFlds or any page state, so every call returns the same text.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        Try
            Return "<DETAIL>  " & _
                  "<Table>    " & _
                  "<PageCtlName>AcctID</PageCtlName>    " & _
                  "<PageCtlCaption>Account ID</PageCtlCaption>  " & _
                  "</Table>  " & _
                  "<Table>    " & _
                  "<PageCtlName>Amount</PageCtlName>    " & _
                  "<PageCtlCaption>Amount</PageCtlCaption>  " & _
                  "</Table>  " & _
                  "<Table>    " & _
                  "<PageCtlName>BankName_SAM_tPDC</PageCtlName>    " & _
                  "<PageCtlCaption>BankName</PageCtlCaption>  " & _
                  "</Table>  " & _
                  "<Table>    " & _
                  "<PageCtlName>BRDID</PageCtlName>    " & _
                  "<PageCtlCaption>BRDID</PageCtlCaption>  " & _
                  "</Table>  " & _
                  "<Table>    " & _
                  "<PageCtlName>BrID</PageCtlName>    " & _
                  "<PageCtlCaption>Branch ID</PageCtlCaption>  " & _
                  "</Table>  " & _
                  "<Table>    " & _
                  "<PageCtlName>BRID_BRS_tInstrAcctLink</PageCtlName>    " & _
                  "<PageCtlCaption>Branch ID</PageCtlCaption>  " & _
                  "</Table>  " & _
                  "<Table>    " & _
                  "<PageCtlName>BRSAcctId</PageCtlName>    " & _
                  "<PageCtlCaption>BRS Account ID</PageCtlCaption>  " & _
                  "</Table>  " & _
                  "<Table>    " & _
                  "<PageCtlName>BRSPrdId</PageCtlName>    " & _
                  "<PageCtlCaption>BRS Product ID</PageCtlCaption>  " & _
                  "</Table>  " & _
                  "<Table>    " & _
                  "<PageCtlName>ChequeDt</PageCtlName>    " & _
                  "<PageCtlCaption>Cheque Date</PageCtlCaption>  " & _
                  "</Table>  " & _
                  "<Table>    " & _
                  "<PageCtlName>ChequeNo</PageCtlName>    " & _
                  "<PageCtlCaption>Cheque No</PageCtlCaption>  " & _
                  "</Table>  " & _
                  "<Table>    " & _
                  "<PageCtlName>Chequesubmission</PageCtlName>    " & _
                  "<PageCtlCaption>BRS Account ID</PageCtlCaption>  " & _
                  "</Table>  " & _
                  "<Table>    " & _
                  "<PageCtlName>Details</PageCtlName>    " & _
                  "<PageCtlCaption>Details</PageCtlCaption>  " & _
                  "</Table>  " & _
                  "<Table>    " & _
                  "<PageCtlName>DraweeBranch</PageCtlName>    " & _
                  "<PageCtlCaption>DraweeBranch</PageCtlCaption>  " & _
                  "</Table>  " & _
                  "<Table>    " & _
                  "<PageCtlName>FromChqDt</PageCtlName>    " & _
                  "<PageCtlCaption>From Cheque Date</PageCtlCaption>  " & _
                  "</Table>  " & _
                  "<Table>    " & _
                  "<PageCtlName>PGCaption</PageCtlName>    " & _
                  "<PageCtlCaption>PDC Batch Process</PageCtlCaption>  " & _
                  "</Table>  " & _
                  "<Table>    " & _
                  "<PageCtlName>PRDID</PageCtlName>    " & _
                  "<PageCtlCaption>Product ID</PageCtlCaption>  " & _
                  "</Table>  " & _
                  "<Table>    " & _
                  "<PageCtlName>ProcessDt</PageCtlName>    " & _
                  "<PageCtlCaption>Process Date</PageCtlCaption>  " & _
                  "</Table>  " & _
                  "<Table>    " & _
                  "<PageCtlName>ToChqDt</PageCtlName>    " & _
                  "<PageCtlCaption>To Cheque Date</PageCtlCaption>  " & _
                  "</Table></DETAIL>"
        Catch
            Throw
        End Try
    End Function

#End Region

    ''' <summary>
    ''' FnSplitTaskGrp calls this once per task name when it is given an empty FnName. As shown, the
    ''' body is empty, so tasks act only through the emitted client script.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)

    End Function

    'Custom function to add values to the main dataset (not from grid)
    Private Function FnAssignToDS1(ByRef DSet As DataSet, _
                ByVal ItmName As String, _
                ByVal ItmVal As String, _
                ByVal RowID As Integer)
        ' Writes ItmVal into row RowID of the first table. It adds a String column named ItmName
        ' first if no column matches that name exactly. Row RowID must already exist, and a
        ' Nothing ItmVal throws at ToString.
        Dim ColExists As Boolean = False
        Dim TempCol As New DataColumn
        Try
            For I As Integer = 0 To DSet.Tables(0).Columns.Count - 1
                If DSet.Tables(0).Columns(I).ColumnName = ItmName Then
                    ColExists = True
                    Exit For
                End If
            Next
            If Not ColExists Then
                DSet.Tables(0).Columns.Add(ItmName, System.Type.GetType("System.String"))
            End If
            DSet.Tables(0).Rows(RowID).Item(ItmName) = ItmVal.ToString
        Catch Ex As Exception
            Throw
        End Try
    End Function

    Public Function FnGridUpdate()
        Try
            Dim OPDT As New DataTable
            Dim DT As New DataTable
            Dim dsnew As New DataSet
            Dim dsold As New DataSet
            Dim dsNewxml As New DataSet
            Dim ds1 As DataSet
            ' An empty btnHidden means no grid data has been stored yet, so there is nothing to
            ' update.
            If btnHidden.Value = "" Then Exit Function
            ds1 = objTdll.FnXMLToDS(btnHidden.Value, "")
            dsNewxml = ds1
            DT = ds1.Tables(0)

            ' Only the items on the current page are visited. For example, with page index 2, page
            ' size 10 and K=3, the dropdown in grid item 3 updates ITEMDET row 23.
            For K As Integer = 0 To datagrid1.Items.Count - 1
                ' Grid item K of the current page is paired with its ITEMDET row, and the text of
                ' the dropdown, not its value, goes into cmpname.
                ds1.Tables("ITEMDET").Rows.Item(datagrid1.CurrentPageIndex * datagrid1.PageSize + K).Item("cmpname") = CType(datagrid1.Items(K).Cells(4).FindControl("LBLChequesubmission"), DropDownList).SelectedItem.Text
            Next
            ' Mode 2 re-enables the paging buttons and text boxes and refreshes the page count
            ' label.
            FnGridProperty(2)
            ' The edited XML is written back before binding, so later postbacks parse the updated
            ' data from btnHidden.
            btnHidden.Value = ds1.GetXml
            datagrid1.DataSource = ds1
            datagrid1.DataBind()

        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            If ToolTxt.Value = "M" Then

                Dim ds As DataSet
                ds = objTdll.FnXMLToDS(btnHidden.Value, "")
                ' The grid returns to the first page because a DataGrid throws on bind when
                ' CurrentPageIndex is past the last page, and a larger page size can reduce the
                ' page count.
                datagrid1.CurrentPageIndex = 0
                ' The text is converted to a number for this check, so text that isn't numeric
                ' throws. An empty box, as the last use leaves it, or a value of 0 or less keeps
                ' the current page size.
                If TextBox1.Text <> "" AndAlso TextBox1.Text > 0 Then
                    datagrid1.PageSize = TextBox1.Text
                End If
                TextBox1.Text = ""
                FnGridProperty(2)
                datagrid1.DataSource = ds
                datagrid1.DataBind()
                ' FnGridProperty(2) already set this label, but before the rebind. Setting it
                ' again after DataBind shows the page count for the new page size.
                Label3.Text = "Of " & datagrid1.PageCount

            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Jumps to the zero-based page number typed in TextBox2, and only when ToolTxt is "M". For
    ''' example, with PageCount 5, "3" shows the fourth page, while "5" or a negative number leaves
    ''' the page unchanged. Text that is not numeric throws during the comparison.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            If ToolTxt.Value = "M" Then
                Dim ds As DataSet
                ds = objTdll.FnXMLToDS(btnHidden.Value, "")
                If datagrid1.PageCount > TextBox2.Text Then
                    If TextBox2.Text >= 0 Then
                        datagrid1.CurrentPageIndex = TextBox2.Text
                    End If
                End If
                ' The box is reset to 0 after every use, so the next click without input asks for
                ' the first page.
                TextBox2.Text = 0
                FnGridProperty(2)
                datagrid1.DataSource = ds
                datagrid1.DataBind()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Sets the paging tools by mode. Mode 1 locks the buttons and boxes, mode 2 unlocks them and
    ''' refreshes the page count label, and mode 3 locks them and also clears the boxes. Any other
    ''' value changes nothing.
    ''' </summary>
    Public Function FnGridProperty(ByVal strint As Integer)
        Try
            If strint = "1" Then
                Button1.Enabled = False
                Button2.Enabled = False
                Button3.Enabled = False
                TextBox1.ReadOnly = True
                TextBox2.ReadOnly = True
            End If
            If strint = "2" Then
                Button1.Enabled = True
                Button2.Enabled = True
                Button3.Enabled = True
                ' PageCount here reflects the last bind. If a caller rebinds afterwards with a
                ' different size, the label must be set again.
                Label3.Text = "Of " & datagrid1.PageCount
                TextBox1.ReadOnly = False
                TextBox2.ReadOnly = False
            End If
            If strint = "3" Then
                Button1.Enabled = False
                Button2.Enabled = False
                Button3.Enabled = False
                TextBox1.ReadOnly = True
                TextBox2.ReadOnly = True
                TextBox1.Text = ""
                TextBox2.Text = 0
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Sub datagrid1_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles datagrid1.ItemCommand
        ' Only the "Update" command is handled. Other grid commands fall through with no change.
        If e.CommandName = "Update" Then
            Dim DR As DataRow
            Dim ds1 As DataSet
            ds1 = objTdll.FnXMLToDS(btnHidden.Value, "")
            ' The clicked item is matched by the BRDID in cell 9, and only the first matching row
            ' is updated.
            For Each DR In ds1.Tables(0).Rows
                If DR("BRDID").ToString() = e.Item.Cells(9).Text Then
                    DR("cmpid") = CType(e.Item.Cells(4).FindControl("LBLChequesubmission"), DropDownList).SelectedValue
                    DR("Cmpname") = CType(e.Item.Cells(4).FindControl("LBLChequesubmission"), DropDownList).SelectedItem
                    Exit For
                End If
            Next
            ' The changed dataset is saved back into btnHidden before rebinding, so the edit
            ' persists across postbacks.
            btnHidden.Value = ds1.GetXml
            datagrid1.DataSource = ds1
            datagrid1.DataBind()
        End If
    End Sub

    ''' <summary>
    ''' Before the page changes, each visible item's dropdown value is copied into Chequesubmission
    ''' on every ITEMDET row whose BRDID matches cell 9. This keeps choices made on the page being
    ''' left. Each visible item scans all rows, so matching is not limited to the current page's
    ''' slice.
    ''' </summary>
    Sub datagrid1_PageIndexChanged(ByVal source As Object, ByVal e As DataGridPageChangedEventArgs) Handles datagrid1.PageIndexChanged
        Try
            Dim OPDT As New DataTable
            Dim DT As New DataTable
            Dim dsnew As New DataSet
            Dim dsold As New DataSet
            Dim dsNewxml As New DataSet
            Dim ds1 As DataSet
            ds1 = objTdll.FnXMLToDS(btnHidden.Value, "")
            For i As Integer = 0 To datagrid1.Items.Count - 1
                For j As Integer = 0 To ds1.Tables("ITEMDET").Rows.Count - 1
                    If ds1.Tables("ITEMDET").Rows(j)("BRDID") = datagrid1.Items(i).Cells(9).Text Then
                        If CType(datagrid1.Items(i).Cells(10).FindControl("LBLChequesubmission"), DropDownList).SelectedValue = "" Then
                            ds1.Tables("ITEMDET").Rows(j)("Chequesubmission") = ""
                        Else
                            ds1.Tables("ITEMDET").Rows(j)("Chequesubmission") = CType(datagrid1.Items(i).Cells(10).FindControl("LBLChequesubmission"), DropDownList).SelectedValue
                        End If
                    End If
                Next
            Next
            ' e.NewPageIndex is the page the user picked in the grid's pager, and it is applied
            ' before the rebind.
            datagrid1.CurrentPageIndex = e.NewPageIndex
            If datagrid1.CurrentPageIndex >= 0 Then
                datagrid1.CurrentPageIndex = e.NewPageIndex
            Else
                If Not (datagrid1.CurrentPageIndex = 0) Then
                    datagrid1.CurrentPageIndex = datagrid1.CurrentPageIndex - 1
                    datagrid1.Visible = True
                End If
            End If
            FnGridProperty(2)
            ' The XML with the saved dropdown values is written back before binding, so returning
            ' to the earlier page later shows those choices.
            btnHidden.Value = ds1.GetXml
            datagrid1.DataSource = ds1
            datagrid1.DataBind()
        Catch ex As Exception
            Throw
        End Try
    End Sub


    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Saves the dropdown text of each visible row into cmpname and rebinds, through the same
        ' path FnGridUpdate uses elsewhere.
        FnGridUpdate()
    End Sub

    Private Sub DTXTBRSPrdId_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DTXTBRSPrdId.TextChanged
    End Sub


End Class
