' Dispatches a one-letter toolbar action for the secured-loan view page. Each action records an
' audit entry, then is either handed off to the add/edit page or handled on this page. The current
' operation tag, read through FnRtnColValue and set through FnChangeColValues, chooses the route.
' In view mode ("V") most actions store the page's entity columns and dataset fields, note the
' requested action in session under the screen id, and redirect, carrying the menu, screen, path
' and access values from the hidden query-string field. Otherwise the matching Proc handler runs
' here, and the entity and dataset state is stored again once the Select finishes.
Imports System.Web.UI
Imports WELNONOFRW.FRW
Imports OM_LOANS
Imports DAL_LOANS
Imports System.Web.HttpContext
Imports WELNONOFRW
Partial Public Class UL_SecuredLoan_View
    Inherits System.Web.UI.Page

#Region "Toolbar Actions"
    ''' <summary>
    ''' Action is one of the letters matched below; a letter with no case does nothing except the
    ''' final store after the Select. When blnFrmShowMsg is True, every branch skips its screen
    ''' audit call, so calling again with True does not log the action twice. No value is ever
    ''' assigned to the result, so callers receive Nothing.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            If blnFrmShowMsg = False And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If
            ' Saves the last character of the operation tag as it was before this action, so Print
            ' and Execute can put it back afterwards. For a tag of "M", the stored value is "M",
            ' and a later Print returns the page to "M" instead of leaving it at "P".
            Me.ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)
            Dim strMenuId, strScreenId, strMenuPath, strAcr As String
            ' These four values come from the hidden field that holds the page's query string.
            ' Their only use is to rebuild the same parameters for the redirect to StrAddPageName.
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            strScreenId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            strMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            strAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)

            ' Each branch has the same shape: an audit with a label for the action, then either
            ' the view-mode hand-off or an in-place handler.
            Select Case Action
                Case "F"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If
                    ' In view mode the action is not run here. The action letter is stored in
                    ' session under the screen id plus "CALLED"; for example, screen "S5" with
                    ' Draft gives Session("S5CALLED") = "F". The tag is then switched, page state
                    ' is stored, and the browser is sent on.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenId & "CALLED", Action)
                        FnChangeColValues("evOprtnTag", Action)
                        ' The entity columns and dataset fields are stored before redirecting so
                        ' that the values held on this page are available to the page being
                        ' opened.
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        ' Child pages get an extra CHILD=YES parameter. With ACR "1", MID "10",
                        ' SCR "S5", MPT "P" and screen type "T", the query becomes
                        ' ?ACR=1&MID=10&SCR=S5&MPT=P&SCRTYP=T&CHILD=YES. Passing False to Redirect
                        ' does not end the response, so execution continues to the stores after
                        ' the Select.
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScreenId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScreenId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        ' Draft and Confirm are the only actions that pass True as the third
                        ' argument when changing the tag. ProcDraftAction runs with the tag
                        ' already set to "F".
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If

                ' View never redirects. It always sets the tag to "V" and reopens the main page
                ' through ProcMainPgOpenAction, whatever mode the page was in.
                Case "V"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ProcMainPgOpenAction()

                Case "D"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If
                    ' Delete uses the same view-mode hand-off as Draft. Outside view mode the tag
                    ' changes first, so ProcDeleteAction runs with "D" already set.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenId & "CALLED", Action)
                        FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScreenId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScreenId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcDeleteAction()
                    End If

                Case "N"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If
                    ' Add follows the same hand-off. Outside view mode, ProcAddAction sees tag
                    ' "N".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenId & "CALLED", Action)
                        FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScreenId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScreenId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()
                    End If

                Case "M"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    ' Modify follows the same pattern. Outside view mode, ProcEditAction runs with
                    ' tag "M".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenId & "CALLED", Action)
                        FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScreenId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScreenId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcEditAction()
                    End If

                ' Cancel is the only action with three exits: redirect, child-page button
                ' handling, or ProcCancelAction.
                Case "Z"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If
                    ' On a top-level page in view mode, state is stored and the redirect is
                    ' followed by Exit Function. This skips the stores after the Select, which
                    ' were just done anyway.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenId & "CALLED", Action)
                        FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = False Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScreenId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType, False)
                            Exit Function
                        End If
                    End If
                    ' On a child page, whether or not it was in view mode, Cancel calls ProcBtnUp
                    ' and records "BtnUp" in session as the button that fired. It then leaves
                    ' without calling ProcCancelAction or the final stores. A child page that was
                    ' in view mode has already written its CALLED entry and changed its tag by
                    ' this point.
                    If IsChildPage Then
                        ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        ' Only a top-level page outside view mode reaches ProcCancelAction, with
                        ' the tag set to "Z".
                        FnChangeColValues("evOprtnTag", Action)
                    End If
                    ProcCancelAction()

                Case "C"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If
                    ' Confirm uses the view-mode hand-off like the others.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenId & "CALLED", Action)
                        FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScreenId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScreenId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        ' Like Draft, Confirm passes True when changing the tag before
                        ' ProcConfirmAction.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If

                Case "A"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If
                    ' Approval outside view mode runs ProcApprovalAction with tag "A".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenId & "CALLED", Action)
                        FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScreenId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScreenId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()
                    End If

                Case "R"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If
                    ' Reject outside view mode runs ProcRejectAction with tag "R".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenId & "CALLED", Action)
                        FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScreenId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScreenId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()
                    End If

                Case "L"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If
                    ' Clear redirects from view mode like the others.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenId & "CALLED", Action)
                        FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScreenId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScreenId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        ' Outside view mode, Clear leaves the operation tag unchanged, so
                        ' ProcClearAction runs under whatever mode the page was already in.
                        ProcClearAction()
                    End If

                ' Print has no view-mode hand-off and always runs on this page.
                Case "P"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ProcPrintAction()
                    ' Restores the tag saved in PreTBAction, so printing is a temporary mode and
                    ' does not change which action the page is in.
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"))


                Case "H"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    ' History follows the view-mode pattern. Outside view mode,
                    ' ProcGetHistoryAction runs with tag "H".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenId & "CALLED", Action)
                        FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScreenId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScreenId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()
                    End If

                Case "G"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    ' Get Draft follows the same pattern. Outside view mode, ProcGetDraftAction
                    ' runs with tag "G".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenId & "CALLED", Action)
                        FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScreenId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScreenId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetDraftAction()
                    End If

                Case "U"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    ' Get Unauthorised follows the same pattern. Outside view mode,
                    ' ProcGetUnauthorised runs with tag "U".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenId & "CALLED", Action)
                        FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScreenId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScreenId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetUnauthorised()
                    End If

                Case "E"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If
                    ' Execute redirects from view mode like the others.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenId & "CALLED", Action)
                        FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScreenId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScreenId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        ' Like Print, Execute restores the previous tag afterwards, but only on
                        ' this in-place path. After a view-mode redirect, the tag stays "E".
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"))
                    End If

            End Select
            ' Runs after every branch except Cancel's two early exits. On the redirect paths it
            ' stores state a second time. After an in-place handler, it stores whatever state that
            ' handler changed.
            Call AsgnEntColintoStorage()
            Call AsgnDsfldsintoSession()
        Catch
            ' Throw with no argument re-raises the same exception with its stack trace, so the Try
            ' adds no handling and failures reach the caller unchanged.
            Throw
        End Try
    End Function
#End Region

End Class
