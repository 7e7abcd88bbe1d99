Namespace OM_Loans

    ''' <summary>
    ''' The mortgage screen (UL_LoanMort_Add) keeps the mortgage of a loan account: the account must
    ''' be one opened on the loan-account screens (OM_AcctCreation, OM_LON_SecTDS).
    ''' </summary>
    Partial Public Class OM_LoanMort

        Public Shadows Function FnSetToDB(ByVal strXml As String, Optional ByVal blnAllowOverride As Boolean = False) As String()
            Dim m As New OMMessage(strXml)
            If "CE".Contains(Right(Trim(m.Ent("evOprtnTag")), 1)) Then
                Dim strKey As String = Trim(m.Fld("LON_tInstEnt", "BrID")) & "|" & Trim(m.Fld("LON_tInstEnt", "PrdID")) & "|" & Trim(m.Fld("LON_tInstEnt", "AcctID"))
                If DbRows("SELECT 1 FROM om_trecord WHERE keyval = @p0 AND omname IN ('OM_AcctCreation', 'OM_LON_SecTDS')", strKey).Rows.Count = 0 Then
                    m.AddMsg("Validations", "Loan account " & strKey & " is not opened")
                    Return New String() {"1", m.FnReply()}
                End If
            End If
            Return MyBase.FnSetToDB(strXml, blnAllowOverride)
        End Function

        ' The loan-account events of LoanRules.vb, on the customer the page hands on as CusID_FK
        Public Shadows Function FnCallFrmUIEvent(ByVal strXml As String, ByVal strCtlName As String, ByVal strEventName As String, Optional ByVal blnAllowOverride As Boolean = False) As String()
            Return MyBase.FnCallFrmUIEvent(FnCusIDFromFK(strXml), strCtlName, strEventName, blnAllowOverride)
        End Function

    End Class

End Namespace
