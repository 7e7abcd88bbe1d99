' Handles the toolbar and navigation actions of a jewel loan entry page and keeps its state in the
' session between requests. The up and close buttons look up a menu row and register a client
' script that calls FnLinkUp with the target link. The entity collection and field dataset are
' saved and restored in the session under keys built from the screen id. Most toolbar actions call
' a Fn helper that returns "-1" on success. On success they reload from the dataset, add the
' toolbar code to HdnDynTlBrChange and set the ViewState clear flags that ProcClearAction reads
' later.
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Math
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml.XPath


Partial Public Class UL_JewelLoan_Add
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Looks up the menu row for the up button, using the screen id, user id and current time of
    ''' day, the menu id, the user and the job role. It then builds that row's link and emits a
    ''' FnLinkUp call for the browser. If the lookup returns no table or no rows, nothing is
    ''' registered.
    ''' </summary>
    Private Sub ProcBtnUp()
        Try
            Dim ds As New DataSet
            ds = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session("evUsrId"), Session("evJobRole"))
            If ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                Dim dr As DataRow
                Dim strLinkVal, strMnuType, strTmp, strPopupQryStr As String
                ' Only the first row is read.
                dr = ds.Tables(0).Rows(0)
                strTmp = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(dr("MId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dr("ScrId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dr("MenuPath"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dr("AccessRights"), "String").Trim
                strLinkVal = FnChkDBNull(dr("link"), "String").Trim
                strMnuType = FnChkDBNull(dr("MnuType"), "String").Trim
                ' A menu type of "M" uses the link unchanged. Any other type gets ACR, MID, SCR
                ' and MPT query parameters, read back from the temporary pipe string. For example,
                ' link "P.aspx" becomes "P.aspx?ACR=…&MID=…&SCR=…&MPT=…".
                If strMnuType = "M" Then
                    strPopupQryStr = strLinkVal
                Else
                    strPopupQryStr = strLinkVal & "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) & "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) & "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                End If
                HdnPageQryStrVal.Value = strTmp
                dr = Nothing
                Dim strScript As String
                ' JavaScriptStringEncode escapes quotes and backslashes, so the link cannot end
                ' the single-quoted JavaScript literal early.
                strScript = "<SCRIPT language='javascript'>FnLinkUp('" + HttpUtility.JavaScriptStringEncode(strPopupQryStr) + "')</SCRIPT>"
                Me.RegisterStartupScript("UpMenu", strScript)
            End If
        Catch expError As Exception
            ' A bare Throw rethrows the same exception with its stack trace intact. Every method
            ' in this class uses the same pattern.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Works the same way as ProcBtnUp, except that the row comes from FnGetTopMenuDetl and the
    ''' script is registered under the "CloseMenu" key.
    ''' </summary>
    Private Sub ProcBtnClose()
        Try
            Dim ds As New DataSet
            ds = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session("evUsrId"), Session("evJobRole"))
            If ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                Dim dr As DataRow
                Dim strLinkVal, strMnuType, strTmp, strPopupQryStr As String
                dr = ds.Tables(0).Rows(0)
                strTmp = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(dr("MId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dr("ScrId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dr("MenuPath"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dr("AccessRights"), "String").Trim
                strLinkVal = FnChkDBNull(dr("link"), "String").Trim
                strMnuType = FnChkDBNull(dr("MnuType"), "String").Trim
                If strMnuType = "M" Then
                    strPopupQryStr = strLinkVal
                Else
                    strPopupQryStr = strLinkVal & "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) & "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) & "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                End If
                HdnPageQryStrVal.Value = strTmp
                dr = Nothing
                Dim strScript As String
                strScript = "<SCRIPT language='javascript'>FnLinkUp('" + HttpUtility.JavaScriptStringEncode(strPopupQryStr) + "')</SCRIPT>"
                Me.RegisterStartupScript("CloseMenu", strScript)
            End If
        Catch expError As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Puts ColnEntVar in the session under the screen id plus "EntColl". Keying by screen id keeps
    ''' the collections of different screens apart within one session. GetEntColFrmStorage reads the
    ''' same key.
    ''' </summary>
    Private Sub AsgnEntColintoStorage()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session.Item(strScrId + "EntColl") Is Nothing Then
                Session.Add(strScrId + "EntColl", ColnEntVar)
            Else
                Session.Item(strScrId + "EntColl") = ColnEntVar
            End If
        Catch expExp As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' When nothing is stored for this screen, procInitEntVar builds a fresh collection. Otherwise
    ''' the stored object is reused.
    ''' </summary>
    Private Sub GetEntColFrmStorage()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session.Item(strScrId + "EntColl") Is Nothing Then
                procInitEntVar()
            Else
                ColnEntVar = Session.Item(strScrId + "EntColl")
            End If
        Catch expExp As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Puts dsFlds in the session under the screen id plus "Dsflds", the key GetDsfldsFrmSession
    ''' reads.
    ''' </summary>
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session.Item(strScrId + "Dsflds") Is Nothing Then
                Session.Add(strScrId + "Dsflds", dsFlds)
            Else
                Session.Item(strScrId + "Dsflds") = dsFlds
            End If
        Catch expExp As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Unlike GetEntColFrmStorage, a missing session entry leaves dsFlds as it is and does not
    ''' initialise it.
    ''' </summary>
    Private Sub GetDsfldsFrmSession()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Not Session.Item(strScrId + "Dsflds") Is Nothing Then
                dsFlds = Session.Item(strScrId + "Dsflds")
            End If
        Catch expExp As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Uses the session's browser language when one is set, and otherwise the branch default
    ''' language. The status bar shows the business date from the session next to the server's
    ''' current date.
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
            ' StrScrType comes from the SCRTYP query parameter. ProcMainPgOpenAction passes it on
            ' when it redirects.
            StrScrType = Request.QueryString("SCRTYP")
        Catch expError As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Copies the menu id, screen id and menu path out of the pipe-delimited hidden value into
    ''' their own fields and labels, and fills the bank, company, product and user header texts from
    ''' the session.
    ''' </summary>
    Private Sub ProcAsgnEntValues()
        Try
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            LBLCmpName.Text = Session("evCmpName")
            tdPrdDesc.InnerText = Session("evPrdDesc")
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"
        Catch expError As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Saves the record as a draft. Any result other than "-1" shows the message for the current
    ''' toolbar code and reports failure through the False argument. On success the code reloads
    ''' from the dataset and prepends the toolbar code with a "#" separator: ToolTxt "T" and an
    ''' existing "x" give "T#x". It then sets both clear flags so the next ProcClearAction empties
    ''' key and non-key fields, and shows the "F" message.
    ''' </summary>
    Private Sub ProcDraftAction()
        Try
            ' strFlg is untyped, so the comparison with "-1" below is made at run time.
            Dim strFlg
            strFlg = FnSaveValues()
            If strFlg <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
            End If
        Catch expError As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Loads a history record. Both clear flags are False, so the loaded values stay on screen. The
    ''' method shows the non-key fields, enables the buttons, focuses txtGetIt and loads the child
    ''' menu for the current toolbar code.
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Try
            Dim strRtrFlg
            strRtrFlg = FnGetHistoryValues()
            If strRtrFlg <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
                ViewState("DoLdCMenu") = "Y"
                ProcChildMenu(ToolTxt.Value.Trim())
            End If
        Catch expError As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Loads a draft the same way as ProcGetHistoryAction, but passes True as the first argument to
    ''' FnShowNonKeyFlds. It sets no focus and loads no child menu.
    ''' </summary>
    Private Sub ProcGetDraftAction()
        Try
            Dim strRtrFlg
            strRtrFlg = FnGetDraftValues()
            If strRtrFlg <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch expError As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Loads an unauthorised record and also disables the key and sub-key controls. The user can
    ''' act on the record through the buttons but cannot change its key.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Try
            Dim strRtrFlg
            strRtrFlg = FnGetUnauthorised()
            If strRtrFlg <> "-1" Then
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
                ViewState("DoLdCMenu") = "Y"
                ProcChildMenu(ToolTxt.Value.Trim())
            End If

        Catch expError As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same save path as ProcDraftAction but reports the "AP" message.
    ''' </summary>
    Private Sub ProcApprovalAction()
        Try
            Dim strFlg
            strFlg = FnSaveValues()
            If strFlg <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)
            End If
        Catch expError As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same save path as ProcDraftAction but reports the "R" message.
    ''' </summary>
    Private Sub ProcRejectAction()
        Try
            Dim strFlg
            strFlg = FnSaveValues()
            If strFlg <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            End If
        Catch expError As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Returns early on a failed save. Otherwise it sets DoLdCMenu before reloading and reports the
    ''' "CN" message.
    ''' </summary>
    Private Sub ProcConfirmAction()
        Try
            Dim strFlg
            strFlg = FnSaveValues()
            If strFlg <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            End If
            ViewState("DoLdCMenu") = "Y"
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("CN", True)
        Catch expError As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Runs the execute step. It does not reload from the dataset and does not touch
    ''' HdnDynTlBrChange or the clear flags.
    ''' </summary>
    Private Sub ProcExecuteAction()
        Try
            Dim strFlg
            strFlg = FnExecuteValues()
            If strFlg <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch expError As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' The report URL comes from the first row of TBLCONTROLDEF in dsFlds. dsFlds must therefore
    ''' hold that table with at least one row, or the lookup throws and the exception is rethrown.
    ''' </summary>
    Private Sub ProcPrintAction()
        Try
            Dim strFlg
            strFlg = FnPrintValues()
            If strFlg <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                Dim drRptDtl As DataRow
                drRptDtl = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(drRptDtl("URL"))
                drRptDtl = Nothing
                FnFocusToFirstCtl()
            End If
        Catch expError As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' On a successful delete it reloads and prepends the toolbar code, but leaves the clear flags
    ''' as they were.
    ''' </summary>
    Private Sub ProcDeleteAction()
        Try
            Dim strFlg
            strFlg = FnDeleteValues()
            If strFlg <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            End If
        Catch expError As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Resets the screen to an empty state: status bar texts, record status columns, task name,
    ''' ViewState flags and this screen's "PrntTlBarAXN" session entry. Parent form fields are
    ''' cleared only when the page is not a child page. Both clear flags end up True.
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
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + "PrntTlBarAXN") = Nothing
            ViewState("OMTaskGroup") = Nothing
            FnChangeColValues("evTaskName", "", False)
            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            FnShowNonKeyFlds(False, True)
            FnGridEnable()
        Catch expError As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Acts on the clear flags set by the earlier action in this request. Focus moves to the first
    ''' control only when no "focus" startup script has been registered yet, so an earlier focus
    ''' request is kept.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If Not IsChildPage Then FnClearParentFrmKeyCtls()
                If Not IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstKCtl()
                End If
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If Not IsChildPage Then FnClearParentFrmCtls()
                If Not IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstCtl()
                End If
            End If
            FnClearDataset()
            FnGridEnable()
        Catch expError As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Loads a record for editing. If FnRtnColValue reports "Y" for evRecModifiedStatus, "D|Y:"
    ''' goes after the separator: ToolTxt "T" and an existing "x" give "T#D|Y:x" instead of "T#x".
    ''' </summary>
    Private Sub ProcEditAction()
        Try
            Dim strFlg
            strFlg = FnRetValues()
            If strFlg <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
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

            ' When HDNDisableAll is "Y", all entry and sub-entry controls are disabled except
            ' CHKAcctLevelAdd.
            If HDNDisableAll.Value = "Y" Then
                FnEnableCtls(False)
                FnEnableSubCtls(False)
                CHKAcctLevelAdd.Enabled = True
            End If
            ViewState("DoLdCMenu") = "Y"
            ProcChildMenu(ToolTxt.Value.Trim())
        Catch expError As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Clears the non-key fields before reloading, and sets the flags to keep the key fields and
    ''' clear the non-key fields on the next clear.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            Dim strFlg
            strFlg = FnRetValues()
            If strFlg <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            End If
            If Not IsChildPage Then FnClearParentFrmCtls()
            FnClearCtls()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = True
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
            ViewState("DoLdCMenu") = "Y"
            ProcChildMenu(ToolTxt.Value.Trim())
        Catch expError As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' The four query values are read from the hidden field before FnRetValues runs. The entity
    ''' collection and field dataset are stored in the session under this screen id before the
    ''' redirect, so a page using the same keys can restore them.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Try
            Dim strFlg
            Dim strACR, strMID, strMPT, strSCR As String
            strMID = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            strSCR = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            strMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            strACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            strFlg = FnRetValues()
            If strFlg <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            ViewState("DoLdCMenu") = "Y"
            ' Child pages carry CHILD=YES on the target URL. Passing False to Redirect lets the
            ' current request finish instead of ending at once.
            If IsChildPage Then
                Response.Redirect(StrOpenPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
            Else
                Response.Redirect(StrOpenPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
            End If
        Catch expError As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Sets ToolTxt to "V" before FnChangeToPreTBAction and before the toolbar code is prepended,
    ''' so the change string starts with "V#". The record is then shown with its entry controls
    ''' disabled and only the buttons enabled.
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
        Catch expError As Exception
            Throw
        End Try
    End Sub

End Class
