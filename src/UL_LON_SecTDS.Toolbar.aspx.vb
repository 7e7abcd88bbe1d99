' Dispatches a one-letter toolbar action for this page by writing an audit row and then either
' handing the action off to StrAddPageName or running a local handler. The current operation tag,
' read through FnRtnColValue("evOprtnTag"), picks the path. When it equals "V", most actions store
' their letter in Session, set the tag, save column and dataset state and redirect with the query
' values kept in HdnPageQryStrVal. Otherwise the tag is set and the matching Proc routine runs on
' this page. The tag's last character is saved in ViewState first, so Print and Execute can
' restore it once they finish.
Imports System.Web.Script.Serialization
Imports System.Web.Script.Services
Imports System.Web.Services
Imports OM_LOANS
Imports DAL_LOANS
Imports WELNONOFRW.FRW
Imports WELNONO.FRW
Imports WELNONO.OM
Imports TTDataAccess
Imports System.Web.HttpUtility
Imports ClosedXML.Excel

Partial Class UL_LON_SecTDS
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Action is a single letter matched case-sensitively by the Select below, so a letter with no
    ''' Case (or a lower-case one) runs no handler and writes no audit row, yet still updates
    ''' PreTBAction and reaches the closing storage calls. blnFrmShowMsg set to True suppresses only
    ''' the audit insert in each branch; the routing is the same either way. No return value is
    ''' assigned on any path.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try

            If Not blnFrmShowMsg And Microsoft.VisualBasic.Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If

            ' This is captured before any branch changes the tag, so it holds the state the page
            ' was in when the button was pressed. For example, a tag of "M" stores "M" here, and
            ' Print or Execute later write "M" back.
            Me.ViewState.Item("PreTBAction") = Microsoft.VisualBasic.Right(FnRtnColValue("evOprtnTag"), 1)

            ' These four values are parsed out of the hidden field rather than
            ' Request.QueryString. They are only used to rebuild the query string of the redirect,
            ' so the add page receives the same MID, SCR, MPT and ACR this page was opened with.
            Dim StrMenuId As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            Dim StrScreenId As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            Dim StrMenuPath As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            Dim StrAccessRights As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            Dim _Action As String = Action

            ' Each Case except V and P follows one pattern: an optional audit row, then a test of
            ' whether the page is in "V" state. If it is, the action is forwarded to another page.
            ' If not, the local handler runs.
            Select Case _Action
                Case "F"

                    ' The audit label is the only per-action text passed in; every call records
                    ' today's date only (Now.Date), formatted with Global_asax.DateFormat, against
                    ' the MID from the hidden field.
                    If blnFrmShowMsg = False Then
                        Call Me.objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If
                    ' This compares the whole tag value with "V", whereas PreTBAction keeps only
                    ' its last character. A multi-character tag ending in "V" would therefore be
                    ' saved as "V" but would not take this branch.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' Session.Add keys on StrScreenId, so each SCR id gets its own entry. The
                        ' target page can read which toolbar action sent it there.
                        Session.Add(StrScreenId & "CALLED", "F")
                        ' The tag is switched to the new action before the column values are
                        ' saved, so the saved storage already carries the new letter when the
                        ' redirected page reads it.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ' Column values go to storage and dataset fields go to Session in this
                        ' order before leaving. The redirect starts a new request, and these saved
                        ' copies are what remain available to the target page.
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        ' The only difference between the two redirects is the trailing
                        ' "&CHILD=YES". For example, a child page with StrAddPageName "X.aspx"
                        ' goes to X.aspx?ACR=…&MID=…&SCR=…&MPT=…&SCRTYP=…&CHILD=YES.
                        If IsChildPage = True Then
                            ' With endResponse set to False, Response.Redirect does not stop
                            ' execution. Control falls out of the Select, and the storage calls at
                            ' the end of the method run a second time in this request.
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Draft passes True as the third argument here, as Confirm does; every
                        ' other branch passes False.
                        FnChangeColValues("evOprtnTag", Action, True)
                        Call ProcDraftAction()
                    End If
                ' View never redirects. It always sets the tag to "V" and reopens the main page
                ' state, which is the state the other branches test for before forwarding.
                Case "V"
                    If blnFrmShowMsg = False Then
                        Call Me.objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action, False)
                    Call Me.ProcMainPgOpenAction()
                ' Delete follows the same forward-or-handle pattern as Draft, with "D" as the
                ' Session marker and ProcDeleteAction as the local handler.
                Case "D"

                    If blnFrmShowMsg = False Then
                        Call Me.objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' Session.Add overwrites an existing entry with the same key, so only the
                        ' most recent action letter for this screen id is kept.
                        Session.Add(StrScreenId & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call ProcDeleteAction()
                    End If
                ' Add follows the same pattern: "N" is stored for the target page, or
                ' ProcAddAction runs here when the page is not in "V" state.
                Case "N"

                    If blnFrmShowMsg = False Then
                        Call Me.objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScreenId & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call ProcAddAction()
                    End If
                ' Modify forwards with "M", or sets the tag and runs ProcEditAction locally.
                Case "M"
                    If blnFrmShowMsg = False Then
                        Call Me.objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScreenId & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call ProcEditAction()
                    End If
                ' Cancel differs from the other actions in two ways. On a non-child page in "V"
                ' state it redirects and exits at once, skipping the closing storage calls. On a
                ' child page it never reaches ProcCancelAction.
                Case "Z"

                    If blnFrmShowMsg = False Then
                        Call Me.objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If

                    ' On a child page in "V" state, this block only stores "Z" and saves state
                    ' without redirecting, and then continues into the child-page branch below.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScreenId & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = False Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                            ' Exit Function here means the final
                            ' AsgnEntColintoStorage/AsgnDsfldsintoSession pair does not run a
                            ' second time for this redirect.
                            Exit Function
                        End If
                    End If

                    ' Child pages go through ProcBtnUp instead. They record "BtnUp" in
                    ' Session("BtnTriggered") and leave before the tag is changed to "Z" or the
                    ' closing storage calls run.
                    If IsChildPage = True Then
                        Call Me.ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    End If

                    ' This is reached only on a non-child page whose tag was not "V".
                    FnChangeColValues("evOprtnTag", Action, False)
                    Call Me.ProcCancelAction()
                ' Confirm forwards with "C" in "V" state. Otherwise it sets the tag with True as
                ' the third argument and runs ProcConfirmAction.
                Case "C"

                    If blnFrmShowMsg = False Then
                        Call Me.objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScreenId & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        Call ProcConfirmAction()
                    End If
                ' Approval forwards with "A", or sets the tag and runs ProcApprovalAction locally.
                Case "A"

                    If blnFrmShowMsg = False Then
                        Call Me.objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScreenId & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call ProcApprovalAction()
                    End If
                ' Reject forwards with "R", or sets the tag and runs ProcRejectAction locally.
                Case "R"

                    If blnFrmShowMsg = False Then
                        Call Me.objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScreenId & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call ProcRejectAction()
                    End If
                ' Clear forwards with "L" in "V" state like the others.
                Case "L"

                    If blnFrmShowMsg = False Then
                        Call Me.objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScreenId & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Unlike every other local handler, Clear does not set the tag first, so
                        ' ProcClearAction runs with the tag still holding its earlier value.
                        Call ProcClearAction()
                    End If
                ' Print never redirects and does not look at the current tag. It sets "P" only for
                ' the length of ProcPrintAction.
                Case "P"

                    If blnFrmShowMsg = False Then
                        Call Me.objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If

                    FnChangeColValues("evOprtnTag", Action, False)
                    Call ProcPrintAction()
                    ' This restores the letter saved at the start of the method, so printing
                    ' leaves the page in the state it was in. For example, "M" becomes "P" while
                    ' printing and then "M" again.
                    FnChangeColValues("evOprtnTag", Me.ViewState.Item("PreTBAction"), False)
                ' History forwards with "H", or sets the tag and runs ProcGetHistoryAction
                ' locally.
                Case "H"

                    If blnFrmShowMsg = False Then
                        Call Me.objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScreenId & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call ProcGetHistoryAction()
                    End If
                ' GetDraft forwards with "G", or sets the tag and runs ProcGetDraftAction locally.
                Case "G"

                    If blnFrmShowMsg = False Then
                        Call Me.objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScreenId & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call ProcGetDraftAction()
                    End If

                ' GetUnauthorised forwards with "U", or sets the tag and runs ProcGetUnauthorised
                ' locally.
                Case "U"

                    If blnFrmShowMsg = False Then
                        Call Me.objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScreenId & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call ProcGetUnauthorised()
                    End If
                ' Execute forwards with "E" in "V" state. Otherwise it behaves like Print, holding
                ' "E" only while ProcExecuteAction runs.
                Case "E"

                    If blnFrmShowMsg = False Then
                        Call Me.objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScreenId & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call ProcExecuteAction()
                        ' This restore sits inside the local branch only, so a forwarded Execute
                        ' leaves the tag as "E" for the target page.
                        FnChangeColValues("evOprtnTag", Me.ViewState.Item("PreTBAction"), False)
                    End If
            End Select
            ' Every path that does not exit early (all cases except the two Cancel exits) reaches
            ' this point. That includes unmatched letters, and redirects, since they do not end
            ' the response. Storage and Session are therefore re-saved from whatever tag and
            ' values the branch left behind.
            Call AsgnEntColintoStorage()
            Call AsgnDsfldsintoSession()


        Catch
            ' The bare Throw rethrows the original exception with its stack trace. Callers see
            ' failures from the audit insert, the handlers or the redirects unchanged, and the
            ' closing storage calls are skipped.
            Throw
        End Try

    End Function

End Class
