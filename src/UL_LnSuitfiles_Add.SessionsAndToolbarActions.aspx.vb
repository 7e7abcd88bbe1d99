' Handles this page's toolbar actions and its per-screen session storage. Most action handlers
' call a data routine and compare its result with "-1". Any other result only shows a message
' keyed by the toolbar text. The "-1" branch usually reloads controls, prepends the action code to
' HdnDynTlBrChange and sets the ViewState clear flags that ProcClearAction reads later. Entity
' values and field definitions are kept in Session under keys made of the screen id from
' HdnPageQryStrVal plus a suffix, so each screen in a session keeps its own copy. Navigation,
' focus and toolbar rebuilding happen in the browser through startup scripts registered under
' fixed keys.
Imports System.Xml
Imports System.Data.SqlClient
Imports System.Web.UI
Imports TTUT

Imports System.Web
Imports ClosedXML.Excel
Imports System.Web.UI.WebControls
Imports Microsoft.VisualBasic
Imports System
Imports System.Xml.XPath
Partial Class UL_LnSuitfiles_Add
    Inherits System.Web.UI.Page

#Region "Close Button Event Actions"

    ''' <summary>
    ''' Looks up the menu entry above the current screen for this user and job role, builds that
    ''' entry's URL, and registers a script that calls FnLinkUp with it.
    ''' </summary>
    Private Sub ProcBtnClose()
        Try
            Dim dsTopMenu As DataSet
            Dim drTopMenu As DataRow
            Dim strPgLocation, ChildPageState, strMenuLinkName, strMenuID, strMenuType As String
            dsTopMenu = New DataSet
            ' The first argument joins the screen id, the user id and the current time of day, so
            ' it differs from call to call.
            dsTopMenu = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session("evUsrId") + Now.TimeOfDay.ToString, _
                            FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session("evUsrId"), Session("evJobRole"))

            ' Only the first row of the first returned table is used.
            If dsTopMenu.Tables.Count > 0 Then
                drTopMenu = dsTopMenu.Tables(0).Rows(0)
                ' HdnPageQryStrVal is overwritten for a short time with the menu row's values so
                ' that FnRetPageHdnVal can read them. ChildPageState holds the page's own value
                ' until it is restored below.
                ChildPageState = HdnPageQryStrVal.Value

                ' Builds the pipe-separated value that the FnRetPageHdnVal calls below read ACR,
                ' MID, SCR and MPT from.
                HdnPageQryStrVal.Value = FnChkDBNull(drTopMenu.Item("MId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drTopMenu.Item("ScrId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drTopMenu.Item("MenuPath"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drTopMenu.Item("AccessRights"), "String").Trim
                strMenuLinkName = FnChkDBNull(drTopMenu.Item("link"), "String").Trim
                strMenuType = FnChkDBNull(drTopMenu.Item("MnuType"), "String").Trim

                ' Menu type "M" navigates to the bare link. Any other type gets a query string,
                ' e.g. link "X.aspx" becomes "X.aspx?ACR=..&MID=..&SCR=..&MPT=..".
                If strMenuType = "M" Then
                    strPgLocation = strMenuLinkName
                Else
                    strPgLocation = strMenuLinkName + "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                End If

                ' The restore is needed because later code in this request reads this page's own
                ' screen id and menu id from HdnPageQryStrVal.
                HdnPageQryStrVal.Value = ChildPageState
                drTopMenu = Nothing

                Dim strCtlArry As String
                strCtlArry = "<SCRIPT language='javascript'>FnLinkUp('" & strPgLocation & "')</SCRIPT>"
                ' Registered under the key "CloseMenu", so a second registration with that key in
                ' the same request is not added.
                RegisterStartupScript("CloseMenu", strCtlArry)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region "Load Function actions"

    ''' <summary>
    ''' Stores ColnEntVar under the screen id plus "EntColl", e.g. screen id "S01" gives the key
    ''' "S01EntColl". Both branches leave that key holding the current collection.
    ''' </summary>
    Private Sub AsgnEntColintoStorage()
        Try
            Dim strScreenId As String
            strScreenId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)

            If Session(strScreenId + "EntColl") Is Nothing Then
                Session.Add(strScreenId + "EntColl", ColnEntVar)
            Else
                Session(strScreenId + "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Reads back the key that AsgnEntColintoStorage writes. When nothing is stored, it falls back
    ''' to procInitEntVar instead of leaving ColnEntVar unchanged.
    ''' </summary>
    Private Sub GetEntColFrmStorage()
        Try
            Dim strScreenId As String
            strScreenId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)

            If Session(strScreenId + "EntColl") IsNot Nothing Then
                ColnEntVar = Session(strScreenId + "EntColl")
            Else
                procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Stores dsFlds under the screen id plus "Dsflds", in the same way as the entity collection.
    ''' </summary>
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim strScreenId As String
            strScreenId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)

            If Session(strScreenId + "Dsflds") Is Nothing Then
                Session.Add(strScreenId + "Dsflds", dsFlds)
            Else
                Session(strScreenId + "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' There is no fallback here: when the key is empty, dsFlds keeps whatever it already held.
    ''' </summary>
    Private Sub GetDsfldsFrmSession()
        Try
            Dim strScreenId As String
            strScreenId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)

            If Not Session(strScreenId + "Dsflds") Is Nothing Then
                dsFlds = Session(strScreenId + "Dsflds")
            End If
        Catch
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Reloads per-request values from Session and the query string. The language prefers
    ''' evUsrBrwLang and uses evBrDefLangId only when that entry is Nothing.
    ''' </summary>
    Private Sub ProcRefreshSessions()
        Try
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If

            tdBusDt.InnerText = Session("evBusnsDt")
            sbDatePnl.InnerText = Now.Date
            FnRecModifyStatus(False)
            ' StrScrType is later passed on as SCRTYP when ProcMainPgOpenAction redirects, so the
            ' screen type survives the redirect.
            StrScrType = Request.QueryString("SCRTYP")
        Catch

            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Fills the hidden fields and header labels. HdnMenuID and HdnScreenID mirror the MID and SCR
    ''' parts of HdnPageQryStrVal.
    ''' </summary>
    Private Sub ProcAsgnEntValues()
        Try
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)


            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            LBLCmpName.Text = Session("evCmpName")
            tdPrdDesc.InnerText = Session("evPrdDesc")
            ' Shows the user id followed by the job role in brackets, e.g. "U1[ADMIN]".
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Actions"

    ''' <summary>
    ''' Saves through FnSaveValues. On "-1" it reloads the controls, flags both field groups for
    ''' clearing and shows outcome code "F". ProcApprovalAction, ProcRejectAction and
    ''' ProcConfirmAction follow the same path with their own codes.
    ''' </summary>
    Private Sub ProcDraftAction()
        Try
            Dim varUpdRes As Object
            varUpdRes = FnSaveValues()

            If varUpdRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False) 'display the result message within the innertext
            Else
                FnRetriveFromDs()
                ' Prepending keeps a "#"-separated trail of toolbar codes, e.g. ToolTxt "A" with
                ' an existing "E#" gives "A#E#".
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ' ProcClearAction reads these two flags to decide which control groups to clear.
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
            End If

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Loads history values. On "-1" it keeps both field groups (flags False), shows non-key
    ''' fields, enables buttons, focuses txtGetIt and rebuilds the child menu with DoLdCMenu set to
    ''' "Y".
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Try
            Dim varUpdRes As Object
            varUpdRes = FnGetHistoryValues()

            If varUpdRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False) 'display the result message within the innertext
                Exit Sub
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, True) 'pass the value True in order to clear the non modifiable field values
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
                ViewState("DoLdCMenu") = "Y"
                ProcChildMenu(ToolTxt.Value.Trim) 'Call to enable and disable the child buttons by passing the toolbar txt (i.e) Unauthorise
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as ProcGetHistoryAction, except that it passes True as the first argument to
    ''' FnShowNonKeyFlds and neither sets focus nor rebuilds the child menu.
    ''' </summary>
    Private Sub ProcGetDraftAction()
        Try
            Dim varUpdRes As Object
            varUpdRes = FnGetDraftValues()

            If varUpdRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False) 'display the result message within the innertext
                Exit Sub
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True) 'pass the value True in order to clear the non modifiable field values
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Like ProcGetHistoryAction, but it passes False to FnShowNonKeyFlds, FnEnableKeyCtls and
    ''' FnEnableSubKeyCtls before enabling the buttons.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Try
            Dim varUpdRes As Object
            varUpdRes = FnGetUnauthorised()

            If varUpdRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False) 'display the result message within the innertext
                Exit Sub
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, False)
                FnEnableKeyCtls(False)
                FnEnableSubKeyCtls(False)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
                ViewState("DoLdCMenu") = "Y"
                ProcChildMenu(ToolTxt.Value.Trim) 'Call to enable and disable the child buttons by passing the toolbar txt (i.e) Unauthorise
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Same save path as ProcDraftAction; only the outcome code "AP" differs.
    ''' </summary>
    Private Sub ProcApprovalAction()
        Try
            Dim varUpdRes As Object
            varUpdRes = FnSaveValues()

            If varUpdRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False) 'display the result message within the innertext
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)
            End If

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Same save path as ProcDraftAction, with outcome code "R".
    ''' </summary>
    Private Sub ProcRejectAction()
        Try
            Dim varUpdRes As Object
            varUpdRes = FnSaveValues()

            If varUpdRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False) 'display the result message within the innertext
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Same save path as ProcDraftAction, with outcome code "CN".
    ''' </summary>
    Private Sub ProcConfirmAction()
        Try
            Dim varUpdRes As Object
            varUpdRes = FnSaveValues()

            If varUpdRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False) 'display the result message within the innertext
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)
            End If
        Catch

            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the save-based actions, the "-1" branch does not reload controls or touch
    ''' HdnDynTlBrChange or the clear flags. It only shows outcome code "E".
    ''' </summary>
    Private Sub ProcExecuteAction()
        Try
            Dim varUpdRes As Object
            varUpdRes = FnExecuteValues()

            If varUpdRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False) 'display the result message within the innertext
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' On "-1" the report URL comes from the first row of dsFlds' TBLCONTROLDEF table. dsFlds must
    ''' already hold that table when this runs.
    ''' </summary>
    Private Sub ProcPrintAction()
        Try
            Dim varUpdRes As Object
            varUpdRes = FnPrintValues()

            If varUpdRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False) 'display the result message within the innertext
            Else
                Dim drPrintRes As DataRow
                drPrintRes = dsFlds.Tables("TBLCONTROLDEF").Rows(0)

                ProcGenerateRpt(drPrintRes("URL"))
                drPrintRes = Nothing
                ' Focus goes to the first control after the report request is made.
                FnFocusToFirstCtl()

            End If

        Catch
            Throw


        End Try
    End Sub

    ''' <summary>
    ''' Follows the save-action pattern with outcome code "D", but it leaves the ViewState clear
    ''' flags as the previous action set them.
    ''' </summary>
    Private Sub ProcDeleteAction()
        Try
            Dim varUpdRes As Object
            varUpdRes = FnDeleteValues()

            If varUpdRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False) 'display the result message within the innertext
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Returns the page to an empty state. Parent-frame controls are cleared only when this is not
    ''' a child page.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try
            If Not IsChildPage Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If
            ViewState("DoLdCMenu") = "N"
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            ' The entity columns behind the status-bar texts are blanked too, so a later reload
            ' from the entity collection does not bring the old status back.
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)
            Xml2.Visible = False
            ' Both flags are set to True so that a later ProcClearAction clears key and non-key
            ' controls.
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' Removes this screen's PrntTlBarAXN session entry, keyed by screen id like the other
            ' per-screen entries.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + "PrntTlBarAXN") = Nothing
            ViewState("OMTaskGroup") = Nothing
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
    ''' Clears only the groups flagged by the previous action, then always clears the dataset. E.g.
    ''' after ProcAddAction (key False, non-key True) only non-key controls are cleared and focus
    ''' goes to the first non-key control.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If Not IsChildPage Then FnClearParentFrmKeyCtls()
                ' Focus is set here only when no "focus" script is registered yet in this request,
                ' so an earlier SetFocus call wins.
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstKCtl()
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If Not IsChildPage Then FnClearParentFrmCtls()
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstCtl()
            End If
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record for editing through FnRetValues. On "-1" it reloads the controls, keeps
    ''' both field groups and rebuilds the child menu for the edit toolbar code.
    ''' </summary>
    Private Sub ProcEditAction()
        Try
            Dim varUpdRes As Object
            varUpdRes = FnRetValues()

            If varUpdRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False) 'display the result message within the innertext
                Exit Sub
            Else
                FnRetriveFromDs()
                ' When evRecModifiedStatus is "Y", "D|Y:" is inserted after the "#", e.g. "E" with
                ' an existing "V#" gives "E#D|Y:V#".
                If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                    HdnDynTlBrChange.Value = ToolTxt.Value + "#D|Y:" + HdnDynTlBrChange.Value
                Else
                    HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                End If
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True) 'pass the value True in order to clear the non modifiable field values
                FnEnableBtnCtls(True)
                ' When HDNDisableAll is "Y", all regular and sub controls are disabled, then
                ' CHKAcctLevelAdd is enabled again, so it alone stays editable.
                If HDNDisableAll.Value = "Y" Then
                    FnEnableCtls(False)
                    FnEnableSubCtls(False)
                    CHKAcctLevelAdd.Enabled = True
                End If
                ViewState("DoLdCMenu") = "Y"
                ProcChildMenu(ToolTxt.Value.Trim) 'Call to enable and disable the child buttons by passing the toolbar txt (i.e) Edit 
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the page for a new record. On "-1" it clears the current values and reloads from
    ''' the dataset.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            Dim varUpdRes As Object
            varUpdRes = FnRetValues()

            If varUpdRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False) 'display the result message within the innertext
                Exit Sub
            Else
                ' Clearing comes before FnRetriveFromDs, so the reload writes into empty controls.
                If Not IsChildPage Then FnClearParentFrmCtls()

                FnClearCtls()
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ' Key fields are kept and non-key fields are flagged, so a following
                ' ProcClearAction clears only the non-key group.
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = True
                FnShowNonKeyFlds(True, True) 'pass the value True in order to clear the non modifiable field values
                FnEnableBtnCtls(True)
                ViewState("DoLdCMenu") = "Y"
                ProcChildMenu(ToolTxt.Value.Trim) 'Call to enable and disable the child buttons by passing the toolbar txt (i.e) ADD
            End If

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Reads the four query-string parts before FnRetValues runs. On "-1" it saves the entity
    ''' values and field definitions to Session and then redirects to StrOpenPageName.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Try
            Dim strMenuId, strScrID, strMenuPath, strACR As String
            Dim varUpdRes As Object
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            strScrID = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            strMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            strACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            varUpdRes = FnRetValues()

            If varUpdRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False) 'display the result message within the innertext
                ' On any other result the child menu is not loaded.
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            Else
                '--- Entity Value Collection & Field Details to be assigned in Session for storage
                AsgnEntColintoStorage()
                ' Both Session saves must happen before the redirect so that the opened page can
                ' read them back under the same screen-id keys.
                AsgnDsfldsintoSession()
                ViewState("DoLdCMenu") = "Y"
                If IsChildPage Then
                    ' Redirect with False does not end the request at once, so any code after this
                    ' call in the request still runs. Child pages add CHILD=YES to the query
                    ' string.
                    Response.Redirect(StrOpenPageName + "?ACR=" + strACR + "&MID=" + strMenuId + "&SCR=" + strScrID + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                Else
                    Response.Redirect(StrOpenPageName + "?ACR=" + strACR + "&MID=" + strMenuId + "&SCR=" + strScrID + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType, False)
                End If
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Switches to view mode: sets the toolbar code to "V", rebuilds the toolbar in the browser,
    ''' reloads the values and disables regular and sub controls while keeping the buttons enabled.
    ''' </summary>
    Private Sub ProcViewPgOpenAction()
        Try
            ToolTxt.Value = "V" 'Set the value as V(i.e) View under the Hidden variable
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, False) 'pass the value False in order to show the non modifiable field values
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Picks the toolbar layout flag. A stored ViewState ScrType wins, otherwise it is "Y" when
    ''' blnHasChildPage is set and "N" when not. The flag goes into HdnScrType and into the script
    ''' that calls objTB.Build and objTB.fnChangeTBBtn.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim scr, ScrType As String
            If ViewState("ScrType") <> Nothing Then
                ScrType = ViewState("ScrType")
            ElseIf blnHasChildPage Then
                ScrType = "Y"
            Else
                ScrType = "N"
            End If
            HdnScrType.Value = Trim(ScrType)
            scr = "<SCRIPT language='javascript'>objTB.Build('" + Trim(ScrType) + "');objTB.fnChangeTBBtn('" + Trim(ScrType) + "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", scr)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Registers a script under the key "focus" that focuses the element only when it is not
    ''' disabled. ProcClearAction checks this key so that it does not override the focus.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim strScript As String
            strScript = "<SCRIPT language='javascript'>" + _
                        "if (document.getElementById('" + ctrl + "').disabled == false){" + _
                                "document.getElementById('" + ctrl + "').focus()}" + _
                        ";</SCRIPT>"

            RegisterStartupScript("focus", strScript)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' strTaskGroup must already be script text, since it is only wrapped in a script tag. IsFromPB
    ''' selects "DefaultOMTask" instead of "OMTask", so one of each can be registered in a request.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim strScript As String
            strScript = "<SCRIPT language='javascript'>" + strTaskGroup + "</SCRIPT>"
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
    ''' Blanks the control-state columns of every TBLOMTASK row but keeps the rows. The parameter
    ''' hides the page's dsFlds field, so the method works on whatever dataset is passed in.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            For intRow As Integer = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                Dim drFields As DataRow
                drFields = dsFlds.Tables("TBLOMTASK").Rows(intRow) ' To hold individual row of the field Dataset
                drFields("CTLID") = ""
                drFields("ENABLE") = ""
                drFields("VISIBLE") = ""
                drFields("READONLY") = ""
                drFields("ROWHIDE") = ""
                drFields("CLEARCTL") = ""
                drFields("FOCUSTOCTRL") = ""
                drFields = Nothing
            Next
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Copies caption values from DView into the XML document. Each row's Name loses the screen id
    ''' and one more character, e.g. screen id "S01" and Name "S01_txtAmt": Mid from position 5
    ''' gives "txtAmt", which is matched against PageCtlName.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim strScreenId As String
        Try
            Dim xmlNdLst As XmlNodeList
            Dim xmlNd As XmlNode

            Dim xpath As String
            Dim idx As Integer
            strScreenId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            For idx = 0 To DView.Count - 1
                xpath = "DETAIL/Table[PageCtlName='" + Mid(DView(idx).Item("Name"), strScreenId.Length + 2) + "']/PageCtlName"
                xmlNd = xmlDoc.SelectSingleNode(xpath)

                ' Rows with no matching node are skipped, and only the first PageCtlCaption under
                ' a match is updated.
                If Not IsNothing(xmlNd) Then
                    xmlNdLst = xmlNd.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNdLst.Count > 0 Then
                        xmlNdLst.Item(0).InnerText = DView(idx).Item("Value")
                    End If
                End If

            Next

        Catch
            Throw
        End Try
    End Sub

#End Region

End Class
