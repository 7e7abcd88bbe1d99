' Resets a shared DataSet (dsFlds) to blank defaults, switches which form controls are editable,
' and round-trips dsFlds through objOMan as XML. FnExecuteValues, FnUIEventRtnFuncs and
' FnPageInitFuncs each stamp evDateTime, serialize dsFlds with objXmlMsg, pass the XML to an
' objOMan call, and load the returned XML back into dsFlds. Each then calls FnExecuteTask, which
' reads evTaskName from the refreshed dataset. FnExecuteTask splits that value on "|". It emits a
' startup script with one FnExecuteTasks call per entry, and it also runs each entry on the server
' through FnExeCuteServerTasks.
Imports System.Data
Imports System.Web.UI.Page
Imports System.io
Imports System.Web
Imports System.Web.UI.HtmlTextWriter
Imports WELNONOFRW.FRW
Partial Public Class UL_ColtRltDetls_Add
    Inherits System.Web.UI.Page

#Region "Variables Declaration"
#End Region


#Region "Clear Functions "
    ''' <summary>
    ''' Every table handled here goes through the same two steps. The table first gets a row if it
    ''' is empty. Then the columns of row 0 are overwritten with "" or 0. Only row 0 is reset, so
    ''' any further rows in a table keep their values.
    ''' </summary>
    Public Function FnClearDataset()
        Try
            Dim drLON_tCollatAcctLink As DataRow
            Dim drLON_tCollatDetl As DataRow
            Dim drLON_tCollatProp As DataRow
            Dim drLON_tCollatAMDetl As DataRow
            Dim drLON_tCollatPSDetl As DataRow
            Dim drLON_tConsArtDetl As DataRow
            Dim drLON_tStkTrdDetl As DataRow
            Dim drLON_tFurnMchDetl As DataRow
            Dim drLON_tCollatDocuments As DataRow
            Dim drTBLCONTROLDEF As DataRow
            Dim drTBLOMTask As DataRow
            Dim drTBLCONTROL As DataRow
            ' The guard is needed because Rows(0) on an empty table throws. A blank row is added
            ' first so the With block always has a target.
            If dsFlds.Tables("LON_tCollatAcctLink").Rows.Count <= 0 Then
                drLON_tCollatAcctLink = dsFlds.Tables("LON_tCollatAcctLink").NewRow()
                dsFlds.Tables("LON_tCollatAcctLink").Rows.Add(drLON_tCollatAcctLink)
            End If
            With dsFlds.Tables("LON_tCollatAcctLink").Rows(0)
                .Item("DBrID") = ""
                .Item("BrID") = ""
                .Item("DPrdID") = ""
                .Item("PrdID") = ""
                .Item("DAcctID") = ""
                .Item("AcctID") = ""
                .Item("BrID_FK") = ""
                .Item("AcctID_FK") = ""
                .Item("PrdID_FK") = ""
                .Item("Coll_ID_LON_tCollatAcctLink") = ""
            End With
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                drTBLCONTROL = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(drTBLCONTROL)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("ColtDetGrd_GrdXml") = ""
                .Item("ColtDetGrd_TotXml") = ""
                .Item("ColtDetGrd_DelRows") = ""
                ' Each grid's XML strings are cleared and its record count is set back to 0. For
                ' example, ColtDetGrd_GridRecCnt becomes 0 while ColtDetGrd_GrdXml becomes "".
                .Item("ColtDetGrd_GridRecCnt") = 0
                .Item("CollExt") = ""
                .Item("MarginHdn") = ""
                .Item("BusnsDate") = ""
                .Item("CollatDoc_GrdXml") = ""
                .Item("CollatDoc_TotXml") = ""
                .Item("CollatDoc_DelRows") = ""
                .Item("CollatDoc_GridRecCnt") = 0
                .Item("HdnColtDocuments") = ""
                .Item("SeqNo") = ""
            End With

            ' Collateral detail fields follow a split. Amounts such as SecWorth, Margin,
            ' PledgeToBank and the insurance amounts are reset to 0. Codes, dates and descriptions
            ' are reset to "".
            If dsFlds.Tables("LON_tCollatDetl").Rows.Count <= 0 Then
                drLON_tCollatDetl = dsFlds.Tables("LON_tCollatDetl").NewRow()
                dsFlds.Tables("LON_tCollatDetl").Rows.Add(drLON_tCollatDetl)
            End If
            With dsFlds.Tables("LON_tCollatDetl").Rows(0)
                .Item("DSecCode") = ""
                .Item("SecCode") = ""
                .Item("Coll_ID") = ""
                .Item("ColDetail") = ""
                .Item("CollType") = ""
                .Item("Descr") = ""
                .Item("CollDate") = ""
                .Item("SecWorth") = 0
                .Item("Margin") = 0
                .Item("PledgeToBank") = 0
                .Item("PledgeToOthIns") = 0
                .Item("SecOwnedBy") = ""
                .Item("DSecOwnerBrID") = ""
                .Item("SecOwnerBrID") = ""
                .Item("SecOwnerCusID") = ""
                .Item("InsurReq") = ""
                .Item("InsurNo") = ""
                .Item("Status") = ""
                .Item("InsurFrm") = ""
                .Item("InsurTo") = ""
                .Item("InsurAmt") = 0
                .Item("InsurPremAmt") = 0
                .Item("InsurCoName") = ""
                .Item("InsurDesc") = ""
            End With

            If dsFlds.Tables("LON_tCollatProp").Rows.Count <= 0 Then
                drLON_tCollatProp = dsFlds.Tables("LON_tCollatProp").NewRow()
                dsFlds.Tables("LON_tCollatProp").Rows.Add(drLON_tCollatProp)
            End If
            With dsFlds.Tables("LON_tCollatProp").Rows(0)
                .Item("Coll_ID_LON_tCollatProp") = ""
                .Item("DAssetType") = ""
                .Item("AssetType") = ""
                .Item("Location") = ""
                .Item("UnitSqfeet_Meter") = ""
                .Item("Area") = 0
                .Item("LegalOpinion") = ""
                .Item("DAuditorName") = ""
                .Item("AuditorName") = ""
                .Item("IncomeEarned") = ""
                .Item("IncomePeriod") = ""
                .Item("Income") = 0
                .Item("UndividedShare") = ""
            End With

            If dsFlds.Tables("LON_tCollatAMDetl").Rows.Count <= 0 Then
                drLON_tCollatAMDetl = dsFlds.Tables("LON_tCollatAMDetl").NewRow()
                dsFlds.Tables("LON_tCollatAMDetl").Rows.Add(drLON_tCollatAMDetl)
            End If
            With dsFlds.Tables("LON_tCollatAMDetl").Rows(0)
                .Item("Coll_ID_LON_tCollatAMDetl") = ""
                .Item("RegnNo") = ""
                .Item("VehicleType") = ""
                .Item("ModelYear") = 0
                .Item("ModelType") = ""
                .Item("New_or_Old") = ""
                .Item("Date_Of_Purchase") = ""
                .Item("EngineNo") = 0
                .Item("ChassisNo") = 0
                .Item("RtOfDupKey") = ""
                .Item("RtOfRCBook") = ""
                .Item("RCBookNo") = ""
                .Item("NoOfPrevOwners") = 0
                .Item("ManufactureBy") = ""
                .Item("ManufactureDate") = ""
            End With

            If dsFlds.Tables("LON_tCollatPSDetl").Rows.Count <= 0 Then
                drLON_tCollatPSDetl = dsFlds.Tables("LON_tCollatPSDetl").NewRow()
                dsFlds.Tables("LON_tCollatPSDetl").Rows.Add(drLON_tCollatPSDetl)
            End If
            With dsFlds.Tables("LON_tCollatPSDetl").Rows(0)
                .Item("Coll_ID_LON_tCollatPSDetl") = ""
                .Item("Type") = ""
                .Item("DocNo") = ""
                .Item("No_Of_Units") = 0
                .Item("Value_per_Unit") = 0
                .Item("PurchaseDate") = ""
                .Item("AssNotedDate") = ""
                .Item("Tradable") = ""
                .Item("DueDate") = ""
                .Item("FaceValue") = 0
                .Item("SurrenderValue") = 0
            End With

            If dsFlds.Tables("LON_tConsArtDetl").Rows.Count <= 0 Then
                drLON_tConsArtDetl = dsFlds.Tables("LON_tConsArtDetl").NewRow()
                dsFlds.Tables("LON_tConsArtDetl").Rows.Add(drLON_tConsArtDetl)
            End If
            ' Here ArticleType is reset to 0, while its companion DArticleType is reset to "".
            With dsFlds.Tables("LON_tConsArtDetl").Rows(0)

                .Item("DArticleType") = ""
                .Item("ArticleType") = 0
                .Item("MakerName") = ""
                .Item("Model") = ""
                .Item("ArticleDesc") = ""
                .Item("PurchaseDate_LON_tConsArtDetl") = ""
                .Item("ArticleValue") = 0
                .Item("Coll_ID_LON_tConsArtDetl") = ""

            End With

            If dsFlds.Tables("LON_tStkTrdDetl").Rows.Count <= 0 Then
                drLON_tStkTrdDetl = dsFlds.Tables("LON_tStkTrdDetl").NewRow()
                dsFlds.Tables("LON_tStkTrdDetl").Rows.Add(drLON_tStkTrdDetl)
            End If
            With dsFlds.Tables("LON_tStkTrdDetl").Rows(0)
                .Item("ValuationDate") = ""
                .Item("ValueOfStock") = 0
                .Item("Quantity") = 0
                .Item("SalesPeriod") = ""
                .Item("SalesTrnOver") = 0
                .Item("HypothecationDetl") = ""
                .Item("Coll_ID_LON_tStkTrdDetl") = ""
            End With

            If dsFlds.Tables("LON_tFurnMchDetl").Rows.Count <= 0 Then
                drLON_tFurnMchDetl = dsFlds.Tables("LON_tFurnMchDetl").NewRow()
                dsFlds.Tables("LON_tFurnMchDetl").Rows.Add(drLON_tFurnMchDetl)
            End If
            With dsFlds.Tables("LON_tFurnMchDetl").Rows(0)
                .Item("ValueDate") = ""
                .Item("ItemDesc") = ""
                .Item("Quantity_LON_tFurnMchDetl") = 0
                .Item("TotValue") = 0
                .Item("Coll_ID_LON_tFurnMchDetl") = ""
            End With

            If dsFlds.Tables("LON_tCollatDocuments").Rows.Count <= 0 Then
                drLON_tCollatDocuments = dsFlds.Tables("LON_tCollatDocuments").NewRow()
                dsFlds.Tables("LON_tCollatDocuments").Rows.Add(drLON_tCollatDocuments)
            End If
            With dsFlds.Tables("LON_tCollatDocuments").Rows(0)
                .Item("Coll_ID_LON_tCollatDocuments") = ""
                .Item("Date_Title_Deeds") = ""
                .Item("Doc_In") = ""
                .Item("DocDt") = ""
                .Item("ElecFilePath") = ""
                .Item("ElecFileName") = ""
                .Item("DocLocation") = ""
                .Item("DocName") = ""
                .Item("DocDueDt") = ""
                .Item("DocDetails") = ""
                .Item("EncumFrmDt") = ""
                .Item("EncumToDt") = ""
            End With

            ' In TBLCONTROLDEF, only HDU_PK_ID is reset. Other columns in its row 0 keep their
            ' current values.
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                drTBLCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drTBLCONTROLDEF)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
            End With
            ' A TBLOMTASK row is added only if the table is empty, and none of its columns are
            ' assigned here. This guarantees the row exists before ProcClearOMTaskDS receives the
            ' whole dataset.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                drTBLOMTask = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(drTBLOMTask)
            End If
            ProcClearOMTaskDS(dsFlds)
        Catch
            ' Exceptions are rethrown unchanged, so callers see the original exception and stack.
            ' The same Try/Catch/Throw pattern recurs in every method below.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Key and non-key controls are always set to opposite states. On a child page, all four groups
    ''' of parent-form controls are disabled whatever the argument. Example: ShwNonKeyflds=False on
    ''' a normal page disables the non-key controls, enables the key controls, and moves focus to
    ''' the first key control. IsSetFocus=False skips the focus step.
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
            ' The page's own controls follow ShwNonKeyflds in both cases. Only the parent-form
            ' controls depend on IsChildPage.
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
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' On a child page this does nothing. Otherwise focus goes to TXTBrID, but only when that
    ''' control is enabled.
    ''' </summary>
    Public Function FnFocusToFirstKCtl()
        Try

            If IsChildPage = True Then

            Else
                If TXTBrID.Enabled = True Then
                    SetFocus("TXTBrID")
                End If

            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#Region " XML Functions"


    ''' <summary>
    ''' purpose:   Function to send the values to the database and read them back
    ''' Parameters: 
    ''' Return : string
    ''' </summary>
    Public Function FnExecuteValues()
        ' The objOMan call returns an array of at least two strings. Element 0 becomes the
        ' function result, and element 1 is XML that is loaded back into dsFlds.
        Dim StrValArr() As String
        Try
            ' FnAssignToDataset runs before serialization, so whatever it writes into dsFlds is
            ' included in the XML sent out.
            Call FnAssignToDataset()
            Dim dtNow As DateTime = Now
            ' evDateTime is the date in Global_asax.DateFormat, two spaces, then
            ' TimeOfDay.ToString. For 14:05:09 with no fractional seconds, the time part is
            ' "14:05:09". With fractional seconds it carries seven fractional digits.
            Call FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            ' blnAllowOverride is passed with the serialized dataset. It is the only difference
            ' from the UI-event and page-init paths.
            StrValArr = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' The response XML is loaded into dsFlds before FnExecuteTask runs. That order matters
            ' because evTaskName is read from the dataset after the response has been applied.
            objXmlMsg.FuncGetXMLString(StrValArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = StrValArr(0)
            ' FnExecuteTask is called after the return value is set. A failure inside it still
            ' propagates to the caller through the rethrow.
            FnExecuteTask()
        Catch
            Throw

        End Try
    End Function


    ''' <summary>
    ''' purpose:   Function to handle UI Event's
    ''' Parameters: String(CtlName) , String(EventName)
    ''' Return : string
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            Call FnAssignToDataset()
            Dim dtNow As DateTime = Now
            Call FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            ' CtlName and EventName go to objOMan with the serialized dataset, so the response can
            ' depend on which control raised which event.
            Dim StrValArr() As String = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName)
            objXmlMsg.FuncGetXMLString(StrValArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = StrValArr(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Unlike the other two round-trip methods, this one does not call FnAssignToDataset. dsFlds is
    ''' serialized exactly as it currently stands.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Try
            Dim dtNow As DateTime = Now
            Call FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim StrValArr() As String = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg))
            objXmlMsg.FuncGetXMLString(StrValArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = StrValArr(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' purpose:   Function to split the ClientScript values 
    ''' Parameters: string(Value),string(FnName)
    ''' Return : string
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            ' This method has two modes. Given "A|B" and FnName "FnExecuteTasks", it returns
            ' "FnExecuteTasks('A');FnExecuteTasks('B');". With FnName "", it returns nothing and
            ' instead calls FnExeCuteServerTasks("A") and then FnExeCuteServerTasks("B"). An empty
            ' Value still yields one empty entry.
            Dim Field() As String = Split(Value, "|")
            Dim UBound As Integer = Field.Length - 1
            Dim Counter As Integer
            For Counter = 0 To UBound
                If FnName <> "" Then
                    ' The result starts as Nothing, which & treats as an empty string. Each entry
                    ' is inserted between single quotes without escaping.
                    FnSplitTaskGrp = FnSplitTaskGrp & FnName & "('" & Field(Counter) & "');"
                Else
                    FnExeCuteServerTasks(Field(Counter))
                End If
            Next
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' purpose:   Function to Execute the ClientScript values 
    ''' Parameters: Boolean(IsFromPB)
    ''' Return : string
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Dim strScriptVal As String
        Try
            ' The task list is stored in ViewState as well as used here, so its value persists
            ' into the page's view state.
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            ' When evTaskName is blank, no script is registered and no server task runs.
            If ViewState("ScrTaskName") <> "" Then
                strScriptVal = "<SCRIPT language='javascript'>" + FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") + "</SCRIPT>"
                If IsFromPB = False Then
                    ' Two different script keys are used. This lets a postback call and a normal
                    ' call each register a script, because RegisterStartupScript keeps only the
                    ' first script per key.
                    RegisterStartupScript("ExecuteTask", strScriptVal)
                Else
                    RegisterStartupScript("DefaultExecuteTask", strScriptVal)
                End If
                ' The same task list is run again in server mode. Each entry is therefore both
                ' sent to the browser and passed to FnExeCuteServerTasks.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                ' AsgnEntColintoStorage is reached only when at least one task name was present.
                Call AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

End Class
