Namespace OM_Loans

    ''' <summary>
    ''' The post-dated cheques of a loan account (UL_PDCScreen_NEW_EMP). The cheque grid travels as
    ''' XML in TBLCONTROL.DataGrid1: a table ITEMDET, one row a cheque, with the columns the page's
    ''' grid shows and reads (AcctID, ChequeNo, ChequeDt, CmpId, cmpname, Amount, BankName,
    ''' DraweeBranch, Chequesubmission, BRDID). Each cheque names the company of the company list
    ''' (sam_sgetcmpid) that its row lets the user change.
    ''' </summary>
    Partial Public Class OM_PDCScreen_NEW

        ' The cheque entered (SAM_tPDC) becomes a new row of the grid, for the loan account of BRS_tInstrAcctLink
        Protected Sub UIEvent_BtnAddToGrd(ByVal m As OMMessage)
            Dim strBrID As String = Trim(m.Fld("BRS_tInstrAcctLink", "BRID_BRS_tInstrAcctLink"))
            If strBrID = "" Then strBrID = Trim(m.Fld("TBLCONTROL", "BrID"))
            Dim strPrdID As String = Trim(m.Fld("BRS_tInstrAcctLink", "PRDID"))
            Dim strAcctID As String = Trim(m.Fld("BRS_tInstrAcctLink", "AcctID"))
            Dim strChequeNo As String = Trim(m.Fld("SAM_tPDC", "ChequeNo"))
            Dim dtCheque As Date
            Dim dsGrid As New DataSet("GRID")
            If m.Fld("TBLCONTROL", "DataGrid1") <> "" Then dsGrid.ReadXml(New IO.StringReader(m.Fld("TBLCONTROL", "DataGrid1")))
            If Not dsGrid.Tables.Contains("ITEMDET") Then
                dsGrid.Tables.Add("ITEMDET")
                For Each strCol As String In New String() {"AcctID", "ChequeNo", "ChequeDt", "CmpId", "cmpname", "Amount", "BankName", "DraweeBranch", "Chequesubmission", "BRDID"}
                    dsGrid.Tables("ITEMDET").Columns.Add(strCol)
                Next
            End If
            Dim dtCmp As DataTable = DbRows("SELECT cmpid, cmpname FROM sam_sgetcmpid() WHERE cmpid = @p0", Trim(m.Fld("TBLCONTROL", "CMPID")))

            If DbRows("SELECT 1 FROM lon_tinstent WHERE brid = @p0 AND prdid = @p1 AND acctid = @p2", strBrID, strPrdID, strAcctID).Rows.Count = 0 Then
                m.AddMsg("Validations", "Loan account " & strBrID & "|" & strPrdID & "|" & strAcctID & " does not exist")
            ElseIf strChequeNo = "" OrElse Val(m.Fld("SAM_tPDC", "Amount")) <= 0 Then
                m.AddMsg("Validations", "Enter the cheque number and an amount")
            ElseIf Not Date.TryParseExact(Trim(m.Fld("SAM_tPDC", "ChequeDt")), Global_asax.DateFormat, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dtCheque) Then
                m.AddMsg("Validations", "Enter the cheque date as " & Global_asax.DateFormat)
            ElseIf dtCmp.Rows.Count = 0 Then
                m.AddMsg("Validations", "Company " & Trim(m.Fld("TBLCONTROL", "CMPID")) & " does not exist")
            ElseIf dsGrid.Tables("ITEMDET").Select("ChequeNo = '" & strChequeNo.Replace("'", "''") & "'").Length > 0 Then
                m.AddMsg("Validations", "Cheque " & strChequeNo & " is already in the grid")
            Else
                dsGrid.Tables("ITEMDET").Rows.Add(strAcctID, strChequeNo, Format(dtCheque, Global_asax.DateFormat), dtCmp.Rows(0)("cmpid"), dtCmp.Rows(0)("cmpname"), Format(Val(m.Fld("SAM_tPDC", "Amount")), "0.00"), _
                    Trim(m.Fld("SAM_tPDC", "BankName_SAM_tPDC")), Trim(m.Fld("SAM_tPDC", "DraweeBranch")), m.Fld("SAM_tPDC", "Chequesubmission"), dsGrid.Tables("ITEMDET").Rows.Count + 1)
                m.SetFld("TBLCONTROL", "DataGrid1", dsGrid.GetXml())
            End If
        End Sub

    End Class

End Namespace
