' Fills, clears and enables or disables the controls of a loan application registration page,
' using the page's dsFlds DataSet as the data source. FnRetriveFromDs reads the first row of each
' of several tables into text boxes, combo boxes, hidden fields and the GRDGRID grid, adding a
' blank row to any table that has none. The clear and enable methods split the controls into key
' controls (branch, product, LA number), their find buttons, and the remaining data-entry
' controls, so a caller can lock the key while the other fields are edited. The ParentFrm methods
' have empty bodies, and every method rethrows any exception to its caller.
Imports TTUtils.CmnFunctions
Imports TTUtils.CommonFunctionsWR
Imports TTUtils
Imports System.Data
Imports System.Web
Imports System.Web.UI
Imports System.Xml.Linq
Imports System.Xml.XPath
Imports DAL_LOANS.DAL.DALFactoryClass
Partial Class UL_LnApplnReg_Add
    Inherits Page

    ''' <summary>
    ''' Needs dsFlds to hold tables named LON_tLnApplnReg, SAM_tAddDetl, TBLCONTROL,
    ''' LON_tLnApplnRegDetl, TBLCONTROLDEF and TBLOMTASK. DataSet.Tables returns Nothing for a
    ''' missing name, so a missing table fails at its first use and the error is rethrown. Only row
    ''' 0 of each table is read.
    ''' </summary>
    Public Function FnRetriveFromDs()
        Try
            Dim sRow As DataRow
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            ' Rows(0) must exist. An empty table gets a new row that stays in dsFlds, so later
            ' code also sees one row. Every field read from such a row comes from a fresh,
            ' unfilled row.
            If dsFlds.Tables("LON_tLnApplnReg").Rows.Count <= 0 Then
                sRow = dsFlds.Tables("LON_tLnApplnReg").NewRow
                dsFlds.Tables("LON_tLnApplnReg").Rows.Add(sRow)
            End If
            sRow = dsFlds.Tables("LON_tLnApplnReg").Rows(0)

            ' The second argument names the type FnChkDBNull converts the value to: "String" for
            ' text and dates, "Double" for amounts and numbers, "Int32" for the grid count.
            DTXTBrID.Text = FnChkDBNull(sRow.Item("DBrID"), "String")
            TXTBrID.Text = FnChkDBNull(sRow.Item("BrID"), "String")
            DTXTPrdID.Text = FnChkDBNull(sRow.Item("DPrdID"), "String")
            TXTPrdID.Text = FnChkDBNull(sRow.Item("PrdID"), "String")
            DTXTLANo.Text = FnChkDBNull(sRow.Item("DLANo"), "String")
            TXTLANo.Text = FnChkDBNull(sRow.Item("LANo"), "String")
            TTDReceiptDate.Text = FnChkDBNull(sRow.Item("ReceiptDate"), "String")
            TXTPrdName.Text = FnChkDBNull(sRow.Item("PrdName"), "String")
            TXTCusID.Text = FnChkDBNull(sRow.Item("CusID"), "String")
            TXTMemNo.Text = FnChkDBNull(sRow.Item("MemNo"), "String")
            CBOTitle.ClearSelection()
            ' ListItemCollection.FindByValue returns Nothing when no item has that value, so the
            ' stored Title must match an item in CBOTitle or this line throws. ClearSelection runs
            ' first so only the stored item ends up selected.
            CBOTitle.Items.FindByValue(FnChkDBNull(sRow.Item("Title"), "String")).Selected = True
            TXTInitial.Text = FnChkDBNull(sRow.Item("Initial"), "String")
            TXTMemLName.Text = FnChkDBNull(sRow.Item("MemLName"), "String")
            TXTPurpose.Text = FnChkDBNull(sRow.Item("Purpose"), "String")
            TXTLoanNo.Text = FnChkDBNull(sRow.Item("LoanNo"), "String")
            TTNAmtApplied.Text = FnChkDBNull(sRow.Item("AmtApplied"), "Double")
            TTNAmtRecommended.Text = FnChkDBNull(sRow.Item("AmtRecommended"), "Double")
            TTNSancAmt.Text = FnChkDBNull(sRow.Item("SancAmt"), "Double")
            TTNLoanAmt.Text = FnChkDBNull(sRow.Item("LoanAmt"), "Double")
            CBOServCharge.ClearSelection()
            ' The FindByValue rule applies here as well: the stored ServCharge must be one of
            ' CBOServCharge's values.
            CBOServCharge.Items.FindByValue(FnChkDBNull(sRow.Item("ServCharge"), "String")).Selected = True
            TTNServAmout.Text = FnChkDBNull(sRow.Item("ServAmout"), "Double")
            TTDServDate.Text = FnChkDBNull(sRow.Item("ServDate"), "String")
            TTNRecNo.Text = FnChkDBNull(sRow.Item("RecNo"), "Double")
            CBOApplnStatus.ClearSelection()
            ' Likewise, the stored ApplnStatus must match an item in CBOApplnStatus.
            CBOApplnStatus.Items.FindByValue(FnChkDBNull(sRow.Item("ApplnStatus"), "String")).Selected = True
            TTDInspectionDate.Text = FnChkDBNull(sRow.Item("InspectionDate"), "String")
            TTNLSONO.Text = FnChkDBNull(sRow.Item("LSONO"), "Double")
            TTDLSONODate.Text = FnChkDBNull(sRow.Item("LSONODate"), "String")
            TTDDateoffirstDisb.Text = FnChkDBNull(sRow.Item("DateoffirstDisb"), "String")
            TTDDateoffinalDisb.Text = FnChkDBNull(sRow.Item("DateoffinalDisb"), "String")
            TTDBCS_Sent_HO.Text = FnChkDBNull(sRow.Item("BCS_Sent_HO"), "String")
            TTDEVC_Sent_HO.Text = FnChkDBNull(sRow.Item("EVC_Sent_HO"), "String")
            DTXTSanctionBy.Text = FnChkDBNull(sRow.Item("DSanctionBy"), "String")
            TXTSanctionBy.Text = FnChkDBNull(sRow.Item("SanctionBy"), "String")
            TTDSancDate.Text = FnChkDBNull(sRow.Item("SancDate"), "String")
            sRow = Nothing

            If dsFlds.Tables("SAM_tAddDetl").Rows.Count <= 0 Then
                sRow = dsFlds.Tables("SAM_tAddDetl").NewRow
                dsFlds.Tables("SAM_tAddDetl").Rows.Add(sRow)
            End If
            sRow = dsFlds.Tables("SAM_tAddDetl").Rows(0)
            ' HDNAddress is assigned here and again from TBLCONTROL's Address column further down.
            ' Because that later assignment runs second, its value is the one left in the field.
            HDNAddress.Value = FnChkDBNull(sRow.Item("ADDRESS"), "String")
            sRow = Nothing


            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                sRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(sRow)
            End If
            sRow = dsFlds.Tables("TBLCONTROL").Rows(0)

            ' The grid gets its row XML, totals XML, deleted-row list and record count from
            ' GRID_-prefixed columns of the single TBLCONTROL row.
            GRDGRID.GetGridXml = FnChkDBNull(sRow.Item("GRID_GrdXml"), "String")
            GRDGRID.GetTotXml = FnChkDBNull(sRow.Item("GRID_TotXml"), "String")
            GRDGRID.GetDelRows = FnChkDBNull(sRow.Item("GRID_DelRows"), "String")
            GRDGRID.GetRecCnt = FnChkDBNull(sRow.Item("GRID_GridRecCnt"), "Int32")


            ' This overwrites the ADDRESS value copied from SAM_tAddDetl above. The business date,
            ' branch and address hidden fields all come from this same control row.
            HDNAddress.Value = FnChkDBNull(sRow.Item("Address"), "String")
            HDNBusnsDate.Value = FnChkDBNull(sRow.Item("BusnsDate"), "String")
            HDNAddRO.Value = FnChkDBNull(sRow.Item("AddRO"), "String")
            HDNOprBrID.Value = FnChkDBNull(sRow.Item("OprBrID"), "String")
            HDNAddCO.Value = FnChkDBNull(sRow.Item("AddCO"), "String")
            HDNNominAddr.Value = FnChkDBNull(sRow.Item("NominAddr"), "String")
            sRow = Nothing

            If dsFlds.Tables("LON_tLnApplnRegDetl").Rows.Count <= 0 Then
                sRow = dsFlds.Tables("LON_tLnApplnRegDetl").NewRow
                dsFlds.Tables("LON_tLnApplnRegDetl").Rows.Add(sRow)
            End If
            sRow = dsFlds.Tables("LON_tLnApplnRegDetl").Rows(0)

            CBOType.ClearSelection()
            ' The stored Type must match a CBOType item, or FindByValue yields Nothing and this
            ' line throws.
            CBOType.Items.FindByValue(FnChkDBNull(sRow.Item("Type"), "String")).Selected = True
            TXTJointID.Text = FnChkDBNull(sRow.Item("JointID"), "String")
            TXTMemberNo.Text = FnChkDBNull(sRow.Item("MemberNo"), "String")
            TXTAppFName.Text = FnChkDBNull(sRow.Item("AppFName"), "String")
            TXTAppLName.Text = FnChkDBNull(sRow.Item("AppLName"), "String")
            sRow = Nothing

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                sRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(sRow)
            End If
            sRow = dsFlds.Tables("TBLCONTROLDEF").Rows(0)

            ' These TBLCONTROLDEF values go into hidden fields, so they travel with the page
            ' rather than being shown.
            HDN_HDU_PK_ID.Value = FnChkDBNull(sRow.Item("HDU_PK_ID"), "String")
            HDN_URL.Value = FnChkDBNull(sRow.Item("URL"), "String")
            HdnDynTlBrChange.Value = FnChkDBNull(sRow.Item("DynTlBrChange"), "String")
            HDNDisableAll.Value = FnChkDBNull(sRow.Item("DisableAll"), "String")
            sRow = Nothing

            ' No field of TBLOMTASK is read here. The table only gets the blank-row guarantee
            ' before the whole dataset is handed to FnGetOMTaskGroup.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                sRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(sRow)
            End If
            FnGetOMTaskGroup(dsFlds)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Has an empty Try block, so calling it changes nothing. FnClearCtls is the method that
    ''' actually clears the page's controls.
    ''' </summary>
    Public Function FnClearParentFrmCtls()
        Try
        Catch
            Throw
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Blanks the data-entry controls but leaves the branch, product and LA number key fields
    ''' alone, so a cleared form keeps its key. Combo boxes only lose their selection and keep their
    ''' items. TXTPrdName, HDNBusnsDate, HDNAddRO and HDNOprBrID are not touched here.
    ''' </summary>
    Public Function FnClearCtls()
        Try
            TTDReceiptDate.Text = ""
            TXTCusID.Text = ""
            TXTMemNo.Text = ""
            CBOTitle.ClearSelection()
            TXTInitial.Text = ""
            TXTMemLName.Text = ""
            ' Grid contents are emptied by the grid's own ClearGrid rather than by resetting
            ' GetGridXml.
            GRDGRID.ClearGrid()
            CBOType.ClearSelection()
            TXTJointID.Text = ""
            TXTMemberNo.Text = ""
            TXTAppFName.Text = ""
            TXTAppLName.Text = ""
            TXTPurpose.Text = ""
            TXTLoanNo.Text = ""
            TTNAmtApplied.Text = ""
            TTNAmtRecommended.Text = ""
            TTNSancAmt.Text = ""
            TTNLoanAmt.Text = ""
            CBOServCharge.ClearSelection()
            TTNServAmout.Text = ""
            TTDServDate.Text = ""
            TTNRecNo.Text = ""
            CBOApplnStatus.ClearSelection()
            TTDInspectionDate.Text = ""
            TTNLSONO.Text = ""
            TTDLSONODate.Text = ""
            TTDDateoffirstDisb.Text = ""
            TTDDateoffinalDisb.Text = ""
            TTDBCS_Sent_HO.Text = ""
            TTDEVC_Sent_HO.Text = ""
            DTXTSanctionBy.Text = ""
            TXTSanctionBy.Text = ""
            TTDSancDate.Text = ""
            HDNAddress.Value = ""
            HDNAddCO.Value = ""
            HDNNominAddr.Value = ""
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""
        Catch
            Throw
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Has an empty body, so it has no effect; FnClearKeyCtls clears this page's key fields.
    ''' </summary>
    Public Function FnClearParentFrmKeyCtls()
        Try
        Catch
            Throw
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Clears both text boxes of the product and LA number pairs. The branch fields are not
    ''' cleared, so the branch survives a key reset.
    ''' </summary>
    Public Function FnClearKeyCtls()
        Try
            DTXTPrdID.Text = ""
            TXTPrdID.Text = ""
            DTXTLANo.Text = ""
            TXTLANo.Text = ""
        Catch
            Throw
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Both branches do the same thing: whether or not IsChildPage is set, focus moves to
    ''' TTDReceiptDate only when that control is enabled, and otherwise no focus is set.
    ''' </summary>
    Public Function FnFocusToFirstCtl()
        Try
            If IsChildPage = True Then
                If TTDReceiptDate.Enabled = True Then
                    SetFocus("TTDReceiptDate")
                End If
            Else
                If TTDReceiptDate.Enabled = True Then
                    SetFocus("TTDReceiptDate")
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Has an empty body; the Enabled argument is ignored.
    ''' </summary>
    Public Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Toggles the data-entry controls but not the key fields or DTXTSanctionBy. Web controls use
    ''' Enabled, while ADDADDRESS, btnAddToGRDGRID and ADDNomAdd expose Disabled, hence the Not. For
    ''' example, FnEnableCtls(False) sets Enabled to False on the text boxes and Disabled to True on
    ''' those three.
    ''' </summary>
    Public Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            TTDReceiptDate.Enabled = Enabled
            TXTPrdName.Enabled = Enabled
            TXTCusID.Enabled = Enabled
            TXTMemNo.Enabled = Enabled
            CBOTitle.Enabled = Enabled
            TXTInitial.Enabled = Enabled
            TXTMemLName.Enabled = Enabled
            ADDADDRESS.Disabled = Not Enabled
            GRDGRID.Enabled = Enabled
            btnAddToGRDGRID.Disabled = Not Enabled
            CBOType.Enabled = Enabled
            TXTJointID.Enabled = Enabled
            TXTMemberNo.Enabled = Enabled
            TXTAppFName.Enabled = Enabled
            TXTAppLName.Enabled = Enabled
            ADDNomAdd.Disabled = Not Enabled
            TXTPurpose.Enabled = Enabled
            TXTLoanNo.Enabled = Enabled
            TTNAmtApplied.Enabled = Enabled
            TTNAmtRecommended.Enabled = Enabled
            TTNSancAmt.Enabled = Enabled
            TTNLoanAmt.Enabled = Enabled
            CBOServCharge.Enabled = Enabled
            TTNServAmout.Enabled = Enabled
            TTDServDate.Enabled = Enabled
            TTNRecNo.Enabled = Enabled
            CBOApplnStatus.Enabled = Enabled
            TTDInspectionDate.Enabled = Enabled
            TTNLSONO.Enabled = Enabled
            TTDLSONODate.Enabled = Enabled
            TTDDateoffirstDisb.Enabled = Enabled
            TTDDateoffinalDisb.Enabled = Enabled
            TTDBCS_Sent_HO.Enabled = Enabled
            TTDEVC_Sent_HO.Enabled = Enabled
            TXTSanctionBy.Enabled = Enabled
            TTDSancDate.Enabled = Enabled
        Catch
            Throw
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Has an empty body and ignores Enabled.
    ''' </summary>
    Public Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Toggles only the two address buttons, which FnEnableCtls also sets. When both methods run,
    ''' the one called last decides those buttons' state.
    ''' </summary>
    Public Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try
            ADDADDRESS.Disabled = Not Enabled
            ADDNomAdd.Disabled = Not Enabled
        Catch
            Throw
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Has an empty body and ignores Enabled.
    ''' </summary>
    Public Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Locks or unlocks the branch, product and LA number inputs. The D-prefixed companion text
    ''' boxes are not toggled here.
    ''' </summary>
    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            TXTBrID.Enabled = Enabled
            TXTPrdID.Enabled = Enabled
            TXTLANo.Enabled = Enabled
        Catch
            Throw
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Has an empty body and ignores Enabled.
    ''' </summary>
    Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Find buttons for the key fields: besides Disabled, each gets the CSS class "find" when
    ''' enabled or "finddisabled" when disabled.
    ''' </summary>
    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
            TTFTXTBrID.Disabled = Not Enabled
            TTFTXTPrdID.Disabled = Not Enabled
            TTFTXTLANo.Disabled = Not Enabled

            ' The class is removed first so that, after the Add below, exactly one of the two
            ' class names is present.
            TTFTXTBrID.Attributes.Remove("Class")
            TTFTXTPrdID.Attributes.Remove("Class")
            TTFTXTLANo.Attributes.Remove("Class")
            If Enabled Then
                TTFTXTBrID.Attributes.Add("Class", "find")
                TTFTXTPrdID.Attributes.Add("Class", "find")
                TTFTXTLANo.Attributes.Add("Class", "find")
            Else
                TTFTXTBrID.Attributes.Add("Class", "finddisabled")
                TTFTXTPrdID.Attributes.Add("Class", "finddisabled")
                TTFTXTLANo.Attributes.Add("Class", "finddisabled")
            End If
        Catch
            Throw
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Has an empty body and ignores Enabled.
    ''' </summary>
    Public Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Same Disabled-plus-class handling as FnEnableSubKeyCtls, applied to the find buttons of the
    ''' customer, sanction-by, loan number and joint ID fields.
    ''' </summary>
    Public Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try
            TTFTXTCusID.Disabled = Not Enabled
            TTFTXTSanctionBy.Disabled = Not Enabled
            TTFTXTLoanNo.Disabled = Not Enabled
            TTFTXTJointID.Disabled = Not Enabled

            TTFTXTCusID.Attributes.Remove("Class")
            TTFTXTSanctionBy.Attributes.Remove("Class")
            TTFTXTLoanNo.Attributes.Remove("Class")
            TTFTXTJointID.Attributes.Remove("Class")
            If Enabled Then
                TTFTXTCusID.Attributes.Add("Class", "find")
                TTFTXTSanctionBy.Attributes.Add("Class", "find")
                TTFTXTLoanNo.Attributes.Add("Class", "find")
                TTFTXTJointID.Attributes.Add("Class", "find")
            Else
                TTFTXTCusID.Attributes.Add("Class", "finddisabled")
                TTFTXTSanctionBy.Attributes.Add("Class", "finddisabled")
                TTFTXTLoanNo.Attributes.Add("Class", "finddisabled")
                TTFTXTJointID.Attributes.Add("Class", "finddisabled")
            End If
        Catch
            Throw
        Finally
        End Try
    End Function

    ''' <summary>
    ''' With SetXml False it does nothing. With True it copies column CtlName of row 0 of TableName
    ''' into Hdnxml. For example, ("ADDRESS", "SAM_tAddDetl", True) puts that row's address into
    ''' Hdnxml. An empty table throws on Rows(0) unless FnRetriveFromDs has already added a row, and
    ''' an unknown table name gives Nothing and throws.
    ''' </summary>
    Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If SetXml = True Then Hdnxml.Value = FnChkDBNull(dsFlds.Tables(TableName).Rows(0).Item(CtlName), "String")
        Catch
            Throw
        Finally
        End Try
    End Function

End Class
