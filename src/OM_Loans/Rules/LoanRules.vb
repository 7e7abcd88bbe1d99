Namespace OM_Loans

    ''' <summary>
    ''' The UI events that the loan-account screens share (SecuredLoan, LON_SecTDS, JewelLoan,
    ''' LoanOnCashCertificate and the screens that read LON_tInstEnt). Each works on whatever of
    ''' LON_tInstEnt, CUS_tCusMst, SAM_tAddDetl and TBLCONTROL the message holds.
    ''' Controls the pages send: TXTCusID (TextChanged), BTNADDRESS / BTNAddress (ServerClick),
    ''' CHKAcctLevelAdd (CheckedChanged), BTNInterestParameter, BTNInterestRate, BTNRepaymentCalc,
    ''' BTNRepaymentSch (ServerClick).
    ''' Fields: TBLCONTROL.AddressHdn (HDNAddressHdn, the address as XML), AddressRdOnly
    ''' (HDNAddressRdOnly, "Y" when the address window only shows it), IntParam (HDNIntParam),
    ''' ROI (HDNROI), InstallmentAmount, FirstMonInst, RestMonthInst (LBL... fields), HdnRepaySch
    ''' (HDNHdnRepaySch, the schedule as XML); LON_tInstEnt.ExpiryDt (LBLExpiryDt).
    ''' Customers are rows of cus_tcusmst by CusID; addresses are rows of sam_tadddetl, a customer's
    ''' with its CusID and no account, an account's with BrID, PrdID and AcctID; products and their
    ''' interest parameters are rows of lon_tprdmst by PrdID (db/screens_06.sql).
    ''' </summary>
    Partial Public MustInherit Class OMBase

        ' The columns of the customer master that are not copied into the screen
        Private Shared ReadOnly StrCusKeys() As String = {"cusid", "brid", "prdid", "acctid"}

#Region "Customer and address"
        Protected Sub UIEvent_TXTCusID(ByVal m As OMMessage)
            Dim strCusID As String = Trim(m.Fld("LON_tInstEnt", "CusID"))
            m.SetEnt("evOMSplValue", "")
            Dim cus As DataRow = FnCustomer(m, strCusID)
            If cus Is Nothing Then Exit Sub
            For Each dc As DataColumn In cus.Table.Columns
                If Array.IndexOf(StrCusKeys, dc.ColumnName) >= 0 Then Continue For
                m.SetFld("LON_tInstEnt", dc.ColumnName, cus(dc))
                m.SetFld("CUS_tCusMst", dc.ColumnName, cus(dc))
            Next
            m.SetFld("LON_tInstEnt", "DCusID", Trim(Trim(m.Fld("LON_tInstEnt", "MemFName") & " " & m.Fld("LON_tInstEnt", "MemMName")) & " " & m.Fld("LON_tInstEnt", "MemLName")))
            If Not FnYes(m.Fld("LON_tInstEnt", "AcctLevelAdd")) Then
                m.SetFld("TBLCONTROL", "AddressHdn", FnCusAddress(strCusID))
                m.SetFld("TBLCONTROL", "AddressRdOnly", "Y")
            End If
        End Sub

        ' The address window: the account's own address when it has one (editable), else the customer's (shown only)
        Protected Sub UIEvent_BTNADDRESS(ByVal m As OMMessage)
            Dim blnAcctLevel As Boolean = FnYes(m.Fld("LON_tInstEnt", "AcctLevelAdd"))
            If Not blnAcctLevel AndAlso Trim(m.Fld("LON_tInstEnt", "CusID")) = "" Then
                m.AddMsg("Validations", "Enter the customer ID")
                Exit Sub
            End If
            If m.Fld("TBLCONTROL", "AddressHdn") = "" Then
                m.SetFld("TBLCONTROL", "AddressHdn", If(blnAcctLevel, FnAcctAddress(m), FnCusAddress(Trim(m.Fld("LON_tInstEnt", "CusID")))))
            End If
            m.SetFld("TBLCONTROL", "AddressRdOnly", If(blnAcctLevel, "N", "Y"))
            m.SetFld("SAM_tAddDetl", "ADDRESS", m.Fld("TBLCONTROL", "AddressHdn"))
            m.SetEnt("evOMSplValue", FnAddressWindow("HDNAddressRdOnly", "HDNAddressHdn"))
        End Sub

        ' Account-level address on: the account's stored address (or the customer's to start from), editable; off: the customer's
        Protected Sub UIEvent_CHKAcctLevelAdd(ByVal m As OMMessage)
            Dim strCusAddress As String = FnCusAddress(Trim(m.Fld("LON_tInstEnt", "CusID")))
            m.SetEnt("evOMSplValue", "")
            If FnYes(m.Fld("LON_tInstEnt", "AcctLevelAdd")) Then
                Dim strAddress As String = FnAcctAddress(m)
                m.SetFld("TBLCONTROL", "AddressHdn", If(strAddress = "", strCusAddress, strAddress))
                m.SetFld("TBLCONTROL", "AddressRdOnly", "N")
            Else
                m.SetFld("TBLCONTROL", "AddressHdn", strCusAddress)
                m.SetFld("TBLCONTROL", "AddressRdOnly", "Y")
            End If
            m.SetFld("SAM_tAddDetl", "ADDRESS", m.Fld("TBLCONTROL", "AddressHdn"))
        End Sub

        ' The customer's row; Nothing for a blank id, and with a message for one that does not exist
        Protected Shared Function FnCustomer(ByVal m As OMMessage, ByVal strCusID As String) As DataRow
            If Trim(strCusID) = "" Then Return Nothing
            Dim dt As DataTable = DbRows("SELECT * FROM cus_tcusmst WHERE cusid = @p0", Trim(strCusID))
            If dt.Rows.Count = 0 Then
                m.AddMsg("Validations", "Customer " & Trim(strCusID) & " does not exist")
                Return Nothing
            End If
            Return dt.Rows(0)
        End Function

        ' The script that opens the address window on the page's hidden read-only flag and address fields
        Protected Shared Function FnAddressWindow(ByVal strReadOnlyId As String, ByVal strAddressId As String) As String
            Return "<script type='text/javascript'>var argobject=new Object(); argobject.strtag=document.getElementById('" & strReadOnlyId & "').value; argobject.str=document.getElementById('" & strAddressId & "').value; var objAdd=window.showModalDialog('/Includes/UL_Address.aspx',argobject,'dialogHeight: 270px; dialogWidth: 600px;'); if (objAdd) document.getElementById('" & strAddressId & "').value=objAdd.str;</script>"
        End Function

        Protected Shared Function FnCusAddress(ByVal strCusID As String) As String
            If strCusID = "" Then Return ""
            Dim dt As DataTable = DbRows("SELECT address FROM sam_tadddetl WHERE cusid = @p0 AND coalesce(acctid, '') = ''", strCusID)
            Return If(dt.Rows.Count = 0, "", dt.Rows(0)(0) & "")
        End Function

        Private Shared Function FnAcctAddress(ByVal m As OMMessage) As String
            Dim dt As DataTable = DbRows("SELECT address FROM sam_tadddetl WHERE brid = @p0 AND prdid = @p1 AND acctid = @p2", Trim(m.Fld("LON_tInstEnt", "BrID")), Trim(m.Fld("LON_tInstEnt", "PrdID")), Trim(m.Fld("LON_tInstEnt", "AcctID")))
            Return If(dt.Rows.Count = 0, "", dt.Rows(0)(0) & "")
        End Function

        Private Shared Function FnYes(ByVal strValue As String) As Boolean
            Return Array.IndexOf(New String() {"Y", "YES", "1", "TRUE", "ON"}, UCase(Trim(strValue))) >= 0
        End Function
#End Region

#Region "Interest"
        ' The product's interest parameters into TBLCONTROL.IntParam
        Protected Sub UIEvent_BTNInterestParameter(ByVal m As OMMessage)
            Dim prd As DataRow = FnProduct(m)
            If prd Is Nothing Then Exit Sub
            Dim dsParam As New DataSet("DETAIL")
            dsParam.Tables.Add(prd.Table.Copy())
            dsParam.Tables(0).TableName = "IntParam"
            m.SetFld("TBLCONTROL", "IntParam", dsParam.GetXml())
            m.SetFld("TBLCONTROL", "InterestParameter", prd("inttype") & "")
            m.SetEnt("evOMSplValue", "<script type='text/javascript'>alert('Product " & prd("prdid") & ": " & prd("inttype") & " interest, applied " & prd("intfreq") & ", rate " & prd("roi") & " % p.a., penal " & prd("penalrate") & " % p.a.');</script>")
        End Sub

        ' The rate of interest into TBLCONTROL.ROI
        Protected Sub UIEvent_BTNInterestRate(ByVal m As OMMessage)
            Dim dblRate As Double = FnRate(m)
            If dblRate < 0 Then Exit Sub
            m.SetFld("TBLCONTROL", "ROI", Format(dblRate, "0.00"))
            m.SetFld("TBLCONTROL", "InterestRate", Format(dblRate, "0.00"))
            m.SetEnt("evOMSplValue", "<script type='text/javascript'>alert('Rate of interest: " & Format(dblRate, "0.00") & " % p.a.');</script>")
        End Sub

        ' The product's rate moved by the variance (IntVariance "+" or "-", IntVarRate); -1 with a message when there is no product
        Private Shared Function FnRate(ByVal m As OMMessage) As Double
            Dim prd As DataRow = FnProduct(m)
            If prd Is Nothing Then Return -1
            Dim dblRate As Double = Val(prd("roi") & "")
            Select Case Trim(FnAcct(m, "IntVariance"))
                Case "+" : dblRate += Val(FnAcct(m, "IntVarRate"))
                Case "-" : dblRate -= Val(FnAcct(m, "IntVarRate"))
            End Select
            Return dblRate
        End Function

        Private Shared Function FnProduct(ByVal m As OMMessage) As DataRow
            Dim strPrdID As String = Trim(m.Fld("LON_tInstEnt", "PrdID"))
            If strPrdID = "" Then
                m.AddMsg("Validations", "Enter the product ID")
                Return Nothing
            End If
            Dim dt As DataTable = DbRows("SELECT * FROM lon_tprdmst WHERE prdid = @p0", strPrdID)
            If dt.Rows.Count = 0 Then
                m.AddMsg("Validations", "Product " & strPrdID & " does not exist")
                Return Nothing
            End If
            Return dt.Rows(0)
        End Function
#End Region

#Region "Repayment"
        ' EMI = P * r * (1 + r)^n / ((1 + r)^n - 1), r the monthly rate, n the months after the moratorium
        Protected Sub UIEvent_BTNRepaymentCalc(ByVal m As OMMessage)
            Dim dblAmt, dblRate, dblEMI As Double, intMonths As Integer
            If Not FnRepayTerms(m, dblAmt, dblRate, intMonths, dblEMI) Then Exit Sub
            Dim dblFirst As Double = dblEMI
            Dim dtOpen, dtRepaySt As Date
            If FnDate(FnAcct(m, "OpeningDt"), dtOpen) Then
                m.SetFld("LON_tInstEnt", "ExpiryDt", Format(dtOpen.AddMonths(Val(FnAcct(m, "TenureMonths"))).AddDays(Val(FnAcct(m, "TenureDays"))), Global_asax.DateFormat))
                ' The days beyond a month before the first repayment carry interest of their own
                If FnDate(FnAcct(m, "RepayStDt"), dtRepaySt) AndAlso dtRepaySt > dtOpen.AddMonths(1) Then
                    dblFirst += Math.Round(dblAmt * dblRate * 12 / 365 * (dtRepaySt - dtOpen.AddMonths(1)).Days, 2)
                End If
            End If
            m.SetFld("TBLCONTROL", "InstallmentAmount", Format(dblEMI - Math.Round(dblAmt * dblRate, 2), "0.00"))
            m.SetFld("TBLCONTROL", "FirstMonInst", Format(dblFirst, "0.00"))
            m.SetFld("TBLCONTROL", "RestMonthInst", Format(dblEMI, "0.00"))
            m.SetFld("TBLCONTROL", "RepaymentCalc", Format(dblEMI, "0.00"))
            m.SetEnt("evOMSplValue", "<script type='text/javascript'>alert('Instalment: " & Format(dblEMI, "0.00") & " a month for " & intMonths & " months');</script>")
        End Sub

        ' The schedule, one row a month: due date, opening balance, principal, interest, instalment, closing balance
        Protected Sub UIEvent_BTNRepaymentSch(ByVal m As OMMessage)
            Dim dblAmt, dblRate, dblEMI As Double, intMonths As Integer
            If Not FnRepayTerms(m, dblAmt, dblRate, intMonths, dblEMI) Then Exit Sub
            Dim dtDue As Date
            If Not FnDate(FnAcct(m, "RepayStDt"), dtDue) Then
                If FnDate(FnAcct(m, "OpeningDt"), dtDue) Then dtDue = dtDue.AddMonths(1 + Val(FnAcct(m, "MoratoriumMonth"))) Else dtDue = Now.Date.AddMonths(1)
            End If
            Dim dt As New DataTable("Schedule")
            For Each strCol As String In New String() {"InstNo", "DueDate", "OpeningBal", "Principal", "Interest", "Instalment", "ClosingBal"}
                dt.Columns.Add(strCol)
            Next
            Dim dblBal As Double = dblAmt
            Dim strHtml As String = "<table border=1><tr><th>No</th><th>Due date</th><th>Opening</th><th>Principal</th><th>Interest</th><th>Instalment</th><th>Closing</th></tr>"
            For i As Integer = 1 To intMonths
                Dim dblInt As Double = Math.Round(dblBal * dblRate, 2)
                Dim dblInst As Double = If(i = intMonths, dblBal + dblInt, dblEMI)
                Dim row() As Object = {i, Format(dtDue.AddMonths(i - 1), Global_asax.DateFormat), Format(dblBal, "0.00"), Format(dblInst - dblInt, "0.00"), Format(dblInt, "0.00"), Format(dblInst, "0.00"), Format(dblBal - (dblInst - dblInt), "0.00")}
                dt.Rows.Add(row)
                strHtml &= "<tr><td>" & String.Join("</td><td>", row) & "</td></tr>"
                dblBal -= dblInst - dblInt
            Next
            Dim dsSch As New DataSet("DETAIL")
            dsSch.Tables.Add(dt)
            m.SetFld("TBLCONTROL", "HdnRepaySch", dsSch.GetXml())
            m.SetFld("TBLCONTROL", "RepaymentSch", intMonths & "")
            m.SetEnt("evOMSplValue", "<script type='text/javascript'>var w=window.open('','RepaySch'); w.document.write('" & strHtml & "</table>'); w.document.close();</script>")
        End Sub

        ' The amount (loan amount, else the sanction), the monthly rate (TBLCONTROL.ROI, else the product's), the months to repay and the EMI; False with a message when one is missing
        Private Shared Function FnRepayTerms(ByVal m As OMMessage, ByRef dblAmt As Double, ByRef dblRate As Double, ByRef intMonths As Integer, ByRef dblEMI As Double) As Boolean
            dblAmt = Val(FnAcct(m, "LnAmt"))
            If dblAmt <= 0 Then dblAmt = Val(FnAcct(m, "SanctionAmt"))
            dblRate = If(m.Fld("TBLCONTROL", "ROI") = "", FnRate(m), Val(m.Fld("TBLCONTROL", "ROI"))) / 1200
            If dblRate < 0 Then Return False
            intMonths = Val(FnAcct(m, "TenureMonths")) - Val(FnAcct(m, "MoratoriumMonth"))
            If dblAmt <= 0 OrElse intMonths <= 0 OrElse dblRate <= 0 Then
                m.AddMsg("Validations", "Enter the loan amount, the tenure in months and the rate of interest")
                Return False
            End If
            dblEMI = Math.Round(dblAmt * dblRate * (1 + dblRate) ^ intMonths / ((1 + dblRate) ^ intMonths - 1), 2)
            Return True
        End Function

        ' A loan figure of the message; a screen whose dataset carries only the account's key (SARFAESI, suits filed, mortgage) has the account's stored one
        Private Shared Function FnAcct(ByVal m As OMMessage, ByVal strField As String) As String
            If Not m.Ds.Tables.Contains("LON_tInstEnt") OrElse m.Ds.Tables("LON_tInstEnt").Columns.Contains(strField) Then Return m.Fld("LON_tInstEnt", strField)
            Dim dt As DataTable = DbRows("SELECT * FROM lon_tinstent WHERE brid = @p0 AND prdid = @p1 AND acctid = @p2", Trim(m.Fld("LON_tInstEnt", "BrID")), Trim(m.Fld("LON_tInstEnt", "PrdID")), Trim(m.Fld("LON_tInstEnt", "AcctID")))
            Return If(dt.Rows.Count = 0, "", dt.Rows(0)(strField.ToLower()) & "")
        End Function

        Private Shared Function FnDate(ByVal strDate As String, ByRef dtValue As Date) As Boolean
            Return Date.TryParseExact(Trim(strDate), Global_asax.DateFormat, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dtValue)
        End Function
#End Region

    End Class

End Namespace
