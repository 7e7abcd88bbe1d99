' Toolbar handlers for a payout account detail page, plus the helpers that emit client scripts and
' apply captions and the child menu. Most action handlers call a data routine and treat a result
' of "-1" as success; any other result goes to FnShowMsgPage with the current toolbar code. On
' success they reload the form from the dataset and push the toolbar code onto HdnDynTlBrChange.
' They also set the ClrKeyFlds and ClrNonKeyFlds ViewState flags, which ProcClearAction later
' reads to decide which field groups to wipe. Scripts are registered under fixed keys such as
' "focus", so the first registration of a key in a request is the one that renders.
Partial Public Class UL_AcctPayOutsDetl_View
    Inherits System.Web.UI.Page

    Private Sub ProcDraftAction()
        Try
            Dim Ind As Object
            Ind = FnSaveValues()
            ' Ind is an Object, so this is a late-bound comparison with the string "-1". Any other
            ' value, including an error text, takes the failure branch.
            If Ind <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ' Prepends the current toolbar code and a "#" to what the field already holds. For
                ' example, code "S" with a previous value "X" gives "S#X", so the client sees the
                ' newest action first.
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ' Both flags are True, so the next ProcClearAction wipes both key and non-key
                ' fields after a save. The same pattern is used by the approve, reject and confirm
                ' handlers.
                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
            End If
        Catch
            ' The Try adds no handling; the exception reaches the caller unchanged with its stack
            ' trace.
            Throw
        End Try
    End Sub

    Private Sub ProcGetHistoryAction()
        Try
            Dim Ind As Object
            Ind = FnGetHistoryValues()
            If Ind <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()

                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ' Both flags are False, so a following clear keeps the retrieved history on
                ' screen.
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcGetDraftAction()
        Try
            Dim Ind As Object
            Ind = FnGetDraftValues()
            If Ind <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" & HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = False
                ' Unlike the history handler, this passes True as the first argument and sets no
                ' focus, so only the second argument is shared with the history path.
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcGetUnauthorised()
        Try
            Dim Ind As Object
            Ind = FnGetUnauthorised()
            If Ind <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = False
                ' The key and sub-key controls are locked after loading, so the loaded record's
                ' identity cannot be edited. Only the buttons are enabled.
                FnShowNonKeyFlds(False, False)
                FnEnableKeyCtls(False)
                FnEnableSubKeyCtls(False)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcApprovalAction()
        Try
            Dim Ind As Object
            Ind = FnSaveValues()
            If Ind <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                ' Same sequence as ProcDraftAction; only the fixed code passed to FnShowMsgPage
                ' differs.
                FnShowMsgPage("AP", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcRejectAction()
        Try
            Dim Ind As Object
            Ind = FnSaveValues()
            If Ind <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcConfirmAction()
        Try
            Dim Ind As Object
            Ind = FnSaveValues()
            If Ind <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcExecuteAction()
        Try
            Dim Ind As Object

            ' Execute does not reload the form, push onto HdnDynTlBrChange or touch the clear
            ' flags, so the current screen state is kept.
            Ind = FnExecuteValues()
            If Ind <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcPrintAction()
        Try
            Dim Ind As Object
            Ind = FnPrintValues()
            Dim dr As DataRow
            If Ind <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                ' The report URL comes from the first row of TBLCONTROLDEF. An empty table throws
                ' here, and the error goes out through the Catch.
                dr = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(CStr(dr("URL")))
                FnFocusToFirstCtl()
            End If
        Catch
            Throw
        End Try
    End Sub


    Private Sub ProcDeleteAction()
        Try
            Dim Ind As Object

            ' Delete leaves both clear flags at whatever the previous action set.
            Ind = FnDeleteValues()
            If Ind <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcCancelAction()
        Try
            ' Function to clear all the texboxes in the form

            If Not IsChildPage Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If

            ' Status labels and their stored column values are blanked together, so a later reload
            ' does not bring the old status text back.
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
            ' The session key is the screen id from the hidden query string plus "PrntTlBarAXN",
            ' so clearing it affects only this screen's entry.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + "PrntTlBarAXN") = Nothing
            Me.ViewState("OMTaskGroup") = Nothing
            FnChangeColValues("evTaskName", "", False)
            ' Controls, dataset and key controls are cleared only after the flags and session
            ' entries are reset.
            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            FnShowNonKeyFlds(False, True)
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcClearAction()
        Try
            ' Function to clear all the texboxes in the form

            If Me.ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If Not IsChildPage Then FnClearParentFrmKeyCtls()
                ' If SetFocus already registered a "focus" script in this request, that target is
                ' kept. A second registration under the same key would be ignored anyway.
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstKCtl()
            End If
            If Me.ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If Not IsChildPage Then FnClearParentFrmCtls()
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstCtl()
            End If
            ' The dataset is cleared whatever the flags say.
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcEditAction()
        Try
            Dim Ind As Object
            Ind = FnRetValues()
            If Ind <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ' For a record whose modified status is "Y", "D|Y:" is inserted after the marker.
                ' Code "M" with previous value "X" becomes "M#D|Y:X".
                If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & "D|Y:" & HdnDynTlBrChange.Value
                Else
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                End If
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
                ' The disable-all switch runs after the buttons are enabled, so the buttons stay
                ' usable while data controls are locked.
                If HDNDisableAll.Value = "Y" Then
                    FnEnableCtls(False)
                    FnEnableSubCtls(False)
                End If
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcAddAction()
        Try
            Dim Ind As Object
            Ind = FnRetValues()
            If Ind <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                ' Old non-key input is cleared before the reload, so a new entry starts from blank
                ' fields.
                If Not IsChildPage Then FnClearParentFrmCtls()
                FnClearCtls()
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ' Keys stay on a later clear while non-key entries are wiped, which keeps the add
                ' context.
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = True
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcMainPgOpenAction()
        Try
            Dim StrMId As String
            Dim StrSId As String
            Dim StrMpT As String
            Dim StrAcr As String
            Dim Ind As Object

            ' The four routing values are read from the hidden query-string field before any data
            ' call, so they reflect the request that opened this page.
            StrMId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            StrSId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            StrMpT = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            StrAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)

            Ind = FnRetValues()
            If Ind <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ' On failure the child menu is flagged not to load and no redirect happens.
                Me.ViewState("DoLdCMenu") = "N"
                Exit Sub
            Else
                AsgnEntColintoStorage()
                AsgnDsfldsintoSession()
                Me.ViewState("DoLdCMenu") = "Y"
            End If
            If IsChildPage Then
                ' Passing False to Redirect lets the rest of this request run instead of ending it
                ' with an abort. The child variant only adds CHILD=YES.
                Response.Redirect(StrOpenPageName & "?ACR=" & StrAcr _
                      & "&MID=" & StrMId _
                      & "&SCR=" & StrSId _
                      & "&MPT=" & StrMpT _
                      & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
            Else
                Response.Redirect(StrOpenPageName & "?ACR=" & StrAcr _
                      & "&MID=" & StrMId _
                      & "&SCR=" & StrSId _
                      & "&MPT=" & StrMpT _
                      & "&SCRTYP=" & StrScrType, False)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcViewPgOpenAction()
        Try
            ' Forces the toolbar code to "V" before the toolbar script is built, so the pushed
            ' marker and the client toolbar both use it.
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            Me.ViewState("ClrKeyFlds") = False
            Me.ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, False)
            ' Fields are shown but data and sub-controls are disabled, making the view read-only
            ' while the buttons stay active.
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub

    Private Sub FnChangeToPreTBAction()
        Try
            Dim Ln As String
            Dim ScrTyp As String
            ' This is a late-bound check, so a stored empty string also counts as Nothing and
            ' falls back to the child-page default.
            If Me.ViewState("ScrType") <> Nothing Then
                ScrTyp = Me.ViewState("ScrType")
            Else
                ' The fallback is "Y" when the page has a child page and "N" otherwise.
                If blnHasChildPage Then
                    ScrTyp = "Y"
                Else
                    ScrTyp = "N"
                End If
            End If
            ' The same trimmed type goes to the hidden field and to both client toolbar calls, so
            ' server and client agree.
            HdnScrType.Value = Trim(ScrTyp)
            Ln = "<SCRIPT language='javascript'>objTB.Build('" _
                & Trim(ScrTyp) & "');objTB.fnChangeTBBtn('" _
                & Trim(ScrTyp) & "');</SCRIPT>"
            ' Registered under a fixed key, so only the first call in a request emits the toolbar
            ' script.
            RegisterStartupScript("ChangeToPreTBAction", Ln)
        Catch
            Throw
        End Try
    End Sub

    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim Ln As String
            ' The client script focuses the element only when it is not disabled, so disabled
            ' fields never receive focus.
            Ln = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl _
                & "').disabled == false){document.getElementById('" _
                & ctrl & "').focus()};</SCRIPT>"
            ' ProcClearAction checks for this key to avoid overriding a focus target chosen
            ' earlier.
            RegisterStartupScript("focus", Ln)
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            ' strTaskGroup is inserted as raw script text with no escaping, so callers must pass
            ' valid JavaScript.
            Dim strOpen As String = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            ' Two separate keys let a regular task script and a default one both render in the
            ' same response. A repeat of either key is ignored.
            If Not IsFromPB Then
                RegisterStartupScript("OMTask", strOpen)
            Else
                RegisterStartupScript("DefaultOMTask", strOpen)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim i As Integer
            Dim dr As DataRow
            ' Rows are kept but their seven control-state columns are blanked. A missing TBLOMTASK
            ' table throws.
            For i = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                dr = dsFlds.Tables("TBLOMTASK").Rows(i)
                dr.Item("CTLID") = ""
                dr.Item("ENABLE") = ""
                dr.Item("VISIBLE") = ""
                dr.Item("READONLY") = ""
                dr.Item("ROWHIDE") = ""
                dr.Item("CLEARCTL") = ""
                dr.Item("FOCUSTOCTRL") = ""
            Next
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal DView As DataView)
        ' Read outside the Try, so a failure here also propagates, just not through the rethrow.
        Dim strMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
        Try
            Dim i As Integer
            Dim nlist As System.Xml.XmlNodeList
            Dim node As System.Xml.XmlNode

            Dim xpath As String

            ' Each DataView row supplies a control name in "Name" and a caption in "Value". Rows
            ' whose stripped name matches no PageCtlName are skipped.
            For i = 0 To DView.Count - 1
                ' Mid is 1-based, so starting at strMenuId.Length + 2 drops the prefix and one
                ' separator character. With a 3-character prefix, "ABC_BrID" becomes "BrID". That
                ' result must equal a PageCtlName in the XML.
                xpath = "DETAIL/Table[PageCtlName='" & Mid(CStr(DView(i)("Name")), strMenuId.Length + 2) & "']/PageCtlName"
                node = xmlDoc.SelectSingleNode(xpath)
                If Not IsNothing(node) Then
                    ' Only the first PageCtlCaption sibling of the matched PageCtlName is updated.
                    nlist = node.ParentNode.SelectNodes("PageCtlCaption")
                    If nlist.Count > 0 Then
                        'Changed on 2/5/2002 from Value to InnerText for XSL implementation
                        nlist.Item(0).InnerText = CStr(DView(i)("Value"))
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim dsChild As New DataSet
            Dim rel As DataRelation
            Dim iCount As Integer
            Dim i As Integer
            Dim mid As String
            Dim strXML As String
            Dim xmlCDoc As New System.Xml.XmlDocument

            ' A MID in the query string takes precedence; otherwise the value stored in the hidden
            ' field is used.
            If Request.QueryString("MID") <> "" Then
                mid = Request.QueryString("MID")
            Else
                mid = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            End If

            Dim dtNow As DateTime = Now
            ' The first argument joins the user id, screen id, formatted date, two spaces and time
            ' of day. It comes from the current clock on every call.
            dsChild = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, StrToolTxt, Session("evUsrId"), mid, Session("evJobRole"))
            dsChild.DataSetName = "menubars"
            If dsChild.Tables.Count > 0 Then
                dsChild.Tables(0).TableName = "menus"
                ' A first column named "Exit" hides the menu and skips the XML build.
                If dsChild.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If
            If dsChild.Tables.Count > 1 Then
                ' An empty second table also hides the menu.
                If dsChild.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                End If
                dsChild.Tables(1).TableName = "items"
                ' Creating the relation with constraints requires unique parent values and
                ' matching child keys, otherwise Add throws. Nested makes GetXml write child rows
                ' inside their parent rows.
                rel = New DataRelation("items", dsChild.Tables(0).Columns(0), dsChild.Tables(1).Columns(0), True)
                dsChild.Relations.Add(rel)
                rel.Nested = True
            End If
            iCount = dsChild.Tables.Count - 1
            'add relationship between menulist and menuitem
            For i = 1 To iCount
                ' Tables from index 1 are renamed items1, items2 and so on. Each is linked from
                ' its second column to the next table's first column, forming a chain of nested
                ' levels.
                dsChild.Tables(i).TableName = "items" & i
                If i + 1 <= dsChild.Tables.Count - 1 Then
                    rel = New DataRelation("items" & i, dsChild.Tables(i).Columns(1), dsChild.Tables(i + 1).Columns(0), True)
                    dsChild.Relations.Add(rel)
                    rel.Nested = True
                End If
            Next
            strXML = dsChild.GetXml
            If dsChild.Tables.Count > 1 Then
                iCount = dsChild.Tables.Count - 1
                For i = 1 To iCount
                    ' Collapses the numbered tags so every level uses the same element. With three
                    ' tables, both <items1> and <items2> become <items>.
                    strXML = Replace(strXML, "<items" & i & ">", "<items>")
                    strXML = Replace(strXML, "</items" & i & ">", "</items>")
                Next
            End If
            ' With no tables the Xml2 control keeps its previous document and visibility.
            If dsChild.Tables.Count > 0 Then
                xmlCDoc.LoadXml(strXML)
                Xml2.Document = xmlCDoc
                Xml2.Visible = True
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            Dim Ln As String
            ' Doubles backslashes so they survive inside the JavaScript string literal; "a\b"
            ' becomes "a\\b".
            StrReportPath = StrReportPath.Replace("\", "\\")
            ' The fixed window name "OpenReport" makes repeated opens reuse the same browser
            ' window.
            Ln = "<script language='javascript'>window.open('" & _
                 StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", Ln)
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As System.Xml.XmlDocument)
        Try
            Dim strMenuId As String
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)

            ' Each caption is passed a default text, the control's short name and a resource read
            ' under menu id + "_" + short name in strlang. That is the same prefix shape the Mid
            ' call in ProcAsgnCaptn removes.
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "PayOut Account Details", "PGCaption", objTdll.FNReadResource(strMenuId & "_PGCaption", strlang, "CAPTION"))
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(strMenuId & "_BrID", strlang, "CAPTION"))
            LTXTPrdID.Text = FnAsgnCaptn(xmlDoc, "Product ID", "PrdID", objTdll.FNReadResource(strMenuId & "_PrdID", strlang, "CAPTION"))
            LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "Account ID", "AcctID", objTdll.FNReadResource(strMenuId & "_AcctID", strlang, "CAPTION"))
            LVLBAcctName.Text = FnAsgnCaptn(xmlDoc, "Account Name", "AcctName", objTdll.FNReadResource(strMenuId & "_AcctName", strlang, "CAPTION"))
            LVLBPayOutType.Text = FnAsgnCaptn(xmlDoc, "Payout Type", "PayOutType", objTdll.FNReadResource(strMenuId & "_PayOutType", strlang, "CAPTION"))
            LVLBSequenceNo.Text = FnAsgnCaptn(xmlDoc, "Sequence No", "SequenceNo", objTdll.FNReadResource(strMenuId & "_SequenceNo", strlang, "CAPTION"))
            LVLBPayOutBrID.Text = FnAsgnCaptn(xmlDoc, "PayOut Branch ID", "PayOutBrID", objTdll.FNReadResource(strMenuId & "_PayOutBrID", strlang, "CAPTION"))
            LVLBPayOutPrdID.Text = FnAsgnCaptn(xmlDoc, "PayOut Product ID", "PayOutPrdID", objTdll.FNReadResource(strMenuId & "_PayOutPrdID", strlang, "CAPTION"))
            LVLBPayOutAcctID.Text = FnAsgnCaptn(xmlDoc, "Payout Account ID", "PayOutAcctID", objTdll.FNReadResource(strMenuId & "_PayOutAcctID", strlang, "CAPTION"))
            LCHKExcessAmtCredit.Text = FnAsgnCaptn(xmlDoc, "Excess Amount Credit", "ExcessAmtCredit", objTdll.FNReadResource(strMenuId & "_ExcessAmtCredit", strlang, "CAPTION"))
            LVLBCreditPercentage.Text = FnAsgnCaptn(xmlDoc, "Credit Percentage", "CreditPercentage", objTdll.FNReadResource(strMenuId & "_CreditPercentage", strlang, "CAPTION"))
            LVLBPayoutAcctName.Text = FnAsgnCaptn(xmlDoc, "Account Name", "PayoutAcctName", objTdll.FNReadResource(strMenuId & "_PayoutAcctName", strlang, "CAPTION"))
            ' The default text here ends with a trailing space, which is passed through as
            ' written.
            LCHKRemove.Text = FnAsgnCaptn(xmlDoc, "Remove ", "Remove", objTdll.FNReadResource(strMenuId & "_Remove", strlang, "CAPTION"))
            LVLBDestMicrNo.Text = FnAsgnCaptn(xmlDoc, "Dest MICR No", "DestMicrNo", objTdll.FNReadResource(strMenuId & "_DestMicrNo", strlang, "CAPTION"))
            LVLBDestPrdID.Text = FnAsgnCaptn(xmlDoc, "Dest Product ID", "DestPrdID", objTdll.FNReadResource(strMenuId & "_DestPrdID", strlang, "CAPTION"))
            LVLBDestLdgrFolioNo.Text = FnAsgnCaptn(xmlDoc, "Dest Ledger Folio No", "DestLdgrFolioNo", objTdll.FNReadResource(strMenuId & "_DestLdgrFolioNo", strlang, "CAPTION"))
            LVLBDestAcctNo.Text = FnAsgnCaptn(xmlDoc, "Dest Acct ID", "DestAcctNo", objTdll.FNReadResource(strMenuId & "_DestAcctNo", strlang, "CAPTION"))
            LVLBDestAcctName.Text = FnAsgnCaptn(xmlDoc, "Dest Account Name", "DestAcctName", objTdll.FNReadResource(strMenuId & "_DestAcctName", strlang, "CAPTION"))
            ' This button's default text is its short name itself.
            LBTNGrdValdn.Text = FnAsgnCaptn(xmlDoc, "GrdValdn", "GrdValdn", objTdll.FNReadResource(strMenuId & "_GrdValdn", strlang, "CAPTION"))
        Catch
            Throw
        End Try
    End Sub
End Class
