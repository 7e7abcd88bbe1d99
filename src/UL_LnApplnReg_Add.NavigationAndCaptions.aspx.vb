' Builds the loan application register page's child menu, opens report links in a pop-up window,
' and fills the form's labels with captions. The menu routine fetches a DataSet of menu rows,
' links its tables with nested relations so GetXml emits a tree, and hands that XML to the Xml2
' control. Both the menu and caption routines read the menu id from the HdnPageQryStrVal hidden
' field, though the menu routine prefers the MID query string value when one is present. Every
' routine rethrows any exception unchanged, so failures surface to the caller.
Imports WELNONOFRW.FRW
Imports System.Web
Imports System.Xml

Partial Public Class UL_LnApplnReg_Add
    Inherits System.Web.UI.Page
#Region "Page Variables Declaration"

#End Region 'Page Variables Declaration

#Region "Controls"

#End Region 'Controls

#Region "Procedures"

    ''' <summary>
    ''' Builds the menu tree for the given tool text and binds it to Xml2. Xml2 is hidden when the
    ''' service signals "Exit" or returns no item rows. When no tables come back at all, Xml2 is
    ''' left exactly as it was.
    ''' </summary>
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim XmlDocMnuDet As New DataSet
            Dim NumOfTabs As Integer
            Dim I As Integer
            Dim StrMnuId As String
            Dim myRelation As DataRelation
            Dim StrReportPath As String
            Dim XmlDoc As New XmlDocument
            ' In VB, a missing query string key is Nothing, and Nothing compares equal to "". So
            ' both an absent and an empty MID fall back to the hidden field value.
            If Request.QueryString("MID") <> "" Then
                StrMnuId = Request.QueryString("MID")
            Else
                StrMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            End If
            Dim dtNow As DateTime = Now
            ' The first argument joins the session user id, the SCR hidden value, the formatted
            ' current date, two spaces and the time of day. It therefore includes the moment of
            ' the call.
            XmlDocMnuDet = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, StrToolTxt, CStr(Session("evUsrId")), StrMnuId, CStr(Session("evJobRole")))
            ' The DataSet and table names become the XML element names that GetXml writes, so the
            ' markup depends on them.
            XmlDocMnuDet.DataSetName = "menubars"
            If XmlDocMnuDet.Tables.Count > 0 Then
                XmlDocMnuDet.Tables(0).TableName = "menus"
                ' A first column named "Exit" is treated as a stop signal rather than as menu
                ' data.
                If XmlDocMnuDet.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If
            ' Menus with no item rows are hidden instead of being rendered as empty.
            If (XmlDocMnuDet.Tables.Count > 1) Then
                If (XmlDocMnuDet.Tables(1).Rows.Count = 0) Then
                    Xml2.Visible = False
                    Exit Sub
                End If
                XmlDocMnuDet.Tables(1).TableName = "items"
                ' This links menus.col0 to items.col0 with a constraint, so every item row must
                ' match a menu row. Nested = True makes GetXml write item elements inside their
                ' menu element.
                myRelation = New DataRelation("items", XmlDocMnuDet.Tables(0).Columns(0), XmlDocMnuDet.Tables(1).Columns(0), True)
                XmlDocMnuDet.Relations.Add(myRelation)
                myRelation.Nested = True
            End If
            ' With no tables this is -1, and the loop below does not run.
            NumOfTabs = XmlDocMnuDet.Tables.Count - 1
            For I = 1 To NumOfTabs
                ' Table 1 is renamed here too, from "items" to "items1". Each level gets a
                ' distinct name, because a DataSet cannot hold two tables with the same name.
                XmlDocMnuDet.Tables(I).TableName = "items" & I
                If (I + 1) <= (XmlDocMnuDet.Tables.Count - 1) Then
                    ' Each deeper level joins column 1 of its parent to column 0 of the child.
                    ' Example with 3 tables: menus.col0 links to items1.col0, and items1.col1
                    ' links to items2.col0. The last table gets no child relation.
                    myRelation = New DataRelation("items" & I, XmlDocMnuDet.Tables(I).Columns(1), XmlDocMnuDet.Tables(I + 1).Columns(0), True)
                    XmlDocMnuDet.Relations.Add(myRelation)
                    myRelation.Nested = True
                End If
            Next
            ' Despite its name, this variable holds the generated XML text, not a path.
            StrReportPath = XmlDocMnuDet.GetXml
            If (XmlDocMnuDet.Tables.Count > 1) Then
                NumOfTabs = XmlDocMnuDet.Tables.Count - 1
                For I = 1 To NumOfTabs
                    ' This collapses the numbered tags back to a uniform "items" element at every
                    ' depth. The closing ">" in the search text keeps "<items1>" from matching
                    ' "<items10>".
                    StrReportPath = Replace(StrReportPath, "<items" & I & ">", "<items>")
                    StrReportPath = Replace(StrReportPath, "</items" & I & ">", "</items>")
                Next
            End If
            ' LoadXml runs only when there is content. An empty DataSet would produce no usable
            ' root here.
            If (XmlDocMnuDet.Tables.Count > 0) Then
                XmlDoc.LoadXml(StrReportPath)
                Xml2.Document = XmlDoc
                Xml2.Visible = True
            End If
        Catch
            Throw
        End Try
    End Sub


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Opens the report link in a new window
    ''' </summary>
    ''' <param name="strReportPath"></param>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            ' A backslash is an escape character inside a JavaScript string, so each one is
            ' doubled. This keeps a path such as a\b intact inside the quoted window.open
            ' argument.
            StrReportPath = StrReportPath.Replace("\", "\\")
            ' The window name 'OpenReport' makes repeated opens reuse the same browser window
            ' instead of creating new ones.
            Dim strscript As String = "<script language='javascript'>window.open('" + StrReportPath + "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            ' Startup scripts are registered per key. A second registration with "OpenReport" in
            ' the same request is ignored.
            RegisterStartupScript("OpenReport", strscript)
        Catch
            Throw
        End Try
    End Sub


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Reads and Assign Values to Captions
    ''' </summary>
    ''' <param name="xmlDoc">XmlDocument</param>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            ' Unlike the menu routine, this reads the menu id only from the hidden field and never
            ' from the query string.
            Dim strMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            ' Each caption comes from FnAsgnCaptn, which receives the XML document, a default
            ' English text, a control key and a resource value. The resource key is the menu id,
            ' an underscore and the control key, for example menu id M gives "M_PGCaption".
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "LOAN APPLICATION REGISTER", "PGCaption", objTdll.FNReadResource(strMenuId + "_" + "PGCaption", strlang, "CAPTION"))
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "BranchID", "BrID", objTdll.FNReadResource(strMenuId + "_" + "BrID", strlang, "CAPTION"))
            LTXTPrdID.Text = FnAsgnCaptn(xmlDoc, "ProductID", "PrdID", objTdll.FNReadResource(strMenuId + "_" + "PrdID", strlang, "CAPTION"))
            LTXTLANo.Text = FnAsgnCaptn(xmlDoc, "LoanApplication No", "LANo", objTdll.FNReadResource(strMenuId + "_" + "LANo", strlang, "CAPTION"))
            LTTDReceiptDate_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date of Receipt", "ReceiptDate", objTdll.FNReadResource(strMenuId + "_" + "ReceiptDate", strlang, "CAPTION"))
            LTXTCusID.Text = FnAsgnCaptn(xmlDoc, "Customer/Folio NO", "CusID", objTdll.FNReadResource(strMenuId + "_" + "CusID", strlang, "CAPTION"))
            LTXTMemLName.Text = FnAsgnCaptn(xmlDoc, "MemberLastName", "MemLName", objTdll.FNReadResource(strMenuId + "_" + "MemLName", strlang, "CAPTION"))
            LTXTMemNo.Text = FnAsgnCaptn(xmlDoc, "Member No.", "MemNo", objTdll.FNReadResource(strMenuId + "_" + "MemNo", strlang, "CAPTION"))
            LADDADDRESS.Text = FnAsgnCaptn(xmlDoc, "ADDRESS", "ADDRESS", objTdll.FNReadResource(strMenuId + "_" + "ADDRESS", strlang, "CAPTION"))
            LTXTPurpose.Text = FnAsgnCaptn(xmlDoc, "Purpose of Loan", "Purpose", objTdll.FNReadResource(strMenuId + "_" + "Purpose", strlang, "CAPTION"))
            LTTNAmtApplied.Text = FnAsgnCaptn(xmlDoc, "Amount Applied", "AmtApplied", objTdll.FNReadResource(strMenuId + "_" + "AmtApplied", strlang, "CAPTION"))
            LTTNAmtRecommended.Text = FnAsgnCaptn(xmlDoc, "Amount Recommended", "AmtRecommended", objTdll.FNReadResource(strMenuId + "_" + "AmtRecommended", strlang, "CAPTION"))
            LCBOApplnStatus.Text = FnAsgnCaptn(xmlDoc, "Application Status", "ApplnStatus", objTdll.FNReadResource(strMenuId + "_" + "ApplnStatus", strlang, "CAPTION"))
            ' The default text here contains two spaces, and it is passed as written.
            LTTDLSONODate_TEXT.Text = FnAsgnCaptn(xmlDoc, "LSO  Date", "LSONODate", objTdll.FNReadResource(strMenuId + "_" + "LSONODate", strlang, "CAPTION"))
            LTTDBCS_Sent_HO_TEXT.Text = FnAsgnCaptn(xmlDoc, "BCS Sent Date", "BCS_Sent_HO", objTdll.FNReadResource(strMenuId + "_" + "BCS_Sent_HO", strlang, "CAPTION"))
            LTTDEVC_Sent_HO_TEXT.Text = FnAsgnCaptn(xmlDoc, "EUC Sent Date", "EVC_Sent_HO", objTdll.FNReadResource(strMenuId + "_" + "EVC_Sent_HO", strlang, "CAPTION"))
            LTTNSancAmt.Text = FnAsgnCaptn(xmlDoc, "Sanction Amount", "SancAmt", objTdll.FNReadResource(strMenuId + "_" + "SancAmt", strlang, "CAPTION"))
            LTTNLoanAmt.Text = FnAsgnCaptn(xmlDoc, "Loan Amount", "LoanAmt", objTdll.FNReadResource(strMenuId + "_" + "LoanAmt", strlang, "CAPTION"))
            LTTDSancDate_TEXT.Text = FnAsgnCaptn(xmlDoc, "Sanction Date", "SancDate", objTdll.FNReadResource(strMenuId + "_" + "SancDate", strlang, "CAPTION"))
            LCBOTitle.Text = FnAsgnCaptn(xmlDoc, "Title", "Title", objTdll.FNReadResource(strMenuId + "_" + "Title", strlang, "CAPTION"))
            LTXTInitial.Text = FnAsgnCaptn(xmlDoc, "Initial", "Initial", objTdll.FNReadResource(strMenuId + "_" + "Initial", strlang, "CAPTION"))
            LTXTSanctionBy.Text = FnAsgnCaptn(xmlDoc, "Sanction By", "SanctionBy", objTdll.FNReadResource(strMenuId + "_" + "SanctionBy", strlang, "CAPTION"))
            LTTDDateoffinalDisb_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date Of Final Disb", "DateoffinalDisb", objTdll.FNReadResource(strMenuId + "_" + "DateoffinalDisb", strlang, "CAPTION"))
            LTXTPrdName.Text = FnAsgnCaptn(xmlDoc, "Loan Scheme", "PrdName", objTdll.FNReadResource(strMenuId + "_" + "PrdName", strlang, "CAPTION"))
            LCBOServCharge.Text = FnAsgnCaptn(xmlDoc, "ServCharge", "ServCharge", objTdll.FNReadResource(strMenuId + "_" + "ServCharge", strlang, "CAPTION"))
            LTTDInspectionDate_TEXT.Text = FnAsgnCaptn(xmlDoc, "InspectionDate", "InspectionDate", objTdll.FNReadResource(strMenuId + "_" + "InspectionDate", strlang, "CAPTION"))
            LTXTLoanNo.Text = FnAsgnCaptn(xmlDoc, "LoanNo", "LoanNo", objTdll.FNReadResource(strMenuId + "_" + "LoanNo", strlang, "CAPTION"))
            LTTDDateoffirstDisb_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date Of First Disb", "DateoffirstDisb", objTdll.FNReadResource(strMenuId + "_" + "DateoffirstDisb", strlang, "CAPTION"))
            ' The default text ("CusType") and the resource key ("Type") differ here. Changing one
            ' does not change the other.
            LCBOType.Text = FnAsgnCaptn(xmlDoc, "CusType", "Type", objTdll.FNReadResource(strMenuId + "_" + "Type", strlang, "CAPTION"))
            LTXTJointID.Text = FnAsgnCaptn(xmlDoc, "CustomerID", "JointID", objTdll.FNReadResource(strMenuId + "_" + "JointID", strlang, "CAPTION"))
            LTXTAppFName.Text = FnAsgnCaptn(xmlDoc, "FirstName", "AppFName", objTdll.FNReadResource(strMenuId + "_" + "AppFName", strlang, "CAPTION"))
            LTXTAppLName.Text = FnAsgnCaptn(xmlDoc, "LastName", "AppLName", objTdll.FNReadResource(strMenuId + "_" + "AppLName", strlang, "CAPTION"))
            LTXTMemberNo.Text = FnAsgnCaptn(xmlDoc, "MemberNo", "MemberNo", objTdll.FNReadResource(strMenuId + "_" + "MemberNo", strlang, "CAPTION"))
            LTTNServAmout.Text = FnAsgnCaptn(xmlDoc, "Amout Collected", "ServAmout", objTdll.FNReadResource(strMenuId + "_" + "ServAmout", strlang, "CAPTION"))
            LTTDServDate_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date", "ServDate", objTdll.FNReadResource(strMenuId + "_" + "ServDate", strlang, "CAPTION"))
            ' NomAdd and ADDRESS are separate keys, so the two address labels can carry different
            ' captions.
            LADDNomAdd.Text = FnAsgnCaptn(xmlDoc, "Address", "NomAdd", objTdll.FNReadResource(strMenuId + "_" + "NomAdd", strlang, "CAPTION"))
            LTTNRecNo.Text = FnAsgnCaptn(xmlDoc, "RecNo", "RecNo", objTdll.FNReadResource(strMenuId + "_" + "RecNo", strlang, "CAPTION"))
            LTTNLSONO.Text = FnAsgnCaptn(xmlDoc, "LSONO", "LSONO", objTdll.FNReadResource(strMenuId + "_" + "LSONO", strlang, "CAPTION"))
        Catch
            ' Rethrowing keeps the original exception and stack trace. Any labels already set
            ' before the failure keep their new text.
            Throw
        End Try
    End Sub


#End Region 'Procedures

End Class
