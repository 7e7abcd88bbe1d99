' Copies the first row of each of a fixed series of tables in the page's dataset dsFlds onto the
' page's labels, hidden fields, checkboxes, multi-line boxes and two grids. Each table is handled
' the same way: if it is empty, a blank row is appended first, so Rows(0) always exists. Every
' column then goes through FnChkDBNull with a type name before it reaches a control. The tables
' are read one after another, with no value carried between them. The dataset, with any rows added
' by the guards, is then handed to FnGetOMTaskGroup, and any exception is rethrown as it is.
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports TTDataAccess
Imports TTText

Partial Public Class UL_ColtRltDetls_View
    Inherits System.Web.UI.Page

#Region "Datasorce function"
#Region "Fetch from dataSource"
    ''' <summary>
    ''' Declared with no As clause and no Return, so the result is Object and always Nothing;
    ''' callers use it only for its side effects. dsFlds must already hold every table named below
    ''' with every column read, or indexing fails. A missing table gives a null reference, and a
    ''' missing column throws from the DataRow indexer. Tables that are empty on entry are changed,
    ''' not just read.
    ''' </summary>
    Public Function FnRetriveFromDs()

        Try

            ' These four status spans come from FnRtnColValue by name rather than from one of the
            ' rows below, so they are filled even before any table is touched.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            Dim DRFnRetriveFromDs As DataRow
            ' Count is never negative, so this is the empty-table case. NewRow builds a row from
            ' the table's schema, with DBNull wherever no default is defined, and Rows.Add leaves
            ' it in the Added state. Example: an empty LON_tCollatAcctLink gains one blank row,
            ' Count becomes 1, and every control below receives FnChkDBNull's result for DBNull.
            ' Any later code that reads or saves dsFlds sees that added row.
            If dsFlds.Tables("LON_tCollatAcctLink").Rows.Count <= 0 Then
                DRFnRetriveFromDs = dsFlds.Tables("LON_tCollatAcctLink").NewRow()
                dsFlds.Tables("LON_tCollatAcctLink").Rows.Add(DRFnRetriveFromDs)
            End If
            ' Only the first row is ever shown. Further rows in the table are ignored by this
            ' page.
            DRFnRetriveFromDs = dsFlds.Tables("LON_tCollatAcctLink").Rows(0)

            DTXTBrID.Text = FnChkDBNull(DRFnRetriveFromDs("DBrID"), "String")  'To populate the Branch Desc 
            TXTBrID.Text = FnChkDBNull(DRFnRetriveFromDs("BrID"), "String")
            DTXTPrdID.Text = FnChkDBNull(DRFnRetriveFromDs("DPrdID"), "String") 'To populate the Loan-Product Desc 
            TXTPrdID.Text = FnChkDBNull(DRFnRetriveFromDs("PrdID"), "String")
            DTXTAcctID.Text = FnChkDBNull(DRFnRetriveFromDs("DAcctID"), "String") 'To populate the Loan Account holder Name
            TXTAcctID.Text = FnChkDBNull(DRFnRetriveFromDs("AcctID"), "String")
            ' The foreign key values go into hidden fields, not labels, so they travel back with
            ' the page on postback without being displayed.
            HDNBrID_FK.Value = FnChkDBNull(DRFnRetriveFromDs("BrID_FK"), "String")
            HDNAcctID_FK.Value = FnChkDBNull(DRFnRetriveFromDs("AcctID_FK"), "String")
            HDNPrdID_FK.Value = FnChkDBNull(DRFnRetriveFromDs("PrdID_FK"), "String")

            ' Each detail table's Coll_ID column carries its own table name as a suffix, and each
            ' has its own hidden field, so the keys from the different tables stay separate on the
            ' page.
            HDNColl_ID_LON_tCollatAcctLink.Value = FnChkDBNull(DRFnRetriveFromDs("Coll_ID_LON_tCollatAcctLink"), "String")

            DRFnRetriveFromDs = Nothing

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                DRFnRetriveFromDs = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(DRFnRetriveFromDs)
            End If
            DRFnRetriveFromDs = dsFlds.Tables("TBLCONTROL").Rows(0)

            ' The grid is loaded from four TBLCONTROL columns with the same prefix: grid XML,
            ' totals XML, deleted-row list and record count. A second grid later uses the same
            ' four-part pattern.
            GRDColtDetGrd.GetGridXml = FnChkDBNull(DRFnRetriveFromDs("ColtDetGrd_GrdXml"), "String")
            GRDColtDetGrd.GetTotXml = FnChkDBNull(DRFnRetriveFromDs("ColtDetGrd_TotXml"), "String")
            GRDColtDetGrd.GetDelRows = FnChkDBNull(DRFnRetriveFromDs("ColtDetGrd_DelRows"), "String")
            ' This is the only value checked as "Int32" rather than "String", because it is
            ' assigned to the grid's record count.
            GRDColtDetGrd.GetRecCnt = FnChkDBNull(DRFnRetriveFromDs("ColtDetGrd_GridRecCnt"), "Int32")
            ' The checkbox is not set directly. FnSetBlnValue receives the control together with
            ' the column's string value, and the same call shape is used for every checkbox below.
            FnSetBlnValue(CHKCollExt, FnChkDBNull(DRFnRetriveFromDs("CollExt"), "String"))
            HDNBusnsDate.Value = FnChkDBNull(DRFnRetriveFromDs("BusnsDate"), "String")
            HDNOprBrID.Value = FnChkDBNull(DRFnRetriveFromDs("OprBrID"), "String")
            HDNSeqNo.Value = FnChkDBNull(DRFnRetriveFromDs("SeqNo"), "String")

            ' The second grid follows the same pattern, with the CollatDoc_ prefix in place of
            ' ColtDetGrd_.
            GRDCollatDoc.GetGridXml = FnChkDBNull(DRFnRetriveFromDs("CollatDoc_GrdXml"), "String")
            GRDCollatDoc.GetTotXml = FnChkDBNull(DRFnRetriveFromDs("CollatDoc_TotXml"), "String")
            GRDCollatDoc.GetDelRows = FnChkDBNull(DRFnRetriveFromDs("CollatDoc_DelRows"), "String")
            GRDCollatDoc.GetRecCnt = FnChkDBNull(DRFnRetriveFromDs("CollatDoc_GridRecCnt"), "Int32")

            HDNHdnColtDocuments.Value = FnChkDBNull(DRFnRetriveFromDs("HdnColtDocuments"), "String")
            DRFnRetriveFromDs = Nothing

            ' LON_tCollatDetl carries the common collateral fields and insurance fields. The
            ' tables after it each hold one further group of details, and all of them are
            ' displayed together.
            If dsFlds.Tables("LON_tCollatDetl").Rows.Count <= 0 Then
                DRFnRetriveFromDs = dsFlds.Tables("LON_tCollatDetl").NewRow()
                dsFlds.Tables("LON_tCollatDetl").Rows.Add(DRFnRetriveFromDs)
            End If
            DRFnRetriveFromDs = dsFlds.Tables("LON_tCollatDetl").Rows(0)

            VLBColl_ID.Text = FnChkDBNull(DRFnRetriveFromDs("Coll_ID"), "String")
            VLBColDetail.Text = FnChkDBNull(DRFnRetriveFromDs("ColDetail"), "String")
            VLBSecCode.Text = FnChkDBNull(DRFnRetriveFromDs("SecCode"), "String")
            HDNCollType.Value = FnChkDBNull(DRFnRetriveFromDs("CollType"), "String")
            ' Descr is stored encoded. Decode is applied to FnChkDBNull's result, so it always
            ' receives the checked value rather than a raw DBNull. LegalOpinion and DocDetails
            ' follow the same order.
            MULDescr.Text = objEncoder.Decode(FnChkDBNull(DRFnRetriveFromDs("Descr"), "String"))
            VLBCollDate.Text = FnChkDBNull(DRFnRetriveFromDs("CollDate"), "String")
            VLBSecWorth.Text = FnChkDBNull(DRFnRetriveFromDs("SecWorth"), "String")
            VLBMargin.Text = FnChkDBNull(DRFnRetriveFromDs("Margin"), "String")
            VLBPledgeToBank.Text = FnChkDBNull(DRFnRetriveFromDs("PledgeToBank"), "String")
            VLBPledgeToOthIns.Text = FnChkDBNull(DRFnRetriveFromDs("PledgeToOthIns"), "String")
            VLBSecOwnedBy.Text = FnChkDBNull(DRFnRetriveFromDs("SecOwnedBy"), "String")

            DVLBSecOwnerBrID.Text = FnChkDBNull(DRFnRetriveFromDs("DSecOwnerBrID"), "String") 'To populate the SecurityOner Branch Desc 
            VLBSecOwnerBrID.Text = FnChkDBNull(DRFnRetriveFromDs("SecOwnerBrID"), "String")
            VLBSecOwnerCusID.Text = FnChkDBNull(DRFnRetriveFromDs("SecOwnerCusID"), "String")

            FnSetBlnValue(CHKInsurReq, FnChkDBNull(DRFnRetriveFromDs("InsurReq"), "String"))
            VLBInsurNo.Text = FnChkDBNull(DRFnRetriveFromDs("InsurNo"), "String")
            VLBStatus.Text = FnChkDBNull(DRFnRetriveFromDs("Status"), "String")
            VLBInsurFrm.Text = FnChkDBNull(DRFnRetriveFromDs("InsurFrm"), "String")
            VLBInsurTo.Text = FnChkDBNull(DRFnRetriveFromDs("InsurTo"), "String")
            VLBInsurAmt.Text = FnChkDBNull(DRFnRetriveFromDs("InsurAmt"), "String")
            VLBInsurPremAmt.Text = FnChkDBNull(DRFnRetriveFromDs("InsurPremAmt"), "String")
            VLBInsurCoName.Text = FnChkDBNull(DRFnRetriveFromDs("InsurCoName"), "String")
            VLBInsurDesc.Text = FnChkDBNull(DRFnRetriveFromDs("InsurDesc"), "String")

            DRFnRetriveFromDs = Nothing

            ' Same empty-table guard as above; a blank row here gives blank property fields rather
            ' than an exception.
            If dsFlds.Tables("LON_tCollatProp").Rows.Count <= 0 Then
                DRFnRetriveFromDs = dsFlds.Tables("LON_tCollatProp").NewRow()
                dsFlds.Tables("LON_tCollatProp").Rows.Add(DRFnRetriveFromDs)
            End If
            DRFnRetriveFromDs = dsFlds.Tables("LON_tCollatProp").Rows(0)

            HDNColl_ID_LON_tCollatProp.Value = FnChkDBNull(DRFnRetriveFromDs("Coll_ID_LON_tCollatProp"), "String")
            DVLBAssetType.Text = FnChkDBNull(DRFnRetriveFromDs("DAssetType"), "String")
            VLBAssetType.Text = FnChkDBNull(DRFnRetriveFromDs("AssetType"), "String")
            VLBLocation.Text = FnChkDBNull(DRFnRetriveFromDs("Location"), "String")
            VLBUnitSqfeet_Meter.Text = FnChkDBNull(DRFnRetriveFromDs("UnitSqfeet_Meter"), "String")
            VLBArea.Text = FnChkDBNull(DRFnRetriveFromDs("Area"), "String")
            ' The legal opinion goes to a multi-line control and is decoded like Descr.
            MULLegalOpinion.Text = objEncoder.Decode(FnChkDBNull(DRFnRetriveFromDs("LegalOpinion"), "String"))
            VLBAuditorName.Text = FnChkDBNull(DRFnRetriveFromDs("AuditorName"), "String")
            FnSetBlnValue(CHKIncomeEarned, FnChkDBNull(DRFnRetriveFromDs("IncomeEarned"), "String"))
            VLBIncomePeriod.Text = FnChkDBNull(DRFnRetriveFromDs("IncomePeriod"), "String")
            VLBIncome.Text = FnChkDBNull(DRFnRetriveFromDs("Income"), "String")
            VLBUndividedShare.Text = FnChkDBNull(DRFnRetriveFromDs("UndividedShare"), "String")
            DRFnRetriveFromDs = Nothing

            If dsFlds.Tables("LON_tCollatAMDetl").Rows.Count <= 0 Then
                DRFnRetriveFromDs = dsFlds.Tables("LON_tCollatAMDetl").NewRow()
                dsFlds.Tables("LON_tCollatAMDetl").Rows.Add(DRFnRetriveFromDs)
            End If
            DRFnRetriveFromDs = dsFlds.Tables("LON_tCollatAMDetl").Rows(0)

            HDNColl_ID_LON_tCollatAMDetl.Value = FnChkDBNull(DRFnRetriveFromDs("Coll_ID_LON_tCollatAMDetl"), "String")
            VLBRegnNo.Text = FnChkDBNull(DRFnRetriveFromDs("RegnNo"), "String")
            VLBVehicleType.Text = FnChkDBNull(DRFnRetriveFromDs("VehicleType"), "String")
            VLBModelYear.Text = FnChkDBNull(DRFnRetriveFromDs("ModelYear"), "String")
            VLBModelType.Text = FnChkDBNull(DRFnRetriveFromDs("ModelType"), "String")
            ' New_or_Old is shown as text in a label, not as a checkbox, unlike the Rt columns a
            ' few lines below.
            VLBNew_or_Old.Text = FnChkDBNull(DRFnRetriveFromDs("New_or_Old"), "String")
            VLBDate_Of_Purchase.Text = FnChkDBNull(DRFnRetriveFromDs("Date_Of_Purchase"), "String")
            VLBEngineNo.Text = FnChkDBNull(DRFnRetriveFromDs("EngineNo"), "String")
            VLBChassisNo.Text = FnChkDBNull(DRFnRetriveFromDs("ChassisNo"), "String")
            ' Two checkbox columns sit in this table, each set through FnSetBlnValue like the
            ' others.
            FnSetBlnValue(CHKRtOfDupKey, FnChkDBNull(DRFnRetriveFromDs("RtOfDupKey"), "String"))
            FnSetBlnValue(CHKRtOfRCBook, FnChkDBNull(DRFnRetriveFromDs("RtOfRCBook"), "String"))
            VLBRCBookNo.Text = FnChkDBNull(DRFnRetriveFromDs("RCBookNo"), "String")
            VLBNoOfPrevOwners.Text = FnChkDBNull(DRFnRetriveFromDs("NoOfPrevOwners"), "String")
            VLBManufactureBy.Text = FnChkDBNull(DRFnRetriveFromDs("ManufactureBy"), "String")
            VLBManufactureDate.Text = FnChkDBNull(DRFnRetriveFromDs("ManufactureDate"), "String")
            DRFnRetriveFromDs = Nothing

            If dsFlds.Tables("LON_tCollatPSDetl").Rows.Count <= 0 Then
                DRFnRetriveFromDs = dsFlds.Tables("LON_tCollatPSDetl").NewRow()
                dsFlds.Tables("LON_tCollatPSDetl").Rows.Add(DRFnRetriveFromDs)
            End If
            DRFnRetriveFromDs = dsFlds.Tables("LON_tCollatPSDetl").Rows(0)

            ' The hidden key for this table is read first here, while some other blocks read
            ' theirs last. The order of assignments within a block has no effect, since each line
            ' reads a different column.
            HDNColl_ID_LON_tCollatPSDetl.Value = FnChkDBNull(DRFnRetriveFromDs("Coll_ID_LON_tCollatPSDetl"), "String")
            VLBType.Text = FnChkDBNull(DRFnRetriveFromDs("Type"), "String")
            VLBDocNo.Text = FnChkDBNull(DRFnRetriveFromDs("DocNo"), "String")
            VLBNo_Of_Units.Text = FnChkDBNull(DRFnRetriveFromDs("No_Of_Units"), "String")
            VLBValue_per_Unit.Text = FnChkDBNull(DRFnRetriveFromDs("Value_per_Unit"), "String")
            VLBPurchaseDate.Text = FnChkDBNull(DRFnRetriveFromDs("PurchaseDate"), "String")
            VLBAssNotedDate.Text = FnChkDBNull(DRFnRetriveFromDs("AssNotedDate"), "String")
            FnSetBlnValue(CHKTradable, FnChkDBNull(DRFnRetriveFromDs("Tradable"), "String"))
            VLBDueDate.Text = FnChkDBNull(DRFnRetriveFromDs("DueDate"), "String")
            VLBFaceValue.Text = FnChkDBNull(DRFnRetriveFromDs("FaceValue"), "String")
            VLBSurrenderValue.Text = FnChkDBNull(DRFnRetriveFromDs("SurrenderValue"), "String")
            DRFnRetriveFromDs = Nothing

            If dsFlds.Tables("LON_tConsArtDetl").Rows.Count <= 0 Then
                DRFnRetriveFromDs = dsFlds.Tables("LON_tConsArtDetl").NewRow()
                dsFlds.Tables("LON_tConsArtDetl").Rows.Add(DRFnRetriveFromDs)
            End If
            DRFnRetriveFromDs = dsFlds.Tables("LON_tConsArtDetl").Rows(0)

            DVLBArticleType.Text = FnChkDBNull(DRFnRetriveFromDs("DArticleType"), "String") 'To populate the ArticleType Desc 
            VLBArticleType.Text = FnChkDBNull(DRFnRetriveFromDs("ArticleType"), "String")
            VLBMakerName.Text = FnChkDBNull(DRFnRetriveFromDs("MakerName"), "String")
            VLBModel.Text = FnChkDBNull(DRFnRetriveFromDs("Model"), "String")
            VLBArticleDesc.Text = FnChkDBNull(DRFnRetriveFromDs("ArticleDesc"), "String")
            ' The column and the control both carry the table suffix because VLBPurchaseDate and
            ' the PurchaseDate column are already used by the LON_tCollatPSDetl block. Renaming
            ' either side breaks this one-to-one mapping.
            VLBPurchaseDate_LON_tConsArtDetl.Text = FnChkDBNull(DRFnRetriveFromDs("PurchaseDate_LON_tConsArtDetl"), "String")
            VLBArticleValue.Text = FnChkDBNull(DRFnRetriveFromDs("ArticleValue"), "String")
            HDNColl_ID_LON_tConsArtDetl.Value = FnChkDBNull(DRFnRetriveFromDs("Coll_ID_LON_tConsArtDetl"), "String")
            DRFnRetriveFromDs = Nothing

            If dsFlds.Tables("LON_tStkTrdDetl").Rows.Count <= 0 Then
                DRFnRetriveFromDs = dsFlds.Tables("LON_tStkTrdDetl").NewRow()
                dsFlds.Tables("LON_tStkTrdDetl").Rows.Add(DRFnRetriveFromDs)
            End If
            DRFnRetriveFromDs = dsFlds.Tables("LON_tStkTrdDetl").Rows(0)

            VLBValuationDate.Text = FnChkDBNull(DRFnRetriveFromDs("ValuationDate"), "String")
            VLBValueOfStock.Text = FnChkDBNull(DRFnRetriveFromDs("ValueOfStock"), "String")
            VLBQuantity.Text = FnChkDBNull(DRFnRetriveFromDs("Quantity"), "String")
            VLBSalesPeriod.Text = FnChkDBNull(DRFnRetriveFromDs("SalesPeriod"), "String")
            VLBSalesTrnOver.Text = FnChkDBNull(DRFnRetriveFromDs("SalesTrnOver"), "String")
            VLBHypothecationDetl.Text = FnChkDBNull(DRFnRetriveFromDs("HypothecationDetl"), "String")
            HDNColl_ID_LON_tStkTrdDetl.Value = FnChkDBNull(DRFnRetriveFromDs("Coll_ID_LON_tStkTrdDetl"), "String")
            DRFnRetriveFromDs = Nothing

            If dsFlds.Tables("LON_tFurnMchDetl").Rows.Count <= 0 Then
                DRFnRetriveFromDs = dsFlds.Tables("LON_tFurnMchDetl").NewRow()
                dsFlds.Tables("LON_tFurnMchDetl").Rows.Add(DRFnRetriveFromDs)
            End If
            DRFnRetriveFromDs = dsFlds.Tables("LON_tFurnMchDetl").Rows(0)

            VLBValueDate.Text = FnChkDBNull(DRFnRetriveFromDs("ValueDate"), "String")
            VLBItemDesc.Text = FnChkDBNull(DRFnRetriveFromDs("ItemDesc"), "String")
            ' The table suffix again keeps this apart from the Quantity column and the VLBQuantity
            ' label of LON_tStkTrdDetl above.
            VLBQuantity_LON_tFurnMchDetl.Text = FnChkDBNull(DRFnRetriveFromDs("Quantity_LON_tFurnMchDetl"), "String")
            VLBTotValue.Text = FnChkDBNull(DRFnRetriveFromDs("TotValue"), "String")
            HDNColl_ID_LON_tFurnMchDetl.Value = FnChkDBNull(DRFnRetriveFromDs("Coll_ID_LON_tFurnMchDetl"), "String")
            DRFnRetriveFromDs = Nothing

            If dsFlds.Tables("LON_tCollatDocuments").Rows.Count <= 0 Then
                DRFnRetriveFromDs = dsFlds.Tables("LON_tCollatDocuments").NewRow()
                dsFlds.Tables("LON_tCollatDocuments").Rows.Add(DRFnRetriveFromDs)
            End If
            DRFnRetriveFromDs = dsFlds.Tables("LON_tCollatDocuments").Rows(0)

            HDNColl_ID_LON_tCollatDocuments.Value = FnChkDBNull(DRFnRetriveFromDs("Coll_ID_LON_tCollatDocuments"), "String")
            VLBDate_Title_Deeds.Text = FnChkDBNull(DRFnRetriveFromDs("Date_Title_Deeds"), "String")
            VLBDoc_In.Text = FnChkDBNull(DRFnRetriveFromDs("Doc_In"), "String")
            VLBDocDt.Text = FnChkDBNull(DRFnRetriveFromDs("DocDt"), "String")
            ' The file path and file name go into separate labels exactly as stored. Nothing here
            ' joins or checks them.
            VLBElecFilePath.Text = FnChkDBNull(DRFnRetriveFromDs("ElecFilePath"), "String")
            VLBElecFileName.Text = FnChkDBNull(DRFnRetriveFromDs("ElecFileName"), "String")
            VLBDocLocation.Text = FnChkDBNull(DRFnRetriveFromDs("DocLocation"), "String")
            VLBDocName.Text = FnChkDBNull(DRFnRetriveFromDs("DocName"), "String")
            VLBDocDueDt.Text = FnChkDBNull(DRFnRetriveFromDs("DocDueDt"), "String")
            ' Document details are decoded like the other multi-line fields.
            MULDocDetails.Text = objEncoder.Decode(FnChkDBNull(DRFnRetriveFromDs("DocDetails"), "String"))
            VLBEncumFrmDt.Text = FnChkDBNull(DRFnRetriveFromDs("EncumFrmDt"), "String")
            VLBEncumToDt.Text = FnChkDBNull(DRFnRetriveFromDs("EncumToDt"), "String")
            DRFnRetriveFromDs = Nothing
            ' TBLCONTROLDEF supplies only the HDU_PK_ID hidden value. The guard still applies, so
            ' an empty table yields a blank key rather than an index error.
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                DRFnRetriveFromDs = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(DRFnRetriveFromDs)
            End If
            DRFnRetriveFromDs = dsFlds.Tables("TBLCONTROLDEF").Rows(0)

            HDN_HDU_PK_ID.Value = FnChkDBNull(DRFnRetriveFromDs("HDU_PK_ID"), "String")

            DRFnRetriveFromDs = Nothing
            ' TBLOMTASK is guarded but none of its columns are read here. The guard only ensures
            ' the table has at least one row before the dataset is passed on.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                DRFnRetriveFromDs = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(DRFnRetriveFromDs)
            End If
            ' This call comes after every guard, so FnGetOMTaskGroup sees each table above with at
            ' least one row. Moving it earlier would hand it tables that may still be empty.
            FnGetOMTaskGroup(dsFlds)
        Catch
            ' A bare Throw rethrows with the original stack trace. Nothing is rolled back:
            ' controls set before the failure keep their new values, and rows already appended
            ' stay in dsFlds.
            Throw
        End Try

    End Function

#End Region
#End Region
End Class
