' Runs the screen's toolbar actions and keeps per-screen state in Session for an ASP.NET loan
' application page. Session entries are keyed by the screen id read from HdnPageQryStrVal, so
' several screens in one session do not overwrite each other's entity collection or field DataSet.
' Most action handlers call a Fn* worker whose result "-1" means success. On any other result they
' show a message using the toolbar code in ToolTxt. On success they reload controls, record the
' action in HdnDynTlBrChange and set the ClrKeyFlds/ClrNonKeyFlds ViewState flags that
' ProcClearAction reads later. Client-side effects are sent as startup scripts, and each script
' key is emitted at most once per response.
Imports System
Imports System.Linq
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml
Imports OM_LOANS
Imports DAL_LOANS
Imports System.Data

Partial Public Class UL_LnApplnReg_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Looks up the top-menu row for the current screen, menu, user and job role, builds the
    ''' address of the page to open, and registers a FnLinkUp call under the "CloseMenu" key.
    ''' </summary>
    Private Sub ProcBtnClose()
        Try
            Dim dsTmp As DataSet
            Dim drTmp As DataRow
            dsTmp = New DataSet
            dsTmp = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session("evUsrId"), Session("evJobRole"))
            If dsTmp.Tables.Count > 0 Then
                drTmp = dsTmp.Tables(0).Rows(0)
                Dim strTmp As String
                Dim strOpenPageHref As String
                Dim strLink As String
                Dim StrMnuType As String

                ' The hidden value is borrowed so that FnRetPageHdnVal can parse the target row's
                ' fields out of it, and it is restored further down, so the rest of the request
                ' still sees the current screen's values.
                strTmp = HdnPageQryStrVal.Value
                ' Rebuilds the hidden value as MId|ScrId|MenuPath|AccessRights, the pipe-separated
                ' layout that FnRetPageHdnVal is asked to read when the query string is built
                ' below.
                HdnPageQryStrVal.Value = Trim(FnChkDBNull(drTmp.Item("MId"), "String")) + "|"
                HdnPageQryStrVal.Value += Trim(FnChkDBNull(drTmp.Item("ScrId"), "String")) + "|"
                HdnPageQryStrVal.Value += Trim(FnChkDBNull(drTmp.Item("MenuPath"), "String")) + "|"
                HdnPageQryStrVal.Value += Trim(FnChkDBNull(drTmp.Item("AccessRights"), "String"))
                strLink = Trim(FnChkDBNull(drTmp.Item("link"), "String"))
                StrMnuType = Trim(FnChkDBNull(drTmp.Item("MnuType"), "String"))

                ' A menu type of "M" opens the stored link as it is; every other type gets ACR,
                ' MID, SCR and MPT appended, read back from the value just built for the target
                ' row.
                If StrMnuType = "M" Then
                    strOpenPageHref = strLink
                Else
                    strOpenPageHref = strLink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                End If


                HdnPageQryStrVal.Value = strTmp

                drTmp = Nothing
                Dim strScr As String
                strScr = "<SCRIPT language='javascript'>FnLinkUp('" & strOpenPageHref & "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", strScr)
            End If
        Catch
            ' Every Catch in this class only rethrows, so exceptions reach the caller unchanged
            ' and no state is rolled back.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Stores ColnEntVar under screen id + "EntColl". GetEntColFrmStorage reads the same key, so
    ''' both must see the same SCR value in HdnPageQryStrVal.
    ''' </summary>
    Private Sub AsgnEntColintoStorage()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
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
    ''' Restores the entity collection for this screen. When nothing is stored, procInitEntVar
    ''' builds a fresh one instead. A stored object that is not a Collection array makes the cast
    ''' throw.
    ''' </summary>
    Private Sub GetEntColFrmStorage()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Not (Session(strScrId & "EntColl") Is Nothing) Then
                ColnEntVar = CType(Session(strScrId & "EntColl"), Collection())
            Else
                procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Stores the field DataSet under screen id + "Dsflds", the key GetDsfldsFrmSession reads.
    ''' </summary>
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If (Session(strScrId & "Dsflds") Is Nothing) Then
                Session.Add(strScrId & "Dsflds", dsFlds)
            Else
                Session(strScrId & "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the entity collection, there is no fallback here: when the key is empty, dsFlds keeps
    ''' whatever value it already had.
    ''' </summary>
    Private Sub GetDsfldsFrmSession()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If (Not Session(strScrId & "Dsflds") Is Nothing) Then
                dsFlds = CType(Session(strScrId & "Dsflds"), DataSet)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Reloads per-request values from Session. The browser language is preferred over the branch
    ''' default language. The record-modified status is reset, and StrScrType is taken from the
    ''' SCRTYP query parameter, which ProcMainPgOpenAction passes on in its redirect.
    ''' </summary>
    Private Sub ProcRefreshSessions()
        Try
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = CType(Session("evUsrBrwLang"), String)
            Else
                'Default language of branch
                strlang = CType(Session("evBrDefLangId"), String)
            End If
            tdBusDt.InnerText = CType(Session("evBusnsDt"), String)
            ' The status bar shows the server's current date, while tdBusDt shows the business
            ' date held in Session.
            sbDatePnl.InnerText = Now.Date
            FnRecModifyStatus(False)
            StrScrType = Request.QueryString.Item("SCRTYP")
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Fills the header and status bar from the hidden query values and Session. Concatenating with
    ''' &amp; turns a missing Session entry into an empty string, so absent bank and branch names
    ''' show as "-".
    ''' </summary>
    Private Sub ProcAsgnEntValues()
        Try
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            LBLCmpName.Text = CType(Session("evCmpName"), String)
            tdPrdDesc.InnerText = CType(Session("evPrdDesc"), String)
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' On success the draft is reloaded, and both clear flags are set so the next ProcClearAction
    ''' empties key and non-key fields. For example, with ToolTxt "X" and HdnDynTlBrChange "Y#Z",
    ''' the new value is "X#Y#Z", so the newest action always comes first.
    ''' </summary>
    Private Sub ProcDraftAction()
        Try

            Dim res As Object
            res = FnSaveValues()
            If (res <> "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
            End If

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Loads a history record but keeps the fields (both clear flags False), shows the non-key
    ''' fields through FnShowNonKeyFlds(False, True) and focuses txtGetIt.
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Try

            Dim res As Object
            res = FnGetHistoryValues()
            If (res <> "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
                Call SetFocus("txtGetIt")
            End If

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as history, except that non-key fields are shown with FnShowNonKeyFlds(True,
    ''' True) and no focus script is registered.
    ''' </summary>
    Private Sub ProcGetDraftAction()
        Try

            Dim res As Object
            res = FnGetDraftValues()
            If (res <> "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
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
    ''' Loads an unauthorised record and additionally disables the key and sub-key controls, so only
    ''' the buttons stay usable.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Try

            Dim res As Object
            res = FnGetUnauthorised()
            If (res <> "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, False)
                FnEnableKeyCtls(False)
                FnEnableSubKeyCtls(False)
                FnEnableBtnCtls(True)
                Call SetFocus("txtGetIt")
            End If

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Approval, reject and confirm all save through FnSaveValues and follow the same success
    ''' steps; only the message code passed to FnShowMsgPage differs ("AP", "R", "CN").
    ''' </summary>
    Private Sub ProcApprovalAction()
        Try

            Dim res As Object
            res = FnSaveValues()
            If (res <> "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)
            End If

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Same as approval, shown with message code "R".
    ''' </summary>
    Private Sub ProcRejectAction()
        Try

            Dim res As Object
            res = FnSaveValues()
            If (res <> "-1") Then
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

    ''' <summary>
    ''' Same as approval, shown with message code "CN".
    ''' </summary>
    Private Sub ProcConfirmAction()
        Try

            Dim res As Object
            res = FnSaveValues()
            If (res <> "-1") Then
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

    ''' <summary>
    ''' Execute does not reload controls, record toolbar history or set clear flags; on success it
    ''' only sets HdnErrMsgTxt and shows "E".
    ''' </summary>
    Private Sub ProcExecuteAction()
        Try

            Dim res As Object
            res = FnExecuteValues()
            If (res <> "-1") Then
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
    ''' On success the report is generated from the URL in the first row of TBLCONTROLDEF, so dsFlds
    ''' must already be loaded, for example by GetDsfldsFrmSession.
    ''' </summary>
    Private Sub ProcPrintAction()
        Try

            Dim res As Object
            Dim drTmp As DataRow

            res = FnPrintValues()
            If (res <> "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                drTmp = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(CStr(drTmp.Item("URL")))
                drTmp = Nothing
                Call FnFocusToFirstCtl()
            End If

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Same success steps as save actions, shown with message code "D".
    ''' </summary>
    Private Sub ProcDeleteAction()
        Try

            Dim res As Object
            res = FnDeleteValues()
            If (res <> "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            End If

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Resets the record to an empty state: status bar texts and their status columns, the Xml2
    ''' control, the focus target, the OM task group and this screen's "PrntTlBarAXN" Session entry.
    ''' Parent-form controls are cleared only when this is not a child page.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try

            If Not IsChildPage Then
                Call FnClearParentFrmCtls()
                Call FnClearParentFrmKeyCtls()
            End If
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            Call FnChangeColValues("evRecStatus", "", False)
            Call FnChangeColValues("evRecModifiedStatus", "", False)
            Call FnChangeColValues("evModifiedBy", "", False)
            Call FnChangeColValues("evModifiedDate", "", False)
            Xml2.Visible = False
            Me.ViewState("ClrKeyFlds") = True
            Me.ViewState("ClrNonKeyFlds") = True
            Me.ViewState("FocusToCtrl") = Nothing
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN") = Nothing
            Me.ViewState("OMTaskGroup") = Nothing
            Call FnChangeColValues("evTaskName", "", False)
            Call FnClearCtls()
            Call FnClearDataset()
            Call FnClearKeyCtls()
            Call FnShowNonKeyFlds(False, True)

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Acts on the flags left by the last action handler. A flag that was never set compares as
    ''' False, so nothing is cleared for it.
    ''' </summary>
    Private Sub ProcClearAction()
        Try

            If Me.ViewState("ClrKeyFlds") = True Then
                Call FnClearKeyCtls()
                If Not IsChildPage Then
                    Call FnClearParentFrmKeyCtls()
                End If
                'To avoid onload focus happening after screen is loaded, due to Register.startup script.
                If Not IsStartupScriptRegistered("focus") Then
                    ' Startup script keys register once per response, so a focus script already
                    ' emitted this request is not replaced; if both flags are set, the key-field
                    ' focus is tried first.
                    Call FnFocusToFirstKCtl()
                End If
            End If
            If Me.ViewState("ClrNonKeyFlds") = True Then
                Call FnClearCtls()
                If Not IsChildPage Then
                    Call FnClearParentFrmCtls()
                End If
                'To avoid onload focus happening after screen is loaded, due to Register.startup script.
                If Not IsStartupScriptRegistered("focus") Then
                    Call FnFocusToFirstCtl()
                End If
            End If
            ' The DataSet is cleared whatever the flags say.
            Call FnClearDataset()

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record for editing. When evRecModifiedStatus is "Y", "D|Y:" is inserted after the
    ''' separator; for example, ToolTxt "E" with an existing value "P" gives "E#D|Y:P".
    ''' </summary>
    Private Sub ProcEditAction()
        Try

            Dim res As Object
            res = FnRetValues()
            If (res <> "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()

                If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#D|Y:" & HdnDynTlBrChange.Value
                Else
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                End If

                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)

                ' Runs after the buttons are enabled, so HDNDisableAll "Y" leaves the data
                ' controls and sub-controls disabled while the buttons stay usable.
                If Me.HDNDisableAll.Value = "Y" Then
                    FnEnableCtls(False)
                    FnEnableSubCtls(False)
                End If
            End If

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Controls are cleared before FnRetriveFromDs so the retrieved values are not wiped. Only
    ''' ClrNonKeyFlds is set, so a later clear keeps the key fields.
    ''' </summary>
    Private Sub ProcAddAction()
        Try

            Dim res As Object
            res = FnRetValues()
            If (res <> "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                If Not IsChildPage Then
                    Call FnClearParentFrmCtls()
                End If
                Call FnClearCtls()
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
    ''' On success the entity collection and field DataSet are saved to Session under this screen's
    ''' key, so code reading those keys with the same SCR value after the redirect finds them. The
    ''' redirect then passes the same query values, plus CHILD=YES for a child page. Passing False
    ''' to Redirect does not end the response. On failure, DoLdCMenu is set to "N".
    ''' </summary>
    Private Sub ProcMainPgOpenAction()

        Try
            Dim strMenuID As String
            Dim strScrID As String
            Dim strScrPath As String
            Dim strAccessCat As String
            Dim res As Object

            strMenuID = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            strScrID = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            strScrPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            strAccessCat = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            res = FnRetValues()
            If (res <> "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Me.ViewState("DoLdCMenu") = "N"
            Else
                AsgnEntColintoStorage()
                AsgnDsfldsintoSession()
                Me.ViewState("DoLdCMenu") = "Y"

                If IsChildPage Then
                    Response.Redirect(StrOpenPageName & "?ACR=" & strAccessCat & "&MID=" & strMenuID & "&SCR=" & strScrID & "&MPT=" & strScrPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                Else
                    Response.Redirect(StrOpenPageName & "?ACR=" & strAccessCat & "&MID=" & strMenuID & "&SCR=" & strScrID & "&MPT=" & strScrPath & "&SCRTYP=" & StrScrType, False)
                End If

            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Forces the view toolbar code "V", rebuilds the client toolbar and shows the record with data
    ''' controls disabled and buttons enabled.
    ''' </summary>
    Private Sub ProcViewPgOpenAction()
        Try
            ToolTxt.Value = "V"
            Call FnChangeToPreTBAction()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            Me.ViewState("ClrKeyFlds") = False
            Me.ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, False)
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
            Call SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Uses the screen type from ViewState when one is set; otherwise it uses "Y" if the page has a
    ''' child page and "N" if not. The chosen value is kept in HdnScrType and passed to the client
    ''' toolbar's Build and fnChangeTBBtn.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim scrType As String
            Dim StrScr As String
            If Me.ViewState("ScrType") <> Nothing Then
                scrType = CType(Me.ViewState("ScrType"), String)
            Else
                If blnHasChildPage Then
                    scrType = "Y"
                Else
                    scrType = "N"
                End If
            End If
            HdnScrType.Value = Trim(scrType)
            StrScr = "<SCRIPT language='javascript'>objTB.Build('" & Trim(scrType) & "');objTB.fnChangeTBBtn('" & Trim(scrType) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", StrScr)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' ctrl must be the client id of an element on the page. The script focuses it only when it is
    ''' not disabled, and it is registered under "focus", the key ProcClearAction checks before
    ''' adding its own focus.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim strScr As String
            strScr = "<SCRIPT language='javascript'>if (document.getElementById('" + ctrl + "').disabled == false)" + _
                        "{document.getElementById('" + ctrl + "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", strScr)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Wraps the given text as a script body. Using two keys lets a default task (IsFromPB True)
    ''' and another task both be emitted in the same response.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim strScr As String
            strScr = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If Not IsFromPB Then
                RegisterStartupScript("OMTask", strScr)
            Else
                RegisterStartupScript("DefaultOMTask", strScr)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Blanks the seven control-behaviour columns in every row of TBLOMTASK but keeps the rows
    ''' themselves; the table must exist in the DataSet.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try

            Dim drFlds As DataRow
            Dim I As Integer

            For I = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                drFlds = dsFlds.Tables("TBLOMTASK").Rows(I)
                drFlds.Item("CTLID") = ""
                drFlds.Item("ENABLE") = ""
                drFlds.Item("VISIBLE") = ""
                drFlds.Item("READONLY") = ""
                drFlds.Item("ROWHIDE") = ""
                drFlds.Item("CLEARCTL") = ""
                drFlds.Item("FOCUSTOCTRL") = ""
                drFlds = Nothing
            Next
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Copies captions from DView into the XML page definition. Each Name has the menu id and one
    ''' more character removed; for example, menu id "M01" and Name "M01_txtAmt" give Mid(Name, 5) =
    ''' "txtAmt". The first PageCtlCaption of the DETAIL/Table node with that PageCtlName is then
    ''' set to Value, and rows without a matching node are skipped.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim strMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
        Try

            Dim ctrl As String
            Dim xmlNode As XmlNode
            Dim i As Integer
            Dim xmlNodeList As XmlNodeList
            Dim strpath As String
            For i = 0 To DView.Count - 1
                ctrl = Mid(CType(DView.Item(i).Item("Name"), String), strMenuId.Length + 2)
                strpath = "DETAIL/Table[PageCtlName='" & ctrl & "']/PageCtlName"
                xmlNode = xmlDoc.SelectSingleNode(strpath)
                If Not IsNothing(xmlNode) Then
                    xmlNodeList = xmlNode.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNodeList.Count > 0 Then
                        xmlNodeList.Item(0).InnerText = CType(DView.Item(i).Item("Value"), String)
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub
End Class
