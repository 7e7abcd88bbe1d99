' Handles toolbar button actions for this page, each identified by a one-letter code, inside a
' single dispatcher function. Every branch except the silent path first writes an audit row naming
' the action. When the current operation tag is "V", the branch records the code in Session under
' the screen id plus "CALLED", updates the tag, stores entity columns and dataset fields, and
' redirects to StrAddPageName with the page's query values. Otherwise it updates the tag and calls
' the page's matching Proc handler in place. After the Select, storage runs again unless a branch
' exited early.
Imports System.Web.UI.WebControls
Imports TTUTILS.CommonUtils
Imports TTUTILS
Imports System.Web.UI
Imports System.Web
Imports System.Web.Configuration
Imports DAL_LOANS
Imports DAL_SYSTEM_ADMIN
Imports DAL_CASA
Imports DAL_SOL
Imports BAL_COMMON
Imports DAL_GL
Imports System.Data.SqlClient
Imports DAL_HR
Imports OM_LOANS
Imports BAL_HR
Imports DAL_COMMON_TRANSFERS
Imports DAL_CLEARING
Imports DAL_CREDIT
Imports DAL_INSURANCE
Imports DAL_LOAN
Imports DAL_INVESTMENT
Imports BAL_Zakat
Imports OMR_LONDTSCMN


Partial Class UL_LON_ERT
    Inherits System.Web.UI.Page


#Region "Mega Change For UI"
    ''' <summary>
    ''' Dispatches one toolbar action code; blnFrmShowMsg set to True suppresses the audit rows in
    ''' every branch but changes nothing else, and codes that match no Case fall straight through to
    ''' the storage calls at the end.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try

            ' If Toolbar validation is not needed from UI put that in If condition ...
            If blnFrmShowMsg = False And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If
            ' Keeps the last character of the current operation tag in ViewState so the Print and
            ' Execute branches can put the tag back after their handlers run; for example a tag of
            ' "M" leaves PreTBAction as "M" before any branch changes it.
            ViewState.Item("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)

            ' These four values are read once from the hidden query-string field and reused to
            ' rebuild the redirect URL in every branch that leaves the page, so the target page
            ' receives the same ACR, MID, SCR and MPT values this page was opened with.
            Dim strMId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            Dim strMPT As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            Dim strAcr As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            Select Case Action
                Case "F"
                    ' The audit row uses the session user, the MID value and today's date
                    ' formatted with Global_asax.DateFormat, with a label naming the action, here
                    ' "Draft".
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If
                    ' A tag of "V" means the "V" branch below has already run on this page, so the
                    ' action is handed to another page instead of being processed here.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' The key combines the screen id with "CALLED"; for a screen id of "S1"
                        ' the session entry "S1CALLED" holds "F".
                        Session.Add(strScrId + "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action) 'Draft button pressed
                        ' Storing entity columns and dataset fields before redirecting puts the
                        ' current values in storage and session ahead of the page change; these
                        ' calls run once more after the Select because the redirect does not stop
                        ' this method.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            ' Passing False to Response.Redirect does not end the request, so
                            ' execution continues past the Select to the trailing storage calls;
                            ' child pages add CHILD=YES to the URL.
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMId & "&SCR=" & strScrId & "&MPT=" & strMPT, False)
                        End If
                    Else
                        ' Draft and Confirm are the only branches that pass True as the third
                        ' argument to FnChangeColValues; the others use the two-argument form.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If
                Case "V"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    ' Unlike most actions, "V" has no redirect path; it always sets the tag to "V"
                    ' and opens the main page, which is what later makes other actions take the
                    ' redirect route.
                    FnChangeColValues("evOprtnTag", Action) 'Main page Open Pressed
                    ProcMainPgOpenAction()
                Case "D"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If
                    ' Same pattern as Draft: from the "V" state the delete request is recorded in
                    ' Session and redirected, otherwise it is processed on this page.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action) 'Delete button pressed
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMId & "&SCR=" & strScrId & "&MPT=" & strMPT, False)
                        End If
                    Else
                        ' Outside the "V" state the tag becomes "D" before ProcDeleteAction runs,
                        ' so the handler sees the new tag.
                        FnChangeColValues("evOprtnTag", Action) 'Delete button pressed
                        ProcDeleteAction()
                    End If
                Case "N"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If
                    ' From the "V" state an add request is passed to the other page with "N"
                    ' stored under the screen key.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action) 'New Add pressed
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMId & "&SCR=" & strScrId & "&MPT=" & strMPT, False)
                        End If
                    Else
                        ' The tag is set to "N" before ProcAddAction, matching the order used by
                        ' the other in-place branches.
                        FnChangeColValues("evOprtnTag", Action) 'New Add pressed
                        ProcAddAction()
                    End If
                Case "M"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    ' Modify follows the same two-way split: redirect from "V", otherwise edit in
                    ' place.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action) 'Modify Data pressed
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMId & "&SCR=" & strScrId & "&MPT=" & strMPT, False)
                        End If
                    Else
                        ' ProcEditAction runs after the tag has been switched to "M".
                        FnChangeColValues("evOprtnTag", Action) 'Modify Data pressed
                        ProcEditAction()
                    End If
                Case "Z"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If
                    ' Cancel is the only branch with a different flow: its outcome depends on both
                    ' the "V" state and whether this is a child page.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action) 'Cancel Button Pressed
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' From "V" on a non-child page the method redirects and exits at once,
                        ' skipping the trailing storage calls that every other redirecting branch
                        ' reaches.
                        If Not IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMId & "&SCR=" & strScrId & "&MPT=" & strMPT, False)
                            Exit Function
                        End If
                    End If
                    ' On a child page Cancel always ends here, after ProcBtnUp and marking
                    ' BtnTriggered as "BtnUp"; if the tag was not "V" it is left unchanged, and
                    ' the trailing storage calls are skipped.
                    If IsChildPage Then
                        ProcBtnUp()
                        Session.Item("BtnTriggered") = "BtnUp"
                        Exit Function
                    End If

                    ' Reached only on a non-child page whose tag is not "V"; the tag becomes "Z"
                    ' before ProcCancelAction.
                    FnChangeColValues("evOprtnTag", Action) 'Cancel Button Pressed
                    ProcCancelAction()
                Case "C"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If
                    ' Confirm from the "V" state is redirected with "C" stored under the screen
                    ' key.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action) 'Confirm Button Pressed
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMId & "&SCR=" & strScrId & "&MPT=" & strMPT, False)
                        End If
                    Else
                        ' Confirm in place uses the three-argument call with True, like Draft,
                        ' before ProcConfirmAction.
                        FnChangeColValues("evOprtnTag", Action, True) 'Confirm Button Pressed
                        ProcConfirmAction()
                    End If
                Case "A"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If
                    ' Approve from the "V" state is redirected with "A" stored under the screen
                    ' key.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action) 'Approve Button Pressed
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMId & "&SCR=" & strScrId & "&MPT=" & strMPT, False)
                        End If
                    Else
                        ' The tag becomes "A" before ProcApprovalAction runs.
                        FnChangeColValues("evOprtnTag", Action) 'Approve Button Pressed
                        ProcApprovalAction()
                    End If
                Case "R"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If
                    ' Reject from the "V" state is redirected with "R" stored under the screen
                    ' key.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action) 'Reject Button Pressed
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMId & "&SCR=" & strScrId & "&MPT=" & strMPT, False)
                        End If
                    Else
                        ' The tag becomes "R" before ProcRejectAction runs.
                        FnChangeColValues("evOprtnTag", Action) 'Reject Button Pressed
                        ProcRejectAction()
                    End If
                Case "L"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If
                    ' Clear from the "V" state is redirected with "L" stored under the screen key.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMId & "&SCR=" & strScrId & "&MPT=" & strMPT, False)
                        End If
                    Else
                        ' In place, Clear is the only handler called without first changing the
                        ' tag, so ProcClearAction sees the previous tag.
                        ProcClearAction()
                    End If
                Case "P"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If
                    ' Print never redirects: the tag is set to "P" only while ProcPrintAction runs
                    ' and then restored, so a tag of "M" becomes "P" and returns to "M".
                    FnChangeColValues("evOprtnTag", Action)
                    ProcPrintAction()
                    FnChangeColValues("evOprtnTag", ViewState.Item("PreTBAction"))
                Case "H"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    ' History from the "V" state is redirected with "H" stored under the screen
                    ' key.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action) 'History Button Pressed
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMId & "&SCR=" & strScrId & "&MPT=" & strMPT, False)
                        End If
                    Else
                        ' The tag becomes "H" before ProcGetHistoryAction runs.
                        FnChangeColValues("evOprtnTag", Action) 'History Button Pressed
                        ProcGetHistoryAction()
                    End If
                Case "G"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    ' Get Draft from the "V" state is redirected with "G" stored under the screen
                    ' key.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action) 'GetDraft Button Pressed
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMId & "&SCR=" & strScrId & "&MPT=" & strMPT, False)
                        End If
                    Else
                        ' The tag becomes "G" before ProcGetDraftAction runs.
                        FnChangeColValues("evOprtnTag", Action) 'GetDraft Button Pressed
                        ProcGetDraftAction()
                    End If
                Case "U"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    ' From the "V" state the "U" request is redirected with "U" stored under the
                    ' screen key.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMId & "&SCR=" & strScrId & "&MPT=" & strMPT, False)
                        End If
                    Else
                        ' The tag becomes "U" before ProcGetUnauthorised runs.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetUnauthorised()
                    End If

                Case "E"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If
                    ' Execute from the "V" state is redirected like the other actions, and there
                    ' the tag stays "E".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMId & "&SCR=" & strScrId & "&MPT=" & strMPT, False)
                        End If
                    Else
                        ' In place, Execute behaves like Print: the tag is "E" only during
                        ' ProcExecuteAction and is then restored from PreTBAction.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        FnChangeColValues("evOprtnTag", ViewState.Item("PreTBAction"))
                    End If

            End Select

            ' Runs after every branch except the Cancel paths that exit early, including branches
            ' that already stored these values before redirecting, so the final tag and field
            ' values are always written again.
            AsgnEntColintoStorage()

            AsgnDsfldsintoSession()


        Catch Excep As Exception
            ' Rethrows with the original stack trace, so callers handle every failure; the Try
            ' block adds no recovery of its own.
            Throw
        End Try

    End Function

#End Region

End Class
