' Holds the caption table and part of the server-side control logic of the jewel loan entry page.
' FnXMLforCaption returns a fixed XML string that pairs each page control name with its display
' caption. FnExeCuteServerTasks maps a task name to a fixed sequence of FnCtlSpecTasks calls on
' the CBOSplRateID, CKLChargeId and CBOIntVariance controls. FnGridEnable reads the weighing
' option selected in CBOJLOptionChg and sets the visible, hidden and totalled columns of
' GRDJLDetlGrid to match. Both methods work on page controls, so the option list must hold its
' selection before the grid is configured.
Imports System
Imports TTUTILS.CLS_DBUTILSFXS
Imports BSJewelLoanFact
Imports BSScreenRightsFact
Imports BSCommonutilityfact
Imports BSSchemeFact
Imports System.Web.UI
Imports BSLoanFactory
Imports System.Data.SqlClient
Imports TTTYPES.CLS_DBTYPESFXS
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Services
Imports QueryUtils_Javascript
Imports BSCustomerFact
Imports QueryUtils
Imports CS_INTERNALFUNCTIONS
Imports BSNewOffermgtFact
Imports BSReportFact
Partial Class UL_JewelLoan_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Builds no data at run time: every call returns the same constant string. Its root element is
    ''' DETAIL, and each Table element pairs a PageCtlName with a PageCtlCaption. For example, the
    ''' name CusID maps to the caption "Customer/Folio NO". Several entries, such as AddressHdn or
    ''' SeqNo, use the control name itself as the caption.
    ''' </summary>
    Function FnXMLforCaption() As String
        Try

            ' To add or rename a caption, add or edit one Table block inside DETAIL, keeping the
            ' tags balanced. The grid headings set in FnGridEnable, such as "Gross Wt", are
            ' written there directly and are not read from this table.
            Return "<DETAIL>  <Table>    <PageCtlName>AccountInformation</PageCtlName>    <PageCtlCaption>AccountInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AcctCharge</PageCtlName>    <PageCtlCaption>Account Charge</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AcctID</PageCtlName>    <PageCtlCaption>Account ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AcctLevelAdd</PageCtlName>    <PageCtlCaption>Account Level Address</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Address</PageCtlName>    <PageCtlCaption>Address</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AddressHdn</PageCtlName>    <PageCtlCaption>AddressHdn</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AddressRdOnly</PageCtlName>    <PageCtlCaption>AddressRdOnly</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AlterAcctID</PageCtlName>    <PageCtlCaption>Alternative Account ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AppliedAmt</PageCtlName>    <PageCtlCaption>Applied Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AppraiserFee</PageCtlName>    <PageCtlCaption>Appraiser Fee</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BrID</PageCtlName>    <PageCtlCaption>Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BrID_FK</PageCtlName>    <PageCtlCaption>BrID_FK</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BusnsDate</PageCtlName>    <PageCtlCaption>Business Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ChargeId</PageCtlName>    <PageCtlCaption>A/C Charge</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Coll_ID</PageCtlName>    <PageCtlCaption>Coll_ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CusBrID</PageCtlName>    <PageCtlCaption>Customer Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CusID</PageCtlName>    <PageCtlCaption>Customer/Folio NO</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CusID_FK</PageCtlName>    <PageCtlCaption>CusID_FK</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CustomerInformation</PageCtlName>    <PageCtlCaption>CustomerInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CyID</PageCtlName>    <PageCtlCaption>Currency</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DefaulterList</PageCtlName>    <PageCtlCaption>Defaulter List</PageCtlCaption>  </Table>  <Table>    <PageCtlName>EligibleAmt</PageCtlName>    <PageCtlCaption>Eligible Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ExpiryDt</PageCtlName>    <PageCtlCaption>Date of Expiry</PageCtlCaption>  </Table>  <Table>    <PageCtlName>GrWt</PageCtlName>    <PageCtlCaption>Gross Weight  (In Grams)</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IgnorePer</PageCtlName>    <PageCtlCaption>IgnorePer</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IgnoreWt</PageCtlName>    <PageCtlCaption>Ignore Weight  (In Grams)</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Initial</PageCtlName>    <PageCtlCaption>Initial</PageCtlCaption>  </Table>  <Table>    <PageCtlName>InterestInformation</PageCtlName>    <PageCtlCaption>InterestInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>InterestParameter</PageCtlName>    <PageCtlCaption>Interest Parameter</PageCtlCaption>  </Table>  <Table>    <PageCtlName>InterestRate</PageCtlName>    <PageCtlCaption>Rate of Interest</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntParam</PageCtlName>    <PageCtlCaption>IntParam</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntVariance</PageCtlName>    <PageCtlCaption>Interest Variance</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntVarRate</PageCtlName>    <PageCtlCaption>Interest Variance Rate</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntVarTemp</PageCtlName>    <PageCtlCaption>IntVarTemp</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntVarTmp</PageCtlName>    <PageCtlCaption>IntVarTmp</PageCtlCaption>  </Table>  <Table>    <PageCtlName>JewelConsolitatedInformation</PageCtlName>    <PageCtlCaption>JewelConsolitatedInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>JewelInformation</PageCtlName>    <PageCtlCaption>JewelInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>JewelType</PageCtlName>    <PageCtlCaption>Jewel Type</PageCtlCaption>  </Table>  <Table>    <PageCtlName>JLDetlGrid</PageCtlName>    <PageCtlCaption>JLDetlGrid</PageCtlCaption>  </Table>  <Table>    <PageCtlName>JLMrktRate</PageCtlName>    <PageCtlCaption>JLMrktRate</PageCtlCaption>  </Table>  <Table>    <PageCtlName>JLOptionChg</PageCtlName>    <PageCtlCaption>Jewel Weighing Option</PageCtlCaption>  </Table>  <Table>    <PageCtlName>JLValue</PageCtlName>    <PageCtlCaption>Jewel Value</PageCtlCaption>  </Table>  <Table>    <PageCtlName>LnAmt</PageCtlName>    <PageCtlCaption>Loan Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>LoanInformation</PageCtlName>    <PageCtlCaption>LoanInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemFatHusFName</PageCtlName>    <PageCtlCaption>Account Father / Husband First Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemFatHusLName</PageCtlName>    <PageCtlCaption>SurName</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemFatHusMName</PageCtlName>    <PageCtlCaption>Account Father / Husband Middle Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemFName</PageCtlName>    <PageCtlCaption>Account First Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemId</PageCtlName>    <PageCtlCaption>Member ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemLName</PageCtlName>    <PageCtlCaption>Account Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemMName</PageCtlName>    <PageCtlCaption>Account Middle Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MnuID</PageCtlName>    <PageCtlCaption>MnuID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>NetWt</PageCtlName>    <PageCtlCaption>Net Weight  (In Grams)</PageCtlCaption>  </Table>  <Table>    <PageCtlName>NewAccountID</PageCtlName>    <PageCtlCaption>New Account ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>NoOfItems</PageCtlName>    <PageCtlCaption>No. of Items</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OpeningDt</PageCtlName>    <PageCtlCaption>First Disb Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OprBrID</PageCtlName>    <PageCtlCaption>Operation Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Param</PageCtlName>    <PageCtlCaption>Param</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ParamValue</PageCtlName>    <PageCtlCaption>ParamValue</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PartiOfJewels</PageCtlName>    <PageCtlCaption>Particular of Jewels</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>Jewel Loan</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PrdID</PageCtlName>    <PageCtlCaption>Product ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PrdID_FK</PageCtlName>    <PageCtlCaption>PrdID_FK</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ProcessingDt</PageCtlName>    <PageCtlCaption>Processing Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PurpofLn</PageCtlName>    <PageCtlCaption>Purpose of Loan</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RemarkInformation</PageCtlName>    <PageCtlCaption>RemarkInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Remarks</PageCtlName>    <PageCtlCaption>Remarks</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ROI</PageCtlName>    <PageCtlCaption>ROI</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SanctionAmt</PageCtlName>    <PageCtlCaption>Sanction Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SanctionDt</PageCtlName>    <PageCtlCaption>Date of  Sanction</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ScrMVal</PageCtlName>    <PageCtlCaption>ScrMVal</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SectorCode</PageCtlName>    <PageCtlCaption>Sector</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SeqNo</PageCtlName>    <PageCtlCaption>SeqNo</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SplRateID</PageCtlName>    <PageCtlCaption>Special Rate</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SurType</PageCtlName>    <PageCtlCaption>SurType</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Tag</PageCtlName>    <PageCtlCaption>Tag</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TenureDays</PageCtlName>    <PageCtlCaption>Period In Days</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TenureMonths</PageCtlName>    <PageCtlCaption>Period In Months</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TenureYears</PageCtlName>    <PageCtlCaption>Tenure Years</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Title</PageCtlName>    <PageCtlCaption>Title</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TotEligibleAmt</PageCtlName>    <PageCtlCaption>Total Eligible Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TotGrWt</PageCtlName>    <PageCtlCaption>Total Gross Weight  (In Grams)</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TotIgnoreWt</PageCtlName>    <PageCtlCaption>Total Ignore Weight  (In Grams)</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TotJLValue</PageCtlName>    <PageCtlCaption>Total Jewel Value</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TotNetWt</PageCtlName>    <PageCtlCaption>Total Net Weight  (In Grams)</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TotNoOfJLItems</PageCtlName>    <PageCtlCaption>Total No. of Jewel Items</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ValueDt</PageCtlName>    <PageCtlCaption>Value Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>WhetherRepatriate</PageCtlName>    <PageCtlCaption>Whether Repatriate</PageCtlCaption>  </Table></DETAIL>"

        Catch ex As Exception

            ' A bare Throw rethrows the original exception with its stack trace, so callers see
            ' the same failure as if there were no Try block.
            Throw
        End Try
    End Function

#Region "Buttons and Log function Tasks"
    ''' <summary>
    ''' Dispatches on an exact task-name string, and each matching case makes its three calls in the
    ''' order listed. A name that matches no case does nothing, because there is no Case Else.
    ''' Whether the match ignores letter case depends on the Option Compare setting in effect for
    ''' the file.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)

        Try
            ' Most names follow the pattern of a prefix (NMD or VUH), then PAO plus N or Y, then
            ' INTDIV plus N or Y. These names are used only as they stand.
            Select Case TaskName
                ' The cases ending in INTDIVN call CBOSplRateID first and CBOIntVariance last. The
                ' matching INTDIVY cases under NMD reverse that order.
                Case "NMDPAONINTDIVN"

                    Me.FnCtlSpecTasks("CBOSplRateID")
                    Me.FnCtlSpecTasks("CKLChargeId")
                    Me.FnCtlSpecTasks("CBOIntVariance")

                ' Same three controls as NMDPAONINTDIVN, but with CBOIntVariance handled first and
                ' CBOSplRateID last.
                Case "NMDPAONINTDIVY"
                    Me.FnCtlSpecTasks("CBOIntVariance")
                    Me.FnCtlSpecTasks("CKLChargeId")
                    Me.FnCtlSpecTasks("CBOSplRateID")

                Case "NMDPAOYINTDIVN"

                    Me.FnCtlSpecTasks("CBOSplRateID")
                    Me.FnCtlSpecTasks("CKLChargeId")
                    Me.FnCtlSpecTasks("CBOIntVariance")

                Case "NMDPAOYINTDIVY"
                    Me.FnCtlSpecTasks("CBOIntVariance")
                    Me.FnCtlSpecTasks("CKLChargeId")
                    Me.FnCtlSpecTasks("CBOSplRateID")

                ' Both names are accepted but run no code. Select Case in VB does not fall
                ' through, so TotFldHide never reaches the TotFldShow branch.
                Case "TotFldHide"
                Case "TotFldShow"

                Case "VUHPAONINTDIVN"

                    Me.FnCtlSpecTasks("CBOSplRateID")
                    Me.FnCtlSpecTasks("CKLChargeId")
                    Me.FnCtlSpecTasks("CBOIntVariance")

                ' Under the VUH prefix, only this INTDIVY case uses the order that starts with
                ' CBOIntVariance.
                Case "VUHPAONINTDIVY"
                    Me.FnCtlSpecTasks("CBOIntVariance")
                    Me.FnCtlSpecTasks("CKLChargeId")
                    Me.FnCtlSpecTasks("CBOSplRateID")

                Case "VUHPAOYINTDIVN"

                    Me.FnCtlSpecTasks("CBOSplRateID")
                    Me.FnCtlSpecTasks("CKLChargeId")
                    Me.FnCtlSpecTasks("CBOIntVariance")

                ' Runs the calls in the order that starts with CBOSplRateID, the same order the
                ' INTDIVN cases use, rather than the reversed order of NMDPAOYINTDIVY.
                Case "VUHPAOYINTDIVY"
                    Me.FnCtlSpecTasks("CBOSplRateID")
                    Me.FnCtlSpecTasks("CKLChargeId")
                    Me.FnCtlSpecTasks("CBOIntVariance")

            End Select


        Catch ex As Exception

            ' Rethrows unchanged, so a failure in any FnCtlSpecTasks call stops the remaining
            ' calls of that case.
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Chooses one of two grid layouts from the selected weighing option. Each Columns entry has
    ''' the form Caption:Width:Alignment:Field, and entries are separated by commas. For example,
    ''' "Gross Wt:100px:Right:GrWt" shows the GrWt field right-aligned in a 100px column.
    ''' HiddenColumns and TotalColumns name grid fields in separate comma lists.
    ''' </summary>
    Private Sub FnGridEnable()
        Try
            ' The comparison is exact and ignores case only if Option Compare allows it. Any value
            ' other than "Indi" or "Cons", including an empty selection, falls through to the Else
            ' branch.
            If CBOJLOptionChg.SelectedValue = "Indi" Then
                ' The individual layout hides only the two key fields, Coll_ID and SeqNo. It
                ' totals the item count, the weights, the value and the eligible amount.
                GRDJLDetlGrid.HiddenColumns = "HDNColl_ID,HDNSeqNo"
                GRDJLDetlGrid.TotalColumns = "TTNNoOfItems,TTNGrWt,TTNIgnoreWt,LBLNetWt,LBLJLValue,LBLEligibleAmt"
                ' The eight column widths add up to 100+300+100×6 = 1000px.
                GRDJLDetlGrid.Columns = "Jewel Type:100px:Left:JewelType,Particular of Jewels:300px:Left:PartiOfJewels,No. Of Items:100px:Left:NoOfItems,Gross Wt:100px:Right:GrWt,Ignore Wt:100px:Right:IgnoreWt,Net Wt:100px:Right:NetWt,Jewel Value:100px:Right:JLValue,Eligible Amount:100px:Right:EligibleAmt"
            ElseIf CBOJLOptionChg.SelectedValue = "Cons" Then
                ' The consolidated layout also hides the weight, value and eligible-amount fields,
                ' so only the item count is totalled.
                GRDJLDetlGrid.HiddenColumns = "HDNColl_ID,HDNSeqNo,TTNGrWt,TTNIgnoreWt,LBLNetWt,LBLJLValue,LBLEligibleAmt"
                GRDJLDetlGrid.TotalColumns = "TTNNoOfItems"
                ' The three widths add up to 300+400+300 = 1000px, the same overall width as the
                ' individual layout.
                GRDJLDetlGrid.Columns = "Jewel Type:300px:Left:JewelType,Particular of Jewels:400px:Left:PartiOfJewels,No. Of Items:300px:Left:NoOfItems"
            Else
                ' This branch repeats the "Indi" settings exactly, so an unknown or missing option
                ' shows the individual layout. A change to the "Indi" branch must be copied here
                ' to keep the two in step.
                GRDJLDetlGrid.HiddenColumns = "HDNColl_ID,HDNSeqNo"
                GRDJLDetlGrid.TotalColumns = "TTNNoOfItems,TTNGrWt,TTNIgnoreWt,LBLNetWt,LBLJLValue,LBLEligibleAmt"
                GRDJLDetlGrid.Columns = "Jewel Type:100px:Left:JewelType,Particular of Jewels:300px:Left:PartiOfJewels,No. Of Items:100px:Left:NoOfItems,Gross Wt:100px:Right:GrWt,Ignore Wt:100px:Right:IgnoreWt,Net Wt:100px:Right:NetWt,Jewel Value:100px:Right:JLValue,Eligible Amount:100px:Right:EligibleAmt"
            End If
            ' The data source is assigned after the If block, so it is set the same way whichever
            ' layout was chosen.
            GRDJLDetlGrid.DataSrc = "#JLDetlGrid"
        Catch ex As Exception
            ' Rethrows with the original stack trace, leaving any column settings already applied
            ' in place.
            Throw
        End Try

    End Sub

#End Region

End Class
