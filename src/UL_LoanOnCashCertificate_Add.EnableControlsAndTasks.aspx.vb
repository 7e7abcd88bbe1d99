' Drives the loan entry screen's modes and its round trips to the server object. The enable
' methods switch groups of controls on or off, and FnShowNonKeyFlds combines them so the page's
' key group and non-key group are always set to opposite states, then moves focus. FnClearDataset
' blanks row 0 of each table in dsFlds. FnExecuteValues, FnPrintValues, FnUIEventRtnFuncs and
' FnPageInitFuncs stamp evDateTime, send dsFlds as XML through objOMan and load the returned XML
' back into dsFlds. FnExecuteTask then reads evTaskName from that data and runs the listed tasks
' both as browser script and on the server.
Option Explicit On
Imports System.Data
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports WELNONO.OM_Loans
Imports WELNONOFRW
Partial Public Class UL_LoanOnCashCertificate_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Sets the state of the non-key entry controls, grid and labels. Server controls use Enabled,
    ''' while the HTML buttons (btnAddToGRDLODGrid, BTNADDRESS, BTNInterestParameter,
    ''' BTNInterestRate) use Disabled, so those four take the inverted flag.
    ''' </summary>
    Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            TXTAlterAcctID.Enabled = Enabled
            LBLDefaulterList.Enabled = Enabled
            GRDLODGrid.Enabled = Enabled
            btnAddToGRDLODGrid.Disabled = Not Enabled
            TXTBrID_SAM_tLienRefDet.Enabled = Enabled 
            TXTPrdID_SAM_tLienRefDet.Enabled = Enabled 
            TXTAcctID_SAM_tLienRefDet.Enabled = Enabled 
            LBLApplntLName.Enabled = Enabled 
            LBLDepAmt.Enabled = Enabled 
            LBLDepDt.Enabled = Enabled 
            LBLDepInterestRate.Enabled = Enabled 
            LBLDepAccruInt.Enabled = Enabled 
            LBLMatDt.Enabled = Enabled 
            LBLEligibleAmt.Enabled = Enabled 
            LBLCusBrID.Enabled = Enabled 
            LBLCusID.Enabled = Enabled 
            LBLMemId.Enabled = Enabled 
            LBLMemLName.Enabled = Enabled 
            LBLSurType.Enabled = Enabled 
            LBLMemFatHusLName.Enabled = Enabled 
            LBLDOB.Enabled = Enabled 
            CHKWhetherRepatriate.Enabled = Enabled
            CHKAcctLevelAdd.Enabled = Enabled
            BTNADDRESS.Disabled = Not Enabled 
            TXTPurpofLn.Enabled = Enabled 
            TXTSectorCode.Enabled = Enabled 
            LBLTotEligibleAmt.Enabled = Enabled 
            TTCSanctionAmt.Enabled = Enabled 
            TTCLnAmt.Enabled = Enabled
            TTDSanctionDt.Enabled = Enabled
            TTDOpeningDt.Enabled = Enabled
            LBLExpiryDt.Enabled = Enabled 
            CBOCyID.Enabled = Enabled
            CBOSplRateID.Enabled = Enabled
            CKLChargeId.Enabled = Enabled
            BTNInterestParameter.Disabled = Not Enabled
            CBOIntVariance.Enabled = Enabled
            TTNIntVarRate.Enabled = Enabled
            BTNInterestRate.Disabled = Not Enabled
            MULRemarks.Enabled = Enabled 
        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Toggles only three HTML buttons that FnEnableCtls also sets, so they can change without
    ''' touching the rest of the form.
    ''' </summary>
    Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try
            BTNADDRESS.Disabled = Not Enabled
            BTNInterestParameter.Disabled = Not Enabled
            BTNInterestRate.Disabled = Not Enabled
        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' These key fields identify the loan account. FnShowNonKeyFlds sets them opposite to the
    ''' non-key fields, so the account is fixed while its details are edited.
    ''' </summary>
    Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            TXTBrID.Enabled = Enabled
            LBLPrdID.Enabled = Enabled
            TXTAcctID.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The key fields' finder buttons are HTML controls, so besides Disabled their CSS class is
    ''' swapped between "find" and "finddisabled" to show the state.
    ''' </summary>
    Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
            TTFTXTBrID.Disabled = Not Enabled
            TTFTXTAcctID.Disabled = Not Enabled
            ' Removing the class before adding one means each call leaves exactly one class value,
            ' whatever the previous state was.
            TTFTXTBrID.Attributes.Remove("Class")
            TTFTXTAcctID.Attributes.Remove("Class")
            If Enabled Then
                TTFTXTBrID.Attributes.Add("Class", "find")
                TTFTXTAcctID.Attributes.Add("Class", "find")
            Else
                TTFTXTBrID.Attributes.Add("Class", "finddisabled")
                TTFTXTAcctID.Attributes.Add("Class", "finddisabled")
            End If
        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Uses the same pattern as FnEnableSubKeyCtls for the finders of the non-key fields (sector
    ''' code, defaulter list, and the lien reference branch, product and account). It is called with
    ''' the non-key flag, so these finders follow the detail fields.
    ''' </summary>
    Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try
            TTFTXTSectorCode.Disabled = Not Enabled
            TTFLBLDefaulterList.Disabled = Not Enabled
            TTFTXTBrID_SAM_tLienRefDet.Disabled = Not Enabled
            TTFTXTPrdID_SAM_tLienRefDet.Disabled = Not Enabled
            TTFTXTAcctID_SAM_tLienRefDet.Disabled = Not Enabled
            TTFTXTSectorCode.Attributes.Remove("Class")
            TTFLBLDefaulterList.Attributes.Remove("Class")
            TTFTXTBrID_SAM_tLienRefDet.Attributes.Remove("Class")
            TTFTXTPrdID_SAM_tLienRefDet.Attributes.Remove("Class")
            TTFTXTAcctID_SAM_tLienRefDet.Attributes.Remove("Class")
            If Enabled Then
                TTFTXTSectorCode.Attributes.Add("Class", "find")
                TTFLBLDefaulterList.Attributes.Add("Class", "find")
                TTFTXTBrID_SAM_tLienRefDet.Attributes.Add("Class", "find")
                TTFTXTPrdID_SAM_tLienRefDet.Attributes.Add("Class", "find")
                TTFTXTAcctID_SAM_tLienRefDet.Attributes.Add("Class", "find")
            Else
                TTFTXTSectorCode.Attributes.Add("Class", "finddisabled")
                TTFLBLDefaulterList.Attributes.Add("Class", "finddisabled")
                TTFTXTBrID_SAM_tLienRefDet.Attributes.Add("Class", "finddisabled")
                TTFTXTPrdID_SAM_tLienRefDet.Attributes.Add("Class", "finddisabled")
                TTFTXTAcctID_SAM_tLienRefDet.Attributes.Add("Class", "finddisabled")
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Only when SetXml is True, this copies the CtlName column of the first row of TableName into
    ''' the hidden field Hdnxml; with False the call has no effect. An empty table or unknown column
    ''' throws, and the exception is rethrown.
    ''' </summary>
    Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If SetXml = True Then
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0).Item(CtlName)
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Blanks the screen's data without discarding tables. An empty table first gets a new row,
    ''' then only row 0 is overwritten, so any further rows stay as they were. Most columns get an
    ''' empty string, but SanctionAmt, LnAmt, IntVarRate and LODGrid_GridRecCnt get 0.
    ''' </summary>
    Function FnClearDataset()
        Try
            If dsFlds.Tables("LON_tInstEnt").Rows.Count <= 0 Then
                Dim DR As DataRow
                DR = dsFlds.Tables("LON_tInstEnt").NewRow()
                dsFlds.Tables("LON_tInstEnt").Rows.Add(DR)
            End If
            With dsFlds.Tables("LON_tInstEnt").Rows(0)
                .Item("DBrID") = ""
                .Item("BrID") = ""
                .Item("DPrdID") = ""
                .Item("PrdID") = ""
                .Item("DAcctID") = ""
                .Item("AcctID") = ""
                .Item("AlterAcctID") = ""
                .Item("OprBrID") = ""
                .Item("BrID_FK") = ""
                .Item("PrdID_FK") = ""
                .Item("CusID_FK") = ""
                .Item("Title") = ""
                .Item("Initial") = ""
                .Item("MemFName") = ""
                .Item("MemMName") = ""
                .Item("AppliedAmt") = ""
                .Item("ValueDt") = ""
                .Item("ProcessingDt") = ""
                .Item("DCusBrID") = ""
                .Item("CusBrID") = ""
                .Item("CusID") = ""
                .Item("MemLName") = ""
                .Item("AcctLevelAdd") = ""
                .Item("PurpofLn") = ""
                .Item("DSectorCode") = ""
                .Item("SectorCode") = ""
                .Item("TotEligibleAmt") = ""
                .Item("SanctionAmt") = 0
                .Item("LnAmt") = 0
                .Item("SanctionDt") = ""
                .Item("OpeningDt") = ""
                .Item("ExpiryDt") = ""
                .Item("CyID") = ""
                .Item("SplRateID") = ""
                .Item("IntVariance") = ""
                .Item("IntVarRate") = 0
                .Item("Remarks") = ""
            End With
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim DR As DataRow
                DR = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(DR)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("DefaulterList") = ""
                .Item("AddressHdn") = ""
                .Item("AcctCharge") = ""
                .Item("IntParam") = ""
                .Item("BusnsDate") = ""
                .Item("ROI") = ""
                .Item("IntVarTmp") = ""
                .Item("IntVarTemp") = ""
                .Item("AddressRdOnly") = ""
                .Item("MnuID") = ""
                .Item("ScrMVal") = ""
                .Item("TmpGrid") = ""
                .Item("LODGrid_GrdXml") = ""
                .Item("LODGrid_TotXml") = ""
                .Item("LODGrid_DelRows") = ""
                .Item("LODGrid_GridRecCnt") = 0
                .Item("DepInterestRate") = ""
                .Item("AcctPBChk") = ""
                .Item("InterestParameter") = ""
                .Item("InterestRate") = ""
            End With
            If dsFlds.Tables("CUS_tCusMst").Rows.Count <= 0 Then
                Dim DR As DataRow
                DR = dsFlds.Tables("CUS_tCusMst").NewRow()
                dsFlds.Tables("CUS_tCusMst").Rows.Add(DR)
            End If
            With dsFlds.Tables("CUS_tCusMst").Rows(0)
                .Item("MemFatHusFName") = ""
                .Item("MemFatHusMName") = ""
                .Item("MemId") = ""
                .Item("SurType") = ""
                .Item("MemFatHusLName") = ""
                .Item("DOB") = ""
                .Item("WhetherRepatriate") = ""
            End With
            If dsFlds.Tables("SAM_tLienRefDet").Rows.Count <= 0 Then
                Dim DR As DataRow
                DR = dsFlds.Tables("SAM_tLienRefDet").NewRow()
                dsFlds.Tables("SAM_tLienRefDet").Rows.Add(DR)
            End If
            With dsFlds.Tables("SAM_tLienRefDet").Rows(0)
                .Item("Br_FKID") = ""
                .Item("Prd_FKID") = ""
                .Item("DBrID_SAM_tLienRefDet") = ""
                .Item("BrID_SAM_tLienRefDet") = ""
                .Item("DPrdID_SAM_tLienRefDet") = ""
                .Item("PrdID_SAM_tLienRefDet") = ""
                .Item("DAcctID_SAM_tLienRefDet") = ""
                .Item("AcctID_SAM_tLienRefDet") = ""
                .Item("DepAccruInt") = ""
                .Item("EligibleAmt") = ""
            End With
            If dsFlds.Tables("DEP_tDepAcctMst").Rows.Count <= 0 Then
                Dim DR As DataRow
                DR = dsFlds.Tables("DEP_tDepAcctMst").NewRow()
                dsFlds.Tables("DEP_tDepAcctMst").Rows.Add(DR)
            End If
            With dsFlds.Tables("DEP_tDepAcctMst").Rows(0)
                .Item("ApplntLName") = ""
                .Item("DepAmt") = ""
                .Item("DepDt") = ""
                .Item("MatDt") = ""
                .Item("AccType") = ""
            End With
            If dsFlds.Tables("SAM_tAddDetl").Rows.Count <= 0 Then
                Dim DR As DataRow
                DR = dsFlds.Tables("SAM_tAddDetl").NewRow()
                dsFlds.Tables("SAM_tAddDetl").Rows.Add(DR)
            End If
            With dsFlds.Tables("SAM_tAddDetl").Rows(0)
                .Item("ADDRESS") = ""
            End With
            If dsFlds.Tables("LON_tAcctCharges").Rows.Count <= 0 Then
                Dim DR As DataRow
                DR = dsFlds.Tables("LON_tAcctCharges").NewRow()
                dsFlds.Tables("LON_tAcctCharges").Rows.Add(DR)
            End If
            With dsFlds.Tables("LON_tAcctCharges").Rows(0)
                .Item("ChargeId") = ""
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim DR As DataRow
                DR = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(DR)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With
            ' TBLOMTASK only has its row guaranteed here. Its values are cleared by
            ' ProcClearOMTaskDS, which receives the whole dataset.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim DR As DataRow
                DR = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(DR)
            End If
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Switches between key entry and detail entry. With ShwNonKeyflds False, only the account key
    ''' fields and their finders are usable. With True, the key fields are locked and everything
    ''' else is usable.
    ''' </summary>
    Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            ' A child page keeps every parent-frame group disabled in both modes. Otherwise the
            ' parent groups follow the same split as the page's own controls.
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
            ' Passing IsSetFocus as False changes the mode without moving focus.
            If IsSetFocus = True Then
                If ShwNonKeyflds = True Then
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
    ''' In either page mode, focus goes to TXTBrID only if it is enabled; when it is disabled, no
    ''' focus call is made.
    ''' </summary>
    Function FnFocusToFirstKCtl()
        Try
            If IsChildPage Then
                If TXTBrID.Enabled = True Then
                    SetFocus("TXTBrID")
                    Exit Function
                End If
            Else
                If TXTBrID.Enabled = True Then
                    SetFocus("TXTBrID")
                    Exit Function
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Saves the screen. FnAssignToDataset loads the control values into dsFlds, evDateTime is
    ''' stamped, and the dataset goes out as XML to objOMan.FnSetToDB. Element 1 of the reply is XML
    ''' that is written back into dsFlds, so later reads see the server's values; element 0 is
    ''' returned to the caller.
    ''' </summary>
    Function FnExecuteValues()
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            ' evDateTime is the date in Global_asax.DateFormat, then two spaces, then the TimeSpan
            ' text. At 14:05:09.5, for example, the time part is 14:05:09.5000000.
            FnChangeColValues("evDateTime", Format(dtNow.Date(), Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim StrRtn() As String = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRtn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return StrRtn(0)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Makes the same round trip as FnExecuteValues, also through FnSetToDB, and returns element 0
    ''' of the reply in the same way.
    ''' </summary>
    Function FnPrintValues()
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date(), Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim StrRtn() As String = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRtn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return StrRtn(0)

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Runs a server-side UI event. CtlName and EventName go with the dataset XML to
    ''' FnCallFrmUIEvent, and the reply is merged back exactly as in FnExecuteValues.
    ''' </summary>
    Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date(), Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim StrRtn() As String = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRtn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return StrRtn(0)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Unlike the other round trips, this does not call FnAssignToDataset first. It sends dsFlds as
    ''' it currently stands rather than the controls' values.
    ''' </summary>
    Function FnPageInitFuncs() As String
        Try
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date(), Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim StrRtn() As String = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRtn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return StrRtn(0)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Splits a pipe-separated task list. With a function name, it returns script calls: Value
    ''' "A|B" with FnName "FnExecuteTasks" gives FnExecuteTasks('A');FnExecuteTasks('B');. With an
    ''' empty name, it runs each task through FnExeCuteServerTasks and returns Nothing, because the
    ''' implicit result is never assigned.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim strary() As String
            Dim i, aryCnt As Integer
            strary = Split(Value, "|")
            aryCnt = strary.Length - 1
            For i = 0 To aryCnt
                If FnName <> "" Then
                    FnSplitTaskGrp += FnName + "('" + strary(i) + "');"
                Else
                    FnExeCuteServerTasks(strary(i))
                End If
            Next
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reads evTaskName from the last server reply into ViewState, so it survives postbacks. If the
    ''' list is not empty, the tasks are dispatched twice: as a startup script that calls
    ''' FnExecuteTasks in the browser for each task, and directly on the server.
    ''' </summary>
    Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            ViewState!ScrTaskName = FnRtnColValue("evTaskName")
            If ViewState!ScrTaskName <> "" Then
                Dim strValue As String
                strValue = "<SCRIPT language='javascript'>" + FnSplitTaskGrp(ViewState!ScrTaskName, "FnExecuteTasks") + "</SCRIPT>"
                ' IsFromPB picks a different script key, so both variants can be registered in one
                ' request. RegisterStartupScript ignores a second registration under a key already
                ' used.
                If Not IsFromPB Then
                    RegisterStartupScript("ExecuteTask", strValue)
                Else
                    RegisterStartupScript("DefaultExecuteTask", strValue)
                End If
                ' The server tasks run during this request, before the browser runs the registered
                ' script on the rendered page. AsgnEntColintoStorage is called only after they
                ' have all run.
                FnSplitTaskGrp(ViewState!ScrTaskName, "")
                AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function

End Class
