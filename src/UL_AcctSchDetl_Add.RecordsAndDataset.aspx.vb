' Collects the values on a loan account schedule revision page into a DataSet and uses that
' DataSet to delete the record. FnInitDataset builds the DataSet: six named tables, each holding
' one empty row. FnAssignToDataset then copies every control's current value into row 0 of those
' tables, so it needs dsFlds to exist first. FnDeleteValues calls FnAssignToDataset, stamps the
' time and serializes the DataSet through objXmlMsg for objOMan.FnDeleteFrmDB. It then loads the
' returned XML back into the same dsFlds, ColnEntVar and message fields before running
' FnExecuteTask.
Option Explicit On
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports WELNONO.OM_Payment
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONOFRW.FRW.TTDeveloper
Imports DAL_Loans
Imports TTDateWeb.TTControl.TTDateWeb
Imports TTtext.FRW.TTtext
Imports WELNONO.OM_Loans
Imports WELNONOFRW

Partial Class UL_AcctSchDetl_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Receives the error text that FuncGetXMLString reports when it reads the XML returned by the
    ''' delete call, along with StrDetXmlSchema.
    ''' </summary>
    Private StrRtnErrMsg As String
    Private StrDetXmlSchema As String
    ''' <summary>
    ''' The DataSet shared by all methods here. It stays Nothing until FnInitDataset runs, and both
    ''' FnAssignToDataset and FnDeleteValues fail with a NullReferenceException if they are called
    ''' before that.
    ''' </summary>
    Private dsFlds As DataSet
    ''' <summary>
    ''' Array of Collection objects passed together with dsFlds to both FuncSetXMLString and
    ''' FuncGetXMLString, so it travels with the DataSet on each XML round trip.
    ''' </summary>
    Private ColnEntVar() As Collection

    ''' <summary>
    ''' These four hidden inputs are copied one for one into the TBLCONTROLDEF row by
    ''' FnAssignToDataset, keyed by the same names without the HDN prefix.
    ''' </summary>
    Protected WithEvents HDN_HDU_PK_ID As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNDynTlBrChange As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_URL As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNDisableAll As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents CBOPurPose As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOTenureOptn As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CHKEmiRevision As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents DTXTAcctID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTBrID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTPrdID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTRevID As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Hidden inputs keep values the user does not edit, such as business date, branch and demand
    ''' dates, across postbacks so they can be written into TBLCONTROL and LON_tAcctBaln with the
    ''' visible fields.
    ''' </summary>
    Protected WithEvents HDNBusnsDate As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNEffDate As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNIntParam As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNLstDmdDt As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNNxtDmdDt As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNOprBrID As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNPreviousRevisedDate As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNRepaymentCalc As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNRepaySch As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNAdvColln As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents CBOReOptn As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents LBLRevEMi As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HDNRate As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNEMI As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents CBORevType As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents LBLPrdName As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LBLAcctName As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LBLScheme As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTEmiAmt As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LBLRevTenure As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LBLIntVariance As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LBLIntVarRate As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LBLCurROI As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents CBOConPrepay As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents LBLRevLnAmt As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LBLTmpRevMon As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents CBORevIntVariance As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents TTNRevIntVarRate As Global.TTtext.FRW.TTtext
    Protected WithEvents LBLProROI As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LBLCurTenure As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents CBOconEMI As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents TXTRevEMI As Global.System.Web.UI.WebControls.TextBox

#Region " Core Events "
    ' code for delete button on the web page
    Public Function FnDeleteValues() As String
        ' Any exception from the steps below reaches the Catch, which rethrows it as it is, so
        ' callers see the original error and stack.
        Try
            FnAssignToDataset()
            ' Now is read once so the date part and the time part of the stamp come from the same
            ' instant. Two calls could straddle midnight and pair one day's date with the next
            ' day's time.
            Dim dtNow As DateTime = Now
            ' Builds the stamp as the date in Global_asax.DateFormat, two spaces, then TimeSpan
            ' text. At 14:05:09.5 the time part is "14:05:09.5000000", and at exactly 14:05:09 it
            ' is "14:05:09", because TimeSpan omits a zero fraction.
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString(), False)

            ' The current DataSet is serialized to an XML string and handed to FnDeleteFrmDB with
            ' blnAllowOverride. The returned array must have at least two elements, or the index
            ' on the next lines throws.
            Dim strStat() As String = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' Element 1 of the result is XML that is read back into ColnEntVar and dsFlds, so
            ' after a delete the DataSet reflects what came back rather than what the user
            ' entered.
            objXmlMsg.FuncGetXMLString(strStat(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            ' Element 0 becomes the function's result. Assigning to the function name does not
            ' return, so FnExecuteTask below still runs, and an exception there still propagates
            ' to the caller.
            FnDeleteValues = strStat(0)
            'Calling Function to Execute Operation Task
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Declared without a return type, so it returns Object and yields Nothing. Callers use it only
    ''' for the DataSet it leaves in dsFlds, and it must run before FnAssignToDataset or
    ''' FnDeleteValues.
    ''' </summary>
    Public Function FnInitDataset()
        Dim _thisColl As DataColumnCollection
        Dim thisRow As DataRow
        Try
            ' =================================================================================================
            '   Create New Dataset
            ' =================================================================================================
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"
            ' =================================================================================================
            '   Defining Table in Dataset
            ' =================================================================================================
            dsFlds.Tables.Add("LON_tAcctSchDetl")
            ' The row is added before any column exists. Columns added afterwards give this
            ' existing row their default value, DBNull, so each table ends with exactly one row of
            ' DBNull fields until FnAssignToDataset fills them.
            thisRow = dsFlds.Tables("LON_tAcctSchDetl").NewRow
            dsFlds.Tables("LON_tAcctSchDetl").Rows.Add(thisRow)
            _thisColl = dsFlds.Tables("LON_tAcctSchDetl").Columns
            ' Column names must match the keys used in FnAssignToDataset. A misspelt name there
            ' throws ArgumentException when the row indexer cannot find the column.
            With _thisColl
                .Add("DBrID", Type.GetType("System.String"))
                .Add("BrID", Type.GetType("System.String"))
                .Add("DPrdID", Type.GetType("System.String"))
                .Add("PrdID", Type.GetType("System.String"))
                .Add("DAcctID", Type.GetType("System.String"))
                .Add("AcctID", Type.GetType("System.String"))
                .Add("DRevID", Type.GetType("System.String"))
                .Add("RevID", Type.GetType("System.String"))
                .Add("PurPose", Type.GetType("System.String"))
                .Add("RevType", Type.GetType("System.String"))
                .Add("ConPrepay", Type.GetType("System.String"))
                .Add("conEMI", Type.GetType("System.String"))
                .Add("EMINew", Type.GetType("System.String"))
                .Add("RevDate", Type.GetType("System.String"))
                .Add("EffDate", Type.GetType("System.String"))
                .Add("RevLnAmt", Type.GetType("System.String"))
                .Add("RevDays", Type.GetType("System.String"))
                .Add("RevMonths", Type.GetType("System.String"))
                .Add("RevExpDate", Type.GetType("System.String"))
                .Add("RevIntVariance", Type.GetType("System.String"))
                ' RevIntVarRate is the only Double column in this table. Assigning a value that
                ' cannot convert to Double throws at assignment, unlike IntVarRate in
                ' LON_tInstEnt, which is kept as text.
                .Add("RevIntVarRate", Type.GetType("System.Double"))
                .Add("Remarks", Type.GetType("System.String"))
            End With

            '  ======================================================================================
            '  TBLCONTROL
            '  ======================================================================================
            dsFlds.Tables.Add("TBLCONTROL")
            thisRow = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(thisRow)
            _thisColl = dsFlds.Tables("TBLCONTROL").Columns
            With _thisColl
                .Add("AcctName", Type.GetType("System.String"))
                .Add("PrdName", Type.GetType("System.String"))
                .Add("Scheme", Type.GetType("System.String"))
                .Add("CurrEMI", Type.GetType("System.String"))
                .Add("CurROI", Type.GetType("System.String"))
                .Add("ProROI", Type.GetType("System.String"))
                .Add("CurTenure", Type.GetType("System.String"))
                .Add("ReOptn", Type.GetType("System.String"))
                .Add("RevEMi", Type.GetType("System.String"))
                .Add("RevTenure", Type.GetType("System.String"))
                .Add("Emidt", Type.GetType("System.String"))
                ' ExtendAmt, ExtendedDays and ExtendedMonths are typed Double, matching the
                ' NumericValue() reads that fill them. The other TBLCONTROL columns are text.
                .Add("ExtendAmt", Type.GetType("System.Double"))
                .Add("TenureOptn", Type.GetType("System.String"))
                .Add("ExtendedDays", Type.GetType("System.Double"))
                .Add("ExtendedMonths", Type.GetType("System.Double"))
                .Add("TmpRevDays", Type.GetType("System.String"))
                .Add("TmpRevMon", Type.GetType("System.String"))
                .Add("PreviousRevisedDate", Type.GetType("System.String"))
                .Add("ROI", Type.GetType("System.String"))
                .Add("RepayTemp", Type.GetType("System.String"))
                .Add("RepaymentCalc", Type.GetType("System.String"))
                .Add("RepaySch", Type.GetType("System.String"))
                .Add("BusnsDate", Type.GetType("System.String"))
                .Add("OprBrID", Type.GetType("System.String"))
                .Add("IntParam", Type.GetType("System.String"))
                .Add("SplRate", Type.GetType("System.String"))
                .Add("AdvColln", Type.GetType("System.String"))
                .Add("Rate", Type.GetType("System.String"))
                .Add("EMI", Type.GetType("System.String"))
                .Add("EmiRevision", Type.GetType("System.String"))
                .Add("RepayCalc", Type.GetType("System.String"))
                .Add("EFI", Type.GetType("System.String"))
                .Add("PrinRepayamt", Type.GetType("System.String"))
                .Add("FirstmonInstAmt", Type.GetType("System.String"))
                .Add("RestMonInstAmt", Type.GetType("System.String"))
                .Add("RepSch", Type.GetType("System.String"))
                .Add("RateofInterest", Type.GetType("System.String"))
            End With

            '=========================================================================================
            ' LON_tInstEnt
            '=========================================================================================
            dsFlds.Tables.Add("LON_tInstEnt")
            thisRow = dsFlds.Tables("LON_tInstEnt").NewRow
            dsFlds.Tables("LON_tInstEnt").Rows.Add(thisRow)
            _thisColl = dsFlds.Tables("LON_tInstEnt").Columns
            With _thisColl
                .Add("LnAmt", Type.GetType("System.String"))
                .Add("TenureDays", Type.GetType("System.String"))
                .Add("TenureMonths", Type.GetType("System.String"))
                .Add("OpeningDt", Type.GetType("System.String"))
                .Add("ExpiryDt", Type.GetType("System.String"))
                .Add("IntVariance", Type.GetType("System.String"))
                .Add("IntVarRate", Type.GetType("System.String"))
            End With

            '  ======================================================================================
            '  LON_tAcctBaln
            '  ======================================================================================
            dsFlds.Tables.Add("LON_tAcctBaln")
            thisRow = dsFlds.Tables("LON_tAcctBaln").NewRow
            dsFlds.Tables("LON_tAcctBaln").Rows.Add(thisRow)
            _thisColl = dsFlds.Tables("LON_tAcctBaln").Columns
            With _thisColl
                .Add("TotOS", Type.GetType("System.String"))
                .Add("LstDmdDt", Type.GetType("System.String"))
                .Add("NxtDmdDt", Type.GetType("System.String"))
                .Add("TotPrinDueFrm", Type.GetType("System.String"))
            End With

            '  =================================================================================================
            '  Defining Table TBLCONTROLDEF
            '  =================================================================================================
            dsFlds.Tables.Add("TBLCONTROLDEF")
            thisRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(thisRow)
            _thisColl = dsFlds.Tables("TBLCONTROLDEF").Columns
            With _thisColl
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
                .Add("DisableAll", Type.GetType("System.String"))
            End With

            '  =================================================================================================
            '   Defining Table TBLOMTASK
            '  =================================================================================================
            dsFlds.Tables.Add("TBLOMTASK")
            thisRow = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(thisRow)
            _thisColl = dsFlds.Tables("TBLOMTASK").Columns
            With _thisColl
                .Add("CTLID", Type.GetType("System.String"))
                .Add("ENABLE", Type.GetType("System.String"))
                .Add("VISIBLE", Type.GetType("System.String"))
                .Add("READONLY", Type.GetType("System.String"))
                .Add("ROWHIDE", Type.GetType("System.String"))
                .Add("CLEARCTL", Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", Type.GetType("System.String"))
            End With
        Catch
            ' Rethrows unchanged. A failure leaves dsFlds holding a partly built DataSet with only
            ' the tables added so far.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies page controls into row 0 of each table. Every table must already exist in dsFlds,
    ''' because Tables(name) returns Nothing for an unknown name and the Rows access then throws.
    ''' </summary>
    Public Function FnAssignToDataset()
        Try
            ' These row variables are used only to append a missing row 0. The Var-prefixed
            ' variables below point at the row that actually gets written.
            Dim thisRow, LON_tInstEnt, TBLCONTROL, LON_tAcctBaln, TBLCONTROLDEF, TBLOMTASK As DataRow
            Dim VarLON_tAcctSchDetl, VarTBLCONTROL, VarLON_tInstEnt, VarLON_tAcctBaln, VarTBLCONTROLDEF As DataRow
            ' ======================================================================================
            '  LON_tAcctSchDetl
            ' ======================================================================================
            If dsFlds.Tables("LON_tAcctSchDetl").Rows.Count <= 0 Then
                thisRow = dsFlds.Tables("LON_tAcctSchDetl").NewRow
                dsFlds.Tables("LON_tAcctSchDetl").Rows.Add(thisRow)
            End If
            ' Entry IDs come in pairs: each D-prefixed value is read from a DTXT control and its
            ' plain counterpart from the matching TXT control, and both are stored.
            VarLON_tAcctSchDetl = dsFlds.Tables("LON_tAcctSchDetl").Rows(0)
            VarLON_tAcctSchDetl("DBrID") = DTXTBrID.Text
            VarLON_tAcctSchDetl("BrID") = TXTBrID.Text
            VarLON_tAcctSchDetl("DPrdID") = DTXTPrdID.Text
            VarLON_tAcctSchDetl("PrdID") = TXTPrdID.Text
            VarLON_tAcctSchDetl("DAcctID") = DTXTAcctID.Text
            VarLON_tAcctSchDetl("AcctID") = TXTAcctID.Text
            VarLON_tAcctSchDetl("DRevID") = DTXTRevID.Text
            VarLON_tAcctSchDetl("RevID") = TXTRevID.Text
            ' SelectedItem is Nothing when a drop-down has no items, so each CBO read throws
            ' NullReferenceException on an empty list. A DropDownList with items but no explicit
            ' selection yields its first item.
            VarLON_tAcctSchDetl("PurPose") = CBOPurPose.SelectedItem.Value
            VarLON_tAcctSchDetl("RevType") = CBORevType.SelectedItem.Value
            VarLON_tAcctSchDetl("ConPrepay") = CBOConPrepay.SelectedItem.Value
            VarLON_tAcctSchDetl("conEMI") = CBOconEMI.SelectedItem.Value
            VarLON_tAcctSchDetl("EMINew") = TXTRevEMI.Text
            VarLON_tAcctSchDetl("RevDate") = TTDRevDate.Text
            VarLON_tAcctSchDetl("EffDate") = HDNEffDate.Value
            VarLON_tAcctSchDetl("RevLnAmt") = LBLRevLnAmt.Text
            VarLON_tAcctSchDetl("RevDays") = HDNRevDays.Value
            VarLON_tAcctSchDetl("RevMonths") = HDNRevMonths.Value
            VarLON_tAcctSchDetl("RevExpDate") = LBLRevExpDate.Text
            VarLON_tAcctSchDetl("RevIntVariance") = CBORevIntVariance.SelectedItem.Value
            ' Goes into the Double column. A value that cannot convert to Double raises an
            ' exception here and aborts the whole assignment.
            VarLON_tAcctSchDetl("RevIntVarRate") = TTNRevIntVarRate.NumericValue()
            ' Remarks is the only field passed through objEncoder.Encode before it is stored;
            ' every other value is copied as read.
            VarLON_tAcctSchDetl("Remarks") = objEncoder.Encode(MULRemarks.Text)
            ' ======================================================================================
            '  TBLCONTROL
            ' ======================================================================================
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                TBLCONTROL = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(TBLCONTROL)
            End If
            VarTBLCONTROL = dsFlds.Tables("TBLCONTROL").Rows(0)
            VarTBLCONTROL("AcctName") = LBLAcctName.Text
            VarTBLCONTROL("PrdName") = LBLPrdName.Text
            VarTBLCONTROL("Scheme") = LBLScheme.Text
            VarTBLCONTROL("CurrEMI") = TXTEmiAmt.Text
            VarTBLCONTROL("CurROI") = LBLCurROI.Text
            VarTBLCONTROL("ProROI") = LBLProROI.Text
            VarTBLCONTROL("CurTenure") = LBLCurTenure.Text
            ' Every drop-down read in this block is subject to the same empty-list rule described
            ' for the CBO reads above.
            VarTBLCONTROL("ReOptn") = CBOReOptn.SelectedItem.Value
            VarTBLCONTROL("RevEMi") = LBLRevEMi.Text
            VarTBLCONTROL("RevTenure") = LBLRevTenure.Text
            VarTBLCONTROL("Emidt") = LBLEmidt.Text
            VarTBLCONTROL("ExtendAmt") = TTNExtendAmt.NumericValue()
            VarTBLCONTROL("TenureOptn") = CBOTenureOptn.SelectedItem.Value
            ' ExtendedDays and ExtendedMonths land in Double columns, so a value that cannot
            ' convert to Double throws here.
            VarTBLCONTROL("ExtendedDays") = TTNExtendedDays.NumericValue()
            VarTBLCONTROL("ExtendedMonths") = TTNExtendedMonths.NumericValue()
            VarTBLCONTROL("TmpRevDays") = LBLTmpRevDays.Text
            VarTBLCONTROL("TmpRevMon") = LBLTmpRevMon.Text
            VarTBLCONTROL("PreviousRevisedDate") = HDNPreviousRevisedDate.Value
            VarTBLCONTROL("ROI") = HDNROI.Value
            VarTBLCONTROL("RepayTemp") = HDNRepayTemp.Value
            VarTBLCONTROL("RepaymentCalc") = HDNRepaymentCalc.Value
            VarTBLCONTROL("RepaySch") = HDNRepaySch.Value
            VarTBLCONTROL("BusnsDate") = HDNBusnsDate.Value
            VarTBLCONTROL("OprBrID") = HDNOprBrID.Value
            VarTBLCONTROL("IntParam") = HDNIntParam.Value
            VarTBLCONTROL("SplRate") = HDNSplRate.Value
            VarTBLCONTROL("AdvColln") = HDNAdvColln.Value
            VarTBLCONTROL("Rate") = HDNRate.Value
            VarTBLCONTROL("EMI") = HDNEMI.Value
            ' The checkbox goes through FnRtnBlnValue, and whatever it returns is what is stored
            ' in EmiRevision.
            VarTBLCONTROL("EmiRevision") = FnRtnBlnValue(CHKEmiRevision)
            VarTBLCONTROL("EFI") = LBLEFI.Text
            VarTBLCONTROL("PrinRepayamt") = LBLPrinRepayamt.Text
            VarTBLCONTROL("FirstmonInstAmt") = LBLFirstmonInstAmt.Text
            ' RepayCalc, RepSch and RateofInterest are never written in this block. They keep
            ' whatever the row already holds: DBNull on a fresh row from FnInitDataset, or the
            ' value loaded by an earlier XML read.
            VarTBLCONTROL("RestMonInstAmt") = LBLRestMonInstAmt.Text
            '==========================================================================================
            ' LON_tInstEnt
            '==========================================================================================
            If dsFlds.Tables("LON_tInstEnt").Rows.Count <= 0 Then
                LON_tInstEnt = dsFlds.Tables("LON_tInstEnt").NewRow
                dsFlds.Tables("LON_tInstEnt").Rows.Add(LON_tInstEnt)
            End If
            VarLON_tInstEnt = dsFlds.Tables("LON_tInstEnt").Rows(0)
            ' The loan amount, tenure and interest variance values come from display controls and
            ' are stored as text without conversion.
            VarLON_tInstEnt("LnAmt") = LBLLnAmt.Text
            VarLON_tInstEnt("TenureDays") = LBLTenureDays.Text
            VarLON_tInstEnt("TenureMonths") = LBLTenureMonths.Text
            VarLON_tInstEnt("OpeningDt") = LBLOpeningDt.Text
            VarLON_tInstEnt("ExpiryDt") = LBLExpiryDt.Text
            VarLON_tInstEnt("IntVariance") = LBLIntVariance.Text
            VarLON_tInstEnt("IntVarRate") = LBLIntVarRate.Text
            '   ======================================================================================
            '    LON_tAcctBaln
            '   ======================================================================================
            If dsFlds.Tables("LON_tAcctBaln").Rows.Count <= 0 Then
                LON_tAcctBaln = dsFlds.Tables("LON_tAcctBaln").NewRow
                dsFlds.Tables("LON_tAcctBaln").Rows.Add(LON_tAcctBaln)
            End If
            ' Only three of the four columns are set. TotPrinDueFrm keeps its existing value for
            ' the same reason as the unwritten TBLCONTROL columns.
            VarLON_tAcctBaln = dsFlds.Tables("LON_tAcctBaln").Rows(0)
            VarLON_tAcctBaln("TotOS") = LBLTotOS.Text
            VarLON_tAcctBaln("LstDmdDt") = HDNLstDmdDt.Value
            VarLON_tAcctBaln("NxtDmdDt") = HDNNxtDmdDt.Value
            '   ========================================================================================
            '     TBLCONTROLDEF
            '   ========================================================================================
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                TBLCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(TBLCONTROLDEF)
            End If
            ' Copies the four page-state hidden values back unchanged, so they round-trip through
            ' the DataSet into the serialized XML.
            VarTBLCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            VarTBLCONTROLDEF("HDU_PK_ID") = HDN_HDU_PK_ID.Value
            VarTBLCONTROLDEF("URL") = HDN_URL.Value
            VarTBLCONTROLDEF("DynTlBrChange") = HDNDynTlBrChange.Value
            VarTBLCONTROLDEF("DisableAll") = HDNDisableAll.Value
            '   ===========================================================================================
            '   TBLOMTASK
            '   ===========================================================================================
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                TBLOMTASK = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(TBLOMTASK)
            End If
            ' Called last, after all other tables are filled, and it receives the whole DataSet
            ' rather than the TBLOMTASK table alone.
            ProcClearOMTaskDS(dsFlds)

        Catch
            Throw
        End Try
    End Function

#End Region

End Class
