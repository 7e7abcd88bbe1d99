' Runs the page's toolbar commands, each named by one letter, by dispatching on that letter to a
' matching Proc routine. The current operation tag under evOprtnTag picks the route. In view mode
' ("V") most commands record the requested letter in Session, switch the tag, save the page state
' and redirect back to the add page with a rebuilt query string. In other modes the tag is
' switched and the handler runs in place. An audit row is written for each command unless the
' caller passes blnFrmShowMsg as True. The two save calls run again at the end of the function,
' except on the paths that leave through Exit Function.
#Region "Imports "
Imports System
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports WELNONOFRW.FRW
Imports WELNONO.ApplicationDefinedMenu
Imports WELNONO.Global_asax
Imports OM
Imports DAL
#End Region

Partial Class UL_LetterOfCredit_Add
    Inherits System.Web.UI.Page

#Region "Toolbar Function"
    ''' <summary>
    ''' Action is expected to be one of the letters handled below. A letter not listed falls through
    ''' the Select with no handler, yet the final save calls still run. blnFrmShowMsg only controls
    ''' whether the audit row is written, and the routing is the same either way. PreTBAction in
    ''' ViewState keeps the last character of the tag as it stood on entry, so Print and Execute can
    ''' put the tag back after they run.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            If blnFrmShowMsg = False And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If

            '--   Previous TBAction To Retain previous ToolbarAction
            ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)

            ' These four values are read by position from the hidden field HdnPageQryStrVal, not
            ' from the current request's query string. Any redirect below therefore carries what
            ' that hidden field holds.
            Dim strMenuId As String = ""
            Dim strScrId As String = ""
            Dim strMenuPath As String = ""
            Dim strAccRts As String = ""

            ' strScrId is used twice: as the SCR query value and as the prefix of the Session key
            ' strScrId & "CALLED". Screens with different ids therefore keep separate keys.
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            strMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            strAccRts = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)

#Region "Draft Action"
            ' Every case except View and Print first tests whether the tag is "V". Only Cancel on
            ' a child page skips the redirect in that mode.
            Select Case Action
                Case "F" ' Toolbar Draft Action
                    If blnFrmShowMsg = False Then
                        ' An audit row is written only when blnFrmShowMsg is False. The date is
                        ' today with no time part, formatted by DateFormat. The page id passed is
                        ' position 1 of the hidden field, the same value as strMenuId.
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, DateFormat), "Draft")
                    End If

                    ' From view mode the screen is not acted on here. The action code goes into
                    ' Session under strScrId & "CALLED", the tag is switched, and state is saved
                    ' before the redirect. The reopened page can then read that state.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        ' Both redirects pass False for endResponse, so the request is not ended.
                        ' Control comes back here, leaves the Select and still reaches the save
                        ' calls at the end of the function. The only difference between the two
                        ' URLs is the trailing CHILD=YES parameter.
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" & strAccRts & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & strAccRts & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        ' Only Draft and Confirm pass True as the third argument to
                        ' FnChangeColValues. Every other handler that changes the tag passes just
                        ' the column name and the action letter.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If
#End Region

#Region "View Action"
                ' View has no view-mode test and never redirects. Even when the tag is already
                ' "V", it sets the tag to "V" again and calls ProcMainPgOpenAction in place.
                Case "V" ' Toolbar View Action
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, DateFormat), "View")

                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ProcMainPgOpenAction()
#End Region

#Region "Delete Action"
                Case "D" ' Toolbar Delete Action
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, DateFormat), "Delete")
                    End If
                    ' Delete follows the same deferral as Draft, with "D" as the value stored
                    ' under the screen's CALLED key. Outside view mode the tag becomes "D" before
                    ' ProcDeleteAction runs, so that routine sees the Delete tag.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" & strAccRts & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & strAccRts & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcDeleteAction()
                    End If
#End Region

#Region "Add Action"
                Case "N" ' Toolbar Add Action
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, DateFormat), "Add")
                    End If
                    ' From view mode, Add is deferred through a redirect rather than run here.
                    ' ProcAddAction is reached only when the page is already in a non-view mode.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" & strAccRts & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & strAccRts & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()
                    End If
#End Region

#Region "Edit Action"
                Case "M" ' Toolbar Edit Action
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, DateFormat), "Modify")
                    End If
                    ' The tag is changed before AsgnEntColintoStorage and AsgnDsfldsintoSession
                    ' run. Whatever those calls save is therefore read after the switch to "M",
                    ' not while the tag is still "V".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" & strAccRts & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & strAccRts & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcEditAction()
                    End If
#End Region

#Region "Cancel Action"
                ' Cancel takes a different path from the other commands. On a main page in view
                ' mode it redirects and exits at once, skipping the final save calls. On a child
                ' page it never redirects.
                Case "Z" ' Toolbar Cancel Action
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, DateFormat), "Cancel")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' The test is inverted here: only a main page redirects. A child page in
                        ' view mode has already stored "Z" and saved state, and it continues to
                        ' the child branch below.
                        If IsChildPage = False Then
                            Response.Redirect(StrAddPageName + "?ACR=" & strAccRts & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                            Exit Function
                        End If
                    End If

                    ' A child page reaches this point from either mode. It calls ProcBtnUp, marks
                    ' BtnTriggered as "BtnUp" and exits, so the final save calls are skipped.
                    ' Outside view mode the tag is not changed to "Z" on a child page. Only a main
                    ' page sets "Z" and calls ProcCancelAction.
                    If IsChildPage Then
                        ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcCancelAction()
                    End If
#End Region

#Region "Confirm Action"
                Case "C" ' Toolbar Confirm Action
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, DateFormat), "Confirm")
                    End If
                    ' Confirm from view mode is deferred like the other commands. Outside view
                    ' mode it passes True to FnChangeColValues, as Draft does, before
                    ' ProcConfirmAction.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" & strAccRts & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & strAccRts & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If
#End Region

#Region "Approval Action"
                Case "A" ' Toolbar Approve Action
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, DateFormat), "Approval")
                    End If
                    ' Approval in view mode stores "A" and redirects. Otherwise the tag becomes
                    ' "A" before ProcApprovalAction, so that routine runs with the Approval tag
                    ' set.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" & strAccRts & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & strAccRts & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()
                    End If
#End Region

#Region "Reject Action"
                Case "R" ' Toolbar Reject Action
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, DateFormat), "Reject")
                    End If
                    ' Reject has the same two routes as Approval, with "R" as the stored letter
                    ' and ProcRejectAction as the in-place handler.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" & strAccRts & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & strAccRts & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()
                    End If
#End Region

#Region "Clear Action"
                Case "L" ' Toolbar Clear Action / Reset
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, DateFormat), "Clear")
                    End If
                    ' Clear still defers from view mode and switches the tag to "L" there before
                    ' the redirect.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" & strAccRts & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & strAccRts & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' In this branch, unlike the other handlers, the tag is left as it was.
                        ' After ProcClearAction the tag still holds whatever mode was active
                        ' before Clear was pressed.
                        ProcClearAction()
                    End If
#End Region

#Region "Print Action"
                ' Print has no view-mode test and no redirect. For example, with the tag at "M",
                ' PreTBAction holds "M", the tag is "P" while ProcPrintAction runs, and then it is
                ' set back to "M". If ProcPrintAction throws, the restore is skipped and the tag
                ' stays "P" as the exception is rethrown.
                Case "P" ' Toolbar Print Action
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, DateFormat), "Print")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ProcPrintAction()
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
#End Region

#Region "History Action"
                Case "H" ' Toolbar History Action
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, DateFormat), "History")
                    End If
                    ' History uses the usual deferral with "H". Outside view mode the tag stays
                    ' "H" after ProcGetHistoryAction returns and is saved that way by the calls at
                    ' the end.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" & strAccRts & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & strAccRts & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()
                    End If
#End Region

#Region "GetDraft Action"
                Case "G" ' Toolbar GetDraft Action
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, DateFormat), "GetDraft")
                    End If
                    ' GetDraft defers with "G" from view mode. Otherwise ProcGetDraftAction runs
                    ' with the tag already set to "G".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" & strAccRts & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & strAccRts & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetDraftAction()
                    End If
#End Region

#Region "GetUnauthorised Action"
                Case "U" ' Toolbar GetUnauthorised Action
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, DateFormat), "GetUnauthorised")
                    End If
                    ' GetUnauthorised defers with "U" from view mode. Otherwise the tag is set to
                    ' "U" and ProcGetUnauthorised runs in place.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" & strAccRts & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & strAccRts & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetUnauthorised()
                    End If
#End Region

#Region "Execute Action"
                Case "E" ' Toolbar Execute Action
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, DateFormat), "Execute")
                    End If
                    ' From view mode, Execute is deferred and "E" is left as the saved tag. The
                    ' restore below applies only to the in-place branch.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" & strAccRts & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & strAccRts & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Like Print, the in-place branch holds "E" only while ProcExecuteAction
                        ' runs and then restores the tag saved in PreTBAction. For example, a tag
                        ' of "N" goes to "E" and back to "N". If the handler throws, the restore
                        ' does not happen.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                    End If
#End Region

            End Select
            ' These calls run after every branch that does not exit early, including the view-mode
            ' redirect branches that already made them. On those paths the same state is saved a
            ' second time after the tag change. For an unrecognised Action letter, these calls are
            ' the only work done.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

        Catch ex As Exception
            ' A bare Throw rethrows the caught exception with its original stack trace. Nothing is
            ' logged, and no state is restored here.
            Throw
        End Try
    End Function
#End Region


End Class
