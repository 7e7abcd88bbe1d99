' Moves one secured-loan record between the page's controls and the tables of dsFlds, and resets
' or locks those controls. FnRetriveFromDs fills labels, text boxes, hidden fields, check boxes
' and drop-downs from row 0 of a series of tables, first adding an empty row to any table that has
' none. FnClearCtls blanks the non-key controls and FnClearKeyCtls the account key fields.
' FnEnableCtls and FnEnableBtnCtls toggle editability, passing the inverted flag to the buttons'
' Disabled property. Each method rethrows any exception unchanged, so handling is left to the
' caller.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.UI

Imports ION
Imports Microsoft.VisualBasic


Imports TTControlManager
Imports TTControlManagerConstant

Imports TTDBCommon
Imports TTDBCommonConstants
Imports TTCalendar
Imports TTSession
Imports TTHelp
Imports TTGridEdit


Imports System.Web.Services

Imports TTSecurity
Imports System.Web.Script.Serialization
Imports TTMessenger
Imports Loans.OM_LOANS
Imports Loans.DAL_LOANS


Partial Class UL_SecuredLoan_View
    Inherits System.Web.UI.Page



#Region "FnRetriveFromDs"
    ''' <summary>
    ''' Reads the status-bar values through FnRtnColValue, then copies row 0 of each table in dsFlds
    ''' into its controls, converting each column through FnChkDBNull with the "String" type. The
    ''' table blocks run in a fixed order because a later block reads a hidden field that an earlier
    ''' block sets.
    ''' </summary>
    Function FnRetriveFromDs()
        Try
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            Dim drLON_tInstEnt As DataRow
            ' Guarantees that Rows(0) exists so the reads below do not fail on an empty table. The
            ' blank row is added to dsFlds itself and is still there after this method returns;
            ' its columns read back as null and go through FnChkDBNull.
            If dsFlds.Tables("LON_tInstEnt").Rows.Count <= 0 Then
                drLON_tInstEnt = dsFlds.Tables("LON_tInstEnt").NewRow
                dsFlds.Tables("LON_tInstEnt").Rows.Add(drLON_tInstEnt)
            End If
            With dsFlds.Tables("LON_tInstEnt").Rows(0)
                DTXTBrID.Text = FnChkDBNull(.Item("DBrID"), "String")
                TXTBrID.Text = FnChkDBNull(.Item("BrID"), "String")
                DLBLPrdID.Text = FnChkDBNull(.Item("DPrdID"), "String")
                LBLPrdID.Text = FnChkDBNull(.Item("PrdID"), "String")
                DTXTAcctID.Text = FnChkDBNull(.Item("DAcctID"), "String")
                TXTAcctID.Text = FnChkDBNull(.Item("AcctID"), "String")
                VLBAlterAcctID.Text = FnChkDBNull(.Item("AlterAcctID"), "String")
                HDNBrID_FK.Value = FnChkDBNull(.Item("BrID_FK"), "String")
                HDNPrdID_FK.Value = FnChkDBNull(.Item("PrdID_FK"), "String")
                HDNCusID_FK.Value = FnChkDBNull(.Item("CusID_FK"), "String")
                HDNOprBrID.Value = FnChkDBNull(.Item("OprBrID"), "String")
                HDNTitle.Value = FnChkDBNull(.Item("Title"), "String")
                HDNInitial.Value = FnChkDBNull(.Item("Initial"), "String")
                HDNMemFName.Value = FnChkDBNull(.Item("MemFName"), "String")
                HDNMemMName.Value = FnChkDBNull(.Item("MemMName"), "String")
                HDNTenureYears.Value = FnChkDBNull(.Item("TenureYears"), "String")
                HDNProcessingDt.Value = FnChkDBNull(.Item("ProcessingDt"), "String")
                DVLBCusBrID.Text = FnChkDBNull(.Item("DCusBrID"), "String")
                VLBCusBrID.Text = FnChkDBNull(.Item("CusBrID"), "String")
                DVLBCusID.Text = FnChkDBNull(.Item("DCusID"), "String")
                VLBCusID.Text = FnChkDBNull(.Item("CusID"), "String")
                VLBMemLName.Text = FnChkDBNull(.Item("MemLName"), "String")
                ' FnSetBlnValue takes the column's string value here, while FnClearCtls passes it
                ' a Boolean False for the same check box.
                FnSetBlnValue(CHKAcctLevelAdd, FnChkDBNull(.Item("AcctLevelAdd"), "String"))
                VLBPurpofLn.Text = FnChkDBNull(.Item("PurpofLn"), "String")
                DVLBAppRegNo.Text = FnChkDBNull(.Item("DAppRegNo"), "String")
                VLBAppRegNo.Text = FnChkDBNull(.Item("AppRegNo"), "String")
                DVLBSectorCode.Text = FnChkDBNull(.Item("DSectorCode"), "String")
                VLBSectorCode.Text = FnChkDBNull(.Item("SectorCode"), "String")
                VLBAppliedAmt.Text = FnChkDBNull(.Item("AppliedAmt"), "String")
                VLBTotEligibleAmt.Text = FnChkDBNull(.Item("TotEligibleAmt"), "String")
                VLBSanctionAmt.Text = FnChkDBNull(.Item("SanctionAmt"), "String")
                VLBLnAmt.Text = FnChkDBNull(.Item("LnAmt"), "String")
                VLBSanctionDt.Text = FnChkDBNull(.Item("SanctionDt"), "String")
                VLBOpeningDt.Text = FnChkDBNull(.Item("OpeningDt"), "String")
                VLBTenureMonths.Text = FnChkDBNull(.Item("TenureMonths"), "String")
                VLBTenureDays.Text = FnChkDBNull(.Item("TenureDays"), "String")
                VLBExpiryDt.Text = FnChkDBNull(.Item("ExpiryDt"), "String")
                VLBValueDt.Text = FnChkDBNull(.Item("ValueDt"), "String")
                DVLBEmpDgnCd.Text = FnChkDBNull(.Item("DEmpDgnCd"), "String")
                VLBEmpDgnCd.Text = FnChkDBNull(.Item("EmpDgnCd"), "String")
                DVLBSanctionBy.Text = FnChkDBNull(.Item("DSanctionBy"), "String")
                VLBSanctionBy.Text = FnChkDBNull(.Item("SanctionBy"), "String")
                ' ClearSelection runs first so the earlier selection is not left alongside the new
                ' one. The stored value must match an item in the list. If it does not,
                ' FindByValue returns Nothing, setting Selected raises an exception, and the Catch
                ' below rethrows it with the remaining fields still unfilled.
                CBOSanctnAuth.ClearSelection()
                CBOSanctnAuth.Items.FindByValue(FnChkDBNull(.Item("SanctnAuth"), "String")).Selected = True
                TXTLSONO.Text = FnChkDBNull(.Item("LSONO"), "String")
                VLBCyID.Text = FnChkDBNull(.Item("CyID"), "String")
                ' Has the same precondition as the sanction authority list: the stored rate value
                ' must be one of the list's item values.
                CBOSplRateID.ClearSelection()
                CBOSplRateID.Items.FindByValue(FnChkDBNull(.Item("SplRateID"), "String")).Selected = True

                ' Has the same precondition: the stored variance value must be one of the list's
                ' item values.
                CBOIntVariance.ClearSelection()
                CBOIntVariance.Items.FindByValue(FnChkDBNull(.Item("IntVariance"), "String")).Selected = True
                VLBIntVarRate.Text = FnChkDBNull(.Item("IntVarRate"), "String")
                VLBMoratoriumMonth.Text = FnChkDBNull(.Item("MoratoriumMonth"), "String")
                VLBBalanceDays.Text = FnChkDBNull(.Item("BalanceDays"), "String")
                VLBRepayStDt.Text = FnChkDBNull(.Item("RepayStDt"), "String")
                ' Remarks are stored encoded and pass through objEncoder.Decode before they reach
                ' the multi-line box. FnClearCtls blanks the box through the same decoder.
                MULRemarks.Text = objEncoder.Decode(FnChkDBNull(.Item("Remarks"), "String"))

            End With

            ' The control table feeds mostly hidden fields plus the three instalment labels. This
            ' block must run before the charges block, because that block reads HDNAcctCharge,
            ' which is set here.
            Dim drTBLCONTROL As DataRow
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                drTBLCONTROL = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(drTBLCONTROL)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                HDNDefaulterList.Value = FnChkDBNull(.Item("DefaulterList"), "String")
                HDNAddressHdn.Value = FnChkDBNull(.Item("AddressHdn"), "String")
                HDNAcctCharge.Value = FnChkDBNull(.Item("AcctCharge"), "String")
                HDNHdnRepaySch.Value = FnChkDBNull(.Item("HdnRepaySch"), "String")
                HDNIntParam.Value = FnChkDBNull(.Item("IntParam"), "String")
                HDNROI.Value = FnChkDBNull(.Item("ROI"), "String")
                HDNRepayTemp.Value = FnChkDBNull(.Item("RepayTemp"), "String")
                HDNMnuID.Value = FnChkDBNull(.Item("MnuID"), "String")
                HDNScrMVal.Value = FnChkDBNull(.Item("ScrMVal"), "String")
                HDNAddressRdOnly.Value = FnChkDBNull(.Item("AddressRdOnly"), "String")
                HDNGroupID.Value = FnChkDBNull(.Item("GroupID"), "String")
                VLBInstallmentAmount.Text = FnChkDBNull(.Item("InstallmentAmount"), "String")
                VLBFirstMonInst.Text = FnChkDBNull(.Item("FirstMonInst"), "String")
                VLBRestMonthInst.Text = FnChkDBNull(.Item("RestMonthInst"), "String")
            End With

            ' Customer master columns fill the member identity, father/husband name and
            ' date-of-birth fields and the repatriate check box.
            Dim drCUS_tCusMst As DataRow
            If dsFlds.Tables("CUS_tCusMst").Rows.Count <= 0 Then
                drCUS_tCusMst = dsFlds.Tables("CUS_tCusMst").NewRow
                dsFlds.Tables("CUS_tCusMst").Rows.Add(drCUS_tCusMst)
            End If
            With dsFlds.Tables("CUS_tCusMst").Rows(0)
                HDNMemFatHusFName.Value = FnChkDBNull(.Item("MemFatHusFName"), "String")
                HDNMemFatHusMName.Value = FnChkDBNull(.Item("MemFatHusMName"), "String")
                VLBMemId.Text = FnChkDBNull(.Item("MemId"), "String")
                VLBSurType.Text = FnChkDBNull(.Item("SurType"), "String")
                VLBMemFatHusLName.Text = FnChkDBNull(.Item("MemFatHusLName"), "String")
                VLBDOB.Text = FnChkDBNull(.Item("DOB"), "String")
                FnSetBlnValue(CHKWhetherRepatriate, FnChkDBNull(.Item("WhetherRepatriate"), "String"))
            End With

            ' A row is added to this table when it is empty, the same as for the other tables,
            ' before its With block.
            Dim drSAM_tAddDetl As DataRow
            If dsFlds.Tables("SAM_tAddDetl").Rows.Count <= 0 Then
                drSAM_tAddDetl = dsFlds.Tables("SAM_tAddDetl").NewRow
                dsFlds.Tables("SAM_tAddDetl").Rows.Add(drSAM_tAddDetl)
            End If
            With dsFlds.Tables("SAM_tAddDetl").Rows(0)
            End With

            Dim drLON_tAcctCharges As DataRow
            If dsFlds.Tables("LON_tAcctCharges").Rows.Count <= 0 Then
                drLON_tAcctCharges = dsFlds.Tables("LON_tAcctCharges").NewRow
                dsFlds.Tables("LON_tAcctCharges").Rows.Add(drLON_tAcctCharges)
            End If
            With dsFlds.Tables("LON_tAcctCharges").Rows(0)
                ' FnSetToChkLst receives the check list, the ChargeId value and HDNAcctCharge. The
                ' value in HDNAcctCharge comes from the TBLCONTROL block above, so moving this
                ' block earlier would give FnSetToChkLst an older value in that field.
                FnSetToChkLst(CKLChargeId, FnChkDBNull(.Item("ChargeId"), "String"), HDNAcctCharge)
            End With

            Dim drTBLCONTROLDEF As DataRow
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                drTBLCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drTBLCONTROLDEF)
            End If
            ' The definition table fills hidden fields only, including HDNDisableAll, which
            ' FnClearCtls also blanks.
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
                HdnDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
                HDNDisableAll.Value = FnChkDBNull(.Item("DisableAll"), "String")
            End With

            ' The task table gets its empty row before FnGetOMTaskGroup runs, so that call can
            ' rely on TBLOMTASK having at least one row.
            Dim drTBLOMTASK As DataRow
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                drTBLOMTASK = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drTBLOMTASK)
            End If
            ' The whole DataSet is handed on after every control has been filled, so this is the
            ' last step of the load.
            FnGetOMTaskGroup(dsFlds)

        Catch ex As Exception
            ' A bare Throw rethrows the caught exception with its original stack trace, and the
            ' caller sees which lookup failed.
            Throw
        End Try
    End Function
#End Region

#Region "ClearCtls"
    ''' <summary>
    ''' Has an empty body. Calling it leaves all controls as they are.
    ''' </summary>
    Function FnClearParentFrmCtls()
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Blanks every field that FnRetriveFromDs fills from the record except the account key pair,
    ''' which FnClearKeyCtls handles. The two do not mirror each other exactly. This method also
    ''' blanks HDNParamValue, HDNParam and HDNTag, which the load never sets, and it leaves the
    ''' branch and product fields, HDNOprBrID, HDNProcessingDt and the status-bar values untouched.
    ''' </summary>
    Function FnClearCtls()
        Try
            VLBAlterAcctID.Text = ""
            HDNDefaulterList.Value = ""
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
            HDNROI.Value = ""
            HDNRepayTemp.Value = ""
            HDNMnuID.Value = ""
            HDNScrMVal.Value = ""
            HDNAddressRdOnly.Value = ""
            HDNTitle.Value = ""
            HDNInitial.Value = ""
            HDNMemFName.Value = ""
            HDNMemMName.Value = ""
            HDNMemFatHusFName.Value = ""
            HDNMemFatHusMName.Value = ""
            HDNTenureYears.Value = ""
            HDNGroupID.Value = ""
            DVLBCusBrID.Text = ""
            VLBCusBrID.Text = ""
            DVLBCusID.Text = ""
            VLBCusID.Text = ""
            VLBMemId.Text = ""
            VLBMemLName.Text = ""
            VLBSurType.Text = ""
            VLBMemFatHusLName.Text = ""
            VLBDOB.Text = ""
            ' A Boolean False is passed here, while the load passes the string column value for
            ' the same check box.
            FnSetBlnValue(CHKWhetherRepatriate, False)
            FnSetBlnValue(CHKAcctLevelAdd, False)
            VLBPurpofLn.Text = ""
            DVLBAppRegNo.Text = ""
            VLBAppRegNo.Text = ""
            DVLBSectorCode.Text = ""
            VLBSectorCode.Text = ""
            VLBAppliedAmt.Text = ""
            VLBTotEligibleAmt.Text = ""
            VLBSanctionAmt.Text = ""
            VLBLnAmt.Text = ""
            VLBSanctionDt.Text = ""
            VLBOpeningDt.Text = ""
            VLBTenureMonths.Text = ""
            VLBTenureDays.Text = ""
            VLBExpiryDt.Text = ""
            VLBValueDt.Text = ""
            DVLBEmpDgnCd.Text = ""
            VLBEmpDgnCd.Text = ""
            DVLBSanctionBy.Text = ""
            VLBSanctionBy.Text = ""
            ' The list controls only lose their selection. Their items stay in place, so a later
            ' load can still find its values in them.
            CBOSanctnAuth.ClearSelection()
            TXTLSONO.Text = ""
            VLBCyID.Text = ""
            CBOSplRateID.ClearSelection()
            CKLChargeId.ClearSelection()
            CBOIntVariance.ClearSelection()
            VLBIntVarRate.Text = ""
            VLBMoratoriumMonth.Text = ""
            VLBBalanceDays.Text = ""
            VLBRepayStDt.Text = ""
            VLBInstallmentAmount.Text = ""
            VLBFirstMonInst.Text = ""
            VLBRestMonthInst.Text = ""
            MULRemarks.Text = objEncoder.Decode("")
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "ClearKeyCtls"
    ''' <summary>
    ''' Has an empty body, like the other ParentFrm methods in this file.
    ''' </summary>
    Function FnClearParentFrmKeyCtls()
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Only the account ID pair is blanked. Keeping this separate from FnClearCtls lets the rest of
    ''' the form be reset while the entered key remains.
    ''' </summary>
    Function FnClearKeyCtls()
        Try
            DTXTAcctID.Text = ""
            TXTAcctID.Text = ""
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnFocusToFirstCtl"
    ''' <summary>
    ''' Focus goes to VLBAlterAcctID only while that field is enabled. Both the child-page and
    ''' standalone branches take the same action, so IsChildPage does not change the result.
    ''' </summary>
    Function FnFocusToFirstCtl()
        Try
            If IsChildPage Then
                If VLBAlterAcctID.Enabled = True Then
                    SetFocus("VLBAlterAcctID")
                End If
            Else
                If VLBAlterAcctID.Enabled = True Then
                    SetFocus("VLBAlterAcctID")
                End If
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "EnableCtls"
    ''' <summary>
    ''' Has an empty body. The Enabled argument is not read.
    ''' </summary>
    Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Server controls take Enabled directly, while the HTML buttons take Disabled = Not Enabled.
    ''' For example, Enabled = False leaves VLBLnAmt.Enabled False and BTNRepaymentSch.Disabled
    ''' True. The account key fields and the D-prefixed display controls are not changed here.
    ''' </summary>
    Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            VLBAlterAcctID.Enabled = Enabled
            VLBCusBrID.Enabled = Enabled
            VLBCusID.Enabled = Enabled
            VLBMemId.Enabled = Enabled
            VLBMemLName.Enabled = Enabled
            VLBSurType.Enabled = Enabled
            VLBMemFatHusLName.Enabled = Enabled
            VLBDOB.Enabled = Enabled
            CHKWhetherRepatriate.Enabled = Enabled
            CHKAcctLevelAdd.Enabled = Enabled
            BTNADDRESS.Disabled = Not Enabled
            BTNADDRESS.Disabled = Not Enabled
            VLBPurpofLn.Enabled = Enabled
            VLBAppRegNo.Enabled = Enabled
            VLBSectorCode.Enabled = Enabled
            VLBAppliedAmt.Enabled = Enabled
            VLBTotEligibleAmt.Enabled = Enabled
            VLBSanctionAmt.Enabled = Enabled
            VLBLnAmt.Enabled = Enabled
            VLBSanctionDt.Enabled = Enabled
            VLBOpeningDt.Enabled = Enabled
            VLBTenureMonths.Enabled = Enabled
            VLBTenureDays.Enabled = Enabled
            VLBExpiryDt.Enabled = Enabled
            VLBValueDt.Enabled = Enabled
            VLBEmpDgnCd.Enabled = Enabled
            VLBSanctionBy.Enabled = Enabled
            CBOSanctnAuth.Enabled = Enabled
            TXTLSONO.Enabled = Enabled
            VLBCyID.Enabled = Enabled
            CBOSplRateID.Enabled = Enabled
            CKLChargeId.Enabled = Enabled
            BTNInterestParameter.Disabled = Not Enabled
            CBOIntVariance.Enabled = Enabled
            VLBIntVarRate.Enabled = Enabled
            BTNInterestRate.Disabled = Not Enabled
            VLBMoratoriumMonth.Enabled = Enabled
            VLBBalanceDays.Enabled = Enabled
            VLBRepayStDt.Enabled = Enabled
            BTNRepaymentCalc.Disabled = Not Enabled
            VLBInstallmentAmount.Enabled = Enabled
            BTNRepaymentSch.Disabled = Not Enabled
            VLBFirstMonInst.Enabled = Enabled
            VLBRestMonthInst.Enabled = Enabled
            MULRemarks.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "EnableBtnCtls"
    ''' <summary>
    ''' Has an empty body. The Enabled argument is not read.
    ''' </summary>
    Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Toggles the same five buttons that FnEnableCtls sets, without touching any field. The
    ''' buttons can therefore be opened or locked separately from the data controls.
    ''' </summary>
    Function FnEnableBtnCtls(ByVal Enabled As Boolean)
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
#End Region

#Region "EnableKeyCtls"
    ''' <summary>
    ''' Has an empty body. The Enabled argument is not read.
    ''' </summary>
    Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function

#End Region

End Class
