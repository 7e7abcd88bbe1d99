' Dispatches a one-letter toolbar action for this screen. Each action first writes an audit entry
' and then either hands the action off to the add page or runs a matching handler on the current
' page. When the evOprtnTag column value equals "V", the page is only viewing, so the chosen
' action is saved in session under the screen id, the tag is switched, page data is stored, and
' the browser is redirected with the same ACR, MID, SCR and MPT values. In any other mode the tag
' is switched and a Proc handler does the work in place. After the Select, entity columns and
' dataset fields are stored again, so most paths leave storage and session matching the final tag.
#Region "Imports Directives"
Imports System
Imports TTDataAccess
Imports TTUser
Imports TTConfig
Imports TTControlHelper
Imports TTSectionHelper

Imports System.Web.UI
Imports System.Web.UI.Page
Imports System.Web.UI.WebControls


Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports [Namespace].TTConstants
Imports TTConstants

Imports TTDateWeb

Imports WELNONOFRW.FRW

Imports DAL_LOANS
Imports OM_LOANS
Imports TTtext


#End Region

Partial Public Class UL_ColtRltDetls_Add
    Inherits System.Web.UI.Page

#Region "Toolbar Actions"
    'Main Toolbar Actions procedure

    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        '- This Procedure Call Based on when user click toolbar buttonactions.

        Try
            ' These hold the four values that are copied into every redirect URL below, in the
            ' order ACR, MID, SCR, MPT.
            Dim strMenuId As String, strScrId As String, strMenuPath As String, strAcr As String
            If blnFrmShowMsg = False And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If

            ' Saves the last character of the current tag before any case changes it; only the "E"
            ' branch reads it back. Example: with the tag "M", choosing "E" stores "M", runs the
            ' execute handler under "E", then resets the tag to "M".
            ViewState.Add("PreTBAction", Right(FnRtnColValue("evOprtnTag"), 1))

            ' All four values are read from the HdnPageQryStrVal hidden field and pasted unchanged
            ' into the redirect query strings.
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            strMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            strAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)


            ' Unless a case says otherwise, each case follows one pattern: audit unless
            ' blnFrmShowMsg is True, then either redirect from view mode or change the tag and
            ' call one handler. An Action that matches no case does nothing here but still reaches
            ' the storage calls after the Select.
            Select Case Action
                Case "F"
                    If blnFrmShowMsg = False Then
                        ' The audit call passes the session's UNQID and evUsrId, the MID value and
                        ' today's date formatted with Global_asax.DateFormat; only the last
                        ' argument changes between cases. A call made with blnFrmShowMsg True
                        ' leaves no audit entry for the action.
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If
                    ' In view mode no handler runs here; the pending action is left in session and
                    ' the add page is requested instead.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' The key is prefixed with the screen id, so each screen keeps its own
                        ' pending action. Session.Add replaces any earlier value under the same
                        ' key.
                        Session.Add(strScrId & "CALLED", Action)
                        ' The tag is changed before the two storage calls, so the stored copy
                        ' already carries the new action letter.
                        FnChangeColValues("evOprtnTag", Action)
                        ' Entity columns go to storage and dataset fields to session before
                        ' redirecting, so the page state is saved outside this page instance.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            ' With endResponse False the response is not ended, so execution
                            ' continues, leaves the Select and runs the storage calls at the end a
                            ' second time. The CHILD=YES suffix is added only for a child page.
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)

                        End If

                    Else
                        ' Here, and in the Confirm case, the tag is changed with the third
                        ' argument True; the other handler branches use the two-argument form.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If

                ' View is the only case with no view-mode branch: it always sets the tag to "V"
                ' and calls ProcMainPgOpenAction.
                Case "V"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ProcMainPgOpenAction()

                ' Delete follows the common pattern; outside view mode ProcDeleteAction runs.
                Case "D"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrId & "CALLED", Action)
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcDeleteAction()
                    End If

                ' Add follows the common pattern; outside view mode ProcAddAction runs.
                Case "N"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", Action)
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()
                    End If

                ' Modify follows the common pattern; outside view mode ProcEditAction runs.
                Case "M"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", Action)
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcEditAction()
                    End If

                ' Cancel differs from the pattern. A non-child page in view mode redirects and
                ' exits at once. A child page never reaches ProcCancelAction. A child page in view
                ' mode still saves the CALLED key, switches the tag and stores the page before
                ' going up.
                Case "Z"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", Action)
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' Only a non-child page redirects here; a child page falls through to the
                        ' child check below.
                        If Not IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                            ' Exit Function skips the storage calls after the Select; they already
                            ' ran just above.
                            Exit Function
                        End If

                    End If

                    ' Every child page reaches this branch, whatever its mode. Outside view mode
                    ' the tag is left unchanged, and the function exits without the final storage
                    ' calls.
                    If IsChildPage Then
                        ProcBtnUp()
                        ' The flag is set after ProcBtnUp returns, so ProcBtnUp itself runs before
                        ' this value is in session.
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function

                    Else
                        ' Only a non-child page that is outside view mode reaches this call.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcCancelAction()
                    End If

                ' Confirm matches Draft: outside view mode the tag change passes True and
                ' ProcConfirmAction runs.
                Case "C"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", Action)
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If

                ' Approval follows the common pattern; outside view mode ProcApprovalAction runs.
                Case "A"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", Action)
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()
                    End If

                ' Reject follows the common pattern; outside view mode ProcRejectAction runs.
                Case "R"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", Action)
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()
                    End If

                ' Clear switches the tag to "L" only in view mode.
                Case "L"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", Action)
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)

                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                        End If
                    Else
                        ' No tag change precedes this call, so the tag keeps its previous letter
                        ' while clearing.
                        ProcClearAction()
                    End If

                ' Print makes no view-mode check, calls no handler and does not redirect; it only
                ' audits and sets the tag to "P".
                Case "P"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If
                    FnChangeColValues("evOprtnTag", Action)

                ' History follows the common pattern; outside view mode ProcGetHistoryAction runs.
                Case "H"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", Action)
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()
                    End If

                ' GetDraft follows the common pattern; outside view mode ProcGetDraftAction runs.
                Case "G"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", Action)
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetDraftAction()
                    End If

                ' GetUnauthorised follows the common pattern; outside view mode
                ' ProcGetUnauthorised runs.
                Case "U"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", Action)
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetUnauthorised()
                    End If

                ' Execute is the only case that puts the tag back after its handler, so the page
                ' returns to the mode it was in before.
                Case "E"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", Action)
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        ' Restores the letter saved in ViewState at the top, passing False as the
                        ' third argument, unlike the True used by Draft and Confirm.
                        FnChangeColValues("evOprtnTag", CStr(ViewState("PreTBAction")), False)
                    End If
            End Select
            ' Runs after every case except the Cancel paths that exit early, so storage and
            ' session reflect the tag as each case left it. In the view-mode branches this repeats
            ' the calls made before the redirect.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch
            ' Rethrows the caught exception unchanged, keeping its stack trace; nothing is logged
            ' or cleaned up here.
            Throw
        End Try
    End Function

#End Region

End Class
