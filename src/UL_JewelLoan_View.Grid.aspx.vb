' Sets up the jewel loan detail grid's column layout, hidden columns and totals for the option
' picked in CBOJLOptionChg, then points the grid at the JLDetlGrid data source.
Option Explicit On
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Microsoft.VisualBasic
Imports System.Web
Imports System.Web.Security
Imports System.Data.SqlClient

Partial Class UL_JewelLoan_View
    Inherits System.Web.UI.Page

    Private Sub FnGridEnable()
        Try
            ' The "Indi" branch and the final Else branch set the same layout, so every value
            ' other than "Cons" gets the full weight-and-value view.
            If CBOJLOptionChg.SelectedValue = "Indi" Then
                GRDJLDetlGrid.HiddenColumns = "HDNColl_ID,HDNSeqNo"
                GRDJLDetlGrid.TotalColumns = "HDNNoOfItems,HDNGrWt,HDNIgnoreWt,HDNNetWt,HDNJLValue,HDNEligibleAmt"
                ' Each column entry gives heading, width, alignment and field name, separated by
                ' colons.
                GRDJLDetlGrid.Columns = "Jewel Type:100px:Left:JewelType,Particular of Jewels:300px:Left:PartiOfJewels,No. Of Items:100px:Left:NoOfItems,Gross Wt:100px:Right:GrWt,Ignore Wt:100px:Right:IgnoreWt,Net Wt:100px:Right:NetWt,Jewel Value:100px:Right:JLValue,Eligible Amount:100px:Right:EligibleAmt"
            ElseIf CBOJLOptionChg.SelectedValue = "Cons" Then
                ' For "Cons", the weight, value and eligible-amount fields become hidden columns
                ' and only the item count is totalled.
                GRDJLDetlGrid.HiddenColumns = "HDNColl_ID,HDNSeqNo,HDNGrWt,HDNIgnoreWt,HDNNetWt,HDNJLValue,HDNEligibleAmt"
                GRDJLDetlGrid.TotalColumns = "HDNNoOfItems"
                GRDJLDetlGrid.Columns = "Jewel Type:300px:Left:JewelType,Particular of Jewels:400px:Left:PartiOfJewels,No. Of Items:300px:Left:NoOfItems"
            Else
                GRDJLDetlGrid.HiddenColumns = "HDNColl_ID,HDNSeqNo"
                GRDJLDetlGrid.TotalColumns = "HDNNoOfItems,HDNGrWt,HDNIgnoreWt,HDNNetWt,HDNJLValue,HDNEligibleAmt"
                GRDJLDetlGrid.Columns = "Jewel Type:100px:Left:JewelType,Particular of Jewels:300px:Left:PartiOfJewels,No. Of Items:100px:Left:NoOfItems,Gross Wt:100px:Right:GrWt,Ignore Wt:100px:Right:IgnoreWt,Net Wt:100px:Right:NetWt,Jewel Value:100px:Right:JLValue,Eligible Amount:100px:Right:EligibleAmt"
            End If
            GRDJLDetlGrid.DataSrc = "#JLDetlGrid"
        Catch ex As Exception
            ' A bare Throw rethrows the exception with its original stack trace.
            Throw
        End Try
    End Sub
End Class
