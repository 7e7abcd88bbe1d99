' Controls the state of the loan application register page: which groups of inputs are enabled,
' where focus lands, how the backing DataSet dsFlds is reset, and how page state is sent to
' objOMan and read back. FnShowNonKeyFlds switches between key mode and detail mode. In key mode
' the branch, product and loan application number are editable; in detail mode every other field
' is. It calls the parent-form, sub, key and sub-key enable methods with opposite flags and then
' moves focus. FnExecuteValues, FnPrintValues, FnUIEventRtnFuncs and FnPageInitFuncs share one
' round trip: stamp evDateTime, serialise dsFlds through objXmlMsg, call objOMan, rebuild dsFlds
' from the reply and hand off to FnExecuteTask. FnExecuteTask then reads the evTaskName column and
' turns its pipe-separated task list into a client startup script plus a server-side pass over the
' same names.
#Region " Imports "
Imports System
Imports VB = Microsoft.VisualBasic
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data
Imports Microsoft.VisualBasic.DateAndTime
#End Region
Partial Public Class UL_LnApplnReg_View
    Inherits System.Web.UI.Page

#Region " Declarations "
#End Region

#Region " Controls "
#End Region

#Region " Public Function to Clear Key Controls "
    ''' <summary>
    ''' Blanks both the D-prefixed and the plain text boxes for the product and loan application
    ''' number keys; the branch key box TXTBrID is not touched here, so its value survives a clear.
    ''' </summary>
    Public Function FnClearKeyCtls()
        Try
            Me.DTXTPrdID.Text = ""
            Me.TXTPrdID.Text = ""
            Me.DTXTLANo.Text = ""
            Me.TXTLANo.Text = ""
        Catch ex As Exception
            ' A bare Throw rethrows the same exception with its original stack trace, so the
            ' caller sees where the failure really happened; most methods below wrap their bodies
            ' the same way.
            Throw
        End Try
    End Function
#End Region

#Region " Public Function to Assign FocusTo First Control"
    ''' <summary>
    ''' Focus goes to VLBReceiptDate only when it is enabled, so after FnShowNonKeyFlds(False) has
    ''' disabled the detail fields this call leaves focus where it was.
    ''' </summary>
    Public Function FnFocusToFirstCtl()
        Try
            If IsChildPage = True Then
                If VLBReceiptDate.Enabled = True Then
                    SetFocus("VLBReceiptDate")
                End If
            Else
                If VLBReceiptDate.Enabled = True Then
                    SetFocus("VLBReceiptDate")
                End If
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region " Public Function to Enable/Disable Parent Form Controls "
    Public Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region " Public Function to Enable/Disable Controls "
    ''' <summary>
    ''' Toggles every detail (non-key) input as one group. Web server controls take the flag through
    ''' Enabled, while ADDADDRESS, btnAddToGRDGRID and ADDNomAdd are set through Disabled and so get
    ''' the inverse; passing True leaves all of them usable.
    ''' </summary>
    Public Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            Me.VLBReceiptDate.Enabled = Enabled
            Me.VLBPrdName.Enabled = Enabled
            Me.VLBCusID.Enabled = Enabled
            Me.VLBMemNo.Enabled = Enabled
            Me.VLBTitle.Enabled = Enabled
            Me.VLBInitial.Enabled = Enabled
            Me.VLBMemLName.Enabled = Enabled
            Me.ADDADDRESS.Disabled = Not Enabled
            Me.GRDGRID.Enabled = Enabled
            Me.btnAddToGRDGRID.Disabled = Not Enabled
            Me.TXTType.Enabled = Enabled
            Me.TXTJointID.Enabled = Enabled
            Me.VLBMemberNo.Enabled = Enabled
            Me.VLBAppFName.Enabled = Enabled
            Me.VLBAppLName.Enabled = Enabled
            Me.ADDNomAdd.Disabled = Not Enabled
            Me.VLBPurpose.Enabled = Enabled
            Me.VLBLoanNo.Enabled = Enabled
            Me.VLBAmtApplied.Enabled = Enabled
            Me.VLBAmtRecommended.Enabled = Enabled
            Me.VLBSancAmt.Enabled = Enabled
            Me.VLBLoanAmt.Enabled = Enabled
            Me.VLBServCharge.Enabled = Enabled
            Me.VLBServAmout.Enabled = Enabled
            Me.VLBServDate.Enabled = Enabled
            Me.VLBRecNo.Enabled = Enabled
            Me.VLBApplnStatus.Enabled = Enabled
            Me.VLBInspectionDate.Enabled = Enabled
            Me.VLBLSONO.Enabled = Enabled
            Me.VLBLSONODate.Enabled = Enabled
            Me.VLBDateoffirstDisb.Enabled = Enabled
            Me.VLBDateoffinalDisb.Enabled = Enabled
            Me.VLBBCS_Sent_HO.Enabled = Enabled
            Me.VLBEVC_Sent_HO.Enabled = Enabled
            Me.VLBSanctionBy.Enabled = Enabled
            Me.VLBSancDate.Enabled = Enabled
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region " Public Function to Enable/Disable ParentForm Buttons "
    Public Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region " Public Function to Enable/Disable Buttons "
    ''' <summary>
    ''' The two address controls are also toggled by FnEnableCtls, so whichever of the two methods
    ''' runs last decides their state.
    ''' </summary>
    Public Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try
            Me.ADDADDRESS.Disabled = Not Enabled
            Me.ADDNomAdd.Disabled = Not Enabled
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region " Public Function to Enable/Disable ParentFrom Key Controls "
    Public Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region " Public Function to Enable/Disable Key Controls "
    ''' <summary>
    ''' FnShowNonKeyFlds enables these key inputs opposite to the detail inputs, so only one of the
    ''' two groups is editable at a time.
    ''' </summary>
    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            Me.TXTBrID.Enabled = Enabled
            Me.TXTPrdID.Enabled = Enabled
            Me.TXTLANo.Enabled = Enabled
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region " Public Function to Enable/Disable ParentFrm  SubKey Controls "
    Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region " Public Function to Enable/Disable SubKey Controls "
    ''' <summary>
    ''' The lookup triggers beside the three key fields are HTML controls, so the flag is inverted
    ''' into Disabled and mirrored into a CSS class.
    ''' </summary>
    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
            Me.TTFTXTBrID.Disabled = Not Enabled
            Me.TTFTXTPrdID.Disabled = Not Enabled
            Me.TTFTXTLANo.Disabled = Not Enabled
            ' The class attribute is removed first so each trigger ends with exactly one class,
            ' 'find' when usable or 'finddisabled' when not, whatever state it was in before.
            Me.TTFTXTBrID.Attributes.Remove("Class")
            Me.TTFTXTPrdID.Attributes.Remove("Class")
            Me.TTFTXTLANo.Attributes.Remove("Class")
            If Enabled = True Then
                Me.TTFTXTBrID.Attributes.Add("Class", "find")
                Me.TTFTXTPrdID.Attributes.Add("Class", "find")
                Me.TTFTXTLANo.Attributes.Add("Class", "find")
            Else
                Me.TTFTXTBrID.Attributes.Add("Class", "finddisabled")
                Me.TTFTXTPrdID.Attributes.Add("Class", "finddisabled")
                Me.TTFTXTLANo.Attributes.Add("Class", "finddisabled")
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region " Public Function to Enable/Disable ParentFrm Sub Controls "
    Public Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region " Public Function to Enable/Disable Sub Controls "
    Public Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region " Public Function to Set Table Value to the Hidden Field "
    ''' <summary>
    ''' Copies column CtlName from row 0 of table TableName in dsFlds into the hidden field Hdnxml;
    ''' with SetXml False nothing happens. A missing table, an empty table or a DBNull cell makes
    ''' the call throw rather than leave the field unchanged.
    ''' </summary>
    Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If SetXml = True Then
                Me.Hdnxml.Value = dsFlds.Tables(TableName).Rows(0).Item(CtlName)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region " Function to Clear Dataset "
    ''' <summary>
    ''' Resets dsFlds to a blank single-record state. For each table it first guarantees that a row
    ''' 0 exists, because the With blocks index Rows(0) directly and would throw on an empty table,
    ''' then overwrites the listed columns. Only row 0 is reset; extra rows already in a table stay
    ''' as they are, and every table named here must already exist in dsFlds.
    ''' </summary>
    Public Function FnClearDataset()
        Try
            If dsFlds.Tables("LON_tLnApplnReg").Rows.Count <= 0 Then
                Dim drLN_tLReg As DataRow = dsFlds.Tables("LON_tLnApplnReg").NewRow
                dsFlds.Tables("LON_tLnApplnReg").Rows.Add(drLN_tLReg)
            End If

            With dsFlds.Tables("LON_tLnApplnReg").Rows(0)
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
                .Item("AmtApplied") = ""
                .Item("AmtRecommended") = ""
                .Item("SancAmt") = ""
                .Item("LoanAmt") = ""
                .Item("ServCharge") = ""
                .Item("ServAmout") = ""
                .Item("ServDate") = ""
                .Item("RecNo") = ""
                .Item("ApplnStatus") = ""
                .Item("InspectionDate") = ""
                .Item("LSONO") = ""
                .Item("LSONODate") = ""
                .Item("DateoffirstDisb") = ""
                .Item("DateoffinalDisb") = ""
                .Item("BCS_Sent_HO") = ""
                .Item("EVC_Sent_HO") = ""
                .Item("DSanctionBy") = ""
                .Item("SanctionBy") = ""
                .Item("SancDate") = ""
            End With

            If dsFlds.Tables("SAM_tAddDetl").Rows.Count <= 0 Then
                Dim drSM_tAdd As DataRow = dsFlds.Tables("SAM_tAddDetl").NewRow
                dsFlds.Tables("SAM_tAddDetl").Rows.Add(drSM_tAdd)
            End If

            With dsFlds.Tables("SAM_tAddDetl").Rows(0)
                .Item("ADDRESS") = ""
            End With

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim drTblCtrl As DataRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(drTblCtrl)
            End If

            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("GRID_GrdXml") = ""
                .Item("GRID_TotXml") = ""
                .Item("GRID_DelRows") = ""
                ' The grid record count is reset to the number 0 rather than to an empty string,
                ' unlike the other columns in this row.
                .Item("GRID_GridRecCnt") = 0
                .Item("Address") = ""
                .Item("BusnsDate") = ""
                .Item("AddRO") = ""
                .Item("OprBrID") = ""
                .Item("AddCO") = ""
                .Item("NominAddr") = ""
            End With

            If dsFlds.Tables("LON_tLnApplnRegDetl").Rows.Count <= 0 Then
                Dim drLN_tApp As DataRow = dsFlds.Tables("LON_tLnApplnRegDetl").NewRow
                dsFlds.Tables("LON_tLnApplnRegDetl").Rows.Add(drLN_tApp)
            End If

            With dsFlds.Tables("LON_tLnApplnRegDetl").Rows(0)
                .Item("Type") = ""
                .Item("JointID") = ""
                .Item("MemberNo") = ""
                .Item("AppFName") = ""
                .Item("AppLName") = ""
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim drTblCtrlDef As DataRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drTblCtrlDef)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With

            ' For TBLOMTASK this method only guarantees the row; its columns are reset by
            ' ProcClearOMTaskDS, which receives the whole dsFlds.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim drTblOMTask As DataRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drTblOMTask)
            End If
            Call ProcClearOMTaskDS(dsFlds)

        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region " Function to Show NonKey Flds "
    ''' <summary>
    ''' Switches the page between key entry and detail entry. With ShwNonKeyflds True the detail and
    ''' sub controls are enabled and the key and sub-key controls disabled; False reverses this. On
    ''' a child page the parent-form groups are all passed False whatever the flag. Example:
    ''' ShwNonKeyflds False with IsSetFocus True on a standalone page enables TXTBrID and its lookup
    ''' triggers, disables VLBReceiptDate and the rest, and puts focus on TXTBrID.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, _
                                     Optional ByVal IsSetFocus As Boolean = True)
        Try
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
            ' These enable calls must run before the focus call below, because both focus methods
            ' check Enabled on their target and would skip a control that is still disabled.
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not ShwNonKeyflds)
            FnEnableSubKeyCtls(Not ShwNonKeyflds)
            ' Passing IsSetFocus False lets a caller change modes without moving the cursor.
            If IsSetFocus = True Then
                If ShwNonKeyflds = True Then
                    Call FnFocusToFirstCtl()
                Else
                    Call FnFocusToFirstKCtl()
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region " Public Function to Assign FocusTo First KeyControl"
    ''' <summary>
    ''' Counterpart of FnFocusToFirstCtl for key mode: focus goes to TXTBrID only if FnEnableKeyCtls
    ''' has left it enabled.
    ''' </summary>
    Public Function FnFocusToFirstKCtl()
        Try
            If IsChildPage = True Then
                If Me.TXTBrID.Enabled = True Then
                    SetFocus("TXTBrID")
                End If
            Else
                If Me.TXTBrID.Enabled = True Then
                    SetFocus("TXTBrID")
                End If
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region " Public Function to Assign Values before Execute Button Clicks"
    ''' <summary>
    ''' Round trip behind the Execute action. FnAssignToDataset runs first so that dsFlds holds the
    ''' current control values before FuncSetXMLString serialises it for objOMan.FnSetToDB. The
    ''' reply array is read by position: element 1 is parsed back into dsFlds and element 0 becomes
    ''' the return value, so the reply needs at least two elements. FnExecuteTask runs last because
    ''' it reads evTaskName from the dataset that was just rebuilt.
    ''' </summary>
    Public Function FnExecuteValues()
        Try
            FnAssignToDataset()
            ' Now is read once so the date and time parts come from the same instant; two separate
            ' reads could straddle midnight and pair a new date with an old time. The stored text
            ' is the date in gDateFormat, two spaces, then TimeSpan text such as 14:05:09.1234567.
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, OMLogic.ConstFormat.gDateFormat) + "  " + dtNow.TimeOfDay.ToString, OMLogic.ConstFormat.gChange)
            Dim RtnArray() As String = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(RtnArray(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = RtnArray(0)
            FnExecuteTask()
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region " Public Function to Assign Values before Print Button Clicks"
    ''' <summary>
    ''' Step for step the same sequence as FnExecuteValues, also through FnSetToDB, but invoked for
    ''' the Print action.
    ''' </summary>
    Public Function FnPrintValues()
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, OMLogic.ConstFormat.gDateFormat) + "  " + dtNow.TimeOfDay.ToString, OMLogic.ConstFormat.gChange)
            Dim RtnArray() As String = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(RtnArray(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = RtnArray(0)
            FnExecuteTask()
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region " Function calling User_Event from Client  "
    ''' <summary>
    ''' Forwards a client event: CtlName and EventName go to objOMan.FnCallFrmUIEvent along with the
    ''' serialised dataset. The reply is handled as in FnExecuteValues, with element 0 returned and
    ''' element 1 used to refresh dsFlds before the tasks run.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, _
                                     ByVal EventName As String) As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, OMLogic.ConstFormat.gDateFormat) + "  " + dtNow.TimeOfDay.ToString, OMLogic.ConstFormat.gChange)
            Dim RtnArray() As String = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), _
                                                                CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(RtnArray(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = RtnArray(0)
            FnExecuteTask()
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region " Function PageInitializations  "
    ''' <summary>
    ''' Unlike the other round trips, this one does not call FnAssignToDataset first, so
    ''' objOMan.FnInitPage receives whatever dsFlds already holds, such as the blanks left by
    ''' FnClearDataset if it ran earlier.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Try
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, OMLogic.ConstFormat.gDateFormat) + "  " + dtNow.TimeOfDay.ToString, OMLogic.ConstFormat.gChange)
            Dim RtnArray() As String = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(RtnArray(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = RtnArray(0)
            FnExecuteTask()
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region " Function to Split the Value of GrpName and Assign values"
    ''' <summary>
    ''' Splits a pipe-separated task list and handles each piece in order. With FnName set it builds
    ''' a chain of JavaScript calls: Value 'A|B' with FnName 'FnExecuteTasks' gives
    ''' FnExecuteTasks('A');FnExecuteTasks('B');. With FnName empty it passes each piece to
    ''' FnExeCuteServerTasks instead and returns Nothing, since StrValue is never assigned on that
    ''' path.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Dim StrValue As String
        Try
            ' VB.Split keeps empty pieces, so 'A||B' yields three entries and a call with an empty
            ' argument in the middle.
            Dim GrpArr() As String = VB.Split(Value, "|")
            Dim i As Int32
            Dim MaxCnt As Int32
            MaxCnt = GrpArr.Length - 1
            For i = 0 To MaxCnt
                If FnName <> "" Then
                    ' StrValue starts as Nothing, which the & operator treats as an empty string
                    ' on the first pass.
                    StrValue = StrValue & FnName & "('" & GrpArr(i) & "');"
                Else
                    Call FnExeCuteServerTasks(GrpArr(i))
                End If
            Next
            Return StrValue
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region " Function ExecuteTask "
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            ' Runs whatever tasks the last round trip left in the evTaskName column, keeping the
            ' list in ViewState under ScrTaskName. An empty or Nothing value compares equal to ""
            ' in the test below, so then no script is registered and no server task runs.
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            Dim StrScr As String
            If ViewState("ScrTaskName") <> "" Then
                ' The client side comes first: the whole list becomes one script block that the
                ' browser runs at startup.
                StrScr = "<SCRIPT language='javascript'>" + FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") + "</SCRIPT>"
                ' Separate registration keys let a default run (IsFromPB True) and a normal run
                ' both reach one response; a key registered a second time in the same request is
                ' ignored, so only the first script for each key is emitted.
                If IsFromPB = False Then
                    RegisterStartupScript("ExecuteTask", StrScr)
                Else
                    RegisterStartupScript("DefaultExecuteTask", StrScr)
                End If
                ' The same list is then walked again with an empty function name for the
                ' server-side pass, and only after that is AsgnEntColintoStorage called.
                Call FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                Call AsgnEntColintoStorage()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region " Function to return Caption into the XML "
    ''' <summary>
    ''' Returns a fixed XML document that maps each page control name to its display caption, with
    ''' one Table element per control inside DETAIL. The PGCaption entry carries the page title, and
    ''' captions change only by editing this literal.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        Try
            Return "<DETAIL>  <Table>    <PageCtlName>AddCO</PageCtlName>    <PageCtlCaption>AddCO</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Address</PageCtlName>    <PageCtlCaption>Address</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AddRO</PageCtlName>    <PageCtlCaption>AddRO</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AmtApplied</PageCtlName>    <PageCtlCaption>Amount Applied</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AmtRecommended</PageCtlName>    <PageCtlCaption>Amount Recommended</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AppFName</PageCtlName>    <PageCtlCaption>FirstName</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AppLName</PageCtlName>    <PageCtlCaption>LastName</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ApplnStatus</PageCtlName>    <PageCtlCaption>Application Status</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BCS_Sent_HO</PageCtlName>    <PageCtlCaption>BCS Sent Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BrID</PageCtlName>    <PageCtlCaption>BranchID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BusnsDate</PageCtlName>    <PageCtlCaption>BusnsDate</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CusID</PageCtlName>    <PageCtlCaption>Customer/Folio NO</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DateoffinalDisb</PageCtlName>    <PageCtlCaption>Date Of Final Disb</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DateoffirstDisb</PageCtlName>    <PageCtlCaption>Date Of First Disb</PageCtlCaption>  </Table>  <Table>    <PageCtlName>EVC_Sent_HO</PageCtlName>    <PageCtlCaption>EUC Sent Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>GRID</PageCtlName>    <PageCtlCaption>GRID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Initial</PageCtlName>    <PageCtlCaption>Initial</PageCtlCaption>  </Table>  <Table>    <PageCtlName>InspectionDate</PageCtlName>    <PageCtlCaption>InspectionDate</PageCtlCaption>  </Table>  <Table>    <PageCtlName>JointID</PageCtlName>    <PageCtlCaption>CustomerID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>LANo</PageCtlName>    <PageCtlCaption>LoanApplication No</PageCtlCaption>  </Table>  <Table>    <PageCtlName>LoanAmt</PageCtlName>    <PageCtlCaption>Loan Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>LoanNo</PageCtlName>    <PageCtlCaption>LoanNo</PageCtlCaption>  </Table>  <Table>    <PageCtlName>LSONO</PageCtlName>    <PageCtlCaption>LSONO</PageCtlCaption>  </Table>  <Table>    <PageCtlName>LSONODate</PageCtlName>    <PageCtlCaption>LSO  Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemberNo</PageCtlName>    <PageCtlCaption>MemberNo</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemLName</PageCtlName>    <PageCtlCaption>MemberLastName</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemNo</PageCtlName>    <PageCtlCaption>Member No.</PageCtlCaption>  </Table>  <Table>    <PageCtlName>NomAdd</PageCtlName>    <PageCtlCaption>Address</PageCtlCaption>  </Table>  <Table>    <PageCtlName>NominAddr</PageCtlName>    <PageCtlCaption>Address</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OprBrID</PageCtlName>    <PageCtlCaption>OprBrID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>LOAN APPLICATION REGISTER</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PrdID</PageCtlName>    <PageCtlCaption>ProductID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PrdName</PageCtlName>    <PageCtlCaption>Loan Scheme</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Purpose</PageCtlName>    <PageCtlCaption>Purpose of Loan</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ReceiptDate</PageCtlName>    <PageCtlCaption>Date of Receipt</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RecNo</PageCtlName>    <PageCtlCaption>RecNo</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SancAmt</PageCtlName>    <PageCtlCaption>Sanction Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SancDate</PageCtlName>    <PageCtlCaption>Sanction Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SanctionBy</PageCtlName>    <PageCtlCaption>Sanction By</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ServAmout</PageCtlName>    <PageCtlCaption>Amout Collected</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ServCharge</PageCtlName>    <PageCtlCaption>ServCharge</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ServDate</PageCtlName>    <PageCtlCaption>Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Title</PageCtlName>    <PageCtlCaption>Title</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Type</PageCtlName>    <PageCtlCaption>CusType</PageCtlCaption>  </Table></DETAIL>"
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region " Function to execute the server side tasks  "
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
    End Function
#End Region

End Class
