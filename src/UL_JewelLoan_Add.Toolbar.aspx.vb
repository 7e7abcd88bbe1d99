' Routes a one-letter toolbar action to the page's handler routines, first writing a screen audit
' entry unless the caller sets the message flag. When the page's operation tag is currently "V",
' most actions do not run their handler here. Instead they record the requested letter in session
' under the screen id, switch the tag, save entity columns and dataset fields into storage and
' session, and redirect to the add page with the query-string values rebuilt. Otherwise the tag is
' switched and the matching Proc routine runs in place. The previous tag letter is kept in view
' state so Print and Execute can restore it, and storage and session are saved again after the
' dispatch.
Imports System
Imports ClosedXML.Excel
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports System.Web.Services
Imports System.Web.Script.Services
Imports System.Web.Script.Serialization
Imports System.Data.DataTable
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System.Web.UI.WebControls.WebControl
Imports OM_LOANS
Imports DAL_LOANS
Imports DAL_LOANS.DAL_LOANSFRW
Imports TTDateWeb
Imports TTtext
Imports WELNONOFRW
Imports System.Math
Imports System.Web.Security.AntiXss

Partial Public Class UL_JewelLoan_Add
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Action is one of the letters handled below. Any other letter matches no case and only
    ''' reaches the storage and session save at the end. When blnFrmShowMsg is True, every case
    ''' skips its audit call. No return type is declared and no result is assigned, so callers
    ''' receive Nothing.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            ' Only the last character of the current tag is kept. Print and the in-place Execute
            ' path write it back after their handler. For example, a tag of "M" becomes "P" while
            ' printing and "M" again afterwards.
            ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)

            ' Positions 1 to 4 of the hidden query-string value go to MID, SCR, MPT and ACR. The
            ' member Me.StrScrType feeds SCRTYP.
            Dim StrMId, StrScrId, StrAcr, StrMptId As String
            ' These four values are read once, so every redirect below rebuilds the same query
            ' string. The audit calls read MID again from the same hidden field.
            StrMId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            StrMptId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            StrAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            Select Case Action

                Case "F"  'Draft
                    If (blnFrmShowMsg = False) Then
                        ' Each case logs the event with today's date in the application date
                        ' format. The audit text is a word rather than the letter; note that A
                        ' logs "Approval" and Z logs "Cancel".
                        Me.objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If
                    ' In view mode the draft is not processed in this request. The session key is
                    ' the screen id followed by CALLED, so for a screen id of S7 the key S7CALLED
                    ' receives "F".
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(StrScrId & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action, False)
                        ' State is saved before the redirect. Because Redirect is called with
                        ' False, the method keeps running afterwards, so these two saves happen
                        ' again after the Select.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            ' CHILD=YES is appended only for a child page; otherwise the two URLs
                            ' are identical.
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & Me.StrScrType, False)
                        End If
                    Else
                        ' Draft and Confirm pass True as the third argument, while every other
                        ' case passes False.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If
                ' View never checks the current tag and never redirects. It always switches to "V"
                ' and runs the main page open routine.
                Case "V" 'View
                    If (blnFrmShowMsg = False) Then
                        Me.objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcMainPgOpenAction()
                ' Delete, Add, Modify, Confirm, Approve, Reject, Clear, History, GetDraft,
                ' GetUnauthorised and Execute follow the same view-mode redirect pattern as Draft.
                ' They differ only in the letter stored under the CALLED key and in the handler
                ' run outside view mode.
                Case "D"  'Delete
                    If (blnFrmShowMsg = False) Then
                        Me.objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        ' The stored letter matches the case, so a Delete requested from view mode
                        ' leaves "D" under the CALLED key for this screen.
                        Session.Add(StrScrId & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & Me.StrScrType, False)
                        End If
                    Else
                        ' Outside view mode the tag is switched before the handler is called. This
                        ' order holds in every in-place branch except Clear.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcDeleteAction()
                    End If
                Case "N"  'Add
                    If (blnFrmShowMsg = False) Then
                        Me.objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(StrScrId & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & Me.StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ' For Add, the tag becomes "N" before ProcAddAction runs. The Add audit
                        ' entry is written in both branches, before the view-mode check.
                        ProcAddAction()
                    End If
                Case "M"  'Modify
                    If (blnFrmShowMsg = False) Then
                        Me.objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    ' Modify stores "M" and redirects in view mode. Outside view mode it runs
                    ' ProcEditAction after switching the tag to "M".
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(StrScrId & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & Me.StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcEditAction()
                    End If
                ' Cancel has its own flow and can leave early on two paths, both of which skip the
                ' final save after the Select.
                Case "Z"
                    If (blnFrmShowMsg = False) Then
                        Me.objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If
                    ' In view mode, a non-child page redirects and exits immediately. A child page
                    ' only stores "Z", switches the tag and saves state, then falls through to the
                    ' child handling below without redirecting.
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(StrScrId & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = False Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & Me.StrScrType, False)
                            Exit Function
                        End If
                    End If
                    ' A child page runs ProcBtnUp and sets BtnTriggered to "BtnUp" instead of
                    ' calling ProcCancelAction. This happens whether or not it started in view
                    ' mode. When it did not, the tag is left unchanged on this path.
                    If IsChildPage = True Then
                        ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        ' Only a non-child page outside view mode reaches the cancel handler, and
                        ' only here is the tag switched to "Z" first.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcCancelAction()
                    End If

                Case "C"  'Confirm
                    If (blnFrmShowMsg = False) Then
                        Me.objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(StrScrId & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & Me.StrScrType, False)
                        End If
                    Else
                        ' As with Draft, the tag switch before confirming passes True rather than
                        ' False.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If

                Case "A" 'Approve
                    If (blnFrmShowMsg = False) Then
                        ' Approve logs "Approval" rather than the action name, then either
                        ' redirects from view mode or runs ProcApprovalAction with the tag set to
                        ' "A".
                        Me.objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(StrScrId & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & Me.StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcApprovalAction()
                    End If
                Case "R"  'Reject
                    If (blnFrmShowMsg = False) Then
                        Me.objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If
                    ' Reject stores "R" under the CALLED key in view mode. Otherwise it switches
                    ' the tag to "R" and runs ProcRejectAction.
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(StrScrId & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & Me.StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcRejectAction()
                    End If
                Case "L"  'Clear
                    If (blnFrmShowMsg = False) Then
                        Me.objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(StrScrId & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & Me.StrScrType, False)
                        End If
                    Else
                        ' Outside view mode, Clear leaves the tag as it was and only calls
                        ' ProcClearAction. In view mode it still switches the tag to "L" before
                        ' redirecting.
                        ProcClearAction()
                    End If
                ' Print has no view-mode check and never redirects. The tag is "P" only while
                ' ProcPrintAction runs, and the earlier letter is then restored from view state.
                Case "P" 'Print
                    If (blnFrmShowMsg = False) Then
                        Me.objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcPrintAction()
                    ' If ProcPrintAction throws, this restore is skipped and the tag stays "P",
                    ' because the Catch below only rethrows.
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)

                Case "H" 'History
                    If (blnFrmShowMsg = False) Then
                        Me.objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    ' History stores "H" and redirects from view mode. Otherwise it runs
                    ' ProcGetHistoryAction with the tag set to "H".
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(StrScrId & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & Me.StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetHistoryAction()
                    End If

                Case "G" 'GetDraft
                    If (blnFrmShowMsg = False) Then
                        Me.objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    ' GetDraft stores "G" in view mode. Outside it, the tag becomes "G" before
                    ' ProcGetDraftAction runs.
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(StrScrId & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & Me.StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetDraftAction()
                    End If

                Case "U" 'GetUnauthorised
                    If (blnFrmShowMsg = False) Then
                        Me.objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    ' GetUnauthorised uses the letter "U" for both the CALLED key and the tag, and
                    ' its handler is ProcGetUnauthorised.
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(StrScrId & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & Me.StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetUnauthorised()
                    End If

                Case "E" 'Execute
                    If (blnFrmShowMsg = False) Then
                        Me.objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(StrScrId & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & Me.StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcExecuteAction()
                        ' Only the in-place Execute path restores the earlier tag. After a
                        ' view-mode redirect the tag stays "E", unlike Print, which restores it on
                        ' every path.
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                    End If


            End Select
            ' This runs for every action except the two early Cancel exits. In the redirect
            ' branches the two saves run a second time, after the redirect has already been
            ' queued.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch
            ' The exception is rethrown with its original stack trace and no cleanup. Any tag
            ' change or session entry made before the failure stays in place.
            Throw
        End Try
    End Function
End Class
