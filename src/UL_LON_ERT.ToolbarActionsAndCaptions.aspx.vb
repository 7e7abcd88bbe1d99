' Handles the toolbar actions of a loan restriction screen and assigns localized captions to its
' labels and radio buttons. Most action procedures call a worker function that returns "-1" on
' success; any other value shows the message page for the toolbar code held in ToolTxt and stops.
' On success most of them reload from the dataset, prefix HdnDynTlBrChange with the toolbar code
' and "#", and set the ViewState flags ClrKeyFlds and ClrNonKeyFlds. ProcClearAction later reads
' those flags to decide which fields to wipe. Client-side effects such as focus, toolbar rebuild,
' report window and task script are sent as startup scripts under fixed keys, and ASP.NET keeps
' only the first script registered under a key in a request.
#Region "Imports Directives"
Imports System.Xml
Imports System.Web.UI.WebControls
Imports System.Web.UI
' Appl Imports
Imports OM_LOANS.STP
Imports DAL_LOANS
#End Region

Partial Public Class UL_LON_ERT
    Inherits System.Web.UI.Page

#Region "Variables Declarations"

#End Region

#Region " Web Form Control Declarations "

#End Region

#Region "Procedure to go into UnAuth Mode"

    ''' <summary>
    ''' Switches the screen to the unauthorised view: it reloads from the dataset, clears the panel,
    ''' hides the non-key fields, locks the key, sub-key and ERT controls, leaves the buttons
    ''' enabled and focuses txtGetIt.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Try
            Dim strReturnValue As Object = FnGetUnauthorised()

            ' Any result other than "-1" is a failure, and the page leaves without touching any
            ' control or flag.
            If strReturnValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            FnRetriveFromDs()
            FnClrPanel()
            FnVisibilityERT()
            ' Prepends the current toolbar code: if ToolTxt holds "AP" and the field holds "abc",
            ' the field becomes "AP#abc". The other actions below repeat this step.
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ' Both flags are False, so a later Clear leaves key and non-key fields filled.
            Me.ViewState("ClrKeyFlds") = False
            Me.ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(False, False) 'Invisible Non Key fields
            FnEnableKeyCtls(False)
            FnEnableSubKeyCtls(False)

            FnEnableBtnCtls(True)
            FnEnableERTCtls(False)
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Procedure to Perform ApprovalAction"

    ''' <summary>
    ''' Saves through FnSaveValues and reports success with message code "AP". Both clear flags are
    ''' set so a later Clear wipes key and non-key fields. Reject and Confirm below follow the same
    ''' steps and differ only in their message code.
    ''' </summary>
    Private Sub ProcApprovalAction()
        Try
            Dim strReturnValue As Object
            strReturnValue = FnSaveValues()
            If strReturnValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            Me.ViewState("ClrKeyFlds") = True
            Me.ViewState("ClrNonKeyFlds") = True
            ' Marks the message as a success before the message page is shown.
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("AP", True)
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Procedure to Perform Reject Action"

    ''' <summary>
    ''' Same save-and-clear sequence as approval, reported with message code "R".
    ''' </summary>
    Private Sub ProcRejectAction()
        Try
            Dim strReturnValue As Object
            strReturnValue = FnSaveValues()
            If strReturnValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            Me.ViewState("ClrKeyFlds") = True
            Me.ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("R", True)
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Procedure to Perform Confirm Action"

    ''' <summary>
    ''' Same save-and-clear sequence as approval, reported with message code "CN".
    ''' </summary>
    Private Sub ProcConfirmAction()
        Try
            Dim strReturnValue As Object
            strReturnValue = FnSaveValues()
            If strReturnValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            Me.ViewState("ClrKeyFlds") = True
            Me.ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("CN", True)
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Procedure to Perform Execute Action"

    ''' <summary>
    ''' Unlike the save actions, there is no dataset reload, no toolbar prefix and no change to the
    ''' clear flags, so Clear keeps whatever an earlier action set.
    ''' </summary>
    Private Sub ProcExecuteAction()
        Try
            Dim strReturnValue As Object
            strReturnValue = FnExecuteValues()
            If strReturnValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("E", True)
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Procedure to Perform PrintAction"

    ''' <summary>
    ''' After FnPrintValues succeeds, opens the report whose URL sits in the first row of
    ''' TBLCONTROLDEF.
    ''' </summary>
    Private Sub ProcPrintAction()
        Try
            Dim strReturnValue As Object
            strReturnValue = FnPrintValues()
            If strReturnValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            Dim rwTblCtlDef As DataRow
            ' Rows(0) raises an exception when the table is empty, and the Catch passes it on to
            ' the caller.
            rwTblCtlDef = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            ProcGenerateRpt(rwTblCtlDef("URL"))
            rwTblCtlDef = Nothing
            FnFocusToFirstCtl()
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "emulating the DELETE operation "

    ''' <summary>
    ''' Deletes through FnDeleteValues and reports "D". The clear flags stay as the previous action
    ''' left them.
    ''' </summary>
    Private Sub ProcDeleteAction()
        Try
            Dim strReturnValue As Object
            strReturnValue = FnDeleteValues()
            If strReturnValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("D", True)
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Procedure to perform any operation when Cancel Button is clicked"

    ''' <summary>
    ''' Returns the screen to its starting state by blanking the four status-bar texts and their
    ''' matching column values. It also hides Xml2, sets both clear flags and restores the default
    ''' task script before clearing controls, dataset and keys.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try
            ' Parent form controls are cleared only when this page is the top-level page, not a
            ' child page.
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
            ' Drops the per-screen session entry. Its key is the screen number followed by
            ' "PrntTlBarAXN", so screen "12" uses "12PrntTlBarAXN".
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN") = Nothing

            ' The default task is copied back and registered with IsFromPB True, so it goes out
            ' under the "DefaultOMTask" key rather than "OMTask".
            Me.ViewState("OMTaskGroup") = Me.ViewState("DefaultOMTask")
            If Me.ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), True)
            End If

            FnChangeColValues("evTaskName", "", False)
            FnClearCtls()
            FnClearDataset()  'to avoid middle insert of ds records
            FnClearKeyCtls()
            FnVisibilityERT()
            FnShowNonKeyFlds(False, True)
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Procedure to perform any operation when Clear Button is clicked"

    ''' <summary>
    ''' Clears whatever the last action flagged: key fields when ClrKeyFlds is True and non-key
    ''' fields when ClrNonKeyFlds is True, plus the parent form's fields on a top-level page.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            ' The focus helpers run only if no "focus" script was registered in this request, so
            ' focus already set by SetFocus is not overridden.
            If Me.ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If Not IsChildPage Then
                    FnClearParentFrmKeyCtls()
                End If

                'for focus to go to cursor when clicked on cancel
                If Not Page.IsStartupScriptRegistered("focus") Then FnFocusToFirstKCtl()
            End If

            If Me.ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If Not IsChildPage Then
                    FnClearParentFrmCtls()
                End If

                'for focus to go to cursor when clicked on cancel
                If Not Page.IsStartupScriptRegistered("focus") Then FnFocusToFirstCtl()
            End If
            ' The dataset is cleared whatever the flags say.
            FnClearDataset()  'to avoid middle insert of ds records

        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Procedure to change the view from the un authorised to authorised data (with values)"

    ''' <summary>
    ''' Loads the record through FnRetValues and shows its non-key fields for editing. Both clear
    ''' flags are False, so a later Clear keeps the loaded values.
    ''' </summary>
    Private Sub ProcEditAction()
        Try
            Dim strReturnValue As Object = FnRetValues()

            If strReturnValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            FnRetriveFromDs()

            ' A modified record adds "D|Y:" after the separator: with ToolTxt "T" and the field
            ' "abc", the result is "T#D|Y:abc".
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & "D|Y:" & HdnDynTlBrChange.Value
            Else
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

            End If
            Me.ViewState("ClrKeyFlds") = False
            Me.ViewState("ClrNonKeyFlds") = False

            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "procedure to add rec in the Master page"


    ''' <summary>
    ''' Prepares a new record. On a top-level page it clears the parent form, then switches to the
    ''' new-record layout, clears the controls and reloads from the dataset.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            Dim strReturnValue As Object
            strReturnValue = FnRetValues()
            If strReturnValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            If Not IsChildPage Then
                FnClearParentFrmCtls()
            End If

            FnVisibilityERT_New()
            FnClearCtls()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ' Key fields survive a later Clear while non-key fields are wiped, so the user can
            ' retype details under the same key.
            Me.ViewState("ClrKeyFlds") = False
            Me.ViewState("ClrNonKeyFlds") = True

            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Procedure to diaplay the Parent/Master Page when the window is opened "


    ''' <summary>
    ''' Opens the target page once FnRetValues succeeds. DoLdCMenu records whether the menu should
    ''' load: "N" on failure, "Y" on success.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Try
            '//Retriving the Page number from queryString.		
            '//Screen mode is either Add/Edit/View

            Dim strMenuID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            Dim StrScreenNo As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            Dim strMPTCode As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            Dim strAccRights As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            Dim strReturnValue As Object
            strReturnValue = FnRetValues()

            If strReturnValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Me.ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If

            ' Entity columns and dataset fields are saved before the redirect so the opened page
            ' can read them.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

            Me.ViewState("DoLdCMenu") = "Y"

            ' Passes on the same ACR, MID, SCR and MPT values and adds CHILD=YES for a child page.
            ' Redirect with False does not end the response, so no thread-abort exception reaches
            ' the Catch.
            If IsChildPage Then
                Response.Redirect(StrOpenPageName + "?ACR=" & strAccRights & "&MID=" & strMenuID & "&SCR=" & StrScreenNo & "&MPT=" & strMPTCode & "&CHILD=YES", False)
            Else
                Response.Redirect(StrOpenPageName + "?ACR=" & strAccRights & "&MID=" & strMenuID & "&SCR=" & StrScreenNo & "&MPT=" & strMPTCode, False)
            End If
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Old Stuff"

    ''' <summary>
    ''' Opens the record read-only. It sets ToolTxt to "V", rebuilds the client toolbar, shows the
    ''' non-key fields and disables the editing controls while keeping the buttons enabled.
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
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Chooses the toolbar type from ViewState("ScrType"). If that is not set, it uses "Y" when the
    ''' page has a child page and "N" otherwise, then stores the value in HdnScrType and passes it
    ''' to objTB.Build and objTB.fnChangeTBBtn.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim strScriptChangeToPreTBAction As String
            Dim strTBActn As String
            If Me.ViewState("ScrType") <> Nothing Then
                strTBActn = CStr(Me.ViewState("ScrType"))
            Else
                If blnHasChildPage Then
                    strTBActn = "Y"
                Else
                    strTBActn = "N"
                End If
            End If
            HdnScrType.Value = Trim(strTBActn)
            strScriptChangeToPreTBAction = "<SCRIPT language='javascript'>objTB.Build('" & Trim(strTBActn) & "');objTB.fnChangeTBBtn('" & Trim(strTBActn) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", strScriptChangeToPreTBAction)
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region " Procedure to Focus the their respective ctrls"

    ''' <summary>
    ''' ctrl is a client element id. The emitted script focuses the element only when it is not
    ''' disabled, and its "focus" key is the one ProcClearAction checks.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim strFocusScript As String
            strFocusScript = "<SCRIPT language='javascript'>" & _
             "if (document.getElementById('" & ctrl & "').disabled == false)" & _
             "{document.getElementById('" & ctrl & "').focus()};" & _
             "</SCRIPT>"
            RegisterStartupScript("focus", strFocusScript)
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Old Stuff"

    ''' <summary>
    ''' strTaskGroup is raw script text wrapped in script tags. Because the two keys differ, a
    ''' default task and a normal task can both be sent in the same request.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try

            Dim strStartOMTask As String
            strStartOMTask = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If Not IsFromPB Then
                RegisterStartupScript("OMTask", strStartOMTask)

            Else
                RegisterStartupScript("DefaultOMTask", strStartOMTask)

            End If
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Reseting Row of PBTask in Dataset"

    ''' <summary>
    ''' Blanks the seven control-state columns of every TBLOMTASK row but keeps the rows. The
    ''' parameter dsFlds hides any field of the same name inside this method.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Dim intTblLoop As Integer
        Dim rwOMTask As DataRow
        Try
            For intTblLoop = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                rwOMTask = dsFlds.Tables("TBLOMTASK").Rows(intTblLoop)
                rwOMTask("CTLID") = ""
                rwOMTask("ENABLE") = ""
                rwOMTask("VISIBLE") = ""
                rwOMTask("READONLY") = ""
                rwOMTask("ROWHIDE") = ""
                rwOMTask("CLEARCTL") = ""
                rwOMTask("FOCUSTOCTRL") = ""
                rwOMTask = Nothing
            Next
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region " Procedure to Assign Control Captions"

    ''' <summary>
    ''' Copies captions from the DataView into the XML document. Each row's Name loses the menu id
    ''' and one separator character: menu id "ML01" with Name "ML01_BrID" gives Mid from position 6,
    ''' which is "BrID".
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim xmlnodeTable As XmlNodeList
        Dim xmlnodeList As XmlNode
        Dim TempNodeString As String
        Dim NodeCount As Integer
        Dim strMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
        Try
            For NodeCount = 0 To DView.Count - 1
                TempNodeString = "DETAIL/Table[PageCtlName='" & Mid(DView(NodeCount).Item("Name"), strMenuId.Length + 2) & "']/PageCtlName"
                ' Rows whose control name has no DETAIL/Table match are skipped. Otherwise only
                ' the first PageCtlCaption beside the match receives the row's Value.
                xmlnodeList = xmlDoc.SelectSingleNode(TempNodeString)
                If Not IsNothing(xmlnodeList) Then

                    xmlnodeTable = xmlnodeList.ParentNode.SelectNodes("PageCtlCaption")

                    If xmlnodeTable.Count > 0 Then
                        xmlnodeTable.Item(0).InnerText = DView(NodeCount).Item("Value")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Open RptGen Screen"

    ''' <summary>
    ''' Opens the report in a 450 by 400 pop-up window through a startup script keyed "OpenReport".
    ''' </summary>
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Dim strScript As String

        Try

            ' Backslashes are doubled so the path survives inside the JavaScript string literal:
            ' "a\b" is emitted as "a\\b".
            StrReportPath = StrReportPath.Replace("\", "\\")

            strScript = "<script language='javascript'>" & _
                        "window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')" & _
                        "</script>"
            RegisterStartupScript("OpenReport", strScript)
        Catch
            Throw
        End Try

    End Sub

#End Region

#Region "Asigning  alll XMLkey Related Captions"

    ''' <summary>
    ''' Sets every label and radio caption through FnAsgnCaptn. Each call receives the XML document,
    ''' an English default, a caption key, and the resource read for menu id plus "_" plus that key
    ''' in strlang.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Dim strMenuId As String
        Try
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Loan Restriction", "PGCaption", objTdll.FNReadResource(strMenuId & "_PGCaption", strlang, "CAPTION"))

            LCBOPurpose.Text = FnAsgnCaptn(xmlDoc, "Purpose", "Purpose", objTdll.FNReadResource(strMenuId & "_Purpose", strlang, "CAPTION"))
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(strMenuId & "_BrID", strlang, "CAPTION"))
            LTXTPrdID.Text = FnAsgnCaptn(xmlDoc, "Product ID", "PrdID", objTdll.FNReadResource(strMenuId & "_PrdID", strlang, "CAPTION"))
            LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "Account ID", "AcctID", objTdll.FNReadResource(strMenuId & "_AcctID", strlang, "CAPTION"))
            ' The caption key here is "SancAmt", and further down the tenure label uses "RevTenr",
            ' so resource entries must use these spellings.
            LTXTSanctnAmt.Text = FnAsgnCaptn(xmlDoc, "Sanction Amount", "SancAmt", objTdll.FNReadResource(strMenuId & "_SancAmt", strlang, "CAPTION"))
            LTXTLnAmt.Text = FnAsgnCaptn(xmlDoc, "Loan Amount", "LnAmt", objTdll.FNReadResource(strMenuId & "_LnAmt", strlang, "CAPTION"))
            LTXTRevLnAmt.Text = FnAsgnCaptn(xmlDoc, "Revised Loan Amount", "RevLnAmt", objTdll.FNReadResource(strMenuId & "_RevLnAmt", strlang, "CAPTION"))
            LTXTRevEMI.Text = FnAsgnCaptn(xmlDoc, "Revised EMI", "RevEMI", objTdll.FNReadResource(strMenuId & "_RevEMI", strlang, "CAPTION"))
            LTXTRevROI.Text = FnAsgnCaptn(xmlDoc, "Revised ROI", "RevROI", objTdll.FNReadResource(strMenuId & "_RevROI", strlang, "CAPTION"))
            LTXTRevTenure.Text = FnAsgnCaptn(xmlDoc, "Revised Tenure", "RevTenr", objTdll.FNReadResource(strMenuId & "_RevTenr", strlang, "CAPTION"))

            'RADIO buttens 
            RB1.Text = FnAsgnCaptn(xmlDoc, "EMI Change", "RB1", objTdll.FNReadResource(strMenuId & "_RB1", strlang, "CAPTION"))
            RB2.Text = FnAsgnCaptn(xmlDoc, "Tenure Change", "RB2", objTdll.FNReadResource(strMenuId & "_RB2", strlang, "CAPTION"))

            ' Each radio group's defaults name the two quantities other than its own, plus "No
            ' Change". For example, the ROI group offers EMI Change, Tenure Change and No Change.
            RBROI1.Text = FnAsgnCaptn(xmlDoc, "EMI Change", "RBROI1", objTdll.FNReadResource(strMenuId & "_RBROI1", strlang, "CAPTION"))
            RBROI2.Text = FnAsgnCaptn(xmlDoc, "Tenure Change", "RBROI2", objTdll.FNReadResource(strMenuId & "_RBROI2", strlang, "CAPTION"))

            RBEMI1.Text = FnAsgnCaptn(xmlDoc, "ROI Change", "RBEMI1", objTdll.FNReadResource(strMenuId & "_RBEMI1", strlang, "CAPTION"))
            RBEMI2.Text = FnAsgnCaptn(xmlDoc, "Tenure Change", "RBEMI2", objTdll.FNReadResource(strMenuId & "_RBEMI2", strlang, "CAPTION"))

            RBTenr1.Text = FnAsgnCaptn(xmlDoc, "EMI Change", "RBTenr1", objTdll.FNReadResource(strMenuId & "_RBTenr1", strlang, "CAPTION"))
            RBTenr2.Text = FnAsgnCaptn(xmlDoc, "ROI Change", "RBTenr2", objTdll.FNReadResource(strMenuId & "_RBTenr2", strlang, "CAPTION"))
            RBEMI3.Text = FnAsgnCaptn(xmlDoc, "No Change", "RBEMI3", objTdll.FNReadResource(strMenuId & "_RBEMI3", strlang, "CAPTION"))
            RBROI3.Text = FnAsgnCaptn(xmlDoc, "No Change", "RBROI3", objTdll.FNReadResource(strMenuId & "_RBROI3", strlang, "CAPTION"))
            RBTenr3.Text = FnAsgnCaptn(xmlDoc, "No Change", "RBTenr3", objTdll.FNReadResource(strMenuId & "_RBTenr3", strlang, "CAPTION"))
            RB3.Text = FnAsgnCaptn(xmlDoc, "No Change", "RB3", objTdll.FNReadResource(strMenuId & "_RB3", strlang, "CAPTION"))
        Catch
            Throw
        End Try
    End Sub

#End Region

End Class
