' Fills the collateral detail page's controls from the in-memory dataset dsFlds, working through
' one table at a time. For each table it makes sure row 0 exists, appending a blank row when the
' table is empty, then copies that row's columns into text boxes, hidden fields, check boxes,
' drop-downs and two grid controls. Column values pass through FnChkDBNull with a type name,
' multi-line text also goes through objEncoder.Decode, and check boxes are set through
' FnSetBlnValue. Every named table must already exist in dsFlds before the call, and any blank
' rows added here stay in the dataset afterwards. It ends by handing the whole dataset to
' FnGetOMTaskGroup.
Imports System.Data
Imports System.Data.SqlClient
Imports TBDL = TEMPTBDAL.clsTemptbDAL
Imports TTEN = WELNONO.clsEncode
Imports OMSM = OM_LOANS.clsOMLoansSM
Imports DLNONTDSM = DAL_LOANS.clsLoanNonTDDAL
Imports BICOM = WELNONO.clsBICommon
Imports TLTX = TTSS.clsTextLocal
Imports TTUT = TTSS.clsUtility


Partial Public Class UL_ColtRltDetls_Add
    Inherits System.Web.UI.Page

#Region "FnRetriveFromDs"
    ''' <summary>
    ''' Takes no arguments and works only on the page-level dsFlds and controls. It has no return
    ''' type and no Return statement, so its result is Nothing and callers depend only on its side
    ''' effects. Only row 0 of each table is read, so any further rows are ignored.
    ''' </summary>
    Public Function FnRetriveFromDs()
        ' The Catch only rethrows with Throw, which keeps the original stack trace. Any failure
        ' below, such as a missing table, a missing column or an unmatched drop-down value,
        ' reaches the caller, and controls filled before the failure keep their new values.
        Try
            '<CONCODE86>  
            ''********************************************************************************
            ''Purpose:CodeBit to Retrive values from DS
            ''********************************************************************************

            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            ' The four status labels come from FnRtnColValue by key rather than from a dsFlds row,
            ' so they are set before any table is checked.
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            ' These locals only hold the blank row created when a table is empty. None is read
            ' afterwards, because every block reads Rows(0) directly.
            Dim _DR_LON_tCollatAcctLink As DataRow
            Dim _DR_LON_tCollatDetl As DataRow
            Dim _DR_TBLCONTROL As DataRow
            Dim _DR_LON_tCollatProp As DataRow
            Dim _DR_LON_tCollatAMDetl As DataRow
            Dim _DR_LON_tCollatPSDetl As DataRow
            Dim _DR_LON_tConsArtDetl As DataRow
            Dim _DR_LON_tStkTrdDetl As DataRow
            Dim _DR_LON_tFurnMchDetl As DataRow
            Dim _DR_LON_tCollatDocuments As DataRow
            Dim _DR_TBLOMTASK As DataRow
            Dim _DR_TBLCONTROLDEF As DataRow

            ' Rows(0) throws IndexOutOfRangeException on an empty table, so a new row is appended
            ' first. Columns without a default value hold DBNull in that row, which is why each
            ' read passes through FnChkDBNull with a type name. If the table itself is missing
            ' from dsFlds, Tables returns Nothing and the Rows access throws.
            If dsFlds.Tables("LON_tCollatAcctLink").Rows.Count <= 0 Then
                _DR_LON_tCollatAcctLink = dsFlds.Tables("LON_tCollatAcctLink").NewRow()
                dsFlds.Tables("LON_tCollatAcctLink").Rows.Add(_DR_LON_tCollatAcctLink)
            End If

            ' Each visible pair of boxes takes a D-prefixed column next to its plain column. The
            ' _FK hidden fields hold key values that have no visible box.
            With dsFlds.Tables("LON_tCollatAcctLink").Rows(0)
                DTXTBrID.Text = FnChkDBNull(.Item("DBrID"), "String")
                TXTBrID.Text = FnChkDBNull(.Item("BrID"), "String")
                DTXTPrdID.Text = FnChkDBNull(.Item("DPrdID"), "String")
                TXTPrdID.Text = FnChkDBNull(.Item("PrdID"), "String")
                DTXTAcctID.Text = FnChkDBNull(.Item("DAcctID"), "String")
                TXTAcctID.Text = FnChkDBNull(.Item("AcctID"), "String")
                HDNBrID_FK.Value = FnChkDBNull(.Item("BrID_FK"), "String")
                HDNAcctID_FK.Value = FnChkDBNull(.Item("AcctID_FK"), "String")
                HDNPrdID_FK.Value = FnChkDBNull(.Item("PrdID_FK"), "String")
                ' Each detail table has its own Coll_ID column suffixed with the table name, kept
                ' in a matching hidden field, so the identifiers for the different tables stay
                ' separate on the page.
                HDNColl_ID_LON_tCollatAcctLink.Value = FnChkDBNull(.Item("Coll_ID_LON_tCollatAcctLink"), "String")
            End With
            '</CONCODE86>  

            '<CONCODE91>  

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                _DR_TBLCONTROL = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(_DR_TBLCONTROL)
            End If

            ' TBLCONTROL holds the state for the two grids, namely grid XML, totals XML, deleted
            ' rows and record count, plus several hidden values and one check box.
            With dsFlds.Tables("TBLCONTROL").Rows(0)

                GRDColtDetGrd.GetGridXml = FnChkDBNull(.Item("ColtDetGrd_GrdXml"), "String")
                GRDColtDetGrd.GetTotXml = FnChkDBNull(.Item("ColtDetGrd_TotXml"), "String")
                GRDColtDetGrd.GetDelRows = FnChkDBNull(.Item("ColtDetGrd_DelRows"), "String")
                ' Record counts use the Int32 type name, while the XML and deleted-row properties
                ' use String.
                GRDColtDetGrd.GetRecCnt = FnChkDBNull(.Item("ColtDetGrd_GridRecCnt"), "Int32")

                ' FnSetBlnValue receives the check box together with the column read as a string,
                ' so the check state depends on how that helper reads the string.
                FnSetBlnValue(CHKCollExt, FnChkDBNull(.Item("CollExt"), "String"))
                HDNMarginHdn.Value = FnChkDBNull(.Item("MarginHdn"), "String")
                HDNBusnsDate.Value = FnChkDBNull(.Item("BusnsDate"), "String")
                HDNOprBrID.Value = FnChkDBNull(.Item("OprBrID"), "String")

                ' The second grid repeats the same four properties with the CollatDoc_ column
                ' prefix. A renamed grid column must keep its prefix matching the grid it feeds.
                GRDCollatDoc.GetGridXml = FnChkDBNull(.Item("CollatDoc_GrdXml"), "String")
                GRDCollatDoc.GetTotXml = FnChkDBNull(.Item("CollatDoc_TotXml"), "String")
                GRDCollatDoc.GetDelRows = FnChkDBNull(.Item("CollatDoc_DelRows"), "String")
                GRDCollatDoc.GetRecCnt = FnChkDBNull(.Item("CollatDoc_GridRecCnt"), "Int32")
                HDNHdnColtDocuments.Value = FnChkDBNull(.Item("HdnColtDocuments"), "String")
                HDNSeqNo.Value = FnChkDBNull(.Item("SeqNo"), "String")
            End With
            '</CONCODE91>  

            '<CONCODE144>  

            If dsFlds.Tables("LON_tCollatDetl").Rows.Count <= 0 Then
                _DR_LON_tCollatDetl = dsFlds.Tables("LON_tCollatDetl").NewRow()
                dsFlds.Tables("LON_tCollatDetl").Rows.Add(_DR_LON_tCollatDetl)
            End If

            With dsFlds.Tables("LON_tCollatDetl").Rows(0)
                DTXTSecCode.Text = FnChkDBNull(.Item("DSecCode"), "String")
                TXTSecCode.Text = FnChkDBNull(.Item("SecCode"), "String")
                TXTColl_ID.Text = FnChkDBNull(.Item("Coll_ID"), "String")
                TXTColDetail.Text = FnChkDBNull(.Item("ColDetail"), "String")
                HDNCollType.Value = FnChkDBNull(.Item("CollType"), "String")
                ' Multi-line boxes pass the null-checked value through objEncoder.Decode, so these
                ' columns are treated as encoded text. Single-line boxes are assigned without
                ' decoding.
                MULDescr.Text = objEncoder.Decode(FnChkDBNull(.Item("Descr"), "String"))
                TTDCollDate.Text = FnChkDBNull(.Item("CollDate"), "String")
                ' Amounts are read with the Double type name, but the result goes into a Text
                ' property, so the control shows the value's string form.
                TTCSecWorth.Text = FnChkDBNull(.Item("SecWorth"), "Double")
                TTCMargin.Text = FnChkDBNull(.Item("Margin"), "Double")
                TTCPledgeToBank.Text = FnChkDBNull(.Item("PledgeToBank"), "Double")
                TTCPledgeToOthIns.Text = FnChkDBNull(.Item("PledgeToOthIns"), "Double")
                ' ClearSelection runs before the new item is selected because a DropDownList that
                ' has more than one selected item throws when rendered.
                CBOSecOwnedBy.ClearSelection()
                ' FindByValue returns Nothing when no item has the value, and setting Selected on
                ' Nothing raises NullReferenceException, which the Catch rethrows. This applies to
                ' every drop-down in the method.
                CBOSecOwnedBy.Items.FindByValue(FnChkDBNull(.Item("SecOwnedBy"), "String")).Selected = True
                DTXTSecOwnerBrID.Text = FnChkDBNull(.Item("DSecOwnerBrID"), "String")
                TXTSecOwnerBrID.Text = FnChkDBNull(.Item("SecOwnerBrID"), "String")
                TXTSecOwnerCusID.Text = FnChkDBNull(.Item("SecOwnerCusID"), "String")
                FnSetBlnValue(CHKInsurReq, FnChkDBNull(.Item("InsurReq"), "String"))
                TXTInsurNo.Text = FnChkDBNull(.Item("InsurNo"), "String")
                CBOStatus.ClearSelection()
                CBOStatus.Items.FindByValue(FnChkDBNull(.Item("Status"), "String")).Selected = True
                TTDInsurFrm.Text = FnChkDBNull(.Item("InsurFrm"), "String")
                TTDInsurTo.Text = FnChkDBNull(.Item("InsurTo"), "String")
                TTCInsurAmt.Text = FnChkDBNull(.Item("InsurAmt"), "Double")
                TTCInsurPremAmt.Text = FnChkDBNull(.Item("InsurPremAmt"), "Double")
                TXTInsurCoName.Text = FnChkDBNull(.Item("InsurCoName"), "String")
                MULInsurDesc.Text = objEncoder.Decode(FnChkDBNull(.Item("InsurDesc"), "String"))
            End With
            '</CONCODE144>  

            '<CONCODE145>  

            If dsFlds.Tables("LON_tCollatProp").Rows.Count <= 0 Then
                _DR_LON_tCollatProp = dsFlds.Tables("LON_tCollatProp").NewRow()
                dsFlds.Tables("LON_tCollatProp").Rows.Add(_DR_LON_tCollatProp)
            End If

            ' Property collateral: location, area with its unit, legal opinion, auditor, and
            ' income details together with their period.
            With dsFlds.Tables("LON_tCollatProp").Rows(0)
                HDNColl_ID_LON_tCollatProp.Value = FnChkDBNull(.Item("Coll_ID_LON_tCollatProp"), "String")
                DTXTAssetType.Text = FnChkDBNull(.Item("DAssetType"), "String")
                TXTAssetType.Text = FnChkDBNull(.Item("AssetType"), "String")
                TXTLocation.Text = FnChkDBNull(.Item("Location"), "String")
                CBOUnitSqfeet_Meter.ClearSelection()
                CBOUnitSqfeet_Meter.Items.FindByValue(FnChkDBNull(.Item("UnitSqfeet_Meter"), "String")).Selected = True
                TTNArea.Text = FnChkDBNull(.Item("Area"), "Double")
                MULLegalOpinion.Text = objEncoder.Decode(FnChkDBNull(.Item("LegalOpinion"), "String"))
                DTXTAuditorName.Text = FnChkDBNull(.Item("DAuditorName"), "String")
                TXTAuditorName.Text = FnChkDBNull(.Item("AuditorName"), "String")
                FnSetBlnValue(CHKIncomeEarned, FnChkDBNull(.Item("IncomeEarned"), "String"))
                CBOIncomePeriod.ClearSelection()
                CBOIncomePeriod.Items.FindByValue(FnChkDBNull(.Item("IncomePeriod"), "String")).Selected = True
                TTCIncome.Text = FnChkDBNull(.Item("Income"), "Double")
                FnSetBlnValue(CHKUndividedShare, FnChkDBNull(.Item("UndividedShare"), "String"))
            End With
            '</CONCODE145>  

            '<CONCODE146>  

            If dsFlds.Tables("LON_tCollatAMDetl").Rows.Count <= 0 Then
                _DR_LON_tCollatAMDetl = dsFlds.Tables("LON_tCollatAMDetl").NewRow()
                dsFlds.Tables("LON_tCollatAMDetl").Rows.Add(_DR_LON_tCollatAMDetl)
            End If

            With dsFlds.Tables("LON_tCollatAMDetl").Rows(0)
                HDNColl_ID_LON_tCollatAMDetl.Value = FnChkDBNull(.Item("Coll_ID_LON_tCollatAMDetl"), "String")
                TXTRegnNo.Text = FnChkDBNull(.Item("RegnNo"), "String")
                TXTVehicleType.Text = FnChkDBNull(.Item("VehicleType"), "String")
                TTNModelYear.Text = FnChkDBNull(.Item("ModelYear"), "Double")
                TXTModelType.Text = FnChkDBNull(.Item("ModelType"), "String")
                ' On a blank row the value comes from DBNull. For example, with an empty
                ' LON_tCollatAMDetl, CBONew_or_Old needs an item whose value equals what
                ' FnChkDBNull returns for DBNull with the String type name.
                CBONew_or_Old.ClearSelection()
                CBONew_or_Old.Items.FindByValue(FnChkDBNull(.Item("New_or_Old"), "String")).Selected = True
                TTDDate_Of_Purchase.Text = FnChkDBNull(.Item("Date_Of_Purchase"), "String")
                ' EngineNo and ChassisNo are read with the Double type name, like ModelYear and
                ' NoOfPrevOwners, so they are handled as numbers rather than as text.
                TTNEngineNo.Text = FnChkDBNull(.Item("EngineNo"), "Double")
                TTNChassisNo.Text = FnChkDBNull(.Item("ChassisNo"), "Double")
                FnSetBlnValue(CHKRtOfDupKey, FnChkDBNull(.Item("RtOfDupKey"), "String"))
                FnSetBlnValue(CHKRtOfRCBook, FnChkDBNull(.Item("RtOfRCBook"), "String"))
                TXTRCBookNo.Text = FnChkDBNull(.Item("RCBookNo"), "String")
                TTNNoOfPrevOwners.Text = FnChkDBNull(.Item("NoOfPrevOwners"), "Double")
                TXTManufactureBy.Text = FnChkDBNull(.Item("ManufactureBy"), "String")
                TTDManufactureDate.Text = FnChkDBNull(.Item("ManufactureDate"), "String")
            End With
            '</CONCODE146>  

            '<CONCODE147>  

            If dsFlds.Tables("LON_tCollatPSDetl").Rows.Count <= 0 Then
                _DR_LON_tCollatPSDetl = dsFlds.Tables("LON_tCollatPSDetl").NewRow()
                dsFlds.Tables("LON_tCollatPSDetl").Rows.Add(_DR_LON_tCollatPSDetl)
            End If

            ' Policy or share collateral: type, document number, units and unit value, dates,
            ' tradability, face value and surrender value.
            With dsFlds.Tables("LON_tCollatPSDetl").Rows(0)
                HDNColl_ID_LON_tCollatPSDetl.Value = FnChkDBNull(.Item("Coll_ID_LON_tCollatPSDetl"), "String")
                CBOType.ClearSelection()
                CBOType.Items.FindByValue(FnChkDBNull(.Item("Type"), "String")).Selected = True
                TXTDocNo.Text = FnChkDBNull(.Item("DocNo"), "String")
                TTNNo_Of_Units.Text = FnChkDBNull(.Item("No_Of_Units"), "Double")
                TTCValue_per_Unit.Text = FnChkDBNull(.Item("Value_per_Unit"), "Double")
                TTDPurchaseDate.Text = FnChkDBNull(.Item("PurchaseDate"), "String")
                TTDAssNotedDate.Text = FnChkDBNull(.Item("AssNotedDate"), "String")
                FnSetBlnValue(CHKTradable, FnChkDBNull(.Item("Tradable"), "String"))
                TTDDueDate.Text = FnChkDBNull(.Item("DueDate"), "String")
                TTCFaceValue.Text = FnChkDBNull(.Item("FaceValue"), "Double")
                TTCSurrenderValue.Text = FnChkDBNull(.Item("SurrenderValue"), "Double")
            End With
            '</CONCODE147>  

            '<CONCODE148>  

            If dsFlds.Tables("LON_tConsArtDetl").Rows.Count <= 0 Then
                _DR_LON_tConsArtDetl = dsFlds.Tables("LON_tConsArtDetl").NewRow()
                dsFlds.Tables("LON_tConsArtDetl").Rows.Add(_DR_LON_tConsArtDetl)
            End If

            With dsFlds.Tables("LON_tConsArtDetl").Rows(0)
                DTTNArticleType.Text = FnChkDBNull(.Item("DArticleType"), "String")
                ' The pair uses different type names: DArticleType is read as String and
                ' ArticleType as Double.
                TTNArticleType.Text = FnChkDBNull(.Item("ArticleType"), "Double")
                TXTMakerName.Text = FnChkDBNull(.Item("MakerName"), "String")
                TXTModel.Text = FnChkDBNull(.Item("Model"), "String")
                TXTArticleDesc.Text = FnChkDBNull(.Item("ArticleDesc"), "String")
                ' Some column names also appear in another table, such as PurchaseDate in
                ' LON_tCollatPSDetl and Quantity in LON_tStkTrdDetl. These carry the table name as
                ' a suffix, and their controls do the same, so control IDs stay unique.
                TTDPurchaseDate_LON_tConsArtDetl.Text = FnChkDBNull(.Item("PurchaseDate_LON_tConsArtDetl"), "String")
                TTCArticleValue.Text = FnChkDBNull(.Item("ArticleValue"), "Double")
                HDNColl_ID_LON_tConsArtDetl.Value = FnChkDBNull(.Item("Coll_ID_LON_tConsArtDetl"), "String")
            End With
            '</CONCODE148>  

            '<CONCODE149>  

            If dsFlds.Tables("LON_tStkTrdDetl").Rows.Count <= 0 Then
                _DR_LON_tStkTrdDetl = dsFlds.Tables("LON_tStkTrdDetl").NewRow()
                dsFlds.Tables("LON_tStkTrdDetl").Rows.Add(_DR_LON_tStkTrdDetl)
            End If

            ' Stock-in-trade values: valuation date, stock value, quantity, sales period and
            ' turnover, and hypothecation details.
            With dsFlds.Tables("LON_tStkTrdDetl").Rows(0)
                TTDValuationDate.Text = FnChkDBNull(.Item("ValuationDate"), "String")
                TTCValueOfStock.Text = FnChkDBNull(.Item("ValueOfStock"), "Double")
                TTNQuantity.Text = FnChkDBNull(.Item("Quantity"), "Double")
                CBOSalesPeriod.ClearSelection()
                CBOSalesPeriod.Items.FindByValue(FnChkDBNull(.Item("SalesPeriod"), "String")).Selected = True
                TTCSalesTrnOver.Text = FnChkDBNull(.Item("SalesTrnOver"), "Double")
                TXTHypothecationDetl.Text = FnChkDBNull(.Item("HypothecationDetl"), "String")
                HDNColl_ID_LON_tStkTrdDetl.Value = FnChkDBNull(.Item("Coll_ID_LON_tStkTrdDetl"), "String")
            End With
            '</CONCODE149>  

            '<CONCODE150>  

            If dsFlds.Tables("LON_tFurnMchDetl").Rows.Count <= 0 Then
                _DR_LON_tFurnMchDetl = dsFlds.Tables("LON_tFurnMchDetl").NewRow()
                dsFlds.Tables("LON_tFurnMchDetl").Rows.Add(_DR_LON_tFurnMchDetl)
            End If

            ' Furniture and machinery values: value date, item description, quantity and total
            ' value.
            With dsFlds.Tables("LON_tFurnMchDetl").Rows(0)
                TTDValueDate.Text = FnChkDBNull(.Item("ValueDate"), "String")
                TXTItemDesc.Text = FnChkDBNull(.Item("ItemDesc"), "String")
                TTNQuantity_LON_tFurnMchDetl.Text = FnChkDBNull(.Item("Quantity_LON_tFurnMchDetl"), "Double")
                TTCTotValue.Text = FnChkDBNull(.Item("TotValue"), "Double")
                HDNColl_ID_LON_tFurnMchDetl.Value = FnChkDBNull(.Item("Coll_ID_LON_tFurnMchDetl"), "String")
            End With
            '</CONCODE150>  

            '<CONCODE151>  

            If dsFlds.Tables("LON_tCollatDocuments").Rows.Count <= 0 Then
                _DR_LON_tCollatDocuments = dsFlds.Tables("LON_tCollatDocuments").NewRow()
                dsFlds.Tables("LON_tCollatDocuments").Rows.Add(_DR_LON_tCollatDocuments)
            End If

            ' Document details: title-deed date, document dates, the electronic file path and
            ' name, storage location, due date, and the encumbrance period start and end.
            With dsFlds.Tables("LON_tCollatDocuments").Rows(0)
                HDNColl_ID_LON_tCollatDocuments.Value = FnChkDBNull(.Item("Coll_ID_LON_tCollatDocuments"), "String")
                TTDDate_Title_Deeds.Text = FnChkDBNull(.Item("Date_Title_Deeds"), "String")
                TXTDoc_In.Text = FnChkDBNull(.Item("Doc_In"), "String")
                TTDDocDt.Text = FnChkDBNull(.Item("DocDt"), "String")
                TXTElecFilePath.Text = FnChkDBNull(.Item("ElecFilePath"), "String")
                TXTElecFileName.Text = FnChkDBNull(.Item("ElecFileName"), "String")
                TXTDocLocation.Text = FnChkDBNull(.Item("DocLocation"), "String")
                TXTDocName.Text = FnChkDBNull(.Item("DocName"), "String")
                TTDDocDueDt.Text = FnChkDBNull(.Item("DocDueDt"), "String")
                MULDocDetails.Text = objEncoder.Decode(FnChkDBNull(.Item("DocDetails"), "String"))
                TTDEncumFrmDt.Text = FnChkDBNull(.Item("EncumFrmDt"), "String")
                TTDEncumToDt.Text = FnChkDBNull(.Item("EncumToDt"), "String")
            End With
            '</CONCODE151>  

            '<CONCODE168>  

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                _DR_TBLCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(_DR_TBLCONTROLDEF)
            End If

            ' TBLCONTROLDEF supplies only the HDU_PK_ID hidden field here.
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
            End With
            '</CONCODE168>  


            '<CONCODE585>

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                ' No TBLOMTASK value is read in this method. The blank row is added so the table
                ' holds at least one row before FnGetOMTaskGroup runs, so this step must stay
                ' ahead of that call.
                _DR_TBLOMTASK = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(_DR_TBLOMTASK)
            End If

            ' Receives the whole dsFlds, including any blank rows appended above, rather than a
            ' single table or row.
            FnGetOMTaskGroup(dsFlds)

            '</CONCODE585>

        Catch ex As Exception
            Throw
        End Try

    End Function
#End Region


End Class
