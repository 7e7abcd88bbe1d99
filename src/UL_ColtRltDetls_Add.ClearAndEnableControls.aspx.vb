' Resets and switches the input controls of a multi-section entry page, covering security,
' insurance, property, vehicle, securities, article, stock, furniture and document fields.
' FnClearCtls blanks values, FnEnableCtls and the key helpers switch editability, and the two
' sub-control helpers toggle lookup buttons together with their CSS class. The methods keep no
' state of their own and act directly on the page's controls, so the caller decides the order of
' clearing, enabling and focusing. FnFocusToFirstCtl places the cursor on the security code box,
' and FnGetOrSetAddDet copies one stored value from the dsFlds dataset into the Hdnxml hidden
' field. Methods whose bodies hold only marker comments have no effect when called.
Imports System.Web.UI.WebControls
Imports WELNONOFRW
Imports WELNONO.THEMECOMMON
Imports OM_LOANS
Imports DAL_LOANS

Partial Public Class UL_ColtRltDetls_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Holds only marker comments, so a call changes no control. Like each Function in this class,
    ''' it has no Return statement and gives Nothing back to its caller.
    ''' </summary>
    Function FnClearParentFrmCtls()
        Try
            'Start: Clearing Control Values
            'Start: Clearing Control Values - Parent Form
            'End: Clearing Control Values - Parent Form
        Catch
            ' The bare Throw rethrows the caught exception unchanged and keeps its original stack
            ' trace, so each method in this class passes failures straight to its caller.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the form to a blank state. Text boxes get empty text, drop-downs lose their
    ''' selection, check boxes are reset through FnSetBlnValue with "False", both grids are emptied
    ''' via ClearGrid, and hidden key and sequence fields are blanked. Only values change here;
    ''' whether controls are enabled is left to FnEnableCtls.
    ''' </summary>
    Function FnClearCtls()
        Try
            'Start: Clearing Control Values - Form
            HDNBrID_FK.Value = "" : HDNAcctID_FK.Value = "" : HDNPrdID_FK.Value = ""
            ' Each detail section has its own HDNColl_ID_ hidden field: collateral link, property,
            ' AM detail, PS detail, consumer article, stock, furniture and documents. All of them
            ' are blanked in this method, so no id from the previous record stays on the page.
            HDNColl_ID_LON_tCollatAcctLink.Value = ""
            ' The detail grid is emptied through its own ClearGrid method before the single fields
            ' below are reset.
            GRDColtDetGrd.ClearGrid()
            FnSetBlnValue(CHKCollExt, "False")
            ' Lookup fields come in pairs, a DTXT display box and its TXT code box. Both halves
            ' are cleared together, so a shown description cannot outlive the code it belongs to.
            DTXTSecCode.Text = "" : TXTSecCode.Text = "" : TXTColl_ID.Text = "" : TXTColDetail.Text = "" : HDNCollType.Value = ""
            ' Multi-line boxes (MUL prefix) are set from objEncoder.Decode applied to an empty
            ' string rather than from a bare literal. MULInsurDesc, MULLegalOpinion and
            ' MULDocDetails use the same pattern.
            MULDescr.Text = objEncoder.Decode("") : TTDCollDate.Text = "" : TTCSecWorth.Text = "" : TTCMargin.Text = "" : HDNMarginHdn.Value = ""
            ' ClearSelection leaves CBOSecOwnedBy with no item selected rather than choosing a
            ' default item.
            TTCPledgeToBank.Text = "" : TTCPledgeToOthIns.Text = "" : CBOSecOwnedBy.ClearSelection() : DTXTSecOwnerBrID.Text = "" : TXTSecOwnerBrID.Text = ""
            TXTSecOwnerCusID.Text = "" : FnSetBlnValue(CHKInsurReq, "False") : TXTInsurNo.Text = "" : CBOStatus.ClearSelection() : TTDInsurFrm.Text = ""
            TTDInsurTo.Text = "" : TTCInsurAmt.Text = "" : TTCInsurPremAmt.Text = "" : TXTInsurCoName.Text = ""
            ' The business date and operating branch hidden fields are cleared along with the
            ' data, so neither value survives this call.
            MULInsurDesc.Text = objEncoder.Decode("") : HDNBusnsDate.Value = "" : HDNOprBrID.Value = ""
            HDNColl_ID_LON_tCollatProp.Value = "" : DTXTAssetType.Text = "" : TXTAssetType.Text = "" : TXTLocation.Text = ""
            CBOUnitSqfeet_Meter.ClearSelection() : TTNArea.Text = ""
            MULLegalOpinion.Text = objEncoder.Decode("") : DTXTAuditorName.Text = "" : TXTAuditorName.Text = "" : FnSetBlnValue(CHKIncomeEarned, "False") : CBOIncomePeriod.ClearSelection()
            TTCIncome.Text = "" : FnSetBlnValue(CHKUndividedShare, "False")
            HDNColl_ID_LON_tCollatAMDetl.Value = ""
            TXTRegnNo.Text = "" : TXTVehicleType.Text = "" : TTNModelYear.Text = "" : TXTModelType.Text = "" : CBONew_or_Old.ClearSelection()
            TTDDate_Of_Purchase.Text = "" : TTNEngineNo.Text = "" : TTNChassisNo.Text = "" : FnSetBlnValue(CHKRtOfDupKey, "False") : FnSetBlnValue(CHKRtOfRCBook, "False")
            TXTRCBookNo.Text = "" : TTNNoOfPrevOwners.Text = "" : TXTManufactureBy.Text = "" : TTDManufactureDate.Text = ""
            HDNColl_ID_LON_tCollatPSDetl.Value = "" : CBOType.ClearSelection() : TXTDocNo.Text = "" : TTNNo_Of_Units.Text = "" : TTCValue_per_Unit.Text = "" : TTDPurchaseDate.Text = ""
            TTDAssNotedDate.Text = "" : FnSetBlnValue(CHKTradable, "False") : TTDDueDate.Text = "" : TTCFaceValue.Text = "" : TTCSurrenderValue.Text = ""
            DTTNArticleType.Text = "" : TTNArticleType.Text = "" : TXTMakerName.Text = "" : TXTModel.Text = "" : TXTArticleDesc.Text = ""
            TTDPurchaseDate_LON_tConsArtDetl.Text = "" : TTCArticleValue.Text = ""
            HDNColl_ID_LON_tConsArtDetl.Value = ""
            TTDValuationDate.Text = "" : TTCValueOfStock.Text = "" : TTNQuantity.Text = "" : CBOSalesPeriod.ClearSelection() : TTCSalesTrnOver.Text = "" : TXTHypothecationDetl.Text = ""
            HDNColl_ID_LON_tStkTrdDetl.Value = ""
            TTDValueDate.Text = "" : TXTItemDesc.Text = "" : TTNQuantity_LON_tFurnMchDetl.Text = "" : TTCTotValue.Text = ""
            HDNColl_ID_LON_tFurnMchDetl.Value = ""
            ' The document grid is emptied with the same ClearGrid call as the detail grid.
            ' HDNHdnColtDocuments is blanked next to it, so no document value outlives the grid
            ' rows.
            GRDCollatDoc.ClearGrid()
            HDNColl_ID_LON_tCollatDocuments.Value = "" : HDNHdnColtDocuments.Value = ""
            TTDDate_Title_Deeds.Text = "" : TXTDoc_In.Text = "" : TTDDocDt.Text = "" : TXTElecFilePath.Text = "" : TXTElecFileName.Text = "" : TXTDocLocation.Text = "" : TXTDocName.Text = "" : TTDDocDueDt.Text = ""
            MULDocDetails.Text = objEncoder.Decode("") : TTDEncumFrmDt.Text = "" : TTDEncumToDt.Text = ""
            ' Hdnxml, which FnGetOrSetAddDet fills, is not among the fields cleared in this
            ' method.
            HDNSeqNo.Value = "" : HDN_HDU_PK_ID.Value = ""

            'End: Clearing Control Values - Form
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Like FnClearKeyCtls below, this method holds only marker comments and leaves every control
    ''' as it was.
    ''' </summary>
    Function FnClearParentFrmKeyCtls()
        Try
            'Start: Clearing Control Values - Parent Form Key
            'End: Clearing Control Values - Parent Form Key
        Catch
            Throw
        End Try
    End Function

    Function FnClearKeyCtls()
        Try
            'Start: Clearing Control Values - Form Key
            'End: Clearing Control Values - Form Key
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Puts input focus on TXTSecCode when that box is enabled. The child-page and stand-alone
    ''' branches run the same test, so the outcome does not depend on IsChildPage. When the box is
    ''' disabled, no focus call is made.
    ''' </summary>
    Function FnFocusToFirstCtl()
        Try
            'Start: Focusing to First control in Form
            If IsChildPage = True Then
                If TXTSecCode.Enabled = True Then
                    ' SetFocus is given the control's ID as a string, so this text must match the
                    ' ID the control is declared with.
                    SetFocus("TXTSecCode")
                End If
            Else
                If TXTSecCode.Enabled = True Then
                    SetFocus("TXTSecCode")
                End If
            End If
            'End: Focusing to First control in Form
        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try
            'Start: Enabling / Disabling Form controls
            'Start: Enabling / Disabling Form Parent controls
            'End: Enabling / Disabling Form Parent controls
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sets Enabled on the editable inputs and both grids to the single flag passed in, so True
    ''' unlocks the form and False makes it read-only in one call. The DTXT and DTTN display boxes
    ''' and the hidden fields are not in this list, so their state is untouched. The key boxes
    ''' TXTBrID, TXTPrdID and TXTAcctID are handled separately by FnEnableParentFrmKeyCtls.
    ''' </summary>
    Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            'Start: Enabling / Disabling Form controls
            GRDColtDetGrd.Enabled = Enabled : CHKCollExt.Enabled = Enabled : TXTSecCode.Enabled = Enabled : TXTColl_ID.Enabled = Enabled : TXTColDetail.Enabled = Enabled
            MULDescr.Enabled = Enabled : TTDCollDate.Enabled = Enabled : TTCSecWorth.Enabled = Enabled : TTCMargin.Enabled = Enabled
            TTCPledgeToBank.Enabled = Enabled : TTCPledgeToOthIns.Enabled = Enabled : CBOSecOwnedBy.Enabled = Enabled : TXTSecOwnerBrID.Enabled = Enabled : TXTSecOwnerCusID.Enabled = Enabled
            CHKInsurReq.Enabled = Enabled : TXTInsurNo.Enabled = Enabled : CBOStatus.Enabled = Enabled : TTDInsurFrm.Enabled = Enabled
            TTDInsurTo.Enabled = Enabled : TTCInsurAmt.Enabled = Enabled : TTCInsurPremAmt.Enabled = Enabled : TXTInsurCoName.Enabled = Enabled
            MULInsurDesc.Enabled = Enabled : TXTAssetType.Enabled = Enabled : TXTLocation.Enabled = Enabled
            CBOUnitSqfeet_Meter.Enabled = Enabled : TTNArea.Enabled = Enabled
            MULLegalOpinion.Enabled = Enabled : TXTAuditorName.Enabled = Enabled : CHKIncomeEarned.Enabled = Enabled : CBOIncomePeriod.Enabled = Enabled
            TTCIncome.Enabled = Enabled : CHKUndividedShare.Enabled = Enabled
            TXTRegnNo.Enabled = Enabled : TXTVehicleType.Enabled = Enabled : TTNModelYear.Enabled = Enabled : TXTModelType.Enabled = Enabled : CBONew_or_Old.Enabled = Enabled
            TTDDate_Of_Purchase.Enabled = Enabled : TTNEngineNo.Enabled = Enabled : TTNChassisNo.Enabled = Enabled : CHKRtOfDupKey.Enabled = Enabled : CHKRtOfRCBook.Enabled = Enabled
            TXTRCBookNo.Enabled = Enabled : TTNNoOfPrevOwners.Enabled = Enabled : TXTManufactureBy.Enabled = Enabled : TTDManufactureDate.Enabled = Enabled
            CBOType.Enabled = Enabled : TXTDocNo.Enabled = Enabled : TTNNo_Of_Units.Enabled = Enabled : TTCValue_per_Unit.Enabled = Enabled : TTDPurchaseDate.Enabled = Enabled
            TTDAssNotedDate.Enabled = Enabled : CHKTradable.Enabled = Enabled : TTDDueDate.Enabled = Enabled : TTCFaceValue.Enabled = Enabled : TTCSurrenderValue.Enabled = Enabled
            TTNArticleType.Enabled = Enabled : TXTMakerName.Enabled = Enabled : TXTModel.Enabled = Enabled : TXTArticleDesc.Enabled = Enabled
            TTDPurchaseDate_LON_tConsArtDetl.Enabled = Enabled : TTCArticleValue.Enabled = Enabled
            TTDValuationDate.Enabled = Enabled : TTCValueOfStock.Enabled = Enabled : TTNQuantity.Enabled = Enabled : CBOSalesPeriod.Enabled = Enabled : TTCSalesTrnOver.Enabled = Enabled
            TXTHypothecationDetl.Enabled = Enabled
            TTDValueDate.Enabled = Enabled : TXTItemDesc.Enabled = Enabled : TTNQuantity_LON_tFurnMchDetl.Enabled = Enabled : TTCTotValue.Enabled = Enabled
            ' GRDCollatDoc follows the same flag, so when a caller passes False, the document rows
            ' are locked along with the single fields.
            GRDCollatDoc.Enabled = Enabled
            TTDDate_Title_Deeds.Enabled = Enabled : TXTDoc_In.Enabled = Enabled : TTDDocDt.Enabled = Enabled : TXTElecFilePath.Enabled = Enabled : TXTElecFileName.Enabled = Enabled : TXTDocLocation.Enabled = Enabled : TXTDocName.Enabled = Enabled : TTDDocDueDt.Enabled = Enabled
            MULDocDetails.Enabled = Enabled : TTDEncumFrmDt.Enabled = Enabled : TTDEncumToDt.Enabled = Enabled
            'End: Enabling / Disabling Form controls
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Holds only marker comments, as does FnEnableBtnCtls below, so no button changes state
    ''' through either method.
    ''' </summary>
    Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try
            'Start: Enabling / Disabling Form Parent Button controls
            'End: Enabling / Disabling Form Parent Button controls
        Catch
            Throw
        End Try
    End Function

    Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try
            'Start: Enabling / Disabling Form Button controls
            'End: Enabling / Disabling Form Button controls
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Toggles the branch, product and account key boxes as a group. A matching call to
    ''' FnEnableParentFrmSubKeyCtls keeps each box in step with its lookup button.
    ''' </summary>
    Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try
            'Start: Enabling / Disabling Form Parent Key controls
            TXTBrID.Enabled = Enabled
            TXTPrdID.Enabled = Enabled : TXTAcctID.Enabled = Enabled
            'End: Enabling / Disabling Form Parent Key controls
        Catch
            Throw
        End Try
    End Function

    Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            'Start: Enabling / Disabling Form Key controls
            'End: Enabling / Disabling Form Key controls
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The lookup buttons (TTF prefix) expose Disabled instead of Enabled, so the flag is inverted.
    ''' Passing False gives Disabled = True and class finddisabled; passing True gives Disabled =
    ''' False and class find.
    ''' </summary>
    Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try
            'Start: Enabling / Disabling Form Parent Sub Key controls
            TTFTXTBrID.Disabled = Not Enabled : TTFTXTAcctID.Disabled = Not Enabled : TTFTXTPrdID.Disabled = Not Enabled
            ' The class attribute is removed and then added again with the new value, so after any
            ' call each button carries a single class name that matches its state.
            TTFTXTBrID.Attributes.Remove("Class") : TTFTXTAcctID.Attributes.Remove("Class") : TTFTXTPrdID.Attributes.Remove("Class")
            If Enabled = True Then
                TTFTXTBrID.Attributes.Add("Class", "find")
                TTFTXTAcctID.Attributes.Add("Class", "find") : TTFTXTPrdID.Attributes.Add("Class", "find")
            Else
                TTFTXTBrID.Attributes.Add("Class", "finddisabled")
                TTFTXTAcctID.Attributes.Add("Class", "finddisabled") : TTFTXTPrdID.Attributes.Add("Class", "finddisabled")
            End If
            'End: Enabling / Disabling Form Parent Sub Key controls
        Catch
            Throw
        End Try
    End Function

    Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
            'Start: Enabling / Disabling Form Sub Key controls
            'End: Enabling / Disabling Form Sub Key controls
        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try
            'Start: Enabling / Disabling Form Parent Sub controls
            'End: Enabling / Disabling Form Parent Sub controls
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Applies the same inversion and class swap as FnEnableParentFrmSubKeyCtls to the eight lookup
    ''' buttons of the detail sections. These run from the collateral id and security code to the
    ''' owner, auditor, asset, vehicle and article type lookups.
    ''' </summary>
    Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try
            'Start: Enabling / Disabling Form Sub controls
            'Start: Enabling / Disabling Form Parent Other Element controls
            TTFTXTColl_ID.Disabled = Not Enabled : TTFTXTAuditorName.Disabled = Not Enabled : TTFTXTSecOwnerBrID.Disabled = Not Enabled : TTFTXTSecOwnerCusID.Disabled = Not Enabled
            TTFTXTAssetType.Disabled = Not Enabled : TTFTXTVehicleType.Disabled = Not Enabled : TTFTTNArticleType.Disabled = Not Enabled : TTFTXTSecCode.Disabled = Not Enabled

            TTFTXTColl_ID.Attributes.Remove("Class") : TTFTXTAuditorName.Attributes.Remove("Class") : TTFTXTSecOwnerBrID.Attributes.Remove("Class") : TTFTXTSecOwnerCusID.Attributes.Remove("Class")
            TTFTXTAssetType.Attributes.Remove("Class") : TTFTXTVehicleType.Attributes.Remove("Class") : TTFTTNArticleType.Attributes.Remove("Class") : TTFTXTSecCode.Attributes.Remove("Class")

            ' Example: FnEnableSubCtls(True) leaves all eight buttons with Disabled = False and
            ' class find, while False gives each one Disabled = True and class finddisabled.
            If Enabled = True Then
                TTFTXTColl_ID.Attributes.Add("Class", "find") : TTFTXTAuditorName.Attributes.Add("Class", "find") : TTFTXTSecOwnerBrID.Attributes.Add("Class", "find") : TTFTXTSecOwnerCusID.Attributes.Add("Class", "find")
                TTFTXTAssetType.Attributes.Add("Class", "find") : TTFTXTVehicleType.Attributes.Add("Class", "find") : TTFTTNArticleType.Attributes.Add("Class", "find") : TTFTXTSecCode.Attributes.Add("Class", "find")
            Else
                TTFTXTColl_ID.Attributes.Add("Class", "finddisabled") : TTFTXTAuditorName.Attributes.Add("Class", "finddisabled") : TTFTXTSecOwnerBrID.Attributes.Add("Class", "finddisabled") : TTFTXTSecOwnerCusID.Attributes.Add("Class", "finddisabled")
                TTFTXTAssetType.Attributes.Add("Class", "finddisabled") : TTFTXTVehicleType.Attributes.Add("Class", "finddisabled") : TTFTTNArticleType.Attributes.Add("Class", "finddisabled") : TTFTXTSecCode.Attributes.Add("Class", "finddisabled")
            End If
            'End: Enabling / Disabling Form Parent Other Element controls
            'End: Enabling / Disabling Form Sub controls
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies one stored field into Hdnxml. With SetXml True, it reads column CtlName from the
    ''' first row of the dsFlds table named TableName. With SetXml False, nothing is read or
    ''' written.
    ''' </summary>
    Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If SetXml = True Then
                ' Row 0 is read without checks, so dsFlds must already hold a table named
                ' TableName with at least one row and a column CtlName. Otherwise the lookup
                ' raises an exception, which the Catch below passes straight on.
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0).Item(CtlName)
            End If
        Catch
            Throw
        End Try
    End Function

End Class
