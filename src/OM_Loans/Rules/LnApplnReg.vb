Namespace OM_Loans

    ''' <summary>
    ''' The rules of the loan application register (UL_LnApplnReg_Add): the applicant's and the
    ''' joint applicant's lookups in the customer master (cus_tcusmst); the applicant's address
    ''' comes from the customer's row of sam_taddetl.
    ''' </summary>
    Partial Public Class OM_LnApplnReg

        ' The applicant: member number, title, initial and last name, and the address
        Private Shadows Sub UIEvent_TXTCusID(ByVal m As OMMessage)
            Dim cus As DataRow = FnCustomer(m, m.Fld("LON_tLnApplnReg", "CusID"))
            If cus Is Nothing Then Exit Sub
            m.SetFld("LON_tLnApplnReg", "MemNo", cus("memid"))
            m.SetFld("LON_tLnApplnReg", "Title", cus("title"))
            m.SetFld("LON_tLnApplnReg", "Initial", cus("initial"))
            m.SetFld("LON_tLnApplnReg", "MemLName", cus("memlname"))
            Dim dt As DataTable = DbRows("SELECT address FROM sam_taddetl WHERE cusid = @p0 AND coalesce(acctid, '') = ''", cus("cusid"))
            If dt.Rows.Count > 0 Then
                m.SetFld("TBLCONTROL", "Address", dt.Rows(0)(0))
                m.SetFld("SAM_tAddDetl", "ADDRESS", dt.Rows(0)(0))
            End If
        End Sub

        ' The joint applicant of the grid's entry row: member number and names
        Private Sub UIEvent_TXTJointID(ByVal m As OMMessage)
            Dim cus As DataRow = FnCustomer(m, m.Fld("LON_tLnApplnRegDetl", "JointID"))
            If cus Is Nothing Then Exit Sub
            If Trim(cus("cusid") & "") = Trim(m.Fld("LON_tLnApplnReg", "CusID")) Then
                m.AddMsg("Validations", "The joint applicant is the applicant")
                Exit Sub
            End If
            m.SetFld("LON_tLnApplnRegDetl", "MemberNo", cus("memid"))
            m.SetFld("LON_tLnApplnRegDetl", "AppFName", cus("memfname"))
            m.SetFld("LON_tLnApplnRegDetl", "AppLName", cus("memlname"))
        End Sub

        ' The customer's row; Nothing for a blank id, and with a message for one that does not exist
        Private Shared Function FnCustomer(ByVal m As OMMessage, ByVal strCusID As String) As DataRow
            If Trim(strCusID) = "" Then Return Nothing
            Dim dt As DataTable = DbRows("SELECT * FROM cus_tcusmst WHERE cusid = @p0", Trim(strCusID))
            If dt.Rows.Count = 0 Then
                m.AddMsg("Validations", "Customer " & Trim(strCusID) & " does not exist")
                Return Nothing
            End If
            Return dt.Rows(0)
        End Function
    End Class

End Namespace
