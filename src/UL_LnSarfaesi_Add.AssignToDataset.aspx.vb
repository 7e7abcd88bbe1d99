' Copies the page's form inputs into the shared dsFlds DataSet, one table at a time, so that the
' rest of the page can work with the values as rows instead of controls. FnAssignToDataset goes
' through LON_tInstEnt, TBLCONTROL, TBLCONTROLDEF and TBLOMTASK in that order. For each table it
' makes sure a first row exists, then overwrites that row's columns from text boxes, drop-down
' selections, hidden fields and a check box. dsFlds must already contain these four tables with
' every column named here. Once the tables are filled, the dataset is passed to ProcClearOMTaskDS.
Imports System
Imports System.Data
Imports System.Data.SqlClient


Partial Class UL_LnSarfaesi_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Declared as a Function but has no Return statement, so a successful call always yields
    ''' Nothing, and callers rely only on the changes it makes to dsFlds.
    ''' </summary>
    Public Function FnAssignToDataset()
        Try
            Dim drCurrow As DataRow
            Dim drNewRow As DataRow
            Dim drTTNew As DataRow
            Dim drTTOld As DataRow
            Dim drIns As DataRow

            ' Only row 0 is ever written. If the table is empty, a blank row is added first so
            ' that Rows(0) exists. Otherwise the existing first row is overwritten, so repeated
            ' calls update one row in place instead of appending. Any rows after the first are
            ' left untouched.
            If (dsFlds.Tables("LON_tInstEnt").Rows.Count <= 0) Then
                drIns = dsFlds.Tables("LON_tInstEnt").NewRow
                dsFlds.Tables("LON_tInstEnt").Rows.Add(drIns)
            End If
            drCurrow = dsFlds.Tables("LON_tInstEnt").Rows(0)
            ' Each Text string is converted to the column's type when assigned. For example, if a
            ' column is numeric, a text like "12" is stored as 12, but blank or non-numeric text
            ' raises an exception that the Catch block rethrows.
            drCurrow("DBrID") = DTXTBrID.Text
            drCurrow("BrID") = TXTBrID.Text
            drCurrow("DPrdID") = DTXTPrdID.Text
            drCurrow("PrdID") = TXTPrdID.Text
            drCurrow("DAcctID") = DTXTAcctID.Text
            drCurrow("AcctID") = TXTAcctID.Text
            drCurrow("BrID_FK") = HDNBrID_FK.Value
            drCurrow("PrdID_FK") = HDNPrdID_FK.Value
            drCurrow("CusID_FK") = TXTCusID.Text
            ' The column receives whatever FnRtnBlnValue returns for the check box, not the
            ' control itself.
            drCurrow("AcctLevelAdd") = FnRtnBlnValue(CHKAcctLevelAdd)
            drCurrow("OprBrID") = HDNOprBrID.Value
            drCurrow("MnuId") = HdnMenuID.Value
            ' Clearing the variable only drops the local reference; the filled row stays in the
            ' table.
            drCurrow = Nothing
            ' Same ensure-then-fill pattern as LON_tInstEnt. Here the first row receives the bulk
            ' of the form's values.
            If (dsFlds.Tables("TBLCONTROL").Rows.Count <= 0) Then
                drNewRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(drNewRow)
            End If
            drTTNew = dsFlds.Tables("TBLCONTROL").Rows(0)

            drTTNew("ttsfplintamt") = ttsfplintamt.Text
            drTTNew("ttsfVALOFPROPERTY") = ttsfVALOFPROPERTY.Text
            ' SelectedItem.Value is read directly, so a drop-down with no items has no selected
            ' item, and this line raises an exception that ends the whole method. The same applies
            ' to every other SelectedItem read below.
            drTTNew("CBOFMULFINANCE") = CBOFMULFINANCE.SelectedItem.Value
            drTTNew("CBOFRAUD") = CBOFRAUD.SelectedItem.Value
            drTTNew("PRELIMIN") = TTDPrelimin.Text
            drTTNew("FINAL") = TTDFinal.Text
            drTTNew("FDP") = TTFDP.Text
            drTTNew("EXEC") = TTDEXEC.Text
            drTTNew("DN1") = TTDN1.Text
            drTTNew("DN2") = TTDN2.Text
            drTTNew("DN3") = TTDN3.Text
            drTTNew("DN4") = TTDN4.Text
            drTTNew("TTVAL") = TTVAl.Text
            drTTNew("TTDSYM") = TTDSYM.Text
            drTTNew("TTDCJM") = TTDCJM.Text
            drTTNew("TTDPUBLIC") = TTDPUBLIC.Text
            ' TXTNature is also written later to the TXTNature column, so two columns of this row
            ' hold the same text.
            drTTNew("Nature") = TXTNature.Text

            drTTNew("Forced") = TxtForced.Text
            drTTNew("TTDRP1") = TTDRP1.Text
            drTTNew("TTNO1") = TTNO1.Text
            drTTNew("TTName1") = TTName1.Text
            drTTNew("TTBID1") = TTBID1.Text
            drTTNew("TTDCERT1") = TTDCert1.Text
            drTTNew("TTDRP2") = TTDRP2.Text
            drTTNew("TTNO2") = TTNO2.Text
            drTTNew("TTName2") = TTName2.Text
            drTTNew("TTBID2") = TTBID2.Text
            drTTNew("TTDCERT2") = TTDCert2.Text
            drTTNew("TTDPUBLIC2") = TTDPUBLIC2.Text
            drTTNew("TTDRP3") = TTDRP3.Text
            drTTNew("TTNO3") = TTNO3.Text
            drTTNew("TTName3") = TTName3.Text
            drTTNew("TTBID3") = TTBID3.Text
            drTTNew("TTDCERT3") = TTDCert3.Text
            drTTNew("TTDPUBLIC3") = TTDPUBLIC3.Text
            drTTNew("TTDEM1") = TTDEM1.Text
            drTTNew("TTDEM2") = TTDEM2.Text
            drTTNew("TTDEM3") = TTDEM3.Text
            drTTNew("TTDEM4") = TTDEM4.Text
            drTTNew("TTMeasure") = TTMeasure.Text
            drTTNew("TTBorder") = TTBorder.Text
            drTTNew("TTEAST") = TTEAST.Text
            drTTNew("TTWEST") = TTWEST.Text
            drTTNew("TTNORTh") = TTNORTh.Text
            drTTNew("TTSouth") = TTSouth.Text
            drTTNew("TTSouth") = TTSouth.Text
            ' The four remark boxes map one-to-one onto MulRemark1, MulRemark2, MulRemark3 and
            ' MulRemark, so renaming a control or column must keep both sides in step.
            drTTNew("MulRemark1") = MULRemark1.Text
            drTTNew("MulRemark2") = MULRemark2.Text
            drTTNew("MulRemark3") = MULRemark3.Text
            drTTNew("MulRemark") = MULRemark.Text
            drTTNew("TXTADD") = TXTADD.Text
            drTTNew("TTpublicationdt") = TTpublicationdt.Text
            drTTNew("cbopossesion") = cbopossesion.SelectedItem.Value
            drTTNew("TTDdateofsuit") = TTDdateofsuit.Text
            drTTNew("TXTPlaintAmt") = TXTPlaintAmt.Text
            drTTNew("TXTNtrSuit") = TXTNtrSuit.Text
            drTTNew("TXTSuitno") = TXTSuitno.Text
            drTTNew("TXTpnladvcate") = TXTpnladvcate.Text
            drTTNew("TXTApealno") = TXTApealno.Text
            drTTNew("TXTLitigtion") = TXTLitigtion.Text
            drTTNew("TXTcaseno") = TXTcaseno.Text
            drTTNew("TXTNamecourt") = TXTNamecourt.Text
            drTTNew("TXTOutcmcase") = TXTOutcmcase.Text
            drTTNew("TXTvalrname") = TXTvalrname.Text
            drTTNew("TTDjdgmntord") = TTDjdgmntord.Text
            drTTNew("TTDDtpostkn") = TTDDtpostkn.Text
            drTTNew("TTDDtPhyDtpostkn") = TTDDtPhyDtpostkn.Text
            drTTNew("TTDjdgmntep") = TTDjdgmntep.Text
            drTTNew("TXTappeal") = TXTappeal.Text
            drTTNew("TXTfdpCaseno") = TXTfdpCaseno.Text
            drTTNew("TXTepfail") = TXTepfail.Text
            drTTNew("TXTLinked1") = TXTLinked1.Text
            drTTNew("TXTLinked2") = TXTLinked2.Text
            drTTNew("TXTLinked3") = TXTLinked3.Text
            drTTNew("TXTSlNo") = TXTSlNo.Text
            drTTNew("TXTBranchID") = TXTBranchID.Text
            drTTNew("TXTBranchName") = TXTBranchName.Text
            drTTNew("TXTLoanNo") = TXTLoanNo.Text
            drTTNew("TXTProductID") = TXTProductID.Text
            drTTNew("TXTProductName") = TXTProductName.Text
            drTTNew("TXTAccountID") = TXTAccountID.Text
            drTTNew("TTDAOFSANCTION") = TTDAOFSANCTION.Text
            drTTNew("TXTBorrowerName") = TXTBorrowerName.Text
            drTTNew("TXTOSAmt") = TXTOSAmt.Text
            drTTNew("TXTOSAmt1") = TXTOSAmt1.Text
            drTTNew("TXTOSAmt2") = TXTOSAmt2.Text
            drTTNew("TXTOSAmt3") = TXTOSAmt3.Text
            drTTNew("TTDAOFNPA") = TTDAOFNPA.Text
            drTTNew("cboProperty") = cboProperty.SelectedItem.Value
            drTTNew("cboPerfection") = cboPerfection.SelectedItem.Value
            drTTNew("cboTPA") = cboTPA.SelectedItem.Value
            drTTNew("TXTNature") = TXTNature.Text
            drTTNew("TXTChequeECSamt") = TXTChequeECSamt.Text
            drTTNew("TXTNIAct") = TXTNIAct.Text
            drTTNew("TXTOccupied") = TXTOccupied.Text
            drTTNew("TTDAOFNOTICEISSEDT") = TTDAOFNOTICEISSEDT.Text
            drTTNew("TTDAOFACKNOWLEDGENOTICEISSEDT") = TTDAOFACKNOWLEDGENOTICEISSEDT.Text
            drTTNew("TTDAOFPUBDMDNOTICEDT") = TTDAOFPUBDMDNOTICEDT.Text
            drTTNew("TXTDemandedAmount") = TXTDemandedAmount.Text
            drTTNew("TXTThroughSale") = TXTThroughSale.Text
            drTTNew("TXTNotThroughSale") = TXTNotThroughSale.Text
            drTTNew("TTDAOFPOSSIONDT") = TTDAOFPOSSIONDT.Text
            drTTNew("TTDPhysicalPossession") = TTDPhysicalPossession.Text
            drTTNew("TTPublicationofPossession") = TTPublicationofPossession.Text
            drTTNew("TTDAOFEA") = TTDAOFEA.Text
            drTTNew("TXTNmEnfragncy") = TXTNmEnfragncy.Text

            ' From here down, dates, amounts and free text are all taken from the controls' raw
            ' Text. Any checks on them must happen before this call or when the row is later read.
            drTTNew("TTDAOFAPPCMMDM") = TTDAOFAPPCMMDM.Text
            drTTNew("TTDAOFRECPITDMCMM") = TTDAOFRECPITDMCMM.Text
            drTTNew("cboLglAction") = cboLglAction.SelectedItem.Value
            drTTNew("TXTCourtName") = TXTCourtName.Text
            drTTNew("TXTCaseNum") = TXTCaseNum.Text
            drTTNew("TTDNXTHRDT") = TTDNXTHRDT.Text
            drTTNew("TXTPurposeHearing") = TXTPurposeHearing.Text
            drTTNew("TTDOFORDER") = TTDOFORDER.Text
            drTTNew("TXTGistOrder") = TXTGistOrder.Text
            drTTNew("TXTStayOrder") = TXTStayOrder.Text
            drTTNew("TTDAOFSALEDT") = TTDAOFSALEDT.Text
            drTTNew("TTDSN2") = TTDSN2.Text
            drTTNew("TTDSN3") = TTDSN3.Text
            drTTNew("TTDSN4") = TTDSN4.Text
            drTTNew("TTRES1") = TTRES1.Text
            drTTNew("TTRES2") = TTRES2.Text
            drTTNew("TTRES3") = TTRES3.Text
            drTTNew("TTRES4") = TTRES4.Text
            drTTNew("TTDDA1") = TTDDA1.Text
            drTTNew("TTDDA2") = TTDDA2.Text
            drTTNew("TTDDA3") = TTDDA3.Text
            drTTNew("TTDDA4") = TTDDA4.Text
            drTTNew("TTNOAuctions") = TTNOAuctions.Text
            drTTNew("cboAuction") = cboAuction.SelectedItem.Value
            drTTNew("TXTNoBidders") = TXTNoBidders.Text
            drTTNew("TTDAOFSUCCSSACT") = TTDAOFSUCCSSACT.Text
            drTTNew("TTAmtProperty") = TTAmtProperty.Text
            drTTNew("TXTHighBidders") = TXTHighBidders.Text
            drTTNew("TTDAOFSALECERTIFICATE") = TTDAOFSALECERTIFICATE.Text
            drTTNew("TTReasonsForAucation") = TTReasonsForAucation.Text
            drTTNew("TTDetailsofStay") = TTDetailsofStay.Text
            drTTNew("TTPresentStatus") = TTPresentStatus.Text
            drTTNew("cboBalanceOut") = cboBalanceOut.SelectedItem.Value
            drTTNew("TTDAOFSUIT") = TTDAOFSUIT.Text
            drTTNew("TXTPlaintAmount") = TXTPlaintAmount.Text
            drTTNew("TTDOFHEARING") = TTDOFHEARING.Text
            drTTNew("TXTHearingPur") = TXTHearingPur.Text
            drTTNew("cboDecreed") = cboDecreed.SelectedItem.Value
            drTTNew("cboEPfiled") = cboEPfiled.SelectedItem.Value
            drTTNew("TXTDetailofAC") = TXTDetailofAC.Text
            drTTNew("TXTNotSARFAESI") = TXTNotSARFAESI.Text
            drTTNew("TXTSARFAESI") = TXTSARFAESI.Text
            drTTNew("TXTProposedRecovery") = TXTProposedRecovery.Text
            drTTNew("TTDExpDateofRecovery") = TTDExpDateofRecovery.Text
            ' The two address values come from hidden fields, so they carry whatever the page
            ' stored there, not text the user typed in a visible box.
            drTTNew("AddressHdn") = HDNAddressHdn.Value
            drTTNew("AddressRdOnly") = HDNAddressRdOnly.Value
            drTTNew = Nothing
            ' drTTNew is reused only to create the missing row. The filling is done through
            ' drTTOld, which reads the row back as Rows(0), so the creating variable and the
            ' filling variable differ.
            If (dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0) Then
                drTTNew = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drTTNew)
            End If
            drTTOld = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            ' These four hidden-field values are the only columns set in TBLCONTROLDEF, and they
            ' are stored as plain strings with no conversion here.
            drTTOld("HDU_PK_ID") = HDN_HDU_PK_ID.Value
            drTTOld("URL") = HDN_URL.Value
            drTTOld("DynTlBrChange") = HdnDynTlBrChange.Value
            drTTOld("DisableAll") = HDNDisableAll.Value
            ' Releases the local reference; like the other rows, the TBLCONTROLDEF row remains in
            ' dsFlds.
            drTTOld = Nothing

            ' TBLOMTASK only gets a blank first row ensured; no column of it is filled here. The
            ' row must exist before the dataset is handed on to ProcClearOMTaskDS.
            If (dsFlds.Tables("TBLOMTASK").Rows.Count <= 0) Then
                drTTNew = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drTTNew)
            End If
            ' Called last, after all four tables hold a first row, and with the same dsFlds
            ' instance that was just filled.
            ProcClearOMTaskDS(dsFlds)
        Catch
            ' Rethrows the original exception with its stack trace. Columns written before the
            ' failure are not rolled back, so dsFlds may be left partly updated when an error
            ' escapes.
            Throw
        End Try
    End Function

End Class
