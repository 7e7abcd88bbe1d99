Namespace OM_Loans

    ''' <summary>
    ''' The rules of the account pay-out instructions (UL_AcctPayOutsDetl_Add). A pay-out type is a
    ''' row of sam_tpayouttype (db/screens_08.sql): isownbank "Y" pays into an account of this bank
    ''' (PayOutBrID, PayOutAcctID), isecs "Y" pays by ECS to another bank (DestMicrNo, DestPrdID,
    ''' DestLdgrFolioNo, DestAcctNo, DestAcctName). The grid GrdAcctPayOut holds one row a pay-out,
    ''' each with its SequenceNo and CreditPercentage.
    ''' </summary>
    Partial Public Class OM_AcctPayOuts

        Private Shared ReadOnly StrOwnBankCtls() As String = {"TXTPayOutBrID", "TXTPayOutAcctID"}
        Private Shared ReadOnly StrECSCtls() As String = {"TXTDestMicrNo", "TXTDestPrdID", "TXTDestLdgrFolioNo", "TXTDestAcctNo", "TXTDestAcctName"}

        ' The type's description and bank, and the task groups that open the fields it pays through
        Private Sub UIEvent_TXTPayOutType(ByVal m As OMMessage)
            Dim strType As String = UCase(Trim(m.Fld("SAM_tAcctPayOuts", "PayOutType")))
            m.SetFld("SAM_tAcctPayOuts", "DPayOutType", "")
            If strType = "" Then Exit Sub
            Dim dt As DataTable = DbRows("SELECT descr, isownbank, isecs FROM sam_tpayouttype WHERE payouttype = @p0", strType)
            If dt.Rows.Count = 0 Then
                m.AddMsg("Validations", "Pay-out type " & strType & " does not exist")
                Exit Sub
            End If
            m.SetFld("SAM_tAcctPayOuts", "PayOutType", strType)
            m.SetFld("SAM_tAcctPayOuts", "DPayOutType", dt.Rows(0)("descr") & "")
            m.SetFld("SAM_tAcctPayOuts", "IsOwnBank", dt.Rows(0)("isownbank") & "")
            Dim blnECS As Boolean = dt.Rows(0)("isecs") & "" = "Y"
            m.SetEnt("evTaskName", "")
            m.AddTask(IIf(blnECS, "ECS", "ECSDisable"))
            For Each strCtl As String In StrECSCtls
                m.TaskRow(strCtl, IIf(blnECS, "true", "false"), "", "", "", IIf(blnECS, "", "true"), "")
            Next
            If dt.Rows(0)("isownbank") & "" <> "Y" Then
                m.AddTask("TSK_OWNBANK_DSB")
                For Each strCtl As String In StrOwnBankCtls
                    m.TaskRow(strCtl, "false", "", "", "", "true", "")
                Next
            End If
        End Sub

        ' The grid's pay-outs: each sequence number once, the credit percentages adding up to 100
        Private Sub UIEvent_BTNGrdValdn(ByVal m As OMMessage)
            Dim strXml As String = m.Fld("TBLCONTROL", "GrdAcctPayOut_GrdXml")
            Dim xDoc As New XmlDocument
            If Trim(strXml) <> "" Then xDoc.LoadXml(strXml)
            If xDoc.DocumentElement Is Nothing OrElse xDoc.DocumentElement.SelectNodes("*").Count = 0 Then
                m.AddMsg("Validations", "Add the pay-out instructions to the grid")
                Exit Sub
            End If
            Dim lstSeq As New List(Of String)
            Dim dblTotal As Double = 0
            For Each xRow As XmlNode In xDoc.DocumentElement.SelectNodes("*")
                Dim strSeq As String = Trim(xRow.SelectSingleNode("SequenceNo")?.InnerText & "")
                If lstSeq.Contains(strSeq) Then
                    m.AddMsg("Validations", "Sequence number " & strSeq & " is repeated")
                    Exit Sub
                End If
                lstSeq.Add(strSeq)
                dblTotal += Val(xRow.SelectSingleNode("CreditPercentage")?.InnerText & "")
            Next
            If Math.Round(dblTotal, 2) <> 100 Then
                m.AddMsg("Validations", "The credit percentages add up to " & dblTotal & ", not 100")
                Exit Sub
            End If
            m.AddMsg("Process", "The pay-out instructions are valid")
        End Sub

    End Class

End Namespace
