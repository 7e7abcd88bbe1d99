' Clears, enables and focuses the controls of a collateral-details view page, and keeps them in
' step with the shared DataSet dsFlds, which is exchanged as XML with the objOMan back end.
' Clearing happens at two levels: FnClearCtls blanks the on-screen fields and grids, and
' FnClearDataset blanks the first row of each named table in dsFlds, adding that row if it is
' missing. FnShowNonKeyFlds switches between key-entry mode and detail mode by enabling one group
' of controls and disabling the other, and a child page keeps the parent-form groups disabled.
' FnExecuteValues, FnUIEventRtnFuncs and FnPageInitFuncs all follow the same round trip: stamp
' evDateTime, serialize dsFlds, call objOMan, load the reply back into dsFlds and run
' FnExecuteTask(False).
Imports System.Data
Imports TTProcCBS
Imports TTDataAccess
Imports gprop = Global_asax
Imports Componend_MRCS_DF.MDIForm
Imports TTUtils.CommonUtils

Partial Public Class UL_ColtRltDetls_View
    Inherits System.Web.UI.Page

    Public Function FnClearParentFrmCtls()
        Try

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Blanks every label, hidden field, check box and both grids so the page shows no collateral
    ''' record; it writes nothing to dsFlds, so FnClearDataset is needed as well to reset the data
    ''' side, and the key text boxes TXTBrID, TXTPrdID and TXTAcctID are left as they are. Declared
    ''' without a return type and never assigning its name, it returns Nothing, so callers use it
    ''' only for its side effects.
    ''' </summary>
    Public Function FnClearCtls()
        Try

            ' Hidden fields carry their values across postbacks, so these account-link keys must
            ' be blanked explicitly or the next request would still post the previous record's
            ' keys.
            HDNBrID_FK.Value = ""
            HDNAcctID_FK.Value = ""
            HDNPrdID_FK.Value = ""
            HDNColl_ID_LON_tCollatAcctLink.Value = ""
            ' The grid is emptied through its own ClearGrid method, because a grid has no single
            ' Text or Value to blank.
            GRDColtDetGrd.ClearGrid()
            ' Check boxes have no text to blank, so their cleared state is False, set through the
            ' shared FnSetBlnValue helper as for every other check box in this method.
            FnSetBlnValue(CHKCollExt, False)
            VLBColl_ID.Text = ""
            VLBColDetail.Text = ""
            VLBSecCode.Text = ""
            HDNCollType.Value = ""
            ' Multi-line boxes are assigned through objEncoder.Decode, here with an empty
            ' argument, and not with a plain literal; the same pattern repeats for MULLegalOpinion
            ' and MULDocDetails.
            MULDescr.Text = objEncoder.Decode("")
            VLBCollDate.Text = ""
            VLBSecWorth.Text = ""
            VLBMargin.Text = ""
            VLBPledgeToBank.Text = ""
            VLBPledgeToOthIns.Text = ""
            VLBSecOwnedBy.Text = ""
            ' Both the D-prefixed control and its plain counterpart are cleared here, but
            ' FnEnableCtls toggles only the plain VLBSecOwnerBrID; the same split holds for
            ' DVLBAssetType and DVLBArticleType.
            DVLBSecOwnerBrID.Text = ""
            VLBSecOwnerBrID.Text = ""
            VLBSecOwnerCusID.Text = ""
            FnSetBlnValue(CHKInsurReq, False)
            VLBInsurNo.Text = ""
            VLBStatus.Text = ""
            VLBInsurFrm.Text = ""
            VLBInsurTo.Text = ""
            VLBInsurAmt.Text = ""
            VLBInsurPremAmt.Text = ""
            VLBInsurCoName.Text = ""
            VLBInsurDesc.Text = ""
            HDNBusnsDate.Value = ""
            HDNOprBrID.Value = ""
            HDNSeqNo.Value = ""
            HDNColl_ID_LON_tCollatProp.Value = ""
            DVLBAssetType.Text = ""
            VLBAssetType.Text = ""
            VLBLocation.Text = ""
            VLBUnitSqfeet_Meter.Text = ""
            VLBArea.Text = ""
            MULLegalOpinion.Text = objEncoder.Decode("")
            VLBAuditorName.Text = ""
            FnSetBlnValue(CHKIncomeEarned, False)
            VLBIncomePeriod.Text = ""
            VLBIncome.Text = ""
            VLBUndividedShare.Text = ""
            HDNColl_ID_LON_tCollatAMDetl.Value = ""
            VLBRegnNo.Text = ""
            VLBVehicleType.Text = ""
            VLBModelYear.Text = ""
            VLBModelType.Text = ""
            VLBNew_or_Old.Text = ""
            VLBDate_Of_Purchase.Text = ""
            VLBEngineNo.Text = ""
            VLBChassisNo.Text = ""
            FnSetBlnValue(CHKRtOfDupKey, False)
            FnSetBlnValue(CHKRtOfRCBook, False)
            VLBRCBookNo.Text = ""
            VLBNoOfPrevOwners.Text = ""
            VLBManufactureBy.Text = ""
            VLBManufactureDate.Text = ""
            HDNColl_ID_LON_tCollatPSDetl.Value = ""
            VLBType.Text = ""
            VLBDocNo.Text = ""
            VLBNo_Of_Units.Text = ""
            VLBValue_per_Unit.Text = ""
            VLBPurchaseDate.Text = ""
            VLBAssNotedDate.Text = ""
            FnSetBlnValue(CHKTradable, False)
            VLBDueDate.Text = ""
            VLBFaceValue.Text = ""
            VLBSurrenderValue.Text = ""
            DVLBArticleType.Text = ""
            VLBArticleType.Text = ""
            VLBMakerName.Text = ""
            VLBModel.Text = ""
            VLBArticleDesc.Text = ""
            VLBPurchaseDate_LON_tConsArtDetl.Text = ""
            VLBArticleValue.Text = ""
            HDNColl_ID_LON_tConsArtDetl.Value = ""
            VLBValuationDate.Text = ""
            VLBValueOfStock.Text = ""
            VLBQuantity.Text = ""
            VLBSalesPeriod.Text = ""
            VLBSalesTrnOver.Text = ""
            VLBHypothecationDetl.Text = ""
            HDNColl_ID_LON_tStkTrdDetl.Value = ""
            VLBValueDate.Text = ""
            VLBItemDesc.Text = ""
            VLBQuantity_LON_tFurnMchDetl.Text = ""
            VLBTotValue.Text = ""
            HDNColl_ID_LON_tFurnMchDetl.Value = ""
            ' The document grid and its companion hidden field HDNHdnColtDocuments are cleared
            ' together, matching the CollatDoc_* and HdnColtDocuments columns that FnClearDataset
            ' blanks in TBLCONTROL.
            GRDCollatDoc.ClearGrid()
            HDNColl_ID_LON_tCollatDocuments.Value = ""
            HDNHdnColtDocuments.Value = ""
            VLBDate_Title_Deeds.Text = ""
            VLBDoc_In.Text = ""
            VLBDocDt.Text = ""
            VLBElecFilePath.Text = ""
            VLBElecFileName.Text = ""
            VLBDocLocation.Text = ""
            VLBDocName.Text = ""
            VLBDocDueDt.Text = ""
            MULDocDetails.Text = objEncoder.Decode("")
            VLBEncumFrmDt.Text = ""
            VLBEncumToDt.Text = ""
            ' This hidden field mirrors the HDU_PK_ID column that FnClearDataset blanks in
            ' TBLCONTROLDEF, so a screen reset and a data reset leave both sides empty.
            HDN_HDU_PK_ID.Value = ""
        Catch
            ' A bare Throw rethrows the caught exception with its original stack trace, so callers
            ' see the failure just as if there were no handler here.
            Throw
        End Try
    End Function

    Public Function FnClearParentFrmKeyCtls()
        Try

        Catch
            Throw
        End Try
    End Function

    Public Function FnClearKeyCtls()
        Try

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Focus is set only when VLBColl_ID is enabled, because FnShowNonKeyFlds calls this after
    ''' FnEnableCtls, and only detail mode makes that control editable; both page modes target the
    ''' same control.
    ''' </summary>
    Public Function FnFocusToFirstCtl()
        Try
            If IsChildPage = True Then
                If VLBColl_ID.Enabled = True Then
                    SetFocus("VLBColl_ID")
                End If
            Else
                If VLBColl_ID.Enabled = True Then
                    SetFocus("VLBColl_ID")
                End If
            End If
        Catch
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
    ''' Applies one Enabled value to every non-key input and to both grids; hidden fields and the
    ''' D-prefixed controls are not touched. FnShowNonKeyFlds passes ShwNonKeyflds here, so these
    ''' controls are editable exactly when the key controls are not.
    ''' </summary>
    Public Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            GRDColtDetGrd.Enabled = Enabled
            CHKCollExt.Enabled = Enabled
            VLBColl_ID.Enabled = Enabled
            VLBColDetail.Enabled = Enabled
            VLBSecCode.Enabled = Enabled
            MULDescr.Enabled = Enabled
            VLBCollDate.Enabled = Enabled
            VLBSecWorth.Enabled = Enabled
            VLBMargin.Enabled = Enabled
            VLBPledgeToBank.Enabled = Enabled
            VLBPledgeToOthIns.Enabled = Enabled
            VLBSecOwnedBy.Enabled = Enabled
            VLBSecOwnerBrID.Enabled = Enabled
            VLBSecOwnerCusID.Enabled = Enabled
            CHKInsurReq.Enabled = Enabled
            VLBInsurNo.Enabled = Enabled
            VLBStatus.Enabled = Enabled
            VLBInsurFrm.Enabled = Enabled
            VLBInsurTo.Enabled = Enabled
            VLBInsurAmt.Enabled = Enabled
            VLBInsurPremAmt.Enabled = Enabled
            VLBInsurCoName.Enabled = Enabled
            VLBInsurDesc.Enabled = Enabled
            VLBAssetType.Enabled = Enabled
            VLBLocation.Enabled = Enabled
            VLBUnitSqfeet_Meter.Enabled = Enabled
            VLBArea.Enabled = Enabled
            MULLegalOpinion.Enabled = Enabled
            VLBAuditorName.Enabled = Enabled
            CHKIncomeEarned.Enabled = Enabled
            VLBIncomePeriod.Enabled = Enabled
            VLBIncome.Enabled = Enabled
            VLBUndividedShare.Enabled = Enabled
            VLBRegnNo.Enabled = Enabled
            VLBVehicleType.Enabled = Enabled
            VLBModelYear.Enabled = Enabled
            VLBModelType.Enabled = Enabled
            VLBNew_or_Old.Enabled = Enabled
            VLBDate_Of_Purchase.Enabled = Enabled
            VLBEngineNo.Enabled = Enabled
            VLBChassisNo.Enabled = Enabled
            CHKRtOfDupKey.Enabled = Enabled
            CHKRtOfRCBook.Enabled = Enabled
            VLBRCBookNo.Enabled = Enabled
            VLBNoOfPrevOwners.Enabled = Enabled
            VLBManufactureBy.Enabled = Enabled
            VLBManufactureDate.Enabled = Enabled
            VLBType.Enabled = Enabled
            VLBDocNo.Enabled = Enabled
            VLBNo_Of_Units.Enabled = Enabled
            VLBValue_per_Unit.Enabled = Enabled
            VLBPurchaseDate.Enabled = Enabled
            VLBAssNotedDate.Enabled = Enabled
            CHKTradable.Enabled = Enabled
            VLBDueDate.Enabled = Enabled
            VLBFaceValue.Enabled = Enabled
            VLBSurrenderValue.Enabled = Enabled
            VLBArticleType.Enabled = Enabled
            VLBMakerName.Enabled = Enabled
            VLBModel.Enabled = Enabled
            VLBArticleDesc.Enabled = Enabled
            VLBPurchaseDate_LON_tConsArtDetl.Enabled = Enabled
            VLBArticleValue.Enabled = Enabled
            VLBValuationDate.Enabled = Enabled
            VLBValueOfStock.Enabled = Enabled
            VLBQuantity.Enabled = Enabled
            VLBSalesPeriod.Enabled = Enabled
            VLBSalesTrnOver.Enabled = Enabled
            VLBHypothecationDetl.Enabled = Enabled
            VLBValueDate.Enabled = Enabled
            VLBItemDesc.Enabled = Enabled
            VLBQuantity_LON_tFurnMchDetl.Enabled = Enabled
            VLBTotValue.Enabled = Enabled
            GRDCollatDoc.Enabled = Enabled
            VLBDate_Title_Deeds.Enabled = Enabled
            VLBDoc_In.Enabled = Enabled
            VLBDocDt.Enabled = Enabled
            VLBElecFilePath.Enabled = Enabled
            VLBElecFileName.Enabled = Enabled
            VLBDocLocation.Enabled = Enabled
            VLBDocName.Enabled = Enabled
            VLBDocDueDt.Enabled = Enabled
            MULDocDetails.Enabled = Enabled
            VLBEncumFrmDt.Enabled = Enabled
            VLBEncumToDt.Enabled = Enabled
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

    Public Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Toggles the three key text boxes. From FnShowNonKeyFlds they receive Not ShwNonKeyflds on a
    ''' standalone page and always False on a child page, so they are editable only in key mode of a
    ''' standalone page.
    ''' </summary>
    Public Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try
            TXTBrID.Enabled = Enabled
            TXTPrdID.Enabled = Enabled
            TXTAcctID.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' These lookup controls expose Disabled rather than Enabled, so the flag is inverted: Enabled
    ''' True gives Disabled False.
    ''' </summary>
    Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try
            TTFTXTBrID.Disabled = Not Enabled
            TTFTXTAcctID.Disabled = Not Enabled
            TTFTXTPrdID.Disabled = Not Enabled


            ' The Class attribute is removed first so that the single value added below replaces
            ' whatever class the control carried before, whichever state it was in.
            TTFTXTBrID.Attributes.Remove("Class")
            TTFTXTAcctID.Attributes.Remove("Class")
            TTFTXTPrdID.Attributes.Remove("Class")

            ' The CSS class mirrors the Disabled state, giving find for usable lookups and
            ' finddisabled for blocked ones, so the visual style always agrees with the state just
            ' set.
            If Enabled = True Then
                TTFTXTBrID.Attributes.Add("Class", "find")
                TTFTXTAcctID.Attributes.Add("Class", "find")
                TTFTXTPrdID.Attributes.Add("Class", "find")

            Else
                TTFTXTBrID.Attributes.Add("Class", "finddisabled")
                TTFTXTAcctID.Attributes.Add("Class", "finddisabled")
                TTFTXTPrdID.Attributes.Add("Class", "finddisabled")
            End If
        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try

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

    Public Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' With SetXml True, copies column CtlName from row 0 of table TableName into Hdnxml; for
    ''' example, TableName TBLCONTROL and CtlName ColtDetGrd_GrdXml put that row's grid XML into the
    ''' hidden field. With SetXml False it does nothing. A missing table, an empty table or a DBNull
    ''' cell makes the read or the string conversion throw, and that exception is rethrown.
    ''' </summary>
    Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If SetXml = True Then
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0)(CtlName)
            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' For each named table, guarantees that row 0 exists and then blanks its columns. For example,
    ''' an empty LON_tCollatDetl gains a new row whose fields are then set to empty strings, while a
    ''' table with three rows has only its first row cleared and keeps the other two. Every table
    ''' and column named here must exist in dsFlds, or the lookup throws.
    ''' </summary>
    Public Function FnClearDataset()
        Try
            ' A new row built from the table's own schema is appended when the table is empty,
            ' because Rows(0) below would otherwise throw.
            If dsFlds.Tables("LON_tCollatAcctLink").Rows.Count <= 0 Then
                Dim drAddrNew As DataRow
                drAddrNew = dsFlds.Tables("LON_tCollatAcctLink").NewRow
                dsFlds.Tables("LON_tCollatAcctLink").Rows.Add(drAddrNew)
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
                Dim drAddrNew As DataRow
                drAddrNew = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(drAddrNew)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("ColtDetGrd_GrdXml") = ""
                .Item("ColtDetGrd_TotXml") = ""
                .Item("ColtDetGrd_DelRows") = ""
                ' The grid record counts get 0 rather than an empty string; they are the only
                ' non-text values set in this method, the other is CollatDoc_GridRecCnt.
                .Item("ColtDetGrd_GridRecCnt") = 0
                .Item("CollExt") = ""
                .Item("BusnsDate") = ""
                .Item("OprBrID") = ""
                .Item("SeqNo") = ""
                .Item("CollatDoc_GrdXml") = ""
                .Item("CollatDoc_TotXml") = ""
                .Item("CollatDoc_DelRows") = ""
                .Item("CollatDoc_GridRecCnt") = 0
                .Item("HdnColtDocuments") = ""
            End With
            If dsFlds.Tables("LON_tCollatDetl").Rows.Count <= 0 Then
                Dim drAddrNew As DataRow
                drAddrNew = dsFlds.Tables("LON_tCollatDetl").NewRow
                dsFlds.Tables("LON_tCollatDetl").Rows.Add(drAddrNew)
            End If
            With dsFlds.Tables("LON_tCollatDetl").Rows(0)
                .Item("Coll_ID") = ""
                .Item("ColDetail") = ""
                .Item("SecCode") = ""
                .Item("CollType") = ""
                .Item("Descr") = ""
                .Item("CollDate") = ""
                .Item("SecWorth") = ""
                .Item("Margin") = ""
                .Item("PledgeToBank") = ""
                .Item("PledgeToOthIns") = ""
                .Item("SecOwnedBy") = ""
                .Item("DSecOwnerBrID") = ""
                .Item("SecOwnerBrID") = ""
                .Item("SecOwnerCusID") = ""
                .Item("InsurReq") = ""
                .Item("InsurNo") = ""
                .Item("Status") = ""
                .Item("InsurFrm") = ""
                .Item("InsurTo") = ""
                .Item("InsurAmt") = ""
                .Item("InsurPremAmt") = ""
                .Item("InsurCoName") = ""
                .Item("InsurDesc") = ""
            End With
            If dsFlds.Tables("LON_tCollatProp").Rows.Count <= 0 Then
                Dim drAddrNew As DataRow
                drAddrNew = dsFlds.Tables("LON_tCollatProp").NewRow
                dsFlds.Tables("LON_tCollatProp").Rows.Add(drAddrNew)
            End If
            With dsFlds.Tables("LON_tCollatProp").Rows(0)
                .Item("Coll_ID_LON_tCollatProp") = ""
                .Item("DAssetType") = ""
                .Item("AssetType") = ""
                .Item("Location") = ""
                .Item("UnitSqfeet_Meter") = ""
                .Item("Area") = ""
                .Item("LegalOpinion") = ""
                .Item("AuditorName") = ""
                .Item("IncomeEarned") = ""
                .Item("IncomePeriod") = ""
                .Item("Income") = ""
                .Item("UndividedShare") = ""
            End With
            If dsFlds.Tables("LON_tCollatAMDetl").Rows.Count <= 0 Then
                Dim drAddrNew As DataRow
                drAddrNew = dsFlds.Tables("LON_tCollatAMDetl").NewRow
                dsFlds.Tables("LON_tCollatAMDetl").Rows.Add(drAddrNew)
            End If
            With dsFlds.Tables("LON_tCollatAMDetl").Rows(0)
                .Item("Coll_ID_LON_tCollatAMDetl") = ""
                .Item("RegnNo") = ""
                .Item("VehicleType") = ""
                .Item("ModelYear") = ""
                .Item("ModelType") = ""
                .Item("New_or_Old") = ""
                .Item("Date_Of_Purchase") = ""
                .Item("EngineNo") = ""
                .Item("ChassisNo") = ""
                .Item("RtOfDupKey") = ""
                .Item("RtOfRCBook") = ""
                .Item("RCBookNo") = ""
                .Item("NoOfPrevOwners") = ""
                .Item("ManufactureBy") = ""
                .Item("ManufactureDate") = ""
            End With
            If dsFlds.Tables("LON_tCollatPSDetl").Rows.Count <= 0 Then
                Dim drAddrNew As DataRow
                drAddrNew = dsFlds.Tables("LON_tCollatPSDetl").NewRow
                dsFlds.Tables("LON_tCollatPSDetl").Rows.Add(drAddrNew)
            End If
            With dsFlds.Tables("LON_tCollatPSDetl").Rows(0)
                .Item("Coll_ID_LON_tCollatPSDetl") = ""
                .Item("Type") = ""
                .Item("DocNo") = ""
                .Item("No_Of_Units") = ""
                .Item("Value_per_Unit") = ""
                .Item("PurchaseDate") = ""
                .Item("AssNotedDate") = ""
                .Item("Tradable") = ""
                .Item("DueDate") = ""
                .Item("FaceValue") = ""
                .Item("SurrenderValue") = ""
            End With
            If dsFlds.Tables("LON_tConsArtDetl").Rows.Count <= 0 Then
                Dim drAddrNew As DataRow
                drAddrNew = dsFlds.Tables("LON_tConsArtDetl").NewRow
                dsFlds.Tables("LON_tConsArtDetl").Rows.Add(drAddrNew)
            End If
            With dsFlds.Tables("LON_tConsArtDetl").Rows(0)
                .Item("DArticleType") = ""
                .Item("ArticleType") = ""
                .Item("MakerName") = ""
                .Item("Model") = ""
                .Item("ArticleDesc") = ""
                .Item("PurchaseDate_LON_tConsArtDetl") = ""
                .Item("ArticleValue") = ""
                .Item("Coll_ID_LON_tConsArtDetl") = ""
            End With
            If dsFlds.Tables("LON_tStkTrdDetl").Rows.Count <= 0 Then
                Dim drAddrNew As DataRow
                drAddrNew = dsFlds.Tables("LON_tStkTrdDetl").NewRow
                dsFlds.Tables("LON_tStkTrdDetl").Rows.Add(drAddrNew)
            End If
            With dsFlds.Tables("LON_tStkTrdDetl").Rows(0)
                .Item("ValuationDate") = ""
                .Item("ValueOfStock") = ""
                .Item("Quantity") = ""
                .Item("SalesPeriod") = ""
                .Item("SalesTrnOver") = ""
                .Item("HypothecationDetl") = ""
                .Item("Coll_ID_LON_tStkTrdDetl") = ""
            End With
            If dsFlds.Tables("LON_tFurnMchDetl").Rows.Count <= 0 Then
                Dim drAddrNew As DataRow
                drAddrNew = dsFlds.Tables("LON_tFurnMchDetl").NewRow
                dsFlds.Tables("LON_tFurnMchDetl").Rows.Add(drAddrNew)
            End If
            With dsFlds.Tables("LON_tFurnMchDetl").Rows(0)
                .Item("ValueDate") = ""
                .Item("ItemDesc") = ""
                .Item("Quantity_LON_tFurnMchDetl") = ""
                .Item("TotValue") = ""
                .Item("Coll_ID_LON_tFurnMchDetl") = ""
            End With
            If dsFlds.Tables("LON_tCollatDocuments").Rows.Count <= 0 Then
                Dim drAddrNew As DataRow
                drAddrNew = dsFlds.Tables("LON_tCollatDocuments").NewRow
                dsFlds.Tables("LON_tCollatDocuments").Rows.Add(drAddrNew)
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
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim drAddrNew As DataRow
                drAddrNew = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drAddrNew)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
            End With
            ' TBLOMTASK gets its row guaranteed in the same way, but no column is blanked here;
            ' the row exists before the whole DataSet is passed to ProcClearOMTaskDS.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim drAddrNew As DataRow
                drAddrNew = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drAddrNew)
            End If
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Switches the page between key mode (ShwNonKeyflds False) and detail mode (True). On a
    ''' standalone page with True, the parent-form detail groups and FnEnableCtls are enabled, the
    ''' key boxes are disabled, and focus goes to VLBColl_ID; with False everything flips and focus
    ''' goes to TXTBrID. On a child page the four parent-form groups are always disabled, whatever
    ''' the argument.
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
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not ShwNonKeyflds)
            FnEnableSubKeyCtls(Not ShwNonKeyflds)

            ' Focus is handled last because both focus helpers test Enabled, so they must see the
            ' state set just above. Passing IsSetFocus False toggles the controls without moving
            ' focus.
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
    ''' On a child page no focus is set, which matches FnShowNonKeyFlds always disabling the
    ''' parent-form key boxes there; otherwise focus goes to TXTBrID, but only when it is enabled.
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

    ''' <summary>
    ''' Saves the page through objOMan.FnSetToDB. FnAssignToDataset runs before the timestamp and
    ''' the serialization, so whatever it writes into dsFlds is included in the XML that is sent.
    ''' The method returns element 0 of the reply, and element 1 is loaded back into dsFlds.
    ''' </summary>
    Public Function FnExecuteValues()
        Try
            FnAssignToDataset()
            ' Now is read once into dtNow, so the date and time parts of the stamp come from the
            ' same instant and cannot straddle midnight.
            Dim dtNow As DateTime = Now
            ' Builds the date formatted with gprop.DateFormat, then two spaces, then TimeSpan
            ' text; at 14:05:09.5 the time part is 14:05:09.5000000, and on a whole second it is
            ' 14:05:09 with no fraction.
            FnChangeColValues("evDateTime", Format(dtNow.Date, gprop.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim strXmlRtnVal() As String
            ' The call's result is treated as an array of at least two strings; a shorter array
            ' makes the index on the next lines throw. blnAllowOverride is passed along with the
            ' serialized DataSet.
            strXmlRtnVal = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' Element 1 of the reply is passed with dsFlds and StrDetXmlSchema to
            ' FuncGetXMLString, using StrRtnErrMsg, which is separate from the StrErrMsg used for
            ' the outgoing message.
            objXmlMsg.FuncGetXMLString(strXmlRtnVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, _
            StrDetXmlSchema)
            ' Assigning the function name does not return yet; FnExecuteTask still runs, and if it
            ' throws, this value is lost and the exception reaches the caller.
            FnExecuteValues = strXmlRtnVal(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Follows the same round trip as FnExecuteValues, but sends CtlName and EventName to
    ''' objOMan.FnCallFrmUIEvent instead of the override flag, and returns element 0 of the reply as
    ''' a String.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, gprop.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim strXmlRtnVal() As String
            strXmlRtnVal = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName)
            objXmlMsg.FuncGetXMLString(strXmlRtnVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, _
            StrDetXmlSchema)
            FnUIEventRtnFuncs = strXmlRtnVal(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Unlike the other two round trips, this one does not call FnAssignToDataset first, so dsFlds
    ''' is sent as it stands, with only evDateTime refreshed, to objOMan.FnInitPage. Element 0 of
    ''' the reply is returned, and element 1 is loaded back into dsFlds.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Try
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, gprop.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim strXmlRtnVal() As String
            strXmlRtnVal = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg))
            objXmlMsg.FuncGetXMLString(strXmlRtnVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, _
            StrDetXmlSchema)
            FnPageInitFuncs = strXmlRtnVal(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

End Class
