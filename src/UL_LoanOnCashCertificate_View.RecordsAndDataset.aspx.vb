' Moves the page's form values to and from a backend through a nine-table DataSet held in dsFlds.
' FnInitDataset builds that DataSet's shape, and FnAssignToDataset copies the current control
' values into row 0 of each table. The interface functions then stamp a time, serialize dsFlds
' with objXmlMsg, and hand the XML to objOMan. They read the reply XML back into dsFlds and
' finally call FnExecuteTask. FnInitDataset has to run before the dataset-based members, because
' each later step looks tables up by name in dsFlds. ProcAsgnKeyFldValToSes stands apart and packs
' the key fields into one session string keyed by the screen ID.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports System.Math
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.HttpContext

Imports System.Exception
Imports System.EventArgs

Imports System.Data.SqlClient.SqlConnection
Imports OM_LOANS.MfLoans
Imports System.Web.HttpRequest
Imports System.Web.HttpApplicationState
Imports System.Web.SessionState.HttpSessionState
Imports WELNONO.CustomValidators
Imports OM_LOANS.ExBase
Imports System.Web.UI.Control
Imports System.Web.UI.HtmlControls.HtmlTableCell
Imports System.Web.HttpServerUtility
Imports ClosedXML.Excel

Partial Public Class UL_LoanOnCashCertificate_View
    Inherits System.Web.UI.Page
#Region "Interface Function Handling"
    ''' <summary>
    ''' Copies the controls into dsFlds, sends them through objOMan.FnSetToDB and returns element 0
    ''' of the reply. It has no As clause, so it returns Object holding that string.
    ''' </summary>
    Public Function FnSaveValues()
        Try
            ' Must come first because the request is built from dsFlds. Skipping it would send
            ' whatever values were left from the previous call or from FnInitDataset.
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            ' Timestamp is the date formatted by Global_asax.DateFormat, two spaces, then TimeSpan
            ' text. At 14:05:09.25 the time part reads 14:05:09.2500000, since TimeSpan.ToString
            ' prints seven fraction digits when the fraction is non-zero.
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim StrRtnVal() As String
            ' FuncSetXMLString turns ColnEntVar and dsFlds into the request XML and reports
            ' problems through StrErrMsg; blnAllowOverride is passed on as is. The returned array
            ' needs at least two elements, or the next line throws IndexOutOfRangeException.
            StrRtnVal = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' Element 1 of the reply is loaded back into ColnEntVar and dsFlds using
            ' StrDetXmlSchema, so after this call dsFlds holds what the reply contained rather
            ' than what the controls held.
            objXmlMsg.FuncGetXMLString(StrRtnVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = StrRtnVal(0)
            ' Runs only after the reply is parsed. If any earlier step throws, it is skipped, no
            ' return value is set and the exception reaches the caller.
            FnExecuteTask(False)
        Catch
            ' Rethrows unchanged, keeping the original stack trace; the Try adds no handling of
            ' its own.
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Same sequence as FnSaveValues, except the request goes to objOMan.FnFetchFrmDB. dsFlds is
    ''' refilled from the fetched reply, and the string in element 0 is returned.
    ''' </summary>
    Public Function FnRetValues() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim StrRtnVal() As String
            StrRtnVal = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRtnVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = StrRtnVal(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Body matches FnRetValues line for line, including the FnFetchFrmDB call. What comes back
    ''' depends only on the control values and ColnEntVar at the time of the call.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim StrRtnVal() As String
            StrRtnVal = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRtnVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = StrRtnVal(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Same fetch path as FnRetValues. Any difference in result comes from the request contents,
    ''' since the code path is identical.
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim StrRtnVal() As String
            StrRtnVal = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRtnVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = StrRtnVal(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Identical fetch path again. The reply overwrites dsFlds before FnExecuteTask runs, so
    ''' callers see the fetched values, not the ones typed on screen.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim StrRtnVal() As String
            StrRtnVal = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRtnVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = StrRtnVal(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Follows the shared sequence but calls objOMan.FnDeleteFrmDB. The controls are still copied
    ''' and serialized first, so the request carries the values currently on screen.
    ''' </summary>
    Public Function FnDeleteValues() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim StrRtnVal() As String
            StrRtnVal = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRtnVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = StrRtnVal(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Packs six fields into Session(screen ID &amp; "CALLED"), separated by StrSeperator with none
    ''' after the last: screen ID, the literal E, the value stored under screen ID &amp;
    ''' "PrntTlBarAXN", branch, product and account. With screen ID S1, a separator of ~ and a
    ''' stored value of X, the result starts S1~E~X~ and ends with the account ID.
    ''' </summary>
    Public Function ProcAsgnKeyFldValToSes()
        Try
            ' Screen ID is read out of HdnPageQryStrVal by FnRetPageHdnVal. It serves as both the
            ' session key prefix and the first packed field.
            Dim StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            ' Plain assignment replaces any earlier value under this key, so repeated calls do not
            ' pile up fields.
            Session(StrScrId & "CALLED") = StrScrId + StrSeperator
            Session(StrScrId & "CALLED") += "E" + StrSeperator
            ' Reads another session entry under the same screen prefix. That entry has to be set
            ' before this runs for the third field to carry a value.
            Session(StrScrId & "CALLED") += Session(StrScrId & "PrntTlBarAXN") + StrSeperator
            Session(StrScrId & "CALLED") += TXTBrID.Text + StrSeperator
            Session(StrScrId & "CALLED") += LBLPrdID.Text + StrSeperator
            Session(StrScrId & "CALLED") += TXTAcctID.Text
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Replaces dsFlds with a new DataSet named DETAIL holding nine tables, each given exactly one
    ''' empty row before its columns are added. Columns added afterwards still apply to that row,
    ''' which starts with DBNull in them. Any earlier dsFlds content is dropped.
    ''' </summary>
    Public Function FnInitDataset()
        Try
            Dim dsCol As DataColumnCollection
            Dim odrNew As DataRow
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"
            ' Table and column names here are the keys FnAssignToDataset looks up. Renaming one
            ' side without the other fails at run time: a missing table gives a
            ' NullReferenceException, and a missing column gives an ArgumentException.
            dsFlds.Tables.Add("LON_tInstEnt")
            odrNew = dsFlds.Tables("LON_tInstEnt").NewRow
            dsFlds.Tables("LON_tInstEnt").Rows.Add(odrNew)
            dsCol = dsFlds.Tables("LON_tInstEnt").Columns
            With dsCol
                .Add("DBrID", Type.GetType("System.String"))
                .Add("BrID", Type.GetType("System.String"))
                .Add("DPrdID", Type.GetType("System.String"))
                .Add("PrdID", Type.GetType("System.String"))
                .Add("DAcctID", Type.GetType("System.String"))
                .Add("AcctID", Type.GetType("System.String"))
                .Add("AlterAcctID", Type.GetType("System.String"))
                .Add("OprBrID", Type.GetType("System.String"))
                .Add("BrID_FK", Type.GetType("System.String"))
                .Add("PrdID_FK", Type.GetType("System.String"))
                .Add("CusID_FK", Type.GetType("System.String"))
                .Add("Title", Type.GetType("System.String"))
                .Add("Initial", Type.GetType("System.String"))
                .Add("MemFName", Type.GetType("System.String"))
                .Add("MemMName", Type.GetType("System.String"))
                .Add("AppliedAmt", Type.GetType("System.String"))
                .Add("TotEligibleAmt", Type.GetType("System.String"))
                .Add("ValueDt", Type.GetType("System.String"))
                .Add("ProcessingDt", Type.GetType("System.String"))
                .Add("DCusBrID", Type.GetType("System.String"))
                .Add("CusBrID", Type.GetType("System.String"))
                .Add("CusID", Type.GetType("System.String"))
                .Add("MemLName", Type.GetType("System.String"))
                .Add("AcctLevelAdd", Type.GetType("System.String"))
                .Add("PurpofLn", Type.GetType("System.String"))
                .Add("DSectorCode", Type.GetType("System.String"))
                .Add("SectorCode", Type.GetType("System.String"))
                .Add("SanctionAmt", Type.GetType("System.String"))
                .Add("LnAmt", Type.GetType("System.String"))
                .Add("SanctionDt", Type.GetType("System.String"))
                .Add("OpeningDt", Type.GetType("System.String"))
                .Add("ExpiryDt", Type.GetType("System.String"))
                .Add("CyID", Type.GetType("System.String"))
                .Add("SplRateID", Type.GetType("System.String"))
                .Add("IntVariance", Type.GetType("System.String"))
                .Add("IntVarRate", Type.GetType("System.String"))
                .Add("Remarks", Type.GetType("System.String"))
            End With
            dsFlds.Tables.Add("TBLCONTROL")
            odrNew = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(odrNew)
            dsCol = dsFlds.Tables("TBLCONTROL").Columns
            With dsCol
                .Add("DefaulterList", Type.GetType("System.String"))
                .Add("AddressHdn", Type.GetType("System.String"))
                .Add("AcctCharge", Type.GetType("System.String"))
                .Add("IntParam", Type.GetType("System.String"))
                .Add("BusnsDate", Type.GetType("System.String"))
                .Add("ROI", Type.GetType("System.String"))
                .Add("IntVarTmp", Type.GetType("System.String"))
                .Add("IntVarTemp", Type.GetType("System.String"))
                .Add("AddressRdOnly", Type.GetType("System.String"))
                .Add("MnuID", Type.GetType("System.String"))
                .Add("ScrMVal", Type.GetType("System.String"))
                .Add("LODGrid_GrdXml", Type.GetType("System.String"))
                .Add("LODGrid_TotXml", Type.GetType("System.String"))
                .Add("LODGrid_DelRows", Type.GetType("System.String"))
                ' Only non-string column. FnAssignToDataset fills it from GRDLODGrid.GetRecCnt,
                ' which therefore has to yield a value convertible to Int32.
                .Add("LODGrid_GridRecCnt", Type.GetType("System.Int32"))
                .Add("DepInterestRate", Type.GetType("System.String"))
                .Add("InterestParameter", Type.GetType("System.String"))
                .Add("InterestRate", Type.GetType("System.String"))
            End With
            dsFlds.Tables.Add("CUS_tCusMst")
            odrNew = dsFlds.Tables("CUS_tCusMst").NewRow
            dsFlds.Tables("CUS_tCusMst").Rows.Add(odrNew)
            dsCol = dsFlds.Tables("CUS_tCusMst").Columns
            With dsCol
                .Add("MemFatHusFName", Type.GetType("System.String"))
                .Add("MemFatHusMName", Type.GetType("System.String"))
                .Add("MemId", Type.GetType("System.String"))
                .Add("SurType", Type.GetType("System.String"))
                .Add("MemFatHusLName", Type.GetType("System.String"))
                .Add("DOB", Type.GetType("System.String"))
                .Add("WhetherRepatriate", Type.GetType("System.String"))
            End With
            dsFlds.Tables.Add("SAM_tLienRefDet")
            odrNew = dsFlds.Tables("SAM_tLienRefDet").NewRow
            dsFlds.Tables("SAM_tLienRefDet").Rows.Add(odrNew)
            dsCol = dsFlds.Tables("SAM_tLienRefDet").Columns
            With dsCol
                .Add("Br_FKID", Type.GetType("System.String"))
                .Add("Prd_FKID", Type.GetType("System.String"))
                .Add("BrID_SAM_tLienRefDet", Type.GetType("System.String"))
                .Add("PrdID_SAM_tLienRefDet", Type.GetType("System.String"))
                .Add("AcctID_SAM_tLienRefDet", Type.GetType("System.String"))
                .Add("DepAccruInt", Type.GetType("System.String"))
                .Add("EligibleAmt", Type.GetType("System.String"))
            End With
            dsFlds.Tables.Add("SAM_tAddDetl")
            odrNew = dsFlds.Tables("SAM_tAddDetl").NewRow
            dsFlds.Tables("SAM_tAddDetl").Rows.Add(odrNew)
            dsCol = dsFlds.Tables("SAM_tAddDetl").Columns
            With dsCol
                .Add("ADDRESS", Type.GetType("System.String"))
            End With
            dsFlds.Tables.Add("DEP_tDepAcctMst")
            odrNew = dsFlds.Tables("DEP_tDepAcctMst").NewRow
            dsFlds.Tables("DEP_tDepAcctMst").Rows.Add(odrNew)
            dsCol = dsFlds.Tables("DEP_tDepAcctMst").Columns
            With dsCol
                .Add("ApplntLName", Type.GetType("System.String"))
                .Add("DepAmt", Type.GetType("System.String"))
                .Add("DepDt", Type.GetType("System.String"))
                .Add("MatDt", Type.GetType("System.String"))
            End With
            dsFlds.Tables.Add("LON_tAcctCharges")
            odrNew = dsFlds.Tables("LON_tAcctCharges").NewRow
            dsFlds.Tables("LON_tAcctCharges").Rows.Add(odrNew)
            dsCol = dsFlds.Tables("LON_tAcctCharges").Columns
            With dsCol
                .Add("ChargeId", Type.GetType("System.String"))
            End With
            dsFlds.Tables.Add("TBLCONTROLDEF")
            odrNew = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(odrNew)
            dsCol = dsFlds.Tables("TBLCONTROLDEF").Columns
            With dsCol
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
                .Add("DisableAll", Type.GetType("System.String"))
            End With
            ' TBLOMTASK gets a row here but no values from controls. FnAssignToDataset only makes
            ' sure the row exists and then passes the DataSet to ProcClearOMTaskDS.
            dsFlds.Tables.Add("TBLOMTASK")
            odrNew = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(odrNew)
            dsCol = dsFlds.Tables("TBLOMTASK").Columns
            With dsCol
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
    ''' Copies the bound controls into row 0 of their tables in dsFlds, in the order FnInitDataset
    ''' created the tables. It expects dsFlds and all nine tables to exist: a missing row is
    ''' recreated, but a missing table or column throws.
    ''' </summary>
    Public Function FnAssignToDataset()
        Try
            ' Recreates row 0 if the table has been emptied, so the With block below has a row to
            ' write to. Rows beyond the first are left untouched.
            If dsFlds.Tables("LON_tInstEnt").Rows.Count <= 0 Then
                Dim dr As DataRow
                dr = dsFlds.Tables("LON_tInstEnt").NewRow
                dsFlds.Tables("LON_tInstEnt").Rows.Add(dr)
            End If
            With dsFlds.Tables("LON_tInstEnt").Rows(0)
                .Item("DBrID") = DTXTBrID.Text
                .Item("BrID") = TXTBrID.Text
                .Item("DPrdID") = DLBLPrdID.Text
                .Item("PrdID") = LBLPrdID.Text
                .Item("DAcctID") = DTXTAcctID.Text
                .Item("AcctID") = TXTAcctID.Text
                .Item("AlterAcctID") = VLBAlterAcctID.Text
                .Item("OprBrID") = HDNOprBrID.Value
                .Item("BrID_FK") = HDNBrID_FK.Value
                .Item("PrdID_FK") = HDNPrdID_FK.Value
                .Item("CusID_FK") = HDNCusID_FK.Value
                .Item("Title") = HDNTitle.Value
                .Item("Initial") = HDNInitial.Value
                .Item("MemFName") = HDNMemFName.Value
                .Item("MemMName") = HDNMemMName.Value
                .Item("AppliedAmt") = HDNAppliedAmt.Value
                .Item("TotEligibleAmt") = HDNTotEligibleAmt.Value
                .Item("ValueDt") = HDNValueDt.Value
                .Item("ProcessingDt") = HDNProcessingDt.Value
                .Item("DCusBrID") = DVLBCusBrID.Text
                .Item("CusBrID") = VLBCusBrID.Text
                .Item("CusID") = VLBCusID.Text
                .Item("MemLName") = VLBMemLName.Text
                ' Checkbox state goes through FnRtnBlnValue rather than being stored from Checked
                ' directly, so the stored text is whatever that helper returns.
                .Item("AcctLevelAdd") = FnRtnBlnValue(CHKAcctLevelAdd)
                .Item("PurpofLn") = VLBPurpofLn.Text
                .Item("DSectorCode") = DVLBSectorCode.Text
                .Item("SectorCode") = VLBSectorCode.Text
                .Item("SanctionAmt") = VLBSanctionAmt.Text
                .Item("LnAmt") = VLBLnAmt.Text
                .Item("SanctionDt") = VLBSanctionDt.Text
                .Item("OpeningDt") = VLBOpeningDt.Text
                .Item("ExpiryDt") = VLBExpiryDt.Text
                .Item("CyID") = VLBCyID.Text
                ' SelectedItem is Nothing when a list has no selection. Both combo boxes therefore
                ' need a selected item here, or this line throws NullReferenceException.
                .Item("SplRateID") = CBOSplRateID.SelectedItem.Value
                .Item("IntVariance") = CBOIntVariance.SelectedItem.Value
                .Item("IntVarRate") = VLBIntVarRate.Text
                ' Remarks is the only value passed through objEncoder.Encode before being stored,
                ' so it reaches the XML in encoded form.
                .Item("Remarks") = objEncoder.Encode(MULRemarks.Text)
            End With
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim dr As DataRow
                dr = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(dr)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("DefaulterList") = VLBDefaulterList.Text
                .Item("AddressHdn") = HDNAddressHdn.Value
                .Item("AcctCharge") = HDNAcctCharge.Value
                .Item("IntParam") = HDNIntParam.Value
                .Item("BusnsDate") = HDNBusnsDate.Value
                .Item("ROI") = HDNROI.Value
                .Item("IntVarTmp") = HDNIntVarTmp.Value
                .Item("IntVarTemp") = HDNIntVarTemp.Value
                .Item("AddressRdOnly") = HDNAddressRdOnly.Value
                .Item("MnuID") = HDNMnuID.Value
                .Item("ScrMVal") = HDNScrMVal.Value
                ' Grid contents travel as four values from GRDLODGrid: grid XML, totals XML,
                ' deleted rows and a record count, all in the single TBLCONTROL row.
                .Item("LODGrid_GrdXml") = GRDLODGrid.GetGridXml
                .Item("LODGrid_TotXml") = GRDLODGrid.GetTotXml
                .Item("LODGrid_DelRows") = GRDLODGrid.GetDelRows
                .Item("LODGrid_GridRecCnt") = GRDLODGrid.GetRecCnt
                .Item("DepInterestRate") = HDNDepInterestRate.Value
            End With
            If dsFlds.Tables("CUS_tCusMst").Rows.Count <= 0 Then
                Dim dr As DataRow
                dr = dsFlds.Tables("CUS_tCusMst").NewRow
                dsFlds.Tables("CUS_tCusMst").Rows.Add(dr)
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
            If dsFlds.Tables("SAM_tLienRefDet").Rows.Count <= 0 Then
                Dim dr As DataRow
                dr = dsFlds.Tables("SAM_tLienRefDet").NewRow
                dsFlds.Tables("SAM_tLienRefDet").Rows.Add(dr)
            End If
            With dsFlds.Tables("SAM_tLienRefDet").Rows(0)
                .Item("Br_FKID") = HDNBr_FKID.Value
                .Item("Prd_FKID") = HDNPrd_FKID.Value
                .Item("BrID_SAM_tLienRefDet") = HDNBrID_SAM_tLienRefDet.Value
                .Item("PrdID_SAM_tLienRefDet") = HDNPrdID_SAM_tLienRefDet.Value
                .Item("AcctID_SAM_tLienRefDet") = HDNAcctID_SAM_tLienRefDet.Value
                .Item("DepAccruInt") = HDNDepAccruInt.Value
                .Item("EligibleAmt") = HDNEligibleAmt.Value
            End With
            If dsFlds.Tables("SAM_tAddDetl").Rows.Count <= 0 Then
                Dim dr As DataRow
                dr = dsFlds.Tables("SAM_tAddDetl").NewRow
                dsFlds.Tables("SAM_tAddDetl").Rows.Add(dr)
            End If
            With dsFlds.Tables("SAM_tAddDetl").Rows(0)

            End With
            If dsFlds.Tables("DEP_tDepAcctMst").Rows.Count <= 0 Then
                Dim dr As DataRow
                dr = dsFlds.Tables("DEP_tDepAcctMst").NewRow
                dsFlds.Tables("DEP_tDepAcctMst").Rows.Add(dr)
            End If
            With dsFlds.Tables("DEP_tDepAcctMst").Rows(0)
                .Item("ApplntLName") = HDNApplntLName.Value
                .Item("DepAmt") = HDNDepAmt.Value
                .Item("DepDt") = HDNDepDt.Value
                .Item("MatDt") = HDNMatDt.Value
            End With
            If dsFlds.Tables("LON_tAcctCharges").Rows.Count <= 0 Then
                Dim dr As DataRow
                dr = dsFlds.Tables("LON_tAcctCharges").NewRow
                dsFlds.Tables("LON_tAcctCharges").Rows.Add(dr)
            End If
            With dsFlds.Tables("LON_tAcctCharges").Rows(0)
                ' Checked items of CKLChargeId are folded into one string by FnGetFromChkLst, so
                ' LON_tAcctCharges still holds a single row.
                .Item("ChargeId") = FnGetFromChkLst(CKLChargeId)
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim dr As DataRow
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
                Dim dr As DataRow
                dr = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(dr)
            End If
            ' Runs last, once every table including TBLOMTASK has a row 0, and receives the whole
            ' DataSet rather than one table.
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function
#End Region 'Interface Function Handling
End Class
