' Clears, enables and disables the controls of a secured-loan entry page, resets the shared
' dataset dsFlds, and sends it out for execution, printing or UI-event handling. FnShowNonKeyFlds
' switches between two modes: detail fields editable with key fields locked, or the reverse. It
' does this by passing opposite flags to the enable helpers and then moving focus. FnClearDataset
' makes sure that row 0 exists in each table it handles before blanking that row, and
' FnGetOrSetAddDet reads that same row 0. The three execution functions share one sequence: run
' FnAssignToDataset, stamp evDateTime, serialize dsFlds to XML for objOMan, parse the XML reply
' back into dsFlds, and return the reply's first element.
Imports System.Data
Imports System.Data.SqlClient
Imports System.DBNull
Imports System.Math
Imports System.Convert
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Web.Configuration
Imports System.Web.HttpServerUtility
Imports TTTextFile
Imports System.Xml
Imports System.Xml.XPath
Imports System.Data.OleDb
Imports TTDateWebLOANS

Imports OM_LOANS.RecTran

Partial Class UL_SecuredLoan_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Resets only what the page shows or keeps in hidden fields. Text boxes, labels and hidden
    ''' fields are blanked, check boxes are set to False, and list selections are cleared. The
    ''' dataset side is reset separately by FnClearDataset. With no return type declared, the
    ''' function returns Nothing, and the bare Throw passes any exception to the caller unchanged.
    ''' </summary>
    Function FnClearCtls() ' Clear dataentry controls. 
        Try
            TXTAlterAcctID.Text = ""
            LBLDefaulterList.Text = ""
            HDNAddressHdn.Value = ""
            HDNBrID_FK.Value = ""
            HDNPrdID_FK.Value = ""
            HDNCusID_FK.Value = ""
            HDNAcctCharge.Value = ""
            HDNHdnRepaySch.Value = ""
            HDNParamValue.Value = ""
            HDNParam.Value = ""
            HDNTag.Value = ""
            HDNIntParam.Value = ""
            HDNTenureYears.Value = ""
            HDNROI.Value = ""
            HDNIntVarTmp.Value = ""
            HDNIntVarTemp.Value = ""
            HDNRepayTemp.Value = ""
            HDNMnuID.Value = ""
            HDNScrMVal.Value = ""
            HDNAddressRdOnly.Value = ""
            HDNTitle.Value = ""
            HDNInitial.Value = ""
            HDNEFI.Value = ""
            HDNMemFName.Value = ""
            HDNMemMName.Value = ""
            HDNMemFatHusFName.Value = ""
            HDNMemFatHusMName.Value = ""
            HDNGroupID.Value = ""
            DTXTCusBrID.Text = ""
            TXTCusBrID.Text = ""
            DTXTCusID.Text = ""
            TXTCusID.Text = ""
            LBLMemId.Text = ""
            LBLMemLName.Text = ""
            LBLSurType.Text = ""
            LBLMemFatHusLName.Text = ""
            LBLDOB.Text = ""
            FnSetBlnValue(CHKWhetherRepatriate, False)
            FnSetBlnValue(CHKAcctLevelAdd, False)
            TXTPurpofLn.Text = ""
            DTXTAppRegNo.Text = ""
            TXTAppRegNo.Text = ""
            DTXTSectorCode.Text = ""
            TXTSectorCode.Text = ""
            TTCAppliedAmt.Text = ""
            TTCTotEligibleAmt.Text = ""
            TTCSanctionAmt.Text = ""
            TTCLnAmt.Text = ""
            TTDSanctionDt.Text = ""
            TTDOpeningDt.Text = ""
            TTNTenureMonths.Text = ""
            TTNTenureDays.Text = ""
            LBLExpiryDt.Text = ""
            TTDValueDt.Text = ""
            DTXTEmpDgnCd.Text = ""
            TXTEmpDgnCd.Text = ""
            DTXTSanctionBy.Text = ""
            TXTSanctionBy.Text = ""
            ' ClearSelection deselects items but keeps the list's items. For the check-box list
            ' CKLChargeId, every checked charge is unchecked.
            CBOSanctnAuth.ClearSelection()
            TXTLSONO.Text = ""
            CBOCyID.ClearSelection()
            CBOSplRateID.ClearSelection()
            CKLChargeId.ClearSelection()
            CBOIntVariance.ClearSelection()
            TTNIntVarRate.Text = ""
            TTNMoratoriumMonth.Text = ""
            TTNBalanceDays.Text = ""
            TTDRepayStDt.Text = ""
            LBLInstallmentAmount.Text = ""
            LBLFirstMonInst.Text = ""
            LBLRestMonthInst.Text = ""
            MULRemarks.Text = objEncoder.Decode("")
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""
            TTDDODeedDt.Text = ""
            TTDDOCDt.Text = ""
            TTDDOMDt.Text = ""
            TTDEcumFrmDt.Text = ""
            TTDEcumToDt.Text = ""
            TTDFurEcumFrmDt.Text = ""
            TTDFurEcumToDt.Text = ""
            TXTPincode.Text = ""
            TXTDocType.Text = ""
            TXTSubReg.Text = ""
            TTNDocNum.Text = ""
            CBOMortBy.ClearSelection()

            TXTDistrict.Text = ""
            TXTTaluka.Text = ""
            TXTSecId.Text = ""
            TXTPropId.Text = ""
            TXTSecVal.Text = ""
            ttsfplintamt.Text = ""
            TTSFSFDDT.Text = ""
            CBOFSARFAESIINITD.Text = ""
            TTDAOFNOTICEISSEDT.Text = ""
            TTDAOFPOSSIONDT.Text = ""
            TTDAOFSALEDT.Text = ""
            ttsfVALOFPROPERTY.Text = ""
            CBOFMULFINANCE.ClearSelection()
            CBOFRAUD.ClearSelection()

        Catch
            Throw
        End Try
    End Function

    Function FnClearParentFrmKeyCtls() '//Clear all key controls that are enabled from parent form.
        Try
            '//End Add.
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Blanks both DTXTAcctID and TXTAcctID, the account pair among the key controls. TXTBrID and
    ''' LBLPrdID are not touched here.
    ''' </summary>
    Function FnClearKeyCtls()    '//Clear all key controls that display values from dataset.
        Try
            DTXTAcctID.Text = ""
            TXTAcctID.Text = ""
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Both branches do the same thing, so IsChildPage makes no difference. SetFocus is called with
    ''' TXTAlterAcctID's ID only while that box is enabled, which is the case after
    ''' FnEnableCtls(True). Otherwise no focus call is made.
    ''' </summary>
    Function FnFocusToFirstCtl()
        Try
            If IsChildPage = True Then
                '//Call SetFocus().
                If TXTAlterAcctID.Enabled = True Then
                    SetFocus("TXTAlterAcctID")
                End If

            Else
                If TXTAlterAcctID.Enabled = True Then
                    SetFocus("TXTAlterAcctID")
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmCtls(ByVal Enabled As Boolean) '//Enable or disable other form controls.
        Try
            '//End Add.
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Applies one flag to every data-entry control. Server controls take Enabled directly. The BTN
    ''' controls expose Disabled, so they receive the inverse. Labels are included so they render
    ''' greyed out in step with the inputs.
    ''' </summary>
    Function FnEnableCtls(ByVal Enabled As Boolean)  '//Enable or disable all dataentry controls.
        Try
            TXTAlterAcctID.Enabled = Enabled
            LBLDefaulterList.Enabled = Enabled
            TXTCusBrID.Enabled = Enabled
            TXTCusID.Enabled = Enabled
            LBLMemId.Enabled = Enabled
            LBLMemLName.Enabled = Enabled
            LBLSurType.Enabled = Enabled
            LBLMemFatHusLName.Enabled = Enabled
            LBLDOB.Enabled = Enabled
            CHKWhetherRepatriate.Enabled = Enabled
            CHKAcctLevelAdd.Enabled = Enabled
            ' BTNADDRESS and the other BTN buttons expose Disabled rather than Enabled, so Not
            ' Enabled keeps them in step. For example, Enabled=False gives Disabled=True.
            BTNADDRESS.Disabled = Not Enabled
            TXTPurpofLn.Enabled = Enabled
            TXTAppRegNo.Enabled = Enabled
            TXTSectorCode.Enabled = Enabled
            TTCAppliedAmt.Enabled = Enabled
            TTCTotEligibleAmt.Enabled = Enabled
            TTCSanctionAmt.Enabled = Enabled
            TTCLnAmt.Enabled = Enabled
            TTDSanctionDt.Enabled = Enabled
            TTDOpeningDt.Enabled = Enabled
            TTNTenureMonths.Enabled = Enabled
            TTNTenureDays.Enabled = Enabled
            LBLExpiryDt.Enabled = Enabled
            TTDValueDt.Enabled = Enabled
            TXTEmpDgnCd.Enabled = Enabled
            TXTSanctionBy.Enabled = Enabled
            CBOSanctnAuth.Enabled = Enabled
            TXTLSONO.Enabled = Enabled
            CBOCyID.Enabled = Enabled
            CBOSplRateID.Enabled = Enabled
            CKLChargeId.Enabled = Enabled
            BTNInterestParameter.Disabled = Not Enabled
            CBOIntVariance.Enabled = Enabled
            TTNIntVarRate.Enabled = Enabled
            BTNInterestRate.Disabled = Not Enabled
            TTNMoratoriumMonth.Enabled = Enabled
            TTNBalanceDays.Enabled = Enabled
            TTDRepayStDt.Enabled = Enabled
            BTNRepaymentCalc.Disabled = Not Enabled
            LBLInstallmentAmount.Enabled = Enabled
            LBLFirstMonInst.Enabled = Enabled
            LBLRestMonthInst.Enabled = Enabled
            BTNRepaymentSch.Disabled = Not Enabled
            MULRemarks.Enabled = Enabled

            TTDDODeedDt.Enabled = Enabled
            TTDDOCDt.Enabled = Enabled
            TTDDOMDt.Enabled = Enabled
            TTDEcumFrmDt.Enabled = Enabled
            TTDEcumToDt.Enabled = Enabled
            TTDFurEcumFrmDt.Enabled = Enabled
            TTDFurEcumToDt.Enabled = Enabled
            TXTPincode.Enabled = Enabled
            TXTDocType.Enabled = Enabled
            TXTSubReg.Enabled = Enabled
            TTNDocNum.Enabled = Enabled
            CBOMortBy.Enabled = Enabled

            TXTDistrict.Enabled = Enabled
            TXTTaluka.Enabled = Enabled
            TXTPincode.Enabled = Enabled
            TXTSecId.Enabled = Enabled
            TXTPropId.Enabled = Enabled
            TXTSecVal.Enabled = Enabled
            ttsfplintamt.Enabled = Enabled
            TTSFSFDDT.Enabled = Enabled
            CBOFSARFAESIINITD.Enabled = Enabled
            TTDAOFNOTICEISSEDT.Enabled = Enabled
            TTDAOFPOSSIONDT.Enabled = Enabled
            TTDAOFSALEDT.Enabled = Enabled
            ttsfVALOFPROPERTY.Enabled = Enabled
            CBOFMULFINANCE.Enabled = Enabled
            CBOFRAUD.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean) '//Enable or disable other form buttons.
        Try
            '//End Add.
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sets the same five buttons that FnEnableCtls also sets, so whichever of the two runs last
    ''' decides the buttons' state.
    ''' </summary>
    Function FnEnableBtnCtls(ByVal Enabled As Boolean)  '//Enable or disable all command buttons.
        Try
            BTNADDRESS.Disabled = Not Enabled
            BTNInterestParameter.Disabled = Not Enabled
            BTNInterestRate.Disabled = Not Enabled
            BTNRepaymentCalc.Disabled = Not Enabled
            BTNRepaymentSch.Disabled = Not Enabled
        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean) '//Enable or disable only key controls from parent form.
        Try
            '//End Add.
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Toggles the entity key controls: branch, product label and account. FnShowNonKeyFlds passes
    ''' Not ShwNonKeyflds here, so the keys are editable exactly when the detail fields are locked.
    ''' </summary>
    Function FnEnableKeyCtls(ByVal Enabled As Boolean)   '//Enable or disable all key controls that relate to entity.
        Try
            TXTBrID.Enabled = Enabled
            LBLPrdID.Enabled = Enabled
            TXTAcctID.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean) '//Enable or disable other form sub key controls.
        Try
            '//End Add.
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Toggles the lookup triggers beside the branch and account keys. Each trigger gets both the
    ''' Disabled flag and a matching CSS class, so its look follows its state.
    ''' </summary>
    Function FnEnableSubKeyCtls(ByVal Enabled As Boolean) '//Enable or disable only sub key controls.
        Try
            TTFTXTBrID.Disabled = Not Enabled
            TTFTXTAcctID.Disabled = Not Enabled

            ' The Class attribute is removed and then re-added, so each trigger ends with exactly
            ' one of find or finddisabled. For example, Enabled=False leaves Disabled=True and
            ' Class=finddisabled.
            TTFTXTBrID.Attributes.Remove("Class")
            TTFTXTAcctID.Attributes.Remove("Class")
            If Enabled = True Then
                TTFTXTBrID.Attributes.Add("Class", "find")
                TTFTXTAcctID.Attributes.Add("Class", "find")
            Else
                TTFTXTBrID.Attributes.Add("Class", "finddisabled")
                TTFTXTAcctID.Attributes.Add("Class", "finddisabled")
            End If
        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean) '//Enable or disable other form sub controls.
        Try
            '//End Add.
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Applies the same Disabled-plus-class pattern as FnEnableSubKeyCtls, here to the seven lookup
    ''' triggers of the detail fields (customer, defaulter list, application number, customer
    ''' branch, sector, designation, sanctioned by).
    ''' </summary>
    Function FnEnableSubCtls(ByVal Enabled As Boolean) '//Enable or disable only sub controls that display 
        'values from dataset i.e detail table.
        Try
            TTFTXTCusID.Disabled = Not Enabled
            TTFLBLDefaulterList.Disabled = Not Enabled
            TTFTXTAppRegNo.Disabled = Not Enabled
            TTFTXTCusBrID.Disabled = Not Enabled
            TTFTXTSectorCode.Disabled = Not Enabled
            TTFTXTEmpDgnCd.Disabled = Not Enabled
            TTFTXTSanctionBy.Disabled = Not Enabled

            TTFTXTCusID.Attributes.Remove("Class")
            TTFLBLDefaulterList.Attributes.Remove("Class")
            TTFTXTAppRegNo.Attributes.Remove("Class")
            TTFTXTCusBrID.Attributes.Remove("Class")
            TTFTXTSectorCode.Attributes.Remove("Class")
            TTFTXTEmpDgnCd.Attributes.Remove("Class")
            TTFTXTSanctionBy.Attributes.Remove("Class")
            If Enabled = True Then
                TTFTXTCusID.Attributes.Add("Class", "find")
                TTFLBLDefaulterList.Attributes.Add("Class", "find")
                TTFTXTAppRegNo.Attributes.Add("Class", "find")
                TTFTXTCusBrID.Attributes.Add("Class", "find")
                TTFTXTSectorCode.Attributes.Add("Class", "find")
                TTFTXTEmpDgnCd.Attributes.Add("Class", "find")
                TTFTXTSanctionBy.Attributes.Add("Class", "find")
            Else
                TTFTXTCusID.Attributes.Add("Class", "finddisabled")
                TTFLBLDefaulterList.Attributes.Add("Class", "finddisabled")
                TTFTXTAppRegNo.Attributes.Add("Class", "finddisabled")
                TTFTXTCusBrID.Attributes.Add("Class", "finddisabled")
                TTFTXTSectorCode.Attributes.Add("Class", "finddisabled")
                TTFTXTEmpDgnCd.Attributes.Add("Class", "finddisabled")
                TTFTXTSanctionBy.Attributes.Add("Class", "finddisabled")
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Only the set direction has a body. When SetXml is True, the column named CtlName in row 0 of
    ''' TableName is copied into Hdnxml. When SetXml is False, nothing is changed.
    ''' </summary>
    Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean) '//Set or Retrieve Additional Detail Xml string.
        Try
            If SetXml = True Then
                ' Needs the table to exist and to hold at least one row, otherwise Rows(0) throws.
                ' A DBNull cell cannot convert to the String Value, so the column must hold a
                ' value.
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0).Item(CtlName)
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' For each table, ensures there is a row 0 and then overwrites the named columns of that row
    ''' only. Any further rows in a table are left as they are, including extra charge rows in
    ''' LON_tAcctCharges. Every column named must exist in the table, or Item throws.
    ''' </summary>
    Function FnClearDataset()    '//Clear all rows from dataset.
        Try
            Dim drinst As DataRow
            Dim drctls As DataRow
            Dim drcusmst As DataRow
            Dim drAcctCharge As DataRow
            Dim drjtdtl As DataRow
            Dim drctlsdef As DataRow
            Dim drOMTask As DataRow
            ' An empty table gets a fresh row appended first. Without it, Rows(0) on the next line
            ' would throw for a dataset that has never been filled.
            If dsFlds.Tables("LON_tInstEnt").Rows.Count <= 0 Then
                drinst = dsFlds.Tables("LON_tInstEnt").NewRow()
                dsFlds.Tables("LON_tInstEnt").Rows.Add(drinst)
            End If
            drinst = dsFlds.Tables("LON_tInstEnt").Rows(0)
            drinst.Item("DBrID") = "" '//Branch id
            drinst.Item("BrID") = "" '//Branch id
            drinst.Item("DPrdID") = "" '//Scheme code
            drinst.Item("PrdID") = "" '//Scheme code
            drinst.Item("DAcctID") = "" '//Account Id
            drinst.Item("AcctID") = "" '//Account Id
            drinst.Item("AlterAcctID") = "" '//Loan A/c No
            drinst.Item("BrID_FK") = ""
            drinst.Item("PrdID_FK") = ""
            drinst.Item("CusID_FK") = ""
            drinst.Item("OprBrID") = ""
            drinst.Item("TenureYears") = ""
            drinst.Item("Title") = ""
            drinst.Item("Initial") = ""
            drinst.Item("MemFName") = ""
            drinst.Item("MemMName") = ""
            drinst.Item("ProcessingDt") = ""
            drinst.Item("DCusBrID") = "" '//Saving Branch Code
            drinst.Item("CusBrID") = "" '//Saving Branch Code
            drinst.Item("DCusID") = "" '//Member Id
            drinst.Item("CusID") = "" '//Member Id
            drinst.Item("MemLName") = ""
            drinst.Item("AcctLevelAdd") = ""
            drinst.Item("PurpofLn") = "" '//Purpose of Loan
            drinst.Item("DAppRegNo") = ""
            drinst.Item("AppRegNo") = ""
            drinst.Item("DSectorCode") = ""
            drinst.Item("SectorCode") = ""
            ' Amount, tenure, rate, moratorium and balance-day columns are set to zero instead of
            ' an empty string, unlike the text and date columns around them.
            drinst.Item("AppliedAmt") = 0 '//Applied Amount
            drinst.Item("TotEligibleAmt") = 0
            drinst.Item("SanctionAmt") = 0 '//Sanctioned Amount
            drinst.Item("LnAmt") = 0 '//Loan Amount
            drinst.Item("SanctionDt") = "" '//Sanction Date
            drinst.Item("OpeningDt") = "" '//Creation Date
            drinst.Item("TenureMonths") = 0 '//Tenure in months
            drinst.Item("TenureDays") = 0 '//Tenure in days
            drinst.Item("ExpiryDt") = ""
            drinst.Item("ValueDt") = "" '//Value Date
            drinst.Item("DEmpDgnCd") = ""
            drinst.Item("EmpDgnCd") = ""
            drinst.Item("DSanctionBy") = ""
            drinst.Item("SanctionBy") = ""
            drinst.Item("SanctnAuth") = ""
            drinst.Item("LSONO") = ""
            drinst.Item("CyID") = ""
            drinst.Item("SplRateID") = ""
            drinst.Item("IntVariance") = ""
            drinst.Item("IntVarRate") = 0
            drinst.Item("MoratoriumMonth") = 0
            drinst.Item("BalanceDays") = 0
            drinst.Item("RepayStDt") = "" '//Repayment start Date
            drinst.Item("Remarks") = ""
            drinst.Item("ttsfplintamt") = ""
            drinst.Item("TTSFSFDDT") = ""
            drinst.Item("CBOFSARFAESIINITD") = ""
            drinst.Item("TTDAOFNOTICEISSEDT") = ""
            drinst.Item("TTDAOFPOSSIONDT") = ""
            drinst.Item("TTDAOFSALEDT") = "" '//Date of Sale
            drinst.Item("ttsfVALOFPROPERTY") = "" '//Value of the Property
            drinst.Item("CBOFMULFINANCE") = "" '//Multiple Financing of Fixed Assets
            drinst.Item("CBOFRAUD") = "" '//Fraud

            ' Setting the variable to Nothing drops only the local reference. The row and its
            ' blanked values stay in dsFlds.
            drinst = Nothing

            ' TBLCONTROL holds control-level values, such as the installment figures and the
            ' property and mortgage fields. They are reset on its single row using the same
            ' ensure-then-blank pattern.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                drctls = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(drctls)
            End If
            drctls = dsFlds.Tables("TBLCONTROL").Rows(0)
            drctls.Item("DefaulterList") = ""
            drctls.Item("AddressHdn") = ""
            drctls.Item("AcctCharge") = ""
            drctls.Item("HdnRepaySch") = ""
            drctls.Item("IntParam") = ""
            drctls.Item("BusnsDate") = ""
            drctls.Item("ROI") = ""
            drctls.Item("IntVarTmp") = ""
            drctls.Item("IntVarTemp") = ""
            drctls.Item("RepayTemp") = ""
            drctls.Item("MnuID") = ""
            drctls.Item("ScrMVal") = ""
            drctls.Item("AddressRdOnly") = ""
            drctls.Item("GroupID") = ""
            drctls.Item("InterestParameter") = ""
            drctls.Item("InterestRate") = ""
            drctls.Item("RepaymentCalc") = ""
            drctls.Item("InstallmentAmount") = ""
            drctls.Item("FirstMonInst") = ""
            drctls.Item("RestMonthInst") = ""
            drctls.Item("RepaymentSch") = ""

            drctls.Item("DODeedDt") = ""
            drctls.Item("DOCDt") = ""
            drctls.Item("DOMDt") = ""
            drctls.Item("EcumFrmDt") = ""
            drctls.Item("EcumToDt") = ""
            drctls.Item("FurEcumFrmDt") = ""
            drctls.Item("FurEcumToDt") = ""
            drctls.Item("Pincode") = ""
            drctls.Item("DocType") = ""
            drctls.Item("SubReg") = ""
            drctls.Item("DocNum") = ""
            drctls.Item("MortBy") = ""

            drctls.Item("District") = ""
            drctls.Item("Taluka") = ""
            drctls.Item("SecId") = ""
            drctls.Item("PropId") = ""
            drctls.Item("SecVal") = ""
            drctls = Nothing

            If dsFlds.Tables("CUS_tCusMst").Rows.Count <= 0 Then
                drcusmst = dsFlds.Tables("CUS_tCusMst").NewRow()
                dsFlds.Tables("CUS_tCusMst").Rows.Add(drcusmst)
            End If
            drcusmst = dsFlds.Tables("CUS_tCusMst").Rows(0)
            drcusmst.Item("MemFatHusFName") = ""
            drcusmst.Item("MemFatHusMName") = ""
            drcusmst.Item("MemId") = ""
            drcusmst.Item("SurType") = ""
            drcusmst.Item("MemFatHusLName") = ""
            drcusmst.Item("DOB") = ""
            drcusmst.Item("WhetherRepatriate") = ""
            drcusmst = Nothing

            If dsFlds.Tables("SAM_tAddDetl").Rows.Count <= 0 Then
                drjtdtl = dsFlds.Tables("SAM_tAddDetl").NewRow()
                dsFlds.Tables("SAM_tAddDetl").Rows.Add(drjtdtl)
            End If
            drjtdtl = dsFlds.Tables("SAM_tAddDetl").Rows(0)
            drjtdtl.Item("ADDRESS") = ""
            drjtdtl = Nothing

            ' Only ChargeId on the first charge row is blanked. Checked charges on screen are
            ' cleared separately by FnClearCtls.
            If dsFlds.Tables("LON_tAcctCharges").Rows.Count <= 0 Then
                drAcctCharge = dsFlds.Tables("LON_tAcctCharges").NewRow()
                dsFlds.Tables("LON_tAcctCharges").Rows.Add(drAcctCharge)
            End If

            drAcctCharge = dsFlds.Tables("LON_tAcctCharges").Rows(0)
            drAcctCharge.Item("ChargeId") = ""

            drAcctCharge = Nothing

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                drctlsdef = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drctlsdef)
            End If
            drctlsdef = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            drctlsdef.Item("HDU_PK_ID") = "" '//PK of Task Version
            drctlsdef.Item("URL") = "" '//TaskDoc Url
            drctlsdef.Item("DynTlBrChange") = "" ' For hiding Sm-toolbar save button after pressing close button.
            drctlsdef.Item("DisableAll") = "" ' For disabling all toolbar events after saving record.
            drctlsdef = Nothing
            ' TBLOMTASK is only guaranteed a row here. Its columns are reset by ProcClearOMTaskDS,
            ' which receives the whole dataset, so the table is never empty when that call runs.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                drOMTask = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(drOMTask)
            End If
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' ShwNonKeyflds=True makes the detail fields and their lookups editable and locks the key
    ''' fields and key lookups. False does the reverse. For example, True on a non-child page calls
    ''' FnEnableCtls(True), FnEnableSubCtls(True), FnEnableKeyCtls(False) and
    ''' FnEnableSubKeyCtls(False), then focuses TXTAlterAcctID. IsSetFocus defaults to True, and
    ''' passing False leaves focus untouched.
    ''' </summary>
    Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            ' On a child page, all four parent-form helpers receive False whatever the mode.
            ' Otherwise they receive the same flags as the local helpers. Their bodies here
            ' contain no statements, so on this page only the four local calls change controls.
            If IsChildPage Then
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

            ' Focus goes to the first control of whichever group was just enabled, which is why
            ' the enabling above must run before this step.
            If IsSetFocus Then
                If ShwNonKeyflds Then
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
    ''' Both branches are identical. TXTBrID gets focus only while it is enabled, which is the case
    ''' after FnEnableKeyCtls(True).
    ''' </summary>
    Function FnFocusToFirstKCtl()
        Try
            If IsChildPage = True Then
                '//Call SetFocus().
                If TXTBrID.Enabled = True Then
                    SetFocus("TXTBrID")
                End If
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
    ''' FnAssignToDataset runs before dsFlds is serialized, so the request carries the dataset as it
    ''' stands after that call. The reply's XML is loaded back into dsFlds before FnExecuteTask
    ''' runs. The first element of the reply becomes the function's result.
    ''' </summary>
    Function FnExecuteValues()   '//Retrieve dataentry values into dataset and send to 
        'DBMan(OutputMan) for execution and retrieve result message.
        Try
            FnAssignToDataset()
            ' Now is read once, so the date and time parts come from the same instant and cannot
            ' straddle midnight. The stamp is the date formatted with Global_asax.DateFormat, two
            ' spaces, and then TimeSpan.ToString. For example, a time of 14:05:09.5 gives
            ' 14:05:09.5000000.
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, False)
            Dim retval() As String
            ' FuncSetXMLString turns ColnEntVar and dsFlds into an XML string for FnSetToDB,
            ' passed together with blnAllowOverride. The returned array must hold at least two
            ' elements, because both retval(0) and retval(1) are read.
            retval = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' Element 1 of the reply is parsed back into dsFlds using ColnEntVar and
            ' StrDetXmlSchema, so values returned by objOMan replace the page's dataset contents.
            objXmlMsg.FuncGetXMLString(retval(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = retval(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Performs the same calls in the same order as FnExecuteValues, including FnSetToDB. The two
    ''' differ only in name.
    ''' </summary>
    Function FnPrintValues() '// DBMan Function call to Print.
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, False)
            Dim retval() As String
            retval = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(retval(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = retval(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Follows the same path as FnExecuteValues, but through FnCallFrmUIEvent. CtlName and
    ''' EventName, which identify the triggering control and event, go with the XML. Unlike the
    ''' other two functions it is typed As String, so retval(0) is returned as text.
    ''' </summary>
    Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String       '//Enables User defined functions return values to be displayed in UI.
        Try
            FnAssignToDataset()

            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, False)

            Dim retval() As String
            retval = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(retval(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = retval(0)
            ' FnExecuteTask runs only after the reply has been loaded into dsFlds, so it sees the
            ' values returned by the event call.
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

End Class
