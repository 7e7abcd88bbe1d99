' Dispatches one toolbar command letter for the page: it optionally writes an audit entry,
' switches the page's evOprtnTag column value and runs the matching Proc handler. When the current
' tag is "V", most commands do not run their handler on this request. Instead they store the
' chosen letter in session under the screen id plus "CALLED", persist page state through
' AsgnEntColintoStorage and AsgnDsfldsintoSession, and redirect to StrAddPageName, carrying the
' values read from the HdnPageQryStrVal hidden field. Outside that mode the handler runs in place.
' Print and Execute put the entry tag letter back after running, and every path except the Cancel
' early exits persists state again after End Select.
#Region "Imports"
Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.Services
Imports System.Web.Script.Serialization
Imports TTUtils.CommonUtils
Imports TTUtils
Imports WELNONOFRW
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.AppGlobal
Imports WELNONOFRW.FRW.TTConstant
Imports WELNONOFRW.FRW.TTButton
Imports WELNONOFRW.FRW.TTGridView
Imports WELNONOFRW.FRW.TTCombobox
Imports WELNONOFRW.FRW.TTAutoComplete
Imports WELNONOFRW.FRW.TTTextbox
Imports WELNONOFRW.FRW.TTProgrammability
Imports WELNONOFRW.FRW.TTReports
Imports WELNONOFRW.FRW.TTRichTexbox
Imports WELNONOFRW.FRW.TTFormating
Imports WELNONOFRW.FRW.TTDateAndTime
Imports WELNONOFRW.FRW.TTEncrptDcrpt
Imports WELNONOFRW.FRW.TTAuditTrail
Imports OM_LOANS
Imports DAL_LOANS
#End Region

Partial Class UL_SecuredLoan_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Action is a one-letter toolbar code matched in the Select below. Passing blnFrmShowMsg as
    ''' True skips the audit write in every case and leaves the rest of each case unchanged. The
    ''' default False means each plain call is audited.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)

        Try

            ' Right(..., 1) keeps only the last character of the current tag, so a tag of "V"
            ' gives "V" and a tag ending in "M" gives "M".
            Dim tbAction As String = Right(FnRtnColValue("evOprtnTag"), 1)
            If blnFrmShowMsg = False And tbAction = Action Then

            End If

            ' Saves the tag letter as it stood on entry, before any case changes it. Print and
            ' Execute read it back to restore the tag afterwards. Keeping it in ViewState means it
            ' is carried with this page's postbacks, not shared across screens.
            ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)
            ' These four values come from the hidden field, not the live query string. They are
            ' reused unchanged in every redirect URL below, in the order ACR, MID, SCR, MPT,
            ' followed by SCRTYP from StrScrType.
            Dim StrMenuId As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            Dim StrScreenId As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            Dim StrMenuPath As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            Dim StrAccessRights As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)

            ' An Action letter with no matching Case runs nothing here and falls straight through
            ' to the state persistence after End Select.
            Select Case Action
                ' Most cases repeat one pattern. They audit unless blnFrmShowMsg is True. Then, if
                ' the tag is "V", they hand off to the add page; otherwise they switch the tag and
                ' run their own handler.
                Case "F" ''Draft
                    ' The audit row carries the session's UNQID and evUsrId, the menu id, today's
                    ' date formatted with Global_asax.DateFormat, and a label. Labels do not
                    ' always match the letter's comment: "N" logs "Add", "G" logs "GetDraft" and
                    ' "U" logs "GetUnauthorised".
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), _
                        "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If

                    ' This compares the full tag value, not just the last character taken at
                    ' entry. Only an exact "V" triggers the hand-off.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' Records which command caused the hand-off under a key built from the
                        ' screen id. For example, screen id "S1" gives key "S1CALLED" with value
                        ' "F". Session.Add replaces any earlier value stored under that key.
                        Session.Add(StrScreenId & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action, False)
                        ' State is written out after the tag switch, so the stored copy already
                        ' holds "F" when the redirect is issued.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If Me.IsChildPage = True Then
                            ' Redirect with endResponse False does not stop this method. Execution
                            ' continues to End Select, so AsgnEntColintoStorage and
                            ' AsgnDsfldsintoSession run a second time. Child pages get CHILD=YES
                            ' appended after SCRTYP; top-level pages get the same URL without it.
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & Me.StrScrType, False)
                        End If

                    Else
                        ' Draft and Confirm are the only cases that pass True as the third
                        ' argument of FnChangeColValues; every other call in this method passes
                        ' False.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If

                ' View never redirects. It always switches the tag to "V" and runs
                ' ProcMainPgOpenAction, which puts the page into the state that the other cases
                ' test for.
                Case "V" ''View
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), _
                        "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    ' Because the tag becomes "V" here, the next toolbar command on this page
                    ' takes the hand-off branch instead of running in place.
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcMainPgOpenAction()

                Case "D" ''Delete
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), _
                        "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScreenId & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If Me.IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & Me.StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcDeleteAction()
                    End If
                ' New is audited under the label "Add". Outside view mode it keeps the tag "N" and
                ' runs ProcAddAction.
                Case "N" ''New
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), _
                        "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScreenId & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If Me.IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & Me.StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcAddAction()
                    End If
                ' Modify follows the same hand-off pattern and, run in place, calls
                ' ProcEditAction.
                Case "M" ''Modify
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), _
                        "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScreenId & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If Me.IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & Me.StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcEditAction()
                    End If
                ' Cancel differs from the other hand-off cases. Child pages never redirect, and
                ' both of its exits leave the function before the final persistence calls.
                Case "Z" ''Cancel

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), _
                        "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If
                    ' In view mode on a top-level page this redirects and exits at once. On a
                    ' child page it only stores "Z", switches the tag and persists state, then
                    ' continues into the child branch below.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScreenId & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If Not Me.IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & Me.StrScrType, False)
                            Exit Function
                        End If
                    End If
                    ' Child pages run ProcBtnUp and set Session BtnTriggered to "BtnUp" before
                    ' exiting. The tag here is only "Z" if the view-mode block above already set
                    ' it.
                    If Me.IsChildPage = True Then
                        Call ProcBtnUp()
                        Session.Item("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        ' Top-level pages outside view mode switch the tag to "Z", run
                        ' ProcCancelAction and then fall through to the final persistence.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcCancelAction()
                    End If
                ' Confirm mirrors Draft, including the True third argument when run in place
                ' through ProcConfirmAction.
                Case "C" ''Confirm
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), _
                        "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScreenId & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If Me.IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & Me.StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If
                ' Approval and Reject below both use the standard hand-off and pass False when run
                ' in place.
                Case "A" ''Approval
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), _
                        "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScreenId & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If Me.IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & Me.StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcApprovalAction()
                    End If
                Case "R" ''Reject
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), _
                        "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScreenId & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If Me.IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & Me.StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcRejectAction()
                    End If
                ' Clear is the one hand-off case whose in-place branch leaves the tag alone.
                Case "L" ''Clear
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), _
                        "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScreenId & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If Me.IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & Me.StrScrType, False)
                        End If
                    Else
                        ' ProcClearAction runs without a tag change, so the page keeps its current
                        ' mode letter.
                        ProcClearAction()
                    End If
                ' Print never hands off to the add page, even when the tag is "V"; it always runs
                ' in place.
                Case "P" ''Print
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), _
                        "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcPrintAction()
                    ' Puts back the letter saved at entry. For example, entering with "M" sets "P"
                    ' for printing and then restores "M". PreTBAction holds only the last
                    ' character, so a longer tag comes back as that single character.
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                Case "H" ''History
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), _
                        "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScreenId & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If Me.IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & Me.StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetHistoryAction()
                    End If

                ' Opens the draft window, audited as "GetDraft"; in place it runs
                ' ProcGetDraftAction with the tag set to "G".
                Case "G" '' For The Draft Window
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), _
                       "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScreenId & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If Me.IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & Me.StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetDraftAction()
                    End If


                ' Opens the unauthorised grid, audited as "GetUnauthorised"; in place it runs
                ' ProcGetUnauthorised with the tag set to "U".
                Case "U" '' For Unauthorize Grid Open 
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), _
                        "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScreenId & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If Me.IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & Me.StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetUnauthorised()
                    End If

                ' Execute hands off like the others when in view mode, and in that case the tag
                ' stays "E".
                Case "E" '' Execute 
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), _
                        "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScreenId & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If Me.IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & Me.StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcExecuteAction()
                        ' Run in place, Execute restores the entry letter just as Print does. For
                        ' example, "M" is set to "E" for ProcExecuteAction and then back to "M".
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                    End If

            End Select

            ' Persists page state after whatever ran above, including after a redirect has been
            ' issued with endResponse False. Only the Cancel exits skip these calls.
            Call AsgnEntColintoStorage()
            Call AsgnDsfldsintoSession()

        Catch

            ' Throw without an argument rethrows the caught exception unchanged, so the caller
            ' receives the original error and its stack trace.
            Throw
        End Try
    End Function
End Class
