' Handles the page's toolbar actions and keeps its per-screen state across requests. Most action
' methods call an Fn routine that returns an Object. A "-1" result lets the page reload controls
' from the dataset; any other result shows a message page for the toolbar code in ToolTxt. Actions
' pass clearing decisions to ProcClearAction through the ViewState flags ClrKeyFlds and
' ClrNonKeyFlds. Entered values and the field dataset go into Session under keys prefixed with the
' screen id from HdnPageQryStrVal before ProcMainPgOpenAction redirects, and the Get methods read
' them back. Navigation, focus, toolbar rebuilds and task scripts reach the client as registered
' startup scripts, and their keys decide which script wins.
Imports System.Data
Imports Microsoft.VisualBasic
Imports WELNONO.WELNONOTYP
Imports System.Web.UI
Imports System.Xml
Imports WELNONO.OMENTTYP
Imports WELNONO.WELNONOCONTROLS
Imports WELNONO.OMLOVHan

Partial Public Class UL_ColtRltDetls_Add
    Inherits System.Web.UI.Page
#Region "Declarations"

#End Region

#Region "User Procedures"
    ''' <summary>
    ''' Looks up the top-menu entry for the current screen and menu, builds the URL to return to,
    ''' and hands it to the client-side FnLinkUp through a startup script. When the lookup returns
    ''' no table or no rows, nothing is registered and the page stays where it is.
    ''' </summary>
    Private Sub ProcBtnClose()
        Try
            Dim DSGetLink As New DataSet
            Dim Link, RedirectQueryString, MnuType As String
            ' The first argument joins the screen id, the session user id and the current time of
            ' day into one string; the menu id, user id and job role follow as separate arguments.
            DSGetLink = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session("evUsrId"), Session("evJobRole"))
            If DSGetLink.Tables.Count > 0 AndAlso DSGetLink.Tables(0).Rows.Count > 0 Then
                'Trim all values returned in the dataset
                Dim Row As DataRow = DSGetLink.Tables(0).Rows(0)
                ' The hidden value is saved because the next lines overwrite it with the returned
                ' row's menu id, screen id, menu path and access rights, joined by pipes. That
                ' makes the FnRetPageHdnVal calls below read the target menu's values rather than
                ' the current page's.
                Dim tempquerystring As String = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = Trim(FnChkDBNull(Row.Item("MId"), "String")) + "|"
                HdnPageQryStrVal.Value += Trim(FnChkDBNull(Row.Item("ScrId"), "String")) + "|"
                HdnPageQryStrVal.Value += Trim(FnChkDBNull(Row.Item("MenuPath"), "String")) + "|"
                HdnPageQryStrVal.Value += Trim(FnChkDBNull(Row.Item("AccessRights"), "String"))
                Link = Trim(FnChkDBNull(Row.Item("link"), "String"))
                MnuType = Trim(FnChkDBNull(Row.Item("MnuType"), "String"))
                ' A menu type of M uses the link exactly as stored; any other type gets ACR, MID,
                ' SCR and MPT query parameters appended from the rebuilt hidden value.
                If MnuType = "M" Then
                    RedirectQueryString = Link
                Else
                    RedirectQueryString = Link + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                End If
                ' Restored so the current page keeps its own identifiers; without this, later
                ' reads of the hidden value would return the target menu's fields.
                HdnPageQryStrVal.Value = tempquerystring
                Row = Nothing
                ' JavaScriptStringEncode escapes quotes and backslashes so that characters in the
                ' URL do not end the single-quoted literal passed to FnLinkUp.
                Dim strScript As String = "<SCRIPT language='javascript'>FnLinkUp('" + System.Web.HttpUtility.JavaScriptStringEncode(RedirectQueryString) + "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", strScript)
            End If
        Catch ex As Exception
            ' Throw without an argument rethrows with the original stack trace; every method here
            ' does the same and leaves handling to its caller.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Stores ColnEntVar under the screen id plus EntColl, so each screen keeps its own entry
    ''' collection in the session. The Add branch runs only for a missing key; otherwise the stored
    ''' entry is replaced.
    ''' </summary>
    Private Sub AsgnEntColintoStorage()
        Try
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session(strScrId & "EntColl") Is Nothing Then
                Session.Add(strScrId & "EntColl", ColnEntVar)
            Else
                Session(strScrId & "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Restores ColnEntVar from the entry written by AsgnEntColintoStorage; when nothing is stored
    ''' for this screen, procInitEntVar is called instead.
    ''' </summary>
    Private Sub GetEntColFrmStorage()
        Try
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session(strScrId & "EntColl") IsNot Nothing Then
                ColnEntVar = Session(strScrId & "EntColl")
            Else
                procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as AsgnEntColintoStorage, applied to the field dataset dsFlds under the key
    ''' screen id plus Dsflds.
    ''' </summary>
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session(strScrId & "Dsflds") Is Nothing Then
                Session.Add(strScrId & "Dsflds", dsFlds)
            Else
                Session(strScrId & "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Unlike GetEntColFrmStorage there is no fallback: with no stored dataset, dsFlds keeps
    ''' whatever value it already had.
    ''' </summary>
    Private Sub GetDsfldsFrmSession()
        Try
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session(strScrId & "Dsflds") IsNot Nothing Then
                dsFlds = Session(strScrId & "Dsflds")
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the header text from session values. A browser language stored in evUsrBrwLang
    ''' takes precedence; otherwise the branch default language id is used.
    ''' </summary>
    Private Sub ProcRefreshSessions()
        Try
            'If the Language is Unchanged in the application then the session variable Of User Browser Language Is Nothing
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If

            'Assign values to the HTML fields
            tdBusDt.InnerText = CStr(Session("evBusnsDt"))
            ' Shows the server's current date, not the business date shown just above.
            sbDatePnl.InnerText = CStr(Now.Date)
            'False means we are not going to check for the selected values from the dropdown
            FnRecModifyStatus(False)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Copies the menu and screen ids from the pipe-joined hidden query-string value into their own
    ''' hidden fields, and fills the header labels from the session.
    ''' </summary>
    Private Sub ProcAsgnEntValues()
        Try
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            tdBankName.InnerText = CStr(Session("evBnkName") & "-" & Session("evBrName"))
            LBLCmpName.Text = CStr(Session("evCmpName"))
            tdPrdDesc.InnerText = CStr(Session("evPrdDesc"))
            sbUsrPnl.InnerText = CStr(Session("evUsrId") & "[" & Session("evJobRole") & "]")
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Saves the draft. On "-1" it reloads from the dataset, marks both key and non-key fields for
    ''' clearing by ProcClearAction, puts "-1" in HdnErrMsgTxt and shows the message page with code
    ''' N. Any other return shows the message page for the current toolbar code.
    ''' </summary>
    Private Sub ProcDraftAction()
        Try
            Dim RetVal As Object
            RetVal = FnSaveValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("N", True)
            End If
        Catch
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Loads history values. On success, both clear flags are False so the loaded fields survive,
    ''' and FnShowNonKeyFlds gets False as its first argument where ProcGetDraftAction passes True.
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Try
            Dim RetVal As Object
            RetVal = FnGetHistoryValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Same steps as the history load, except that FnShowNonKeyFlds receives True as its first
    ''' argument.
    ''' </summary>
    Private Sub ProcGetDraftAction()
        Try
            Dim RetVal As Object
            RetVal = FnGetDraftValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Loads an unauthorised record. Unlike the history and draft loads, it also disables the key
    ''' and sub-key controls and enables only the buttons.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Try
            Dim RetVal As Object
            RetVal = FnGetUnauthorised()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, False)
                FnEnableKeyCtls(False)
                FnEnableSubKeyCtls(False)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Approval saves through FnSaveValues and follows the same success path as ProcDraftAction:
    ''' reload, mark every field for clearing, then show the message page with code N.
    ''' </summary>
    Private Sub ProcApprovalAction()
        Try
            Dim RetVal As Object

            RetVal = FnSaveValues()

            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("N", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcRejectAction()
        Try
            Dim RetVal As Object

            RetVal = FnSaveValues()

            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("N", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcConfirmAction()
        Try
            'For Online Forms
            Dim RetVal As Object
            RetVal = FnSaveValues()
            ' The same "-1" check and success path as the approval, rejection and draft saves.
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("N", True)
            End If
        Catch
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Execution does not reload from the dataset or change the clear flags. On success it only
    ''' sets HdnErrMsgTxt and shows the message page with code E instead of N.
    ''' </summary>
    Private Sub ProcExecuteAction()
        Try
            Dim RetVal As Object
            RetVal = FnExecuteValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Deletion reloads from the dataset on success, but leaves ClrKeyFlds and ClrNonKeyFlds as the
    ''' previous action set them.
    ''' </summary>
    Private Sub ProcDeleteAction()
        Try
            Dim RetVal As Object
            RetVal = FnDeleteValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else

                FnRetriveFromDs()
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("N", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Resets the page to its starting state. It clears parent-frame controls unless this is a
    ''' child page, empties the status bar and the matching ev columns, drops this screen's stored
    ''' parent toolbar action, and restores the default task group.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try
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
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN") = Nothing
            ' The default task group is re-registered with IsFromPB True, so its script goes under
            ' the DefaultOMTask key and does not clash with an OMTask script registered in the
            ' same response.
            Me.ViewState("OMTaskGroup") = Me.ViewState("DefaultOMTask")
            If Me.ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), True)
            End If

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
    ''' Acts on the flags set by the previous action: a True flag clears the matching controls, plus
    ''' the parent-frame ones when this is not a child page. Focus moves to the first control only
    ''' if no script with key focus is registered yet, so a SetFocus call made earlier is kept.
    ''' FnClearDataset runs whatever the flags say.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            If Me.ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If Not IsChildPage Then FnClearParentFrmKeyCtls()
                If IsStartupScriptRegistered("focus") = False Then
                    FnFocusToFirstKCtl()
                End If
            End If
            If Me.ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If Not IsChildPage Then FnClearParentFrmCtls()
                If IsStartupScriptRegistered("focus") = False Then
                    FnFocusToFirstCtl()
                End If
            End If
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Retrieves the record for editing. On success, both clear flags are False so ProcClearAction
    ''' keeps the loaded values.
    ''' </summary>
    Private Sub ProcEditAction()
        Try
            Dim RetVal As Object

            RetVal = FnRetValues()

            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else

                ' When the record is flagged as modified, the current toolbar code with #D|Y
                ' appended is passed to the client through HdnDynTlBrChange.
                If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                    'to pass the tool bar state in the case of record modified
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#D|Y"
                End If

                FnRetriveFromDs()
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Unlike edit, controls are cleared before the reload and only non-key fields are marked for
    ''' clearing, so the key values entered are kept.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            Dim RetVal As Object

            RetVal = FnRetValues()

            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                If Not IsChildPage Then
                    FnClearParentFrmCtls()
                End If
                FnClearCtls()
                FnRetriveFromDs()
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
    ''' Reads the four identifiers before FnRetValues runs. On success it saves the entry collection
    ''' and field dataset to the session, then redirects to StrOpenPageName with the same
    ''' identifiers, adding CHILD=YES on a child page.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Try
            Dim MenuID As String
            Dim screenID As String
            Dim MenuPath As String
            Dim AccRights As String
            Dim RetVal As Object
            MenuID = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            screenID = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            MenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            AccRights = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)

            'To retrieve the values before going to the Child Menu
            RetVal = FnRetValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ' DoLdCMenu records whether the child menu load went ahead (Y) or stopped because
                ' the retrieve failed (N).
                Me.ViewState("DoLdCMenu") = "N"
            Else
                'If the retrieve was successful, we need to store the state of the page
                'Entered values are stored in Session Variables
                AsgnEntColintoStorage()
                AsgnDsfldsintoSession()
                Me.ViewState("DoLdCMenu") = "Y"
                If IsChildPage Then
                    ' The False argument leaves the response open instead of ending it, so
                    ' execution continues after the call and no thread abort reaches the Catch.
                    Response.Redirect(StrOpenPageName & "?ACR=" + AccRights + "&MID=" + MenuID + "&SCR=" + screenID + "&MPT=" + MenuPath + "&CHILD=YES", False)
                Else
                    Response.Redirect(StrOpenPageName & "?ACR=" + AccRights + "&MID=" + MenuID + "&SCR=" + screenID + "&MPT=" + MenuPath, False)
                End If
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Opens the record read-only. ToolTxt is forced to V before the toolbar script is built, then
    ''' controls and sub-controls are disabled and only the buttons are enabled.
    ''' </summary>
    Private Sub ProcViewPgOpenAction()
        Try
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            Me.ViewState("ClrKeyFlds") = False
            Me.ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, False)
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Takes the screen type from ViewState when it is set, otherwise Y or N from blnHasChildPage.
    ''' It also stores the type in HdnScrType and has the client toolbar rebuilt with it.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim strScript As String
            Dim strScrType As String
            If Me.ViewState("ScrType") <> Nothing Then
                strScrType = Me.ViewState("ScrType")
            Else
                If blnHasChildPage Then
                    strScrType = "Y"
                Else
                    strScrType = "N"
                End If
            End If
            HdnScrType.Value = Trim(strScrType)
            strScript = "<SCRIPT language='javascript'>objTB.Build('" + Trim(strScrType) + "');objTB.fnChangeTBBtn('" + Trim(strScrType) + "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", strScript)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Registered under the key focus, which ProcClearAction checks so that its default focus does
    ''' not replace this one. The script focuses the element only when it is not disabled.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim strScript As String
            Dim strCtrl As String = System.Web.HttpUtility.JavaScriptStringEncode(ctrl)
            strScript = "<SCRIPT language='javascript'>" & _
                "if (document.getElementById('" & strCtrl & "').disabled == false){" & _
                "document.getElementById('" & strCtrl & "').focus()};" & _
                "</SCRIPT>"
            RegisterStartupScript("focus", strScript)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Emits strTaskGroup as the body of a startup script. Ordinary calls use the OMTask key;
    ''' IsFromPB True uses DefaultOMTask, so one of each can appear in a response, and a second
    ''' registration under the same key is ignored.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim strScript As String

            strScript = "<SCRIPT language='javascript'>" & _
               strTaskGroup & _
               "</SCRIPT>"
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", strScript)
            Else
                RegisterStartupScript("DefaultOMTask", strScript)
            End If
        Catch
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Blanks the seven control-setting columns of every row in TBLOMTASK but keeps the rows; with
    ''' zero rows, NoOfRows is -1 and the loop does nothing. The ByRef parameter hides the page
    ''' field of the same name, so the dataset passed in is the one changed.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim NoOfRows As Integer = dsFlds.Tables("TBLOMTASK").Rows.Count - 1
            Dim RowCnt As Integer = 0
            Dim ModRow As DataRow
            For RowCnt = 0 To NoOfRows
                ModRow = dsFlds.Tables("TBLOMTASK").Rows(RowCnt)
                ModRow.Item("CTLID") = ""
                ModRow.Item("ENABLE") = ""
                ModRow.Item("VISIBLE") = ""
                ModRow.Item("READONLY") = ""
                ModRow.Item("ROWHIDE") = ""
                ModRow.Item("CLEARCTL") = ""
                ModRow.Item("FOCUSTOCTRL") = ""
                ModRow = Nothing
            Next
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' For each DataView row, cuts the menu id and one following character off the Name column and
    ''' matches the rest against PageCtlName under DETAIL/Table. The first PageCtlCaption of the
    ''' matched Table then receives the row's Value. Rows with no matching node, or whose Table has
    ''' no caption element, are skipped.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim strMenuId As String
        Try
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)

            Dim NoOfCtls As Integer = DView.Count - 1
            Dim CtlInd As Integer = 0
            Dim xmlAllNodes As XmlNodeList
            Dim node As XmlNode
            Dim NodevPath As String
            For CtlInd = 0 To NoOfCtls
                ' Mid is 1-based, so starting at length plus 2 skips the menu id and one
                ' separator; with menu id M01 and Name M01_txtAmt, Mid starts at 5 and yields
                ' txtAmt.
                NodevPath = "DETAIL/Table[PageCtlName='" & Mid(CStr(DView.Item(CtlInd).Item("Name")), strMenuId.Length + 2) & "']/PageCtlName"
                node = xmlDoc.SelectSingleNode(NodevPath)
                If Not IsNothing(node) Then
                    xmlAllNodes = node.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlAllNodes.Count > 0 Then
                        xmlAllNodes.Item(0).InnerText = DView.Item(CtlInd).Item("Value")
                    End If
                End If

            Next
        Catch
            Throw
        End Try

    End Sub
#End Region

End Class
