Namespace OM_Loans

    ''' <summary>
    ''' The recovery screens: SARFAESI action (UL_LnSarfaesi_Add) and suits filed (UL_LnSuitfiles_Add).
    ''' Their customer, address, interest and repayment events are the loan-account events of
    ''' LoanRules.vb. A SARFAESI record is kept for a loan account that the loan-account screens have
    ''' opened: its branch, product and account name a row of lon_tinstent.
    ''' </summary>
    Partial Public Class OM_LoanSarfaesi

        ' Confirm and execute of an account that was never opened are refused; the rest goes to OMBase
        Public Shadows Function FnSetToDB(ByVal strXml As String, Optional ByVal blnAllowOverride As Boolean = False) As String()
            Dim m As New OMMessage(strXml)
            Dim strKey() As String = {Trim(m.Fld("LON_tInstEnt", "BrID")), Trim(m.Fld("LON_tInstEnt", "PrdID")), Trim(m.Fld("LON_tInstEnt", "AcctID"))}
            If (Right(Trim(m.Ent("evOprtnTag")), 1) = "C" OrElse Right(Trim(m.Ent("evOprtnTag")), 1) = "E") AndAlso Array.IndexOf(strKey, "") < 0 _
                    AndAlso DbRows("SELECT 1 FROM lon_tinstent WHERE brid = @p0 AND prdid = @p1 AND acctid = @p2", strKey).Rows.Count = 0 Then
                m.AddMsg("Validations", "Loan account " & String.Join("|", strKey) & " has not been opened")
                Return New String() {"1", m.FnReply()}
            End If
            Return MyBase.FnSetToDB(strXml, blnAllowOverride)
        End Function

    End Class

End Namespace
