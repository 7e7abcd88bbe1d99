Namespace OM_Loans

    ''' <summary>
    ''' The rules of the loan application register (UL_LnApplnReg_Add): the applicant's and the
    ''' joint applicant's lookups in the customer master (cus_tcusmst); the applicant's address
    ''' comes from the customer's row of sam_tadddetl.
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
            Dim strAddress As String = FnCusAddress(cus("cusid") & "")
            If strAddress <> "" Then
                m.SetFld("TBLCONTROL", "Address", strAddress)
                m.SetFld("SAM_tAddDetl", "ADDRESS", strAddress)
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

    End Class

End Namespace
