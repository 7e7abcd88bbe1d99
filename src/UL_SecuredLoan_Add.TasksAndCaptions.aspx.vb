' Builds the client-side behaviour and captions for the secured-loan add screen. Toolbar state,
' focus, task groups and report windows are each sent to the browser as startup scripts under
' fixed keys. A task dataset can be reset row by row, and captions come either from a data view
' written into the page XML or from per-control lookups combined with resource text. A child-menu
' dataset is turned into nested XML and shown through the Xml2 control, or that control is hidden
' when there is nothing to show. Every method rethrows any exception unchanged, so the calling
' page handles all failures.
Imports System.Data.SqlClient
Imports TTApplicationBlocks.Data
Imports TTApplicationBlocks.FrameWork
Imports IxteMex.Web
Imports IxteMex.Common
Imports System.Xml
Imports IxteMex
Imports DAL_LOANS
Imports OM_LOANS
Imports System.Data.OleDb
Imports System.Collections.Generic
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.SessionState
Imports System.Web.UI.HtmlControls
Imports System.Data
Imports System.Web
Imports System.Web.Security
Imports ClosedXML.Excel
Partial Public Class UL_SecuredLoan_Add
    Inherits System.Web.UI.Page

#Region " Variable Declaration  "

#End Region

#Region " Change  From ADD/EDIT Button to Save  "

    ''' <summary>
    ''' Picks the screen type from ViewState "ScrType" when it is set, and otherwise uses "Y" or "N"
    ''' depending on blnHasChildPage. The trimmed value is stored in HdnScrType so it posts back
    ''' with the form. The same value is then passed to both objTB.Build and objTB.fnChangeTBBtn, so
    ''' the hidden field and the client toolbar always agree.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim strbfrEditTBscript As String
            Dim strScrType As String
            If ViewState("ScrType") <> Nothing Then
                strScrType = ViewState("ScrType")
            Else
                If blnHasChildPage = True Then
                    strScrType = "Y"
                Else
                    strScrType = "N"
                End If
            End If
            HdnScrType.Value = Trim(strScrType)
            strbfrEditTBscript = "<SCRIPT language='javascript'>objTB.Build('" & Trim(strScrType) & "');objTB.fnChangeTBBtn('" & Trim(strScrType) & "');</SCRIPT>"
            ' Startup scripts are registered by key, and a second registration with the same key
            ' in one request is ignored. Only the first call to this method in a request reaches
            ' the browser.
            RegisterStartupScript("ChangeToPreTBAction", strbfrEditTBscript)
        Catch
            ' A bare Throw rethrows the original exception with its stack trace intact, so callers
            ' see the same failure they would see without this handler.
            Throw
        End Try
    End Sub

#End Region

#Region " Set Focus "

    ''' <summary>
    ''' ctrl must be the control's client-side id, because it is written straight into
    ''' getElementById. A quote inside it would end the script string early. The disabled check
    ''' keeps focus off controls the page has switched off.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim strFocusScript As String
            strFocusScript = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
            ' The fixed key "focus" means only the first focus request registered in a request is
            ' emitted.
            RegisterStartupScript("focus", strFocusScript)
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region " Procedure to Call OnClick Event of perticular control  "

    ''' <summary>
    ''' strTaskGroup is raw JavaScript that is only wrapped in script tags. The two keys let one
    ''' ordinary task script and one default task script (IsFromPB True) both go out in the same
    ''' response. A second script under the same key in that request is dropped.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim strOMScript As String
            strOMScript = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", strOMScript)
            Else
                RegisterStartupScript("DefaultOMTask", strOMScript)
            End If
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region " Clear OM Task DataSet "

    ''' <summary>
    ''' Blanks the seven task columns in each row of TBLOMTASK but keeps the rows, so the row count
    ''' and row order stay the same for whatever refills them. An empty table does nothing. A
    ''' missing table or column raises an error that is rethrown.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            '---------- Clear Old OM Task ------------
            Dim I As Integer
            Dim row As DataRow
            For I = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1

                row = dsFlds.Tables("TBLOMTASK").Rows(I)
                With row
                    .Item("CTLID") = ""
                    .Item("ENABLE") = ""
                    .Item("VISIBLE") = ""
                    .Item("READONLY") = ""
                    .Item("ROWHIDE") = ""
                    .Item("CLEARCTL") = ""
                    .Item("FOCUSTOCTRL") = ""
                End With
            Next
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region " Procedure to Assign Caption "

    ''' <summary>
    ''' Copies captions from a data view into the page XML. Each view row's Name holds the menu id,
    ''' one separator character, then the control name.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        ' The menu id is read before the Try, so a failure here is not passed through the handler
        ' below.
        Dim strMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
        Try
            Dim node As XmlNode
            Dim lStrCtlCaptn As XmlNodeList

            Dim strFilter As String
            Dim I As Integer


            For I = 0 To DView.Count - 1
                ' Mid starts at length+2 to skip the menu id and its separator. Example: with menu
                ' id "L01" (length 3) and Name "L01_LnAmt", Mid starts at position 5 and gives
                ' "LnAmt". That selects the DETAIL/Table whose PageCtlName is "LnAmt".
                strFilter = "DETAIL/Table[PageCtlName='" & Mid(DView.Item(I).Item("Name"), strMenuId.Length + 2) & "']/PageCtlName"
                node = xmlDoc.SelectSingleNode(strFilter)

                ' Rows whose control is not in the XML are skipped without error.
                If Not IsNothing(node) Then
                    lStrCtlCaptn = node.ParentNode.SelectNodes("PageCtlCaption")

                    ' Only the first PageCtlCaption under the matched table is overwritten, even
                    ' if there are several.
                    If lStrCtlCaptn.Count > 0 Then
                        lStrCtlCaptn.Item(0).InnerText = DView.Item(I).Item("Value")
                    End If
                End If

            Next
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region " Procedure to Show Child Menu and Generate Report "

    ''' <summary>
    ''' Builds a nested menu XML for Xml2 from a dataset of linked tables. Table 0 is the top level,
    ''' and each later table hangs off the one before it.
    ''' </summary>
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim dsChildTable As New DataSet
            Dim strMnuId As String
            Dim intSrno, intCount As Integer
            Dim strMenuXML As String
            Dim docMnu As New XmlDocument

            ' A MID in the query string takes priority over the value kept in the page's hidden
            ' query-string field.
            If Request.QueryString("MID") <> "" Then
                strMnuId = Request.QueryString("MID")
            Else
                strMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            End If
            Dim dtNow As DateTime = Now
            ' The first argument joins the user id, the screen value, the date formatted with
            ' Global_asax.DateFormat, two spaces and the time of day.
            dsChildTable = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, StrToolTxt, Session("evUsrId"), strMnuId, Session("evJobRole"))
            dsChildTable.DataSetName = "menubars"
            If dsChildTable.Tables.Count > 0 Then
                dsChildTable.Tables(0).TableName = "menus"
                ' A first column named "Exit" in table 0 is treated as a signal that there is no
                ' menu, so Xml2 is hidden and nothing else runs.
                If dsChildTable.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If
            If dsChildTable.Tables.Count > 1 Then
                ' A second table with no rows also hides Xml2 and stops.
                If dsChildTable.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                Else
                    dsChildTable.Tables(1).TableName = "items"
                    ' The True argument also creates constraints. Duplicate values in the parent's
                    ' first column, or child keys with no parent, make Relations.Add throw, and
                    ' the error is rethrown.
                    Dim rel As New DataRelation("items", dsChildTable.Tables(0).Columns(0), dsChildTable.Tables(1).Columns(0), True)
                    dsChildTable.Relations.Add(rel)
                    ' Nested relations make GetXml write each child row inside its parent row
                    ' instead of as a sibling list.
                    rel.Nested = True
                End If

            End If
            ' This loop renames tables 1 onward to items1, items2 and so on, so table 1 loses the
            ' name "items" it was just given. Each table links from its column 1 to column 0 of
            ' the next table. Example: with three tables you get menus, items1 and items2, a
            ' relation "items" from menus to items1, and a relation "items1" from items1 to
            ' items2.
            For intCount = 1 To dsChildTable.Tables.Count - 1

                dsChildTable.Tables(intCount).TableName = "items" & intCount
                If intCount + 1 <= dsChildTable.Tables.Count - 1 Then
                    Dim rel As New DataRelation("items" & intCount, dsChildTable.Tables(intCount).Columns(1), dsChildTable.Tables(intCount + 1).Columns(0), True)
                    dsChildTable.Relations.Add(rel)
                    rel.Nested = True
                End If
            Next
            strMenuXML = dsChildTable.GetXml

            If dsChildTable.Tables.Count > 1 Then
                For intSrno = 1 To dsChildTable.Tables.Count - 1
                    ' Every numbered element name is turned back into "items", so each nesting
                    ' level has the same tag. The closing angle bracket in the pattern keeps
                    ' "<items1>" from matching "<items10>".
                    strMenuXML = Replace(strMenuXML, "<items" & intSrno & ">", "<items>")
                    strMenuXML = Replace(strMenuXML, "</items" & intSrno & ">", "</items>")
                Next
            End If
            ' With no tables at all, Xml2 is left as it was. With exactly one table, the XML holds
            ' only the menus rows.
            If dsChildTable.Tables.Count > 0 Then
                docMnu.LoadXml(strMenuXML)
                Xml2.Document = docMnu
                Xml2.Visible = True
            End If

        Catch
            Throw
        End Try
    End Sub

#End Region

#Region " Procedure to Generate Report  "

    ''' <summary>
    ''' Opens a report in a browser window named "OpenReport", so repeated calls reuse that one
    ''' window instead of opening new ones.
    ''' </summary>
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            ' The path sits inside a single-quoted JavaScript string, where a backslash starts an
            ' escape. Example: C:\Rpt\a.pdf becomes C:\\Rpt\\a.pdf in the script, and the browser
            ' reads it back as C:\Rpt\a.pdf. A single quote in the path is not escaped and would
            ' end the string.
            StrReportPath = StrReportPath.Replace("\", "\\")
            Dim strScript As String
            strScript = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", strScript)
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Procedure to assign Caption to the controls  "

    ''' <summary>
    ''' Sets the label text for each field and section on the page. Each call passes the XML, an
    ''' English default, a control key, and the resource caption stored under "&lt;menu
    ''' id&gt;_&lt;key&gt;" for the current language strlang.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            Dim strCaption As String
            '---  Set caption to controls
            Dim strMenuId As String

            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)

            ' The page caption is the only call with an empty default. When the call returns empty
            ' text, the product name for the menu id is shown instead.
            strCaption = FnAsgnCaptn(xmlDoc,"", "PGCaption" ,objTdll.FNReadResource(strMenuId & "_PGCaption", strlang, "CAPTION"))
            If strCaption = "" Then
                LTXTPGCaption.Text = ObjDAL.FnGetPrdName(strMenuId)     
            Else
                LTXTPGCaption.Text = strCaption
            End If

            ' The key and the resource suffix are the same in every call. Example: with menu id
            ' "L01", the key "BrID" reads the resource "L01_BrID".
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID" ,"BrID" ,objTdll.FNReadResource(strMenuId & "_BrID", strlang, "CAPTION"))
            LLBLPrdID.Text = FnAsgnCaptn(xmlDoc, "Product ID" ,"PrdID" ,objTdll.FNReadResource(strMenuId & "_PrdID", strlang, "CAPTION"))
            LTXTCusID.Text =  FnAsgnCaptn(xmlDoc, "Customer/Folio NO" ,"CusID" ,objTdll.FNReadResource(strMenuId & "_CusID", strlang, "CAPTION"))
            LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "Account ID" ,"AcctID" ,objTdll.FNReadResource(strMenuId & "_AcctID", strlang, "CAPTION"))
            LTTCLnAmt.Text = FnAsgnCaptn(xmlDoc, "Loan Amount" ,"LnAmt" ,objTdll.FNReadResource(strMenuId & "_LnAmt", strlang, "CAPTION"))
            LTTCSanctionAmt.Text = FnAsgnCaptn(xmlDoc, "Sanction Amount" ,"SanctionAmt" ,objTdll.FNReadResource(strMenuId & "_SanctionAmt", strlang, "CAPTION"))
            LTTDOpeningDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "First Disb Date" ,"OpeningDt" ,objTdll.FNReadResource(strMenuId & "_OpeningDt", strlang, "CAPTION"))
            LTTDValueDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Value Date" ,"ValueDt" ,objTdll.FNReadResource(strMenuId & "_ValueDt", strlang, "CAPTION"))
            LCBOCyID.Text = FnAsgnCaptn(xmlDoc, "Currency" ,"CyID" ,objTdll.FNReadResource(strMenuId & "_CyID", strlang, "CAPTION"))
            LTTDSanctionDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date of  Sanction" ,"SanctionDt" ,objTdll.FNReadResource(strMenuId & "_SanctionDt", strlang, "CAPTION"))
            LLBLExpiryDt.Text = FnAsgnCaptn(xmlDoc, "Date of Expiry" ,"ExpiryDt" ,objTdll.FNReadResource(strMenuId & "_ExpiryDt", strlang, "CAPTION"))
            LTTNTenureDays.Text = FnAsgnCaptn(xmlDoc, "Period In Days" ,"TenureDays" ,objTdll.FNReadResource(strMenuId & "_TenureDays", strlang, "CAPTION"))
            LTTNTenureMonths.Text = FnAsgnCaptn(xmlDoc, "Period In Months" ,"TenureMonths" ,objTdll.FNReadResource(strMenuId & "_TenureMonths", strlang, "CAPTION"))
            LLBLDOB.Text = FnAsgnCaptn(xmlDoc, "Date of Birth" ,"DOB" ,objTdll.FNReadResource(strMenuId & "_DOB", strlang, "CAPTION"))
            LLBLMemFatHusLName.Text = FnAsgnCaptn(xmlDoc, "SurName" ,"MemFatHusLName" ,objTdll.FNReadResource(strMenuId & "_MemFatHusLName", strlang, "CAPTION"))
            LCHKWhetherRepatriate.Text = FnAsgnCaptn(xmlDoc, "Whether Repatriate" ,"WhetherRepatriate" ,objTdll.FNReadResource(strMenuId & "_WhetherRepatriate", strlang, "CAPTION"))
            LBTNADDRESS.Text = FnAsgnCaptn(xmlDoc, "Address" ,"ADDRESS" ,objTdll.FNReadResource(strMenuId & "_ADDRESS", strlang, "CAPTION"))
            LLBLMemLName.Text = FnAsgnCaptn(xmlDoc, "Account Name" ,"MemLName" ,objTdll.FNReadResource(strMenuId & "_MemLName", strlang, "CAPTION"))
            LTXTPurpofLn.Text = FnAsgnCaptn(xmlDoc, "Purpose of Loan" ,"PurpofLn" ,objTdll.FNReadResource(strMenuId & "_PurpofLn", strlang, "CAPTION"))
            LTTCAppliedAmt.Text = FnAsgnCaptn(xmlDoc, "Applied Amount" ,"AppliedAmt" ,objTdll.FNReadResource(strMenuId & "_AppliedAmt", strlang, "CAPTION"))
            LTXTAlterAcctID.Text = FnAsgnCaptn(xmlDoc, "Alternative Account ID" ,"AlterAcctID" ,objTdll.FNReadResource(strMenuId & "_AlterAcctID", strlang, "CAPTION"))
            LLBLDefaulterList.Text = FnAsgnCaptn(xmlDoc, "Defaulter List" ,"DefaulterList" ,objTdll.FNReadResource(strMenuId & "_DefaulterList", strlang, "CAPTION"))
            LCHKAcctLevelAdd.Text = FnAsgnCaptn(xmlDoc, "Account Level Address" ,"AcctLevelAdd" ,objTdll.FNReadResource(strMenuId & "_AcctLevelAdd", strlang, "CAPTION"))
            LTXTAppRegNo.Text = FnAsgnCaptn(xmlDoc, "Application Register Number" ,"AppRegNo" ,objTdll.FNReadResource(strMenuId & "_AppRegNo", strlang, "CAPTION"))
            LCBOSplRateID.Text = FnAsgnCaptn(xmlDoc, "Special Rate" ,"SplRateID" ,objTdll.FNReadResource(strMenuId & "_SplRateID", strlang, "CAPTION"))
            LTXTCusBrID.Text = FnAsgnCaptn(xmlDoc, "Customer Branch ID" ,"CusBrID" ,objTdll.FNReadResource(strMenuId & "_CusBrID", strlang, "CAPTION"))
            LTXTSectorCode.Text = FnAsgnCaptn(xmlDoc, "Sector " ,"SectorCode" ,objTdll.FNReadResource(strMenuId & "_SectorCode", strlang, "CAPTION"))
            LCBOIntVariance.Text = FnAsgnCaptn(xmlDoc, "Interest Variance" ,"IntVariance" ,objTdll.FNReadResource(strMenuId & "_IntVariance", strlang, "CAPTION"))
            LTTNIntVarRate.Text = FnAsgnCaptn(xmlDoc, "Interest Variance Rate" ,"IntVarRate" ,objTdll.FNReadResource(strMenuId & "_IntVarRate", strlang, "CAPTION"))
            LTTCTotEligibleAmt.Text = FnAsgnCaptn(xmlDoc, "Loan Eligible Amount" ,"TotEligibleAmt" ,objTdll.FNReadResource(strMenuId & "_TotEligibleAmt", strlang, "CAPTION"))
            LBTNInterestParameter.Text = FnAsgnCaptn(xmlDoc, "Interest Parameter" ,"InterestParameter" ,objTdll.FNReadResource(strMenuId & "_InterestParameter", strlang, "CAPTION"))
            LTTNMoratoriumMonth.Text = FnAsgnCaptn(xmlDoc, "Moratorium Months" ,"MoratoriumMonth" ,objTdll.FNReadResource(strMenuId & "_MoratoriumMonth", strlang, "CAPTION"))
            LTTNBalanceDays.Text = FnAsgnCaptn(xmlDoc, "Moratorium Days" ,"BalanceDays" ,objTdll.FNReadResource(strMenuId & "_BalanceDays", strlang, "CAPTION"))
            LTTDRepayStDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Prin. Repay St. Date" ,"RepayStDt" ,objTdll.FNReadResource(strMenuId & "_RepayStDt", strlang, "CAPTION"))
            LBTNRepaymentCalc.Text = FnAsgnCaptn(xmlDoc, "Repayment Calculation" ,"RepaymentCalc" ,objTdll.FNReadResource(strMenuId & "_RepaymentCalc", strlang, "CAPTION"))
            LLBLFirstMonInst.Text = FnAsgnCaptn(xmlDoc, "First Month Installment Amount" ,"FirstMonInst" ,objTdll.FNReadResource(strMenuId & "_FirstMonInst", strlang, "CAPTION"))
            LLBLRestMonthInst.Text = FnAsgnCaptn(xmlDoc, "Rest Month Installment Amount" ,"RestMonthInst" ,objTdll.FNReadResource(strMenuId & "_RestMonthInst", strlang, "CAPTION"))
            LBTNRepaymentSch.Text = FnAsgnCaptn(xmlDoc, "Repayment Schedule" ,"RepaymentSch" ,objTdll.FNReadResource(strMenuId & "_RepaymentSch", strlang, "CAPTION"))
            LLBLInstallmentAmount.Text = FnAsgnCaptn(xmlDoc, "Principal Repayment Amount" ,"InstallmentAmount" ,objTdll.FNReadResource(strMenuId & "_InstallmentAmount", strlang, "CAPTION"))
            LBTNInterestRate.Text = FnAsgnCaptn(xmlDoc, "Rate of Interest" ,"InterestRate" ,objTdll.FNReadResource(strMenuId & "_InterestRate", strlang, "CAPTION"))
            LMULRemarks.Text = FnAsgnCaptn(xmlDoc, "Remarks" ,"Remarks" ,objTdll.FNReadResource(strMenuId & "_Remarks", strlang, "CAPTION"))
            LCKLChargeId.Text = FnAsgnCaptn(xmlDoc, "A/C Charge" ,"ChargeId" ,objTdll.FNReadResource(strMenuId & "_ChargeId", strlang, "CAPTION"))
            LLBLSurType.Text = FnAsgnCaptn(xmlDoc, "SurType" ,"SurType" ,objTdll.FNReadResource(strMenuId & "_SurType", strlang, "CAPTION"))
            LLBLMemId.Text = FnAsgnCaptn(xmlDoc, "Member ID" ,"MemId" ,objTdll.FNReadResource(strMenuId & "_MemId", strlang, "CAPTION"))
            LTXTEmpDgnCd.Text = FnAsgnCaptn(xmlDoc, "Designation" ,"EmpDgnCd" ,objTdll.FNReadResource(strMenuId & "_EmpDgnCd", strlang, "CAPTION"))
            LTXTSanctionBy.Text = FnAsgnCaptn(xmlDoc, "Sanction Officer" ,"SanctionBy" ,objTdll.FNReadResource(strMenuId & "_SanctionBy", strlang, "CAPTION"))
            LCBOSanctnAuth.Text = FnAsgnCaptn(xmlDoc, "Sanction Authority" ,"SanctnAuth" ,objTdll.FNReadResource(strMenuId & "_SanctnAuth", strlang, "CAPTION"))
            LTXTLSONO.Text = FnAsgnCaptn(xmlDoc, "LSO NO" ,"LSONO" ,objTdll.FNReadResource(strMenuId & "_LSONO", strlang, "CAPTION"))
            ' These GN_ labels are section headings rather than field captions, but they are
            ' resolved in the same way.
            LTXTGN_CustomerInformation.Text = FnAsgnCaptn(xmlDoc, "CustomerInformation" ,"CustomerInformation" ,objTdll.FNReadResource(strMenuId & "_CustomerInformation", strlang, "CAPTION"))
            LTXTGN_LoanInformation.Text = FnAsgnCaptn(xmlDoc, "LoanInformation" ,"LoanInformation" ,objTdll.FNReadResource(strMenuId & "_LoanInformation", strlang, "CAPTION"))
            LTXTGN_AccountInformation.Text = FnAsgnCaptn(xmlDoc, "AccountInformation" ,"AccountInformation" ,objTdll.FNReadResource(strMenuId & "_AccountInformation", strlang, "CAPTION"))
            LTXTGN_InterestInformation.Text = FnAsgnCaptn(xmlDoc, "InterestInformation" ,"InterestInformation" ,objTdll.FNReadResource(strMenuId & "_InterestInformation", strlang, "CAPTION"))
            LTXTGN_RepaymentInformation.Text = FnAsgnCaptn(xmlDoc, "RepaymentInformation" ,"RepaymentInformation" ,objTdll.FNReadResource(strMenuId & "_RepaymentInformation", strlang, "CAPTION"))
            LTXTGN_RemarkInformation.Text = FnAsgnCaptn(xmlDoc, "RemarkInformation" ,"RemarkInformation" ,objTdll.FNReadResource(strMenuId & "_RemarkInformation", strlang, "CAPTION"))
            LCBOMortBy.Text = FnAsgnCaptn(xmlDoc, "Mortgage By" ,"MortBy" ,objTdll.FNReadResource(strMenuId & "_MortBy", strlang, "CAPTION"))
            ' The key here is "DoDeedDt", which differs in letter case from the label's
            ' "DODeedDt". The resource name is built from the key, so a rename must keep the key
            ' and the resource entry in step.
            LTTDDODeedDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Dt of dep of original title Deeds" ,"DoDeedDt" ,objTdll.FNReadResource(strMenuId & "_DoDeedDt", strlang, "CAPTION"))
            LTTDDOMDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date of Mortgage" ,"DOMDt" ,objTdll.FNReadResource(strMenuId & "_DOMDt", strlang, "CAPTION"))
            ' The four encumbrance date captions come in From/To pairs. Changing one key means
            ' changing the matching resource entry for that menu.
            LTTDEcumFrmDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Encumberance certificate previously obtained From" ,"EcumFrmDt" ,objTdll.FNReadResource(strMenuId & "_EcumFrmDt", strlang, "CAPTION"))
            LTTDEcumToDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Encumberance certificate previously obtained TO" ,"EcumToDt" ,objTdll.FNReadResource(strMenuId & "_EcumToDt", strlang, "CAPTION"))
            LTTDFurEcumFrmDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Further Encumberance Certificate obtained From" ,"FurEcumFrmDt" ,objTdll.FNReadResource(strMenuId & "_FurEcumFrmDt", strlang, "CAPTION"))
            LTTDFurEcumToDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Further Encumberance Certificate obtained TO" ,"FurEcumToDt" ,objTdll.FNReadResource(strMenuId & "_FurEcumToDt", strlang, "CAPTION"))
            LTXTDocType.Text = FnAsgnCaptn(xmlDoc, "Document type" ,"DocType" ,objTdll.FNReadResource(strMenuId & "_DocType", strlang, "CAPTION"))
            LTTNDocNum.Text = FnAsgnCaptn(xmlDoc, "Document number" ,"DocNum" ,objTdll.FNReadResource(strMenuId & "_DocNum", strlang, "CAPTION"))
            LTTDDOCDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Document Date" ,"DOCDt" ,objTdll.FNReadResource(strMenuId & "_DOCDt", strlang, "CAPTION"))
            LTXTSubReg.Text = FnAsgnCaptn(xmlDoc, "Sub Registrar" ,"SubReg" ,objTdll.FNReadResource(strMenuId & "_SubReg", strlang, "CAPTION"))
            LTXTTaluka.Text = FnAsgnCaptn(xmlDoc, "Taluka" ,"Taluka" ,objTdll.FNReadResource(strMenuId & "_Taluka", strlang, "CAPTION"))
            LTXTDistrict.Text = FnAsgnCaptn(xmlDoc, "District" ,"District" ,objTdll.FNReadResource(strMenuId & "_District", strlang, "CAPTION"))
            ' The last caption set. Any new control on the page needs its own call here, or its
            ' label keeps the design-time text.
            LTXTPincode.Text = FnAsgnCaptn(xmlDoc, "Pincode" ,"Pincode" ,objTdll.FNReadResource(strMenuId & "_Pincode", strlang, "CAPTION"))

        Catch
            Throw
        End Try

    End Sub

#End Region

#Region "Control Declaration "

#End Region

End Class
