' Builds and fills an in-memory DataSet, dsFlds, that mirrors this page's controls: each data area
' gets its own DataTable holding one row, whose columns are named after the fields. FnInitDataset
' must run first, because it replaces dsFlds with a fresh DataSet and creates every table, every
' column and the single row in each. FnAssignToDataset then looks those tables up by name and
' copies the current text boxes, labels, hidden fields, check boxes and grid state into row 0 of
' each table. Both methods share dsFlds and the exact table and column name strings, so a name
' changed in one method must be changed in the other. Exceptions from either method reach the
' caller unchanged.
#Region "Imports"
Option Strict On
Option Explicit On
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebControl
Imports System.Math
Imports TTCSM
Imports Obout.Grid
Imports Obout.Interface
Imports TL = TL_ColtRltDetls
Imports TM = TM_ColtRltDetls
Imports TTClass
Imports System.Web.Script.Serialization
Imports TTUtils
Imports System.Web.Services
Imports TLTableDef = TL_TableDef
Imports OM_LOANS
Imports DAL_LOANS

#End Region
Partial Public Class UL_ColtRltDetls_View
    Inherits System.Web.UI.Page

#Region "Explicit Dataset Creation"
    'Function for mapping control fields to dataset  
    Public Function FnInitDataset() As Object
        ' The Catch only rethrows, so any failure here, such as a duplicate table or column name,
        ' reaches the caller with its original stack trace, just as if there were no Try block.
        Try
            ' A new DataSet is assigned before any table is added, so each call starts empty and
            ' discards whatever the previous dataset held. Adding a table name that is already
            ' present would throw a DuplicateNameException, so this is what lets FnInitDataset run
            ' more than once.
            dsFlds = New DataSet
            ' If dsFlds is later written out as XML, DataSetName becomes the root element name.
            dsFlds.DataSetName = "DETAIL"

            'Main Table - LON_tCollatAcctLink
            dsFlds.Tables.Add("LON_tCollatAcctLink")
            ' The row is added before the columns exist. Columns added later still appear on that
            ' row, holding DBNull. For example, after this block row 0 of LON_tCollatAcctLink has
            ' 10 columns, all DBNull, until FnAssignToDataset writes them.
            Dim TRNORow As DataRow 'Declare After Table Name Add
            TRNORow = dsFlds.Tables("LON_tCollatAcctLink").NewRow
            dsFlds.Tables("LON_tCollatAcctLink").Rows.Add(TRNORow)
            Dim FldCols As DataColumnCollection
            FldCols = dsFlds.Tables("LON_tCollatAcctLink").Columns
            With FldCols
                ' Type.GetType("System.String") resolves to the String type. Every column in this
                ' table is text, so branch, product and account values are stored as strings with
                ' no numeric or date typing.
                .Add("DBrID", Type.GetType("System.String"))
                .Add("BrID", Type.GetType("System.String"))
                .Add("DPrdID", Type.GetType("System.String"))
                .Add("PrdID", Type.GetType("System.String"))
                .Add("DAcctID", Type.GetType("System.String"))
                ' Each D-prefixed column sits next to an unprefixed column of the same stem (DBrID
                ' and BrID, for example). FnAssignToDataset fills the two from separate controls,
                ' DTXT and TXT, so both columns must be kept when either changes.
                .Add("AcctID", Type.GetType("System.String"))
                .Add("BrID_FK", Type.GetType("System.String"))
                .Add("AcctID_FK", Type.GetType("System.String"))
                .Add("PrdID_FK", Type.GetType("System.String"))
                ' The Coll_ID columns outside LON_tCollatDetl carry their table name as a suffix.
                ' As a result, no two tables in dsFlds share a column name for that field.
                .Add("Coll_ID_LON_tCollatAcctLink", Type.GetType("System.String"))

            End With
            'GRD tag detail table definitions
            'TBLCONTROL
            dsFlds.Tables.Add("TBLCONTROL")
            ' TBLCONTROL mixes two kinds of data in its single row: the serialized state of two
            ' grids, and page-level values taken from a check box and hidden fields.
            Dim GRDRow1 As DataRow 'Declare After Table Name Add
            GRDRow1 = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(GRDRow1)
            Dim FldCol1 As DataColumnCollection
            FldCol1 = dsFlds.Tables("TBLCONTROL").Columns
            With FldCol1
                ' The first four columns hold the GRDColtDetGrd state: grid XML, totals XML,
                ' deleted rows and record count. They are filled in this order by
                ' FnAssignToDataset.
                .Add("ColtDetGrd_GrdXml", Type.GetType("System.String"))
                .Add("ColtDetGrd_TotXml", Type.GetType("System.String"))
                .Add("ColtDetGrd_DelRows", Type.GetType("System.String"))
                ' This is one of only two Int32 columns in the whole dataset. A value written here
                ' must convert to Int32, or the DataRow assignment throws an ArgumentException.
                .Add("ColtDetGrd_GridRecCnt", Type.GetType("System.Int32"))
                .Add("CollExt", Type.GetType("System.String"))
                .Add("BusnsDate", Type.GetType("System.String"))
                .Add("OprBrID", Type.GetType("System.String"))
                .Add("SeqNo", Type.GetType("System.String"))
                ' These four columns repeat the grid-state pattern above for GRDCollatDoc, using
                ' the CollatDoc prefix in place of ColtDetGrd.
                .Add("CollatDoc_GrdXml", Type.GetType("System.String"))
                .Add("CollatDoc_TotXml", Type.GetType("System.String"))
                .Add("CollatDoc_DelRows", Type.GetType("System.String"))
                .Add("CollatDoc_GridRecCnt", Type.GetType("System.Int32"))
                .Add("HdnColtDocuments", Type.GetType("System.String"))
            End With

            'Start preparing tables in dataset
            'LON_tCollatDetl
            dsFlds.Tables.Add("LON_tCollatDetl")
            ' LON_tCollatDetl has 23 columns. It is the only table whose collateral id column is
            ' the plain Coll_ID, with no table-name suffix.
            Dim TRNORow1 As DataRow 'Declare After Table Name Add
            TRNORow1 = dsFlds.Tables("LON_tCollatDetl").NewRow
            dsFlds.Tables("LON_tCollatDetl").Rows.Add(TRNORow1)
            Dim FldCols1 As DataColumnCollection
            FldCols1 = dsFlds.Tables("LON_tCollatDetl").Columns
            With FldCols1
                .Add("Coll_ID", Type.GetType("System.String"))
                .Add("ColDetail", Type.GetType("System.String"))
                .Add("SecCode", Type.GetType("System.String"))
                .Add("CollType", Type.GetType("System.String"))
                .Add("Descr", Type.GetType("System.String"))
                .Add("CollDate", Type.GetType("System.String"))
                .Add("SecWorth", Type.GetType("System.String"))
                .Add("Margin", Type.GetType("System.String"))
                .Add("PledgeToBank", Type.GetType("System.String"))
                .Add("PledgeToOthIns", Type.GetType("System.String"))
                .Add("SecOwnedBy", Type.GetType("System.String"))
                ' DSecOwnerBrID and SecOwnerBrID are filled from different labels,
                ' DVLBSecOwnerBrID and VLBSecOwnerBrID, so the two columns can hold different
                ' text.
                .Add("DSecOwnerBrID", Type.GetType("System.String"))
                .Add("SecOwnerBrID", Type.GetType("System.String"))
                .Add("SecOwnerCusID", Type.GetType("System.String"))
                .Add("InsurReq", Type.GetType("System.String"))
                .Add("InsurNo", Type.GetType("System.String"))
                .Add("Status", Type.GetType("System.String"))
                .Add("InsurFrm", Type.GetType("System.String"))
                .Add("InsurTo", Type.GetType("System.String"))
                .Add("InsurAmt", Type.GetType("System.String"))
                .Add("InsurPremAmt", Type.GetType("System.String"))
                .Add("InsurCoName", Type.GetType("System.String"))
                .Add("InsurDesc", Type.GetType("System.String"))
            End With

            'LON_tCollatProp
            dsFlds.Tables.Add("LON_tCollatProp")
            ' LON_tCollatProp has 12 string columns. Its id column, Coll_ID_LON_tCollatProp, is
            ' filled from its own hidden field and not from LON_tCollatDetl.
            Dim TRNORow2 As DataRow 'Declare After Table Name Add
            TRNORow2 = dsFlds.Tables("LON_tCollatProp").NewRow
            dsFlds.Tables("LON_tCollatProp").Rows.Add(TRNORow2)
            Dim FldCols2 As DataColumnCollection
            FldCols2 = dsFlds.Tables("LON_tCollatProp").Columns
            With FldCols2
                .Add("Coll_ID_LON_tCollatProp", Type.GetType("System.String"))
                .Add("DAssetType", Type.GetType("System.String"))
                .Add("AssetType", Type.GetType("System.String"))
                .Add("Location", Type.GetType("System.String"))
                .Add("UnitSqfeet_Meter", Type.GetType("System.String"))
                .Add("Area", Type.GetType("System.String"))
                .Add("LegalOpinion", Type.GetType("System.String"))
                .Add("AuditorName", Type.GetType("System.String"))
                .Add("IncomeEarned", Type.GetType("System.String"))
                .Add("IncomePeriod", Type.GetType("System.String"))
                .Add("Income", Type.GetType("System.String"))
                .Add("UndividedShare", Type.GetType("System.String"))
            End With

            'LON_tCollatAMDetl
            dsFlds.Tables.Add("LON_tCollatAMDetl")
            ' LON_tCollatAMDetl has 15 string columns. Year, date and owner-count fields are kept
            ' as text like every other column in this table.
            Dim TRNORow3 As DataRow 'Declare After Table Name Add
            TRNORow3 = dsFlds.Tables("LON_tCollatAMDetl").NewRow
            dsFlds.Tables("LON_tCollatAMDetl").Rows.Add(TRNORow3)
            Dim FldCols3 As DataColumnCollection
            FldCols3 = dsFlds.Tables("LON_tCollatAMDetl").Columns
            With FldCols3
                .Add("Coll_ID_LON_tCollatAMDetl", Type.GetType("System.String"))
                .Add("RegnNo", Type.GetType("System.String"))
                .Add("VehicleType", Type.GetType("System.String"))
                .Add("ModelYear", Type.GetType("System.String"))
                .Add("ModelType", Type.GetType("System.String"))
                .Add("New_or_Old", Type.GetType("System.String"))
                .Add("Date_Of_Purchase", Type.GetType("System.String"))
                .Add("EngineNo", Type.GetType("System.String"))
                .Add("ChassisNo", Type.GetType("System.String"))
                .Add("RtOfDupKey", Type.GetType("System.String"))
                .Add("RtOfRCBook", Type.GetType("System.String"))
                .Add("RCBookNo", Type.GetType("System.String"))
                .Add("NoOfPrevOwners", Type.GetType("System.String"))
                .Add("ManufactureBy", Type.GetType("System.String"))
                .Add("ManufactureDate", Type.GetType("System.String"))
            End With

            'LON_tCollatPSDetl
            dsFlds.Tables.Add("LON_tCollatPSDetl")
            ' LON_tCollatPSDetl has 11 columns. Its PurchaseDate is unsuffixed, while the purchase
            ' date in LON_tConsArtDetl is suffixed, so the two names stay distinct within dsFlds.
            Dim TRNORow4 As DataRow 'Declare After Table Name Add
            TRNORow4 = dsFlds.Tables("LON_tCollatPSDetl").NewRow
            dsFlds.Tables("LON_tCollatPSDetl").Rows.Add(TRNORow4)
            Dim FldCols4 As DataColumnCollection
            FldCols4 = dsFlds.Tables("LON_tCollatPSDetl").Columns
            With FldCols4
                .Add("Coll_ID_LON_tCollatPSDetl", Type.GetType("System.String"))
                .Add("Type", Type.GetType("System.String"))
                .Add("DocNo", Type.GetType("System.String"))
                .Add("No_Of_Units", Type.GetType("System.String"))
                .Add("Value_per_Unit", Type.GetType("System.String"))
                .Add("PurchaseDate", Type.GetType("System.String"))
                .Add("AssNotedDate", Type.GetType("System.String"))
                .Add("Tradable", Type.GetType("System.String"))
                .Add("DueDate", Type.GetType("System.String"))
                .Add("FaceValue", Type.GetType("System.String"))
                .Add("SurrenderValue", Type.GetType("System.String"))
            End With
            'LON_tConsArtDetl - 8
            dsFlds.Tables.Add("LON_tConsArtDetl")
            ' LON_tConsArtDetl has eight string columns, including the DArticleType and
            ' ArticleType pair that are filled from separate labels.
            Dim GRDRow As DataRow
            GRDRow = dsFlds.Tables("LON_tConsArtDetl").NewRow
            dsFlds.Tables("LON_tConsArtDetl").Rows.Add(GRDRow)
            Dim FldCols5 As DataColumnCollection
            FldCols5 = dsFlds.Tables("LON_tConsArtDetl").Columns
            With FldCols5
                .Add("DArticleType", Type.GetType("System.String"))
                .Add("ArticleType", Type.GetType("System.String"))
                .Add("MakerName", Type.GetType("System.String"))
                .Add("Model", Type.GetType("System.String"))
                .Add("ArticleDesc", Type.GetType("System.String"))
                .Add("PurchaseDate_LON_tConsArtDetl", Type.GetType("System.String"))
                .Add("ArticleValue", Type.GetType("System.String"))
                .Add("Coll_ID_LON_tConsArtDetl", Type.GetType("System.String"))
            End With
            'LON_tStkTrdDetl - 7
            dsFlds.Tables.Add("LON_tStkTrdDetl")
            ' LON_tStkTrdDetl has seven columns. Its Quantity is unsuffixed, while the one in
            ' LON_tFurnMchDetl is suffixed, so the two column names stay distinct.
            Dim TRNORow5 As DataRow 'Declare After Table Name Add
            TRNORow5 = dsFlds.Tables("LON_tStkTrdDetl").NewRow
            dsFlds.Tables("LON_tStkTrdDetl").Rows.Add(TRNORow5)
            Dim FldCols6 As DataColumnCollection
            FldCols6 = dsFlds.Tables("LON_tStkTrdDetl").Columns
            With FldCols6
                .Add("ValuationDate", Type.GetType("System.String"))
                .Add("ValueOfStock", Type.GetType("System.String"))
                .Add("Quantity", Type.GetType("System.String"))
                .Add("SalesPeriod", Type.GetType("System.String"))
                .Add("SalesTrnOver", Type.GetType("System.String"))
                .Add("HypothecationDetl", Type.GetType("System.String"))
                .Add("Coll_ID_LON_tStkTrdDetl", Type.GetType("System.String"))
            End With
            'LON_tFurnMchDetl
            dsFlds.Tables.Add("LON_tFurnMchDetl")
            ' LON_tFurnMchDetl has five string columns.
            Dim TRNORow6 As DataRow 'Declare After Table Name Add
            TRNORow6 = dsFlds.Tables("LON_tFurnMchDetl").NewRow
            dsFlds.Tables("LON_tFurnMchDetl").Rows.Add(TRNORow6)
            Dim FldCols7 As DataColumnCollection
            FldCols7 = dsFlds.Tables("LON_tFurnMchDetl").Columns
            With FldCols7
                .Add("ValueDate", Type.GetType("System.String"))
                .Add("ItemDesc", Type.GetType("System.String"))
                .Add("Quantity_LON_tFurnMchDetl", Type.GetType("System.String"))
                .Add("TotValue", Type.GetType("System.String"))
                .Add("Coll_ID_LON_tFurnMchDetl", Type.GetType("System.String"))
            End With
            'LON_tCollatDocuments
            dsFlds.Tables.Add("LON_tCollatDocuments")
            ' LON_tCollatDocuments has 12 string columns, including document dates, electronic
            ' file path and name, and encumbrance from and to dates.
            Dim TRNORow7 As DataRow
            TRNORow7 = dsFlds.Tables("LON_tCollatDocuments").NewRow
            dsFlds.Tables("LON_tCollatDocuments").Rows.Add(TRNORow7)
            Dim FldCols8 As DataColumnCollection
            FldCols8 = dsFlds.Tables("LON_tCollatDocuments").Columns
            With FldCols8
                .Add("Coll_ID_LON_tCollatDocuments", Type.GetType("System.String"))
                .Add("Date_Title_Deeds", Type.GetType("System.String"))
                .Add("Doc_In", Type.GetType("System.String"))
                .Add("DocDt", Type.GetType("System.String"))
                .Add("ElecFilePath", Type.GetType("System.String"))
                .Add("ElecFileName", Type.GetType("System.String"))
                .Add("DocLocation", Type.GetType("System.String"))
                .Add("DocName", Type.GetType("System.String"))
                .Add("DocDueDt", Type.GetType("System.String"))
                .Add("DocDetails", Type.GetType("System.String"))
                .Add("EncumFrmDt", Type.GetType("System.String"))
                .Add("EncumToDt", Type.GetType("System.String"))
            End With
            'End preparing tables in dataset

            dsFlds.Tables.Add("TBLCONTROLDEF")
            ' TBLCONTROLDEF holds a single column in a single row, filled from the HDN_HDU_PK_ID
            ' hidden field.
            Dim TRNORow9 As DataRow
            TRNORow9 = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(TRNORow9)
            Dim FldCols10 As DataColumnCollection
            FldCols10 = dsFlds.Tables("TBLCONTROLDEF").Columns
            With FldCols10
                .Add("HDU_PK_ID", Type.GetType("System.String"))
            End With

            'OMTask Table Cols
            dsFlds.Tables.Add("TBLOMTASK")
            ' TBLOMTASK has seven string columns. FnAssignToDataset writes none of them itself: it
            ' only makes sure a row exists and then passes dsFlds to ProcClearOMTaskDS.
            Dim TRNORowOT As DataRow
            TRNORowOT = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(TRNORowOT)
            Dim FldColsOT As DataColumnCollection
            FldColsOT = dsFlds.Tables("TBLOMTASK").Columns
            With FldColsOT
                .Add("CTLID", Type.GetType("System.String"))
                .Add("ENABLE", Type.GetType("System.String"))
                .Add("VISIBLE", Type.GetType("System.String"))
                .Add("READONLY", Type.GetType("System.String"))
                .Add("ROWHIDE", Type.GetType("System.String"))
                .Add("CLEARCTL", Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", Type.GetType("System.String"))
            End With
        Catch ex As Exception
            ' Rethrows the caught exception unchanged, so a failure partway through leaves dsFlds
            ' holding only the tables added before the failure.
            Throw
        End Try
    End Function
    'Function for preparing dataset
    Public Function FnAssignToDataset() As Object
        ' FnAssignToDataset must be called after FnInitDataset. Tables(name) returns Nothing for
        ' an unknown table, so reading .Rows on a table that was never created throws a
        ' NullReferenceException.
        Try
            'LON_tCollatAcctLink
            If dsFlds.Tables("LON_tCollatAcctLink").Rows.Count <= 0 Then
                Dim TRNORow As DataRow
                TRNORow = dsFlds.Tables("LON_tCollatAcctLink").NewRow
                dsFlds.Tables("LON_tCollatAcctLink").Rows.Add(TRNORow)
            End If
            ' Only row 0 is ever written. Right after FnInitDataset the count is 1, so the guard
            ' above is skipped and the row created at init is reused. If the table had been
            ' emptied, the count is 0, a new row is added first, and Rows(0) exists again. Any
            ' rows beyond index 0 are left untouched.
            With dsFlds.Tables("LON_tCollatAcctLink").Rows(0)
                ' Item("name") looks up columns by the strings created in FnInitDataset. A name
                ' that does not match any column throws an ArgumentException, so renames must be
                ' made in both methods.
                .Item("DBrID") = DTXTBrID.Text
                .Item("BrID") = TXTBrID.Text
                .Item("DPrdID") = DTXTPrdID.Text
                .Item("PrdID") = TXTPrdID.Text
                .Item("DAcctID") = DTXTAcctID.Text
                .Item("AcctID") = TXTAcctID.Text
                ' The three foreign-key columns come from hidden field values, not from the
                ' visible text boxes that fill the columns above.
                .Item("BrID_FK") = HDNBrID_FK.Value
                .Item("AcctID_FK") = HDNAcctID_FK.Value
                .Item("PrdID_FK") = HDNPrdID_FK.Value
                .Item("Coll_ID_LON_tCollatAcctLink") = HDNColl_ID_LON_tCollatAcctLink.Value
            End With
            'TBLCONTROL
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim TRNORow1 As DataRow 'Declare After Table Name Add
                TRNORow1 = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(TRNORow1)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                ' The grid's own methods supply its XML, totals, deleted rows and record count.
                ' They go into the four ColtDetGrd columns in the same order the columns were
                ' created.
                .Item("ColtDetGrd_GrdXml") = GRDColtDetGrd.GetGridXml()
                .Item("ColtDetGrd_TotXml") = GRDColtDetGrd.GetTotXml()
                .Item("ColtDetGrd_DelRows") = GRDColtDetGrd.GetDelRows()
                ' The record count goes into the Int32 column, so it must convert to an integer,
                ' or the assignment throws.
                .Item("ColtDetGrd_GridRecCnt") = GRDColtDetGrd.GetRecCnt()
                ' The check box state is turned into a value by FnRtnBlnValue and stored in a
                ' string column. The same helper is used for every check box in this method.
                .Item("CollExt") = FnRtnBlnValue(CHKCollExt)
                ' Business date, operating branch and sequence number are copied from hidden
                ' fields exactly as they arrive, with no parsing.
                .Item("BusnsDate") = HDNBusnsDate.Value
                .Item("OprBrID") = HDNOprBrID.Value
                .Item("SeqNo") = HDNSeqNo.Value
                ' GRDCollatDoc goes through the same four calls as GRDColtDetGrd and fills the
                ' CollatDoc columns.
                .Item("CollatDoc_GrdXml") = GRDCollatDoc.GetGridXml()
                .Item("CollatDoc_TotXml") = GRDCollatDoc.GetTotXml()
                .Item("CollatDoc_DelRows") = GRDCollatDoc.GetDelRows()
                .Item("CollatDoc_GridRecCnt") = GRDCollatDoc.GetRecCnt()
                ' HdnColtDocuments is the last TBLCONTROL column and is taken from a hidden field,
                ' separate from the GRDCollatDoc grid state.
                .Item("HdnColtDocuments") = HDNHdnColtDocuments.Value
            End With
            '//Start preparing tables in dataset
            'LON_tCollatDetl
            If dsFlds.Tables("LON_tCollatDetl").Rows.Count <= 0 Then
                Dim TRNORow As DataRow
                TRNORow = dsFlds.Tables("LON_tCollatDetl").NewRow
                dsFlds.Tables("LON_tCollatDetl").Rows.Add(TRNORow)
            End If
            With dsFlds.Tables("LON_tCollatDetl").Rows(0)
                .Item("Coll_ID") = VLBColl_ID.Text
                .Item("ColDetail") = VLBColDetail.Text
                .Item("SecCode") = VLBSecCode.Text
                ' CollType is the only field in this block read from a hidden field rather than a
                ' label.
                .Item("CollType") = HDNCollType.Value
                ' The multi-line description is passed through objEncoder.Encode before it is
                ' stored. In this method only the three MUL fields (Descr, LegalOpinion and
                ' DocDetails) are encoded; every other text is stored as read.
                .Item("Descr") = objEncoder.Encode(MULDescr.Text)
                .Item("CollDate") = VLBCollDate.Text
                .Item("SecWorth") = VLBSecWorth.Text
                .Item("Margin") = VLBMargin.Text
                .Item("PledgeToBank") = VLBPledgeToBank.Text
                .Item("PledgeToOthIns") = VLBPledgeToOthIns.Text
                .Item("SecOwnedBy") = VLBSecOwnedBy.Text
                .Item("DSecOwnerBrID") = DVLBSecOwnerBrID.Text
                .Item("SecOwnerBrID") = VLBSecOwnerBrID.Text
                .Item("SecOwnerCusID") = VLBSecOwnerCusID.Text
                ' The insurance-required check box goes through FnRtnBlnValue like the other check
                ' boxes; the insurance number, dates, amounts and names that follow are copied as
                ' label text.
                .Item("InsurReq") = FnRtnBlnValue(CHKInsurReq)
                .Item("InsurNo") = VLBInsurNo.Text
                .Item("Status") = VLBStatus.Text
                .Item("InsurFrm") = VLBInsurFrm.Text
                .Item("InsurTo") = VLBInsurTo.Text
                .Item("InsurAmt") = VLBInsurAmt.Text
                .Item("InsurPremAmt") = VLBInsurPremAmt.Text
                .Item("InsurCoName") = VLBInsurCoName.Text
                .Item("InsurDesc") = VLBInsurDesc.Text
            End With
            'LON_tCollatProp
            If dsFlds.Tables("LON_tCollatProp").Rows.Count <= 0 Then
                Dim TRNORow As DataRow
                TRNORow = dsFlds.Tables("LON_tCollatProp").NewRow
                dsFlds.Tables("LON_tCollatProp").Rows.Add(TRNORow)
            End If
            With dsFlds.Tables("LON_tCollatProp").Rows(0)
                ' Each detail table takes its collateral id from its own hidden field, so the
                ' Coll_ID values across tables are not forced to match here.
                .Item("Coll_ID_LON_tCollatProp") = HDNColl_ID_LON_tCollatProp.Value
                .Item("DAssetType") = DVLBAssetType.Text
                .Item("AssetType") = VLBAssetType.Text
                .Item("Location") = VLBLocation.Text
                .Item("UnitSqfeet_Meter") = VLBUnitSqfeet_Meter.Text
                .Item("Area") = VLBArea.Text
                ' LegalOpinion comes from a multi-line control and is encoded like Descr and
                ' DocDetails.
                .Item("LegalOpinion") = objEncoder.Encode(MULLegalOpinion.Text)
                .Item("AuditorName") = VLBAuditorName.Text
                .Item("IncomeEarned") = FnRtnBlnValue(CHKIncomeEarned)
                .Item("IncomePeriod") = VLBIncomePeriod.Text
                .Item("Income") = VLBIncome.Text
                .Item("UndividedShare") = VLBUndividedShare.Text
            End With
            'LON_tCollatAMDetl
            If dsFlds.Tables("LON_tCollatAMDetl").Rows.Count <= 0 Then
                Dim TRNORow As DataRow
                TRNORow = dsFlds.Tables("LON_tCollatAMDetl").NewRow
                dsFlds.Tables("LON_tCollatAMDetl").Rows.Add(TRNORow)
            End If
            With dsFlds.Tables("LON_tCollatAMDetl").Rows(0)
                .Item("Coll_ID_LON_tCollatAMDetl") = HDNColl_ID_LON_tCollatAMDetl.Value
                .Item("RegnNo") = VLBRegnNo.Text
                .Item("VehicleType") = VLBVehicleType.Text
                .Item("ModelYear") = VLBModelYear.Text
                .Item("ModelType") = VLBModelType.Text
                .Item("New_or_Old") = VLBNew_or_Old.Text
                .Item("Date_Of_Purchase") = VLBDate_Of_Purchase.Text
                .Item("EngineNo") = VLBEngineNo.Text
                .Item("ChassisNo") = VLBChassisNo.Text
                ' Two check boxes fill RtOfDupKey and RtOfRCBook through FnRtnBlnValue. The RC
                ' book number is still copied from its label even when RtOfRCBook is unchecked.
                .Item("RtOfDupKey") = FnRtnBlnValue(CHKRtOfDupKey)
                .Item("RtOfRCBook") = FnRtnBlnValue(CHKRtOfRCBook)
                .Item("RCBookNo") = VLBRCBookNo.Text
                .Item("NoOfPrevOwners") = VLBNoOfPrevOwners.Text
                .Item("ManufactureBy") = VLBManufactureBy.Text
                .Item("ManufactureDate") = VLBManufactureDate.Text
            End With
            'LON_tCollatPSDetl
            If dsFlds.Tables("LON_tCollatPSDetl").Rows.Count <= 0 Then
                Dim TRNORow As DataRow
                TRNORow = dsFlds.Tables("LON_tCollatPSDetl").NewRow
                dsFlds.Tables("LON_tCollatPSDetl").Rows.Add(TRNORow)
            End If
            With dsFlds.Tables("LON_tCollatPSDetl").Rows(0)
                .Item("Coll_ID_LON_tCollatPSDetl") = HDNColl_ID_LON_tCollatPSDetl.Value
                ' The Type column is filled from the VLBType label. It is an ordinary string
                ' column of LON_tCollatPSDetl and unrelated to column data types.
                .Item("Type") = VLBType.Text
                .Item("DocNo") = VLBDocNo.Text
                .Item("No_Of_Units") = VLBNo_Of_Units.Text
                .Item("Value_per_Unit") = VLBValue_per_Unit.Text
                .Item("PurchaseDate") = VLBPurchaseDate.Text
                .Item("AssNotedDate") = VLBAssNotedDate.Text
                ' Tradable is the only check box in LON_tCollatPSDetl and is converted through
                ' FnRtnBlnValue like the others.
                .Item("Tradable") = FnRtnBlnValue(CHKTradable)
                .Item("DueDate") = VLBDueDate.Text
                .Item("FaceValue") = VLBFaceValue.Text
                .Item("SurrenderValue") = VLBSurrenderValue.Text
            End With
            'LON_tConsArtDetl - 8
            If dsFlds.Tables("LON_tConsArtDetl").Rows.Count <= 0 Then
                Dim GRDRow As DataRow
                GRDRow = dsFlds.Tables("LON_tConsArtDetl").NewRow
                dsFlds.Tables("LON_tConsArtDetl").Rows.Add(GRDRow)
            End If
            ' Uses the same ensure-row-then-fill-row-0 pattern as the tables above, with the id
            ' column written last.
            With dsFlds.Tables("LON_tConsArtDetl").Rows(0)
                .Item("DArticleType") = DVLBArticleType.Text
                .Item("ArticleType") = VLBArticleType.Text
                .Item("MakerName") = VLBMakerName.Text
                .Item("Model") = VLBModel.Text
                .Item("ArticleDesc") = VLBArticleDesc.Text
                .Item("PurchaseDate_LON_tConsArtDetl") = VLBPurchaseDate_LON_tConsArtDetl.Text
                .Item("ArticleValue") = VLBArticleValue.Text
                .Item("Coll_ID_LON_tConsArtDetl") = HDNColl_ID_LON_tConsArtDetl.Value
            End With
            'LON_tStkTrdDetl - 7
            If dsFlds.Tables("LON_tStkTrdDetl").Rows.Count <= 0 Then
                Dim TRNORow5 As DataRow 'Declare After Table Name Add
                TRNORow5 = dsFlds.Tables("LON_tStkTrdDetl").NewRow
                dsFlds.Tables("LON_tStkTrdDetl").Rows.Add(TRNORow5)
            End If
            With dsFlds.Tables("LON_tStkTrdDetl").Rows(0)
                ' Stock values, quantity and turnover are copied as label text, so any numeric
                ' formatting in the labels is kept.
                .Item("ValuationDate") = VLBValuationDate.Text
                .Item("ValueOfStock") = VLBValueOfStock.Text
                .Item("Quantity") = VLBQuantity.Text
                .Item("SalesPeriod") = VLBSalesPeriod.Text
                .Item("SalesTrnOver") = VLBSalesTrnOver.Text
                .Item("HypothecationDetl") = VLBHypothecationDetl.Text
                .Item("Coll_ID_LON_tStkTrdDetl") = HDNColl_ID_LON_tStkTrdDetl.Value
            End With
            'LON_tFurnMchDetl
            If dsFlds.Tables("LON_tFurnMchDetl").Rows.Count <= 0 Then
                Dim TRNORow6 As DataRow 'Declare After Table Name Add
                TRNORow6 = dsFlds.Tables("LON_tFurnMchDetl").NewRow
                dsFlds.Tables("LON_tFurnMchDetl").Rows.Add(TRNORow6)
            End If
            With dsFlds.Tables("LON_tFurnMchDetl").Rows(0)
                ' Uses the same pattern for LON_tFurnMchDetl; its quantity goes into the suffixed
                ' column Quantity_LON_tFurnMchDetl.
                .Item("ValueDate") = VLBValueDate.Text
                .Item("ItemDesc") = VLBItemDesc.Text
                .Item("Quantity_LON_tFurnMchDetl") = VLBQuantity_LON_tFurnMchDetl.Text
                .Item("TotValue") = VLBTotValue.Text
                .Item("Coll_ID_LON_tFurnMchDetl") = HDNColl_ID_LON_tFurnMchDetl.Value
            End With
            'LON_tCollatDocuments
            If dsFlds.Tables("LON_tCollatDocuments").Rows.Count <= 0 Then
                Dim GRDRow7 As DataRow
                GRDRow7 = dsFlds.Tables("LON_tCollatDocuments").NewRow
                dsFlds.Tables("LON_tCollatDocuments").Rows.Add(GRDRow7)
            End If
            With dsFlds.Tables("LON_tCollatDocuments").Rows(0)
                ' Document dates, file path and file name are copied from labels as displayed,
                ' with no path or date validation here.
                .Item("Coll_ID_LON_tCollatDocuments") = HDNColl_ID_LON_tCollatDocuments.Value
                .Item("Date_Title_Deeds") = VLBDate_Title_Deeds.Text
                .Item("Doc_In") = VLBDoc_In.Text
                .Item("DocDt") = VLBDocDt.Text
                .Item("ElecFilePath") = VLBElecFilePath.Text
                .Item("ElecFileName") = VLBElecFileName.Text
                .Item("DocLocation") = VLBDocLocation.Text
                .Item("DocName") = VLBDocName.Text
                .Item("DocDueDt") = VLBDocDueDt.Text
                ' DocDetails is the third and last multi-line field encoded before storage.
                .Item("DocDetails") = objEncoder.Encode(MULDocDetails.Text)
                .Item("EncumFrmDt") = VLBEncumFrmDt.Text
                .Item("EncumToDt") = VLBEncumToDt.Text
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim TRNORow9 As DataRow
                TRNORow9 = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(TRNORow9)
            End If
            ' Copies the one hidden value that TBLCONTROLDEF holds.
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value
            End With

            ' The row is ensured before the call below, so ProcClearOMTaskDS always receives a
            ' TBLOMTASK table with at least one row.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim TRNORowOT As DataRow
                TRNORowOT = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(TRNORowOT)
            End If
            ' This runs last and receives the whole dataset, so it sees every table already filled
            ' by the steps above.
            ProcClearOMTaskDS(dsFlds)
        Catch ex As Exception
            ' Rethrows unchanged. Tables already written before the failure keep their new values,
            ' and the later tables keep their earlier ones.
            Throw
        End Try
    End Function

#End Region

#Region "Properties"


#End Region


End Class
