' Builds the client-side behaviour and captions for the jewel loan view page. Each helper either
' emits a startup JavaScript block through RegisterStartupScript or rewrites page data in place.
' The toolbar type comes from ViewState or the child-page flag and is stored in a hidden field
' before the toolbar script runs. Focus, task and report scripts are registered under fixed keys,
' so only the first script per key is emitted in one request. The child menu arrives as a
' multi-table DataSet, is chained through nested relations into one XML tree and is bound to Xml2.
' Captions flow through a caption XmlDocument: ProcAsgnCaptn overwrites it from name/value rows,
' and ProcAsgnValToCaptn passes it to FnAsgnCaptn along with resources keyed by menu ID.
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.HttpContext
Imports WELNONOFRW.FRW.TTDeveloper
Imports System.Xml
Imports DataAccessLayer
Imports OM
Imports ClosedXML
Imports ClosedXML.Excel


Partial Public Class UL_JewelLoan_View
    Inherits System.Web.UI.Page

#Region "Sub Routine"

#Region "Change To Pre Toolbar Action"
    ''' <summary>
    ''' Picks whether the toolbar is built for a page with child pages ("Y") or without ("N"). It
    ''' records that value in HdnScrType so the client can read it, then emits one script that
    ''' builds the toolbar and afterwards switches its buttons for the same type, in that order.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim StrScript As String
            Dim StrScrType As String

            ' A type saved in ViewState from an earlier request wins; only when none is stored
            ' does blnHasChildPage choose between Y and N.
            If Me.ViewState("ScrType") <> Nothing Then
                StrScrType = CType(Me.ViewState("ScrType"), String)
            Else
                If blnHasChildPage Then
                    StrScrType = "Y"
                Else
                    StrScrType = "N"
                End If
            End If

            ' Trimmed here and again inside the script, so the hidden field and both toolbar calls
            ' receive the same value.
            HdnScrType.Value = Trim(StrScrType)

            StrScript = "<SCRIPT language='javascript'>" & _
                      "objTB.Build('" & Trim(StrScrType) & "');" & _
                      "objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');" & _
                      "</SCRIPT>"
            ' RegisterStartupScript ignores a second script under the same key within one request,
            ' so if this method is called twice only the first toolbar script is emitted.
            RegisterStartupScript("ChangeToPreTBAction", StrScript)
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "SetFocus"
    ''' <summary>
    ''' ctrl must be the element's client-side id, because the script looks it up with
    ''' document.getElementById; focus moves only when that element is not disabled.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim StrScript As String

            StrScript = "<SCRIPT language='javascript'>" & _
                        "if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};" & _
                        "</SCRIPT>"
            ' All focus requests share the key "focus", so only the first SetFocus call in a
            ' request takes effect.
            RegisterStartupScript("focus", StrScript)
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Register OMTask"
    ''' <summary>
    ''' strTaskGroup is raw JavaScript and is wrapped in a script tag as is, without escaping.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim strScript As String
            'Checking condition for Starting new Task from Process Bar.
            'If this sub is called from Process Bar,then we should not run ProcessBar otherwise infinite loop going to start.
            strScript = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            ' Two different keys let one normal task script and one process-bar task script both
            ' be emitted in the same request; a repeated call with the same key is dropped.
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", strScript)
            Else
                RegisterStartupScript("DefaultOMTask", strScript)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Clear OMTask DS"
    ''' <summary>
    ''' Resets the seven per-control task columns of every TBLOMTASK row to empty strings while
    ''' keeping the rows themselves. The table and all seven columns must exist, otherwise the
    ''' exception is rethrown; an empty table leaves the loop with nothing to do.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim i As Integer
            Dim dtOMTask As DataRow

            ' Rows are changed in place, so the caller's DataSet holds the cleared values after
            ' return.
            For i = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                dtOMTask = dsFlds.Tables("TBLOMTASK").Rows(i)
                dtOMTask.Item("CTLID") = ""
                dtOMTask.Item("ENABLE") = ""
                dtOMTask.Item("VISIBLE") = ""
                dtOMTask.Item("READONLY") = ""
                dtOMTask.Item("ROWHIDE") = ""
                dtOMTask.Item("CLEARCTL") = ""
                dtOMTask.Item("FOCUSTOCTRL") = ""
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Assign menubar"
    ''' <summary>
    ''' Copies caption overrides from DView into the caption XML. Each row's Name holds the menu ID,
    ''' one separator character and the control name, and its Value becomes that control's caption.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim i As Integer
        Dim StrPrntPth As String
        Dim strMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
        Dim ActNode As XmlNode
        Try

            For i = 0 To DView.Count - 1
                ' Mid skips the menu ID plus one character. For menu ID "M01" and Name
                ' "M01_MemId", Mid starts at position 5 and yields "MemId", giving
                ' DETAIL/Table[PageCtlName='MemId']/PageCtlName.
                StrPrntPth = "DETAIL/Table[PageCtlName='" & Mid(CStr(DView(i)("Name")), strMenuId.Length + 2) & "']/PageCtlName"
                ActNode = xmlDoc.SelectSingleNode(StrPrntPth)
                ' Rows whose control name matches no Table element are skipped without error.
                If Not IsNothing(ActNode) Then
                    Dim LstOfXmlNodes As XmlNodeList
                    LstOfXmlNodes = ActNode.ParentNode.SelectNodes("PageCtlCaption")
                    ' Only the first PageCtlCaption under the matching Table is overwritten; a
                    ' Table without one is left unchanged.
                    If LstOfXmlNodes.Count > 0 Then
                        LstOfXmlNodes.Item(0).InnerText = CStr(DView(i)("Value"))
                    End If
                End If
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Child Menu"
    ''' <summary>
    ''' Builds the child menu for the toolbar text StrToolTxt and shows it in Xml2, or hides Xml2
    ''' when the returned data signals there is nothing to show.
    ''' </summary>
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim MainDataset As New DataSet
            Dim i, j As Integer
            Dim StrMnuId As String
            Dim xmlString As String
            Dim xmlDoc As New XmlDocument

            ' A MID in the query string takes precedence over the one kept in the hidden
            ' query-string field.
            If Request.QueryString("MID") <> "" Then
                StrMnuId = Request.QueryString("MID")
            Else
                StrMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            End If

            ' Now is read once, so the date and time parts of the first argument come from the
            ' same instant.
            Dim dtNow As DateTime = Now
            ' The first argument joins the session user id, the SCR value, the formatted date, two
            ' spaces and the time of day; the other arguments pass the tool text, user id, menu id
            ' and job role.
            MainDataset = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, StrToolTxt, Session("evUsrId"), StrMnuId, Session("evJobRole"))

            MainDataset.DataSetName = "menubars"

            If MainDataset.Tables.Count > 0 Then
                MainDataset.Tables(0).TableName = "menus"
                ' A first table whose first column is named Exit means the menu is hidden and
                ' nothing else is built.
                If MainDataset.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If

            If MainDataset.Tables.Count > 1 Then
                ' An empty second table means there are no menu items, so the menu is hidden
                ' instead of being rendered with empty groups.
                If MainDataset.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                End If
                MainDataset.Tables(1).TableName = "items"
                ' Links column 0 of menus to column 0 of the second table. Because constraints are
                ' created, duplicate parent keys or child rows without a parent make Relations.Add
                ' throw; Nested makes GetXml write each child inside its parent element.
                Dim parentRelation As New Data.DataRelation("items", MainDataset.Tables(0).Columns(0), MainDataset.Tables(1).Columns(0), True)
                MainDataset.Relations.Add(parentRelation)
                parentRelation.Nested = True
            End If
            ' Renames tables 1..n to items1..itemsN and chains each level to the next through
            ' column 1 of the parent and column 0 of the child. With four tables, items1 feeds
            ' items2 and items2 feeds items3, under relations named items1 and items2, which
            ' differ from the relation named items.
            For i = 1 To MainDataset.Tables.Count - 1
                MainDataset.Tables(i).TableName = "items" & CStr(i)

                ' The last table has no next level, so it gets no outgoing relation.
                If i + 1 <= MainDataset.Tables.Count - 1 Then
                    Dim parent1Relation As New DataRelation("items" & CStr(i), MainDataset.Tables(i).Columns(1), MainDataset.Tables(i + 1).Columns(0), True)
                    MainDataset.Relations.Add(parent1Relation)
                    parent1Relation.Nested = True
                End If
            Next
            xmlString = MainDataset.GetXml
            ' Turns every numbered level tag back into items so all nesting levels share one
            ' element name. Matching the closing > keeps <items1> from also rewriting <items10>.
            If MainDataset.Tables.Count > 1 Then
                For j = 1 To MainDataset.Tables.Count - 1
                    xmlString = Replace(xmlString, "<items" & CStr(j) & ">", "<items>")
                    xmlString = Replace(xmlString, "</items" & CStr(j) & ">", "</items>")
                Next
            End If

            ' With no tables at all nothing is loaded and Xml2 keeps whatever visibility it
            ' already had.
            If MainDataset.Tables.Count > 0 Then
                xmlDoc.LoadXml(xmlString)
                ' Xml2 is made visible only here, after the document has loaded successfully.
                Xml2.Document = xmlDoc
                Xml2.Visible = True
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Generate Report"
    ''' <summary>
    ''' Doubles backslashes so a Windows-style path survives inside the JavaScript string literal.
    ''' The popup is named OpenReport, so later calls reuse the same browser window.
    ''' </summary>
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            StrReportPath = StrReportPath.Replace("\", "\\")
            Dim strScript As String = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", strScript)
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Populate Page label"
    ''' <summary>
    ''' Fills every label and group-box caption by passing the caption XML, an English default, a
    ''' key and a resource lookup to FnAsgnCaptn.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            Dim strMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)

            ' Each call passes the default English caption, the key used in the caption XML, and
            ' the resource "<menu id>_<key>". The key argument and the resource suffix must stay
            ' identical when a label is added or renamed.
            Me.LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Jewel Loan", "PGCaption", objTdll.FNReadResource(strMenuId & "_PGCaption", strlang, "CAPTION"))

            Me.LVLBMemId.Text = FnAsgnCaptn(xmlDoc, "Member ID", "MemId", objTdll.FNReadResource(strMenuId & "_MemId", strlang, "CAPTION"))
            Me.LCKLChargeId.Text = FnAsgnCaptn(xmlDoc, "A/C Charge", "ChargeId", objTdll.FNReadResource(strMenuId & "_ChargeId", strlang, "CAPTION"))
            Me.LVLBSurType.Text = FnAsgnCaptn(xmlDoc, "SurType", "SurType", objTdll.FNReadResource(strMenuId & "_SurType", strlang, "CAPTION"))
            Me.LVLBAppraiserFee.Text = FnAsgnCaptn(xmlDoc, "Appraiser Fee", "AppraiserFee", objTdll.FNReadResource(strMenuId & "_AppraiserFee", strlang, "CAPTION"))
            Me.LBTNInterestParameter.Text = FnAsgnCaptn(xmlDoc, "Interest Parameter", "InterestParameter", objTdll.FNReadResource(strMenuId & "_InterestParameter", strlang, "CAPTION"))
            Me.LBTNInterestRate.Text = FnAsgnCaptn(xmlDoc, "Rate of Interest", "InterestRate", objTdll.FNReadResource(strMenuId & "_InterestRate", strlang, "CAPTION"))
            Me.LMULRemarks.Text = FnAsgnCaptn(xmlDoc, "Remarks", "Remarks", objTdll.FNReadResource(strMenuId & "_Remarks", strlang, "CAPTION"))

            Me.LVLBIntVarRate.Text = FnAsgnCaptn(xmlDoc, "Interest Variance Rate", "IntVarRate", objTdll.FNReadResource(strMenuId & "_IntVarRate", strlang, "CAPTION"))
            Me.LVLBTotEligibleAmt.Text = FnAsgnCaptn(xmlDoc, "Total Eligible Amount", "TotEligibleAmt", objTdll.FNReadResource(strMenuId & "_TotEligibleAmt", strlang, "CAPTION"))
            Me.LVLBTotJLValue.Text = FnAsgnCaptn(xmlDoc, "Total Jewel Value", "TotJLValue", objTdll.FNReadResource(strMenuId & "_TotJLValue", strlang, "CAPTION"))
            Me.LCHKAcctLevelAdd.Text = FnAsgnCaptn(xmlDoc, "Account Level Address", "AcctLevelAdd", objTdll.FNReadResource(strMenuId & "_AcctLevelAdd", strlang, "CAPTION"))
            Me.LCBOSplRateID.Text = FnAsgnCaptn(xmlDoc, "Special Rate", "SplRateID", objTdll.FNReadResource(strMenuId & "_SplRateID", strlang, "CAPTION"))
            Me.LCBOIntVariance.Text = FnAsgnCaptn(xmlDoc, "Interest Variance", "IntVariance", objTdll.FNReadResource(strMenuId & "_IntVariance", strlang, "CAPTION"))
            Me.LCHKWhetherRepatriate.Text = FnAsgnCaptn(xmlDoc, "Whether Repatriate", "WhetherRepatriate", objTdll.FNReadResource(strMenuId & "_WhetherRepatriate", strlang, "CAPTION"))
            Me.LVLBPurpofLn.Text = FnAsgnCaptn(xmlDoc, "Purpose of Loan", "PurpofLn", objTdll.FNReadResource(strMenuId & "_PurpofLn", strlang, "CAPTION"))
            Me.LVLBAlterAcctID.Text = FnAsgnCaptn(xmlDoc, "Alternative Account ID", "AlterAcctID", objTdll.FNReadResource(strMenuId & "_AlterAcctID", strlang, "CAPTION"))
            ' The default text reads First Disb Date while the key is OpeningDt; the key and
            ' resource name, not the default text, tie this label to its stored caption.
            Me.LVLBOpeningDt.Text = FnAsgnCaptn(xmlDoc, "First Disb Date", "OpeningDt", objTdll.FNReadResource(strMenuId & "_OpeningDt", strlang, "CAPTION"))
            Me.LVLBExpiryDt.Text = FnAsgnCaptn(xmlDoc, "Date of Expiry", "ExpiryDt", objTdll.FNReadResource(strMenuId & "_ExpiryDt", strlang, "CAPTION"))
            Me.LVLBTenureMonths.Text = FnAsgnCaptn(xmlDoc, "Balance Months", "TenureMonths", objTdll.FNReadResource(strMenuId & "_TenureMonths", strlang, "CAPTION"))
            Me.LVLBTotIgnoreWt.Text = FnAsgnCaptn(xmlDoc, "Total Ignore Weight (In Grams)", "TotIgnoreWt", objTdll.FNReadResource(strMenuId & "_TotIgnoreWt", strlang, "CAPTION"))
            Me.LVLBTotNetWt.Text = FnAsgnCaptn(xmlDoc, "Total Net Weight (In Grams)", "TotNetWt", objTdll.FNReadResource(strMenuId & "_TotNetWt", strlang, "CAPTION"))
            Me.LVLBMemFatHusLName.Text = FnAsgnCaptn(xmlDoc, "SurName", "MemFatHusLName", objTdll.FNReadResource(strMenuId & "_MemFatHusLName", strlang, "CAPTION"))
            Me.LVLBSectorCode.Text = FnAsgnCaptn(xmlDoc, "Sector", "SectorCode", objTdll.FNReadResource(strMenuId & "_SectorCode", strlang, "CAPTION"))
            Me.LCBOJLOptionChg.Text = FnAsgnCaptn(xmlDoc, "Jewel Weighing Option", "JLOptionChg", objTdll.FNReadResource(strMenuId & "_JLOptionChg", strlang, "CAPTION"))
            Me.LVLBSanctionDt.Text = FnAsgnCaptn(xmlDoc, "Date of  Sanction", "SanctionDt", objTdll.FNReadResource(strMenuId & "_SanctionDt", strlang, "CAPTION"))
            Me.LVLBMemLName.Text = FnAsgnCaptn(xmlDoc, "Account Name", "MemLName", objTdll.FNReadResource(strMenuId & "_MemLName", strlang, "CAPTION"))
            Me.LVLBCusBrID.Text = FnAsgnCaptn(xmlDoc, "Customer Branch ID", "CusBrID", objTdll.FNReadResource(strMenuId & "_CusBrID", strlang, "CAPTION"))
            Me.LBTNAddress.Text = FnAsgnCaptn(xmlDoc, "Address", "Address", objTdll.FNReadResource(strMenuId & "_Address", strlang, "CAPTION"))
            Me.LVLBSanctionAmt.Text = FnAsgnCaptn(xmlDoc, "Sanction Amount", "SanctionAmt", objTdll.FNReadResource(strMenuId & "_SanctionAmt", strlang, "CAPTION"))
            Me.LVLBCyID.Text = FnAsgnCaptn(xmlDoc, "Currency", "CyID", objTdll.FNReadResource(strMenuId & "_CyID", strlang, "CAPTION"))
            Me.LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "Account ID", "AcctID", objTdll.FNReadResource(strMenuId & "_AcctID", strlang, "CAPTION"))
            Me.LVLBTotGrWt.Text = FnAsgnCaptn(xmlDoc, "Total Gross Weight (In Grams)", "TotGrWt", objTdll.FNReadResource(strMenuId & "_TotGrWt", strlang, "CAPTION"))
            Me.LVLBLnAmt.Text = FnAsgnCaptn(xmlDoc, "Loan Amount", "LnAmt", objTdll.FNReadResource(strMenuId & "_LnAmt", strlang, "CAPTION"))
            Me.LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(strMenuId & "_BrID", strlang, "CAPTION"))
            Me.LLBLPrdID.Text = FnAsgnCaptn(xmlDoc, "Product ID", "PrdID", objTdll.FNReadResource(strMenuId & "_PrdID", strlang, "CAPTION"))
            Me.LVLBCusID.Text = FnAsgnCaptn(xmlDoc, "Customer/Folio NO", "CusID", objTdll.FNReadResource(strMenuId & "_CusID", strlang, "CAPTION"))

            'groupbox captions
            Me.LTXTGN_CustomerInformation.Text = FnAsgnCaptn(xmlDoc, "CustomerInformation", "CustomerInformation", objTdll.FNReadResource(strMenuId & "_CustomerInformation", strlang, "CAPTION"))
            ' For group boxes the default text passed equals the key itself, spelling included,
            ' such as JewelConsolitatedInformation, so renaming one means changing the key,
            ' default and resource suffix together.
            Me.LTXTGN_LoanInformation.Text = FnAsgnCaptn(xmlDoc, "LoanInformation", "LoanInformation", objTdll.FNReadResource(strMenuId & "_LoanInformation", strlang, "CAPTION"))
            Me.LTXTGN_JewelInformation.Text = FnAsgnCaptn(xmlDoc, "JewelInformation", "JewelInformation", objTdll.FNReadResource(strMenuId & "_JewelInformation", strlang, "CAPTION"))
            Me.LTXTGN_JewelConsolitatedInformation.Text = FnAsgnCaptn(xmlDoc, "JewelConsolitatedInformation", "JewelConsolitatedInformation", objTdll.FNReadResource(strMenuId & "_JewelConsolitatedInformation", strlang, "CAPTION"))
            Me.LTXTGN_AccountInformation.Text = FnAsgnCaptn(xmlDoc, "AccountInformation", "AccountInformation", objTdll.FNReadResource(strMenuId & "_AccountInformation", strlang, "CAPTION"))
            Me.LTXTGN_InterestInformation.Text = FnAsgnCaptn(xmlDoc, "InterestInformation", "InterestInformation", objTdll.FNReadResource(strMenuId & "_InterestInformation", strlang, "CAPTION"))
            Me.LTXTGN_RemarkInformation.Text = FnAsgnCaptn(xmlDoc, "RemarkInformation", "RemarkInformation", objTdll.FNReadResource(strMenuId & "_RemarkInformation", strlang, "CAPTION"))

        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#End Region

End Class
