' Builds client-side startup scripts for this page and fills its menu and caption text. Toolbar
' mode, focus, task and report-window scripts are each wrapped in a script block and registered
' through RegisterStartupScript. The page emits only the first block registered under a given key
' in a request, so a later call with the same key is dropped. ProcChildMenu fetches a child-menu
' data set and renames and nests its tables, so that GetXml gives a menubars/menus/items tree for
' the Xml2 control. ProcAsgnCaptn and ProcAsgnValToCaptn set caption text, either from a view of
' name/value rows or from resource texts, and both use the menu id read from the hidden
' query-string field.
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONO.OM

Imports System.Xml
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Web
Partial Public Class UL_JewelLoan_Add
    Inherits System.Web.UI.Page

#Region "Reuse Function"


    ''' <summary>
    ''' Chooses the toolbar mode and hands it to the client. A stored ViewState "ScrType" value
    ''' wins. Otherwise the mode is "Y" when blnHasChildPage is set and "N" when it is not. The same
    ''' trimmed mode goes both into HdnScrType and into the script, so the posted field and the
    ''' rendered toolbar agree.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Const ScriptName As String = "ChangeToPreTBAction"
            Dim ScrStr As String
            Dim VSScrType As String

            ' Late-bound comparison with Nothing treats an empty string as unset, so a stored ""
            ' falls through to the child-page flag just as a missing key does.
            If ViewState("ScrType") <> Nothing Then
                VSScrType = ViewState("ScrType")
            Else
                If blnHasChildPage = True Then
                    VSScrType = "Y"
                Else
                    VSScrType = "N"
                End If
            End If
            HdnScrType.Value = Trim(VSScrType)
            ' objTB.Build must run before objTB.fnChangeTBBtn in the emitted script, and both
            ' receive the same mode letter.
            ScrStr = "<SCRIPT language='javascript'>objTB.Build('" + Trim(VSScrType) + "');objTB.fnChangeTBBtn('" + Trim(VSScrType) + "');</SCRIPT>"
            RegisterStartupScript(ScriptName, ScrStr)
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Emits a script that focuses the element with id ctrl only when it is not disabled. The id is
    ''' placed inside single-quoted JavaScript literals unescaped, so it must not contain a quote.
    ''' The fixed key "focus" means only the first SetFocus call in a request takes effect.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Const ScriptName As String = "focus"
            Dim ScrStr As String = "<SCRIPT language='javascript'>if (document.getElementById('" + ctrl + "').disabled == false){document.getElementById('" + ctrl + "').focus()};</SCRIPT>"
            RegisterStartupScript(ScriptName, ScrStr)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' strTaskGroup is raw JavaScript, wrapped as is in a script block. The two keys let one normal
    ''' task script and one script with IsFromPB set both render in the same request. A repeat call
    ''' with the same flag is ignored.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Const ScriptName As String = "OMTask"
            Dim ScrStr As String = "<SCRIPT language='javascript'>" + strTaskGroup + "</SCRIPT>"

            If IsFromPB = False Then
                RegisterStartupScript(ScriptName, ScrStr)
            Else
                RegisterStartupScript("DefaultOMTask", ScrStr)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Blanks the seven task columns of every row in TBLOMTASK while keeping the rows, so the row
    ''' count and any other columns are unchanged. The table and all seven columns must exist, or
    ''' the item access throws. An empty table gives iTot = -1, so the loop does not run.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Const TBL_NM = "TBLOMTASK"
            Const TBL_CTL = "CTLID"
            Const TBL_ENA = "ENABLE"
            Const TBL_VIS = "VISIBLE"
            Const TBL_READ = "READONLY"
            Const TBL_ROWH = "ROWHIDE"
            Const TBL_CLEAR = "CLEARCTL"
            Const TBL_FOCUS = "FOCUSTOCTRL"

            Dim i As Integer
            Dim iTot As Integer = dsFlds.Tables(TBL_NM).Rows.Count - 1

            For i = 0 To iTot
                With dsFlds.Tables(TBL_NM).Rows(i)
                    .Item(TBL_CTL) = ""
                    .Item(TBL_ENA) = ""
                    .Item(TBL_VIS) = ""
                    .Item(TBL_READ) = ""
                    .Item(TBL_ROWH) = ""
                    .Item(TBL_CLEAR) = ""
                    .Item(TBL_FOCUS) = ""
                End With
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Copies each view row's Value into the PageCtlCaption element beside the matching PageCtlName
    ''' in xmlDoc. Rows whose name has no matching node are skipped. Only the first PageCtlCaption
    ''' under that Table element is changed. The view must expose "Name" and "Value" columns.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        ' Read outside the Try block. Its length sets how many leading characters of each row name
        ' are dropped.
        Dim strMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
        Try
            Const CONTROL_CAPTION As String = "PageCtlCaption"
            Const CONTROL_PAGECTLNAME As String = "PageCtlName"
            Const CONTROL_DETAIL As String = "DETAIL"
            Const CONTROL_TABLE As String = "Table"

            Dim iTot As Integer
            Dim cnt As Integer
            Dim XmlNod As XmlNode
            Dim xmlList As XmlNodeList
            Dim NodeString As String

            iTot = DView.Count - 1
            For cnt = 0 To iTot
                ' Each view row's Name is expected as a prefix of strMenuId's length, one separator
                ' character, then the control name; Mid starts at length + 2 to skip both. For a
                ' 4-character prefix, "ABCD_BrID" gives "BrID" and the path
                ' DETAIL/Table[PageCtlName='BrID']/PageCtlName. A name holding a single quote
                ' would end the XPath literal early.
                NodeString = CONTROL_DETAIL & "/" & CONTROL_TABLE + "[" + CONTROL_PAGECTLNAME + "='" & Mid(DView(cnt)("Name"), strMenuId.Length + 2) & "']/" & CONTROL_PAGECTLNAME
                XmlNod = xmlDoc.SelectSingleNode(NodeString)
                If Not IsNothing(XmlNod) Then
                    ' ParentNode is the Table element, so the caption is looked up among the
                    ' siblings of the matched PageCtlName.
                    xmlList = XmlNod.ParentNode.SelectNodes(CONTROL_CAPTION)
                    If xmlList.Count > 0 Then
                        xmlList.Item(0).InnerText = DView(cnt)("Value")
                    End If
                End If
            Next cnt
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region "Page Specific Reuse Function"

    ''' <summary>
    ''' Loads the child menu for StrToolTxt and renders it through Xml2, or hides Xml2 when there is
    ''' nothing to show. The menu id comes from the MID query-string value when it is present, and
    ''' otherwise from the hidden page field.
    ''' </summary>
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try

            Dim i As Integer
            Dim ds_ChildMenu As New DataSet
            Dim strMnuId As String
            Dim mnurelation As DataRelation
            Dim iTot As Integer
            Dim strXml As String
            Dim StrXml_Menu As New XmlDocument

            If Request.QueryString("MID") <> "" Then
                strMnuId = Request.QueryString("MID")
            Else
                strMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            End If
            Dim dtNow As DateTime = Now
            ' The first argument joins the user id, the SCR page value, the formatted date, two
            ' spaces and the time of day. It is passed exactly as built.
            ds_ChildMenu = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, StrToolTxt, Session("evUsrId"), strMnuId, Session("evJobRole"))
            ds_ChildMenu.DataSetName = "menubars"

            '''For Checking Exit ModeIn "MENU" Table
            If ds_ChildMenu.Tables.Count > 0 Then
                ds_ChildMenu.Tables(0).TableName = "menus"
                ' A first table whose first column is named "Exit" signals that there is no menu.
                ' Xml2 is hidden and the rest of the method is skipped.
                If ds_ChildMenu.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If
            '''Creating Relation
            If ds_ChildMenu.Tables.Count > 1 Then
                If ds_ChildMenu.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                Else
                    ds_ChildMenu.Tables(1).TableName = "items"
                    ' createConstraints True requires unique values in the parent column and child
                    ' values present in the parent, otherwise Relations.Add throws. Nested makes
                    ' GetXml write each item inside its menu element.
                    mnurelation = New DataRelation("items", ds_ChildMenu.Tables(0).Columns(0), ds_ChildMenu.Tables(1).Columns(0), True)
                    ds_ChildMenu.Relations.Add(mnurelation)
                    mnurelation.Nested = True
                End If
            End If
            iTot = ds_ChildMenu.Tables.Count - 1
            ' Renames tables 1 onward to items1, items2 and so on, and chains column 1 of each
            ' table to column 0 of the next. For three tables the result is menus, items1 and
            ' items2, with relations menus.c0→items1.c0 and items1.c1→items2.c0. The last table
            ' gets no child relation.
            For i = 1 To iTot
                ds_ChildMenu.Tables(i).TableName = "items" & CStr(i)
                If i + 1 <= ds_ChildMenu.Tables.Count - 1 Then
                    mnurelation = New DataRelation("items" & CStr(i), ds_ChildMenu.Tables(i).Columns(1), ds_ChildMenu.Tables(i + 1).Columns(0), True)
                    ds_ChildMenu.Relations.Add(mnurelation)
                    mnurelation.Nested = True
                End If
            Next
            ' GetXml names elements after their tables. The loop below maps every numbered items
            ' element back to plain items, so every menu level uses the same tag.
            strXml = ds_ChildMenu.GetXml
            If ds_ChildMenu.Tables.Count > 1 Then
                iTot = ds_ChildMenu.Tables.Count - 1
                For i = 1 To iTot
                    ' Start 1 and count -1 replace every occurrence. The closing bracket in the
                    ' search text keeps items1 from matching items10.
                    strXml = Replace(strXml, "<items" & CStr(i) & ">", "<items>", 1, -1)
                    strXml = Replace(strXml, "</items" & CStr(i) & ">", "</items>", 1, -1)
                Next
            End If
            ' With no tables, Xml2 is left as it was. With a single non-Exit table, only the menus
            ' level is rendered.
            If ds_ChildMenu.Tables.Count > 0 Then
                StrXml_Menu.LoadXml(strXml)
                Xml2.Document = StrXml_Menu
                Xml2.Visible = True
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Emits a script that opens StrReportPath in a popup window named OpenReport. window.open
    ''' reuses an open window of that name, so a later report replaces the earlier one. The fixed
    ''' key allows one report per request.
    ''' </summary>
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)

        Try
            ' Backslashes are doubled so that they survive inside the single-quoted JavaScript
            ' literal. A single quote in the path would still end that literal.
            StrReportPath = StrReportPath.Replace("\", "\\")
            Dim ScrStr As String
            ScrStr = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", ScrStr)
        Catch ex As Exception
            Throw
        End Try

    End Sub
#End Region


    ''' <summary>
    ''' Each caption call receives a default text, the control name and the resource text read under
    ''' the key menu id + "_" + control name. For menu id "X", the branch caption key is
    ''' "X_BrID".
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Dim strMenuId As String
        Dim strCaptn As String
        Try
            ' The menu id comes only from the hidden page field here, unlike ProcChildMenu, which
            ' prefers the query string. It prefixes every resource key below.
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)


            ' The page caption is the one value with a fallback. When FnAsgnCaptn returns an empty
            ' string, the product name for the menu id is shown instead.
            strCaptn = FnAsgnCaptn(xmlDoc, "", "PGCaption", objTdll.FNReadResource(strMenuId + "_PGCaption", strlang, "CAPTION"))
            If strCaptn = "" Then
                LTXTPGCaption.Text = ObjDAL.FnGetPrdName(strMenuId)
            Else
                LTXTPGCaption.Text = strCaptn
            End If


            ' From here on each result is assigned directly, with no fallback, so an empty return
            ' leaves the label blank.
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(strMenuId + "_BrID", strlang, "CAPTION"))


            LLBLPrdID.Text = FnAsgnCaptn(xmlDoc, "Product ID", "PrdID", objTdll.FNReadResource(strMenuId + "_PrdID", strlang, "CAPTION"))


            LTXTCusID.Text = FnAsgnCaptn(xmlDoc, "Customer/Folio NO", "CusID", objTdll.FNReadResource(strMenuId + "_CusID", strlang, "CAPTION"))


            LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "Account ID", "AcctID", objTdll.FNReadResource(strMenuId + "_AcctID", strlang, "CAPTION"))


            LTTNTotGrWt.Text = FnAsgnCaptn(xmlDoc, "Total Gross Weight  (In Grams)", "TotGrWt", objTdll.FNReadResource(strMenuId + "_TotGrWt", strlang, "CAPTION"))


            LTTNTotIgnoreWt.Text = FnAsgnCaptn(xmlDoc, "Total Ignore Weight  (In Grams)", "TotIgnoreWt", objTdll.FNReadResource(strMenuId + "_TotIgnoreWt", strlang, "CAPTION"))


            LLBLTotNetWt.Text = FnAsgnCaptn(xmlDoc, "Total Net Weight  (In Grams)", "TotNetWt", objTdll.FNReadResource(strMenuId + "_TotNetWt", strlang, "CAPTION"))


            LTTCLnAmt.Text = FnAsgnCaptn(xmlDoc, "Loan Amount", "LnAmt", objTdll.FNReadResource(strMenuId + "_LnAmt", strlang, "CAPTION"))


            LBTNAddress.Text = FnAsgnCaptn(xmlDoc, "Address", "Address", objTdll.FNReadResource(strMenuId + "_Address", strlang, "CAPTION"))


            LLBLMemFatHusLName.Text = FnAsgnCaptn(xmlDoc, "SurName", "MemFatHusLName", objTdll.FNReadResource(strMenuId + "_MemFatHusLName", strlang, "CAPTION"))


            LMULPartiOfJewels.Text = FnAsgnCaptn(xmlDoc, "Particular of Jewels", "PartiOfJewels", objTdll.FNReadResource(strMenuId + "_PartiOfJewels", strlang, "CAPTION"))


            LTTNNoOfItems.Text = FnAsgnCaptn(xmlDoc, "No. of Items", "NoOfItems", objTdll.FNReadResource(strMenuId + "_NoOfItems", strlang, "CAPTION"))


            LTTNGrWt.Text = FnAsgnCaptn(xmlDoc, "Gross Weight  (In Grams)", "GrWt", objTdll.FNReadResource(strMenuId + "_GrWt", strlang, "CAPTION"))


            LTTNIgnoreWt.Text = FnAsgnCaptn(xmlDoc, "Ignore Weight  (In Grams)", "IgnoreWt", objTdll.FNReadResource(strMenuId + "_IgnoreWt", strlang, "CAPTION"))


            LLBLNetWt.Text = FnAsgnCaptn(xmlDoc, "Net Weight  (In Grams)", "NetWt", objTdll.FNReadResource(strMenuId + "_NetWt", strlang, "CAPTION"))


            LTTCSanctionAmt.Text = FnAsgnCaptn(xmlDoc, "Sanction Amount", "SanctionAmt", objTdll.FNReadResource(strMenuId + "_SanctionAmt", strlang, "CAPTION"))


            LTTDOpeningDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "First Disb Date", "OpeningDt", objTdll.FNReadResource(strMenuId + "_OpeningDt", strlang, "CAPTION"))


            LCBOCyID.Text = FnAsgnCaptn(xmlDoc, "Currency", "CyID", objTdll.FNReadResource(strMenuId + "_CyID", strlang, "CAPTION"))


            LTTDSanctionDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date of  Sanction", "SanctionDt", objTdll.FNReadResource(strMenuId + "_SanctionDt", strlang, "CAPTION"))


            LLBLExpiryDt.Text = FnAsgnCaptn(xmlDoc, "Date of Expiry", "ExpiryDt", objTdll.FNReadResource(strMenuId + "_ExpiryDt", strlang, "CAPTION"))


            LTTNTenureMonths.Text = FnAsgnCaptn(xmlDoc, "Period In Months", "TenureMonths", objTdll.FNReadResource(strMenuId + "_TenureMonths", strlang, "CAPTION"))


            LLBLMemLName.Text = FnAsgnCaptn(xmlDoc, "Account Name", "MemLName", objTdll.FNReadResource(strMenuId + "_MemLName", strlang, "CAPTION"))


            LCHKWhetherRepatriate.Text = FnAsgnCaptn(xmlDoc, "Whether Repatriate", "WhetherRepatriate", objTdll.FNReadResource(strMenuId + "_WhetherRepatriate", strlang, "CAPTION"))


            LTXTPurpofLn.Text = FnAsgnCaptn(xmlDoc, "Purpose of Loan", "PurpofLn", objTdll.FNReadResource(strMenuId + "_PurpofLn", strlang, "CAPTION"))


            LTXTAlterAcctID.Text = FnAsgnCaptn(xmlDoc, "Alternative Account ID", "AlterAcctID", objTdll.FNReadResource(strMenuId + "_AlterAcctID", strlang, "CAPTION"))


            LLBLDefaulterList.Text = FnAsgnCaptn(xmlDoc, "Defaulter List", "DefaulterList", objTdll.FNReadResource(strMenuId + "_DefaulterList", strlang, "CAPTION"))


            LTXTCusBrID.Text = FnAsgnCaptn(xmlDoc, "Customer Branch ID", "CusBrID", objTdll.FNReadResource(strMenuId + "_CusBrID", strlang, "CAPTION"))


            LCHKAcctLevelAdd.Text = FnAsgnCaptn(xmlDoc, "Account Level Address", "AcctLevelAdd", objTdll.FNReadResource(strMenuId + "_AcctLevelAdd", strlang, "CAPTION"))


            LCBOSplRateID.Text = FnAsgnCaptn(xmlDoc, "Special Rate", "SplRateID", objTdll.FNReadResource(strMenuId + "_SplRateID", strlang, "CAPTION"))


            LTXTSectorCode.Text = FnAsgnCaptn(xmlDoc, "Sector", "SectorCode", objTdll.FNReadResource(strMenuId + "_SectorCode", strlang, "CAPTION"))


            LCBOJLOptionChg.Text = FnAsgnCaptn(xmlDoc, "Jewel Weighing Option", "JLOptionChg", objTdll.FNReadResource(strMenuId + "_JLOptionChg", strlang, "CAPTION"))


            LCBOIntVariance.Text = FnAsgnCaptn(xmlDoc, "Interest Variance", "IntVariance", objTdll.FNReadResource(strMenuId + "_IntVariance", strlang, "CAPTION"))


            LTTNIntVarRate.Text = FnAsgnCaptn(xmlDoc, "Interest Variance Rate", "IntVarRate", objTdll.FNReadResource(strMenuId + "_IntVarRate", strlang, "CAPTION"))


            LLBLTotEligibleAmt.Text = FnAsgnCaptn(xmlDoc, "Total Eligible Amount", "TotEligibleAmt", objTdll.FNReadResource(strMenuId + "_TotEligibleAmt", strlang, "CAPTION"))


            LLBLTotJLValue.Text = FnAsgnCaptn(xmlDoc, "Total Jewel Value", "TotJLValue", objTdll.FNReadResource(strMenuId + "_TotJLValue", strlang, "CAPTION"))


            LCBOJewelType.Text = FnAsgnCaptn(xmlDoc, "Jewel Type", "JewelType", objTdll.FNReadResource(strMenuId + "_JewelType", strlang, "CAPTION"))


            LLBLJLValue.Text = FnAsgnCaptn(xmlDoc, "Jewel Value", "JLValue", objTdll.FNReadResource(strMenuId + "_JLValue", strlang, "CAPTION"))


            LLBLEligibleAmt.Text = FnAsgnCaptn(xmlDoc, "Eligible Amount", "EligibleAmt", objTdll.FNReadResource(strMenuId + "_EligibleAmt", strlang, "CAPTION"))


            LBTNInterestParameter.Text = FnAsgnCaptn(xmlDoc, "Interest Parameter", "InterestParameter", objTdll.FNReadResource(strMenuId + "_InterestParameter", strlang, "CAPTION"))


            LBTNInterestRate.Text = FnAsgnCaptn(xmlDoc, "Rate of Interest", "InterestRate", objTdll.FNReadResource(strMenuId + "_InterestRate", strlang, "CAPTION"))


            LMULRemarks.Text = FnAsgnCaptn(xmlDoc, "Remarks", "Remarks", objTdll.FNReadResource(strMenuId + "_Remarks", strlang, "CAPTION"))


            LCKLChargeId.Text = FnAsgnCaptn(xmlDoc, "A/C Charge", "ChargeId", objTdll.FNReadResource(strMenuId + "_ChargeId", strlang, "CAPTION"))


            LLBLSurType.Text = FnAsgnCaptn(xmlDoc, "SurType", "SurType", objTdll.FNReadResource(strMenuId + "_SurType", strlang, "CAPTION"))


            LLBLAppraiserFee.Text = FnAsgnCaptn(xmlDoc, "Appraiser Fee", "AppraiserFee", objTdll.FNReadResource(strMenuId + "_AppraiserFee", strlang, "CAPTION"))


            LLBLMemId.Text = FnAsgnCaptn(xmlDoc, "Member ID", "MemId", objTdll.FNReadResource(strMenuId + "_MemId", strlang, "CAPTION"))


            LTXTNewAccountID.Text = FnAsgnCaptn(xmlDoc, "New Account ID", "NewAccountID", objTdll.FNReadResource(strMenuId + "_NewAccountID", strlang, "CAPTION"))


            ' The section headings pass the same text as both the default and the control name.
            ' Their resource keys follow the same menu id + "_" + name pattern.
            LTXTGN_CustomerInformation.Text = FnAsgnCaptn(xmlDoc, "CustomerInformation", "CustomerInformation", objTdll.FNReadResource(strMenuId + "_CustomerInformation", strlang, "CAPTION"))

            LTXTGN_JewelInformation.Text = FnAsgnCaptn(xmlDoc, "JewelInformation", "JewelInformation", objTdll.FNReadResource(strMenuId + "_JewelInformation", strlang, "CAPTION"))

            LTXTGN_JewelConsolitatedInformation.Text = FnAsgnCaptn(xmlDoc, "JewelConsolitatedInformation", "JewelConsolitatedInformation", objTdll.FNReadResource(strMenuId + "_JewelConsolitatedInformation", strlang, "CAPTION"))

            LTXTGN_LoanInformation.Text = FnAsgnCaptn(xmlDoc, "LoanInformation", "LoanInformation", objTdll.FNReadResource(strMenuId + "_LoanInformation", strlang, "CAPTION"))

            LTXTGN_AccountInformation.Text = FnAsgnCaptn(xmlDoc, "AccountInformation", "AccountInformation", objTdll.FNReadResource(strMenuId + "_AccountInformation", strlang, "CAPTION"))

            LTXTGN_InterestInformation.Text = FnAsgnCaptn(xmlDoc, "InterestInformation", "InterestInformation", objTdll.FNReadResource(strMenuId + "_InterestInformation", strlang, "CAPTION"))

            LTXTGN_RemarkInformation.Text = FnAsgnCaptn(xmlDoc, "RemarkInformation", "RemarkInformation", objTdll.FNReadResource(strMenuId + "_RemarkInformation", strlang, "CAPTION"))
        Catch ex As Exception
            Throw
        End Try

    End Sub

End Class
