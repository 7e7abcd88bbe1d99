' Moves the loan-revision form's values between page controls and the first row of four tables in
' the page's dataset dsFlds: SAM_tERT, TBLCONTROL, TBLCONTROLDEF and TBLOMTASK. It also resets,
' enables and focuses those controls for the page's key and non-key modes. FnAssignToDataset
' writes controls into the rows, FnRetriveFromDs writes the rows back into controls, and
' FnClearDataset blanks the same columns. Each of these first adds an empty row to any of the four
' tables that has none, because every later step addresses Rows(0). Radio buttons are stored as
' strings, and FnSetBlnValue checks a button only for the exact value "Y". FnShowNonKeyFlds drives
' the enable helpers, and the order of its calls decides the final state of CBOPurpose, which both
' FnEnableCtls and FnEnableKeyCtls set.
Imports System.Data.SqlClient
Imports TTUT = WELNONO.WelnoNo_UTILITY
Imports TTSH = WELNONO.WelnoNo_SHARED
Imports TTCC = WELNONO.WelnoNo_Constants
Imports TTWEB = WELNONO.WelnoNo_WebCtlSRV
Partial Public Class UL_LON_ERT
    Inherits System.Web.UI.Page

#Region "Fn Move Data From Controls to Dataset"
    ''' <summary>
    ''' Copies every input on the page into row 0 of the four tables, so dsFlds holds the page's
    ''' current values once it returns. Columns are overwritten unconditionally, so a blank text box
    ''' stores an empty string rather than keeping the old column value.
    ''' </summary>
    Function FnAssignToDataset()
        Try
            Dim dr, dcontROL, dcontROLDef, drOMTask, drSamtERT As DataRow
            'SAM_tERT Data Fields
            If dsFlds.Tables("SAM_tERT").Rows.Count <= 0 Then
                drSamtERT = dsFlds.Tables("SAM_tERT").NewRow
                dsFlds.Tables("SAM_tERT").Rows.Add(drSamtERT)
            End If
            With dsFlds.Tables("SAM_tERT").Rows(0)
                ' The checked state of each radio button goes through FnRtnBlnValue.
                ' FnRetriveFromDs checks a button again only when the stored string is exactly
                ' "Y", so a checked button survives the round trip only if that is the value
                ' stored here.
                .Item("RB1") = FnRtnBlnValue(RB1)
                .Item("RB2") = FnRtnBlnValue(RB2)
                .Item("RBROI1") = FnRtnBlnValue(RBROI1)
                .Item("RBROI2") = FnRtnBlnValue(RBROI2)
                .Item("RBEMI1") = FnRtnBlnValue(RBEMI1)
                .Item("RBEMI2") = FnRtnBlnValue(RBEMI2)
                .Item("RBTenr1") = FnRtnBlnValue(RBTenr1)
                .Item("RBTenr2") = FnRtnBlnValue(RBTenr2)
                .Item("DBrID") = DTXTBrID.Text
                .Item("BrID") = TXTBrID.Text
                .Item("DPrdID") = DTXTPrdID.Text
                .Item("PrdID") = TXTPrdID.Text
                .Item("DAcctID") = DTXTAcctID.Text
                .Item("AcctID") = TXTAcctID.Text
                ' SelectedItem is Nothing when the list has no selected item, so this line expects
                ' CBOPurpose to have a selection. Reading .Value on Nothing throws
                ' NullReferenceException, which the Catch rethrows.
                .Item("Purpose") = CBOPurpose.SelectedItem.Value
                .Item("SancAmt") = TXTSanctnAmt.Text
                .Item("LnAmt") = TXTLnAmt.Text
                .Item("RevLnAmt") = TXTRevLnAmt.Text
                .Item("RevEMI") = TXTRevEMI.Text
                .Item("RevROI") = TXTRevROI.Text
                .Item("RevTenr") = TXTRevTenure.Text
                ' ROI, EMI and Tenr come from hidden fields rather than text boxes, so they hold
                ' whatever the page last placed in HDNROI, HDNEMI and HDNTENR. The Ex* and New*
                ' columns come from visible inputs.
                .Item("ROI") = HDNROI.Value
                .Item("EMI") = HDNEMI.Value
                .Item("Tenr") = HDNTENR.Value
                .Item("ExEMI") = TXTEMI.Text
                .Item("ExTenr") = TXTETENR.Text
                .Item("ExROI") = TXTEROI.Text
                .Item("NewROI") = TXTNewROI.Text
                .Item("NewEMI") = TXTNewEMI.Text
                .Item("NewTenr") = TXTNewTenr.Text
            End With
            'tblControl Data Fields
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dcontROL = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(dcontROL)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("OprBrID") = HDNOprBrID.Value
            End With
            'tblControlDef Fields
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                dcontROLDef = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dcontROLDef)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value
                .Item("URL") = HDN_URL.Value
                .Item("DynTlBrChange") = HdnDynTlBrChange.Value
            End With
            'OMTASk Data Fields
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                drOMTask = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drOMTask)
            End If
            'To be added separately for each table created by user. Loop from clsWebFormFieldGroup
            ProcClearOMTaskDS(dsFlds)
        Catch
            ' A bare Throw rethrows the caught exception with its original stack trace, so callers
            ' see the failing line inside this method.
            Throw
        End Try
    End Function
#End Region

#Region "Fn Move Data from Dataset to Control"
    ''' <summary>
    ''' Reverses FnAssignToDataset. The status-bar texts come from FnRtnColValue, then each control
    ''' is filled from the same column it is saved to. Every value passes through FnChkDBNull with
    ''' the type name "String" before it reaches a control.
    ''' </summary>
    Function FnRetriveFromDs()
        Try
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")
            Dim dr, drCONTROL, dcontROLDef, drOMTask, drSAMtERT As DataRow
            ' Same guard as in FnAssignToDataset. A row added here has no values set, so every
            ' control below is filled from an empty row's columns.
            If dsFlds.Tables("SAM_tERT").Rows.Count <= 0 Then
                drSAMtERT = dsFlds.Tables("SAM_tERT").NewRow
                dsFlds.Tables("SAM_tERT").Rows.Add(drSAMtERT)
            End If
            With dsFlds.Tables("SAM_tERT").Rows(0)
                DTXTBrID.Text = FnChkDBNull(.Item("DBrID"), "String")
                TXTBrID.Text = FnChkDBNull(.Item("BrID"), "String")
                DTXTPrdID.Text = FnChkDBNull(.Item("DPrdID"), "String")
                TXTPrdID.Text = FnChkDBNull(.Item("PrdID"), "String")
                DTXTAcctID.Text = FnChkDBNull(.Item("DAcctID"), "String")
                TXTAcctID.Text = FnChkDBNull(.Item("AcctID"), "String")
                ' ClearSelection runs first so the previously selected item does not stay selected
                ' next to the new one. FindByValue returns Nothing when no item has the stored
                ' value, and the Selected assignment then throws. So the stored Purpose, including
                ' the empty string FnClearDataset writes, must match the value of an item in the
                ' list.
                CBOPurpose.ClearSelection()
                CBOPurpose.Items.FindByValue(FnChkDBNull(.Item("Purpose"), "String")).Selected = True
                TXTSanctnAmt.Text = FnChkDBNull(.Item("SancAmt"), "String")
                TXTLnAmt.Text = FnChkDBNull(.Item("LnAmt"), "String")
                TXTRevLnAmt.Text = FnChkDBNull(.Item("RevLnAmt"), "String")
                TXTRevEMI.Text = FnChkDBNull(.Item("RevEMI"), "String")
                TXTRevROI.Text = FnChkDBNull(.Item("RevROI"), "String")
                TXTRevTenure.Text = FnChkDBNull(.Item("RevTenr"), "String")
                ' FnSetBlnValue checks the button only for "Y". An empty string, as written by
                ' FnClearDataset, leaves it unchecked.
                FnSetBlnValue(RB1, FnChkDBNull(.Item("RB1"), "String"))
                FnSetBlnValue(RB2, FnChkDBNull(.Item("RB2"), "String"))
                FnSetBlnValue(RBROI1, FnChkDBNull(.Item("RBROI1"), "String"))
                FnSetBlnValue(RBROI2, FnChkDBNull(.Item("RBROI2"), "String"))
                HDNROI.Value = FnChkDBNull(.Item("ROI"), "String")
                HDNEMI.Value = FnChkDBNull(.Item("EMI"), "String")
                HDNTENR.Value = FnChkDBNull(.Item("Tenr"), "String")
                TXTEMI.Text = FnChkDBNull(.Item("ExEMI"), "String")
                TXTETENR.Text = FnChkDBNull(.Item("ExTenr"), "String")
                TXTEROI.Text = FnChkDBNull(.Item("ExROI"), "String")
                TXTNewROI.Text = FnChkDBNull(.Item("NewROI"), "String")
                TXTNewEMI.Text = FnChkDBNull(.Item("NewEMI"), "String")
                TXTNewTenr.Text = FnChkDBNull(.Item("NewTenr"), "String")
                FnSetBlnValue(RBEMI1, FnChkDBNull(.Item("RBEMI1"), "String"))
                FnSetBlnValue(RBEMI2, FnChkDBNull(.Item("RBEMI2"), "String"))
                FnSetBlnValue(RBTenr1, FnChkDBNull(.Item("RBTenr1"), "String"))
                FnSetBlnValue(RBTenr2, FnChkDBNull(.Item("RBTenr2"), "String"))
            End With
            'tblCONTROL
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                drCONTROL = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(drCONTROL)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                HDNOprBrID.Value = FnChkDBNull(.Item("OprBrID"), "String")
            End With

            '----DAta from tblcontrolDef
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                dcontROLDef = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dcontROLDef)
            End If

            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
                HdnDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
            End With

            ' As in FnAssignToDataset, TBLOMTASK gets a row if it has none before the whole
            ' dataset goes to FnGetOMTaskGroup.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                drOMTask = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drOMTask)
            End If
            FnGetOMTaskGroup(dsFlds)
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Fn Set BLank Values into Parent Form Controls if reqd"
    Function FnClearParentFrmCtls()
        Try
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Fn Set Values into Radiobuttons"

    ''' <summary>
    ''' Ctrl is typed Object, so .Checked is resolved by late binding at run time, and any control
    ''' passed in must expose a writable Checked property. Only the exact string "Y" checks it; any
    ''' other value, including an empty string, unchecks it.
    ''' </summary>
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        Try
            ' FnClearKeyCtls passes the Boolean False, which converts to the string "False". That
            ' is not "Y", so the button is unchecked.
            If CtrlValue = "Y" Then
                Ctrl.Checked = True
            Else
                Ctrl.Checked = False
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Fn Reset Values in Controls"
    ''' <summary>
    ''' Resets only the purpose list and the three hidden TBLCONTROLDEF fields. The text boxes and
    ''' radio buttons are cleared by FnClearKeyCtls.
    ''' </summary>
    Function FnClearCtls()
        Try
            CBOPurpose.ClearSelection()
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Fn Set BLank Values into Parent Form Key Controls if reqd"
    Function FnClearParentFrmKeyCtls()
        Try
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Fn Set Blank Values in Key Controls if Reqd"
    ''' <summary>
    ''' Blanks every visible text box saved to SAM_tERT and unchecks all eight radio buttons, then
    ''' calls FnClrPanel. The hidden ROI, EMI, Tenr and HDNOprBrID fields are not touched here.
    ''' </summary>
    Function FnClearKeyCtls()
        Try
            DTXTBrID.Text = ""
            TXTBrID.Text = ""
            DTXTPrdID.Text = ""
            TXTPrdID.Text = ""
            DTXTAcctID.Text = ""
            TXTAcctID.Text = ""
            TXTSanctnAmt.Text = ""
            TXTLnAmt.Text = ""
            TXTRevLnAmt.Text = ""
            TXTRevTenure.Text = ""
            TXTRevEMI.Text = ""
            TXTRevROI.Text = ""
            TXTETENR.Text = ""
            TXTEMI.Text = ""
            TXTEROI.Text = ""
            TXTNewROI.Text = ""
            TXTNewEMI.Text = ""
            TXTNewTenr.Text = ""
            FnSetBlnValue(RB1, False)
            FnSetBlnValue(RB2, False)
            FnSetBlnValue(RBROI1, False)
            FnSetBlnValue(RBROI2, False)
            FnSetBlnValue(RBEMI1, False)
            FnSetBlnValue(RBEMI2, False)
            FnSetBlnValue(RBTenr1, False)
            FnSetBlnValue(RBTenr2, False)

            FnClrPanel()
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Fn Page Focus to first non key ctl"
    Function FnFocusToFirstCtl()
        Try
            If IsChildPage = True Then
            Else
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Fn enable parentform controls"
    Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Fn Enable Non Key Ctls"
    ''' <summary>
    ''' Enables or disables only CBOPurpose. FnEnableKeyCtls also sets CBOPurpose.Enabled, so
    ''' whichever of the two runs last decides the list's state.
    ''' </summary>
    Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            CBOPurpose.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Fn enable parentform Button"
    Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Fn Enable or Disable Buttons on Authorization"
    Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Fn Enable or Disable parentform Key Ctl"
    Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Fn Enable or Disable Key ctl"
    ''' <summary>
    ''' Toggles the three ID text boxes and CBOPurpose. The Find controls beside the IDs are handled
    ''' separately by FnEnableSubKeyCtls.
    ''' </summary>
    Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            Me.TXTBrID.Enabled = Enabled
            Me.TXTPrdID.Enabled = Enabled
            Me.TXTAcctID.Enabled = Enabled
            Me.CBOPurpose.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Function to enable disable controls"
    ''' <summary>
    ''' Toggles the five inputs for the loan amount, sanction amount and existing EMI, rate and
    ''' tenure. FnShowNonKeyFlds does not call it, so their state changes only where this method is
    ''' called directly.
    ''' </summary>
    Function FnEnableERTCtls(ByVal Enabled As Boolean)
        Try
            TXTLnAmt.Enabled = Enabled
            TXTSanctnAmt.Enabled = Enabled
            TXTEMI.Enabled = Enabled
            TXTEROI.Enabled = Enabled
            TXTETENR.Enabled = Enabled

        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Fn Enable Disable Parent form SubKey Ctls"
    Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function
#End Region


#Region "Fn To Enable Disable Sub Key Ctls"
    Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
            ' The Find controls are HTML controls, so disabling goes through the Disabled
            ' property, which is set to the inverse of Enabled.
            TTFTXTBrID.Disabled = Not Enabled : TTFTXTPrdID.Disabled = Not Enabled : TTFTXTAcctID.Disabled = Not Enabled
            ' The class attribute is removed before being added, so each control ends with exactly
            ' one class: "find" when enabled and "finddisabled" when not.
            TTFTXTBrID.Attributes.Remove("Class") : TTFTXTPrdID.Attributes.Remove("Class") : TTFTXTAcctID.Attributes.Remove("Class")
            If Enabled Then
                TTFTXTBrID.Attributes.Add("Class", "find") : TTFTXTPrdID.Attributes.Add("Class", "find") : TTFTXTAcctID.Attributes.Add("Class", "find")
            Else
                TTFTXTBrID.Attributes.Add("Class", "finddisabled") : TTFTXTPrdID.Attributes.Add("Class", "finddisabled") : TTFTXTAcctID.Attributes.Add("Class", "finddisabled")
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Fn Enable Disable Parent form Sub Ctls"
    Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Fn Enable Disable Sub Ctls"
    Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function
#End Region


#Region "Fn Get or Set Value for AddDet Grid problew"
    ''' <summary>
    ''' When SetXml is True, copies the value in column CtlName of row 0 of table TableName into
    ''' HdnXml; when it is False, nothing happens. The table must already have a row, since Rows(0)
    ''' on an empty table throws. FnClearDataset and FnAssignToDataset ensure rows only for their
    ''' four tables.
    ''' </summary>
    Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If SetXml Then HdnXml.Value = dsFlds.Tables(TableName).Rows(0)(CtlName)
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Fn reset data in dataset"
    ''' <summary>
    ''' Writes an empty string into every SAM_tERT, TBLCONTROL and TBLCONTROLDEF column that
    ''' FnAssignToDataset sets, adding row 0 first where a table is empty. It then passes the
    ''' dataset to ProcClearOMTaskDS. A later FnRetriveFromDs therefore shows empty text boxes and
    ''' unchecked radio buttons.
    ''' </summary>
    Function FnClearDataset()
        Try
            Dim dr As DataRow
            Dim dcontROL As DataRow
            Dim DrOMTask As DataRow
            Dim dcontROLDef As DataRow

            If dsFlds.Tables("SAM_tERT").Rows.Count <= 0 Then
                dr = dsFlds.Tables("SAM_tERT").NewRow
                dsFlds.Tables("SAM_tERT").Rows.Add(dr)
            End If
            With dsFlds.Tables("SAM_tERT").Rows(0)
                .Item("DBrID") = ""
                .Item("BrID") = ""
                .Item("DPrdID") = ""
                .Item("PrdID") = ""
                .Item("DAcctID") = ""
                .Item("AcctID") = ""
                .Item("Purpose") = ""
                .Item("SancAmt") = ""
                .Item("LnAmt") = ""
                .Item("RevLnAmt") = ""
                .Item("RevEMI") = ""
                .Item("RevTenr") = ""
                .Item("RevROI") = ""
                ' Radio columns get "" rather than a negative marker. FnSetBlnValue treats
                ' anything but "Y" as unchecked, so the buttons come back cleared.
                .Item("RB1") = ""
                .Item("RB2") = ""
                .Item("EMI") = ""
                .Item("ROI") = ""
                .Item("Tenr") = ""
                .Item("ExEMI") = ""
                .Item("ExTenr") = ""
                .Item("ExROI") = ""
                .Item("RBROI1") = ""
                .Item("RBROI2") = ""
                .Item("NewROI") = ""
                .Item("NewEMI") = ""
                .Item("NewTenr") = ""
                .Item("RBEMI1") = ""
                .Item("RBEMI2") = ""
                .Item("RBTenr1") = ""
                .Item("RBTenr2") = ""
            End With
            'tblControl Data Fields
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dcontROL = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(dcontROL)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("OprBrID") = ""
            End With
            'tblControlDef Fields
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                dcontROLDef = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dcontROLDef)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
            End With

            'OMTASk Data Fields
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                DrOMTask = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(DrOMTask)
            End If
            'To be added separately for each table created by user. Loop from clsWebFormFieldGroup
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "fn show non key fields"
    ''' <summary>
    ''' Switches the page between key entry and non-key entry. ShwNonKeyflds True enables the
    ''' non-key controls and disables the key controls, and False does the reverse. On a child page,
    ''' all four parent-form groups are disabled whatever the flag; otherwise they follow the same
    ''' split as this page's controls.
    ''' </summary>
    Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            If IsChildPage Then
                FnEnableParentFrmCtls(False)
                FnEnableParentFrmSubCtls(False)
                FnEnableParentFrmKeyCtls(False)
                FnEnableParentFrmSubKeyCtls(False)
            Else
                FnEnableParentFrmCtls(ShwNonKeyflds)
                FnEnableParentFrmSubCtls(ShwNonKeyflds)
                FnEnableParentFrmKeyCtls((Not ShwNonKeyflds))
                FnEnableParentFrmSubKeyCtls((Not ShwNonKeyflds))
            End If
            ' Order matters for CBOPurpose. With ShwNonKeyflds True, FnEnableCtls enables it and
            ' FnEnableKeyCtls(False) then disables it, so it ends disabled; with False it ends
            ' enabled. Swapping these two calls would invert the list's final state.
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls((Not ShwNonKeyflds))
            FnEnableSubKeyCtls((Not ShwNonKeyflds))


            ' IsSetFocus defaults to True. Passing False changes the enabled state without moving
            ' focus.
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
#End Region

#Region "Fn Page Focus To First Key Fld"
    ''' <summary>
    ''' Puts focus on CBOPurpose by its ID through Page.SetFocus. On the key-entry path of
    ''' FnShowNonKeyFlds, the list has just been enabled by FnEnableKeyCtls(True), so focus lands on
    ''' an enabled control.
    ''' </summary>
    Function FnFocusToFirstKCtl()
        Try
            SetFocus("CBOPurpose")
        Catch
            Throw
        End Try
    End Function

#End Region

End Class
