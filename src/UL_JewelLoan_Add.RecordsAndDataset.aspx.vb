' Moves jewel loan entry data between the page's controls and dsFlds, a DataSet of one-row tables,
' and sends it as XML through objOMan to be saved, fetched or deleted. Every action method follows
' the same path: FnAssignToDataset copies the controls into dsFlds, evDateTime is stamped,
' objXmlMsg.FuncSetXMLString builds a request from ColnEntVar and dsFlds, objOMan handles it, the
' reply's second element is read back through FuncGetXMLString, and FnExecuteTask(False) runs
' last. FnInitDataset must run before any of these. FnAssignToDataset looks tables up by name and
' only adds missing rows, not missing tables.
#Region "Namespace Section"

Imports System
Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports System.Xml.Serialization
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebControl
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web
Imports System.Math
Imports System.Web.UI.Page
Imports System.Web.Services
Imports System.Web.Script.Services
Imports System.Web.Script.Serialization
Imports System.Data
Imports System.Data.SqlClient
Imports TTDataAccess
Imports TTDateWeb
Imports TTText
Imports DAL_LOANS
Imports OM_LOANS
Imports TTSqlDbFunctions

#End Region

Partial Public Class UL_JewelLoan_Add : Inherits System.Web.UI.Page

#Region " Loans' Entry Session Retaining Functions "

    ''--------------------------------

    'PURPOSE: It sets value from session to controls
    'EXAMPLE: This Function is called when User Set in Entry Mode to load Exist values for Particular In Session

    ''--------------------------------
    Public Function FnRetSessionVar()
        ' Every method here wraps its body in Try with a bare Throw in Catch. That rethrows the
        ' original exception with its stack trace intact, so failures reach the caller unchanged.
        Try
            ' A screen type of V forces the operation tag to V, whatever the parent page left in
            ' Session("ParentPgAction"). Any other type copies that session value, which is
            ' Nothing if the parent never stored it.
            If StrScrType = "V" Then
                ToolTxt.Value = "V"
            Else
                ToolTxt.Value = Session("ParentPgAction")

            End If

            ' The tag is passed on only after the branch, so both paths hand FnChangeColValues the
            ' same ToolTxt value; the controls are copied into dsFlds after that.
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            FnAssignToDataset()
        Catch
            Throw
        End Try
    End Function

    ''--------------------------------

    'PURPOSE: It sets value from controls to session variables
    'EXAMPLE: This Function is called when user in session change mode switchover

    ''--------------------------------
    Public Function FnSaveValues()
        Try
            ' Controls are copied into dsFlds first because the request below is built from
            ' dsFlds; without this step it would carry whatever the previous call left there.
            FnAssignToDataset()

            ' Now is read once so the date part and the time part come from the same instant; two
            ' separate reads could straddle midnight. The text is the date in
            ' Global_asax.DateFormat, then two spaces, then TimeSpan text such as
            ' 14:05:09.1234567.
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            ' StrOPXML has no As clause, so its type comes from what FnSetToDB returns (or it is a
            ' late-bound Object if inference is off). The code relies on it having elements 0 and
            ' 1. blnAllowOverride travels with the request unchanged.
            Dim StrOPXML = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            ' The second element is the reply. It is read back against the same ColnEntVar and
            ' dsFlds that built the request, together with StrRtnErrMsg and StrDetXmlSchema.
            Call objXmlMsg.FuncGetXMLString(StrOPXML(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            ' The first element becomes the result. Since FnSaveValues declares no return type,
            ' callers receive it as Object.
            FnSaveValues = StrOPXML(0)

            ' FnExecuteTask runs only after the reply has been read in. It is skipped entirely if
            ' any earlier step throws.
            FnExecuteTask(False)
        Catch
            Throw
        End Try


    End Function

    ''--------------------------------

    'PURPOSE: It used to authorization button is pressed then the record is approved
    'EXAMPLE: This Function is called when User Set in Entry Mode to Approve for the selected In Session

    ''--------------------------------
    Public Function FnRetValues() As String
        ' Same sequence as FnSaveValues, but the request goes to objOMan.FnFetchFrmDB.
        ' FnRetValues, FnGetUnauthorised, FnGetHistoryValues and FnGetDraftValues have identical
        ' bodies. What each one fetches can therefore differ only through what ColnEntVar and
        ' dsFlds already hold when it is called, such as a value set earlier through
        ' FnChangeColValues.
        Try
            FnAssignToDataset()

            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            Dim StrOPXML = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(StrOPXML(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            ' Declared As String, unlike FnSaveValues, so the first element is converted to String
            ' on return.
            FnRetValues = StrOPXML(0)

            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''--------------------------------

    ''' PURPOSE: It used for view button is pressed then the records to be shown above the grid
    '''EXAMPLE: This Function is called when User Set in Entry Mode to Fetch for the selected In Session

    ''--------------------------------
    Public Function FnGetUnauthorised() As String
        ' Because dsFlds is refreshed from the controls first, whatever is currently typed on the
        ' page, saved or not, is part of what FuncSetXMLString receives for this fetch.
        Try
            FnAssignToDataset()

            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            Dim StrOPXML = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(StrOPXML(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnGetUnauthorised = StrOPXML(0)

            FnExecuteTask(False)
        Catch
            Throw
        End Try

    End Function

    ''--------------------------------

    ''' PURPOSE: It used for history button is pressed then the records to be shown above the grid
    '''EXAMPLE: This Function is called when User Set in Entry Mode to Fetch for the selected In Session

    ''--------------------------------
    Public Function FnGetHistoryValues() As String
        ' evDateTime is restamped on every call. Two back-to-back fetches therefore send different
        ' timestamps even when nothing else has changed.
        Try
            FnAssignToDataset()

            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            Dim StrOPXML = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(StrOPXML(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnGetHistoryValues = StrOPXML(0)

            FnExecuteTask(False)
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Fetches through objOMan.FnFetchFrmDB exactly as FnGetHistoryValues does. It uses the same
    ''' assign, stamp, request, read-back and FnExecuteTask order.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Try
            FnAssignToDataset()

            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            Dim StrOPXML = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(StrOPXML(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnGetDraftValues = StrOPXML(0)

            FnExecuteTask(False)
        Catch
            Throw
        End Try

    End Function

    ''--------------------------------

    'PURPOSE: It used to delete the record in entity when deletes from database
    'EXAMPLE: This Function is called when User Set in Entry Mode to Remove for the selected In Session

    ''--------------------------------
    Public Function FnDeleteValues() As String
        ' The full dsFlds, not just its key columns, is refreshed from the controls and given to
        ' FuncSetXMLString. The request then goes to FnDeleteFrmDB instead of a fetch or save.
        Try
            FnAssignToDataset()

            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            Dim StrOPXML = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(StrOPXML(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnDeleteValues = StrOPXML(0)

            FnExecuteTask(False)
        Catch
            Throw
        End Try

    End Function


    ''--------------------------------

    'PURPOSE: It used to give key field value to parent session to retain key value after page refreshes.
    ' They used access parent values
    'EXAMPLE: In Child Aspx Page While Being Closed Key ID Values are Assigned to session Variable So that Parent Page can use

    ''--------------------------------
    Public Function ProcAsgnKeyFldValToSes()
        Try
            ' The page name read from the hidden query-string field serves two roles: it is the
            ' session key prefix, so the key is that name followed by CALLED, and it is the first
            ' field of the stored value.
            Dim StrPgQryStr As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, PageQryStrParam.XpgName)

            ' The first assignment replaces any earlier value under this key, and the lines after
            ' it append. The result is seven fields joined by StrSeperator: page name, the literal
            ' E, the parent toolbar action stored under the same prefix, branch, product, account,
            ' and new account ID. With | as separator, page P, action A, branch 01, product JL,
            ' account 123 and an empty new account, the value is P|E|A|01|JL|123|.
            Session(StrPgQryStr & "CALLED") = StrPgQryStr & StrSeperator
            Session(StrPgQryStr & "CALLED") += "E" & StrSeperator
            Session(StrPgQryStr & "CALLED") += Session(StrPgQryStr & "PrntTlBarAXN") + StrSeperator
            Session(StrPgQryStr & "CALLED") += TXTBrID.Text & StrSeperator
            Session(StrPgQryStr & "CALLED") += LBLPrdID.Text & StrSeperator
            Session(StrPgQryStr & "CALLED") += TXTAcctID.Text & StrSeperator

            ' The last field gets no trailing separator. Splitting on StrSeperator therefore
            ' yields exactly seven parts, the last possibly empty, as long as no field itself
            ' contains the separator.
            Session(StrPgQryStr & "CALLED") += TXTNewAccountID.Text
        Catch
            Throw
        End Try

    End Function


#End Region


#Region "User Define Functions"

    ''--------------------------------

    'PURPOSE: Creates the dataset for the mapping the table in database and to dataset
    'EXAMPLE: This Function is called during the page load

    ''--------------------------------
    Public Function FnInitDataset()
        ' Replaces dsFlds outright, so anything held in the previous dataset is discarded. This
        ' must run before FnAssignToDataset and every action method.
        Try
            dsFlds = New DataSet
            ' DataSetName is the root element name that DataSet.GetXml and WriteXml produce.
            dsFlds.DataSetName = "DETAIL"

            dsFlds.Tables.Add("LON_tInstEnt")

            ' The row is added before any column exists. Columns added afterwards give that
            ' existing row DBNull in each new column, so every table starts with exactly one
            ' all-DBNull row for FnAssignToDataset to fill as row 0.
            Dim Dr As DataRow = dsFlds.Tables("LON_tInstEnt").NewRow
            dsFlds.Tables("LON_tInstEnt").Rows.Add(Dr)

            With dsFlds.Tables("LON_tInstEnt").Columns
                .Add("DBrID", Type.GetType("System.String"))
                .Add("BrID", Type.GetType("System.String"))
                .Add("DPrdID", Type.GetType("System.String"))
                .Add("PrdID", Type.GetType("System.String"))
                .Add("DAcctID", Type.GetType("System.String"))
                .Add("AcctID", Type.GetType("System.String"))
                .Add("AlterAcctID", Type.GetType("System.String"))
                .Add("BrID_FK", Type.GetType("System.String"))
                .Add("PrdID_FK", Type.GetType("System.String"))
                .Add("CusID_FK", Type.GetType("System.String"))
                .Add("OprBrID", Type.GetType("System.String"))
                .Add("TenureYears", Type.GetType("System.String"))
                .Add("Title", Type.GetType("System.String"))
                .Add("Initial", Type.GetType("System.String"))
                .Add("MemFName", Type.GetType("System.String"))
                .Add("MemMName", Type.GetType("System.String"))
                .Add("TotNoOfJLItems", Type.GetType("System.String"))
                .Add("AppliedAmt", Type.GetType("System.String"))
                .Add("ValueDt", Type.GetType("System.String"))
                .Add("ProcessingDt", Type.GetType("System.String"))
                .Add("DCusBrID", Type.GetType("System.String"))
                .Add("CusBrID", Type.GetType("System.String"))
                .Add("DCusID", Type.GetType("System.String"))
                .Add("CusID", Type.GetType("System.String"))
                .Add("MemLName", Type.GetType("System.String"))
                .Add("AcctLevelAdd", Type.GetType("System.String"))
                .Add("JLOptionChg", Type.GetType("System.String"))
                ' TotGrWt, TotIgnoreWt, SanctionAmt, LnAmt, TenureMonths and IntVarRate are
                ' Double, while most other columns, including TotNetWt and the other totals, are
                ' String. A value assigned to a Double column must convert to a number, or the
                ' assignment throws.
                .Add("TotGrWt", Type.GetType("System.Double"))
                .Add("TotIgnoreWt", Type.GetType("System.Double"))
                .Add("TotNetWt", Type.GetType("System.String"))
                .Add("TotJLValue", Type.GetType("System.String"))
                .Add("TotEligibleAmt", Type.GetType("System.String"))
                .Add("PurpofLn", Type.GetType("System.String"))
                .Add("DSectorCode", Type.GetType("System.String"))
                .Add("SectorCode", Type.GetType("System.String"))
                .Add("SanctionAmt", Type.GetType("System.Double"))
                .Add("LnAmt", Type.GetType("System.Double"))
                .Add("SanctionDt", Type.GetType("System.String"))
                .Add("OpeningDt", Type.GetType("System.String"))
                .Add("TenureMonths", Type.GetType("System.Double"))
                .Add("TenureDays", Type.GetType("System.String"))
                .Add("ExpiryDt", Type.GetType("System.String"))
                .Add("CyID", Type.GetType("System.String"))
                .Add("SplRateID", Type.GetType("System.String"))
                .Add("IntVariance", Type.GetType("System.String"))
                .Add("IntVarRate", Type.GetType("System.Double"))
                .Add("Remarks", Type.GetType("System.String"))
            End With

            'Control Table
            dsFlds.Tables.Add("TBLCONTROL")

            ' TBLCONTROL holds page state that has no column in LON_tInstEnt, including the detail
            ' grid's XML, totals, deleted rows and record count.
            Dr = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(Dr)

            With dsFlds.Tables("TBLCONTROL").Columns
                .Add("NewAccountID", Type.GetType("System.String"))
                .Add("DefaulterList", Type.GetType("System.String"))
                .Add("AddressHdn", Type.GetType("System.String"))
                .Add("AcctCharge", Type.GetType("System.String"))
                .Add("IntParam", Type.GetType("System.String"))
                .Add("BusnsDate", Type.GetType("System.String"))
                .Add("ROI", Type.GetType("System.String"))
                .Add("IntVarTmp", Type.GetType("System.String"))
                .Add("IntVarTemp", Type.GetType("System.String"))
                .Add("MnuID", Type.GetType("System.String"))
                .Add("ScrMVal", Type.GetType("System.String"))
                .Add("AddressRdOnly", Type.GetType("System.String"))
                .Add("JLDetlGrid_GrdXml", Type.GetType("System.String"))
                .Add("JLDetlGrid_TotXml", Type.GetType("System.String"))
                .Add("JLDetlGrid_DelRows", Type.GetType("System.String"))
                ' The only Int32 column. FnAssignToDataset fills it from GRDJLDetlGrid.GetRecCnt,
                ' so that value must convert to an integer.
                .Add("JLDetlGrid_GridRecCnt", Type.GetType("System.Int32"))
                .Add("AppraiserFee", Type.GetType("System.String"))
                .Add("InterestParameter", Type.GetType("System.String"))
                .Add("InterestRate", Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("LON_tJLRate")

            Dr = dsFlds.Tables("LON_tJLRate").NewRow
            dsFlds.Tables("LON_tJLRate").Rows.Add(Dr)

            With dsFlds.Tables("LON_tJLRate").Columns
                .Add("JLMrktRate", Type.GetType("System.String"))
                .Add("IgnorePer", Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("CUS_tCusMst")

            Dr = dsFlds.Tables("CUS_tCusMst").NewRow
            dsFlds.Tables("CUS_tCusMst").Rows.Add(Dr)

            With dsFlds.Tables("CUS_tCusMst").Columns
                .Add("MemFatHusFName", Type.GetType("System.String"))
                .Add("MemFatHusMName", Type.GetType("System.String"))
                .Add("MemId", Type.GetType("System.String"))
                .Add("SurType", Type.GetType("System.String"))
                .Add("MemFatHusLName", Type.GetType("System.String"))
                .Add("WhetherRepatriate", Type.GetType("System.String"))
            End With

            ' LON_tJLDetl gets a single row, filled from the one-item entry controls. The grid's
            ' rows travel separately, as the XML strings in TBLCONTROL.
            dsFlds.Tables.Add("LON_tJLDetl")

            Dr = dsFlds.Tables("LON_tJLDetl").NewRow
            dsFlds.Tables("LON_tJLDetl").Rows.Add(Dr)

            With dsFlds.Tables("LON_tJLDetl").Columns
                .Add("Coll_ID", Type.GetType("System.String"))
                .Add("SeqNo", Type.GetType("System.String"))
                .Add("JewelType", Type.GetType("System.String"))
                .Add("PartiOfJewels", Type.GetType("System.String"))
                ' NoOfItems, GrWt and IgnoreWt are Double and take NumericValue results. NetWt,
                ' JLValue and EligibleAmt are String and take label text as displayed.
                .Add("NoOfItems", Type.GetType("System.Double"))
                .Add("GrWt", Type.GetType("System.Double"))
                .Add("IgnoreWt", Type.GetType("System.Double"))
                .Add("NetWt", Type.GetType("System.String"))
                .Add("JLValue", Type.GetType("System.String"))
                .Add("EligibleAmt", Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("SAM_tAddDetl")

            Dr = dsFlds.Tables("SAM_tAddDetl").NewRow
            dsFlds.Tables("SAM_tAddDetl").Rows.Add(Dr)

            With dsFlds.Tables("SAM_tAddDetl").Columns
                .Add("Address", Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("LON_tAcctCharges")

            Dr = dsFlds.Tables("LON_tAcctCharges").NewRow
            dsFlds.Tables("LON_tAcctCharges").Rows.Add(Dr)

            With dsFlds.Tables("LON_tAcctCharges").Columns
                ' The whole checklist selection is held in this one ChargeId cell of the single
                ' row.
                .Add("ChargeId", Type.GetType("System.String"))
            End With

            'Control Table
            dsFlds.Tables.Add("TBLCONTROLDEF")

            Dr = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(Dr)

            With dsFlds.Tables("TBLCONTROLDEF").Columns
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
                .Add("DisableAll", Type.GetType("System.String"))
            End With

            'Task Table
            dsFlds.Tables.Add("TBLOMTASK")

            ' None of TBLOMTASK's columns is written from a control. The table only has its row
            ' ensured and is then passed, as part of dsFlds, to ProcClearOMTaskDS.
            Dr = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(Dr)

            With dsFlds.Tables("TBLOMTASK").Columns
                .Add("CTLID", Type.GetType("System.String"))
                .Add("ENABLE", Type.GetType("System.String"))
                .Add("VISIBLE", Type.GetType("System.String"))
                .Add("READONLY", Type.GetType("System.String"))
                .Add("ROWHIDE", Type.GetType("System.String"))
                .Add("CLEARCTL", Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", Type.GetType("System.String"))
            End With

        Catch
            Throw
        End Try
    End Function

    ''--------------------------------

    'PURPOSE: It sets value from controls to entity variables
    'EXAMPLE: This Function is called during saving, deleting, authorizing, the record

    ''--------------------------------
    Public Function FnAssignToDataset()

        Try

            Dim DtxtRow As DataRow
            ' Tables are looked up by name. If FnInitDataset has not run, Tables(...) returns
            ' Nothing and this check throws. The guard only restores a row when the table exists
            ' but is empty; the same pattern repeats for every table below.
            If dsFlds.Tables("LON_tInstEnt").Rows.Count <= 0 Then
                DtxtRow = dsFlds.Tables("LON_tInstEnt").NewRow
                dsFlds.Tables("LON_tInstEnt").Rows.Add(DtxtRow)
            End If

            ' Only row 0 is written. Any further rows in the table are left as they were.
            With dsFlds.Tables("LON_tInstEnt").Rows(0)

                ' Each D-prefixed column is filled from its own D-prefixed control beside the
                ' plain one, so both values are carried side by side.
                .Item("DBrID") = DTXTBrID.Text
                .Item("BrID") = TXTBrID.Text
                .Item("DPrdID") = DLBLPrdID.Text
                .Item("PrdID") = LBLPrdID.Text
                .Item("DAcctID") = DTXTAcctID.Text
                .Item("AcctID") = TXTAcctID.Text
                .Item("AlterAcctID") = TXTAlterAcctID.Text
                .Item("BrID_FK") = HDNBrID_FK.Value
                .Item("PrdID_FK") = HDNPrdID_FK.Value
                .Item("CusID_FK") = HDNCusID_FK.Value
                .Item("OprBrID") = HDNOprBrID.Value
                .Item("TenureYears") = HDNTenureYears.Value
                .Item("Title") = HDNTitle.Value
                .Item("Initial") = HDNInitial.Value
                .Item("MemFName") = HDNMemFName.Value
                .Item("MemMName") = HDNMemMName.Value
                .Item("TotNoOfJLItems") = HDNTotNoOfJLItems.Value
                .Item("AppliedAmt") = HDNAppliedAmt.Value
                .Item("ValueDt") = HDNValueDt.Value
                .Item("ProcessingDt") = HDNProcessingDt.Value
                .Item("DCusBrID") = DTXTCusBrID.Text
                .Item("CusBrID") = TXTCusBrID.Text
                .Item("DCusID") = DTXTCusID.Text
                .Item("CusID") = TXTCusID.Text
                .Item("MemLName") = LBLMemLName.Text
                .Item("AcctLevelAdd") = FnRtnBlnValue(CHKAcctLevelAdd)
                .Item("JLOptionChg") = CBOJLOptionChg.SelectedItem.Value
                ' NumericValue results go into Double columns and must be convertible. The label
                ' totals that follow go into String columns as displayed text.
                .Item("TotGrWt") = TTNTotGrWt.NumericValue
                .Item("TotIgnoreWt") = TTNTotIgnoreWt.NumericValue
                .Item("TotNetWt") = LBLTotNetWt.Text
                .Item("TotJLValue") = LBLTotJLValue.Text
                .Item("TotEligibleAmt") = LBLTotEligibleAmt.Text
                .Item("PurpofLn") = TXTPurpofLn.Text
                .Item("DSectorCode") = DTXTSectorCode.Text
                .Item("SectorCode") = TXTSectorCode.Text
                .Item("SanctionAmt") = TTCSanctionAmt.NumericValue
                .Item("LnAmt") = TTCLnAmt.NumericValue
                .Item("SanctionDt") = TTDSanctionDt.Text
                .Item("OpeningDt") = TTDOpeningDt.Text
                .Item("TenureMonths") = TTNTenureMonths.NumericValue
                .Item("TenureDays") = HDNTenureDays.Value
                .Item("ExpiryDt") = LBLExpiryDt.Text
                .Item("CyID") = CBOCyID.SelectedItem.Value
                .Item("SplRateID") = CBOSplRateID.SelectedItem.Value
                .Item("IntVariance") = CBOIntVariance.SelectedItem.Value
                .Item("IntVarRate") = TTNIntVarRate.NumericValue
                ' Remarks are stored after objEncoder.Encode, so dsFlds and anything built from it
                ' hold the encoded text, not what was typed; PartiOfJewels below is handled the
                ' same way.
                .Item("Remarks") = objEncoder.Encode(MULRemarks.Text)

            End With

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                DtxtRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(DtxtRow)
            End If

            With dsFlds.Tables("TBLCONTROL").Rows(0)

                .Item("NewAccountID") = TXTNewAccountID.Text
                .Item("DefaulterList") = LBLDefaulterList.Text
                .Item("AddressHdn") = HDNAddressHdn.Value
                .Item("AcctCharge") = HDNAcctCharge.Value
                .Item("IntParam") = HDNIntParam.Value
                .Item("BusnsDate") = HDNBusnsDate.Value
                .Item("ROI") = HDNROI.Value
                .Item("IntVarTmp") = HDNIntVarTmp.Value
                .Item("IntVarTemp") = HDNIntVarTemp.Value
                .Item("MnuID") = HDNMnuID.Value
                .Item("ScrMVal") = HDNScrMVal.Value
                .Item("AddressRdOnly") = HDNAddressRdOnly.Value
                ' The grid contributes four values: its rows and totals as XML strings, its
                ' deleted rows, and its record count into the Int32 column.
                .Item("JLDetlGrid_GrdXml") = GRDJLDetlGrid.GetGridXml
                .Item("JLDetlGrid_TotXml") = GRDJLDetlGrid.GetTotXml
                .Item("JLDetlGrid_DelRows") = GRDJLDetlGrid.GetDelRows
                .Item("JLDetlGrid_GridRecCnt") = GRDJLDetlGrid.GetRecCnt
                .Item("AppraiserFee") = LBLAppraiserFee.Text

            End With

            If dsFlds.Tables("LON_tJLRate").Rows.Count <= 0 Then
                DtxtRow = dsFlds.Tables("LON_tJLRate").NewRow
                dsFlds.Tables("LON_tJLRate").Rows.Add(DtxtRow)
            End If

            With dsFlds.Tables("LON_tJLRate").Rows(0)
                .Item("JLMrktRate") = HDNJLMrktRate.Value
                .Item("IgnorePer") = HDNIgnorePer.Value
            End With

            If dsFlds.Tables("CUS_tCusMst").Rows.Count <= 0 Then
                DtxtRow = dsFlds.Tables("CUS_tCusMst").NewRow
                dsFlds.Tables("CUS_tCusMst").Rows.Add(DtxtRow)
            End If

            With dsFlds.Tables("CUS_tCusMst").Rows(0)

                .Item("MemFatHusFName") = HDNMemFatHusFName.Value
                .Item("MemFatHusMName") = HDNMemFatHusMName.Value
                .Item("MemId") = LBLMemId.Text
                .Item("SurType") = LBLSurType.Text
                .Item("MemFatHusLName") = LBLMemFatHusLName.Text
                .Item("WhetherRepatriate") = FnRtnBlnValue(CHKWhetherRepatriate)

            End With

            If dsFlds.Tables("LON_tJLDetl").Rows.Count <= 0 Then
                DtxtRow = dsFlds.Tables("LON_tJLDetl").NewRow
                dsFlds.Tables("LON_tJLDetl").Rows.Add(DtxtRow)
            End If

            ' Only the current single-item entry is written here, overwriting row 0 each time.
            With dsFlds.Tables("LON_tJLDetl").Rows(0)
                .Item("Coll_ID") = HDNColl_ID.Value
                .Item("SeqNo") = HDNSeqNo.Value
                .Item("JewelType") = CBOJewelType.SelectedItem.Value
                .Item("PartiOfJewels") = objEncoder.Encode(MULPartiOfJewels.Text)
                .Item("NoOfItems") = TTNNoOfItems.NumericValue
                .Item("GrWt") = TTNGrWt.NumericValue
                .Item("IgnoreWt") = TTNIgnoreWt.NumericValue
                .Item("NetWt") = LBLNetWt.Text
                .Item("JLValue") = LBLJLValue.Text
                .Item("EligibleAmt") = LBLEligibleAmt.Text
            End With

            If dsFlds.Tables("SAM_tAddDetl").Rows.Count <= 0 Then
                DtxtRow = dsFlds.Tables("SAM_tAddDetl").NewRow
                dsFlds.Tables("SAM_tAddDetl").Rows.Add(DtxtRow)
            End If

            With dsFlds.Tables("SAM_tAddDetl").Rows(0)

            End With

            If dsFlds.Tables("LON_tAcctCharges").Rows.Count <= 0 Then
                DtxtRow = dsFlds.Tables("LON_tAcctCharges").NewRow
                dsFlds.Tables("LON_tAcctCharges").Rows.Add(DtxtRow)
            End If

            With dsFlds.Tables("LON_tAcctCharges").Rows(0)
                ' FnGetFromChkLst reduces the checklist to the one value this cell holds.
                .Item("ChargeId") = FnGetFromChkLst(CKLChargeId)
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                DtxtRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(DtxtRow)
            End If

            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ' These columns are copied from hidden fields only. No other method here reads
                ' them back.
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value
                .Item("URL") = HDN_URL.Value
                .Item("DynTlBrChange") = HdnDynTlBrChange.Value
                .Item("DisableAll") = HDNDisableAll.Value
            End With

            ' update the Task details table
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                DtxtRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(DtxtRow)
            End If
            ' Runs last, after every other table has been refreshed from the controls, and
            ' receives the whole dataset rather than the TBLOMTASK table alone.
            ProcClearOMTaskDS(dsFlds)

        Catch
            Throw
        End Try

    End Function

#End Region

End Class
