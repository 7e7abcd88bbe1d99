' Code-behind for a loan-on-cash-certificate page: it resets the page's field dataset, switches
' between key and non-key input controls, and runs the round trips to the server-side object
' manager. FnClearDataset makes sure each table in dsFlds has a row 0 and blanks it.
' FnShowNonKeyFlds enables one group of controls, disables the other, and then moves focus.
' FnExecuteValues, FnPrintValues, FnUIEventRtnFuncs and FnPageInitFuncs each stamp evDateTime,
' serialize dsFlds through objXmlMsg, send it to objOMan and load the reply XML back into dsFlds.
' Each then calls FnExecuteTask, which turns the returned pipe-separated task list into startup
' script and runs the same tasks on the server.
#Region "Imports"
Option Explicit On

Imports WELNONO.OM_Loans
Imports System.Data
Imports System.Xml.Serialization
Imports System.Web.UI.Page
Imports WELNONOFRW.FRW.TTXMLMessage
#End Region

Partial Public Class UL_LoanOnCashCertificate_View
    Inherits System.Web.UI.Page



    ''' <summary>
    ''' Called by FnShowNonKeyFlds right after FnEnableParentFrmCtls with the same flag, or with
    ''' False on a child page; its Try block only rethrows.
    ''' </summary>
    Public Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Called by FnShowNonKeyFlds with the same flag as FnEnableCtls; any error is rethrown
    ''' unchanged to the caller.
    ''' </summary>
    Public Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function
    ''This is the function to set/change values of Server or Non-Server AddDetails
    Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            ' Only the set direction does anything: with SetXml True, Hdnxml receives column
            ' CtlName of the first row of TableName. With SetXml False the call returns without
            ' effect. An empty table or unknown column makes the indexing throw, and the Catch
            ' rethrows it.
            If SetXml Then
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0).Item(CtlName)
            End If
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Resets the form data so that every listed table holds a usable row 0 with blank values. A
    ''' later FuncSetXMLString call therefore serializes empty fields rather than stale ones from a
    ''' previous record.
    ''' </summary>
    Public Function FnClearDataset()
        Try

            ' The Rows.Count check covers an empty table: a new row is added so the Rows(0) access
            ' below cannot fail. A table that already has rows keeps them all, and only the first
            ' one is blanked.
            If dsFlds.Tables("LON_tInstEnt").Rows.Count <= 0 Then
                Dim dtrLONTInstEnt As DataRow = dsFlds.Tables("LON_tInstEnt").NewRow
                dsFlds.Tables("LON_tInstEnt").Rows.Add(dtrLONTInstEnt)
            End If

            ' Every column is set to an empty string, so a column missing from the table's schema
            ' makes Item throw and stops the reset part way through.
            With dsFlds.Tables("LON_tInstEnt").Rows(0)
                .Item("DBrID") = ""
                .Item("BrID") = ""
                .Item("DPrdID") = ""
                .Item("PrdID") = ""
                .Item("DAcctID") = ""
                .Item("AcctID") = ""
                .Item("AlterAcctID") = ""
                .Item("OprBrID") = ""
                .Item("BrID_FK") = ""
                .Item("PrdID_FK") = ""
                .Item("CusID_FK") = ""
                .Item("Title") = ""
                .Item("Initial") = ""
                .Item("MemFName") = ""
                .Item("MemMName") = ""
                .Item("AppliedAmt") = ""
                .Item("TotEligibleAmt") = ""
                .Item("ValueDt") = ""
                .Item("ProcessingDt") = ""
                .Item("DCusBrID") = ""
                .Item("CusBrID") = ""
                .Item("CusID") = ""
                .Item("MemLName") = ""
                .Item("AcctLevelAdd") = ""
                .Item("PurpofLn") = ""
                .Item("DSectorCode") = ""
                .Item("SectorCode") = ""
                .Item("SanctionAmt") = ""
                .Item("LnAmt") = ""
                .Item("SanctionDt") = ""
                .Item("OpeningDt") = ""
                .Item("ExpiryDt") = ""
                .Item("CyID") = ""
                .Item("SplRateID") = ""
                .Item("IntVariance") = ""
                .Item("IntVarRate") = ""
                .Item("Remarks") = ""
            End With
            ' TBLCONTROL holds page-level helper values, such as the grid XML, the deleted-row
            ' list and the interest fields, rather than entity data. It gets the same
            ' ensure-a-row-then-blank treatment.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim dtrTBLCONTROL As DataRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(dtrTBLCONTROL)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("DefaulterList") = ""
                .Item("AddressHdn") = ""
                .Item("AcctCharge") = ""
                .Item("IntParam") = ""
                .Item("BusnsDate") = ""
                .Item("ROI") = ""
                .Item("IntVarTmp") = ""
                .Item("IntVarTemp") = ""
                .Item("AddressRdOnly") = ""
                .Item("MnuID") = ""
                .Item("ScrMVal") = ""
                .Item("LODGrid_GrdXml") = ""
                .Item("LODGrid_TotXml") = ""
                .Item("LODGrid_DelRows") = ""
                ' The grid record count is the only field in this method reset to 0 instead of an
                ' empty string, so code that reads it as a number still gets a value.
                .Item("LODGrid_GridRecCnt") = 0
                .Item("DepInterestRate") = ""
                .Item("InterestParameter") = ""
                .Item("InterestRate") = ""
            End With
            If dsFlds.Tables("CUS_tCusMst").Rows.Count <= 0 Then
                Dim dtrCUSTCusMst As DataRow = dsFlds.Tables("CUS_tCusMst").NewRow
                dsFlds.Tables("CUS_tCusMst").Rows.Add(dtrCUSTCusMst)
            End If
            With dsFlds.Tables("CUS_tCusMst").Rows(0)
                .Item("MemFatHusFName") = ""
                .Item("MemFatHusMName") = ""
                .Item("MemId") = ""
                .Item("SurType") = ""
                .Item("MemFatHusLName") = ""
                .Item("DOB") = ""
                .Item("WhetherRepatriate") = ""
            End With
            If dsFlds.Tables("SAM_tLienRefDet").Rows.Count <= 0 Then
                Dim dtrSAMtLienRefDet As DataRow = dsFlds.Tables("SAM_tLienRefDet").NewRow
                dsFlds.Tables("SAM_tLienRefDet").Rows.Add(dtrSAMtLienRefDet)
            End If
            With dsFlds.Tables("SAM_tLienRefDet").Rows(0)
                .Item("Br_FKID") = ""
                .Item("Prd_FKID") = ""
                .Item("BrID_SAM_tLienRefDet") = ""
                .Item("PrdID_SAM_tLienRefDet") = ""
                .Item("AcctID_SAM_tLienRefDet") = ""
                .Item("DepAccruInt") = ""
                .Item("EligibleAmt") = ""
            End With
            If dsFlds.Tables("SAM_tAddDetl").Rows.Count <= 0 Then
                Dim dtrSAMtAddDetl As DataRow = dsFlds.Tables("SAM_tAddDetl").NewRow
                dsFlds.Tables("SAM_tAddDetl").Rows.Add(dtrSAMtAddDetl)
            End If
            With dsFlds.Tables("SAM_tAddDetl").Rows(0)
                .Item("ADDRESS") = ""
            End With
            If dsFlds.Tables("DEP_tDepAcctMst").Rows.Count <= 0 Then
                Dim dtrDEPtDepAcctMst As DataRow = dsFlds.Tables("DEP_tDepAcctMst").NewRow
                dsFlds.Tables("DEP_tDepAcctMst").Rows.Add(dtrDEPtDepAcctMst)
            End If
            With dsFlds.Tables("DEP_tDepAcctMst").Rows(0)
                .Item("ApplntLName") = ""
                .Item("DepAmt") = ""
                .Item("DepDt") = ""
                .Item("MatDt") = ""
            End With
            If dsFlds.Tables("LON_tAcctCharges").Rows.Count <= 0 Then
                Dim dtrLONtAcctCharges As DataRow = dsFlds.Tables("LON_tAcctCharges").NewRow
                dsFlds.Tables("LON_tAcctCharges").Rows.Add(dtrLONtAcctCharges)
            End If
            With dsFlds.Tables("LON_tAcctCharges").Rows(0)
                .Item("ChargeId") = ""
            End With
            ' TBLCONTROLDEF is blanked the same way, including the DisableAll and URL flags, so no
            ' control setting carries over after a clear.
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim drtblControlDef As DataRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drtblControlDef)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With
            ' For TBLOMTASK only row 0's existence is ensured here; its values are not blanked in
            ' this method.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim drtblOMTaskInfo As DataRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drtblOMTaskInfo)
            End If
            ' Runs after all the rows above exist and receives the whole dataset, so it can rely
            ' on TBLOMTASK having a row 0.
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' ShwNonKeyflds True enables the data-entry controls and disables the key controls; False does
    ''' the reverse. IsSetFocus False leaves focus where it is.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)

        Try
            ' On a child page every parent-frame group is disabled whatever the flag, so only this
            ' page's own controls can be edited.
            If IsChildPage Then
                FnEnableParentFrmCtls(False)
                FnEnableParentFrmSubCtls(False)
                FnEnableParentFrmKeyCtls(False)
                FnEnableParentFrmSubKeyCtls(False)
            Else
                FnEnableParentFrmCtls(ShwNonKeyflds)
                FnEnableParentFrmSubCtls(ShwNonKeyflds)
                FnEnableParentFrmKeyCtls(Not ShwNonKeyflds)
                FnEnableParentFrmSubKeyCtls(Not ShwNonKeyflds)
            End If
            ' This page's own controls follow the flag in both branches above; only the
            ' parent-frame handling depends on IsChildPage.
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not ShwNonKeyflds)
            FnEnableSubKeyCtls(Not ShwNonKeyflds)
            ' Focus is set only after the enabling calls. FnFocusToFirstKCtl checks
            ' TXTBrID.Enabled, so after FnEnableKeyCtls(True) the branch box can receive focus.
            If IsSetFocus = True Then
                If ShwNonKeyflds Then
                    FnFocusToFirstCtl()
                Else
                    FnFocusToFirstKCtl()
                End If
            End If
        Catch
            Throw
        End Try
    End Function


    Public Function FnFocusToFirstKCtl()
        Try
            ' Both branches do the same thing: focus goes to TXTBrID only if it is enabled, and
            ' otherwise no focus call is made.
            If IsChildPage Then

                If TXTBrID.Enabled Then
                    SetFocus("TXTBrID")
                End If
            Else


                If TXTBrID.Enabled Then
                    SetFocus("TXTBrID")
                End If

            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sends the page for server-side execution. The form values are assigned into dsFlds first, so
    ''' the serialized XML reflects what the user entered.
    ''' </summary>
    Public Function FnExecuteValues()

        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            ' The timestamp is the date in Global_asax.DateFormat, two spaces, then
            ' TimeSpan.ToString of the time of day. For example, 14:05:09.5 gives
            ' "14:05:09.5000000" after the date.
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            ' The reply must have at least two elements. Element 1 is the result XML that
            ' FuncGetXMLString loads back into dsFlds, and element 0 becomes this function's
            ' return value.
            Dim arrRetStr As String() = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrRetStr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = arrRetStr(0)
            ' Runs after the reply has been loaded, so the evTaskName value it reads is the one
            ' the server returned.
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Follows the same path as FnExecuteValues and also calls FnSetToDB. Only the returned
    ''' variable differs.
    ''' </summary>
    Public Function FnPrintValues()

        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim arrRetStr As String() = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrRetStr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = arrRetStr(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Sends a single control event: CtlName and EventName go to FnCallFrmUIEvent along with the
    ''' serialized dataset. The reply is handled like the other round trips.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String

        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim arrRetStr As String() = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrRetStr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = arrRetStr(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Unlike the other round trips, this one does not call FnAssignToDataset. dsFlds is sent to
    ''' FnInitPage in whatever state it is in, apart from the new evDateTime.
    ''' </summary>
    Public Function FnPageInitFuncs() As String

        Try
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim arrRetStr As String() = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrRetStr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = arrRetStr(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Splits Value on "|" and works in two modes. With FnName set, it builds one JavaScript call
    ''' per task, so "A|B" with "FnExecuteTasks" gives "FnExecuteTasks('A');FnExecuteTasks('B');".
    ''' With FnName empty, it runs FnExeCuteServerTasks once per task and returns Nothing.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim i As Integer
            Dim RtnValue As String
            ' VB's Split returns one empty element for an empty Value, so this function alone
            ' would emit one call with ''. FnExecuteTask screens out empty values before calling
            ' it.
            Dim aryTaskGrp() As String = Split(Value, "|")
            For i = 0 To aryTaskGrp.Length - 1
                If FnName <> "" Then
                    ' RtnValue starts as Nothing, and VB string concatenation treats Nothing as
                    ' "", so the first pass needs no initialisation.
                    RtnValue = RtnValue & FnName & "('" & aryTaskGrp(i) & "');"
                Else
                    FnExeCuteServerTasks(aryTaskGrp(i))
                End If
            Next
            Return RtnValue

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reads the task list the server placed in evTaskName and acts on it twice: once as client
    ''' startup script and once as server-side task calls.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String

        Try
            ' The task list is kept in ViewState, so it is still there when the page posts back.
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            Dim ExeuteTask As String
            ' An empty or missing task value skips everything, including the script registration
            ' and AsgnEntColintoStorage.
            If ViewState("ScrTaskName") <> "" Then
                ExeuteTask = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                If IsFromPB = False Then
                    ' Startup scripts are keyed, and a second registration under an already-used
                    ' key in the same request counts as a duplicate and is not rendered. The
                    ' separate "DefaultExecuteTask" key for IsFromPB lets that script render
                    ' alongside the normal one.
                    RegisterStartupScript("ExecuteTask", ExeuteTask)
                Else
                    RegisterStartupScript("DefaultExecuteTask", ExeuteTask) ''in this else, for PB button to check the values.
                End If

                ' This second pass uses an empty function name, so each task goes to
                ' FnExeCuteServerTasks. Its return value is not used.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                ' Reached only when a task list was present, after both the client and server
                ' passes.
                AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function

#Region "xml generated from function [ FnXMLforCaption ] on Sat, Jan 10 2015"

    ''' <summary>
    ''' Returns a fixed XML document with a DETAIL root and one Table element per control, each
    ''' pairing PageCtlName with its display caption. Several names share a caption, such as both
    ''' AcctID columns showing "Account ID". Some captions keep trailing spaces exactly as written.
    ''' </summary>
    Public Function FnXMLforCaption() As String

        Try
            Return "<DETAIL>  <Table>    <PageCtlName>AccountInformation</PageCtlName>    <PageCtlCaption>AccountInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AcctCharge</PageCtlName>    <PageCtlCaption>AcctCharge</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AcctID</PageCtlName>    <PageCtlCaption>Account ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AcctID_SAM_tLienRefDet</PageCtlName>    <PageCtlCaption>Account ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AcctLevelAdd</PageCtlName>    <PageCtlCaption>Account Level Address </PageCtlCaption>  </Table>  <Table>    <PageCtlName>ADDRESS</PageCtlName>    <PageCtlCaption>Address</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AddressHdn</PageCtlName>    <PageCtlCaption>AddressHdn</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AddressRdOnly</PageCtlName>    <PageCtlCaption>AddressRdOnly</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AlterAcctID</PageCtlName>    <PageCtlCaption>Alternative Account ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AppliedAmt</PageCtlName>    <PageCtlCaption>Applied Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ApplntLName</PageCtlName>    <PageCtlCaption>Account Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Br_FKID</PageCtlName>    <PageCtlCaption>Br_FKID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BrID</PageCtlName>    <PageCtlCaption>Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BrID_FK</PageCtlName>    <PageCtlCaption>BrID_FK</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BrID_SAM_tLienRefDet</PageCtlName>    <PageCtlCaption>Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BusnsDate</PageCtlName>    <PageCtlCaption>Business Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ChargeId</PageCtlName>    <PageCtlCaption>A/C Charge</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CusBrID</PageCtlName>    <PageCtlCaption>Customer Branch ID </PageCtlCaption>  </Table>  <Table>    <PageCtlName>CusID</PageCtlName>    <PageCtlCaption>Customer/Folio NO</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CusID_FK</PageCtlName>    <PageCtlCaption>CusID_FK</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CustomerInformation</PageCtlName>    <PageCtlCaption>CustomerInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CyID</PageCtlName>    <PageCtlCaption>Currency</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DefaulterList</PageCtlName>    <PageCtlCaption>Defaulter List</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DepAccruInt</PageCtlName>    <PageCtlCaption>Deposit Accrued Interest </PageCtlCaption>  </Table>  <Table>    <PageCtlName>DepAmt</PageCtlName>    <PageCtlCaption>Deposit Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DepDt</PageCtlName>    <PageCtlCaption>Date of Deposit</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DepInterestRate</PageCtlName>    <PageCtlCaption>Deposit Rate of Interest</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DepositInformation</PageCtlName>    <PageCtlCaption>DepositInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DOB</PageCtlName>    <PageCtlCaption>Date of Birth</PageCtlCaption>  </Table>  <Table>    <PageCtlName>EligibleAmt</PageCtlName>    <PageCtlCaption>Eligible Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ExpiryDt</PageCtlName>    <PageCtlCaption>Date of Expiry</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Initial</PageCtlName>    <PageCtlCaption>Initial</PageCtlCaption>  </Table>  <Table>    <PageCtlName>InterestInformation</PageCtlName>    <PageCtlCaption>InterestInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>InterestParameter</PageCtlName>    <PageCtlCaption>Interest Parameter</PageCtlCaption>  </Table>  <Table>    <PageCtlName>InterestRate</PageCtlName>    <PageCtlCaption>Rate of Interest</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntParam</PageCtlName>    <PageCtlCaption>IntParam</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntVariance</PageCtlName>    <PageCtlCaption>Interest Variance </PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntVarRate</PageCtlName>    <PageCtlCaption>Interest Variance Rate </PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntVarTemp</PageCtlName>    <PageCtlCaption>IntVarTemp</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntVarTmp</PageCtlName>    <PageCtlCaption>IntVarTmp</PageCtlCaption>  </Table>  <Table>    <PageCtlName>LnAmt</PageCtlName>    <PageCtlCaption>Loan Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>LoanInformation</PageCtlName>    <PageCtlCaption>LoanInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>LODGrid</PageCtlName>    <PageCtlCaption>LODGrid</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MatDt</PageCtlName>    <PageCtlCaption>Date of Maturity</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemFatHusFName</PageCtlName>    <PageCtlCaption>Account Father / Husband First Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemFatHusLName</PageCtlName>    <PageCtlCaption>SurName</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemFatHusMName</PageCtlName>    <PageCtlCaption>Account Father / Husband Middle Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemFName</PageCtlName>    <PageCtlCaption>Account First Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemId</PageCtlName>    <PageCtlCaption>Member ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemLName</PageCtlName>    <PageCtlCaption>Account Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemMName</PageCtlName>    <PageCtlCaption>Account Middle Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MnuID</PageCtlName>    <PageCtlCaption>MnuID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OpeningDt</PageCtlName>    <PageCtlCaption>First Disb Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OprBrID</PageCtlName>    <PageCtlCaption>Operation Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>Loan On Cash Certificate</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Prd_FKID</PageCtlName>    <PageCtlCaption>Prd_FKID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PrdID</PageCtlName>    <PageCtlCaption>Product ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PrdID_FK</PageCtlName>    <PageCtlCaption>PrdID_FK</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PrdID_SAM_tLienRefDet</PageCtlName>    <PageCtlCaption>Product ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ProcessingDt</PageCtlName>    <PageCtlCaption>Processing Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PurpofLn</PageCtlName>    <PageCtlCaption>Purpose of Loan </PageCtlCaption>  </Table>  <Table>    <PageCtlName>RemarkInformation</PageCtlName>    <PageCtlCaption>RemarkInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Remarks</PageCtlName>    <PageCtlCaption>Remarks</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ROI</PageCtlName>    <PageCtlCaption>ROI</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SanctionAmt</PageCtlName>    <PageCtlCaption>Sanction Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SanctionDt</PageCtlName>    <PageCtlCaption>Date of  Sanction</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ScrMVal</PageCtlName>    <PageCtlCaption>ScrMVal</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SectorCode</PageCtlName>    <PageCtlCaption>Sector</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SplRateID</PageCtlName>    <PageCtlCaption>Special Rate</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SurType</PageCtlName>    <PageCtlCaption>SurType</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Title</PageCtlName>    <PageCtlCaption>Title</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TotEligibleAmt</PageCtlName>    <PageCtlCaption>Loan Eligible Amount </PageCtlCaption>  </Table>  <Table>    <PageCtlName>ValueDt</PageCtlName>    <PageCtlCaption>Value Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>WhetherRepatriate</PageCtlName>    <PageCtlCaption>Whether Repatriate</PageCtlCaption>  </Table></DETAIL>"

        Catch
            Throw
        End Try
    End Function

#End Region


    ''' <summary>
    ''' Receives one task name per call from the server pass of FnSplitTaskGrp; its result is not
    ''' used by that caller.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
    End Function


End Class
