' Handles the page's toolbar buttons, each identified by a one-letter action code, either running
' the action on this page or passing it to the page named by StrAddPageName. FnToolbarActions
' reads the current mode from the evOprtnTag column and the menu, screen, menu path and access
' values from the hidden query-string field, then writes an audit row. In view mode ("V") most
' codes store the requested code in session, switch the mode, save entity and dataset state and
' redirect; in other modes they switch the mode and call the matching Proc routine. Print and
' Execute put the earlier mode back from ViewState after running, and the entity and dataset state
' is saved again at the end.
#Region "Imports Directives"
Imports System.Web
Imports System.Web.Services
Imports System.Web.Security
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebControl
Imports System.Web.UI.HtmlControls
Imports System.Drawing
Imports System.Data.OleDb
Imports System.Math
Imports System.Web.UI
Imports System.Convert
Imports System.Array
Imports TTDateWeb
Imports TTDateSession
Imports TTDataRepeater
Imports TTWebDropDownList
Imports WELNONO.APP_Code
Imports TTDataAccess
Imports Loans
Imports System.Web.UI.Page


#End Region

Partial Public Class UL_AcctPayOutsDetl_View
    Inherits System.Web.UI.Page

#Region "Main Function Section"
#Region "Toolbar Button Clicks"

    ''' <summary>
    ''' Action is the one-letter toolbar code; setting blnFrmShowMsg to True suppresses the audit
    ''' row in every case but changes nothing else. No value is ever assigned to the function's
    ''' result, so callers receive Nothing. Only the Cancel branch can leave before the closing
    ''' storage calls.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)


        Try
            Dim StrAccRights As String
            Dim StrScrId As String
            Dim StrMnuId As String
            Dim StrMnuPath As String

            If blnFrmShowMsg = False And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If

            ' Keeps the last character of the mode as it was before this action; ViewState carries
            ' it across postbacks. Print and Execute use it to restore the mode. For example,
            ' Print pressed in mode "M" stores "M", sets the mode to "P" while printing, then sets
            ' "M" again.
            ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)

            ' The menu id, screen id, menu path and access rights are read by key from the hidden
            ' field HdnPageQryStrVal, and the redirects below pass each of them on unchanged as
            ' the MID, SCR, MPT and ACR query-string values.
            StrMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            StrMnuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            StrAccRights = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)

            ' A code not listed here matches no case, so nothing but the audit-free storage calls
            ' after the Select runs.
            Select Case Action
                Case "F" '----------------Draft Action--------------
                    ' The audit row is labelled with this action's name and today's date formatted
                    ' with Global_asax.DateFormat; each case repeats this pattern with its own
                    ' label.
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If

                    ' In view mode the action is handed to another page instead of running here.
                    ' The requested code is kept in session under the key formed by the screen id
                    ' followed by CALLED, and the new mode is written before the state is saved,
                    ' so the saved state already holds the new mode.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action, False)
                        ' Saving the entity columns and dataset fields before redirecting keeps
                        ' the state as of the mode change just made.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            ' Child pages get CHILD=YES appended to the query string. Redirect is
                            ' passed False, so the response is not ended and execution continues
                            ' past the Select, running the closing storage calls a second time.
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Outside view mode Draft runs on this page. Like Confirm, it passes True
                        ' as the third argument to FnChangeColValues, where the other cases pass
                        ' False.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If

                ' View never redirects: whatever the current mode, it sets the mode to "V" and
                ' calls ProcMainPgOpenAction on this page.
                Case "V"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcMainPgOpenAction()

                ' Delete follows the Draft pattern, redirecting from view mode and otherwise
                ' setting the mode to "D" and calling ProcDeleteAction. Add, Modify, Confirm,
                ' Approval, Reject, History, GetDraft, GetUnauthorised and Execute repeat it with
                ' their own codes and routines.
                Case "D"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcDeleteAction()
                    End If

                ' Add: from view mode the code "N" is stored and the page redirects; otherwise
                ' ProcAddAction runs with the mode set to "N".
                Case "N"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcAddAction()
                    End If

                ' Modify: from view mode the code "M" is stored and the page redirects; otherwise
                ' ProcEditAction runs with the mode set to "M".
                Case "M"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcEditAction()
                    End If

                ' Cancel differs from the other cases. From view mode a main page redirects and
                ' leaves at once, skipping the closing storage calls. A child page in view mode
                ' still sets the mode to "Z" and saves state, but does not redirect and goes on to
                ' the child-page branch below.
                Case "Z"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = False Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType, False)
                            ' Exit Function here means the closing storage calls are not repeated
                            ' after this redirect, unlike in the other redirecting cases.
                            Exit Function
                        End If
                    End If
                    ' On a child page Cancel always ends through ProcBtnUp and records BtnUp under
                    ' BtnTriggered in session, then exits before the closing storage calls. Only a
                    ' main page outside view mode reaches ProcCancelAction.
                    If IsChildPage = True Then
                        ProcBtnUp()
                        Session.Item("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcCancelAction()
                    End If

                ' Confirm follows the Draft pattern with the code "C".
                Case "C"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Passes True as the third argument, as Draft does, before
                        ' ProcConfirmAction runs.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If

                ' Approval: the code "A" is stored and the page redirects from view mode;
                ' otherwise ProcApprovalAction runs with the mode set to "A".
                Case "A"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcApprovalAction()
                    End If

                ' Reject: the code "R" is stored and the page redirects from view mode; otherwise
                ' ProcRejectAction runs with the mode set to "R".
                Case "R"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcRejectAction()
                    End If

                ' Clear redirects from view mode like the others.
                Case "L"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Outside view mode FnChangeColValues is not called, so the page keeps its
                        ' current mode while ProcClearAction runs.
                        ProcClearAction()
                    End If


                ' Print never redirects, even from view mode. It runs on this page under the mode
                ' "P" and then restores the previous mode.
                Case "P"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcPrintAction()

                    ' Restores the mode saved at the top of the method. Without this the page
                    ' would stay in "P" after printing.
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)

                ' History: the code "H" is stored and the page redirects from view mode; otherwise
                ' ProcGetHistoryAction runs with the mode set to "H".
                Case "H"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(StrScrId & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetHistoryAction()
                    End If


                ' GetDraft: the code "G" is stored and the page redirects from view mode;
                ' otherwise ProcGetDraftAction runs with the mode set to "G".
                Case "G"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(StrScrId & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetDraftAction()
                    End If

                ' GetUnauthorised: the code "U" is stored and the page redirects from view mode;
                ' otherwise ProcGetUnauthorised runs with the mode set to "U".
                Case "U"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(StrScrId & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetUnauthorised()
                    End If

                ' Execute redirects from view mode like the others. Outside view mode it runs on
                ' this page under the mode "E".
                Case "E"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcExecuteAction()
                        ' As with Print, the earlier mode is restored after execution, but only on
                        ' this non-redirect branch.
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                    End If

            End Select
            ' Saves the entity columns and dataset fields once more after the chosen action, so
            ' any mode change or state set by a Proc routine is stored. The redirect branches also
            ' reach this, because their redirects do not end the response. Only the early exits in
            ' Cancel skip it.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch
            ' Exceptions are rethrown unchanged with their original stack, so error handling is
            ' left to the caller.
            Throw
        End Try

    End Function

#End Region

#End Region

End Class
