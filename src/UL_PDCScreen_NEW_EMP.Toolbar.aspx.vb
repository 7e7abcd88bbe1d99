' Dispatches a one-letter toolbar action for the page: it writes an audit entry, then either runs
' the matching Proc handler here or hands the action to the add page. The current mode is the
' "evOprtnTag" column value, read through FnRtnColValue and set through FnChangeColValues. When
' that mode is "V", most actions record their letter in Session under the screen id plus "CALLED",
' save page state and redirect using the MID, SCR, MPT and ACR values from the hidden query-string
' field. Otherwise the tag is switched and the handler runs on this page, and some actions also
' rebind both grids. AsgnEntColintoStorage and AsgnDsfldsintoSession then save state on every path
' except the early exits in Cancel.
Imports System.Web.Services
Imports System.Web.Script.Services
Imports ClosedXML.Excel
Imports ClosedXML
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports TTDataAccess
Imports WELNONOFRW.FRW
Imports System.Data.SqlClient
Imports OM_LOANS.LON
Imports DAL_LOANS.LON
Imports System.Configuration.ConfigurationManager
Imports Microsoft.VisualBasic

Partial Public Class UL_PDCScreen_NEW_EMP
    Inherits System.Web.UI.Page
#Region "Function Defination for UserOperations"
    ''' <summary>
    ''' Action is one of F, V, D, N, M, Z, C, A, R, L, P, H, G, U or E. Any other letter matches no
    ''' Case, so only the previous-tag capture and the closing storage calls run. When blnFrmShowMsg
    ''' is True, no audit row is written for any action.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)

        Try
            If Not blnFrmShowMsg And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If
            ' The last character of the tag before this action is kept in ViewState so that Print
            ' and Execute can put the page back into that mode afterwards. For example, a tag of
            ' "V" is saved here as "V" while "P" is set briefly.
            ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)
            ' All four values are parsed from the same hidden field, HdnPageQryStrVal, by their
            ' keys MID, SCR, MPT and ACR. Every redirect URL below reuses them, and StrScrId also
            ' forms the Session key prefix.
            Dim StrMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), StrMthPos = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT), StrAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            Dim StrAction As String = Action
            Select Case StrAction
                Case "F"    ' Draft
                    ' The audit row takes the session's UNQID and evUsrId, the literal "Screen",
                    ' the MID value, today's date formatted with Global_asax.DateFormat, and a
                    ' label naming the action; each branch passes its own label.
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session.Item("UNQID")), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If
                    ' In view mode the action is not carried out here. Its letter is stored in
                    ' Session, the tag is switched, page state is saved, and the browser is sent
                    ' to StrAddPageName with the same query-string values.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' The Session key is built from the screen id, so an SCR value of "101"
                        ' gives the key "101CALLED" holding "F". Session.Add on an existing key
                        ' replaces its value.
                        Session.Add(StrScrId & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            ' Child pages add CHILD=YES to an otherwise identical query string.
                            ' Passing False to Response.Redirect leaves the response running, so
                            ' execution continues past End Select and the two storage calls run a
                            ' second time.
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMthPos & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMthPos & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Outside view mode, Draft and Confirm are the only branches that pass
                        ' True as the third argument to FnChangeColValues; every other branch
                        ' passes False.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If
                ' View has no "V" check and no redirect: it always sets the tag, reloads the page
                ' through ProcMainPgOpenAction, then rebinds both grids.
                Case "V"    ' View Mode
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session.Item("UNQID")), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcMainPgOpenAction()
                    FnGridView()
                    FnGridView1()
                ' Like View, Delete binds both grids, but only outside view mode and only after
                ' its handler has run. Approval and GetUnauthorised follow the same order.
                Case "D"    ' Delete
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session.Item("UNQID")), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMthPos & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMthPos & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcDeleteAction()
                        FnGridView()
                        FnGridView1()
                    End If
                ' Follows the common shape; outside view mode it sets the tag and calls
                ' ProcAddAction without touching the grids.
                Case "N"    ' Add
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session.Item("UNQID")), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMthPos & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMthPos & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcAddAction()
                    End If

                Case "M"   'Edit Mode
                    ' FnGridProperty(2) runs before the audit and before the mode check, so it
                    ' applies on both the redirect path and the in-place path.
                    FnGridProperty(2)
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session.Item("UNQID")), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    ' Passes "M" through Session when redirecting, the same way the other actions
                    ' pass their own letter.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMthPos & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMthPos & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcEditAction()
                    End If

                ' Cancel differs from the other actions in how it exits. A non-child page in view
                ' mode redirects and leaves at once, and a child page never reaches
                ' ProcCancelAction.
                Case "Z"    ' Cancel
                    ' Like Edit, Cancel calls FnGridProperty first on every path, here with 3.
                    FnGridProperty(3)
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session.Item("UNQID")), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' Only non-child pages redirect from Cancel. A child page in view mode
                        ' stores its letter and state here and then falls through to the
                        ' child-page block below.
                        If Not IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMthPos & "&SCRTYP=" & StrScrType, False)
                            ' Exit Function skips the storage calls after End Select; they have
                            ' already run just above.
                            Exit Function
                        End If
                    End If
                    ' On a child page, in any mode, Cancel calls ProcBtnUp, sets Session
                    ' "BtnTriggered" to "BtnUp" and exits without changing the tag again or saving
                    ' state again.
                    If IsChildPage Then
                        ProcBtnUp()
                        Session.Item("BtnTriggered") = "BtnUp"
                        Exit Function
                    End If
                    ' Reached only by non-child pages whose tag was not "V" on entry.
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcCancelAction()
                Case "C"    ' Confirm
                    ' FnGridUpdate runs first on every Confirm path, before the audit and before
                    ' the mode check.
                    FnGridUpdate()
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session.Item("UNQID")), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMthPos & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMthPos & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' The tag is set with True before ProcConfirmAction runs, matching the
                        ' Draft branch.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If
                Case "A"    ' Approval
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session.Item("UNQID")), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If

                    ' Approval redirects from view mode like the others; outside it, the grids are
                    ' bound only after ProcApprovalAction returns.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMthPos & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMthPos & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcApprovalAction()
                        FnGridView()
                        FnGridView1()
                    End If

                Case "R"    'Reject
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session.Item("UNQID")), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMthPos & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMthPos & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcRejectAction()
                    End If


                ' Outside view mode, Clear is the one branch that leaves the tag unchanged and
                ' only calls ProcClearAction.
                Case "L"

                    'Clear
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session.Item("UNQID")), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMthPos & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMthPos & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ProcClearAction()
                    End If
                ' Print runs in any mode, with no mode check and no redirect.
                Case "P"    ' Print
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session.Item("UNQID")), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcPrintAction()
                    ' Restores the tag captured at the start. For example, from Edit the tag "M"
                    ' becomes "P" while ProcPrintAction runs and then "M" again, so the page stays
                    ' in Edit mode.
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                Case "H"    ' History
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session.Item("UNQID")), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMthPos & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMthPos & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetHistoryAction()
                    End If

                ' GetDraft follows the common shape: redirect with "G" from view mode, otherwise
                ' set the tag and call ProcGetDraftAction.
                Case "G"   ' GetDraft 
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session.Item("UNQID")), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMthPos & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMthPos & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetDraftAction()
                    End If

                ' Outside view mode, GetUnauthorised binds both grids after ProcGetUnauthorised
                ' returns.
                Case "U"    'GetUnAuthorised
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session.Item("UNQID")), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMthPos & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMthPos & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetUnauthorised()
                        FnGridView()
                        FnGridView1()
                    End If
                ' Besides Print, Execute is the only action that restores the earlier tag, and it
                ' does so only outside view mode; in view mode it redirects like the others.
                Case "E"    'Execute
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session.Item("UNQID")), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMthPos & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMthPos & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcExecuteAction()
                        ' For example, a page entered with tag "V" never reaches here, because it
                        ' redirected above; a tag of "M" is restored to "M" after
                        ' ProcExecuteAction.
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                    End If
            End Select
            ' Runs after every branch except the two early exits in Cancel, so state left by the
            ' handler and the new tag is saved. On redirect paths these calls repeat the ones made
            ' just before the redirect.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch
            Throw
        End Try
    End Function
#End Region
End Class
