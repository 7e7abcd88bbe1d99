' Supports a loan-on-cash-certificate view page by writing client startup scripts, filling
' captions and building a menu tree. Several methods read the menu id from field MID of the hidden
' HdnPageQryStrVal value. ProcAsgnCaptn edits a caption XML document in place from DataView rows,
' and ProcAsgnValToCaptn passes that document with each control key to FnAsgnCaptn to fill the
' page labels. ProcChildMenu turns a nested menu DataSet into XML for the Xml2 control, and the
' other methods emit focus, toolbar, report and task scripts or blank a task DataSet. Every method
' rethrows any exception to its caller unchanged.
Imports System.IO.Directory
Imports System.Xml
Imports WELNONOFRW.FRW
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports OM_LOANS.TP_OMLN
Imports OM_LOANS.TP_LNQUE
Imports DAL_LOANS.TP_LoanApps
Imports OM_LOANS.FRW.OMFormat
Imports System.Web.UI.HtmlControls

Partial Public Class UL_LoanOnCashCertificate_View
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "


    ''' <summary>
    ''' Sets focus to the ctrl passed as parameter.
    ''' </summary>
    ''' <param name="ctrl">ID of the control on which focus needs to be set.</param>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            ' The script focuses the element with this id only when it is not disabled, so focus
            ' never lands on an inactive field.
            Dim strStartupScript As String = "<SCRIPT language='javascript'>if (document.getElementById('" + ctrl + "').disabled == false){document.getElementById('" + ctrl + "').focus()};</SCRIPT>"
            ' Under the fixed key "focus", only one focus script is registered per response;
            ' ASP.NET ignores a later registration with the same key.
            Page.RegisterStartupScript("focus", strStartupScript)
        Catch Ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Used to change toolbar action from IP to Pre related actions.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim strStartUpScript As String
            Dim StrScrType As String
            ' A mode kept in view state from an earlier request wins; otherwise the mode is "Y"
            ' when blnHasChildPage is set and "N" when it is not.
            If ViewState("ScrType") <> Nothing Then
                StrScrType = ViewState("ScrType")
            Else
                If blnHasChildPage Then
                    StrScrType = "Y"
                Else
                    StrScrType = "N"
                End If
            End If
            ' The hidden field carries the same trimmed mode to the browser, so client code and
            ' the two toolbar calls below see one value.
            HdnScrType.Value = Trim(StrScrType)
            strStartUpScript = "<SCRIPT language='javascript'>objTB.Build('" & Trim(StrScrType) & "');objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');</SCRIPT>"
            Page.RegisterStartupScript("ChangeToPreTBAction", strStartUpScript)
        Catch Ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Fills each label by passing FnAsgnCaptn the caption document, an English default text, the
    ''' control key and the resource text read for language strlang.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try

            ' Resource keys are the menu id from field 1 of the hidden value, then "_" and
            ' the control name, e.g. the menu id followed by "_BrID".
            Dim strMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            '---->DETAIL CAPTIONS
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Loan On Cash Certificate", "PGCaption", objTdll.FNReadResource(strMenuId & "_PGCaption", strlang, "CAPTION"))
            ' The same pattern repeats for every detail label: the second argument doubles as the
            ' suffix of the resource key.
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(strMenuId & "_BrID", strlang, "CAPTION"))
            LLBLPrdID.Text = FnAsgnCaptn(xmlDoc, "Product ID", "PrdID", objTdll.FNReadResource(strMenuId & "_PrdID", strlang, "CAPTION"))
            LVLBCusID.Text = FnAsgnCaptn(xmlDoc, "Customer/Folio NO", "CusID", objTdll.FNReadResource(strMenuId & "_CusID", strlang, "CAPTION"))
            LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "Account ID", "AcctID", objTdll.FNReadResource(strMenuId & "_AcctID", strlang, "CAPTION"))
            LVLBMemLName.Text = FnAsgnCaptn(xmlDoc, "Account Name", "MemLName", objTdll.FNReadResource(strMenuId & "_MemLName", strlang, "CAPTION"))
            LVLBLnAmt.Text = FnAsgnCaptn(xmlDoc, "Loan Amount", "LnAmt", objTdll.FNReadResource(strMenuId & "_LnAmt", strlang, "CAPTION"))
            LVLBSanctionAmt.Text = FnAsgnCaptn(xmlDoc, "Sanction Amount", "SanctionAmt", objTdll.FNReadResource(strMenuId & "_SanctionAmt", strlang, "CAPTION"))
            LVLBOpeningDt.Text = FnAsgnCaptn(xmlDoc, "First Disb Date", "OpeningDt", objTdll.FNReadResource(strMenuId & "_OpeningDt", strlang, "CAPTION"))
            LVLBCyID.Text = FnAsgnCaptn(xmlDoc, "Currency", "CyID", objTdll.FNReadResource(strMenuId & "_CyID", strlang, "CAPTION"))
            LVLBSanctionDt.Text = FnAsgnCaptn(xmlDoc, "Date of  Sanction", "SanctionDt", objTdll.FNReadResource(strMenuId & "_SanctionDt", strlang, "CAPTION"))
            LVLBExpiryDt.Text = FnAsgnCaptn(xmlDoc, "Date of Expiry", "ExpiryDt", objTdll.FNReadResource(strMenuId & "_ExpiryDt", strlang, "CAPTION"))
            LVLBDOB.Text = FnAsgnCaptn(xmlDoc, "Date of Birth", "DOB", objTdll.FNReadResource(strMenuId & "_DOB", strlang, "CAPTION"))
            LVLBMemFatHusLName.Text = FnAsgnCaptn(xmlDoc, "SurName", "MemFatHusLName", objTdll.FNReadResource(strMenuId & "_MemFatHusLName", strlang, "CAPTION"))
            LCHKWhetherRepatriate.Text = FnAsgnCaptn(xmlDoc, "Whether Repatriate", "WhetherRepatriate", objTdll.FNReadResource(strMenuId & "_WhetherRepatriate", strlang, "CAPTION"))
            LBTNADDRESS.Text = FnAsgnCaptn(xmlDoc, "Address", "ADDRESS", objTdll.FNReadResource(strMenuId & "_ADDRESS", strlang, "CAPTION"))
            LVLBPurpofLn.Text = FnAsgnCaptn(xmlDoc, "Purpose of Loan ", "PurpofLn", objTdll.FNReadResource(strMenuId & "_PurpofLn", strlang, "CAPTION"))
            LVLBCusBrID.Text = FnAsgnCaptn(xmlDoc, "Customer Branch ID ", "CusBrID", objTdll.FNReadResource(strMenuId & "_CusBrID", strlang, "CAPTION"))
            LVLBSectorCode.Text = FnAsgnCaptn(xmlDoc, "Sector", "SectorCode", objTdll.FNReadResource(strMenuId & "_SectorCode", strlang, "CAPTION"))
            LVLBAlterAcctID.Text = FnAsgnCaptn(xmlDoc, "Alternative Account ID", "AlterAcctID", objTdll.FNReadResource(strMenuId & "_AlterAcctID", strlang, "CAPTION"))
            LVLBDefaulterList.Text = FnAsgnCaptn(xmlDoc, "Defaulter List", "DefaulterList", objTdll.FNReadResource(strMenuId & "_DefaulterList", strlang, "CAPTION"))
            LCHKAcctLevelAdd.Text = FnAsgnCaptn(xmlDoc, "Account Level Address ", "AcctLevelAdd", objTdll.FNReadResource(strMenuId & "_AcctLevelAdd", strlang, "CAPTION"))
            LCBOSplRateID.Text = FnAsgnCaptn(xmlDoc, "Special Rate", "SplRateID", objTdll.FNReadResource(strMenuId & "_SplRateID", strlang, "CAPTION"))
            LBTNInterestParameter.Text = FnAsgnCaptn(xmlDoc, "Interest Parameter", "InterestParameter", objTdll.FNReadResource(strMenuId & "_InterestParameter", strlang, "CAPTION"))
            LBTNInterestRate.Text = FnAsgnCaptn(xmlDoc, "Rate of Interest", "InterestRate", objTdll.FNReadResource(strMenuId & "_InterestRate", strlang, "CAPTION"))
            LCBOIntVariance.Text = FnAsgnCaptn(xmlDoc, "Interest Variance ", "IntVariance", objTdll.FNReadResource(strMenuId & "_IntVariance", strlang, "CAPTION"))
            LVLBIntVarRate.Text = FnAsgnCaptn(xmlDoc, "Interest Variance Rate ", "IntVarRate", objTdll.FNReadResource(strMenuId & "_IntVarRate", strlang, "CAPTION"))
            LMULRemarks.Text = FnAsgnCaptn(xmlDoc, "Remarks", "Remarks", objTdll.FNReadResource(strMenuId & "_Remarks", strlang, "CAPTION"))
            LCKLChargeId.Text = FnAsgnCaptn(xmlDoc, "A/C Charge", "ChargeId", objTdll.FNReadResource(strMenuId & "_ChargeId", strlang, "CAPTION"))
            LVLBSurType.Text = FnAsgnCaptn(xmlDoc, "SurType", "SurType", objTdll.FNReadResource(strMenuId & "_SurType", strlang, "CAPTION"))
            LVLBMemId.Text = FnAsgnCaptn(xmlDoc, "Member ID", "MemId", objTdll.FNReadResource(strMenuId & "_MemId", strlang, "CAPTION"))

            'GROUP CAPTIONS
            LTXTGN_CustomerInformation.Text = FnAsgnCaptn(xmlDoc, "CustomerInformation", "CustomerInformation", objTdll.FNReadResource(strMenuId & "_CustomerInformation", strlang, "CAPTION"))
            LTXTGN_DepositInformation.Text = FnAsgnCaptn(xmlDoc, "DepositInformation", "DepositInformation", objTdll.FNReadResource(strMenuId & "_DepositInformation", strlang, "CAPTION"))
            LTXTGN_LoanInformation.Text = FnAsgnCaptn(xmlDoc, "LoanInformation", "LoanInformation", objTdll.FNReadResource(strMenuId & "_LoanInformation", strlang, "CAPTION"))
            LTXTGN_AccountInformation.Text = FnAsgnCaptn(xmlDoc, "AccountInformation", "AccountInformation", objTdll.FNReadResource(strMenuId & "_AccountInformation", strlang, "CAPTION"))
            LTXTGN_InterestInformation.Text = FnAsgnCaptn(xmlDoc, "InterestInformation", "InterestInformation", objTdll.FNReadResource(strMenuId & "_InterestInformation", strlang, "CAPTION"))
            LTXTGN_RemarkInformation.Text = FnAsgnCaptn(xmlDoc, "RemarkInformation", "RemarkInformation", objTdll.FNReadResource(strMenuId & "_RemarkInformation", strlang, "CAPTION"))
        Catch Ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Overwrites captions inside xmlDoc in place, so it must run before that document is used to
    ''' fill labels.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Try
            Dim XMLNote As XmlNodeList
            Dim strMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            Dim Xpath As String
            Dim Node As XmlNode
            Dim i As Integer
            ' Each row holds a resource Name and a caption Value; rows whose control has no entry
            ' in the document are skipped without error.
            For i = 0 To DView.Count - 1
                ' Mid is 1-based, so starting at length + 2 drops the menu id and the underscore:
                ' menu id "M12" (length 3) with Name "M12_BrID" starts at position 5 and gives
                ' "BrID".
                Xpath = "DETAIL/Table[PageCtlName='" & Mid(DView(i)("Name"), strMenuId.Length + 2) & "']/PageCtlName"
                Node = xmlDoc.SelectSingleNode(Xpath)
                If Not IsNothing(Node) Then
                    XMLNote = Node.ParentNode.SelectNodes("PageCtlCaption")
                    ' Only the first PageCtlCaption under the matched Table node is replaced; a
                    ' Table with no caption node is left as it is.
                    If XMLNote.Count > 0 Then
                        XMLNote.Item(0).InnerText = DView(i)("Value")
                    End If
                End If

            Next

        Catch Ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim dsMenu As DataSet = New DataSet()
            Dim strXml As String
            Dim xmDoc As XmlDocument = New XmlDocument()
            Dim drel As DataRelation
            Dim i, j As Integer
            Dim StrPageId As String
            ' The query string MID takes precedence, and the hidden field value is used only when
            ' MID is absent or empty.
            If Request.QueryString("MID") <> "" Then
                StrPageId = Request.QueryString("MID")
            Else
                StrPageId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            End If

            Dim dtNow As DateTime = Now
            ' The first argument joins the user id, the SCR hidden field, the formatted date, two
            ' spaces and the time of day; the job role is passed as well.
            dsMenu = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, StrToolTxt, Session("evUsrId"), StrPageId, Session("evJobRole"))

            'ADD DATA RELATIONS FOR ALL TABLES
            dsMenu.DataSetName = "menubars"
            If dsMenu.Tables.Count > 0 Then
                dsMenu.Tables(0).TableName = "menus"
                ' A first column named "Exit" makes the menu hidden and stops the build before any
                ' XML is produced.
                If dsMenu.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False  'IF RECORD EXISTS IN MENU TABLE
                    Exit Sub
                End If
            End If
            If dsMenu.Tables.Count > 1 Then
                'SO THAT XML TAG DOESNT GET CLOSED IMMEDIATELY ,IF MENU BARS NOT REQUIRED FOR DIFFERENT JOBROLES
                If dsMenu.Tables(1).Rows.Count = 0 Then
                    ' An empty second table also hides the menu, so no empty menus element is
                    ' emitted for job roles without items.
                    Xml2.Visible = False 'IF RECORD NOT EXISTS IN INNER MENU TABLE 
                    Exit Sub
                End If
                dsMenu.Tables(1).TableName = "items"
                ' With constraints on, the parent column gets a unique constraint, so duplicate
                ' menu keys in the first table make Relations.Add throw.
                drel = New DataRelation("items", dsMenu.Tables(0).Columns(0), dsMenu.Tables(1).Columns(0), True)
                dsMenu.Relations.Add(drel)
                drel.Nested = True
            End If

            j = dsMenu.Tables.Count - 1
            For i = 1 To j
                ' This also renames the second table from "items" to "items1"; the relation added
                ' above keeps its own name, and the tags are restored below.
                dsMenu.Tables(i).TableName = "items" & i  'Table Name is set to items,items1,items2...
                If i + 1 <= dsMenu.Tables.Count - 1 Then
                    ' Deeper levels link column 1 of each table to column 0 of the next, unlike
                    ' the top level, which links column 0 to column 0.
                    drel = New DataRelation("items" & i, dsMenu.Tables(i).Columns(1), dsMenu.Tables(i + 1).Columns(0), True)
                    dsMenu.Relations.Add(drel)
                    drel.Nested = True
                End If
            Next

            ' Nested relations make GetXml write child rows inside their parent rows instead of as
            ' flat lists.
            strXml = dsMenu.GetXml 'To generate the Xml with defined dataRelations
            If dsMenu.Tables.Count > 1 Then
                j = dsMenu.Tables.Count - 1
                For i = 1 To j
                    ' For tables menus, items1 and items2, every items1 and items2 tag becomes
                    ' items, so all levels share one element name in the XML.
                    strXml = Replace(strXml, "<items" & i & ">", "<items>")   'Table names are reset if further inner tables found
                    strXml = Replace(strXml, "</items" & i & ">", "</items>")
                Next i
            End If
            ' With no tables at all nothing is loaded, and Xml2 keeps its current visibility.
            If dsMenu.Tables.Count > 0 Then
                xmDoc.LoadXml(strXml)
                Xml2.Document = xmDoc
                Xml2.Visible = True
            End If
        Catch Ex As Exception

            Throw
        End Try
    End Sub

    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            ' Doubling backslashes keeps the path intact inside the single-quoted JavaScript
            ' string, e.g. a\b becomes a\\b in the script and a\b again in the browser.
            StrReportPath = StrReportPath.Replace("\", "\\")
            ' The popup name "OpenReport" makes later reports reuse the same window instead of
            ' opening new ones.
            Dim stropenReportPopup As String = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            Page.RegisterStartupScript("OpenReport", stropenReportPopup)

        Catch Ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The argument is raw script text and is placed between the script tags as is.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim strStartUpScript As String
            strStartUpScript = "<SCRIPT language='javascript'>" _
            & strTaskGroup & "</SCRIPT>"
            ' The two keys let a default task script and a normal task script both reach one
            ' response; a second call with the same key is ignored.
            If Not IsFromPB Then
                Page.RegisterStartupScript("OMTask", strStartUpScript)
            Else
                Page.RegisterStartupScript("DefaultOMTask", strStartUpScript)
            End If
        Catch Ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim i As Integer
            ' Rows are kept and only their control settings are blanked, so the row count stays
            ' the same for later reuse; a DataSet without a TBLOMTASK table fails here.
            For i = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                With dsFlds.Tables("TBLOMTASK").Rows(i)
                    .Item("CTLID") = ""
                    .Item("ENABLE") = ""
                    .Item("VISIBLE") = ""
                    .Item("READONLY") = ""
                    .Item("ROWHIDE") = ""
                    .Item("CLEARCTL") = ""
                    .Item("FOCUSTOCTRL") = ""
                End With
            Next
        Catch Ex As Exception
            Throw
        End Try
    End Sub

#End Region
End Class
