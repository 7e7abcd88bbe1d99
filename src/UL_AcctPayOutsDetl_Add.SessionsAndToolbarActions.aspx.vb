' Handles the page's toolbar actions and keeps its per-screen state in Session and ViewState. The
' page context lives in the pipe-separated hidden field HdnPageQryStrVal, and FnRetPageHdnVal
' reads its menu id, screen id, menu path and access rights back out. Each Proc*Action method
' calls one Fn*Values routine; a result of "-1" means success, and any other result shows a
' message keyed by ToolTxt. On success the method reloads the controls, prepends the action to
' HdnDynTlBrChange and sets the ViewState clear flags that ProcClearAction reads later.
' Screen-wide objects are saved in Session under keys prefixed with the screen id, so a page
' opened with the same SCR value can load them again.
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Collections.Generic
Imports System.Linq
Imports TEXTREADER
Imports TTsweb
Imports System.Xml


Partial Public Class UL_AcctPayOutsDetl_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Builds the link for the menu entry returned for this screen and user, then emits client
    ''' script that navigates to it through FnLinkUp.
    ''' </summary>
    Private Sub ProcBtnClose()
        Dim DSBtnPageDet As New DataSet
        Dim DRBtnPage As DataRow
        Dim strBtnPgDet As String
        Dim strBtnPgNm As String
        Dim strBtnPgQS As String
        Dim StrStoreHdnVal As String
        Dim StrBtnPgType As String
        Try
            ' The first argument joins the screen id, the user id and the current time of day; the
            ' other arguments pass the menu id, user id and job role.
            DSBtnPageDet = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session("evUsrId"), Session("evJobRole"))
            If (DSBtnPageDet.Tables.Count > 0) Then
                ' Reads only the first row of the first returned table.
                DRBtnPage = DSBtnPageDet.Tables(0).Rows(0)
                ' The hidden field is swapped for the target entry's values so FnRetPageHdnVal can
                ' read ACR, MID, SCR and MPT for that entry; the original is saved here and
                ' restored below.
                StrStoreHdnVal = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(DRBtnPage("MId"), "String").Trim() + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DRBtnPage("ScrId"), "String").Trim() + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DRBtnPage("MenuPath"), "String").Trim() + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DRBtnPage("AccessRights"), "String").Trim()

                strBtnPgDet = FnChkDBNull(DRBtnPage("link"), "String").Trim()
                StrBtnPgType = FnChkDBNull(DRBtnPage("MnuType"), "String").Trim()
                ' Menu type "M" uses the link as stored. Any other type gets the context appended,
                ' e.g. "X.aspx" becomes "X.aspx?ACR=..&MID=..&SCR=..&MPT=..".
                If StrBtnPgType = "M" Then
                    strBtnPgNm = strBtnPgDet
                Else
                    strBtnPgNm = strBtnPgDet + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                End If
                ' Without this restore the current page would keep the target entry's context for
                ' the rest of the request.
                HdnPageQryStrVal.Value = StrStoreHdnVal 'Restore it Back
                DRBtnPage = Nothing
                strBtnPgQS = "<SCRIPT language='javascript'>FnLinkUp('" + strBtnPgNm + "')</SCRIPT>"
                ' RegisterStartupScript ignores a second registration under the same key, so only
                ' the first "CloseMenu" script in a request is emitted.
                RegisterStartupScript("CloseMenu", strBtnPgQS)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Saves ColnEntVar in Session under "&lt;screen id&gt;EntColl", so different screens in one
    ''' session keep separate collections.
    ''' </summary>
    Private Sub AsgnEntColintoStorage()
        Try
            Dim StrKey As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session(StrKey + "EntColl") Is Nothing Then
                Session.Add(StrKey + "EntColl", ColnEntVar)
            Else
                Session(StrKey + "EntColl") = ColnEntVar
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Restores ColnEntVar from the per-screen Session entry; if the entry is missing,
    ''' procInitEntVar builds a fresh one instead.
    ''' </summary>
    Private Sub GetEntColFrmStorage()
        Try
            Dim StrKey As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If (Session(StrKey + "EntColl") IsNot Nothing) Then
                ColnEntVar = Session(StrKey + "EntColl")
            Else
                procInitEntVar()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Saves dsFlds in Session under "&lt;screen id&gt;Dsflds", which GetDsfldsFrmSession reads
    ''' back.
    ''' </summary>
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim StrKey As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session(StrKey + "Dsflds") Is Nothing Then
                Session.Add(StrKey + "Dsflds", dsFlds)
            Else
                Session(StrKey + "Dsflds") = dsFlds
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' If no entry exists for this screen, dsFlds is left as it is rather than reset.
    ''' </summary>
    Private Sub GetDsfldsFrmSession()
        Try
            Dim StrKey As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session(StrKey + "Dsflds") IsNot Nothing Then dsFlds = Session(StrKey + "Dsflds")
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Refreshes session-driven header values on each call and resets the record-modified status.
    ''' </summary>
    Private Sub ProcRefreshSessions()
        Try
            ' Uses the user's browser language when it is set; otherwise falls back to the branch
            ' default language id.
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = CStr(Session("evUsrBrwLang"))
            Else
                strlang = CStr(Session("evBrDefLangId"))
            End If
            tdBusDt.InnerText = Session("evBusnsDt")
            ' Shows the server's current date, not the business date shown in tdBusDt.
            sbDatePnl.InnerText = Now.Date
            FnRecModifyStatus(False) 'Set default Status value
            ' StrScrType comes from the SCRTYP query value, and ProcMainPgOpenAction passes it on
            ' when opening another page.
            StrScrType = Request.QueryString("SCRTYP")
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Fills the audit hidden fields and the header labels from the page context and session
    ''' values.
    ''' </summary>
    Private Sub ProcAsgnEntValues()
        Try
            '============CODE FOR AUDIT LOG PURPOSE -STARTS====================
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            '============CODE FOR AUDIT LOG PURPOSE -ENDS====================

            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            ' Shows bank and branch names joined by "-", e.g. "Bank-Branch".
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            LBLCmpName.Text = Session("evCmpName")
            tdPrdDesc.InnerText = Session("evPrdDesc")
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Saves as draft. After a successful save both clear flags are set, so the next
    ''' ProcClearAction empties key and non-key fields.
    ''' </summary>
    Private Sub ProcDraftAction()
        Try
            Dim StrAction As Object
            ' StrAction is an Object, so the comparison with "-1" below is late bound.
            StrAction = FnSaveValues()
            If StrAction <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                ' Prepends the current toolbar code and "#" to the history, e.g. ToolTxt "A" with
                ' existing "X" gives "A#X", so the latest action comes first.
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1" ' No Error
                FnShowMsgPage("F", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Loads history values. Both clear flags are kept False so a later clear keeps the loaded
    ''' record on screen.
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Try
            Dim StrAction As Object
            StrAction = FnGetHistoryValues()
            If StrAction <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                ' Non-key fields are shown, with the first argument False (ProcGetDraftAction
                ' passes True), and focus goes to txtGetIt.
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as ProcGetHistoryAction but uses FnGetDraftValues, passes True as the first
    ''' FnShowNonKeyFlds argument and sets no focus.
    ''' </summary>
    Private Sub ProcGetDraftAction()
        Try
            Dim StrAction As Object
            StrAction = FnGetDraftValues()
            If StrAction <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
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
    ''' Loads an unauthorised record with key and sub-key controls disabled, while the buttons stay
    ''' enabled.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Try
            Dim StrAction As Object
            StrAction = FnGetUnauthorised()
            If StrAction <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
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
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Approval, reject and confirm share one flow: FnSaveValues, then reload, set both clear flags
    ''' and show a message with a fixed code ("AP", "R" or "CN").
    ''' </summary>
    Private Sub ProcApprovalAction()
        Try
            Dim StrAction As Object
            StrAction = FnSaveValues()
            If StrAction <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1" ' No Error
                FnShowMsgPage("AP", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    Private Sub ProcRejectAction()
        Try
            Dim StrAction As Object
            StrAction = FnSaveValues()
            If StrAction <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1" ' No Error
                FnShowMsgPage("R", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    Private Sub ProcConfirmAction()
        Try
            Dim StrAction As Object
            StrAction = FnSaveValues()
            If StrAction <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1" ' No Error
                FnShowMsgPage("CN", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Executes without reloading controls or changing the clear flags; it only reports the result.
    ''' </summary>
    Private Sub ProcExecuteAction()
        Try
            Dim StrAction As Object
            StrAction = FnExecuteValues()
            If StrAction <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                HdnErrMsgTxt.Value = "-1" ' No Error
                FnShowMsgPage("E", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' On success, generates the report from the URL column in the first row of TBLCONTROLDEF, so
    ''' dsFlds must already hold that table.
    ''' </summary>
    Private Sub ProcPrintAction()
        Try
            Dim StrAction As Object
            StrAction = FnPrintValues()
            If StrAction <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                Dim DRPrint As DataRow
                DRPrint = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(DRPrint("URL"))
                DRPrint = Nothing
                FnFocusToFirstCtl()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Deletes and reloads but leaves the clear flags as they were set by the previous action.
    ''' </summary>
    Private Sub ProcDeleteAction()
        Try
            Dim StrAction As Object
            StrAction = FnDeleteValues()
            If StrAction <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1" ' No Error
                FnShowMsgPage("D", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Fully resets the screen: status bar, entity status columns, flags, per-screen toolbar
    ''' session entry, task group, controls and dataset.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try

            'Parent Form contains Key Fields Information - Which should be cleared only when user press Cancel Button or during load of new window
            If Not IsChildPage Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If

            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            ' Blanking the entity columns as well as the status bar labels keeps later reads from
            ' ColnEntVar in step with the screen.
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)
            Xml2.Visible = False
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' Setting this to Nothing clears the toolbar action stored for this screen only.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + "PrntTlBarAXN") = Nothing
            ViewState("OMTaskGroup") = Nothing
            FnChangeColValues("evTaskName", "", False)
            FnClearCtls()
            FnClearDataset()

            ' Key controls are cleared after the dataset, as the last clearing step before non-key
            ' fields are shown again.
            FnClearKeyCtls()

            FnShowNonKeyFlds(False, True)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Clears only what the last action allowed through the ClrKeyFlds and ClrNonKeyFlds flags,
    ''' then always clears the dataset.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()

                'Parent Form contains Key Fields Information - Which should be cleared only when user press Cancel Button or during load of new window
                If Not IsChildPage Then
                    FnClearParentFrmKeyCtls()
                End If

                ' If a "focus" script was already registered earlier in this request, that focus
                ' target is kept and no new one is set here.
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstKCtl()
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()

                'Parent Form contains Key Fields Information - Which should be cleared only when user press Cancel Button or during load of new window
                If Not IsChildPage Then
                    FnClearParentFrmCtls()
                End If

                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstCtl()
            End If
            FnClearDataset()
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Loads a record for editing, enables buttons and, when HDNDisableAll is "Y", disables all
    ''' data controls afterwards.
    ''' </summary>
    Private Sub ProcEditAction()
        Try
            Dim StrAction As Object
            StrAction = FnRetValues()
            If StrAction <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                ' A modified record adds "D|Y:" after the separator, e.g. ToolTxt "M" with
                ' existing "X" gives "M#D|Y:X".
                If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                    HdnDynTlBrChange.Value = ToolTxt.Value + "#D|Y:" + HdnDynTlBrChange.Value
                Else
                    HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                End If
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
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
    ''' Prepares a new entry: key fields stay because ClrKeyFlds is False, while non-key fields are
    ''' cleared now and again on the next clear.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            Dim StrAction As Object
            StrAction = FnRetValues()
            If StrAction <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                'Parent Form contains Key Fields Information - Which should be cleared only when user press Cancel Button or during load of new window
                If Not IsChildPage Then
                    FnClearParentFrmCtls()
                End If

                ' Non-key controls are cleared before FnRetriveFromDs, so only freshly retrieved
                ' values show.
                FnClearCtls()
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = True
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Opens the main page for the current record. The page context is captured first, and on
    ''' success the entity collection and dsFlds are stored in Session under this screen's id.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Try
            Dim strParentFormMenuID As String
            Dim strParentFormScrID As String
            Dim strParentFormMPath As String
            Dim strParentFormACR As String
            Dim StrAction As Object

            strParentFormMenuID = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            strParentFormScrID = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            strParentFormMPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            strParentFormACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)

            StrAction = FnRetValues()
            If StrAction <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                ViewState("DoLdCMenu") = "N"
            Else
                ' The opened page gets the same SCR value, so it can read these objects back with
                ' GetEntColFrmStorage and GetDsfldsFrmSession.
                AsgnEntColintoStorage()
                AsgnDsfldsintoSession()
                ViewState("DoLdCMenu") = "Y"
                If IsChildPage Then
                    ' Redirect with False does not end the response, so the rest of this request
                    ' still runs; child pages add CHILD=YES.
                    Response.Redirect(StrOpenPageName + "?ACR=" + strParentFormACR + "&MID=" + strParentFormMenuID + "&SCR=" + strParentFormScrID + "&MPT=" + strParentFormMPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                Else
                    Response.Redirect(StrOpenPageName + "?ACR=" + strParentFormACR + "&MID=" + strParentFormMenuID + "&SCR=" + strParentFormScrID + "&MPT=" + strParentFormMPath + "&SCRTYP=" + StrScrType, False)
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Switches the screen to view mode: toolbar code "V", data controls disabled, buttons enabled
    ''' and focus on txtGetIt.
    ''' </summary>
    Private Sub ProcViewPgOpenAction()
        Try
            ToolTxt.Value = "V"
            ' ToolTxt is set to "V" before this call and is read again when HdnDynTlBrChange is
            ' updated below.
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, False)
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Picks the screen type in this order: ViewState "ScrType" if present, else "Y" when the page
    ''' has a child page, else "N". It stores the type in HdnScrType and emits script that rebuilds
    ''' the client toolbar with it.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim StrActionString As String
            Dim strFullScrType As String

            If ViewState("ScrType") <> Nothing Then
                strFullScrType = ViewState("ScrType")
            ElseIf blnHasChildPage Then
                'Special case for giving Row Operations on parent screen which opens a child screen which passes return values
                'to the parent screen
                'Eg. UL_Cust_Add
                strFullScrType = "Y"
            Else
                strFullScrType = "N"
            End If

            HdnScrType.Value = Trim(strFullScrType)
            StrActionString = "<SCRIPT language='javascript'>objTB.Build('" + Trim(strFullScrType) + "');objTB.fnChangeTBBtn('" + Trim(strFullScrType) + "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", StrActionString)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Emits script that focuses the control only when it is not disabled. Under the "focus" key
    ''' only the first call in a request takes effect, and ProcClearAction checks this key.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim StrFocusScript As String
            StrFocusScript = "<SCRIPT language='javascript'>if (document.getElementById('" + ctrl + "').disabled == false){document.getElementById('" + ctrl + "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", StrFocusScript)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' strTaskGroup is inserted as raw script. The key depends on IsFromPB, so one "OMTask" and one
    ''' "DefaultOMTask" script can both be emitted in a response.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try

            Dim StrStartOMTaskScript As String
            StrStartOMTaskScript = "<SCRIPT language='javascript'>" + strTaskGroup + "</SCRIPT>"
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", StrStartOMTaskScript)
            Else
                RegisterStartupScript("DefaultOMTask", StrStartOMTaskScript)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Blanks the control settings in every TBLOMTASK row but keeps the rows; with no rows the loop
    ''' does nothing. The ByRef parameter hides the dsFlds field.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim intw As Integer
            For intw = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                Dim DRFlds As DataRow
                DRFlds = dsFlds.Tables("TBLOMTASK").Rows(intw)

                'Clear all the values
                DRFlds("CTLID") = ""
                DRFlds("ENABLE") = ""
                DRFlds("VISIBLE") = ""
                DRFlds("READONLY") = ""
                DRFlds("ROWHIDE") = ""
                DRFlds("CLEARCTL") = ""
                DRFlds("FOCUSTOCTRL") = ""
                DRFlds = Nothing
            Next

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Copies captions from DView into the XML: each row's Name has the menu id and one separator
    ''' character removed to give the control name. That name selects a Table node whose
    ''' PageCtlCaption gets the row's Value.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim strMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
        Try
            Dim intCount As Integer
            Dim strNodeName As String
            Dim n As XmlNode
            Dim nodeCaption As XmlNodeList

            For intCount = 0 To DView.Count - 1
                ' Mid starts at menu id length plus 2, e.g. menu id "M01" with Name "M01_txtAmt"
                ' gives "txtAmt".
                strNodeName = "DETAIL/Table[PageCtlName='" + Mid(CStr(DView(intCount)("Name")), strMenuId.Length + 2) + "']/PageCtlName"
                n = xmlDoc.SelectSingleNode(strNodeName)
                ' Rows with no matching PageCtlName node are skipped.
                If Not IsNothing(n) Then
                    'Get Caption Node list
                    nodeCaption = n.ParentNode.SelectNodes("PageCtlCaption")
                    If nodeCaption.Count > 0 Then
                        'We never expect more than one node
                        nodeCaption.Item(0).InnerText = DView(intCount)("Value")
                    End If
                End If
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub

End Class
