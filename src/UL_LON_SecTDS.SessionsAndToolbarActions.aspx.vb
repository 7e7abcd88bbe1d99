#Region "Namespace Import"

Imports Microsoft.VisualBasic
Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data
Imports System.IO.StringWriter
Imports System.Web.Mail
Imports System.Math
Imports System.Web.HttpUtility
Imports System.Web.UI.HtmlControls

Imports DAL_LOANS.DAL_LN_SecTDS
Imports OM_LOANS.OM_LN_SecTDS
Imports DAL_LOANS.DAL_LOANS
Imports OM_LOANS.OM_LOANS
Imports TTDateWeb.WebDateCtrl
Imports WELNONO.LOANS
#End Region


Partial Public Class UL_LON_SecTDS
    Inherits System.Web.UI.Page
#Region "Global Variable Declaration"

#End Region

#Region "Controls"

#End Region

#Region "User Defined Method"

#Region "Load/Init Entity Collections"

    ''' <summary>
    ''' Builds ColnEntVar as 24 slots (indexes 0 to 23). Each slot is a VB Collection holding two
    ''' keyed items: "INNERTEXT" carries the value and "NAME" carries the entity name, so either can
    ''' be looked up by key. Slots 4, 5 and 14 are read from HdnPageQryStrVal, so that hidden field
    ''' must already hold the page's values before this runs. The other slots come from Session,
    ''' fixed literals or empty strings.
    ''' </summary>
    Private Sub procInitEntVar()
        Try
            ' ReDim without Preserve discards any earlier contents, so calling this again resets
            ' every slot.
            ReDim ColnEntVar(23)
            ColnEntVar(0) = New Collection
            ' A Session key that was never set yields Nothing. Collection.Add accepts Nothing as
            ' an item, so no slot is skipped.
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(0).Add("evUsrId", "NAME", Nothing, Nothing)

            ColnEntVar(1) = New Collection
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(1).Add("evJobRole", "NAME", Nothing, Nothing)

            ColnEntVar(2) = New Collection
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(2).Add("evLogDt", "NAME", Nothing, Nothing)

            ColnEntVar(3) = New Collection
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(3).Add("evLogTime", "NAME", Nothing, Nothing)

            ColnEntVar(4) = New Collection
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(4).Add("evMnuId", "NAME", Nothing, Nothing)

            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(5).Add("evScrId", "NAME", Nothing, Nothing)

            ColnEntVar(6) = New Collection
            ' The operation tag starts as the fixed value "Z", and none of the action methods in
            ' this class change it.
            ColnEntVar(6).Add("Z", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(6).Add("evOprtnTag", "NAME", Nothing, Nothing)

            ColnEntVar(7) = New Collection
            ColnEntVar(7).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(7).Add("evRecStatus", "NAME", Nothing, Nothing)

            ColnEntVar(8) = New Collection
            ColnEntVar(8).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(8).Add("evTaskName", "NAME", Nothing, Nothing)

            ColnEntVar(9) = New Collection
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(9).Add("evBrId", "NAME", Nothing, Nothing)

            ColnEntVar(10) = New Collection
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(10).Add("evBrName", "NAME", Nothing, Nothing)

            ColnEntVar(11) = New Collection
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(11).Add("evBusnsDt", "NAME", Nothing, Nothing)

            ColnEntVar(12) = New Collection
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(12).Add("evBrCyId", "NAME", Nothing, Nothing)

            ColnEntVar(13) = New Collection
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(13).Add("evBrDefLangId", "NAME", Nothing, Nothing)

            ColnEntVar(14) = New Collection
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(14).Add("evAccessRights", "NAME", Nothing, Nothing)

            ColnEntVar(15) = New Collection
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(15).Add("evDateTime", "NAME", Nothing, Nothing)

            ColnEntVar(16) = New Collection
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(16).Add("evUsrBrwLang", "NAME", Nothing, Nothing)

            ColnEntVar(17) = New Collection
            ' The ASP.NET session identifier serves as the unique id, so it stays the same for
            ' every request in one browser session.
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT", Nothing, Nothing)
            ColnEntVar(17).Add("evGenUniqueID", "NAME", Nothing, Nothing)

            ColnEntVar(18) = New Collection
            ColnEntVar(18).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(18).Add("evOMSplValue", "NAME", Nothing, Nothing)

            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(19).Add("evOMSessionValue", "NAME", Nothing, Nothing)

            ColnEntVar(20) = New Collection
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(20).Add("evCmpName", "NAME", Nothing, Nothing)

            ColnEntVar(21) = New Collection
            ColnEntVar(21).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME", Nothing, Nothing)

            'Add for Audit Trial

            ColnEntVar(22) = New Collection
            ' Slots 22 and 23 start empty and are reserved for the audit fields.
            ColnEntVar(22).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(22).Add("evModifiedBy", "NAME", Nothing, Nothing)

            ColnEntVar(23) = New Collection
            ColnEntVar(23).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(23).Add("evModifiedDate", "NAME", Nothing, Nothing)

            'Add for Audit Trial


        Catch ex As Exception
            ' A bare Throw rethrows with the original stack trace. The Try blocks in this class
            ' add no handling of their own.
            Throw
        End Try
    End Sub

#End Region

#Region "Up/Close Button Events"

    ''' <summary>
    ''' Finds the parent menu entry for the current screen and registers a startup script that sends
    ''' the browser there through FnLinkUp. Nothing is registered when the call returns no tables.
    ''' </summary>
    Private Sub ProcBtnUp()
        Dim dsTmp As DataSet
        Dim UpUrl, dr, MenuType, UpUrlLink, MsgKey As String
        Try
            dsTmp = New DataSet
            ' The first argument joins screen id, user id and the current time of day, so it
            ' differs between calls. The menu id, user id and job role select the row.
            dsTmp = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session("evUsrId"), Session("evJobRole"))
            If dsTmp.Tables.Count > 0 Then
                Dim drTmp As DataRow
                ' Only the table count is checked, so a first table with no rows makes Rows(0)
                ' throw, and the Catch passes that exception on.
                drTmp = dsTmp.Tables(0).Rows(0)
                ' The current hidden value is kept in dr because the field is overwritten below
                ' and put back afterwards.
                dr = HdnPageQryStrVal.Value
                'HdnPageQryStrVal.Value = "MenuID|ScrId|MenuPath|AccessRights"
                HdnPageQryStrVal.Value = FnChkDBNull(drTmp("MId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drTmp("ScrId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drTmp("MenuPath"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drTmp("AccessRights"), "String").Trim
                UpUrlLink = FnChkDBNull(drTmp("link"), "String").Trim
                MenuType = FnChkDBNull(drTmp("MnuType"), "String").Trim
                ' Menu type "M" uses the link as it is. Any other type gets ACR, MID, SCR and MPT
                ' appended as query parameters, e.g. "page.aspx?ACR=RW&MID=M1&SCR=S1&MPT=Loans"
                ' for the values above.
                If MenuType = "M" Then
                    UpUrl = UpUrlLink
                Else
                    UpUrl = UpUrlLink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                End If

                ' Restoring the saved value keeps the current page's own menu, screen and rights
                ' for the rest of the request.
                HdnPageQryStrVal.Value = dr
                drTmp = Nothing
                MsgKey = "<SCRIPT language='javascript'>FnLinkUp('" & UpUrl & "')</SCRIPT>"
                ' RegisterStartupScript ignores a second registration under the same key, so the
                ' script is emitted at most once per request.
                Me.RegisterStartupScript("UpMenu", MsgKey)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same steps as ProcBtnUp, but asks FnGetTopMenuDetl for the top menu entry and
    ''' registers under the key "CloseMenu". It also navigates through FnLinkUp, so the two buttons
    ''' differ only in which menu row is returned.
    ''' </summary>
    Private Sub ProcBtnClose()
        Dim dsTmp As DataSet
        Dim TopUrl, dr, MenuType, TopUrlLink, MsgKey As String
        Try
            dsTmp = New DataSet
            dsTmp = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session("evUsrId"), Session("evJobRole"))
            If dsTmp.Tables.Count > 0 Then
                Dim drTmp As DataRow
                drTmp = dsTmp.Tables(0).Rows(0)
                dr = HdnPageQryStrVal.Value
                'HdnPageQryStrVal.Value = "MenuID|ScrId|MenuPath|AccessRights"
                HdnPageQryStrVal.Value = FnChkDBNull(drTmp("MId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drTmp("ScrId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drTmp("MenuPath"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drTmp("AccessRights"), "String").Trim
                TopUrlLink = FnChkDBNull(drTmp("link"), "String").Trim
                MenuType = FnChkDBNull(drTmp("MnuType"), "String").Trim
                If MenuType = "M" Then
                    TopUrl = TopUrlLink
                Else
                    TopUrl = TopUrlLink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                End If

                HdnPageQryStrVal.Value = dr
                drTmp = Nothing
                MsgKey = "<SCRIPT language='javascript'>FnLinkUp('" & TopUrl & "')</SCRIPT>"
                Me.RegisterStartupScript("CloseMenu", MsgKey)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region "Save/Get Entity Collections"

    ''' <summary>
    ''' Stores ColnEntVar in Session under the screen id followed by "EntColl", so each screen
    ''' opened in the same session keeps its own entity array. Both branches store the same value;
    ''' the check only picks Add when the key is new.
    ''' </summary>
    Private Sub AsgnEntColintoStorage()
        Try

            Dim screenid As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session(screenid + "EntColl") Is Nothing Then
                Me.Session.Add(screenid & "EntColl", ColnEntVar)
            Else
                Session.Item(screenid & "EntColl") = ColnEntVar
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Restores ColnEntVar for the current screen, or builds a fresh one with procInitEntVar when
    ''' nothing was stored, so ColnEntVar is filled after the call either way. The screen id comes
    ''' from HdnPageQryStrVal, so that field must be set first.
    ''' </summary>
    Private Sub GetEntColFrmStorage()
        Try
            Dim screenid As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Not Session(screenid + "EntColl") Is Nothing Then
                ColnEntVar = Me.Session(screenid & "EntColl")
            Else
                procInitEntVar()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region "Save/Get Dataset"

    ''' <summary>
    ''' Stores dsFlds per screen under the screen id followed by "Dsflds", using the same pattern as
    ''' the entity array.
    ''' </summary>
    Private Sub AsgnDsfldsintoSession()
        Try

            Dim screenid As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session(screenid + "Dsflds") Is Nothing Then
                Me.Session.Add(screenid & "Dsflds", dsFlds)
            Else
                Session.Item(screenid & "Dsflds") = dsFlds
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Unlike GetEntColFrmStorage, there is no fallback here: when nothing is stored, dsFlds keeps
    ''' whatever it already held.
    ''' </summary>
    Private Sub GetDsfldsFrmSession()
        Try
            Dim screenid As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Not Session(screenid + "Dsflds") Is Nothing Then
                dsFlds = Me.Session(screenid & "Dsflds")
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region "Refresh Method"

    Private Sub ProcRefreshSessions()
        Try

            ' The browser language is used when present. Otherwise the branch default language is
            ' used, which may itself be Nothing.
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If

            tdBusDt.InnerText = Session("evBusnsDt")
            ' Shows the server's current calendar date, which can differ from the session business
            ' date shown just above it.
            sbDatePnl.InnerText = Now.Date
            FnRecModifyStatus(False)
            ' This is Nothing when the request has no SCRTYP parameter.
            StrScrType = Request.QueryString("SCRTYP")
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region "Asgn Entities Value to fields in header"

    ''' <summary>
    ''' Copies menu id, screen id and menu path from HdnPageQryStrVal into the header's hidden
    ''' fields and cells, then fills the bank, company, product and user labels from Session.
    ''' </summary>
    Private Sub ProcAsgnEntValues()
        Try
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)

            ' The & operator turns a missing Session value into an empty string, so the hyphen
            ' still appears when a name is absent.
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            LBLCmpName.Text = Session("evCmpName")
            tdPrdDesc.InnerText = Session("evPrdDesc")

            ' Shows the user id followed by the job role in square brackets, e.g. "U1[Teller]".
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"

        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region "Save Draft Action"

    ''' <summary>
    ''' Saves the record as a draft. When the result equals "-1", it reloads fields from the
    ''' dataset, flags key and non-key fields for clearing and shows message "F". Any other result
    ''' goes to FnShowMsgPage keyed by the trimmed toolbar text with False.
    ''' </summary>
    Private Sub ProcDraftAction()
        Try


            Dim ObjVal As Object
            ObjVal = FnSaveValues()
            If ObjVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ' Prepends the current toolbar text and a "#" to the change log, so the newest
                ' action comes first: toolbar text "A" with an existing "B#" gives "A#B#".
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ' The save-type actions set both clear flags to True, while the retrieval actions
                ' below set them to False.
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                ' Each save-type success path sets HdnErrMsgTxt to "-1" before showing its
                ' message.
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region "Get History Action"

    ''' <summary>
    ''' Loads history values. On "-1" it reloads fields and keeps them (both clear flags False),
    ''' calls FnShowNonKeyFlds(False, True), enables the buttons, focuses txtGetIt, sets DoLdCMenu
    ''' to "Y" and then loads the child menu for the toolbar action.
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Try


            Dim ObjVal As Object
            ObjVal = FnGetHistoryValues()
            If ObjVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
                ViewState("DoLdCMenu") = "Y"
                ProcChildMenu(ToolTxt.Value.Trim)
            End If


        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region "Get Draft Action"

    ''' <summary>
    ''' Has the same shape as ProcGetHistoryAction, but calls FnShowNonKeyFlds(True, True). It sets
    ''' no focus and no child-menu flag, and does not call ProcChildMenu.
    ''' </summary>
    Private Sub ProcGetDraftAction()
        Try

            Dim ObjVal As Object
            ObjVal = FnGetDraftValues()
            If ObjVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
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

#End Region

#Region "Get Unauthorised Data"

    ''' <summary>
    ''' Loads an unauthorised record with the same steps as ProcGetHistoryAction, except that it
    ''' calls FnShowNonKeyFlds(False, False) and disables key and sub-key controls. Of those three
    ''' control groups, only the buttons stay enabled.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Try
            Dim ObjVal As Object
            ObjVal = FnGetUnauthorised()
            If ObjVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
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
                ProcChildMenu(ToolTxt.Value.Trim)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region "Approval Action"

    ''' <summary>
    ''' Approval, reject and confirm all go through FnSaveValues. On the "-1" path they differ only
    ''' in the message code: "AP" here, "R" and "CN" below.
    ''' </summary>
    Private Sub ProcApprovalAction()
        Try
            Dim ObjVal As Object
            ObjVal = FnSaveValues()
            If ObjVal <> "-1" Then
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

#End Region

#Region "Reject Action"

    Private Sub ProcRejectAction()
        Try
            Dim ObjVal As Object
            ObjVal = FnSaveValues()
            If ObjVal <> "-1" Then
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

#End Region

#Region "Confirm Action"

    Private Sub ProcConfirmAction()
        Try
            Dim ObjVal As Object
            ObjVal = FnSaveValues()
            If ObjVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                ' Unlike approval and reject, confirm also sets DoLdCMenu to "Y", and does so
                ' before FnRetriveFromDs is called.
                ViewState("DoLdCMenu") = "Y"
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

#End Region

#Region "Execute Action"

    ''' <summary>
    ''' Runs FnExecuteValues. On "-1" it shows message "E" without reloading fields or touching the
    ''' toolbar change log or clear flags.
    ''' </summary>
    Private Sub ProcExecuteAction()
        Try
            Dim ObjVal As Object
            ObjVal = FnExecuteValues()
            If ObjVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If


        Catch ex As Exception
            Throw

        End Try
    End Sub

#End Region

#Region "Print Action"

    ''' <summary>
    ''' On "-1" it builds the report from the URL column of the first TBLCONTROLDEF row in dsFlds.
    ''' dsFlds must therefore already be loaded, for example by GetDsfldsFrmSession. A missing table
    ''' or row raises an exception, which the Catch rethrows.
    ''' </summary>
    Private Sub ProcPrintAction()
        Try
            Dim ObjVal As Object
            ObjVal = FnPrintValues()
            If ObjVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                Dim dr As DataRow
                dr = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(dr("URL"))
                dr = Nothing
                ' After the report, focus returns to the first control, and no message page is
                ' shown on this path.
                FnFocusToFirstCtl()
            End If


        Catch ex As Exception
            Throw

        End Try
    End Sub

#End Region

#Region "Delete Action"

    ''' <summary>
    ''' On "-1" it reloads fields, logs the toolbar change and shows message "D". Unlike the
    ''' save-type actions, it leaves the ClrKeyFlds and ClrNonKeyFlds flags unchanged.
    ''' </summary>
    Private Sub ProcDeleteAction()
        Try
            Dim ObjVal As Object
            ObjVal = FnDeleteValues()
            If ObjVal <> "-1" Then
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

#End Region

End Class
