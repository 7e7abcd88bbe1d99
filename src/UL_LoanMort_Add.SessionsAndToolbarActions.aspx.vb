' Drives the page's toolbar: Up and Close navigation, per-screen state kept in Session, and record
' actions such as save, fetch, approve, edit, add and cancel. Navigation reads a menu row from
' ObjOmMgr and registers a startup script that calls FnLinkUp with the target link. Most record
' actions call a Fn…Values routine and treat any result other than "-1" as failure, showing the
' message page with the toolbar code in ToolTxt and stopping. On success they reload from the
' dataset, prepend the code to HdnDynTlBrChange and set the ViewState flags ClrKeyFlds and
' ClrNonKeyFlds, which ProcClearAction reads later. HdnPageQryStrVal supplies the menu id, screen
' id, menu path and access rights that most routines use.
#Region "Imports Directives"
Imports System
Imports System.Linq
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data
Imports DAL_LOANS
Imports OL_LOANS
Imports TTlds.OM
Imports ttDataAccess
Imports TTWebConfig
Imports TTTextBox
Imports Presentation
Imports BusinessLogic
Imports OM_ADMIN
Imports Telerik.Web.UI
Imports TTSPLCommon
Imports TTStringListBox
Imports TTStringFunctions
#End Region

Partial Class UL_LoanMort_Add
    Inherits System.Web.UI.Page

#Region "FNCTN TOOLBAR & FLD STAT BUTTONS"


    'Pre = txt/tx/chk/rdbt on change method else submit method.

    Private Sub ProcBtnUp()
        ' Builds the link to the menu level above the current screen and registers a startup
        ' script that asks the client to navigate there.
        Dim dsTp As New DataSet
        Dim StrLink As String
        Dim StrBrLink As String
        Dim StrUpScript As String
        Dim StrMnuTyp As String
        Dim StrTabToLoad As String

        Try
            ' The first argument joins the screen id, the user id and the current time-of-day
            ' text, so it differs on every call; the menu id, user and job role select the parent
            ' menu row.
            dsTp = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session("evUsrId") + (System.DateTime.Now.TimeOfDay.ToString), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session.Item("evUsrId"), Session("evJobRole"))
            ' With no table or no row nothing is registered, and the page stays where it is.
            If dsTp.Tables.Count > 0 AndAlso dsTp.Tables(0).Rows.Count > 0 Then
                Dim DRTp As DataRow
                DRTp = dsTp.Tables(0).Rows(0)
                ' The page's own hidden value is saved here and restored after the link is built.
                ' The target row's fields are written temporarily in the same pipe-separated form
                ' so that FnRetPageHdnVal can read them back out.
                StrTabToLoad = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(DRTp("MId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DRTp("ScrId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DRTp("MenuPath"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DRTp("AccessRights"), "String").Trim
                StrBrLink = FnChkDBNull(DRTp("link"), "String").Trim
                StrMnuTyp = FnChkDBNull(DRTp("MnuType"), "String").Trim
                ' Menu type "M" uses the stored link as it is. Any other type gets the target's
                ' ACR, MID, SCR and MPT appended, e.g. link "Page.aspx" becomes
                ' "Page.aspx?ACR=…&MID=…&SCR=…&MPT=…".
                If StrMnuTyp = "M" Then
                    StrLink = StrBrLink
                Else
                    StrLink = StrBrLink + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                End If
                ' Restoring the hidden value here means the rest of the request still sees the
                ' current screen's ids, not the target's.
                HdnPageQryStrVal.Value = StrTabToLoad
                DRTp = Nothing
                StrUpScript = "<SCRIPT language='javascript'>" + "FnLinkUp('" + StrLink + "')" + "</SCRIPT>"
                ' ASP.NET keeps only the first startup script registered under a given key, so a
                ' second registration of "UpMenu" in the same request is ignored.
                Page.RegisterStartupScript("UpMenu", StrUpScript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same steps as ProcBtnUp, but takes its row from FnGetTopMenuDetl and registers
    ''' the script under the key "CloseMenu"; it also calls FnLinkUp.
    ''' </summary>
    Private Sub ProcBtnClose()
        Dim dsTp As New DataSet
        Dim StrLink As String
        Dim StrBrLink As String
        Dim StrCloseScript As String
        Dim StrMnuTyp As String
        Dim StrTabToLoad As String

        Try
            dsTp = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session("evUsrId") + (System.DateTime.Now.TimeOfDay.ToString), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session.Item("evUsrId"), Session("evJobRole"))
            ' Only the table count is tested here; the first row is read directly.
            If dsTp.Tables.Count > 0 Then
                Dim DRTp As DataRow
                DRTp = dsTp.Tables(0).Rows(0)
                StrTabToLoad = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(DRTp("MId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DRTp("ScrId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DRTp("MenuPath"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DRTp("AccessRights"), "String").Trim
                StrBrLink = FnChkDBNull(DRTp("link"), "String").Trim
                StrMnuTyp = FnChkDBNull(DRTp("MnuType"), "String").Trim
                If StrMnuTyp = "M" Then
                    StrLink = StrBrLink
                Else
                    StrLink = StrBrLink + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                End If
                HdnPageQryStrVal.Value = StrTabToLoad
                DRTp = Nothing
                StrCloseScript = "<SCRIPT language='javascript'>" + "FnLinkUp('" + StrLink + "')" + "</SCRIPT>"
                Page.RegisterStartupScript("CloseMenu", StrCloseScript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "COL & DS DECL & STORAGE IN VIEWSTATE"
    ''' <summary>
    ''' Stores ColnEntVar in Session under the screen id plus "EntColl", so each screen keeps its
    ''' own entry; a later GetEntColFrmStorage with the same screen id reads it back.
    ''' </summary>
    Private Sub AsgnEntColintoStorage()
        'in FnAddNewMnuBtn in FnChangeTB, after reloading brLink page
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            ' Adds the entry when it is absent, otherwise overwrites it, so the entry always holds
            ' the latest collection.
            If Session(strScrId + "EntColl") Is Nothing Then
                Session.Add(strScrId + "EntColl", ColnEntVar)
            Else
                Session(strScrId + "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Restores ColnEntVar for the current screen id. When nothing was stored, procInitEntVar sets
    ''' it up fresh instead.
    ''' </summary>
    Private Sub GetEntColFrmStorage()
        'in fnlngjscriptmsg in fnadmjscriptmsg(if place other than cbwin),after reloading brLink page
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session(strScrId + "EntColl") IsNot Nothing Then
                ColnEntVar = Session(strScrId + "EntColl")
            Else
                procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Saves dsFlds in Session under the screen id plus "Dsflds", the counterpart of
    ''' GetDsfldsFrmSession.
    ''' </summary>
    Private Sub AsgnDsfldsintoSession()
        'In refreshsession of same page
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session(strScrId + "Dsflds") Is Nothing Then
                Session.Add(strScrId + "Dsflds", dsFlds)
            Else
                Session(strScrId + "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Restores dsFlds for the current screen. When no entry exists, dsFlds is left as it already
    ''' is, with no fallback.
    ''' </summary>
    Private Sub GetDsfldsFrmSession()
        'In page preint,refreshsession of same page
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session(strScrId + "Dsflds") IsNot Nothing Then
                dsFlds = Session(strScrId + "Dsflds")
            End If
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "TOOLBAR BUTTON RELATED PROCEDURES"
    ''' <summary>
    ''' Refreshes the values taken from Session and the query string on each request: the language,
    ''' the business date, today's server date, the modify status, and StrScrType, which the
    ''' page-open redirect passes on as SCRTYP.
    ''' </summary>
    Private Sub ProcRefreshSessions()
        Try
            ' The user's browser language wins; the branch default language is used only when it
            ' is missing.
            If Not IsNothing(Session.Item("evUsrBrwLang")) Then
                strlang = Session.Item("evUsrBrwLang")
            Else
                strlang = Session.Item("evBrDefLangId")
            End If
            tdBusDt.InnerText = Session.Item("evBusnsDt")
            sbDatePnl.InnerText = System.DateTime.Now.Date()
            FnRecModifyStatus(False)
            StrScrType = Request.QueryString("SCRTYP")
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Copies the menu and screen ids from HdnPageQryStrVal into their own hidden fields and fills
    ''' the header and status panels from Session values.
    ''' </summary>
    Private Sub ProcAsgnEntValues()
        Try
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            tdBankName.InnerText = Session.Item("evBnkName") & "-" & Session.Item("evBrName")
            LBLCmpName.Text = Session.Item("evCmpName")
            tdPrdDesc.InnerText = Session.Item("evPrdDesc")
            ' Shown as user id followed by the job role in brackets, e.g. "U1[Teller]".
            sbUsrPnl.InnerText = Session.Item("evUsrId") & "[" & Session.Item("evJobRole") & "]"
        Catch
            Throw
        End Try
    End Sub
#Region "Tbarclk for new task along with control change - in txlib"
    ''' <summary>
    ''' Save-as-draft. Both clear flags are set True so that ProcClearAction empties key and non-key
    ''' fields afterwards, and the message page is shown with code "F".
    ''' </summary>
    Private Sub ProcDraftAction()
        Dim ReValue As Object
        Try
            ReValue = FnSaveValues()
            ' ReValue is an Object compared to a string, so the comparison is late-bound; only the
            ' text "-1" counts as success.
            If ReValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If 'IsErwaySaved=true
            FnRetriveFromDs()
            ' Prepends the current toolbar code and "#" to the history already held, e.g. code "S"
            ' over "A#" gives "S#A#".
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value 'error msg page no sbait
            ViewState("ClrKeyFlds") = True : ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("F", True)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Loads history values and keeps all fields on screen (both clear flags False). It then
    ''' enables the buttons, focuses txtGetIt and loads the child menu for the current toolbar code.
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Dim ReValue As Object
        Try
            ReValue = FnGetHistoryValues() 'IsBtnClicked=true
            If ReValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False : ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(False, True)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt") : ViewState("DoLdCMenu") = "Y"
            ProcChildMenu(ToolTxt.Value.Trim)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Loads draft values and leaves them editable. Unlike the history path, it sets no focus and
    ''' loads no child menu.
    ''' </summary>
    Private Sub ProcGetDraftAction()
        Dim ReValue As Object
        Try
            ReValue = FnGetDraftValues() 'IsBtnClicked=true
            If ReValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False : ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Loads an unauthorised record for review. Key and sub-key controls are disabled so the
    ''' record's identity cannot change, while the buttons stay enabled for the next action.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Dim ReValue As Object
        Try
            ReValue = FnGetUnauthorised()
            If ReValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False : ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(False, False)
            FnEnableKeyCtls(False) : FnEnableSubKeyCtls(False)
            FnEnableBtnCtls(True) : SetFocus("txtGetIt")
            ViewState("DoLdCMenu") = "Y"
            ProcChildMenu(ToolTxt.Value.Trim)
        Catch
            Throw
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Approval follows the same steps as ProcDraftAction, except that the success message code is
    ''' "AP".
    ''' </summary>
    Private Sub ProcApprovalAction()
        Dim ReValue As Object
        Try
            ReValue = FnSaveValues() 'IsErwaySaved=true
            If ReValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If 'IsErwaySaved=true

            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value 'error msg page no sbait
            ViewState("ClrKeyFlds") = True : ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1" : FnShowMsgPage("AP", True)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Reject follows the same save-then-clear steps, with success message code "R".
    ''' </summary>
    Private Sub ProcRejectAction()
        Dim ReValue As Object
        Try
            ReValue = FnSaveValues() 'IsErwaySaved=true
            If ReValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If 'IsErwaySaved=true

            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value 'error msg page no sbait
            ViewState("ClrKeyFlds") = True : ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1" : FnShowMsgPage("R", True)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Confirm follows the same save-then-clear steps, with success message code "CN".
    ''' </summary>
    Private Sub ProcConfirmAction()
        Dim ReValue As Object
        Try
            ReValue = FnSaveValues() 'IsErwaySaved=true
            If ReValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If 'IsErwaySaved=true

            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value 'error msg page no sbait
            ViewState("ClrKeyFlds") = True : ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1" : FnShowMsgPage("CN", True)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Execute shows only the message page with code "E" on success. It does not reload from the
    ''' dataset, change HdnDynTlBrChange or set the clear flags, so the screen keeps its current
    ''' state.
    ''' </summary>
    Private Sub ProcExecuteAction()
        Dim ReValue As Object
        Try
            ReValue = FnExecuteValues() 'IsExDone=true
            If ReValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            HdnErrMsgTxt.Value = "-1" : FnShowMsgPage("E", True)
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcPrintAction()
        Dim ReValue As Object
        Try
            ReValue = FnPrintValues() 'IsDPrnted=true
            ' In a single-line If, every statement after Then belongs to the condition, so Exit
            ' Sub runs only on failure.
            If ReValue <> "-1" Then FnShowMsgPage(ToolTxt.Value.Trim, False) : Exit Sub
            ' Takes the report URL from the first row of the TBLCONTROLDEF table in dsFlds, so
            ' that table must be present with at least one row.
            Dim DRow As DataRow : DRow = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            'Regarding printer dialog error am not going to open an dialogbox thr client script instead I will open a pageload script
            ProcGenerateRpt(CStr(DRow.Item("URL")))
            DRow = Nothing
            FnFocusToFirstCtl()
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' On success, delete shows message code "D". It leaves the clear flags at whatever value they
    ''' already hold.
    ''' </summary>
    Private Sub ProcDeleteAction()
        Dim ReValue As Object
        Try
            ReValue = FnDeleteValues() 'IsErwaySaved=true
            If ReValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If 'IsErwaySaved=true

            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value 'error msg page no sbait
            HdnErrMsgTxt.Value = "-1" : FnShowMsgPage("D", True)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Resets the screen to an empty state. It blanks the status-bar texts and the matching column
    ''' values, hides Xml2, sets both clear flags and clears the stored parent toolbar action and
    ''' task group.
    ''' </summary>
    Private Sub ProcCancelAction()
        '''' has to make ViewState("ClrKeyFlds") = False : ViewState("ClrNonKeyFlds") = False for m3rdtbarclk for startup from fnchangecoldef
        '''' &controls for error msg page is a m3rdtbarclick not an across controls one
        '''' but is not required as in showonlyprccalled have made it false
        Try
            ' Both clearing calls belong to the single-line If, so the parent-form controls and
            ' key controls are cleared only when the page is not a child page.
            If IsChildPage = False Then FnClearParentFrmCtls() : FnClearParentFrmKeyCtls() ' for cancel in child pages
            ViewState("DoLdCMenu") = "N" : sbRecStatus.InnerText = "" : sbRecModifiedStatus.InnerText = "" : sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = "" : FnChangeColValues("evRecStatus", "", False) : FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False) : FnChangeColValues("evModifiedDate", "", False) : Xml2.Visible = False
            ViewState("ClrKeyFlds") = True : ViewState("ClrNonKeyFlds") = True : ViewState("FocusToCtrl") = Nothing
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + "PrntTlBarAXN") = Nothing : ViewState("OMTaskGroup") = Nothing 'for child cancel msg is returning back to page
            FnChangeColValues("evTaskName", "", False) : FnClearCtls() : FnClearDataset() : FnClearKeyCtls() : FnShowNonKeyFlds(False, True)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Applies the flags set by the earlier action. An unset ViewState entry compares as Nothing =
    ''' True, which is False, so an unset flag clears nothing.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            If ViewState("ClrKeyFlds") = True Then
                'MakeFalse 2ndry tabs ?, ARM only on prmary & store on secondary , commit clr in js while going to 2ndry tabs,clr whn ARM
                FnClearKeyCtls()
                'If context page commit COLupdate in lnpage is depen on ViewState("ClrKeyFlds") frcd keys,hence so cannotdo cmt in js
                If Not IsChildPage Then FnClearParentFrmKeyCtls()
                ' Focus moves to the first key control only if no "focus" startup script is
                ' registered yet; because key fields are handled first, a key-field focus stands
                ' when both flags are True.
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstKCtl()
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                ' FnClearCtls always runs here; only FnClearParentFrmCtls depends on IsChildPage.
                FnClearCtls() : If Not IsChildPage Then FnClearParentFrmCtls()
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstCtl()
            End If
            ' The dataset is cleared on every call, whatever the flags hold.
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Opens an existing record for editing, keeping key and non-key fields on screen and loading
    ''' the child menu.
    ''' </summary>
    Private Sub ProcEditAction()
        Dim ReValue As Object
        Try
            ReValue = FnRetValues() 'IsEryChkd=Pg2ndryCols=clrktru,col&&=at original val,nonkeyflds wouldcol2
            If ReValue <> "-1" Then
                'In Tlbr only, FnChangeColValue or db checking is reqd only in case of Tlbr clicking
                FnShowMsgPage(ToolTxt.Value.Trim, False) : Exit Sub
            End If

            FnRetriveFromDs() 'here only additionally col values are changed hence fd cl
            ' A record already flagged as modified gets the marker "D|Y:" after the "#", e.g. code
            ' "M" over "X" gives "M#D|Y:X" instead of "M#X".
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                HdnDynTlBrChange.Value = ToolTxt.Value + "#D|Y:" + HdnDynTlBrChange.Value 'error msg page no sbait
            Else
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value 'error msg page no sbait
            End If
            ViewState("ClrKeyFlds") = False : ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)

            FnEnableBtnCtls(True)

            'for not allowing editing from other task group
            If HDNDisableAll.Value = "Y" Then
                ' Locks the data controls and sub-controls when the record is read-only here, but
                ' keeps CHKAcctLevelAdd enabled so it stays usable.
                FnEnableCtls(False) : FnEnableSubCtls(False) : CHKAcctLevelAdd.Enabled = True
            End If
            ViewState("DoLdCMenu") = "Y"
            ProcChildMenu(ToolTxt.Value.Trim)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Starts a new record. Controls are cleared before FnRetriveFromDs reloads them, key fields
    ''' are kept and non-key fields are marked to clear next time.
    ''' </summary>
    Private Sub ProcAddAction()

        Dim ReValue As Object
        Try
            ReValue = FnRetValues() 'IsEryChkd=Pg2ndryCols=clrktru,col&&=at original val,nonkeyflds wouldcol2
            If ReValue <> "-1" Then
                'In Tlbr only, FnChangeColValue or db checking is reqd only in case of Tlbr clicking
                FnShowMsgPage(ToolTxt.Value.Trim, False) : Exit Sub
            End If
            If Not IsChildPage Then FnClearParentFrmCtls()
            FnClearCtls()

            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value 'error msg page no sbait
            ViewState("ClrKeyFlds") = False : ViewState("ClrNonKeyFlds") = True
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True) : ViewState("DoLdCMenu") = "Y" : ProcChildMenu(ToolTxt.Value.Trim)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Opens the screen in full-page form. It stores the entity collection and dsFlds in Session
    ''' for the reloaded page, then redirects with the current ids.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Try
            Dim StrMId, StrScrId, StrMPath, StrAcr As String : Dim ReValue As Object

            ' The four values are read before FnRetValues runs and are passed unchanged in the
            ' redirect query string.
            StrMId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) : StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            StrMPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT) : StrAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            ReValue = FnRetValues() 'Pg2ndryCols=Start counter & col added and key&&lock flds flagged,chkd whthr creator
            If ReValue <> "-1" Then
                ' On failure the child-menu flag is set to "N" so no child menu loads with the
                ' message page.
                FnShowMsgPage(ToolTxt.Value.Trim, False) : ViewState("DoLdCMenu") = "N" : Exit Sub
            End If
            AsgnEntColintoStorage() : AsgnDsfldsintoSession() 'page does not already exists and frn tb is there
            ViewState("DoLdCMenu") = "Y"
            If IsChildPage = True Then
                ' Passing False to Response.Redirect keeps the response from ending at once, so
                ' the rest of the page lifecycle still runs; child pages add CHILD=YES.
                Response.Redirect(StrOpenPageName + "?ACR=" + StrAcr + "&MID=" + StrMId + "&SCR=" + StrScrId + "&MPT=" + StrMPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
            Else
                Response.Redirect(StrOpenPageName + "?ACR=" + StrAcr + "&MID=" + StrMId + "&SCR=" + StrScrId + "&MPT=" + StrMPath + "&SCRTYP=" + StrScrType, False)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Opens the record read-only. ToolTxt is forced to "V" before FnChangeToPreTBAction so that
    ''' later steps, including the history prefix, use the view code.
    ''' </summary>
    Private Sub ProcViewPgOpenAction()
        Try
            ToolTxt.Value = "V" : FnChangeToPreTBAction()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False : ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, False)
            ' Data controls and sub-controls are disabled while the buttons stay enabled, so the
            ' user can only view the record or take another toolbar action.
            FnEnableCtls(False) : FnEnableSubCtls(False)
            FnEnableBtnCtls(True) : SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub

#End Region

End Class
