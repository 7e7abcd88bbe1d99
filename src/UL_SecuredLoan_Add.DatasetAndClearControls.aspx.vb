' Fills the loan-entry page's controls from the DataSet dsFlds, one table at a time. For each
' table it reads, it first adds a blank row if the table is empty. It then copies columns of row 0
' into text boxes, labels, hidden fields, check boxes and list selections, passing every value
' through FnChkDBNull with a type name. Hidden fields take the values the page keeps but does not
' display. The dataset, which by then holds a row in TBLOMTASK, is last handed to
' FnGetOMTaskGroup. The second routine has an empty body.
Imports System.Data
Imports System.Data.SqlClient
Imports ProcBs_TM
Imports ProcBs
Imports System.Web.UI.WebControls
Imports BsDataSet_TM
Imports System.Transactions
Imports LegalLoan
Imports TagAdmin


Partial Class UL_SecuredLoan_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Must run only after dsFlds holds every table named below; DataTableCollection returns
    ''' Nothing for an unknown name, so a missing table fails with a NullReferenceException at its
    ''' first use. Declared without a return type and with no Return, it yields Nothing to its
    ''' caller.
    ''' </summary>
    Function FnRetriveFromDs()
        ' The Catch only rethrows with the original stack trace, so any failure part-way leaves
        ' the earlier controls already filled and the later ones untouched.
        Try

            ' These status spans are filled through FnRtnColValue with "ev"-prefixed keys rather
            ' than from a dataset row, so they are set even if a later table is missing.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            ' dr and NewRow only carry placeholder rows added to empty tables; neither is read
            ' afterwards.
            Dim dr, NewRow As DataRow

            ' An empty table gets a blank row so that Rows(0) below cannot throw; a new row holds
            ' each column's default value, or DBNull where none is set. The row stays in dsFlds,
            ' so code reading the dataset later sees one row instead of none.
            If dsFlds.Tables("LON_tInstEnt").Rows.Count <= 0 Then
                dr = dsFlds.Tables("LON_tInstEnt").NewRow()
                dsFlds.Tables("LON_tInstEnt").Rows.Add(dr)
            End If
            ' Only the first row is used; any further rows in LON_tInstEnt are ignored here.
            With dsFlds.Tables("LON_tInstEnt").Rows(0)


                ' Columns come in pairs: the D-prefixed column goes to the DTXT or DLBL control
                ' and the plain column to its TXT or LBL partner.
                DTXTBrID.Text = FnChkDBNull(.Item("DBrID"), "String")
                TXTBrID.Text = FnChkDBNull(.Item("BrID"), "String")
                DLBLPrdID.Text = FnChkDBNull(.Item("DPrdID"), "String")
                LBLPrdID.Text = FnChkDBNull(.Item("PrdID"), "String")
                DTXTAcctID.Text = FnChkDBNull(.Item("DAcctID"), "String")
                TXTAcctID.Text = FnChkDBNull(.Item("AcctID"), "String")
                TXTAlterAcctID.Text = FnChkDBNull(.Item("AlterAcctID"), "String")
                ' Foreign keys and name parts go to hidden fields, so they post back with the form
                ' without being shown.
                HDNBrID_FK.Value = FnChkDBNull(.Item("BrID_FK"), "String")
                HDNPrdID_FK.Value = FnChkDBNull(.Item("PrdID_FK"), "String")
                HDNCusID_FK.Value = FnChkDBNull(.Item("CusID_FK"), "String")
                HDNOprBrID.Value = FnChkDBNull(.Item("OprBrID"), "String")
                HDNTenureYears.Value = FnChkDBNull(.Item("TenureYears"), "String")
                HDNTitle.Value = FnChkDBNull(.Item("Title"), "String")
                HDNInitial.Value = FnChkDBNull(.Item("Initial"), "String")
                HDNMemFName.Value = FnChkDBNull(.Item("MemFName"), "String")
                HDNMemMName.Value = FnChkDBNull(.Item("MemMName"), "String")
                HDNProcessingDt.Value = FnChkDBNull(.Item("ProcessingDt"), "String")
                DTXTCusBrID.Text = FnChkDBNull(.Item("DCusBrID"), "String")
                TXTCusBrID.Text = FnChkDBNull(.Item("CusBrID"), "String")
                DTXTCusID.Text = FnChkDBNull(.Item("DCusID"), "String")
                TXTCusID.Text = FnChkDBNull(.Item("CusID"), "String")
                LBLMemLName.Text = FnChkDBNull(.Item("MemLName"), "String")
                ' Check boxes are set through FnSetBlnValue from the column's string form rather
                ' than assigned directly.
                FnSetBlnValue(CHKAcctLevelAdd, FnChkDBNull(.Item("AcctLevelAdd"), "String"))
                TXTPurpofLn.Text = FnChkDBNull(.Item("PurpofLn"), "String")
                DTXTAppRegNo.Text = FnChkDBNull(.Item("DAppRegNo"), "String")
                TXTAppRegNo.Text = FnChkDBNull(.Item("AppRegNo"), "String")
                DTXTSectorCode.Text = FnChkDBNull(.Item("DSectorCode"), "String")
                TXTSectorCode.Text = FnChkDBNull(.Item("SectorCode"), "String")
                ' Amounts and tenure counts pass the "Double" type name to FnChkDBNull; the date
                ' columns pass "String".
                TTCAppliedAmt.Text = FnChkDBNull(.Item("AppliedAmt"), "Double")
                TTCTotEligibleAmt.Text = FnChkDBNull(.Item("TotEligibleAmt"), "Double")
                TTCSanctionAmt.Text = FnChkDBNull(.Item("SanctionAmt"), "Double")
                TTCLnAmt.Text = FnChkDBNull(.Item("LnAmt"), "Double")
                TTDSanctionDt.Text = FnChkDBNull(.Item("SanctionDt"), "String")
                TTDOpeningDt.Text = FnChkDBNull(.Item("OpeningDt"), "String")
                TTNTenureMonths.Text = FnChkDBNull(.Item("TenureMonths"), "Double")
                TTNTenureDays.Text = FnChkDBNull(.Item("TenureDays"), "Double")
                LBLExpiryDt.Text = FnChkDBNull(.Item("ExpiryDt"), "String")
                TTDValueDt.Text = FnChkDBNull(.Item("ValueDt"), "String")
                DTXTEmpDgnCd.Text = FnChkDBNull(.Item("DEmpDgnCd"), "String")
                TXTEmpDgnCd.Text = FnChkDBNull(.Item("EmpDgnCd"), "String")
                DTXTSanctionBy.Text = FnChkDBNull(.Item("DSanctionBy"), "String")
                TXTSanctionBy.Text = FnChkDBNull(.Item("SanctionBy"), "String")
                ' ClearSelection runs first so that only the matched item ends up selected.
                ' FindByValue returns Nothing when no item has the stored value, so that value
                ' must already be one of the list's item values. The same pattern repeats for
                ' every CBO list below that uses FindByValue.
                CBOSanctnAuth.ClearSelection()
                CBOSanctnAuth.Items.FindByValue(FnChkDBNull(.Item("SanctnAuth"), "String")).Selected = True
                TXTLSONO.Text = FnChkDBNull(.Item("LSONO"), "String")
                CBOCyID.ClearSelection()
                CBOCyID.Items.FindByValue(FnChkDBNull(.Item("CyID"), "String")).Selected = True
                CBOSplRateID.ClearSelection()
                CBOSplRateID.Items.FindByValue(FnChkDBNull(.Item("SplRateID"), "String")).Selected = True
                CBOIntVariance.ClearSelection()
                CBOIntVariance.Items.FindByValue(FnChkDBNull(.Item("IntVariance"), "String")).Selected = True
                TTNIntVarRate.Text = FnChkDBNull(.Item("IntVarRate"), "Double")
                TTNMoratoriumMonth.Text = FnChkDBNull(.Item("MoratoriumMonth"), "Double")
                TTNBalanceDays.Text = FnChkDBNull(.Item("BalanceDays"), "Double")
                TTDRepayStDt.Text = FnChkDBNull(.Item("RepayStDt"), "String")
                ' Remarks are run through objEncoder.Decode before display, unlike every other
                ' column.
                MULRemarks.Text = objEncoder.Decode(FnChkDBNull(.Item("Remarks"), "String"))
                ' The control is cast to TextBox before its Text is set; CType throws
                ' InvalidCastException if the control is not a TextBox. The column name matches
                ' the control ID.
                CType(ttsfplintamt, TextBox).Text = FnChkDBNull(.Item("ttsfplintamt"), "String")
                TTSFSFDDT.Text = FnChkDBNull(.Item("TTSFSFDDT"), "String")
                CBOFSARFAESIINITD.Text = FnChkDBNull(.Item("CBOFSARFAESIINITD"), "String")
                TTDAOFNOTICEISSEDT.Text = FnChkDBNull(.Item("TTDAOFNOTICEISSEDT"), "String")
                TTDAOFPOSSIONDT.Text = FnChkDBNull(.Item("TTDAOFPOSSIONDT"), "String")
                TTDAOFSALEDT.Text = FnChkDBNull(.Item("TTDAOFSALEDT"), "String")
                CType(ttsfVALOFPROPERTY, TextBox).Text = FnChkDBNull(.Item("ttsfVALOFPROPERTY"), "String")
                CBOFMULFINANCE.ClearSelection()
                CBOFMULFINANCE.Items.FindByValue(FnChkDBNull(.Item("CBOFMULFINANCE"), "String")).Selected = True
                CBOFRAUD.ClearSelection()
                CBOFRAUD.Items.FindByValue(FnChkDBNull(.Item("CBOFRAUD"), "String")).Selected = True
            End With

            ' TBLCONTROL carries page-state values, mostly into hidden fields, plus the
            ' installment figures and the mortgage and property details.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dr = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(dr)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                LBLDefaulterList.Text = FnChkDBNull(.Item("DefaulterList"), "String")
                HDNAddressHdn.Value = FnChkDBNull(.Item("AddressHdn"), "String")
                ' HDNAcctCharge receives TBLCONTROL's AcctCharge here, and the same control is
                ' later passed to FnSetToChkLst, so it holds this value at that call.
                HDNAcctCharge.Value = FnChkDBNull(.Item("AcctCharge"), "String")
                HDNHdnRepaySch.Value = FnChkDBNull(.Item("HdnRepaySch"), "String")
                HDNIntParam.Value = FnChkDBNull(.Item("IntParam"), "String")
                HDNBusnsDate.Value = FnChkDBNull(.Item("BusnsDate"), "String")
                HDNROI.Value = FnChkDBNull(.Item("ROI"), "String")
                HDNIntVarTmp.Value = FnChkDBNull(.Item("IntVarTmp"), "String")
                HDNIntVarTemp.Value = FnChkDBNull(.Item("IntVarTemp"), "String")
                HDNRepayTemp.Value = FnChkDBNull(.Item("RepayTemp"), "String")
                HDNMnuID.Value = FnChkDBNull(.Item("MnuID"), "String")
                HDNScrMVal.Value = FnChkDBNull(.Item("ScrMVal"), "String")
                HDNAddressRdOnly.Value = FnChkDBNull(.Item("AddressRdOnly"), "String")
                HDNGroupID.Value = FnChkDBNull(.Item("GroupID"), "String")
                LBLInstallmentAmount.Text = FnChkDBNull(.Item("InstallmentAmount"), "String")
                LBLFirstMonInst.Text = FnChkDBNull(.Item("FirstMonInst"), "String")
                LBLRestMonthInst.Text = FnChkDBNull(.Item("RestMonthInst"), "String")
                TTDDODeedDt.Text = FnChkDBNull(.Item("DODeedDt"), "String")
                TTDDOCDt.Text = FnChkDBNull(.Item("DOCDt"), "String")
                TTDDOMDt.Text = FnChkDBNull(.Item("DOMDt"), "String")
                TTDEcumFrmDt.Text = FnChkDBNull(.Item("EcumFrmDt"), "String")
                TTDEcumToDt.Text = FnChkDBNull(.Item("EcumToDt"), "String")
                TTDFurEcumFrmDt.Text = FnChkDBNull(.Item("FurEcumFrmDt"), "String")
                TTDFurEcumToDt.Text = FnChkDBNull(.Item("FurEcumToDt"), "String")
                TXTPincode.Text = FnChkDBNull(.Item("Pincode"), "String")
                TXTDocType.Text = FnChkDBNull(.Item("DocType"), "String")
                TXTSubReg.Text = FnChkDBNull(.Item("SubReg"), "String")
                TTNDocNum.Text = FnChkDBNull(.Item("DocNum"), "String")
                CBOMortBy.ClearSelection()
                CBOMortBy.Items.FindByValue(FnChkDBNull(.Item("MortBy"), "String")).Selected = True
                TXTDistrict.Text = FnChkDBNull(.Item("District"), "String")
                TXTTaluka.Text = FnChkDBNull(.Item("Taluka"), "String")
                TXTSecId.Text = FnChkDBNull(.Item("SecId"), "String")
                TXTPropId.Text = FnChkDBNull(.Item("PropId"), "String")
                TXTSecVal.Text = FnChkDBNull(.Item("SecVal"), "String")
            End With

            ' Customer details fill the member labels, hidden father or husband name parts and the
            ' repatriation check box.
            If dsFlds.Tables("CUS_tCusMst").Rows.Count <= 0 Then
                dr = dsFlds.Tables("CUS_tCusMst").NewRow()
                dsFlds.Tables("CUS_tCusMst").Rows.Add(dr)
            End If
            With dsFlds.Tables("CUS_tCusMst").Rows(0)
                HDNMemFatHusFName.Value = FnChkDBNull(.Item("MemFatHusFName"), "String")
                HDNMemFatHusMName.Value = FnChkDBNull(.Item("MemFatHusMName"), "String")
                LBLMemId.Text = FnChkDBNull(.Item("MemId"), "String")
                LBLSurType.Text = FnChkDBNull(.Item("SurType"), "String")
                LBLMemFatHusLName.Text = FnChkDBNull(.Item("MemFatHusLName"), "String")
                LBLDOB.Text = FnChkDBNull(.Item("DOB"), "String")
                FnSetBlnValue(CHKWhetherRepatriate, FnChkDBNull(.Item("WhetherRepatriate"), "String"))
            End With

            ' A blank row is still added to SAM_tAddDetl, but the With block below reads no
            ' column, so adding that row is the only effect.
            If dsFlds.Tables("SAM_tAddDetl").Rows.Count <= 0 Then
                dr = dsFlds.Tables("SAM_tAddDetl").NewRow()
                dsFlds.Tables("SAM_tAddDetl").Rows.Add(dr)
            End If
            With dsFlds.Tables("SAM_tAddDetl").Rows(0)
            End With

            ' Only row 0's ChargeId is passed, together with the check box list and HDNAcctCharge,
            ' to FnSetToChkLst.
            If dsFlds.Tables("LON_tAcctCharges").Rows.Count <= 0 Then
                dr = dsFlds.Tables("LON_tAcctCharges").NewRow()
                dsFlds.Tables("LON_tAcctCharges").Rows.Add(dr)
            End If
            With dsFlds.Tables("LON_tAcctCharges").Rows(0)
                FnSetToChkLst(CKLChargeId, FnChkDBNull(.Item("ChargeId"), "String"), HDNAcctCharge)
            End With

            ' TBLCONTROLDEF supplies the hidden key, URL and the DynTlBrChange and DisableAll
            ' values.
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                dr = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dr)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
                HdnDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
                HDNDisableAll.Value = FnChkDBNull(.Item("DisableAll"), "String")
            End With

            ' TBLOMTASK gets no With block; its guaranteed row is there so that the dataset handed
            ' over next has at least one row in this table.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                NewRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(NewRow)
            End If
            ' Runs last, after every control above is filled, and receives the whole dataset
            ' rather than a single row.
            FnGetOMTaskGroup(dsFlds)
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Its Try block holds no statements, so calling it changes no control and returns Nothing.
    ''' </summary>
    Function FnClearParentFrmCtls()
        Try

        Catch
            Throw
        End Try
    End Function

End Class
