Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.WebService
Imports System.Web.Script.Services
Imports System.Web.UI.Page
Imports System.Web.UI
Imports TTMenuCommon.Menus
Imports TTSessMgr.SessionMgrClass
Imports TTDateWeb.CashDWebDate
Imports System.DBNull
Imports System.Decimal
Imports System.Math
Imports System.Type
Imports System.TypeCode
Imports System.Object
Imports System.String
Imports System.Double
Imports System.Data.DataTableReader
Imports System.DateTime
Imports System.Data
Imports System.Data.SqlClient
Imports TTUserMgmt.UserMgmt
Imports TTProcessCbs.Processing
Imports THEME.CommFxns
Imports THEME.FormLoad
Imports System.EventArgs
Imports TTDateWeb.CashDWebDate.DWebDate
Imports DAL_LOANS.UL_LON_Insurance
Imports TTProcessLoan.Processing

Partial Public Class UL_LON_Insurance
    Inherits System.Web.UI.Page

#Region "Variable Declaration"
#End Region

#Region "Controls"
#End Region

#Region "Initialize Entry Variables"
    Private Sub procInitEntVar()
        Try
            ' ReDim without Preserve drops any earlier contents, so each call rebuilds all 24
            ' entries (indexes 0 to 23) from scratch, including the operation tag. Each entry is a
            ' Collection that holds its value under key INNERTEXT and its variable name under key
            ' NAME.
            ReDim ColnEntVar(23)
            ColnEntVar(0) = New Collection
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT")
            ColnEntVar(0).Add("evUsrId", "NAME")
            ColnEntVar(1) = New Collection
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT")
            ColnEntVar(1).Add("evJobRole", "NAME")
            ColnEntVar(2) = New Collection
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT")
            ColnEntVar(2).Add("evLogDt", "NAME")
            ColnEntVar(3) = New Collection
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT")
            ColnEntVar(3).Add("evLogTime", "NAME")
            ColnEntVar(4) = New Collection
            ' Menu id, screen id and access rights come from the hidden page field, not from
            ' session, so they follow the screen being shown on this page.
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), "INNERTEXT")
            ColnEntVar(4).Add("evMnuId", "NAME")
            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), "INNERTEXT")
            ColnEntVar(5).Add("evScrId", "NAME")
            ColnEntVar(6) = New Collection
            ' A freshly built set starts with the operation tag at Z, not V.
            ColnEntVar(6).Add("Z", "INNERTEXT")
            ColnEntVar(6).Add("evOprtnTag", "NAME")
            ColnEntVar(7) = New Collection
            ' Record status, task name and the modification fields start empty and are filled
            ' later through the same collection.
            ColnEntVar(7).Add("", "INNERTEXT")
            ColnEntVar(7).Add("evRecStatus", "NAME")
            ColnEntVar(8) = New Collection
            ColnEntVar(8).Add("", "INNERTEXT")
            ColnEntVar(8).Add("evTaskName", "NAME")
            ColnEntVar(9) = New Collection
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT")
            ColnEntVar(9).Add("evBrId", "NAME")
            ColnEntVar(10) = New Collection
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT")
            ColnEntVar(10).Add("evBrName", "NAME")
            ColnEntVar(11) = New Collection
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT")
            ColnEntVar(11).Add("evBusnsDt", "NAME")
            ColnEntVar(12) = New Collection
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT")
            ColnEntVar(12).Add("evBrCyId", "NAME")
            ColnEntVar(13) = New Collection
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT")
            ColnEntVar(13).Add("evBrDefLangId", "NAME")
            ColnEntVar(14) = New Collection
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR), "INNERTEXT")
            ColnEntVar(14).Add("evAccessRights", "NAME")
            ColnEntVar(15) = New Collection
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT")
            ColnEntVar(15).Add("evDateTime", "NAME")
            ColnEntVar(16) = New Collection
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT")
            ColnEntVar(16).Add("evUsrBrwLang", "NAME")
            ColnEntVar(17) = New Collection
            ' The ASP.NET session id fills evGenUniqueID, so it stays the same for every postback
            ' in one browser session.
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT")
            ColnEntVar(17).Add("evGenUniqueID", "NAME")
            ColnEntVar(18) = New Collection
            ColnEntVar(18).Add("", "INNERTEXT")
            ColnEntVar(18).Add("evOMSplValue", "NAME")
            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add("", "INNERTEXT")
            ColnEntVar(19).Add("evOMSessionValue", "NAME")
            ColnEntVar(20) = New Collection
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT")
            ColnEntVar(20).Add("evCmpName", "NAME")
            ColnEntVar(21) = New Collection
            ColnEntVar(21).Add("", "INNERTEXT")
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME")
            ColnEntVar(22) = New Collection
            ColnEntVar(22).Add("", "INNERTEXT")
            ColnEntVar(22).Add("evModifiedBy", "NAME")
            ColnEntVar(23) = New Collection
            ColnEntVar(23).Add("", "INNERTEXT")
            ColnEntVar(23).Add("evModifiedDate", "NAME")
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Check Box and Drop Down Menu Action"

#Region "UP Menu"

    ''' <summary>
    ''' Fetches one menu row from ObjOmMgr, builds a link from it and registers a startup script
    ''' that calls the client function FnLinkUp with that link. FnToolbarActions calls it when
    ''' Cancel runs on a child page.
    ''' </summary>
    Private Sub ProcBtnUp()
        Try
            Dim dsMenu As DataSet
            Dim drow As DataRow
            Dim strDispLink As String
            Dim strLink As String
            Dim strMnuType As String
            Dim strScrName As String
            Dim strUpScript As String
            dsMenu = New DataSet
            ' The first argument joins the screen id, the user id and the current time of day, so
            ' it differs on each call. The remaining arguments are the menu id, user id and job
            ' role.
            dsMenu = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session("evUsrId"), Session("evJobRole"))
            ' When no table comes back, no script is registered and the page stays where it is.
            If dsMenu.Tables.Count > 0 Then
                drow = dsMenu.Tables(0).Rows(0)
                ' The current hidden value is saved here. The field is then rebuilt in the order
                ' MId|ScrId|MenuPath|AccessRights from the fetched row, so that FnRetPageHdnVal
                ' reads the target screen's values when the query string is built.
                strScrName = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(drow("MId"), TypeName("String")).Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drow("ScrId"), TypeName("String")).Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drow("MenuPath"), TypeName("String")).Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drow("AccessRights"), TypeName("String")).Trim
                strLink = FnChkDBNull(drow("link"), TypeName("String")).Trim
                strMnuType = FnChkDBNull(drow("MnuType"), TypeName("String")).Trim
                ' A menu type of M uses the link as it is. Any other type gets ACR, MID, SCR and
                ' MPT appended from the rebuilt field. For example, link Ins.aspx with MId 12 and
                ' ScrId S5 gives Ins.aspx?ACR=…&MID=12&SCR=S5&MPT=….
                If strMnuType = "M" Then
                    strDispLink = strLink
                Else
                    strDispLink = strLink + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                End If
                ' Restoring the saved value keeps this page's own menu, screen and rights for the
                ' rest of the request. The session storage calls depend on this because their keys
                ' are built from the screen id.
                HdnPageQryStrVal.Value = strScrName
                drow = Nothing
                strUpScript = "<SCRIPT language='javascript'>FnLinkUp('" & strDispLink & "')</SCRIPT>"
                ' The script is registered under the key UpMenu, so registering it again in the
                ' same response under that key does not add a second copy.
                RegisterStartupScript("UpMenu", strUpScript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Close Menu"
    ''' <summary>
    ''' Follows the same steps as ProcBtnUp, but fetches its row with FnGetTopMenuDetl and registers
    ''' under the key CloseMenu. The client call is still FnLinkUp.
    ''' </summary>
    Private Sub ProcBtnClose()
        Try
            Dim dsMenu As DataSet
            Dim drow As DataRow
            Dim strDispLink As String
            Dim strLink As String
            Dim strMnuType As String
            Dim strScrName As String
            Dim strCloseScript As String
            dsMenu = New DataSet
            dsMenu = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session("evUsrId"), Session("evJobRole"))
            If dsMenu.Tables.Count > 0 Then
                drow = dsMenu.Tables(0).Rows(0)
                strScrName = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(drow("MId"), TypeName("String")).Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drow("ScrId"), TypeName("String")).Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drow("MenuPath"), TypeName("String")).Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drow("AccessRights"), TypeName("String")).Trim
                strLink = FnChkDBNull(drow("link"), TypeName("String")).Trim
                strMnuType = FnChkDBNull(drow("MnuType"), TypeName("String")).Trim
                If strMnuType = "M" Then
                    strDispLink = strLink
                Else
                    strDispLink = strLink + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                End If
                HdnPageQryStrVal.Value = strScrName
                drow = Nothing
                strCloseScript = "<SCRIPT language='javascript'>FnLinkUp('" & strDispLink & "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", strCloseScript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region
#End Region



#Region "Session and Storage Variables Assignment"
    ''' <summary>
    ''' The session key is the screen id followed by EntColl. Each screen therefore keeps its own
    ''' entry collection within the user's session, and the key is only right while the hidden field
    ''' holds this page's screen id.
    ''' </summary>
    Private Sub AsgnEntColintoStorage()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            ' Both branches end with the key holding the current ColnEntVar. The Nothing check
            ' only decides between adding the key and assigning to it.
            If Session(strScrId + "EntColl") Is Nothing Then
                Session.Add(strScrId + "EntColl", ColnEntVar)
            Else
                Session(strScrId + "EntColl") = ColnEntVar
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Reverses AsgnEntColintoStorage. When the screen has no stored collection, procInitEntVar
    ''' builds a new one, so ColnEntVar is filled after this call either way.
    ''' </summary>
    Private Sub GetEntColFrmStorage()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Not Session(strScrId + "EntColl") Is Nothing Then
                ColnEntVar = Session(strScrId + "EntColl")
            Else
                procInitEntVar()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Stores dsFlds under the screen id followed by Dsflds. FnToolbarActions calls this together
    ''' with AsgnEntColintoStorage, so the two stored values describe the same screen state.
    ''' </summary>
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session(strScrId + "Dsflds") Is Nothing Then
                Session.Add(strScrId + "Dsflds", dsFlds)
            Else
                Session(strScrId + "Dsflds") = dsFlds
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' There is no fallback here. When the key is missing, dsFlds keeps whatever it already held,
    ''' unlike GetEntColFrmStorage, which rebuilds.
    ''' </summary>
    Private Sub GetDsfldsFrmSession()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Not Session(strScrId + "Dsflds") Is Nothing Then
                dsFlds = Session(strScrId + "Dsflds")
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Refresh Sessions and Designs Option"
    ''' <summary>
    ''' Refreshes the language and the header dates on each call.
    ''' </summary>
    Private Sub ProcRefreshSessions()
        Try
            ' IsNothing only checks for a missing session value. A stored empty string still
            ' counts as set and wins over the branch default language.
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If
            'REFRESH BUSINESS DATE
            tdBusDt.InnerText = Session("evBusnsDt")
            ' This shows the server's current date, while tdBusDt shows the business date from
            ' session, so the two can differ.
            sbDatePnl.InnerText = Now.Date

            'Record History and Modification status
            FnRecModifyStatus(False)
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region "Assign Entry Values"
    ''' <summary>
    ''' Fills the header from two sources: menu, screen and menu path come from the hidden field,
    ''' and bank, company, product and user come from session.
    ''' </summary>
    Private Sub ProcAsgnEntValues()
        Try
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)

            ' Bank and branch names are joined with a hyphen, for example BankA-Main.
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            LBLCmpName.Text = Session("evCmpName")
            tdPrdDesc.InnerText = Session("evPrdDesc")
            ' For example, user U1 with job role MAKER shows as U1[MAKER].
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Menu Bar Actions - Draft, History, GetDraft"
    ''' <summary>
    ''' intResult has no declared type, so it holds whatever FnSaveValues returns. A result of -1
    ''' takes the success path. Any other value passes ToolTxt's trimmed text to FnShowMsgPage with
    ''' False and skips the refresh.
    ''' </summary>
    Private Sub ProcDraftAction()
        Try
            Dim intResult
            intResult = FnSaveValues()
            If intResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ' The new ToolTxt text goes in front of the existing history with a # separator,
                ' so the newest entry comes first. For example, ToolTxt A1 and an existing B2 give
                ' A1#B2.
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ' After a successful save both clear flags are set to True. The Get actions set
                ' them to False, because they load a record that has to stay on screen.
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                ' Each save action sends its own message code with True: F for Draft, AP for
                ' Approve, R for Reject and CN for Confirm.
                FnShowMsgPage("F", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' On success the loaded record is kept on screen. Non-key fields are shown with (False, True),
    ''' buttons are enabled and focus moves to txtGetIt. No success message is shown, and
    ''' HdnErrMsgTxt is not set.
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Try
            Dim intResult
            intResult = FnGetHistoryValues()
            If intResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(False, True)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' This differs from the history path only in passing (True, True) to FnShowNonKeyFlds and in
    ''' not moving the focus.
    ''' </summary>
    Private Sub ProcGetDraftAction()
        Try
            Dim intResult
            intResult = FnGetDraftValues()
            If intResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Unlike History and Get Draft, this also disables the key and sub-key controls and passes
    ''' (False, False). The loaded record can then be viewed, but its keys cannot be changed.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Try
            Dim intResult
            intResult = FnGetUnauthorised()
            If intResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(False, False)
            FnEnableKeyCtls(False)
            FnEnableSubKeyCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Menu Bar Actions - Approve, Reject, Confirm, Delete,Print,Execute"
    ''' <summary>
    ''' Uses the same save call and success path as ProcDraftAction. Only the message code AP
    ''' differs.
    ''' </summary>
    Private Sub ProcApprovalAction()
        Try
            Dim intResult
            intResult = FnSaveValues()
            If intResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Rejection also goes through FnSaveValues, and the success message code is R.
    ''' </summary>
    Private Sub ProcRejectAction()
        Try
            Dim intResult
            intResult = FnSaveValues()
            If intResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Confirmation also goes through FnSaveValues, and the success message code is CN.
    ''' </summary>
    Private Sub ProcConfirmAction()
        Try
            Dim intResult
            intResult = FnSaveValues()
            If intResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' On success, Execute only sets HdnErrMsgTxt and shows code E. It does not reload from the
    ''' dataset, prepend to the toolbar history or change the clear flags.
    ''' </summary>
    Private Sub ProcExecuteAction()
        Try
            Dim intResult
            intResult = FnExecuteValues()
            If intResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' On success no message is shown. The report address comes from the URL column of the first
    ''' TBLCONTROLDEF row in dsFlds, so dsFlds must already hold that table when Print runs.
    ''' </summary>
    Private Sub ProcPrintAction()
        Try
            Dim intResult
            intResult = FnPrintValues()
            If intResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                Dim drow As DataRow
                drow = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(drow("URL"))
                drow = Nothing
                FnFocusToFirstCtl()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Delete reloads from the dataset and shows code D, but leaves ClrKeyFlds and ClrNonKeyFlds as
    ''' they were, unlike the save actions.
    ''' </summary>
    Private Sub ProcDeleteAction()
        Try
            Dim intResult
            intResult = FnDeleteValues()
            If intResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            End If
        Catch ex As Exception
            Throw
        End Try

    End Sub

#End Region
End Class
