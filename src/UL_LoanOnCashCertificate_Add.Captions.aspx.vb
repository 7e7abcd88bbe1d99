' Code-behind that sets the visible text of one data-entry page's labels, checkboxes, buttons and
' group headings. The single method reads the menu id from the page's hidden query-string value
' and builds every resource key from it. Each caption goes through FnAsgnCaptn together with the
' page's XML document, a default English text and a field key. The page title falls back to a
' product name looked up from the same menu id. The method reads the page members strlang,
' objTdll, ObjDAL and HdnPageQryStrVal, so they must be ready before it is called.
Imports System.Data.SqlClient

Imports System.Web
Imports System.Web.Services
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports System.Xml

Imports WELNONOFRW.FRW

Imports OM_LOANS
Partial Public Class UL_LoanOnCashCertificate_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Sets the page title, the field labels and the group headings from configured captions for
    ''' the current screen and language. Each lookup uses the key menu id + "_" + field key. For
    ''' a menu id "S", the branch label reads "S_BrID".
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Dim strMenuId As String
        ' Holds only the page-title result, so it can be tested for empty before it is shown.
        Dim strTempCapt As String
        Try
            ' This must come first because every resource key below is built from strMenuId.
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)

            ' The title is the only call given an empty default text, and its result is checked
            ' rather than assigned directly.
            strTempCapt = FnAsgnCaptn(xmlDoc, "", "PGCaption", objTdll.FNReadResource(strMenuId & "_" & "PGCaption", strlang, "CAPTION"))
            If strTempCapt = "" Then
                ' When the title caption comes back empty, the product name for the menu id is
                ' used; for menu id "S" that is ObjDAL.FnGetPrdName("S").
                LTXTPGCaption.Text = ObjDAL.FnGetPrdName(strMenuId)
            Else
                LTXTPGCaption.Text = strTempCapt
            End If

            ' Every line below has the same shape: document, default text, field key, then the
            ' resource text for menu id + "_" + the same key. Renaming a field means changing the
            ' key in both places, or the lookup and the key stop matching.
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(strMenuId & "_" & "BrID", strlang, "CAPTION"))
            LLBLPrdID.Text = FnAsgnCaptn(xmlDoc, "Product ID", "PrdID", objTdll.FNReadResource(strMenuId & "_" & "PrdID", strlang, "CAPTION"))
            LLBLCusID.Text = FnAsgnCaptn(xmlDoc, "Customer/Folio NO", "CusID", objTdll.FNReadResource(strMenuId & "_" & "CusID", strlang, "CAPTION"))
            LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "Account ID", "AcctID", objTdll.FNReadResource(strMenuId & "_" & "AcctID", strlang, "CAPTION"))
            LLBLMemLName.Text = FnAsgnCaptn(xmlDoc, "Account Name", "MemLName", objTdll.FNReadResource(strMenuId & "_" & "MemLName", strlang, "CAPTION"))
            LTTCLnAmt.Text = FnAsgnCaptn(xmlDoc, "Loan Amount", "LnAmt", objTdll.FNReadResource(strMenuId & "_" & "LnAmt", strlang, "CAPTION"))
            LTTCSanctionAmt.Text = FnAsgnCaptn(xmlDoc, "Sanction Amount", "SanctionAmt", objTdll.FNReadResource(strMenuId & "_" & "SanctionAmt", strlang, "CAPTION"))
            LTTDOpeningDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "First Disb Date", "OpeningDt", objTdll.FNReadResource(strMenuId & "_" & "OpeningDt", strlang, "CAPTION"))
            LCBOCyID.Text = FnAsgnCaptn(xmlDoc, "Currency", "CyID", objTdll.FNReadResource(strMenuId & "_" & "CyID", strlang, "CAPTION"))
            LTTDSanctionDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date of  Sanction", "SanctionDt", objTdll.FNReadResource(strMenuId & "_" & "SanctionDt", strlang, "CAPTION"))
            LLBLExpiryDt.Text = FnAsgnCaptn(xmlDoc, "Date of Expiry", "ExpiryDt", objTdll.FNReadResource(strMenuId & "_" & "ExpiryDt", strlang, "CAPTION"))
            LLBLDOB.Text = FnAsgnCaptn(xmlDoc, "Date of Birth", "DOB", objTdll.FNReadResource(strMenuId & "_" & "DOB", strlang, "CAPTION"))
            LLBLMemFatHusLName.Text = FnAsgnCaptn(xmlDoc, "SurName", "MemFatHusLName", objTdll.FNReadResource(strMenuId & "_" & "MemFatHusLName", strlang, "CAPTION"))

            ' Checkbox and button controls take their caption through the same Text property as
            ' the labels.
            LCHKWhetherRepatriate.Text = FnAsgnCaptn(xmlDoc, "Whether Repatriate", "WhetherRepatriate", objTdll.FNReadResource(strMenuId & "_" & "WhetherRepatriate", strlang, "CAPTION"))
            LBTNADDRESS.Text = FnAsgnCaptn(xmlDoc, "Address", "ADDRESS", objTdll.FNReadResource(strMenuId & "_" & "ADDRESS", strlang, "CAPTION"))
            LTXTPurpofLn.Text = FnAsgnCaptn(xmlDoc, "Purpose of Loan ", "PurpofLn", objTdll.FNReadResource(strMenuId & "_" & "PurpofLn", strlang, "CAPTION"))
            ' The branch shown here is the customer's own, under key "CusBrID", separate from the
            ' account branch under "BrID".
            LLBLCusBrID.Text = FnAsgnCaptn(xmlDoc, "Customer Branch ID ", "CusBrID", objTdll.FNReadResource(strMenuId & "_" & "CusBrID", strlang, "CAPTION"))
            LTXTSectorCode.Text = FnAsgnCaptn(xmlDoc, "Sector", "SectorCode", objTdll.FNReadResource(strMenuId & "_" & "SectorCode", strlang, "CAPTION"))
            LLBLTotEligibleAmt.Text = FnAsgnCaptn(xmlDoc, "Loan Eligible Amount ", "TotEligibleAmt", objTdll.FNReadResource(strMenuId & "_" & "TotEligibleAmt", strlang, "CAPTION"))
            LTXTAlterAcctID.Text = FnAsgnCaptn(xmlDoc, "Alternative Account ID", "AlterAcctID", objTdll.FNReadResource(strMenuId & "_" & "AlterAcctID", strlang, "CAPTION"))
            LLBLDefaulterList.Text = FnAsgnCaptn(xmlDoc, "Defaulter List", "DefaulterList", objTdll.FNReadResource(strMenuId & "_" & "DefaulterList", strlang, "CAPTION"))
            LCHKAcctLevelAdd.Text = FnAsgnCaptn(xmlDoc, "Account Level Address ", "AcctLevelAdd", objTdll.FNReadResource(strMenuId & "_" & "AcctLevelAdd", strlang, "CAPTION"))
            LCBOSplRateID.Text = FnAsgnCaptn(xmlDoc, "Special Rate", "SplRateID", objTdll.FNReadResource(strMenuId & "_" & "SplRateID", strlang, "CAPTION"))
            LBTNInterestParameter.Text = FnAsgnCaptn(xmlDoc, "Interest Parameter", "InterestParameter", objTdll.FNReadResource(strMenuId & "_" & "InterestParameter", strlang, "CAPTION"))
            LBTNInterestRate.Text = FnAsgnCaptn(xmlDoc, "Rate of Interest", "InterestRate", objTdll.FNReadResource(strMenuId & "_" & "InterestRate", strlang, "CAPTION"))
            LCBOIntVariance.Text = FnAsgnCaptn(xmlDoc, "Interest Variance ", "IntVariance", objTdll.FNReadResource(strMenuId & "_" & "IntVariance", strlang, "CAPTION"))
            LTTNIntVarRate.Text = FnAsgnCaptn(xmlDoc, "Interest Variance Rate ", "IntVarRate", objTdll.FNReadResource(strMenuId & "_" & "IntVarRate", strlang, "CAPTION"))

            ' These lien-reference fields reuse the defaults "Branch ID", "Product ID" and
            ' "Account ID" but add the suffix "_SAM_tLienRefDet" to the key. With menu id "S" the
            ' lookup is "S_BrID_SAM_tLienRefDet", so each can be captioned apart from the main
            ' branch, product and account fields.
            LTXTBrID_SAM_tLienRefDet.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID_SAM_tLienRefDet", objTdll.FNReadResource(strMenuId & "_" & "BrID_SAM_tLienRefDet", strlang, "CAPTION"))
            LTXTPrdID_SAM_tLienRefDet.Text = FnAsgnCaptn(xmlDoc, "Product ID", "PrdID_SAM_tLienRefDet", objTdll.FNReadResource(strMenuId & "_" & "PrdID_SAM_tLienRefDet", strlang, "CAPTION"))
            LTXTAcctID_SAM_tLienRefDet.Text = FnAsgnCaptn(xmlDoc, "Account ID", "AcctID_SAM_tLienRefDet", objTdll.FNReadResource(strMenuId & "_" & "AcctID_SAM_tLienRefDet", strlang, "CAPTION"))
            LLBLDepAccruInt.Text = FnAsgnCaptn(xmlDoc, "Deposit Accrued Interest ", "DepAccruInt", objTdll.FNReadResource(strMenuId & "_" & "DepAccruInt", strlang, "CAPTION"))
            ' This field shares the default "Account Name" with MemLName but has its own key
            ' "ApplntLName", so a resource can tell the two apart.
            LLBLApplntLName.Text = FnAsgnCaptn(xmlDoc, "Account Name", "ApplntLName", objTdll.FNReadResource(strMenuId & "_" & "ApplntLName", strlang, "CAPTION"))
            LLBLDepDt.Text = FnAsgnCaptn(xmlDoc, "Date of Deposit", "DepDt", objTdll.FNReadResource(strMenuId & "_" & "DepDt", strlang, "CAPTION"))
            LLBLDepAmt.Text = FnAsgnCaptn(xmlDoc, "Deposit Amount", "DepAmt", objTdll.FNReadResource(strMenuId & "_" & "DepAmt", strlang, "CAPTION"))
            LLBLMatDt.Text = FnAsgnCaptn(xmlDoc, "Date of Maturity", "MatDt", objTdll.FNReadResource(strMenuId & "_" & "MatDt", strlang, "CAPTION"))
            LLBLDepInterestRate.Text = FnAsgnCaptn(xmlDoc, "Deposit Rate of Interest", "DepInterestRate", objTdll.FNReadResource(strMenuId & "_" & "DepInterestRate", strlang, "CAPTION"))
            LLBLEligibleAmt.Text = FnAsgnCaptn(xmlDoc, "Eligible Amount", "EligibleAmt", objTdll.FNReadResource(strMenuId & "_" & "EligibleAmt", strlang, "CAPTION"))
            LMULRemarks.Text = FnAsgnCaptn(xmlDoc, "Remarks", "Remarks", objTdll.FNReadResource(strMenuId & "_" & "Remarks", strlang, "CAPTION"))
            LCKLChargeId.Text = FnAsgnCaptn(xmlDoc, "A/C Charge", "ChargeId", objTdll.FNReadResource(strMenuId & "_" & "ChargeId", strlang, "CAPTION"))
            LLBLSurType.Text = FnAsgnCaptn(xmlDoc, "SurType", "SurType", objTdll.FNReadResource(strMenuId & "_" & "SurType", strlang, "CAPTION"))
            LLBLMemId.Text = FnAsgnCaptn(xmlDoc, "Member ID", "MemId", objTdll.FNReadResource(strMenuId & "_" & "MemId", strlang, "CAPTION"))

            ' Group headings use their key, without spaces, as the default text; for example
            ' "DepositInformation" appears as-is unless a resource for menu id +
            ' "_DepositInformation" supplies other text.
            LTXTGN_DepositInformation.Text = FnAsgnCaptn(xmlDoc, "DepositInformation", "DepositInformation", objTdll.FNReadResource(strMenuId & "_" & "DepositInformation", strlang, "CAPTION"))
            LTXTGN_CustomerInformation.Text = FnAsgnCaptn(xmlDoc, "CustomerInformation", "CustomerInformation", objTdll.FNReadResource(strMenuId & "_" & "CustomerInformation", strlang, "CAPTION"))
            LTXTGN_LoanInformation.Text = FnAsgnCaptn(xmlDoc, "LoanInformation", "LoanInformation", objTdll.FNReadResource(strMenuId & "_" & "LoanInformation", strlang, "CAPTION"))
            LTXTGN_AccountInformation.Text = FnAsgnCaptn(xmlDoc, "AccountInformation", "AccountInformation", objTdll.FNReadResource(strMenuId & "_" & "AccountInformation", strlang, "CAPTION"))
            LTXTGN_InterestInformation.Text = FnAsgnCaptn(xmlDoc, "InterestInformation", "InterestInformation", objTdll.FNReadResource(strMenuId & "_" & "InterestInformation", strlang, "CAPTION"))
            LTXTGN_RemarkInformation.Text = FnAsgnCaptn(xmlDoc, "RemarkInformation", "RemarkInformation", objTdll.FNReadResource(strMenuId & "_" & "RemarkInformation", strlang, "CAPTION"))

        Catch

            ' A bare Throw passes the original exception and its stack trace to the caller. If a
            ' lookup fails partway, the controls set before it keep their new text and the later
            ' ones keep whatever they had.
            Throw
        End Try
    End Sub


End Class
