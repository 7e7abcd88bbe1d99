' Moves values from the in-memory DataSet dsFlds onto this page's controls and clears those
' controls again. FnRetriveFromDs reads row 0 of each of the tables "LON_tInstEnt", "TBLCONTROL"
' and "TBLCONTROLDEF" into text boxes, hidden fields, a checkbox and selection lists. It first
' adds a blank row to any of those tables, and to "TBLOMTASK", that has none, then passes the
' whole DataSet to FnGetOMTaskGroup. FnClearCtls and FnClearKeyCtls blank two different sets of
' controls, so a full reset needs both. Every method rethrows whatever it catches.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports TTLOANS3
Imports WELNONOFRW
Imports System.Data.SqlClient

Partial Public Class UL_LnSuitfiles_Add
    Inherits System.Web.UI.Page

#Region "PageLoad"
    ''' <summary>
    ''' Declared without a return type and never assigned a result, so it returns Nothing. dsFlds
    ''' must already contain all four tables under these exact names, because a missing table name
    ''' gives Nothing and the ".Rows" access then throws.
    ''' </summary>
    Function FnRetriveFromDs()
        Try
            ' These four status spans take their text from FnRtnColValue rather than from dsFlds,
            ' so they are set before any of the table checks below run.
            Me.sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            Me.sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            Me.sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            Me.sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")
            Dim CurrRow As DataRow
            Dim CurrRow1 As DataRow
            Dim CurrRow2 As DataRow
            Dim CurrRow6 As DataRow
            ' Guarantees that Rows(0) exists for the With block below. A new row's columns hold
            ' their DefaultValue, which is DBNull unless the column defines one. Every read then
            ' passes through FnChkDBNull with "String". The added row stays in dsFlds, so later
            ' code reading this table also sees one row.
            If dsFlds.Tables("LON_tInstEnt").Rows.Count <= 0 Then
                CurrRow = dsFlds.Tables("LON_tInstEnt").NewRow()
                dsFlds.Tables("LON_tInstEnt").Rows.Add(CurrRow)
            End If
            ' Only the first row is shown on the page; any further rows in the table are ignored
            ' here.
            With dsFlds.Tables("LON_tInstEnt").Rows(0)
                ' Each column is looked up by its name as a string, so renaming a column or a
                ' control compiles fine. A column name the table lacks makes DataRow.Item throw
                ' ArgumentException at run time.
                Me.DTXTBrID.Text = CStr(FnChkDBNull(.Item("DBrID"), "String"))
                Me.TXTBrID.Text = CStr(FnChkDBNull(.Item("BrID"), "String"))
                Me.DTXTPrdID.Text = CStr(FnChkDBNull(.Item("DPrdID"), "String"))
                Me.TXTPrdID.Text = CStr(FnChkDBNull(.Item("PrdID"), "String"))
                Me.DTXTAcctID.Text = CStr(FnChkDBNull(.Item("DAcctID"), "String"))
                Me.TXTAcctID.Text = CStr(FnChkDBNull(.Item("AcctID"), "String"))
                ' The three foreign-key values go into hidden fields rather than visible boxes.
                ' This means they are posted back with the form.
                Me.HDNBrID_FK.Value = CStr(FnChkDBNull(.Item("BrID_FK"), "String"))
                Me.HDNPrdID_FK.Value = CStr(FnChkDBNull(.Item("PrdID_FK"), "String"))
                Me.HDNCusID_FK.Value = CStr(FnChkDBNull(.Item("CusID_FK"), "String"))
                Me.DTXTCusID.Text = CStr(FnChkDBNull(.Item("DCusID"), "String"))
                ' The checkbox state is set by FnSetBlnValue from the column's string form, not by
                ' a direct Checked assignment.
                FnSetBlnValue(CHKAcctLevelAdd, CStr(FnChkDBNull(.Item("AcctLevelAdd"), "String")))
                Me.HDNOprBrID.Value = CStr(FnChkDBNull(.Item("OprBrID"), "String"))
            End With

            ' Same empty-table guard as above, so that Rows(0) of TBLCONTROL can be read even for
            ' a record with no detail data yet.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                CurrRow1 = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(CurrRow1)
            End If

            With dsFlds.Tables("TBLCONTROL").Rows(0)
                Me.ttsfplintamt.Text = CStr(FnChkDBNull(.Item("ttsfplintamt"), "String"))
                Me.CBOFSARFAESIINITD.Text = CStr(FnChkDBNull(.Item("CBOFSARFAESIINITD"), "String"))
                Me.TTDAOFNOTICEISSEDT.Text = CStr(FnChkDBNull(.Item("TTDAOFNOTICEISSEDT"), "String"))
                Me.TTDAOFPOSSIONDT.Text = CStr(FnChkDBNull(.Item("TTDAOFPOSSIONDT"), "String"))
                Me.TTDAOFSALEDT.Text = CStr(FnChkDBNull(.Item("TTDAOFSALEDT"), "String"))
                Me.ttsfVALOFPROPERTY.Text = CStr(FnChkDBNull(.Item("ttsfVALOFPROPERTY"), "String"))
                ' ClearSelection runs before setting Selected so that only the matched item ends
                ' up selected.
                Me.CBOFMULFINANCE.ClearSelection()
                ' The stored value must equal the Value of one of the list's items. FindByValue
                ' returns Nothing when none matches, and reading ".Selected" on Nothing throws
                ' NullReferenceException, which the Catch passes on. A freshly added blank row
                ' reaches this line too.
                Me.CBOFMULFINANCE.Items.FindByValue(CStr(FnChkDBNull(.Item("CBOFMULFINANCE"), "String"))).Selected = True
                Me.CBOFRAUD.ClearSelection()
                Me.CBOFRAUD.Items.FindByValue(CStr(FnChkDBNull(.Item("CBOFRAUD"), "String"))).Selected = True
                ' Control and column names do not always match. For example, TTDPrelimin reads
                ' "Prelimin", TTDEXEC reads "EXEC" and TTDN1 reads "DN1", so check both names when
                ' changing either.
                Me.TTDPrelimin.Text = CStr(FnChkDBNull(.Item("Prelimin"), "String"))
                Me.TTDFinal.Text = CStr(FnChkDBNull(.Item("Final"), "String"))
                Me.TTFDP.Text = CStr(FnChkDBNull(.Item("FDP"), "String"))
                Me.TTDEXEC.Text = CStr(FnChkDBNull(.Item("EXEC"), "String"))
                Me.TTpublicationdt.Text = CStr(FnChkDBNull(.Item("TTpublicationdt"), "String"))
                Me.TTDN1.Text = CStr(FnChkDBNull(.Item("DN1"), "String"))
                Me.TTDN2.Text = CStr(FnChkDBNull(.Item("DN2"), "String"))
                Me.TTDN3.Text = CStr(FnChkDBNull(.Item("DN3"), "String"))
                Me.TTDN4.Text = CStr(FnChkDBNull(.Item("DN4"), "String"))
                Me.TXTNature.Text = CStr(FnChkDBNull(.Item("Nature"), "String"))
                Me.TxtForced.Text = CStr(FnChkDBNull(.Item("Forced"), "String"))
                Me.TTDSYM.Text = CStr(FnChkDBNull(.Item("TTDSym"), "String"))
                Me.TTDCJM.Text = CStr(FnChkDBNull(.Item("TTDCJM"), "String"))
                Me.TTVAl.Text = CStr(FnChkDBNull(.Item("TTVAL"), "String"))
                ' This group of eight fields, from TTDSN1 to TTDCert1, is repeated with suffixes 2
                ' and 3, and each control reads the column with its own suffix.
                Me.TTDSN1.Text = CStr(FnChkDBNull(.Item("TTDSN1"), "String"))
                Me.TTDDA1.Text = CStr(FnChkDBNull(.Item("TTDDA1"), "String"))
                Me.TTDRP1.Text = CStr(FnChkDBNull(.Item("TTDRP1"), "String"))
                Me.TTDPUBLIC.Text = CStr(FnChkDBNull(.Item("TTDPublic"), "String"))
                Me.TTNO1.Text = CStr(FnChkDBNull(.Item("TTNO1"), "String"))
                Me.TTName1.Text = CStr(FnChkDBNull(.Item("TTName1"), "String"))
                Me.TTBID1.Text = CStr(FnChkDBNull(.Item("TTBID1"), "String"))
                Me.TTDCert1.Text = CStr(FnChkDBNull(.Item("TTDCert1"), "String"))
                Me.TTDSN2.Text = CStr(FnChkDBNull(.Item("TTDSN2"), "String"))
                Me.TTDDA2.Text = CStr(FnChkDBNull(.Item("TTDDA2"), "String"))
                Me.TTDRP2.Text = CStr(FnChkDBNull(.Item("TTDRP2"), "String"))
                Me.TTDPUBLIC2.Text = CStr(FnChkDBNull(.Item("TTDPUBLIC2"), "String"))
                Me.TTNO2.Text = CStr(FnChkDBNull(.Item("TTNO2"), "String"))
                Me.TTName2.Text = CStr(FnChkDBNull(.Item("TTName2"), "String"))
                Me.TTBID2.Text = CStr(FnChkDBNull(.Item("TTBID2"), "String"))
                Me.TTDCert2.Text = CStr(FnChkDBNull(.Item("TTDCert2"), "String"))
                Me.TTDSN3.Text = CStr(FnChkDBNull(.Item("TTDSN3"), "String"))
                Me.TTDDA3.Text = CStr(FnChkDBNull(.Item("TTDDA3"), "String"))
                Me.TTDRP3.Text = CStr(FnChkDBNull(.Item("TTDRP3"), "String"))
                Me.TTDPUBLIC3.Text = CStr(FnChkDBNull(.Item("TTDPUBLIC3"), "String"))
                Me.TTNO3.Text = CStr(FnChkDBNull(.Item("TTNO3"), "String"))
                Me.TTName3.Text = CStr(FnChkDBNull(.Item("TTName3"), "String"))
                Me.TTBID3.Text = CStr(FnChkDBNull(.Item("TTBID3"), "String"))
                Me.TTDCert3.Text = CStr(FnChkDBNull(.Item("TTDCert3"), "String"))
                Me.TTRES1.Text = CStr(FnChkDBNull(.Item("TTRES1"), "String"))
                Me.TTRES2.Text = CStr(FnChkDBNull(.Item("TTRES2"), "String"))
                Me.TTRES3.Text = CStr(FnChkDBNull(.Item("TTRES3"), "String"))
                Me.TTDEM1.Text = CStr(FnChkDBNull(.Item("TTDEM1"), "String"))
                Me.TTDEM2.Text = CStr(FnChkDBNull(.Item("TTDEM2"), "String"))
                Me.TTDEM3.Text = CStr(FnChkDBNull(.Item("TTDEM3"), "String"))
                Me.TTDEM4.Text = CStr(FnChkDBNull(.Item("TTDEM4"), "String"))
                Me.TTMeasure.Text = CStr(FnChkDBNull(.Item("TTMeasure"), "String"))
                Me.TTBorder.Text = CStr(FnChkDBNull(.Item("TTBorder"), "String"))
                Me.TTEAST.Text = CStr(FnChkDBNull(.Item("TTEAST"), "String"))
                Me.TTWEST.Text = CStr(FnChkDBNull(.Item("TTWEST"), "String"))
                Me.TTSouth.Text = CStr(FnChkDBNull(.Item("TTSouth"), "String"))
                Me.TTNORTh.Text = CStr(FnChkDBNull(.Item("TTNorth"), "String"))
                Me.MULRemark.Text = CStr(FnChkDBNull(.Item("MULRemark"), "String"))
                Me.MULRemark1.Text = CStr(FnChkDBNull(.Item("MULRemark1"), "String"))
                Me.MULRemark2.Text = CStr(FnChkDBNull(.Item("MULRemark2"), "String"))
                Me.MULRemark3.Text = CStr(FnChkDBNull(.Item("MULRemark3"), "String"))
                Me.TXTADD.Text = CStr(FnChkDBNull(.Item("TXTADD"), "String"))
                Me.TTDdateofsuit.Text = CStr(FnChkDBNull(.Item("TTDdateofsuit"), "String"))
                Me.TXTPlaintAmt.Text = CStr(FnChkDBNull(.Item("TXTPlaintAmt"), "String"))
                Me.TXTNtrSuit.Text = CStr(FnChkDBNull(.Item("TXTNtrSuit"), "String"))
                Me.TXTSuitno.Text = CStr(FnChkDBNull(.Item("TXTSuitno"), "String"))
                Me.TXTpnladvcate.Text = CStr(FnChkDBNull(.Item("TXTpnladvcate"), "String"))
                Me.TXTApealno.Text = CStr(FnChkDBNull(.Item("TXTApealno"), "String"))
                Me.TXTNmEnfragncy.Text = CStr(FnChkDBNull(.Item("TXTNmEnfragncy"), "String"))
                Me.TXTLitigtion.Text = CStr(FnChkDBNull(.Item("TXTLitigtion"), "String"))
                Me.TXTcaseno.Text = CStr(FnChkDBNull(.Item("TXTcaseno"), "String"))
                Me.TXTNamecourt.Text = CStr(FnChkDBNull(.Item("TXTNamecourt"), "String"))
                Me.TXTOutcmcase.Text = CStr(FnChkDBNull(.Item("TXTOutcmcase"), "String"))
                Me.TXTvalrname.Text = CStr(FnChkDBNull(.Item("TXTvalrname"), "String"))
                Me.TTDjdgmntord.Text = CStr(FnChkDBNull(.Item("TTDjdgmntord"), "String"))
                Me.TTDDtpostkn.Text = CStr(FnChkDBNull(.Item("TTDDtpostkn"), "String"))
                Me.TTDDtPhyDtpostkn.Text = CStr(FnChkDBNull(.Item("TTDDtPhyDtpostkn"), "String"))
                Me.TTDjdgmntep.Text = CStr(FnChkDBNull(.Item("TTDjdgmntep"), "String"))
                Me.TXTappeal.Text = CStr(FnChkDBNull(.Item("TXTappeal"), "String"))
                Me.TXTfdpCaseno.Text = CStr(FnChkDBNull(.Item("TXTfdpCaseno"), "String"))
                Me.TXTepfail.Text = CStr(FnChkDBNull(.Item("TXTepfail"), "String"))
                Me.cbopossesion.ClearSelection()
                ' Same precondition as CBOFMULFINANCE and CBOFRAUD above: the stored value must
                ' match an item of cbopossesion or this line throws.
                Me.cbopossesion.Items.FindByValue(CStr(FnChkDBNull(.Item("cbopossesion"), "String"))).Selected = True
                Me.HDNAddressHdn.Value = CStr(FnChkDBNull(.Item("AddressHdn"), "String"))
                Me.HDNAddressRdOnly.Value = CStr(FnChkDBNull(.Item("AddressRdOnly"), "String"))
            End With
            ' TBLCONTROLDEF gets the same guard; its row feeds only hidden fields, none of them
            ' visible on the page.
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                CurrRow2 = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(CurrRow2)
            End If

            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)

                Me.HDN_HDU_PK_ID.Value = CStr(FnChkDBNull(.Item("HDU_PK_ID"), "String"))
                Me.HDN_URL.Value = CStr(FnChkDBNull(.Item("URL"), "String"))
                Me.HdnDynTlBrChange.Value = CStr(FnChkDBNull(.Item("DynTlBrChange"), "String"))
                Me.HDNDisableAll.Value = CStr(FnChkDBNull(.Item("DisableAll"), "String"))
            End With
            ' A row is ensured in TBLOMTASK although none of its columns are read in this method.
            ' FnGetOMTaskGroup receives the DataSet only after this guard has run.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                CurrRow6 = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(CurrRow6)
            End If
            FnGetOMTaskGroup(dsFlds)
        Catch
            ' A bare Throw rethrows the caught exception with its original stack trace, so this
            ' Try/Catch changes nothing about how errors reach the caller.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The Try block holds no statements, so a call changes no control and returns Nothing.
    ''' </summary>
    Function FnClearParentFrmCtls()
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Blanks the detail controls filled from TBLCONTROL, along with the three foreign-key hidden
    ''' fields. It leaves the branch, product, account and customer boxes, CHKAcctLevelAdd,
    ''' HDNOprBrID, the status spans and the TBLCONTROLDEF and address hidden fields as they are. It
    ''' also touches only the controls, never dsFlds, so a later FnRetriveFromDs refills them from
    ''' the DataSet.
    ''' </summary>
    Function FnClearCtls()
        Try
            Me.HDNBrID_FK.Value = ""
            Me.HDNPrdID_FK.Value = ""
            Me.HDNCusID_FK.Value = ""
            Me.ttsfplintamt.Text = ""
            Me.CBOFSARFAESIINITD.Text = ""
            Me.TTDAOFNOTICEISSEDT.Text = ""
            Me.TTDAOFPOSSIONDT.Text = ""
            Me.TTDAOFSALEDT.Text = ""
            Me.ttsfVALOFPROPERTY.Text = ""
            ' Unlike FnRetriveFromDs, no item is selected again afterwards, so all three lists are
            ' left with no selected item.
            Me.CBOFMULFINANCE.ClearSelection()
            Me.CBOFRAUD.ClearSelection()
            Me.cbopossesion.ClearSelection()
            Me.TTFDP.Text = ""
            Me.TTDPrelimin.Text = ""
            Me.ttsfplintamt.Text = ""
            Me.TTDEXEC.Text = ""
            Me.TTDN1.Text = ""
            Me.TTDN2.Text = ""
            Me.TTDN3.Text = ""
            Me.TTDN4.Text = ""
            Me.TTDSYM.Text = ""
            Me.TTDCJM.Text = ""
            Me.TTDPUBLIC.Text = ""
            Me.TTVAl.Text = ""
            Me.TXTNature.Text = ""
            Me.TxtForced.Text = ""
            Me.TTpublicationdt.Text = ""
            Me.TTDRP1.Text = ""
            Me.TTDSN1.Text = ""
            Me.TTDDA1.Text = ""
            Me.TTNO1.Text = ""
            Me.TTName1.Text = ""
            Me.TTBID1.Text = ""
            Me.TTDCert1.Text = ""
            Me.TTDRP2.Text = ""
            Me.TTDSN2.Text = ""
            Me.TTDDA2.Text = ""
            Me.TTNO2.Text = ""
            Me.TTName2.Text = ""
            Me.TTBID2.Text = ""
            Me.TTDCert2.Text = ""
            Me.TTDPUBLIC2.Text = ""
            Me.TTDRP3.Text = ""
            Me.TTDSN3.Text = ""
            Me.TTDDA3.Text = ""
            Me.TTNO3.Text = ""
            Me.TTName3.Text = ""
            Me.TTBID3.Text = ""
            Me.TTDCert3.Text = ""
            Me.TTDPUBLIC3.Text = ""
            Me.TTDEM1.Text = ""
            Me.TTDEM2.Text = ""
            Me.TTDEM3.Text = ""
            Me.TTDEM4.Text = ""
            Me.TTRES1.Text = ""
            Me.TTRES2.Text = ""
            Me.TTRES3.Text = ""
            Me.TTMeasure.Text = ""
            Me.TTEAST.Text = ""
            Me.TTSouth.Text = ""
            Me.TTNORTh.Text = ""
            Me.TTWEST.Text = ""
            Me.TTBorder.Text = ""
            Me.MULRemark.Text = ""
            Me.MULRemark1.Text = ""
            Me.MULRemark2.Text = ""
            Me.MULRemark3.Text = ""
            Me.TXTADD.Text = ""
            Me.TTDdateofsuit.Text = ""
            Me.TXTPlaintAmt.Text = ""
            Me.TXTNtrSuit.Text = ""
            Me.TXTSuitno.Text = ""
            Me.TXTpnladvcate.Text = ""
            Me.TXTApealno.Text = ""
            Me.TXTNmEnfragncy.Text = ""
            Me.TXTLitigtion.Text = ""
            Me.TXTcaseno.Text = ""
            Me.TXTNamecourt.Text = ""
            Me.TXTOutcmcase.Text = ""
            Me.TXTvalrname.Text = ""
            Me.TTDjdgmntord.Text = ""
            Me.TTDDtpostkn.Text = ""
            Me.TTDDtPhyDtpostkn.Text = ""
            Me.TTDjdgmntep.Text = ""
            Me.TXTappeal.Text = ""
            Me.TXTfdpCaseno.Text = ""
            Me.TXTepfail.Text = ""
            Me.TTDFinal.Text = ""
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Its Try block is empty, so a call has no effect and returns Nothing.
    ''' </summary>
    Function FnClearParentFrmKeyCtls()
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Clears only the product and account boxes, both the "D"-prefixed and plain ones. The branch
    ''' and customer boxes and the hidden foreign-key fields are untouched; FnClearCtls blanks those
    ''' hidden fields.
    ''' </summary>
    Function FnClearKeyCtls()
        Try
            Me.DTXTAcctID.Text = ""
            Me.TXTAcctID.Text = ""
            Me.DTXTPrdID.Text = ""
            Me.TXTPrdID.Text = ""
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' No statement sets focus here. Its Try block is empty, so a call leaves focus wherever the
    ''' page already puts it.
    ''' </summary>
    Function FnFocusToFirstCtl()
        Try
        Catch
            Throw
        End Try
    End Function

#End Region

End Class
