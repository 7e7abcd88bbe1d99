Namespace OM_Loans

    ''' <summary>
    ''' The rules of the letter of credit (UL_LetterOfCredit_Add): the applicant's lookup in the
    ''' customer master (cus_tcusmst) and the two addresses of the address window, the applicant's
    ''' (TBLCONTROL.CusAddressHdn, the customer's row of sam_tadddetl unless the account keeps its
    ''' own) and the beneficiary's (TBLCONTROL.BenAddressHdn, kept as LON_tLCCreation.BenAddr).
    ''' </summary>
    Partial Public Class OM_LetterOfCredit

        ' The applicant's name and, unless the account keeps its own, the customer's address (shown only)
        Private Sub UIEvent_TXTCustomerID(ByVal m As OMMessage)
            Dim strCusID As String = Trim(m.Fld("LON_tLCCreation", "CustomerID"))
            Dim cus As DataRow = FnCustomer(m, strCusID)
            If cus Is Nothing Then Exit Sub
            m.SetFld("LON_tLCCreation", "CustName", Trim(Trim(cus("memfname") & " " & cus("memmname")) & " " & cus("memlname")))
            If m.Fld("TBLCONTROL", "AcctLevelAdd") <> "Y" Then
                m.SetFld("TBLCONTROL", "CusAddressHdn", FnCusAddress(strCusID))
                m.SetFld("TBLCONTROL", "CusAddressRdOnly", "Y")
                ' the page reads the address back from SAM_tAddDetl.ADDRESS last
                m.SetFld("SAM_tAddDetl", "ADDRESS", m.Fld("TBLCONTROL", "CusAddressHdn"))
            End If
        End Sub

        ' The applicant's address window: the account's own address editable, else the customer's shown only
        Private Shadows Sub UIEvent_BTNADDRESS(ByVal m As OMMessage)
            Dim blnAcctLevel As Boolean = m.Fld("TBLCONTROL", "AcctLevelAdd") = "Y"
            If Not blnAcctLevel AndAlso Trim(m.Fld("LON_tLCCreation", "CustomerID")) = "" Then
                m.AddMsg("Validations", "Enter the customer ID")
                Exit Sub
            End If
            If m.Fld("TBLCONTROL", "CusAddressHdn") = "" AndAlso Not blnAcctLevel Then
                m.SetFld("TBLCONTROL", "CusAddressHdn", FnCusAddress(Trim(m.Fld("LON_tLCCreation", "CustomerID"))))
            End If
            m.SetFld("TBLCONTROL", "CusAddressRdOnly", IIf(blnAcctLevel AndAlso Not FnViewOnly(m), "N", "Y"))
            m.SetFld("SAM_tAddDetl", "ADDRESS", m.Fld("TBLCONTROL", "CusAddressHdn"))
            m.SetEnt("evOMSplValue", FnAddressWindow("HDNCusAddressRdOnly", "HDNCusAddressHdn"))
        End Sub

        ' The beneficiary's address window, editable but in view, history and unauthorised
        Private Sub UIEvent_BTNBenAddr(ByVal m As OMMessage)
            m.SetFld("TBLCONTROL", "BenAddressRdOnly", IIf(FnViewOnly(m), "Y", "N"))
            m.SetEnt("evOMSplValue", FnAddressWindow("HDNBenAddressRdOnly", "HDNBenAddressHdn"))
        End Sub

        Private Shared Function FnViewOnly(ByVal m As OMMessage) As Boolean
            Return "VUH".Contains(Left(Trim(m.Ent("evOprtnTag")) & "Z", 1))
        End Function


    End Class

End Namespace
