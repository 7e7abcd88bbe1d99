' Copies the secured-loan entry screen's control values into an in-memory DataSet and sends it to
' a back-end object to save, fetch or delete records. FnInitDataset builds dsFlds as seven
' single-row tables, and FnAssignToDataset then writes the controls into row 0 of each table, so a
' dataset with those tables and columns must exist before any other method runs. Each save, fetch
' and delete method follows the same sequence: it refreshes dsFlds from the controls, stamps
' evDateTime and serializes ColnEntVar and dsFlds through objXmlMsg. It then calls objOMan, hands
' the second returned string back to objXmlMsg, returns the first and calls FnExecuteTask(False).
' ProcAsgnKeyFldValToSes separately stores the screen's key field values in session state.
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System
Imports TaskForceBS.Functions
Imports System.Web.Services
Imports System.Web.HttpServerUtility
Imports System.Math
Imports System.Convert
Imports TTDateWeb
Imports TTDataAccess
Imports TTText
Imports TTAsyncWeb
Imports TTFileUpload
Imports WELNONOFRW
Imports OM_LOANS
Imports DAL_LOANS
Partial Class UL_SecuredLoan_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Saves the current form by sending the serialized dataset to objOMan.FnSetToDB, and returns
    ''' element 0 of the string array it gets back. Unlike the fetch and delete methods, it is
    ''' declared As Object, although the value it returns is a string element.
    ''' </summary>
    Public Function FnSaveValues() As Object
        Try
            FnAssignToDataset()
            ' Now is read once so the date part and the time part below come from the same
            ' instant; reading it twice could straddle midnight and pair one day's date with the
            ' next day's time.
            Dim dtNow As DateTime = Now
            ' Builds the stamp as the date formatted with Global_asax.DateFormat, two spaces, then
            ' TimeSpan text. For example, 14:05:09.1234567 past midnight gives the formatted date
            ' followed by "  14:05:09.1234567"; the fraction part is dropped when it is zero.
            Me.FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            ' The dataset is serialized only after FnAssignToDataset and the evDateTime stamp have
            ' run, so the request carries the current control values; blnAllowOverride is passed
            ' through unchanged.
            Dim FuncSaveValues As String() = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' Element 1 of the result goes back through objXmlMsg together with the same
            ' ColnEntVar and dsFlds, so the array must hold at least two elements; a shorter one
            ' raises IndexOutOfRangeException, which the Catch rethrows.
            objXmlMsg.FuncGetXMLString(FuncSaveValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            ' Element 0 is what the caller receives.
            FnSaveValues = FuncSaveValues(0)
            ' FnExecuteTask runs last, after the response has been passed to FuncGetXMLString, so
            ' it sees whatever state that call leaves.
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Fetches through objOMan.FnFetchFrmDB, using the same sequence as FnSaveValues: copy the
    ''' controls, stamp the time, serialize, call the back end, pass element 1 to objXmlMsg, return
    ''' element 0.
    ''' </summary>
    Public Function FnRetValues() As String
        Try
            ' The current control values, including the key fields, are copied first, so the fetch
            ' request is built from what is on screen now.
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            Me.FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            Dim FuncFetchValues As String() = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(FuncFetchValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = FuncFetchValues(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Its body matches FnRetValues call for call. Any difference in its result can only come from
    ''' state set before the call, such as the contents of dsFlds or ColnEntVar.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            Me.FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            ' Element 1 of the fetch result is passed to objXmlMsg before element 0 is returned,
            ' as in the other methods.
            Dim FuncFetchValues As String() = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(FuncFetchValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = FuncFetchValues(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Another fetch with a body identical to FnRetValues; it returns element 0 of the FnFetchFrmDB
    ''' result after element 1 has been passed to objXmlMsg.
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            Me.FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            ' Reads elements 1 and 0 of the result, so the returned array needs at least two
            ' entries.
            Dim FuncFetchValues As String() = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(FuncFetchValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = FuncFetchValues(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Another fetch identical to FnRetValues in its calls and order; only its name differs.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            Me.FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            ' As in the other fetches, the serialized request reflects the controls as they stand
            ' at the time of the call.
            Dim FuncFetchValues As String() = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(FuncFetchValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = FuncFetchValues(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Deletes through objOMan.FnDeleteFrmDB. The whole form is still copied and serialized first,
    ''' so the request carries every control value, not only the key fields.
    ''' </summary>
    Public Function FnDeleteValues() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            Me.FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            ' The delete result is handled like the others: element 1 goes to objXmlMsg and
            ' element 0 is returned.
            Dim FuncDeleteValues As String() = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(FuncDeleteValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = FuncDeleteValues(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Records the screen's key values in session state under the screen ID followed by "CALLED".
    ''' The function assigns no return value, so it returns Nothing.
    ''' </summary>
    Public Function ProcAsgnKeyFldValToSes()
        Try
            Dim StrScrId As String
            'Step 1 : Set the Form Key Field value
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            ' Plain assignment here starts a new value, discarding any earlier entry under this
            ' key before the appends below.
            Session(StrScrId & "CALLED") = StrScrId & StrSeperator
            ' A literal "E" is the second field.
            Session(StrScrId & "CALLED") += "E" & StrSeperator
            ' The third field is copied from the session entry whose key is the screen ID followed
            ' by "PrntTlBarAXN".
            Session(StrScrId & "CALLED") += Session(StrScrId & "PrntTlBarAXN") + StrSeperator
            Session(StrScrId & "CALLED") += Me.TXTBrID.Text & StrSeperator
            Session(StrScrId & "CALLED") += LBLPrdID.Text & StrSeperator
            ' The result holds six fields joined by five separators with none at the end. For
            ' screen ID S, toolbar value T, branch B, product P and account A, it reads S, E, T,
            ' B, P, A with StrSeperator between each pair.
            Session(StrScrId & "CALLED") += Me.TXTAcctID.Text

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Creates dsFlds as a DataSet named "DETAIL" with seven tables, each holding exactly one row.
    ''' FnAssignToDataset relies on these table and column names, and a missing table or column
    ''' makes its writes throw.
    ''' </summary>
    Public Function FnInitDataset()
        Try

            Dim DRow As DataRow
            Dim DCol As DataColumnCollection
            ' Replaces any existing dsFlds, so values already copied or fetched into the old
            ' dataset are discarded.
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"
            dsFlds.Tables.Add("LON_tInstEnt")
            ' The row is added before its columns are defined; each column added afterwards gives
            ' that existing row its default of DBNull.
            DRow = dsFlds.Tables("LON_tInstEnt").NewRow
            dsFlds.Tables("LON_tInstEnt").Rows.Add(DRow)
            DCol = dsFlds.Tables("LON_tInstEnt").Columns
            With DCol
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
                .Add("ProcessingDt", Type.GetType("System.String"))
                .Add("DCusBrID", Type.GetType("System.String"))
                .Add("CusBrID", Type.GetType("System.String"))
                .Add("DCusID", Type.GetType("System.String"))
                .Add("CusID", Type.GetType("System.String"))
                .Add("MemLName", Type.GetType("System.String"))
                .Add("AcctLevelAdd", Type.GetType("System.String"))
                .Add("PurpofLn", Type.GetType("System.String"))
                .Add("DAppRegNo", Type.GetType("System.String"))
                .Add("AppRegNo", Type.GetType("System.String"))
                .Add("DSectorCode", Type.GetType("System.String"))
                .Add("SectorCode", Type.GetType("System.String"))
                ' These amount columns are typed Double, so values written to them must convert to
                ' Double or the DataRow assignment throws.
                .Add("AppliedAmt", Type.GetType("System.Double"))
                .Add("TotEligibleAmt", Type.GetType("System.Double"))
                .Add("SanctionAmt", Type.GetType("System.Double"))
                .Add("LnAmt", Type.GetType("System.Double"))
                .Add("SanctionDt", Type.GetType("System.String"))
                .Add("OpeningDt", Type.GetType("System.String"))
                ' Tenure months and days are Double, while TenureYears above is a String filled
                ' from a hidden field.
                .Add("TenureMonths", Type.GetType("System.Double"))
                .Add("TenureDays", Type.GetType("System.Double"))
                .Add("ExpiryDt", Type.GetType("System.String"))
                .Add("ValueDt", Type.GetType("System.String"))
                .Add("DEmpDgnCd", Type.GetType("System.String"))
                .Add("EmpDgnCd", Type.GetType("System.String"))
                .Add("DSanctionBy", Type.GetType("System.String"))
                .Add("SanctionBy", Type.GetType("System.String"))
                .Add("SanctnAuth", Type.GetType("System.String"))
                .Add("LSONO", Type.GetType("System.String"))
                .Add("CyID", Type.GetType("System.String"))
                .Add("SplRateID", Type.GetType("System.String"))
                .Add("IntVariance", Type.GetType("System.String"))
                .Add("IntVarRate", Type.GetType("System.Double"))
                .Add("MoratoriumMonth", Type.GetType("System.Double"))
                .Add("BalanceDays", Type.GetType("System.Double"))
                .Add("RepayStDt", Type.GetType("System.String"))
                .Add("Remarks", Type.GetType("System.String"))
                .Add("ttsfplintamt", Type.GetType("System.String"))
                .Add("TTSFSFDDT", Type.GetType("System.String"))
                .Add("CBOFSARFAESIINITD", Type.GetType("System.String"))
                .Add("TTDAOFNOTICEISSEDT", Type.GetType("System.String"))
                .Add("TTDAOFPOSSIONDT", Type.GetType("System.String"))
                .Add("TTDAOFSALEDT", Type.GetType("System.String"))
                .Add("ttsfVALOFPROPERTY", Type.GetType("System.String"))
                .Add("CBOFMULFINANCE", Type.GetType("System.String"))
                .Add("CBOFRAUD", Type.GetType("System.String"))
            End With
            ' TBLCONTROL holds page and calculation support values, mostly taken from hidden
            ' fields and labels, in one row.
            dsFlds.Tables.Add("TBLCONTROL")
            DRow = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(DRow)
            DCol = dsFlds.Tables("TBLCONTROL").Columns
            With DCol
                .Add("DefaulterList", Type.GetType("System.String"))
                .Add("AddressHdn", Type.GetType("System.String"))
                .Add("AcctCharge", Type.GetType("System.String"))
                .Add("HdnRepaySch", Type.GetType("System.String"))
                .Add("IntParam", Type.GetType("System.String"))
                .Add("BusnsDate", Type.GetType("System.String"))
                .Add("ROI", Type.GetType("System.String"))
                .Add("IntVarTmp", Type.GetType("System.String"))
                .Add("IntVarTemp", Type.GetType("System.String"))
                .Add("RepayTemp", Type.GetType("System.String"))
                .Add("MnuID", Type.GetType("System.String"))
                .Add("ScrMVal", Type.GetType("System.String"))
                .Add("AddressRdOnly", Type.GetType("System.String"))
                .Add("GroupID", Type.GetType("System.String"))
                ' InterestParameter, InterestRate, RepaymentCalc and RepaymentSch are not written
                ' by FnAssignToDataset. They keep DBNull from here unless something else sets
                ' them.
                .Add("InterestParameter", Type.GetType("System.String"))
                .Add("InterestRate", Type.GetType("System.String"))
                .Add("RepaymentCalc", Type.GetType("System.String"))
                .Add("InstallmentAmount", Type.GetType("System.String"))
                .Add("FirstMonInst", Type.GetType("System.String"))
                .Add("RestMonthInst", Type.GetType("System.String"))
                .Add("RepaymentSch", Type.GetType("System.String"))
                .Add("DODeedDt", Type.GetType("System.String"))
                .Add("DOCDt", Type.GetType("System.String"))
                .Add("DOMDt", Type.GetType("System.String"))
                .Add("EcumFrmDt", Type.GetType("System.String"))
                .Add("EcumToDt", Type.GetType("System.String"))
                .Add("FurEcumFrmDt", Type.GetType("System.String"))
                .Add("FurEcumToDt", Type.GetType("System.String"))
                .Add("Pincode", Type.GetType("System.String"))
                .Add("DocType", Type.GetType("System.String"))
                .Add("SubReg", Type.GetType("System.String"))
                .Add("DocNum", Type.GetType("System.String"))
                .Add("MortBy", Type.GetType("System.String"))
                .Add("District", Type.GetType("System.String"))
                .Add("Taluka", Type.GetType("System.String"))
                .Add("SecId", Type.GetType("System.String"))
                .Add("PropId", Type.GetType("System.String"))
                .Add("SecVal", Type.GetType("System.String"))
            End With
            ' CUS_tCusMst holds customer details that FnAssignToDataset fills from hidden fields,
            ' labels and a checkbox.
            dsFlds.Tables.Add("CUS_tCusMst")
            DRow = dsFlds.Tables("CUS_tCusMst").NewRow
            dsFlds.Tables("CUS_tCusMst").Rows.Add(DRow)
            DCol = dsFlds.Tables("CUS_tCusMst").Columns
            With DCol
                .Add("MemFatHusFName", Type.GetType("System.String"))
                .Add("MemFatHusMName", Type.GetType("System.String"))
                .Add("MemId", Type.GetType("System.String"))
                .Add("SurType", Type.GetType("System.String"))
                .Add("MemFatHusLName", Type.GetType("System.String"))
                .Add("DOB", Type.GetType("System.String"))
                .Add("WhetherRepatriate", Type.GetType("System.String"))
            End With
            ' SAM_tAddDetl has a single ADDRESS column.
            dsFlds.Tables.Add("SAM_tAddDetl")
            DRow = dsFlds.Tables("SAM_tAddDetl").NewRow
            dsFlds.Tables("SAM_tAddDetl").Rows.Add(DRow)
            DCol = dsFlds.Tables("SAM_tAddDetl").Columns
            With DCol
                .Add("ADDRESS", Type.GetType("System.String"))
            End With
            ' ChargeId holds the single value that FnGetFromChkLst builds from the charge check
            ' list.
            dsFlds.Tables.Add("LON_tAcctCharges")
            DRow = dsFlds.Tables("LON_tAcctCharges").NewRow
            dsFlds.Tables("LON_tAcctCharges").Rows.Add(DRow)
            DCol = dsFlds.Tables("LON_tAcctCharges").Columns
            With DCol
                .Add("ChargeId", Type.GetType("System.String"))
            End With
            ' TBLCONTROLDEF receives four hidden-field values in FnAssignToDataset.
            dsFlds.Tables.Add("TBLCONTROLDEF")
            DRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(DRow)
            DCol = dsFlds.Tables("TBLCONTROLDEF").Columns
            With DCol
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
                .Add("DisableAll", Type.GetType("System.String"))
            End With
            ' TBLOMTASK's columns are not written by FnAssignToDataset; it only makes sure the row
            ' exists and then passes the dataset to ProcClearOMTaskDS.
            dsFlds.Tables.Add("TBLOMTASK")
            DRow = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(DRow)
            DCol = dsFlds.Tables("TBLOMTASK").Columns
            With DCol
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
    ''' <summary>
    ''' Copies every bound control into row 0 of its table in dsFlds. It expects the tables and
    ''' columns built by FnInitDataset, and only row 0 of each table is ever written.
    ''' </summary>
    Public Function FnAssignToDataset()
        Try
            ' These row variables are used only when a table has no rows, to add the row that the
            ' following With block writes to.
            Dim dRowFlds_DETAIL_LON_tInstEnt, dRowFlds_DETAIL_TBLCONTROL, dRowFlds_DETAIL_CUS_tCusMst, dRowFlds_DETAIL_SAM_tAddDetl As DataRow
            Dim dRowFlds_DETAIL_LON_tAcctCharges, dRowFlds_DETAIL_TBLCONTROLDEF, dRowFlds_DETAIL_TBLOMTASK As DataRow
            ' Adds a row only when the table is empty, so row 0 always exists before it is indexed
            ' and repeated calls overwrite that row rather than adding more.
            If dsFlds.Tables("LON_tInstEnt").Rows.Count <= 0 Then
                dRowFlds_DETAIL_LON_tInstEnt = dsFlds.Tables("LON_tInstEnt").NewRow
                dsFlds.Tables("LON_tInstEnt").Rows.Add(dRowFlds_DETAIL_LON_tInstEnt)
            End If
            ' Any rows after row 0 are left untouched.
            With dsFlds.Tables("LON_tInstEnt").Rows(0)
                .Item("DBrID") = Me.DTXTBrID.Text
                .Item("BrID") = Me.TXTBrID.Text
                .Item("DPrdID") = Me.DLBLPrdID.Text
                .Item("PrdID") = LBLPrdID.Text
                .Item("DAcctID") = Me.DTXTAcctID.Text
                .Item("AcctID") = Me.TXTAcctID.Text
                .Item("AlterAcctID") = Me.TXTAlterAcctID.Text
                .Item("BrID_FK") = Me.HDNBrID_FK.Value
                .Item("PrdID_FK") = Me.HDNPrdID_FK.Value
                .Item("CusID_FK") = Me.HDNCusID_FK.Value
                .Item("OprBrID") = Me.HDNOprBrID.Value
                .Item("TenureYears") = Me.HDNTenureYears.Value
                .Item("Title") = Me.HDNTitle.Value
                .Item("Initial") = Me.HDNInitial.Value
                .Item("MemFName") = Me.HDNMemFName.Value
                .Item("MemMName") = Me.HDNMemMName.Value
                .Item("ProcessingDt") = Me.HDNProcessingDt.Value
                .Item("DCusBrID") = Me.DTXTCusBrID.Text
                .Item("CusBrID") = Me.TXTCusBrID.Text
                .Item("DCusID") = Me.DTXTCusID.Text
                .Item("CusID") = Me.TXTCusID.Text
                .Item("MemLName") = LBLMemLName.Text
                ' Checkbox state is stored through FnRtnBlnValue rather than as the raw Checked
                ' property.
                .Item("AcctLevelAdd") = Me.FnRtnBlnValue(CHKAcctLevelAdd)
                .Item("PurpofLn") = Me.TXTPurpofLn.Text
                .Item("DAppRegNo") = Me.DTXTAppRegNo.Text
                .Item("AppRegNo") = Me.TXTAppRegNo.Text
                .Item("DSectorCode") = Me.DTXTSectorCode.Text
                .Item("SectorCode") = Me.TXTSectorCode.Text
                ' NumericValue from these controls goes into Double columns, so each value must
                ' convert to Double.
                .Item("AppliedAmt") = TTCAppliedAmt.NumericValue
                .Item("TotEligibleAmt") = TTCTotEligibleAmt.NumericValue
                .Item("SanctionAmt") = TTCSanctionAmt.NumericValue
                .Item("LnAmt") = TTCLnAmt.NumericValue
                .Item("SanctionDt") = Me.TTDSanctionDt.Text
                .Item("OpeningDt") = Me.TTDOpeningDt.Text
                .Item("TenureMonths") = TTNTenureMonths.NumericValue
                .Item("TenureDays") = TTNTenureDays.NumericValue
                .Item("ExpiryDt") = LBLExpiryDt.Text
                .Item("ValueDt") = Me.TTDValueDt.Text
                .Item("DEmpDgnCd") = Me.DTXTEmpDgnCd.Text
                .Item("EmpDgnCd") = Me.TXTEmpDgnCd.Text
                .Item("DSanctionBy") = Me.DTXTSanctionBy.Text
                .Item("SanctionBy") = Me.TXTSanctionBy.Text
                ' Each drop-down must have a selected item; if SelectedItem is Nothing, reading
                ' its Value throws NullReferenceException, which the Catch rethrows.
                .Item("SanctnAuth") = Me.CBOSanctnAuth.SelectedItem.Value.ToString
                .Item("LSONO") = Me.TXTLSONO.Text
                .Item("CyID") = Me.CBOCyID.SelectedItem.Value.ToString
                .Item("SplRateID") = Me.CBOSplRateID.SelectedItem.Value.ToString
                .Item("IntVariance") = Me.CBOIntVariance.SelectedItem.Value.ToString
                .Item("IntVarRate") = TTNIntVarRate.NumericValue
                .Item("MoratoriumMonth") = TTNMoratoriumMonth.NumericValue
                .Item("BalanceDays") = TTNBalanceDays.NumericValue
                .Item("RepayStDt") = Me.TTDRepayStDt.Text
                ' Remarks are stored after passing through objEncoder.Encode, not as the raw text
                ' typed in.
                .Item("Remarks") = objEncoder.Encode(MULRemarks.Text)
                .Item("ttsfplintamt") = Me.ttsfplintamt.Text
                .Item("TTSFSFDDT") = Me.TTSFSFDDT.Text
                .Item("CBOFSARFAESIINITD") = Me.CBOFSARFAESIINITD.SelectedItem.Value.ToString
                .Item("TTDAOFNOTICEISSEDT") = Me.TTDAOFNOTICEISSEDT.Text
                .Item("TTDAOFPOSSIONDT") = Me.TTDAOFPOSSIONDT.Text
                .Item("TTDAOFSALEDT") = Me.TTDAOFSALEDT.Text
                .Item("ttsfVALOFPROPERTY") = Me.ttsfVALOFPROPERTY.Text
                .Item("CBOFMULFINANCE") = Me.CBOFMULFINANCE.SelectedItem.Value.ToString
                .Item("CBOFRAUD") = Me.CBOFRAUD.SelectedItem.Value.ToString
            End With
            ' TBLCONTROL gets the same guard, ensuring a row exists before values are written to
            ' row 0.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dRowFlds_DETAIL_TBLCONTROL = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(dRowFlds_DETAIL_TBLCONTROL)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("DefaulterList") = Me.LBLDefaulterList.Text
                .Item("AddressHdn") = Me.HDNAddressHdn.Value
                .Item("AcctCharge") = Me.HDNAcctCharge.Value
                .Item("HdnRepaySch") = Me.HDNHdnRepaySch.Value
                .Item("IntParam") = Me.HDNIntParam.Value
                .Item("BusnsDate") = Me.HDNBusnsDate.Value
                .Item("ROI") = Me.HDNROI.Value
                .Item("IntVarTmp") = Me.HDNIntVarTmp.Value
                .Item("IntVarTemp") = Me.HDNIntVarTemp.Value
                .Item("RepayTemp") = Me.HDNRepayTemp.Value
                .Item("MnuID") = Me.HDNMnuID.Value
                .Item("ScrMVal") = Me.HDNScrMVal.Value
                .Item("AddressRdOnly") = Me.HDNAddressRdOnly.Value
                .Item("GroupID") = Me.HDNGroupID.Value
                ' The installment figures are copied from label text, not from input controls.
                .Item("InstallmentAmount") = Me.LBLInstallmentAmount.Text
                .Item("FirstMonInst") = Me.LBLFirstMonInst.Text
                .Item("RestMonthInst") = Me.LBLRestMonthInst.Text
                .Item("DODeedDt") = Me.TTDDODeedDt.Text
                .Item("DOCDt") = Me.TTDDOCDt.Text
                .Item("DOMDt") = Me.TTDDOMDt.Text
                .Item("EcumFrmDt") = Me.TTDEcumFrmDt.Text
                .Item("EcumToDt") = Me.TTDEcumToDt.Text
                .Item("FurEcumFrmDt") = Me.TTDFurEcumFrmDt.Text
                .Item("FurEcumToDt") = Me.TTDFurEcumToDt.Text
                .Item("Pincode") = Me.TXTPincode.Text
                .Item("DocType") = Me.TXTDocType.Text
                .Item("SubReg") = Me.TXTSubReg.Text
                ' DocNum is a String column, so the numeric value from TTNDocNum is stored as
                ' text.
                .Item("DocNum") = TTNDocNum.NumericValue
                ' CBOMortBy also needs a selected item, or reading its value throws.
                .Item("MortBy") = Me.CBOMortBy.SelectedItem.Value.ToString
                .Item("District") = Me.TXTDistrict.Text
                .Item("Taluka") = Me.TXTTaluka.Text
                .Item("SecId") = Me.TXTSecId.Text
                .Item("PropId") = Me.TXTPropId.Text
                .Item("SecVal") = Me.TXTSecVal.Text
            End With
            ' The customer row is ensured in the same way before the hidden-field and label values
            ' are written.
            If dsFlds.Tables("CUS_tCusMst").Rows.Count <= 0 Then
                dRowFlds_DETAIL_CUS_tCusMst = dsFlds.Tables("CUS_tCusMst").NewRow
                dsFlds.Tables("CUS_tCusMst").Rows.Add(dRowFlds_DETAIL_CUS_tCusMst)
            End If
            With dsFlds.Tables("CUS_tCusMst").Rows(0)
                .Item("MemFatHusFName") = Me.HDNMemFatHusFName.Value
                .Item("MemFatHusMName") = Me.HDNMemFatHusMName.Value
                .Item("MemId") = Me.LBLMemId.Text
                .Item("SurType") = LBLSurType.Text
                .Item("MemFatHusLName") = Me.LBLMemFatHusLName.Text
                .Item("DOB") = Me.LBLDOB.Text
                .Item("WhetherRepatriate") = Me.FnRtnBlnValue(CHKWhetherRepatriate)
            End With
            ' For SAM_tAddDetl, only the existence of row 0 is ensured; no control value is copied
            ' into its ADDRESS column here.
            If dsFlds.Tables("SAM_tAddDetl").Rows.Count <= 0 Then
                dRowFlds_DETAIL_SAM_tAddDetl = dsFlds.Tables("SAM_tAddDetl").NewRow
                dsFlds.Tables("SAM_tAddDetl").Rows.Add(dRowFlds_DETAIL_SAM_tAddDetl)
            End If
            With dsFlds.Tables("SAM_tAddDetl").Rows(0)
            End With
            If dsFlds.Tables("LON_tAcctCharges").Rows.Count <= 0 Then
                dRowFlds_DETAIL_LON_tAcctCharges = dsFlds.Tables("LON_tAcctCharges").NewRow
                dsFlds.Tables("LON_tAcctCharges").Rows.Add(dRowFlds_DETAIL_LON_tAcctCharges)
            End If
            With dsFlds.Tables("LON_tAcctCharges").Rows(0)
                ' The checked items of CKLChargeId reach the dataset as the single value
                ' FnGetFromChkLst returns.
                .Item("ChargeId") = FnGetFromChkLst(CKLChargeId)
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                dRowFlds_DETAIL_TBLCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dRowFlds_DETAIL_TBLCONTROLDEF)
            End If
            ' The page-definition hidden fields are copied as their raw string values.
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = Me.HDN_HDU_PK_ID.Value
                .Item("URL") = Me.HDN_URL.Value
                .Item("DynTlBrChange") = Me.HdnDynTlBrChange.Value
                .Item("DisableAll") = Me.HDNDisableAll.Value
            End With
            ' This guard runs before ProcClearOMTaskDS, so that call receives a TBLOMTASK that has
            ' a row 0.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                dRowFlds_DETAIL_TBLOMTASK = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(dRowFlds_DETAIL_TBLOMTASK)
            End If
            ProcClearOMTaskDS(dsFlds)

        Catch
            Throw
        End Try
    End Function
End Class
