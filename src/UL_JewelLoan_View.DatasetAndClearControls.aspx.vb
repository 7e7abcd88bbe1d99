' Copies a loan record between the shared DataSet dsFlds and the page's controls, and also clears,
' enables and focuses those controls. FnRetriveFromDs reads row 0 of each named table into labels,
' hidden fields, lists and the jewel grid, adding a blank row to any empty table first so that
' every row lookup succeeds. FnClearCtls blanks roughly the same set of controls, and
' FnClearKeyCtls blanks only the account ID pair. FnEnableCtls and FnEnableBtnCtls switch edit
' state; for HTML buttons the flag is inverted because those controls expose Disabled rather than
' Enabled.
#Region "Directives"
Imports System.Data.SqlClient
Imports System.Data
Imports DALHelper
Imports DALHelper.clsExceptionHandler
Imports System.Data.Common
Imports System.Math
Imports System.Web.UI.WebControls
Imports ClosedXML.Excel
#End Region

Partial Public Class UL_JewelLoan_View
	Inherits System.Web.UI.Page

#Region "Common To Parent"
	''' <summary>
	''' Loads every bound control from dsFlds one table at a time. Each table's row 0 is made to
	''' exist before it is read, and values pass through FnChkDBNull before assignment. No value is
	''' returned. Any exception is rethrown unchanged by the bare Throw, so a failure partway
	''' through leaves the controls loaded before it already set.
	''' </summary>
	Function FnRetriveFromDs() As Object
		Try

			' The four status spans are filled before any table is touched, so they keep their new
			' text even if a later table read throws.
			sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
			sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
			sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
			sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

			Dim DRLON_tInstEnt, DRCUS_tCusMst, DRLON_tJLDetl, DRSAM_tAddDetl, _
			DRLON_tAcctCharges, DRTBLCONTROL, DRTBLCONTROLDEF, DRTBLOMTASK As DataRow

			' When the table is empty, a new row is added to it, not just created. It stays in
			' dsFlds afterwards, so later code also sees one row here.
			If dsFlds.Tables("LON_tInstEnt").Rows.Count <= 0 Then
				DRLON_tInstEnt = dsFlds.Tables("LON_tInstEnt").NewRow()
				dsFlds.Tables("LON_tInstEnt").Rows.Add(DRLON_tInstEnt)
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
				HDNAppliedAmt.Value = FnChkDBNull(.Item("AppliedAmt"), "String")
				HDNTenureYears.Value = FnChkDBNull(.Item("TenureYears"), "String")
				HDNValueDt.Value = FnChkDBNull(.Item("ValueDt"), "String")
				HDNProcessingDt.Value = FnChkDBNull(.Item("ProcessingDt"), "String")
				DVLBCusBrID.Text = FnChkDBNull(.Item("DCusBrID"), "String")
				VLBCusBrID.Text = FnChkDBNull(.Item("CusBrID"), "String")
				DVLBCusID.Text = FnChkDBNull(.Item("DCusID"), "String")
				VLBCusID.Text = FnChkDBNull(.Item("CusID"), "String")
				VLBMemLName.Text = FnChkDBNull(.Item("MemLName"), "String")
				FnSetBlnValue(CHKAcctLevelAdd, FnChkDBNull(.Item("AcctLevelAdd"), "String"))
				VLBPurpofLn.Text = FnChkDBNull(.Item("PurpofLn"), "String")
				DVLBSectorCode.Text = FnChkDBNull(.Item("DSectorCode"), "String")
				VLBSectorCode.Text = FnChkDBNull(.Item("SectorCode"), "String")
				VLBSanctionAmt.Text = FnChkDBNull(.Item("SanctionAmt"), "String")
				VLBLnAmt.Text = FnChkDBNull(.Item("LnAmt"), "String")
				VLBSanctionDt.Text = FnChkDBNull(.Item("SanctionDt"), "String")
				VLBOpeningDt.Text = FnChkDBNull(.Item("OpeningDt"), "String")
				VLBTenureMonths.Text = FnChkDBNull(.Item("TenureMonths"), "String")
				HDNTenureDays.Value = FnChkDBNull(.Item("TenureDays"), "String")
				VLBExpiryDt.Text = FnChkDBNull(.Item("ExpiryDt"), "String")

				CBOJLOptionChg.ClearSelection()
				' ClearSelection runs first because a single-select list may not have two items
				' marked selected. If the stored value matches no item, FindByValue returns
				' Nothing, and setting Selected throws, which ends the whole load.
				CBOJLOptionChg.Items.FindByValue(FnChkDBNull(.Item("JLOptionChg"), "String")).Selected = True
				HDNTotNoOfJLItems.Value = FnChkDBNull(.Item("TotNoOfJLItems"), "String")
				VLBTotGrWt.Text = FnChkDBNull(.Item("TotGrWt"), "String")
				VLBTotIgnoreWt.Text = FnChkDBNull(.Item("TotIgnoreWt"), "String")
				VLBTotNetWt.Text = FnChkDBNull(.Item("TotNetWt"), "String")
				VLBTotJLValue.Text = FnChkDBNull(.Item("TotJLValue"), "String")
				VLBTotEligibleAmt.Text = FnChkDBNull(.Item("TotEligibleAmt"), "String")
				VLBCyID.Text = FnChkDBNull(.Item("CyID"), "String")
				CBOSplRateID.ClearSelection()
				CBOSplRateID.Items.FindByValue(FnChkDBNull(.Item("SplRateID"), "String")).Selected = True
				CBOIntVariance.ClearSelection()
				CBOIntVariance.Items.FindByValue(FnChkDBNull(.Item("IntVariance"), "String")).Selected = True
				VLBIntVarRate.Text = FnChkDBNull(.Item("IntVarRate"), "String")
				' Remarks are stored encoded and decoded before display. FnClearCtls passes an
				' empty string through the same Decode.
				MULRemarks.Text = objEncoder.Decode(FnChkDBNull(.Item("Remarks"), "String"))
			End With

			If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
				DRTBLCONTROL = dsFlds.Tables("TBLCONTROL").NewRow()
				dsFlds.Tables("TBLCONTROL").Rows.Add(DRTBLCONTROL)
			End If
			With dsFlds.Tables("TBLCONTROL").Rows(0)
				HDNDefaulterList.Value = FnChkDBNull(.Item("DefaulterList"), "String")
				HDNAddressHdn.Value = FnChkDBNull(.Item("AddressHdn"), "String")
				HDNAcctCharge.Value = FnChkDBNull(.Item("AcctCharge"), "String")
				HDNIntParam.Value = FnChkDBNull(.Item("IntParam"), "String")
				HDNROI.Value = FnChkDBNull(.Item("ROI"), "String")
				HDNMnuID.Value = FnChkDBNull(.Item("MnuID"), "String")
				HDNScrMVal.Value = FnChkDBNull(.Item("ScrMVal"), "String")
				HDNAddressRdOnly.Value = FnChkDBNull(.Item("AddressRdOnly"), "String")
				VLBAppraiserFee.Text = FnChkDBNull(.Item("AppraiserFee"), "String")
				' The jewel grid's state comes back from four TBLCONTROL columns: grid XML, totals
				' XML, deleted rows and record count. Only the count is converted as Int32; the
				' other three are converted as String.
				GRDJLDetlGrid.GetGridXml = FnChkDBNull(.Item("JLDetlGrid_GrdXml"), "String")
				GRDJLDetlGrid.GetTotXml = FnChkDBNull(.Item("JLDetlGrid_TotXml"), "String")
				GRDJLDetlGrid.GetDelRows = FnChkDBNull(.Item("JLDetlGrid_DelRows"), "String")
				GRDJLDetlGrid.GetRecCnt = FnChkDBNull(.Item("JLDetlGrid_GridRecCnt"), "Int32")

			End With

			' The customer master row fills the member and relation fields and the repatriate
			' checkbox. A missing row is replaced by a blank one, the same way as the other
			' tables.
			If dsFlds.Tables("CUS_tCusMst").Rows.Count <= 0 Then
				DRCUS_tCusMst = dsFlds.Tables("CUS_tCusMst").NewRow()
				dsFlds.Tables("CUS_tCusMst").Rows.Add(DRCUS_tCusMst)
			End If
			With dsFlds.Tables("CUS_tCusMst").Rows(0)
				HDNMemFatHusFName.Value = FnChkDBNull(.Item("MemFatHusFName"), "String")
				HDNMemFatHusMName.Value = FnChkDBNull(.Item("MemFatHusMName"), "String")
				VLBMemId.Text = FnChkDBNull(.Item("MemId"), "String")
				VLBSurType.Text = FnChkDBNull(.Item("SurType"), "String")
				VLBMemFatHusLName.Text = FnChkDBNull(.Item("MemFatHusLName"), "String")
				FnSetBlnValue(CHKWhetherRepatriate, FnChkDBNull(.Item("WhetherRepatriate"), "String"))

			End With
			If dsFlds.Tables("LON_tJLDetl").Rows.Count <= 0 Then
				DRLON_tJLDetl = dsFlds.Tables("LON_tJLDetl").NewRow()
				dsFlds.Tables("LON_tJLDetl").Rows.Add(DRLON_tJLDetl)
			End If
			' The jewel detail row fills hidden fields only. The visible jewel lines come from the
			' grid XML restored above.
			With dsFlds.Tables("LON_tJLDetl").Rows(0)
				HDNColl_ID.Value = FnChkDBNull(.Item("Coll_ID"), "String")
				HDNSeqNo.Value = FnChkDBNull(.Item("SeqNo"), "String")
				HDNJewelType.Value = FnChkDBNull(.Item("JewelType"), "String")
				HDNPartiOfJewels.Value = FnChkDBNull(.Item("PartiOfJewels"), "String")
				HDNNoOfItems.Value = FnChkDBNull(.Item("NoOfItems"), "String")
				HDNGrWt.Value = FnChkDBNull(.Item("GrWt"), "String")
				HDNIgnoreWt.Value = FnChkDBNull(.Item("IgnoreWt"), "String")
				HDNNetWt.Value = FnChkDBNull(.Item("NetWt"), "String")
				HDNJLValue.Value = FnChkDBNull(.Item("JLValue"), "String")
				HDNEligibleAmt.Value = FnChkDBNull(.Item("EligibleAmt"), "String")


			End With

			If dsFlds.Tables("SAM_tAddDetl").Rows.Count <= 0 Then
				DRSAM_tAddDetl = dsFlds.Tables("SAM_tAddDetl").NewRow()
				dsFlds.Tables("SAM_tAddDetl").Rows.Add(DRSAM_tAddDetl)
			End If
			With dsFlds.Tables("SAM_tAddDetl").Rows(0)
			End With

			If dsFlds.Tables("LON_tAcctCharges").Rows.Count <= 0 Then
				DRLON_tAcctCharges = dsFlds.Tables("LON_tAcctCharges").NewRow()
				dsFlds.Tables("LON_tAcctCharges").Rows.Add(DRLON_tAcctCharges)
			End If
			With dsFlds.Tables("LON_tAcctCharges").Rows(0)
				' HDNAcctCharge is passed in after the TBLCONTROL block has already set it. Moving
				' this block above that one would hand FnSetToChkLst the control's earlier value.
				FnSetToChkLst(CKLChargeId, FnChkDBNull(.Item("ChargeId"), "String"), HDNAcctCharge)
			End With

			If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
				DRTBLCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").NewRow()
				dsFlds.Tables("TBLCONTROLDEF").Rows.Add(DRTBLCONTROLDEF)
			End If

			With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
				HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
				HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
				HdnDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
				HDNDisableAll.Value = FnChkDBNull(.Item("DisableAll"), "String")
			End With

			' TBLOMTASK gets no field reads here, but it is given a row before dsFlds goes to
			' FnGetOMTaskGroup, so that call finds at least one row in it.
			If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
				DRTBLOMTASK = dsFlds.Tables("TBLOMTASK").NewRow()
				dsFlds.Tables("TBLOMTASK").Rows.Add(DRTBLOMTASK)
			End If

			FnGetOMTaskGroup(dsFlds)
		Catch
			Throw
		End Try

	End Function

	Function FnClearParentFrmCtls() As Object
		Try

		Catch
			Throw
		End Try

	End Function

	''' <summary>
	''' Resets the data controls to empty. It also blanks HDNPRESAN_PK_ID, HDNParamValue, HDNParam
	''' and HDNTag, which the load never sets. It leaves alone the branch, product and account ID
	''' boxes, HDNOprBrID and the status spans; FnClearKeyCtls handles the account IDs.
	''' </summary>
	Function FnClearCtls() As Object
		Try
			VLBAlterAcctID.Text = ""
			HDNDefaulterList.Value = ""
			HDNAddressHdn.Value = ""
			HDNBrID_FK.Value = ""
			HDNPrdID_FK.Value = ""
			HDNCusID_FK.Value = ""
			HDNPRESAN_PK_ID.Value = ""
			HDNAcctCharge.Value = ""
			HDNParamValue.Value = ""
			HDNParam.Value = ""
			HDNTag.Value = ""
			HDNIntParam.Value = ""
			HDNROI.Value = ""
			HDNMnuID.Value = ""
			HDNScrMVal.Value = ""
			HDNAddressRdOnly.Value = ""
			HDNTitle.Value = ""
			HDNInitial.Value = ""
			HDNMemFName.Value = ""
			HDNMemMName.Value = ""
			HDNMemFatHusFName.Value = ""
			HDNMemFatHusMName.Value = ""
			HDNAppliedAmt.Value = ""
			HDNTenureYears.Value = ""
			HDNColl_ID.Value = ""
			HDNSeqNo.Value = ""
			DVLBCusBrID.Text = ""
			VLBCusBrID.Text = ""
			DVLBCusID.Text = ""
			VLBCusID.Text = ""
			VLBMemId.Text = ""
			VLBMemLName.Text = ""
			VLBSurType.Text = ""
			VLBMemFatHusLName.Text = ""
			' The checkboxes get a Boolean False here, while the load passes FnSetBlnValue a
			' string taken from the row.
			FnSetBlnValue(CHKWhetherRepatriate, False)
			FnSetBlnValue(CHKAcctLevelAdd, False)
			VLBPurpofLn.Text = ""
			DVLBSectorCode.Text = ""
			VLBSectorCode.Text = ""
			VLBSanctionAmt.Text = ""
			VLBAppraiserFee.Text = ""
			VLBLnAmt.Text = ""
			VLBSanctionDt.Text = ""
			VLBOpeningDt.Text = ""
			HDNValueDt.Value = ""
			HDNProcessingDt.Value = ""
			VLBTenureMonths.Text = ""
			HDNTenureDays.Value = ""
			VLBExpiryDt.Text = ""
			' List controls are left with no item selected rather than reset to a default item,
			' and the grid is emptied through its own ClearGrid.
			CBOJLOptionChg.ClearSelection()
			GRDJLDetlGrid.ClearGrid()
			HDNJewelType.Value = ""
			HDNPartiOfJewels.Value = ""
			HDNNoOfItems.Value = ""
			HDNGrWt.Value = ""
			HDNIgnoreWt.Value = ""
			HDNNetWt.Value = ""
			HDNJLValue.Value = ""
			HDNEligibleAmt.Value = ""
			HDNTotNoOfJLItems.Value = ""
			VLBTotGrWt.Text = ""
			VLBTotIgnoreWt.Text = ""
			VLBTotNetWt.Text = ""
			VLBTotJLValue.Text = ""
			VLBTotEligibleAmt.Text = ""
			VLBCyID.Text = ""
			CBOSplRateID.ClearSelection()
			CKLChargeId.ClearSelection()
			CBOIntVariance.ClearSelection()
			VLBIntVarRate.Text = ""
			' Decoding an empty string keeps the remarks box cleared through the same path the
			' load uses.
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

	Function FnClearParentFrmKeyCtls() As Object
		Try

		Catch
			Throw
		End Try

	End Function

	''' <summary>
	''' Clears only the display and value forms of the account ID. Branch and product boxes keep
	''' their values, so a new account can be entered under the same branch and product.
	''' </summary>
	Function FnClearKeyCtls() As Object
		Try
			DTXTAcctID.Text = ""
			TXTAcctID.Text = ""
		Catch
			Throw
		End Try

	End Function

	''' <summary>
	''' Both branches of the IsChildPage test do the same thing. Focus goes to VLBAlterAcctID only
	''' while it is enabled; otherwise no SetFocus call is made.
	''' </summary>
	Function FnFocusToFirstCtl() As Object

		Try
			If IsChildPage = True Then
				If VLBAlterAcctID.Enabled = True Then SetFocus("VLBAlterAcctID")
			Else
				If VLBAlterAcctID.Enabled = True Then SetFocus("VLBAlterAcctID")
			End If
		Catch
			Throw
		End Try
	End Function

	Function FnEnableParentFrmCtls(ByVal Enabled As Boolean) As Object
		Try

		Catch
			Throw
		End Try
	End Function
	''' <summary>
	''' Toggles the editable data controls together. Web controls take Enabled directly, while
	''' BTNAddress, btnAddToGRDJLDetlGrid and the two interest buttons take Not Enabled through
	''' Disabled. For example, passing False sets their Disabled to True. The account ID boxes and
	''' hidden fields are not touched.
	''' </summary>
	Function FnEnableCtls(ByVal Enabled As Boolean) As Object
		Try
			VLBAlterAcctID.Enabled = Enabled
			VLBCusBrID.Enabled = Enabled
			VLBCusID.Enabled = Enabled
			VLBMemId.Enabled = Enabled
			VLBMemLName.Enabled = Enabled
			VLBSurType.Enabled = Enabled
			VLBMemFatHusLName.Enabled = Enabled
			CHKWhetherRepatriate.Enabled = Enabled
			CHKAcctLevelAdd.Enabled = Enabled
			BTNAddress.Disabled = Not Enabled
			VLBPurpofLn.Enabled = Enabled
			VLBSectorCode.Enabled = Enabled
			VLBSanctionAmt.Enabled = Enabled
			VLBAppraiserFee.Enabled = Enabled
			VLBLnAmt.Enabled = Enabled
			VLBSanctionDt.Enabled = Enabled
			VLBOpeningDt.Enabled = Enabled
			VLBTenureMonths.Enabled = Enabled
			VLBExpiryDt.Enabled = Enabled
			CBOJLOptionChg.Enabled = Enabled
			GRDJLDetlGrid.Enabled = Enabled
			btnAddToGRDJLDetlGrid.Disabled = Not Enabled
			VLBTotGrWt.Enabled = Enabled
			VLBTotIgnoreWt.Enabled = Enabled
			VLBTotNetWt.Enabled = Enabled
			VLBTotJLValue.Enabled = Enabled
			VLBTotEligibleAmt.Enabled = Enabled
			VLBCyID.Enabled = Enabled
			CBOSplRateID.Enabled = Enabled
			CKLChargeId.Enabled = Enabled
			BTNInterestParameter.Disabled = Not Enabled
			CBOIntVariance.Enabled = Enabled
			VLBIntVarRate.Enabled = Enabled
			BTNInterestRate.Disabled = Not Enabled
			MULRemarks.Enabled = Enabled
		Catch
			Throw
		End Try
	End Function

	Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean) As Object
		Try

		Catch
			Throw
		End Try
	End Function

	''' <summary>
	''' Sets the same three buttons that FnEnableCtls sets, so they can be switched without changing
	''' the data fields' state. Calling both with different flags leaves the buttons as the later
	''' call set them.
	''' </summary>
	Function FnEnableBtnCtls(ByVal Enabled As Boolean) As Object
		Try
			BTNAddress.Disabled = Not Enabled
			BTNInterestParameter.Disabled = Not Enabled
			BTNInterestRate.Disabled = Not Enabled
		Catch
			Throw
		End Try
	End Function

End Class
