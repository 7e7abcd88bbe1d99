' Moves data between the dataset dsFlds and the controls of an account schedule revision entry
' page, and clears, enables and focuses those controls. FnRetriveFromDs reads row 0 of the tables
' LON_tAcctSchDetl, TBLCONTROL, LON_tInstEnt, LON_tAcctBaln and TBLCONTROLDEF into the controls.
' It first adds an empty row to any of those tables, or to TBLOMTASK, that has none. dsFlds must
' already hold all six tables, because a missing one gives Nothing from Tables(name) and the first
' member access on it fails. Each method wraps its body in Try/Catch with a bare Throw, so any
' exception reaches the caller unchanged.
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Web
Imports System.Web.HttpServerUtility
Imports System.Web.UI
Imports System.Web.UI.WebControls


Partial Public Class UL_AcctSchDetl_Add
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Fills the page from dsFlds. The four status spans are filled first through FnRtnColValue
    ''' with "ev" keys, not from a table, and then each table block is processed in turn. Every
    ''' value passes through FnChkDBNull with a type hint, mostly "String" and "Double" for numeric
    ''' text boxes, before it reaches a control. The function has no As clause and never assigns its
    ''' name, so it returns Nothing.
    ''' </summary>
    Public Function FnRetriveFromDs()
        Try
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")
            Dim dtLON_tAcctSchDetl As DataRow
            ' Adding an empty row guarantees that Rows(0) below exists. A new DataRow holds each
            ' column's DefaultValue, which is DBNull unless the schema sets one, so an empty table
            ' shows as blank fields. The added row stays in dsFlds afterwards.
            If dsFlds.Tables("LON_tAcctSchDetl").Rows.Count <= 0 Then
                dtLON_tAcctSchDetl = dsFlds.Tables("LON_tAcctSchDetl").NewRow()
                dsFlds.Tables("LON_tAcctSchDetl").Rows.Add(dtLON_tAcctSchDetl)
            End If
            ' Only the first row is read, and any further rows in the table are ignored.
            dtLON_tAcctSchDetl = dsFlds.Tables("LON_tAcctSchDetl").Rows(0)
            DTXTBrID.Text = FnChkDBNull(dtLON_tAcctSchDetl.Item("DBrID"), "String")
            TXTBrID.Text = FnChkDBNull(dtLON_tAcctSchDetl.Item("BrID"), "String")
            DTXTPrdID.Text = FnChkDBNull(dtLON_tAcctSchDetl.Item("DPrdID"), "String")
            TXTPrdID.Text = FnChkDBNull(dtLON_tAcctSchDetl.Item("PrdID"), "String")
            DTXTAcctID.Text = FnChkDBNull(dtLON_tAcctSchDetl.Item("DAcctID"), "String")
            TXTAcctID.Text = FnChkDBNull(dtLON_tAcctSchDetl.Item("AcctID"), "String")
            DTXTRevID.Text = FnChkDBNull(dtLON_tAcctSchDetl.Item("DRevID"), "String")
            TXTRevID.Text = FnChkDBNull(dtLON_tAcctSchDetl.Item("RevID"), "String")
            CBOPurPose.ClearSelection()
            ' ClearSelection runs first so that only the stored value ends up selected.
            ' FindByValue returns Nothing when no item has that value, and setting Selected on
            ' Nothing throws. A stored PurPose, and likewise RevType, ConPrepay, conEMI,
            ' RevIntVariance, ReOptn and TenureOptn, must therefore match one of the list's item
            ' values or the whole load stops here.
            CBOPurPose.Items.FindByValue(FnChkDBNull(dtLON_tAcctSchDetl.Item("PurPose"), "String")).Selected = True
            CBORevType.ClearSelection()
            CBORevType.Items.FindByValue(FnChkDBNull(dtLON_tAcctSchDetl.Item("RevType"), "String")).Selected = True
            CBOConPrepay.ClearSelection()
            CBOConPrepay.Items.FindByValue(FnChkDBNull(dtLON_tAcctSchDetl.Item("ConPrepay"), "String")).Selected = True
            CBOconEMI.ClearSelection()
            CBOconEMI.Items.FindByValue(FnChkDBNull(dtLON_tAcctSchDetl.Item("conEMI"), "String")).Selected = True
            ' The value from the EMINew column is shown in TXTRevEMI, so the column name and the
            ' control name differ on purpose here.
            TXTRevEMI.Text = FnChkDBNull(dtLON_tAcctSchDetl.Item("EMINew"), "String")
            TTDRevDate.Text = FnChkDBNull(dtLON_tAcctSchDetl.Item("RevDate"), "String")
            HDNEffDate.Value = FnChkDBNull(dtLON_tAcctSchDetl.Item("EffDate"), "String")
            LBLRevLnAmt.Text = FnChkDBNull(dtLON_tAcctSchDetl.Item("RevLnAmt"), "String")
            HDNRevDays.Value = FnChkDBNull(dtLON_tAcctSchDetl.Item("RevDays"), "String")
            HDNRevMonths.Value = FnChkDBNull(dtLON_tAcctSchDetl.Item("RevMonths"), "String")
            LBLRevExpDate.Text = FnChkDBNull(dtLON_tAcctSchDetl.Item("RevExpDate"), "String")

            CBORevIntVariance.ClearSelection()
            CBORevIntVariance.Items.FindByValue(FnChkDBNull(dtLON_tAcctSchDetl.Item("RevIntVariance"), "String")).Selected = True
            ' The "Double" hint is used for the numeric entry boxes (TTN prefix), as it is for
            ' ExtendAmt, ExtendedDays and ExtendedMonths below.
            TTNRevIntVarRate.Text = FnChkDBNull(dtLON_tAcctSchDetl.Item("RevIntVarRate"), "Double")

            ' The stored remarks are passed through objEncoder.Decode before display, and
            ' FnClearCtls sends its blank value through the same call.
            MULRemarks.Text = objEncoder.Decode(FnChkDBNull(dtLON_tAcctSchDetl.Item("Remarks"), "String"))

            ' This only drops the local reference; the row itself remains in the table.
            dtLON_tAcctSchDetl = Nothing

            Dim dtTBLCONTROL As DataRow
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dtTBLCONTROL = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(dtTBLCONTROL)
            End If
            dtTBLCONTROL = dsFlds.Tables("TBLCONTROL").Rows(0)
            LBLAcctName.Text = FnChkDBNull(dtTBLCONTROL.Item("AcctName"), "String")
            LBLPrdName.Text = FnChkDBNull(dtTBLCONTROL.Item("PrdName"), "String")
            LBLScheme.Text = FnChkDBNull(dtTBLCONTROL.Item("Scheme"), "String")
            ' CurrEMI goes into an editable text box, while most other TBLCONTROL values go to
            ' labels or hidden fields.
            TXTEmiAmt.Text = FnChkDBNull(dtTBLCONTROL.Item("CurrEMI"), "String")
            LBLCurROI.Text = FnChkDBNull(dtTBLCONTROL.Item("CurROI"), "String")
            LBLProROI.Text = FnChkDBNull(dtTBLCONTROL.Item("ProROI"), "String")
            LBLCurTenure.Text = FnChkDBNull(dtTBLCONTROL.Item("CurTenure"), "String")
            ' AdvColln is shown here and is also copied into HDNAdvColln further down, so one
            ' column feeds two controls.
            LBLAdvPrin.Text = FnChkDBNull(dtTBLCONTROL.Item("AdvColln"), "String")

            CBOReOptn.ClearSelection()
            CBOReOptn.Items.FindByValue(FnChkDBNull(dtTBLCONTROL.Item("ReOptn"), "String")).Selected = True

            LBLRevEMi.Text = FnChkDBNull(dtTBLCONTROL.Item("RevEMi"), "String")
            LBLRevTenure.Text = FnChkDBNull(dtTBLCONTROL.Item("RevTenure"), "String")
            LBLEmidt.Text = FnChkDBNull(dtTBLCONTROL.Item("Emidt"), "String")

            CBOTenureOptn.ClearSelection()
            CBOTenureOptn.Items.FindByValue(FnChkDBNull(dtTBLCONTROL.Item("TenureOptn"), "String")).Selected = True

            TTNExtendAmt.Text = FnChkDBNull(dtTBLCONTROL.Item("ExtendAmt"), "Double")
            TTNExtendedDays.Text = FnChkDBNull(dtTBLCONTROL.Item("ExtendedDays"), "Double")
            TTNExtendedMonths.Text = FnChkDBNull(dtTBLCONTROL.Item("ExtendedMonths"), "Double")
            LBLTmpRevDays.Text = FnChkDBNull(dtTBLCONTROL.Item("TmpRevDays"), "String")
            LBLTmpRevMon.Text = FnChkDBNull(dtTBLCONTROL.Item("TmpRevMon"), "String")
            HDNPreviousRevisedDate.Value = FnChkDBNull(dtTBLCONTROL.Item("PreviousRevisedDate"), "String")
            HDNROI.Value = FnChkDBNull(dtTBLCONTROL.Item("ROI"), "String")

            HDNRepayTemp.Value = FnChkDBNull(dtTBLCONTROL.Item("RepayTemp"), "String")
            HDNRepaymentCalc.Value = FnChkDBNull(dtTBLCONTROL.Item("RepaymentCalc"), "String")
            HDNRepaySch.Value = FnChkDBNull(dtTBLCONTROL.Item("RepaySch"), "String")
            HDNBusnsDate.Value = FnChkDBNull(dtTBLCONTROL.Item("BusnsDate"), "String")
            HDNOprBrID.Value = FnChkDBNull(dtTBLCONTROL.Item("OprBrID"), "String")
            HDNIntParam.Value = FnChkDBNull(dtTBLCONTROL.Item("IntParam"), "String")
            HDNSplRate.Value = FnChkDBNull(dtTBLCONTROL.Item("SplRate"), "String")
            HDNAdvColln.Value = FnChkDBNull(dtTBLCONTROL.Item("AdvColln"), "String")
            HDNRate.Value = FnChkDBNull(dtTBLCONTROL.Item("Rate"), "String")
            HDNEMI.Value = FnChkDBNull(dtTBLCONTROL.Item("EMI"), "String")
            ' The EmiRevision string is converted to the check box state by FnSetBlnValue, and
            ' FnClearCtls passes False to the same helper.
            FnSetBlnValue(CHKEmiRevision, FnChkDBNull(dtTBLCONTROL.Item("EmiRevision"), "String"))

            LBLEFI.Text = FnChkDBNull(dtTBLCONTROL.Item("EFI"), "String")
            LBLPrinRepayamt.Text = FnChkDBNull(dtTBLCONTROL.Item("PrinRepayamt"), "String")
            LBLFirstmonInstAmt.Text = FnChkDBNull(dtTBLCONTROL.Item("FirstmonInstAmt"), "String")
            LBLRestMonInstAmt.Text = FnChkDBNull(dtTBLCONTROL.Item("RestMonInstAmt"), "String")

            dtTBLCONTROL = Nothing

            Dim dtLON_tInstEnt As DataRow
            If dsFlds.Tables("LON_tInstEnt").Rows.Count <= 0 Then
                dtLON_tInstEnt = dsFlds.Tables("LON_tInstEnt").NewRow()
                dsFlds.Tables("LON_tInstEnt").Rows.Add(dtLON_tInstEnt)
            End If
            dtLON_tInstEnt = dsFlds.Tables("LON_tInstEnt").Rows(0)
            LBLLnAmt.Text = FnChkDBNull(dtLON_tInstEnt.Item("LnAmt"), "String")
            LBLTenureDays.Text = FnChkDBNull(dtLON_tInstEnt.Item("TenureDays"), "String")
            LBLTenureMonths.Text = FnChkDBNull(dtLON_tInstEnt.Item("TenureMonths"), "String")
            LBLOpeningDt.Text = FnChkDBNull(dtLON_tInstEnt.Item("OpeningDt"), "String")
            LBLExpiryDt.Text = FnChkDBNull(dtLON_tInstEnt.Item("ExpiryDt"), "String")
            LBLIntVariance.Text = FnChkDBNull(dtLON_tInstEnt.Item("IntVariance"), "String")
            LBLIntVarRate.Text = FnChkDBNull(dtLON_tInstEnt.Item("IntVarRate"), "String")

            dtLON_tInstEnt = Nothing

            Dim dtLON_tAcctBaln As DataRow
            If dsFlds.Tables("LON_tAcctBaln").Rows.Count <= 0 Then
                dtLON_tAcctBaln = dsFlds.Tables("LON_tAcctBaln").NewRow()
                dsFlds.Tables("LON_tAcctBaln").Rows.Add(dtLON_tAcctBaln)
            End If
            dtLON_tAcctBaln = dsFlds.Tables("LON_tAcctBaln").Rows(0)
            LBLTotOS.Text = FnChkDBNull(dtLON_tAcctBaln.Item("TotOS"), "String")
            HDNLstDmdDt.Value = FnChkDBNull(dtLON_tAcctBaln.Item("LstDmdDt"), "String")
            HDNNxtDmdDt.Value = FnChkDBNull(dtLON_tAcctBaln.Item("NxtDmdDt"), "String")
            ' The hidden field HDNPrinDue is fed from the TotPrinDueFrm column.
            HDNPrinDue.Value = FnChkDBNull(dtLON_tAcctBaln.Item("TotPrinDueFrm"), "String")

            dtLON_tAcctBaln = Nothing

            Dim dtTBLCONTROLDEF As DataRow
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                dtTBLCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dtTBLCONTROLDEF)
            End If
            dtTBLCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            HDN_HDU_PK_ID.Value = FnChkDBNull(dtTBLCONTROLDEF.Item("HDU_PK_ID"), "String")
            HDN_URL.Value = FnChkDBNull(dtTBLCONTROLDEF.Item("URL"), "String")
            HDNDynTlBrChange.Value = FnChkDBNull(dtTBLCONTROLDEF.Item("DynTlBrChange"), "String")
            HDNDisableAll.Value = FnChkDBNull(dtTBLCONTROLDEF.Item("DisableAll"), "String")
            dtTBLCONTROLDEF = Nothing
            ' TBLOMTASK only gets an empty row ensured, because no control is read from it here.
            ' The whole dataset is then handed to FnGetOMTaskGroup, so that table has at least one
            ' row before the call.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim dtTBLOMTASK As DataRow
                dtTBLOMTASK = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(dtTBLOMTASK)
            End If

            FnGetOMTaskGroup(dsFlds)

        Catch
            ' A bare Throw rethrows the exception and keeps its original stack trace.
            Throw
        End Try
    End Function
    Public Function FnClearParentFrmCtls()
        Try
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Blanks the data controls and drops list selections, leaving each drop-down with no chosen
    ''' item. Not every control that FnRetriveFromDs fills is reset here. The status spans,
    ''' HDNBusnsDate, HDNOprBrID and HDNAdvColln keep their values, and the key text boxes are
    ''' handled by FnClearKeyCtls.
    ''' </summary>
    Public Function FnClearCtls()
        Try
            LBLAcctName.Text = ""
            LBLPrdName.Text = ""
            LBLScheme.Text = ""
            LBLAdvPrin.Text = ""
            TXTEmiAmt.Text = ""
            LBLCurROI.Text = ""
            LBLProROI.Text = ""
            LBLCurTenure.Text = ""
            CBOPurPose.ClearSelection()
            CBORevType.ClearSelection()
            CBOConPrepay.ClearSelection()
            CBOReOptn.ClearSelection()

            LBLRevEMi.Text = ""

            LBLRevTenure.Text = ""
            LBLEmidt.Text = ""
            TTDRevDate.Text = ""
            HDNEffDate.Value = ""
            LBLLnAmt.Text = ""
            LBLTotOS.Text = ""
            TTNExtendAmt.Text = ""
            LBLRevLnAmt.Text = ""
            LBLTenureDays.Text = ""
            LBLTenureMonths.Text = ""
            CBOTenureOptn.ClearSelection()
            TTNExtendedDays.Text = ""
            TTNExtendedMonths.Text = ""
            LBLTmpRevDays.Text = ""
            LBLTmpRevMon.Text = ""
            HDNRevDays.Value = ""
            HDNRevMonths.Value = ""
            LBLOpeningDt.Text = ""
            LBLExpiryDt.Text = ""
            LBLRevExpDate.Text = ""
            HDNPreviousRevisedDate.Value = ""
            HDNROI.Value = ""
            HDNRepayTemp.Value = ""
            HDNRepaymentCalc.Value = ""
            HDNRepaySch.Value = ""
            HDNIntParam.Value = ""
            HDNSplRate.Value = ""
            HDNRate.Value = ""
            HDNEMI.Value = ""
            HDNLstDmdDt.Value = ""
            HDNNxtDmdDt.Value = ""

            ' The check box is unticked through the same helper that the load uses.
            FnSetBlnValue(CHKEmiRevision, False)
            LBLEFI.Text = ""
            LBLPrinRepayamt.Text = ""
            LBLFirstmonInstAmt.Text = ""
            LBLRestMonInstAmt.Text = ""
            LBLIntVariance.Text = ""
            LBLIntVarRate.Text = ""

            CBORevIntVariance.ClearSelection()
            TTNRevIntVarRate.Text = ""

            MULRemarks.Text = objEncoder.Decode("")
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HDNDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""
            HDNPrinDue.Value = ""
            TXTRevEMI.Text = ""
            CBOconEMI.ClearSelection()

        Catch
            Throw
        End Try
    End Function
    Public Function FnClearParentFrmKeyCtls()
        Try
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Blanks the key fields and their D-prefixed counterparts. TXTBrID is not in this list, so the
    ''' branch entry survives a key clear while DTXTBrID is emptied.
    ''' </summary>
    Public Function FnClearKeyCtls()
        Try
            DTXTBrID.Text = ""
            DTXTPrdID.Text = ""
            TXTPrdID.Text = ""
            DTXTAcctID.Text = ""
            TXTAcctID.Text = ""
            DTXTRevID.Text = ""
            TXTRevID.Text = ""
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Both branches do the same thing. Whether or not IsChildPage is set, focus moves to
    ''' CBOConPrepay only when CBOPurPose is enabled. FnEnableCtls sets those two lists' Enabled
    ''' flags together, so after that call the check on CBOPurPose also reflects CBOConPrepay.
    ''' SetFocus receives the control's ID as a string.
    ''' </summary>
    Public Function FnFocusToFirstCtl()
        Try
            If IsChildPage Then
                If CBOPurPose.Enabled = True Then
                    SetFocus("CBOConPrepay")
                End If

            Else
                If CBOPurPose.Enabled = True Then
                    SetFocus("CBOConPrepay")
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
    ''' Applies one Enabled flag to the data controls, labels included. The server controls take
    ''' Enabled as given, while the BTN buttons expose Disabled and therefore receive the inverse.
    ''' CBORevType, CBOconEMI and TXTRevEMI are not in this list and keep whatever state they
    ''' already had.
    ''' </summary>
    Public Function FnEnableCtls(ByVal Enabled As Boolean)
        Try

            LBLAcctName.Enabled = Enabled
            LBLPrdName.Enabled = Enabled
            LBLScheme.Enabled = Enabled
            LBLAdvPrin.Enabled = Enabled
            CBOPurPose.Enabled = Enabled
            TXTEmiAmt.Enabled = Enabled
            LBLCurROI.Enabled = Enabled
            LBLProROI.Enabled = Enabled
            LBLCurTenure.Enabled = Enabled
            CBOConPrepay.Enabled = Enabled
            CBOReOptn.Enabled = Enabled
            LBLRevEMi.Enabled = Enabled
            LBLRevTenure.Enabled = Enabled
            LBLEmidt.Enabled = Enabled
            TTDRevDate.Enabled = Enabled
            LBLLnAmt.Enabled = Enabled
            LBLTotOS.Enabled = Enabled
            TTNExtendAmt.Enabled = Enabled
            LBLRevLnAmt.Enabled = Enabled
            LBLTenureDays.Enabled = Enabled
            LBLTenureMonths.Enabled = Enabled
            CBOTenureOptn.Enabled = Enabled
            TTNExtendedDays.Enabled = Enabled
            TTNExtendedMonths.Enabled = Enabled
            LBLTmpRevDays.Enabled = Enabled
            LBLTmpRevMon.Enabled = Enabled
            LBLOpeningDt.Enabled = Enabled
            LBLExpiryDt.Enabled = Enabled
            LBLRevExpDate.Enabled = Enabled

            CHKEmiRevision.Enabled = Enabled
            ' The buttons use Disabled, so Enabled=True becomes Disabled=False. The same inversion
            ' appears in FnEnableBtnCtls and FnEnableSubKeyCtls.
            BTNRepayCalc.Disabled = Not Enabled
            LBLEFI.Enabled = Enabled
            LBLPrinRepayamt.Enabled = Enabled
            LBLFirstmonInstAmt.Enabled = Enabled
            LBLRestMonInstAmt.Enabled = Enabled
            BTNRepSch.Disabled = Not Enabled
            BTNRateofInterest.Disabled = Not Enabled

            LBLIntVariance.Enabled = Enabled
            LBLIntVarRate.Enabled = Enabled
            CBORevIntVariance.Enabled = Enabled
            TTNRevIntVarRate.Enabled = Enabled

            MULRemarks.Enabled = Enabled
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
    ''' <summary>
    ''' Toggles the same three buttons that FnEnableCtls sets. Calling this afterwards lets a caller
    ''' change the buttons independently of the data fields, and whichever call runs last decides
    ''' their state.
    ''' </summary>
    Public Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try
            BTNRepayCalc.Disabled = Not Enabled
            BTNRepSch.Disabled = Not Enabled
            BTNRateofInterest.Disabled = Not Enabled

        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Only the editable TXT key boxes are toggled. The D-prefixed counterparts that
    ''' FnRetriveFromDs also fills are left alone.
    ''' </summary>
    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            TXTBrID.Enabled = Enabled
            TXTPrdID.Enabled = Enabled
            TXTAcctID.Enabled = Enabled
            TXTRevID.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Toggles the four lookup controls beside the key fields. Each one gets its Disabled flag set
    ''' and a CSS class to match, "find" when enabled and "finddisabled" otherwise.
    ''' </summary>
    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
            TTFTXTBrID.Disabled = Not Enabled
            TTFTXTPrdID.Disabled = Not Enabled
            TTFTXTAcctID.Disabled = Not Enabled
            TTFTXTRevID.Disabled = Not Enabled

            ' The old Class attribute is removed before a new one is added, so each control
            ' carries exactly one of the two class values however often this method is called.
            TTFTXTBrID.Attributes.Remove("Class")
            TTFTXTPrdID.Attributes.Remove("Class")
            TTFTXTAcctID.Attributes.Remove("Class")
            TTFTXTRevID.Attributes.Remove("Class")
            If Enabled = True Then
                TTFTXTBrID.Attributes.Add("Class", "find")
                TTFTXTPrdID.Attributes.Add("Class", "find")
                TTFTXTAcctID.Attributes.Add("Class", "find")
                TTFTXTRevID.Attributes.Add("Class", "find")

            Else
                TTFTXTBrID.Attributes.Add("Class", "finddisabled")
                TTFTXTPrdID.Attributes.Add("Class", "finddisabled")
                TTFTXTAcctID.Attributes.Add("Class", "finddisabled")
                TTFTXTRevID.Attributes.Add("Class", "finddisabled")
            End If



        Catch
            Throw
        End Try
    End Function

End Class
