' Copies the first row of each of several tables in the page's dataset dsFlds into the page's text
' boxes, labels, hidden fields, check boxes and lists. FnRetriveFromDs handles the tables in a
' fixed order, and adds a blank row to any table that is empty so that Rows(0) can always be read.
' Each column value is passed through FnChkDBNull with a "String" or "Double" hint before it is
' assigned. When all tables are done, the whole dataset goes to FnGetOMTaskGroup. Both functions
' have no return type and no Return statement, so callers use them only for their effects on the
' page and dataset.
Imports System.Web
Imports TTUtils.CommFun
Imports Microsoft.Security.Application
Imports System.Web.UI
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Web.UI.WebControls
Imports CLRSAccess

Partial Public Class UL_LON_SecTDS
    Inherits System.Web.UI.Page


    '******************************* 
    'Purpose	    :Retrieving and setting the Values
    '*******************************
    Function FnRetriveFromDs()
        ' The Catch only rethrows, so any error reaches the caller unchanged. Examples are a
        ' missing table or column in dsFlds, or a list value with no match.
        Try
            Dim dRow As DataRow
            ' These four status fields come from FnRtnColValue by key name, not from any dataset
            ' row, so they are filled even when every table below is empty.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            '------------ Set Values into the LON_tInstEnt Table Start
            If dsFlds.Tables("LON_tInstEnt").Rows.Count <= 0 Then
                dRow = dsFlds.Tables("LON_tInstEnt").NewRow
                dsFlds.Tables("LON_tInstEnt").Rows.Add(dRow)
            End If
            ' Only the first row is shown; any later rows in LON_tInstEnt are ignored here.
            dRow = dsFlds.Tables("LON_tInstEnt").Rows(0)
            ' Columns come in pairs, one with a D prefix and one without, and each pair feeds a
            ' matching DTXT and TXT control. The same pattern repeats for product, account,
            ' customer, sector, designation and sanction fields.
            DTXTBrID.Text = FnChkDBNull(dRow("DBrID"), "String")
            TXTBrID.Text = FnChkDBNull(dRow("BrID"), "String")
            DLBLPrdID.Text = FnChkDBNull(dRow("DPrdID"), "String")
            LBLPrdID.Text = FnChkDBNull(dRow("PrdID"), "String")
            DTXTAcctID.Text = FnChkDBNull(dRow("DAcctID"), "String")
            TXTAcctid.Text = FnChkDBNull(dRow("AcctID"), "String")
            TXTAlterAcctID.Text = FnChkDBNull(dRow("AlterAcctID"), "String")
            ' Hidden fields keep the foreign keys, name parts and processing date on the page
            ' without showing them, so they go back with the next postback.
            HDNBrID_FK.Value = FnChkDBNull(dRow("BrID_FK"), "String")
            HDNPrdID_FK.Value = FnChkDBNull(dRow("PrdID_FK"), "String")
            HDNCusID_FK.Value = FnChkDBNull(dRow("CusID_FK"), "String")
            HDNOprBrID.Value = FnChkDBNull(dRow("OprBrID"), "String")
            HDNTenureYears.Value = FnChkDBNull(dRow("TenureYears"), "String")
            HDNTitle.Value = FnChkDBNull(dRow("Title"), "String")
            HDNInitial.Value = FnChkDBNull(dRow("Initial"), "String")
            HDNMemFName.Value = FnChkDBNull(dRow("MemFName"), "String")
            HDNMemMName.Value = FnChkDBNull(dRow("MemMName"), "String")
            HDNProcessingDt.Value = FnChkDBNull(dRow("ProcessingDt"), "String")
            DTXTCusBrID.Text = FnChkDBNull(dRow("DCusBrID"), "String")
            TXTCusBrID.Text = FnChkDBNull(dRow("CusBrID"), "String")
            DTXTCusID.Text = FnChkDBNull(dRow("DCusID"), "String")
            TXTCusID.Text = FnChkDBNull(dRow("CusID"), "String")
            LBLMemLName.Text = FnChkDBNull(dRow("MemLName"), "String")
            ' The flag column is passed as a string, and FnSetBlnValue decides the check box state
            ' from it.
            FnSetBlnValue(CHKAcctLevelAdd, FnChkDBNull(dRow("AcctLevelAdd"), "String"))
            TXTPurpofLn.Text = FnChkDBNull(dRow("PurpofLn"), "String")
            DTXTAppRegNo.Text = FnChkDBNull(dRow("DAppRegNo"), "String")
            TXTAppRegNo.Text = FnChkDBNull(dRow("AppRegNo"), "String")
            DTXTSectorCode.Text = FnChkDBNull(dRow("DSectorCode"), "String")
            TXTSectorCode.Text = FnChkDBNull(dRow("SectorCode"), "String")
            ' Amount, tenure and rate columns use the "Double" hint, while the dates use "String",
            ' so date text goes to the date controls in the form FnChkDBNull gives back.
            TTCAppliedAmt.Text = FnChkDBNull(dRow("AppliedAmt"), "Double")
            TTCTotEligibleAmt.Text = FnChkDBNull(dRow("TotEligibleAmt"), "Double")
            TTCSanctionAmt.Text = FnChkDBNull(dRow("SanctionAmt"), "Double")
            TTCLnAmt.Text = FnChkDBNull(dRow("LnAmt"), "Double")
            TTDSanctionDt.Text = FnChkDBNull(dRow("SanctionDt"), "String")
            TTDOpeningDt.Text = FnChkDBNull(dRow("OpeningDt"), "String")
            TTNTenureMonths.Text = FnChkDBNull(dRow("TenureMonths"), "Double")
            TTNTenureDays.Text = FnChkDBNull(dRow("TenureDays"), "Double")
            LBLExpiryDt.Text = FnChkDBNull(dRow("ExpiryDt"), "String")
            TTDValueDt.Text = FnChkDBNull(dRow("ValueDt"), "String")
            DTXTEmpDgnCd.Text = FnChkDBNull(dRow("DEmpDgnCd"), "String")
            TXTEmpDgnCd.Text = FnChkDBNull(dRow("EmpDgnCd"), "String")
            DTXTSanctionBy.Text = FnChkDBNull(dRow("DSanctionBy"), "String")
            TXTSanctionBy.Text = FnChkDBNull(dRow("SanctionBy"), "String")
            ' Each list is cleared before an item is marked, because a single-select list cannot
            ' have two selected items. FindByValue returns Nothing when no item has that value, so
            ' the stored value must match one of the list's item values.
            CBOSanctnAuth.ClearSelection()
            CBOSanctnAuth.Items.FindByValue(FnChkDBNull(dRow("SanctnAuth"), "String")).Selected = True
            TXTLSONO.Text = FnChkDBNull(dRow("LSONO"), "String")
            CBOCyID.ClearSelection()
            CBOCyID.Items.FindByValue(FnChkDBNull(dRow("CyID"), "String")).Selected = True
            CBOSplRateID.ClearSelection()
            CBOSplRateID.Items.FindByValue(FnChkDBNull(dRow("SplRateID"), "String")).Selected = True
            CBOIntVariance.ClearSelection()
            CBOIntVariance.Items.FindByValue(FnChkDBNull(dRow("IntVariance"), "String")).Selected = True
            TTNIntVarRate.Text = FnChkDBNull(dRow("IntVarRate"), "Double")
            TTNMoratoriumMonth.Text = FnChkDBNull(dRow("MoratoriumMonth"), "Double")
            TTNBalanceDays.Text = FnChkDBNull(dRow("BalanceDays"), "Double")
            TTDRepayStDt.Text = FnChkDBNull(dRow("RepayStDt"), "String")
            ' Remarks is the only column passed through objEncoder.Decode before it is shown. The
            ' other columns are assigned exactly as FnChkDBNull returns them.
            MULRemarks.Text = objEncoder.Decode(FnChkDBNull(dRow("Remarks"), "String"))
            ttsfplintamt.Text = FnChkDBNull(dRow("ttsfplintamt"), "String")
            TTSFSFDDT.Text = FnChkDBNull(dRow("TTSFSFDDT"), "String")
            ' This CBO control is set through Text, not through ClearSelection and FindByValue
            ' like the other CBO controls.
            CBOFSARFAESIINITD.Text = FnChkDBNull(dRow("CBOFSARFAESIINITD"), "String")
            TTDAOFNOTICEISSEDT.Text = FnChkDBNull(dRow("TTDAOFNOTICEISSEDT"), "String")
            TTDAOFPOSSIONDT.Text = FnChkDBNull(dRow("TTDAOFPOSSIONDT"), "String")
            TTDAOFSALEDT.Text = FnChkDBNull(dRow("TTDAOFSALEDT"), "String")
            ttsfVALOFPROPERTY.Text = FnChkDBNull(dRow("ttsfVALOFPROPERTY"), "String")
            CBOFMULFINANCE.ClearSelection()
            CBOFMULFINANCE.Items.FindByValue(FnChkDBNull(dRow("CBOFMULFINANCE"), "String")).Selected = True
            CBOFRAUD.ClearSelection()
            CBOFRAUD.Items.FindByValue(FnChkDBNull(dRow("CBOFRAUD"), "String")).Selected = True
            TxtLandline.Text = FnChkDBNull(dRow("Landline"), "String")
            TxtMobile.Text = FnChkDBNull(dRow("Mobile"), "String")
            TXTEmail.Text = FnChkDBNull(dRow("Email"), "String")
            TxtFax.Text = FnChkDBNull(dRow("FAX"), "String")
            TxtPAN.Text = FnChkDBNull(dRow("PAN"), "String")
            ' Clearing the reference marks the end of this table's block; each following block
            ' assigns dRow again before it is used.
            dRow = Nothing
            '------------ Set Values into the LON_tInstEnt Table End

            '------------ Set Values into the TBLCONTROL Table Start
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(dRow)
            End If
            ' TBLCONTROL carries the page's working values. These include instalment figures, deed
            ' and encumbrance dates, property location and security details, along with several
            ' hidden fields used elsewhere on the page.
            dRow = dsFlds.Tables("TBLCONTROL").Rows(0)
            LBLDefaulterList.Text = FnChkDBNull(dRow("DefaulterList"), "String")
            HDNAddressHdn.Value = FnChkDBNull(dRow("AddressHdn"), "String")
            ' HDNAcctCharge is filled here and then passed to FnSetToChkLst in the
            ' LON_tAcctCharges block. This block must therefore run before that one.
            HDNAcctCharge.Value = FnChkDBNull(dRow("AcctCharge"), "String")
            HDNHdnRepaySch.Value = FnChkDBNull(dRow("HdnRepaySch"), "String")
            HDNIntParam.Value = FnChkDBNull(dRow("IntParam"), "String")
            HDNBusnsDate.Value = FnChkDBNull(dRow("BusnsDate"), "String")
            HDNROI.Value = FnChkDBNull(dRow("ROI"), "String")
            HDNIntVarTmp.Value = FnChkDBNull(dRow("IntVarTmp"), "String")
            HDNIntVarTemp.Value = FnChkDBNull(dRow("IntVarTemp"), "String")
            HDNRepayTemp.Value = FnChkDBNull(dRow("RepayTemp"), "String")
            HDNMnuID.Value = FnChkDBNull(dRow("MnuID"), "String")
            HDNScrMVal.Value = FnChkDBNull(dRow("ScrMVal"), "String")
            HDNAddressRdOnly.Value = FnChkDBNull(dRow("AddressRdOnly"), "String")
            HDNGroupID.Value = FnChkDBNull(dRow("GroupID"), "String")
            LBLInstallmentAmount.Text = FnChkDBNull(dRow("InstallmentAmount"), "String")
            LBLFirstMonInst.Text = FnChkDBNull(dRow("FirstMonInst"), "String")
            LBLRestMonthInst.Text = FnChkDBNull(dRow("RestMonthInst"), "String")
            TTDDODeedDt.Text = FnChkDBNull(dRow("DODeedDt"), "String")
            TTDDOCDt.Text = FnChkDBNull(dRow("DOCDt"), "String")
            TTDDOMDt.Text = FnChkDBNull(dRow("DOMDt"), "String")
            TTDEcumFrmDt.Text = FnChkDBNull(dRow("EcumFrmDt"), "String")
            TTDEcumToDt.Text = FnChkDBNull(dRow("EcumToDt"), "String")
            TTDFurEcumFrmDt.Text = FnChkDBNull(dRow("FurEcumFrmDt"), "String")
            TTDFurEcumToDt.Text = FnChkDBNull(dRow("FurEcumToDt"), "String")
            TXTPincode.Text = FnChkDBNull(dRow("Pincode"), "String")
            TXTDocType.Text = FnChkDBNull(dRow("DocType"), "String")
            TXTSubReg.Text = FnChkDBNull(dRow("SubReg"), "String")
            TTNDocNum.Text = FnChkDBNull(dRow("DocNum"), "String")
            CBOMortBy.ClearSelection()
            ' Same rule as the other lists: the MortBy value must exist among CBOMortBy's items.
            CBOMortBy.Items.FindByValue(FnChkDBNull(dRow("MortBy"), "String")).Selected = True
            TXTDistrict.Text = FnChkDBNull(dRow("District"), "String")
            TXTTaluka.Text = FnChkDBNull(dRow("Taluka"), "String")
            TXTSecId.Text = FnChkDBNull(dRow("SecId"), "String")
            TXTPropId.Text = FnChkDBNull(dRow("PropId"), "String")
            TXTSecVal.Text = FnChkDBNull(dRow("SecVal"), "String")
            dRow = Nothing
            '------------ Set Values into the TBLCONTROL Table End

            '------------ Set Values into the CUS_tCusMst Table Start
            If dsFlds.Tables("CUS_tCusMst").Rows.Count <= 0 Then
                dRow = dsFlds.Tables("CUS_tCusMst").NewRow
                dsFlds.Tables("CUS_tCusMst").Rows.Add(dRow)
            End If
            ' Only the father or husband name parts, member ID, surname type, date of birth and
            ' repatriation flag are taken from the customer master row.
            dRow = dsFlds.Tables("CUS_tCusMst").Rows(0)
            HDNMemFatHusFName.Value = FnChkDBNull(dRow("MemFatHusFName"), "String")
            HDNMemFatHusMName.Value = FnChkDBNull(dRow("MemFatHusMName"), "String")
            LBLMemId.Text = FnChkDBNull(dRow("MemId"), "String")
            LBLSurType.Text = FnChkDBNull(dRow("SurType"), "String")
            LBLMemFatHusLName.Text = FnChkDBNull(dRow("MemFatHusLName"), "String")
            LBLDOB.Text = FnChkDBNull(dRow("DOB"), "String")
            FnSetBlnValue(CHKWhetherRepatriate, FnChkDBNull(dRow("WhetherRepatriate"), "String"))
            dRow = Nothing
            '------------ Set Values into the CUS_tCusMst Table End

            '------------ Set Values into the SAM_tAddDetl Table Start
            If dsFlds.Tables("SAM_tAddDetl").Rows.Count <= 0 Then
                dRow = dsFlds.Tables("SAM_tAddDetl").NewRow
                dsFlds.Tables("SAM_tAddDetl").Rows.Add(dRow)
            End If
            ' No control reads from SAM_tAddDetl here. The block only ensures the table holds at
            ' least one row for later use of the dataset.
            dRow = dsFlds.Tables("SAM_tAddDetl").Rows(0)
            dRow = Nothing
            '------------ Set Values into the SAM_tAddDetl Table End

            '------------ Set Values into the LON_tAcctCharges Table Start
            If dsFlds.Tables("LON_tAcctCharges").Rows.Count <= 0 Then
                dRow = dsFlds.Tables("LON_tAcctCharges").NewRow
                dsFlds.Tables("LON_tAcctCharges").Rows.Add(dRow)
            End If
            dRow = dsFlds.Tables("LON_tAcctCharges").Rows(0)
            ' FnSetToChkLst gets the stored ChargeId together with the check box list and the
            ' hidden field set from TBLCONTROL. That makes this call depend on the earlier block
            ' having run.
            FnSetToChkLst(CKLChargeId, FnChkDBNull(dRow("ChargeId"), "String"), HDNAcctCharge)
            dRow = Nothing
            '------------ Set Values into the LON_tAcctCharges Table End

            '------------ Set Values into the TBLCONTROLDEF Table Start
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                dRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dRow)
            End If
            ' TBLCONTROLDEF supplies page-level settings kept in hidden fields, such as a key, a
            ' URL, a branch-change flag and a disable-all flag.
            dRow = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            HDN_HDU_PK_ID.Value = FnChkDBNull(dRow("HDU_PK_ID"), "String")
            HDN_URL.Value = FnChkDBNull(dRow("URL"), "String")
            HdnDynTlBrChange.Value = FnChkDBNull(dRow("DynTlBrChange"), "String")
            HDNDisableAll.Value = FnChkDBNull(dRow("DisableAll"), "String")
            dRow = Nothing
            '------------ Set Values into the TBLCONTROLDEF Table End

            '-------- BLOCK PROCESS CODE START 
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then dRow = dsFlds.Tables("TBLOMTASK").NewRow : dsFlds.Tables("TBLOMTASK").Rows.Add(dRow) 'THIS BLOCK OF CODING WILL RETAIN 
            ' FnGetOMTaskGroup receives the whole dataset after every table, TBLOMTASK included,
            ' has at least one row.
            FnGetOMTaskGroup(dsFlds) ' VALUES GIVEN DESPITE THE DATA FROM THE PROCESS 
            '-------- BLOCK PROCESS CODE END 

        Catch
            ' A bare Throw keeps the original stack trace, unlike Throw with the caught exception.
            Throw
        End Try
    End Function

    '******************************* 
    'Purpose	    :Clears the values assigned 
    '******************************* 
    Function FnClearParentFrmCtls()
        Try
        Catch
            Throw
        End Try
    End Function


End Class
