' Handles the toolbar actions of a risk assessment screen and keeps per-screen state in the
' session between requests. Most action handlers call a data routine and treat the string "-1" as
' success. On failure they show a message for the current ToolTxt action. On success they reload
' controls from the dataset, put the action code in front of HDNDynTlBrChange, and set the
' ViewState flags ClrKeyFlds and ClrNonKeyFlds, which ProcClearAction reads later. Session entries
' are keyed by the screen id parsed from HdnPageQryStrVal, so the store routines must run before a
' redirect for the matching read routines to find anything. Client-side behaviour is sent as
' startup scripts under fixed keys, and ProcClearAction checks the "focus" key.
Imports System.Xml
Partial Public Class UL_RiskAssessment
    Inherits System.Web.UI.Page

    Private Sub ProcBtnClose()
        Try

            Dim dsXfr As DataSet
            Dim StrSrc As String
            Dim StrScript As String
            dsXfr = New DataSet()
            Dim RetVal_CloseMenu As String
            Dim RetVal As String
            ' The first argument joins the screen id, the user id and the current time of day, and
            ' the menu id, user id and job role are passed alongside it.
            dsXfr = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, cSCRID) _
                                              + Session("evUsrId") _
                                              + Now.TimeOfDay.ToString(), _
                                              FnRetPageHdnVal(HdnPageQryStrVal.Value, cMENUID), _
                                              Session("evUsrId"), Session("evJobRole"))

            If dsXfr.Tables.Count > 0 Then
                ' Only the first returned row is read to build the target link.
                With dsXfr.Tables(0).Rows(0)
                    ' The page's own query value is saved here and restored after the block.
                    ' HdnPageQryStrVal is overwritten in between so that FnRetPageHdnVal reads the
                    ' target menu's id, screen, path and access rights.
                    RetVal_CloseMenu = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = FnChkDBNull(.Item("MId").Trim, cString) + cFldDelim
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("ScrId").Trim, cString) + cFldDelim
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("MenuPath").Trim, cString) + cFldDelim
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("AccessRights").Trim, cString)
                    StrSrc = FnChkDBNull(.Item("link").Trim, cString)
                    ' Menu type "M" uses the link as it is. Every other type gets ACR, MID, SCR
                    ' and MPT appended from the temporarily rebuilt hidden value.
                    Select Case CStr(FnChkDBNull(.Item("MnuType").Trim, cString))
                        Case "M"
                            RetVal = StrSrc
                        Case Else
                            RetVal = StrSrc + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, cACR) + _
                                     "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, cMENUID) + _
                                     "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, cSCRID) + _
                                     "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, cMENUPATH)
                    End Select

                    HdnPageQryStrVal.Value = RetVal_CloseMenu
                End With
                ' The URL is JavaScript-string-encoded so that quotes in it cannot end the literal
                ' passed to FnLinkUp.
                StrScript = "<SCRIPT language='javascript'>FnLinkUp('" & System.Web.HttpUtility.JavaScriptStringEncode(RetVal) & "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", StrScript)
            End If

        Catch ex As Exception
            ' A bare Throw rethrows and keeps the original stack trace; every handler here follows
            ' the same pattern.
            Throw
        End Try
    End Sub

    Private Sub AsgnEntColintoStorage()
        Try
            Dim strScrId As String
            ' The key is the screen id plus "EntColl", so each screen in the same session keeps
            ' its own entity collection.
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, cSCRID)
            ' Both branches leave the session holding the current ColnEntVar; Add is used only
            ' when the key is absent.
            If Session(strScrId & "EntColl") Is Nothing Then
                Session.Add(strScrId & "EntColl", ColnEntVar)
            Else
                Session(strScrId & "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub GetEntColFrmStorage()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, cSCRID)
            If Session(strScrId & "EntColl") IsNot Nothing Then
                ColnEntVar = Session(strScrId & "EntColl")
            Else
                ' With nothing stored for this screen, the entity collection is built fresh
                ' instead.
                procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub AsgnDsfldsintoSession()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, cSCRID)
            ' The key is the screen id plus "Dsflds", mirroring the entity collection key.
            If Session(strScrId & "Dsflds") Is Nothing Then
                Session.Add(strScrId & "Dsflds", dsFlds)
            Else
                Session(strScrId & "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub GetDsfldsFrmSession()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, cSCRID)
            ' If nothing is stored, dsFlds keeps whatever value it already had.
            If Session(strScrId & "Dsflds") IsNot Nothing Then
                dsFlds = Session(strScrId & "Dsflds")
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcRefreshSessions()
        Try
            ' The browser language from the session is preferred, and the branch default language
            ' is the fallback.
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If
            tdBusDt.InnerText = Session("evBusnsDt")
            ' Shows the server's current date, next to the business date taken from the session.
            sbDatePnl.InnerText = Now.Date
            FnRecModifyStatus(False)
            ' StrScrType is later used as the control-name prefix length in ProcAsgnCaptn and is
            ' passed on in open-page redirects.
            StrScrType = Request.QueryString("SCRTYP")
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcAsgnEntValues()
        Try
            ' Copies the menu and screen ids out of the delimited hidden query value into their
            ' own hidden fields for the client.
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, cMENUID)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, cSCRID)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, cMENUPATH)
            tdBankName.InnerText = Session("evBnkName") & cHypDelim & Session("evBrName")
            LBLCmpName.Text = Session("evCmpName")
            tdPrdDesc.InnerText = Session("evPrdDesc")
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcDraftAction()
        Try
            Dim RetVal As Object
            RetVal = FnSaveValues()
            ' RetVal is an Object compared with the string "-1". Any other result is treated as a
            ' failure, and the message page is shown for the current toolbar action.
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ' The action code goes in front of the existing toolbar change list, separated by
                ' cTBrButDelim.
                HDNDynTlBrChange.Value = ToolTxt.Value & cTBrButDelim & HDNDynTlBrChange.Value
                ' Setting both flags makes the next ProcClearAction clear key and non-key controls
                ' after the draft is saved.
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                ' "F" is the message code passed for a saved draft; HdnErrMsgTxt is set to "-1"
                ' just before it.
                FnShowMsgPage("F", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcGetHistoryAction()
        Try
            Dim RetVal As Object
            RetVal = FnGetHistoryValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & cTBrButDelim & HDNDynTlBrChange.Value

                ' Both clear flags are false so the retrieved history record stays on screen.
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
                ' This registers the "focus" script, so a later ProcClearAction in the same
                ' request will not move focus again.
                SetFocus("txtGetIt")
            End If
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
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & cTBrButDelim & HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                ' Unlike history and unauthorised retrieval, the first argument here is True.
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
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
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & cTBrButDelim & HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                ' Besides keeping the record, this also disables key and sub-key controls, leaving
                ' only the buttons enabled.
                FnShowNonKeyFlds(False, False)
                FnEnableKeyCtls(False)
                FnEnableSubKeyCtls(False)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcApprovalAction()
        Try
            Dim RetVal As Object
            ' Approval reuses FnSaveValues and differs from the draft flow only in the message
            ' code "AP".
            RetVal = FnSaveValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else

                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & cTBrButDelim & HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcRejectAction()
        Try
            Dim RetVal As Object
            ' Rejection follows the same save-and-clear flow, reported with message code "R".
            RetVal = FnSaveValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else

                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & cTBrButDelim & HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcConfirmAction()
        Try
            Dim RetVal As Object
            ' Confirmation follows the same save-and-clear flow, reported with message code "CN".
            RetVal = FnSaveValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else

                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & cTBrButDelim & HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcExecuteAction()
        Try
            Dim RetVal As Object
            ' Execution only reports the outcome. It does not reload controls, change the toolbar
            ' list or set the clear flags.
            RetVal = FnExecuteValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else

                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcPrintAction()
        Try
            Dim RetVal As Object
            RetVal = FnPrintValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                Dim drFlds As DataRow
                ' The report URL comes from the first row of TBLCONTROLDEF in dsFlds.
                drFlds = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(drFlds.Item("URL"))
                drFlds = Nothing
                FnFocusToFirstCtl()
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcDeleteAction()
        Try
            Dim RetVal As Object
            RetVal = FnDeleteValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                ' Both clear flags are set, so the deleted record's key and non-key fields are
                ' cleared.
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & cTBrButDelim & HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcCancelAction()
        Try
            ' Parent-frame controls are cleared only when this page is not running as a child
            ' page.
            If IsChildPage = False Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""

            ' The status values in the entity collection are blanked as well, so they agree with
            ' the emptied status bar.
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)

            Xml2.Visible = False

            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' Drops this screen's stored parent toolbar action from the session.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, cSCRID) & "PrntTlBarAXN") = Nothing
            ViewState("OMTaskGroup") = Nothing
            FnChangeColValues("evTaskName", "", False)
            ' Controls, the dataset and the key controls are cleared before FnShowNonKeyFlds runs.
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
            ' The flags come from the earlier action handlers and persist in ViewState across
            ' postbacks. Draft, delete and cancel set both to True, while retrieval actions set
            ' both to False.
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If IsChildPage = False Then
                    FnClearParentFrmKeyCtls()
                End If

                ' Focus moves to the first key control only when no "focus" script has been
                ' registered in this request, for example by SetFocus.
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
            ' The dataset is cleared whatever the flags say.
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
            Else

                FnRetriveFromDs()
                ' When the record has pending modifications ("Y"), an extra segment made of
                ' cTBrFlagD, cFldDelim, cTBrFlagY and cRowDelim is inserted after the action code.
                If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                    HDNDynTlBrChange.Value = ToolTxt.Value & cTBrButDelim & cTBrFlagD & cFldDelim & cTBrFlagY & cRowDelim & HDNDynTlBrChange.Value
                Else
                    HDNDynTlBrChange.Value = ToolTxt.Value & cTBrButDelim & HDNDynTlBrChange.Value
                End If
                ' Edit keeps both key and non-key values on screen.
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
                'Hidden field passed to disable all controls explicitly in certain situations
                If HDNDisableAll.Value = "Y" Then
                    FnEnableCtls(False)
                    FnEnableSubCtls(False)
                End If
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
            Else
                ' Non-key controls are emptied before the reload, and afterwards only
                ' ClrNonKeyFlds is True, so a later clear keeps the keys entered for the new
                ' record.
                If IsChildPage = False Then
                    FnClearParentFrmCtls()
                End If

                FnClearCtls()
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & cTBrButDelim & HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = True
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcMainPgOpenAction()
        Try
            Dim StrMenuID As String
            Dim StrScrId As String
            Dim StrMenuPath As String
            Dim StrACR As String
            Dim RetVal As Object

            ' The menu id, screen, path and access rights are captured up front to build the
            ' redirect query string.
            StrMenuID = FnRetPageHdnVal(HdnPageQryStrVal.Value, cMENUID)
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, cSCRID)
            StrMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, cMENUPATH)
            StrACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, cACR)
            RetVal = FnRetValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ' DoLdCMenu records whether the open succeeded, as "N" on failure and "Y" on
                ' success.
                ViewState("DoLdCMenu") = "N"
            Else
                ' The entity collection and dataset are stored under this screen id, where
                ' GetEntColFrmStorage and GetDsfldsFrmSession can read them back.
                AsgnEntColintoStorage()
                AsgnDsfldsintoSession()
                ViewState("DoLdCMenu") = "Y"
                If IsChildPage = True Then
                    ' Redirect is called with False, so the response is not ended and the current
                    ' request continues. Each value is URL-encoded, and child pages also get
                    ' CHILD=YES.
                    Response.Redirect(StrOpenPageName + "?ACR=" & Server.UrlEncode(StrACR) + "&MID=" & Server.UrlEncode(StrMenuID) _
                                      + "&SCR=" & Server.UrlEncode(StrScrId) + "&MPT=" & Server.UrlEncode(StrMenuPath) + "&SCRTYP=" + Server.UrlEncode(StrScrType) + "&CHILD=YES", False)
                Else
                    Response.Redirect(StrOpenPageName + "?ACR=" & Server.UrlEncode(StrACR) + "&MID=" & Server.UrlEncode(StrMenuID) _
                                      + "&SCR=" & Server.UrlEncode(StrScrId) + "&MPT=" & Server.UrlEncode(StrMenuPath) + "&SCRTYP=" + Server.UrlEncode(StrScrType), False)
                End If
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcViewPgOpenAction()
        Try
            ' ToolTxt is forced to "V", so the toolbar list gets "V" in front and the screen opens
            ' read-only with its controls disabled.
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            HDNDynTlBrChange.Value = ToolTxt.Value & cTBrButDelim & HDNDynTlBrChange.Value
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

    Private Sub FnChangeToPreTBAction()
        Try
            Dim strTaskGroup As String
            Dim strTBScrType As String
            ' The toolbar screen type comes from ViewState when set. Otherwise it is "Y" if the
            ' page has a child page and "N" if not.
            If ViewState("ScrType") <> Nothing Then
                strTBScrType = ViewState("ScrType")
            ElseIf blnHasChildPage = True Then
                strTBScrType = "Y"
            Else
                strTBScrType = "N"
            End If
            HdnScrType.Value = Trim(strTBScrType)
            ' The same type is passed to both objTB.Build and objTB.fnChangeTBBtn,
            ' JavaScript-encoded, and is also kept in HdnScrType.
            strTaskGroup = "<SCRIPT language='javascript'>objTB.Build('" & System.Web.HttpUtility.JavaScriptStringEncode(Trim(strTBScrType)) & "');objTB.fnChangeTBBtn('" & System.Web.HttpUtility.JavaScriptStringEncode(Trim(strTBScrType)) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", strTaskGroup)

        Catch
            Throw
        End Try
    End Sub

    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim strTaskGroup As String
            ' The script focuses the element only when it is not disabled, and it is registered
            ' under "focus", the key ProcClearAction checks.
            strTaskGroup = "<SCRIPT language='javascript'>" & _
                            "if (document.getElementById('" & ctrl & "').disabled == false)" & _
                            "{document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", strTaskGroup)
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            strTaskGroup = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            ' The two keys let a page-built task script and a default one both be registered in
            ' the same response.
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", strTaskGroup)
            Else
                RegisterStartupScript("DefaultOMTask", strTaskGroup)
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim intCtr, intRowCnt As Integer
            ' The loop bound is Count minus 1, so an empty TBLOMTASK gives zero passes. Rows are
            ' blanked in place, not removed.
            intRowCnt = dsFlds.Tables("TBLOMTASK").Rows.Count - 1
            For intCtr = 0 To intRowCnt
                Dim DRow As DataRow
                DRow = dsFlds.Tables("TBLOMTASK").Rows(intCtr)
                With DRow   ''Function to initialize TBLOMTASK datatable fields
                    .Item("CTLID") = cEmptyString
                    .Item("ENABLE") = cEmptyString
                    .Item("VISIBLE") = cEmptyString
                    .Item("READONLY") = cEmptyString
                    .Item("ROWHIDE") = cEmptyString
                    .Item("CLEARCTL") = cEmptyString
                    .Item("FOCUSTOCTRL") = cEmptyString
                End With
                DRow = Nothing
            Next

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Try
            Dim intDRowCtr As Integer
            Dim intDViewCtr As Integer
            Dim intColId As Integer
            Dim xmlNode As XmlNode
            Dim xmlNodeList As XmlNodeList
            Dim XPath As String
            Dim ErrorDs As DataSet

            ' Each DataView row carries a control Name and a caption Value.
            intColId = DView.Count - 1
            For intDViewCtr = 0 To intColId
                ' Mid is 1-based, so starting at StrScrType.Length + 2 drops the screen-type
                ' prefix plus one separator character. For example, with StrScrType "AB" and Name
                ' "AB_txtName", Mid(Name, 4) gives "txtName".
                XPath = "DETAIL/Table[PageCtlName='" & Mid(DView.Item(intDViewCtr).Item("Name"), (StrScrType.Length) + 2) _
                & "']/PageCtlName"
                ' The XPath matches a Table under DETAIL whose PageCtlName equals the stripped
                ' name, then selects that PageCtlName node. Names without a match are skipped.
                xmlNode = xmlDoc.SelectSingleNode(XPath)
                If Not IsNothing(xmlNode) Then
                    ' The caption is a sibling of PageCtlName, so the search starts from the
                    ' parent Table node, and only the first PageCtlCaption is overwritten.
                    xmlNodeList = xmlNode.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNodeList.Count > 0 Then
                        xmlNodeList.Item(0).InnerText = DView.Item(intDViewCtr).Item("Value")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub

End Class
