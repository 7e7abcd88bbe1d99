' Runs one toolbar action for the page, chosen by a single letter. For most letters, it first
' records an audit entry. It then either runs the matching local procedure or, when the page is in
' view mode, stores state and redirects to the entry page. The operation tag, read through
' FnRtnColValue and written through FnChangeColValues under "evOprtnTag", is the shared state that
' picks the branch and that the stored state carries forward. Every path that reaches the end of
' the Select persists state with AsgnEntColintoStorage then AsgnDsfldsintoSession. The tag's
' previous letter is kept in ViewState so Print and Execute can put it back afterwards.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Services
Imports TTDataAccess.DataPortingUtility
Imports TTDataAccess.SQLUtil

Partial Public Class UL_LON_SecValue
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Action is one of the letters matched below. A letter that matches no case skips every branch
    ''' and only saves the previous tag and stores state again. When blnFrmShowMsg is True, each
    ''' case skips its audit entry but otherwise behaves the same. No return value is ever assigned,
    ''' so the caller receives Nothing on every path, including the early exits in the cancel case.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False) As Object
        ' The Catch rethrows whatever was raised without wrapping it, so failures reach the caller
        ' unchanged. When that happens, the storage calls at the end of the method do not run.
        Try
            Dim strScrId As String, strMenuId As String, strMenuPath As String  'CLEAR  V/N MUST NOT ALLOWED IN CLEAR
            Dim strAccRight As String
            If Not blnFrmShowMsg And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If
            ' This saves the last character of the tag before any case changes it, so Print and
            ' Execute can restore it later. For example, a tag of "M" saves "M". This runs on
            ' every call, so the saved letter always reflects the tag at the start of the current
            ' action.
            ViewState.Add("PreTBAction", Right(FnRtnColValue("evOprtnTag"), 1))
            ' Positions 1 to 4 of the hidden page value are the menu id, screen id, menu path
            ' and access right. All four are passed on in the entry page query string.
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            strMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            strAccRight = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            ' Most cases share one shape: an audit entry, then a view-mode check that either hands
            ' off by redirect or changes the tag and runs a local procedure. View, Print, Clear
            ' and Cancel depart from this shape, as noted at each.
            Select Case Action
                Case "F"
                    ' The audit entry passes the session unique id, the user id, the menu id,
                    ' today's date formatted with Global_asax.DateFormat, and a label. Only the
                    ' label differs between cases; here it is "Draft".
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date(), Global_asax.DateFormat), "Draft")
                    ' From view mode the action is handed to the entry page instead of run here.
                    ' The tag is changed before the storage calls so the stored state already
                    ' carries the new action. The CALLED session key, prefixed by screen id,
                    ' tells the entry page which action to run.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' Session.Add replaces any value already under this key, so the entry page
                        ' sees only the most recent handed-off action for this screen.
                        Session.Add(strScrId & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            ' Passing False does not end the response, so execution goes on
                            ' through Exit Select and stores the state again at the end. Example:
                            ' menu 12, screen S1, menu path 3, right R gives
                            ' ?ACR=R&MID=12&SCR=S1&MPT=3&CHILD=YES. The CHILD part is added only
                            ' for child pages.
                            Response.Redirect(StrAddPageName & "?ACR=" + strAccRight & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            ' This is the non-child form of the same URL, without the CHILD part.
                            Response.Redirect(StrAddPageName & "?ACR=" + strAccRight & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                        End If
                    Else
                        ' Only the Draft and Confirm cases pass True as the third argument when
                        ' changing the tag in the local branch.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If
                    Exit Select
                Case "V"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date(), Global_asax.DateFormat), "View")
                    ' View has no view-mode check and no redirect. It always sets the tag to "V"
                    ' and runs the open procedure in place, even when the page is already in view
                    ' mode.
                    FnChangeColValues("evOprtnTag", Action)
                    ProcMainPgOpenAction()
                    Exit Select
                Case "D"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date(), Global_asax.DateFormat), "Delete")
                    ' Delete follows the same hand-off pattern as Draft. The CALLED value becomes
                    ' "D".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" + strAccRight & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" + strAccRight & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                        End If
                    Else
                        ' In the local branch, the tag is changed before ProcDeleteAction runs, so
                        ' that procedure sees "D" as the current operation.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcDeleteAction()
                    End If
                    Exit Select
                Case "N"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date(), Global_asax.DateFormat), "Add")
                    ' Add hands off from view mode with CALLED set to "N". Otherwise it runs
                    ' ProcAddAction locally under the tag "N".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" + strAccRight & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" + strAccRight & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()
                    End If
                    Exit Select
                Case "M"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date(), Global_asax.DateFormat), "Modify")
                    ' Modify uses the same pattern with the letter "M". The local branch runs
                    ' ProcEditAction.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" + strAccRight & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" + strAccRight & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcEditAction()
                    End If
                    Exit Select
                Case "Z"
                    ' Cancel is logged as "Cancel" and differs from the other cases in which pages
                    ' redirect and where the method ends.
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date(), Global_asax.DateFormat), "Cancel")
                    ' In view mode, the tag and stored state are updated for every page. Only a
                    ' page that is not a child redirects and then returns at once, skipping the
                    ' storage at the end of the method.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = False Then 'for dialog mode cancel button
                            Response.Redirect(StrAddPageName & "?ACR=" + strAccRight & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                            Return Nothing
                        End If
                    End If
                    ' For a child page, whether or not it was in view mode, ProcBtnUp runs and the
                    ' session flag is set. Exit Function then skips the tag change,
                    ' ProcCancelAction and the final storage. A child page that was in view mode
                    ' therefore keeps the tag "Z" set just above.
                    If Me.IsChildPage Then
                        ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    End If
                    ' This point is reached only on a page that is not a child and was not in view
                    ' mode.
                    FnChangeColValues("evOprtnTag", Action)
                    ProcCancelAction()
                    Exit Select
                Case "C"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date(), Global_asax.DateFormat), "Confirm")
                    ' Confirm hands off from view mode like the other cases. In the local branch,
                    ' it passes True when changing the tag, as Draft does.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" + strAccRight & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" + strAccRight & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If
                    Exit Select
                Case "A"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date(), Global_asax.DateFormat), "Approval")
                    ' Approval follows the common pattern with the letter "A" and runs
                    ' ProcApprovalAction locally.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" + strAccRight & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" + strAccRight & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()
                    End If
                    Exit Select
                Case "R"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date(), Global_asax.DateFormat), "Reject")
                    ' Reject follows the common pattern with the letter "R" and runs
                    ' ProcRejectAction locally.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" + strAccRight & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" + strAccRight & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()
                    End If
                    Exit Select
                Case "L"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date(), Global_asax.DateFormat), "Clear")
                    ' Clear hands off from view mode like the others.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" + strAccRight & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" + strAccRight & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                        End If
                    Else
                        ' The local branch does not change the tag. ProcClearAction therefore runs
                        ' under the previous operation, and that letter is what gets stored at the
                        ' end.
                        ProcClearAction()
                    End If
                    Exit Select
                Case "P"
                    ' Print has no view-mode check, so it always runs in place, whatever the
                    ' current tag is.
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date(), Global_asax.DateFormat), "Print")
                    ' The tag is "P" only while ProcPrintAction runs. For example, a tag of "V"
                    ' becomes "P" for the print and then returns to "V", so printing does not
                    ' change the page's mode.
                    FnChangeColValues("evOprtnTag", Action)
                    ProcPrintAction()
                    ' The restore reads the letter saved at the start of this call, so it is
                    ' always present here.
                    FnChangeColValues("evOprtnTag", CStr(ViewState("PreTBAction")))
                    Exit Select
                Case "H"
                    ' History hands off from view mode with CALLED set to "H". Otherwise it runs
                    ' ProcGetHistoryAction under the tag "H".
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date(), Global_asax.DateFormat), "History")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" + strAccRight & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" + strAccRight & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()
                    End If
                    Exit Select
                Case "G"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date(), Global_asax.DateFormat), "GetDraft")
                    ' GetDraft hands off from view mode with CALLED set to "G". Otherwise it runs
                    ' ProcGetDraftAction under the tag "G".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" + strAccRight & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" + strAccRight & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetDraftAction()
                    End If
                    Exit Select
                Case "U"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date(), Global_asax.DateFormat), "GetUnauthorised")
                    ' GetUnauthorised hands off from view mode with CALLED set to "U". Otherwise
                    ' it runs ProcGetUnauthorised under the tag "U".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" + strAccRight & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" + strAccRight & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetUnauthorised()
                    End If
                    Exit Select
                Case "E"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date(), Global_asax.DateFormat), "Execute")
                    ' Execute hands off from view mode like the others. In that case, the tag
                    ' stays "E" so the entry page receives it.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" + strAccRight & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" + strAccRight & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        ' Only in the local branch is the tag restored after ProcExecuteAction
                        ' runs, in the same way as after Print. For example, a tag of "M" returns
                        ' to "M" once execution finishes.
                        FnChangeColValues("evOprtnTag", CStr(ViewState("PreTBAction")))
                    End If
                    Exit Select
            End Select
            ' Every case that leaves the Select normally reaches this point, including the
            ' redirect branches and unmatched letters. Those branches therefore store state a
            ' second time after their redirect. This always stores the entity columns before the
            ' dataset fields.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch
            ' The rethrow keeps the original exception and stack trace for the caller.
            Throw
        End Try
    End Function
End Class
