' Moves a cheque entry screen's values between its web controls and the shared DataSet dsFlds, and
' clears those controls. FnInitDataset builds dsFlds with six named tables, and each table holds a
' single row. FnAssignToDataset copies control values into row 0 of each table. FnRetriveFromDs
' copies them back out. FnDeleteValues calls FnAssignToDataset, serializes dsFlds to XML for the
' delete call and loads the returned XML back into dsFlds. Since every other method looks tables
' up by name, FnInitDataset (or another source that loads the same tables) must run first; a
' missing table gives Nothing and a NullReferenceException.
Imports System.Web
Imports System.Web.UI.HtmlControls

Imports System.Web.UI
Imports System.Web.UI.WebControls

#Region " Partial class UL_PDCScreen_NEW_EMP.aspx : Page"

Partial Public Class UL_PDCScreen_NEW_EMP
    Inherits System.Web.UI.Page



#Region " FUNCTION : FnDeleteValues "

    ''' <summary>
    ''' Returns arrRtn(0) from the delete call. Any exception is rethrown to the caller unchanged.
    ''' </summary>
    Public Function FnDeleteValues() As String

        Dim strRtnFuncName, dsXML As String
        Dim strXMLErrMsg, rowIndices As String
        Dim arrRtn As String()

        Try

            ' Copying the controls first makes the delete send what is on screen now, not what was
            ' loaded earlier.
            FnAssignToDataset()

            '''''''''Hidden field capture is null and events get lost in Delete: to overcome that, date and time will be taken to append it to hidden field
            Dim dtNow As DateTime = Now
            ' Builds a text stamp from the date, formatted with Global_asax.DateFormat, then two
            ' spaces, then TimeOfDay.ToString. For example, 10:15:30.5 gives "…
            ' 10:15:30.5000000". Each delete post therefore carries a value that differs from the
            ' previous one.
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            ' Call to Delete values from database
            arrRtn = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, strErrMsg), blnAllowOverride)

            '* Retrieve error message from array ( arrErrMsg )
            objXmlMsg.FuncGetXMLString(arrRtn(1), ColnEntVar, dsFlds, strRtnErrMsg, strDetXmlSchema)
            ' arrRtn(1) is XML that FuncGetXMLString reads back into dsFlds and the error message
            ' variables. arrRtn(0) is the string this function returns.
            strRtnFuncName = arrRtn(0)

            ' Runs only after dsFlds holds the server's reply, so FnExecuteTask works on the
            ' returned data.
            FnExecuteTask(False)


        Catch
            Throw
        End Try

        Return strRtnFuncName

    End Function

#End Region


#Region " FUNCTION : FnAssignToDataset "

    ''' <summary>
    ''' Replaces any earlier dsFlds with a new DataSet named DETAIL. Each table gets its one row
    ''' before its columns exist. When ADO.NET adds a column to a table that already has rows, it
    ''' fills that column with DBNull in those rows. So every cell starts as DBNull until
    ''' FnAssignToDataset fills it.
    ''' </summary>
    Public Function FnInitDataset()
        Dim rowT As DataRow
        Dim cols As DataColumnCollection


        Try
            dsFlds = New DataSet()
            dsFlds.DataSetName = "DETAIL"
            ' Declare the Datatable


            dsFlds.Tables.Add("TBLCONTROL")

            rowT = dsFlds.Tables("TBLCONTROL").NewRow()
            dsFlds.Tables("TBLCONTROL").Rows.Add(rowT)
            cols = dsFlds.Tables("TBLCONTROL").Columns
            With cols
                .Add("DBrID", System.Type.GetType("System.String"))
                .Add("CMPID", System.Type.GetType("System.String"))
                .Add("DCMPID", System.Type.GetType("System.String"))
                .Add("RECEIPT", System.Type.GetType("System.String"))
                .Add("BrID", System.Type.GetType("System.String"))
                .Add("ProcessDt", System.Type.GetType("System.String"))
                .Add("Instrno", System.Type.GetType("System.String"))
                .Add("DraweeBank", System.Type.GetType("System.String"))
                .Add("BranchName", System.Type.GetType("System.String"))
                .Add("Details_GrdXml", System.Type.GetType("System.String"))
                .Add("Details_TotXml", System.Type.GetType("System.String"))
                .Add("Details_DelRows", System.Type.GetType("System.String"))
                ' Details_GridRecCnt is the one Int32 column in TBLCONTROL. FnAssignToDataset
                ' leaves it and the other Details_ columns untouched, so they stay DBNull unless
                ' the returned XML sets them.
                .Add("Details_GridRecCnt", System.Type.GetType("System.Int32"))
                .Add("DataGrid1", System.Type.GetType("System.String"))
                .Add("AcctNo", System.Type.GetType("System.String"))
                .Add("StaffNo", System.Type.GetType("System.String"))
                .Add("ChequeType", System.Type.GetType("System.String"))
                .Add("MICRNo", System.Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("BRS_tBillsReceivDet")

            rowT = dsFlds.Tables("BRS_tBillsReceivDet").NewRow()
            dsFlds.Tables("BRS_tBillsReceivDet").Rows.Add(rowT)
            cols = dsFlds.Tables("BRS_tBillsReceivDet").Columns
            With cols
                .Add("DBRSPrdId", System.Type.GetType("System.String"))
                .Add("BRSPrdId", System.Type.GetType("System.String"))
                .Add("DBRSAcctId", System.Type.GetType("System.String"))
                .Add("BRSAcctId", System.Type.GetType("System.String"))
                .Add("BRDID", System.Type.GetType("System.String"))
                ' TotalChequeAmount is typed Double and filled from NumericValue. Amount in
                ' SAM_tPDC is kept as a string.
                .Add("TotalChequeAmount", System.Type.GetType("System.Double"))
                .Add("ToChequeNo", System.Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("BRS_tInstrAcctLink")

            rowT = dsFlds.Tables("BRS_tInstrAcctLink").NewRow()
            dsFlds.Tables("BRS_tInstrAcctLink").Rows.Add(rowT)
            cols = dsFlds.Tables("BRS_tInstrAcctLink").Columns
            With cols
                .Add("BRID_BRS_tInstrAcctLink", System.Type.GetType("System.String"))
                .Add("PRDID", System.Type.GetType("System.String"))
                .Add("AcctID", System.Type.GetType("System.String"))
                .Add("DCMPID1", System.Type.GetType("System.String"))
                .Add("DPRDID", System.Type.GetType("System.String"))
                .Add("DAcctID", System.Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("SAM_tPDC")

            rowT = dsFlds.Tables("SAM_tPDC").NewRow()
            dsFlds.Tables("SAM_tPDC").Rows.Add(rowT)
            cols = dsFlds.Tables("SAM_tPDC").Columns
            With cols
                .Add("ChequeNo", System.Type.GetType("System.String"))
                .Add("ChequeDt", System.Type.GetType("System.String"))
                .Add("Amount", System.Type.GetType("System.String"))
                .Add("BankName_SAM_tPDC", System.Type.GetType("System.String"))
                .Add("DraweeBranch", System.Type.GetType("System.String"))
                .Add("Chequesubmission", System.Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("TBLCONTROLDEF")

            rowT = dsFlds.Tables("TBLCONTROLDEF").NewRow()
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(rowT)
            cols = dsFlds.Tables("TBLCONTROLDEF").Columns
            With cols
                .Add("HDU_PK_ID", System.Type.GetType("System.String"))
                .Add("URL", System.Type.GetType("System.String"))
                .Add("DynTlBrChange", System.Type.GetType("System.String"))
                .Add("DisableAll", System.Type.GetType("System.String"))
            End With

            ' Gets one row like the other tables. FnAssignToDataset passes the dataset to
            ' ProcClearOMTaskDS, and FnRetriveFromDs passes it to FnGetOMTaskGroup. This file
            ' never writes these columns itself.
            dsFlds.Tables.Add("TBLOMTASK")
            rowT = dsFlds.Tables("TBLOMTASK").NewRow()
            dsFlds.Tables("TBLOMTASK").Rows.Add(rowT)
            cols = dsFlds.Tables("TBLOMTASK").Columns
            With cols
                .Add("CTLID", System.Type.GetType("System.String"))
                .Add("ENABLE", System.Type.GetType("System.String"))
                .Add("VISIBLE", System.Type.GetType("System.String"))
                .Add("READONLY", System.Type.GetType("System.String"))
                .Add("ROWHIDE", System.Type.GetType("System.String"))
                .Add("CLEARCTL", System.Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", System.Type.GetType("System.String"))
            End With
        Catch
            Throw
        End Try

    End Function


    ''' <summary>
    ''' Writes the current control values into row 0 of each of the six tables, and overwrites
    ''' whatever the row held before. Every table is handled the same way: first make sure a row
    ''' exists, then assign column by column.
    ''' </summary>
    Public Function FnAssignToDataset()
        Dim TBLCONTROLRow As DataRow
        Dim BRS_tBillsReceivDetRow As DataRow
        Dim BRS_tInstrAcctLinkRow As DataRow
        Dim SAM_tPDCRow As DataRow
        Dim TBLCONTROLDEFRow As DataRow
        Dim TBLOMTASKRow As DataRow

        Try
            ' A dataset loaded from returned XML may have a table with no rows. Adding one here
            ' keeps Rows(0) from throwing.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                TBLCONTROLRow = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(TBLCONTROLRow)
            End If

            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("DBrID") = DTXTBrID.Text
                .Item("BrID") = TXTBrID.Text
                .Item("CMPID") = TXTCMPID.Text
                .Item("Receipt") = TXTRECEIPT.Text
                .Item("DCMPID") = DTXTCMPID.Text

                .Item("ProcessDt") = TTDProcessDt.Text
                .Item("Instrno") = TXTInstrNo.Text
                .Item("DraweeBank") = TXTBankName.Text
                .Item("BranchName") = TXTDraweeBr.Text
                .Item("datagrid1") = btnHidden.Value
                .Item("DataGrid1") = btnHidden.Value
                ' FnRtnBlnValue turns the checkbox into the stored text. FnSetBlnValue reads it
                ' back, treating "Y" as checked.
                .Item("AcctNo") = FnRtnBlnValue(AcctNo)
                .Item("StaffNo") = FnRtnBlnValue(StaffNo)
                .Item("ChequeType") = CBOChequeType.SelectedItem.Value
                .Item("MICRNo") = TXTMICRNO.Text

            End With

            If dsFlds.Tables("BRS_tBillsReceivDet").Rows.Count <= 0 Then
                BRS_tBillsReceivDetRow = dsFlds.Tables("BRS_tBillsReceivDet").NewRow()
                dsFlds.Tables("BRS_tBillsReceivDet").Rows.Add(BRS_tBillsReceivDetRow)
            End If

            With dsFlds.Tables("BRS_tBillsReceivDet").Rows(0)
                .Item("DBRSPrdId") = DTXTBRSPrdId.Text
                .Item("BRSPrdId") = TXTBRSPrdId.Text
                .Item("DBRSAcctId") = DTXTBRSAcctId.Text
                .Item("BRSAcctId") = TXTBRSAcctId.Text
                .Item("BRDID") = TXTBRDID.Text
                ' NumericValue is used here, but FnRetriveFromDs writes the value back through
                ' Text, formatted by FnChkDBNull with the "Double" hint.
                .Item("TotalChequeAmount") = TTNTotalChequeAmount.NumericValue
                .Item("ToChequeNo") = TTNToChequeNo.Text

            End With


            If dsFlds.Tables("BRS_tInstrAcctLink").Rows.Count <= 0 Then
                BRS_tInstrAcctLinkRow = dsFlds.Tables("BRS_tInstrAcctLink").NewRow()
                dsFlds.Tables("BRS_tInstrAcctLink").Rows.Add(BRS_tInstrAcctLinkRow)
            End If

            With dsFlds.Tables("BRS_tInstrAcctLink").Rows(0)
                .Item("BRID_BRS_tInstrAcctLink") = TXTBRID_BRS_tInstrAcctLink.Text
                .Item("PRDID") = TXTPRDID.Text
                .Item("AcctID") = TXTAcctID.Text
                .Item("DCMPID1") = DTXTCMPID1.Text
                .Item("DPRDID") = DTXTPRDID.Text
                .Item("DAcctID") = DXTAcctID.Text
            End With

            If dsFlds.Tables("SAM_tPDC").Rows.Count <= 0 Then
                SAM_tPDCRow = dsFlds.Tables("SAM_tPDC").NewRow()
                dsFlds.Tables("SAM_tPDC").Rows.Add(SAM_tPDCRow)
            End If

            With dsFlds.Tables("SAM_tPDC").Rows(0)
                .Item("ChequeNo") = TXTChequeNo.Text
                .Item("ChequeDt") = TTDChequeDt.Text
                .Item("Amount") = TXTAmount.Text
                .Item("BankName_SAM_tPDC") = TXTBankName_SAM_tPDC.Text
                .Item("DraweeBranch") = TXTDraweeBranch.Text
                .Item("Chequesubmission") = CBOChequesubmission.SelectedItem.Value

            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                TBLCONTROLDEFRow = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(TBLCONTROLDEFRow)
            End If

            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ' These hidden field values pass through dsFlds so they survive the server round
                ' trip together with the visible fields.
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value
                .Item("URL") = HDN_URL.Value
                .Item("DynTlBrChange") = HDNDynTlBrChange.Value
                .Item("DisableAll") = HDNDisableAll.Value
            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                TBLOMTASKRow = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(TBLOMTASKRow)
            End If
            ' Only the row of TBLOMTASK is ensured here. ProcClearOMTaskDS is the only code in
            ' this method that touches that table's contents.
            Call ProcClearOMTaskDS(dsFlds)

        Catch
            Throw
        End Try

    End Function

#End Region

#Region " FUNCTION : FnRetriveFromDs "

    ''' <summary>
    ''' Reverses FnAssignToDataset: it fills the controls from row 0 of each table, adding an empty
    ''' row first where a table has none. In that case every control gets the DBNull result of
    ''' FnChkDBNull.
    ''' </summary>
    Public Function FnRetriveFromDs()
        Dim TBLCONTROLRow As DataRow
        Dim BBRS_tBillsReceivDetRow As DataRow
        Dim BBRS_tInstrAcctLinkRow As DataRow
        Dim BSAM_tPDCRow As DataRow
        Dim BTBLCONTROLDEFRow As DataRow
        Dim BTBLOMTASKRow As DataRow

        Try

            ' The status labels come from FnRtnColValue, not from the six tables.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            Dim dsG As DataSet
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                TBLCONTROLRow = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(TBLCONTROLRow)
            End If

            With dsFlds.Tables("TBLCONTROL").Rows(0)
                ' FnChkDBNull is passed the target type as text, so a DBNull cell becomes a value
                ' that can go into a text property.
                DTXTBrID.Text = FnChkDBNull(.Item("DBrID"), "String")
                TXTBrID.Text = FnChkDBNull(.Item("BrID"), "String")
                DTXTCMPID.Text = FnChkDBNull(.Item("DCMPID"), "String")
                TXTCMPID.Text = FnChkDBNull(.Item("CMPID"), "String")
                TXTRECEIPT.Text = FnChkDBNull(.Item("RECEIPT"), "String")
                TTDProcessDt.Text = FnChkDBNull(.Item("ProcessDt"), "String")
                TXTInstrNo.Text = FnChkDBNull(.Item("Instrno"), "String")
                TXTBankName.Text = FnChkDBNull(.Item("DraweeBank"), "String")
                TXTDraweeBr.Text = FnChkDBNull(.Item("BranchName"), "String")
                btnHidden.Value = FnChkDBNull(.Item("DataGrid1"), "String")
                FnSetBlnValue(AcctNo, FnChkDBNull(.Item("AcctNo"), "String"))
                FnSetBlnValue(StaffNo, FnChkDBNull(.Item("StaffNo"), "String"))
                ' The selection is cleared before the stored value is selected, so that only the
                ' item matching ChequeType ends up selected.
                CBOChequeType.ClearSelection()
                CBOChequeType.Items.FindByValue(FnChkDBNull(.Item("ChequeType"), "String")).Selected = True
                TXTMICRNO.Text = FnChkDBNull(.Item("MICRNo"), "String")

                ' The grid is only rebuilt when DataGrid1 holds text. With an empty value,
                ' datagrid1 keeps its visibility and data from before.
                If FnChkDBNull(.Item("DataGrid1"), "String") <> "" Then
                    datagrid1.Visible = True
                    ' btnHidden carries the grid rows as XML. objTdll.FnXMLToDS turns that XML
                    ' into the DataSet that is bound to the grid.
                    dsG = objTdll.FnXMLToDS(btnHidden.Value, "")
                    datagrid1.DataSource = dsG
                    datagrid1.DataBind()
                End If
            End With

            If dsFlds.Tables("BRS_tBillsReceivDet").Rows.Count <= 0 Then
                BBRS_tBillsReceivDetRow = dsFlds.Tables("BRS_tBillsReceivDet").NewRow()
                dsFlds.Tables("BRS_tBillsReceivDet").Rows.Add(BBRS_tBillsReceivDetRow)
            End If

            With dsFlds.Tables("BRS_tBillsReceivDet").Rows(0)
                DTXTBRSPrdId.Text = FnChkDBNull(.Item("DBRSPrdId"), "String")
                TXTBRSPrdId.Text = FnChkDBNull(.Item("BRSPrdId"), "String")
                DTXTBRSAcctId.Text = FnChkDBNull(.Item("DBRSAcctId"), "String")
                TXTBRSAcctId.Text = FnChkDBNull(.Item("BRSAcctId"), "String")
                TXTBRDID.Text = FnChkDBNull(.Item("BRDID"), "String")
                TTNTotalChequeAmount.Text = FnChkDBNull(.Item("TotalChequeAmount"), "Double")
                TTNToChequeNo.Text = FnChkDBNull(.Item("ToChequeNo"), "String")
            End With

            If dsFlds.Tables("BRS_tInstrAcctLink").Rows.Count <= 0 Then
                BBRS_tInstrAcctLinkRow = dsFlds.Tables("BRS_tInstrAcctLink").NewRow()
                dsFlds.Tables("BRS_tInstrAcctLink").Rows.Add(BBRS_tInstrAcctLinkRow)
            End If

            With dsFlds.Tables("BRS_tInstrAcctLink").Rows(0)
                TXTBRID_BRS_tInstrAcctLink.Text = FnChkDBNull(.Item("BRID_BRS_tInstrAcctLink"), "String")
                TXTPRDID.Text = FnChkDBNull(.Item("PRDID"), "String")
                TXTAcctID.Text = FnChkDBNull(.Item("AcctID"), "String")
                DTXTCMPID1.Text = FnChkDBNull(.Item("DCMPID1"), "String")
                DTXTPRDID.Text = FnChkDBNull(.Item("DPRDID"), "String")
                DXTAcctID.Text = FnChkDBNull(.Item("DAcctID"), "String")
            End With

            If dsFlds.Tables("SAM_tPDC").Rows.Count <= 0 Then
                BSAM_tPDCRow = dsFlds.Tables("SAM_tPDC").NewRow()
                dsFlds.Tables("SAM_tPDC").Rows.Add(BSAM_tPDCRow)
            End If

            With dsFlds.Tables("SAM_tPDC").Rows(0)
                TXTChequeNo.Text = FnChkDBNull(.Item("ChequeNo"), "String")
                TTDChequeDt.Text = FnChkDBNull(.Item("ChequeDt"), "String")
                TXTAmount.Text = FnChkDBNull(.Item("Amount"), "String")
                TXTBankName_SAM_tPDC.Text = FnChkDBNull(.Item("BankName_SAM_tPDC"), "String")
                TXTDraweeBranch.Text = FnChkDBNull(.Item("DraweeBranch"), "String")
                CBOChequesubmission.ClearSelection()
                ' Same clear-then-select order as the cheque type list, here keyed on the
                ' Chequesubmission column.
                CBOChequesubmission.Items.FindByValue(FnChkDBNull(.Item("Chequesubmission"), "String")).Selected = True
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                BTBLCONTROLDEFRow = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(BTBLCONTROLDEFRow)
            End If

            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
                HDNDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
                HDNDisableAll.Value = FnChkDBNull(.Item("DisableAll"), "String")
            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                BTBLOMTASKRow = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(BTBLOMTASKRow)
            End If

            ' Called once row 0 of TBLOMTASK exists, so the OM task data in dsFlds can be applied
            ' to the page.
            FnGetOMTaskGroup(dsFlds)
        Catch
            Throw
        End Try

    End Function
#End Region


#Region " FUNCTION : FnSetBlnValue "

    ''' <summary>
    ''' Ctrl is typed Object, so Checked is resolved by late binding and works on any control that
    ''' has a Checked property. Only the exact text "Y" checks it; "y", "N", "" or any other text
    ''' unchecks it.
    ''' </summary>
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)

        'Sets the boolean value to the control
        'Added wherever checkboxes are used as fo conversion

        Try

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

#Region " FUNCTION : FnClearParentFrmCtls "

    Public Function FnClearParentFrmCtls()
        Try


        Catch
            Throw
        End Try
    End Function

#End Region

#Region " FUNCTION : FnClearCtls "

    ''' <summary>
    ''' Resets the detail part of the form: the grid, the instrument link and cheque fields, the
    ''' submission list and the hidden fields. The key fields are left for FnClearKeyCtls.
    ''' </summary>
    Public Function FnClearCtls()
        Try

            datagrid1.AllowCustomPaging = True
            ' The page index goes back to 0 so that a later bind does not start on a page left
            ' over from an earlier, longer result.
            datagrid1.CurrentPageIndex = 0
            ' An empty string enumerates as zero items, so DataBind leaves the grid with no rows.
            datagrid1.DataSource = ""
            datagrid1.DataBind()
            TXTBRID_BRS_tInstrAcctLink.Text = ""
            TXTPRDID.Text = ""
            TXTAcctID.Text = ""
            TXTChequeNo.Text = ""
            TTDChequeDt.Text = ""
            TXTAmount.Text = ""
            TXTBankName_SAM_tPDC.Text = ""
            TXTDraweeBranch.Text = ""
            TXTBRDID.Text = ""
            CBOChequesubmission.ClearSelection()


            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HDNDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""
            ' btnHidden holds the grid XML. After it is cleared, the next FnAssignToDataset stores
            ' "" in DataGrid1, and FnRetriveFromDs then skips rebuilding the grid.
            btnHidden.Value = ""


        Catch
            Throw
        End Try

    End Function

#End Region

#Region " FUNCTION : FnClearParentFrmKeyCtls "

    Public Function FnClearParentFrmKeyCtls()
        Try


        Catch
            Throw
        End Try
    End Function

#End Region

#Region " FUNCTION : FnClearKeyCtls "

    ''' <summary>
    ''' Clears the key and header fields that FnClearCtls leaves alone. Together the two methods
    ''' reset the whole entry area.
    ''' </summary>
    Public Function FnClearKeyCtls()
        Try

            TXTInstrNo.Text = ""
            TXTBankName.Text = ""
            TXTDraweeBr.Text = ""
            DTXTBRSPrdId.Text = ""
            TXTBRSPrdId.Text = ""
            DTXTBRSAcctId.Text = ""
            TXTBRSAcctId.Text = ""
            TTNTotalChequeAmount.Text = ""
            TTNToChequeNo.Text = ""
            TXTMICRNO.Text = ""
            ' Setting Text on a list control selects the item whose value matches, here the empty
            ' value "".
            CBOChequeType.Text = ""

        Catch
            Throw
        End Try

    End Function

#End Region

#Region " FUNCTION : FnFocusToFirstCtl "

    ''' <summary>
    ''' Focus goes to TXTBRID_BRS_tInstrAcctLink in both the IsChildPage and the normal case, and
    ''' only when that box is enabled. Otherwise no focus is set.
    ''' </summary>
    Public Function FnFocusToFirstCtl()
        Try
            If IsChildPage Then
                If TXTBRID_BRS_tInstrAcctLink.Enabled Then SetFocus("TXTBRID_BRS_tInstrAcctLink")
            Else
                If TXTBRID_BRS_tInstrAcctLink.Enabled Then SetFocus("TXTBRID_BRS_tInstrAcctLink")
            End If

        Catch
            Throw
        End Try

    End Function

#End Region

#Region " FUNCTION : FnEnableParentFrmCtls "

    Public Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)

        Try


        Catch
            Throw
        End Try

    End Function

#End Region

End Class

#End Region
