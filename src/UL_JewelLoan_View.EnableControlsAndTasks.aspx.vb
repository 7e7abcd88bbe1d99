' Drives a jewel loan page's control states and its round trips to an object manager.
' FnShowNonKeyFlds switches between key-field entry and detail editing by calling paired enable
' routines for the parent frame and for this page, then moving focus. FnExecuteValues,
' FnPrintValues, FnUIEventRtnFuncs and FnPageInitFuncs share one sequence: stamp evDateTime,
' serialize ColnEntVar and dsFlds to XML, send it through objOMan, read the reply back into that
' same shared state, then run the tasks named in evTaskName through FnExecuteTask. FnClearDataset
' blanks the first row of each dataset table, and FnXMLforCaption supplies fixed control captions.
' Option Strict Off lets the untyped Function returns and the late-bound Object comparisons below
' compile.
Option Strict Off
Imports System.Web.UI.WebControls
Imports TTClientScript
Imports System.Data
Imports System.Web.UI
Imports System.Web

Partial Public Class UL_JewelLoan_View : Inherits System.Web.UI.Page

    ''' <summary>
    ''' Passed to FuncGetXMLString after every round trip, in the same argument position each time,
    ''' alongside StrDetXmlSchema; the code here never reads it otherwise.
    ''' </summary>
    Dim StrRtnErrMsg As String
    ''' <summary>
    ''' Handed to FuncGetXMLString together with StrRtnErrMsg whenever a reply is read back; nothing
    ''' here assigns it directly.
    ''' </summary>
    Dim StrDetXmlSchema As String
    ''' <summary>
    ''' Shared by FnClearDataset, FnGetOrSetAddDet and every XML round trip. It must already hold
    ''' tables such as LON_tInstEnt and TBLCONTROL before FnClearDataset runs, because a missing
    ''' table makes .Tables(name) return Nothing and the row access then throws.
    ''' </summary>
    Dim dsFlds As DataSet 'Dataset declared
    ''' <summary>
    ''' Serialized together with dsFlds by FuncSetXMLString and passed back to FuncGetXMLString, so
    ''' the collections and the dataset travel in one request and are handled with one reply.
    ''' </summary>
    Dim ColnEntVar() As Collection 'Collection that stores the values of field in XML format
    ''' <summary>
    ''' Chooses the branch taken in FnShowNonKeyFlds and FnFocusToFirstKCtl. When it is True, the
    ''' parent-frame controls are disabled whatever is being shown.
    ''' </summary>
    Dim IsChildPage As Boolean

    ''' <summary>
    ''' Hidden input that FnGetOrSetAddDet fills from a dataset cell, so the value reaches the
    ''' browser without a visible control.
    ''' </summary>
    Protected WithEvents Hdnxml As System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Find button for the branch field. FnEnableSubKeyCtls sets its disabled flag and its CSS
    ''' class together.
    ''' </summary>
    Protected WithEvents TTFTXTBrID As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Key field enabled and disabled along with TXTBrID by FnEnableKeyCtls.
    ''' </summary>
    Protected WithEvents TXTAcctID As TTtext.FRW.TTtext
    ''' <summary>
    ''' Key field enabled by FnEnableKeyCtls. It is the only control that FnFocusToFirstKCtl ever
    ''' focuses.
    ''' </summary>
    Protected WithEvents TXTBrID As TTtext.FRW.TTtext

#Region " Dataset Defination "
    Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)

        Try

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sets Enabled on the three key controls together, so the branch, product label and account
    ''' fields always share one state. FnShowNonKeyFlds passes the inverse of its flag, which makes
    ''' the keys editable exactly when the non-key fields are locked.
    ''' </summary>
    Function FnEnableKeyCtls(ByVal Enabled As Boolean)


        Try

            TXTBrID.enabled = Enabled
            LBLPrdID.enabled = Enabled
            TXTAcctID.Enabled = Enabled

        Catch ex As Exception
            ' Throw with no operand rethrows the caught exception with its original stack trace,
            ' so this Try adds no handling and failures reach the caller unchanged.
            Throw
        End Try


    End Function

    Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)

        Try


            Exit Function

        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Toggles both find buttons. Not Enabled maps onto the HTML disabled flag, and the class
    ''' switches between find and finddisabled so the look matches the state. Example: Enabled False
    ''' gives disabled True and class finddisabled on both buttons; True gives disabled False and
    ''' class find.
    ''' </summary>
    Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)

        Try
            TTFTXTBrID.disabled = Not Enabled
            TTFTXTAcctID.disabled = Not Enabled

            ' Removing Class before adding it leaves a single Class entry holding the chosen name,
            ' whatever an earlier call had set.
            TTFTXTBrID.Attributes.Remove("Class")
            TTFTXTAcctID.Attributes.Remove("Class")


            If Enabled Then
                TTFTXTBrID.Attributes.Add("Class", "find")
                TTFTXTAcctID.Attributes.Add("Class", "find")

            Else
                TTFTXTBrID.Attributes.Add("Class", "finddisabled")
                TTFTXTAcctID.Attributes.Add("Class", "finddisabled")

            End If
            ' No result is assigned, so the Function returns Nothing; the shown callers discard
            ' it.
            Exit Function




        Catch ex As Exception
            Throw
        End Try


    End Function

    Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)

        Try



            Exit Function

        Catch ex As Exception
            Throw
        End Try
    End Function
    Function FnEnableSubCtls(ByVal Enabled As Boolean)

        Try



            Exit Function

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' When SetXml is True, copies the cell CtlName from row 0 of table TableName into Hdnxml; when
    ''' False it does nothing. Row 0 must exist, otherwise Rows(0) throws and the exception is
    ''' rethrown. Example: ("Address", "SAM_tAddDetl", True) puts row 0's Address value into the
    ''' hidden input.
    ''' </summary>
    Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)

        Try
            If SetXml Then
                Hdnxml.value = dsFlds.Tables(TableName).Rows(0).Item(CtlName) 'set the values back into the dataset just before saving which is unchanged by user
            End If


            Exit Function
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Resets the dataset to one blank record per table. For each of eight tables it adds a row if
    ''' the table is empty, then writes empty strings into the listed columns of row 0 only, so any
    ''' rows after the first keep their values. TBLOMTASK only gets its row ensured here, and the
    ''' whole dataset is then passed to ProcClearOMTaskDS.
    ''' </summary>
    Function FnClearDataset()

        Try
            Dim NewRowLON_tInstEnt As DataRow
            Dim NewRowTBLCONTROL As DataRow
            Dim NewRowCUS_tCusMst As DataRow
            Dim NewRowLON_tJLDetl As DataRow
            Dim NewRowSAM_tAddDetl As DataRow
            Dim NewRowLON_tAcctCharges As DataRow
            Dim NewRowTBLCONTROLDEF As DataRow
            Dim NewRowTBLOMTASK As DataRow


            ' Five row references. R_J and R_C are reused later for LON_tJLDetl and
            ' LON_tAcctCharges, so after those points they no longer refer to LON_tInstEnt or
            ' TBLCONTROL.
            Dim R_J, R_C, R_S, R_A, R_D As DataRow
            With dsFlds
                ' The <= 0 check guarantees that Rows(0) exists on the following lines; without it
                ' an empty table would throw IndexOutOfRangeException. NewRow only creates a
                ' detached row with the table's schema, and Rows.Add attaches it.
                If .Tables("LON_tInstEnt").Rows.Count <= 0 Then
                    NewRowLON_tInstEnt = .Tables("LON_tInstEnt").NewRow

                    .Tables("LON_tInstEnt").Rows.Add(NewRowLON_tInstEnt)
                End If
                ' Only the first row is cleared; each listed column becomes an empty string rather
                ' than DBNull.
                R_J = .Tables("LON_tInstEnt").Rows(0)
                R_J("DBrID") = ""
                R_J("BrID") = ""
                R_J("DPrdID") = ""
                R_J("PrdID") = ""
                R_J("DAcctID") = ""
                R_J("AcctID") = ""
                R_J("AlterAcctID") = ""
                R_J("BrID_FK") = ""
                R_J("PrdID_FK") = ""
                R_J("CusID_FK") = ""
                R_J("OprBrID") = ""
                R_J("Title") = ""
                R_J("Initial") = ""
                R_J("MemFName") = ""
                R_J("MemMName") = ""
                R_J("AppliedAmt") = ""
                R_J("TenureYears") = ""
                R_J("ValueDt") = ""
                R_J("ProcessingDt") = ""
                R_J("DCusBrID") = ""
                R_J("CusBrID") = ""

                R_J("DCusID") = ""
                R_J("CusID") = ""
                R_J("MemLName") = ""
                R_J("AcctLevelAdd") = ""

                R_J("PurpofLn") = ""
                R_J("DSectorCode") = ""
                R_J("SectorCode") = ""
                R_J("SanctionAmt") = ""
                R_J("LnAmt") = ""
                R_J("SanctionDt") = ""
                R_J("OpeningDt") = ""
                R_J("TenureMonths") = ""
                R_J("TenureDays") = ""
                R_J("ExpiryDt") = ""
                R_J("JLOptionChg") = ""
                R_J("TotNoOfJLItems") = ""
                R_J("TotGrWt") = ""
                R_J("TotIgnoreWt") = ""
                R_J("TotNetWt") = ""
                R_J("TotJLValue") = ""
                R_J("TotEligibleAmt") = ""
                R_J("CyID") = ""
                R_J("SplRateID") = ""
                R_J("IntVariance") = ""
                R_J("IntVarRate") = ""
                R_J("Remarks") = ""

                ' The same ensure-a-row-then-blank pattern repeats for every table below.
                If .Tables("TBLCONTROL").Rows.Count <= 0 Then
                    NewRowTBLCONTROL = .Tables("TBLCONTROL").NewRow

                    .Tables("TBLCONTROL").Rows.Add(NewRowTBLCONTROL)
                End If
                R_C = .Tables("TBLCONTROL").Rows(0)
                R_C("DefaulterList") = ""
                R_C("AddressHdn") = ""
                R_C("AcctCharge") = ""
                R_C("IntParam") = ""
                R_C("ROI") = ""
                R_C("MnuID") = ""
                R_C("ScrMVal") = ""
                R_C("AddressRdOnly") = ""
                R_C("AppraiserFee") = ""
                R_C("JLDetlGrid_GrdXml") = ""
                R_C("JLDetlGrid_TotXml") = ""
                R_C("JLDetlGrid_DelRows") = ""
                ' The grid record count is set to 0 rather than an empty string, so after a clear
                ' the count column reads as zero records.
                R_C("JLDetlGrid_GridRecCnt") = 0
                R_C("InterestParameter") = ""
                R_C("InterestRate") = ""


                If .Tables("CUS_tCusMst").Rows.Count <= 0 Then
                    NewRowCUS_tCusMst = .Tables("CUS_tCusMst").NewRow

                    .Tables("CUS_tCusMst").Rows.Add(NewRowCUS_tCusMst)
                End If
                R_S = .Tables("CUS_tCusMst").Rows(0)
                R_S("MemFatHusFName") = ""
                R_S("MemFatHusMName") = ""
                R_S("MemId") = ""
                R_S("SurType") = ""
                R_S("MemFatHusLName") = ""
                R_S("WhetherRepatriate") = ""


                If .Tables("LON_tJLDetl").Rows.Count <= 0 Then
                    NewRowLON_tJLDetl = .Tables("LON_tJLDetl").NewRow

                    .Tables("LON_tJLDetl").Rows.Add(NewRowLON_tJLDetl)
                End If
                ' R_J is repointed here. The LON_tInstEnt row was fully cleared above, so nothing
                ' further writes to it.
                R_J = .Tables("LON_tJLDetl").Rows(0)
                R_J("Coll_ID") = ""
                R_J("SeqNo") = ""
                R_J("JewelType") = ""
                R_J("PartiOfJewels") = ""
                R_J("NoOfItems") = ""
                R_J("GrWt") = ""
                R_J("IgnoreWt") = ""
                R_J("NetWt") = ""
                R_J("JLValue") = ""
                R_J("EligibleAmt") = ""

                If .Tables("SAM_tAddDetl").Rows.Count <= 0 Then
                    NewRowSAM_tAddDetl = .Tables("SAM_tAddDetl").NewRow

                    .Tables("SAM_tAddDetl").Rows.Add(NewRowSAM_tAddDetl)
                End If
                R_A = .Tables("SAM_tAddDetl").Rows(0)
                R_A("Address") = ""

                If .Tables("LON_tAcctCharges").Rows.Count <= 0 Then
                    NewRowLON_tAcctCharges = .Tables("LON_tAcctCharges").NewRow

                    .Tables("LON_tAcctCharges").Rows.Add(NewRowLON_tAcctCharges)
                End If
                ' R_C is likewise repointed, from TBLCONTROL to LON_tAcctCharges, after the
                ' TBLCONTROL columns are done.
                R_C = .Tables("LON_tAcctCharges").Rows(0)
                R_C("ChargeId") = ""

                If .Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                    NewRowTBLCONTROLDEF = .Tables("TBLCONTROLDEF").NewRow

                    .Tables("TBLCONTROLDEF").Rows.Add(NewRowTBLCONTROLDEF)
                End If
                R_D = .Tables("TBLCONTROLDEF").Rows(0)
                R_D("HDU_PK_ID") = ""
                R_D("URL") = ""
                R_D("DynTlBrChange") = ""
                R_D("DisableAll") = ""


                ' No TBLOMTASK column is set here. Ensuring the row first means ProcClearOMTaskDS
                ' receives a table with at least one row.
                If .Tables("TBLOMTASK").Rows.Count <= 0 Then
                    NewRowTBLOMTASK = .Tables("TBLOMTASK").NewRow

                    .Tables("TBLOMTASK").Rows.Add(NewRowTBLOMTASK)
                End If
                ProcClearOMTaskDS(dsFlds)



            End With
            Exit Function
        Catch
            Throw
        End Try

    End Function

#End Region

#Region "Dataset Proc Defination"

    ''' <summary>
    ''' Switches the page between key entry and detail editing. When ShwNonKeyflds is True, non-key
    ''' and sub controls are enabled and key and sub-key controls are disabled; False does the
    ''' opposite. On a child page every parent-frame call gets False instead. Example: with
    ''' ShwNonKeyflds False on a standalone page, the parent non-key controls get False, the parent
    ''' key controls get True, this page's key fields and find buttons are enabled, and focus goes
    ''' to TXTBrID when IsSetFocus holds.
    ''' </summary>
    Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)

        Try
            ' On a child page the parent frame is locked entirely, whether keys or details are
            ' being shown.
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

            ' This page's own controls follow the flag in the same way in both branches; only the
            ' parent-frame calls differ.
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)

            FnEnableKeyCtls(Not ShwNonKeyflds)

            FnEnableSubKeyCtls(Not ShwNonKeyflds)

            ' IsSetFocus defaults to True. Passing False updates the enabled states without moving
            ' focus.
            If IsSetFocus Then
                If ShwNonKeyflds Then
                    FnFocusToFirstCtl()
                Else
                    FnFocusToFirstKCtl()
                End If
            End If
            Exit Function
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' In both branches focus goes to TXTBrID only if it is enabled, because a disabled input
    ''' cannot take focus. When it is disabled, no focus is set at all.
    ''' </summary>
    Function FnFocusToFirstKCtl()

        Try


            If IsChildPage Then

                If TXTBrID.enabled Then

                    SetFocus("TXTBrID")
                End If


            Else


                If TXTBrID.enabled Then

                    SetFocus("TXTBrID")

                End If
            End If
            Exit Function

        Catch
            Throw
        End Try
    End Function

#End Region


#Region " Execute / Proc values Defination --- DO NOT MODiFY "

    ''' <summary>
    ''' Sends the screen state to objOMan.FnSetToDB and returns ErrPos(0). Steps in order:
    ''' FnAssignToDataset, stamp evDateTime, serialize ColnEntVar and dsFlds, hand the reply in
    ''' ErrPos(1) back to FuncGetXMLString, then run the tasks named in evTaskName.
    ''' </summary>
    Function FnExecuteValues() As Object
        Try

            Dim ErrPos() As String

            ' Called first, so the XML built below is made from dsFlds after this call and not
            ' before it.
            FnAssignToDataset()

            Dim dtNow As DateTime = Now
            ' evDateTime is the date formatted with Global_asax.DateFormat, followed by two spaces
            ' and TimeOfDay.ToString. Example: a time of 14:05:09.5 contributes "14:05:09.5000000"
            ' after the two spaces; the date part depends on the configured format.
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            ' FnSetToDB must return at least two elements: ErrPos(0) becomes the result and
            ' ErrPos(1) is the reply text. A shorter array throws IndexOutOfRangeException, which
            ' is rethrown.
            ErrPos = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' The reply goes to FuncGetXMLString with the same ColnEntVar and dsFlds before
            ' FnExecuteTask runs, so the task step reads evTaskName only after the reply has been
            ' handled.
            objXmlMsg.FuncGetXMLString(ErrPos(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            ' The status is assigned before FnExecuteTask, so an exception raised by the task step
            ' propagates and no value is returned.
            FnExecuteValues = ErrPos(0)

            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Runs the same sequence as FnExecuteValues, including the FnSetToDB call, and returns
    ''' ErrPos(0).
    ''' </summary>
    Function FnPrintValues() As Object
        Try

            Dim ErrPos() As String
            FnAssignToDataset()

            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            ErrPos = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ErrPos(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)


            FnPrintValues = ErrPos(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    'Provision to handle parent screen events [eg. Department_change() or Department.change()]
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        ' Forwards a control event: CtlName and EventName go with the serialized state to
        ' objOMan.FnCallFrmUIEvent. The reply is then read back and tasks run exactly as in
        ' FnExecuteValues, and ErrPos(0) is returned as a string.
        Try

            Dim ErrPos() As String
            FnAssignToDataset()

            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            ErrPos = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ErrPos(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnUIEventRtnFuncs = ErrPos(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Page initialisation call. Unlike the other three, it skips FnAssignToDataset, so the XML is
    ''' built from dsFlds and ColnEntVar as they already stand and is sent to objOMan.FnInitPage.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Try

            Dim ErrPos() As String

            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            ErrPos = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ErrPos(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnPageInitFuncs = ErrPos(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Splits Value on "|". With a non-empty FnName it returns one JavaScript call per task: for
    ''' example, Value "T1|T2" with FnName "FnExecuteTasks" gives
    ''' "FnExecuteTasks('T1');FnExecuteTasks('T2');". With an empty FnName, each task is passed to
    ''' FnExeCuteServerTasks and the returned value stays Nothing.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim strVal As String
            Dim arrTasks() As String, i As Integer
            Dim j As Integer
            ' VB Split never returns an empty array. An empty or Nothing Value yields one empty
            ' element, so the loop body runs at least once.
            arrTasks = Split(Value, "|")
            j = arrTasks.Length - 1
            'Build script to execute all tasks

            For i = 0 To j

                If FnName <> "" Then
                    ' strVal starts as Nothing, which VB concatenation treats as an empty string,
                    ' so the first append needs no initialisation.
                    strVal = strVal & FnName & "('" & arrTasks(i) & "');"
                Else
                    'Execute Server Tasks

                    FnExeCuteServerTasks(arrTasks(i))
                End If
            Next
            Return strVal

        Catch
            Throw
        End Try

    End Function


    ''' <summary>
    ''' Runs the tasks named in evTaskName. It stores the name list in ViewState so it persists
    ''' across postbacks, emits a startup script with one FnExecuteTasks call per task, passes each
    ''' task to the server-side handler, then calls AsgnEntColintoStorage. An empty list skips all
    ''' of this, and the String result is always Nothing.
    ''' </summary>
    Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String

        Try


            ' The value is read after the caller has handed the object-manager reply to
            ' FuncGetXMLString, so it reflects that point in the sequence.
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")

            Dim ScrTaskBuffer As String

            'Execute Client tasks
            If ViewState("ScrTaskName") <> "" Then
                ' The script block wraps the generated calls in a single SCRIPT element. The page
                ' must define FnExecuteTasks for the browser to run them.
                ScrTaskBuffer = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                ' IsFromPB selects the registration key, so a normal call and a call from the
                ' postback path each register their own script on the response.
                If IsFromPB = False Then
                    RegisterStartupScript("ExecuteTask", ScrTaskBuffer)
                Else
                    RegisterStartupScript("DefaultExecuteTask", ScrTaskBuffer) 'To avoid Error-- A script with the same key has been already registered. Use IsStartupScriptRegistered to find out whether a script with the same key has been already registered
                End If
                ' A second split of the same list, with an empty function name, hands each task to
                ' the server side; its return value is discarded.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")

                'Execute Server Tasks
                AsgnEntColintoStorage()
            End If

            Exit Function


        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns a fixed XML string that pairs each page control name with its display caption; it
    ''' takes no input. The root DETAIL holds repeated Table elements, each with PageCtlName and
    ''' PageCtlCaption, a layout that DataSet.ReadXml reads as one table named Table with two
    ''' columns. Where no friendlier caption exists, the caption repeats the name, as with
    ''' AddressHdn; AcctID, for example, maps to "Account ID".
    ''' </summary>
    Function FnXMLforCaption() As String

        Try

            ' Entries are listed alphabetically by control name. A new caption needs its own Table
            ' block with both child elements. Any ampersand or less-than sign in a caption would
            ' have to be escaped, or the whole string stops being well-formed XML.
            Return "<DETAIL>" & _
                              "  <Table>" & _
                              "    <PageCtlName>AccountInformation</PageCtlName>" & _
                              "    <PageCtlCaption>AccountInformation</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>AcctCharge</PageCtlName>" & _
                              "    <PageCtlCaption>Account Charge</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>AcctID</PageCtlName>" & _
                              "    <PageCtlCaption>Account ID</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>AcctLevelAdd</PageCtlName>" & _
                              "    <PageCtlCaption>Account Level Address</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>Address</PageCtlName>" & _
                              "    <PageCtlCaption>Address</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>AddressHdn</PageCtlName>" & _
                              "    <PageCtlCaption>AddressHdn</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>AddressRdOnly</PageCtlName>" & _
                              "    <PageCtlCaption>AddressRdOnly</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>AlterAcctID</PageCtlName>" & _
                              "    <PageCtlCaption>Alternative Account ID</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>AppliedAmt</PageCtlName>" & _
                              "    <PageCtlCaption>Applied Amount</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>AppraiserFee</PageCtlName>" & _
                              "    <PageCtlCaption>Appraiser Fee</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>BrID</PageCtlName>" & _
                              "    <PageCtlCaption>Branch ID</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>BrID_FK</PageCtlName>" & _
                              "    <PageCtlCaption>BrID_FK</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>ChargeId</PageCtlName>" & _
                              "    <PageCtlCaption>A/C Charge</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>Coll_ID</PageCtlName>" & _
                              "    <PageCtlCaption>Coll_ID</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>CusBrID</PageCtlName>" & _
                              "    <PageCtlCaption>Customer Branch ID</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>CusID</PageCtlName>" & _
                              "    <PageCtlCaption>Customer/Folio NO</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>CusID_FK</PageCtlName>" & _
                              "    <PageCtlCaption>CusID_FK</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>CustomerInformation</PageCtlName>" & _
                              "    <PageCtlCaption>CustomerInformation</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>CyID</PageCtlName>" & _
                              "    <PageCtlCaption>Currency</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>DefaulterList</PageCtlName>" & _
                              "    <PageCtlCaption>Defaulter List</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>EligibleAmt</PageCtlName>" & _
                              "    <PageCtlCaption>Eligible Amount</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>ExpiryDt</PageCtlName>" & _
                              "    <PageCtlCaption>Date of Expiry</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>GrWt</PageCtlName>" & _
                              "    <PageCtlCaption>Gross Weight (In Grams)</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>IgnoreWt</PageCtlName>" & _
                              "    <PageCtlCaption>Ignore Weight (In Grams)</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>Initial</PageCtlName>" & _
                              "    <PageCtlCaption>Initial</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>InterestInformation</PageCtlName>" & _
                              "    <PageCtlCaption>InterestInformation</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>InterestParameter</PageCtlName>" & _
                              "    <PageCtlCaption>Interest Parameter</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>InterestRate</PageCtlName>" & _
                              "    <PageCtlCaption>Rate of Interest</PageCtlCaption>" & _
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
                              "    <PageCtlCaption>Interest Variance Rate</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>JewelConsolitatedInformation</PageCtlName>" & _
                              "    <PageCtlCaption>JewelConsolitatedInformation</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>JewelInformation</PageCtlName>" & _
                              "    <PageCtlCaption>JewelInformation</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>JewelType</PageCtlName>" & _
                              "    <PageCtlCaption>Jewel Type</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>JLDetlGrid</PageCtlName>" & _
                              "    <PageCtlCaption>JLDetlGrid</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>JLOptionChg</PageCtlName>" & _
                              "    <PageCtlCaption>Jewel Weighing Option</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>JLValue</PageCtlName>" & _
                              "    <PageCtlCaption>Jewel Value</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>LnAmt</PageCtlName>" & _
                              "    <PageCtlCaption>Loan Amount</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>LoanInformation</PageCtlName>" & _
                              "    <PageCtlCaption>LoanInformation</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>MemFatHusFName</PageCtlName>" & _
                              "    <PageCtlCaption>Account Father / Husband First Name</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>MemFatHusLName</PageCtlName>" & _
                              "    <PageCtlCaption>SurName</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>MemFatHusMName</PageCtlName>" & _
                              "    <PageCtlCaption>Account Father / Husband Middle Name</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>MemFName</PageCtlName>" & _
                              "    <PageCtlCaption>Account First Name</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>MemId</PageCtlName>" & _
                              "    <PageCtlCaption>Member ID</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>MemLName</PageCtlName>" & _
                              "    <PageCtlCaption>Account Name</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>MemMName</PageCtlName>" & _
                              "    <PageCtlCaption>Account Middle Name</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>MnuID</PageCtlName>" & _
                              "    <PageCtlCaption>MnuID</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>NetWt</PageCtlName>" & _
                              "    <PageCtlCaption>Net Weight (In Grams)</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>NoOfItems</PageCtlName>" & _
                              "    <PageCtlCaption>No. of Items</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>OpeningDt</PageCtlName>" & _
                              "    <PageCtlCaption>First Disb Date</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>OprBrID</PageCtlName>" & _
                              "    <PageCtlCaption>Operation Branch ID</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>Param</PageCtlName>" & _
                              "    <PageCtlCaption>Param</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>ParamValue</PageCtlName>" & _
                              "    <PageCtlCaption>ParamValue</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>PartiOfJewels</PageCtlName>" & _
                              "    <PageCtlCaption>Particular of Jewels</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>PGCaption</PageCtlName>" & _
                              "    <PageCtlCaption>Jewel Loan</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>PrdID</PageCtlName>" & _
                              "    <PageCtlCaption>Product ID</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>PrdID_FK</PageCtlName>" & _
                              "    <PageCtlCaption>PrdID_FK</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>PRESAN_PK_ID</PageCtlName>" & _
                              "    <PageCtlCaption>PRESAN_PK_ID</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>ProcessingDt</PageCtlName>" & _
                              "    <PageCtlCaption>Processing Date</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>PurpofLn</PageCtlName>" & _
                              "    <PageCtlCaption>Purpose of Loan</PageCtlCaption>" & _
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
                              "    <PageCtlName>ROI</PageCtlName>" & _
                              "    <PageCtlCaption>ROI</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>SanctionAmt</PageCtlName>" & _
                              "    <PageCtlCaption>Sanction Amount</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>SanctionDt</PageCtlName>" & _
                              "    <PageCtlCaption>Date of  Sanction</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>ScrMVal</PageCtlName>" & _
                              "    <PageCtlCaption>ScrMVal</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>SectorCode</PageCtlName>" & _
                              "    <PageCtlCaption>Sector</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>SeqNo</PageCtlName>" & _
                              "    <PageCtlCaption>SeqNo</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>SplRateID</PageCtlName>" & _
                              "    <PageCtlCaption>Special Rate</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>SurType</PageCtlName>" & _
                              "    <PageCtlCaption>SurType</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>Tag</PageCtlName>" & _
                              "    <PageCtlCaption>Tag</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>TenureDays</PageCtlName>" & _
                              "    <PageCtlCaption>Balance Days</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>TenureMonths</PageCtlName>" & _
                              "    <PageCtlCaption>Balance Months</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>TenureYears</PageCtlName>" & _
                              "    <PageCtlCaption>Tenure Years</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>Title</PageCtlName>" & _
                              "    <PageCtlCaption>Title</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>TotEligibleAmt</PageCtlName>" & _
                              "    <PageCtlCaption>Total Eligible Amount</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>TotGrWt</PageCtlName>" & _
                              "    <PageCtlCaption>Total Gross Weight (In Grams)</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>TotIgnoreWt</PageCtlName>" & _
                              "    <PageCtlCaption>Total Ignore Weight (In Grams)</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>TotJLValue</PageCtlName>" & _
                              "    <PageCtlCaption>Total Jewel Value</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>TotNetWt</PageCtlName>" & _
                              "    <PageCtlCaption>Total Net Weight (In Grams)</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>TotNoOfJLItems</PageCtlName>" & _
                              "    <PageCtlCaption>Total No. of Jewel Items</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>ValueDt</PageCtlName>" & _
                              "    <PageCtlCaption>Value Date</PageCtlCaption>" & _
                              "  </Table>" & _
                              "  <Table>" & _
                              "    <PageCtlName>WhetherRepatriate</PageCtlName>" & _
                              "    <PageCtlCaption>Whether Repatriate</PageCtlCaption>" & _
                              "  </Table>" & _
                            "</DETAIL>"
        Catch
            Throw
        End Try
    End Function
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)

    End Function

#End Region

End Class
