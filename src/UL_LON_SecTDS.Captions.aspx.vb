' Sets the display text of the page's labels, check boxes, buttons and section headings from
' language-specific captions. The single procedure first reads the menu id from the hidden
' query-string field. For each control it builds a resource key of the form menu id, underscore,
' tag name. It passes the resource lookup, the caption XML document and a literal English caption
' to FnAsgnCaptn, and that return value becomes the control's Text. Only the page title has a
' second source: a product name fetched through ObjDAL when the caption call returns an empty
' string. objTdll must refer to an object before the procedure runs, since every caption call goes
' through it.
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Xml

Imports System.Web
Imports System.Web.Services
Imports System.Xml.XPath
Imports System.Math
Imports System.Data.SqlClient
Imports TTConsolidatedImplementation
Imports OM_LOANS.UL_LON_SECTDS
Imports DAL_LOANS.UL_LON_SECTDS

Partial Public Class UL_LON_SecTDS
    Inherits System.Web.UI.Page
#Region "Common Variable Declaration"
#End Region

#Region "Controls"
#End Region

#Region "Procedures to assign the langauage specific captions"

#Region "Procedure to Assign Captions"
    ''' <summary>
    ''' Every assignment follows the same pattern of four arguments to FnAsgnCaptn: the caption
    ''' document, a literal English caption, a tag name, and the text objTdll.FNReadResource returns
    ''' for the key menu id plus "_" plus that tag name in language strlang under the "CAPTION"
    ''' category. The resource read is evaluated as an argument, so it always runs before
    ''' FnAsgnCaptn for the same control. For a menu id of 101 and tag "BrID" the key is "101_BrID".
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument) ' This procedure will assign the caption with the data 
        ' An exception from any lookup ends the procedure at that point, so the controls after the
        ' failing line keep whatever text they already had.
        Try
            ' Holds the page-title caption only, so it can be tested for emptiness before deciding
            ' which source to display.
            Dim strTempVal As String

            Dim strMenuId As String
            ' The menu id is the prefix of every resource key and the argument to the product-name
            ' lookup, so it must be read before any caption is assigned. A different menu id makes
            ' the same page show a different set of captions.
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)

            'Captions for Tag Names
            strTempVal = FnAsgnCaptn(xmlDoc, "", "PGCaption", objTdll.FNReadResource(strMenuId & "_" & "PGCaption", strlang, "CAPTION"))
            ' An empty result selects the product-name fallback. Any non-empty text, even a single
            ' space, is shown as it stands.
            If strTempVal = "" Then
                ' The product name is looked up by the same menu id that formed the resource keys.
                ' For example, if menu 101 yields no title caption, the title shows the product
                ' name stored for menu 101.
                LTXTPGCaption.Text = ObjDAL.FnGetPrdName(strMenuId) 'Product name
            Else
                ' A caption found for the title takes priority over the product name, so the
                ' database lookup is skipped in that case.
                LTXTPGCaption.Text = strTempVal 'Application caption
            End If
           
            ' From here on, results are assigned directly with no empty check, so an empty string
            ' from FnAsgnCaptn leaves that control with blank text.
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(strMenuId & "_" & "BrID", strlang, "CAPTION"))
            LLBLPrdID.Text = FnAsgnCaptn(xmlDoc, "Product ID", "PrdID", objTdll.FNReadResource(strMenuId & "_" & "PrdID", strlang, "CAPTION"))
            LTXTCusID.Text = FnAsgnCaptn(xmlDoc, "Customer/Folio NO", "CusID", objTdll.FNReadResource(strMenuId & "_" & "CusID", strlang, "CAPTION"))
            LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "Account ID", "AcctID", objTdll.FNReadResource(strMenuId & "_" & "AcctID", strlang, "CAPTION"))
            LTTCLnAmt.Text = FnAsgnCaptn(xmlDoc, "Loan Amount", "LnAmt", objTdll.FNReadResource(strMenuId & "_" & "LnAmt", strlang, "CAPTION"))
            LTTCSanctionAmt.Text = FnAsgnCaptn(xmlDoc, "Sanction Amount", "SanctionAmt", objTdll.FNReadResource(strMenuId & "_" & "SanctionAmt", strlang, "CAPTION"))
            ' Several date captions target controls ending in _TEXT, and the tag name passed is
            ' the field name without that suffix. For example, the tag for LTTDOpeningDt_TEXT is
            ' "OpeningDt", so its resource key ends in "_OpeningDt".
            LTTDOpeningDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "First Disb Date", "OpeningDt", objTdll.FNReadResource(strMenuId & "_" & "OpeningDt", strlang, "CAPTION"))
            LTTDValueDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Value Date", "ValueDt", objTdll.FNReadResource(strMenuId & "_" & "ValueDt", strlang, "CAPTION"))
            LCBOCyID.Text = FnAsgnCaptn(xmlDoc, "Currency", "CyID", objTdll.FNReadResource(strMenuId & "_" & "CyID", strlang, "CAPTION"))
            LTTDSanctionDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date of  Sanction", "SanctionDt", objTdll.FNReadResource(strMenuId & "_" & "SanctionDt", strlang, "CAPTION"))
            LLBLExpiryDt.Text = FnAsgnCaptn(xmlDoc, "Date of Expiry", "ExpiryDt", objTdll.FNReadResource(strMenuId & "_" & "ExpiryDt", strlang, "CAPTION"))
            LTTNTenureDays.Text = FnAsgnCaptn(xmlDoc, "Period In Days", "TenureDays", objTdll.FNReadResource(strMenuId & "_" & "TenureDays", strlang, "CAPTION"))
            LTTNTenureMonths.Text = FnAsgnCaptn(xmlDoc, "Period In Months", "TenureMonths", objTdll.FNReadResource(strMenuId & "_" & "TenureMonths", strlang, "CAPTION"))
            LLBLDOB.Text = FnAsgnCaptn(xmlDoc, "Date of Birth", "DOB", objTdll.FNReadResource(strMenuId & "_" & "DOB", strlang, "CAPTION"))
            LLBLMemFatHusLName.Text = FnAsgnCaptn(xmlDoc, "SurName", "MemFatHusLName", objTdll.FNReadResource(strMenuId & "_" & "MemFatHusLName", strlang, "CAPTION"))
            LCHKWhetherRepatriate.Text = FnAsgnCaptn(xmlDoc, "Whether Repatriate", "WhetherRepatriate", objTdll.FNReadResource(strMenuId & "_" & "WhetherRepatriate", strlang, "CAPTION"))
            ' Button controls such as this one take their caption through the same call, so
            ' renaming a tag here also changes the resource key the button's text is read from.
            LBTNADDRESS.Text = FnAsgnCaptn(xmlDoc, "Address", "ADDRESS", objTdll.FNReadResource(strMenuId & "_" & "ADDRESS", strlang, "CAPTION"))
            LLBLMemLName.Text = FnAsgnCaptn(xmlDoc, "Account Name", "MemLName", objTdll.FNReadResource(strMenuId & "_" & "MemLName", strlang, "CAPTION"))
            LTXTPurpofLn.Text = FnAsgnCaptn(xmlDoc, "Purpose of Loan", "PurpofLn", objTdll.FNReadResource(strMenuId & "_" & "PurpofLn", strlang, "CAPTION"))
            LTTCAppliedAmt.Text = FnAsgnCaptn(xmlDoc, "Applied Amount", "AppliedAmt", objTdll.FNReadResource(strMenuId & "_" & "AppliedAmt", strlang, "CAPTION"))
            LTXTAlterAcctID.Text = FnAsgnCaptn(xmlDoc, "Alternative Account ID", "AlterAcctID", objTdll.FNReadResource(strMenuId & "_" & "AlterAcctID", strlang, "CAPTION"))
            LLBLDefaulterList.Text = FnAsgnCaptn(xmlDoc, "Defaulter List", "DefaulterList", objTdll.FNReadResource(strMenuId & "_" & "DefaulterList", strlang, "CAPTION"))
            LCHKAcctLevelAdd.Text = FnAsgnCaptn(xmlDoc, "Account Level Address", "AcctLevelAdd", objTdll.FNReadResource(strMenuId & "_" & "AcctLevelAdd", strlang, "CAPTION"))
            LTXTAppRegNo.Text = FnAsgnCaptn(xmlDoc, "Application Register Number", "AppRegNo", objTdll.FNReadResource(strMenuId & "_" & "AppRegNo", strlang, "CAPTION"))
            LCBOSplRateID.Text = FnAsgnCaptn(xmlDoc, "Special Rate", "SplRateID", objTdll.FNReadResource(strMenuId & "_" & "SplRateID", strlang, "CAPTION"))
            LTXTCusBrID.Text = FnAsgnCaptn(xmlDoc, "Customer Branch ID", "CusBrID", objTdll.FNReadResource(strMenuId & "_" & "CusBrID", strlang, "CAPTION"))
            LTXTSectorCode.Text = FnAsgnCaptn(xmlDoc, "Sector ", "SectorCode", objTdll.FNReadResource(strMenuId & "_" & "SectorCode", strlang, "CAPTION"))
            LCBOIntVariance.Text = FnAsgnCaptn(xmlDoc, "Interest Variance", "IntVariance", objTdll.FNReadResource(strMenuId & "_" & "IntVariance", strlang, "CAPTION"))
            LTTNIntVarRate.Text = FnAsgnCaptn(xmlDoc, "Interest Variance Rate", "IntVarRate", objTdll.FNReadResource(strMenuId & "_" & "IntVarRate", strlang, "CAPTION"))
            LTTCTotEligibleAmt.Text = FnAsgnCaptn(xmlDoc, "Loan Eligible Amount", "TotEligibleAmt", objTdll.FNReadResource(strMenuId & "_" & "TotEligibleAmt", strlang, "CAPTION"))
            LBTNInterestParameter.Text = FnAsgnCaptn(xmlDoc, "Interest Parameter", "InterestParameter", objTdll.FNReadResource(strMenuId & "_" & "InterestParameter", strlang, "CAPTION"))
            LTTNMoratoriumMonth.Text = FnAsgnCaptn(xmlDoc, "Moratorium Months", "MoratoriumMonth", objTdll.FNReadResource(strMenuId & "_" & "MoratoriumMonth", strlang, "CAPTION"))
            LTTNBalanceDays.Text = FnAsgnCaptn(xmlDoc, "Moratorium Days", "BalanceDays", objTdll.FNReadResource(strMenuId & "_" & "BalanceDays", strlang, "CAPTION"))
            LTTDRepayStDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Prin. Repay St. Date", "RepayStDt", objTdll.FNReadResource(strMenuId & "_" & "RepayStDt", strlang, "CAPTION"))
            LBTNRepaymentCalc.Text = FnAsgnCaptn(xmlDoc, "Repayment Calculation", "RepaymentCalc", objTdll.FNReadResource(strMenuId & "_" & "RepaymentCalc", strlang, "CAPTION"))
            LLBLFirstMonInst.Text = FnAsgnCaptn(xmlDoc, "First Month Installment Amount", "FirstMonInst", objTdll.FNReadResource(strMenuId & "_" & "FirstMonInst", strlang, "CAPTION"))
            LLBLRestMonthInst.Text = FnAsgnCaptn(xmlDoc, "Rest Month Installment Amount", "RestMonthInst", objTdll.FNReadResource(strMenuId & "_" & "RestMonthInst", strlang, "CAPTION"))
            LBTNRepaymentSch.Text = FnAsgnCaptn(xmlDoc, "Repayment Schedule", "RepaymentSch", objTdll.FNReadResource(strMenuId & "_" & "RepaymentSch", strlang, "CAPTION"))
            LLBLInstallmentAmount.Text = FnAsgnCaptn(xmlDoc, "Principal Repayment Amount", "InstallmentAmount", objTdll.FNReadResource(strMenuId & "_" & "InstallmentAmount", strlang, "CAPTION"))
            LBTNInterestRate.Text = FnAsgnCaptn(xmlDoc, "Rate of Interest", "InterestRate", objTdll.FNReadResource(strMenuId & "_" & "InterestRate", strlang, "CAPTION"))
            LMULRemarks.Text = FnAsgnCaptn(xmlDoc, "Remarks", "Remarks", objTdll.FNReadResource(strMenuId & "_" & "Remarks", strlang, "CAPTION"))
            ' The tag name is used both as the argument and as the key suffix. Changing only one
            ' of the two would leave the resource key and the tag out of step.
            LCKLChargeId.Text = FnAsgnCaptn(xmlDoc, "A/C Charge", "ChargeId", objTdll.FNReadResource(strMenuId & "_" & "ChargeId", strlang, "CAPTION"))
            LLBLSurType.Text = FnAsgnCaptn(xmlDoc, "SurType", "SurType", objTdll.FNReadResource(strMenuId & "_" & "SurType", strlang, "CAPTION"))
            LLBLMemId.Text = FnAsgnCaptn(xmlDoc, "Member ID", "MemId", objTdll.FNReadResource(strMenuId & "_" & "MemId", strlang, "CAPTION"))
            LTXTEmpDgnCd.Text = FnAsgnCaptn(xmlDoc, "Designation", "EmpDgnCd", objTdll.FNReadResource(strMenuId & "_" & "EmpDgnCd", strlang, "CAPTION"))
            LTXTSanctionBy.Text = FnAsgnCaptn(xmlDoc, "Sanction Officer", "SanctionBy", objTdll.FNReadResource(strMenuId & "_" & "SanctionBy", strlang, "CAPTION"))
            LCBOSanctnAuth.Text = FnAsgnCaptn(xmlDoc, "Sanction Authority", "SanctnAuth", objTdll.FNReadResource(strMenuId & "_" & "SanctnAuth", strlang, "CAPTION"))
            LTXTLSONO.Text = FnAsgnCaptn(xmlDoc, "LSO NO", "LSONO", objTdll.FNReadResource(strMenuId & "_" & "LSONO", strlang, "CAPTION"))
            ' The GN_ headings use the same string for the English caption and the tag, so the
            ' literal caption and the resource key suffix stay identical.
            LTXTGN_CustomerInformation.Text = FnAsgnCaptn(xmlDoc, "CustomerInformation", "CustomerInformation", objTdll.FNReadResource(strMenuId & "_" & "CustomerInformation", strlang, "CAPTION"))
            LTXTGN_LoanInformation.Text = FnAsgnCaptn(xmlDoc, "LoanInformation", "LoanInformation", objTdll.FNReadResource(strMenuId & "_" & "LoanInformation", strlang, "CAPTION"))
            LTXTGN_AccountInformation.Text = FnAsgnCaptn(xmlDoc, "AccountInformation", "AccountInformation", objTdll.FNReadResource(strMenuId & "_" & "AccountInformation", strlang, "CAPTION"))
            LTXTGN_InterestInformation.Text = FnAsgnCaptn(xmlDoc, "InterestInformation", "InterestInformation", objTdll.FNReadResource(strMenuId & "_" & "InterestInformation", strlang, "CAPTION"))
            LTXTGN_RepaymentInformation.Text = FnAsgnCaptn(xmlDoc, "RepaymentInformation", "RepaymentInformation", objTdll.FNReadResource(strMenuId & "_" & "RepaymentInformation", strlang, "CAPTION"))
            LTXTGN_RemarkInformation.Text = FnAsgnCaptn(xmlDoc, "RemarkInformation", "RemarkInformation", objTdll.FNReadResource(strMenuId & "_" & "RemarkInformation", strlang, "CAPTION"))
            LCBOMortBy.Text = FnAsgnCaptn(xmlDoc, "Mortgage By", "MortBy", objTdll.FNReadResource(strMenuId & "_" & "MortBy", strlang, "CAPTION"))
            ' The control name uses DODeedDt but the tag and key use "DoDeedDt". Lookups follow
            ' the tag's exact casing, not the control's.
            LTTDDODeedDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Dt of dep of original title Deeds", "DoDeedDt", objTdll.FNReadResource(strMenuId & "_" & "DoDeedDt", strlang, "CAPTION"))
            LTTDDOMDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date of Mortgage", "DOMDt", objTdll.FNReadResource(strMenuId & "_" & "DOMDt", strlang, "CAPTION"))
            LTTDEcumFrmDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Encumberance certificate previously obtained From", "EcumFrmDt", objTdll.FNReadResource(strMenuId & "_" & "EcumFrmDt", strlang, "CAPTION"))
            LTTDEcumToDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Encumberance certificate previously obtained TO", "EcumToDt", objTdll.FNReadResource(strMenuId & "_" & "EcumToDt", strlang, "CAPTION"))
            LTTDFurEcumFrmDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Further Encumberance Certificate obtained From", "FurEcumFrmDt", objTdll.FNReadResource(strMenuId & "_" & "FurEcumFrmDt", strlang, "CAPTION"))
            LTTDFurEcumToDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Further Encumberance Certificate obtained TO", "FurEcumToDt", objTdll.FNReadResource(strMenuId & "_" & "FurEcumToDt", strlang, "CAPTION"))
            LTXTDocType.Text = FnAsgnCaptn(xmlDoc, "Document type", "DocType", objTdll.FNReadResource(strMenuId & "_" & "DocType", strlang, "CAPTION"))
            LTTNDocNum.Text = FnAsgnCaptn(xmlDoc, "Document number", "DocNum", objTdll.FNReadResource(strMenuId & "_" & "DocNum", strlang, "CAPTION"))
            LTTDDOCDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Document Date", "DOCDt", objTdll.FNReadResource(strMenuId & "_" & "DOCDt", strlang, "CAPTION"))
            LTXTSubReg.Text = FnAsgnCaptn(xmlDoc, "Sub Registrar", "SubReg", objTdll.FNReadResource(strMenuId & "_" & "SubReg", strlang, "CAPTION"))
            LTXTTaluka.Text = FnAsgnCaptn(xmlDoc, "Taluka", "Taluka", objTdll.FNReadResource(strMenuId & "_" & "Taluka", strlang, "CAPTION"))
            LTXTDistrict.Text = FnAsgnCaptn(xmlDoc, "District", "District", objTdll.FNReadResource(strMenuId & "_" & "District", strlang, "CAPTION"))
            ' A new field needs one more line in this pattern, with a tag name matching its
            ' resource key suffix, placed anywhere inside the Try block.
            LTXTPincode.Text = FnAsgnCaptn(xmlDoc, "Pincode", "Pincode", objTdll.FNReadResource(strMenuId & "_" & "Pincode", strlang, "CAPTION"))
          
        Catch
            ' A bare Throw rethrows the caught exception unchanged, keeping its original stack
            ' trace for the caller, and nothing here absorbs the error.
            Throw
        End Try
    End Sub
#End Region

#End Region


End Class
