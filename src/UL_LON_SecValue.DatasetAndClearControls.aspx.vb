' Moves the page's loan-security form data between its web controls and an in-memory DataSet named
' DETAIL, and clears or enables those controls. FnInitDataset has to run first. It builds four
' tables (SAM_tERT for the form fields, TBLCONTROL, TBLCONTROLDEF and TBLOMTASK), each holding a
' single row, and every other dataset method reads or writes row 0 of them. FnAssignToDataset
' copies control values into those rows and FnRetriveFromDs copies them back, so each column name
' has to agree across the schema and both copy methods. The shared fields wrkdr and wCols are
' scratch handles reused for each table in turn.
#Region "Imports"
Imports System
Imports System.Data
Imports System.Math
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.Mail
Imports System.Web.UI.Page
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.TextBox
Imports System.Web.UI.WebControls.CheckBox
Imports System.Web.UI.WebControls.Image
Imports System.Web.UI.WebControls.Table
Imports System.Web.UI.WebControls.TableRow
Imports System.Web.UI.WebControls.Label
Imports System.Web.UI.WebControls.DropDownList
Imports System.Web.UI.WebControls.LinkButton
Imports System.Web.HttpServerUtility
Imports System.Data.OleDb
Imports TTDataAccess
Imports WELNONO.Accounts.DAL_LOAN.ACCOUNT_OPENING
Imports WELNONO.Accounts.DAL_LOAN
Imports WELNONO.EntityLayer.LoansEntity.LN_REQ
Imports System.Web.UI.WebControls.ListControl

#End Region

#Region "Class-UL_LON_SecValue.aspx"
Partial Public Class UL_LON_SecValue
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Scratch row handle, reassigned whenever a table needs its single row created; it carries no
    ''' meaning from one call to the next.
    ''' </summary>
    Dim wrkdr As DataRow
    ''' <summary>
    ''' Column collection of whichever table FnInitDataset is defining at the moment; no other
    ''' method uses it.
    ''' </summary>
    Dim wCols As DataColumnCollection

#Region "Dataset Functions"
    ''' <summary>
    ''' Builds a fresh DataSet in dsFlds, replacing any earlier one, so calling it again discards
    ''' every value held. Every column is typed String, so amounts, coordinates and dates travel as
    ''' text and any parsing has to happen outside these methods.
    ''' </summary>
    Function FnInitDataset()
        Try
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"
            'Loan Top
            dsFlds.Tables.Add("SAM_tERT")
            ' The row is added before the columns exist. Each column added afterward extends this
            ' existing row with DBNull, which is why FnRetriveFromDs passes every value through
            ' FnChkDBNull.
            wrkdr = dsFlds.Tables("SAM_tERT").NewRow()
            dsFlds.Tables("SAM_tERT").Rows.Add(wrkdr)
            wCols = dsFlds.Tables("SAM_tERT").Columns

            With wCols
                ' These column names are the keys used by FnAssignToDataset and FnRetriveFromDs.
                ' Renaming one means renaming it in all three places, because DataRow.Item with an
                ' unknown name throws ArgumentException.
                .Add("DBrID", Type.GetType("System.String"))
                .Add("BrID", Type.GetType("System.String"))
                .Add("DPrdID", Type.GetType("System.String"))
                .Add("PrdID", Type.GetType("System.String"))
                .Add("DAcctID", Type.GetType("System.String"))
                .Add("AcctID", Type.GetType("System.String"))
                .Add("Fileno", Type.GetType("System.String"))
                .Add("SancAmt", Type.GetType("System.String"))
                .Add("DisbAmt", Type.GetType("System.String"))
                .Add("FDisb", Type.GetType("System.String"))
                .Add("Lasdisb", Type.GetType("System.String"))
                .Add("Acctstat", Type.GetType("System.String"))
                .Add("Accstatnpa", Type.GetType("System.String"))
                .Add("Dtcreate", Type.GetType("System.String"))
                .Add("SecID", Type.GetType("System.String"))
                .Add("PropID", Type.GetType("System.String"))
                .Add("RezVal", Type.GetType("System.String"))
                .Add("DtMOD", Type.GetType("System.String"))
                .Add("DtSat", Type.GetType("System.String"))
                .Add("MnuId", Type.GetType("System.String"))
                ' DCSEC, DMSEC and DSSEC are filled from TTDTCSEC, TXTMSEC and TXTSSEC. The column
                ' and control names differ, so pair them by the assignments in the copy methods
                ' rather than by spelling.
                .Add("DCSEC", Type.GetType("System.String"))
                .Add("DMSEC", Type.GetType("System.String"))
                .Add("DSSEC", Type.GetType("System.String"))
                .Add("Bulk", Type.GetType("System.String"))
                .Add("Satis", Type.GetType("System.String"))
                .Add("Cersai", Type.GetType("System.String"))
                .Add("Property", Type.GetType("System.String"))
                .Add("Linkaccts", Type.GetType("System.String"))

                .Add("Latitude", Type.GetType("System.String"))
                .Add("Longitude", Type.GetType("System.String"))
                .Add("Marketval", Type.GetType("System.String"))
                .Add("Asondate", Type.GetType("System.String"))
                .Add("MarBui", Type.GetType("System.String"))
                .Add("Totasec", Type.GetType("System.String"))

                .Add("Updateby", Type.GetType("System.String"))
                .Add("Updateon", Type.GetType("System.String"))
                .Add("Lasupdate", Type.GetType("System.String"))
                .Add("Lstappr", Type.GetType("System.String"))
                .Add("Attach", Type.GetType("System.String"))

                .Add("TXTBuilderName", Type.GetType("System.String"))
                .Add("TXTProjectName", Type.GetType("System.String"))
                .Add("TXTSpecify", Type.GetType("System.String"))

                .Add("CBOCommercial", Type.GetType("System.String"))
                .Add("CBOIndHouse", Type.GetType("System.String"))
                .Add("CBOVacant", Type.GetType("System.String"))
                .Add("CBOTypofProperty", Type.GetType("System.String"))
                .Add("CBOTypeOfTrans", Type.GetType("System.String"))


            End With

            ' TBLCONTROL carries only the operating branch, taken from the hidden field
            ' HDNOprBrID.
            dsFlds.Tables.Add("TBLCONTROL")
            wrkdr = dsFlds.Tables("TBLCONTROL").NewRow()
            dsFlds.Tables("TBLCONTROL").Rows.Add(wrkdr)
            wCols = dsFlds.Tables("TBLCONTROL").Columns

            With wCols
                .Add("OprBrID", Type.GetType("System.String"))
            End With

            ' TBLCONTROLDEF round-trips the three hidden-field values that FnClearCtls blanks.
            dsFlds.Tables.Add("TBLCONTROLDEF")
            wrkdr = dsFlds.Tables("TBLCONTROLDEF").NewRow()
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(wrkdr)
            wCols = dsFlds.Tables("TBLCONTROLDEF").Columns

            With wCols
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
            End With
            ' TBLOMTASK's columns are filled and read by ProcClearOMTaskDS and FnGetOMTaskGroup,
            ' not by code in this file; here the table only gets its schema and one row.
            dsFlds.Tables.Add("TBLOMTASK")
            wrkdr = dsFlds.Tables("TBLOMTASK").NewRow()
            dsFlds.Tables("TBLOMTASK").Rows.Add(wrkdr)
            wCols = dsFlds.Tables("TBLOMTASK").Columns

            With wCols
                .Add("CTLID", Type.GetType("System.String"))
                .Add("ENABLE", Type.GetType("System.String"))
                .Add("VISIBLE", Type.GetType("System.String"))
                .Add("READONLY", Type.GetType("System.String"))
                .Add("ROWHIDE", Type.GetType("System.String"))
                .Add("CLEARCTL", Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", Type.GetType("System.String"))

            End With
        Catch
            ' Throw without an argument rethrows the caught exception with its original stack, so
            ' the Try adds no handling of its own; every method in this class follows the same
            ' pattern.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies the form into row 0 of each table. dsFlds must already hold all four tables from
    ''' FnInitDataset, because a missing table makes Tables(name) return Nothing and the next member
    ''' access throws.
    ''' </summary>
    Function FnAssignToDataset()
        Try
            ' The count can be zero only if the table's rows were removed after FnInitDataset; the
            ' guard keeps Rows(0) valid either way.
            If dsFlds.Tables("SAM_tERT").Rows.Count <= 0 Then
                wrkdr = dsFlds.Tables("SAM_tERT").NewRow()
                dsFlds.Tables("SAM_tERT").Rows.Add(wrkdr)
            End If
            With dsFlds.Tables("SAM_tERT").Rows(0)
                .Item("DBrID") = DTXTBrID.Text
                .Item("BrID") = TXTBrID.Text
                .Item("DPrdID") = DTXTPrdID.Text
                .Item("PrdID") = TXTPrdID.Text
                .Item("DAcctID") = DTXTAcctID.Text
                .Item("AcctID") = TXTAcctID.Text
                .Item("Fileno") = TXTFileno.Text
                .Item("SancAmt") = TXTSancAmt.Text
                .Item("DisbAmt") = TXTDisbAmt.Text
                .Item("FDisb") = TXTFDisb.Text
                .Item("Lasdisb") = TXTLasdisb.Text
                .Item("Acctstat") = TxtAcctstat.Text
                .Item("Accstatnpa") = TXTAccstatnpa.Text
                .Item("DCSEC") = TTDTCSEC.Text
                .Item("DMSEC") = TXTMSEC.Text
                .Item("DSSEC") = TXTSSEC.Text
                .Item("SecID") = TXTSecID.Text
                .Item("PropID") = TXTPropID.Text
                ' SelectedItem on a DropDownList with items returns the first item when the user
                ' chose nothing, so an untouched list stores its first value. A list with no items
                ' gives Nothing, and ToString then throws. The other drop-downs below follow the
                ' same rule.
                .Item("Satis") = CBOSATIS.SelectedItem.Value.ToString()
                .Item("Cersai") = CBOCersai.SelectedItem.Value.ToString()
                .Item("Property") = CBOProperty.SelectedItem.Value.ToString()
                .Item("RezVal") = TXTRezVal.Text
                ' Column lookup falls back to a case-insensitive match when no exact name exists,
                ' so BULK writes the Bulk column.
                .Item("BULK") = TXTTBulk.Text
                .Item("RezVal") = TXTRezVal.Text
                .Item("Linkaccts") = TXTlinkaccts.Text

                .Item("Longitude") = TXTLongitude.Text
                .Item("Latitude") = TXTLatitude.Text
                .Item("Marketval") = TXTMarketval.Text
                .Item("Asondate") = TTDateason.Text
                .Item("MarBui") = TXTMarBui.Text
                .Item("Totasec") = Txttotsec.Text

                .Item("Updateby") = Txtupdated.Text
                .Item("Updateon") = Txtupdatedon.Text
                .Item("Lasupdate") = TXTLasupd.Text
                .Item("Lstappr") = Txtlstappr.Text
                '''Add lblfilename on 19-10-2017
                .Item("Attach") = lblfilename.Text

                ' The five property-description drop-downs are stored under column names identical
                ' to their control IDs, unlike the older fields above.
                .Item("CBOTypofProperty") = CBOTypofProperty.SelectedItem.Value.ToString()
                .Item("CBOTypeOfTrans") = CBOTypeOfTrans.SelectedItem.Value.ToString()

                .Item("CBOCommercial") = CBOCommercial.SelectedItem.Value.ToString()
                .Item("CBOIndHouse") = CBOIndHouse.SelectedItem.Value.ToString()
                .Item("CBOVacant") = CBOVacant.SelectedItem.Value.ToString()

                .Item("TXTBuilderName") = TXTBuilderName.Text
                .Item("TXTProjectName") = TXTProjectName.Text
                .Item("TXTSpecify") = TXTSpecify.Text

            End With

            ' Each of the remaining three tables gets the same missing-row guard before its row 0
            ' is written.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                wrkdr = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(wrkdr)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                ' The operating branch is whatever the hidden field held on postback, copied
                ' without checks.
                .Item("OprBrID") = HDNOprBrID.Value
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                wrkdr = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(wrkdr)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value
                .Item("URL") = HDN_URL.Value
                .Item("DynTlBrChange") = HdnDynTlBrChange.Value
            End With


            'Add OMTask Dataset
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                wrkdr = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(wrkdr)
            End If
            ' ProcClearOMTaskDS receives the whole dataset only after the TBLOMTASK row is
            ' guaranteed to exist; what it writes there is decided in that method.
            ProcClearOMTaskDS(dsFlds)

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reverse of FnAssignToDataset: pushes row 0 of each table back into the controls. Each value
    ''' goes through FnChkDBNull before it reaches a control, because columns never written still
    ''' hold DBNull from FnInitDataset.
    ''' </summary>
    Function FnRetriveFromDs()
        Try
            ' The four status labels come from FnRtnColValue, not from dsFlds, so they do not
            ' depend on the tables read below.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            ' A missing row is replaced by a new blank one, so the controls receive values derived
            ' from DBNull instead of Rows(0) throwing IndexOutOfRangeException.
            If dsFlds.Tables("SAM_tERT").Rows.Count <= 0 Then
                wrkdr = dsFlds.Tables("SAM_tERT").NewRow()
                dsFlds.Tables("SAM_tERT").Rows.Add(wrkdr)
            End If
            With dsFlds.Tables("SAM_tERT").Rows(0)
                DTXTBrID.Text = FnChkDBNull(.Item("DBrID"), "String")
                TXTBrID.Text = FnChkDBNull(.Item("BrID"), "String")
                DTXTPrdID.Text = FnChkDBNull(.Item("DPrdID"), "String")
                TXTPrdID.Text = FnChkDBNull(.Item("PrdID"), "String")
                DTXTAcctID.Text = FnChkDBNull(.Item("DAcctID"), "String")
                TXTAcctID.Text = FnChkDBNull(.Item("AcctID"), "String")

                TXTFileno.Text = FnChkDBNull(.Item("Fileno"), "String")
                TXTSancAmt.Text = FnChkDBNull(.Item("SancAmt"), "String")
                TXTDisbAmt.Text = FnChkDBNull(.Item("DisbAmt"), "String")
                TXTFDisb.Text = FnChkDBNull(.Item("FDisb"), "String")
                TXTLasdisb.Text = FnChkDBNull(.Item("Lasdisb"), "String")
                TxtAcctstat.Text = FnChkDBNull(.Item("Acctstat"), "String")
                TXTAccstatnpa.Text = FnChkDBNull(.Item("Accstatnpa"), "String")
                TXTSecID.Text = FnChkDBNull(.Item("SecID"), "String")
                TXTPropID.Text = FnChkDBNull(.Item("PropID"), "String")
                TXTRezVal.Text = FnChkDBNull(.Item("RezVal"), "String")
                TTDTCSEC.Text = FnChkDBNull(.Item("DCSEC"), "String")
                TXTMSEC.Text = FnChkDBNull(.Item("DMSEC"), "String")
                TXTSSEC.Text = FnChkDBNull(.Item("DSSEC"), "String")
                TXTSSEC.Text = FnChkDBNull(.Item("DSSEC"), "String")
                TXTTBulk.Text = FnChkDBNull(.Item("Bulk"), "String")
                'Add lblfilename.Text on 08-10-2017
                lblfilename.Text = FnChkDBNull(.Item("Attach"), "String")
                ' The lower-case linkaccts still reaches the Linkaccts column through the
                ' case-insensitive lookup.
                TXTlinkaccts.Text = FnChkDBNull(.Item("linkaccts"), "String")

                TXTLatitude.Text = FnChkDBNull(.Item("Latitude"), "String")
                TXTLongitude.Text = FnChkDBNull(.Item("Longitude"), "String")
                TTDateason.Text = FnChkDBNull(.Item("Asondate"), "String")

                TTDateason.Text = FnChkDBNull(.Item("Asondate"), "String")
                TXTLasupd.Text = FnChkDBNull(.Item("Lasupdate"), "String")
                Txtupdated.Text = FnChkDBNull(.Item("Updateby"), "String")
                Txtupdatedon.Text = FnChkDBNull(.Item("Updateon"), "String")
                Txtlstappr.Text = FnChkDBNull(.Item("Lstappr"), "String")


                TXTMarketval.Text = FnChkDBNull(.Item("Marketval"), "String")
                TXTMarBui.Text = FnChkDBNull(.Item("MarBui"), "String")
                Txttotsec.Text = FnChkDBNull(.Item("Totasec"), "String")

                ''Add lblfilename on 08-10-2017
                lblfilename.Text = FnChkDBNull(.Item("Attach"), "String")
                ''Add Description Of Property on 04-01-2019
                CBOSATIS.ClearSelection()
                ' ClearSelection comes first because a DropDownList allows one selected item and
                ' fails at render if two are marked. FindByValue returns Nothing when the stored
                ' value matches no item, for example a blank value in a list with no blank item.
                ' Setting Selected on Nothing then raises NullReferenceException, which the Catch
                ' rethrows, and every drop-down below follows this rule.
                CBOSATIS.Items.FindByValue(FnChkDBNull(.Item("Satis"), "String")).Selected = True
                CBOCersai.ClearSelection()
                CBOCersai.Items.FindByValue(FnChkDBNull(.Item("Cersai"), "String")).Selected = True
                CBOProperty.ClearSelection()
                CBOProperty.Items.FindByValue(FnChkDBNull(.Item("Property"), "String")).Selected = True

                CBOTypofProperty.ClearSelection()
                CBOTypofProperty.Items.FindByValue(FnChkDBNull(.Item("CBOTypofProperty"), "String")).Selected = True
                CBOTypeOfTrans.ClearSelection()
                CBOTypeOfTrans.Items.FindByValue(FnChkDBNull(.Item("CBOTypeOfTrans"), "String")).Selected = True

                CBOCommercial.ClearSelection()
                CBOCommercial.Items.FindByValue(FnChkDBNull(.Item("CBOCommercial"), "String")).Selected = True
                CBOIndHouse.ClearSelection()
                CBOIndHouse.Items.FindByValue(FnChkDBNull(.Item("CBOIndHouse"), "String")).Selected = True
                CBOVacant.ClearSelection()
                CBOVacant.Items.FindByValue(FnChkDBNull(.Item("CBOVacant"), "String")).Selected = True

                TXTBuilderName.Text = FnChkDBNull(.Item("TXTBuilderName"), "String")
                TXTProjectName.Text = FnChkDBNull(.Item("TXTProjectName"), "String")
                TXTSpecify.Text = FnChkDBNull(.Item("TXTSpecify"), "String")
                ''End Of Description Of Property on 04-01-2019
            End With

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                wrkdr = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(wrkdr)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                ' The hidden branch value is restored so the next FnAssignToDataset writes it back
                ' unchanged.
                HDNOprBrID.Value = FnChkDBNull(.Item("OprBrID"), "String")
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                wrkdr = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(wrkdr)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
                HdnDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")

            End With

            'Add OMTask Dataset
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                wrkdr = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(wrkdr)
            End If
            ' FnGetOMTaskGroup gets the dataset only after the TBLOMTASK row exists, mirroring the
            ' guard in FnAssignToDataset.
            FnGetOMTaskGroup(dsFlds)

        Catch
            Throw
        End Try
    End Function


#End Region

    Function FnClearParentFrmCtls()
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sets Checked through late binding on an Object, so any control with a Checked property
    ''' works, and one without it fails at run time. Only "Y" checks the control; for example "N",
    ''' "" or Nothing all leave it unchecked.
    ''' </summary>
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        Try
            If CtrlValue = "Y" Then
                Ctrl.Checked = True
            Else
                Ctrl.Checked = False
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Blanks only the three hidden fields that TBLCONTROLDEF round-trips. HDNOprBrID and the
    ''' visible fields are not touched here.
    ''' </summary>
    Function FnClearCtls()
        Try
            '/***Clear Hidden Values 
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""
        Catch
            Throw
        End Try
    End Function

    Function FnClearParentFrmKeyCtls()
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The branch fields DTXTBrID and TXTBrID are left untouched, so the branch stays filled after
    ''' a clear. After ClearSelection each drop-down shows its first item when rendered.
    ''' </summary>
    Function FnClearKeyCtls()
        Try
            ' Txtlstappr is also not cleared, unlike the other update-tracking boxes, so its text
            ' stays until FnRetriveFromDs or the user replaces it.
            DTXTPrdID.Text = ""
            TXTPrdID.Text = ""
            DTXTAcctID.Text = ""
            TXTAcctID.Text = ""

            TXTSecID.Text = ""
            TXTFileno.Text = ""
            TXTSancAmt.Text = ""
            TXTDisbAmt.Text = ""
            TXTFDisb.Text = ""
            TXTLasdisb.Text = ""
            TxtAcctstat.Text = ""
            TXTAccstatnpa.Text = ""
            TXTPropID.Text = ""
            TXTRezVal.Text = ""
            TTDTCSEC.Text = ""
            TXTMSEC.Text = ""
            TXTSSEC.Text = ""

            TXTlinkaccts.Text = ""
            TXTLatitude.Text = ""
            TXTLongitude.Text = ""
            TTDateason.Text = ""
            TXTMarketval.Text = ""
            TXTMarBui.Text = ""
            Txttotsec.Text = ""
            Txtupdated.Text = ""
            Txtupdatedon.Text = ""
            TXTLasupd.Text = ""

            ''Add lblfilename.Text on 08-10-2017
            lblfilename.Text = ""

            ''Add Description Of Property on 04-01-2019
            CBOSATIS.ClearSelection()
            ' ClearSelection only unmarks items. If FnAssignToDataset runs next, each of these
            ' lists stores its first item's value.
            CBOCersai.ClearSelection()
            CBOCommercial.ClearSelection()
            CBOIndHouse.ClearSelection()
            CBOTypofProperty.ClearSelection()
            CBOTypeOfTrans.ClearSelection()
            CBOVacant.ClearSelection()
            CBOProperty.ClearSelection()
            TXTTBulk.Text = ""
            TXTBuilderName.Text = ""
            TXTProjectName.Text = ""
            TXTSpecify.Text = ""
            ''End Of Description Of Property on 04-01-2019

        Catch
            Throw
        End Try
    End Function

    Function FnFocusToFirstCtl()
        Try
            If IsChildPage = True Then
            Else
            End If
        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Toggles the editable form fields together. DTXTBrID, TXTBrID, DTXTPrdID, TXTPrdID,
    ''' DTXTAcctID, TXTAcctID and lblfilename are not in this list, so they keep whatever enabled
    ''' state they had.
    ''' </summary>
    Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            'Security
            TXTFileno.Enabled = Enabled
            TXTSancAmt.Enabled = Enabled
            TXTDisbAmt.Enabled = Enabled
            TXTFDisb.Enabled = Enabled
            TXTLasdisb.Enabled = Enabled
            TxtAcctstat.Enabled = Enabled
            TXTAccstatnpa.Enabled = Enabled

            TXTSecID.Enabled = Enabled
            TXTPropID.Enabled = Enabled
            TXTRezVal.Enabled = Enabled
            TTDTCSEC.Enabled = Enabled
            TXTMSEC.Enabled = Enabled
            TXTSSEC.Enabled = Enabled
            TXTTBulk.Enabled = Enabled
            ' Disabling a drop-down leaves its selection in place, so FnAssignToDataset still
            ' reads a SelectedItem from it.
            CBOSATIS.Enabled = Enabled
            CBOCersai.Enabled = Enabled
            CBOProperty.Enabled = Enabled
            TXTlinkaccts.Enabled = Enabled
            TXTLatitude.Enabled = Enabled
            TXTLongitude.Enabled = Enabled
            TTDateason.Enabled = Enabled
            TXTLasupd.Enabled = Enabled
            TXTMarketval.Enabled = Enabled
            TXTMarBui.Enabled = Enabled
            Txttotsec.Enabled = Enabled
            Txtupdated.Enabled = Enabled
            Txtupdatedon.Enabled = Enabled
            TXTLasupd.Enabled = Enabled
            Txtlstappr.Enabled = Enabled

            CBOTypofProperty.Enabled = Enabled
            CBOTypeOfTrans.Enabled = Enabled
            CBOCommercial.Enabled = Enabled
            CBOIndHouse.Enabled = Enabled
            CBOVacant.Enabled = Enabled
            TXTBuilderName.Enabled = Enabled
            TXTProjectName.Enabled = Enabled
            TXTSpecify.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function

    Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function

End Class
#End Region
