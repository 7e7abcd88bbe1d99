Namespace OM_Loans

    ''' <summary>
    ''' The recovery screens: SARFAESI action (UL_LnSarfaesi_Add) and suits filed (UL_LnSuitfiles_Add).
    ''' Their customer, address, interest and repayment events are the loan-account events of
    ''' LoanRules.vb, on the customer their pages hand on as CusID_FK. A SARFAESI record is kept for a loan account that the loan-account screens have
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

        Public Shadows Function FnCallFrmUIEvent(ByVal strXml As String, ByVal strCtlName As String, ByVal strEventName As String, Optional ByVal blnAllowOverride As Boolean = False) As String()
            Return MyBase.FnCallFrmUIEvent(FnCusIDFromFK(strXml), strCtlName, strEventName, blnAllowOverride)
        End Function

    End Class

    Partial Public Class OM_LoanSuit

        Public Shadows Function FnCallFrmUIEvent(ByVal strXml As String, ByVal strCtlName As String, ByVal strEventName As String, Optional ByVal blnAllowOverride As Boolean = False) As String()
            Return MyBase.FnCallFrmUIEvent(FnCusIDFromFK(strXml), strCtlName, strEventName, blnAllowOverride)
        End Function

    End Class

    ''' <summary>
    ''' SARFAESI, suits filed and mortgage keep no customer of their own: their pages hand the typed
    ''' customer on as LON_tInstEnt.CusID_FK, which the customer, address and account-level address
    ''' events of LoanRules.vb read as LON_tInstEnt.CusID (and make the name DCusID of the names).
    ''' </summary>
    Friend Module AcctKeyCustomer
        Friend Function FnCusIDFromFK(ByVal strXml As String) As String
            Dim m As New OMMessage(strXml)
            If Not m.Ds.Tables.Contains("LON_tInstEnt") Then Return strXml
            For Each strCol As String In New String() {"CusID", "MemFName", "MemMName", "MemLName"}
                If Not m.Ds.Tables("LON_tInstEnt").Columns.Contains(strCol) Then m.Ds.Tables("LON_tInstEnt").Columns.Add(strCol)
            Next
            m.SetFld("LON_tInstEnt", "CusID", m.Fld("LON_tInstEnt", "CusID_FK"))
            Return m.FnReply()
        End Function
    End Module

End Namespace
