' Switches the page's controls between key-entry mode and detail mode, resets the working dataset,
' and runs the page's server round trips. The enable functions turn the key controls (TXTBrID,
' LBLPrdID, TXTAcctID and the TTFTXTBrID and TTFTXTAcctID find anchors) on or off opposite to the
' non-key controls, and FnShowNonKeyFlds drives them together and then sets focus. FnClearDataset
' blanks row 0 of each dsFlds table. The execute, print, UI-event and page-init functions each
' stamp evDateTime, serialize dsFlds through objXmlMsg, send it to objOMan, read the reply back
' into dsFlds, and call FnExecuteTask, which turns returned task names into startup script and
' server task calls.
Imports System.Data
Imports System.Web.UI.WebControls
Imports System.Web.UI.Page
Imports System.Web
Imports System.Web.HttpContext
Imports WELNONOFRW.FRW.TTXMLMessage
Imports TTDataAccess.SQL
Imports WELNONO.OM_Loans.OM_AcctCreation

Partial Public Class UL_SecuredLoan_View
    Inherits System.Web.UI.Page

#Region "Manual Functions"

    ''Enable all the key controls
    ''This function is used to Enable or Disable all Key Ctls.
    ''Manual will contain only the Key fields attached to anchor tags
    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        ' Sets the Enabled state of the three key controls to the same value; FnShowNonKeyFlds
        ' passes the inverse of its non-key flag, so key fields are editable only when detail
        ' fields are not.
        Try
            ''## Enabling Ando Disabling Key Textboxes
            TXTBrID.Enabled = Enabled
            LBLPrdID.Enabled = Enabled
            TXTAcctID.Enabled = Enabled

        Catch
            ' A bare Throw rethrows the original exception with its stack trace, so callers see
            ' exactly what failed inside the Try; every function here follows the same pattern.
            Throw
        End Try
    End Function

    ''This function is used to Enable or Disable all Key Sub Ctls on parent page fields.
    ''Manual will contain only the subKey fields attached to anchor tag images in parent fields
    Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try


        Catch
            Throw
        End Try
    End Function

    ''Enable all the SubKey controls
    ''This function is used to Enable or Disable all Key Ctls.
    ''Manual will contain only the Key fields attached to anchor tags
    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        ' Handles the find anchors beside the branch and account key fields: Disabled takes the
        ' inverse of Enabled, so passing True makes both anchors clickable.
        Try
            '## Showing and Hiding Anchor tags depending Upon the screen mode
            TTFTXTBrID.Disabled = Not Enabled
            TTFTXTAcctID.Disabled = Not Enabled


            '## Showing And Hiding Images Depending upon the screen mode
            TTFTXTBrID.Attributes.Remove("Class")
            TTFTXTAcctID.Attributes.Remove("Class")
            If Enabled = True Then
                TTFTXTBrID.Attributes.Add("Class", "find")
                TTFTXTAcctID.Attributes.Add("Class", "find")
            Else
                TTFTXTBrID.Attributes.Add("Class", "finddisabled")
                TTFTXTAcctID.Attributes.Add("Class", "finddisabled")
            End If


        Catch
            Throw
        End Try
    End Function

    ''This function is used to Enable or Disable child page controls.
    ''Manual will contain the sub anchor tags.
    Public Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try


        Catch
            Throw
        End Try
    End Function

    '##---------------------------------------------------------------------
    ''This function is used to Enable or Disable child page controls.
    ''Manual will contain the sub anchor tags.
    Public Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try


        Catch
            Throw
        End Try
    End Function

    ''Function to get or Set the details fields to and from the Hidden Fields. It will store values into
    ''Hdn XML Fields and or get values from the Hidden Fields to DataSet
    ''CtlName - Name of the Control
    ''TableName - DAta Table name from which the CtlName comes
    ''SetXml - True - Name to be set, False - NAme to be get
    Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        ' When SetXml is True, copies the CtlName column of row 0 of the TableName table in dsFlds
        ' into Hdnxml.Value; when it is False, nothing is changed. A table with no rows makes
        ' Rows(0) throw, and the exception is rethrown.
        Try
            If SetXml Then
                '###### Used to Set the Value of the Control to Details Table
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0).Item(CtlName)
            End If
        Catch
            Throw
        End Try
    End Function

    '##---------------------------------------------------------------------
    ''Function Used for Clearing the Dataset
    Public Function FnClearDataset()
        Try
            Dim DrTINSTENT As DataRow
            Dim DrTBLCONTROL As DataRow
            Dim DrCUSTMST As DataRow
            Dim DrSamAddDetail As DataRow
            Dim DrLONTAcctCharges As DataRow
            Dim DrTblCntrlDef As DataRow
            Dim DrOperTask As DataRow

            ' Each table is handled the same way: if it has no rows, a new row is added first, so
            ' the Rows(0) access that follows cannot fail on an empty table. Only row 0 is
            ' blanked; any further rows stay as they are. Every table named here must already
            ' exist in dsFlds, because Tables(name) returns Nothing for an unknown name and the
            ' next member access then throws.
            If dsFlds.Tables("LON_tInstEnt").Rows.Count <= 0 Then
                DrTINSTENT = dsFlds.Tables("LON_tInstEnt").NewRow
                dsFlds.Tables("LON_tInstEnt").Rows.Add(DrTINSTENT)
            End If
            ' Every listed column of the working row is set to an empty string rather than DBNull,
            ' so later reads of row 0 get "" for a cleared field.
            With dsFlds.Tables("LON_tInstEnt").Rows(0)

                .Item("DBrID") = ""
                .Item("BrID") = ""
                .Item("DPrdID") = ""
                .Item("PrdID") = ""
                .Item("DAcctID") = ""
                .Item("AcctID") = ""
                .Item("AlterAcctID") = ""
                .Item("BrID_FK") = ""
                .Item("PrdID_FK") = ""
                .Item("CusID_FK") = ""
                .Item("OprBrID") = ""
                .Item("Title") = ""
                .Item("Initial") = ""
                .Item("MemFName") = ""
                .Item("MemMName") = ""
                .Item("TenureYears") = ""
                .Item("ProcessingDt") = ""
                .Item("DCusBrID") = ""
                .Item("CusBrID") = ""
                .Item("DCusID") = ""
                .Item("CusID") = ""
                .Item("MemLName") = ""
                .Item("AcctLevelAdd") = ""
                .Item("PurpofLn") = ""
                .Item("DAppRegNo") = ""
                .Item("AppRegNo") = ""
                .Item("DSectorCode") = ""
                .Item("SectorCode") = ""
                .Item("AppliedAmt") = ""
                .Item("TotEligibleAmt") = ""
                .Item("SanctionAmt") = ""
                .Item("LnAmt") = ""
                .Item("SanctionDt") = ""
                .Item("OpeningDt") = ""
                .Item("TenureMonths") = ""
                .Item("TenureDays") = ""
                .Item("ExpiryDt") = ""
                .Item("ValueDt") = ""
                .Item("DEmpDgnCd") = ""
                .Item("EmpDgnCd") = ""
                .Item("DSanctionBy") = ""
                .Item("SanctionBy") = ""
                .Item("SanctnAuth") = ""
                .Item("LSONO") = ""
                .Item("CyID") = ""
                .Item("SplRateID") = ""
                .Item("IntVariance") = ""
                .Item("IntVarRate") = ""
                .Item("MoratoriumMonth") = ""
                .Item("BalanceDays") = ""
                .Item("RepayStDt") = ""
                .Item("Remarks") = ""
            End With
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                DrTBLCONTROL = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(DrTBLCONTROL)
            End If
            ' TBLCONTROL holds the values of the page's hidden and auxiliary controls; it is
            ' blanked the same way so no value from a previous account survives the clear.
            With dsFlds.Tables("TBLCONTROL").Rows(0)

                .Item("DefaulterList") = ""
                .Item("AddressHdn") = ""
                .Item("AcctCharge") = ""
                .Item("HdnRepaySch") = ""
                .Item("IntParam") = ""
                .Item("ROI") = ""
                .Item("RepayTemp") = ""
                .Item("MnuID") = ""
                .Item("ScrMVal") = ""
                .Item("AddressRdOnly") = ""
                .Item("GroupID") = ""
                .Item("InterestParameter") = ""
                .Item("InterestRate") = ""
                .Item("RepaymentCalc") = ""
                .Item("InstallmentAmount") = ""
                .Item("RepaymentSch") = ""
                .Item("FirstMonInst") = ""
                .Item("RestMonthInst") = ""

            End With
            If dsFlds.Tables("CUS_tCusMst").Rows.Count <= 0 Then
                DrCUSTMST = dsFlds.Tables("CUS_tCusMst").NewRow
                dsFlds.Tables("CUS_tCusMst").Rows.Add(DrCUSTMST)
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
            If dsFlds.Tables("SAM_tAddDetl").Rows.Count <= 0 Then
                DrSamAddDetail = dsFlds.Tables("SAM_tAddDetl").NewRow
                dsFlds.Tables("SAM_tAddDetl").Rows.Add(DrSamAddDetail)
            End If
            With dsFlds.Tables("SAM_tAddDetl").Rows(0)

                .Item("ADDRESS") = ""

            End With
            If dsFlds.Tables("LON_tAcctCharges").Rows.Count <= 0 Then
                DrLONTAcctCharges = dsFlds.Tables("LON_tAcctCharges").NewRow
                dsFlds.Tables("LON_tAcctCharges").Rows.Add(DrLONTAcctCharges)
            End If
            With dsFlds.Tables("LON_tAcctCharges").Rows(0)

                .Item("ChargeId") = ""

            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                DrTblCntrlDef = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(DrTblCntrlDef)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)

                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""

            End With

            ' For TBLOMTASK only the row is guaranteed here; its columns are left to
            ' ProcClearOMTaskDS.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                DrOperTask = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(DrOperTask)
            End If
            ' Called after the row check above, so ProcClearOMTaskDS always gets a dsFlds whose
            ' TBLOMTASK table has at least one row.
            ProcClearOMTaskDS(dsFlds)


        Catch
            Throw
        End Try
    End Function

    ''This function is used to update the screen mode variables false to show non key fields 
    ''The Variable will be set true only when the screen is in Normal mode
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            '## If the Page is child page of any other Parent Page then Except false value of
            '   ShwNonKeyflds, All Non key and Key fields in Parent page are disabled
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
            '## Shows Non Key Fields on parent page
            FnEnableCtls(ShwNonKeyflds)
            ' The page's own non-key and key groups are always set opposite to each other, on
            ' child and standalone pages alike.
            FnEnableSubCtls(ShwNonKeyflds)

            '## Shows Key Fields on parent page
            FnEnableKeyCtls(Not ShwNonKeyflds)
            FnEnableSubKeyCtls(Not ShwNonKeyflds)

            '## Focus on the first Controls
            If IsSetFocus Then
                ' Focus follows the mode just set: detail mode goes to the first non-key control
                ' and key mode to the first key control. Passing IsSetFocus = False changes the
                ' enabled states and leaves focus alone.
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

    ''This function is used to Focus on the First Controls
    Public Function FnFocusToFirstKCtl()
        Try
            '## When Page is child Page focus will be given to First Key Field of the child page(Parent Page Field)
            If IsChildPage Then
                If TXTBrID.Enabled = True Then
                    SetFocus("TXTBrID")
                End If
            Else
                '## When Page is parent Page focus will be given to First Key Field of the parent page
                If TXTBrID.Enabled = True Then
                    SetFocus("TXTBrID")
                End If
            End If
        Catch
            Throw
        End Try
    End Function

#End Region
#Region "Add and CALLOM"
    Public Function FnExecuteValues()
        Try

            ' Control values are copied into dsFlds first, so the XML built below carries what the
            ' user has just entered.
            FnAssignToDataset()
            Dim ServerRtndXMls() As String

            ' Now is read once, so the date and time parts come from the same instant. The stamp
            ' is the date in Global_asax.DateFormat, two spaces, then TimeOfDay in TimeSpan's
            ' default form, e.g. 14:05:09.5 gives "14:05:09.5000000".
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString(), False)

            ' FuncSetXMLString serializes dsFlds with ColnEntVar, and the resulting string goes to
            ' objOMan.FnSetToDB together with blnAllowOverride.
            ServerRtndXMls = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' The second element of the returned array is passed back with dsFlds, ColnEntVar and
            ' StrDetXmlSchema, so the reply is read into the same dataset that was sent.
            objXmlMsg.FuncGetXMLString(ServerRtndXMls(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            ' The first element of the returned array becomes this function's return value.
            FnExecuteValues = ServerRtndXMls(0)

            ' Runs after the reply has been read, so the task names FnExecuteTask takes from
            ' evTaskName are the ones the server just returned.
            FnExecuteTask()

        Catch
            Throw
        End Try
    End Function


    Public Function FnPrintValues()
        ' Follows the same steps as FnExecuteValues, including FnSetToDB: fill dsFlds, stamp
        ' evDateTime, send, read the reply, return element 0, then run tasks.
        Try

            FnAssignToDataset()
            Dim ServerRtndXMls() As String

            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString(), False)

            ServerRtndXMls = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ServerRtndXMls(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnPrintValues = ServerRtndXMls(0)

            FnExecuteTask()

        Catch
            Throw
        End Try
    End Function
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            FnAssignToDataset()
            Dim ServerRtndXMls() As String

            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString(), False)

            ' Like FnExecuteValues, but the XML goes to FnCallFrmUIEvent with the name of the
            ' control and the event that fired.
            ServerRtndXMls = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)

            objXmlMsg.FuncGetXMLString(ServerRtndXMls(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = ServerRtndXMls(0)

            FnExecuteTask()

        Catch
            Throw
        End Try
    End Function
    Public Function FnPageInitFuncs() As String
        Try

            ' Unlike the other round trips, no FnAssignToDataset call comes first, so FnInitPage
            ' receives dsFlds as it stands, apart from the new evDateTime stamp.
            Dim ServerRtndXMls() As String

            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString(), False)
            ServerRtndXMls = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            objXmlMsg.FuncGetXMLString(ServerRtndXMls(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnPageInitFuncs = ServerRtndXMls(0)

            FnExecuteTask()

        Catch
            Throw
        End Try
    End Function
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim StrBfrRtnVal As String
            Dim IntCnt, IntLastIdx As Integer
            Dim StrTasks() As String

            ' The task group is a "|"-separated list, and each piece is handled in order. Example:
            ' Value "A|B" with FnName "FnExecuteTasks" returns
            ' "FnExecuteTasks('A');FnExecuteTasks('B');". An empty piece, as in "A||B", still
            ' produces an entry with ''.
            StrTasks = Split(Value, "|")
            IntLastIdx = StrTasks.Length - 1
            For IntCnt = 0 To IntLastIdx

                ' A non-empty FnName builds a script string and calls nothing on the server; an
                ' empty FnName hands each task to FnExeCuteServerTasks instead and builds no
                ' string.
                If FnName <> "" Then
                    StrBfrRtnVal = StrBfrRtnVal & FnName & "('" & StrTasks(IntCnt) & "');"
                Else
                    FnExeCuteServerTasks(StrTasks(IntCnt))
                End If
            Next
            ' StrBfrRtnVal starts as Nothing, which VB concatenates as an empty string, so on the
            ' server-dispatch path the return is Nothing.
            Return StrBfrRtnVal
        Catch
            Throw
        End Try
    End Function
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            Dim StrExecuteTask As String
            ' The task name is kept in ViewState, so it persists across the postback along with
            ' the page.
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            ' An empty task name skips all three steps below: no script is registered, no server
            ' task runs, and AsgnEntColintoStorage is not called.
            If ViewState("ScrTaskName") <> "" Then
                ' The same task list is used twice: first turned into a client script block that
                ' calls FnExecuteTasks once per task, then below split again for server-side
                ' dispatch.
                StrExecuteTask = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                ' A startup script key is registered only once per request, so calls with IsFromPB
                ' True use a separate key and both blocks can be emitted in one response.
                If IsFromPB = False Then
                    Page.RegisterStartupScript("ExecuteTask", StrExecuteTask)
                Else
                    Page.RegisterStartupScript("DefaultExecuteTask", StrExecuteTask)
                End If
                ' Passing an empty function name makes FnSplitTaskGrp dispatch each task on the
                ' server; its return value is not needed here.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                AsgnEntColintoStorage()
            End If


        Catch
            Throw
        End Try
    End Function

    Public Function FnXMLforCaption() As String
        ' Returns a fixed XML string with a DETAIL root holding one Table element per page
        ' control, each pairing a PageCtlName with the caption text shown for it; a new control
        ' gets its caption by adding a matching Table element here.
        Try
            'This string needs to be populated as all the Captions(text) in HTML Pages designed are populated by BR Functions.
            Return "<DETAIL>  <Table>    <PageCtlName>AccountInformation</PageCtlName>    <PageCtlCaption>AccountInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AcctCharge</PageCtlName>    <PageCtlCaption>AcctCharge</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AcctID</PageCtlName>    <PageCtlCaption>Account ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AcctLevelAdd</PageCtlName>    <PageCtlCaption>Account Level Address</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ADDRESS</PageCtlName>    <PageCtlCaption>Address</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AddressHdn</PageCtlName>    <PageCtlCaption>AddressHdn</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AddressRdOnly</PageCtlName>    <PageCtlCaption>AddressRdOnly</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AlterAcctID</PageCtlName>    <PageCtlCaption>Alternative Account ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AppliedAmt</PageCtlName>    <PageCtlCaption>Applied Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AppRegNo</PageCtlName>    <PageCtlCaption>Application Register Number</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BalanceDays</PageCtlName>    <PageCtlCaption>Moratorium Days</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BrID</PageCtlName>    <PageCtlCaption>Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BrID_FK</PageCtlName>    <PageCtlCaption>BrID_FK</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ChargeId</PageCtlName>    <PageCtlCaption>A/C Charge</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CusBrID</PageCtlName>    <PageCtlCaption>Customer Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CusID</PageCtlName>    <PageCtlCaption>Customer/Folio NO</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CusID_FK</PageCtlName>    <PageCtlCaption>CusID_FK</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CustomerInformation</PageCtlName>    <PageCtlCaption>CustomerInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CyID</PageCtlName>    <PageCtlCaption>Currency</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DefaulterList</PageCtlName>    <PageCtlCaption>Defaulter List</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DOB</PageCtlName>    <PageCtlCaption>Date of Birth</PageCtlCaption>  </Table>  <Table>    <PageCtlName>EmpDgnCd</PageCtlName>    <PageCtlCaption>Designation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ExpiryDt</PageCtlName>    <PageCtlCaption>Date of Expiry</PageCtlCaption>  </Table>  <Table>    <PageCtlName>FirstMonInst</PageCtlName>    <PageCtlCaption>First Month Installment Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>GroupID</PageCtlName>    <PageCtlCaption>GroupID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>HdnRepaySch</PageCtlName>    <PageCtlCaption>HdnRepaySch</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Initial</PageCtlName>    <PageCtlCaption>Initial</PageCtlCaption>  </Table>  <Table>    <PageCtlName>InstallmentAmount</PageCtlName>    <PageCtlCaption>Principal Repayment Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>InterestInformation</PageCtlName>    <PageCtlCaption>InterestInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>InterestParameter</PageCtlName>    <PageCtlCaption>Interest Parameter</PageCtlCaption>  </Table>  <Table>    <PageCtlName>InterestRate</PageCtlName>    <PageCtlCaption>Rate of Interest</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntParam</PageCtlName>    <PageCtlCaption>IntParam</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntVariance</PageCtlName>    <PageCtlCaption>Interest Variance</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntVarRate</PageCtlName>    <PageCtlCaption>Interest Variance Rate</PageCtlCaption>  </Table>  <Table>    <PageCtlName>LnAmt</PageCtlName>    <PageCtlCaption>Loan Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>LoanInformation</PageCtlName>    <PageCtlCaption>LoanInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>LSONO</PageCtlName>    <PageCtlCaption>LSONO</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemFatHusFName</PageCtlName>    <PageCtlCaption>Account Father / Husband First Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemFatHusLName</PageCtlName>    <PageCtlCaption>SurName</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemFatHusMName</PageCtlName>    <PageCtlCaption>Account Father / Husband Middle Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemFName</PageCtlName>    <PageCtlCaption>Account First Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemId</PageCtlName>    <PageCtlCaption>Member ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemLName</PageCtlName>    <PageCtlCaption>Account Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemMName</PageCtlName>    <PageCtlCaption>Account Middle Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MnuID</PageCtlName>    <PageCtlCaption>MnuID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MoratoriumMonth</PageCtlName>    <PageCtlCaption>Moratorium Months</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OpeningDt</PageCtlName>    <PageCtlCaption>First Disb Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OprBrID</PageCtlName>    <PageCtlCaption>Operation Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Param</PageCtlName>    <PageCtlCaption>Param</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ParamValue</PageCtlName>    <PageCtlCaption>ParamValue</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>Secured Loan</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PrdID</PageCtlName>    <PageCtlCaption>Product ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PrdID_FK</PageCtlName>    <PageCtlCaption>PrdID_FK</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ProcessingDt</PageCtlName>    <PageCtlCaption>Processing Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PurpofLn</PageCtlName>    <PageCtlCaption>Purpose of Loan</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RemarkInformation</PageCtlName>    <PageCtlCaption>RemarkInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Remarks</PageCtlName>    <PageCtlCaption>Remarks</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RepaymentCalc</PageCtlName>    <PageCtlCaption>Repayment Calculation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RepaymentInformation</PageCtlName>    <PageCtlCaption>RepaymentInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RepaymentSch</PageCtlName>    <PageCtlCaption>Repayment Schedule</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RepayStDt</PageCtlName>    <PageCtlCaption>Prin. Repay St. Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RepayTemp</PageCtlName>    <PageCtlCaption>RepayTemp</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RestMonthInst</PageCtlName>    <PageCtlCaption>Rest Month Installment Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ROI</PageCtlName>    <PageCtlCaption>ROI</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SanctionAmt</PageCtlName>    <PageCtlCaption>Sanction Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SanctionBy</PageCtlName>    <PageCtlCaption>Sanctioner Emp.Id</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SanctionDt</PageCtlName>    <PageCtlCaption>Date of  Sanction</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SanctnAuth</PageCtlName>    <PageCtlCaption>SanctnAuth</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ScrMVal</PageCtlName>    <PageCtlCaption>ScrMVal</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SectorCode</PageCtlName>    <PageCtlCaption>Sector </PageCtlCaption>  </Table>  <Table>    <PageCtlName>SplRateID</PageCtlName>    <PageCtlCaption>Special Rate</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SurType</PageCtlName>    <PageCtlCaption>SurType</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Tag</PageCtlName>    <PageCtlCaption>Tag</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TenureDays</PageCtlName>    <PageCtlCaption>Period In Days</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TenureMonths</PageCtlName>    <PageCtlCaption>Period In Months</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TenureYears</PageCtlName>    <PageCtlCaption>Tenure Years</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Title</PageCtlName>    <PageCtlCaption>Title</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TotEligibleAmt</PageCtlName>    <PageCtlCaption>Loan Eligible Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ValueDt</PageCtlName>    <PageCtlCaption>Value Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>WhetherRepatriate</PageCtlName>    <PageCtlCaption>Whether Repatriate</PageCtlCaption>  </Table></DETAIL>"

        Catch
            Throw
        End Try
    End Function


#End Region

    ''' <summary>
    ''' Receives each task name that FnSplitTaskGrp splits out when it is called with an empty
    ''' function name.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
    End Function
End Class
