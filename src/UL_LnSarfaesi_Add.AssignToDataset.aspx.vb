Imports System
Imports System.Data
Imports System.Data.SqlClient


Partial Class UL_LnSarfaesi_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Copies every control on the page into dsFlds, one row per table. LON_tInstEnt gets the
    ''' account keys, TBLCONTROL the recovery details, TBLCONTROLDEF the page state, and TBLOMTASK
    ''' only an empty row. dsFlds must already hold all four tables with every column named below,
    ''' or this throws. The function never sets a return value, so callers always get Nothing, and
    ''' the result is left in dsFlds.
    ''' </summary>
    Public Function FnAssignToDataset()
        Try
            Dim drCurrow As DataRow
            Dim drNewRow As DataRow
            Dim drTTNew As DataRow
            Dim drTTOld As DataRow
            Dim drIns As DataRow

            ' Only Rows(0) is ever written. An empty table gets one new row, so the Rows(0) below
            ' cannot fail. If the table already has rows, the first one is overwritten and any
            ' others are left as they were. Rows.Add applies the table's constraints at once, so a
            ' column that refuses nulls and has no default would throw here.
            If (dsFlds.Tables("LON_tInstEnt").Rows.Count <= 0) Then
                drIns = dsFlds.Tables("LON_tInstEnt").NewRow
                dsFlds.Tables("LON_tInstEnt").Rows.Add(drIns)
            End If
            ' The lines below hand raw strings to the row. A DataRow converts each value to its
            ' column's DataType, so if a column is typed as a number or a date, an empty or
            ' malformed box throws here instead of storing a null. No control value is parsed or
            ' checked on this page.
            drCurrow = dsFlds.Tables("LON_tInstEnt").Rows(0)
            drCurrow("DBrID") = DTXTBrID.Text.ToString
            drCurrow("BrID") = TXTBrID.Text.ToString
            drCurrow("DPrdID") = DTXTPrdID.Text.ToString
            drCurrow("PrdID") = TXTPrdID.Text.ToString
            drCurrow("DAcctID") = DTXTAcctID.Text.ToString
            drCurrow("AcctID") = TXTAcctID.Text.ToString
            drCurrow("BrID_FK") = HDNBrID_FK.Value.ToString
            drCurrow("PrdID_FK") = HDNPrdID_FK.Value.ToString
            drCurrow("CusID_FK") = TXTCusID.Text.ToString
            drCurrow("AcctLevelAdd") = FnRtnBlnValue(CHKAcctLevelAdd)
            drCurrow("OprBrID") = HDNOprBrID.Value.ToString
            drCurrow("MnuId") = HdnMenuID.Value.ToString
            ' Setting the variable to Nothing only drops the local reference; the row stays in the
            ' table with the values just written.
            drCurrow = Nothing
            If (dsFlds.Tables("TBLCONTROL").Rows.Count <= 0) Then
                drNewRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(drNewRow)
            End If
            drTTNew = dsFlds.Tables("TBLCONTROL").Rows(0)

            ' Most TBLCONTROL column names match the control ID, but some do not: PRELIMIN, FINAL,
            ' FDP, EXEC, DN1 to DN4, TTVAL, Nature and Forced. Renaming either a control or a
            ' column means changing this list to match.
            drTTNew("ttsfplintamt") = ttsfplintamt.Text.ToString
            drTTNew("ttsfVALOFPROPERTY") = ttsfVALOFPROPERTY.Text.ToString
            ' SelectedItem is Nothing when the drop-down has no items, and .Value then throws
            ' NullReferenceException. If it has items and the user chose none, the first item is
            ' taken. The same holds for every drop-down read below.
            drTTNew("CBOFMULFINANCE") = CBOFMULFINANCE.SelectedItem.Value.ToString
            drTTNew("CBOFRAUD") = CBOFRAUD.SelectedItem.Value.ToString
            drTTNew("PRELIMIN") = TTDPrelimin.Text.ToString
            drTTNew("FINAL") = TTDFinal.Text.ToString
            drTTNew("FDP") = TTFDP.Text.ToString
            drTTNew("EXEC") = TTDEXEC.Text.ToString
            drTTNew("DN1") = TTDN1.Text.ToString
            drTTNew("DN2") = TTDN2.Text.ToString
            drTTNew("DN3") = TTDN3.Text.ToString
            drTTNew("DN4") = TTDN4.Text.ToString
            drTTNew("TTVAL") = TTVAl.Text.ToString
            drTTNew("TTDSYM") = TTDSYM.Text.ToString
            drTTNew("TTDCJM") = TTDCJM.Text.ToString
            drTTNew("TTDPUBLIC") = TTDPUBLIC.Text.ToString
            ' TXTNature is written twice, here to Nature and further down to TXTNature, so both
            ' columns always hold the same text.
            drTTNew("Nature") = TXTNature.Text.ToString

            drTTNew("Forced") = TxtForced.Text.ToString
            ' The numbered groups 1 to 3 (date, number, name, bid and certificate date) each map
            ' to columns with the same suffix. Adding another group means adding its controls, its
            ' columns and its lines here together.
            drTTNew("TTDRP1") = TTDRP1.Text.ToString
            drTTNew("TTNO1") = TTNO1.Text.ToString
            drTTNew("TTName1") = TTName1.Text.ToString
            drTTNew("TTBID1") = TTBID1.Text.ToString
            drTTNew("TTDCERT1") = TTDCert1.Text.ToString
            drTTNew("TTDRP2") = TTDRP2.Text.ToString
            drTTNew("TTNO2") = TTNO2.Text.ToString
            drTTNew("TTName2") = TTName2.Text.ToString
            drTTNew("TTBID2") = TTBID2.Text.ToString
            drTTNew("TTDCERT2") = TTDCert2.Text.ToString
            drTTNew("TTDPUBLIC2") = TTDPUBLIC2.Text.ToString
            drTTNew("TTDRP3") = TTDRP3.Text.ToString
            drTTNew("TTNO3") = TTNO3.Text.ToString
            drTTNew("TTName3") = TTName3.Text.ToString
            drTTNew("TTBID3") = TTBID3.Text.ToString
            drTTNew("TTDCERT3") = TTDCert3.Text.ToString
            drTTNew("TTDPUBLIC3") = TTDPUBLIC3.Text.ToString
            drTTNew("TTDEM1") = TTDEM1.Text.ToString
            drTTNew("TTDEM2") = TTDEM2.Text.ToString
            drTTNew("TTDEM3") = TTDEM3.Text.ToString
            drTTNew("TTDEM4") = TTDEM4.Text.ToString
            drTTNew("TTMeasure") = TTMeasure.Text.ToString
            drTTNew("TTBorder") = TTBorder.Text.ToString
            drTTNew("TTEAST") = TTEAST.Text.ToString
            drTTNew("TTWEST") = TTWEST.Text.ToString
            drTTNew("TTNORTh") = TTNORTh.Text.ToString
            drTTNew("TTSouth") = TTSouth.Text.ToString
            drTTNew("TTSouth") = TTSouth.Text.ToString
            drTTNew("MulRemark1") = MULRemark1.Text.ToString
            drTTNew("MulRemark2") = MULRemark2.Text.ToString
            drTTNew("MulRemark3") = MULRemark3.Text.ToString
            drTTNew("MulRemark") = MULRemark.Text.ToString
            drTTNew("TXTADD") = TXTADD.Text.ToString
            drTTNew("TTpublicationdt") = TTpublicationdt.Text.ToString
            drTTNew("cbopossesion") = cbopossesion.SelectedItem.Value.ToString
            drTTNew("TTDdateofsuit") = TTDdateofsuit.Text.ToString
            drTTNew("TXTPlaintAmt") = TXTPlaintAmt.Text.ToString
            drTTNew("TXTNtrSuit") = TXTNtrSuit.Text.ToString
            drTTNew("TXTSuitno") = TXTSuitno.Text.ToString
            drTTNew("TXTpnladvcate") = TXTpnladvcate.Text.ToString
            drTTNew("TXTApealno") = TXTApealno.Text.ToString
            drTTNew("TXTLitigtion") = TXTLitigtion.Text.ToString
            drTTNew("TXTcaseno") = TXTcaseno.Text.ToString
            drTTNew("TXTNamecourt") = TXTNamecourt.Text.ToString
            drTTNew("TXTOutcmcase") = TXTOutcmcase.Text.ToString
            drTTNew("TXTvalrname") = TXTvalrname.Text.ToString
            drTTNew("TTDjdgmntord") = TTDjdgmntord.Text.ToString
            drTTNew("TTDDtpostkn") = TTDDtpostkn.Text.ToString
            drTTNew("TTDDtPhyDtpostkn") = TTDDtPhyDtpostkn.Text.ToString
            drTTNew("TTDjdgmntep") = TTDjdgmntep.Text.ToString
            drTTNew("TXTappeal") = TXTappeal.Text.ToString
            drTTNew("TXTfdpCaseno") = TXTfdpCaseno.Text.ToString
            drTTNew("TXTepfail") = TXTepfail.Text.ToString
            drTTNew("TXTLinked1") = TXTLinked1.Text.ToString
            drTTNew("TXTLinked2") = TXTLinked2.Text.ToString
            drTTNew("TXTLinked3") = TXTLinked3.Text.ToString
            drTTNew("TXTSlNo") = TXTSlNo.Text.ToString
            drTTNew("TXTBranchID") = TXTBranchID.Text.ToString
            drTTNew("TXTBranchName") = TXTBranchName.Text.ToString
            drTTNew("TXTLoanNo") = TXTLoanNo.Text.ToString
            drTTNew("TXTProductID") = TXTProductID.Text.ToString
            drTTNew("TXTProductName") = TXTProductName.Text.ToString
            drTTNew("TXTAccountID") = TXTAccountID.Text.ToString
            drTTNew("TTDAOFSANCTION") = TTDAOFSANCTION.Text.ToString
            drTTNew("TXTBorrowerName") = TXTBorrowerName.Text.ToString
            drTTNew("TXTOSAmt") = TXTOSAmt.Text.ToString
            drTTNew("TXTOSAmt1") = TXTOSAmt1.Text.ToString
            drTTNew("TXTOSAmt2") = TXTOSAmt2.Text.ToString
            drTTNew("TXTOSAmt3") = TXTOSAmt3.Text.ToString
            drTTNew("TTDAOFNPA") = TTDAOFNPA.Text.ToString
            drTTNew("cboProperty") = cboProperty.SelectedItem.Value.ToString
            drTTNew("cboPerfection") = cboPerfection.SelectedItem.Value.ToString
            drTTNew("cboTPA") = cboTPA.SelectedItem.Value.ToString
            drTTNew("TXTNature") = TXTNature.Text.ToString
            drTTNew("TXTChequeECSamt") = TXTChequeECSamt.Text.ToString
            drTTNew("TXTNIAct") = TXTNIAct.Text.ToString
            drTTNew("TXTOccupied") = TXTOccupied.Text.ToString
            drTTNew("TTDAOFNOTICEISSEDT") = TTDAOFNOTICEISSEDT.Text.ToString
            drTTNew("TTDAOFACKNOWLEDGENOTICEISSEDT") = TTDAOFACKNOWLEDGENOTICEISSEDT.Text.ToString
            drTTNew("TTDAOFPUBDMDNOTICEDT") = TTDAOFPUBDMDNOTICEDT.Text.ToString
            drTTNew("TXTDemandedAmount") = TXTDemandedAmount.Text.ToString
            drTTNew("TXTThroughSale") = TXTThroughSale.Text.ToString
            drTTNew("TXTNotThroughSale") = TXTNotThroughSale.Text.ToString
            drTTNew("TTDAOFPOSSIONDT") = TTDAOFPOSSIONDT.Text.ToString
            drTTNew("TTDPhysicalPossession") = TTDPhysicalPossession.Text.ToString
            drTTNew("TTPublicationofPossession") = TTPublicationofPossession.Text.ToString
            drTTNew("TTDAOFEA") = TTDAOFEA.Text.ToString
            drTTNew("TXTNmEnfragncy") = TXTNmEnfragncy.Text.ToString

            drTTNew("TTDAOFAPPCMMDM") = TTDAOFAPPCMMDM.Text.ToString
            drTTNew("TTDAOFRECPITDMCMM") = TTDAOFRECPITDMCMM.Text.ToString
            drTTNew("cboLglAction") = cboLglAction.SelectedItem.Value.ToString
            drTTNew("TXTCourtName") = TXTCourtName.Text.ToString
            drTTNew("TXTCaseNum") = TXTCaseNum.Text.ToString
            drTTNew("TTDNXTHRDT") = TTDNXTHRDT.Text.ToString
            drTTNew("TXTPurposeHearing") = TXTPurposeHearing.Text.ToString
            drTTNew("TTDOFORDER") = TTDOFORDER.Text.ToString
            drTTNew("TXTGistOrder") = TXTGistOrder.Text.ToString
            drTTNew("TXTStayOrder") = TXTStayOrder.Text.ToString
            drTTNew("TTDAOFSALEDT") = TTDAOFSALEDT.Text.ToString
            drTTNew("TTDSN2") = TTDSN2.Text.ToString
            drTTNew("TTDSN3") = TTDSN3.Text.ToString
            drTTNew("TTDSN4") = TTDSN4.Text.ToString
            drTTNew("TTRES1") = TTRES1.Text.ToString
            drTTNew("TTRES2") = TTRES2.Text.ToString
            drTTNew("TTRES3") = TTRES3.Text.ToString
            drTTNew("TTRES4") = TTRES4.Text.ToString
            drTTNew("TTDDA1") = TTDDA1.Text.ToString
            drTTNew("TTDDA2") = TTDDA2.Text.ToString
            drTTNew("TTDDA3") = TTDDA3.Text.ToString
            drTTNew("TTDDA4") = TTDDA4.Text.ToString
            drTTNew("TTNOAuctions") = TTNOAuctions.Text.ToString
            drTTNew("cboAuction") = cboAuction.SelectedItem.Value.ToString
            drTTNew("TXTNoBidders") = TXTNoBidders.Text.ToString
            drTTNew("TTDAOFSUCCSSACT") = TTDAOFSUCCSSACT.Text.ToString
            drTTNew("TTAmtProperty") = TTAmtProperty.Text.ToString
            drTTNew("TXTHighBidders") = TXTHighBidders.Text.ToString
            drTTNew("TTDAOFSALECERTIFICATE") = TTDAOFSALECERTIFICATE.Text.ToString
            drTTNew("TTReasonsForAucation") = TTReasonsForAucation.Text.ToString
            drTTNew("TTDetailsofStay") = TTDetailsofStay.Text.ToString
            drTTNew("TTPresentStatus") = TTPresentStatus.Text.ToString
            drTTNew("cboBalanceOut") = cboBalanceOut.SelectedItem.Value.ToString
            drTTNew("TTDAOFSUIT") = TTDAOFSUIT.Text.ToString
            drTTNew("TXTPlaintAmount") = TXTPlaintAmount.Text.ToString
            drTTNew("TTDOFHEARING") = TTDOFHEARING.Text.ToString
            drTTNew("TXTHearingPur") = TXTHearingPur.Text.ToString
            drTTNew("cboDecreed") = cboDecreed.SelectedItem.Value.ToString
            drTTNew("cboEPfiled") = cboEPfiled.SelectedItem.Value.ToString
            drTTNew("TXTDetailofAC") = TXTDetailofAC.Text.ToString
            drTTNew("TXTNotSARFAESI") = TXTNotSARFAESI.Text.ToString
            drTTNew("TXTSARFAESI") = TXTSARFAESI.Text.ToString
            drTTNew("TXTProposedRecovery") = TXTProposedRecovery.Text.ToString
            drTTNew("TTDExpDateofRecovery") = TTDExpDateofRecovery.Text.ToString
            drTTNew("AddressHdn") = HDNAddressHdn.Value.ToString
            drTTNew("AddressRdOnly") = HDNAddressRdOnly.Value.ToString
            drTTNew = Nothing
            ' drTTNew is reused here for the new rows of TBLCONTROLDEF and TBLOMTASK. It was
            ' cleared just above, so it never still points at the TBLCONTROL row.
            If (dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0) Then
                drTTNew = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drTTNew)
            End If
            drTTOld = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            ' These values reach the row as posted, with no check on this page.
            drTTOld("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
            drTTOld("URL") = HDN_URL.Value.ToString
            drTTOld("DynTlBrChange") = HdnDynTlBrChange.Value.ToString
            drTTOld("DisableAll") = HDNDisableAll.Value.ToString
            drTTOld = Nothing

            ' TBLOMTASK gets no control values, only a first row when it is empty. That row is
            ' added before ProcClearOMTaskDS, so the call always finds at least one row in the
            ' table.
            If (dsFlds.Tables("TBLOMTASK").Rows.Count <= 0) Then
                drTTNew = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drTTNew)
            End If
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function

End Class
