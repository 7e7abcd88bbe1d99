' Dispatches a toolbar press on the jewel loan view page, given as a one-letter action code, to
' the matching page procedure. Each code writes a screen audit row unless blnFrmShowMsg is True.
' It then checks the operation tag in evOprtnTag. In view mode "V", most codes save the chosen
' letter in session under the screen id plus "CALLED" and redirect the browser to StrAddPageName
' with the query-string ids. In any other mode, the tag is switched and the matching Proc handler
' runs on this page. Entity columns and dataset fields are written to storage and session after
' the Select, except on cancel paths that jump to L0.
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.HttpContext
Imports System.Web.HttpServerUtility

Partial Public Class UL_JewelLoan_View
    Inherits System.Web.UI.Page

#Region "FnToolbarActions Method"
    ''' <summary>Function to perform Actions</summary>

    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        ' The function declares no return type and never assigns a result, so callers get Nothing
        ' back. Its effects show only through evOprtnTag, Session, ViewState, the audit rows and
        ' any redirect.
        Try

            If Not (blnFrmShowMsg) And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If

            ' The last character of the tag is saved before any case changes it, because Print and
            ' Execute set the tag back to it after their handler. Example: the tag is "M" and
            ' Action is "P". PreTBAction becomes "M", the tag is "P" while ProcPrintAction runs,
            ' then it returns to "M".
            Me.ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)

            Dim StrMnuId, StrScrId, StrMptId, StrAcr As String
            ' These four ids are parsed out of the hidden field HdnPageQryStrVal rather than the
            ' live query string. They are used only to rebuild the redirect URL, in the fixed
            ' order ACR, MID, SCR, MPT.
            StrMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            StrMptId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            StrAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)

            ' Each case handles one letter. A code not listed here skips the Select entirely and
            ' reaches only the final storage calls, with no audit row.
            Select Case Action
                Case "F"
                    If Not (blnFrmShowMsg) Then
                        ' Every case logs a screen audit row with the session's unique id, the
                        ' user id, the menu id, today's date formatted with Global_asax.DateFormat
                        ' and a label for the action. Passing blnFrmShowMsg as True suppresses
                        ' only this row; the rest of the case still runs.
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If

                    ' In view mode the action is not handled here but handed to the add page. Any
                    ' other current tag means the page is already in an edit state, so the Proc
                    ' handler runs in place.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' The session key combines the screen id with "CALLED". Example: with
                        ' StrScrId "S1", Session("S1CALLED") becomes "F". Session.Add replaces an
                        ' existing value under the same key, so only the latest pressed code is
                        ' kept per screen.
                        Session.Add(StrScrId + "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action)

                        'Code for insert values in u_comp tbl
                        AsgnEntColintoStorage()
                        ' Entity columns and dataset fields are written before the redirect so the
                        ' values current at the press are stored when the request leaves this
                        ' page.
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            ' Redirect is called with False, so the response is not ended.
                            ' Execution falls through past End Select, and the two storage calls
                            ' at the end run a second time for this request. The only difference
                            ' between the branches is the trailing "&CHILD=YES".
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        ' Unlike most cases, Draft passes True as a third argument to
                        ' FnChangeColValues; only Confirm does the same.
                        FnChangeColValues("evOprtnTag", Action, True)
                        'Call Invkaction function
                        ProcDraftAction()
                    End If


                ' View has no view-mode check and no redirect. It always switches the tag to "V"
                ' and reopens the main page through ProcMainPgOpenAction.
                Case "V"
                    If Not (blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ProcMainPgOpenAction()

                Case "D"
                    If Not (blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If

                    ' Delete follows the same view-mode pattern as Draft. The only difference is
                    ' that the saved code is "D" and ProcDeleteAction is the handler used outside
                    ' view mode.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId + "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action)

                        'Code for insert values in u_comp tbl
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        'Call Invkaction function
                        ProcDeleteAction()
                    End If

                Case "N"

                    If Not (blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If

                    ' Add follows the same pattern. Outside view mode the tag becomes "N" before
                    ' ProcAddAction runs.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId + "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action)

                        'Code for insert values in u_comp tbl
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        'Call InvkAction Function
                        ProcAddAction()
                    End If

                Case "M"
                    If Not (blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If

                    ' Modify follows the same pattern. Outside view mode the tag becomes "M"
                    ' before ProcEditAction runs.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId + "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action)

                        'Code for insert values in u_comp tbl
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        'Call InvkEdtAction Function
                        ProcEditAction()
                    End If

                ' Cancel differs from the other codes because a child page never redirects. A
                ' child page always ends in ProcBtnUp, whatever the current tag.
                Case "Z"
                    If Not (blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Cancel")

                    End If
                    ' In view mode the tag becomes "Z" and values are stored for both page kinds.
                    ' Only a top-level page redirects from inside this block.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId + "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action)

                        'Code for insert values in u_comp tbl
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If Not (IsChildPage) Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType, False)
                            ' Jumping to L0 skips the storage calls after the Select. A top-level
                            ' cancel in view mode therefore stores its values once, not twice as
                            ' the other redirect paths do.
                            GoTo L0
                        End If
                    End If

                    ' This point is reached by a child page from any mode and by a top-level page
                    ' that was not in view mode. For a child page in view mode, the tag has
                    ' already been set to "Z" above.
                    If IsChildPage Then
                        ProcBtnUp()
                        'Code added for parent grid refresh
                        Session("BtnTriggered") = "BtnUp"
                        ' The child path also jumps to L0. No storage call runs after ProcBtnUp,
                        ' and the BtnTriggered flag is left set in session.
                        GoTo L0
                    Else
                        ' A top-level page outside view mode switches the tag to "Z" and runs
                        ' ProcCancelAction. It then falls through to the final storage calls as
                        ' usual.
                        FnChangeColValues("evOprtnTag", Action)
                        'Call InvkEdtAction Function
                        ProcCancelAction()
                    End If

                Case "C"
                    If Not (blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId + "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action)

                        'Code for insert values in u_comp tbl
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        ' Confirm also uses the three-argument form of FnChangeColValues with
                        ' True, like Draft.
                        FnChangeColValues("evOprtnTag", Action, True)
                        'Call Invkaction function
                        ProcConfirmAction()
                    End If


                Case "A"
                    If Not (blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If

                    ' Approval and Reject below repeat the view-mode redirect pattern. Their
                    ' handlers outside view mode are ProcApprovalAction and ProcRejectAction.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId + "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action)

                        'Code for insert values in u_comp tbl
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        'Call Invkaction function
                        ProcApprovalAction()
                    End If

                Case "R"
                    If Not (blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId + "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action)

                        'Code for insert values in u_comp tbl
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else

                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        'Call Invkaction function
                        ProcRejectAction()
                    End If

                Case "L"
                    If Not (blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If


                    ' Clear uses the view-mode redirect like the others.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId + "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action)

                        'Code for insert values in u_comp tbl
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        ' Outside view mode, Clear does not change evOprtnTag. ProcClearAction
                        ' runs with the tag the page already had.
                        ProcClearAction()
                    End If


                ' Print has no view-mode branch and never redirects, so it behaves the same in
                ' every mode.
                Case "P"
                    If Not (blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If

                    FnChangeColValues("evOprtnTag", Action)
                    ProcPrintAction()
                    ' The tag is restored from the value saved at the start of the call. This
                    ' keeps the print a temporary mode, so the page returns to whatever mode it
                    ' was in before.
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"))

                Case "H"
                    If Not (blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If

                    ' History, GetDraft and GetUnauthorised below repeat the view-mode redirect
                    ' pattern. Each sets its own letter as the tag before running its handler.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId + "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action)

                        'Code for insert values in u_comp tbl
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()
                    End If


                Case "G"
                    If Not (blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId + "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action)

                        'Code for insert values in u_comp tbl
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetDraftAction()
                    End If

                Case "U"
                    If Not (blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId + "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetUnauthorised()
                    End If

                Case "E"
                    If Not (blnFrmShowMsg) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If


                    ' Execute redirects from view mode like the other codes.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId + "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action)

                        'Code for insert values in u_comp tbl
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMptId & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        ' Outside view mode, Execute restores the saved tag after
                        ' ProcExecuteAction, just as Print does. The tag "E" is therefore visible
                        ' only while the handler runs.
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"))
                    End If

            End Select

            'Code for insert / update u_comp tbl
            AsgnEntColintoStorage()
            ' These calls write entity columns and dataset fields after every path except the two
            ' cancel jumps to L0. On redirect paths they run again after the earlier calls in the
            ' same case.
            AsgnDsfldsintoSession()

        Catch
            ' A bare Throw rethrows the caught exception with its original stack trace. Any
            ' failure in an audit call, a handler or a storage call reaches the caller unchanged,
            ' and the storage calls after it do not run.
            Throw
        End Try
' L0 sits after the Try block. A jump here ends the function without running the final storage
' calls.
L0:
    End Function

#End Region


End Class
