Namespace DALCommon

    ''' <summary>
    ''' The EMI calculator's calls (UL_EMICalculator_MW_Add). It keeps no record: the toolbar's
    ''' calls answer "-1" with the message as sent. Its UI event (btnHidden) works out the
    ''' instalment and the schedule of TBLCONTROL's LoanAmount, RateofInterest (% a year), duration
    ''' (DurYr, DurMon, DurDay) and Frequency (M monthly, Q quarterly, H half-yearly, Y yearly):
    ''' EMI = P * r * (1 + r)^n / ((1 + r)^n - 1), r the rate of one period, n the periods, the first
    ''' instalment a period after the business date; the rows go to the grid ShowResult.
    ''' </summary>
    Partial Public Class ClsDAL_RepayCalc

        Public Function FnSetToDB(ByVal strXml As String, Optional ByVal blnAllowOverride As Boolean = False) As String()
            Return New String() {"-1", strXml}
        End Function

        Public Function FnFetchFrmDB(ByVal strXml As String, Optional ByVal blnAllowOverride As Boolean = False) As String()
            Return New String() {"-1", strXml}
        End Function

        Public Function FnDeleteFrmDB(ByVal strXml As String, Optional ByVal blnAllowOverride As Boolean = False) As String()
            Return New String() {"-1", strXml}
        End Function

        Public Function FnCallFrmUIEvent(ByVal strXml As String, ByVal strCtlName As String, ByVal strEventName As String, Optional ByVal blnAllowOverride As Boolean = False) As String()
            Dim m As New OM_Loans.OMMessage(strXml)
            FnCalculate(m)
            Return New String() {IIf(m.HasMsg, "1", "-1"), m.FnReply()}
        End Function

        Private Sub FnCalculate(ByVal m As OM_Loans.OMMessage)
            Dim intPeriodMonths As Integer
            Select Case UCase(Trim(m.Fld("TBLCONTROL", "Frequency")))
                Case "M" : intPeriodMonths = 1
                Case "Q" : intPeriodMonths = 3
                Case "H" : intPeriodMonths = 6
                Case "Y" : intPeriodMonths = 12
                Case Else
                    m.AddMsg("Validations", "Enter the frequency: M, Q, H or Y")
                    Exit Sub
            End Select
            Dim dblAmt As Double = Val(m.Fld("TBLCONTROL", "LoanAmount"))
            Dim dblRate As Double = Val(m.Fld("TBLCONTROL", "RateofInterest")) / 1200 * intPeriodMonths
            Dim dblMonths As Double = Val(m.Fld("TBLCONTROL", "DurYr")) * 12 + Val(m.Fld("TBLCONTROL", "DurMon")) + Val(m.Fld("TBLCONTROL", "DurDay")) / 30
            Dim intPeriods As Integer = Math.Ceiling(dblMonths / intPeriodMonths - 0.000001)
            If dblAmt <= 0 OrElse dblRate < 0 OrElse intPeriods <= 0 Then
                m.AddMsg("Validations", "Enter the loan amount, the rate of interest and the duration")
                Exit Sub
            End If
            Dim dblEMI As Double = Math.Round(If(dblRate = 0, dblAmt / intPeriods, dblAmt * dblRate * (1 + dblRate) ^ intPeriods / ((1 + dblRate) ^ intPeriods - 1)), 2)
            Dim dtStart As Date
            If Not Date.TryParseExact(m.Ent("evBusnsDt"), Global_asax.DateFormat, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dtStart) Then dtStart = Now.Date
            Dim xDoc As New XmlDocument
            xDoc.AppendChild(xDoc.CreateElement("ROWS"))
            Dim dblBal As Double = dblAmt
            For i As Integer = 1 To intPeriods
                Dim dblInt As Double = Math.Round(dblBal * dblRate, 2)
                Dim dblInst As Double = If(i = intPeriods, dblBal + dblInt, dblEMI)
                dblBal = Math.Round(dblBal - (dblInst - dblInt), 2)
                Dim xRow As XmlElement = xDoc.DocumentElement.AppendChild(xDoc.CreateElement("ROW"))
                For Each kv As String() In New String()() {New String() {"Date", Format(dtStart.AddMonths(i * intPeriodMonths), Global_asax.DateFormat)}, New String() {"EMI", Format(dblInst, "0.00")}, New String() {"PrincipalDemand", Format(dblInst - dblInt, "0.00")}, New String() {"InterestDemand", Format(dblInt, "0.00")}, New String() {"Balance", Format(dblBal, "0.00")}}
                    xRow.AppendChild(xDoc.CreateElement(kv(0))).InnerText = kv(1)
                Next
            Next
            m.SetFld("TBLCONTROL", "EMI", Format(dblEMI, "0.00"))
            m.SetFld("TBLCONTROL", "ShowResult_GrdXml", xDoc.OuterXml)
            m.SetFld("TBLCONTROL", "ShowResult_GridRecCnt", intPeriods)
        End Sub

    End Class

End Namespace
