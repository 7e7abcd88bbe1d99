' Moves one jewel loan record between the page's data set dsFlds and the form controls, and clears
' those controls again. FnRetriveFromDs reads the first row of each table in dsFlds into text
' boxes, labels, hidden fields, list selections and the jewel detail grid. Before reading a table
' it adds a blank row if the table is empty. It then calls FnGetOMTaskGroup and FnGridEnable last.
' FnClearCtls and FnClearKeyCtls split the reset between the non-key fields and the account ID
' fields, so a caller can clear one set and keep the other.
Imports System.Web
Imports System.Web.Services

Imports System.Data.SqlClient
Imports System.Data
Imports System.Xml.Serialization

Imports System.Web.UI.WebControls.WebControl
Imports System.Web.UI.WebControls

Imports TTSharedWebFunctions.SharedWebFns
Imports TTConstants.Constants
Imports TTDataAccess
Imports TTDateWeb.clsDates

Imports DAL_LOANS.LoansDB
Imports OM_LOANS.LoansOM

Partial Public Class UL_JewelLoan_Add
    Inherits System.Web.UI.Page



    '******************************************************************************************
    'Method Name        :   FnRetriveFromDs
    'Inputs             :   None
    'Purpose            :   This function will used to fill the dataset or the data controls with the values which are LOADED from the table or other sources from database.
    'Arguments          :   None 
    'Return type        :   None                                                                                       
    '*******************************************************************************************
    Function FnRetriveFromDs()
        Try
            ' The four status labels come from FnRtnColValue by column name rather than from a
            ' dsFlds row, so they are filled even when every table below is empty.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")
            Dim drTab As DataRow
            Dim drInsRw As DataRow
            Dim drAddDetl As DataRow
            Dim drJLRate As DataRow
            Dim drCusMst As DataRow
            Dim drJLDetl As DataRow
            Dim drACHD As DataRow
            Dim drCTL As DataRow
            Dim drCTLD As DataRow

            ' An empty table gets one new row so that Rows(0) below always exists; the controls
            ' then show whatever that new row holds instead of the read failing.
            If dsFlds.Tables("LON_tInstEnt").Rows.Count <= 0 Then
                drTab = dsFlds.Tables("LON_tInstEnt").NewRow()
                dsFlds.Tables("LON_tInstEnt").Rows.Add(drTab)
            End If

            ' Only the first row is read; any further rows in LON_tInstEnt are ignored by this
            ' method.
            drInsRw = dsFlds.Tables("LON_tInstEnt").Rows(0)

            ' Each field passes through FnChkDBNull with the name of the type it is read as, so
            ' database nulls in the row are handled there before reaching a control.
            DTXTBrID.Text = FnChkDBNull(drInsRw("DBrID"), "String")
            TXTBrID.Text = FnChkDBNull(drInsRw("BrID"), "String")
            DLBLPrdID.Text = FnChkDBNull(drInsRw("DPrdID"), "String")
            LBLPrdID.Text = FnChkDBNull(drInsRw("PrdID"), "String")
            DTXTAcctID.Text = FnChkDBNull(drInsRw("DAcctID"), "String")
            TXTAcctID.Text = FnChkDBNull(drInsRw("AcctID"), "String")
            TXTAlterAcctID.Text = FnChkDBNull(drInsRw("AlterAcctID"), "String")
            HDNBrID_FK.Value = FnChkDBNull(drInsRw("BrID_FK"), "String")
            HDNPrdID_FK.Value = FnChkDBNull(drInsRw("PrdID_FK"), "String")
            HDNCusID_FK.Value = FnChkDBNull(drInsRw("CusID_FK"), "String")
            HDNOprBrID.Value = FnChkDBNull(drInsRw("OprBrID"), "String")
            HDNTenureYears.Value = FnChkDBNull(drInsRw("TenureYears"), "String")
            HDNTitle.Value = FnChkDBNull(drInsRw("Title"), "String")
            HDNInitial.Value = FnChkDBNull(drInsRw("Initial"), "String")
            HDNMemFName.Value = FnChkDBNull(drInsRw("MemFName"), "String")
            HDNMemMName.Value = FnChkDBNull(drInsRw("MemMName"), "String")
            HDNTotNoOfJLItems.Value = FnChkDBNull(drInsRw("TotNoOfJLItems"), "String")
            HDNAppliedAmt.Value = FnChkDBNull(drInsRw("AppliedAmt"), "String")
            HDNValueDt.Value = FnChkDBNull(drInsRw("ValueDt"), "String")
            HDNProcessingDt.Value = FnChkDBNull(drInsRw("ProcessingDt"), "String")
            DTXTCusBrID.Text = FnChkDBNull(drInsRw("DCusBrID"), "String")
            TXTCusBrID.Text = FnChkDBNull(drInsRw("CusBrID"), "String")
            DTXTCusID.Text = FnChkDBNull(drInsRw("DCusID"), "String")
            TXTCusID.Text = FnChkDBNull(drInsRw("CusID"), "String")
            LBLMemLName.Text = FnChkDBNull(drInsRw("MemLName"), "String")
            ' Check boxes are set through FnSetBlnValue from the string form of the column rather
            ' than by assigning Checked directly.
            FnSetBlnValue(CHKAcctLevelAdd, FnChkDBNull(drInsRw("AcctLevelAdd"), "String"))
            ' ClearSelection must come first, because an ASP.NET drop-down list throws when more
            ' than one item is marked Selected.
            CBOJLOptionChg.ClearSelection()
            ' FindByValue returns Nothing when no item has the stored value, so setting Selected
            ' then throws; the stored JLOptionChg must match an item already bound to the list.
            CBOJLOptionChg.Items.FindByValue(FnChkDBNull(drInsRw("JLOptionChg"), "String")).Selected = True
            ' Numeric entry boxes read their columns as "Double", while the derived totals below
            ' are read as "String".
            TTNTotGrWt.Text = FnChkDBNull(drInsRw("TotGrWt"), "Double")
            TTNTotIgnoreWt.Text = FnChkDBNull(drInsRw("TotIgnoreWt"), "Double")
            LBLTotNetWt.Text = FnChkDBNull(drInsRw("TotNetWt"), "String")
            LBLTotJLValue.Text = FnChkDBNull(drInsRw("TotJLValue"), "String")
            LBLTotEligibleAmt.Text = FnChkDBNull(drInsRw("TotEligibleAmt"), "String")
            TXTPurpofLn.Text = FnChkDBNull(drInsRw("PurpofLn"), "String")
            DTXTSectorCode.Text = FnChkDBNull(drInsRw("DSectorCode"), "String")
            TXTSectorCode.Text = FnChkDBNull(drInsRw("SectorCode"), "String")
            TTCSanctionAmt.Text = FnChkDBNull(drInsRw("SanctionAmt"), "Double")
            TTCLnAmt.Text = FnChkDBNull(drInsRw("LnAmt"), "Double")
            TTDSanctionDt.Text = FnChkDBNull(drInsRw("SanctionDt"), "String")
            TTDOpeningDt.Text = FnChkDBNull(drInsRw("OpeningDt"), "String")
            TTNTenureMonths.Text = FnChkDBNull(drInsRw("TenureMonths"), "Double")
            HDNTenureDays.Value = FnChkDBNull(drInsRw("TenureDays"), "String")
            LBLExpiryDt.Text = FnChkDBNull(drInsRw("ExpiryDt"), "String")
            CBOCyID.ClearSelection()
            CBOCyID.Items.FindByValue(FnChkDBNull(drInsRw("CyID"), "String")).Selected = True
            CBOSplRateID.ClearSelection()
            CBOSplRateID.Items.FindByValue(FnChkDBNull(drInsRw("SplRateID"), "String")).Selected = True
            CBOIntVariance.ClearSelection()
            CBOIntVariance.Items.FindByValue(FnChkDBNull(drInsRw("IntVariance"), "String")).Selected = True
            TTNIntVarRate.Text = FnChkDBNull(drInsRw("IntVarRate"), "Double")
            ' Remarks are stored encoded and pass through objEncoder.Decode before display;
            ' FnClearCtls uses the same call for its empty value.
            MULRemarks.Text = objEncoder.Decode(FnChkDBNull(drInsRw("Remarks"), "String"))
            ' Releasing the row reference only drops the local variable; the row stays in dsFlds.
            drInsRw = Nothing

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                drTab = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(drTab)
            End If

            ' TBLCONTROL holds page state rather than loan columns, including the serialized grid
            ' and the values behind several hidden fields.
            drCTL = dsFlds.Tables("TBLCONTROL").Rows(0)
            TXTNewAccountID.Text = FnChkDBNull(drCTL("NewAccountID"), "String")
            LBLDefaulterList.Text = FnChkDBNull(drCTL("DefaulterList"), "String")
            HDNAddressHdn.Value = FnChkDBNull(drCTL("AddressHdn"), "String")
            ' HDNAcctCharge must be set here, before FnSetToChkLst later receives it along with
            ' the charge list.
            HDNAcctCharge.Value = FnChkDBNull(drCTL("AcctCharge"), "String")
            HDNIntParam.Value = FnChkDBNull(drCTL("IntParam"), "String")
            HDNBusnsDate.Value = FnChkDBNull(drCTL("BusnsDate"), "String")
            HDNROI.Value = FnChkDBNull(drCTL("ROI"), "String")
            HDNIntVarTmp.Value = FnChkDBNull(drCTL("IntVarTmp"), "String")
            HDNIntVarTemp.Value = FnChkDBNull(drCTL("IntVarTemp"), "String")
            HDNMnuID.Value = FnChkDBNull(drCTL("MnuID"), "String")
            HDNScrMVal.Value = FnChkDBNull(drCTL("ScrMVal"), "String")
            HDNAddressRdOnly.Value = FnChkDBNull(drCTL("AddressRdOnly"), "String")
            ' The jewel detail grid is restored from stored XML for its rows and totals, the list
            ' of deleted rows and a record count; FnGridEnable at the end runs only after all four
            ' are in place.
            GRDJLDetlGrid.GetGridXml = FnChkDBNull(drCTL("JLDetlGrid_GrdXml"), "String")
            GRDJLDetlGrid.GetTotXml = FnChkDBNull(drCTL("JLDetlGrid_TotXml"), "String")
            GRDJLDetlGrid.GetDelRows = FnChkDBNull(drCTL("JLDetlGrid_DelRows"), "String")
            ' The record count is the one grid value read as "Int32".
            GRDJLDetlGrid.GetRecCnt = FnChkDBNull(drCTL("JLDetlGrid_GridRecCnt"), "Int32")
            LBLAppraiserFee.Text = FnChkDBNull(drCTL("AppraiserFee"), "String")
            drCTL = Nothing

            If dsFlds.Tables("LON_tJLRate").Rows.Count <= 0 Then
                drTab = dsFlds.Tables("LON_tJLRate").NewRow()
                dsFlds.Tables("LON_tJLRate").Rows.Add(drTab)
            End If

            ' Only the market rate and ignore percentage are taken from the rate table, into
            ' hidden fields.
            drJLRate = dsFlds.Tables("LON_tJLRate").Rows(0)
            HDNJLMrktRate.Value = FnChkDBNull(drJLRate("JLMrktRate"), "String")
            HDNIgnorePer.Value = FnChkDBNull(drJLRate("IgnorePer"), "String")
            drJLRate = Nothing

            If dsFlds.Tables("CUS_tCusMst").Rows.Count <= 0 Then
                drTab = dsFlds.Tables("CUS_tCusMst").NewRow()
                dsFlds.Tables("CUS_tCusMst").Rows.Add(drTab)
            End If

            ' Customer master fields fill the member labels and the repatriate check box; the
            ' member's own first and middle names came from LON_tInstEnt above.
            drCusMst = dsFlds.Tables("CUS_tCusMst").Rows(0)
            HDNMemFatHusFName.Value = FnChkDBNull(drCusMst("MemFatHusFName"), "String")
            HDNMemFatHusMName.Value = FnChkDBNull(drCusMst("MemFatHusMName"), "String")
            LBLMemId.Text = FnChkDBNull(drCusMst("MemId"), "String")
            LBLSurType.Text = FnChkDBNull(drCusMst("SurType"), "String")
            LBLMemFatHusLName.Text = FnChkDBNull(drCusMst("MemFatHusLName"), "String")
            FnSetBlnValue(CHKWhetherRepatriate, FnChkDBNull(drCusMst("WhetherRepatriate"), "String"))
            drCusMst = Nothing

            If dsFlds.Tables("LON_tJLDetl").Rows.Count <= 0 Then
                drTab = dsFlds.Tables("LON_tJLDetl").NewRow()
                dsFlds.Tables("LON_tJLDetl").Rows.Add(drTab)
            End If

            ' Only the first jewel detail row feeds the single item entry controls; the full list
            ' of items reaches the page through the grid XML instead.
            drJLDetl = dsFlds.Tables("LON_tJLDetl").Rows(0)
            HDNColl_ID.Value = FnChkDBNull(drJLDetl("Coll_ID"), "String")
            HDNSeqNo.Value = FnChkDBNull(drJLDetl("SeqNo"), "String")
            CBOJewelType.ClearSelection()
            ' The same matching rule as CBOJLOptionChg applies: the stored JewelType must exist
            ' among the list items.
            CBOJewelType.Items.FindByValue(FnChkDBNull(drJLDetl("JewelType"), "String")).Selected = True
            MULPartiOfJewels.Text = objEncoder.Decode(FnChkDBNull(drJLDetl("PartiOfJewels"), "String"))
            TTNNoOfItems.Text = FnChkDBNull(drJLDetl("NoOfItems"), "Double")
            TTNGrWt.Text = FnChkDBNull(drJLDetl("GrWt"), "Double")
            TTNIgnoreWt.Text = FnChkDBNull(drJLDetl("IgnoreWt"), "Double")
            LBLNetWt.Text = FnChkDBNull(drJLDetl("NetWt"), "String")
            LBLJLValue.Text = FnChkDBNull(drJLDetl("JLValue"), "String")
            LBLEligibleAmt.Text = FnChkDBNull(drJLDetl("EligibleAmt"), "String")
            drJLDetl = Nothing

            ' SAM_tAddDetl is given a row if empty, so later code that reads Rows(0) of this table
            ' finds one.
            If dsFlds.Tables("SAM_tAddDetl").Rows.Count <= 0 Then
                drTab = dsFlds.Tables("SAM_tAddDetl").NewRow()
                dsFlds.Tables("SAM_tAddDetl").Rows.Add(drTab)
            End If

            drAddDetl = dsFlds.Tables("SAM_tAddDetl").Rows(0)
            drAddDetl = Nothing

            If dsFlds.Tables("LON_tAcctCharges").Rows.Count <= 0 Then
                drTab = dsFlds.Tables("LON_tAcctCharges").NewRow()
                dsFlds.Tables("LON_tAcctCharges").Rows.Add(drTab)
            End If

            drACHD = dsFlds.Tables("LON_tAcctCharges").Rows(0)
            ' The charge check list is set from the ChargeId column together with HDNAcctCharge,
            ' which was filled from TBLCONTROL earlier in this method.
            FnSetToChkLst(CKLChargeId, FnChkDBNull(drACHD("ChargeId"), "String"), HDNAcctCharge)
            drACHD = Nothing

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                drTab = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drTab)
            End If

            ' TBLCONTROLDEF supplies the hidden fields for the page key, URL, branch change flag
            ' and disable-all flag.
            drCTLD = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            HDN_HDU_PK_ID.Value = FnChkDBNull(drCTLD("HDU_PK_ID"), "String")
            HDN_URL.Value = FnChkDBNull(drCTLD("URL"), "String")
            HdnDynTlBrChange.Value = FnChkDBNull(drCTLD("DynTlBrChange"), "String")
            HDNDisableAll.Value = FnChkDBNull(drCTLD("DisableAll"), "String")
            drCTLD = Nothing

            ' TBLOMTASK is given a row before FnGetOMTaskGroup receives the whole data set, so
            ' that call can rely on Rows(0) existing.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                drTab = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(drTab)
            End If

            FnGetOMTaskGroup(dsFlds)

            ' Grid enabling runs last, after the grid XML and every hidden flag have been loaded.
            FnGridEnable()
        Catch
            ' A bare Throw rethrows the original exception with its stack trace, so any failure in
            ' the loads above reaches the caller unchanged.
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Declared without an As clause, so it returns Object; nothing is assigned, so callers receive
    ''' Nothing.
    ''' </summary>
    Function FnClearParentFrmCtls()
        Try


        Catch
            ' The empty Try leaves nothing to catch, and the rethrow keeps the same shape as the
            ' other clear routines.
            Throw
        End Try
    End Function

    '******************************************************************************************
    'Method Name        :   FnClearCtls
    'Inputs             :   None
    'Purpose            :   This function will be used to clear all the non-KEY controls which are related to the this page.
    'Arguments          :   None 
    'Return type        :   None                                                                                       
    '******************************************************************************************
    Function FnClearCtls()
        Try
            ' Clears every non-key field loaded by FnRetriveFromDs except the branch and product
            ' controls, and leaves the account ID controls for FnClearKeyCtls.
            TXTAlterAcctID.Text = ""
            LBLDefaulterList.Text = ""
            HDNAddressHdn.Value = ""
            HDNBrID_FK.Value = ""
            HDNPrdID_FK.Value = ""
            HDNCusID_FK.Value = ""
            HDNAcctCharge.Value = ""
            ' HDNParamValue, HDNParam and HDNTag are cleared here although FnRetriveFromDs never
            ' loads them.
            HDNParamValue.Value = ""
            HDNParam.Value = ""
            HDNTag.Value = ""
            HDNIntParam.Value = ""
            HDNTenureYears.Value = ""
            HDNROI.Value = ""
            HDNIntVarTmp.Value = ""
            HDNIntVarTemp.Value = ""
            HDNMnuID.Value = ""
            HDNScrMVal.Value = ""
            HDNAddressRdOnly.Value = ""
            HDNTitle.Value = ""
            HDNInitial.Value = ""
            HDNMemFName.Value = ""
            HDNMemMName.Value = ""
            HDNMemFatHusFName.Value = ""
            HDNMemFatHusMName.Value = ""
            HDNTotNoOfJLItems.Value = ""
            HDNAppliedAmt.Value = ""
            HDNColl_ID.Value = ""
            HDNSeqNo.Value = ""

            ' Both customer ID boxes are cleared together with the member labels they relate to.
            DTXTCusID.Text = ""
            TXTCusID.Text = ""
            LBLMemId.Text = ""
            LBLMemLName.Text = ""
            LBLSurType.Text = ""
            LBLMemFatHusLName.Text = ""
            FnSetBlnValue(CHKWhetherRepatriate, False)
            FnSetBlnValue(CHKAcctLevelAdd, False)
            ' ClearGrid resets the jewel detail grid; the single item entry controls below are
            ' cleared separately.
            GRDJLDetlGrid.ClearGrid()
            CBOJewelType.ClearSelection()
            ' The empty value passes through objEncoder.Decode, matching how remarks and jewel
            ' particulars are loaded.
            MULPartiOfJewels.Text = objEncoder.Decode("")
            TTNNoOfItems.Text = ""
            TTNGrWt.Text = ""
            TTNIgnoreWt.Text = ""
            LBLNetWt.Text = ""
            LBLJLValue.Text = ""
            LBLEligibleAmt.Text = ""

            ' Totals are blanked to empty strings rather than zero, so they show no value until
            ' they are filled again.
            TTNTotGrWt.Text = ""
            TTNTotIgnoreWt.Text = ""
            LBLTotNetWt.Text = ""
            LBLTotJLValue.Text = ""
            LBLTotEligibleAmt.Text = ""

            TXTPurpofLn.Text = ""
            DTXTSectorCode.Text = ""
            TXTSectorCode.Text = ""
            TTCSanctionAmt.Text = ""
            LBLAppraiserFee.Text = ""

            TTCLnAmt.Text = ""
            TTDSanctionDt.Text = ""
            TTDOpeningDt.Text = ""
            HDNValueDt.Value = ""
            HDNProcessingDt.Value = ""
            TTNTenureMonths.Text = ""
            HDNTenureDays.Value = ""
            LBLExpiryDt.Text = ""
            ' ClearSelection leaves these lists with no item marked; FnRetriveFromDs selects one
            ' again by value on the next load.
            CBOJLOptionChg.ClearSelection()
            CBOCyID.ClearSelection()
            CBOSplRateID.ClearSelection()
            ' The charge check list is cleared here, and its companion HDNAcctCharge was already
            ' cleared above.
            CKLChargeId.ClearSelection()
            CBOIntVariance.ClearSelection()
            TTNIntVarRate.Text = ""

            MULRemarks.Text = objEncoder.Decode("")


            ' The TBLCONTROLDEF hidden fields are cleared too, so the page key, URL and disable
            ' flag do not carry over to the next record.
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""

        Catch
            ' Any exception from a control assignment is rethrown unchanged.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same shape as FnClearParentFrmCtls: an empty Try whose only handler rethrows, returning
    ''' Nothing as an Object.
    ''' </summary>
    Function FnClearParentFrmKeyCtls()
        Try

        Catch
            Throw
        End Try

    End Function


    '******************************************************************************************
    'Method Name        :   FnClearKeyCtls
    'Inputs             :   None
    'Purpose            :   This function will be used to clear all the KEY controls which are related to the this page.
    'Arguments          :   None 
    'Return type        :   None                                                                                       
    '******************************************************************************************

    Function FnClearKeyCtls()
        ' Only the two account ID boxes and the new account ID are treated as key fields, so this
        ' method and FnClearCtls together cover different parts of the form.
        Try
            DTXTAcctID.Text = ""
            TXTAcctID.Text = ""
            TXTNewAccountID.Text = ""

        Catch
            Throw
        End Try
    End Function

End Class
