Imports System.Xml

Namespace OM_Loans

    ''' <summary>
    ''' The events of the jewel-loan screen (UL_JewelLoan_Add) and of the loan on a cash certificate
    ''' (UL_LoanOnCashCertificate_Add); the events they share with the other loan screens are in
    ''' LoanRules.vb.
    ''' Jewels: each row of the jewel grid (TBLCONTROL.JLDetlGrid_GrdXml) has NoOfItems, GrWt and
    ''' IgnoreWt; its NetWt is GrWt - IgnoreWt, its JLValue NetWt at the market rate per gram
    ''' (LON_tJLRate.JLMrktRate) and its EligibleAmt the value less IgnorePer per cent. With the
    ''' weighing option "Cons" the jewels are weighed together: the totals of the weights are typed
    ''' in and the value follows from them. The rate, the percentage and the appraiser's fee of a
    ''' product and option are rows of lon_tjlprdrate (db/screens_07.sql).
    ''' Liens: a deposit (dep_tdepacctmst) earns DepInterestRate per cent a year from DepDt; the
    ''' loan may reach its amount with the interest accrued up to the business date (TBLCONTROL's,
    ''' else the session's evBusnsDt), and the
    ''' loan's TotEligibleAmt is that of all the deposits of the lien grid (LODGrid).
    ''' </summary>
    Partial Public Class OM_AcctCreation

#Region "Jewels"
        ' The weighing option: its market rate, ignore percentage and appraiser's fee, then the jewels valued at them
        Protected Sub UIEvent_CBOJLOptionChg(ByVal m As OMMessage)
            Dim strOption As String = Trim(m.Fld("LON_tInstEnt", "JLOptionChg"))
            If strOption = "" Then Exit Sub
            Dim dt As DataTable = DbRows("SELECT jlmrktrate, ignoreper, appraiserfee FROM lon_tjlprdrate WHERE prdid = @p0 AND jloptionchg = @p1", Trim(m.Fld("LON_tInstEnt", "PrdID")), strOption)
            If dt.Rows.Count = 0 Then
                m.AddMsg("Validations", "No jewel rate for the product " & m.Fld("LON_tInstEnt", "PrdID") & " and the option " & strOption)
                Exit Sub
            End If
            m.SetFld("LON_tJLRate", "JLMrktRate", dt.Rows(0)("jlmrktrate") & "")
            m.SetFld("LON_tJLRate", "IgnorePer", dt.Rows(0)("ignoreper") & "")
            m.SetFld("TBLCONTROL", "AppraiserFee", Format(Val(dt.Rows(0)("appraiserfee") & ""), "0.00"))
            FnJewelTotals(m)
        End Sub

        ' The sanction may not pass what the jewels allow
        Protected Sub UIEvent_TTCSanctionAmt(ByVal m As OMMessage)
            Dim dblEligible As Double = FnJewelTotals(m)
            Dim dblSanction As Double = Val(m.Fld("LON_tInstEnt", "SanctionAmt"))
            If dblSanction > dblEligible Then
                m.AddMsg("Validations", "The sanction amount " & Format(dblSanction, "0.00") & " is more than the eligible amount " & Format(dblEligible, "0.00") & " of the jewels")
            End If
        End Sub

        ' Values each jewel of the grid and puts the sums into the totals; returns the total eligible amount
        Private Function FnJewelTotals(ByVal m As OMMessage) As Double
            Dim dblRate As Double = Val(m.Fld("LON_tJLRate", "JLMrktRate"))
            Dim dblKeep As Double = (100 - Val(m.Fld("LON_tJLRate", "IgnorePer"))) / 100
            Dim dblItems, dblGrWt, dblIgnoreWt As Double
            Dim strGrid As String = m.Fld("TBLCONTROL", "JLDetlGrid_GrdXml")
            If strGrid <> "" Then
                Dim xDoc As New XmlDocument
                xDoc.LoadXml(strGrid)
                For Each xRow As XmlNode In xDoc.DocumentElement.SelectNodes("*")
                    Dim dblNetWt As Double = FnCell(xRow, "GrWt") - FnCell(xRow, "IgnoreWt")
                    FnSetCell(xRow, "NetWt", Format(dblNetWt, "0.000"))
                    FnSetCell(xRow, "JLValue", Format(dblNetWt * dblRate, "0.00"))
                    FnSetCell(xRow, "EligibleAmt", Format(dblNetWt * dblRate * dblKeep, "0.00"))
                    dblItems += FnCell(xRow, "NoOfItems")
                    dblGrWt += FnCell(xRow, "GrWt")
                    dblIgnoreWt += FnCell(xRow, "IgnoreWt")
                Next
                m.SetFld("TBLCONTROL", "JLDetlGrid_GrdXml", xDoc.OuterXml)
                m.SetFld("TBLCONTROL", "JLDetlGrid_GridRecCnt", xDoc.DocumentElement.SelectNodes("*").Count)
            End If
            If Trim(m.Fld("LON_tInstEnt", "JLOptionChg")) = "Cons" Then
                dblGrWt = Val(m.Fld("LON_tInstEnt", "TotGrWt"))
                dblIgnoreWt = Val(m.Fld("LON_tInstEnt", "TotIgnoreWt"))
            End If
            Dim dblTotNetWt As Double = dblGrWt - dblIgnoreWt
            Dim dblEligible As Double = Math.Round(dblTotNetWt * dblRate * dblKeep, 2)
            m.SetFld("LON_tInstEnt", "TotNoOfJLItems", dblItems & "")
            m.SetFld("LON_tInstEnt", "TotGrWt", dblGrWt)
            m.SetFld("LON_tInstEnt", "TotIgnoreWt", dblIgnoreWt)
            m.SetFld("LON_tInstEnt", "TotNetWt", Format(dblTotNetWt, "0.000"))
            m.SetFld("LON_tInstEnt", "TotJLValue", Format(dblTotNetWt * dblRate, "0.00"))
            m.SetFld("LON_tInstEnt", "TotEligibleAmt", Format(dblEligible, "0.00"))
            Return dblEligible
        End Function

        Private Shared Function FnText(ByVal xRow As XmlNode, ByVal strField As String) As String
            Dim xCell As XmlNode = xRow.SelectSingleNode(strField)
            Return Trim(If(xCell Is Nothing, "", xCell.InnerText))
        End Function

        Private Shared Function FnCell(ByVal xRow As XmlNode, ByVal strField As String) As Double
            Return Val(FnText(xRow, strField))
        End Function

        Private Shared Sub FnSetCell(ByVal xRow As XmlNode, ByVal strField As String, ByVal strValue As String)
            Dim xCell As XmlNode = xRow.SelectSingleNode(strField)
            If xCell Is Nothing Then xCell = xRow.AppendChild(xRow.OwnerDocument.CreateElement(strField))
            xCell.InnerText = strValue
        End Sub
#End Region

#Region "Liens"
        ' The deposit to put a lien on: its holder, amount, dates, rate, the interest accrued and the amount it allows
        Protected Sub UIEvent_TXTAcctID_SAM_tLienRefDet(ByVal m As OMMessage)
            Dim strAcctID As String = Trim(m.Fld("SAM_tLienRefDet", "AcctID_SAM_tLienRefDet"))
            If strAcctID = "" Then Exit Sub
            Dim dt As DataTable = DbRows("SELECT * FROM dep_tdepacctmst WHERE brid = @p0 AND prdid = @p1 AND acctid = @p2", Trim(m.Fld("SAM_tLienRefDet", "BrID_SAM_tLienRefDet")), Trim(m.Fld("SAM_tLienRefDet", "PrdID_SAM_tLienRefDet")), strAcctID)
            If dt.Rows.Count = 0 Then
                m.AddMsg("Validations", "Deposit account " & m.Fld("SAM_tLienRefDet", "BrID_SAM_tLienRefDet") & "/" & m.Fld("SAM_tLienRefDet", "PrdID_SAM_tLienRefDet") & "/" & strAcctID & " does not exist")
                Exit Sub
            End If
            Dim dep As DataRow = dt.Rows(0)
            Dim dblAmt As Double = Val(dep("depamt") & "")
            Dim dtFrom, dtTo As Date
            Dim dblInt As Double = 0
            If FnParseDate(dep("depdt") & "", dtFrom) AndAlso FnParseDate(If(m.Fld("TBLCONTROL", "BusnsDate") = "", m.Ent("evBusnsDt"), m.Fld("TBLCONTROL", "BusnsDate")), dtTo) AndAlso dtTo > dtFrom Then
                dblInt = Math.Round(dblAmt * Val(dep("depinterestrate") & "") / 100 * (dtTo - dtFrom).Days / 365, 2)
            End If
            For Each strCol As String In New String() {"ApplntLName", "DepAmt", "DepDt", "MatDt", "AccType"}
                m.SetFld("DEP_tDepAcctMst", strCol, dep(strCol.ToLower()) & "")
            Next
            m.SetFld("TBLCONTROL", "DepInterestRate", dep("depinterestrate") & "")
            m.SetFld("SAM_tLienRefDet", "DepAccruInt", Format(dblInt, "0.00"))
            m.SetFld("SAM_tLienRefDet", "EligibleAmt", Format(dblAmt + dblInt, "0.00"))
            ' The loan's total: the deposits of the lien grid, this one in place of its own row
            Dim dblTotal As Double = dblAmt + dblInt
            If m.Fld("TBLCONTROL", "LODGrid_GrdXml") <> "" Then
                Dim xDoc As New XmlDocument
                xDoc.LoadXml(m.Fld("TBLCONTROL", "LODGrid_GrdXml"))
                For Each xRow As XmlNode In xDoc.DocumentElement.SelectNodes("*")
                    If Not (FnText(xRow, "AcctID_SAM_tLienRefDet") = strAcctID AndAlso FnText(xRow, "PrdID_SAM_tLienRefDet") = Trim(m.Fld("SAM_tLienRefDet", "PrdID_SAM_tLienRefDet")) AndAlso FnText(xRow, "BrID_SAM_tLienRefDet") = Trim(m.Fld("SAM_tLienRefDet", "BrID_SAM_tLienRefDet"))) Then dblTotal += FnCell(xRow, "EligibleAmt")
                Next
            End If
            m.SetFld("LON_tInstEnt", "TotEligibleAmt", Format(dblTotal, "0.00"))
        End Sub

        Private Shared Function FnParseDate(ByVal strDate As String, ByRef dtValue As Date) As Boolean
            Return Date.TryParseExact(Trim(strDate), Global_asax.DateFormat, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dtValue)
        End Function
#End Region

    End Class

End Namespace
