' Clears, locks and unlocks the fields of an entry page, and sends the page's data to a
' server-side object for processing. The page works in two modes. In key mode only the branch,
' product and account identifiers are editable. In the other mode the remaining detail fields,
' action buttons and lookup triggers are editable. All data lives in the shared dataset dsFlds,
' whose tables each keep one working row at index 0. FnExecuteValues, FnPrintValues and
' FnUIEventRtnFuncs all follow one order: copy the screen into dsFlds, stamp the time, send dsFlds
' as XML through objOMan, load the reply back, then run FnExecuteTask.
#Region "Namespace"
Imports System.Configuration
Imports System.Web
Imports System.Web.Mail
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Services
Imports TDataAccess
Imports TEnumDataType
Imports System.Web.Script.Serialization
'**************************
Imports WELNONOFRW
Imports TTDateWeb
Imports BSControlsDef
#End Region
Partial Public Class UL_LON_SecTDS
    Inherits Page

    ''' <summary>
    ''' Blanks the detail area. Text boxes, labels and hidden fields are set to "". Check boxes are
    ''' reset through FnSetBlnValue. List controls use ClearSelection, which deselects the items but
    ''' keeps them in the list. The account identifier pair is left alone, because FnClearKeyCtls
    ''' clears it. The function has no Return, so callers get Nothing.
    ''' </summary>
    Function FnClearCtls() As Object
        ' The Try/Catch here and in every method below only rethrows with a bare Throw. Any error
        ' reaches the caller with its original stack trace, and no control is rolled back after a
        ' failure partway through.
        Try
            '-- After Comparison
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
            ' Each D-prefixed box is cleared with its plain partner. FnClearDataset does the same
            ' on the data side with pairs of columns such as DCusBrID and CusBrID in LON_tInstEnt.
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
            ' The remarks box gets the result of objEncoder.Decode for empty input, not a literal.
            ' That keeps the clear path going through the same encoder the remarks value uses
            ' elsewhere on the page.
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

            ' The security, property and contact fields from here to the end are also cleared. Of
            ' them, FnEnableCtls toggles the security and property controls but not TxtLandline,
            ' TxtMobile, TXTEmail, TxtFax or TxtPAN.
            TXTSecId.Text = ""
            TXTPropId.Text = ""
            TXTSecVal.Text = ""
            ttsfplintamt.text = ""
            TTSFSFDDT.text = ""
            ' This CBO control is cleared through its Text property, unlike the other CBO lists,
            ' which use ClearSelection.
            CBOFSARFAESIINITD.text = ""
            TTDAOFNOTICEISSEDT.text = ""
            TTDAOFPOSSIONDT.text = ""
            TTDAOFSALEDT.text = ""
            ttsfVALOFPROPERTY.text = ""
            CBOFMULFINANCE.ClearSelection()
            CBOFRAUD.ClearSelection()
            TxtLandline.Text = ""
            TxtMobile.Text = ""
            TXTEmail.Text = ""
            TxtFax.Text = ""
            TxtPAN.Text = ""
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The Try block is empty, so a call changes nothing and returns Nothing.
    ''' </summary>
    Function FnClearParentFrmKeyCtls() As Object ' 1
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Clears only the account identifier pair. TXTBrID is not cleared here, although
    ''' FnEnableKeyCtls toggles it.
    ''' </summary>
    Function FnClearKeyCtls() As Object ' 2
        Try
            DTXTAcctID.Text = ""
            TXTAcctid.Text = ""

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Puts the cursor on TXTAlterAcctID when the detail area is active. Both branches of the
    ''' IsChildPage test do the same thing.
    ''' </summary>
    Function FnFocusToFirstCtl() As Object
        Try
            If IsChildPage Then
                ' The Enabled check stops focus from going to a locked box. After
                ' FnShowNonKeyFlds(False) this box is disabled, so no focus call is made.
                If TXTAlterAcctID.Enabled Then
                    SetFocus("TXTAlterAcctID")
                End If
            Else
                If TXTAlterAcctID.Enabled Then
                    SetFocus("TXTAlterAcctID")
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Has no statements. The calls FnShowNonKeyFlds makes to it do not change any control.
    ''' </summary>
    Function FnEnableParentFrmCtls(ByVal Enabled As Boolean) As Object
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Applies one flag to the whole detail area. Server controls take Enabled = flag, while the
    ''' HTML buttons take Disabled = Not flag, so True always means usable. The five buttons set
    ''' here get the same values from FnEnableBtnCtls.
    ''' </summary>
    Function FnEnableCtls(ByVal Enabled As Boolean) As Object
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

            ' BTNADDRESS exposes Disabled rather than Enabled, so the flag is inverted. Passing
            ' True gives Disabled = False.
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


            ' These lower-case and upper-case IDs are the same names used as columns in
            ' LON_tInstEnt by FnClearDataset.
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

    ''' <summary>
    ''' Has no statements and does nothing when called.
    ''' </summary>
    Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean) As Object
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Makes exactly the five button assignments that FnEnableCtls already makes. It can therefore
    ''' flip the buttons without touching any field.
    ''' </summary>
    Function FnEnableBtnCtls(ByVal Enabled As Boolean) As Object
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

    ''' <summary>
    ''' Has no statements, so the key-control call from FnShowNonKeyFlds has no effect.
    ''' </summary>
    Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean) As Object ' 5
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Toggles the key controls: branch, product label and account ID. FnShowNonKeyFlds passes the
    ''' opposite of the detail flag, so these are editable exactly when the detail area is locked.
    ''' DTXTAcctID is not toggled.
    ''' </summary>
    Function FnEnableKeyCtls(ByVal Enabled As Boolean) As Object
        Try
            TXTBrID.Enabled = Enabled
            LBLPrdID.Enabled = Enabled
            TXTAcctid.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Has no statements and does nothing when called.
    ''' </summary>
    Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean) As Object ' 7
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Toggles the lookup triggers beside the branch and account boxes. It sets their Disabled flag
    ''' and swaps their CSS class so they look active or inactive.
    ''' </summary>
    Function FnEnableSubKeyCtls(ByVal Enabled As Boolean) As Object ' 8
        Try
            TTFTXTBrID.Disabled = Not Enabled
            TTFTXTAcctID.Disabled = Not Enabled
            ' The class is removed before the new one is added. Whatever the earlier state,
            ' exactly one class value is left, find or finddisabled, never a stale one.
            TTFTXTBrID.Attributes.Remove("Class")
            TTFTXTAcctID.Attributes.Remove("Class")
            ' For example, Enabled = True leaves both triggers with Disabled = False and class
            ' "find". False gives Disabled = True and class "finddisabled".
            If Enabled Then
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

    ''' <summary>
    ''' Has no statements and does nothing when called.
    ''' </summary>
    Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean) As Object ' 9
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Uses the same disable and class-swap pattern as FnEnableSubKeyCtls, here for the seven
    ''' lookup triggers in the detail area. It runs with the same flag as FnEnableCtls, so each
    ''' trigger matches the field beside it.
    ''' </summary>
    Function FnEnableSubCtls(ByVal Enabled As Boolean) As Object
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
            If Enabled Then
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
    ''' Copies the cell in column CtlName of row 0 of table TableName into Hdnxml when SetXml is
    ''' True; with False it does nothing. Row 0 must exist, which FnClearDataset guarantees for the
    ''' tables it handles. A missing table or column raises an exception. A DBNull cell fails the
    ''' conversion to String. Both are rethrown.
    ''' </summary>
    Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean) As Object 'For getting or setting the addresses

        Try
            If SetXml Then
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0).Item(CtlName)
            End If
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Resets the working row of each page table. If a table is empty, a NewRow is appended so that
    ''' index 0 exists. The named columns of that row are then overwritten, and any other rows are
    ''' left as they are. A table name missing from dsFlds makes Tables() return Nothing, and the
    ''' following .Rows call then throws.
    ''' </summary>
    Function FnClearDataset() As Object
        Try

            ' Count is never negative, so this test means the table is empty. Rows.Add puts the
            ' new row at index 0 for the With block below.
            If (dsFlds.Tables("LON_tInstEnt").Rows.Count <= 0) Then
                Dim objNr As DataRow : objNr = dsFlds.Tables("LON_tInstEnt").NewRow : dsFlds.Tables("LON_tInstEnt").Rows.Add(objNr)
            End If
            With dsFlds.Tables("LON_tInstEnt").Rows(0)
                .Item("DBrID") = ""
                .Item("BrID") = ""
                .Item("DPrdID") = ""
                .Item("PrdID") = ""
                .Item("DAcctID") = ""
                .Item("AcctID") = ""
                .Item("AlterAcctID") = ""
                .Item("BrID_FK") = ""
                .Item("PrdID_FK") = ""
                .Item("CusID_FK") = ""
                .Item("OprBrID") = ""
                .Item("TenureYears") = ""
                .Item("Title") = ""
                .Item("Initial") = ""
                .Item("MemFName") = ""
                .Item("MemMName") = ""
                .Item("ProcessingDt") = ""
                .Item("DCusBrID") = ""
                .Item("CusBrID") = ""
                .Item("DCusID") = ""
                .Item("CusID") = ""
                .Item("MemLName") = ""
                .Item("AcctLevelAdd") = ""
                .Item("PurpofLn") = ""
                .Item("DAppRegNo") = ""
                .Item("AppRegNo") = ""
                .Item("DSectorCode") = ""
                .Item("SectorCode") = ""
                ' The amount, tenure, rate, moratorium and balance-day columns are reset to 0. The
                ' date and text columns, such as SanctionDt, get "".
                .Item("AppliedAmt") = 0
                .Item("TotEligibleAmt") = 0
                .Item("SanctionAmt") = 0
                .Item("LnAmt") = 0
                .Item("SanctionDt") = ""
                .Item("OpeningDt") = ""
                .Item("TenureMonths") = 0
                .Item("TenureDays") = 0
                .Item("ExpiryDt") = ""
                .Item("ValueDt") = ""
                .Item("DEmpDgnCd") = ""
                .Item("EmpDgnCd") = ""
                .Item("DSanctionBy") = ""
                .Item("SanctionBy") = ""
                .Item("SanctnAuth") = ""
                .Item("LSONO") = ""
                .Item("CyID") = ""
                .Item("SplRateID") = ""
                .Item("IntVariance") = ""
                .Item("IntVarRate") = 0
                .Item("MoratoriumMonth") = 0
                .Item("BalanceDays") = 0
                .Item("RepayStDt") = ""
                .Item("Remarks") = ""
                .Item("ttsfplintamt") = ""
                .Item("TTSFSFDDT") = ""
                .Item("CBOFSARFAESIINITD") = ""
                .Item("TTDAOFNOTICEISSEDT") = ""
                .Item("TTDAOFPOSSIONDT") = ""
                .Item("TTDAOFSALEDT") = ""
                .Item("ttsfVALOFPROPERTY") = ""
                .Item("CBOFMULFINANCE") = ""
                .Item("CBOFRAUD") = ""
            End With

            ' The column names here are the control IDs cleared in FnClearCtls without their
            ' prefix, for example ROI for HDNROI and Pincode for TXTPincode. This block resets on
            ' the data side the same fields FnClearCtls resets on the screen.
            If (dsFlds.Tables("TBLCONTROL").Rows.Count <= 0) Then
                Dim objNr As DataRow : objNr = dsFlds.Tables("TBLCONTROL").NewRow : dsFlds.Tables("TBLCONTROL").Rows.Add(objNr)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("DefaulterList") = ""
                .Item("AddressHdn") = ""
                .Item("AcctCharge") = ""
                .Item("HdnRepaySch") = ""
                .Item("IntParam") = ""
                .Item("BusnsDate") = ""
                .Item("ROI") = ""
                .Item("IntVarTmp") = ""
                .Item("IntVarTemp") = ""
                .Item("RepayTemp") = ""
                .Item("MnuID") = ""
                .Item("ScrMVal") = ""
                .Item("AddressRdOnly") = ""
                .Item("GroupID") = ""
                .Item("InterestParameter") = ""
                .Item("InterestRate") = ""
                .Item("RepaymentCalc") = ""
                .Item("InstallmentAmount") = ""
                .Item("FirstMonInst") = ""
                .Item("RestMonthInst") = ""
                .Item("RepaymentSch") = ""
                .Item("DODeedDt") = ""
                .Item("DOCDt") = ""
                .Item("DOMDt") = ""
                .Item("EcumFrmDt") = ""
                .Item("EcumToDt") = ""
                .Item("FurEcumFrmDt") = ""
                .Item("FurEcumToDt") = ""
                .Item("Pincode") = ""
                .Item("DocType") = ""
                .Item("SubReg") = ""
                .Item("DocNum") = ""
                .Item("MortBy") = ""
                .Item("District") = ""
                .Item("Taluka") = ""
                .Item("SecId") = ""
                .Item("PropId") = ""
                .Item("SecVal") = ""
            End With

            If (dsFlds.Tables("CUS_tCusMst").Rows.Count <= 0) Then
                Dim objNr As DataRow : objNr = dsFlds.Tables("CUS_tCusMst").NewRow : dsFlds.Tables("CUS_tCusMst").Rows.Add(objNr)
            End If
            ' Customer columns that match the labels and hidden name fields cleared in
            ' FnClearCtls.
            With dsFlds.Tables("CUS_tCusMst").Rows(0)
                .Item("MemFatHusFName") = ""
                .Item("MemFatHusMName") = ""
                .Item("MemId") = ""
                .Item("SurType") = ""
                .Item("MemFatHusLName") = ""
                .Item("DOB") = ""
                .Item("WhetherRepatriate") = ""
            End With

            If (dsFlds.Tables("SAM_tAddDetl").Rows.Count <= 0) Then
                Dim objNr As DataRow : objNr = dsFlds.Tables("SAM_tAddDetl").NewRow : dsFlds.Tables("SAM_tAddDetl").Rows.Add(objNr)
            End If
            With dsFlds.Tables("SAM_tAddDetl").Rows(0)
                .Item("ADDRESS") = ""
            End With

            If (dsFlds.Tables("LON_tAcctCharges").Rows.Count <= 0) Then
                Dim objNr As DataRow : objNr = dsFlds.Tables("LON_tAcctCharges").NewRow : dsFlds.Tables("LON_tAcctCharges").Rows.Add(objNr)
            End If
            With dsFlds.Tables("LON_tAcctCharges").Rows(0)
                .Item("ChargeId") = ""
            End With

            If (dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0) Then
                Dim objNr As DataRow : objNr = dsFlds.Tables("TBLCONTROLDEF").NewRow : dsFlds.Tables("TBLCONTROLDEF").Rows.Add(objNr)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With

            ' TBLOMTASK only gets a row 0 here, and none of its columns are written. The whole
            ' dataset is then handed to ProcClearOMTaskDS.
            If (dsFlds.Tables("TBLOMTASK").Rows.Count <= 0) Then
                Dim objNr As DataRow : objNr = dsFlds.Tables("TBLOMTASK").NewRow : dsFlds.Tables("TBLOMTASK").Rows.Add(objNr)
            End If

            ProcClearOMTaskDS(dsFlds)


        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Switches the page between modes. With True, the detail fields and their lookups are enabled,
    ''' the key fields and their lookups are disabled, and focus goes to TXTAlterAcctID. False does
    ''' the reverse and focuses TXTBrID. On a child page the four parent-frame helpers are always
    ''' called with False, whatever the flag.
    ''' </summary>
    Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True) As Object
        Try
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
            ' Controls are enabled before focus is set because both focus helpers check Enabled.
            ' Setting focus first would test the old state and could skip focusing the newly
            ' opened field.
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not ShwNonKeyflds)
            FnEnableSubKeyCtls(Not ShwNonKeyflds)

            ' IsSetFocus defaults to True. Callers pass False to change modes without moving the
            ' cursor.
            If IsSetFocus Then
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
    ''' Both branches do the same thing: focus TXTBrID only when it is enabled.
    ''' </summary>
    Function FnFocusToFirstKCtl() As Object
        Try

            If IsChildPage Then
                If TXTBrID.Enabled Then SetFocus("TXTBrID")
            Else
                If TXTBrID.Enabled Then SetFocus("TXTBrID")
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sends the page to objOMan.FnSetToDB and returns the message from the reply. The function has
    ''' no As clause, so it returns Object holding that String. The reply array needs at least two
    ''' elements; with fewer, GetValue(1) throws IndexOutOfRangeException.
    ''' </summary>
    Function FnExecuteValues()
        Try
            ' Copies the screen into dsFlds first, so the XML sent below holds what the user
            ' typed, not the values from the last load.
            FnAssignToDataset()
            ' Now is read once, so the date and time in the stamp come from the same instant. Two
            ' separate reads could cross midnight and pair one day's date with the next day's
            ' time.
            Dim dtNow As DateTime = Now
            ' The stamp is the date in Global_asax.DateFormat, two spaces, then
            ' TimeSpan.ToString(). For example, 14:05:09.1234567 after midnight adds
            ' "14:05:09.1234567" after the two spaces.
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString(), False)
            Dim arMsg() As String = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' Element 1 of the reply is XML that FuncGetXMLString loads back into dsFlds and
            ' ColnEntVar. Element 0 becomes the return value.
            objXmlMsg.FuncGetXMLString(CType(arMsg.GetValue(1), String), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = CType(arMsg.GetValue(0), String)
            ' FnExecuteTask runs only after the reply is loaded, so it works on the values that
            ' came back.
            FnExecuteTask(False)
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Follows the same steps as FnExecuteValues, including the FnSetToDB call. It returns element
    ''' 0 of the reply as Object.
    ''' </summary>
    Function FnPrintValues()
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString(), False)
            Dim arMsg() As String = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(CType(arMsg.GetValue(1), String), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = CType(arMsg.GetValue(0), String)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Differs from FnExecuteValues only in the call. FnCallFrmUIEvent also receives the control
    ''' name and event name, which lets the server side react to one event on one control. The reply
    ''' is handled the same way and returned as a String.
    ''' </summary>
    Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString(), False)
            Dim arMsg() As String = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(CType(arMsg.GetValue(1), String), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = CType(arMsg.GetValue(0), String)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

End Class
