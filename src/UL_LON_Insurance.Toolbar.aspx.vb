' Routes a one-letter toolbar action on the insurance page to its handler, keeping the page's
' operation tag ("evOprtnTag") and an audit trail in step. Each action first writes an audit row
' unless the caller sets blnFrmShowMsg. When the current tag is "V", most actions record the
' action code in Session under the screen id plus "CALLED", save state and redirect to
' StrAddPageName with the ACR, MID, SCR and MPT values. Otherwise the action sets the tag and
' calls its Proc handler directly. ViewState("PreTBAction") remembers the previous tag so Print
' and Execute can put it back, and entity and dataset state is saved to storage and Session at the
' end.
Imports TTConstants
Imports TTDAL
Imports TTUIControls
Imports TTUtils
Imports TTExceptions
Imports TTormdbcrud
Imports TTORMAdmin
Imports TTormsearch
Imports TTORMParents
Imports TTEnums
Imports Resources

Partial Public Class UL_LON_Insurance
    Inherits System.Web.UI.Page

#Region "FN_Toolbar_Action"

    ''' <summary>
    ''' Handles the codes F, V, D, N, M, Z, C, A, R, L, P, H, G, U and E. Setting blnFrmShowMsg to
    ''' True only skips the audit row; the rest of the flow is unchanged. Every path that reaches
    ''' the end returns Nothing.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)

        ' The Catch block rethrows with a bare Throw, so callers get the original exception and
        ' its stack trace unchanged.
        Try

            'Decalaring The variables
            Dim strMenuId As String
            Dim strScrId As String
            Dim strAcr As String
            Dim strMenuPath As String

            Dim strAction As String

            If Not blnFrmShowMsg And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If

            ' Stores only the last character of the current tag, taken before any case changes it.
            ' For example, a tag of "V" is saved as "V", and Print or Execute later restores that
            ' value.
            Me.ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)
            ' The hidden field holds the menu id, screen id, menu path and access rights at positions
            ' 1 to 4. The query string sends them as MID, SCR, MPT and ACR.
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            strMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            strAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)

            ' The Select below matches codes exactly and is case-sensitive. An unknown code, or a
            ' lowercase one, matches no case but still reaches the storage saves after End Select.
            strAction = Action

            Select Case strAction

                ' Each case that has a "V" branch follows this shape. From the main view it notes
                ' the action in Session, saves state and redirects to the add page. From any other
                ' tag it runs the action on this page.
                Case "F"                ' Return To Draft
                    If Not blnFrmShowMsg Then
                        ' The audit row takes the session's unique id, the literal "Screen", the
                        ' user id, the menu id read again from the hidden field, today's date
                        ' formatted with Global_asax.DateFormat, and an action label. Only the
                        ' label differs between cases.
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If

                    ' This compares the whole tag to "V", while PreTBAction keeps only its last
                    ' character.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' HttpSessionState.Add overwrites an existing key, so only the most recent
                        ' action for this screen id is kept.
                        Session.Add(strScrId & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action, False)

                        ' State is saved before the redirect so the target page can read it from
                        ' storage and Session.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            ' Child pages add CHILD=YES to the query string; otherwise the URL is
                            ' the same as the one below.
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                        End If
                    Else
                        ' Only Draft and Confirm pass True as the third argument to
                        ' FnChangeColValues; every other call in this method passes False.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If

                ' Main page has no "V" branch. It always sets the tag to "V" and opens the main
                ' page, whatever the current tag is.
                Case "V"                ' Mainpage
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If

                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcMainPgOpenAction()

                Case "D"                 'Delete Data
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If

                    ' Delete uses the same redirect pattern as Draft, but passes False when it
                    ' sets the tag before ProcDeleteAction.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action, False)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcDeleteAction()
                    End If

                Case "N"        'Add New Record
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If

                    ' Add New follows the same two-way split. From the main view the Session entry
                    ' "N" goes with the redirect; otherwise ProcAddAction runs in place.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action, False)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcAddAction()
                    End If

                Case "M"                             'Edit Data
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If

                    ' Edit is handled like Add New, with the Session entry "M" and ProcEditAction.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action, False)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcEditAction()
                    End If

                ' Cancel is laid out differently from the other cases, and it leaves through Exit
                ' Function on some paths, which skips the storage saves at the end.
                Case "Z"                             'Cancel out of Edit
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action, False)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' A non-child page in the main view redirects and leaves at once. A child
                        ' page in the main view has its tag and Session entry set, then falls
                        ' through to the child handling below.
                        If IsChildPage = False Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                            Exit Function
                        End If
                    End If
                    ' Child pages always take this branch, whatever the tag. They call ProcBtnUp,
                    ' set Session("BtnTriggered") to "BtnUp" and leave without running
                    ' ProcCancelAction.
                    If IsChildPage = True Then
                        ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        ' Only a non-child page whose tag is not "V" gets here.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcCancelAction()
                    End If


                Case "C"                'Confirm
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If

                    ' Confirm is the second case, after Draft, whose non-"V" branch passes True
                    ' when it sets the tag.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action, False)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If

                Case "A"                'Approval
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If

                    ' Approval follows the common pattern, with ProcApprovalAction in the non-"V"
                    ' branch.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action, False)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcApprovalAction()
                    End If

                Case "R"                'Reject
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If
                    ' Reject follows the common pattern, with ProcRejectAction in the non-"V"
                    ' branch.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcRejectAction()
                    End If


                Case "L"                'Clear Screen
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If
                    ' Clear also redirects from the main view with its code "L" recorded in
                    ' Session.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                        End If
                    Else
                        ' Unlike the other non-"V" branches, Clear leaves the tag as it is before
                        ' calling ProcClearAction.
                        ProcClearAction()
                    End If


                Case "P"                'Print 
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If

                    ' Print has no "V" branch and no redirect. The tag is "P" only while
                    ' ProcPrintAction runs and is then set back from PreTBAction. For example, V
                    ' becomes P, then V again.
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcPrintAction()
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)


                Case "H"                'History        
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If

                    ' History redirects from the main view like the other record actions;
                    ' otherwise ProcGetHistoryAction runs with the tag set to "H".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetHistoryAction()
                    End If

                Case "G"                 'Get Draft Record Data
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If


                    ' Get Draft redirects from the main view with the Session entry "G"; otherwise
                    ' it loads through ProcGetDraftAction.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetDraftAction()
                    End If
                Case "U"            ' Get Unauthorised Record Data
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If

                    ' Get Unauthorised follows the same split, with the Session entry "U" and
                    ' ProcGetUnauthorised.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetUnauthorised()
                    End If
                Case "E" 'Execute

                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If

                    ' In the main view, Execute redirects like the other actions, and its tag
                    ' stays "E" when the add page loads.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcExecuteAction()
                        ' Off the main view the "E" tag lasts only for ProcExecuteAction and is
                        ' then restored from PreTBAction, the same way Print does it.
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                    End If
            End Select

            ' Response.Redirect with False as its second argument does not end the response, so
            ' redirecting cases also reach these saves, after the saves they made before
            ' redirecting. Only the Cancel exits skip them.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

            ' Callers get no value back; the method is used only for its side effects.
            Return Nothing

        Catch ex As Exception
            Throw
        End Try

    End Function
#End Region

End Class
