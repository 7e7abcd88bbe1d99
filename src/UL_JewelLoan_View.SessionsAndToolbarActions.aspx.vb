Imports System.Data.OleDb
Imports OM_LOANS
Imports WELNONOFRW
Imports TTDataAccess
Imports TTDateWeb
Imports TTtext
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Configuration
Imports System.Web
Imports System.Web.Services.WebService

Partial Public Class UL_JewelLoan_View
    Inherits System.Web.UI.Page



#Region "Tool Bar"
    'Tool Bar
    Private Sub ProcBtnUp()
        ' ProcBtnUp and ProcBtnClose differ only in the menu lookup call and the startup-script
        ' key. A change to the hidden-value layout or to the URL format must therefore be made in
        ' both.
        Try
            Dim DsMenu As New DataSet
            Dim DrCurRow As DataRow
            Dim RetUrlString As String
            Dim retLinkString As String
            Dim CurPgQryString As String
            Dim RetMnuType As String

            ' The first argument joins the screen id, the user id and the time of day, so it
            ' differs on each call. The other three arguments identify the menu, the user and the
            ' job role.
            DsMenu = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session("evUsrId"), Session("evJobRole"))
            ' When the lookup returns no table or no rows, no script is registered and the page
            ' stays where it is.
            If DsMenu.Tables.Count > 0 AndAlso DsMenu.Tables(0).Rows.Count > 0 Then
                DrCurRow = DsMenu.Tables(0).Rows(0)
                ' The current hidden value is saved here. The hidden field is then overwritten
                ' with the target row, so that FnRetPageHdnVal reads the target's values when the
                ' URL is built. It is restored afterwards.
                CurPgQryString = HdnPageQryStrVal.Value
                ' The pipe-delimited layout is MId|ScrId|MenuPath|AccessRights. For a row with MId
                ' 12, ScrId 34, MenuPath Loans and AccessRights RW, the field briefly holds
                ' 12|34|Loans|RW.
                HdnPageQryStrVal.Value = FnChkDBNull(DrCurRow("MId"), "String").ToString.Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrCurRow("ScrId"), "String").ToString.Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrCurRow("MenuPath"), "String").ToString.Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrCurRow("AccessRights"), "String").ToString.Trim

                retLinkString = FnChkDBNull(DrCurRow("link"), "String").ToString.Trim
                RetMnuType = FnChkDBNull(DrCurRow("MnuType"), "String").ToString.Trim
                ' A menu type of "M" uses the link exactly as stored. Any other type gets ACR,
                ' MID, SCR and MPT appended, and each of these is read from the target row just
                ' written.
                If RetMnuType = "M" Then
                    RetUrlString = retLinkString
                Else
                    RetUrlString = retLinkString & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                End If

                ' The restore must happen before the method returns. Otherwise the page would post
                ' back carrying the target's ids instead of its own.
                HdnPageQryStrVal.Value = CurPgQryString
                DrCurRow = Nothing
                ' The URL is placed inside a single-quoted JavaScript literal, with no escaping.
                Dim strJavaRet As String = ("<SCRIPT language='javascript'>FnLinkUp('" & RetUrlString & "')</SCRIPT>")
                RegisterStartupScript("UpMenu", strJavaRet)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    Private Sub ProcBtnClose()
        Try
            Dim DsMenu As New DataSet
            Dim DrCurRow As DataRow
            Dim RetUrlString As String
            Dim retLinkString As String
            Dim CurPgQryString As String
            Dim RetMnuType As String
            ' This follows ProcBtnUp step for step, but uses the top-menu lookup instead of the
            ' up-menu lookup.
            DsMenu = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session("evUsrId"), Session("evJobRole"))
            If DsMenu.Tables.Count > 0 AndAlso DsMenu.Tables(0).Rows.Count > 0 Then
                DrCurRow = DsMenu.Tables(0).Rows(0)
                ' The hidden value is saved and restored around URL building for the same reason
                ' as in ProcBtnUp.
                CurPgQryString = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(DrCurRow("MId"), "String").ToString.Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrCurRow("ScrId"), "String").ToString.Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrCurRow("MenuPath"), "String").ToString.Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrCurRow("AccessRights"), "String").ToString.Trim

                retLinkString = FnChkDBNull(DrCurRow("link"), "String").ToString.Trim
                RetMnuType = FnChkDBNull(DrCurRow("MnuType"), "String").ToString.Trim
                If RetMnuType = "M" Then
                    RetUrlString = retLinkString
                Else
                    RetUrlString = retLinkString & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                End If

                HdnPageQryStrVal.Value = CurPgQryString
                DrCurRow = Nothing
                Dim strJavaRet As String = ("<SCRIPT language='javascript'>FnLinkUp('" & RetUrlString & "')</SCRIPT>")
                ' "CloseMenu" is a different key from "UpMenu", so both scripts can be registered
                ' in one request. Each one calls FnLinkUp with its own URL.
                RegisterStartupScript("CloseMenu", strJavaRet)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "EntityVariables"
    Private Sub AsgnEntColintoStorage()
        Try
            ' The screen id is the key prefix, so each screen keeps its own entity collection
            ' under "<screen id>EntColl".
            Dim StrEntVarKey As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            ' Both branches leave the session entry holding the current ColnEntVar. Any collection
            ' stored earlier for this screen is replaced.
            If Session(StrEntVarKey & "EntColl") Is Nothing Then
                Session.Add(StrEntVarKey & "EntColl", ColnEntVar)
            Else
                Session(StrEntVarKey & "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub GetEntColFrmStorage()
        Try
            Dim StrEntVarKey As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            ' If this screen has nothing stored yet, procInitEntVar builds the collection instead
            ' of reading it from session.
            If Session(StrEntVarKey & "EntColl") IsNot Nothing Then
                ColnEntVar = Session(StrEntVarKey & "EntColl")
            Else
                procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "DataSet Values in Session"
    Private Sub AsgnDsfldsintoSession()
        Try
            ' The dataset is stored under "<screen id>Dsflds", next to the entity collection for
            ' the same screen.
            Dim StrEntVarKey As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session(StrEntVarKey & "Dsflds") Is Nothing Then
                Session.Add(StrEntVarKey & "Dsflds", dsFlds)
            Else
                Session(StrEntVarKey & "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub GetDsfldsFrmSession()
        Try
            Dim StrEntVarKey As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            ' Unlike GetEntColFrmStorage, there is no fallback here. When nothing is stored,
            ' dsFlds keeps whatever value it already had.
            If Session(StrEntVarKey & "Dsflds") IsNot Nothing Then
                dsFlds = Session(StrEntVarKey & "Dsflds")
            End If
        Catch
            Throw

        End Try
    End Sub
#End Region

#Region "Screen Refresh"
    Private Sub ProcRefreshSessions()
        Try
            'Finding the language.Each Page has different Language Id based upon Browser Setting
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If

            ' The business date comes from the session. The date panel shows the server's current
            ' calendar date, so the two can differ.
            tdBusDt.InnerText = Session("evBusnsDt")
            sbDatePnl.InnerText = Now.Date
            'RecordStatus Panel
            FnRecModifyStatus(False)
            ' This sets the page-level StrScrType, which ProcMainPgOpenAction passes on as SCRTYP.
            ' FnChangeToPreTBAction declares a local of the same name, so it does not see this
            ' value.
            StrScrType = Request.QueryString("SCRTYP")

        Catch
            Throw
        End Try
    End Sub
#End Region

    Private Sub ProcAsgnEntValues()
        Try
            ' The menu and screen ids are copied into their own hidden fields, separate from the
            ' combined pipe-delimited value.
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            LBLCmpName.Text = Session("evCmpName")
            tdPrdDesc.InnerText = Session("evPrdDesc")
            ' The user panel shows the user id followed by the job role in brackets, for example
            ' U01[Clerk].
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"
        Catch
            Throw
        End Try
    End Sub

#Region "Action"

    Private Sub ProcDraftAction()
        Try
            Dim RetVal As Object
            ' Any result other than "-1" counts as failure. The message for the current toolbar
            ' code is shown, and the handler stops before reloading or changing any flags.
            RetVal = FnSaveValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            ' The current toolbar code is prepended to the running history. With ToolTxt "S" and a
            ' previous value "X", the result is "S#X".
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ' These flags are read by ProcClearAction. With both True, the next clear empties the
            ' key fields and the other fields.
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ' The error marker is reset to "-1" before the success message, which uses code "F".
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("F", True)
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcGetHistoryAction()
        Try
            Dim RetVal As Object
            ' History, draft fetch and unauthorised fetch all set both clear flags to False. A
            ' following clear then keeps the fetched record on screen.
            RetVal = FnGetHistoryValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            ' Only the arguments here and the focus call differ from ProcGetDraftAction.
            FnShowNonKeyFlds(False, True)
            FnEnableBtnCtls(True)
            ' SetFocus registers under the "focus" key. ProcClearAction checks that key before
            ' choosing its own focus.
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcGetDraftAction()
        Try
            Dim RetVal As Object
            RetVal = FnGetDraftValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcGetUnauthorised()
        Try
            Dim RetVal As Object
            RetVal = FnGetUnauthorised()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            ' Besides the non-key fields, the key and sub-key controls are disabled too. Only the
            ' buttons stay usable for the unauthorised record.
            FnShowNonKeyFlds(False, False)
            FnEnableKeyCtls(False)
            FnEnableSubKeyCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcApprovalAction()
        Try
            Dim RetVal As Object
            ' Approval, reject and confirm all save through FnSaveValues, the same as draft. They
            ' differ only in the success code: AP, R or CN.
            RetVal = FnSaveValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("AP", True)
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
                Exit Sub
            End If
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1"
            ' "R" is the success code for reject.
            FnShowMsgPage("R", True)
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcConfirmAction()
        Try
            Dim RetVal As Object
            RetVal = FnSaveValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1"
            ' "CN" is the success code for confirm.
            FnShowMsgPage("CN", True)
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcExecuteAction()
        Try
            Dim RetVal As Object
            ' Execute does not reload from the dataset, extend the toolbar history or touch the
            ' clear flags. On success it only shows message "E".
            RetVal = FnExecuteValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("E", True)
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcPrintAction()
        Try
            Dim RetVal As Object

            ' The report is opened only after FnPrintValues returns "-1".
            RetVal = FnPrintValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            ' The report path is the URL column of the first TBLCONTROLDEF row. If the table is
            ' missing or has no rows, an exception is raised and rethrown.
            Dim drTBLCONTROLDEF As DataRow = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            ProcGenerateRpt(drTBLCONTROLDEF("URL"))
            drTBLCONTROLDEF = Nothing

            FnFocusToFirstCtl()
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcDeleteAction()
        Try
            Dim RetVal As Object
            ' Delete leaves both clear flags as the previous action set them.
            RetVal = FnDeleteValues()
            If RetVal <> "-1" Then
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
    Private Sub ProcCancelAction()
        Try

            ' Parent-frame controls are cleared only when this page is not itself a child page.
            If IsChildPage = False Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If

            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            ' Each status panel is blanked together with its entity value, so the panel and the
            ' stored value stay in step.
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)
            Xml2.Visible = False
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' The per-screen "PrntTlBarAXN" session entry is emptied. Any parent toolbar action
            ' kept for this screen is dropped.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN") = Nothing
            ViewState("OMTaskGroup") = Nothing
            FnChangeColValues("evTaskName", "", False)

            ' The controls, the dataset and the key controls are all emptied, whatever the clear
            ' flags hold.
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
            ' Key fields are cleared only after an action that set this flag to True, such as a
            ' save, approval or cancel.
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If IsChildPage = False Then
                    FnClearParentFrmKeyCtls()
                End If
                ' The first key control gets focus only if no focus script is registered yet in
                ' this request, so an earlier focus choice stands.
                If Not IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstKCtl()
                End If
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If IsChildPage = False Then
                    FnClearParentFrmCtls()
                End If
                If Not IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstCtl()
                End If
            End If
            ' The dataset is emptied on every clear, whichever flags are set.
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcEditAction()
        Try
            Dim RetVal As Object
            RetVal = FnRetValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()

            ' For a record flagged as modified, "D|Y:" is inserted after the "#". With ToolTxt "E"
            ' and a previous value "X", the result is "E#D|Y:X".
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                HdnDynTlBrChange.Value = ToolTxt.Value & "#D|Y:" & HdnDynTlBrChange.Value
            Else
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            End If
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
            ' When everything is to be disabled, main and sub controls are turned off after the
            ' buttons are enabled, so only the buttons remain usable.
            If HDNDisableAll.Value = "Y" Then
                FnEnableCtls(False)
                FnEnableSubCtls(False)
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcAddAction()
        Try
            Dim RetVal As Object
            RetVal = FnRetValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            ' The form is emptied before FnRetriveFromDs runs, so any value it fills lands on a
            ' blank form.
            If IsChildPage = False Then
                FnClearParentFrmCtls()
            End If

            FnClearCtls()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ' After Add, a clear keeps the key fields but empties the rest.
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
            Dim OpenPgMapId As String
            Dim OpenPgScrId As String
            Dim OpenPgMapPath As String
            Dim OpenPgAxsRgt As String
            Dim RetVal As Object
            ' The four values are captured from the hidden field before FnRetValues runs. They are
            ' then used unchanged in the redirect.
            OpenPgMapId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            OpenPgScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            OpenPgMapPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            OpenPgAxsRgt = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            RetVal = FnRetValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ' DoLdCMenu records whether the open succeeded: "N" here, "Y" after the session
                ' writes below.
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If
            ' The entity collection and the dataset are saved under this screen's keys before
            ' leaving the page, so they are in session when the next request is handled.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            ViewState("DoLdCMenu") = "Y"
            If IsChildPage Then
                ' Passing False means the response is not ended, so the rest of this request still
                ' runs. Child pages also get CHILD=YES. The values are concatenated without URL
                ' encoding.
                Response.Redirect(StrOpenPageName & "?ACR=" & OpenPgAxsRgt & "&MID=" & OpenPgMapId & "&SCR=" & OpenPgScrId & "&MPT=" & OpenPgMapPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
            Else
                Response.Redirect(StrOpenPageName & "?ACR=" & OpenPgAxsRgt & "&MID=" & OpenPgMapId & "&SCR=" & OpenPgScrId & "&MPT=" & OpenPgMapPath & "&SCRTYP=" & StrScrType, False)
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcViewPgOpenAction()
        Try
            ' "V" is set first so that the toolbar history built below starts with "V#".
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            FnGridEnable()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            ' View mode shows the record with the main and sub controls disabled. Only the buttons
            ' are enabled, and focus is sent to txtGetIt.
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

End Class
