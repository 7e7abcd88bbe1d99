' Switches the jewel loan entry page between its key-field mode and its detail-entry mode, resets
' the page's DataSet to blank values, and sends that DataSet to the objOMan service for save,
' print, UI events and page initialisation. Mode switching goes through FnShowNonKeyFlds, which
' turns the key and non-key groups on and off together and then moves focus. Each server call
' stamps evDateTime, sends dsFlds as XML, and loads the XML reply back into dsFlds. FnExecuteTask
' is then called to run any tasks named in evTaskName, both as browser script and on the server.
Imports System.Data
Imports WELNONOFRW.FRW
Imports WELNONO.OM_Loans
Imports TTDateWeb
Imports TTtext
Partial Public Class UL_JewelLoan_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Moves focus to TXTAlterAcctID, the first non-key field, and only when it is enabled. Both
    ''' the child-page branch and the normal branch do the same thing, so IsChildPage does not
    ''' change the result.
    ''' </summary>
    Public Function FnFocusToFirstCtl()

        Try
            If IsChildPage = True Then

                If TXTAlterAcctID.Enabled = True Then SetFocus("TXTAlterAcctID")
            Else

                If TXTAlterAcctID.Enabled = True Then SetFocus("TXTAlterAcctID")
            End If
        Catch
            ' Throw with no argument passes the original exception on to the caller with its stack
            ' trace intact. The same pattern is used in every method here.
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
    ''' Enables or disables every non-key input on the page. Server controls take the flag through
    ''' Enabled, while the HTML buttons (BTNAddress, btnAddToGRDJLDetlGrid, BTNInterestParameter,
    ''' BTNInterestRate) only have Disabled, so they get the inverse.
    ''' </summary>
    Public Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            TXTAlterAcctID.Enabled = Enabled
            LBLDefaulterList.Enabled = Enabled
            TXTCusBrID.Enabled = Enabled
            TXTCusID.Enabled = Enabled
            LBLMemId.Enabled = Enabled
            LBLMemLName.Enabled = Enabled
            LBLSurType.Enabled = Enabled
            LBLMemFatHusLName.Enabled = Enabled
            CHKWhetherRepatriate.Enabled = Enabled
            CHKAcctLevelAdd.Enabled = Enabled
            ' Disabled is the opposite of Enabled, so passing True here produces Disabled = False.
            BTNAddress.Disabled = Not Enabled
            CBOJLOptionChg.Enabled = Enabled
            GRDJLDetlGrid.Enabled = Enabled
            btnAddToGRDJLDetlGrid.Disabled = Not Enabled
            CBOJewelType.Enabled = Enabled
            MULPartiOfJewels.Enabled = Enabled
            TTNNoOfItems.Enabled = Enabled
            TTNGrWt.Enabled = Enabled
            TTNIgnoreWt.Enabled = Enabled
            LBLNetWt.Enabled = Enabled
            LBLJLValue.Enabled = Enabled
            LBLEligibleAmt.Enabled = Enabled
            TTNTotGrWt.Enabled = Enabled
            TTNTotIgnoreWt.Enabled = Enabled
            LBLTotNetWt.Enabled = Enabled
            LBLTotJLValue.Enabled = Enabled
            LBLTotEligibleAmt.Enabled = Enabled
            TXTPurpofLn.Enabled = Enabled
            TXTSectorCode.Enabled = Enabled
            TTCSanctionAmt.Enabled = Enabled
            LBLAppraiserFee.Enabled = Enabled
            TTCLnAmt.Enabled = Enabled
            TTDSanctionDt.Enabled = Enabled
            TTDOpeningDt.Enabled = Enabled
            TTNTenureMonths.Enabled = Enabled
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
    Public Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Toggles just the three pop-up buttons without touching any field. It makes the same
    ''' assignments that FnEnableCtls also makes.
    ''' </summary>
    Public Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try

            BTNAddress.Disabled = Not Enabled
            BTNInterestParameter.Disabled = Not Enabled
            BTNInterestRate.Disabled = Not Enabled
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
    ''' These are the key fields that identify the account. FnShowNonKeyFlds passes the inverse of
    ''' its flag here, so on that path the key fields are never enabled at the same time as the
    ''' detail fields.
    ''' </summary>
    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            TXTBrID.Enabled = Enabled
            LBLPrdID.Enabled = Enabled
            TXTAcctID.Enabled = Enabled
            TXTNewAccountID.Enabled = Enabled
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
    ''' <summary>
    ''' Handles the find buttons beside the key fields. Disabled follows the flag, and the CSS class
    ''' is switched so the button also looks active or greyed out.
    ''' </summary>
    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try

            TTFTXTBrID.Disabled = Not Enabled
            TTFTXTAcctID.Disabled = Not Enabled
            TTFTXTNewAccountID.Disabled = Not Enabled

            ' The class attribute is removed before one of the two styles is added, so each button
            ' ends up with exactly one class, either find or finddisabled.
            TTFTXTBrID.Attributes.Remove("Class")
            TTFTXTAcctID.Attributes.Remove("Class")
            TTFTXTNewAccountID.Attributes.Remove("Class")

            If (Enabled) Then
                TTFTXTBrID.Attributes.Add("Class", "find")
                TTFTXTAcctID.Attributes.Add("Class", "find")
                TTFTXTNewAccountID.Attributes.Add("Class", "find")
            Else
                TTFTXTBrID.Attributes.Add("Class", "finddisabled")
                TTFTXTAcctID.Attributes.Add("Class", "finddisabled")
                TTFTXTNewAccountID.Attributes.Add("Class", "finddisabled")
            End If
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
    ''' <summary>
    ''' Same pattern as FnEnableSubKeyCtls, but for the find buttons attached to the customer,
    ''' defaulter list, customer branch and sector code fields. These buttons follow the non-key
    ''' flag rather than its inverse.
    ''' </summary>
    Public Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try
            TTFTXTCusID.Disabled = Not Enabled
            TTFLBLDefaulterList.Disabled = Not Enabled
            TTFTXTCusBrID.Disabled = Not Enabled
            TTFTXTSectorCode.Disabled = Not Enabled

            TTFTXTCusID.Attributes.Remove("Class")
            TTFLBLDefaulterList.Attributes.Remove("Class")
            TTFTXTCusBrID.Attributes.Remove("Class")
            TTFTXTSectorCode.Attributes.Remove("Class")
            If (Enabled) Then
                TTFTXTCusID.Attributes.Add("Class", "find")
                TTFLBLDefaulterList.Attributes.Add("Class", "find")
                TTFTXTCusBrID.Attributes.Add("Class", "find")
                TTFTXTSectorCode.Attributes.Add("Class", "find")
            Else
                TTFTXTCusID.Attributes.Add("Class", "finddisabled")
                TTFLBLDefaulterList.Attributes.Add("Class", "finddisabled")
                TTFTXTCusBrID.Attributes.Add("Class", "finddisabled")
                TTFTXTSectorCode.Attributes.Add("Class", "finddisabled")
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Only the set direction does anything. It copies column CtlName from row 0 of TableName into
    ''' the hidden field Hdnxml. With SetXml False the method does nothing, and the table must
    ''' already hold a row or the Rows(0) lookup throws.
    ''' </summary>
    Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If (SetXml) Then
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0)(CtlName)
            End If
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Resets the page DataSet to blank values. Each table is given a first row if it has none, and
    ''' then only that row 0 is overwritten. Any further rows in a table are left as they are.
    ''' </summary>
    Public Function FnClearDataset()

        Try

            Dim drLON_tInstEnt As DataRow
            Dim drCONTROL As DataRow
            Dim drLON_tJLRate As DataRow
            Dim drCUS_tCusMst As DataRow
            Dim drLON_tJLDetl As DataRow
            Dim drSAM_tAddDetl As DataRow
            Dim drLON_tAcctCharges As DataRow
            Dim drCONTROLDEF As DataRow
            Dim drOMTASK As DataRow

            ' Adds a blank row when the table is empty so the With block can index Rows(0). For
            ' example, an empty LON_tInstEnt gains one row, while a table that already has three
            ' rows gains none and has only its first row cleared.
            If (dsFlds.Tables("LON_tInstEnt").Rows.Count <= 0) Then
                drLON_tInstEnt = dsFlds.Tables("LON_tInstEnt").NewRow()
                dsFlds.Tables("LON_tInstEnt").Rows.Add(drLON_tInstEnt)
            End If
            With dsFlds.Tables("LON_tInstEnt").Rows(0)
                .Item("DBrID") = ""
                .Item("BrID") = ""
                .Item("DPrdID") = ""
                .Item("PrdID") = ""
                .Item("DAcctID") = ""
                .Item("AcctID") = ""
                .Item("AlterAcctID") = ""
                .Item("BrID_FK") = ""
                .Item("PrdID_FK") = ""
                .Item("CusID_FK") = ""
                .Item("OprBrID") = ""
                .Item("TenureYears") = ""
                .Item("Title") = ""
                .Item("Initial") = ""
                .Item("MemFName") = ""
                .Item("MemMName") = ""
                .Item("TotNoOfJLItems") = ""
                .Item("AppliedAmt") = ""
                .Item("ValueDt") = ""
                .Item("ProcessingDt") = ""
                .Item("DCusBrID") = ""
                .Item("CusBrID") = ""
                .Item("DCusID") = ""
                .Item("CusID") = ""
                .Item("MemLName") = ""
                .Item("AcctLevelAdd") = ""
                .Item("JLOptionChg") = ""
                ' These columns are reset to 0 instead of an empty string. The same applies to
                ' SanctionAmt, LnAmt, TenureMonths and IntVarRate below, to NoOfItems, GrWt and
                ' IgnoreWt in LON_tJLDetl, and to the grid record count.
                .Item("TotGrWt") = 0
                .Item("TotIgnoreWt") = 0
                .Item("TotNetWt") = ""
                .Item("TotJLValue") = ""
                .Item("TotEligibleAmt") = ""
                .Item("PurpofLn") = ""
                .Item("DSectorCode") = ""
                .Item("SectorCode") = ""
                .Item("SanctionAmt") = 0
                .Item("LnAmt") = 0
                .Item("SanctionDt") = ""
                .Item("OpeningDt") = ""
                .Item("TenureMonths") = 0
                .Item("TenureDays") = ""
                .Item("ExpiryDt") = ""
                .Item("CyID") = ""
                .Item("SplRateID") = ""
                .Item("IntVariance") = ""
                .Item("IntVarRate") = 0
                .Item("Remarks") = ""
            End With
            If (dsFlds.Tables("TBLCONTROL").Rows.Count <= 0) Then
                drCONTROL = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(drCONTROL)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("NewAccountID") = ""
                .Item("DefaulterList") = ""
                .Item("AddressHdn") = ""
                .Item("AcctCharge") = ""
                .Item("IntParam") = ""
                .Item("BusnsDate") = ""
                .Item("ROI") = ""
                .Item("IntVarTmp") = ""
                .Item("IntVarTemp") = ""
                .Item("MnuID") = ""
                .Item("ScrMVal") = ""
                .Item("AddressRdOnly") = ""
                .Item("JLDetlGrid_GrdXml") = ""
                .Item("JLDetlGrid_TotXml") = ""
                .Item("JLDetlGrid_DelRows") = ""
                ' Setting the detail grid's record count to 0 matches the emptied grid XML,
                ' deleted-row list and totals columns just above.
                .Item("JLDetlGrid_GridRecCnt") = 0
                .Item("AppraiserFee") = ""
                .Item("InterestParameter") = ""
                .Item("InterestRate") = ""
            End With
            If (dsFlds.Tables("LON_tJLRate").Rows.Count <= 0) Then
                drLON_tJLRate = dsFlds.Tables("LON_tJLRate").NewRow()
                dsFlds.Tables("LON_tJLRate").Rows.Add(drLON_tJLRate)
            End If
            With dsFlds.Tables("LON_tJLRate").Rows(0)
                .Item("JLMrktRate") = ""
                .Item("IgnorePer") = ""
            End With
            If (dsFlds.Tables("CUS_tCusMst").Rows.Count <= 0) Then
                drCUS_tCusMst = dsFlds.Tables("CUS_tCusMst").NewRow()
                dsFlds.Tables("CUS_tCusMst").Rows.Add(drCUS_tCusMst)
            End If
            With dsFlds.Tables("CUS_tCusMst").Rows(0)
                .Item("MemFatHusFName") = ""
                .Item("MemFatHusMName") = ""
                .Item("MemId") = ""
                .Item("SurType") = ""
                .Item("MemFatHusLName") = ""
                .Item("WhetherRepatriate") = ""
            End With
            If (dsFlds.Tables("LON_tJLDetl").Rows.Count <= 0) Then
                drLON_tJLDetl = dsFlds.Tables("LON_tJLDetl").NewRow()
                dsFlds.Tables("LON_tJLDetl").Rows.Add(drLON_tJLDetl)
            End If
            With dsFlds.Tables("LON_tJLDetl").Rows(0)
                .Item("Coll_ID") = ""
                .Item("SeqNo") = ""
                .Item("JewelType") = ""
                .Item("PartiOfJewels") = ""
                .Item("NoOfItems") = 0
                .Item("GrWt") = 0
                .Item("IgnoreWt") = 0
                .Item("NetWt") = ""
                .Item("JLValue") = ""
                .Item("EligibleAmt") = ""
            End With
            If (dsFlds.Tables("SAM_tAddDetl").Rows.Count <= 0) Then
                drSAM_tAddDetl = dsFlds.Tables("SAM_tAddDetl").NewRow()
                dsFlds.Tables("SAM_tAddDetl").Rows.Add(drSAM_tAddDetl)
            End If
            With dsFlds.Tables("SAM_tAddDetl").Rows(0)
                .Item("Address") = ""
            End With
            If (dsFlds.Tables("LON_tAcctCharges").Rows.Count <= 0) Then
                drLON_tAcctCharges = dsFlds.Tables("LON_tAcctCharges").NewRow()
                dsFlds.Tables("LON_tAcctCharges").Rows.Add(drLON_tAcctCharges)
            End If
            With dsFlds.Tables("LON_tAcctCharges").Rows(0)
                .Item("ChargeId") = ""
            End With
            If (dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0) Then
                drCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drCONTROLDEF)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With
            If (dsFlds.Tables("TBLOMTASK").Rows.Count <= 0) Then
                drOMTASK = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(drOMTASK)
            End If
            ' TBLOMTASK's row is guaranteed above, but its columns are cleared by
            ' ProcClearOMTaskDS, which receives the whole dataset.
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Switches between the two modes. True enables the detail fields and their find buttons and
    ''' locks the key fields; False does the reverse. On a child page the ParentFrm methods are
    ''' always passed False, whatever the flag.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)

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
            ' The four calls below always run, child page or not. For example,
            ' FnShowNonKeyFlds(True) leads to FnEnableCtls(True), FnEnableSubCtls(True),
            ' FnEnableKeyCtls(False) and FnEnableSubKeyCtls(False).
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not ShwNonKeyflds)
            FnEnableSubKeyCtls(Not ShwNonKeyflds)
            ' Focus moves only after the enabled states are set, because both focus helpers check
            ' Enabled. Passing IsSetFocus False leaves focus where it is.
            If IsSetFocus = True Then
                If (ShwNonKeyflds) Then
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
    ''' Moves focus to TXTBrID, the first key field, when it is enabled. The child-page check leads
    ''' to the same call either way.
    ''' </summary>
    Public Function FnFocusToFirstKCtl()

        Try

            If IsChildPage = True Then

                If TXTBrID.Enabled = True Then SetFocus("TXTBrID")
            Else
                If TXTBrID.Enabled = True Then SetFocus("TXTBrID")
            End If
        Catch
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Save round trip. FnAssignToDataset runs first, evDateTime is stamped, and dsFlds goes to
    ''' FnSetToDB as XML. The reply XML in retArr(1) is loaded back into dsFlds, and retArr(0) is
    ''' returned. FnExecuteTask must come last because it reads evTaskName from the dataset that was
    ''' just reloaded.
    ''' </summary>
    Public Function FnExecuteValues()
        Try

            Dim retArr() As String
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            ' The stamp is the date in Global_asax.DateFormat, two spaces, then TimeSpan.ToString
            ' of the time of day. For example, a time of 14:05:09.5 gives the time part
            ' "14:05:09.5000000".
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            ' blnAllowOverride is passed along with the XML. Whatever message text
            ' FuncSetXMLString produces is held in StrErrMsg.
            retArr = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(retArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            ' The function's return value is the first element of the service's reply. The second
            ' element is the XML that the line above has already loaded into dsFlds.
            FnExecuteValues = retArr(0)
            FnExecuteTask()
        Catch
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Runs the same steps and the same FnSetToDB call as FnExecuteValues. It differs only in name
    ''' and in having no separate return type.
    ''' </summary>
    Public Function FnPrintValues()
        Try

            Dim retArr() As String
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            retArr = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(retArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = retArr(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Same round trip as FnExecuteValues, but it calls FnCallFrmUIEvent and passes the control and
    ''' event names. This lets the service respond to a single field event and return updated values
    ''' and tasks.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            Dim retArr() As String
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            retArr = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(retArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = retArr(0)
            FnExecuteTask()
        Catch
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Unlike the other three round trips, this one does not call FnAssignToDataset first. dsFlds
    ''' is sent exactly as it is, with only evDateTime refreshed, and FnInitPage's reply replaces
    ''' the values in it.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Try
            Dim retArr() As String
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            retArr = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(retArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = retArr(0)
            FnExecuteTask()
        Catch
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Splits a pipe-separated list of task names. With a function name, it builds one JavaScript
    ''' call per task: "A|B" with "FnExecuteTasks" gives "FnExecuteTasks('A');FnExecuteTasks('B');".
    ''' With an empty name, it runs each task through FnExeCuteServerTasks and returns Nothing.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim Splitstr() As String
            Dim i As Integer
            Dim j As Integer
            Dim RetVal As String
            ' Split on a value with no pipe gives a one-element array, so a single task name still
            ' produces one call.
            Splitstr = Split(Value, "|")
            j = Splitstr.Length - 1
            For i = 0 To j
                If FnName <> "" Then
                    ' RetVal starts as Nothing, and VB's & operator treats Nothing as an empty
                    ' string, so the first concatenation needs no initial value.
                    RetVal = RetVal & FnName & "('" & Splitstr(i) & "');"
                Else
                    FnExeCuteServerTasks(Splitstr(i))
                End If
            Next
            Return RetVal
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Runs the tasks the service named in evTaskName. The list is kept in ViewState, wrapped in a
    ''' script block, and registered as a startup script. The same list is then run on the server,
    ''' after which AsgnEntColintoStorage is called.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            Dim RetVal As String
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            ' An empty task name skips the script, the server tasks and the storage call alike.
            If ViewState("ScrTaskName") <> "" Then
                RetVal = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                ' The script is registered under a different key depending on IsFromPB. ASP.NET
                ' ignores a second startup script registered under a key that is already in use in
                ' the same request.
                If IsFromPB = False Then
                    RegisterStartupScript("ExecuteTask", RetVal)
                Else
                    RegisterStartupScript("DefaultExecuteTask", RetVal)
                End If
                ' The same task list is run again with an empty function name, which sends each
                ' task to FnExeCuteServerTasks. The script registered above only runs once the
                ' page reaches the browser.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function
End Class
