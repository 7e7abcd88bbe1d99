' Gathers the jewel loan view page's control values into an in-memory DataSet, serialises it
' through objXmlMsg, and sends it to objOMan to save, fetch or delete the record, then reads the
' reply back. FnInitDataset must run first because it creates dsFlds and its tables, each with one
' row. FnAssignToDataset then copies the controls into row 0 of each table. The six public request
' methods share one sequence: fill the dataset, stamp evDateTime, call objOMan, hand the reply's
' second element back to objXmlMsg, return the first element and call FnExecuteTask(False). They
' share the page fields dsFlds, ColnEntVar, StrErrMsg, StrRtnErrMsg, StrDetXmlSchema and
' blnAllowOverride.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Xml.Xsl
Imports System.Xml.XPath
Imports System.Math
Imports System.Web
Imports System.Web.HttpContext

Imports System.Web.HttpServerUtility
Imports TTSHCommon
Imports BusinessLogicLayer
Imports BusinessLogicLayer.AccountMaster
Imports BusinessLogicLayer.MultiLangSupport
Imports OMTaskManager
Imports TTUserAuth
Imports System.Web.Security.AntiXss

Imports System.Web.Script.Services
Imports System.Web.Services


Partial Class UL_JewelLoan_View
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Saves the current record. It is the only method here that calls objOMan.FnSetToDB and the
    ''' only one declared to return Object; otherwise its steps match the fetch and delete methods
    ''' below.
    ''' </summary>
    Public Function FnSaveValues() As Object
        Try
            ' The controls must be copied into dsFlds first, because FuncSetXMLString is given the
            ' dataset as it stands. Without this step the dataset would still hold whatever it
            ' held after the previous request.
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            ' The stamp is the date in Global_asax.DateFormat, then two spaces, then
            ' TimeSpan.ToString of the time of day, so it ends in a form like "
            ' 14:05:09.1234567". Now is read once, so the date and time parts come from the same
            ' instant.
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim objOTsk(1) As String
            ' The two-element local array is replaced by the array objOMan returns. Element 0
            ' becomes this method's result, and element 1 is the reply string handed to objXmlMsg
            ' on the next line.
            objOTsk = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' Element 1 is passed with the same ColnEntVar and dsFlds used to build the request,
            ' plus StrRtnErrMsg and StrDetXmlSchema. It is processed before the result is
            ' assigned.
            objXmlMsg.FuncGetXMLString(objOTsk(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = objOTsk(0)
            ' FnExecuteTask runs only after the reply has been read and the result assigned. If it
            ' throws, the exception still leaves the method through the Catch.
            FnExecuteTask(False)
        Catch

            ' Throw without an argument rethrows the original exception with its stack trace.
            ' Callers therefore see failures from objOMan, objXmlMsg or the control reads
            ' unchanged.
            Throw

        End Try
    End Function
    ''' <summary>
    ''' Fetches the record through objOMan.FnFetchFrmDB using the same fill, stamp, send and
    ''' read-back steps as FnSaveValues. It returns element 0 of the reply as a String.
    ''' </summary>
    Public Function FnRetValues() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim objOTsk(1) As String
            objOTsk = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(objOTsk(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = objOTsk(0)
            FnExecuteTask(False)
        Catch

            Throw

        End Try
    End Function
    ''' <summary>
    ''' The body is the same as FnRetValues, including the FnFetchFrmDB call and its arguments.
    ''' Nothing in this body tells the two requests apart beyond the method name.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim objOTsk(1) As String
            objOTsk = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(objOTsk(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = objOTsk(0)
            FnExecuteTask(False)
        Catch

            Throw

        End Try
    End Function
    ''' <summary>
    ''' Same body as FnRetValues; the call to FnFetchFrmDB and its arguments are identical, so the
    ''' request differs only in the values the controls put into dsFlds.
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim objOTsk(1) As String
            objOTsk = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(objOTsk(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = objOTsk(0)
            FnExecuteTask(False)
        Catch

            Throw

        End Try
    End Function

    ''' <summary>
    ''' Same fetch sequence as FnRetValues, with the FnFetchFrmDB call and the handling of both
    ''' reply elements unchanged.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            Dim objOTsk(1) As String
            objOTsk = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(objOTsk(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = objOTsk(0)
            FnExecuteTask(False)
        Catch

            Throw

        End Try
    End Function


    ''' <summary>
    ''' Deletes through objOMan.FnDeleteFrmDB. The dataset is still filled from the controls and
    ''' stamped first, because the request string is built from dsFlds.
    ''' </summary>
    Public Function FnDeleteValues() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim objOTsk(1) As String
            objOTsk = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(objOTsk(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = objOTsk(0)
            FnExecuteTask(False)
        Catch

            Throw

        End Try
    End Function


    ''' <summary>
    ''' Builds a fresh DataSet named "DETAIL" and replaces whatever dsFlds held, so values from an
    ''' earlier request are discarded. It must run before FnAssignToDataset, which looks tables up
    ''' by these exact names.
    ''' </summary>
    Public Function FnInitDataset()

        Dim dtrow As DataRow
        Dim DCol As System.Data.DataColumnCollection

        Try

            ' Create a new instance of dataset
            dsFlds = New DataSet
            ' A DataSet's name is used as its root element when the DataSet is written as XML.
            dsFlds.DataSetName = "DETAIL"

            '***************************************************LON_tInstEnt****************************************************************************
            dsFlds.Tables.Add("LON_tInstEnt")

            ' The row is added before any columns exist. Columns added afterwards still extend
            ' this row, and each starts as DBNull until FnAssignToDataset fills it. Every table
            ' below uses the same order.
            dtrow = dsFlds.Tables("LON_tInstEnt").NewRow()
            dsFlds.Tables("LON_tInstEnt").Rows.Add(dtrow)
            DCol = dsFlds.Tables("LON_tInstEnt").Columns

            With DCol
                .Add("DBrID", System.Type.GetType("System.String"))
                .Add("BrID", System.Type.GetType("System.String"))
                .Add("DPrdID", System.Type.GetType("System.String"))
                .Add("PrdID", System.Type.GetType("System.String"))
                .Add("DAcctID", System.Type.GetType("System.String"))
                .Add("AcctID", System.Type.GetType("System.String"))
                .Add("AlterAcctID", System.Type.GetType("System.String"))
                .Add("BrID_FK", System.Type.GetType("System.String"))
                .Add("PrdID_FK", System.Type.GetType("System.String"))
                .Add("CusID_FK", System.Type.GetType("System.String"))
                .Add("OprBrID", System.Type.GetType("System.String"))
                .Add("Title", System.Type.GetType("System.String"))
                .Add("Initial", System.Type.GetType("System.String"))
                .Add("MemFName", System.Type.GetType("System.String"))
                .Add("MemMName", System.Type.GetType("System.String"))

                .Add("AppliedAmt", System.Type.GetType("System.String"))
                .Add("TenureYears", System.Type.GetType("System.String"))
                .Add("ValueDt", System.Type.GetType("System.String"))
                .Add("ProcessingDt", System.Type.GetType("System.String"))
                .Add("DCusBrID", System.Type.GetType("System.String"))
                .Add("CusBrID", System.Type.GetType("System.String"))
                .Add("DCusID", System.Type.GetType("System.String"))
                .Add("CusID", System.Type.GetType("System.String"))
                .Add("MemLName", System.Type.GetType("System.String"))
                .Add("AcctLevelAdd", System.Type.GetType("System.String"))
                .Add("PurpofLn", System.Type.GetType("System.String"))
                .Add("DSectorCode", System.Type.GetType("System.String"))
                .Add("SectorCode", System.Type.GetType("System.String"))
                .Add("SanctionAmt", System.Type.GetType("System.String"))
                .Add("LnAmt", System.Type.GetType("System.String"))
                .Add("SanctionDt", System.Type.GetType("System.String"))
                .Add("OpeningDt", System.Type.GetType("System.String"))
                .Add("TenureMonths", System.Type.GetType("System.String"))
                .Add("TenureDays", System.Type.GetType("System.String"))
                .Add("ExpiryDt", System.Type.GetType("System.String"))

                .Add("JLOptionChg", System.Type.GetType("System.String"))
                .Add("TotNoOfJLItems", System.Type.GetType("System.String"))
                .Add("TotGrWt", System.Type.GetType("System.String"))
                .Add("TotIgnoreWt", System.Type.GetType("System.String"))
                .Add("TotNetWt", System.Type.GetType("System.String"))
                .Add("TotJLValue", System.Type.GetType("System.String"))
                .Add("TotEligibleAmt", System.Type.GetType("System.String"))
                .Add("CyID", System.Type.GetType("System.String"))
                .Add("SplRateID", System.Type.GetType("System.String"))
                .Add("IntVariance", System.Type.GetType("System.String"))
                .Add("IntVarRate", System.Type.GetType("System.String"))
                .Add("Remarks", System.Type.GetType("System.String"))
            End With
            ' Clearing DCol drops only this local reference to the column collection. The columns
            ' stay in the table, and DCol is reassigned for the next table.
            DCol = Nothing

            '*************TBLCONTROL ********************
            dsFlds.Tables.Add("TBLCONTROL")
            dtrow = dsFlds.Tables("TBLCONTROL").NewRow()
            dsFlds.Tables("TBLCONTROL").Rows.Add(dtrow)
            DCol = dsFlds.Tables("TBLCONTROL").Columns
            With DCol

                .Add("DefaulterList", System.Type.GetType("System.String"))
                .Add("AddressHdn", System.Type.GetType("System.String"))

                .Add("AcctCharge", System.Type.GetType("System.String"))
                .Add("IntParam", System.Type.GetType("System.String"))
                .Add("ROI", System.Type.GetType("System.String"))
                .Add("MnuID", System.Type.GetType("System.String"))
                .Add("ScrMVal", System.Type.GetType("System.String"))
                .Add("AddressRdOnly", System.Type.GetType("System.String"))
                .Add("AppraiserFee", System.Type.GetType("System.String"))
                .Add("JLDetlGrid_GrdXml", System.Type.GetType("System.String"))
                .Add("JLDetlGrid_TotXml", System.Type.GetType("System.String"))
                .Add("JLDetlGrid_DelRows", System.Type.GetType("System.String"))
                ' This is the only non-string column in the dataset. The grid's record count is
                ' stored here, so the value assigned must convert to an integer or the assignment
                ' throws.
                .Add("JLDetlGrid_GridRecCnt", System.Type.GetType("System.Int32"))
                .Add("InterestParameter", System.Type.GetType("System.String"))

                .Add("InterestRate", System.Type.GetType("System.String"))
            End With
            DCol = Nothing

            '************** CUS_tCusMst***************************
            dsFlds.Tables.Add("CUS_tCusMst")
            dtrow = dsFlds.Tables("CUS_tCusMst").NewRow()
            dsFlds.Tables("CUS_tCusMst").Rows.Add(dtrow)
            DCol = dsFlds.Tables("CUS_tCusMst").Columns
            With DCol
                .Add("MemFatHusFName", System.Type.GetType("System.String"))
                .Add("MemFatHusMName", System.Type.GetType("System.String"))
                .Add("MemId", System.Type.GetType("System.String"))
                .Add("SurType", System.Type.GetType("System.String"))
                .Add("MemFatHusLName", System.Type.GetType("System.String"))
                .Add("WhetherRepatriate", System.Type.GetType("System.String"))
            End With
            DCol = Nothing
            '*************LON_tJLDetl********************
            dsFlds.Tables.Add("LON_tJLDetl")
            dtrow = dsFlds.Tables("LON_tJLDetl").NewRow()
            dsFlds.Tables("LON_tJLDetl").Rows.Add(dtrow)
            DCol = dsFlds.Tables("LON_tJLDetl").Columns
            With DCol

                ' LON_tJLDetl keeps a single row filled from hidden fields. The grid's own data is
                ' carried separately through the JLDetlGrid_ columns of TBLCONTROL.
                .Add("Coll_ID", System.Type.GetType("System.String"))
                .Add("SeqNo", System.Type.GetType("System.String"))
                .Add("JewelType", System.Type.GetType("System.String"))
                .Add("PartiOfJewels", System.Type.GetType("System.String"))
                .Add("NoOfItems", System.Type.GetType("System.String"))
                .Add("GrWt", System.Type.GetType("System.String"))
                .Add("IgnoreWt", System.Type.GetType("System.String"))
                .Add("NetWt", System.Type.GetType("System.String"))
                .Add("JLValue", System.Type.GetType("System.String"))
                .Add("EligibleAmt", System.Type.GetType("System.String"))
            End With
            DCol = Nothing

            '*************SAM_tAddDetl********************

            dsFlds.Tables.Add("SAM_tAddDetl")
            dtrow = dsFlds.Tables("SAM_tAddDetl").NewRow()
            dsFlds.Tables("SAM_tAddDetl").Rows.Add(dtrow)
            DCol = dsFlds.Tables("SAM_tAddDetl").Columns
            With DCol
                .Add("Address", System.Type.GetType("System.String"))
            End With
            DCol = Nothing

            '*************LON_tAcctCharges********************

            dsFlds.Tables.Add("LON_tAcctCharges")
            dtrow = dsFlds.Tables("LON_tAcctCharges").NewRow()
            dsFlds.Tables("LON_tAcctCharges").Rows.Add(dtrow)
            DCol = dsFlds.Tables("LON_tAcctCharges").Columns
            With DCol
                .Add("ChargeId", System.Type.GetType("System.String"))

            End With
            DCol = Nothing

            '******************** default / mandatory - used for all ui programes -TBLCONTROLDEF ****************

            dsFlds.Tables.Add("TBLCONTROLDEF")
            dtrow = dsFlds.Tables("TBLCONTROLDEF").NewRow()
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dtrow)
            DCol = dsFlds.Tables("TBLCONTROLDEF").Columns
            With DCol
                .Add("HDU_PK_ID", System.Type.GetType("System.String"))
                .Add("URL", System.Type.GetType("System.String"))
                .Add("DynTlBrChange", System.Type.GetType("System.String"))
                .Add("DisableAll", System.Type.GetType("System.String"))

            End With
            DCol = Nothing

            '******************** TBLOMTASK - used for all ui programes ****************

            dsFlds.Tables.Add("TBLOMTASK")
            dtrow = dsFlds.Tables("TBLOMTASK").NewRow()
            dsFlds.Tables("TBLOMTASK").Rows.Add(dtrow)
            DCol = dsFlds.Tables("TBLOMTASK").Columns
            With DCol
                .Add("CTLID", System.Type.GetType("System.String"))
                .Add("ENABLE", System.Type.GetType("System.String"))
                .Add("VISIBLE", System.Type.GetType("System.String"))
                .Add("READONLY", System.Type.GetType("System.String"))
                .Add("ROWHIDE", System.Type.GetType("System.String"))
                .Add("CLEARCTL", System.Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", System.Type.GetType("System.String"))
            End With
            DCol = Nothing


        Catch

            ' If any step here fails, dsFlds already points at the new, partly built DataSet when
            ' the exception is rethrown.
            Throw

        End Try
    End Function

    ''' <summary>
    ''' Copies the page's controls into row 0 of each table created by FnInitDataset. dsFlds and
    ''' every named table must already exist: a missing table returns Nothing from Tables(name), and
    ''' the Rows access that follows throws.
    ''' </summary>
    Public Function FnAssignToDataset()
        Dim dtrow As DataRow
        Try
            ' The guard re-adds a row if the table has been emptied since FnInitDataset, so
            ' Rows(0) below exists. When a row is present, its values are overwritten rather than
            ' a second row being added.
            If dsFlds.Tables("LON_tInstEnt").Rows.Count <= 0 Then
                dtrow = dsFlds.Tables("LON_tInstEnt").NewRow()
                dsFlds.Tables("LON_tInstEnt").Rows.Add(dtrow)
            End If
            With dsFlds.Tables("LON_tInstEnt").Rows(0)
                .Item("DBrID") = DTXTBrID.Text
                .Item("BrID") = TXTBrID.Text
                .Item("DPrdID") = DLBLPrdID.Text
                .Item("PrdID") = LBLPrdID.Text
                .Item("DAcctID") = DTXTAcctID.Text
                .Item("AcctID") = TXTAcctID.Text
                .Item("AlterAcctID") = VLBAlterAcctID.Text
                .Item("BrID_FK") = HDNBrID_FK.Value
                .Item("PrdID_FK") = HDNPrdID_FK.Value
                .Item("CusID_FK") = HDNCusID_FK.Value
                .Item("OprBrID") = HDNOprBrID.Value
                .Item("Title") = HDNTitle.Value
                .Item("Initial") = HDNInitial.Value
                .Item("MemFName") = HDNMemFName.Value
                .Item("MemMName") = HDNMemMName.Value

                .Item("AppliedAmt") = HDNAppliedAmt.Value
                .Item("TenureYears") = HDNTenureYears.Value
                .Item("ValueDt") = HDNValueDt.Value
                .Item("ProcessingDt") = HDNProcessingDt.Value
                .Item("DCusBrID") = DVLBCusBrID.Text
                .Item("CusBrID") = VLBCusBrID.Text
                .Item("DCusID") = DVLBCusID.Text
                .Item("CusID") = VLBCusID.Text
                .Item("MemLName") = VLBMemLName.Text
                ' Checkbox state goes through FnRtnBlnValue instead of being stored directly. The
                ' column therefore receives that helper's representation, the same as
                ' WhetherRepatriate below.
                .Item("AcctLevelAdd") = FnRtnBlnValue(CHKAcctLevelAdd)
                .Item("PurpofLn") = VLBPurpofLn.Text
                .Item("DSectorCode") = DVLBSectorCode.Text
                .Item("SectorCode") = VLBSectorCode.Text
                .Item("SanctionAmt") = VLBSanctionAmt.Text
                .Item("LnAmt") = VLBLnAmt.Text
                .Item("SanctionDt") = VLBSanctionDt.Text
                .Item("OpeningDt") = VLBOpeningDt.Text
                .Item("TenureMonths") = VLBTenureMonths.Text
                .Item("TenureDays") = HDNTenureDays.Value
                .Item("ExpiryDt") = VLBExpiryDt.Text

                ' For a list control with no selection, SelectedItem is Nothing. Each CBO control
                ' here therefore needs a selected item, or this line throws and the Catch
                ' rethrows.
                .Item("JLOptionChg") = CBOJLOptionChg.SelectedItem.Value
                .Item("TotNoOfJLItems") = HDNTotNoOfJLItems.Value
                .Item("TotGrWt") = VLBTotGrWt.Text
                .Item("TotIgnoreWt") = VLBTotIgnoreWt.Text
                .Item("TotNetWt") = VLBTotNetWt.Text
                .Item("TotJLValue") = VLBTotJLValue.Text
                .Item("TotEligibleAmt") = VLBTotEligibleAmt.Text
                .Item("CyID") = VLBCyID.Text
                .Item("SplRateID") = CBOSplRateID.SelectedItem.Value
                .Item("IntVariance") = CBOIntVariance.SelectedItem.Value
                .Item("IntVarRate") = VLBIntVarRate.Text
                ' Remarks is the only field passed through objEncoder.Encode before storage. Every
                ' other value is copied as the control holds it.
                .Item("Remarks") = objEncoder.Encode(MULRemarks.Text)
            End With

            '**********TBLCONTROL *********
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dtrow = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(dtrow)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)

                .Item("DefaulterList") = HDNDefaulterList.Value
                .Item("AddressHdn") = HDNAddressHdn.Value


                .Item("AcctCharge") = HDNAcctCharge.Value
                .Item("IntParam") = HDNIntParam.Value
                .Item("ROI") = HDNROI.Value
                .Item("MnuID") = HDNMnuID.Value
                .Item("ScrMVal") = HDNScrMVal.Value
                .Item("AddressRdOnly") = HDNAddressRdOnly.Value
                .Item("AppraiserFee") = VLBAppraiserFee.Text
                ' The grid contributes through TBLCONTROL rather than through LON_tJLDetl. Its
                ' grid XML, totals XML, deleted-row list and record count sit side by side in the
                ' one control row.
                .Item("JLDetlGrid_GrdXml") = GRDJLDetlGrid.GetGridXml
                .Item("JLDetlGrid_TotXml") = GRDJLDetlGrid.GetTotXml
                .Item("JLDetlGrid_DelRows") = GRDJLDetlGrid.GetDelRows
                .Item("JLDetlGrid_GridRecCnt") = GRDJLDetlGrid.GetRecCnt


            End With


            '**********CUS_tCusMst *********
            If dsFlds.Tables("CUS_tCusMst").Rows.Count <= 0 Then
                dtrow = dsFlds.Tables("CUS_tCusMst").NewRow()
                dsFlds.Tables("CUS_tCusMst").Rows.Add(dtrow)
            End If
            With dsFlds.Tables("CUS_tCusMst").Rows(0)
                .Item("MemFatHusFName") = HDNMemFatHusFName.Value
                .Item("MemFatHusMName") = HDNMemFatHusMName.Value
                .Item("MemId") = VLBMemId.Text
                .Item("SurType") = VLBSurType.Text
                .Item("MemFatHusLName") = VLBMemFatHusLName.Text
                .Item("WhetherRepatriate") = FnRtnBlnValue(CHKWhetherRepatriate)
            End With


            ''***********LON_tJLDetl********
            If dsFlds.Tables("LON_tJLDetl").Rows.Count <= 0 Then
                dtrow = dsFlds.Tables("LON_tJLDetl").NewRow()
                dsFlds.Tables("LON_tJLDetl").Rows.Add(dtrow)
            End If
            With dsFlds.Tables("LON_tJLDetl").Rows(0)

                .Item("Coll_ID") = HDNColl_ID.Value
                .Item("SeqNo") = HDNSeqNo.Value
                .Item("JewelType") = HDNJewelType.Value
                .Item("PartiOfJewels") = HDNPartiOfJewels.Value
                .Item("NoOfItems") = HDNNoOfItems.Value
                .Item("GrWt") = HDNGrWt.Value
                .Item("IgnoreWt") = HDNIgnoreWt.Value
                .Item("NetWt") = HDNNetWt.Value
                .Item("JLValue") = HDNJLValue.Value
                .Item("EligibleAmt") = HDNEligibleAmt.Value

            End With

            ''&&&&&&&&&&&&&& 'SAM_tAddDetl  &&&&&&&&&&&&&
            If dsFlds.Tables("SAM_tAddDetl").Rows.Count <= 0 Then
                dtrow = dsFlds.Tables("SAM_tAddDetl").NewRow()
                dsFlds.Tables("SAM_tAddDetl").Rows.Add(dtrow)
            End If
            With dsFlds.Tables("SAM_tAddDetl").Rows(0)
            End With

            If dsFlds.Tables("LON_tAcctCharges").Rows.Count <= 0 Then
                dtrow = dsFlds.Tables("LON_tAcctCharges").NewRow()
                dsFlds.Tables("LON_tAcctCharges").Rows.Add(dtrow)
            End If
            With dsFlds.Tables("LON_tAcctCharges").Rows(0)
                ' The checkbox list is reduced by FnGetFromChkLst to one value, since
                ' LON_tAcctCharges keeps a single row with a single ChargeId column.
                .Item("ChargeId") = FnGetFromChkLst(CKLChargeId)

            End With


            '********* TBLCONTROLDEF Used for all ui programs***********

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                dtrow = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dtrow)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ' These four values are read from hidden fields on every call, so the request
                ' carries whatever the posted page left in them.
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value
                .Item("URL") = HDN_URL.Value
                .Item("DynTlBrChange") = HdnDynTlBrChange.Value
                .Item("DisableAll") = HDNDisableAll.Value

            End With


            '*** Referring TBLOMTASK to get the control to be cleared and focused  Used for all ui programs******

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                dtrow = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(dtrow)
            End If
            ' This runs last, after the TBLOMTASK row is guaranteed to exist, and receives the
            ' whole dataset rather than that table alone.
            ProcClearOMTaskDS(dsFlds)


        Catch

            ' The exception is rethrown unchanged. A failure part-way through leaves the tables
            ' filled before it already holding the new control values.
            Throw

        End Try
    End Function
End Class
