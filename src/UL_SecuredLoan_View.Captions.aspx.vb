' Sets the display text of every caption label on the secured loan view page, using a supplied XML
' document and a per-menu resource lookup. One routine reads the menu id from the page's hidden
' query-string field. For each label it then passes FnAsgnCaptn four things: the XML document, a
' built-in English text, a field key, and the resource text read under the key menu id,
' underscore, field key in the current language. Field captions are set first and the section
' headings last. The routine depends on objTdll, strlang and HdnPageQryStrVal being ready on the
' page before it runs.
Option Strict On
Option Explicit On

Imports System.Xml
Imports System.Web
Imports System.Web.HttpContext
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports DAL_LOANS
Imports OM_LOANS
Imports TTDAL

Partial Public Class UL_SecuredLoan_View
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' The XML document is only handed on to FnAsgnCaptn for each label and is never reassigned
    ''' here, so the caller's reference stays the same even though it is passed ByRef. Call this
    ''' after the page's language and resource objects are set, since every line reads strlang and
    ''' objTdll.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try

            ' Holds the MID entry that FnRetPageHdnVal extracts from the hidden field's stored
            ' query-string value.
            Dim strMenuId As String
            ' The menu id is read once and reused as the prefix of every resource key, so menus
            ' that share this page can keep separate caption sets; for a menu id of "X" the branch
            ' caption is looked up under "X_BrID".
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)

            ' Each line follows one pattern. FnAsgnCaptn receives the XML document, the built-in
            ' text, the field key, and the resource text already read for that key with the
            ' "CAPTION" type, and its result becomes the label's text. To add a caption, add a
            ' label and a line like this one with a new key, keeping the key identical in both
            ' places where it appears on the line.
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Secured Loan", "PGCaption", objTdll.FNReadResource(strMenuId & "_" & "PGCaption", strlang, "CAPTION"))
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(strMenuId & "_" & "BrID", strlang, "CAPTION"))
            LLBLPrdID.Text = FnAsgnCaptn(xmlDoc, "Product ID", "PrdID", objTdll.FNReadResource(strMenuId & "_" & "PrdID", strlang, "CAPTION"))
            LVLBCusID.Text = FnAsgnCaptn(xmlDoc, "Customer/Folio NO", "CusID", objTdll.FNReadResource(strMenuId & "_" & "CusID", strlang, "CAPTION"))
            LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "Account ID", "AcctID", objTdll.FNReadResource(strMenuId & "_" & "AcctID", strlang, "CAPTION"))
            LVLBLnAmt.Text = FnAsgnCaptn(xmlDoc, "Loan Amount", "LnAmt", objTdll.FNReadResource(strMenuId & "_" & "LnAmt", strlang, "CAPTION"))
            LVLBSanctionAmt.Text = FnAsgnCaptn(xmlDoc, "Sanction Amount", "SanctionAmt", objTdll.FNReadResource(strMenuId & "_" & "SanctionAmt", strlang, "CAPTION"))
            ' The key and the built-in text need not match: this label carries the text "First
            ' Disb Date" under the key OpeningDt, so resource and XML entries must be keyed by the
            ' code name, not by the displayed words.
            LVLBOpeningDt.Text = FnAsgnCaptn(xmlDoc, "First Disb Date", "OpeningDt", objTdll.FNReadResource(strMenuId & "_" & "OpeningDt", strlang, "CAPTION"))
            LVLBValueDt.Text = FnAsgnCaptn(xmlDoc, "Value Date", "ValueDt", objTdll.FNReadResource(strMenuId & "_" & "ValueDt", strlang, "CAPTION"))
            LVLBCyID.Text = FnAsgnCaptn(xmlDoc, "Currency", "CyID", objTdll.FNReadResource(strMenuId & "_" & "CyID", strlang, "CAPTION"))
            LVLBSanctionDt.Text = FnAsgnCaptn(xmlDoc, "Date of  Sanction", "SanctionDt", objTdll.FNReadResource(strMenuId & "_" & "SanctionDt", strlang, "CAPTION"))
            LVLBExpiryDt.Text = FnAsgnCaptn(xmlDoc, "Date of Expiry", "ExpiryDt", objTdll.FNReadResource(strMenuId & "_" & "ExpiryDt", strlang, "CAPTION"))
            LVLBTenureDays.Text = FnAsgnCaptn(xmlDoc, "Period In Days", "TenureDays", objTdll.FNReadResource(strMenuId & "_" & "TenureDays", strlang, "CAPTION"))
            LVLBTenureMonths.Text = FnAsgnCaptn(xmlDoc, "Period In Months", "TenureMonths", objTdll.FNReadResource(strMenuId & "_" & "TenureMonths", strlang, "CAPTION"))
            LVLBDOB.Text = FnAsgnCaptn(xmlDoc, "Date of Birth", "DOB", objTdll.FNReadResource(strMenuId & "_" & "DOB", strlang, "CAPTION"))
            ' The same holds here, where the key MemFatHusLName goes with the built-in text
            ' "SurName".
            LVLBMemFatHusLName.Text = FnAsgnCaptn(xmlDoc, "SurName", "MemFatHusLName", objTdll.FNReadResource(strMenuId & "_" & "MemFatHusLName", strlang, "CAPTION"))
            LCHKWhetherRepatriate.Text = FnAsgnCaptn(xmlDoc, "Whether Repatriate", "WhetherRepatriate", objTdll.FNReadResource(strMenuId & "_" & "WhetherRepatriate", strlang, "CAPTION"))
            LBTNADDRESS.Text = FnAsgnCaptn(xmlDoc, "Address", "ADDRESS", objTdll.FNReadResource(strMenuId & "_" & "ADDRESS", strlang, "CAPTION"))
            LVLBMemLName.Text = FnAsgnCaptn(xmlDoc, "Account Name", "MemLName", objTdll.FNReadResource(strMenuId & "_" & "MemLName", strlang, "CAPTION"))
            LVLBPurpofLn.Text = FnAsgnCaptn(xmlDoc, "Purpose of Loan", "PurpofLn", objTdll.FNReadResource(strMenuId & "_" & "PurpofLn", strlang, "CAPTION"))
            LVLBAppliedAmt.Text = FnAsgnCaptn(xmlDoc, "Applied Amount", "AppliedAmt", objTdll.FNReadResource(strMenuId & "_" & "AppliedAmt", strlang, "CAPTION"))
            LVLBAlterAcctID.Text = FnAsgnCaptn(xmlDoc, "Alternative Account ID", "AlterAcctID", objTdll.FNReadResource(strMenuId & "_" & "AlterAcctID", strlang, "CAPTION"))
            LCHKAcctLevelAdd.Text = FnAsgnCaptn(xmlDoc, "Account Level Address", "AcctLevelAdd", objTdll.FNReadResource(strMenuId & "_" & "AcctLevelAdd", strlang, "CAPTION"))
            LVLBAppRegNo.Text = FnAsgnCaptn(xmlDoc, "Application Register Number", "AppRegNo", objTdll.FNReadResource(strMenuId & "_" & "AppRegNo", strlang, "CAPTION"))
            LCBOSplRateID.Text = FnAsgnCaptn(xmlDoc, "Special Rate", "SplRateID", objTdll.FNReadResource(strMenuId & "_" & "SplRateID", strlang, "CAPTION"))
            LVLBCusBrID.Text = FnAsgnCaptn(xmlDoc, "Customer Branch ID", "CusBrID", objTdll.FNReadResource(strMenuId & "_" & "CusBrID", strlang, "CAPTION"))
            ' Built-in texts are passed exactly as written, including the trailing space here and
            ' the double space in the sanction date text above.
            LVLBSectorCode.Text = FnAsgnCaptn(xmlDoc, "Sector ", "SectorCode", objTdll.FNReadResource(strMenuId & "_" & "SectorCode", strlang, "CAPTION"))
            LCBOIntVariance.Text = FnAsgnCaptn(xmlDoc, "Interest Variance", "IntVariance", objTdll.FNReadResource(strMenuId & "_" & "IntVariance", strlang, "CAPTION"))
            LVLBIntVarRate.Text = FnAsgnCaptn(xmlDoc, "Interest Variance Rate", "IntVarRate", objTdll.FNReadResource(strMenuId & "_" & "IntVarRate", strlang, "CAPTION"))
            LVLBTotEligibleAmt.Text = FnAsgnCaptn(xmlDoc, "Loan Eligible Amount", "TotEligibleAmt", objTdll.FNReadResource(strMenuId & "_" & "TotEligibleAmt", strlang, "CAPTION"))
            LBTNInterestParameter.Text = FnAsgnCaptn(xmlDoc, "Interest Parameter", "InterestParameter", objTdll.FNReadResource(strMenuId & "_" & "InterestParameter", strlang, "CAPTION"))
            LVLBMoratoriumMonth.Text = FnAsgnCaptn(xmlDoc, "Moratorium Months", "MoratoriumMonth", objTdll.FNReadResource(strMenuId & "_" & "MoratoriumMonth", strlang, "CAPTION"))
            LVLBBalanceDays.Text = FnAsgnCaptn(xmlDoc, "Moratorium Days", "BalanceDays", objTdll.FNReadResource(strMenuId & "_" & "BalanceDays", strlang, "CAPTION"))
            LVLBRepayStDt.Text = FnAsgnCaptn(xmlDoc, "Prin. Repay St. Date", "RepayStDt", objTdll.FNReadResource(strMenuId & "_" & "RepayStDt", strlang, "CAPTION"))
            LBTNRepaymentCalc.Text = FnAsgnCaptn(xmlDoc, "Repayment Calculation", "RepaymentCalc", objTdll.FNReadResource(strMenuId & "_" & "RepaymentCalc", strlang, "CAPTION"))
            LVLBFirstMonInst.Text = FnAsgnCaptn(xmlDoc, "First Month Installment Amount", "FirstMonInst", objTdll.FNReadResource(strMenuId & "_" & "FirstMonInst", strlang, "CAPTION"))
            LVLBRestMonthInst.Text = FnAsgnCaptn(xmlDoc, "Rest Month Installment Amount", "RestMonthInst", objTdll.FNReadResource(strMenuId & "_" & "RestMonthInst", strlang, "CAPTION"))
            LBTNRepaymentSch.Text = FnAsgnCaptn(xmlDoc, "Repayment Schedule", "RepaymentSch", objTdll.FNReadResource(strMenuId & "_" & "RepaymentSch", strlang, "CAPTION"))
            LBTNInterestRate.Text = FnAsgnCaptn(xmlDoc, "Rate of Interest", "InterestRate", objTdll.FNReadResource(strMenuId & "_" & "InterestRate", strlang, "CAPTION"))
            ' Here too the key InstallmentAmount goes with a built-in text about principal
            ' repayment, not installments.
            LVLBInstallmentAmount.Text = FnAsgnCaptn(xmlDoc, "Principal Repayment Amount", "InstallmentAmount", objTdll.FNReadResource(strMenuId & "_" & "InstallmentAmount", strlang, "CAPTION"))
            LMULRemarks.Text = FnAsgnCaptn(xmlDoc, "Remarks", "Remarks", objTdll.FNReadResource(strMenuId & "_" & "Remarks", strlang, "CAPTION"))
            LCKLChargeId.Text = FnAsgnCaptn(xmlDoc, "A/C Charge", "ChargeId", objTdll.FNReadResource(strMenuId & "_" & "ChargeId", strlang, "CAPTION"))
            LVLBSurType.Text = FnAsgnCaptn(xmlDoc, "SurType", "SurType", objTdll.FNReadResource(strMenuId & "_" & "SurType", strlang, "CAPTION"))
            LVLBMemId.Text = FnAsgnCaptn(xmlDoc, "Member ID", "MemId", objTdll.FNReadResource(strMenuId & "_" & "MemId", strlang, "CAPTION"))
            LVLBEmpDgnCd.Text = FnAsgnCaptn(xmlDoc, "Designation", "EmpDgnCd", objTdll.FNReadResource(strMenuId & "_" & "EmpDgnCd", strlang, "CAPTION"))
            LVLBSanctionBy.Text = FnAsgnCaptn(xmlDoc, "Sanction Officer", "SanctionBy", objTdll.FNReadResource(strMenuId & "_" & "SanctionBy", strlang, "CAPTION"))
            LCBOSanctnAuth.Text = FnAsgnCaptn(xmlDoc, "Sanction Authority", "SanctnAuth", objTdll.FNReadResource(strMenuId & "_" & "SanctnAuth", strlang, "CAPTION"))
            LTXTLSONO.Text = FnAsgnCaptn(xmlDoc, "LSO NO", "LSONO", objTdll.FNReadResource(strMenuId & "_" & "LSONO", strlang, "CAPTION"))


            ' The section heading labels use the same pattern, but their built-in text is
            ' identical to the key, for example CustomerInformation for both.
            LTXTGN_CustomerInformation.Text = FnAsgnCaptn(xmlDoc, "CustomerInformation", "CustomerInformation", objTdll.FNReadResource(strMenuId & "_" & "CustomerInformation", strlang, "CAPTION"))
            LTXTGN_LoanInformation.Text = FnAsgnCaptn(xmlDoc, "LoanInformation", "LoanInformation", objTdll.FNReadResource(strMenuId & "_" & "LoanInformation", strlang, "CAPTION"))
            LTXTGN_AccountInformation.Text = FnAsgnCaptn(xmlDoc, "AccountInformation", "AccountInformation", objTdll.FNReadResource(strMenuId & "_" & "AccountInformation", strlang, "CAPTION"))
            LTXTGN_InterestInformation.Text = FnAsgnCaptn(xmlDoc, "InterestInformation", "InterestInformation", objTdll.FNReadResource(strMenuId & "_" & "InterestInformation", strlang, "CAPTION"))
            LTXTGN_RepaymentInformation.Text = FnAsgnCaptn(xmlDoc, "RepaymentInformation", "RepaymentInformation", objTdll.FNReadResource(strMenuId & "_" & "RepaymentInformation", strlang, "CAPTION"))
            LTXTGN_RemarkInformation.Text = FnAsgnCaptn(xmlDoc, "RemarkInformation", "RemarkInformation", objTdll.FNReadResource(strMenuId & "_" & "RemarkInformation", strlang, "CAPTION"))

        Catch Exp As Exception
            ' Throw with no argument rethrows the same exception with its original stack trace.
            ' Because the assignments run in order inside one Try, a failure in any lookup leaves
            ' the earlier labels updated and the later ones unchanged before the error reaches the
            ' caller.
            Throw
        End Try
    End Sub
End Class
