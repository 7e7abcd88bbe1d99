' Copies a page's field values between its server controls and an in-memory DataSet named DETAIL,
' and blanks those controls on request. FnInitDataset builds six tables, each holding one row, in
' the shared page field dsFlds. FnAssignToDataset writes control values into row 0 of each table,
' and FnRetriveFromDs reads the same columns back into the same controls, so the column names in
' all three methods must match exactly. FnInitDataset, or code that creates the same tables, has
' to run before either copy method. FnClearCtls blanks most display controls and the grid but
' leaves dsFlds untouched.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Security
Imports System.Web.HttpServerUtility
Imports TTdbCommon
Imports WELNONOFRW
Imports WELNONOcommon
Imports WELNONOcollection
Imports OM_LOANS

Partial Public Class UL_LnApplnReg_View
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Scratch reference to the row just created. Each table step overwrites it, so after
    ''' FnInitDataset it points at the TBLOMTASK row; no logic here depends on its value between
    ''' calls.
    ''' </summary>
    Private dr As DataRow
    ''' <summary>
    ''' Scratch reference to the column collection of the table being built. Like dr, each table
    ''' step reassigns it.
    ''' </summary>
    Private dcColl As DataColumnCollection

#Region "Dataset"
    ''' <summary>
    ''' Builds the dataset's layout: LON_tLnApplnReg, SAM_tAddDetl, TBLCONTROL, LON_tLnApplnRegDetl,
    ''' TBLCONTROLDEF and TBLOMTASK, each with exactly one row. It is declared without a return type
    ''' and never sets a result, so callers get Nothing and use it only for its effect on dsFlds.
    ''' </summary>
    Public Function FnInitDataset()
        Try
            ' Replaces whatever dsFlds held before, so calling this after FnAssignToDataset
            ' discards the copied values.
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"

            dsFlds.Tables.Add("LON_tLnApplnReg")
            ' The row is added before any column exists. Columns added afterwards appear in that
            ' row with their default value, DBNull, so every field starts as DBNull until
            ' FnAssignToDataset fills it. FnRetriveFromDs passes each read through FnChkDBNull for
            ' that reason.
            dr = dsFlds.Tables("LON_tLnApplnReg").NewRow
            dsFlds.Tables("LON_tLnApplnReg").Rows.Add(dr)
            dcColl = dsFlds.Tables("LON_tLnApplnReg").Columns
            With dcColl
                .Add("DBrID", Type.GetType("System.String"))
                .Add("BrID", Type.GetType("System.String"))
                .Add("DPrdID", Type.GetType("System.String"))
                .Add("PrdID", Type.GetType("System.String"))
                .Add("DLANo", Type.GetType("System.String"))
                .Add("LANo", Type.GetType("System.String"))
                .Add("ReceiptDate", Type.GetType("System.String"))
                .Add("PrdName", Type.GetType("System.String"))
                .Add("CusID", Type.GetType("System.String"))
                .Add("MemNo", Type.GetType("System.String"))
                .Add("Title", Type.GetType("System.String"))
                .Add("Initial", Type.GetType("System.String"))
                .Add("MemLName", Type.GetType("System.String"))
                .Add("Purpose", Type.GetType("System.String"))
                .Add("LoanNo", Type.GetType("System.String"))
                .Add("AmtApplied", Type.GetType("System.String"))
                .Add("AmtRecommended", Type.GetType("System.String"))
                .Add("SancAmt", Type.GetType("System.String"))
                .Add("LoanAmt", Type.GetType("System.String"))
                .Add("ServCharge", Type.GetType("System.String"))
                .Add("ServAmout", Type.GetType("System.String"))
                .Add("ServDate", Type.GetType("System.String"))
                .Add("RecNo", Type.GetType("System.String"))
                .Add("ApplnStatus", Type.GetType("System.String"))
                .Add("InspectionDate", Type.GetType("System.String"))
                .Add("LSONO", Type.GetType("System.String"))
                .Add("LSONODate", Type.GetType("System.String"))
                .Add("DateoffirstDisb", Type.GetType("System.String"))
                .Add("DateoffinalDisb", Type.GetType("System.String"))
                .Add("BCS_Sent_HO", Type.GetType("System.String"))
                .Add("EVC_Sent_HO", Type.GetType("System.String"))
                .Add("DSanctionBy", Type.GetType("System.String"))
                .Add("SanctionBy", Type.GetType("System.String"))
                .Add("SancDate", Type.GetType("System.String"))
            End With
            ' Holds one ADDRESS column. FnAssignToDataset fills it from the same hidden field as
            ' TBLCONTROL.Address.
            dsFlds.Tables.Add("SAM_tAddDetl")
            dr = dsFlds.Tables("SAM_tAddDetl").NewRow
            dsFlds.Tables("SAM_tAddDetl").Rows.Add(dr)
            dcColl = dsFlds.Tables("SAM_tAddDetl").Columns
            With dcColl
                .Add("ADDRESS", Type.GetType("System.String"))
            End With
            ' Holds the grid's serialized state together with several hidden-field values that
            ' have no table of their own.
            dsFlds.Tables.Add("TBLCONTROL")
            dr = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(dr)
            dcColl = dsFlds.Tables("TBLCONTROL").Columns
            With dcColl
                .Add("GRID_GrdXml", Type.GetType("System.String"))
                .Add("GRID_TotXml", Type.GetType("System.String"))
                .Add("GRID_DelRows", Type.GetType("System.String"))
                ' The only non-string column in the dataset. Assigning GRDGRID.GetRecCnt converts
                ' the value to Int32, and a value that cannot be converted makes the assignment
                ' throw. FnRetriveFromDs reads this column with "Int32" instead of "String".
                .Add("GRID_GridRecCnt", Type.GetType("System.Int32"))
                .Add("Address", Type.GetType("System.String"))
                .Add("BusnsDate", Type.GetType("System.String"))
                .Add("AddRO", Type.GetType("System.String"))
                .Add("OprBrID", Type.GetType("System.String"))
                .Add("AddCO", Type.GetType("System.String"))
                .Add("NominAddr", Type.GetType("System.String"))
            End With
            dsFlds.Tables.Add("LON_tLnApplnRegDetl")
            dr = dsFlds.Tables("LON_tLnApplnRegDetl").NewRow
            dsFlds.Tables("LON_tLnApplnRegDetl").Rows.Add(dr)
            dcColl = dsFlds.Tables("LON_tLnApplnRegDetl").Columns
            With dcColl
                .Add("Type", Type.GetType("System.String"))
                .Add("JointID", Type.GetType("System.String"))
                .Add("MemberNo", Type.GetType("System.String"))
                .Add("AppFName", Type.GetType("System.String"))
                .Add("AppLName", Type.GetType("System.String"))
            End With
            ' Holds page-level values taken from four hidden fields: HDU_PK_ID, URL, DynTlBrChange
            ' and DisableAll.
            dsFlds.Tables.Add("TBLCONTROLDEF")
            dr = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dr)
            dcColl = dsFlds.Tables("TBLCONTROLDEF").Columns
            With dcColl
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
                .Add("DisableAll", Type.GetType("System.String"))
            End With

            ' Its columns name a control and its ENABLE, VISIBLE, READONLY, ROWHIDE, CLEARCTL and
            ' FOCUSTOCTRL settings. The copy methods only make sure its single row exists and then
            ' hand the whole dataset to ProcClearOMTaskDS or FnGetOMTaskGroup.
            dsFlds.Tables.Add("TBLOMTASK")
            dr = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(dr)
            dcColl = dsFlds.Tables("TBLOMTASK").Columns
            With dcColl
                .Add("CTLID", Type.GetType("System.String"))
                .Add("ENABLE", Type.GetType("System.String"))
                .Add("VISIBLE", Type.GetType("System.String"))
                .Add("READONLY", Type.GetType("System.String"))
                .Add("ROWHIDE", Type.GetType("System.String"))
                .Add("CLEARCTL", Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", Type.GetType("System.String"))
            End With

        Catch
            ' A bare Throw rethrows the same exception with its original stack trace, so callers
            ' see failures exactly as if there were no Try.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies control values into row 0 of each table. It assumes all six tables already exist in
    ''' dsFlds. If one is missing, Tables(name) returns Nothing and the following .Rows access
    ''' throws NullReferenceException.
    ''' </summary>
    Public Function FnAssignToDataset()
        Try
            ' Rows.Count cannot be negative, so this only triggers when the table is empty. It
            ' recreates the single row so that Rows(0) below cannot go out of range. When a row
            ' already exists, its values are overwritten rather than a second row being added.
            If dsFlds.Tables("LON_tLnApplnReg").Rows.Count <= 0 Then
                dr = dsFlds.Tables("LON_tLnApplnReg").NewRow
                dsFlds.Tables("LON_tLnApplnReg").Rows.Add(dr)
            End If
            ' Only row 0 is ever written. Any extra rows added elsewhere keep their values and are
            ' ignored by both copy methods.
            With dsFlds.Tables("LON_tLnApplnReg").Rows(0)
                .Item("DBrID") = DTXTBrID.Text
                .Item("BrID") = TXTBrID.Text
                .Item("DPrdID") = DTXTPrdID.Text
                .Item("PrdID") = TXTPrdID.Text
                .Item("DLANo") = DTXTLANo.Text
                .Item("LANo") = TXTLANo.Text
                ' Label values are copied as well as text-box values. For example, a ReceiptDate
                ' label showing "01/04" is stored as that text and restored to the same label by
                ' FnRetriveFromDs.
                .Item("ReceiptDate") = VLBReceiptDate.Text
                .Item("PrdName") = VLBPrdName.Text
                .Item("CusID") = VLBCusID.Text
                .Item("MemNo") = VLBMemNo.Text
                .Item("Title") = VLBTitle.Text
                .Item("Initial") = VLBInitial.Text
                .Item("MemLName") = VLBMemLName.Text
                .Item("Purpose") = VLBPurpose.Text
                .Item("LoanNo") = VLBLoanNo.Text
                .Item("AmtApplied") = VLBAmtApplied.Text
                .Item("AmtRecommended") = VLBAmtRecommended.Text
                .Item("SancAmt") = VLBSancAmt.Text
                .Item("LoanAmt") = VLBLoanAmt.Text
                .Item("ServCharge") = VLBServCharge.Text
                .Item("ServAmout") = VLBServAmout.Text
                .Item("ServDate") = VLBServDate.Text
                .Item("RecNo") = VLBRecNo.Text
                .Item("ApplnStatus") = VLBApplnStatus.Text
                .Item("InspectionDate") = VLBInspectionDate.Text
                .Item("LSONO") = VLBLSONO.Text
                .Item("LSONODate") = VLBLSONODate.Text
                .Item("DateoffirstDisb") = VLBDateoffirstDisb.Text
                .Item("DateoffinalDisb") = VLBDateoffinalDisb.Text
                .Item("BCS_Sent_HO") = VLBBCS_Sent_HO.Text
                .Item("EVC_Sent_HO") = VLBEVC_Sent_HO.Text
                .Item("DSanctionBy") = DVLBSanctionBy.Text
                .Item("SanctionBy") = VLBSanctionBy.Text
                .Item("SancDate") = VLBSancDate.Text
            End With
            If dsFlds.Tables("SAM_tAddDetl").Rows.Count <= 0 Then
                dr = dsFlds.Tables("SAM_tAddDetl").NewRow
                dsFlds.Tables("SAM_tAddDetl").Rows.Add(dr)
            End If
            With dsFlds.Tables("SAM_tAddDetl").Rows(0)
                ' HDNAddress.Value is stored twice, here and in TBLCONTROL.Address below, so both
                ' columns hold the same text after this method.
                .Item("ADDRESS") = HDNAddress.Value
            End With
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dr = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(dr)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                ' The grid's contents, totals, deleted rows and record count are captured through
                ' GRDGRID's properties. FnRetriveFromDs pushes them back through the same
                ' properties.
                .Item("GRID_GrdXml") = GRDGRID.GetGridXml
                .Item("GRID_TotXml") = GRDGRID.GetTotXml
                .Item("GRID_DelRows") = GRDGRID.GetDelRows
                .Item("GRID_GridRecCnt") = GRDGRID.GetRecCnt
                .Item("Address") = HDNAddress.Value
                .Item("BusnsDate") = HDNBusnsDate.Value
                .Item("AddRO") = HDNAddRO.Value
                .Item("OprBrID") = HDNOprBrID.Value
                .Item("AddCO") = HDNAddCO.Value
                .Item("NominAddr") = HDNNominAddr.Value
            End With
            If dsFlds.Tables("LON_tLnApplnRegDetl").Rows.Count <= 0 Then
                dr = dsFlds.Tables("LON_tLnApplnRegDetl").NewRow
                dsFlds.Tables("LON_tLnApplnRegDetl").Rows.Add(dr)
            End If
            With dsFlds.Tables("LON_tLnApplnRegDetl").Rows(0)
                .Item("Type") = TXTType.Text
                .Item("JointID") = TXTJointID.Text
                .Item("MemberNo") = VLBMemberNo.Text
                .Item("AppFName") = VLBAppFName.Text
                .Item("AppLName") = VLBAppLName.Text
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                dr = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dr)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value
                .Item("URL") = HDN_URL.Value
                .Item("DynTlBrChange") = HdnDynTlBrChange.Value
                .Item("DisableAll") = HDNDisableAll.Value
            End With
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                dr = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(dr)
            End If
            ' The task row is guaranteed to exist before ProcClearOMTaskDS receives the dataset.
            ' No control values are copied into TBLOMTASK here.
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reverses FnAssignToDataset, filling each control from row 0 of the matching table. It first
    ''' sets the four status spans from FnRtnColValue, and at the end passes the dataset to
    ''' FnGetOMTaskGroup.
    ''' </summary>
    Public Function FnRetriveFromDs()
        Try
            ' The spans' InnerText is HTML-encoded when rendered, so any markup in these values
            ' appears as literal text.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")
            ' If a table is empty, an empty row is created and read, so every control is filled
            ' from DBNull values through FnChkDBNull instead of the read failing.
            If dsFlds.Tables("LON_tLnApplnReg").Rows.Count <= 0 Then
                dr = dsFlds.Tables("LON_tLnApplnReg").NewRow
                dsFlds.Tables("LON_tLnApplnReg").Rows.Add(dr)
            End If
            With dsFlds.Tables("LON_tLnApplnReg").Rows(0)
                ' Every read goes through FnChkDBNull with the column's type name, which keeps
                ' DBNull cells from fresh rows out of the direct control assignment.
                DTXTBrID.Text = FnChkDBNull(.Item("DBrID"), "String")
                TXTBrID.Text = FnChkDBNull(.Item("BrID"), "String")
                DTXTPrdID.Text = FnChkDBNull(.Item("DPrdID"), "String")
                TXTPrdID.Text = FnChkDBNull(.Item("PrdID"), "String")
                DTXTLANo.Text = FnChkDBNull(.Item("DLANo"), "String")
                TXTLANo.Text = FnChkDBNull(.Item("LANo"), "String")
                VLBReceiptDate.Text = FnChkDBNull(.Item("ReceiptDate"), "String")
                VLBPrdName.Text = FnChkDBNull(.Item("PrdName"), "String")
                VLBCusID.Text = FnChkDBNull(.Item("CusID"), "String")
                VLBMemNo.Text = FnChkDBNull(.Item("MemNo"), "String")
                VLBTitle.Text = FnChkDBNull(.Item("Title"), "String")
                VLBInitial.Text = FnChkDBNull(.Item("Initial"), "String")
                VLBMemLName.Text = FnChkDBNull(.Item("MemLName"), "String")
                VLBPurpose.Text = FnChkDBNull(.Item("Purpose"), "String")
                VLBLoanNo.Text = FnChkDBNull(.Item("LoanNo"), "String")
                VLBAmtApplied.Text = FnChkDBNull(.Item("AmtApplied"), "String")
                VLBAmtRecommended.Text = FnChkDBNull(.Item("AmtRecommended"), "String")
                VLBSancAmt.Text = FnChkDBNull(.Item("SancAmt"), "String")
                VLBLoanAmt.Text = FnChkDBNull(.Item("LoanAmt"), "String")
                VLBServCharge.Text = FnChkDBNull(.Item("ServCharge"), "String")
                VLBServAmout.Text = FnChkDBNull(.Item("ServAmout"), "String")
                VLBServDate.Text = FnChkDBNull(.Item("ServDate"), "String")
                VLBRecNo.Text = FnChkDBNull(.Item("RecNo"), "String")
                VLBApplnStatus.Text = FnChkDBNull(.Item("ApplnStatus"), "String")
                VLBInspectionDate.Text = FnChkDBNull(.Item("InspectionDate"), "String")
                VLBLSONO.Text = FnChkDBNull(.Item("LSONO"), "String")
                VLBLSONODate.Text = FnChkDBNull(.Item("LSONODate"), "String")
                VLBDateoffirstDisb.Text = FnChkDBNull(.Item("DateoffirstDisb"), "String")
                VLBDateoffinalDisb.Text = FnChkDBNull(.Item("DateoffinalDisb"), "String")
                VLBBCS_Sent_HO.Text = FnChkDBNull(.Item("BCS_Sent_HO"), "String")
                VLBEVC_Sent_HO.Text = FnChkDBNull(.Item("EVC_Sent_HO"), "String")
                DVLBSanctionBy.Text = FnChkDBNull(.Item("DSanctionBy"), "String")
                VLBSanctionBy.Text = FnChkDBNull(.Item("SanctionBy"), "String")
                VLBSancDate.Text = FnChkDBNull(.Item("SancDate"), "String")
            End With
            If dsFlds.Tables("SAM_tAddDetl").Rows.Count <= 0 Then
                dr = dsFlds.Tables("SAM_tAddDetl").NewRow
                dsFlds.Tables("SAM_tAddDetl").Rows.Add(dr)
            End If
            With dsFlds.Tables("SAM_tAddDetl").Rows(0)
                ' This value is overwritten a few lines later by TBLCONTROL.Address. For example,
                ' if ADDRESS is "A" and Address is "B", HDNAddress ends up as "B". The two columns
                ' only agree when both were written by FnAssignToDataset.
                HDNAddress.Value = FnChkDBNull(.Item("ADDRESS"), "String")
            End With
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dr = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(dr)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                GRDGRID.GetGridXml = FnChkDBNull(.Item("GRID_GrdXml"), "String")
                GRDGRID.GetTotXml = FnChkDBNull(.Item("GRID_TotXml"), "String")
                GRDGRID.GetDelRows = FnChkDBNull(.Item("GRID_DelRows"), "String")
                ' The type name here matches the Int32 column built in FnInitDataset, unlike the
                ' "String" used for every other column.
                GRDGRID.GetRecCnt = FnChkDBNull(.Item("GRID_GridRecCnt"), "Int32")
                HDNAddress.Value = FnChkDBNull(.Item("Address"), "String")
                HDNBusnsDate.Value = FnChkDBNull(.Item("BusnsDate"), "String")
                HDNAddRO.Value = FnChkDBNull(.Item("AddRO"), "String")
                HDNOprBrID.Value = FnChkDBNull(.Item("OprBrID"), "String")
                HDNAddCO.Value = FnChkDBNull(.Item("AddCO"), "String")
                HDNNominAddr.Value = FnChkDBNull(.Item("NominAddr"), "String")
            End With
            If dsFlds.Tables("LON_tLnApplnRegDetl").Rows.Count <= 0 Then
                dr = dsFlds.Tables("LON_tLnApplnRegDetl").NewRow
                dsFlds.Tables("LON_tLnApplnRegDetl").Rows.Add(dr)
            End If
            With dsFlds.Tables("LON_tLnApplnRegDetl").Rows(0)
                TXTType.Text = FnChkDBNull(.Item("Type"), "String")
                TXTJointID.Text = FnChkDBNull(.Item("JointID"), "String")
                VLBMemberNo.Text = FnChkDBNull(.Item("MemberNo"), "String")
                VLBAppFName.Text = FnChkDBNull(.Item("AppFName"), "String")
                VLBAppLName.Text = FnChkDBNull(.Item("AppLName"), "String")
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                dr = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dr)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
                HdnDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
                HDNDisableAll.Value = FnChkDBNull(.Item("DisableAll"), "String")
            End With
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                dr = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(dr)
            End If
            ' Runs after all controls are filled and the task row is guaranteed to exist, so
            ' FnGetOMTaskGroup sees the dataset with its single task row in place.
            FnGetOMTaskGroup(dsFlds)
        Catch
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
    ''' Blanks display controls and the grid but leaves dsFlds unchanged. The dataset keeps the
    ''' previous values until FnAssignToDataset or FnInitDataset runs.
    ''' </summary>
    Public Function FnClearCtls()
        Try
            ' The branch, product and number controls (DTXTBrID, TXTBrID, DTXTPrdID, TXTPrdID,
            ' DTXTLANo, TXTLANo) and VLBPrdName are not in this list and keep their values.
            VLBReceiptDate.Text = ""
            VLBCusID.Text = ""
            VLBMemNo.Text = ""
            VLBTitle.Text = ""
            VLBInitial.Text = ""
            VLBMemLName.Text = ""
            ' The grid is cleared through its own ClearGrid method rather than by blanking the
            ' TBLCONTROL columns.
            GRDGRID.ClearGrid()
            TXTType.Text = ""
            TXTJointID.Text = ""
            VLBMemberNo.Text = ""
            VLBAppFName.Text = ""
            VLBAppLName.Text = ""
            VLBPurpose.Text = ""
            VLBLoanNo.Text = ""
            VLBAmtApplied.Text = ""
            VLBAmtRecommended.Text = ""
            VLBSancAmt.Text = ""
            VLBLoanAmt.Text = ""
            VLBServCharge.Text = ""
            VLBServAmout.Text = ""
            VLBServDate.Text = ""
            VLBRecNo.Text = ""
            VLBApplnStatus.Text = ""
            VLBInspectionDate.Text = ""
            VLBLSONO.Text = ""
            VLBLSONODate.Text = ""
            VLBDateoffirstDisb.Text = ""
            VLBDateoffinalDisb.Text = ""
            VLBBCS_Sent_HO.Text = ""
            VLBEVC_Sent_HO.Text = ""
            DVLBSanctionBy.Text = ""
            VLBSanctionBy.Text = ""
            VLBSancDate.Text = ""
            ' Only some hidden fields are reset. HDNBusnsDate, HDNAddRO and HDNOprBrID keep their
            ' values across a clear.
            HDNAddress.Value = ""
            HDNAddCO.Value = ""
            HDNNominAddr.Value = ""
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""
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

#End Region


End Class
