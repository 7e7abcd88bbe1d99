' Moves data between the page's dataset dsFlds and the controls of a loan-on-cash-certificate view
' page, and clears, enables and focuses those controls. FnRetriveFromDs reads row 0 of each table
' it uses from dsFlds, first adding a blank row to any empty table so the lookups that follow
' always find a row. Each value goes through FnChkDBNull before it reaches a text box, label,
' hidden field, check box, list or grid. FnClearCtls and FnClearKeyCtls blank many of the same
' controls, and the FnEnable methods toggle them. Every method wraps its body in Try with a bare
' Throw, so errors reach the caller with their original stack.
Imports System.Math
Imports System.Web.Services
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports TTUtils
Imports System.Web
Imports System.Data
Imports TTDataAccess
Imports System.Configuration.ConfigurationManager
Imports TTSession

Partial Public Class UL_LoanOnCashCertificate_View
  Inherits System.Web.UI.Page

#Region "Function to retrive values to controls"
  ''' <summary>
  ''' Needs dsFlds to hold every table named below, each with the columns read from it. A missing
  ''' table makes Tables(name) return Nothing, so the next line throws; a missing column makes Item
  ''' throw. Declared without a return type, the function returns Nothing as Object.
  ''' </summary>
  Function FnRetriveFromDs()
    Try


      ' These status fields come from FnRtnColValue rather than from a dsFlds row, so they are
      ' filled even if a table read below fails.
      sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
      sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
      sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
      sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")


      ' An empty table gets one blank row, so Rows(0) below never fails; that row's columns hold
      ' DBNull and go to FnChkDBNull. The row stays in dsFlds after this call, so an empty table
      ' comes out holding one row.
      If dsFlds.Tables("LON_tInstEnt").Rows.Count <= 0 Then
        Dim NewRowLON_tInstEnt As DataRow
        NewRowLON_tInstEnt = dsFlds.Tables("LON_tInstEnt").NewRow
        dsFlds.Tables("LON_tInstEnt").Rows.Add(NewRowLON_tInstEnt)
      End If
      With dsFlds.Tables("LON_tInstEnt").Rows(0)

        DTXTBrID.Text = FnChkDBNull(.Item("DBrID"), "String")
        TXTBrID.Text = FnChkDBNull(.Item("BrID"), "String")
        DLBLPrdID.Text = FnChkDBNull(.Item("DPrdID"), "String")
        LBLPrdID.Text = FnChkDBNull(.Item("PrdID"), "String")
        DTXTAcctID.Text = FnChkDBNull(.Item("DAcctID"), "String")
        TXTAcctID.Text = FnChkDBNull(.Item("AcctID"), "String")
        VLBAlterAcctID.Text = FnChkDBNull(.Item("AlterAcctID"), "String")

        ' Hidden fields carry these values through the page without showing them; FnClearCtls
        ' blanks most of them, but HDNOprBrID is not among them.
        HDNOprBrID.Value = FnChkDBNull(.Item("OprBrID"), "String")
        HDNBrID_FK.Value = FnChkDBNull(.Item("BrID_FK"), "String")
        HDNPrdID_FK.Value = FnChkDBNull(.Item("PrdID_FK"), "String")
        HDNCusID_FK.Value = FnChkDBNull(.Item("CusID_FK"), "String")
        HDNTitle.Value = FnChkDBNull(.Item("Title"), "String")
        HDNInitial.Value = FnChkDBNull(.Item("Initial"), "String")
        HDNMemFName.Value = FnChkDBNull(.Item("MemFName"), "String")
        HDNMemMName.Value = FnChkDBNull(.Item("MemMName"), "String")
        HDNAppliedAmt.Value = FnChkDBNull(.Item("AppliedAmt"), "String")
        HDNTotEligibleAmt.Value = FnChkDBNull(.Item("TotEligibleAmt"), "String")
        HDNValueDt.Value = FnChkDBNull(.Item("ValueDt"), "String")
        HDNProcessingDt.Value = FnChkDBNull(.Item("ProcessingDt"), "String")
        DVLBCusBrID.Text = FnChkDBNull(.Item("DCusBrID"), "String")
        VLBCusBrID.Text = FnChkDBNull(.Item("CusBrID"), "String")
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
        VLBExpiryDt.Text = FnChkDBNull(.Item("ExpiryDt"), "String")
        VLBCyID.Text = FnChkDBNull(.Item("CyID"), "String")
        ' ClearSelection runs first so only the found item ends up selected. The stored SplRateID
        ' must match an item value, since FindByValue returns Nothing when none matches and
        ' setting Selected then throws.
        CBOSplRateID.ClearSelection()
        CBOSplRateID.Items.FindByValue(FnChkDBNull(.Item("SplRateID"), "String")).Selected = True
        ' Same clear-then-select step as CBOSplRateID; IntVariance must match an item value in the
        ' same way.
        CBOIntVariance.ClearSelection()
        CBOIntVariance.Items.FindByValue(FnChkDBNull(.Item("IntVariance"), "String")).Selected = True
        VLBIntVarRate.Text = FnChkDBNull(.Item("IntVarRate"), "String")
        ' Remarks is decoded through objEncoder before display; FnClearCtls also sends its blank
        ' value through the same Decode.
        MULRemarks.Text = objEncoder.Decode(FnChkDBNull(.Item("Remarks"), "String"))


      End With

      If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
        Dim NewRowTBLCONTROL As DataRow
        NewRowTBLCONTROL = dsFlds.Tables("TBLCONTROL").NewRow
        dsFlds.Tables("TBLCONTROL").Rows.Add(NewRowTBLCONTROL)
      End If

      ' TBLCONTROL row 0 holds extra page values and the LOD grid's state, guarded by the same
      ' blank-row step.
      With dsFlds.Tables("TBLCONTROL").Rows(0)
        VLBDefaulterList.Text = FnChkDBNull(.Item("DefaulterList"), "String")

        HDNAddressHdn.Value = FnChkDBNull(.Item("AddressHdn"), "String")
        HDNAcctCharge.Value = FnChkDBNull(.Item("AcctCharge"), "String")

        HDNIntParam.Value = FnChkDBNull(.Item("IntParam"), "String")

        HDNBusnsDate.Value = FnChkDBNull(.Item("BusnsDate"), "String")

        HDNROI.Value = FnChkDBNull(.Item("ROI"), "String")

        HDNIntVarTmp.Value = FnChkDBNull(.Item("IntVarTmp"), "String")

        HDNIntVarTemp.Value = FnChkDBNull(.Item("IntVarTemp"), "String")
        HDNAddressRdOnly.Value = FnChkDBNull(.Item("AddressRdOnly"), "String")

        HDNMnuID.Value = FnChkDBNull(.Item("MnuID"), "String")
        HDNScrMVal.Value = FnChkDBNull(.Item("ScrMVal"), "String")


                  ' The grid is restored from three string columns (grid XML, totals XML, deleted
                  ' rows). Its record count is the one value converted with "Int32" instead of
                  ' "String".
                  GRDLODGrid.GetGridXml = FnChkDBNull(.Item("LODGrid_GrdXml"), "String")
                  GRDLODGrid.GetTotXml = FnChkDBNull(.Item("LODGrid_TotXml"), "String")
                  GRDLODGrid.GetDelRows = FnChkDBNull(.Item("LODGrid_DelRows"), "String")
                  GRDLODGrid.GetRecCnt = FnChkDBNull(.Item("LODGrid_GridRecCnt"), "Int32")

                  HDNDepInterestRate.Value = FnChkDBNull(.Item("DepInterestRate"), "String")


      End With

      If dsFlds.Tables("CUS_tCusMst").Rows.Count <= 0 Then
        Dim NewRowCUS_tCusMst As DataRow
        NewRowCUS_tCusMst = dsFlds.Tables("CUS_tCusMst").NewRow
        dsFlds.Tables("CUS_tCusMst").Rows.Add(NewRowCUS_tCusMst)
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


      If dsFlds.Tables("SAM_tLienRefDet").Rows.Count <= 0 Then
        Dim NewRowSAM_tLienRefDet As DataRow
        NewRowSAM_tLienRefDet = dsFlds.Tables("SAM_tLienRefDet").NewRow
        dsFlds.Tables("SAM_tLienRefDet").Rows.Add(NewRowSAM_tLienRefDet)
      End If

      ' Lien reference values land only in hidden fields; HDNBrID_SAM_tLienRefDet is filled here
      ' but not blanked by FnClearCtls.
      With dsFlds.Tables("SAM_tLienRefDet").Rows(0)
        HDNBr_FKID.Value = FnChkDBNull(.Item("Br_FKID"), "String")
        HDNPrd_FKID.Value = FnChkDBNull(.Item("Prd_FKID"), "String")
        HDNBrID_SAM_tLienRefDet.Value = FnChkDBNull(.Item("BrID_SAM_tLienRefDet"), "String")
        HDNPrdID_SAM_tLienRefDet.Value = FnChkDBNull(.Item("PrdID_SAM_tLienRefDet"), "String")
        HDNAcctID_SAM_tLienRefDet.Value = FnChkDBNull(.Item("AcctID_SAM_tLienRefDet"), "String")
        HDNDepAccruInt.Value = FnChkDBNull(.Item("DepAccruInt"), "String")
        HDNEligibleAmt.Value = FnChkDBNull(.Item("EligibleAmt"), "String")
      End With

      If dsFlds.Tables("SAM_tAddDetl").Rows.Count <= 0 Then
        Dim NewRowSAM_tAddDetl As DataRow
        NewRowSAM_tAddDetl = dsFlds.Tables("SAM_tAddDetl").NewRow
        dsFlds.Tables("SAM_tAddDetl").Rows.Add(NewRowSAM_tAddDetl)
      End If

      ' No column is read from SAM_tAddDetl; the guard above only makes sure the table ends up
      ' with a row.
      With dsFlds.Tables("SAM_tAddDetl").Rows(0)

      End With

      If dsFlds.Tables("DEP_tDepAcctMst").Rows.Count <= 0 Then
        Dim NewRowDEP_tDepAcctMst As DataRow
        NewRowDEP_tDepAcctMst = dsFlds.Tables("DEP_tDepAcctMst").NewRow
        dsFlds.Tables("DEP_tDepAcctMst").Rows.Add(NewRowDEP_tDepAcctMst)
      End If

      With dsFlds.Tables("DEP_tDepAcctMst").Rows(0)
        HDNApplntLName.Value = FnChkDBNull(.Item("ApplntLName"), "String")
        HDNDepAmt.Value = FnChkDBNull(.Item("DepAmt"), "String")
        HDNDepDt.Value = FnChkDBNull(.Item("DepDt"), "String")

        HDNMatDt.Value = FnChkDBNull(.Item("MatDt"), "String")

      End With


      If dsFlds.Tables("LON_tAcctCharges").Rows.Count <= 0 Then
        Dim NewRowLON_tAcctCharges As DataRow
        NewRowLON_tAcctCharges = dsFlds.Tables("LON_tAcctCharges").NewRow
        dsFlds.Tables("LON_tAcctCharges").Rows.Add(NewRowLON_tAcctCharges)
      End If

      ' HDNAcctCharge was filled from TBLCONTROL above, so it already holds that value when it is
      ' passed to FnSetToChkLst here. Moving this block ahead of the TBLCONTROL block would change
      ' what the call receives.
      With dsFlds.Tables("LON_tAcctCharges").Rows(0)

        FnSetToChkLst(CKLChargeId, FnChkDBNull(.Item("ChargeId"), "String"), HDNAcctCharge)

      End With


      If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
        Dim NewRowTBLCONTROLDEF As DataRow
        NewRowTBLCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").NewRow
        dsFlds.Tables("TBLCONTROLDEF").Rows.Add(NewRowTBLCONTROLDEF)
      End If

      ' TBLCONTROLDEF supplies page-level hidden values, including HDNDisableAll, which
      ' FnClearCtls also blanks.
      With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
        HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
        HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
        HdnDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
        HDNDisableAll.Value = FnChkDBNull(.Item("DisableAll"), "String")

      End With

      ' TBLOMTASK gets a row but no column is read here; the whole dataset is handed to
      ' FnGetOMTaskGroup instead.
      If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
        Dim NewRowTBLOMTASK As DataRow
        NewRowTBLOMTASK = dsFlds.Tables("TBLOMTASK").NewRow
        dsFlds.Tables("TBLOMTASK").Rows.Add(NewRowTBLOMTASK)
      End If

      FnGetOMTaskGroup(dsFlds)

    Catch
      Throw
    End Try
  End Function

#End Region

#Region "Function to clear parent form child controls values"
  ''' <summary>
  ''' The Try block is empty, so calling this method changes no control.
  ''' </summary>
  Function FnClearParentFrmCtls()
    Try

    Catch
      Throw
    End Try
  End Function
#End Region

#Region "Function to clear page level controls"

  'Clear Controls in Page
  Function FnClearCtls()
    ' Blanks the non-key controls. The account ID fields are cleared only by FnClearKeyCtls, so a
    ' full reset needs both calls. TXTBrID, LBLPrdID, VLBCusBrID, HDNOprBrID, HDNBusnsDate and the
    ' sb status fields are reset by neither and keep their values.
    Try

      VLBAlterAcctID.Text = ""
      VLBDefaulterList.Text = ""
      HDNBrID_FK.Value = ""
      HDNPrdID_FK.Value = ""
      HDNCusID_FK.Value = ""
      HDNAddressHdn.Value = ""
      HDNAcctCharge.Value = ""
      HDNIntParam.Value = ""
      HDNROI.Value = ""
      HDNIntVarTmp.Value = ""
      HDNIntVarTemp.Value = ""
      HDNAddressRdOnly.Value = ""

      HDNTitle.Value = ""
      HDNInitial.Value = ""

      HDNMemFName.Value = ""
      HDNMemMName.Value = ""
      HDNMemFatHusFName.Value = ""
      HDNMemFatHusMName.Value = ""

      HDNAppliedAmt.Value = ""
      HDNTotEligibleAmt.Value = ""


      HDNBr_FKID.Value = ""
      HDNPrd_FKID.Value = ""

      HDNMnuID.Value = ""
      HDNScrMVal.Value = ""


      VLBCusID.Text = ""
      VLBMemId.Text = ""

      VLBMemLName.Text = ""
      VLBSurType.Text = ""
      VLBMemFatHusLName.Text = ""
      VLBDOB.Text = ""
      ' Check boxes are reset with a Boolean False, while FnRetriveFromDs sets them from a string
      ' column value.
      FnSetBlnValue(CHKWhetherRepatriate, False)
      FnSetBlnValue(CHKAcctLevelAdd, False)
      ' The grid is emptied through ClearGrid rather than by blanking the XML properties that
      ' FnRetriveFromDs sets.
      GRDLODGrid.ClearGrid()
      HDNPrdID_SAM_tLienRefDet.Value = ""
      HDNAcctID_SAM_tLienRefDet.Value = ""

      HDNApplntLName.Value = ""
      HDNDepAmt.Value = ""
      HDNDepDt.Value = ""


      HDNDepInterestRate.Value = ""
      HDNDepAccruInt.Value = ""

      HDNMatDt.Value = ""
      HDNEligibleAmt.Value = ""


      VLBPurpofLn.Text = ""
      DVLBSectorCode.Text = ""
      VLBSectorCode.Text = ""

      VLBSanctionAmt.Text = ""
      VLBLnAmt.Text = ""
      VLBSanctionDt.Text = ""
      VLBOpeningDt.Text = ""
      HDNValueDt.Value = ""
      HDNProcessingDt.Value = ""
      VLBExpiryDt.Text = ""
      VLBCyID.Text = ""

      ' Clears the lists' selections, leaving no item chosen. HDNAcctCharge, which goes with
      ' CKLChargeId, was blanked above.
      CBOSplRateID.ClearSelection()
      CKLChargeId.ClearSelection()
      CBOIntVariance.ClearSelection()
      VLBIntVarRate.Text = ""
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

#Region "Function to clear parent form key controls"
  ''' <summary>
  ''' Empty Try block; calling it clears nothing.
  ''' </summary>
  Function FnClearParentFrmKeyCtls()
    Try

    Catch
      Throw
    End Try
  End Function
#End Region

#Region "Function to clear page level key controls"

  ''' <summary>
  ''' Clears only the two account ID text boxes; the branch and product key controls keep their
  ''' values.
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

#Region "Function to focus first control in page"

  Function FnFocusToFirstCtl()
    Try

      ' Both branches do the same thing. Focus goes to VLBAlterAcctID only when it is enabled,
      ' otherwise no control is focused, so IsChildPage does not change the result.
      If IsChildPage Then


        If VLBAlterAcctID.Enabled Then SetFocus("VLBAlterAcctID")

      Else
        If VLBAlterAcctID.Enabled Then SetFocus("VLBAlterAcctID")
      End If

    Catch
      Throw
    End Try
  End Function
#End Region

#Region "Function to enable parent form child controls"

  ''' <summary>
  ''' Empty Try block; the Enabled argument is unused.
  ''' </summary>
  Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
    Try

    Catch
      Throw
    End Try
  End Function
#End Region

#Region "Functin to enable page level controls"
  ''' <summary>
  ''' Server controls take Enabled directly, while the HTML buttons use Disabled with the inverted
  ''' value. Hidden fields and the D-prefixed display controls are not touched.
  ''' </summary>
  Function FnEnableCtls(ByVal Enabled As Boolean)
    Try

      VLBAlterAcctID.Enabled = Enabled
      VLBDefaulterList.Enabled = Enabled
      VLBCusBrID.Enabled = Enabled
      VLBCusID.Enabled = Enabled
      VLBMemId.Enabled = Enabled
      VLBMemLName.Enabled = Enabled
      VLBSurType.Enabled = Enabled
      VLBMemFatHusLName.Enabled = Enabled
      VLBDOB.Enabled = Enabled
      CHKWhetherRepatriate.Enabled = Enabled
      CHKAcctLevelAdd.Enabled = Enabled
      ' Disabled is the opposite sense, so Enabled = True gives Disabled = False.
      BTNADDRESS.Disabled = Not Enabled
      GRDLODGrid.Enabled = Enabled
      btnAddToGRDLODGrid.Disabled = Not Enabled
      VLBPurpofLn.Enabled = Enabled
      VLBSectorCode.Enabled = Enabled
      VLBSanctionAmt.Enabled = Enabled
      VLBLnAmt.Enabled = Enabled
      VLBSanctionDt.Enabled = Enabled
      VLBOpeningDt.Enabled = Enabled
      VLBExpiryDt.Enabled = Enabled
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
#End Region

#Region "Function to enable parent form button controls"

  ''' <summary>
  ''' Empty Try block; the Enabled argument has no effect.
  ''' </summary>
  Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
    Try

    Catch
      Throw
    End Try
  End Function
#End Region

#Region "Function to enable page level button controls"

  ''' <summary>
  ''' Sets the same three buttons that FnEnableCtls also sets. Whichever of the two methods runs
  ''' last decides their state, so calling this after FnEnableCtls(True) with False leaves only
  ''' these buttons disabled.
  ''' </summary>
  Function FnEnableBtnCtls(ByVal Enabled As Boolean)
    Try

      BTNADDRESS.Disabled = Not Enabled
      BTNInterestParameter.Disabled = Not Enabled
      BTNInterestRate.Disabled = Not Enabled

    Catch
      Throw
    End Try
  End Function
#End Region

#Region "Function to enable parent form key controls"

  ''' <summary>
  ''' Empty Try block; the Enabled argument has no effect.
  ''' </summary>
  Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
    Try

    Catch
      Throw
    End Try
  End Function
#End Region

#Region "Function to enable page level key controls"

  ''' <summary>
  ''' Toggles the key controls. Their D-prefixed counterparts, filled by FnRetriveFromDs, are not
  ''' toggled.
  ''' </summary>
  Function FnEnableKeyCtls(ByVal Enabled As Boolean)
    Try

      TXTBrID.Enabled = Enabled
      LBLPrdID.Enabled = Enabled
      TXTAcctID.Enabled = Enabled

    Catch
      Throw
    End Try
  End Function
#End Region

#Region "Function to enable parent form sub key controls"

  ''' <summary>
  ''' Empty Try block; the Enabled argument has no effect.
  ''' </summary>
  Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
    Try

    Catch
      Throw
    End Try
  End Function
#End Region

#Region "Function to enable page level sub controls"

  ''' <summary>
  ''' Besides Disabled, each of the two TTF controls gets a CSS class matching its state: "find"
  ''' when enabled, "finddisabled" when not.
  ''' </summary>
  Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
    Try


      TTFTXTBrID.Disabled = Not Enabled
      TTFTXTAcctID.Disabled = Not Enabled

      ' Removing the attribute first leaves the element with only the one class added below. Any
      ' other class set on these elements in markup is dropped after the first call.
      TTFTXTBrID.Attributes.Remove("Class")
      TTFTXTAcctID.Attributes.Remove("Class")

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
#End Region

End Class
