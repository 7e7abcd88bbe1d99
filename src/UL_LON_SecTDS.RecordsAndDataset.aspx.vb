' The page copies the values of its controls into an in-memory DataSet and sends that DataSet, as
' an XML string built by objXmlMsg, to objOMan to save, fetch or delete. It then parses the reply
' XML back into the same DataSet. FnInitDataset builds the DataSet's shape, and FnAssignToDataset
' fills row 0 of each table from the controls. Each of the six database functions runs in the same
' order: assign, stamp evDateTime, call objOMan, parse the reply, return element 0 of arrParam,
' and then call FnExecuteTask. dsFlds must already hold all seven tables before any of them runs.
' ProcAsgnKeyFldValToSes separately writes the key field values into session state.
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports TTUtils
Imports System.Math
Imports Componend
Imports BuisnessLayer.InterestCalculator
Imports System.Web.Script.Services
Imports System.Web.Script.Serialization
Imports ClosedXML.Excel
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports WELNONO.Global_asax

Partial Class UL_LON_SecTDS
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Holds the reply of the most recent objOMan call and is overwritten by each database
    ''' function. Element 0 becomes that function's return value, and element 1 is the XML string
    ''' parsed back into dsFlds.
    ''' </summary>
    Dim arrParam() As String

    ''' <summary>
    ''' Saves through FnSetToDB. It declares no return type, so it returns Object holding
    ''' arrParam(0). Every other step matches the fetch and delete functions below.
    ''' </summary>
    Public Function FnSaveValues()
        ' The Catch only rethrows, so the caller receives the original exception. No partial
        ' result is returned, and FnExecuteTask is skipped if an earlier step fails.
        Try
            ' Refreshing dsFlds first means the XML sent below reflects what the controls show
            ' now, not values left over from the previous reply.
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            ' The stamp is the formatted date, two spaces, then TimeSpan.ToString of the time of
            ' day. For example, 14:05:09.25 appends "14:05:09.2500000" after the date text.
            FnChangeColValues("evDateTime", Format(dtNow.Date, DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            ' The dataset is serialized with ColnEntVar into one XML string. The reply array
            ' replaces arrParam completely.
            arrParam = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, strErrMsg))
            ' Loads the reply XML from element 1 back into dsFlds, so values the server changed or
            ' added are present in the dataset after the call.
            objXmlMsg.FuncGetXMLString(arrParam(1), ColnEntVar, dsFlds, StrRtnErrMsg, strDetXmlSchema)
            ' The result is taken before FnExecuteTask runs. Only an exception from that call
            ' would keep the caller from getting it.
            FnSaveValues = arrParam(0)
            'Task Flds
            FnExecuteTask(False)
            'End of Task Flds
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Fetches through FnFetchFrmDB and returns arrParam(0) as a String. FnGetUnauthorised,
    ''' FnGetHistoryValues and FnGetDraftValues have the same body.
    ''' </summary>
    Public Function FnRetValues() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            arrParam = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, strErrMsg))
            objXmlMsg.FuncGetXMLString(arrParam(1), ColnEntVar, dsFlds, StrRtnErrMsg, strDetXmlSchema)
            FnRetValues = arrParam(0)
            'Task Flds
            FnExecuteTask(False)
            'End of Task Flds
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The body matches FnRetValues word for word. Any difference in what comes back must come from
    ''' values already in dsFlds or from state outside this method.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            ' Because FnAssignToDataset ran just before, the timestamp overwrites whatever
            ' evDateTime value the dataset held.
            FnChangeColValues("evDateTime", Format(dtNow.Date, DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            arrParam = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, strErrMsg))
            objXmlMsg.FuncGetXMLString(arrParam(1), ColnEntVar, dsFlds, StrRtnErrMsg, strDetXmlSchema)
            FnGetUnauthorised = arrParam(0)
            'Task Flds
            FnExecuteTask(False)
            'End of Task Flds
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Same sequence as FnRetValues, using FnFetchFrmDB. The returned string is arrParam(0) from
    ''' that fetch.
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            ' The request XML is rebuilt from the controls on every call, so the fetch keys are
            ' whatever the key fields show at that moment.
            arrParam = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, strErrMsg))
            objXmlMsg.FuncGetXMLString(arrParam(1), ColnEntVar, dsFlds, StrRtnErrMsg, strDetXmlSchema)
            FnGetHistoryValues = arrParam(0)
            'Task Flds
            FnExecuteTask(False)
            'End of Task Flds
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same sequence as FnRetValues, using FnFetchFrmDB. The reply is merged into dsFlds before
    ''' FnExecuteTask runs.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            arrParam = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, strErrMsg))
            objXmlMsg.FuncGetXMLString(arrParam(1), ColnEntVar, dsFlds, StrRtnErrMsg, strDetXmlSchema)
            FnGetDraftValues = arrParam(0)
            'Task Flds
            FnExecuteTask(False)
            'End of Task Flds
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Deletes through FnDeleteFrmDB. The reply XML is still parsed back into dsFlds, and
    ''' FnExecuteTask still runs afterwards, as in the save and fetch functions.
    ''' </summary>
    Public Function FnDeleteValues() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            ' The delete request carries the same full set of fields as a save. It is not limited
            ' to the key columns.
            arrParam = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, strErrMsg))
            objXmlMsg.FuncGetXMLString(arrParam(1), ColnEntVar, dsFlds, StrRtnErrMsg, strDetXmlSchema)
            FnDeleteValues = arrParam(0)
            'Task Flds
            FnExecuteTask(False)
            'End of Task Flds
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Builds one delimited string under the session key of the screen id followed by "CALLED". The
    ''' fields are, in order: the screen id, the letter E, the parent toolbar action stored in
    ''' session, then branch, product and account. For example, screen S1, action A, branch 001,
    ''' product LN and account 42 give S1, E, A, 001, LN and 42, joined by strSeperator with no
    ''' separator after the account.
    ''' </summary>
    Public Function ProcAsgnKeyFldValToSes()
        Dim StrScrId As String
        Try
            ' The screen id comes from the page's hidden query-string value. It is both the
            ' session key prefix and the first field of the string.
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            ' Plain assignment, so any earlier CALLED value for this screen is replaced, not
            ' appended to.
            Session(StrScrId & "CALLED") = StrScrId & strSeperator
            'Assign Called MnuID
            Session(StrScrId & "CALLED") += "E" & strSeperator
            'Assign Called ParentToolBarAXN Value
            Session(StrScrId & "CALLED") += Session(StrScrId & "PrntTlBarAXN") + strSeperator
            ' Branch, product and account are read from the controls at call time, so they must
            ' already hold the current key values.
            Session(StrScrId & "CALLED") += TXTBrID.Text & strSeperator
            Session(StrScrId & "CALLED") += LBLPrdID.Text + strSeperator
            ' The account is the last field and has no trailing separator.
            Session(StrScrId & "CALLED") += TXTAcctid.Text
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Builds dsFlds as the DataSet named DETAIL with seven tables. Each table gets exactly one
    ''' row, and FnAssignToDataset and the XML helpers look tables and columns up by these exact
    ''' names. Calling this again replaces the previous dataset, along with any reply values loaded
    ''' into it.
    ''' </summary>
    Public Function FnInitDataset()
        Try
            dsFlds = New DataSet()
            dsFlds.DataSetName = "DETAIL"
            Dim drowNtry As DataRow
            Dim dColsNtry As DataColumnCollection
            dsFlds.Tables.Add("LON_tInstEnt")
            ' The row is added before the columns exist. Columns added afterwards still appear in
            ' that row, holding DBNull until something is assigned.
            drowNtry = dsFlds.Tables("LON_tInstEnt").NewRow()
            dsFlds.Tables("LON_tInstEnt").Rows.Add(drowNtry)
            dColsNtry = dsFlds.Tables("LON_tInstEnt").Columns
            With dColsNtry
                ' The D-prefixed columns, AlterAcctID and the _FK and OprBrID columns are declared
                ' here but never written by FnAssignToDataset. They get values only from reply
                ' XML.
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
                ' The amount, tenure-month, tenure-day, rate, moratorium and balance-day columns
                ' are typed Double. Every date column is a String and keeps the date text exactly
                ' as the controls display it.
                .Add("AppliedAmt", Type.GetType("System.Double"))
                .Add("TotEligibleAmt", Type.GetType("System.Double"))
                .Add("SanctionAmt", Type.GetType("System.Double"))
                .Add("LnAmt", Type.GetType("System.Double"))
                .Add("SanctionDt", Type.GetType("System.String"))
                .Add("OpeningDt", Type.GetType("System.String"))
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
                .Add("Landline", Type.GetType("System.String"))
                .Add("Mobile", Type.GetType("System.String"))
                .Add("Email", Type.GetType("System.String"))
                .Add("FAX", Type.GetType("System.String"))
                .Add("PAN", Type.GetType("System.String"))
            End With
            ' Releases the collection reference before it is reassigned to the next table's
            ' columns.
            dColsNtry = Nothing

            ' Holds hidden-field and label values that travel with the request. InterestParameter,
            ' InterestRate, RepaymentCalc and RepaymentSch are declared but not written by
            ' FnAssignToDataset.
            dsFlds.Tables.Add("TBLCONTROL")
            drowNtry = dsFlds.Tables("TBLCONTROL").NewRow()
            dsFlds.Tables("TBLCONTROL").Rows.Add(drowNtry)
            dColsNtry = dsFlds.Tables("TBLCONTROL").Columns
            With dColsNtry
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
                .Add("InterestParameter", Type.GetType("System.String"))
                .Add("InterestRate", Type.GetType("System.String"))
                .Add("RepaymentCalc", Type.GetType("System.String"))
                .Add("InstallmentAmount", Type.GetType("System.String"))
                ' FirstMonInst and RestMonthInst are filled from labels, so they carry the
                ' displayed text, not a computed number.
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
            dColsNtry = Nothing

            ' Customer fields live in their own table, separate from the loan row, and the XML
            ' keeps them under this table name.
            dsFlds.Tables.Add("CUS_tCusMst")
            drowNtry = dsFlds.Tables("CUS_tCusMst").NewRow()
            dsFlds.Tables("CUS_tCusMst").Rows.Add(drowNtry)
            dColsNtry = dsFlds.Tables("CUS_tCusMst").Columns
            With dColsNtry
                .Add("MemFatHusFName", Type.GetType("System.String"))
                .Add("MemFatHusMName", Type.GetType("System.String"))
                .Add("MemId", Type.GetType("System.String"))
                .Add("SurType", Type.GetType("System.String"))
                .Add("MemFatHusLName", Type.GetType("System.String"))
                .Add("DOB", Type.GetType("System.String"))
                .Add("WhetherRepatriate", Type.GetType("System.String"))
            End With
            dColsNtry = Nothing

            ' ADDRESS is the only column here. FnAssignToDataset ensures the row exists but writes
            ' nothing into it.
            dsFlds.Tables.Add("SAM_tAddDetl")
            drowNtry = dsFlds.Tables("SAM_tAddDetl").NewRow()
            dsFlds.Tables("SAM_tAddDetl").Rows.Add(drowNtry)
            dColsNtry = dsFlds.Tables("SAM_tAddDetl").Columns
            With dColsNtry
                .Add("ADDRESS", Type.GetType("System.String"))
            End With
            dColsNtry = Nothing

            ' ChargeId receives the checked-list selection as a single value, not one row per
            ' charge.
            dsFlds.Tables.Add("LON_tAcctCharges")
            drowNtry = dsFlds.Tables("LON_tAcctCharges").NewRow()
            dsFlds.Tables("LON_tAcctCharges").Rows.Add(drowNtry)
            dColsNtry = dsFlds.Tables("LON_tAcctCharges").Columns
            With dColsNtry
                .Add("ChargeId", Type.GetType("System.String"))
            End With
            dColsNtry = Nothing

            ' Carries hidden page settings such as URL and DisableAll alongside the data fields.
            dsFlds.Tables.Add("TBLCONTROLDEF")
            drowNtry = dsFlds.Tables("TBLCONTROLDEF").NewRow()
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drowNtry)
            dColsNtry = dsFlds.Tables("TBLCONTROLDEF").Columns
            With dColsNtry
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
                .Add("DisableAll", Type.GetType("System.String"))
            End With
            dColsNtry = Nothing

            ' Its one row is ensured by FnAssignToDataset and then handed, with the rest of the
            ' dataset, to ProcClearOMTaskDS. No control values are written into it here.
            dsFlds.Tables.Add("TBLOMTASK")
            drowNtry = dsFlds.Tables("TBLOMTASK").NewRow()
            dsFlds.Tables("TBLOMTASK").Rows.Add(drowNtry)
            dColsNtry = dsFlds.Tables("TBLOMTASK").Columns
            With dColsNtry
                .Add("CTLID", Type.GetType("System.String"))
                .Add("ENABLE", Type.GetType("System.String"))
                .Add("VISIBLE", Type.GetType("System.String"))
                .Add("READONLY", Type.GetType("System.String"))
                .Add("ROWHIDE", Type.GetType("System.String"))
                .Add("CLEARCTL", Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", Type.GetType("System.String"))
            End With
            dColsNtry = Nothing

        Catch
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Copies current control values into row 0 of each table. If a table is empty, for example
    ''' after a reply left it with no rows, a new row is added first. A table missing from dsFlds
    ''' makes the Tables lookup return Nothing, and the resulting exception is rethrown.
    ''' </summary>
    Public Function FnAssignToDataset()
        Try
            Dim drowLoanIEnt As DataRow
            Dim drowTBLCONTROL As DataRow
            Dim drowAddress As DataRow
            Dim drowAcctCharges As DataRow
            Dim drowTBLOMTASK As DataRow

            Dim drowCUS_tCusMst As DataRow
            Dim drowTBLCONTROLDEF As DataRow

            ' Rows(0) below throws on an empty table, so one row is ensured first. Only row 0 is
            ' ever written, and any extra rows from a reply are left as they are.
            If dsFlds.Tables("LON_tInstEnt").Rows.Count <= 0 Then
                drowLoanIEnt = dsFlds.Tables("LON_tInstEnt").NewRow()
                dsFlds.Tables("LON_tInstEnt").Rows.Add(drowLoanIEnt)
            End If

            With dsFlds.Tables("LON_tInstEnt").Rows(0)
                ' BrID, PrdID and AcctID come from the same controls that ProcAsgnKeyFldValToSes
                ' writes into session.
                .Item("BrID") = TXTBrID.Text
                .Item("PrdID") = LBLPrdID.Text
                .Item("AcctID") = TXTAcctid.Text
                .Item("Landline") = TxtLandline.Text
                .Item("Mobile") = TxtMobile.Text
                .Item("Email") = TXTEmail.Text
                .Item("FAX") = TxtFax.Text
                .Item("PAN") = TxtPAN.Text
                .Item("TenureYears") = HDNTenureYears.Value
                .Item("Title") = HDNTitle.Value
                .Item("Initial") = HDNInitial.Value
                .Item("MemFName") = HDNMemFName.Value
                .Item("MemMName") = HDNMemMName.Value
                .Item("ProcessingDt") = HDNProcessingDt.Value
                .Item("DCusBrID") = DTXTCusBrID.Text
                .Item("CusBrID") = TXTCusBrID.Text
                .Item("DCusID") = DTXTCusID.Text
                .Item("CusID") = TXTCusID.Text
                .Item("MemLName") = LBLMemLName.Text
                ' The checkbox is stored through FnRtnBlnValue, not as the raw Checked flag.
                ' CHKWhetherRepatriate below is stored the same way.
                .Item("AcctLevelAdd") = FnRtnBlnValue(CHKAcctLevelAdd)
                .Item("PurpofLn") = TXTPurpofLn.Text
                .Item("DAppRegNo") = DTXTAppRegNo.Text
                .Item("AppRegNo") = TXTAppRegNo.Text
                .Item("DSectorCode") = DTXTSectorCode.Text
                .Item("SectorCode") = TXTSectorCode.Text
                ' NumericValue goes into the Double columns declared in FnInitDataset. The DataRow
                ' converts the value to the column's type on assignment.
                .Item("AppliedAmt") = TTCAppliedAmt.NumericValue
                .Item("TotEligibleAmt") = TTCTotEligibleAmt.NumericValue
                .Item("SanctionAmt") = TTCSanctionAmt.NumericValue
                .Item("LnAmt") = TTCLnAmt.NumericValue
                .Item("SanctionDt") = TTDSanctionDt.Text
                .Item("OpeningDt") = TTDOpeningDt.Text
                .Item("TenureMonths") = TTNTenureMonths.NumericValue
                .Item("TenureDays") = TTNTenureDays.NumericValue
                .Item("ExpiryDt") = LBLExpiryDt.Text
                .Item("ValueDt") = TTDValueDt.Text
                .Item("DEmpDgnCd") = DTXTEmpDgnCd.Text
                .Item("EmpDgnCd") = TXTEmpDgnCd.Text
                .Item("DSanctionBy") = DTXTSanctionBy.Text
                .Item("SanctionBy") = TXTSanctionBy.Text
                ' Every drop-down read this way must have a selected item. Otherwise SelectedItem
                ' is Nothing and the line throws before anything is sent.
                .Item("SanctnAuth") = CBOSanctnAuth.SelectedItem.Value.ToString()
                .Item("LSONO") = TXTLSONO.Text
                .Item("CyID") = CBOCyID.SelectedItem.Value.ToString()
                .Item("SplRateID") = CBOSplRateID.SelectedItem.Value.ToString()
                .Item("IntVariance") = CBOIntVariance.SelectedItem.Value.ToString()
                .Item("IntVarRate") = TTNIntVarRate.NumericValue
                .Item("MoratoriumMonth") = TTNMoratoriumMonth.NumericValue
                .Item("BalanceDays") = TTNBalanceDays.NumericValue
                .Item("RepayStDt") = TTDRepayStDt.Text
                ' Remarks is the only free-text field passed through objEncoder.Encode before
                ' storage. Every other text value is copied as typed.
                .Item("Remarks") = objEncoder.Encode(MULRemarks.Text)
                .Item("ttsfplintamt") = ttsfplintamt.Text
                .Item("TTSFSFDDT") = TTSFSFDDT.Text
                .Item("CBOFSARFAESIINITD") = CBOFSARFAESIINITD.SelectedItem.Value.ToString()
                .Item("TTDAOFNOTICEISSEDT") = TTDAOFNOTICEISSEDT.Text
                .Item("TTDAOFPOSSIONDT") = TTDAOFPOSSIONDT.Text
                .Item("TTDAOFSALEDT") = TTDAOFSALEDT.Text
                .Item("ttsfVALOFPROPERTY") = ttsfVALOFPROPERTY.Text
                .Item("CBOFMULFINANCE") = CBOFMULFINANCE.SelectedItem.Value.ToString()
                .Item("CBOFRAUD") = CBOFRAUD.SelectedItem.Value.ToString()
            End With

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                drowTBLCONTROL = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(drowTBLCONTROL)
            End If

            With dsFlds.Tables("TBLCONTROL").Rows(0)
                ' The label's display text is sent as DefaulterList, so whatever text the label
                ' shows is what the request carries.
                .Item("DefaulterList") = LBLDefaulterList.Text
                .Item("AddressHdn") = HDNAddressHdn.Value
                .Item("AcctCharge") = HDNAcctCharge.Value
                .Item("HdnRepaySch") = HDNHdnRepaySch.Value
                .Item("IntParam") = HDNIntParam.Value
                .Item("BusnsDate") = HDNBusnsDate.Value
                .Item("ROI") = HDNROI.Value
                .Item("IntVarTmp") = HDNIntVarTmp.Value
                .Item("IntVarTemp") = HDNIntVarTemp.Value
                .Item("RepayTemp") = HDNRepayTemp.Value
                .Item("MnuID") = HDNMnuID.Value
                .Item("ScrMVal") = HDNScrMVal.Value
                .Item("AddressRdOnly") = HDNAddressRdOnly.Value
                .Item("GroupID") = HDNGroupID.Value

                ' The installment values come from label text, so they are whatever the page last
                ' displayed.
                .Item("InstallmentAmount") = LBLInstallmentAmount.Text
                .Item("FirstMonInst") = LBLFirstMonInst.Text
                .Item("RestMonthInst") = LBLRestMonthInst.Text

                .Item("DODeedDt") = TTDDODeedDt.Text
                .Item("DOCDt") = TTDDOCDt.Text
                .Item("DOMDt") = TTDDOMDt.Text
                .Item("EcumFrmDt") = TTDEcumFrmDt.Text
                .Item("EcumToDt") = TTDEcumToDt.Text
                .Item("FurEcumFrmDt") = TTDFurEcumFrmDt.Text
                .Item("FurEcumToDt") = TTDFurEcumToDt.Text
                .Item("Pincode") = TXTPincode.Text
                .Item("DocType") = TXTDocType.Text
                .Item("SubReg") = TXTSubReg.Text
                ' DocNum is numeric on the page, but its column is a String, so the number is
                ' stored in its text form.
                .Item("DocNum") = TTNDocNum.NumericValue
                .Item("MortBy") = CBOMortBy.SelectedItem.Value.ToString()
                .Item("District") = TXTDistrict.Text
                .Item("Taluka") = TXTTaluka.Text
                .Item("SecId") = TXTSecId.Text
                .Item("PropId") = TXTPropId.Text
                .Item("SecVal") = TXTSecVal.Text

            End With

            If dsFlds.Tables("CUS_tCusMst").Rows.Count <= 0 Then
                drowCUS_tCusMst = dsFlds.Tables("CUS_tCusMst").NewRow()
                dsFlds.Tables("CUS_tCusMst").Rows.Add(drowCUS_tCusMst)
            End If

            With dsFlds.Tables("CUS_tCusMst").Rows(0)
                ' Father or husband first and middle names come from hidden fields, while the last
                ' name, member id, surety type and DOB come from labels.
                .Item("MemFatHusFName") = HDNMemFatHusFName.Value
                .Item("MemFatHusMName") = HDNMemFatHusMName.Value
                .Item("MemId") = LBLMemId.Text
                .Item("SurType") = LBLSurType.Text
                .Item("MemFatHusLName") = LBLMemFatHusLName.Text
                .Item("DOB") = LBLDOB.Text
                .Item("WhetherRepatriate") = FnRtnBlnValue(CHKWhetherRepatriate)
            End With

            If dsFlds.Tables("SAM_tAddDetl").Rows.Count <= 0 Then
                drowAddress = dsFlds.Tables("SAM_tAddDetl").NewRow()
                dsFlds.Tables("SAM_tAddDetl").Rows.Add(drowAddress)
            End If

            ' The row is only ensured here. ADDRESS keeps whatever value it already had, including
            ' one loaded from a previous reply.
            With dsFlds.Tables("SAM_tAddDetl").Rows(0)
            End With

            If dsFlds.Tables("LON_tAcctCharges").Rows.Count <= 0 Then
                drowAcctCharges = dsFlds.Tables("LON_tAcctCharges").NewRow()
                dsFlds.Tables("LON_tAcctCharges").Rows.Add(drowAcctCharges)
            End If

            With dsFlds.Tables("LON_tAcctCharges").Rows(0)
                ' FnGetFromChkLst turns the checked list's selection into the single value stored
                ' in ChargeId.
                .Item("ChargeId") = FnGetFromChkLst(CKLChargeId)
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                drowTBLCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drowTBLCONTROLDEF)
            End If

            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ' The hidden page settings are copied so that they travel with each request.
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value
                .Item("URL") = HDN_URL.Value
                .Item("DynTlBrChange") = HdnDynTlBrChange.Value
                .Item("DisableAll") = HDNDisableAll.Value
            End With


            ' This runs after every other table is filled, so TBLOMTASK has a row when
            ' ProcClearOMTaskDS receives the dataset.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                drowTBLOMTASK = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(drowTBLOMTASK)
            End If

            ' The whole dataset is passed, not just the TBLOMTASK table, and this is the last step
            ' before the request XML is built.
            ProcClearOMTaskDS(dsFlds)

        Catch
            Throw
        End Try
    End Function

End Class
