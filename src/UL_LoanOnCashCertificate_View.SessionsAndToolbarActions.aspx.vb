' Code-behind for a loan-on-cash-certificate view screen. It handles the Up and Close toolbar
' links, keeps the entity collection and field dataset in Session under keys scoped by screen ID,
' and fills the header and status bar. It also runs each toolbar action (draft, approve, reject,
' confirm, edit, add, delete, print, cancel, clear, open). The pipe-delimited hidden field
' HdnPageQryStrVal holds the current menu ID, screen ID, menu path and access rights, and nearly
' every step reads it through FnRetPageHdnVal. Most actions call a data function and compare its
' result to "-1". They then either show a message for the toolbar code in ToolTxt or reload the
' page from the dataset. They also set the ViewState flags ClrKeyFlds, ClrNonKeyFlds and
' DoLdCMenu, which ProcClearAction and the child-menu loading read later.
Imports WELNONOFRW
Imports Microsoft.Web.UI.WebControls
Imports System.Web.UI
Imports System.Data.SqlClient
Imports System.Data
Imports System.Web.UI.WebControls
Imports Microsoft.VisualBasic
Imports OM_LOANS
Imports OM_LOANS.Om_LoansFactory

Partial Public Class UL_LoanOnCashCertificate_View
    Inherits System.Web.UI.Page


#Region " Private  procedures/functions  "

    '''''Module/PC Specific Functions
#Region " Module/PC Specific Procedures  "

    ''' <summary>
    ''' Builds the URL of the menu entry one level up and registers a startup script that calls the
    ''' client-side FnLinkUp with it.
    ''' </summary>
    Private Sub ProcBtnUp()

        Try
            Dim ds As New DataSet
            Dim Url, PopUpUrl, parenturl, PageAction, ScreenName As String

            ' The first argument joins the screen ID, the user ID and the current time of day into
            ' one string. The menu ID, user ID and job role come from the hidden field and
            ' Session.
            ds = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, TypOMPgSSSQryStr.ScrId) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, TypOMPgSSSQryStr.MId), Session("evUsrId"), Session("evJobRole"))

            ' When no table or no row comes back, nothing is registered and the page stays where
            ' it is.
            If ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                Dim dtrow As DataRow = ds.Tables(0).Rows(0)

                ' The hidden field is overwritten for a moment with the target row's values, so
                ' that the FnRetPageHdnVal calls below read the target screen's fields. The page's
                ' own value is saved here and restored after the URL is built.
                ScreenName = HdnPageQryStrVal.Value
                ' Builds the value in the fixed order MId|ScrId|MenuPath|AccessRights. For
                ' example, a row with MId 12, ScrId S5, MenuPath Loans, AccessRights RW gives
                ' "12|S5|Loans|RW". DBNull columns go through FnChkDBNull before Trim.
                HdnPageQryStrVal.Value = FnChkDBNull(dtrow("MId"), "String").Trim() + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrow("ScrId"), "String").Trim() + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrow("MenuPath"), "String").Trim() + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrow("AccessRights"), "String").Trim()

                Url = FnChkDBNull(dtrow("link"), "String").Trim()
                PageAction = FnChkDBNull(dtrow("MnuType"), "String").Trim()

                ' Menu type "M" uses the link as it is. Any other type gets the ACR, MID, SCR and
                ' MPT query parameters added from the four fields just stored.
                If PageAction = "M" Then
                    parenturl = Url
                Else
                    parenturl = Url & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, TypOMPgSSSQryStr.AccessRights) & _
                                "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, TypOMPgSSSQryStr.MId) & _
                                "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, TypOMPgSSSQryStr.ScrId) & _
                                "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, TypOMPgSSSQryStr.MenuPath)
                End If

                ' Restores this page's own MId|ScrId|MenuPath|AccessRights value. Without this,
                ' later actions on the page would run against the target screen's IDs.
                HdnPageQryStrVal.Value = ScreenName

                dtrow = Nothing
                PopUpUrl = "<SCRIPT language='javascript'>FnLinkUp('" & parenturl & "')</SCRIPT>"

                ' The key "UpMenu" registers the script once per request. A second registration
                ' under the same key in the same request is ignored.
                RegisterStartupScript("UpMenu", PopUpUrl)
            End If

        Catch ex As Exception
            ' Throw with no argument rethrows the original exception with its stack trace, so the
            ' caller handles the failure. The same pattern closes every procedure below.
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Works the same way as ProcBtnUp, but gets its row from FnGetTopMenuDetl and registers the
    ''' script under the key "CloseMenu".
    ''' </summary>
    Private Sub ProcBtnClose()
        Try
            Dim ds As New DataSet
            Dim Url, PopUpUrl, parenturl, PageAction, ScreenName As String
            ' The arguments are built exactly as in ProcBtnUp: screen ID plus user ID plus time of
            ' day, then menu ID, user ID and job role.
            ds = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, TypOMPgSSSQryStr.ScrId) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, TypOMPgSSSQryStr.MId), Session("evUsrId"), Session("evJobRole"))

            If ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                Dim dtrow As DataRow = ds.Tables(0).Rows(0)

                ScreenName = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(dtrow("MId"), "String").Trim() + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrow("ScrId"), "String").Trim() + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrow("MenuPath"), "String").Trim() + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrow("AccessRights"), "String").Trim()

                Url = FnChkDBNull(dtrow("link"), "String").Trim()
                PageAction = FnChkDBNull(dtrow("MnuType"), "String").Trim()

                If PageAction = "M" Then
                    parenturl = Url
                Else
                    parenturl = Url & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, TypOMPgSSSQryStr.AccessRights) & _
                                "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, TypOMPgSSSQryStr.MId) & _
                                "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, TypOMPgSSSQryStr.ScrId) & _
                                "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, TypOMPgSSSQryStr.MenuPath)
                End If

                ' Puts back the page's own hidden value so that later actions keep this screen's
                ' IDs.
                HdnPageQryStrVal.Value = ScreenName

                dtrow = Nothing
                PopUpUrl = "<SCRIPT language='javascript'>FnLinkUp('" & parenturl & "')</SCRIPT>"

                ' Uses a separate key from "UpMenu", so both scripts can be registered in one
                ' request without one hiding the other.
                RegisterStartupScript("CloseMenu", PopUpUrl)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Saves ColnEntVar in Session under the key screen ID &amp; "EntColl". Each screen ID gets its
    ''' own slot, so two screens open in one session don't share collections.
    ''' </summary>
    Private Sub AsgnEntColintoStorage()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, TypOMPgSSSQryStr.ScrId)



            ' Both branches leave the session holding the current ColnEntVar. A later save
            ' replaces the earlier value.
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
    ''' Restores ColnEntVar from the per-screen session slot.
    ''' </summary>
    Private Sub GetEntColFrmStorage()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, TypOMPgSSSQryStr.ScrId)

            ' When nothing was stored for this screen ID, procInitEntVar is called instead, so
            ' ColnEntVar is never left unset by this method.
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
    ''' Saves dsFlds in Session under screen ID &amp; "Dsflds", following the same replace-or-add
    ''' rule as AsgnEntColintoStorage.
    ''' </summary>
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, TypOMPgSSSQryStr.ScrId)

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
    ''' Restores dsFlds from the per-screen session slot.
    ''' </summary>
    Private Sub GetDsfldsFrmSession()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, TypOMPgSSSQryStr.ScrId)

            ' Unlike GetEntColFrmStorage there is no fallback here. When the slot is empty, dsFlds
            ' keeps whatever value it already had.
            If Session(strScrId & "Dsflds") IsNot Nothing Then
                dsFlds = Session(strScrId & "Dsflds")
            End If

        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Page Level Procedures  "

    ''' <summary>
    ''' Refreshes the values that come from Session or the request on every pass: display language,
    ''' business date, today's date, the modified-status flag and the screen type.
    ''' </summary>
    Private Sub ProcRefreshSessions()
        Try
            ' Uses the browser language when Session holds one. Otherwise it uses the branch
            ' default language.
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If

            ' The business date comes from Session, while sbDatePnl shows the server's current
            ' date. The two can differ.
            tdBusDt.InnerText = Session("evBusnsDt")

            sbDatePnl.InnerText = Now.Date
            FnRecModifyStatus(False)

            ' StrScrType is later URL-encoded into the SCRTYP parameter by ProcMainPgOpenAction. A
            ' missing parameter gives Nothing.
            StrScrType = Request.QueryString("SCRTYP")

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Copies the menu and screen IDs from the pipe-delimited hidden field into their own hidden
    ''' fields. It also fills the header with the menu path, bank and branch, company, product and
    ''' user with job role.
    ''' </summary>
    Private Sub ProcAsgnEntValues()

        Try

            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, TypOMPgSSSQryStr.MId)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, TypOMPgSSSQryStr.ScrId)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, TypOMPgSSSQryStr.MenuPath)

            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            LBLCmpName.Text = Session("evCmpName")
            tdPrdDesc.InnerText = Session("evPrdDesc")
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"

        Catch
            Throw
        End Try

    End Sub

#End Region

#Region "    Action Procedures   "

#Region " Action Button Click procedures"

    ''' <summary>
    ''' Saves the record through FnSaveValues. On "-1" it reloads the page from the dataset, marks
    ''' both key and non-key fields for clearing, and shows the "F" message.
    ''' </summary>
    Private Sub ProcDraftAction()
        Try
            Dim strGetVal As Object
            strGetVal = FnSaveValues()
            ' strGetVal is an Object, so this comparison with "-1" is late-bound. Any other result
            ' shows the message for the current toolbar code with False.
            If strGetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                'retrivews the values from dataset---
                '------------------------------
                FnRetriveFromDs()
                'bind with page ctrls----
                '-----------------------
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ' These flags are read by ProcClearAction. True for both means the next clear
                ' empties the key and non-key controls.
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"

                ' Setting HdnErrMsgTxt to "-1" just before the message call is the same step the
                ' approve, reject, confirm, execute and delete paths take.
                FnShowMsgPage("F", True)
            End If
        Catch
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Loads a historical version of the record. The fields stay shown but read-only
    ''' (FnShowNonKeyFlds(False, True)), and the child menu loads for the current toolbar code.
    ''' </summary>
    Private Sub ProcGetHistoryAction()

        Try
            Dim strGetVal As Object
            strGetVal = FnGetHistoryValues()
            If strGetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                'retrivews the values from dataset---
                '------------------------------
                FnRetriveFromDs()
                'bind with page ctrls----
                '-----------------------
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                ' Neither flag is set, so a later clear keeps the loaded history on screen.
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")

                'Load the child
                ViewState("DoLdCMenu") = "Y"
                ' DoLdCMenu is set to "Y" just before this, so child menu loading runs for this
                ' toolbar code.
                ProcChildMenu(ToolTxt.Value.Trim)

            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Loads a saved draft. Non-key fields stay editable and buttons are enabled, but the child
    ''' menu is not loaded here.
    ''' </summary>
    Private Sub ProcGetDraftAction()

        Try
            Dim strGetVal As Object
            strGetVal = FnGetDraftValues()

            If strGetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                'retrivews the values from dataset---
                '------------------------------
                FnRetriveFromDs()
                'bind with page ctrls----
                '-----------------------
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                ' (True, True), as in edit and add, leaves the draft's fields editable.
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Loads an unauthorised record. It locks the non-key, key and sub-key controls but still
    ''' enables the buttons, so only toolbar actions remain.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Try
            Dim strGetVal As Object
            strGetVal = FnGetUnauthorised()
            If strGetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                'retrivews the values from dataset---
                '------------------------------
                FnRetriveFromDs()
                'bind with page ctrls----
                '-----------------------
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                ' All three disable calls are needed: FnShowNonKeyFlds covers the non-key fields,
                ' and the two FnEnable calls lock the key and sub-key controls.
                FnShowNonKeyFlds(False, False)
                FnEnableKeyCtls(False)
                FnEnableSubKeyCtls(False)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")

                'Load the child
                ViewState("DoLdCMenu") = "Y"
                ProcChildMenu(ToolTxt.Value.Trim)
            End If
        Catch
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Approval shares FnSaveValues with draft, reject and confirm. The only difference from draft
    ''' is the "AP" message code.
    ''' </summary>
    Private Sub ProcApprovalAction()
        Try
            Dim strGetVal As Object
            strGetVal = FnSaveValues()
            If strGetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                'retrivews the values from dataset---
                '------------------------------
                FnRetriveFromDs()
                'bind with page ctrls----
                '-----------------------
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"

                ' "AP" identifies the approval message shown after a successful save.
                FnShowMsgPage("AP", True)
            End If
        Catch
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Reject goes through the same save, retrieve and clear-both-flags path as approval, ending
    ''' with message code "R".
    ''' </summary>
    Private Sub ProcRejectAction()
        Try
            Dim strGetVal As Object
            strGetVal = FnSaveValues()
            If strGetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                'retrivews the values from dataset---
                '------------------------------
                FnRetriveFromDs()
                'bind with page ctrls----
                '-----------------------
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
    ''' Confirm sets DoLdCMenu to "Y" before retrieving, but unlike edit or add it doesn't call
    ''' ProcChildMenu itself. It ends with message code "CN".
    ''' </summary>
    Private Sub ProcConfirmAction()
        Try
            Dim strGetVal As Object
            strGetVal = FnSaveValues()
            If strGetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                'Do Load the child                
                ViewState("DoLdCMenu") = "Y"

                'retrivews the values from dataset---
                '------------------------------
                FnRetriveFromDs()
                'bind with page ctrls----
                '-----------------------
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
    ''' Runs FnExecuteValues and shows the "E" message. It doesn't reload from the dataset or change
    ''' the clear flags, so the controls keep their current state.
    ''' </summary>
    Private Sub ProcExecuteAction()
        Try
            Dim strGetVal As Object
            strGetVal = FnExecuteValues()
            If strGetVal <> "-1" Then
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
    ''' On "-1", passes the report URL from the control definitions to ProcGenerateRpt, then puts
    ''' focus on the first control.
    ''' </summary>
    Private Sub ProcPrintAction()
        Try
            Dim strGetVal As Object
            strGetVal = FnPrintValues()
            If strGetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                Dim DtrColHTBL As DataRow
                'retrivews the values from dataset---
                '------------------------------
                DtrColHTBL = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(DtrColHTBL("URL"))
                DtrColHTBL = Nothing
                FnFocusToFirstCtl()
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Deletes through FnDeleteValues, reloads from the dataset and shows the "D" message.
    ''' </summary>
    Private Sub ProcDeleteAction()
        Try
            Dim strGetVal As Object
            strGetVal = FnDeleteValues()
            If strGetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                'retrivews the values from dataset---
                '------------------------------
                FnRetriveFromDs()
                'bind with page ctrls----
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value

                ' The clear flags are left as they were, so the next clear follows whatever the
                ' last action set.
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Resets the screen completely. It clears the form and status bar, empties the record-status
    ''' columns and the task name, stops child menu loading, and hides Xml2.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try
            ' The parent frame's controls are cleared only when this page is not itself a child
            ' page.
            If IsChildPage = False Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If
            ViewState("DoLdCMenu") = "N"
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)
            Xml2.Visible = False
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' Removes the per-screen session entry for the parent toolbar action, so the screen's
            ' next use doesn't see the old value.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, TypOMPgSSSQryStr.ScrId) & "PrntTlBarAXN") = Nothing

            ViewState("OMTaskGroup") = Nothing
            FnChangeColValues("evTaskName", "", False)

            ' Clears non-key controls, the dataset and key controls in that order. Both clear
            ' flags were already set to True above.
            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()

            FnShowNonKeyFlds(False, True)

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Clears controls according to the flags set by the last action. For example, after
    ''' ProcAddAction (ClrKeyFlds False, ClrNonKeyFlds True) only the non-key controls are emptied
    ''' and the key stays.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            ' The ViewState value is late-bound, so a flag that was never set is Nothing and this
            ' test is False.
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If IsChildPage = False Then
                    FnClearParentFrmKeyCtls()
                End If

                ' Focus moves only when no "focus" startup script is registered yet. The key-field
                ' block runs first, so when both blocks run, it gets the first chance to place
                ' focus.
                If IsStartupScriptRegistered("focus") = False Then
                    FnFocusToFirstKCtl()
                End If
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If IsChildPage = False Then
                    FnClearParentFrmCtls()
                End If

                If IsStartupScriptRegistered("focus") = False Then
                    FnFocusToFirstCtl()
                End If
            End If
            ' The dataset is cleared every time, whatever the two flags hold.
            FnClearDataset()

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Fetches the record through FnRetValues and loads it for editing. It enables fields and
    ''' buttons, optionally disables everything, and loads the child menu.
    ''' </summary>
    Private Sub ProcEditAction()
        Try
            Dim strRetVal As Object
            strRetVal = FnRetValues()
            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                ''retrivews the values from dataset---
                ''------------------------------
                FnRetriveFromDs()

                'bind with page ctrls----
                '------------------------

                If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                    ' When the record's modified-status column is "Y", "D|Y:" is inserted after
                    ' the toolbar code. For example, code "E" and previous value "X" give
                    ' "E#D|Y:X" instead of "E#X".
                    HdnDynTlBrChange.Value = ToolTxt.Value + "#D|Y:" + HdnDynTlBrChange.Value
                Else
                    HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                End If
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
                ' HDNDisableAll "Y" overrides the editable state set above and leaves the record
                ' read-only while the buttons stay enabled.
                If HDNDisableAll.Value = "Y" Then
                    FnEnableCtls(False)
                    FnEnableSubCtls(False)
                End If

                'Load the child
                ViewState("DoLdCMenu") = "Y"
                ProcChildMenu(ToolTxt.Value.Trim)

            End If
        Catch
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Prepares a new entry. After a successful FnRetValues it clears the non-key controls, and the
    ''' parent frame's when this is not a child page, before loading from the dataset.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            Dim strRetVal As Object
            strRetVal = FnRetValues()
            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                ' The clearing happens before FnRetriveFromDs, so any values the dataset supplies
                ' are not wiped afterwards.
                If IsChildPage = False Then
                    FnClearParentFrmCtls()
                End If

                FnClearCtls()
                'retrivews the values from dataset---
                '------------------------------
                FnRetriveFromDs()
                'bind with page ctrls----
                '-----------------------
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ' Key fields are kept and non-key fields are cleared on the next ProcClearAction,
                ' so the user can enter another record under the same key.
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = True
                FnShowNonKeyFlds(True, True)

                FnEnableBtnCtls(True)

                'Load the child
                ViewState("DoLdCMenu") = "Y"
                ProcChildMenu(ToolTxt.Value.Trim)

            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Opens the main page for the record. It stores state in Session and then redirects with the
    ''' current access rights, menu, screen, menu path and screen type.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Try
            ' The four values are read before FnRetValues runs, so the redirect uses this page's
            ' IDs as they were when the action started.
            Dim MenuID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, TypOMPgSSSQryStr.MId)
            Dim ScreenID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, TypOMPgSSSQryStr.ScrId)
            Dim strMenuPath As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, TypOMPgSSSQryStr.MenuPath)
            Dim strAccRights As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, TypOMPgSSSQryStr.AccessRights)
            Dim strGetVal As Object
            strGetVal = FnRetValues()

            If strGetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)

                ' When the call fails, only the message is shown and child menu loading is turned
                ' off.
                ViewState("DoLdCMenu") = "N"
            Else

                'store entcoll'values dsflds values into storage variable---
                '----------------------------------------------------------
                AsgnEntColintoStorage()
                ' The entity collection and field dataset are stored under keys built from the
                ' same screen ID that goes out as SCR in the redirect below.
                AsgnDsfldsintoSession()
                ViewState("DoLdCMenu") = "Y"

                ' Child pages add CHILD=YES to the query string. Otherwise the URLs are identical.
                If IsChildPage = True Then
                    ' The menu path and screen type are URL-encoded but the IDs and rights are
                    ' not. Passing False lets the request finish its page lifecycle instead of
                    ' ending it at the redirect.
                    Response.Redirect(StrOpenPageName & "?ACR=" & _
                                              strAccRights & "&MID=" & MenuID & "&SCR=" & ScreenID & "&MPT=" & Server.UrlEncode(strMenuPath) & _
                                              "&SCRTYP=" & Server.UrlEncode(StrScrType) & "&CHILD=YES", False)
                Else
                    Response.Redirect(StrOpenPageName & "?ACR=" & _
                                            strAccRights & "&MID=" & MenuID & "&SCR=" & ScreenID & "&MPT=" & Server.UrlEncode(strMenuPath) & _
                                              "&SCRTYP=" & Server.UrlEncode(StrScrType), False)
                End If

            End If

        Catch

            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Shows the loaded record in view mode. It sets the toolbar code to "V", calls
    ''' FnChangeToPreTBAction, loads from the dataset and locks the controls while keeping the
    ''' buttons enabled.
    ''' </summary>
    Private Sub ProcViewPgOpenAction()
        Try
            ' ToolTxt is set before the HdnDynTlBrChange update below, so that value starts with
            ' "V#".
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()

            'retrivews the values from dataset---
            '------------------------------
            FnRetriveFromDs()
            'bind with page ctrls----
            '-----------------------

            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            ' (True, False) differs from the edit call (True, True). FnEnableCtls and
            ' FnEnableSubCtls then disable the main and sub controls so nothing can be edited in
            ' view mode.
            FnShowNonKeyFlds(True, False)
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")


        Catch
            Throw
        End Try
    End Sub


#End Region

#End Region

#End Region

End Class
