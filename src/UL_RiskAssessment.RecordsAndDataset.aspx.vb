' Builds a DataSet named DETAIL that holds the risk assessment form's values, fills it from the
' page controls, and uses it to send a delete request. FnInitDataset creates five tables, each
' with one blank row and only string columns. FnAssignToDataset copies text boxes, dropdown
' selections and hidden fields into row 0 of those tables. FnDeleteValues calls it, sets a
' date-time value, sends the dataset as XML through objOMan.FnDeleteFrmDB and loads the XML that
' comes back into the same dataset. dsFlds is page state shared by all three, so its tables must
' exist before values are assigned.
Imports System
Imports System.Web
Imports System.Web.HttpApplication
Imports System.Web.HttpServerUtility
Imports system.Linq
Imports System.Web.UI.WebControls
Imports System.Data

Imports WELNONOFRW.FRW.TTXMLMessage
Partial Public Class UL_RiskAssessment
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Returns element 0 of the array from FnDeleteFrmDB and reads element 1 back into ColnEntVar
    ''' and dsFlds as XML, so the page state reflects the delete's reply.
    ''' </summary>
    Public Function FnDeleteValues() As String
        Dim RtnArray() As String
        Dim RtnValue As String
        Try
            ' The form is copied into dsFlds first, so the XML built below carries what is on
            ' screen now rather than the values from the last assignment.
            Call FnAssignToDataset()
            Dim dtNow As DateTime = Now
            ' The value is the date formatted with Global_asax.DateFormat, two spaces, then
            ' TimeSpan.ToString of the time of day, e.g. "<date>  14:05:09.1234567".
            Call FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            ' ColnEntVar and dsFlds are turned into one XML string, which is passed with
            ' blnAllowOverride; the result must hold at least two elements, or the indexing below
            ' throws.
            RtnArray = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' The reply XML is parsed into the same ColnEntVar and dsFlds objects, with
            ' StrRtnErrMsg and StrDetXmlSchema also passed.
            objXmlMsg.FuncGetXMLString(RtnArray(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            RtnValue = RtnArray(0)
            ' Runs only after the reply has been loaded, so it works on the dataset as returned by
            ' the delete.
            Call FnExecuteTask(False)
        Catch
            ' Rethrows the same exception with its stack trace; on any failure the return below is
            ' never reached.
            Throw
        End Try
        Return RtnValue
    End Function

    ''' <summary>
    ''' Replaces dsFlds with a new, empty structure. Each table gets its one row before its columns
    ''' are added, and those columns then hold DBNull in that row until something is assigned.
    ''' </summary>
    Public Function FnInitDataset()
        Try
            Dim RowTem As DataRow
            Dim dcFlds As DataColumnCollection
            dsFlds = New DataSet
            ' DataSetName is the name of the whole DataSet, separate from the table names below.
            dsFlds.DataSetName = "DETAIL"


            ' Every column is typed String, so scores and totals are kept exactly as the text the
            ' page holds and are not parsed as numbers.
            dsFlds.Tables.Add("BRS_tInstEnt")
            RowTem = dsFlds.Tables("BRS_tInstEnt").NewRow()
            dsFlds.Tables("BRS_tInstEnt").Rows.Add(RowTem)
            dcFlds = dsFlds.Tables("BRS_tInstEnt").Columns
            With dcFlds
                ' These names must match the ones FnAssignToDataset writes to, because
                ' DataRow.Item with an unknown column name throws ArgumentException.
                .Add("DBrID", Type.GetType("System.String"))
                .Add("BrID", Type.GetType("System.String"))
                .Add("DPrdID", Type.GetType("System.String"))
                .Add("PrdID", Type.GetType("System.String"))
                .Add("AcctID", Type.GetType("System.String"))
                .Add("MAXScorePre", Type.GetType("System.String"))
                .Add("MAXScoreOcc", Type.GetType("System.String"))
                .Add("MAXScoreAge", Type.GetType("System.String"))
                .Add("MAXScoreEdu", Type.GetType("System.String"))
                .Add("MAXScoreSer", Type.GetType("System.String"))
                .Add("MAXScoreIncase", Type.GetType("System.String"))
                .Add("MAXScoreBus", Type.GetType("System.String"))
                .Add("MAXScoreBank", Type.GetType("System.String"))
                .Add("MAXScoreCibil", Type.GetType("System.String"))
                .Add("MAXScoreIIR", Type.GetType("System.String"))
                .Add("MAXScoreOth", Type.GetType("System.String"))
                .Add("MAXScorenet", Type.GetType("System.String"))
                .Add("MAXScoreLTV", Type.GetType("System.String"))
                .Add("MAXScorePrime", Type.GetType("System.String"))
                .Add("MAXScoreAdd", Type.GetType("System.String"))
                .Add("MAXScoreMode", Type.GetType("System.String"))
                .Add("MAXScoreBorr", Type.GetType("System.String"))
                .Add("MAXScorePos", Type.GetType("System.String"))
                .Add("MAXScoreRepayment", Type.GetType("System.String"))
                .Add("MAXScoreCheq", Type.GetType("System.String"))
                ' These unprefixed columns pair with the MAXScore columns above and receive the
                ' selected dropdown text for the same factor.
                .Add("Pre", Type.GetType("System.String"))
                .Add("Occ", Type.GetType("System.String"))
                .Add("Age", Type.GetType("System.String"))
                .Add("Edu", Type.GetType("System.String"))
                .Add("Ser", Type.GetType("System.String"))
                .Add("Incase", Type.GetType("System.String"))
                .Add("Bus", Type.GetType("System.String"))
                .Add("Bank", Type.GetType("System.String"))
                .Add("Cibil", Type.GetType("System.String"))
                .Add("IIR", Type.GetType("System.String"))
                .Add("Oth", Type.GetType("System.String"))
                .Add("net", Type.GetType("System.String"))
                .Add("LTV", Type.GetType("System.String"))
                .Add("Prime", Type.GetType("System.String"))
                .Add("Add", Type.GetType("System.String"))
                .Add("Mode", Type.GetType("System.String"))
                .Add("Borr", Type.GetType("System.String"))
                .Add("Pos", Type.GetType("System.String"))
                .Add("Repayment", Type.GetType("System.String"))
                .Add("Cheq", Type.GetType("System.String"))
                .Add("Total", Type.GetType("System.String"))
                .Add("Score", Type.GetType("System.String"))
            End With

            ' TBLCONTROL, TBLCONTROLDEF and TBLOMTASK hold page control data rather than
            ' assessment values. OprBrid and BusnsDt are not written by FnAssignToDataset.
            dsFlds.Tables.Add("TBLCONTROL")
            RowTem = dsFlds.Tables("TBLCONTROL").NewRow()
            dsFlds.Tables("TBLCONTROL").Rows.Add(RowTem)
            dcFlds = dsFlds.Tables("TBLCONTROL").Columns
            With dcFlds
                .Add("Address", Type.GetType("System.String"))
                .Add("AddressRO", Type.GetType("System.String"))
                .Add("HAddTr", Type.GetType("System.String"))
                .Add("OprBrid", Type.GetType("System.String"))
                .Add("BusnsDt", Type.GetType("System.String"))
            End With
            ' Lon_select holds the OLD values of five factors, filled from the TXTOLD text boxes.
            dsFlds.Tables.Add("Lon_select")
            RowTem = dsFlds.Tables("Lon_select").NewRow()
            dsFlds.Tables("Lon_select").Rows.Add(RowTem)
            dcFlds = dsFlds.Tables("Lon_select").Columns
            With dcFlds
                .Add("OCCOLD", Type.GetType("System.String"))
                .Add("IIROLD", Type.GetType("System.String"))
                .Add("NETOLD", Type.GetType("System.String"))
                .Add("PRIMEOLD", Type.GetType("System.String"))
                .Add("LTVOLD", Type.GetType("System.String"))
            End With
            dsFlds.Tables.Add("TBLCONTROLDEF")
            RowTem = dsFlds.Tables("TBLCONTROLDEF").NewRow()
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(RowTem)
            dcFlds = dsFlds.Tables("TBLCONTROLDEF").Columns
            With dcFlds
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
                .Add("DisableAll", Type.GetType("System.String"))
            End With
            ' TBLOMTASK has one column per control property and starts with a single blank row.
            dsFlds.Tables.Add("TBLOMTASK")
            RowTem = dsFlds.Tables("TBLOMTASK").NewRow()
            dsFlds.Tables("TBLOMTASK").Rows.Add(RowTem)
            dcFlds = dsFlds.Tables("TBLOMTASK").Columns
            With dcFlds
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
    ''' Overwrites row 0 of each table with current control values. It expects dsFlds to already
    ''' hold the tables that FnInitDataset creates.
    ''' </summary>
    Public Function FnAssignToDataset()
        Try
            ' If the table has no rows, a blank row is added so that Rows(0) below exists. The
            ' same guard is repeated for the other tables.
            If dsFlds.Tables("BRS_tInstEnt").Rows.Count <= 0 Then
                Dim RowTemp As DataRow = dsFlds.Tables("BRS_tInstEnt").NewRow()
                dsFlds.Tables("BRS_tInstEnt").Rows.Add(RowTemp)
            End If
            With dsFlds.Tables("BRS_tInstEnt").Rows(0)
                .Item("DBrID") = DTXTBrID.Text
                .Item("BrID") = TXTBrID.Text
                .Item("DPrdID") = DTXTPrdID.Text
                .Item("PrdID") = TXTPrdID.Text
                .Item("AcctID") = TXTAcctID.Text
                ' Text boxes are mapped column by column, not always by similar names:
                ' MAXScoreBank comes from TxtGood1 and MAXScorePre from Txtper1.
                .Item("MAXScoreOcc") = TXTOCC1.Text
                .Item("MAXScorePos") = TxtPos1.Text
                .Item("MAXScoreAge") = Txtage1.Text
                .Item("MAXScoreEdu") = TxtEdu1.Text
                .Item("MAXScoreSer") = Txtser1.Text
                .Item("MAXScoreIncase") = TxtIncase1.Text
                .Item("MAXScoreBus") = TxtBus1.Text
                .Item("MAXScoreBank") = TxtGood1.Text
                .Item("MAXScoreCibil") = TxtCib1.Text
                .Item("MAXScoreIIR") = TxtIIr1.Text
                .Item("MAXScoreOth") = TxtOth1.Text
                .Item("MAXScorenet") = TxtNet1.Text
                .Item("MAXScoreLTV") = TxtLtv1.Text
                .Item("MAXScorePrime") = TxtPrime1.Text
                .Item("MAXScoreAdd") = TxtAdd1.Text
                .Item("MAXScoreMode") = TxtMode1.Text
                .Item("MAXScoreBorr") = TxtBorr1.Text
                .Item("MAXScorePre") = Txtper1.Text
                .Item("MAXScoreRepayment") = TxtRepay1.Text
                .Item("MAXScoreCheq") = Txtcheq1.Text
                ' Total and Score are copied as shown on the page; nothing here recomputes them
                ' from the factor scores.
                .Item("Total") = Txttotal.Text
                .Item("Score") = TxtRisk.Text
                ' The display text of each selection is stored, not its Value. SelectedItem is
                ' Nothing for a list with no items, and reading .Text then throws
                ' NullReferenceException.
                .Item("Occ") = LCBOOCC1.SelectedItem.Text
                .Item("Pos") = LCboPos1.SelectedItem.Text
                .Item("Age") = LCboAGE1.SelectedItem.Text
                .Item("Edu") = LCBoEdu1.SelectedItem.Text
                .Item("Ser") = LCBoser1.SelectedItem.Text
                .Item("Incase") = LCBoIncase1.SelectedItem.Text
                .Item("Bus") = LcboBus1.SelectedItem.Text
                .Item("Bank") = LcboGood1.SelectedItem.Text
                .Item("Cibil") = LcboCib1.SelectedItem.Text
                .Item("IIR") = LcboIIr1.SelectedItem.Text
                .Item("Oth") = LcboOth1.SelectedItem.Text
                .Item("net") = LcboNet1.SelectedItem.Text
                .Item("LTV") = LcboLtv1.SelectedItem.Text
                .Item("Prime") = LcboPrime1.SelectedItem.Text
                .Item("Add") = LcboAdd1.SelectedItem.Text
                .Item("Mode") = LcboMode1.SelectedItem.Text
                .Item("Borr") = LcboBorr1.SelectedItem.Text
                .Item("Pre") = Lcboper1.SelectedItem.Text
                .Item("Repayment") = LcboRepay1.SelectedItem.Text
                .Item("Cheq") = Lcbocheq1.SelectedItem.Text
            End With

            ' Unlike the other tables, Lon_select gets no empty-row guard, so it must already have
            ' a row or Rows(0) throws.
            With dsFlds.Tables("Lon_select").Rows(0)
                .Item("OCCOLD") = TXTOCCOLD1.Text
                .Item("IIROLD") = TXTOLDIIR1.Text
                .Item("NETOLD") = TXTOLDNET1.Text
                .Item("PRIMEOLD") = TXTOLDPRIME1.Text
                .Item("LTVOLD") = TXTOLDLTV1.Text
            End With

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim RowTemp As DataRow = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(RowTemp)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                ' Address and HAddTr are both taken from HDNHAddTr; only AddressRO has its own
                ' hidden field.
                .Item("Address") = HDNHAddTr.Value
                .Item("AddressRO") = HDNAddressRO.Value
                .Item("HAddTr") = HDNHAddTr.Value

            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim RowTemp As DataRow = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(RowTemp)
            End If
            ' Each value is copied from the hidden field of the same name, as the hidden field's
            ' string Value.
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value
                .Item("URL") = HDN_URL.Value
                .Item("DynTlBrChange") = HDNDynTlBrChange.Value
                .Item("DisableAll") = HDNDisableAll.Value
            End With

            ' The blank TBLOMTASK row is ensured before the whole dataset is handed to
            ' ProcClearOMTaskDS.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim RowTemp As DataRow = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(RowTemp)
            End If
            Call ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function
End Class
