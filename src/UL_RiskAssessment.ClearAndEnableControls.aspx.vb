' Moves score, option and key values between the page's shared dataset dsFlds and its controls,
' and resets either side. FnRetriveFromDs reads row 0 of BRS_tInstEnt, Lon_select, TBLCONTROL and
' TBLCONTROLDEF into text boxes, drop-down lists and hidden fields. Before any read it adds a
' blank row to a table that has none, so Rows(0) exists. It then passes dsFlds to
' FnGetOMTaskGroup. FnClearDataset walks the same tables the same way but writes empty strings
' into the rows, while FnClearCtls and FnClearKeyCtls blank only controls and leave dsFlds as it
' is. The enable functions switch the key boxes and their find elements, and every method rethrows
' whatever it catches.
Imports System.Data.SqlClient
Imports TTUtils
Imports DO_TTUtils
Imports TTClasses.RequestClass
Imports TTClasses.ResponseClass
Imports TTClasses.WebServiceClass
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports WELNONOFRW
Imports OM_LOANS
Imports System.Web
Imports System.Web.Services

Partial Public Class UL_RiskAssessment
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Fills the page from dsFlds. The caller must already have loaded dsFlds with all five named
    ''' tables: Tables(name) returns Nothing for a missing table, and the Rows access on it then
    ''' throws. The function has no return type and never assigns a result, so a caller always gets
    ''' Nothing.
    ''' </summary>
    Public Function FnRetriveFromDs()
        Try
            ' The four status elements come from FnRtnColValue rather than from a dataset row, so
            ' they are set even when every table below is empty.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")                                            ' AutpPopulated Field - EnvVariables.vb 
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")                            ' AutpPopulated Field - EnvVariables.vb 
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")                                          ' AutpPopulated Field - EnvVariables.vb 
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")                                      ' AutpPopulated Field - EnvVariables.vb 

            Dim RowLon_select, RowBRS_tInstEnt, RowTBLCONTROLDEF, RowTBLOMTASK, RowTBLCONTROL As DataRow
            ' A table with no rows gets one new row so that Rows(0) cannot throw. The new row's
            ' columns hold their defaults, DBNull unless the schema gives one, which is why each
            ' read goes through FnChkDBNull. Reading therefore also changes dsFlds when a table
            ' was empty.
            If dsFlds.Tables("BRS_tInstEnt").Rows.Count <= 0 Then
                RowBRS_tInstEnt = dsFlds.Tables("BRS_tInstEnt").NewRow()
                dsFlds.Tables("BRS_tInstEnt").Rows.Add(RowBRS_tInstEnt)
            End If
            ' Only row 0 is used; any further rows in the table are ignored here and in
            ' FnClearDataset.
            RowBRS_tInstEnt = dsFlds.Tables("BRS_tInstEnt").Rows(0)
            ' Each D-prefixed box has its own column, separate from the matching key column, e.g.
            ' DBrID fills DTXTBrID and BrID fills TXTBrID.
            DTXTBrID.Text = FnChkDBNull(RowBRS_tInstEnt.Item("DBrID"), "String")
            TXTBrID.Text = FnChkDBNull(RowBRS_tInstEnt.Item("BrID"), "String")
            DTXTPrdID.Text = FnChkDBNull(RowBRS_tInstEnt.Item("DPrdID"), "String")
            TXTPrdID.Text = FnChkDBNull(RowBRS_tInstEnt.Item("PrdID"), "String")
            TXTAcctID.Text = FnChkDBNull(RowBRS_tInstEnt.Item("AcctID"), "String")
            TXTOCC1.Text = FnChkDBNull(RowBRS_tInstEnt.Item("MAXScoreOcc"), "String")
            TxtPos1.Text = FnChkDBNull(RowBRS_tInstEnt.Item("MAXScorePos"), "String")
            Txtage1.Text = FnChkDBNull(RowBRS_tInstEnt.Item("MAXScoreAge"), "String")
            TxtEdu1.Text = FnChkDBNull(RowBRS_tInstEnt.Item("MAXScoreEdu"), "String")
            Txtser1.Text = FnChkDBNull(RowBRS_tInstEnt.Item("MAXScoreSer"), "String")
            TxtIncase1.Text = FnChkDBNull(RowBRS_tInstEnt.Item("MAXScoreIncase"), "String")
            TxtBus1.Text = FnChkDBNull(RowBRS_tInstEnt.Item("MAXScoreBus"), "String")
            TxtGood1.Text = FnChkDBNull(RowBRS_tInstEnt.Item("MAXScoreBank"), "String")
            TxtCib1.Text = FnChkDBNull(RowBRS_tInstEnt.Item("MAXScoreCibil"), "String")
            TxtIIr1.Text = FnChkDBNull(RowBRS_tInstEnt.Item("MAXScoreIIR"), "String")
            TxtOth1.Text = FnChkDBNull(RowBRS_tInstEnt.Item("MAXScoreOth"), "String")
            TxtNet1.Text = FnChkDBNull(RowBRS_tInstEnt.Item("MAXScorenet"), "String")
            TxtLtv1.Text = FnChkDBNull(RowBRS_tInstEnt.Item("MAXScoreLTV"), "String")
            TxtPrime1.Text = FnChkDBNull(RowBRS_tInstEnt.Item("MAXScorePrime"), "String")
            TxtAdd1.Text = FnChkDBNull(RowBRS_tInstEnt.Item("MAXScoreAdd"), "String")
            TxtMode1.Text = FnChkDBNull(RowBRS_tInstEnt.Item("MAXScoreMode"), "String")
            TxtBorr1.Text = FnChkDBNull(RowBRS_tInstEnt.Item("MAXScoreBorr"), "String")
            Txtper1.Text = FnChkDBNull(RowBRS_tInstEnt.Item("MAXScorePre"), "String")
            TxtRepay1.Text = FnChkDBNull(RowBRS_tInstEnt.Item("MAXScoreRepayment"), "String")
            Txtcheq1.Text = FnChkDBNull(RowBRS_tInstEnt.Item("MAXScoreCheq"), "String")
            ' Total and Score are read as stored text; nothing here adds up the MAXScore columns,
            ' so these boxes show whatever was last saved in the row.
            Txttotal.Text = FnChkDBNull(RowBRS_tInstEnt.Item("Total"), "String")
            TxtRisk.Text = FnChkDBNull(RowBRS_tInstEnt.Item("Score"), "String")
            ' Each list is matched by item text, not by value. FindByText returns Nothing when no
            ' item has that text, IndexOf(Nothing) then gives -1, and a SelectedIndex of -1 clears
            ' the selection. So a stored value with no matching item leaves the list with nothing
            ' selected instead of raising an error.
            LCBOOCC1.SelectedIndex = LCBOOCC1.Items.IndexOf(LCBOOCC1.Items.FindByText(FnChkDBNull(RowBRS_tInstEnt.Item("Occ"), "String")))
            LCboPos1.SelectedIndex = LCboPos1.Items.IndexOf(LCboPos1.Items.FindByText(FnChkDBNull(RowBRS_tInstEnt.Item("Pos"), "String")))
            LCboAGE1.SelectedIndex = LCboAGE1.Items.IndexOf(LCboAGE1.Items.FindByText(FnChkDBNull(RowBRS_tInstEnt.Item("Age"), "String")))
            LCBoEdu1.SelectedIndex = LCBoEdu1.Items.IndexOf(LCBoEdu1.Items.FindByText(FnChkDBNull(RowBRS_tInstEnt.Item("Edu"), "String")))
            LCBoser1.SelectedIndex = LCBoser1.Items.IndexOf(LCBoser1.Items.FindByText(FnChkDBNull(RowBRS_tInstEnt.Item("Ser"), "String")))
            LCBoIncase1.SelectedIndex = LCBoIncase1.Items.IndexOf(LCBoIncase1.Items.FindByText(FnChkDBNull(RowBRS_tInstEnt.Item("Incase"), "String")))
            LcboBus1.SelectedIndex = LcboBus1.Items.IndexOf(LcboBus1.Items.FindByText(FnChkDBNull(RowBRS_tInstEnt.Item("Bus"), "String")))
            LcboGood1.SelectedIndex = LcboGood1.Items.IndexOf(LcboGood1.Items.FindByText(FnChkDBNull(RowBRS_tInstEnt.Item("Bank"), "String")))
            LcboCib1.SelectedIndex = LcboCib1.Items.IndexOf(LcboCib1.Items.FindByText(FnChkDBNull(RowBRS_tInstEnt.Item("Cibil"), "String")))
            LcboIIr1.SelectedIndex = LcboIIr1.Items.IndexOf(LcboIIr1.Items.FindByText(FnChkDBNull(RowBRS_tInstEnt.Item("IIR"), "String")))
            LcboOth1.SelectedIndex = LcboOth1.Items.IndexOf(LcboOth1.Items.FindByText(FnChkDBNull(RowBRS_tInstEnt.Item("Oth"), "String")))
            LcboNet1.SelectedIndex = LcboNet1.Items.IndexOf(LcboNet1.Items.FindByText(FnChkDBNull(RowBRS_tInstEnt.Item("net"), "String")))
            LcboLtv1.SelectedIndex = LcboLtv1.Items.IndexOf(LcboLtv1.Items.FindByText(FnChkDBNull(RowBRS_tInstEnt.Item("LTV"), "String")))
            LcboPrime1.SelectedIndex = LcboPrime1.Items.IndexOf(LcboPrime1.Items.FindByText(FnChkDBNull(RowBRS_tInstEnt.Item("Prime"), "String")))
            LcboAdd1.SelectedIndex = LcboAdd1.Items.IndexOf(LcboAdd1.Items.FindByText(FnChkDBNull(RowBRS_tInstEnt.Item("Add"), "String")))
            LcboMode1.SelectedIndex = LcboMode1.Items.IndexOf(LcboMode1.Items.FindByText(FnChkDBNull(RowBRS_tInstEnt.Item("Mode"), "String")))
            LcboBorr1.SelectedIndex = LcboBorr1.Items.IndexOf(LcboBorr1.Items.FindByText(FnChkDBNull(RowBRS_tInstEnt.Item("Borr"), "String")))
            Lcboper1.SelectedIndex = Lcboper1.Items.IndexOf(Lcboper1.Items.FindByText(FnChkDBNull(RowBRS_tInstEnt.Item("Pre"), "String")))
            LcboRepay1.SelectedIndex = LcboRepay1.Items.IndexOf(LcboRepay1.Items.FindByText(FnChkDBNull(RowBRS_tInstEnt.Item("Repayment"), "String")))
            Lcbocheq1.SelectedIndex = Lcbocheq1.Items.IndexOf(Lcbocheq1.Items.FindByText(FnChkDBNull(RowBRS_tInstEnt.Item("Cheq"), "String")))
            RowBRS_tInstEnt = Nothing


            ' TBLCONTROL and Lon_select each get a row here if they have none, before their reads
            ' below.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                RowTBLCONTROL = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(RowTBLCONTROL)
            End If
            If dsFlds.Tables("Lon_select").Rows.Count <= 0 Then
                RowLon_select = dsFlds.Tables("Lon_select").NewRow()
                dsFlds.Tables("Lon_select").Rows.Add(RowLon_select)
            End If
            RowLon_select = dsFlds.Tables("Lon_select").Rows(0)
            TXTOCCOLD1.Text = FnChkDBNull(RowLon_select.Item("OCCOLD"), "String")
            TXTOLDIIR1.Text = FnChkDBNull(RowLon_select.Item("IIROLD"), "String")
            TXTOLDNET1.Text = FnChkDBNull(RowLon_select.Item("NETOLD"), "String")
            TXTOLDPRIME1.Text = FnChkDBNull(RowLon_select.Item("PRIMEOLD"), "String")
            TXTOLDLTV1.Text = FnChkDBNull(RowLon_select.Item("LTVOLD"), "String")
            RowLon_select = Nothing

            RowTBLCONTROL = dsFlds.Tables("TBLCONTROL").Rows(0)
            HDNHAddTr.Value = FnChkDBNull(RowTBLCONTROL.Item("Address"), "String")
            HDNAddressRO.Value = FnChkDBNull(RowTBLCONTROL.Item("AddressRO"), "String")
            HDNHAddTr.Value = FnChkDBNull(RowTBLCONTROL.Item("HAddTr"), "String")
            HDNOprBrid.Value = FnChkDBNull(RowTBLCONTROL.Item("OprBrid"), "String")
            HDNBusnsDt.Value = FnChkDBNull(RowTBLCONTROL.Item("BusnsDt"), "String")
            RowTBLCONTROL = Nothing

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                RowTBLCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(RowTBLCONTROLDEF)
            End If
            ' TBLCONTROLDEF supplies four hidden fields, DisableAll and DynTlBrChange among them;
            ' this method only copies them as text and acts on neither.
            RowTBLCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            HDN_HDU_PK_ID.Value = FnChkDBNull(RowTBLCONTROLDEF.Item("HDU_PK_ID"), "String")
            HDN_URL.Value = FnChkDBNull(RowTBLCONTROLDEF.Item("URL"), "String")
            HDNDynTlBrChange.Value = FnChkDBNull(RowTBLCONTROLDEF.Item("DynTlBrChange"), "String")
            HDNDisableAll.Value = FnChkDBNull(RowTBLCONTROLDEF.Item("DisableAll"), "String")
            RowTBLCONTROLDEF = Nothing

            ' None of TBLOMTASK's columns are read here. The row is added first so that
            ' FnGetOMTaskGroup, which receives the whole dataset, finds at least one row in that
            ' table.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                RowTBLOMTASK = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(RowTBLOMTASK)
            End If
            FnGetOMTaskGroup(dsFlds)

        Catch ex As Exception
            ' Throw with no operand rethrows the caught exception with its original stack trace,
            ' so the caller sees where the failure really happened; every method here ends the
            ' same way.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' FnClearParentFrmCtls, FnClearParentFrmKeyCtls and FnFocusToFirstCtl have empty Try blocks,
    ''' so calling them changes nothing and returns Nothing.
    ''' </summary>
    Public Function FnClearParentFrmCtls()
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Blanks controls only. dsFlds keeps its values, so a later FnRetriveFromDs puts them back; to
    ''' blank both sides, FnClearDataset must be called as well. The status elements set from
    ''' FnRtnColValue are not touched here.
    ''' </summary>
    Public Function FnClearCtls()
        Try
            DTXTBrID.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            TXTBrID.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            DTXTPrdID.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            TXTPrdID.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            TXTAcctID.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            TXTOCC1.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            TxtPos1.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            Txtage1.Text = ""
            TxtEdu1.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            Txtser1.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            TxtIncase1.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            TxtBus1.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            TxtGood1.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            TxtCib1.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            TxtIIr1.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            TxtOth1.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            TxtNet1.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            TxtLtv1.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            TxtPrime1.Text = ""
            TxtAdd1.Text = ""
            TxtMode1.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            TxtNet1.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            TxtOth1.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            Txtper1.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            TxtBorr1.Text = ""
            TxtRepay1.Text = ""
            Txtcheq1.Text = ""
            Txttotal.Text = ""
            TxtRisk.Text = ""
            ' ClearSelection sets Selected to false on every item. That is the same state a failed
            ' text match leaves in FnRetriveFromDs.
            LCBOOCC1.ClearSelection()
            LCboPos1.ClearSelection()
            LCboAGE1.ClearSelection()
            LCBoEdu1.ClearSelection()
            LCBoser1.ClearSelection()
            LCBoIncase1.ClearSelection()
            LcboBus1.ClearSelection()
            LcboGood1.ClearSelection()
            LcboCib1.ClearSelection()
            LcboIIr1.ClearSelection()
            LcboOth1.ClearSelection()
            LcboNet1.ClearSelection()
            LcboLtv1.ClearSelection()
            LcboPrime1.ClearSelection()
            LcboAdd1.ClearSelection()
            LcboMode1.ClearSelection()
            LcboBorr1.ClearSelection()
            Lcboper1.ClearSelection()
            LcboRepay1.ClearSelection()
            Lcbocheq1.ClearSelection()
            TXTOCCOLD1.Text = ""
            TXTOLDIIR1.Text = ""
            TXTOLDNET1.Text = ""
            TXTOLDPRIME1.Text = ""
            TXTOLDLTV1.Text = ""
            ' Hidden fields are emptied too, so the values they post back on the next request are
            ' empty rather than the previous record's.
            HDNAddressRO.Value = ""
            HDNHAddTr.Value = ""
            HDNBusnsDt.Value = ""
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HDNDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function FnClearParentFrmKeyCtls()
        Try

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Blanks only the branch, product and account boxes and their D-prefixed partners; score
    ''' boxes, list selections and hidden fields keep their contents.
    ''' </summary>
    Public Function FnClearKeyCtls()
        Try
            DTXTBrID.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            TXTBrID.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            DTXTPrdID.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            TXTPrdID.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            TXTAcctID.Text = ""                                                  ' AutoPopulated EndOfProcedure()
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function FnFocusToFirstCtl()
        Try

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Of the functions taking Enabled As Boolean, only FnEnableKeyCtls and FnEnableSubKeyCtls act
    ''' on controls; the others have empty Try blocks and return at once.
    ''' </summary>
    Public Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try

        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function FnEnableCtls(ByVal Enabled As Boolean)
        Try

        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try

        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try

        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch ex As Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Toggles only the three editable key boxes; the D-prefixed boxes keep whatever Enabled state
    ''' they had. With False the boxes are rendered disabled.
    ''' </summary>
    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            TXTBrID.Enabled = Enabled                                                ' AutoPopulated EndOfProcedure()
            TXTPrdID.Enabled = Enabled                                                ' AutoPopulated EndOfProcedure()
            TXTAcctID.Enabled = Enabled                                                ' AutoPopulated EndOfProcedure()
        Catch ex As Exception
            Throw
        End Try
    End Function


    Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Switches the three find elements beside the key boxes. Disabled takes the inverse of
    ''' Enabled: Enabled=False gives Disabled=True and class "finddisabled", and Enabled=True gives
    ''' Disabled=False and class "find".
    ''' </summary>
    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
            TTFTXTBrID.Disabled = Not Enabled                                                 ' AutoPopulated EndOfProcedure()
            TTFTXTPrdID.Disabled = Not Enabled                                                 ' AutoPopulated EndOfProcedure()
            TTFTXTAcctID.Disabled = Not Enabled                                                 ' AutoPopulated EndOfProcedure()
            ' The old Class attribute is removed before the new one is added, so each element ends
            ' with exactly one of the two class names whatever its previous state.
            TTFTXTBrID.Attributes.Remove("Class")
            TTFTXTPrdID.Attributes.Remove("Class")
            TTFTXTAcctID.Attributes.Remove("Class")
            If Enabled = True Then
                TTFTXTBrID.Attributes.Add("Class", "find")
                TTFTXTPrdID.Attributes.Add("Class", "find")
                TTFTXTAcctID.Attributes.Add("Class", "find")
            Else
                TTFTXTBrID.Attributes.Add("Class", "finddisabled")
                TTFTXTPrdID.Attributes.Add("Class", "finddisabled")
                TTFTXTAcctID.Attributes.Add("Class", "finddisabled")
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try

        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try

        Catch ex As Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' When SetXml is True it copies one cell, column CtlName of row 0 of table TableName, into
    ''' Hdnxml; when False nothing changes. Unlike the other methods it adds no row, so the table
    ''' must exist in dsFlds and hold at least one row, otherwise Rows(0) throws and the exception
    ''' is rethrown.
    ''' </summary>
    Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If SetXml = True Then
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0)(CtlName)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Writes empty strings into row 0 of each table that FnRetriveFromDs reads, so a following
    ''' FnRetriveFromDs shows a blank form. Every column named here must exist and accept a string;
    ''' a missing column, or one whose type cannot take "", makes the assignment throw, and that is
    ''' rethrown.
    ''' </summary>
    Public Function FnClearDataset()
        Try
            Dim RowBRS_tInstEnt, RowTBLCONTROLDEF, RowTBLOMTASK, RowTBLCONTROL, RowLon_select As DataRow
            ' As in the read path, an empty table first gets a row. Clearing an empty dataset
            ' therefore leaves one row of empty strings in each table, not zero rows.
            If dsFlds.Tables("BRS_tInstEnt").Rows.Count <= 0 Then
                RowBRS_tInstEnt = dsFlds.Tables("BRS_tInstEnt").NewRow()
                dsFlds.Tables("BRS_tInstEnt").Rows.Add(RowBRS_tInstEnt)
            End If
            RowBRS_tInstEnt = dsFlds.Tables("BRS_tInstEnt").Rows(0)
            ' In BRS_tInstEnt the key, maximum-score, Total, Score and chosen-option columns are
            ' blanked.
            RowBRS_tInstEnt.Item("DBrID") = ""                                             ' AutoPopulated EndOfProcedure()
            RowBRS_tInstEnt.Item("BrID") = ""                                             ' AutoPopulated EndOfProcedure()
            RowBRS_tInstEnt.Item("DPrdID") = ""                                             ' AutoPopulated EndOfProcedure()
            RowBRS_tInstEnt.Item("PrdID") = ""                                             ' AutoPopulated EndOfProcedure()
            RowBRS_tInstEnt.Item("AcctID") = ""                                             ' AutoPopulated EndOfProcedure()
            RowBRS_tInstEnt.Item("MAXScoreOcc") = ""                                             ' AutoPopulated EndOfProcedure()
            RowBRS_tInstEnt.Item("MAXScorePre") = ""                                             ' AutoPopulated EndOfProcedure()
            RowBRS_tInstEnt.Item("MAXScoreAge") = ""                                             ' AutoPopulated EndOfProcedure()
            RowBRS_tInstEnt.Item("MAXScoreEdu") = ""                                             ' AutoPopulated EndOfProcedure()
            RowBRS_tInstEnt.Item("MAXScoreSer") = ""                                             ' AutoPopulated EndOfProcedure()
            RowBRS_tInstEnt.Item("MAXScoreIncase") = ""                                             ' AutoPopulated EndOfProcedure()
            RowBRS_tInstEnt.Item("MAXScoreBus") = ""                                             ' AutoPopulated EndOfProcedure()
            RowBRS_tInstEnt.Item("MAXScoreBank") = ""                                             ' AutoPopulated EndOfProcedure()
            RowBRS_tInstEnt.Item("MAXScoreCibil") = ""                                             ' AutoPopulated EndOfProcedure()
            RowBRS_tInstEnt.Item("MAXScoreIIR") = ""                                             ' AutoPopulated EndOfProcedure()
            RowBRS_tInstEnt.Item("MAXScorenet") = ""                                             ' AutoPopulated EndOfProcedure()
            RowBRS_tInstEnt.Item("MAXScoreLTV") = ""                                             ' AutoPopulated EndOfProcedure()
            RowBRS_tInstEnt.Item("MAXScorePrime") = ""                                             ' AutoPopulated EndOfProcedure()
            RowBRS_tInstEnt.Item("MAXScoreAdd") = ""                                             ' AutoPopulated EndOfProcedure()
            RowBRS_tInstEnt.Item("MAXScoreMode") = ""                                             ' AutoPopulated EndOfProcedure()
            RowBRS_tInstEnt.Item("MAXScoreNet") = ""                                             ' AutoPopulated EndOfProcedure()
            RowBRS_tInstEnt.Item("MAXScoreOth") = ""                                             ' AutoPopulated EndOfProcedure()
            RowBRS_tInstEnt.Item("MAXScoreBorr") = ""                                             ' AutoPopulated EndOfProcedure()
            RowBRS_tInstEnt.Item("MAXScorePos") = ""                                             ' AutoPopulated EndOfProcedure()
            RowBRS_tInstEnt.Item("MAXScoreRepayment") = ""                                             ' AutoPopulated EndOfProcedure()
            RowBRS_tInstEnt.Item("MAXScoreCheq") = ""
            RowBRS_tInstEnt.Item("Total") = ""
            RowBRS_tInstEnt.Item("Score") = ""
            ' These columns hold the item text that FnRetriveFromDs matches against each list.
            ' Storing "" makes that match find nothing, so every list ends with no selection,
            ' unless a list has an item whose text is empty.
            RowBRS_tInstEnt.Item("Occ") = ""
            RowBRS_tInstEnt.Item("Pos") = ""
            RowBRS_tInstEnt.Item("Age") = ""
            RowBRS_tInstEnt.Item("Edu") = ""
            RowBRS_tInstEnt.Item("Ser") = ""
            RowBRS_tInstEnt.Item("Incase") = ""
            RowBRS_tInstEnt.Item("Bus") = ""
            RowBRS_tInstEnt.Item("Bank") = ""
            RowBRS_tInstEnt.Item("Cibil") = ""
            RowBRS_tInstEnt.Item("IIR") = ""
            RowBRS_tInstEnt.Item("Oth") = ""
            RowBRS_tInstEnt.Item("net") = ""
            RowBRS_tInstEnt.Item("LTV") = ""
            RowBRS_tInstEnt.Item("Prime") = ""
            RowBRS_tInstEnt.Item("Add") = ""
            RowBRS_tInstEnt.Item("Mode") = ""
            RowBRS_tInstEnt.Item("Borr") = ""
            RowBRS_tInstEnt.Item("Pre") = ""
            RowBRS_tInstEnt.Item("Repayment") = ""
            RowBRS_tInstEnt.Item("Cheq") = ""
            RowBRS_tInstEnt = Nothing


            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                RowTBLCONTROL = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(RowTBLCONTROL)
            End If
            RowTBLCONTROL = dsFlds.Tables("TBLCONTROL").Rows(0)
            RowTBLCONTROL.Item("Address") = ""                                             ' AutoPopulated EndOfProcedure()
            RowTBLCONTROL.Item("AddressRO") = ""                                             ' AutoPopulated EndOfProcedure()
            RowTBLCONTROL.Item("HAddTr") = ""                                             ' AutoPopulated EndOfProcedure()
            RowTBLCONTROL.Item("OprBrid") = ""                                             ' AutoPopulated EndOfProcedure()
            RowTBLCONTROL.Item("BusnsDt") = ""                                             ' AutoPopulated EndOfProcedure()
            RowTBLCONTROL = Nothing


            ' Like the read path, this adds a row to Lon_select when it is empty.
            If dsFlds.Tables("Lon_select").Rows.Count <= 0 Then
                RowLon_select = dsFlds.Tables("Lon_select").NewRow()
                dsFlds.Tables("Lon_select").Rows.Add(RowLon_select)
            End If
            ' The five OLD columns blanked here are the ones FnRetriveFromDs shows in the
            ' TXT...OLD boxes.
            RowLon_select = dsFlds.Tables("Lon_select").Rows(0)
            RowLon_select.Item("OCCOLD") = ""                                             ' AutoPopulated EndOfProcedure()
            RowLon_select.Item("IIROLD") = ""                                             ' AutoPopulated EndOfProcedure()
            RowLon_select.Item("NETOLD") = ""                                             ' AutoPopulated EndOfProcedure()
            RowLon_select.Item("PRIMEOLD") = ""                                             ' AutoPopulated EndOfProcedure()
            RowLon_select.Item("LTVOLD") = ""                                             ' AutoPopulated EndOfProcedure()
            RowLon_select = Nothing


            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                RowTBLCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(RowTBLCONTROLDEF)
            End If
            RowTBLCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            RowTBLCONTROLDEF.Item("HDU_PK_ID") = ""                                             ' AutoPopulated EndOfProcedure()
            RowTBLCONTROLDEF.Item("URL") = ""                                             ' AutoPopulated EndOfProcedure()
            RowTBLCONTROLDEF.Item("DynTlBrChange") = ""                                             ' AutoPopulated EndOfProcedure()
            RowTBLCONTROLDEF.Item("DisableAll") = ""                                             ' AutoPopulated EndOfProcedure()
            RowTBLCONTROLDEF = Nothing

            ' No TBLOMTASK column is written directly. After a row is ensured, the whole dataset
            ' goes to ProcClearOMTaskDS, just as the read path hands it to FnGetOMTaskGroup after
            ' the same check.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                RowTBLOMTASK = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(RowTBLOMTASK)
            End If
            ProcClearOMTaskDS(dsFlds)


        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
