' Handles the toolbar actions of the letter of credit page and the page's captions. Print, Delete,
' Edit, Add and Main Page Open go ahead only when their fetch call returns "-1"; any other result
' shows the message page with the current action code. The handlers share the ViewState flags
' ClrKeyFlds and ClrNonKeyFlds, which ProcClearAction reads later to decide which field groups to
' empty. Most handlers also prefix HdnDynTlBrChange with the action code and "#". Client behaviour
' such as focus, toolbar rebuild, report popup and task scripts is sent as startup scripts keyed
' by name, so one script per key reaches each response.
#Region "Imports"

Imports System.Xml
Imports System.Web
Imports System.Web.UI
Imports OM_LOANS

#End Region

Partial Public Class UL_LetterOfCredit_Add
    Inherits System.Web.UI.Page

#Region "PageEvents"

#End Region

#Region "Control Actions"

    ''' <summary>
    ''' Prints through FnPrintValues; on "-1" the report URL comes from the first row of
    ''' TBLCONTROLDEF, so an empty table makes Rows(0) throw. The URL becomes a popup script, and
    ''' focus then moves to the first control.
    ''' </summary>
    Private Sub ProcPrintAction()

        ' Each Try in this file catches and rethrows unchanged, so errors reach the caller with
        ' the original stack trace.
        Try
            Dim str As Object = FnPrintValues()
            If str <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                Dim dr As DataRow
                dr = dsFlds.Tables("TBLCONTROLDEF").Rows(0)

                ProcGenerateRpt(dr("URL"))

                dr = Nothing
                FnFocusToFirstCtl()
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Deletes through FnDeleteValues, then reloads the fields from the dataset. It sets both clear
    ''' flags so a following ProcClearAction empties key and non-key fields, then shows the "D"
    ''' message page with HdnErrMsgTxt at "-1".
    ''' </summary>
    Private Sub ProcDeleteAction()
        Try
            Dim str As Object = FnDeleteValues()
            If str <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                Me.FnRetriveFromDs()
                ' The action code is prepended, not replaced: with ToolTxt "D" and a prior value
                ' "X" the field becomes "D#X".
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                Me.FnShowMsgPage("D", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Resets the page to its empty state. It clears the status bar texts and their matching ev*
    ''' columns, hides the child menu and sets both clear flags. It drops the focus target, the task
    ''' group and the session toolbar action, then clears controls, dataset and key controls and
    ''' hides the non-key fields.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try
            ' A child page leaves the parent frame's controls alone; only a top-level page clears
            ' them.
            If Not IsChildPage Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)
            Xml2.Visible = False
            Me.ViewState("ClrKeyFlds") = True
            Me.ViewState("ClrNonKeyFlds") = True
            Me.ViewState("FocusToCtrl") = Nothing
            ' The session key joins the screen id from the hidden query string value with
            ' "PrntTlBarAXN", so screen "S1" uses "S1PrntTlBarAXN".
            Session(Me.FnRetPageHdnVal(HdnPageQryStrVal.Value, TBWPQS.SCR) & "PrntTlBarAXN") = Nothing
            Me.ViewState("OMTaskGroup") = Nothing
            FnChangeColValues("evTaskName", "", False)
            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            FnShowNonKeyFlds(False, True)

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Clears only what the last action asked for through the ViewState flags. An unset flag is
    ''' Nothing, which compares as False, so that group is left untouched.
    ''' </summary>
    Private Sub ProcClearAction()

        Try
            If Me.ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If Not IsChildPage Then
                    FnClearParentFrmKeyCtls()
                End If
                ' Skipped when a "focus" startup script, such as the one SetFocus registers, is
                ' already in this response, so an earlier focus request is not overridden.
                If Not Me.IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstKCtl()
                End If
            End If
            If Me.ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If Not IsChildPage Then
                    FnClearParentFrmCtls()
                End If
                If Not Me.IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstCtl()
                End If
            End If
            ' The dataset is cleared whatever the flags say.
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record for editing through FnRetValues. Both clear flags are set False, so a later
    ''' clear keeps every field. Buttons are enabled, but HDNDisableAll "Y" makes the record
    ''' read-only by disabling entry and sub controls.
    ''' </summary>
    Private Sub ProcEditAction()
        Try
            Dim str As Object = FnRetValues()

            If str <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                FnRetriveFromDs()

                ' A modified record marks the toolbar string: ToolTxt "E" with prior value "X"
                ' gives "E#D|Y:X"; otherwise "E#X".
                If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#D|Y:" & HdnDynTlBrChange.Value
                Else
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                End If

                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
                If HDNDisableAll.Value = "Y" Then
                    FnEnableCtls(False)
                    FnEnableSubCtls(False)
                End If
            End If
        Catch
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Prepares a new entry. Non-key controls, and for a top-level page the parent frame's ones,
    ''' are cleared before FnRetriveFromDs refills from the dataset. The flags make a later clear
    ''' keep the key fields and empty the rest.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            Dim str As Object = FnRetValues()
            If str <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                If Not IsChildPage Then
                    FnClearParentFrmCtls()
                End If
                FnClearCtls()
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = True
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)

            End If
        Catch
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Opens the configured page for the current record. MID, SCR, MPT and ACR come from the hidden
    ''' query string value and are passed on unchanged, plus SCRTYP and CHILD=YES for a child page.
    ''' DoLdCMenu is "N" when the fetch fails and "Y" before redirecting.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Try
            Dim strMenuId As String = Me.FnRetPageHdnVal(HdnPageQryStrVal.Value, TBWPQS.MID)
            Dim strScrId As String = Me.FnRetPageHdnVal(HdnPageQryStrVal.Value, TBWPQS.SCR)
            Dim strMenuPath As String = Me.FnRetPageHdnVal(HdnPageQryStrVal.Value, TBWPQS.MPT)
            Dim strAcrId As String = Me.FnRetPageHdnVal(HdnPageQryStrVal.Value, TBWPQS.ACR)

            Dim str As Object = FnRetValues()
            If str <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Me.ViewState("DoLdCMenu") = "N"
                Exit Sub
            Else

                ' Entity columns and the fields dataset are stored before leaving, so the target
                ' page can read them from storage and session.
                AsgnEntColintoStorage()
                AsgnDsfldsintoSession()
                Me.ViewState("DoLdCMenu") = "Y"

                If IsChildPage Then
                    ' Example: page "P.aspx", ACR "a", MID "m", SCR "s", MPT "p", type "t" gives
                    ' "P.aspx?ACR=a&MID=m&SCR=s&MPT=p&SCRTYP=t&CHILD=YES". False keeps the
                    ' response open, so the rest of the page lifecycle still runs.
                    Response.Redirect(StrOpenPageName & "?ACR=" & strAcrId & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                Else
                    Response.Redirect(StrOpenPageName & "?ACR=" & strAcrId & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                End If
            End If

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Shows the record read-only. ToolTxt is forced to "V" first, so the toolbar rebuild and the
    ''' "V#" prefix both use the view code. Entry and sub controls are disabled but buttons stay
    ''' enabled.
    ''' </summary>
    Private Sub ProcViewPgOpenAction()
        Try

            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()

            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

            Me.ViewState("ClrKeyFlds") = False
            Me.ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, False)
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)

            ' Uses this class's SetFocus, which registers under "focus" and therefore stops a
            ' later ProcClearAction in the same response from moving focus.
            Me.SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the client toolbar for the screen type. Stored ViewState "ScrType" wins; otherwise
    ''' it is "Y" when the page has a child page and "N" when not. The choice is copied to
    ''' HdnScrType and passed to objTB.Build and objTB.fnChangeTBBtn.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()

        Try

            Dim strEntireTLFunctions, StrTBScrType As String
            ' Under VB comparison an empty string also equals Nothing, so a stored "" falls
            ' through to the child-page test.
            If ViewState("ScrType") <> Nothing Then
                StrTBScrType = ViewState("ScrType")
            ElseIf blnHasChildPage = True Then
                StrTBScrType = "Y"
            Else
                StrTBScrType = "N"
            End If

            HdnScrType.Value = Trim(StrTBScrType)
            strEntireTLFunctions = "<SCRIPT language='javascript'>objTB.Build('" & Trim(StrTBScrType) & "');objTB.fnChangeTBBtn('" & Trim(StrTBScrType) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", strEntireTLFunctions)

        Catch

            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Focuses the client element with the given id only if it is not disabled. Registration is by
    ''' the "focus" key, so the first focus request in a response wins and later ones are ignored.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)

        Try
            Dim strScript As String
            strScript = "<SCRIPT language='javascript'>if (document.getElementById('" + ctrl + "').disabled == false){document.getElementById('" + ctrl + "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", strScript)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Wraps the given script text in a script block. IsFromPB selects the "DefaultOMTask" key
    ''' instead of "OMTask", so both variants can be emitted in one response.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim strScript As String = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If Not IsFromPB Then
                RegisterStartupScript("OMTask", strScript)
            Else
                RegisterStartupScript("DefaultOMTask", strScript)
            End If

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Blanks the control settings of every TBLOMTASK row in place, leaving the rows and other
    ''' columns intact; an empty table does nothing.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim intCnt As Integer
            For intCnt = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                Dim dr As DataRow
                dr = dsFlds.Tables("TBLOMTASK").Rows(intCnt)
                dr("CTLID") = ""
                dr("ENABLE") = ""
                dr("VISIBLE") = ""
                dr("READONLY") = ""
                dr("ROWHIDE") = ""
                dr("CLEARCTL") = ""
                dr("FOCUSTOCTRL") = ""
                dr = Nothing
            Next

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Copies caption values from the view into the XML page definition. Each row's Name has the
    ''' menu id and one following character cut off. The matching DETAIL/Table gets its first
    ''' PageCtlCaption set to the row's Value; names with no match are skipped.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Try
            Dim intCnt As Integer
            Dim strMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            Dim XPath As String
            Dim objNode As XmlNode
            Dim xnLst As XmlNodeList

            For intCnt = 0 To DView.Count - 1
                ' Mid starts after the id and one separator: menu id "M01" and Name "M01_BrID"
                ' give Mid from position 5, so "BrID".
                XPath = "DETAIL/Table[PageCtlName='" & Mid(DView(intCnt)("Name"), strMenuId.Length + 2) & "']/PageCtlName"
                objNode = xmlDoc.SelectSingleNode(XPath)
                If Not IsNothing(objNode) Then
                    xnLst = objNode.ParentNode.SelectNodes("PageCtlCaption")
                    If xnLst.Count > 0 Then xnLst.Item(0).InnerText = DView(intCnt)("Value")
                End If
            Next
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Builds the child menu shown in Xml2 from the menu data returned for this user, action code,
    ''' menu id and job role. The first table becomes "menus" and the rest are chained as nested
    ''' item levels, so GetXml yields a nested menubars tree.
    ''' </summary>
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim ds As DataSet = New DataSet
            Dim strMenuId As String
            ' The query string menu id takes priority; the hidden value is used when MID is absent
            ' or empty.
            If Request.QueryString("MID") <> "" Then
                strMenuId = Request.QueryString("MID") 'Menu Id from Menu Page
            Else
                strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, TBWPQS.MID)  'Menu Id from Parent page
            End If

            Dim dtNow As DateTime = Now
            ' The first argument joins user id, screen id, the formatted date, two spaces and the
            ' time of day, so it differs on each call.
            ds = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, TBWPQS.SCR) + Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, StrToolTxt, Session("evUsrId"), strMenuId, Session("evJobRole"))


            '2 Tables- Menus & Items
            'Single Table- Exit

            ds.DataSetName = "menubars"

            If ds.Tables.Count > 0 Then
                ds.Tables(0).TableName = "menus"
                ' A first column named "Exit" means no menu: Xml2 is hidden and nothing is bound.
                If ds.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If

            End If

            If ds.Tables.Count > 1 Then
                If ds.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                End If
                ds.Tables(1).TableName = "items"

                ' Links menus column 0 to the first item table's column 0 with constraints, so
                ' repeated parent values or child rows without a parent make this fail.
                Dim rel As DataRelation = New DataRelation("items", ds.Tables(0).Columns(0), ds.Tables(1).Columns(0), True)
                ds.Relations.Add(rel)
                rel.Nested = True
            End If

            Dim intCntr As Integer
            ' Table 1 is renamed again to "items1" here. Each level's column 1 is linked to the
            ' next level's column 0, so with three tables menus nests items1, which nests items2.
            For intCntr = 1 To ds.Tables.Count - 1
                ds.Tables(intCntr).TableName = "items" & intCntr

                ''Descend this code based on depth
                If intCntr + 1 <= ds.Tables.Count - 1 Then
                    Dim rel1 As DataRelation = New DataRelation("items" & intCntr, ds.Tables(intCntr).Columns(1), ds.Tables(intCntr + 1).Columns(0), True)
                    ds.Relations.Add(rel1)
                    rel1.Nested = True
                End If

            Next

            Dim strValue As String = ds.GetXml

            If ds.Tables.Count > 1 Then
                For intCntr = 1 To ds.Tables.Count - 1
                    ' Every level is renamed to a single "items" element so the XML has the same
                    ' tag at each depth; the closing bracket keeps "<items1>" from matching
                    ' "<items10>".
                    strValue = Replace(strValue, "<items" & intCntr & ">", "<items>")
                    strValue = Replace(strValue, "</items" & intCntr & ">", "</items>")
                Next
            End If

            ' With no tables at all nothing is bound and Xml2 keeps its current visibility.
            If ds.Tables.Count > 0 Then
                Dim xmlDoc As XmlDocument
                xmlDoc = New XmlDocument()
                xmlDoc.LoadXml(strValue)
                Xml2.Document = xmlDoc
                Xml2.Visible = True
            End If

        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Generate Report"

    ''' <summary>
    ''' Opens the report URL in a popup named OpenReport. Backslashes are doubled so the path
    ''' survives as a JavaScript string literal: "a\b" becomes "a\\b", which the browser reads back
    ''' as "a\b". The "OpenReport" key allows one popup per response.
    ''' </summary>
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            StrReportPath = StrReportPath.Replace("\", "\\")
            Dim StrScript As String = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", StrScript)
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Language Translation"

    ''' <summary>
    ''' Sets every label's caption through FnAsgnCaptn with the XML definition, an English default,
    ''' the control key and the resource text for this menu id and strlang. The resource key is the
    ''' menu id, "_" and the control key, so menu "M01" looks up "M01_BrID". A new field needs a
    ''' line with the same pattern.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            Dim strMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, TBWPQS.MID)
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Letter Of Credit", "PGCaption", objTdll.FNReadResource(strMenuId & "_PGCaption", strlang, "CAPTION"))
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(strMenuId & "_BrID", strlang, "CAPTION"))
            LLBLPrdID.Text = FnAsgnCaptn(xmlDoc, "Prdouct ID", "PrdID", objTdll.FNReadResource(strMenuId & "_PrdID", strlang, "CAPTION"))
            LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "Account ID", "AcctID", objTdll.FNReadResource(strMenuId & "_AcctID", strlang, "CAPTION"))
            LTXTTypeOfLC.Text = FnAsgnCaptn(xmlDoc, "Type Of LC", "TypeOfLC", objTdll.FNReadResource(strMenuId & "_TypeOfLC", strlang, "CAPTION"))
            LTTDDateofIssue_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date of Issue", "DateofIssue", objTdll.FNReadResource(strMenuId & "_DateofIssue", strlang, "CAPTION"))
            LTTDExpiryDate_TEXT.Text = FnAsgnCaptn(xmlDoc, "Expiry Date", "ExpiryDate", objTdll.FNReadResource(strMenuId & "_ExpiryDate", strlang, "CAPTION"))
            LTXTPlace.Text = FnAsgnCaptn(xmlDoc, "Place", "Place", objTdll.FNReadResource(strMenuId & "_Place", strlang, "CAPTION"))
            LTXTCountry.Text = FnAsgnCaptn(xmlDoc, "Country", "Country", objTdll.FNReadResource(strMenuId & "_Country", strlang, "CAPTION"))
            LTXTCustomerID.Text = FnAsgnCaptn(xmlDoc, "Customer/Folio NO", "CustomerID", objTdll.FNReadResource(strMenuId & "_CustomerID", strlang, "CAPTION"))
            LTXTCustName.Text = FnAsgnCaptn(xmlDoc, "Applicant Name", "CustName", objTdll.FNReadResource(strMenuId & "_CustName", strlang, "CAPTION"))
            LTXTBenName.Text = FnAsgnCaptn(xmlDoc, "Beneficiary Name", "BenName", objTdll.FNReadResource(strMenuId & "_BenName", strlang, "CAPTION"))
            LBTNBenAddr.Text = FnAsgnCaptn(xmlDoc, "Beneficiary Address", "BenAddr", objTdll.FNReadResource(strMenuId & "_BenAddr", strlang, "CAPTION"))
            LTTNAmount.Text = FnAsgnCaptn(xmlDoc, "Amount", "Amount", objTdll.FNReadResource(strMenuId & "_Amount", strlang, "CAPTION"))
            LTXTVariation.Text = FnAsgnCaptn(xmlDoc, "Variation", "Variation", objTdll.FNReadResource(strMenuId & "_Variation", strlang, "CAPTION"))
            LMULCreditavailwith.Text = FnAsgnCaptn(xmlDoc, "Credit Available With", "Creditavailwith", objTdll.FNReadResource(strMenuId & "_Creditavailwith", strlang, "CAPTION"))
            LMULCreditavailby.Text = FnAsgnCaptn(xmlDoc, "Credit Available By", "Creditavailby", objTdll.FNReadResource(strMenuId & "_Creditavailby", strlang, "CAPTION"))
            LTXTUsance.Text = FnAsgnCaptn(xmlDoc, "Usance", "Usance", objTdll.FNReadResource(strMenuId & "_Usance", strlang, "CAPTION"))
            LMULDraftsToBeDrawn.Text = FnAsgnCaptn(xmlDoc, "Drafts To Be Drawn", "DraftsToBeDrawn", objTdll.FNReadResource(strMenuId & "_DraftsToBeDrawn", strlang, "CAPTION"))
            LTXTDeferredpayment.Text = FnAsgnCaptn(xmlDoc, "Deferred Payment", "Deferredpayment", objTdll.FNReadResource(strMenuId & "_Deferredpayment", strlang, "CAPTION"))
            LTXTPartialshipment.Text = FnAsgnCaptn(xmlDoc, "Partial Shipment", "Partialshipment", objTdll.FNReadResource(strMenuId & "_Partialshipment", strlang, "CAPTION"))
            LTXTTransshipments.Text = FnAsgnCaptn(xmlDoc, "Transshipments", "Transshipments", objTdll.FNReadResource(strMenuId & "_Transshipments", strlang, "CAPTION"))
            LTXTShipmentfrom.Text = FnAsgnCaptn(xmlDoc, "Shipment From", "Shipmentfrom", objTdll.FNReadResource(strMenuId & "_Shipmentfrom", strlang, "CAPTION"))
            LTXTShipmentto.Text = FnAsgnCaptn(xmlDoc, "Shipment To", "Shipmentto", objTdll.FNReadResource(strMenuId & "_Shipmentto", strlang, "CAPTION"))
            LTTDLatestShipDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Latest Shipment Dt", "LatestShipDt", objTdll.FNReadResource(strMenuId & "_LatestShipDt", strlang, "CAPTION"))
            LMULGoodsDescription.Text = FnAsgnCaptn(xmlDoc, "Goods Description", "GoodsDescription", objTdll.FNReadResource(strMenuId & "_GoodsDescription", strlang, "CAPTION"))
            LMULDocuments.Text = FnAsgnCaptn(xmlDoc, "Documents Required", "Documents", objTdll.FNReadResource(strMenuId & "_Documents", strlang, "CAPTION"))
            LMULConditions.Text = FnAsgnCaptn(xmlDoc, "Additional Conditions", "Conditions", objTdll.FNReadResource(strMenuId & "_Conditions", strlang, "CAPTION"))
            LMULBenCharges.Text = FnAsgnCaptn(xmlDoc, "Beneficiary Charges", "BenCharges", objTdll.FNReadResource(strMenuId & "_BenCharges", strlang, "CAPTION"))
            LMULPresentedDoc.Text = FnAsgnCaptn(xmlDoc, "Presented Document", "PresentedDoc", objTdll.FNReadResource(strMenuId & "_PresentedDoc", strlang, "CAPTION"))
            LMULInstruction.Text = FnAsgnCaptn(xmlDoc, "Instruction", "Instruction", objTdll.FNReadResource(strMenuId & "_Instruction", strlang, "CAPTION"))
            LMULBenBankCredit.Text = FnAsgnCaptn(xmlDoc, "Beneficiary BankCredit", "BenBankCredit", objTdll.FNReadResource(strMenuId & "_BenBankCredit", strlang, "CAPTION"))
            LBTNADDRESS.Text = FnAsgnCaptn(xmlDoc, "Customer Address", "ADDRESS", objTdll.FNReadResource(strMenuId & "_ADDRESS", strlang, "CAPTION"))
            LCHKAcctLevelAdd.Text = FnAsgnCaptn(xmlDoc, "Account Level Address", "AcctLevelAdd", objTdll.FNReadResource(strMenuId & "_AcctLevelAdd", strlang, "CAPTION"))

            LTXTGN_CustomerInformation.Text = FnAsgnCaptn(xmlDoc, "CustomerInformation", "CustomerInformation", objTdll.FNReadResource(strMenuId & "_CustomerInformation", strlang, "CAPTION"))
            LTXTGN_BeneficiaryInformation.Text = FnAsgnCaptn(xmlDoc, "BeneficiaryInformation", "BeneficiaryInformation", objTdll.FNReadResource(strMenuId & "_BeneficiaryInformation", strlang, "CAPTION"))
            LTXTGN_LCInformation.Text = FnAsgnCaptn(xmlDoc, "LCInformation", "LCInformation", objTdll.FNReadResource(strMenuId & "_LCInformation", strlang, "CAPTION"))
            LTXTGN_ShipmentInformation.Text = FnAsgnCaptn(xmlDoc, "ShipmentInformation", "ShipmentInformation", objTdll.FNReadResource(strMenuId & "_ShipmentInformation", strlang, "CAPTION"))
            LTXTGN_Others.Text = FnAsgnCaptn(xmlDoc, "Others", "Others", objTdll.FNReadResource(strMenuId & "_Others", strlang, "CAPTION"))
        Catch
            Throw
        End Try
    End Sub

#End Region

End Class
