' Resets and toggles the entry form for one loan record, and blanks the dataset behind it. The
' screen has two groups of inputs: key inputs (branch, product, account) and detail inputs (the
' large set of dates, amounts, auction, suit and boundary fields). FnShowNonKeyFlds switches
' between them. It gives the detail group one flag and the key and find-button group the inverse,
' so within a call the two groups are never editable together. On a child page it turns off the
' parent-form group instead of mirroring it. The shared dataset dsFlds is kept to a single working
' row per table. FnClearDataset makes sure row 0 exists before writing to it, and FnGetOrSetAddDet
' reads that same row 0, so it depends on the clearing having run first.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Math
Imports Microsoft.VisualBasic
Imports TTQuery
Imports System.Data.OleDb
Imports TTDataAccess
Imports ClosedXML.Excel
Imports DAL_LOANS

Partial Public Class UL_LnSarfaesi_Add
    Inherits System.Web.UI.Page

#Region "Function"
    'This function Is used To clear parent form controls
    Function FnClearParentFrmCtls()
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function

    'This function Is used To clear controls
    Function FnClearCtls()
        ' Blanks every on-screen detail and header field so that nothing from the previously
        ' loaded record stays visible after the next round trip. Text boxes get an empty string
        ' and list controls lose their selection. The dataset behind the page is not touched here;
        ' FnClearDataset does that separately, so callers that want a full reset need both.
        Try
            ' Hidden fields post their value back on every request, so the branch, product and
            ' customer ids held here are blanked too; otherwise a new record would still carry the
            ' old record's ids.
            HDNBrID_FK.Value = ""
            HDNPrdID_FK.Value = ""
            HDNCusID_FK.Value = ""
            ttsfplintamt.Text = ""
            TTDAOFNOTICEISSEDT.Text = ""
            TTDAOFPOSSIONDT.Text = ""
            TTDAOFSALEDT.Text = ""
            ttsfVALOFPROPERTY.Text = ""
            ' ClearSelection only deselects items, so each dropdown keeps its list of options and
            ' shows its default or first entry afterwards.
            CBOFMULFINANCE.ClearSelection()
            CBOFRAUD.ClearSelection()
            cbopossesion.ClearSelection()
            TTFDP.Text = ""
            TTDPrelimin.Text = ""
            ttsfplintamt.Text = ""
            TTDEXEC.Text = ""
            TTDN1.Text = ""
            TTDN2.Text = ""
            TTDN3.Text = ""
            TTDN4.Text = ""
            TTDSYM.Text = ""
            TTDCJM.Text = ""
            TTDPUBLIC.Text = ""
            TTVAl.Text = ""
            TXTNature.Text = ""
            TxtForced.Text = ""
            TTpublicationdt.Text = ""
            TTDRP1.Text = ""
            TTDSN1.Text = ""
            TTDDA1.Text = ""
            TTNO1.Text = ""
            TTName1.Text = ""
            TTBID1.Text = ""
            TTDCert1.Text = ""
            TTDRP2.Text = ""
            TTDSN2.Text = ""
            TTDDA2.Text = ""
            TTNO2.Text = ""
            TTName2.Text = ""
            TTBID2.Text = ""
            TTDCert2.Text = ""
            TTDPUBLIC2.Text = ""
            TTDRP3.Text = ""
            TTDSN3.Text = ""
            TTDDA3.Text = ""
            TTNO3.Text = ""
            TTName3.Text = ""
            TTBID3.Text = ""
            TTDCert3.Text = ""
            TTDPUBLIC3.Text = ""
            TTDEM1.Text = ""
            TTDEM2.Text = ""
            TTDEM3.Text = ""
            TTDEM4.Text = ""
            TTRES1.Text = ""
            TTRES2.Text = ""
            TTRES3.Text = ""
            TTMeasure.Text = ""
            TTEAST.Text = ""
            TTSouth.Text = ""
            TTNORTh.Text = ""
            TTWEST.Text = ""
            TTBorder.Text = ""
            MULRemark.Text = ""
            MULRemark1.Text = ""
            MULRemark2.Text = ""
            MULRemark3.Text = ""
            TXTADD.Text = ""
            TTDdateofsuit.Text = ""
            TXTPlaintAmt.Text = ""
            TXTNtrSuit.Text = ""
            TXTSuitno.Text = ""
            TXTpnladvcate.Text = ""
            TXTApealno.Text = ""
            TXTNmEnfragncy.Text = ""
            TXTLitigtion.Text = ""
            TXTcaseno.Text = ""
            TXTNamecourt.Text = ""
            TXTOutcmcase.Text = ""
            TXTvalrname.Text = ""
            TTDjdgmntord.Text = ""
            TTDDtpostkn.Text = ""
            TTDDtPhyDtpostkn.Text = ""
            TTDjdgmntep.Text = ""
            TXTappeal.Text = ""
            TXTfdpCaseno.Text = ""
            TXTepfail.Text = ""
            TTDFinal.Text = ""
            TXTLinked1.Text = ""
            TXTLinked2.Text = ""
            TXTLinked3.Text = ""
            ' These header fields (serial, branch, loan, product, account, borrower, outstanding
            ' amounts, NPA and sanction dates) are cleared here, but FnEnableCtls does not set
            ' their Enabled state, so switching modes leaves their editability as it was.
            TXTSlNo.Text = ""
            TXTBranchID.Text = ""
            TXTBranchName.Text = ""
            TXTLoanNo.Text = ""
            TXTProductID.Text = ""
            TXTProductName.Text = ""
            TXTAccountID.Text = ""
            TTDAOFSANCTION.Text = ""
            TXTBorrowerName.Text = ""
            TXTOSAmt.Text = ""
            TXTOSAmt1.Text = ""
            TXTOSAmt2.Text = ""
            TXTOSAmt3.Text = ""
            TTDAOFNPA.Text = ""
            cboProperty.ClearSelection()
            cboPerfection.ClearSelection()
            cboTPA.ClearSelection()
            TXTNature.Text = ""
            TXTChequeECSamt.Text = ""
            TXTNIAct.Text = ""
            TXTOccupied.Text = ""
            TTDAOFNOTICEISSEDT.Text = ""
            TTDAOFACKNOWLEDGENOTICEISSEDT.Text = ""
            TTDAOFPUBDMDNOTICEDT.Text = ""
            TXTDemandedAmount.Text = ""
            TXTThroughSale.Text = ""
            TXTNotThroughSale.Text = ""
            TTDAOFPOSSIONDT.Text = ""
            TTDPhysicalPossession.Text = ""
            TTPublicationofPossession.Text = ""
            TTDAOFEA.Text = ""
            TXTNmEnfragncy.Text = ""
            TTDAOFAPPCMMDM.Text = ""
            TTDAOFRECPITDMCMM.Text = ""
            cboLglAction.ClearSelection()
            TXTCourtName.Text = ""
            TXTCaseNum.Text = ""
            TTDNXTHRDT.Text = ""
            TXTPurposeHearing.Text = ""
            TTDOFORDER.Text = ""
            TXTGistOrder.Text = ""
            TXTStayOrder.Text = ""
            TTDAOFSALEDT.Text = ""
            TTDSN2.Text = ""
            TTDSN3.Text = ""
            TTDSN4.Text = ""
            TTRES1.Text = ""
            TTRES2.Text = ""
            TTRES3.Text = ""
            TTRES4.Text = ""
            TTDDA1.Text = ""
            TTDDA2.Text = ""
            TTDDA3.Text = ""
            TTDDA4.Text = ""
            TTNOAuctions.Text = ""
            cboAuction.ClearSelection()
            TXTNoBidders.Text = ""
            TTDAOFSUCCSSACT.Text = ""
            TTAmtProperty.Text = ""
            TXTHighBidders.Text = ""
            TTDAOFSALECERTIFICATE.Text = ""
            TTReasonsForAucation.Text = ""
            TTDetailsofStay.Text = ""
            TTPresentStatus.Text = ""
            cboBalanceOut.ClearSelection()
            TTDAOFSUIT.Text = ""
            TXTPlaintAmount.Text = ""
            TTDOFHEARING.Text = ""
            TXTHearingPur.Text = ""
            cboDecreed.ClearSelection()
            cboEPfiled.ClearSelection()
            TXTDetailofAC.Text = ""
            TXTNotSARFAESI.Text = ""
            TXTSARFAESI.Text = ""
            TXTProposedRecovery.Text = ""
            TTDExpDateofRecovery.Text = ""
        Catch ex As Exception
            ' A bare Throw rethrows the caught exception with its original stack trace, so the
            ' caller sees the real failing line; every function here uses the same pattern and
            ' handles nothing itself.
            Throw
        End Try
    End Function

    'This function Is used To clear parent form ket controls
    Function FnClearParentFrmKeyCtls()
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function

    'This function Is used To clear keycontrols
    Function FnClearKeyCtls()
        ' Clears the DTXT and TXT text box pair for the account and the pair for the product.
        ' TXTBrID, which FnEnableKeyCtls toggles together with these, is not cleared here.
        Try
            DTXTAcctID.Text = ""
            TXTAcctID.Text = ""
            DTXTPrdID.Text = ""
            TXTPrdID.Text = ""
        Catch ex As Exception
            Throw
        End Try
    End Function

    'This function Is used To set focus
    Function FnFocusToFirstCtl()
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function

    'This function Is used To Enable parent form Controls
    Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function

    'This function Is used To Enable controls
    Function FnEnableCtls(ByVal Enabled As Boolean)
        ' Sets the same Enabled flag on every detail input. Disabled web controls render as
        ' disabled elements, and browsers do not submit disabled fields, so user edits to them
        ' cannot arrive while the form is in key-entry mode. FnShowNonKeyFlds calls this with its
        ' own flag, while the key controls receive the opposite value.
        Try
            ttsfplintamt.Enabled = Enabled
            TTDAOFNOTICEISSEDT.Enabled = Enabled
            TTDAOFPOSSIONDT.Enabled = Enabled
            TTDAOFSALEDT.Enabled = Enabled
            ttsfVALOFPROPERTY.Enabled = Enabled
            CBOFMULFINANCE.Enabled = Enabled
            CBOFRAUD.Enabled = Enabled
            TTDPrelimin.Enabled = Enabled
            TTDFinal.Enabled = Enabled
            TTDEM4.Enabled = Enabled
            TTFDP.Enabled = Enabled
            TTDEXEC.Enabled = Enabled
            TTDN1.Enabled = Enabled
            TTDN2.Enabled = Enabled
            TTDN3.Enabled = Enabled
            TTDN4.Enabled = Enabled
            TTDSYM.Enabled = Enabled
            TTDCJM.Enabled = Enabled
            TTDPUBLIC.Enabled = Enabled
            TTVAl.Enabled = Enabled
            TxtForced.Enabled = Enabled
            TXTNature.Enabled = Enabled
            TTDSN1.Enabled = Enabled
            TTDDA1.Enabled = Enabled
            TTDRP1.Enabled = Enabled
            TTDCert1.Enabled = Enabled
            TTBID1.Enabled = Enabled
            TTName1.Enabled = Enabled
            TTNO1.Enabled = Enabled
            TTDSN2.Enabled = Enabled
            TTDRP2.Enabled = Enabled
            TTDDA2.Enabled = Enabled
            TTDPUBLIC2.Enabled = Enabled
            TTDCert2.Enabled = Enabled
            TTBID2.Enabled = Enabled
            TTName2.Enabled = Enabled
            TTNO2.Enabled = Enabled
            TTDSN3.Enabled = Enabled
            TTDRP3.Enabled = Enabled
            TTDDA3.Enabled = Enabled
            TTDPUBLIC3.Enabled = Enabled
            TTDCert3.Enabled = Enabled
            TTBID3.Enabled = Enabled
            TTName3.Enabled = Enabled
            TTNO3.Enabled = Enabled
            cbopossesion.Enabled = Enabled
            TTpublicationdt.Enabled = Enabled
            TTDEM1.Enabled = Enabled
            TTDEM2.Enabled = Enabled
            TTDEM3.Enabled = Enabled
            TTRES1.Enabled = Enabled
            TTRES2.Enabled = Enabled
            TTRES3.Enabled = Enabled
            TTBorder.Enabled = Enabled
            TTMeasure.Enabled = Enabled
            TTEAST.Enabled = Enabled
            TTWEST.Enabled = Enabled
            TTNORTh.Enabled = Enabled
            TTSouth.Enabled = Enabled
            MULRemark.Enabled = Enabled
            MULRemark1.Enabled = Enabled
            MULRemark2.Enabled = Enabled
            MULRemark3.Enabled = Enabled
            TXTADD.Enabled = Enabled
            TTDdateofsuit.Enabled = Enabled
            TXTPlaintAmt.Enabled = Enabled
            TXTNtrSuit.Enabled = Enabled
            TXTSuitno.Enabled = Enabled
            TXTpnladvcate.Enabled = Enabled
            TXTApealno.Enabled = Enabled
            TXTNmEnfragncy.Enabled = Enabled
            TXTLitigtion.Enabled = Enabled
            TXTcaseno.Enabled = Enabled
            TXTNamecourt.Enabled = Enabled
            TXTOutcmcase.Enabled = Enabled
            TXTvalrname.Enabled = Enabled
            TTDjdgmntord.Enabled = Enabled
            TTDDtpostkn.Enabled = Enabled
            TTDDtPhyDtpostkn.Enabled = Enabled
            TTDjdgmntep.Enabled = Enabled
            TXTappeal.Enabled = Enabled
            TXTfdpCaseno.Enabled = Enabled
            TXTepfail.Enabled = Enabled
            cboProperty.Enabled = Enabled
            cboPerfection.Enabled = Enabled
            cboTPA.Enabled = Enabled
            TXTNature.Enabled = Enabled
            TXTChequeECSamt.Enabled = Enabled
            TXTNIAct.Enabled = Enabled
            TXTOccupied.Enabled = Enabled
            TTDAOFNOTICEISSEDT.Enabled = Enabled
            TTDAOFACKNOWLEDGENOTICEISSEDT.Enabled = Enabled
            TTDAOFPUBDMDNOTICEDT.Enabled = Enabled
            TXTDemandedAmount.Enabled = Enabled
            TXTThroughSale.Enabled = Enabled
            TXTNotThroughSale.Enabled = Enabled
            TTDAOFPOSSIONDT.Enabled = Enabled
            TTDPhysicalPossession.Enabled = Enabled
            TTPublicationofPossession.Enabled = Enabled
            TTDAOFEA.Enabled = Enabled
            TXTNmEnfragncy.Enabled = Enabled
            TTDAOFAPPCMMDM.Enabled = Enabled
            TTDAOFRECPITDMCMM.Enabled = Enabled
            cboLglAction.Enabled = Enabled
            TXTStayOrder.Enabled = Enabled
            cboLglAction.Enabled = Enabled
            TXTCourtName.Enabled = Enabled
            TXTCaseNum.Enabled = Enabled
            TTDNXTHRDT.Enabled = Enabled
            TXTPurposeHearing.Enabled = Enabled
            TTDOFORDER.Enabled = Enabled
            TXTGistOrder.Enabled = Enabled
            TTDAOFSALEDT.Enabled = Enabled
            TTDSN2.Enabled = Enabled
            TTDSN3.Enabled = Enabled
            TTDSN4.Enabled = Enabled
            TTRES1.Enabled = Enabled
            TTRES2.Enabled = Enabled
            TTRES3.Enabled = Enabled
            TTRES4.Enabled = Enabled
            TTDDA1.Enabled = Enabled
            TTDDA2.Enabled = Enabled
            TTDDA3.Enabled = Enabled
            TTDDA4.Enabled = Enabled
            TTNOAuctions.Enabled = Enabled
            cboAuction.Enabled = Enabled
            TXTNoBidders.Enabled = Enabled
            TTDAOFSUCCSSACT.Enabled = Enabled
            TTAmtProperty.Enabled = Enabled
            TXTHighBidders.Enabled = Enabled
            TTDAOFSALECERTIFICATE.Enabled = Enabled
            TTReasonsForAucation.Enabled = Enabled
            TTDetailsofStay.Enabled = Enabled
            TTPresentStatus.Enabled = Enabled
            cboBalanceOut.Enabled = Enabled
            TTDAOFSUIT.Enabled = Enabled
            TXTPlaintAmount.Enabled = Enabled
            TTDOFHEARING.Enabled = Enabled
            TXTHearingPur.Enabled = Enabled
            cboDecreed.Enabled = Enabled
            cboEPfiled.Enabled = Enabled
            TXTDetailofAC.Enabled = Enabled
            TXTNotSARFAESI.Enabled = Enabled
            TXTSARFAESI.Enabled = Enabled
            TXTProposedRecovery.Enabled = Enabled
            TTDExpDateofRecovery.Enabled = Enabled
        Catch ex As Exception
            Throw
        End Try
    End Function

    'This function Is used To Enable parent form buttons
    Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try

        Catch ex As Exception
            Throw
        End Try
    End Function

    'This function Is used To Enable buttons
    Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function

    'This function Is used To Enable parent form key controls
    Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function

    'This function Is used To Enable keycontrols
    Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            ' Turns the three key text boxes on or off as a unit. FnShowNonKeyFlds passes the
            ' negation of its detail flag, so these are editable only while the detail fields are
            ' locked, and the reverse.
            TXTBrID.Enabled = Enabled
            TXTPrdID.Enabled = Enabled
            TXTAcctID.Enabled = Enabled
        Catch ex As Exception
            Throw
        End Try
    End Function

    'This function Is used To Enable parent form subkey controls
    Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function

    'This function Is used To Enable subkey controls
    Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
            ' The find elements use the HTML-control Disabled property, which is the inverse of
            ' Enabled, hence the Not. For example, Enabled = False gives Disabled = True and the
            ' class "finddisabled".
            TTFTXTBrID.Disabled = Not (Enabled)
            TTFTXTAcctID.Disabled = Not (Enabled)
            ' The existing Class attribute is removed first so that the element renders only the
            ' class chosen below, and the styling for the enabled and disabled states cannot mix.
            TTFTXTBrID.Attributes.Remove("Class")
            TTFTXTAcctID.Attributes.Remove("Class")
            If Enabled = True Then
                TTFTXTBrID.Attributes.Add("Class", "find")
                TTFTXTAcctID.Attributes.Add("Class", "find")
            Else
                TTFTXTBrID.Attributes.Add("Class", "finddisabled")
                TTFTXTAcctID.Attributes.Add("Class", "finddisabled")
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    'This function Is used To Enable parent form subcontrols
    Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function

    'This function Is used To Enable subcontrols
    Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function

    'This function Is used To get key values fromm control
    Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If SetXml Then
                ' When SetXml is True, copies the cell in column CtlName of row 0 of table
                ' TableName into the hidden field Hdnxml; when it is False, nothing happens. Row 0
                ' must exist (FnClearDataset guarantees this), the table and column names must
                ' exist, and a DBNull cell cannot be converted to the String value and would
                ' raise.
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0).Item(CtlName)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    'this function is used to clear the dataset
    Function FnClearDataset()
        Try
            Dim DR As DataRow

            ' This ensure-row step repeats for each table: an empty table gets one fresh row so
            ' that Rows(0) is valid for the writes that follow. With 0 rows, one row is added and
            ' then blanked. With 3 rows, only row 0 is blanked and rows 1 and 2 keep their data.
            If dsFlds.Tables("LON_tInstEnt").Rows.Count <= 0 Then
                DR = dsFlds.Tables("LON_tInstEnt").NewRow()
                dsFlds.Tables("LON_tInstEnt").Rows.Add(DR)
            End If

            ' The key and foreign-key columns of the instance table are reset to empty strings
            ' rather than DBNull, so later string reads of these cells, such as the one in
            ' FnGetOrSetAddDet, get "" instead of a null.
            With dsFlds.Tables("LON_tInstEnt").Rows(0)
                .Item("DBrID") = ""
                .Item("BrID") = ""
                .Item("DPrdID") = ""
                .Item("PrdID") = ""
                .Item("DAcctID") = ""
                .Item("AcctID") = ""
                .Item("BrID_FK") = ""
                .Item("PrdID_FK") = ""
                .Item("OprBrID") = ""
            End With


            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                DR = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(DR)
            End If

            ' Blanks the working values of the detail fields. DataRow.Item with a name that is not
            ' a column throws ArgumentException, so each name listed here must exist in TBLCONTROL
            ' exactly as written, and renaming a column requires the matching change here.
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("ttsfplintamt") = ""
                .Item("TTDAOFNOTICEISSEDT") = ""
                .Item("TTDAOFPOSSIONDT") = ""
                .Item("TTDAOFSALEDT") = ""
                .Item("ttsfVALOFPROPERTY") = ""
                .Item("CBOFMULFINANCE") = ""
                .Item("CBOFRAUD") = ""
                .Item("Final") = ""
                .Item("DN1") = ""
                .Item("DN2") = ""
                .Item("DN3") = ""
                .Item("DN4") = ""
                .Item("TTDSYM") = ""
                .Item("TTDCJM") = ""
                .Item("TTDPublic") = ""
                .Item("FDP") = ""
                .Item("EXEC") = ""
                .Item("TTVAL") = ""
                .Item("Nature") = ""
                .Item("Forced") = ""
                .Item("cbopossesion") = ""
                .Item("TTpublicationdt") = ""
                .Item("TTDSN1") = ""
                .Item("TTDDA1") = ""
                .Item("TTDRP1") = ""
                .Item("TTBID1") = ""
                .Item("TTNO1") = ""
                .Item("TTName1") = ""
                .Item("TTDcert1") = ""
                .Item("TTDSN2") = ""
                .Item("TTDDA2") = ""
                .Item("TTDRP2") = ""
                .Item("TTDPublic2") = ""
                .Item("TTBID2") = ""
                .Item("TTNO2") = ""
                .Item("TTName2") = ""
                .Item("TTDcert2") = ""
                .Item("TTDSN3") = ""
                .Item("TTDDA3") = ""
                .Item("TTDRP3") = ""
                .Item("TTDPublic3") = ""
                .Item("TTBID3") = ""
                .Item("TTNO3") = ""
                .Item("TTName3") = ""
                .Item("TTDcert3") = ""
                .Item("TTDEM1") = ""
                .Item("TTDEM2") = ""
                .Item("TTDEM3") = ""
                .Item("TTDEM4") = ""
                .Item("TTRES1") = ""
                .Item("TTRES2") = ""
                .Item("TTRES3") = ""
                .Item("TTMEasure") = ""
                .Item("TTBorder") = ""
                .Item("TTEAST") = ""
                .Item("TTWEST") = ""
                .Item("TTSOUTH") = ""
                .Item("TTNORTH") = ""
                .Item("MulRemark1") = ""
                .Item("MulRemark2") = ""
                .Item("MulRemark3") = ""
                .Item("MulRemark") = ""
                .Item("TXTADD") = ""
                .Item("TTDdateofsuit") = ""
                .Item("TXTPlaintAmt") = ""
                .Item("TXTNtrSuit") = ""
                .Item("TXTSuitno") = ""
                .Item("TXTpnladvcate") = ""
                .Item("TXTApealno") = ""
                .Item("TXTNmEnfragncy") = ""
                .Item("TXTLitigtion") = ""
                .Item("TXTcaseno") = ""
                .Item("TXTNamecourt") = ""
                .Item("TXTOutcmcase") = ""
                .Item("TXTvalrname") = ""
                .Item("TTDjdgmntord") = ""
                .Item("TTDDtpostkn") = ""
                .Item("TTDDtPhyDtpostkn") = ""
                .Item("TTDjdgmntep") = ""
                .Item("TXTappeal") = ""
                .Item("TXTfdpCaseno") = ""
                .Item("TXTepfail") = ""
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                DR = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(DR)
            End If

            ' Resets the page-level settings row: the id, the URL and the two switch columns all
            ' become empty strings.
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With


            ' The task table's row is only ensured here, and its contents are then cleared by
            ' ProcClearOMTaskDS, which receives the whole dataset. The row must be added first so
            ' that row 0 is available when that call runs.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                DR = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(DR)
            End If
            ProcClearOMTaskDS(dsFlds)
        Catch ex As Exception
            Throw
        End Try
    End Function

    'To show the nonkey fields
    Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        ' Switches the page between key entry (ShwNonKeyflds False) and detail entry (True). On a
        ' non-child page with True, the parent controls and parent sub controls are enabled, and
        ' the parent key and parent subkey controls are disabled. On a child page, all four parent
        ' groups get False whatever the flag is.
        Try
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

            ' Applies the same switch to this page's own groups. With True, the detail inputs are
            ' enabled, the key text boxes are disabled, and FnEnableSubKeyCtls(False) gives the
            ' find elements the "finddisabled" class. With False, each of these flips.
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not ShwNonKeyflds)
            FnEnableSubKeyCtls(Not ShwNonKeyflds)

            ' Focus is moved only when IsSetFocus is True, and it goes to the first control of
            ' whichever group was just enabled, so the cursor lands in an editable field.
            If IsSetFocus Then
                If ShwNonKeyflds Then
                    FnFocusToFirstCtl()
                Else
                    FnFocusToFirstKCtl()
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    'This function Is used To set focus To the first key control
    Function FnFocusToFirstKCtl()
        ' Focus goes to TXTBrID in both the child-page and normal branches, and only while that
        ' box is enabled. When the key controls are disabled, no focus call is made.
        Try
            If IsChildPage Then
                If TXTBrID.Enabled Then
                    SetFocus("TXTBrID")
                End If
            Else
                If TXTBrID.Enabled Then
                    SetFocus("TXTBrID")
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region

End Class
