' Turns a one-letter toolbar code into a screen action for the loan application view page, keeping
' the current mode in the "evOprtnTag" column value. Each call can first write an audit row. It
' then takes one of two paths. When the page is in view mode ("V"), it records the requested
' letter in Session under the screen id plus "CALLED", saves entity and dataset values, and
' redirects to StrAddPageName with the menu, screen, path and access values rebuilt from
' HdnPageQryStrVal. Otherwise it sets the tag and runs the matching Proc handler here.
' ViewState("PreTBAction") keeps the previous mode so Print and Execute can put it back.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports WELNONO.WebUICtrlHlpr
Imports WELNONOFRW.FRW.WebCtrlHelper
Imports WELNONOFRW.FRW.clsUtil
Imports WELNONO.Utility
Imports WELNONOFRW.FRW.DataObjectBaseClass
Imports TTUT001.Common
Partial Class UL_LnApplnReg_View
    Inherits System.Web.UI.Page
#Region "Method - FnToolbarActions"
    ''' <summary>
    ''' Method to handle Toolbar actions
    ''' </summary>
    ''' <param name="Action"></param>
    ''' <param name="blnFrmShowMsg"></param>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        ' The function has no Return statement, so every caller gets Nothing back; the work is
        ' done through the tag, ViewState, Session and the redirect.
        Try
            If blnFrmShowMsg = False And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If
            ' Saved before any branch changes the tag, so Print and Execute can restore it
            ' afterwards. Right(..., 1) keeps only the last character, so a tag of "V" is saved as
            ' "V".
            ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)
            'Initialise page location variables
            Dim StrMenuId As String
            Dim StrScrId As String
            Dim StrMenuPath As String
            Dim StrAccRts As String
            ' These four values are read from the hidden field, not from the live query string.
            ' Each redirect below rebuilds its query string from them, so the target page gets the
            ' same ACR, MID, SCR and MPT this page was opened with.
            StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            StrMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            StrAccRts = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            ' A code that matches no Case skips every branch, but the storage calls after End
            ' Select still run.
            Select Case Action
                Case "F" '---Draft
                    ' When the caller passes blnFrmShowMsg = True, no audit row is written. The
                    ' same guard is repeated in every Case.
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If
                    ' In view mode, the action is not carried out on this page. It is handed on to
                    ' the add page through Session and a redirect.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' HttpSessionState.Add overwrites an existing key, so only the latest
                        ' letter is kept per screen. For example, a screen id of "S01" with Draft
                        ' stores "F" under "S01CALLED".
                        Session.Add(StrScrId & "CALLED", "F")
                        ' The tag is set to the new action before storage, so the stored column
                        ' values already carry "F" when the add page reads them.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ' Entity columns and dataset fields must be stored before the redirect,
                        ' because the add page runs in a new request and can only reach them
                        ' through storage and Session.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            ' On a child page the same query string gets "&CHILD=YES" added, so
                            ' the add page opens in child mode.
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRts & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else

                            ' Passing False to Response.Redirect does not end the response.
                            ' Execution carries on past End Select, and AsgnEntColintoStorage and
                            ' AsgnDsfldsintoSession run a second time before the redirect is sent.
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRts & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Draft outside view mode passes True as the third argument, as Close
                        ' does. The other non-view branches pass False.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If
                Case "V" 'View
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    ' View never redirects. It always sets the tag to "V" and reloads the main
                    ' page through ProcMainPgOpenAction, whatever the current mode is.
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcMainPgOpenAction()
                Case "D" 'Delete
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If
                    ' Delete, Add, Modify, Approval, Reject, History, GetList, Pending and Execute
                    ' all follow the Draft pattern. They differ only in the letter stored, the
                    ' audit label and the Proc handler called outside view mode.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRts & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else

                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRts & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcDeleteAction()
                    End If
                Case "N" 'Add
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If
                    ' With Add from view mode, Session holds "N" and the tag becomes "N" before
                    ' the redirect to the add page.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRts & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else

                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRts & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcAddAction()
                    End If
                Case "M" 'Modify
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRts & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else

                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRts & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcEditAction()
                    End If
                ' Cancel has its own flow. It depends on both view mode and whether this is a
                ' child page, and two of its paths leave through Exit Function before the final
                ' storage calls.
                Case "Z" 'Cancel
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' Only a non-child page redirects from view mode. A child page in view
                        ' mode falls through to the child check below, after its values have
                        ' already been stored.
                        If Not IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRts & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                            ' Exit Function skips the storage calls after End Select. Storage has
                            ' already happened just above, so the redirect target still sees the
                            ' values.
                            Exit Function
                        End If
                    End If
                    ' This check applies whatever the mode is. Any child page ends Cancel with
                    ' ProcBtnUp and never reaches ProcCancelAction.
                    If IsChildPage = True Then
                        ProcBtnUp()
                        ' Session("BtnTriggered") is set to "BtnUp" only after ProcBtnUp has
                        ' returned, so code that reads it sees the button-up step as finished.
                        Session("BtnTriggered") = "BtnUp"
                        ' Leaving here skips the final storage. A child page that was not in view
                        ' mode therefore saves nothing on this call.
                        Exit Function
                    Else
                        ' Only a non-child page outside view mode sets the tag to "Z" and runs the
                        ' full cancel handler.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcCancelAction()
                    End If

                Case "C" 'Close
                    If blnFrmShowMsg = False Then
                        ' The audit label for code "C" is "Confirm", not "Close", and
                        ' ProcConfirmAction is the handler. Anyone searching the audit trail needs
                        ' this mapping.
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRts & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else

                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRts & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Like Draft, this non-view path passes True as the third argument.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If
                Case "A" 'Approval
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRts & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else

                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRts & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcApprovalAction()
                    End If
                Case "R" 'Reject
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRts & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else

                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRts & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcRejectAction()
                    End If
                Case "L" 'Clear
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRts & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else

                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRts & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        ' Clear outside view mode is the only non-view branch that leaves the tag
                        ' unchanged. After ProcClearAction the page keeps its previous mode.
                        ProcClearAction()
                    End If

                Case "P" 'Print
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If
                    ' Print works the same in every mode and never redirects. The tag is "P" only
                    ' while ProcPrintAction runs.
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcPrintAction()
                    ' Restoring from ViewState puts back the mode saved at the top. If the page
                    ' was in "M" before Print, it is in "M" again afterwards, so the final storage
                    ' call saves "M", not "P".
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                Case "H" 'History
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRts & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else

                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRts & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetHistoryAction()
                    End If
                Case "G" 'GetList
                    If blnFrmShowMsg = False Then
                        ' Code "G" is audited as "GetDraft" and runs ProcGetDraftAction outside
                        ' view mode.
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRts & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else

                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRts & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetDraftAction()
                    End If
                Case "U" 'Get pending list
                    If blnFrmShowMsg = False Then
                        ' Code "U" is audited as "GetUnauthorised" and runs ProcGetUnauthorised
                        ' outside view mode.
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRts & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else

                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRts & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetUnauthorised()
                    End If
                Case "E"
                    If blnFrmShowMsg = False Then
                        ' Code "E" is audited as "Execute". In view mode it redirects like the
                        ' other actions.
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRts & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRts & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' The tag is "E" only while ProcExecuteAction runs, as with Print.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcExecuteAction()
                        ' Execute restores the earlier mode only on this non-view path. In view
                        ' mode the tag stays "E" for the add page.
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)

                    End If
            End Select
            ' This runs after every Case, including the redirect paths (because endResponse was
            ' False) and unmatched codes. The only exceptions are the two Cancel paths that leave
            ' through Exit Function. It saves whatever tag and field values the branch left
            ' behind.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch
            ' A bare Throw rethrows with the original stack trace, so any failure in the audit
            ' call, the storage calls or a Proc handler reaches the caller unchanged.
            Throw
        End Try

    End Function

#End Region
End Class
