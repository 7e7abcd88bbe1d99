Imports System.Web.UI.Page
Imports WELNONO.DAL_WELNONO
Imports System.Xml
Imports WELNONO.SAM
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONOFRW.FRW.TTDeveloper
Partial Public Class UL_EMICalculator_MW_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs when the page unloads and sets every page-level field back to Nothing, so nothing from
    ''' this request is held past its end. If that fails, the exception is published, a message
    ''' built from Err.Number, Err.Description and strlang is stored in Session("TTErrMsg"), and the
    ''' browser is sent to the common error page.
    ''' </summary>
    Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try
            ActionTag = Nothing
            objErr = Nothing
            objTdll = Nothing
            objUIFunctions = Nothing
            StrSeperator = Nothing
            strlang = Nothing
            dsXML = Nothing
            StrErrMsg = Nothing
            blnAllowOverride = Nothing
            StrRtnErrMsg = Nothing
            StrXmlCaption = Nothing
            StrDetXmlSchema = Nothing
            dsFlds = Nothing
            objAudTrl = Nothing
            objSecurity = Nothing
            ObjWELNONO = Nothing
            objXmlMsg = Nothing
            ObjOmMgr = Nothing
            ColnEntVar = Nothing
            objOMan = Nothing
            IsChildPage = Nothing
            blnHasChildPage = Nothing
            StrOpenPageName = Nothing
            StrAddPageName = Nothing
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the entity-variable array from session values, from parts of the hidden query-string
    ''' value and from literals. Each slot holds a two-item Collection: the value under key
    ''' "INNERTEXT" and the variable name under key "NAME". GetEntColFrmStorage calls this when no
    ''' stored copy exists for the current screen.
    ''' </summary>
    Private Sub procInitEntVar()
        Try
            ' ReDim without Preserve replaces any earlier array with 21 empty slots, indexes 0
            ' through 20, one for each variable below.
            ReDim ColnEntVar(20)
            ColnEntVar(0) = New Collection
            ' Collection.Add takes the item first and the key second, so the session value is
            ' stored under "INNERTEXT" and the literal name under "NAME". A missing session entry
            ' is still added, as Nothing.
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT", , )
            ColnEntVar(0).Add("evUsrId", "NAME", , )
            ColnEntVar(1) = New Collection
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT", , )
            ColnEntVar(1).Add("evJobRole", "NAME", , )
            ColnEntVar(2) = New Collection
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT", , )
            ColnEntVar(2).Add("evLogDt", "NAME", , )
            ColnEntVar(3) = New Collection
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT", , )
            ColnEntVar(3).Add("evLogTime", "NAME", , )
            ColnEntVar(4) = New Collection
            ' The menu, screen and access-rights entries (slots 4, 5 and 14) come from the
            ' pipe-separated hidden field, not from the session. This lets them follow the screen
            ' currently loaded in the page.
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), "INNERTEXT", , )
            ColnEntVar(4).Add("evMnuId", "NAME", , )
            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), "INNERTEXT", , )
            ColnEntVar(5).Add("evScrId", "NAME", , )
            ColnEntVar(6) = New Collection
            ' The operation tag starts as "Z". Record status, task name and the two OM values
            ' start as empty strings.
            ColnEntVar(6).Add("Z", "INNERTEXT", , )
            ColnEntVar(6).Add("evOprtnTag", "NAME", , )
            ColnEntVar(7) = New Collection
            ColnEntVar(7).Add("", "INNERTEXT", , )
            ColnEntVar(7).Add("evRecStatus", "NAME", , )
            ColnEntVar(8) = New Collection
            ColnEntVar(8).Add("", "INNERTEXT", , )
            ColnEntVar(8).Add("evTaskName", "NAME", , )
            ColnEntVar(9) = New Collection
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT", , )
            ColnEntVar(9).Add("evBrId", "NAME", , )
            ColnEntVar(10) = New Collection
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT", , )
            ColnEntVar(10).Add("evBrName", "NAME", , )
            ColnEntVar(11) = New Collection
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT", , )
            ColnEntVar(11).Add("evBusnsDt", "NAME", , )
            ColnEntVar(12) = New Collection
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT", , )
            ColnEntVar(12).Add("evBrCyId", "NAME", , )
            ColnEntVar(13) = New Collection
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT", , )
            ColnEntVar(13).Add("evBrDefLangId", "NAME", , )
            ColnEntVar(14) = New Collection
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR), "INNERTEXT", , )
            ColnEntVar(14).Add("evAccessRights", "NAME", , )
            ColnEntVar(15) = New Collection
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT", , )
            ColnEntVar(15).Add("evDateTime", "NAME", , )
            ColnEntVar(16) = New Collection
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT", , )
            ColnEntVar(16).Add("evUsrBrwLang", "NAME", , )
            ColnEntVar(17) = New Collection
            ' The ASP.NET session ID serves as the generated unique ID, so it is the same on every
            ' request of one session.
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT", , )
            ColnEntVar(17).Add("evGenUniqueID", "NAME", , )
            ColnEntVar(18) = New Collection
            ColnEntVar(18).Add("", "INNERTEXT", , )
            ColnEntVar(18).Add("evOMSplValue", "NAME", , )
            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add("", "INNERTEXT", , )
            ColnEntVar(19).Add("evOMSessionValue", "NAME", , )
            ColnEntVar(20) = New Collection
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT", , )
            ColnEntVar(20).Add("evCmpName", "NAME", , )
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ' Up opens the parent menu; Close (blnTopMenu) the top menu
    Private Sub ProcBtnUp(Optional ByVal blnTopMenu As Boolean = False)
        ' The parent or top menu is fetched from ObjOmMgr. Its row then replaces the page's hidden
        ' context, and a client script is registered that navigates there.
        Try
            Dim dsMenuDetl As DataSet
            Dim DrMenuDetl As DataRow
            Dim MenuPath As String
            dsMenuDetl = New DataSet
            If blnTopMenu Then
                ' The first argument joins the screen ID, the user ID and the current time of day,
                ' so it differs on each call. The menu ID, user and job role pick the menu entry.
                dsMenuDetl = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session("evUsrId"), Session("evJobRole"))
            Else
                dsMenuDetl = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session("evUsrId"), Session("evJobRole"))
            End If
            ' Only the table count is checked. If the first table exists but has no rows, Rows(0)
            ' raises an exception, which the Catch rethrows.
            If dsMenuDetl.Tables.Count > 0 Then
                DrMenuDetl = dsMenuDetl.Tables(0).Rows(0)
                ' The hidden field is rewritten as MId|ScrId|MenuPath|AccessRights from the
                ' fetched row. From here on, every FnRetPageHdnVal call, including those in the
                ' URL below, reads the target menu's values and not the current screen's.
                HdnPageQryStrVal.Value = Trim(FnChkDBNull(DrMenuDetl("MId"), "String")) + "|"
                HdnPageQryStrVal.Value += Trim(FnChkDBNull(DrMenuDetl("ScrId"), "String")) + "|"
                HdnPageQryStrVal.Value += Trim(FnChkDBNull(DrMenuDetl("MenuPath"), "String")) + "|"
                HdnPageQryStrVal.Value += Trim(FnChkDBNull(DrMenuDetl("AccessRights"), "String"))
                Dim Path As String = Trim(FnChkDBNull(DrMenuDetl("link"), "String"))
                Dim strType As String = Trim(FnChkDBNull(DrMenuDetl("MnuType"), "String"))
                ' Rows of type "M" use the link as it is. Any other type gets ACR, MID, SCR and
                ' MPT appended as a query string taken from the rewritten hidden field.
                If strType = "M" Then
                    MenuPath = Path
                Else
                    MenuPath = Path & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                End If
                DrMenuDetl = Nothing
                ' JavaScriptStringEncode escapes quotes and backslashes so the path cannot break
                ' out of the single-quoted argument to FnLinkUp.
                Dim strUpScript As String = "<SCRIPT language='javascript'>FnLinkUp('" & System.Web.HttpUtility.JavaScriptStringEncode(MenuPath) & "')</SCRIPT>"
                RegisterStartupScript("UpMenu", strUpScript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Saves the entity array in session under the screen ID followed by "EntColl", so that it
    ''' survives a redirect. Session.Add also replaces an existing key, so both branches end with
    ''' the same entry. The array itself is stored, so later changes to ColnEntVar in this request
    ''' are seen through the session entry.
    ''' </summary>
    Private Sub AsgnEntColintoStorage()
        Try
            Dim ScrID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session(ScrID & "EntColl") Is Nothing Then
                Session.Add(ScrID & "EntColl", ColnEntVar)
            Else
                Session(ScrID & "EntColl") = ColnEntVar
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Restores the entity array saved by AsgnEntColintoStorage for the current screen ID, or
    ''' builds a fresh one if none is stored. Because the key comes from the hidden field, it must
    ''' be called before anything such as ProcBtnUp rewrites that field.
    ''' </summary>
    Private Sub GetEntColFrmStorage()
        Try
            Dim ScrID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Not Session(ScrID & "EntColl") Is Nothing Then
                ColnEntVar = Session(ScrID & "EntColl")
            Else
                procInitEntVar()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Stores dsFlds in session under the screen ID followed by "Dsflds". The entry mirrors the
    ''' entity-collection storage and is keyed the same way.
    ''' </summary>
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim ScrID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session(ScrID & "Dsflds") Is Nothing Then
                Session.Add(ScrID & "Dsflds", dsFlds)
            Else
                Session(ScrID & "Dsflds") = dsFlds
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Unlike GetEntColFrmStorage, there is no fallback here: when no entry exists, dsFlds keeps
    ''' whatever value it already had.
    ''' </summary>
    Private Sub GetDsfldsFrmSession()
        Try
            Dim ScrID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Not Session(ScrID & "Dsflds") Is Nothing Then
                dsFlds = Session(ScrID & "Dsflds")
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The language is the browser language stored in session when present. Otherwise the branch
    ''' default language is used, and that value may itself be Nothing.
    ''' </summary>
    Private Sub ProcRefreshSessions()
        Try
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Copies the menu and screen IDs from the combined hidden field into their own hidden fields.
    ''' </summary>
    Private Sub ProcAsgnEntValues()
        Try
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The save-type actions follow one pattern, and Approval, Reject and Confirm below are
    ''' identical to Draft. The string "-1" from the call means success, and any other value shows
    ''' the message page for the current toolbar action code. On success the form reloads from the
    ''' dataset, flags both key and non-key fields for clearing, and shows message "N".
    ''' </summary>
    Private Sub ProcDraftAction()
        Try
            Dim ret As Object
            ret = FnSaveValues()
            ' ret is an Object, so comparing it with "-1" is late-bound: a numeric -1 also
            ' matches, and a value that cannot be converted raises an exception.
            If ret <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ' These ViewState flags are read later by ProcClearAction to decide which groups
                ' of fields to clear.
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("N", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Loads a history record without clearing any fields, then shows the non-key fields with a
    ''' first argument of False. ProcGetDraftAction below passes True there.
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Try
            Dim ret As Object
            ret = FnGetHistoryValues()
            If ret <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcGetDraftAction()
        Try
            Dim ret As Object
            ret = FnGetDraftValues()
            If ret <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Besides loading the record, disables the key and sub-key controls. The unauthorised record
    ''' can then be acted on but its keys cannot be changed.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Try
            Dim ret As Object
            ret = FnGetUnauthorised()
            If ret <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, False)
                FnEnableKeyCtls(False)
                FnEnableSubKeyCtls(False)
                FnEnableBtnCtls(True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcApprovalAction()
        Try
            Dim ret As Object
            ret = FnSaveValues()
            If ret <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("N", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcRejectAction()
        Try
            Dim ret As Object
            ret = FnSaveValues()
            If ret <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("N", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcConfirmAction()
        Try
            Dim ret As Object
            ret = FnSaveValues()
            If ret <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("N", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Unlike the save actions, a successful execute neither reloads from the dataset nor changes
    ''' the clear flags. The flags keep the values set by the previous action.
    ''' </summary>
    Private Sub ProcExecuteAction()
        Try
            Dim ret As Object
            ret = FnExecuteValues()
            If ret <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("N", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' A successful delete reloads from the dataset but leaves the clear flags as they were.
    ''' </summary>
    Private Sub ProcDeleteAction()
        Try
            Dim ret As Object
            ret = FnDeleteValues()
            If ret <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("N", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Resets the screen: parent-form controls are cleared only on a top-level page, both field
    ''' groups are flagged for clearing, and the saved parent toolbar action for this screen is
    ''' removed from session. The task group is reset to the default, and evTaskName is blanked in
    ''' the entity collection.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try
            If Not IsChildPage Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If

            Xml2.Visible = False
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + "PrntTlBarAXN") = Nothing
            ViewState("OMTaskGroup") = ViewState("DefaultOMTask")
            ' The late-bound comparison with Nothing treats an empty string as Nothing. So both a
            ' missing default task and an empty one skip re-registering the script.
            If ViewState("OMTaskGroup") <> Nothing Then
                ' Passing True registers the script under the "DefaultOMTask" key, which is
                ' separate from the "OMTask" key.
                ProcRegStartOMTask(ViewState("OMTaskGroup"), True)
            End If
            FnChangeColValues("evTaskName", "", False)
            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            FnShowNonKeyFlds(False, True)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Clears fields according to the flags the last action left in ViewState. A missing flag
    ''' compares as not True, so nothing is cleared for it. The dataset is cleared in every case.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If Not IsChildPage Then
                    FnClearParentFrmKeyCtls()
                End If
                ' Focus moves to the first key control only if no script keyed "focus" has been
                ' registered in this request. This keeps an earlier focus choice.
                If Not IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstKCtl()
                End If
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If Not IsChildPage Then
                    FnClearParentFrmCtls()
                End If
                If Not IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstCtl()
                End If
            End If
            FnClearDataset()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record through FnRetValues and opens it for editing, with both field groups kept.
    ''' </summary>
    Private Sub ProcEditAction()
        Try
            Dim ret As Object
            ret = FnRetValues()
            If ret <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the key fields the user entered but flags the non-key fields for clearing. The
    ''' controls are cleared before the reload, so only values coming back from the dataset are
    ''' shown.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            Dim ret As Object
            ret = FnRetValues()
            If ret <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                If Not IsChildPage Then
                    FnClearParentFrmCtls()
                End If
                FnClearCtls()
                FnRetriveFromDs()
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = True
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The four query-string parts are read once, before FnRetValues runs, and these copies are
    ''' used to build the redirect URL.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Try
            Dim SMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            Dim SScreenId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            Dim SMenuPt As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            Dim SAcRight As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            Dim Ret As Object = FnRetValues()
            If Ret <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                ' The entity array and dsFlds go into session under this screen ID first. A page
                ' opened with the same SCR can then restore them through GetEntColFrmStorage and
                ' GetDsfldsFrmSession.
                AsgnEntColintoStorage()
                AsgnDsfldsintoSession()
                If IsChildPage Then
                    ' Redirect with False does not end the response, so the rest of this request's
                    ' page life cycle still runs. Child pages get CHILD=YES added to the query
                    ' string.
                    Response.Redirect(StrOpenPageName & "?ACR=" & SAcRight & "&MID=" & SMenuId & "&SCR=" & SScreenId & "&MPT=" & SMenuPt & "&CHILD=YES", False)
                Else
                    Response.Redirect(StrOpenPageName & "?ACR=" & SAcRight & "&MID=" & SMenuId & "&SCR=" & SScreenId & "&MPT=" & SMenuPt, False)
                End If
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Puts the page into view mode: the toolbar action becomes "V" and the toolbar is rebuilt on
    ''' the client. The record is loaded and shown, and data controls are disabled while buttons
    ''' stay enabled.
    ''' </summary>
    Private Sub ProcViewPgOpenAction()
        Try
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, False)
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The toolbar type comes from ViewState("ScrType") when it is set and not empty. Otherwise it
    ''' is "Y" when the page has a child page, or "N". The type is kept in HdnScrType and passed to
    ''' objTB.Build and objTB.fnChangeTBBtn in the browser.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim Script As String
            Dim Type As String
            If ViewState("ScrType") <> Nothing Then
                Type = (ViewState("ScrType"))
            ElseIf blnHasChildPage Then
                Type = "Y"
            Else
                Type = "N"
            End If
            HdnScrType.Value = Trim(Type)
            Script = "<SCRIPT language='javascript'>objTB.Build('" & Trim(Type) & "');objTB.fnChangeTBBtn('" & Trim(Type) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", Script)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub SetFocus(ByVal ctrl As String)
        Try

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The task-group text is placed as it is between script tags, so it must already be valid
    ''' JavaScript. IsFromPB chooses the registration key, which lets a default task and a normal
    ''' task both be registered in one request. A second registration under the same key in one
    ''' request is ignored.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim Script As String = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If Not IsFromPB Then
                RegisterStartupScript("OMTask", Script)
            Else
                RegisterStartupScript("DefaultOMTask", Script)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
End Class
