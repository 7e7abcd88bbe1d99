' Builds and fills a multi-table ADO.NET DataSet that carries one collateral-detail entry from
' this page to whatever posts it. FnInitDataset creates the DataSet named DETAIL: one table per
' collateral record type plus the control tables TBLCONTROL, TBLCONTROLDEF and TBLOMTASK, each
' given exactly one empty row. FnAssignToDataset later copies the page's control values into row 0
' of each table and then hands the DataSet to ProcClearOMTaskDS. The two methods share the
' class-level dsFlds and must run in that order, because FnAssignToDataset looks tables up by name
' and expects them to exist.
Imports System.Data
Imports System.Web
Imports System.Web.UI.WebControls
Imports TTApplication.CustomerDAL
Imports TTSecurity
Imports TTCommands
Imports TTApplication
Imports TTGrids.CustomExceptions
Imports TTGrids
Imports OM_LOANS.OMLoans
Imports DAL_LOANS.DALLoansDB
Imports DAL_LOANS.DALLoansTableAdapters
Imports Microsoft.VisualBasic
Imports TTexceptions
Imports System.Web.UI

Partial Class UL_ColtRltDetls_Add
    Inherits System.Web.UI.Page
#Region "Function B: Initialize DataSet"
    ''' <summary>
    ''' Replaces dsFlds with a fresh DataSet, so any earlier contents are discarded; it returns no
    ''' value and is called for its effect on dsFlds.
    ''' </summary>
    Function FnInitDataset()
        Try
            Dim drCurrent As DataRow
            Dim dcCol As DataColumnCollection
            ' Assigning a new instance here means every table, column and row below belongs to
            ' this call's DataSet only.
            dsFlds = New DataSet
            ' The DataSet name becomes the root element name if the DataSet is serialized to XML.
            dsFlds.DataSetName = "DETAIL"
            dsFlds.Tables.Add("LON_tCollatAcctLink")
            ' The row is added before the columns are defined; ADO.NET extends existing rows when
            ' columns are added later, so this single row ends up with every column set to DBNull.
            drCurrent = dsFlds.Tables("LON_tCollatAcctLink").NewRow()
            dsFlds.Tables("LON_tCollatAcctLink").Rows.Add(drCurrent)
            dcCol = dsFlds.Tables("LON_tCollatAcctLink").Columns
            With dcCol
                ' Columns come in pairs such as DBrID and BrID, matching the paired DTXT and TXT
                ' text boxes that FnAssignToDataset reads for the same field.
                .Add("DBrID", Type.GetType("System.String"))
                .Add("BrID", Type.GetType("System.String"))
                .Add("DPrdID", Type.GetType("System.String"))
                .Add("PrdID", Type.GetType("System.String"))
                .Add("DAcctID", Type.GetType("System.String"))
                .Add("AcctID", Type.GetType("System.String"))
                ' The _FK columns and the suffixed Coll_ID column are filled from hidden fields,
                ' not from visible inputs.
                .Add("BrID_FK", Type.GetType("System.String"))
                .Add("AcctID_FK", Type.GetType("System.String"))
                .Add("PrdID_FK", Type.GetType("System.String"))
                .Add("Coll_ID_LON_tCollatAcctLink", Type.GetType("System.String"))
            End With
            ' TBLCONTROL holds page state rather than record fields: serialized grid contents,
            ' deleted rows, row counts and hidden values needed when the entry is posted.
            dsFlds.Tables.Add("TBLCONTROL")
            drCurrent = dsFlds.Tables("TBLCONTROL").NewRow()
            dsFlds.Tables("TBLCONTROL").Rows.Add(drCurrent)
            dcCol = dsFlds.Tables("TBLCONTROL").Columns
            With dcCol
                ' Each grid contributes four columns (grid XML, totals XML, deleted rows and
                ' record count), so a second grid repeats the same set with its own prefix, as
                ' CollatDoc does below.
                .Add("ColtDetGrd_GrdXml", Type.GetType("System.String"))
                .Add("ColtDetGrd_TotXml", Type.GetType("System.String"))
                .Add("ColtDetGrd_DelRows", Type.GetType("System.String"))
                ' The record-count columns are the only Int32 columns; the grid's GetRecCnt result
                ' is converted to Int32 when it is assigned.
                .Add("ColtDetGrd_GridRecCnt", Type.GetType("System.Int32"))
                .Add("CollExt", Type.GetType("System.String"))
                .Add("MarginHdn", Type.GetType("System.String"))
                .Add("BusnsDate", Type.GetType("System.String"))
                .Add("OprBrID", Type.GetType("System.String"))
                .Add("CollatDoc_GrdXml", Type.GetType("System.String"))
                .Add("CollatDoc_TotXml", Type.GetType("System.String"))
                .Add("CollatDoc_DelRows", Type.GetType("System.String"))
                .Add("CollatDoc_GridRecCnt", Type.GetType("System.Int32"))
                .Add("HdnColtDocuments", Type.GetType("System.String"))
                .Add("SeqNo", Type.GetType("System.String"))
            End With
            ' LON_tCollatDetl is the main collateral record; the type-specific tables that follow
            ' each carry their own Coll_ID column.
            dsFlds.Tables.Add("LON_tCollatDetl")
            drCurrent = dsFlds.Tables("LON_tCollatDetl").NewRow()
            dsFlds.Tables("LON_tCollatDetl").Rows.Add(drCurrent)
            dcCol = dsFlds.Tables("LON_tCollatDetl").Columns
            With dcCol
                .Add("DSecCode", Type.GetType("System.String"))
                .Add("SecCode", Type.GetType("System.String"))
                ' Only this table uses the plain name Coll_ID. Other tables append their table
                ' name, for example Coll_ID_LON_tCollatProp, so that the name appears once across
                ' the DataSet.
                .Add("Coll_ID", Type.GetType("System.String"))
                .Add("ColDetail", Type.GetType("System.String"))
                .Add("CollType", Type.GetType("System.String"))
                .Add("Descr", Type.GetType("System.String"))
                .Add("CollDate", Type.GetType("System.String"))
                ' Amount columns are typed Double, so FnAssignToDataset can store the NumericValue
                ' of the currency controls directly.
                .Add("SecWorth", Type.GetType("System.Double"))
                .Add("Margin", Type.GetType("System.Double"))
                .Add("PledgeToBank", Type.GetType("System.Double"))
                .Add("PledgeToOthIns", Type.GetType("System.Double"))
                .Add("SecOwnedBy", Type.GetType("System.String"))
                .Add("DSecOwnerBrID", Type.GetType("System.String"))
                .Add("SecOwnerBrID", Type.GetType("System.String"))
                .Add("SecOwnerCusID", Type.GetType("System.String"))
                .Add("InsurReq", Type.GetType("System.String"))
                .Add("InsurNo", Type.GetType("System.String"))
                .Add("Status", Type.GetType("System.String"))
                .Add("InsurFrm", Type.GetType("System.String"))
                .Add("InsurTo", Type.GetType("System.String"))
                .Add("InsurAmt", Type.GetType("System.Double"))
                .Add("InsurPremAmt", Type.GetType("System.Double"))
                .Add("InsurCoName", Type.GetType("System.String"))
                .Add("InsurDesc", Type.GetType("System.String"))
            End With
            ' Property collateral fields; the UnitSqfeet_Meter column holds the selected unit, and
            ' Area is the number measured in that unit.
            dsFlds.Tables.Add("LON_tCollatProp")
            drCurrent = dsFlds.Tables("LON_tCollatProp").NewRow()
            dsFlds.Tables("LON_tCollatProp").Rows.Add(drCurrent)
            dcCol = dsFlds.Tables("LON_tCollatProp").Columns
            With dcCol
                .Add("Coll_ID_LON_tCollatProp", Type.GetType("System.String"))
                .Add("DAssetType", Type.GetType("System.String"))
                .Add("AssetType", Type.GetType("System.String"))
                .Add("Location", Type.GetType("System.String"))
                .Add("UnitSqfeet_Meter", Type.GetType("System.String"))
                .Add("Area", Type.GetType("System.Double"))
                .Add("LegalOpinion", Type.GetType("System.String"))
                .Add("DAuditorName", Type.GetType("System.String"))
                .Add("AuditorName", Type.GetType("System.String"))
                .Add("IncomeEarned", Type.GetType("System.String"))
                .Add("IncomePeriod", Type.GetType("System.String"))
                .Add("Income", Type.GetType("System.Double"))
                .Add("UndividedShare", Type.GetType("System.String"))
            End With
            ' Vehicle-type collateral fields. ModelYear, EngineNo, ChassisNo and NoOfPrevOwners
            ' are typed Double because they are filled from numeric controls.
            dsFlds.Tables.Add("LON_tCollatAMDetl")
            drCurrent = dsFlds.Tables("LON_tCollatAMDetl").NewRow()
            dsFlds.Tables("LON_tCollatAMDetl").Rows.Add(drCurrent)
            dcCol = dsFlds.Tables("LON_tCollatAMDetl").Columns
            With dcCol
                .Add("Coll_ID_LON_tCollatAMDetl", Type.GetType("System.String"))
                .Add("RegnNo", Type.GetType("System.String"))
                .Add("VehicleType", Type.GetType("System.String"))
                .Add("ModelYear", Type.GetType("System.Double"))
                .Add("ModelType", Type.GetType("System.String"))
                .Add("New_or_Old", Type.GetType("System.String"))
                .Add("Date_Of_Purchase", Type.GetType("System.String"))
                .Add("EngineNo", Type.GetType("System.Double"))
                .Add("ChassisNo", Type.GetType("System.Double"))
                .Add("RtOfDupKey", Type.GetType("System.String"))
                .Add("RtOfRCBook", Type.GetType("System.String"))
                .Add("RCBookNo", Type.GetType("System.String"))
                .Add("NoOfPrevOwners", Type.GetType("System.Double"))
                .Add("ManufactureBy", Type.GetType("System.String"))
                .Add("ManufactureDate", Type.GetType("System.String"))
            End With
            ' LON_tCollatPSDetl stores its own PurchaseDate; the consumer-article table therefore
            ' names its column PurchaseDate_LON_tConsArtDetl to keep the names distinct.
            dsFlds.Tables.Add("LON_tCollatPSDetl")
            drCurrent = dsFlds.Tables("LON_tCollatPSDetl").NewRow()
            dsFlds.Tables("LON_tCollatPSDetl").Rows.Add(drCurrent)
            dcCol = dsFlds.Tables("LON_tCollatPSDetl").Columns
            With dcCol
                .Add("Coll_ID_LON_tCollatPSDetl", Type.GetType("System.String"))
                .Add("Type", Type.GetType("System.String"))
                .Add("DocNo", Type.GetType("System.String"))
                .Add("No_Of_Units", Type.GetType("System.Double"))
                .Add("Value_per_Unit", Type.GetType("System.Double"))
                .Add("PurchaseDate", Type.GetType("System.String"))
                .Add("AssNotedDate", Type.GetType("System.String"))
                .Add("Tradable", Type.GetType("System.String"))
                .Add("DueDate", Type.GetType("System.String"))
                .Add("FaceValue", Type.GetType("System.Double"))
                .Add("SurrenderValue", Type.GetType("System.Double"))
            End With
            ' In this table DArticleType is a String while ArticleType is a Double, because the
            ' two values come from different controls (a Text property and a NumericValue).
            dsFlds.Tables.Add("LON_tConsArtDetl")
            drCurrent = dsFlds.Tables("LON_tConsArtDetl").NewRow()
            dsFlds.Tables("LON_tConsArtDetl").Rows.Add(drCurrent)
            dcCol = dsFlds.Tables("LON_tConsArtDetl").Columns
            With dcCol
                .Add("DArticleType", Type.GetType("System.String"))
                .Add("ArticleType", Type.GetType("System.Double"))
                .Add("MakerName", Type.GetType("System.String"))
                .Add("Model", Type.GetType("System.String"))
                .Add("ArticleDesc", Type.GetType("System.String"))
                .Add("PurchaseDate_LON_tConsArtDetl", Type.GetType("System.String"))
                .Add("ArticleValue", Type.GetType("System.Double"))
                .Add("Coll_ID_LON_tConsArtDetl", Type.GetType("System.String"))
            End With
            ' This table takes the plain name Quantity, so the furniture/machinery table below
            ' uses Quantity_LON_tFurnMchDetl.
            dsFlds.Tables.Add("LON_tStkTrdDetl")
            drCurrent = dsFlds.Tables("LON_tStkTrdDetl").NewRow()
            dsFlds.Tables("LON_tStkTrdDetl").Rows.Add(drCurrent)
            dcCol = dsFlds.Tables("LON_tStkTrdDetl").Columns
            With dcCol
                .Add("ValuationDate", Type.GetType("System.String"))
                .Add("ValueOfStock", Type.GetType("System.Double"))
                .Add("Quantity", Type.GetType("System.Double"))
                .Add("SalesPeriod", Type.GetType("System.String"))
                .Add("SalesTrnOver", Type.GetType("System.Double"))
                .Add("HypothecationDetl", Type.GetType("System.String"))
                .Add("Coll_ID_LON_tStkTrdDetl", Type.GetType("System.String"))
            End With
            dsFlds.Tables.Add("LON_tFurnMchDetl")
            drCurrent = dsFlds.Tables("LON_tFurnMchDetl").NewRow()
            dsFlds.Tables("LON_tFurnMchDetl").Rows.Add(drCurrent)
            dcCol = dsFlds.Tables("LON_tFurnMchDetl").Columns
            With dcCol
                .Add("ValueDate", Type.GetType("System.String"))
                .Add("ItemDesc", Type.GetType("System.String"))
                .Add("Quantity_LON_tFurnMchDetl", Type.GetType("System.Double"))
                .Add("TotValue", Type.GetType("System.Double"))
                .Add("Coll_ID_LON_tFurnMchDetl", Type.GetType("System.String"))
            End With
            ' Document columns mirror the single-document input fields. Dates throughout the
            ' DataSet are stored as String columns and take the date controls' Text unparsed.
            dsFlds.Tables.Add("LON_tCollatDocuments")
            drCurrent = dsFlds.Tables("LON_tCollatDocuments").NewRow()
            dsFlds.Tables("LON_tCollatDocuments").Rows.Add(drCurrent)
            dcCol = dsFlds.Tables("LON_tCollatDocuments").Columns
            With dcCol
                .Add("Coll_ID_LON_tCollatDocuments", Type.GetType("System.String"))
                .Add("Date_Title_Deeds", Type.GetType("System.String"))
                .Add("Doc_In", Type.GetType("System.String"))
                .Add("DocDt", Type.GetType("System.String"))
                .Add("ElecFilePath", Type.GetType("System.String"))
                .Add("ElecFileName", Type.GetType("System.String"))
                .Add("DocLocation", Type.GetType("System.String"))
                .Add("DocName", Type.GetType("System.String"))
                .Add("DocDueDt", Type.GetType("System.String"))
                .Add("DocDetails", Type.GetType("System.String"))
                .Add("EncumFrmDt", Type.GetType("System.String"))
                .Add("EncumToDt", Type.GetType("System.String"))
            End With
            ' TBLCONTROLDEF carries one value, HDU_PK_ID, taken from a hidden field in
            ' FnAssignToDataset.
            dsFlds.Tables.Add("TBLCONTROLDEF")
            drCurrent = dsFlds.Tables("TBLCONTROLDEF").NewRow()
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drCurrent)
            dcCol = dsFlds.Tables("TBLCONTROLDEF").Columns
            With dcCol
                .Add("HDU_PK_ID", Type.GetType("System.String"))
            End With
            ' TBLOMTASK has one column per control-behaviour attribute keyed by CTLID.
            ' FnAssignToDataset only guarantees that it has a row and leaves the values to
            ' ProcClearOMTaskDS.
            dsFlds.Tables.Add("TBLOMTASK")
            drCurrent = dsFlds.Tables("TBLOMTASK").NewRow()
            dsFlds.Tables("TBLOMTASK").Rows.Add(drCurrent)
            dcCol = dsFlds.Tables("TBLOMTASK").Columns
            With dcCol
                .Add("CTLID", Type.GetType("System.String"))
                .Add("ENABLE", Type.GetType("System.String"))
                .Add("VISIBLE", Type.GetType("System.String"))
                .Add("READONLY", Type.GetType("System.String"))
                .Add("ROWHIDE", Type.GetType("System.String"))
                .Add("CLEARCTL", Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", Type.GetType("System.String"))
            End With

        Catch
            ' A bare Throw rethrows the original exception with its stack trace intact, so the
            ' Try/Catch adds no handling of its own.
            Throw
        End Try
    End Function
#End Region
#Region "Function B: Assign Values to Dataset for posting"
    ''' <summary>
    ''' Copies the current control values into row 0 of each table of dsFlds, ready for posting.
    ''' dsFlds must already contain every named table, because DataTableCollection returns Nothing
    ''' for an unknown name and the next access would throw; FnInitDataset sets up that state.
    ''' </summary>
    Function FnAssignToDataset()
        Try
            Dim drCurrent As DataRow
            ' This guard re-adds a row when a table has been emptied since initialization. With
            ' FnInitDataset's layout the count is already 1 and nothing is added.
            If dsFlds.Tables("LON_tCollatAcctLink").Rows.Count <= 0 Then
                drCurrent = dsFlds.Tables("LON_tCollatAcctLink").NewRow()
                dsFlds.Tables("LON_tCollatAcctLink").Rows.Add(drCurrent)
            End If
            ' Only the first row is written. If a table holds several rows, rows 1 and later keep
            ' whatever values they already had.
            With dsFlds.Tables("LON_tCollatAcctLink").Rows(0)
                ' Each value overwrites the previous one in that column, so calling this method
                ' twice leaves only the latest page values.
                .Item("DBrID") = DTXTBrID.Text
                .Item("BrID") = TXTBrID.Text
                .Item("DPrdID") = DTXTPrdID.Text
                .Item("PrdID") = TXTPrdID.Text
                .Item("DAcctID") = DTXTAcctID.Text
                .Item("AcctID") = TXTAcctID.Text
                ' The hidden-field values are copied as strings exactly as the client posted them.
                .Item("BrID_FK") = HDNBrID_FK.Value
                .Item("AcctID_FK") = HDNAcctID_FK.Value
                .Item("PrdID_FK") = HDNPrdID_FK.Value
                .Item("Coll_ID_LON_tCollatAcctLink") = HDNColl_ID_LON_tCollatAcctLink.Value
            End With
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                drCurrent = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(drCurrent)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                ' Both grids are read through the same four calls, and the results land in their
                ' prefixed TBLCONTROL columns.
                .Item("ColtDetGrd_GrdXml") = GRDColtDetGrd.GetGridXml
                .Item("ColtDetGrd_TotXml") = GRDColtDetGrd.GetTotXml
                .Item("ColtDetGrd_DelRows") = GRDColtDetGrd.GetDelRows
                .Item("ColtDetGrd_GridRecCnt") = GRDColtDetGrd.GetRecCnt
                ' Checkbox states go through FnRtnBlnValue before being stored in String columns;
                ' the same helper is used for every checkbox on the page.
                .Item("CollExt") = FnRtnBlnValue(CHKCollExt)
                .Item("MarginHdn") = HDNMarginHdn.Value
                .Item("BusnsDate") = HDNBusnsDate.Value
                .Item("OprBrID") = HDNOprBrID.Value
                .Item("CollatDoc_GrdXml") = GRDCollatDoc.GetGridXml
                .Item("CollatDoc_TotXml") = GRDCollatDoc.GetTotXml
                .Item("CollatDoc_DelRows") = GRDCollatDoc.GetDelRows
                .Item("CollatDoc_GridRecCnt") = GRDCollatDoc.GetRecCnt
                .Item("HdnColtDocuments") = HDNHdnColtDocuments.Value
                .Item("SeqNo") = HDNSeqNo.Value
            End With
            If dsFlds.Tables("LON_tCollatDetl").Rows.Count <= 0 Then
                drCurrent = dsFlds.Tables("LON_tCollatDetl").NewRow()
                dsFlds.Tables("LON_tCollatDetl").Rows.Add(drCurrent)
            End If
            With dsFlds.Tables("LON_tCollatDetl").Rows(0)
                .Item("DSecCode") = DTXTSecCode.Text
                .Item("SecCode") = TXTSecCode.Text
                .Item("Coll_ID") = TXTColl_ID.Text
                .Item("ColDetail") = TXTColDetail.Text
                .Item("CollType") = HDNCollType.Value
                ' Only the multi-line text boxes (Descr, InsurDesc, LegalOpinion, DocDetails) pass
                ' through objEncoder.Encode; single-line text fields are stored as entered.
                .Item("Descr") = objEncoder.Encode(MULDescr.Text)
                .Item("CollDate") = TTDCollDate.Text
                ' NumericValue is stored in a Double column. ADO.NET converts the value to the
                ' column type on assignment and throws an ArgumentException if the conversion
                ' fails.
                .Item("SecWorth") = TTCSecWorth.NumericValue
                .Item("Margin") = TTCMargin.NumericValue
                .Item("PledgeToBank") = TTCPledgeToBank.NumericValue
                .Item("PledgeToOthIns") = TTCPledgeToOthIns.NumericValue
                ' SelectedItem is Nothing when the list has no items, so SecOwnedBy and every
                ' other CBO read below would throw a NullReferenceException on an empty list.
                .Item("SecOwnedBy") = CBOSecOwnedBy.SelectedItem.Value.ToString()
                .Item("DSecOwnerBrID") = DTXTSecOwnerBrID.Text
                .Item("SecOwnerBrID") = TXTSecOwnerBrID.Text
                .Item("SecOwnerCusID") = TXTSecOwnerCusID.Text
                .Item("InsurReq") = FnRtnBlnValue(CHKInsurReq)
                .Item("InsurNo") = TXTInsurNo.Text
                .Item("Status") = CBOStatus.SelectedItem.Value.ToString()
                ' The insurance period is stored as two text dates; the code does not compare or
                ' validate them here.
                .Item("InsurFrm") = TTDInsurFrm.Text
                .Item("InsurTo") = TTDInsurTo.Text
                .Item("InsurAmt") = TTCInsurAmt.NumericValue
                .Item("InsurPremAmt") = TTCInsurPremAmt.NumericValue
                .Item("InsurCoName") = TXTInsurCoName.Text
                .Item("InsurDesc") = objEncoder.Encode(MULInsurDesc.Text)
            End With
            If dsFlds.Tables("LON_tCollatProp").Rows.Count <= 0 Then
                drCurrent = dsFlds.Tables("LON_tCollatProp").NewRow()
                dsFlds.Tables("LON_tCollatProp").Rows.Add(drCurrent)
            End If
            With dsFlds.Tables("LON_tCollatProp").Rows(0)
                ' The type-specific tables take their Coll_ID from separate hidden fields, while
                ' LON_tCollatDetl takes Coll_ID from the visible TXTColl_ID box.
                .Item("Coll_ID_LON_tCollatProp") = HDNColl_ID_LON_tCollatProp.Value
                .Item("DAssetType") = DTXTAssetType.Text
                .Item("AssetType") = TXTAssetType.Text
                .Item("Location") = TXTLocation.Text
                .Item("UnitSqfeet_Meter") = CBOUnitSqfeet_Meter.SelectedItem.Value.ToString()
                .Item("Area") = TTNArea.NumericValue
                .Item("LegalOpinion") = objEncoder.Encode(MULLegalOpinion.Text)
                .Item("DAuditorName") = DTXTAuditorName.Text
                .Item("AuditorName") = TXTAuditorName.Text
                ' IncomeEarned and UndividedShare are checkbox flags stored as strings, just as
                ' InsurReq is.
                .Item("IncomeEarned") = FnRtnBlnValue(CHKIncomeEarned)
                .Item("IncomePeriod") = CBOIncomePeriod.SelectedItem.Value.ToString()
                .Item("Income") = TTCIncome.NumericValue
                .Item("UndividedShare") = FnRtnBlnValue(CHKUndividedShare)
            End With
            If dsFlds.Tables("LON_tCollatAMDetl").Rows.Count <= 0 Then
                drCurrent = dsFlds.Tables("LON_tCollatAMDetl").NewRow()
                dsFlds.Tables("LON_tCollatAMDetl").Rows.Add(drCurrent)
            End If
            With dsFlds.Tables("LON_tCollatAMDetl").Rows(0)
                .Item("Coll_ID_LON_tCollatAMDetl") = HDNColl_ID_LON_tCollatAMDetl.Value
                .Item("RegnNo") = TXTRegnNo.Text
                .Item("VehicleType") = TXTVehicleType.Text
                ' ModelYear goes into a Double column, so a value such as 2015 is stored as 2015.0
                ' rather than as text.
                .Item("ModelYear") = TTNModelYear.NumericValue
                .Item("ModelType") = TXTModelType.Text
                .Item("New_or_Old") = CBONew_or_Old.SelectedItem.Value.ToString()
                .Item("Date_Of_Purchase") = TTDDate_Of_Purchase.Text
                .Item("EngineNo") = TTNEngineNo.NumericValue
                .Item("ChassisNo") = TTNChassisNo.NumericValue
                .Item("RtOfDupKey") = FnRtnBlnValue(CHKRtOfDupKey)
                .Item("RtOfRCBook") = FnRtnBlnValue(CHKRtOfRCBook)
                .Item("RCBookNo") = TXTRCBookNo.Text
                .Item("NoOfPrevOwners") = TTNNoOfPrevOwners.NumericValue
                .Item("ManufactureBy") = TXTManufactureBy.Text
                .Item("ManufactureDate") = TTDManufactureDate.Text
            End With
            If dsFlds.Tables("LON_tCollatPSDetl").Rows.Count <= 0 Then
                drCurrent = dsFlds.Tables("LON_tCollatPSDetl").NewRow()
                dsFlds.Tables("LON_tCollatPSDetl").Rows.Add(drCurrent)
            End If
            With dsFlds.Tables("LON_tCollatPSDetl").Rows(0)
                .Item("Coll_ID_LON_tCollatPSDetl") = HDNColl_ID_LON_tCollatPSDetl.Value
                ' The security Type comes from a drop-down, while DocNo, units and the dates come
                ' from their own controls.
                .Item("Type") = CBOType.SelectedItem.Value.ToString()
                .Item("DocNo") = TXTDocNo.Text
                .Item("No_Of_Units") = TTNNo_Of_Units.NumericValue
                .Item("Value_per_Unit") = TTCValue_per_Unit.NumericValue
                .Item("PurchaseDate") = TTDPurchaseDate.Text
                .Item("AssNotedDate") = TTDAssNotedDate.Text
                .Item("Tradable") = FnRtnBlnValue(CHKTradable)
                .Item("DueDate") = TTDDueDate.Text
                .Item("FaceValue") = TTCFaceValue.NumericValue
                .Item("SurrenderValue") = TTCSurrenderValue.NumericValue
            End With
            If dsFlds.Tables("LON_tConsArtDetl").Rows.Count <= 0 Then
                drCurrent = dsFlds.Tables("LON_tConsArtDetl").NewRow()
                dsFlds.Tables("LON_tConsArtDetl").Rows.Add(drCurrent)
            End If
            With dsFlds.Tables("LON_tConsArtDetl").Rows(0)
                ' DArticleType takes the Text of DTTNArticleType, while ArticleType takes the
                ' NumericValue of TTNArticleType, matching the String and Double column types.
                .Item("DArticleType") = DTTNArticleType.Text
                .Item("ArticleType") = TTNArticleType.NumericValue
                .Item("MakerName") = TXTMakerName.Text
                .Item("Model") = TXTModel.Text
                .Item("ArticleDesc") = TXTArticleDesc.Text
                .Item("PurchaseDate_LON_tConsArtDetl") = TTDPurchaseDate_LON_tConsArtDetl.Text
                .Item("ArticleValue") = TTCArticleValue.NumericValue
                .Item("Coll_ID_LON_tConsArtDetl") = HDNColl_ID_LON_tConsArtDetl.Value
            End With
            If dsFlds.Tables("LON_tStkTrdDetl").Rows.Count <= 0 Then
                drCurrent = dsFlds.Tables("LON_tStkTrdDetl").NewRow()
                dsFlds.Tables("LON_tStkTrdDetl").Rows.Add(drCurrent)
            End If
            With dsFlds.Tables("LON_tStkTrdDetl").Rows(0)
                ' Stock valuation fields are filled in column order. SalesPeriod is a drop-down
                ' value, so it is subject to the same empty-list exception as the other CBO reads.
                .Item("ValuationDate") = TTDValuationDate.Text
                .Item("ValueOfStock") = TTCValueOfStock.NumericValue
                .Item("Quantity") = TTNQuantity.NumericValue
                .Item("SalesPeriod") = CBOSalesPeriod.SelectedItem.Value.ToString()
                .Item("SalesTrnOver") = TTCSalesTrnOver.NumericValue
                .Item("HypothecationDetl") = TXTHypothecationDetl.Text
                .Item("Coll_ID_LON_tStkTrdDetl") = HDNColl_ID_LON_tStkTrdDetl.Value
            End With
            If dsFlds.Tables("LON_tFurnMchDetl").Rows.Count <= 0 Then
                drCurrent = dsFlds.Tables("LON_tFurnMchDetl").NewRow()
                dsFlds.Tables("LON_tFurnMchDetl").Rows.Add(drCurrent)
            End If
            With dsFlds.Tables("LON_tFurnMchDetl").Rows(0)
                ' Furniture/machinery values go into the suffixed Quantity column so they do not
                ' collide with the stock table's Quantity.
                .Item("ValueDate") = TTDValueDate.Text
                .Item("ItemDesc") = TXTItemDesc.Text
                .Item("Quantity_LON_tFurnMchDetl") = TTNQuantity_LON_tFurnMchDetl.NumericValue
                .Item("TotValue") = TTCTotValue.NumericValue
                .Item("Coll_ID_LON_tFurnMchDetl") = HDNColl_ID_LON_tFurnMchDetl.Value
            End With
            If dsFlds.Tables("LON_tCollatDocuments").Rows.Count <= 0 Then
                drCurrent = dsFlds.Tables("LON_tCollatDocuments").NewRow()
                dsFlds.Tables("LON_tCollatDocuments").Rows.Add(drCurrent)
            End If
            With dsFlds.Tables("LON_tCollatDocuments").Rows(0)
                ' Document fields cover one document entry. Further documents travel through the
                ' CollatDoc grid XML stored in TBLCONTROL.
                .Item("Coll_ID_LON_tCollatDocuments") = HDNColl_ID_LON_tCollatDocuments.Value
                .Item("Date_Title_Deeds") = TTDDate_Title_Deeds.Text
                .Item("Doc_In") = TXTDoc_In.Text
                .Item("DocDt") = TTDDocDt.Text
                .Item("ElecFilePath") = TXTElecFilePath.Text
                .Item("ElecFileName") = TXTElecFileName.Text
                .Item("DocLocation") = TXTDocLocation.Text
                .Item("DocName") = TXTDocName.Text
                .Item("DocDueDt") = TTDDocDueDt.Text
                .Item("DocDetails") = objEncoder.Encode(MULDocDetails.Text)
                .Item("EncumFrmDt") = TTDEncumFrmDt.Text
                .Item("EncumToDt") = TTDEncumToDt.Text
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                drCurrent = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drCurrent)
            End If
            ' HDU_PK_ID is the only value written to TBLCONTROLDEF.
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value
            End With
            ' TBLOMTASK needs at least one row before ProcClearOMTaskDS runs, so the row is
            ' ensured here even though no column is assigned.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                drCurrent = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(drCurrent)
            End If
            ' ProcClearOMTaskDS is called last and receives the whole DataSet, after every table
            ' has a row and every field column has been written.
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function

#End Region

End Class
