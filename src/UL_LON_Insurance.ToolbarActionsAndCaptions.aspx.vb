' Handles the toolbar actions of an insurance details page (cancel, clear, edit, add, open another
' page and view) by resetting or filling controls, setting view-state flags and registering
' client-side startup scripts, and fills page captions from XML and resources. Cancel sets the
' ClrKeyFlds and ClrNonKeyFlds view-state flags that ProcClearAction later reads to decide which
' controls to empty, while edit, add and view turn them off to keep entered data. Edit, add and
' main-page open first call FnRetValues and stop with a message unless it returns "-1". Startup
' scripts are registered under fixed keys, and the clear action checks whether "focus" is already
' registered before setting focus itself.
Imports System.Xml

Partial Public Class UL_LON_Insurance
    Inherits System.Web.UI.Page

    Private Sub ProcCancelAction()
        Try
            ''''' Clear key controls
            If IsChildPage = False Then
                ' On a non-child page the parent form's controls and key controls are emptied as
                ' well.
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If
            ''''' Reset Hidden values & general values
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)
            Xml2.Visible = False
            ' Both flags are set so that a later ProcClearAction empties key and non-key controls
            ' alike.
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' The session entry is keyed by the screen ID plus "PrntTlBarAXN", so only this
            ' screen's stored parent toolbar action is removed.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + "PrntTlBarAXN") = Nothing
            ' The task group falls back to the default one; when that is set, its script is
            ' registered under the "DefaultOMTask" key because IsFromPB is True.
            ViewState("OMTaskGroup") = ViewState("DefaultOMTask")
            If ViewState("OMTaskGroup") <> Nothing Then ProcRegStartOMTask(ViewState("OMTaskGroup"), True)
            FnChangeColValues("evTaskName", "", False)
            ''' clear & initialize controls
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
            ' Key controls are cleared only while ClrKeyFlds is True; cancel sets it True, while
            ' edit, add and view set it False, so entered keys survive those actions.
            If ViewState("ClrKeyFlds") = True Then

                FnClearKeyCtls()
                If IsChildPage = False Then FnClearParentFrmKeyCtls()
                ' Focus moves to the first key control only if no "focus" script was registered
                ' earlier in this request, for example by SetFocus.
                If IsStartupScriptRegistered("focus") = False Then FnFocusToFirstKCtl()
            End If

            ' Non-key controls follow the same rule with ClrNonKeyFlds; add leaves it True, so
            ' after an add these are cleared while the keys are kept.
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If IsChildPage = False Then FnClearParentFrmCtls()
                If IsStartupScriptRegistered("focus") = False Then FnFocusToFirstCtl()
            End If
            ' The dataset is cleared whatever the two flags hold.
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcEditAction()
        Try
            Dim strValid As Object

            ' FnRetValues returns "-1" on success; any other value shows the message held in
            ' ToolTxt and leaves flags and controls unchanged.
            strValid = FnRetValues()

            If strValid <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                FnRetriveFromDs()
                ' A modified record gets "#D|Y:" instead of "#", so with ToolTxt holding "E" and
                ' the hidden field holding "X" the result is "E#D|Y:X".
                If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#D|Y:" & HdnDynTlBrChange.Value
                Else
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                End If
            End If
            ' Both flags are False, so a following clear keeps key and non-key values during the
            ' edit.
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcAddAction()
        Try
            Dim strVal As Object
            strVal = FnRetValues()
            If strVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            If IsChildPage = False Then
                FnClearParentFrmCtls()
            End If
            ' Unlike edit, non-key controls are emptied before the dataset is read back.
            FnClearCtls()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = True
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcMainPgOpenAction()
        Try
            Dim strMenuId As String
            Dim strScrId As String
            Dim strMenuPath As String
            Dim strAcr As String
            Dim strVal As Object
            ' The hidden value holds menu ID, screen ID, menu path and access rights at positions
            ' 1 to 4. They are passed on unchanged in the query string.
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            strMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            strAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            strVal = FnRetValues()
            If strVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ' DoLdCMenu becomes "N" when validation fails and "Y" once storage and session
                ' have been filled.
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            ViewState("DoLdCMenu") = "Y"
            If IsChildPage Then
                ' Passing False to Redirect does not end the request, so the Catch is not reached
                ' through a thread abort; child pages add CHILD=YES to the query string.
                Response.Redirect(StrOpenPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
            Else
                Response.Redirect(StrOpenPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
            End If
        Catch
            Throw
        End Try
    End Sub


    Private Sub ProcViewPgOpenAction()
        Try
            ' ToolTxt is forced to "V", and that value is what gets prefixed to the hidden toolbar
            ' value below.
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, False)
            ' Fields are shown but controls and sub-controls are disabled, leaving only button
            ' controls enabled for a read-only view.
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
            ' SetFocus registers the "focus" key, so a later ProcClearAction in the same request
            ' will not move focus again.
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub

    'This function is to call the pre function
    'when we coming from the main page to child page
    Private Sub FnChangeToPreTBAction()
        Try
            Dim strADPToolBar As String
            Dim strScrType As String
            ' A stored screen type is used first; otherwise it is "Y" when the page has a child
            ' page and "N" when it does not.
            If ViewState("ScrType") <> Nothing Then
                strScrType = ViewState("ScrType")
            Else
                If blnHasChildPage Then
                    strScrType = "Y"
                Else
                    strScrType = "N"
                End If
            End If

            HdnScrType.Value = Trim(strScrType)
            ' The same trimmed type is passed to both objTB.Build and objTB.fnChangeTBBtn in the
            ' browser.
            strADPToolBar = "<SCRIPT language='javascript'>objTB.Build('" & Trim(strScrType) & "');objTB.fnChangeTBBtn('" & Trim(strScrType) & "');" & "</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", strADPToolBar)
        Catch
            Throw
        End Try
    End Sub

    ' This function sets the focus to the control specified in the control
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim strFocus As String
            ' The element is focused only when it is not disabled; the id is inserted as given and
            ' must match the element's client id.
            strFocus = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", strFocus)
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim strStartOMTask As String
            ' The task group is raw script text that is wrapped in script tags without any change.
            strStartOMTask = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            ' Default-task scripts use their own key, so a default task and another task can both
            ' be registered in one response.
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", strStartOMTask)
            Else
                RegisterStartupScript("DefaultOMTask", strStartOMTask)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim ind As Integer
            ' Every row of TBLOMTASK is kept but its seven control columns are set to empty
            ' strings; an empty table leaves nothing to do.
            For ind = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                With dsFlds.Tables("TBLOMTASK").Rows(ind)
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

    Private Sub ProcAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal DView As DataView)
        Try
            Dim xmlNodlist As XmlNodeList
            Dim xmlNod As XmlNode
            Dim strMenuId, XmlString As String
            Dim ind As Integer
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            For ind = 0 To DView.Count - 1
                ' Mid from length+2 drops the menu ID and one separator character, so with menu ID
                ' "LN" the name "LN_BrID" gives "BrID".
                XmlString = "DETAIL/Table[PageCtlName='" & Mid(DView.Item(ind).Item("Name"), strMenuId.Length + 2) & "']/PageCtlName"
                xmlNod = xmlDoc.SelectSingleNode(XmlString)
                If IsNothing(xmlNod) = False Then
                    ' Only the first PageCtlCaption under the matching Table node is overwritten
                    ' with the row's Value; rows with no matching node are skipped.
                    xmlNodlist = xmlNod.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNodlist.Count > 0 Then
                        xmlNodlist.Item(0).InnerText = DView.Item(ind).Item("Value")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub


    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            ' Backslashes are doubled so that a Windows path keeps them inside the quoted
            ' JavaScript string.
            StrReportPath = StrReportPath.Replace("\", "\\")
            ' Because the window name is fixed as OpenReport, a second report opens in the same
            ' browser window.
            Dim strOpenRpt As String = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", strOpenRpt)
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As System.Xml.XmlDocument)

        Try
            Dim strMenuId As String
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            ' The resource key is the menu ID plus "_" and the control key, for example "LN"
            ' gives "LN_PGCaption". The English text is passed alongside the resource value.
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Insurance Details", "PGCaption", objTdll.FNReadResource(strMenuId & "_PGCaption", strlang, "CAPTION"))
            ' Each label's text comes from FnAsgnCaptn, given the XML document, the English
            ' default and the control key.
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(strMenuId & "_BrID", strlang, "CAPTION"))
            LTXTPrdID.Text = FnAsgnCaptn(xmlDoc, "Product ID", "PrdID", objTdll.FNReadResource(strMenuId & "_PrdID", strlang, "CAPTION"))
            LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "Account ID", "AcctID", objTdll.FNReadResource(strMenuId & "_AcctID", strlang, "CAPTION"))

        Catch
            Throw
        End Try

    End Sub

End Class
