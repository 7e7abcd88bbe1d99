' Copies one record held in the page's dsFlds dataset onto the page's controls. Status labels are
' filled first through FnRtnColValue. Then the first row of each of the tables LON_tInstEnt,
' TBLCONTROL and TBLCONTROLDEF is read, column by column, into text boxes, a check box, drop-down
' lists and hidden fields. Any of these tables that is empty, and TBLOMTASK as well, first gets
' one blank row added to dsFlds, so every read of Rows(0) finds a row and later users of the
' dataset see that row too. FnGetOMTaskGroup then receives the same dataset, and any exception
' raised along the way goes on to the caller.
Imports TTDataAccess.TTDBCom
Imports System.Web.SessionState
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports WELNONOFRW.WELNONOFRWCLS

Partial Public Class UL_LnSarfaesi_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Only reads from dsFlds, apart from adding blank rows to empty tables. Each column value is
    ''' passed through FnChkDBNull with "String" and then CStr, so every control is given a String.
    ''' Each DataRow lookup by name needs the column to exist in that table, or it raises an
    ''' ArgumentException. When no exact match exists, the lookup falls back to a case-insensitive
    ''' match.
    ''' </summary>
    Public Function FnRetriveFromDs()
        Try

            ' These labels are set before any table is touched, so they stay filled even if a
            ' later step throws. InnerText encodes its text, so markup characters in the stored
            ' values show as literal characters.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            ' drw1_0 takes the new blank row for both LON_tInstEnt and TBLCONTROL, and drw1_1 is
            ' reused as the row being read from both. drw11_0, drw13_0 and drw4_0 serve the last
            ' two tables.
            Dim drw1_0, drw1_1, drw4_0, drw11_0, drw13_0 As DataRow

            ' NewRow builds a row with the table's schema, whose columns start at their
            ' DefaultValue, which is DBNull when none is set. Rows.Add places that row in dsFlds
            ' itself. Example: with zero rows, Count is 0, so one blank row is added and Rows(0)
            ' is that row. With three rows, nothing is added and only the first is read.
            If dsFlds.Tables("LON_tInstEnt").Rows.Count <= 0 Then
                drw1_0 = dsFlds.Tables("LON_tInstEnt").NewRow()
                dsFlds.Tables("LON_tInstEnt").Rows.Add(drw1_0)
            End If
            ' Only the first row is used; any further rows in the table are ignored here.
            drw1_1 = dsFlds.Tables("LON_tInstEnt").Rows(0)

            DTXTBrID.Text = CStr(FnChkDBNull(drw1_1("DBrID"), "String"))
            TXTBrID.Text = CStr(FnChkDBNull(drw1_1("BrID"), "String"))
            DTXTPrdID.Text = CStr(FnChkDBNull(drw1_1("DPrdID"), "String"))
            TXTPrdID.Text = CStr(FnChkDBNull(drw1_1("PrdID"), "String"))
            DTXTAcctID.Text = CStr(FnChkDBNull(drw1_1("DAcctID"), "String"))
            TXTAcctID.Text = CStr(FnChkDBNull(drw1_1("AcctID"), "String"))
            ' The key values and OprBrID go to the Value of hidden controls rather than to visible
            ' text. They travel with the page on the next post without being displayed.
            HDNBrID_FK.Value = CStr(FnChkDBNull(drw1_1("BrID_FK"), "String"))
            HDNPrdID_FK.Value = CStr(FnChkDBNull(drw1_1("PrdID_FK"), "String"))
            HDNCusID_FK.Value = CStr(FnChkDBNull(drw1_1("CusID_FK"), "String"))
            DTXTCusID.Text = CStr(FnChkDBNull(drw1_1("DCusID"), "String"))
            ' The check box is not set directly. Its control and the stored text of AcctLevelAdd
            ' are both handed to FnSetBlnValue.
            FnSetBlnValue(CHKAcctLevelAdd, CStr(FnChkDBNull(drw1_1("AcctLevelAdd"), "String")))
            HDNOprBrID.Value = CStr(FnChkDBNull(drw1_1("OprBrID"), "String"))
            ' Releases the LON_tInstEnt row; drw1_1 is pointed at TBLCONTROL's first row just
            ' below.
            drw1_1 = Nothing

            ' The same empty-table guard applies to TBLCONTROL, which supplies every field from
            ' here down to the address hidden fields.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                drw1_0 = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(drw1_0)
            End If
            drw1_1 = dsFlds.Tables("TBLCONTROL").Rows(0)
            ttsfplintamt.Text = CStr(FnChkDBNull(drw1_1("ttsfplintamt"), "String"))
            ttsfVALOFPROPERTY.Text = CStr(FnChkDBNull(drw1_1("ttsfVALOFPROPERTY"), "String"))
            ' ClearSelection runs before the matched item is marked, so the item selected earlier,
            ' such as the list's default, does not stay selected beside the new one. FindByValue
            ' compares each item's Value, not its shown text, and returns Nothing when no item
            ' matches. A stored value absent from the list therefore makes the Selected assignment
            ' raise a NullReferenceException. The Catch passes that exception on, and the controls
            ' after this point stay unfilled.
            CBOFMULFINANCE.ClearSelection()
            CBOFMULFINANCE.Items.FindByValue(CStr(FnChkDBNull(drw1_1("CBOFMULFINANCE"), "String"))).Selected = True
            ' Same clear-then-select pattern as CBOFMULFINANCE. A value that matches no item stops
            ' the method here.
            CBOFRAUD.ClearSelection()
            CBOFRAUD.Items.FindByValue(CStr(FnChkDBNull(drw1_1("CBOFRAUD"), "String"))).Selected = True
            TTDPrelimin.Text = CStr(FnChkDBNull(drw1_1("Prelimin"), "String"))
            TTDFinal.Text = CStr(FnChkDBNull(drw1_1("Final"), "String"))
            TTFDP.Text = CStr(FnChkDBNull(drw1_1("FDP"), "String"))
            TTDEXEC.Text = CStr(FnChkDBNull(drw1_1("EXEC"), "String"))

            TTpublicationdt.Text = CStr(FnChkDBNull(drw1_1("TTpublicationdt"), "String"))
            TTDN1.Text = CStr(FnChkDBNull(drw1_1("DN1"), "String"))
            TTDN2.Text = CStr(FnChkDBNull(drw1_1("DN2"), "String"))
            TTDN3.Text = CStr(FnChkDBNull(drw1_1("DN3"), "String"))
            TTDN4.Text = CStr(FnChkDBNull(drw1_1("DN4"), "String"))
            TXTNature.Text = CStr(FnChkDBNull(drw1_1("Nature"), "String"))
            TxtForced.Text = CStr(FnChkDBNull(drw1_1("Forced"), "String"))
            ' The column is named "TTDSym" while the control is TTDSYM. The row lookup accepts a
            ' column differing only in case when no exact match exists.
            TTDSYM.Text = CStr(FnChkDBNull(drw1_1("TTDSym"), "String"))
            TTDCJM.Text = CStr(FnChkDBNull(drw1_1("TTDCJM"), "String"))
            TTVAl.Text = CStr(FnChkDBNull(drw1_1("TTVAL"), "String"))
            TTDRP1.Text = CStr(FnChkDBNull(drw1_1("TTDRP1"), "String"))
            TTDPUBLIC.Text = CStr(FnChkDBNull(drw1_1("TTDPublic"), "String"))
            TTNO1.Text = CStr(FnChkDBNull(drw1_1("TTNO1"), "String"))
            TTName1.Text = CStr(FnChkDBNull(drw1_1("TTName1"), "String"))
            TTBID1.Text = CStr(FnChkDBNull(drw1_1("TTBID1"), "String"))
            TTDCert1.Text = CStr(FnChkDBNull(drw1_1("TTDCert1"), "String"))
            TTDRP2.Text = CStr(FnChkDBNull(drw1_1("TTDRP2"), "String"))
            TTDPUBLIC2.Text = CStr(FnChkDBNull(drw1_1("TTDPUBLIC2"), "String"))
            TTNO2.Text = CStr(FnChkDBNull(drw1_1("TTNO2"), "String"))
            TTName2.Text = CStr(FnChkDBNull(drw1_1("TTName2"), "String"))
            TTBID2.Text = CStr(FnChkDBNull(drw1_1("TTBID2"), "String"))
            TTDCert2.Text = CStr(FnChkDBNull(drw1_1("TTDCert2"), "String"))
            TTDRP3.Text = CStr(FnChkDBNull(drw1_1("TTDRP3"), "String"))
            TTDPUBLIC3.Text = CStr(FnChkDBNull(drw1_1("TTDPUBLIC3"), "String"))
            TTNO3.Text = CStr(FnChkDBNull(drw1_1("TTNO3"), "String"))
            TTName3.Text = CStr(FnChkDBNull(drw1_1("TTName3"), "String"))
            TTBID3.Text = CStr(FnChkDBNull(drw1_1("TTBID3"), "String"))
            TTDCert3.Text = CStr(FnChkDBNull(drw1_1("TTDCert3"), "String"))
            TTDEM1.Text = CStr(FnChkDBNull(drw1_1("TTDEM1"), "String"))
            TTDEM2.Text = CStr(FnChkDBNull(drw1_1("TTDEM2"), "String"))
            TTDEM3.Text = CStr(FnChkDBNull(drw1_1("TTDEM3"), "String"))
            TTDEM4.Text = CStr(FnChkDBNull(drw1_1("TTDEM4"), "String"))
            TTMeasure.Text = CStr(FnChkDBNull(drw1_1("TTMeasure"), "String"))
            TTBorder.Text = CStr(FnChkDBNull(drw1_1("TTBorder"), "String"))
            TTEAST.Text = CStr(FnChkDBNull(drw1_1("TTEAST"), "String"))
            TTWEST.Text = CStr(FnChkDBNull(drw1_1("TTWEST"), "String"))
            TTSouth.Text = CStr(FnChkDBNull(drw1_1("TTSouth"), "String"))
            TTNORTh.Text = CStr(FnChkDBNull(drw1_1("TTNorth"), "String"))
            MULRemark.Text = CStr(FnChkDBNull(drw1_1("MULRemark"), "String"))
            MULRemark1.Text = CStr(FnChkDBNull(drw1_1("MULRemark1"), "String"))
            MULRemark2.Text = CStr(FnChkDBNull(drw1_1("MULRemark2"), "String"))
            MULRemark3.Text = CStr(FnChkDBNull(drw1_1("MULRemark3"), "String"))


            TXTADD.Text = CStr(FnChkDBNull(drw1_1("TXTADD"), "String"))
            TTDdateofsuit.Text = CStr(FnChkDBNull(drw1_1("TTDdateofsuit"), "String"))
            TXTPlaintAmt.Text = CStr(FnChkDBNull(drw1_1("TXTPlaintAmt"), "String"))
            TXTNtrSuit.Text = CStr(FnChkDBNull(drw1_1("TXTNtrSuit"), "String"))
            TXTSuitno.Text = CStr(FnChkDBNull(drw1_1("TXTSuitno"), "String"))
            TXTpnladvcate.Text = CStr(FnChkDBNull(drw1_1("TXTpnladvcate"), "String"))
            TXTApealno.Text = CStr(FnChkDBNull(drw1_1("TXTApealno"), "String"))
            TXTLitigtion.Text = CStr(FnChkDBNull(drw1_1("TXTLitigtion"), "String"))
            TXTcaseno.Text = CStr(FnChkDBNull(drw1_1("TXTcaseno"), "String"))
            TXTNamecourt.Text = CStr(FnChkDBNull(drw1_1("TXTNamecourt"), "String"))
            TXTOutcmcase.Text = CStr(FnChkDBNull(drw1_1("TXTOutcmcase"), "String"))
            TXTvalrname.Text = CStr(FnChkDBNull(drw1_1("TXTvalrname"), "String"))
            TTDjdgmntord.Text = CStr(FnChkDBNull(drw1_1("TTDjdgmntord"), "String"))
            TTDDtpostkn.Text = CStr(FnChkDBNull(drw1_1("TTDDtpostkn"), "String"))
            TTDDtPhyDtpostkn.Text = CStr(FnChkDBNull(drw1_1("TTDDtPhyDtpostkn"), "String"))
            TTDjdgmntep.Text = CStr(FnChkDBNull(drw1_1("TTDjdgmntep"), "String"))
            TXTappeal.Text = CStr(FnChkDBNull(drw1_1("TXTappeal"), "String"))
            TXTfdpCaseno.Text = CStr(FnChkDBNull(drw1_1("TXTfdpCaseno"), "String"))
            TXTepfail.Text = CStr(FnChkDBNull(drw1_1("TXTepfail"), "String"))
            cbopossesion.ClearSelection()
            ' Same clear-then-select pattern. The step order decides which controls are already
            ' filled if one of these lookups finds no item.
            cbopossesion.Items.FindByValue(CStr(FnChkDBNull(drw1_1("cbopossesion"), "String"))).Selected = True
            TXTLinked1.Text = CStr(FnChkDBNull(drw1_1("TXTLinked1"), "String"))
            TXTLinked2.Text = CStr(FnChkDBNull(drw1_1("TXTLinked2"), "String"))
            TXTLinked3.Text = CStr(FnChkDBNull(drw1_1("TXTLinked3"), "String"))
            TXTSlNo.Text = CStr(FnChkDBNull(drw1_1("TXTSlNo"), "String"))
            TXTBranchID.Text = CStr(FnChkDBNull(drw1_1("TXTBranchID"), "String"))
            TXTBranchName.Text = CStr(FnChkDBNull(drw1_1("TXTBranchName"), "String"))
            TXTLoanNo.Text = CStr(FnChkDBNull(drw1_1("TXTLoanNo"), "String"))
            TXTProductID.Text = CStr(FnChkDBNull(drw1_1("TXTProductID"), "String"))
            TXTProductName.Text = CStr(FnChkDBNull(drw1_1("TXTProductName"), "String"))
            TXTAccountID.Text = CStr(FnChkDBNull(drw1_1("TXTAccountID"), "String"))
            TTDAOFSANCTION.Text = CStr(FnChkDBNull(drw1_1("TTDAOFSANCTION"), "String"))
            TXTBorrowerName.Text = CStr(FnChkDBNull(drw1_1("TXTBorrowerName"), "String"))
            TXTOSAmt.Text = CStr(FnChkDBNull(drw1_1("TXTOSAmt"), "String"))
            TXTOSAmt1.Text = CStr(FnChkDBNull(drw1_1("TXTOSAmt1"), "String"))
            TXTOSAmt2.Text = CStr(FnChkDBNull(drw1_1("TXTOSAmt2"), "String"))
            TXTOSAmt3.Text = CStr(FnChkDBNull(drw1_1("TXTOSAmt3"), "String"))
            TTDAOFNPA.Text = CStr(FnChkDBNull(drw1_1("TTDAOFNPA"), "String"))
            cboProperty.ClearSelection()
            ' cboProperty, cboPerfection and cboTPA each need their stored value among their own
            ' item values before the steps after them can run.
            cboProperty.Items.FindByValue(CStr(FnChkDBNull(drw1_1("cboProperty"), "String"))).Selected = True
            cboPerfection.ClearSelection()
            cboPerfection.Items.FindByValue(CStr(FnChkDBNull(drw1_1("cboPerfection"), "String"))).Selected = True
            cboTPA.ClearSelection()
            cboTPA.Items.FindByValue(CStr(FnChkDBNull(drw1_1("cboTPA"), "String"))).Selected = True
            ' TXTNature was already set from column Nature above. This later assignment from
            ' column TXTNature replaces it, so the TXTNature column's value is the one that
            ' remains shown.
            TXTNature.Text = CStr(FnChkDBNull(drw1_1("TXTNature"), "String"))
            TXTChequeECSamt.Text = CStr(FnChkDBNull(drw1_1("TXTChequeECSamt"), "String"))
            TXTNIAct.Text = CStr(FnChkDBNull(drw1_1("TXTNIAct"), "String"))
            TXTOccupied.Text = CStr(FnChkDBNull(drw1_1("TXTOccupied"), "String"))
            TTDAOFNOTICEISSEDT.Text = CStr(FnChkDBNull(drw1_1("TTDAOFNOTICEISSEDT"), "String"))
            TTDAOFACKNOWLEDGENOTICEISSEDT.Text = CStr(FnChkDBNull(drw1_1("TTDAOFACKNOWLEDGENOTICEISSEDT"), "String"))
            TTDAOFPUBDMDNOTICEDT.Text = CStr(FnChkDBNull(drw1_1("TTDAOFPUBDMDNOTICEDT"), "String"))
            TXTDemandedAmount.Text = CStr(FnChkDBNull(drw1_1("TXTDemandedAmount"), "String"))
            TXTThroughSale.Text = CStr(FnChkDBNull(drw1_1("TXTThroughSale"), "String"))
            TXTNotThroughSale.Text = CStr(FnChkDBNull(drw1_1("TXTNotThroughSale"), "String"))
            TTDAOFPOSSIONDT.Text = CStr(FnChkDBNull(drw1_1("TTDAOFPOSSIONDT"), "String"))
            TTDPhysicalPossession.Text = CStr(FnChkDBNull(drw1_1("TTDPhysicalPossession"), "String"))
            TTPublicationofPossession.Text = CStr(FnChkDBNull(drw1_1("TTPublicationofPossession"), "String"))
            TTDAOFEA.Text = CStr(FnChkDBNull(drw1_1("TTDAOFEA"), "String"))
            TXTNmEnfragncy.Text = CStr(FnChkDBNull(drw1_1("TXTNmEnfragncy"), "String"))
            TTDAOFAPPCMMDM.Text = CStr(FnChkDBNull(drw1_1("TTDAOFAPPCMMDM"), "String"))
            TTDAOFRECPITDMCMM.Text = CStr(FnChkDBNull(drw1_1("TTDAOFRECPITDMCMM"), "String"))
            cboLglAction.ClearSelection()
            ' The legal-action list follows the same clear-then-select rule; the court and hearing
            ' fields after it are filled only once its lookup succeeds.
            cboLglAction.Items.FindByValue(CStr(FnChkDBNull(drw1_1("cboLglAction"), "String"))).Selected = True
            TXTCourtName.Text = CStr(FnChkDBNull(drw1_1("TXTCourtName"), "String"))
            TXTCaseNum.Text = CStr(FnChkDBNull(drw1_1("TXTCaseNum"), "String"))
            TTDNXTHRDT.Text = CStr(FnChkDBNull(drw1_1("TTDNXTHRDT"), "String"))
            TXTPurposeHearing.Text = CStr(FnChkDBNull(drw1_1("TXTPurposeHearing"), "String"))
            TTDOFORDER.Text = CStr(FnChkDBNull(drw1_1("TTDOFORDER"), "String"))
            TXTGistOrder.Text = CStr(FnChkDBNull(drw1_1("TXTGistOrder"), "String"))
            TXTStayOrder.Text = CStr(FnChkDBNull(drw1_1("TXTStayOrder"), "String"))
            TTDAOFSALEDT.Text = CStr(FnChkDBNull(drw1_1("TTDAOFSALEDT"), "String"))
            TTDSN2.Text = CStr(FnChkDBNull(drw1_1("TTDSN2"), "String"))
            TTDSN3.Text = CStr(FnChkDBNull(drw1_1("TTDSN3"), "String"))
            TTDSN4.Text = CStr(FnChkDBNull(drw1_1("TTDSN4"), "String"))
            TTRES1.Text = CStr(FnChkDBNull(drw1_1("TTRES1"), "String"))
            TTRES2.Text = CStr(FnChkDBNull(drw1_1("TTRES2"), "String"))
            TTRES3.Text = CStr(FnChkDBNull(drw1_1("TTRES3"), "String"))
            TTRES4.Text = CStr(FnChkDBNull(drw1_1("TTRES4"), "String"))
            TTDDA1.Text = CStr(FnChkDBNull(drw1_1("TTDDA1"), "String"))
            TTDDA2.Text = CStr(FnChkDBNull(drw1_1("TTDDA2"), "String"))
            TTDDA3.Text = CStr(FnChkDBNull(drw1_1("TTDDA3"), "String"))
            TTDDA4.Text = CStr(FnChkDBNull(drw1_1("TTDDA4"), "String"))
            TTNOAuctions.Text = CStr(FnChkDBNull(drw1_1("TTNOAuctions"), "String"))
            cboAuction.ClearSelection()
            ' The auction list uses the same pattern; the bidder and sale-certificate fields below
            ' depend on it completing.
            cboAuction.Items.FindByValue(CStr(FnChkDBNull(drw1_1("cboAuction"), "String"))).Selected = True
            TXTNoBidders.Text = CStr(FnChkDBNull(drw1_1("TXTNoBidders"), "String"))
            TTDAOFSUCCSSACT.Text = CStr(FnChkDBNull(drw1_1("TTDAOFSUCCSSACT"), "String"))
            TTAmtProperty.Text = CStr(FnChkDBNull(drw1_1("TTAmtProperty"), "String"))
            TXTHighBidders.Text = CStr(FnChkDBNull(drw1_1("TXTHighBidders"), "String"))
            TTDAOFSALECERTIFICATE.Text = CStr(FnChkDBNull(drw1_1("TTDAOFSALECERTIFICATE"), "String"))
            TTReasonsForAucation.Text = CStr(FnChkDBNull(drw1_1("TTReasonsForAucation"), "String"))
            TTDetailsofStay.Text = CStr(FnChkDBNull(drw1_1("TTDetailsofStay"), "String"))
            TTPresentStatus.Text = CStr(FnChkDBNull(drw1_1("TTPresentStatus"), "String"))
            cboBalanceOut.ClearSelection()
            ' The balance list, like the two lists below it, must find its stored value before the
            ' suit and recovery fields are filled.
            cboBalanceOut.Items.FindByValue(CStr(FnChkDBNull(drw1_1("cboBalanceOut"), "String"))).Selected = True
            TTDAOFSUIT.Text = CStr(FnChkDBNull(drw1_1("TTDAOFSUIT"), "String"))
            TXTPlaintAmount.Text = CStr(FnChkDBNull(drw1_1("TXTPlaintAmount"), "String"))
            TTDOFHEARING.Text = CStr(FnChkDBNull(drw1_1("TTDOFHEARING"), "String"))
            TXTHearingPur.Text = CStr(FnChkDBNull(drw1_1("TXTHearingPur"), "String"))

            cboDecreed.ClearSelection()
            cboDecreed.Items.FindByValue(CStr(FnChkDBNull(drw1_1("cboDecreed"), "String"))).Selected = True
            cboEPfiled.ClearSelection()
            cboEPfiled.Items.FindByValue(CStr(FnChkDBNull(drw1_1("cboEPfiled"), "String"))).Selected = True
            TXTDetailofAC.Text = CStr(FnChkDBNull(drw1_1("TXTDetailofAC"), "String"))
            TXTNotSARFAESI.Text = CStr(FnChkDBNull(drw1_1("TXTNotSARFAESI"), "String"))
            TXTSARFAESI.Text = CStr(FnChkDBNull(drw1_1("TXTSARFAESI"), "String"))
            TXTProposedRecovery.Text = CStr(FnChkDBNull(drw1_1("TXTProposedRecovery"), "String"))
            TTDExpDateofRecovery.Text = CStr(FnChkDBNull(drw1_1("TTDExpDateofRecovery"), "String"))
            ' Both address values are kept in hidden controls. They are the last reads from
            ' TBLCONTROL's row.
            HDNAddressHdn.Value = CStr(FnChkDBNull(drw1_1("AddressHdn"), "String"))
            HDNAddressRdOnly.Value = CStr(FnChkDBNull(drw1_1("AddressRdOnly"), "String"))
            drw1_1 = Nothing


            ' TBLCONTROLDEF gets the same guard. drw11_0 holds any new row, while drw13_0 is the
            ' row read. Its four values go only to hidden controls.
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                drw11_0 = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drw11_0)
            End If
            drw13_0 = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            HDN_HDU_PK_ID.Value = CStr(FnChkDBNull(drw13_0("HDU_PK_ID"), "String"))
            HDN_URL.Value = CStr(FnChkDBNull(drw13_0("URL"), "String"))
            HdnDynTlBrChange.Value = CStr(FnChkDBNull(drw13_0("DynTlBrChange"), "String"))
            HDNDisableAll.Value = CStr(FnChkDBNull(drw13_0("DisableAll"), "String"))
            ' Releases the TBLCONTROLDEF row once its four values are copied.
            drw13_0 = Nothing


            ' None of TBLOMTASK's columns are read here. The guard only makes sure the table holds
            ' at least one row before the dataset is handed on.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                drw4_0 = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(drw4_0)
            End If
            ' Called last, after every control above is filled and all four tables hold at least
            ' one row. It receives the whole dataset, including any blank rows added above.
            FnGetOMTaskGroup(dsFlds)
        Catch
            ' Throw without an argument rethrows the caught exception with its original stack
            ' trace. The Try therefore adds no handling of its own: the caller gets the exception
            ' from whichever step failed, and every control set before that step keeps its new
            ' value.
            Throw
        End Try
    End Function

End Class
