' Turns a one-letter toolbar command into page behaviour: it writes an audit entry, records the
' letter in the evOprtnTag column, and then either runs the matching Proc handler on this request
' or redirects to StrAddPageName. The choice depends on the current tag: when it is "V", the page
' saves its state through AsgnEntColintoStorage and AsgnDsfldsintoSession, leaves a Session marker
' keyed by the form ID plus "CALLED" holding the letter, and redirects with the menu ID, form ID,
' menu path and access rights read from HdnPageQryStrVal. From any other tag the handler runs in
' place. ViewState("PreTBAction") keeps the last character of the tag as it was before the
' command. The same two save calls run again at the end of every path that does not exit early.
Imports WELNONOFRW
Imports OMControls

Imports OM_LOANS
Imports DAL_LOANS


Partial Class UL_EMICalculator_MW_Add
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Action is the toolbar letter. Passing blnFrmShowMsg as True lets the current letter run
    ''' again and skips the audit write in every named case, so a repeated run leaves no second
    ''' audit row.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)

        Try

            Dim strMenuID As String
            Dim strFormID As String
            Dim StrMnuPath As String
            Dim StrAccRights As String

            ' This guard drops repeated clicks. For example, if the tag ends in "M" and Action is
            ' "M" with blnFrmShowMsg False, the method exits before any audit, save or handler.
            ' With blnFrmShowMsg True, the same call goes on. Both operands of And are evaluated
            ' either way.
            If blnFrmShowMsg = False And Strings.Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
                Exit Function
            Else
                'Controlling multiple actions at a same time
                Me.ViewState("PreTBAction") = Strings.Right(FnRtnColValue("evOprtnTag"), 1)
            End If

            ' The four values are read once, before the Select, so every redirect branch rebuilds
            ' the same query string from them (ACR, MID, SCR, MPT, in that order).
            strMenuID = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            strFormID = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            StrMnuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            StrAccRights = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)

            Select Case Action
                Case "F"
                    ' The audit call reads the menu ID from the hidden field again rather than
                    ' using strMenuID. It stamps today's date formatted with
                    ' Global_asax.DateFormat and uses the label "Draft". Each branch differs only
                    ' in this label.
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    ' From the "V" state the command is not run here. The tag is switched first,
                    ' then state is saved, and the Session marker tells the target page which
                    ' letter was asked for. For example, form ID "X" gets Session("XCALLED") =
                    ' "F". Session.Add overwrites an existing key, so only the latest letter
                    ' survives.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strFormID & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            ' A redirect with endResponse False does not stop this method, so
                            ' control still reaches the saves after the Select. CHILD=YES is
                            ' appended only when IsChildPage is set.
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & strMenuID & "&SCR=" & strFormID & "&MPT=" & StrMnuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & strMenuID & "&SCR=" & strFormID & "&MPT=" & StrMnuPath, False)
                        End If
                    Else
                        ' Draft and Confirm are the only in-place branches that pass True as the
                        ' third argument of FnChangeColValues. All the others pass False.
                        FnChangeColValues("evOprtnTag", Action, True)
                        Call ProcDraftAction()
                    End If
                ' View has no redirect path. It passes "V" to FnChangeColValues and calls
                ' ProcMainPgOpenAction, so this is the branch that writes the "V" tag the other
                ' branches test.
                Case "V"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "View")
                    FnChangeColValues("evOprtnTag", Action, False)
                    Call ProcMainPgOpenAction()
                ' Delete and the branches that follow use the Draft pattern: redirect from "V",
                ' otherwise set the tag and call their own handler. The exceptions are Cancel,
                ' Clear, Print and Execute, which are noted where they differ.
                Case "D"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strFormID & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & strMenuID & "&SCR=" & strFormID & "&MPT=" & StrMnuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & strMenuID & "&SCR=" & strFormID & "&MPT=" & StrMnuPath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call ProcDeleteAction()
                    End If

                ' Add uses the same two paths. From "V" the redirect carries the marker "N" to the
                ' target page.
                Case "N"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Add")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strFormID & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & strMenuID & "&SCR=" & strFormID & "&MPT=" & StrMnuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & strMenuID & "&SCR=" & strFormID & "&MPT=" & StrMnuPath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call ProcAddAction()
                    End If

                ' Modify stores "M" both in the marker and in the tag before ProcEditAction runs,
                ' so a second Modify click is stopped by the guard.
                Case "M"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strFormID & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & strMenuID & "&SCR=" & strFormID & "&MPT=" & StrMnuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & strMenuID & "&SCR=" & strFormID & "&MPT=" & StrMnuPath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call ProcEditAction()
                    End If
                Case "Z"
                    ' Cancel differs from the other branches: a child page never redirects, and
                    ' its handling below exits before the closing saves.
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strFormID & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        ' A non-child page leaves right after the redirect. A child page in the
                        ' "V" state does not redirect; it falls through to the child handling
                        ' below with the tag already set to "Z" and state already saved.
                        If Not IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & strMenuID & "&SCR=" & strFormID & "&MPT=" & StrMnuPath, False)
                            Exit Function
                        End If
                    End If
                    ' On a child page Cancel always calls ProcBtnUp and sets
                    ' Session("BtnTriggered"), then exits. From a non-"V" state this leaves the
                    ' tag unchanged and skips both closing saves.
                    If IsChildPage Then
                        Call ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        ' Only a non-child page reaches this point from a non-"V" state. It sets
                        ' the tag to "Z" before ProcCancelAction runs.
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call ProcCancelAction()
                    End If
                Case "C"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    ' Confirm follows the redirect pattern. Run in place, it passes True to
                    ' FnChangeColValues, like Draft.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strFormID & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & strMenuID & "&SCR=" & strFormID & "&MPT=" & StrMnuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & strMenuID & "&SCR=" & strFormID & "&MPT=" & StrMnuPath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        Call ProcConfirmAction()
                    End If

                Case "A"
                    ' Approval writes the audit label "Approval" and runs ProcApprovalAction in
                    ' place when the tag is not "V".
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strFormID & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & strMenuID & "&SCR=" & strFormID & "&MPT=" & StrMnuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & strMenuID & "&SCR=" & strFormID & "&MPT=" & StrMnuPath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call ProcApprovalAction()
                    End If

                Case "R"
                    ' Reject mirrors Approval, with the marker and tag letter "R".
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strFormID & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & strMenuID & "&SCR=" & strFormID & "&MPT=" & StrMnuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & strMenuID & "&SCR=" & strFormID & "&MPT=" & StrMnuPath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call ProcRejectAction()
                    End If
                Case "L"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    ' Clear redirects from "V" like the others, carrying "L" in the Session
                    ' marker.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strFormID & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & strMenuID & "&SCR=" & strFormID & "&MPT=" & StrMnuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & strMenuID & "&SCR=" & strFormID & "&MPT=" & StrMnuPath, False)
                        End If

                    Else
                        ' Clear from a non-"V" state calls ProcClearAction without updating the
                        ' tag. The guard then compares the next command against the earlier tag,
                        ' so a repeated Clear is blocked only if that tag already ends in "L".
                        Call ProcClearAction()
                    End If


                Case "P"
                    ' Print only writes the audit entry and sets the tag. No handler runs and no
                    ' redirect happens, though the closing saves still run.
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Print")
                    FnChangeColValues("evOprtnTag", Action, False)

                Case "H"
                    ' History uses the redirect pattern. Run in place, it calls
                    ' ProcGetHistoryAction.
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "History")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strFormID & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & strMenuID & "&SCR=" & strFormID & "&MPT=" & StrMnuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & strMenuID & "&SCR=" & strFormID & "&MPT=" & StrMnuPath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call ProcGetHistoryAction()
                    End If

                Case "G"
                    ' GetDraft redirects from "V" with marker "G". Otherwise it calls
                    ' ProcGetDraftAction.
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strFormID & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & strMenuID & "&SCR=" & strFormID & "&MPT=" & StrMnuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & strMenuID & "&SCR=" & strFormID & "&MPT=" & StrMnuPath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call ProcGetDraftAction()
                    End If

                Case "U"
                    ' GetUnauthorised follows the same pattern with the letter "U".
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strFormID & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & strMenuID & "&SCR=" & strFormID & "&MPT=" & StrMnuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & strMenuID & "&SCR=" & strFormID & "&MPT=" & StrMnuPath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call ProcGetUnauthorised()
                    End If

                Case "E"
                    ' Execute redirects from "V" like the others. Run in place, it treats "E" as a
                    ' temporary tag.
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strFormID & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & strMenuID & "&SCR=" & strFormID & "&MPT=" & StrMnuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & strMenuID & "&SCR=" & strFormID & "&MPT=" & StrMnuPath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        Call ProcExecuteAction()
                        ' After the handler, the tag is set back to the character saved in
                        ' ViewState("PreTBAction"). For example, from tag "M", Execute leaves the
                        ' tag "M", so a second Execute click passes the guard.
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                    End If
                ' Any other letter does nothing inside the Select. ViewState("PreTBAction") has
                ' already been overwritten, though, and the saves below still run.
                Case Else
            End Select
            ' These run after the in-place handlers. On redirect paths they run a second time,
            ' after the saves made before the redirect.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()


        Catch
            ' The bare Throw keeps the original stack trace. Nothing is undone, so a failure
            ' partway through leaves any tag change, Session marker or audit entry already made.
            Throw
        End Try
    End Function

End Class
