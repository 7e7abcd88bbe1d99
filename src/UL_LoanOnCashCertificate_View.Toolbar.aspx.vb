' Dispatches a one-letter toolbar action for this page. It writes an audit entry, updates the
' page's evOprtnTag column value, and then either redirects to StrAddPageName or runs the matching
' Proc handler in the same request. Before any case runs, the last character of the current tag is
' saved in ViewState so that Print and Execute can restore it afterward. When the tag is still V,
' most actions record their letter in Session under the screen id, push page and dataset state out
' through AsgnEntColintoStorage and AsgnDsfldsintoSession, and redirect with the hidden
' query-string values. After the Select, those two storage calls run again on every path that does
' not exit early, and exceptions are rethrown unchanged.
#Region "Imports"
Imports System
Imports System.Data.SqlClient
Imports TTUTILSProcBS.CommonUTILS
Imports TTUTILSProcBS.EventTypeDelegates
Imports TTUTILSProcBS.ImplClasses
Imports WELNONO.EventTypeDelegates
Imports WELNONO.ImplClasses
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Microsoft.VisualBasic
Imports System.Web.Services
Imports System.Web
#End Region

Partial Public Class UL_LoanOnCashCertificate_View
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Action picks the case by its single letter, and a letter with no case runs only the
    ''' ViewState capture and the storage calls after End Select. Passing True for blnFrmShowMsg
    ''' suppresses every audit call and leaves the rest of each branch as it is.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False) As Object
        Try
            Dim strACR, strMnuId, strMptId, strScrId As String
            If Not blnFrmShowMsg And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If

            ' This runs before any case changes evOprtnTag, so it holds the state the page was in
            ' when the button was pressed. Right(...,1) keeps only the last character, so a page
            ' in tag M stores "M".
            Me.ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)
            ' Positions 1 to 4 of the hidden query-string value hold the menu, screen, menu
            ' path and ACR values. They are copied into every redirect below, so their order
            ' must match the query string built there.
            strMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            strMptId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            strACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            ' Most cases share one shape: from tag V they hand off by redirect, and from any other
            ' tag they run their Proc handler here. View and Print skip the V test and always run
            ' locally.
            Select Case Action
                Case "F" 'Draft
                    If Not blnFrmShowMsg Then
                        ' The audit reads MID again through FnRetPageHdnVal, which gives the same
                        ' value as strMnuId. It stamps only the date part of Now, formatted with
                        ' Global_asax.DateFormat, and labels the entry with the action's name.
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If
                    ' The redirect branch runs only when the tag is exactly "V".
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        ' The key is the screen id followed by CALLED, so screen "S1" stores
                        ' "S1CALLED" = "F". Session.Add overwrites an existing key, so only the
                        ' most recent action letter survives.
                        Session.Add(strScrId & "CALLED", "F")
                        ' The tag is set before AsgnEntColintoStorage and AsgnDsfldsintoSession
                        ' run, so whatever they copy out reflects the new action rather than V.
                        FnChangeColValues("evOprtnTag", Action) 'Flag indicates End of QueryMode
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            ' Passing False to Response.Redirect sends the redirect without ending
                            ' the response. Execution therefore continues past End Select, and the
                            ' two storage calls run a second time in this request.
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & _
                                                              "&SCR=" & strScrId & "&MPT=" & _
                                                              strMptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            ' The non-child redirect carries the same five parameters as the child
                            ' one, without CHILD=YES.
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & _
                                                          strMnuId & "&SCR=" & strScrId & "&MPT=" & strMptId & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Draft and Confirm are the only cases that pass True as a third argument
                        ' to FnChangeColValues. Every other case uses the two-argument form.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If
                ' View never redirects. It sets tag V and reopens the main page through
                ' ProcMainPgOpenAction, which puts the page into the state that the other cases
                ' test for.
                Case "V" 'View
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    ' View sets the tag even when it is already V, so a second press still runs
                    ' ProcMainPgOpenAction.
                    FnChangeColValues("evOprtnTag", Action)
                    ProcMainPgOpenAction()

                Case "D" 'Delete
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        ' Delete records "D" under the screen key before redirecting, following
                        ' the same sequence as Draft.
                        Session.Add(strScrId & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action) 'Flag indicates End of QueryMode
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & _
                                                              "&SCR=" & strScrId & "&MPT=" & _
                                                              strMptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & _
                                                          strMnuId & "&SCR=" & strScrId & "&MPT=" & strMptId & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Outside tag V, the tag becomes D before ProcDeleteAction runs, so the
                        ' handler already sees the delete tag.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcDeleteAction()
                    End If
                Case "N" 'New
                    If Not blnFrmShowMsg Then
                        ' The audit label here is "Add", not "New", so entries for this button
                        ' appear under Add.
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrId & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action) 'Flag indicates End of QueryMode
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & _
                                                              "&SCR=" & strScrId & "&MPT=" & _
                                                              strMptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & _
                                                          strMnuId & "&SCR=" & strScrId & "&MPT=" & strMptId & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()
                    End If
                ' Modify follows the same redirect-or-handle shape, and its local handler is
                ' ProcEditAction.
                Case "M" 'Modify
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' Unlike the other cases, this branch has no blank line after the V test,
                        ' but it performs the same Session, tag and storage steps.
                        Session.Add(strScrId & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action) 'Flag indicates End of QueryMode
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & _
                                                              "&SCR=" & strScrId & "&MPT=" & _
                                                              strMptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & _
                                                          strMnuId & "&SCR=" & strScrId & "&MPT=" & strMptId & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcEditAction()
                    End If
                ' Cancel has three outcomes. From V on a normal page it redirects and exits at
                ' once. On a child page it calls ProcBtnUp whatever the tag. Otherwise it sets tag
                ' Z and runs ProcCancelAction.
                Case "Z" 'Cancel
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrId & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action) 'Flag indicates End of QueryMode
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' From V on a child page there is no redirect. The tag is already Z and
                        ' storage is already written, so control falls through to the child check
                        ' below.
                        If IsChildPage <> True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & _
                                                        strMnuId & "&SCR=" & strScrId & "&MPT=" & strMptId & "&SCRTYP=" & StrScrType, False)
                            ' Exit Function here means the storage calls after End Select are not
                            ' repeated for this redirect.
                            Exit Function
                        End If
                    End If
                    If IsChildPage = True Then
                        ProcBtnUp()
                        ' BtnTriggered is set only after ProcBtnUp returns, so an exception inside
                        ' ProcBtnUp leaves the earlier Session value in place.
                        Session("BtnTriggered") = "BtnUp"
                        ' Leaving here skips the final storage calls. On a child page whose tag
                        ' was not V, it also leaves evOprtnTag unchanged.
                        Exit Function
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcCancelAction()
                    End If

                ' Confirm matches Draft: it uses the three-argument tag update with True before
                ' ProcConfirmAction.
                Case "C" 'Confirm/Submit
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrId & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action) 'Flag indicates End of QueryMode
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & _
                                                              "&SCR=" & strScrId & "&MPT=" & _
                                                              strMptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & _
                                                          strMnuId & "&SCR=" & strScrId & "&MPT=" & strMptId & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If

                Case "A" 'Approve/Authorise
                    If Not blnFrmShowMsg Then
                        ' The audit entry is labelled "Approval", while the Session CALLED value
                        ' stays the letter A.
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then

                        ' Approve stores "A" under the screen key, so a later action in the same
                        ' session replaces it.
                        Session.Add(strScrId & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action) 'Flag indicates End of QueryMode
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & _
                                                              "&SCR=" & strScrId & "&MPT=" & _
                                                              strMptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & _
                                                          strMnuId & "&SCR=" & strScrId & "&MPT=" & strMptId & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()
                    End If

                Case "R" 'Reject
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If

                    ' Reject uses the same V test. Outside V it sets tag R before
                    ' ProcRejectAction.
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrId & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action) 'Flag indicates End of QueryMode
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & _
                                                              "&SCR=" & strScrId & "&MPT=" & _
                                                              strMptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & _
                                                          strMnuId & "&SCR=" & strScrId & "&MPT=" & strMptId & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()
                    End If

                Case "L" 'Clear
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If

                    ' Clear redirects from V like the others.
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrId & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action) 'Flag indicates End of QueryMode
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & _
                                                              "&SCR=" & strScrId & "&MPT=" & _
                                                              strMptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & _
                                                          strMnuId & "&SCR=" & strScrId & "&MPT=" & strMptId & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Unlike the other local paths, Clear does not change evOprtnTag before
                        ' ProcClearAction. A page in tag M therefore stays in M after clearing.
                        ProcClearAction()
                    End If
                ' Print never redirects, even from V. The tag is P only while ProcPrintAction runs
                ' and is then put back from PreTBAction, so a page in tag M goes M, then P, then
                ' M.
                Case "P" 'Print
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If
                    FnChangeColValues("evOprtnTag", Action) 'Flag indicates End of QueryMode
                    ProcPrintAction()
                    ' If ProcPrintAction throws, this restore is skipped and the tag stays P.
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"))
                Case "H" 'History
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    ' History hands off from V. Otherwise it sets tag H and runs
                    ' ProcGetHistoryAction.
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrId & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action) 'Flag indicates End of QueryMode
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & _
                                                              "&SCR=" & strScrId & "&MPT=" & _
                                                              strMptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & _
                                                          strMnuId & "&SCR=" & strScrId & "&MPT=" & strMptId & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action) 'Flag indicates End of QueryMode
                        ProcGetHistoryAction()
                    End If
                Case "G" 'Draft History
                    If Not blnFrmShowMsg Then
                        ' The audit entry is labelled "GetDraft". The handler reached outside V is
                        ' ProcGetDraftAction.
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrId & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action) 'Flag indicates End of QueryMode
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & _
                                                              "&SCR=" & strScrId & "&MPT=" & _
                                                              strMptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & _
                                                          strMnuId & "&SCR=" & strScrId & "&MPT=" & strMptId & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action) 'Flag indicates End of QueryMode

                        ProcGetDraftAction()
                    End If
                Case "U" 'Get Unauthrised
                    If Not blnFrmShowMsg Then
                        ' The audit entry is labelled "GetUnauthorised", and the letter stored in
                        ' Session is U.
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrId & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action) 'Flag indicates End of QueryMode
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & _
                                                              "&SCR=" & strScrId & "&MPT=" & _
                                                              strMptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & _
                                                          strMnuId & "&SCR=" & strScrId & "&MPT=" & strMptId & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action) 'Flag indicates End of QueryMode

                        ' ProcGetUnauthorised runs with tag U already set, and the tag stays U
                        ' afterward.
                        ProcGetUnauthorised()


                    End If

                ' Outside V, Execute restores the tag like Print does. From V it redirects like
                ' the other cases, and no restore happens.
                Case "E" 'Execute
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrId & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action) 'Flag indicates End of QueryMode
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & _
                                                              "&SCR=" & strScrId & "&MPT=" & _
                                                              strMptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & _
                                                          strMnuId & "&SCR=" & strScrId & "&MPT=" & strMptId & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else

                        FnChangeColValues("evOprtnTag", Action)

                        ProcExecuteAction()
                        ' The tag is set back to the captured letter only if ProcExecuteAction
                        ' returns normally. A page in tag N goes N, then E, then N.
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"))
                    End If

            End Select
            ' This runs for every path that reaches End Select, including redirects sent with
            ' False and unknown action letters, so state is saved after the handler's changes.
            ' Only the Cancel exits skip it.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch
            ' Throw without an argument rethrows the same exception with its original stack trace,
            ' so callers see where it first failed.
            Throw
        End Try
    End Function
 
End Class
