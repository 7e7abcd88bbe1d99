' Moves one account pay-out record between the page's controls and the in-memory DataSet dsFlds,
' and clears, enables and focuses those controls. FnInitDataset builds dsFlds as four one-row
' tables. FnAssignToDataset copies control values into row 0 of each table. FnRetriveFromDs copies
' them back out, so the two must keep the same column names and types. The clear and enable
' methods are split into parent-frame key fields (branch, product, account) and the rest, so
' callers can reset or lock the key separately from the pay-out detail.
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports TTUIControls
Imports TTUtils
Imports TTDataAccessControl
Imports TTDalUtils
Imports TTControlUtils
Partial Class UL_AcctPayOutsDetl_Add
	Inherits System.Web.UI.Page

    ''' <summary>
    ''' Replaces dsFlds with a new DataSet named "DETAIL" and gives it four tables, each with
    ''' exactly one row. Any values held by a previous dsFlds are discarded. The assign and retrieve
    ''' methods below address each table by name and always use Rows(0), so the table and column
    ''' names here must match theirs exactly.
    ''' </summary>
    Public Function FnInitDataset() As Object
        Try
            Dim dtTbl As DataTable
            Dim dtCol As DataColumnCollection
            Dim dwr As DataRow
            ' A fresh instance on every call, so calling this after FnAssignToDataset loses what
            ' was copied in.
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"
            'Table Creation for Main Page
            dsFlds.Tables.Add("SAM_tAcctPayOuts")
            ' The row is added before the columns exist. Columns added afterwards give this
            ' existing row DBNull in each field, so a freshly built row reads as all nulls until
            ' FnAssignToDataset fills it.
            dwr = dsFlds.Tables("SAM_tAcctPayOuts").NewRow
            dsFlds.Tables("SAM_tAcctPayOuts").Rows.Add(dwr)
            ' The key fields BrID, PrdID and AcctID and the pay-out detail fields live in this
            ' table. Several fields are paired with a D-prefixed column that is fed from its own
            ' control.
            dtCol = dsFlds.Tables("SAM_tAcctPayOuts").Columns
            With dtCol
                .Add("DBrID", Type.GetType("System.String"))
                .Add("BrID", Type.GetType("System.String"))
                .Add("DPrdID", Type.GetType("System.String"))
                .Add("PrdID", Type.GetType("System.String"))
                .Add("AcctID", Type.GetType("System.String"))
                .Add("Remove", Type.GetType("System.String"))
                .Add("PayOutID", Type.GetType("System.String"))
                .Add("DPayOutType", Type.GetType("System.String"))
                .Add("PayOutType", Type.GetType("System.String"))
                ' SequenceNo and CreditPercentage are typed Double to take the NumericValue of the
                ' numeric controls. The checkbox columns Remove and ExcessAmtCredit stay String
                ' because FnRtnBlnValue produces their stored form.
                .Add("SequenceNo", Type.GetType("System.Double"))
                .Add("IsOwnBank", Type.GetType("System.String"))
                .Add("DPayOutBrID", Type.GetType("System.String"))
                .Add("PayOutBrID", Type.GetType("System.String"))
                .Add("DPayOutPrdID", Type.GetType("System.String"))
                .Add("PayOutPrdID", Type.GetType("System.String"))
                .Add("PayOutAcctID", Type.GetType("System.String"))
                .Add("ExcessAmtCredit", Type.GetType("System.String"))
                .Add("CreditPercentage", Type.GetType("System.Double"))
                .Add("DestMicrNo", Type.GetType("System.String"))
                .Add("DestPrdID", Type.GetType("System.String"))
                .Add("DestLdgrFolioNo", Type.GetType("System.String"))
                .Add("DestAcctNo", Type.GetType("System.String"))
                .Add("DestAcctName", Type.GetType("System.String"))
            End With
            'Table Creation for Frame Page
            dsFlds.Tables.Add("TBLCONTROL")
            ' Holds page state that is not part of the record itself: the account name labels,
            ' hidden-field values, and the grid's serialized XML, deleted rows and record count.
            dwr = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(dwr)
            dtCol = dsFlds.Tables("TBLCONTROL").Columns
            With dtCol
                .Add("AcctName", Type.GetType("System.String"))
                .Add("GrdAcctPayOut_GrdXml", Type.GetType("System.String"))
                .Add("GrdAcctPayOut_TotXml", Type.GetType("System.String"))
                .Add("GrdAcctPayOut_DelRows", Type.GetType("System.String"))
                ' The only Int32 column. FnRetriveFromDs reads it back with "Int32" and casts it
                ' to Integer for the grid's GetRecCnt.
                .Add("GrdAcctPayOut_GridRecCnt", Type.GetType("System.Int32"))
                .Add("PayoutAcctName", Type.GetType("System.String"))
                .Add("MnuID", Type.GetType("System.String"))
                .Add("ScrMVal", Type.GetType("System.String"))
                .Add("OprBrID", Type.GetType("System.String"))
                .Add("AmtLdgr", Type.GetType("System.String"))
                .Add("PayoutAcctValue", Type.GetType("System.String"))
            End With
            'Table Creation for Hidden Col 
            dsFlds.Tables.Add("TBLCONTROLDEF")
            ' Carries the hidden-field values HDU_PK_ID, URL, DynTlBrChange and DisableAll, with
            ' one row like the other tables.
            dwr = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dwr)
            dtCol = dsFlds.Tables("TBLCONTROLDEF").Columns
            With dtCol
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
                .Add("DisableAll", Type.GetType("System.String"))
            End With
            'New OM Task Pattern Table Update
            dsFlds.Tables.Add("TBLOMTASK")
            ' Control-behaviour table with per-control ENABLE, VISIBLE, READONLY, ROWHIDE,
            ' CLEARCTL and FOCUSTOCTRL columns. It gets an empty row here and is filled by other
            ' routines that are passed dsFlds.
            dwr = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(dwr)
            dtCol = dsFlds.Tables("TBLOMTASK").Columns
            With dtCol
                .Add("CTLID", Type.GetType("System.String"))
                .Add("ENABLE", Type.GetType("System.String"))
                .Add("VISIBLE", Type.GetType("System.String"))
                .Add("READONLY", Type.GetType("System.String"))
                .Add("ROWHIDE", Type.GetType("System.String"))
                .Add("CLEARCTL", Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", Type.GetType("System.String"))
            End With
        Catch
            ' Rethrows with the original stack trace; the function returns Nothing on success
            ' because it never assigns a result.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies the current control values into row 0 of each of the four tables. It is the inverse
    ''' of FnRetriveFromDs field for field. Adding a control to the page means adding it here,
    ''' there, and as a column in FnInitDataset.
    ''' </summary>
    Public Function FnAssignToDataset() As Object
        Try
            Dim dwr As DataRow
            Dim dwr2 As DataRow
            Dim dwr3 As DataRow
            Dim dwr8 As DataRow

            'SAM_tAcctPayOuts Tab
            If dsFlds.Tables("SAM_tAcctPayOuts").Rows.Count <= 0 Then
                ' Guards each Rows(0) access: a table with no rows, for example one replaced after
                ' FnInitDataset, would throw IndexOutOfRangeException on Rows(0).
                dwr = dsFlds.Tables("SAM_tAcctPayOuts").NewRow
                dsFlds.Tables("SAM_tAcctPayOuts").Rows.Add(dwr)
            End If
            With dsFlds.Tables("SAM_tAcctPayOuts").Rows(0)
                .Item("DBrID") = DTXTBrID.Text
                .Item("BrID") = TXTBrID.Text
                .Item("DPrdID") = DTXTPrdID.Text
                .Item("PrdID") = TXTPrdID.Text
                .Item("AcctID") = TXTAcctID.Text
                ' Checkbox state is stored through FnRtnBlnValue and restored through
                ' FnSetBlnValue, so both must agree on the string form.
                .Item("Remove") = FnRtnBlnValue(CHKRemove)
                .Item("PayOutID") = HDNPayOutID.Value
                .Item("DPayOutType") = DTXTPayOutType.Text
                .Item("PayOutType") = TXTPayOutType.Text
                ' NumericValue goes into a Double column, unlike the Text property that
                ' FnRetriveFromDs writes back.
                .Item("SequenceNo") = TTNSequenceNo.NumericValue
                .Item("IsOwnBank") = HDNIsOwnBank.Value
                .Item("DPayOutBrID") = DTXTPayOutBrID.Text
                .Item("PayOutBrID") = TXTPayOutBrID.Text
                .Item("DPayOutPrdID") = DLBLPayOutPrdID.Text
                .Item("PayOutPrdID") = LBLPayOutPrdID.Text
                .Item("PayOutAcctID") = TXTPayOutAcctID.Text
                .Item("ExcessAmtCredit") = FnRtnBlnValue(CHKExcessAmtCredit)
                .Item("CreditPercentage") = TTNCreditPercentage.NumericValue
                .Item("DestMicrNo") = TXTDestMicrNo.Text
                .Item("DestPrdID") = TXTDestPrdID.Text
                .Item("DestLdgrFolioNo") = TXTDestLdgrFolioNo.Text
                .Item("DestAcctNo") = TXTDestAcctNo.Text
                .Item("DestAcctName") = TXTDestAcctName.Text
            End With
            'TBLCONTROL Tab
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dwr2 = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(dwr2)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("AcctName") = LBLAcctName.Text
                ' The whole grid is kept as strings: its rows XML, its totals XML and its
                ' deleted-row list. Assigning the same four properties in FnRetriveFromDs restores
                ' the grid.
                .Item("GrdAcctPayOut_GrdXml") = CType(GRDGrdAcctPayOut.GetGridXml, String)
                .Item("GrdAcctPayOut_TotXml") = CType(GRDGrdAcctPayOut.GetTotXml, String)
                .Item("GrdAcctPayOut_DelRows") = CType(GRDGrdAcctPayOut.GetDelRows, String)
                ' The record count is the only value converted to Integer before storage, to match
                ' the Int32 column.
                .Item("GrdAcctPayOut_GridRecCnt") = CType(GRDGrdAcctPayOut.GetRecCnt, Integer)
                .Item("PayoutAcctName") = LBLPayoutAcctName.Text
                .Item("MnuID") = HDNMnuID.Value
                .Item("ScrMVal") = HDNScrMVal.Value
                .Item("OprBrID") = HDNOprBrID.Value
                .Item("AmtLdgr") = HDNAmtLdgr.Value
                .Item("PayoutAcctValue") = HDNPayoutAcctValue.Value
            End With

            'Added to Store the Extra Control Properties
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                dwr3 = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dwr3)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ' Hidden-field values go into TBLCONTROLDEF, which FnInitDataset keeps apart from
                ' the record and page-state tables.
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value
                .Item("URL") = HDN_URL.Value
                .Item("DynTlBrChange") = HdnDynTlBrChange.Value

                .Item("DisableAll") = HDNDisableAll.Value
            End With

            ' TBLOMTASK receives no control values here. Its row is only ensured to exist before
            ' the dataset is passed to ProcClearOMTaskDS.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                dwr8 = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(dwr8)
            End If
            ' Runs last, after all other tables are filled, and works on the whole of dsFlds.
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Pushes row 0 of each table back into the controls, then hands dsFlds to FnGetOMTaskGroup.
    ''' Every value passes through FnChkDBNull with a type name matching its column, which handles
    ''' the DBNull fields that FnInitDataset leaves in a fresh row.
    ''' </summary>
    Public Function FnRetriveFromDs() As Object
        ' The status-bar texts come from FnRtnColValue rather than from dsFlds; they are set
        ' before any table is read.
        Try
            'Retrieve record status related informations
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            Dim dwr As DataRow
            Dim dwr2 As DataRow
            Dim dwr3 As DataRow
            Dim dwr8 As DataRow

            'SAM_tAcctPayOuts Tab
            If dsFlds.Tables("SAM_tAcctPayOuts").Rows.Count <= 0 Then
                ' A missing row is created empty, so the controls below receive whatever
                ' FnChkDBNull returns for DBNull instead of the method throwing.
                dwr = dsFlds.Tables("SAM_tAcctPayOuts").NewRow
                dsFlds.Tables("SAM_tAcctPayOuts").Rows.Add(dwr)
            End If
            With dsFlds.Tables("SAM_tAcctPayOuts").Rows(0)
                DTXTBrID.Text = CType(FnChkDBNull(.Item("DBrID"), "String"), String)
                TXTBrID.Text = CType(FnChkDBNull(.Item("BrID"), "String"), String)
                DTXTPrdID.Text = CType(FnChkDBNull(.Item("DPrdID"), "String"), String)
                TXTPrdID.Text = CType(FnChkDBNull(.Item("PrdID"), "String"), String)
                TXTAcctID.Text = CType(FnChkDBNull(.Item("AcctID"), "String"), String)
                ' FnSetBlnValue turns the stored string back into the checkbox state.
                FnSetBlnValue(CHKRemove, CType(FnChkDBNull(.Item("Remove"), "String"), String))
                HDNPayOutID.Value = CType(FnChkDBNull(.Item("PayOutID"), "String"), String)
                DTXTPayOutType.Text = CType(FnChkDBNull(.Item("DPayOutType"), "String"), String)
                TXTPayOutType.Text = CType(FnChkDBNull(.Item("PayOutType"), "String"), String)
                ' The Double from the column is converted to String and set as Text. The value
                ' therefore comes back as text, not through NumericValue as it went in.
                TTNSequenceNo.Text = CType(FnChkDBNull(.Item("SequenceNo"), "Double"), String)
                HDNIsOwnBank.Value = CType(FnChkDBNull(.Item("IsOwnBank"), "String"), String)
                DTXTPayOutBrID.Text = CType(FnChkDBNull(.Item("DPayOutBrID"), "String"), String)
                TXTPayOutBrID.Text = CType(FnChkDBNull(.Item("PayOutBrID"), "String"), String)
                DLBLPayOutPrdID.Text = CType(FnChkDBNull(.Item("DPayOutPrdID"), "String"), String)
                LBLPayOutPrdID.Text = CType(FnChkDBNull(.Item("PayOutPrdID"), "String"), String)
                TXTPayOutAcctID.Text = CType(FnChkDBNull(.Item("PayOutAcctID"), "String"), String)
                FnSetBlnValue(CHKExcessAmtCredit, CType(FnChkDBNull(.Item("ExcessAmtCredit"), "String"), String))
                TTNCreditPercentage.Text = CType(FnChkDBNull(.Item("CreditPercentage"), "Double"), String)
                TXTDestMicrNo.Text = CType(FnChkDBNull(.Item("DestMicrNo"), "String"), String)
                TXTDestPrdID.Text = CType(FnChkDBNull(.Item("DestPrdID"), "String"), String)
                TXTDestLdgrFolioNo.Text = CType(FnChkDBNull(.Item("DestLdgrFolioNo"), "String"), String)
                TXTDestAcctNo.Text = CType(FnChkDBNull(.Item("DestAcctNo"), "String"), String)
                TXTDestAcctName.Text = CType(FnChkDBNull(.Item("DestAcctName"), "String"), String)
            End With
            'TBLCONTROL Tab
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dwr2 = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(dwr2)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                LBLAcctName.Text = CType(FnChkDBNull(.Item("AcctName"), "String"), String)
                ' Setting these grid properties is the reverse of the reads in FnAssignToDataset
                ' and restores rows, totals, deletions and count together.
                GRDGrdAcctPayOut.GetGridXml = CType(FnChkDBNull(.Item("GrdAcctPayOut_GrdXml"), "String"), String)
                GRDGrdAcctPayOut.GetTotXml = CType(FnChkDBNull(.Item("GrdAcctPayOut_TotXml"), "String"), String)
                GRDGrdAcctPayOut.GetDelRows = CType(FnChkDBNull(.Item("GrdAcctPayOut_DelRows"), "String"), String)
                ' Read with type "Int32" and cast to Integer, matching the column type set in
                ' FnInitDataset.
                GRDGrdAcctPayOut.GetRecCnt = CType(FnChkDBNull(.Item("GrdAcctPayOut_GridRecCnt"), "Int32"), Integer)
                LBLPayoutAcctName.Text = CType(FnChkDBNull(.Item("PayoutAcctName"), "String"), String)
                HDNMnuID.Value = CType(FnChkDBNull(.Item("MnuID"), "String"), String)
                HDNScrMVal.Value = CType(FnChkDBNull(.Item("ScrMVal"), "String"), String)
                HDNOprBrID.Value = CType(FnChkDBNull(.Item("OprBrID"), "String"), String)
                HDNAmtLdgr.Value = CType(FnChkDBNull(.Item("AmtLdgr"), "String"), String)
                HDNPayoutAcctValue.Value = CType(FnChkDBNull(.Item("PayoutAcctValue"), "String"), String)
            End With

            ' Same empty-row guard as above, applied before the hidden-field values are restored.
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                dwr3 = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dwr3)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = CType(FnChkDBNull(.Item("HDU_PK_ID"), "String"), String)
                HDN_URL.Value = CType(FnChkDBNull(.Item("URL"), "String"), String)
                HdnDynTlBrChange.Value = CType(FnChkDBNull(.Item("DynTlBrChange"), "String"), String)
                HDNDisableAll.Value = CType(FnChkDBNull(.Item("DisableAll"), "String"), String)
            End With

            ' TBLOMTASK only needs a row before FnGetOMTaskGroup is given the dataset; no control
            ' is read from it here.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                dwr8 = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(dwr8)
            End If
            ' Called after all controls are filled, so anything it changes on the controls wins
            ' over the values just restored.
            FnGetOMTaskGroup(dsFlds)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Has an empty body, so calling it changes nothing on this page.
    ''' </summary>
    Public Function FnClearParentFrmCtls()
        Try

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Resets the detail controls and clears the grid. Text, label and hidden fields become empty
    ''' strings, and checkboxes get the string form of False. The key fields BrID, PrdID and AcctID
    ''' with their D-prefixed partners, and HDNOprBrID, are left as they are. The key fields are
    ''' cleared by FnClearParentFrmKeyCtls instead.
    ''' </summary>
    Public Function FnClearCtls()
        Try
            LBLAcctName.Text = ""
            ' CStr(False) supplies the same string form of a Boolean that FnSetBlnValue receives
            ' elsewhere.
            FnSetBlnValue(CHKRemove, CStr(False))
            ' ClearGrid empties the grid, whose state FnAssignToDataset would otherwise save as
            ' XML.
            GRDGrdAcctPayOut.ClearGrid()
            HDNPayOutID.Value = ""
            DTXTPayOutType.Text = ""
            TXTPayOutType.Text = ""
            TTNSequenceNo.Text = ""
            HDNIsOwnBank.Value = ""
            DTXTPayOutBrID.Text = ""
            TXTPayOutBrID.Text = ""
            DLBLPayOutPrdID.Text = ""
            LBLPayOutPrdID.Text = ""
            TXTPayOutAcctID.Text = ""
            LBLPayoutAcctName.Text = ""
            FnSetBlnValue(CHKExcessAmtCredit, CStr(False))
            TTNCreditPercentage.Text = ""
            HDNMnuID.Value = ""
            HDNScrMVal.Value = ""
            HDNAmtLdgr.Value = ""
            HDNPayoutAcctValue.Value = ""
            TXTDestMicrNo.Text = ""
            TXTDestPrdID.Text = ""
            TXTDestLdgrFolioNo.Text = ""
            TXTDestAcctNo.Text = ""
            TXTDestAcctName.Text = ""
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Clears only the parent-frame key fields that FnClearCtls leaves alone, so a full reset needs
    ''' both calls.
    ''' </summary>
    Public Function FnClearParentFrmKeyCtls()
        Try
            DTXTBrID.Text = ""
            TXTBrID.Text = ""
            DTXTPrdID.Text = ""
            TXTPrdID.Text = ""
            TXTAcctID.Text = ""
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Has an empty body; on this page the key controls are handled by the ParentFrm variants.
    ''' </summary>
    Public Function FnClearKeyCtls()
        Try

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Puts focus on the pay-out type box, but only when it is enabled. Both branches of the
    ''' IsChildPage test do the same thing, so the result does not depend on that flag.
    ''' </summary>
    Public Function FnFocusToFirstCtl() As Object
        Try
            If IsChildPage Then
                If (TXTPayOutType.Enabled = True) Then
                    SetFocus("TXTPayOutType")
                End If
            Else
                If (TXTPayOutType.Enabled = True) Then
                    SetFocus("TXTPayOutType")
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Has an empty body, so the Enabled argument is ignored.
    ''' </summary>
    Public Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sets the enabled state of the detail controls and the grid. The D-prefixed fields and the
    ''' key fields are not touched; the key fields are handled by FnEnableParentFrmKeyCtls.
    ''' </summary>
    Public Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            LBLAcctName.Enabled = Enabled
            CHKRemove.Enabled = Enabled
            GRDGrdAcctPayOut.Enabled = Enabled
            ' The add and validate buttons expose Disabled instead of Enabled, so they get the
            ' negated flag.
            btnAddToGRDGrdAcctPayOut.Disabled = Not Enabled
            TXTPayOutType.Enabled = Enabled
            TTNSequenceNo.Enabled = Enabled
            TXTPayOutBrID.Enabled = Enabled
            LBLPayOutPrdID.Enabled = Enabled
            TXTPayOutAcctID.Enabled = Enabled
            LBLPayoutAcctName.Enabled = Enabled
            CHKExcessAmtCredit.Enabled = Enabled
            TTNCreditPercentage.Enabled = Enabled
            BTNGrdValdn.Disabled = Not Enabled
            TXTDestMicrNo.Enabled = Enabled
            TXTDestPrdID.Enabled = Enabled
            TXTDestLdgrFolioNo.Enabled = Enabled
            TXTDestAcctNo.Enabled = Enabled
            TXTDestAcctName.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Has an empty body, so the Enabled argument is ignored.
    ''' </summary>
    Public Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Only the grid validation button responds to this call. FnEnableCtls also sets that button.
    ''' </summary>
    Public Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try
            BTNGrdValdn.Disabled = Not Enabled
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Enables or locks only the three key text boxes; their find buttons are set separately by
    ''' FnEnableParentFrmSubKeyCtls.
    ''' </summary>
    Public Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try
            TXTBrID.Enabled = Enabled
            TXTPrdID.Enabled = Enabled
            TXTAcctID.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Has an empty body, so the Enabled argument is ignored.
    ''' </summary>
    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sets the three key find buttons to match the Enabled flag, both through Disabled and through
    ''' their CSS class.
    ''' </summary>
    Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try
            TTFTXTBrID.Disabled = Not Enabled
            TTFTXTPrdID.Disabled = Not Enabled
            TTFTXTAcctID.Disabled = Not Enabled
            ' Removes the existing class first so that the single class added below, "find" or
            ' "finddisabled", is the one the button ends up with.
            TTFTXTBrID.Attributes.Remove("Class")
            TTFTXTPrdID.Attributes.Remove("Class")
            TTFTXTAcctID.Attributes.Remove("Class")
            ' For example, Enabled = False leaves all three buttons disabled with class
            ' "finddisabled".
            If Enabled Then
                TTFTXTBrID.Attributes.Add("Class", "find")
                TTFTXTPrdID.Attributes.Add("Class", "find")
                TTFTXTAcctID.Attributes.Add("Class", "find")
            Else
                TTFTXTBrID.Attributes.Add("Class", "finddisabled")
                TTFTXTPrdID.Attributes.Add("Class", "finddisabled")
                TTFTXTAcctID.Attributes.Add("Class", "finddisabled")
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Has an empty body, so the Enabled argument is ignored.
    ''' </summary>
    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Has an empty body, so the Enabled argument is ignored.
    ''' </summary>
    Public Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

End Class
