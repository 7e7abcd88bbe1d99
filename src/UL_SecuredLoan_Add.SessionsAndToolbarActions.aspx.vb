' Runs the toolbar actions and the per-screen session storage for a secured loan entry page. Most
' action handlers call a Fn…Values function, treat the result "-1" as success, and otherwise show
' a message keyed by the current toolbar code in ToolTxt and stop. On success they reload controls
' from the dataset, prepend the action code to HdnDynTlBrChange, and set the ViewState flags
' ClrKeyFlds and ClrNonKeyFlds, which ProcClearAction later reads to decide what to wipe. Screen
' state is kept in Session under keys made of the screen id taken from HdnPageQryStrVal plus a
' suffix, so ProcMainPgOpenAction saves it before redirecting and the Get… methods restore it. The
' Up and Close buttons briefly overwrite HdnPageQryStrVal to build a target link from a menu row,
' then restore it.
#Region "Imports"
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web

Imports System.Web.HttpServerUtility
Imports OM_LOANS
Imports DAL_LOANS

Imports TTDateWeb.DateFunctions
Imports WelnoNoFrw.BSFrw
#End Region

Partial Class UL_SecuredLoan_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Finds the parent menu entry for this screen and sends the browser there through the
    ''' client-side FnLinkUp function. The first argument joins the screen id, the session user id
    ''' and the current time of day into one string.
    ''' </summary>
    Private Sub ProcBtnUp()

        Try
            Dim ds As New DataSet
            Dim LinkRef As String
            Dim Link As String
            Dim MnuType As String
            Dim OpenScrTxt As String
            Dim TempStr As String

            ds = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session("evUsrId"), Session("evJobRole"))

            ' Only the table count is checked, so the first row of the first table is taken as the
            ' menu entry.
            If ds.Tables.Count > 0 Then
                Dim DRv As DataRow
                DRv = ds.Tables(0).Rows.Item(0)

                ' FnRetPageHdnVal parses fields out of HdnPageQryStrVal. Saving the value here and
                ' overwriting it lets the same parser read the target menu's values, and the
                ' restore further down keeps this page's own screen identity for later postbacks.
                TempStr = HdnPageQryStrVal.Value
                ' The value is rebuilt pipe-delimited in the order
                ' MId|ScrId|MenuPath|AccessRights. For example, the row values M1, S2, Loans>Add
                ' and RW give "M1|S2|Loans>Add|RW".
                HdnPageQryStrVal.Value = FnChkDBNull(DRv.Item("MId"), "String").Trim + "|"
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + FnChkDBNull(DRv.Item("ScrId"), "String").Trim + "|"
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + FnChkDBNull(DRv.Item("MenuPath"), "String").Trim + "|"
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + FnChkDBNull(DRv.Item("AccessRights"), "String").Trim

                Link = FnChkDBNull(DRv.Item("link"), "String").Trim
                MnuType = FnChkDBNull(DRv.Item("MnuType"), "String").Trim

                ' Menu type "M" links are used as stored. Any other type gets ACR, MID, SCR and
                ' MPT appended, parsed from the temporary value, so "X.aspx" becomes
                ' "X.aspx?ACR=…&MID=M1&SCR=S2&MPT=…".
                If MnuType = "M" Then
                    LinkRef = Link
                Else
                    LinkRef = Link & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                End If

                HdnPageQryStrVal.Value = TempStr
                DRv = Nothing
                ' JavaScriptStringEncode escapes quotes and backslashes so the link can sit inside
                ' the single-quoted JavaScript literal.
                OpenScrTxt = "<SCRIPT language='javascript'>FnLinkUp('" & HttpUtility.JavaScriptStringEncode(LinkRef) & "')</SCRIPT>"
                Page.RegisterStartupScript("UpMenu", OpenScrTxt)
            End If

        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as ProcBtnUp, except that the entry comes from FnGetTopMenuDetl and the script is
    ''' registered under "CloseMenu". Both routes end in FnLinkUp.
    ''' </summary>
    Private Sub ProcBtnClose()

        Try
            Dim ds As New DataSet
            Dim LinkRef As String
            Dim Link As String
            Dim MnuType As String
            Dim OpenScrTxt As String
            Dim TempStr As String

            ds = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session("evUsrId"), Session("evJobRole"))

            If ds.Tables.Count > 0 Then
                Dim DRv As DataRow
                DRv = ds.Tables(0).Rows.Item(0)

                TempStr = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(DRv.Item("MId"), "String").Trim + "|"
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + FnChkDBNull(DRv.Item("ScrId"), "String").Trim + "|"
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + FnChkDBNull(DRv.Item("MenuPath"), "String").Trim + "|"
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + FnChkDBNull(DRv.Item("AccessRights"), "String").Trim

                Link = FnChkDBNull(DRv.Item("link"), "String").Trim
                MnuType = FnChkDBNull(DRv.Item("MnuType"), "String").Trim

                If MnuType = "M" Then
                    LinkRef = Link
                Else
                    LinkRef = Link & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                End If
                HdnPageQryStrVal.Value = TempStr
                DRv = Nothing

                OpenScrTxt = "<SCRIPT language='javascript'>FnLinkUp('" & HttpUtility.JavaScriptStringEncode(LinkRef) & "')</SCRIPT>"
                ' Using a key different from "UpMenu" means both scripts could be registered in
                ' the same request without one suppressing the other.
                Page.RegisterStartupScript("CloseMenu", OpenScrTxt)
            End If

        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Saves ColnEntVar under the screen id plus "EntColl", so screen "S2" uses "S2EntColl". Each
    ''' screen gets its own slot, and a later call overwrites the earlier value.
    ''' </summary>
    Private Sub AsgnEntColintoStorage()
        Try
            Dim curPageId As String
            curPageId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session(curPageId + "EntColl") Is Nothing Then
                Session.Add(curPageId + "EntColl", ColnEntVar)
            Else
                Session(curPageId + "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Restores ColnEntVar from the same per-screen key. If nothing was stored, it falls back to
    ''' procInitEntVar instead of leaving the previous value.
    ''' </summary>
    Private Sub GetEntColFrmStorage()
        Try
            Dim curPageId As String
            curPageId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session(curPageId + "EntColl") IsNot Nothing Then
                ColnEntVar = Session(curPageId + "EntColl")
            Else
                procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub AsgnDsfldsintoSession()
        Try
            Dim curPageId As String
            curPageId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session(curPageId + "Dsflds") Is Nothing Then
                Session.Add(curPageId + "Dsflds", dsFlds)
            Else
                Session(curPageId + "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Unlike GetEntColFrmStorage there is no fallback here. When the key is absent, dsFlds keeps
    ''' whatever value it already had.
    ''' </summary>
    Private Sub GetDsfldsFrmSession()
        Try
            Dim curPageId As String
            curPageId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session(curPageId + "Dsflds") IsNot Nothing Then
                dsFlds = Session(curPageId + "Dsflds")
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The user's browser language takes priority, and the branch default language is used only
    ''' when that session entry is missing. The screen type read from SCRTYP is later appended to
    ''' the redirect URL in ProcMainPgOpenAction.
    ''' </summary>
    Private Sub ProcRefreshSessions()

        Try
            'Business Date
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If

            ' Shows the session business date next to the server's system date, which uses the
            ' default string conversion of Now.Date.
            tdBusDt.InnerText = Session("evBusnsDt")
            'System Date
            sbDatePnl.InnerText = Now.Date
            FnRecModifyStatus(False)
            StrScrType = Request.QueryString("SCRTYP")

        Catch
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Copies the menu and screen ids out of the pipe-delimited value into their own hidden fields,
    ''' then fills the header and status labels from session values.
    ''' </summary>
    Private Sub ProcAsgnEntValues()
        Try

            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            'Path
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)

            'Bank Label
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            LBLCmpName.Text = Session("evCmpName")
            'Product Name
            tdPrdDesc.InnerText = Session("evPrdDesc")

            'User Id
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Saves the record as a draft through FnSaveValues. On success it reloads from the dataset,
    ''' marks both key and non-key fields for clearing and shows message code "F".
    ''' </summary>
    Private Sub ProcDraftAction()
        Try
            Dim RtVal As Object
            RtVal = FnSaveValues()

            ' RtVal is an Object, so this comparison is late bound. Any value other than "-1",
            ' including an error text, counts as failure.
            If RtVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Return
            End If
            FnRetriveFromDs()

            ' Prepends the action code and "#" to the history string. With ToolTxt "X" and an
            ' existing "A#", the result is "X#A#".
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("F", True)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Loads history values without marking any fields for clearing. It then enables buttons,
    ''' focuses txtGetIt, and loads the child menu for the current action after setting DoLdCMenu to
    ''' "Y".
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Try
            Dim RtVal As Object

            RtVal = FnGetHistoryValues()
            If RtVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Return
            End If

            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(False, True)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
            ViewState("DoLdCMenu") = "Y"
            ProcChildMenu(ToolTxt.Value.Trim())

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Same as the history load, but it calls FnShowNonKeyFlds(True, True) and neither sets focus
    ''' nor loads the child menu.
    ''' </summary>
    Private Sub ProcGetDraftAction()
        Try
            Dim RtVal As Object

            RtVal = FnGetDraftValues()
            If RtVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Return
            End If

            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Loads an unauthorised record like the history load, and additionally disables the key and
    ''' sub-key controls so the record identity cannot be edited.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Try
            Dim RtVal As Object

            RtVal = FnGetUnauthorised()
            If RtVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Return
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
            ViewState("DoLdCMenu") = "Y"
            ProcChildMenu(ToolTxt.Value.Trim())

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Approval uses the same save path as drafting; only the success message code "AP" differs.
    ''' </summary>
    Private Sub ProcApprovalAction()
        Try
            Dim RtVal As Object
            RtVal = FnSaveValues()

            If RtVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Return
            End If
            FnRetriveFromDs()

            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("AP", True)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Rejection goes through FnSaveValues just like approval and shows message code "R" on
    ''' success.
    ''' </summary>
    Private Sub ProcRejectAction()
        Try
            Dim RtVal As Object
            RtVal = FnSaveValues()

            If RtVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Return
            End If
            FnRetriveFromDs()

            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("R", True)

        Catch
            Throw
        End Try
    End Sub



    ''' <summary>
    ''' Confirmation sets DoLdCMenu to "Y" before reloading, then marks all fields for clearing and
    ''' shows "CN".
    ''' </summary>
    Private Sub ProcConfirmAction()
        Try
            Dim RtVal As Object

            RtVal = FnSaveValues()

            If RtVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Return
            End If
            ViewState("DoLdCMenu") = "Y"
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("CN", True)

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Execution neither reloads controls nor changes the toolbar string or clear flags. Only the
    ''' error field and the "E" message are set.
    ''' </summary>
    Private Sub ProcExecuteAction()
        Try
            Dim RtVal As Object

            RtVal = FnExecuteValues()
            If RtVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Return
            End If
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("E", True)

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' After a successful print call, the report URL is read from the first row of TBLCONTROLDEF in
    ''' dsFlds, so dsFlds must already hold that table, for example restored through
    ''' GetDsfldsFrmSession.
    ''' </summary>
    Private Sub ProcPrintAction()

        Try
            Dim RtVal As Object

            RtVal = FnPrintValues()
            If RtVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Return
            End If
            Dim ControlDefTableRow As DataRow = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            ProcGenerateRpt(ControlDefTableRow("URL"))
            ControlDefTableRow = Nothing
            FnFocusToFirstCtl()

        Catch
            Throw
        End Try

    End Sub


    ''' <summary>
    ''' Deletion does not set the clear flags, so whatever values ClrKeyFlds and ClrNonKeyFlds held
    ''' from earlier postbacks decide what ProcClearAction wipes.
    ''' </summary>
    Private Sub ProcDeleteAction()
        Try
            Dim RtVal As Object

            RtVal = FnDeleteValues()
            If RtVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Return
            End If
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("D", True)

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Resets the screen to an empty state. Parent-frame controls are cleared only when this is not
    ''' a child page, and the status bar labels and their matching entity columns are all set to
    ''' empty.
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
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)
            Xml2.Visible = False
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' Removes the per-screen toolbar entry, using the same screen id prefix as the other
            ' per-screen session keys.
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
    ''' Acts on the flags left in ViewState by an earlier action, which persist across postbacks.
    ''' Key fields are handled first, so if their focus call registers a "focus" script, the non-key
    ''' focus is skipped.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If Not IsChildPage Then
                    FnClearParentFrmKeyCtls()
                End If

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
            ' The dataset is cleared on every call, regardless of either flag.
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record for editing. When evRecModifiedStatus is "Y", "D|Y:" is inserted after the
    ''' "#", so ToolTxt "X" with an existing "A#" gives "X#D|Y:A#".
    ''' </summary>
    Private Sub ProcEditAction()

        Try
            Dim RtVal As Object

            RtVal = FnRetValues()
            If RtVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Return
            End If
            FnRetriveFromDs()
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                HdnDynTlBrChange.Value = ToolTxt.Value + "#D|Y:" + HdnDynTlBrChange.Value
            Else
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            End If
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)

            ' When HDNDisableAll is "Y", every main and sub control is disabled except
            ' CHKAcctLevelAdd, which is re-enabled afterwards.
            If HDNDisableAll.Value = "Y" Then
                FnEnableCtls(False)
                FnEnableSubCtls(False)
                CHKAcctLevelAdd.Enabled = True
            End If

            ViewState("DoLdCMenu") = "Y"
            ProcChildMenu(ToolTxt.Value.Trim())

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Clears the current controls before reloading, and marks only non-key fields for a later
    ''' clear, so key fields keep their values.
    ''' </summary>
    Private Sub ProcAddAction()

        Try
            Dim RtVal As Object

            RtVal = FnRetValues()
            If RtVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Return
            End If

            If Not (IsChildPage) Then
                FnClearParentFrmCtls()
            End If
            FnClearCtls()

            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = True
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
            ViewState("DoLdCMenu") = "Y"
            ProcChildMenu(ToolTxt.Value.Trim())
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Reads the four navigation values before FnRetValues runs. After success it saves the entity
    ''' collection and dsFlds into session, so the opened page can restore them under the same
    ''' screen id key.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Try
            Dim MenuRef As String
            Dim AXsRef As String
            Dim ScrRef As String
            Dim MPathRef As String
            Dim RtVal As Object

            MenuRef = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            ScrRef = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            MPathRef = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            AXsRef = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            RtVal = FnRetValues()
            If RtVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ViewState("DoLdCMenu") = "N"
                Return
            End If
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            ViewState("DoLdCMenu") = "Y"
            If IsChildPage = True Then
                ' Passing False to Redirect lets the current request finish instead of ending it
                ' at once. Child pages also get CHILD=YES appended.
                Response.Redirect(StrOpenPageName + "?ACR=" + AXsRef + "&MID=" & MenuRef & "&SCR=" + ScrRef + "&MPT=" + MPathRef + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
            Else
                Response.Redirect(StrOpenPageName + "?ACR=" + AXsRef + "&MID=" & MenuRef & "&SCR=" + ScrRef + "&MPT=" + MPathRef + "&SCRTYP=" + StrScrType, False)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Forces ToolTxt to "V" before calling FnChangeToPreTBAction. It then shows the record with
    ''' its main and sub controls disabled while the buttons stay enabled.
    ''' </summary>
    Private Sub ProcViewPgOpenAction()
        Try
            ToolTxt.Value = "V"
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

        Catch
            Throw
        End Try
    End Sub

End Class
