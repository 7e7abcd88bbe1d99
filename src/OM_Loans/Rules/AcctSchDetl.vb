Namespace OM_Loans

    ''' <summary>
    ''' The rules of the loan schedule revision (UL_AcctSchDetl_Add): the revised rate, the revised
    ''' instalment or tenure and the revised schedule of an account opened on the loan-account screens.
    ''' The page sends LON_tAcctSchDetl (RevIntVariance "+" / "-", RevIntVarRate, RevDate, ConPrepay),
    ''' LON_tInstEnt and LON_tAcctBaln as fetched for the account, and TBLCONTROL (CurROI, ProROI,
    ''' CurrEMI, CurTenure, ReOptn "E" revise the instalment / "T" revise the tenure, TenureOptn
    ''' "+" / "-" with ExtendedMonths, AdvColln).
    ''' </summary>
    Partial Public Class OM_AcctSchDetl

        ' The revised rate: the current rate moved by RevIntVariance and RevIntVarRate
        Private Sub UIEvent_BTNRateofInterest(ByVal m As OMMessage)
            Dim dblCur As Double = FnCurROI(m)
            If dblCur < 0 Then Exit Sub
            Dim dblRev As Double = dblCur + FnSign(m.Fld("LON_tAcctSchDetl", "RevIntVariance")) * Val(m.Fld("LON_tAcctSchDetl", "RevIntVarRate"))
            If dblRev <= 0 Then
                m.AddMsg("Validations", "The revised rate of interest must be above 0")
                Exit Sub
            End If
            m.SetFld("TBLCONTROL", "CurROI", Format(dblCur, "0.00"))
            m.SetFld("TBLCONTROL", "ProROI", Format(dblRev, "0.00"))
            m.SetFld("TBLCONTROL", "ROI", Format(dblRev, "0.00"))
        End Sub

        Private Sub UIEvent_TTNRevIntVarRate(ByVal m As OMMessage)
            UIEvent_BTNRateofInterest(m)
        End Sub

        ' The principal to revise: the outstanding balance, less the advance collected when the prepayment is considered
        Private Sub UIEvent_CBOConPrepay(ByVal m As OMMessage)
            Dim dblBal As Double = FnBalance(m)
            If m.Fld("LON_tAcctSchDetl", "ConPrepay") = "Y" Then dblBal -= Val(m.Fld("TBLCONTROL", "AdvColln"))
            m.SetFld("LON_tAcctSchDetl", "RevLnAmt", Format(dblBal, "0.00"))
        End Sub

        ' The revised instalment (ReOptn "E") over the revised tenure, or the revised tenure (ReOptn "T") that the current instalment repays
        Private Sub UIEvent_BTNRepayCalc(ByVal m As OMMessage)
            Dim dblAmt, dblRate, dblEMI As Double, intMonths As Integer
            If Not FnRevTerms(m, dblAmt, dblRate, intMonths, dblEMI) Then Exit Sub
            Dim dtRev As Date = FnRevDate(m)
            m.SetFld("TBLCONTROL", "RevEMi", Format(dblEMI, "0.00"))
            m.SetFld("TBLCONTROL", "RevTenure", intMonths & "")
            m.SetFld("TBLCONTROL", "TmpRevMon", intMonths & "")
            m.SetFld("TBLCONTROL", "EFI", Format(dblEMI, "0.00"))
            m.SetFld("TBLCONTROL", "PrinRepayamt", Format(dblEMI - Math.Round(dblAmt * dblRate, 2), "0.00"))
            m.SetFld("TBLCONTROL", "FirstmonInstAmt", Format(dblEMI, "0.00"))
            m.SetFld("TBLCONTROL", "RestMonInstAmt", Format(dblEMI, "0.00"))
            m.SetFld("LON_tAcctSchDetl", "RevLnAmt", Format(dblAmt, "0.00"))
            m.SetFld("LON_tAcctSchDetl", "EMINew", Format(dblEMI, "0.00"))
            m.SetFld("LON_tAcctSchDetl", "RevMonths", intMonths & "")
            m.SetFld("LON_tAcctSchDetl", "RevDate", Format(dtRev, Global_asax.DateFormat))
            m.SetFld("LON_tAcctSchDetl", "RevExpDate", Format(dtRev.AddMonths(intMonths), Global_asax.DateFormat))
        End Sub

        ' The revised schedule, one row a month from the revision date
        Private Sub UIEvent_BTNRepSch(ByVal m As OMMessage)
            Dim dblAmt, dblRate, dblEMI As Double, intMonths As Integer
            If Not FnRevTerms(m, dblAmt, dblRate, intMonths, dblEMI) Then Exit Sub
            Dim dtRev As Date = FnRevDate(m)
            Dim dt As New DataTable("Schedule")
            For Each strCol As String In New String() {"InstNo", "DueDate", "Principal", "Interest", "Instalment", "Balance"}
                dt.Columns.Add(strCol)
            Next
            Dim dblBal As Double = dblAmt
            For i As Integer = 1 To intMonths
                Dim dblInt As Double = Math.Round(dblBal * dblRate, 2)
                Dim dblInst As Double = If(i = intMonths, dblBal + dblInt, Math.Min(dblEMI, dblBal + dblInt))
                dblBal = Math.Round(dblBal - (dblInst - dblInt), 2)
                dt.Rows.Add(i, Format(dtRev.AddMonths(i), Global_asax.DateFormat), Format(dblInst - dblInt, "0.00"), Format(dblInt, "0.00"), Format(dblInst, "0.00"), Format(dblBal, "0.00"))
            Next
            Dim dsSch As New DataSet("DETAIL")
            dsSch.Tables.Add(dt)
            m.SetFld("TBLCONTROL", "RepaySch", dsSch.GetXml())
            m.SetFld("TBLCONTROL", "RepSch", intMonths & "")
        End Sub

        ' The current rate: TBLCONTROL.CurROI, else the product's rate moved by the account's IntVariance and IntVarRate; -1 with a message when there is no product
        Private Shared Function FnCurROI(ByVal m As OMMessage) As Double
            If Val(m.Fld("TBLCONTROL", "CurROI")) > 0 Then Return Val(m.Fld("TBLCONTROL", "CurROI"))
            Dim dt As DataTable = DbRows("SELECT roi FROM lon_tprdmst WHERE prdid = @p0", Trim(m.Fld("LON_tAcctSchDetl", "PrdID")))
            If dt.Rows.Count = 0 Then
                m.AddMsg("Validations", "Product " & m.Fld("LON_tAcctSchDetl", "PrdID") & " does not exist")
                Return -1
            End If
            Return Val(dt.Rows(0)(0) & "") + FnSign(m.Fld("LON_tInstEnt", "IntVariance")) * Val(m.Fld("LON_tInstEnt", "IntVarRate"))
        End Function

        Private Shared Function FnSign(ByVal strVariance As String) As Integer
            Return If(Trim(strVariance) = "+", 1, If(Trim(strVariance) = "-", -1, 0))
        End Function

        ' The account's outstanding balance, else its loan amount
        Private Shared Function FnBalance(ByVal m As OMMessage) As Double
            Return If(Val(m.Fld("LON_tAcctBaln", "TotOS")) > 0, Val(m.Fld("LON_tAcctBaln", "TotOS")), Val(m.Fld("LON_tInstEnt", "LnAmt")))
        End Function

        Private Shared Function FnRevDate(ByVal m As OMMessage) As Date
            Dim dtRev As Date
            For Each strDate As String In New String() {m.Fld("LON_tAcctSchDetl", "RevDate"), m.Fld("TBLCONTROL", "BusnsDate")}
                If Date.TryParseExact(Trim(strDate), Global_asax.DateFormat, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dtRev) Then Return dtRev
            Next
            Return Now.Date
        End Function

        ' The principal (RevLnAmt, else the balance), the monthly revised rate, the months and the instalment; False with a message when one is missing
        Private Shared Function FnRevTerms(ByVal m As OMMessage, ByRef dblAmt As Double, ByRef dblRate As Double, ByRef intMonths As Integer, ByRef dblEMI As Double) As Boolean
            dblAmt = If(Val(m.Fld("LON_tAcctSchDetl", "RevLnAmt")) > 0, Val(m.Fld("LON_tAcctSchDetl", "RevLnAmt")), FnBalance(m))
            dblRate = Val(m.Fld("TBLCONTROL", "ProROI")) / 1200
            Dim intCur As Integer = If(Val(m.Fld("TBLCONTROL", "CurTenure")) > 0, Val(m.Fld("TBLCONTROL", "CurTenure")), Val(m.Fld("LON_tInstEnt", "TenureMonths")))
            intMonths = intCur + FnSign(m.Fld("TBLCONTROL", "TenureOptn")) * Val(m.Fld("TBLCONTROL", "ExtendedMonths"))
            If dblAmt <= 0 OrElse dblRate <= 0 OrElse intMonths <= 0 Then
                m.AddMsg("Validations", "The account's balance, the revised rate of interest and the tenure are needed")
                Return False
            End If
            m.SetFld("TBLCONTROL", "CurTenure", intCur & "")
            Select Case m.Fld("TBLCONTROL", "ReOptn")
                Case "E"
                    dblEMI = Math.Round(dblAmt * dblRate * (1 + dblRate) ^ intMonths / ((1 + dblRate) ^ intMonths - 1), 2)
                Case "T"
                    dblEMI = Val(m.Fld("TBLCONTROL", "CurrEMI"))
                    If dblEMI <= Math.Round(dblAmt * dblRate, 2) Then
                        m.AddMsg("Validations", "The current instalment does not cover the interest of a month")
                        Return False
                    End If
                    intMonths = Math.Ceiling(-Math.Log(1 - dblAmt * dblRate / dblEMI) / Math.Log(1 + dblRate) - 0.000001)
                Case Else
                    m.AddMsg("Validations", "Choose the revision option")
                    Return False
            End Select
            Return True
        End Function

    End Class

End Namespace
