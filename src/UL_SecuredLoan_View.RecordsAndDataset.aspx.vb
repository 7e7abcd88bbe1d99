' Copies this page's form into a data set and exchanges it with objOMan. FnInitDataset builds
' dsFlds as seven single-row tables whose columns are all strings. FnAssignToDataset copies the
' current control values into row 0 of each table. Each BATCH function then stamps evDateTime,
' serialises ColnEntVar and dsFlds to XML through objXmlMsg, and sends it to objOMan. It parses
' the second returned string back into dsFlds and returns the first. FnInitDataset must run before
' any of these, because they look the tables up by name; ProcAsgnKeyFldValToSes separately records
' the page's key fields in session state.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml.XPath
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Web.Script.Services
Imports System.Web.Security
Imports System.Net.Mail
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Converters
Imports Newtonsoft.Json.Linq
Imports CYLEREX.Encoding
Imports ClosedXML
Imports ClosedXML.Excel
Imports System.Web.UI.WebControls.WebControl

Partial Public Class UL_SecuredLoan_View
    Inherits System.Web.UI.Page

#Region "BlockEvent"

    'BlockLevel "BATCH" Starts Here

    Public Function FnSaveValues() As Object
        ' Write path. The request goes to objOMan.FnSetToDB. Element 0 of the returned array
        ' becomes the result, and element 1 is parsed back into ColnEntVar, dsFlds and the error
        ' and schema fields, so afterwards dsFlds reflects the response rather than the form. The
        ' returned array needs at least two elements, or the indexing throws.
        Try
            ' Refreshes dsFlds from the controls first, so the request carries what is on screen
            ' now.
            FnAssignToDataset()
            ' Now is captured once so that the date part and the time part come from the same
            ' instant; reading Now twice could pair one day's date with the next day's time around
            ' midnight.
            Dim dtNow As DateTime = Now
            ' The stamp is the date in Global_asax.DateFormat, two spaces, then TimeSpan.ToString
            ' of the time of day. For example, 14:05:09.5 gives "14:05:09.5000000" after the date,
            ' and the fraction is dropped when it is zero. It is set before the XML is built, so
            ' the request includes it.
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, False)
            ' FuncSetXMLString serialises ColnEntVar and dsFlds together, and blnAllowOverride is
            ' passed through unchanged.
            Dim ReqString() As String = objOMan.FnSetToDB((objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), blnAllowOverride)
            ' Parsing the response runs before FnExecuteTask, so that call works on the returned
            ' values, not the form values.
            objXmlMsg.FuncGetXMLString(ReqString(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = ReqString(0)
            ' This runs after the result is assigned; if it throws, the exception still propagates
            ' and the caller receives no value.
            Call FnExecuteTask(False)

        Catch ex As Exception
            ' Rethrows the same exception with its original stack trace; the handler does no
            ' cleanup or logging.
            Throw
        End Try
    End Function
    Public Function FnRetValues() As String
        ' Same sequence as FnSaveValues, except that the request goes to objOMan.FnFetchFrmDB.
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, False)

            Dim ReqString() As String = objOMan.FnFetchFrmDB((objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ReqString(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = ReqString(0)
            Call FnExecuteTask(False)

        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function FnGetUnauthorised() As String
        ' The body is identical to FnRetValues, FnGetHistoryValues and FnGetDraftValues. All four
        ' send the same kind of request to FnFetchFrmDB, so their arguments differ only through
        ' ColnEntVar, dsFlds and blnAllowOverride as they stand before the call.
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, False)

            Dim ReqString() As String = objOMan.FnFetchFrmDB((objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ReqString(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = ReqString(0)
            Call FnExecuteTask(False)

        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function FnGetHistoryValues() As String
        ' Same fetch sequence as FnRetValues; the result is element 0 of the returned array.
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, False)

            Dim ReqString() As String = objOMan.FnFetchFrmDB((objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ReqString(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = ReqString(0)
            Call FnExecuteTask(False)

        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function FnGetDraftValues() As String
        ' Same fetch sequence as FnRetValues; element 1 still overwrites dsFlds with the response.
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, False)

            Dim ReqString() As String = objOMan.FnFetchFrmDB((objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ReqString(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = ReqString(0)
            Call FnExecuteTask(False)

        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function FnDeleteValues() As String
        ' Same sequence, with the request sent to objOMan.FnDeleteFrmDB. The form values are still
        ' copied in first, and the response is still parsed back into dsFlds.
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, False)

            Dim ReqString() As String = objOMan.FnDeleteFrmDB((objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ReqString(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = ReqString(0)
            Call FnExecuteTask(False)

        Catch ex As Exception
            Throw
        End Try
    End Function


    'BlockLevel "BATCH" Ends Here

    'BlockLevel "HEADER" Starts Here

    Public Function ProcAsgnKeyFldValToSes()
        ' Builds one delimited string of this page's key fields in session state, under a key made
        ' from the page id plus "CALLED".
        Try
            ' The returned id prefixes the session key, so entries for different ids do not
            ' overwrite each other.
            Dim StrPgId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            ' Plain assignment resets any earlier value. The lines that follow append six parts in
            ' fixed order: the page id, a literal E, the title-bar action, BrID, PrdID and AcctID.
            ' Each part except the last is followed by StrSeperator, so with separator S the value
            ' reads id S E S action S br S prd S acct. Reordering these lines changes the position
            ' of every later part.
            Session(StrPgId + "CALLED") = StrPgId + StrSeperator
            Session(StrPgId + "CALLED") += "E" + StrSeperator
            ' Reads the title-bar action stored under the same page-id prefix; this method only
            ' reads that entry and never sets it.
            Session(StrPgId + "CALLED") += Session(StrPgId + "PrntTlBarAXN") + StrSeperator 'Adding title bar action
            Session(StrPgId + "CALLED") += TXTBrID.Text + StrSeperator
            Session(StrPgId + "CALLED") += LBLPrdID.Text + StrSeperator
            Session(StrPgId + "CALLED") += TXTAcctID.Text
        Catch ex As Exception
            Throw
        End Try
    End Function

    'BlockLevel "HEADER" Ends Here



#End Region
#Region "FunctionInitDataSet"
    Public Function FnInitDataset()
        ' Replaces dsFlds outright and discards any earlier values. It must run before
        ' FnAssignToDataset or any BATCH function, because those look tables up by name and would
        ' get Nothing otherwise.
        Try
            dsFlds = New DataSet()
            dsFlds.DataSetName = "DETAIL"
            Dim dr As DataRow
            dsFlds.Tables.Add("LON_tInstEnt")
            ' The row is added before the columns. ADO.NET fills existing rows with DBNull for
            ' columns added later, so every field starts as DBNull until something writes it. The
            ' same pattern repeats for every table below.
            dr = dsFlds.Tables("LON_tInstEnt").NewRow()
            dsFlds.Tables("LON_tInstEnt").Rows.Add(dr)
            With dsFlds.Tables("LON_tInstEnt").Columns
                ' Every column is a string, so amounts, tenures and dates are held as the text the
                ' controls show. These column names must match the names FnAssignToDataset writes;
                ' renaming one needs the same change there.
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
                .Add("Title", Type.GetType("System.String"))
                .Add("Initial", Type.GetType("System.String"))
                .Add("MemFName", Type.GetType("System.String"))
                .Add("MemMName", Type.GetType("System.String"))
                .Add("TenureYears", Type.GetType("System.String"))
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
                .Add("AppliedAmt", Type.GetType("System.String"))
                .Add("TotEligibleAmt", Type.GetType("System.String"))
                .Add("SanctionAmt", Type.GetType("System.String"))
                .Add("LnAmt", Type.GetType("System.String"))
                .Add("SanctionDt", Type.GetType("System.String"))
                .Add("OpeningDt", Type.GetType("System.String"))
                .Add("TenureMonths", Type.GetType("System.String"))
                .Add("TenureDays", Type.GetType("System.String"))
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
                .Add("IntVarRate", Type.GetType("System.String"))
                .Add("MoratoriumMonth", Type.GetType("System.String"))
                .Add("BalanceDays", Type.GetType("System.String"))
                .Add("RepayStDt", Type.GetType("System.String"))
                .Add("Remarks", Type.GetType("System.String"))
            End With

            ' InterestParameter, InterestRate, RepaymentCalc and RepaymentSch are not written by
            ' FnAssignToDataset, so they stay DBNull unless something else fills them.
            dsFlds.Tables.Add("TBLCONTROL")
            dr = dsFlds.Tables("TBLCONTROL").NewRow()
            dsFlds.Tables("TBLCONTROL").Rows.Add(dr)
            With dsFlds.Tables("TBLCONTROL").Columns
                .Add("DefaulterList", Type.GetType("System.String"))
                .Add("AddressHdn", Type.GetType("System.String"))
                .Add("AcctCharge", Type.GetType("System.String"))
                .Add("HdnRepaySch", Type.GetType("System.String"))
                .Add("IntParam", Type.GetType("System.String"))
                .Add("ROI", Type.GetType("System.String"))
                .Add("RepayTemp", Type.GetType("System.String"))
                .Add("MnuID", Type.GetType("System.String"))
                .Add("ScrMVal", Type.GetType("System.String"))
                .Add("AddressRdOnly", Type.GetType("System.String"))
                .Add("GroupID", Type.GetType("System.String"))
                .Add("InterestParameter", Type.GetType("System.String"))
                .Add("InterestRate", Type.GetType("System.String"))
                .Add("RepaymentCalc", Type.GetType("System.String"))
                .Add("InstallmentAmount", Type.GetType("System.String"))
                .Add("RepaymentSch", Type.GetType("System.String"))
                .Add("FirstMonInst", Type.GetType("System.String"))
                .Add("RestMonthInst", Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("CUS_tCusMst")
            dr = dsFlds.Tables("CUS_tCusMst").NewRow()
            dsFlds.Tables("CUS_tCusMst").Rows.Add(dr)
            With dsFlds.Tables("CUS_tCusMst").Columns
                .Add("MemFatHusFName", Type.GetType("System.String"))
                .Add("MemFatHusMName", Type.GetType("System.String"))
                .Add("MemId", Type.GetType("System.String"))
                .Add("SurType", Type.GetType("System.String"))
                .Add("MemFatHusLName", Type.GetType("System.String"))
                .Add("DOB", Type.GetType("System.String"))
                .Add("WhetherRepatriate", Type.GetType("System.String"))
            End With

            ' ADDRESS is likewise never assigned by FnAssignToDataset.
            dsFlds.Tables.Add("SAM_tAddDetl")
            dr = dsFlds.Tables("SAM_tAddDetl").NewRow()
            dsFlds.Tables("SAM_tAddDetl").Rows.Add(dr)
            With dsFlds.Tables("SAM_tAddDetl").Columns
                .Add("ADDRESS", Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("LON_tAcctCharges")
            dr = dsFlds.Tables("LON_tAcctCharges").NewRow()
            dsFlds.Tables("LON_tAcctCharges").Rows.Add(dr)
            With dsFlds.Tables("LON_tAcctCharges").Columns
                .Add("ChargeId", Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("TBLCONTROLDEF")
            dr = dsFlds.Tables("TBLCONTROLDEF").NewRow()
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dr)
            With dsFlds.Tables("TBLCONTROLDEF").Columns
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
                .Add("DisableAll", Type.GetType("System.String"))
            End With

            ' FnAssignToDataset copies no form values into this table; it only makes sure the
            ' table has a row before calling ProcClearOMTaskDS.
            dsFlds.Tables.Add("TBLOMTASK")
            dr = dsFlds.Tables("TBLOMTASK").NewRow()
            dsFlds.Tables("TBLOMTASK").Rows.Add(dr)
            With dsFlds.Tables("TBLOMTASK").Columns
                .Add("CTLID", Type.GetType("System.String"))
                .Add("ENABLE", Type.GetType("System.String"))
                .Add("VISIBLE", Type.GetType("System.String"))
                .Add("READONLY", Type.GetType("System.String"))
                .Add("ROWHIDE", Type.GetType("System.String"))
                .Add("CLEARCTL", Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", Type.GetType("System.String"))
            End With

        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region
#Region "AssigntoDataset"

    'BlockLevel "BATCH" Starts Here
    Public Function FnAssignToDataset()
        ' Copies every bound control into row 0 of its table, and only row 0 is ever written. The
        ' tables must already exist from FnInitDataset, because an unknown table name returns
        ' Nothing and the Rows access then throws.
        Try
            ' Recreates row 0 if the table has been emptied, so the Rows(0) access below cannot
            ' fail. Each later table gets the same guard.
            If dsFlds.Tables("LON_tInstEnt").Rows.Count <= 0 Then
                Dim drNewRow As DataRow
                drNewRow = dsFlds.Tables("LON_tInstEnt").NewRow()
                dsFlds.Tables("LON_tInstEnt").Rows.Add(drNewRow)
            End If
            With dsFlds.Tables("LON_tInstEnt").Rows(0)
                ' Text controls are read through Text and hidden fields through Value; each column
                ' takes the control that shares its name, including the D-prefixed pairs.
                .Item("DBrID") = DTXTBrID.Text
                .Item("BrID") = TXTBrID.Text
                .Item("DPrdID") = DLBLPrdID.Text
                .Item("PrdID") = LBLPrdID.Text
                .Item("DAcctID") = DTXTAcctID.Text
                .Item("AcctID") = TXTAcctID.Text
                .Item("AlterAcctID") = VLBAlterAcctID.Text
                .Item("BrID_FK") = HDNBrID_FK.Value
                .Item("PrdID_FK") = HDNPrdID_FK.Value
                .Item("CusID_FK") = HDNCusID_FK.Value
                .Item("OprBrID") = HDNOprBrID.Value
                .Item("Title") = HDNTitle.Value
                .Item("Initial") = HDNInitial.Value
                .Item("MemFName") = HDNMemFName.Value
                .Item("MemMName") = HDNMemMName.Value
                .Item("TenureYears") = HDNTenureYears.Value
                .Item("ProcessingDt") = HDNProcessingDt.Value
                .Item("DCusBrID") = DVLBCusBrID.Text
                .Item("CusBrID") = VLBCusBrID.Text
                .Item("DCusID") = DVLBCusID.Text
                .Item("CusID") = VLBCusID.Text
                .Item("MemLName") = VLBMemLName.Text
                .Item("AcctLevelAdd") = FnRtnBlnValue(CHKAcctLevelAdd)
                .Item("PurpofLn") = VLBPurpofLn.Text
                .Item("DAppRegNo") = DVLBAppRegNo.Text
                .Item("AppRegNo") = VLBAppRegNo.Text
                .Item("DSectorCode") = DVLBSectorCode.Text
                .Item("SectorCode") = VLBSectorCode.Text
                .Item("AppliedAmt") = VLBAppliedAmt.Text
                .Item("TotEligibleAmt") = VLBTotEligibleAmt.Text
                .Item("SanctionAmt") = VLBSanctionAmt.Text
                .Item("LnAmt") = VLBLnAmt.Text
                .Item("SanctionDt") = VLBSanctionDt.Text
                .Item("OpeningDt") = VLBOpeningDt.Text
                .Item("TenureMonths") = VLBTenureMonths.Text
                .Item("TenureDays") = VLBTenureDays.Text
                .Item("ExpiryDt") = VLBExpiryDt.Text
                .Item("ValueDt") = VLBValueDt.Text
                .Item("DEmpDgnCd") = DVLBEmpDgnCd.Text
                .Item("EmpDgnCd") = VLBEmpDgnCd.Text
                .Item("DSanctionBy") = DVLBSanctionBy.Text
                .Item("SanctionBy") = VLBSanctionBy.Text
                ' SelectedItem is Nothing when the list has no selected item. This line and the
                ' reads of CBOSplRateID and CBOIntVariance therefore need each list to have a
                ' selection, or they throw.
                .Item("SanctnAuth") = CBOSanctnAuth.SelectedItem.Value.ToString()
                .Item("LSONO") = TXTLSONO.Text
                .Item("CyID") = VLBCyID.Text
                .Item("SplRateID") = CBOSplRateID.SelectedItem.Value.ToString()
                .Item("IntVariance") = CBOIntVariance.SelectedItem.Value.ToString()
                .Item("IntVarRate") = VLBIntVarRate.Text
                .Item("MoratoriumMonth") = VLBMoratoriumMonth.Text
                .Item("BalanceDays") = VLBBalanceDays.Text
                .Item("RepayStDt") = VLBRepayStDt.Text
                ' Remarks is the only field passed through objEncoder.Encode, so this column holds
                ' the encoded form rather than the raw text.
                .Item("Remarks") = objEncoder.Encode(MULRemarks.Text)
            End With
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim drNewRow As DataRow
                drNewRow = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(drNewRow)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("DefaulterList") = HDNDefaulterList.Value
                .Item("AddressHdn") = HDNAddressHdn.Value
                .Item("AcctCharge") = HDNAcctCharge.Value
                .Item("HdnRepaySch") = HDNHdnRepaySch.Value
                .Item("IntParam") = HDNIntParam.Value
                .Item("ROI") = HDNROI.Value
                .Item("RepayTemp") = HDNRepayTemp.Value
                .Item("MnuID") = HDNMnuID.Value
                .Item("ScrMVal") = HDNScrMVal.Value
                .Item("AddressRdOnly") = HDNAddressRdOnly.Value
                .Item("GroupID") = HDNGroupID.Value
                .Item("InstallmentAmount") = VLBInstallmentAmount.Text
                .Item("FirstMonInst") = VLBFirstMonInst.Text
                .Item("RestMonthInst") = VLBRestMonthInst.Text
            End With
            If dsFlds.Tables("CUS_tCusMst").Rows.Count <= 0 Then
                Dim drNewRow As DataRow
                drNewRow = dsFlds.Tables("CUS_tCusMst").NewRow()
                dsFlds.Tables("CUS_tCusMst").Rows.Add(drNewRow)
            End If
            With dsFlds.Tables("CUS_tCusMst").Rows(0)
                .Item("MemFatHusFName") = HDNMemFatHusFName.Value
                .Item("MemFatHusMName") = HDNMemFatHusMName.Value
                .Item("MemId") = VLBMemId.Text
                .Item("SurType") = VLBSurType.Text
                .Item("MemFatHusLName") = VLBMemFatHusLName.Text
                .Item("DOB") = VLBDOB.Text
                .Item("WhetherRepatriate") = FnRtnBlnValue(CHKWhetherRepatriate)
            End With
            If dsFlds.Tables("SAM_tAddDetl").Rows.Count <= 0 Then
                Dim drNewRow As DataRow
                drNewRow = dsFlds.Tables("SAM_tAddDetl").NewRow()
                dsFlds.Tables("SAM_tAddDetl").Rows.Add(drNewRow)
            End If
            ' The row is guaranteed to exist, but no column is assigned, so ADDRESS keeps whatever
            ' value the row already holds.
            With dsFlds.Tables("SAM_tAddDetl").Rows(0)
            End With
            If dsFlds.Tables("LON_tAcctCharges").Rows.Count <= 0 Then
                Dim drNewRow As DataRow
                drNewRow = dsFlds.Tables("LON_tAcctCharges").NewRow()
                dsFlds.Tables("LON_tAcctCharges").Rows.Add(drNewRow)
            End If
            With dsFlds.Tables("LON_tAcctCharges").Rows(0)
                ' Stores in row 0 the single value that FnGetFromChkLst builds from the check
                ' list.
                .Item("ChargeId") = FnGetFromChkLst(CKLChargeId)
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim drNewRow As DataRow
                drNewRow = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drNewRow)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value
                .Item("URL") = HDN_URL.Value
                .Item("DynTlBrChange") = HdnDynTlBrChange.Value
                .Item("DisableAll") = HDNDisableAll.Value
            End With
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim drNewRow As DataRow
                drNewRow = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(drNewRow)
            End If
            ' Runs last, after every table has at least one row, and receives the whole data set
            ' rather than one table.
            ProcClearOMTaskDS(dsFlds)

        Catch ex As Exception
            Throw
        End Try
    End Function

    'BlockLevel "BATCH" Ends Here

#End Region
End Class
