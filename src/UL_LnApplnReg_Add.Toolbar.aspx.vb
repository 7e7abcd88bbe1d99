' Turns a one-letter toolbar action into page work: unless suppressed, it writes an audit row,
' then either redirects to StrAddPageName or runs the matching Proc handler in place. The choice
' depends on the evOprtnTag column value. When that value is exactly "V", the new letter goes into
' session under the screen key, stored state is saved, and the browser is sent to StrAddPageName
' with the query string rebuilt from HdnPageQryStrVal. Otherwise evOprtnTag is switched to the
' action and the handler runs on this request. After the Select, entity columns and dataset fields
' are stored again, so changes made by a handler are kept unless a branch exits early.
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.Common
Imports WELNONOFRW.FRW

Partial Public Class UL_LnApplnReg_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Action is a single letter matched against the Case labels; a letter with no Case runs no
    ''' branch and only re-stores state at the end. Passing blnFrmShowMsg as True skips every audit
    ''' insert and leaves the rest of each branch the same.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            If blnFrmShowMsg = False And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If
            ' Captures the last character of evOprtnTag before any branch changes it, because
            ' Print and Execute write this value back after they run. For example, a tag of "V"
            ' stores "V", and a tag of "NV" would also store "V".
            Me.ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)
            ' The four query-string parts come from the hidden field HdnPageQryStrVal, not from
            ' the request URL. Every redirect below rebuilds its URL from them in the order ACR,
            ' MID, SCR, MPT, then SCRTYP from StrScrType.
            Dim StrPgMID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            Dim StrPgSCR As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            Dim StrPgMPT As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            Dim StrPgACR As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            ' Most branches share one shape, with these exceptions: V and P never redirect, Z
            ' sends child pages to ProcBtnUp, L does not change the tag outside view mode, and P
            ' and E restore the earlier tag after their handler.
            Select Case Action
                Case "F"
                    If blnFrmShowMsg = False Then
                        ' Audit label for F is "Draft". The date argument is today's date without
                        ' a time part, formatted with Global_asax.DateFormat, and MID is read from
                        ' the hidden field again rather than taken from StrPgMID.
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If
                    ' The comparison is exact, so a longer tag that only ends in "V" takes the
                    ' Else path, even though PreTBAction would hold "V" for it.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' Session.Add replaces any existing value for the key, so only the latest
                        ' action letter is kept for this SCR, and it stays in session across the
                        ' redirect. With an SCR value of "X1", the key is "X1CALLED".
                        Session.Add(StrPgSCR & "CALLED", "F")
                        ' The tag is changed before the two storage calls, so the saved state
                        ' already carries the new action letter when the redirect happens.
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            ' Passing False for endResponse lets execution continue after the
                            ' redirect is issued, so the storage calls after the Select run a
                            ' second time on this request. Child pages add CHILD=YES to the query
                            ' string.
                            Response.Redirect(StrAddPageName & "?ACR=" & StrPgACR & "&MID=" & StrPgMID & "&SCR=" & StrPgSCR & "&MPT=" & StrPgMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrPgACR & "&MID=" & StrPgMID & "&SCR=" & StrPgSCR & "&MPT=" & StrPgMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' F passes True as the third argument to FnChangeColValues, as C does;
                        ' every other branch uses the two-argument form.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ' ProcDraftAction runs on this request, with evOprtnTag already set to
                        ' "F".
                        ProcDraftAction()
                    End If
                Case "V"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    ' V has no view-mode check and never redirects. It writes "V" even when the
                    ' tag is already "V", then reopens the main page through ProcMainPgOpenAction.
                    FnChangeColValues("evOprtnTag", Action)
                    ProcMainPgOpenAction()
                Case "D"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If
                    ' Same redirect-or-run pattern as F, with the audit label "Delete" and the
                    ' letter "D" stored in session.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrPgSCR & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrPgACR & "&MID=" & StrPgMID & "&SCR=" & StrPgSCR & "&MPT=" & StrPgMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrPgACR & "&MID=" & StrPgMID & "&SCR=" & StrPgSCR & "&MPT=" & StrPgMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ' Outside view mode, the delete handler runs only after the tag has been
                        ' set to "D".
                        ProcDeleteAction()
                    End If
                Case "N"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrPgSCR & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrPgACR & "&MID=" & StrPgMID & "&SCR=" & StrPgSCR & "&MPT=" & StrPgMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrPgACR & "&MID=" & StrPgMID & "&SCR=" & StrPgSCR & "&MPT=" & StrPgMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ' ProcAddAction runs on this request once the tag reads "N".
                        ProcAddAction()
                    End If
                Case "M"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrPgSCR & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrPgACR & "&MID=" & StrPgMID & "&SCR=" & StrPgSCR & "&MPT=" & StrPgMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrPgACR & "&MID=" & StrPgMID & "&SCR=" & StrPgSCR & "&MPT=" & StrPgMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ' ProcEditAction runs with the tag set to "M".
                        ProcEditAction()
                    End If
                Case "Z"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If
                    ' In view mode on a non-child page, the redirect is followed by Exit Function,
                    ' so the final storage calls are skipped. The storage calls just before the
                    ' redirect have already saved state.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrPgSCR & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' In view mode a child page does not redirect. After storing state, it
                        ' falls through to the IsChildPage block below, with the tag already set
                        ' to "Z".
                        If Not IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrPgACR & "&MID=" & StrPgMID & "&SCR=" & StrPgSCR & "&MPT=" & StrPgMPT & "&SCRTYP=" & StrScrType, False)
                            Exit Function
                        End If
                    End If
                    ' On a child page, Cancel never reaches ProcCancelAction. It runs ProcBtnUp,
                    ' sets the BtnTriggered session entry to "BtnUp", and exits before the final
                    ' storage calls.
                    If IsChildPage Then
                        ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        ' Only a non-child page outside view mode gets here; it sets the tag to
                        ' "Z" and then calls ProcCancelAction.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcCancelAction()
                    End If
                Case "C"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrPgSCR & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrPgACR & "&MID=" & StrPgMID & "&SCR=" & StrPgSCR & "&MPT=" & StrPgMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrPgACR & "&MID=" & StrPgMID & "&SCR=" & StrPgSCR & "&MPT=" & StrPgMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' C is the only branch besides F that passes True as the third argument
                        ' before its handler runs.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If
                Case "A"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrPgSCR & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrPgACR & "&MID=" & StrPgMID & "&SCR=" & StrPgSCR & "&MPT=" & StrPgMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrPgACR & "&MID=" & StrPgMID & "&SCR=" & StrPgSCR & "&MPT=" & StrPgMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ' ProcApprovalAction runs with the tag set to "A"; the audit label used is
                        ' "Approval".
                        ProcApprovalAction()
                    End If
                Case "R"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrPgSCR & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrPgACR & "&MID=" & StrPgMID & "&SCR=" & StrPgSCR & "&MPT=" & StrPgMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrPgACR & "&MID=" & StrPgMID & "&SCR=" & StrPgSCR & "&MPT=" & StrPgMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ' ProcRejectAction runs with the tag set to "R".
                        ProcRejectAction()
                    End If
                Case "L"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrPgSCR & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrPgACR & "&MID=" & StrPgMID & "&SCR=" & StrPgSCR & "&MPT=" & StrPgMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrPgACR & "&MID=" & StrPgMID & "&SCR=" & StrPgSCR & "&MPT=" & StrPgMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Outside view mode, Clear leaves evOprtnTag unchanged, so ProcClearAction
                        ' sees the tag of the earlier action. Every other branch that runs its
                        ' handler in place first sets the tag to its own letter, except the Z
                        ' child path.
                        ProcClearAction()
                    End If
                Case "P"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If
                    ' Print never redirects, even in view mode. The tag reads "P" only while
                    ' ProcPrintAction runs. For example, a tag of "V" becomes "P" during printing
                    ' and "V" again afterwards.
                    FnChangeColValues("evOprtnTag", Action)
                    ProcPrintAction()
                    ' PreTBAction holds a single character, so an earlier tag longer than one
                    ' character is restored as its last character only.
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"))
                Case "H"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    ' History follows the shared pattern, with the letter "H" stored in session
                    ' before the redirect.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrPgSCR & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrPgACR & "&MID=" & StrPgMID & "&SCR=" & StrPgSCR & "&MPT=" & StrPgMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrPgACR & "&MID=" & StrPgMID & "&SCR=" & StrPgSCR & "&MPT=" & StrPgMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ' ProcGetHistoryAction runs with the tag set to "H".
                        ProcGetHistoryAction()
                    End If
                Case "G"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrPgSCR & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrPgACR & "&MID=" & StrPgMID & "&SCR=" & StrPgSCR & "&MPT=" & StrPgMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrPgACR & "&MID=" & StrPgMID & "&SCR=" & StrPgSCR & "&MPT=" & StrPgMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ' ProcGetDraftAction runs with the tag set to "G"; the audit label used is
                        ' "GetDraft".
                        ProcGetDraftAction()
                    End If
                Case "U"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrPgSCR & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrPgACR & "&MID=" & StrPgMID & "&SCR=" & StrPgSCR & "&MPT=" & StrPgMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrPgACR & "&MID=" & StrPgMID & "&SCR=" & StrPgSCR & "&MPT=" & StrPgMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ' ProcGetUnauthorised runs with the tag set to "U".
                        ProcGetUnauthorised()
                    End If
                Case "E"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If
                    ' In view mode, Execute redirects with the tag left at "E". The restore to the
                    ' earlier tag happens only in the in-place path below.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrPgSCR & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrPgACR & "&MID=" & StrPgMID & "&SCR=" & StrPgSCR & "&MPT=" & StrPgMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrPgACR & "&MID=" & StrPgMID & "&SCR=" & StrPgSCR & "&MPT=" & StrPgMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        ' As with Print, the tag reads "E" only while ProcExecuteAction runs and
                        ' is then set back to the captured single character.
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"))
                    End If
            End Select
            ' Runs after every branch that does not exit early, including those that redirected
            ' with endResponse False, so view-mode branches store state twice. Action letters with
            ' no Case reach this point directly.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch
            ' Throw with no argument rethrows the caught exception with its original stack trace,
            ' so callers see a handler's failure unchanged.
            Throw
        End Try
    End Function

End Class
