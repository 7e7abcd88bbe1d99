' Routes a one-letter toolbar action code to this page's handler, first writing an audit entry
' unless the call comes from a short-message invocation. The current operation tag decides the
' path. When the tag is "V", most actions do not run here: the new code goes into session under
' the screen id plus "CALLED", state is stored, and the browser is redirected to the add page with
' the query values rebuilt. Otherwise the tag is set and the matching Proc handler runs in place.
' Every path that does not exit early ends by storing entity and dataset state again.
Imports VB = Microsoft.VisualBasic
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Security.Cryptography
Imports System.Math
Imports System.Data.OleDb
Imports System.Security.Cryptography.X509Certificates
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports ClosedXML.Excel
Imports WELNONOFRW.FRW
Imports WELNONO.FRW
Imports WELNONO.CTR
Imports OM_LOANS.OM_LOANS
Imports OM_LOANS.OM_LOANS.ProjOM
Imports DAL_LOANS.DAL_LOANS
Imports DAL_LOANS.DAL_LOANS.ProjDAL
Partial Public Class UL_LnSuitfiles_Add
    Inherits System.Web.UI.Page

    '***********************

    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False) As Object
        '*If blnFrmShowMsg=True it is called for SM or Short Msg invocations from screen
        Dim strMenuId As String
        ' The menu id, menu path, access rights and screen id are read once so that every redirect
        ' below can carry them back in the same query-string order.
        Dim strMenuPath As String
        Dim strAccessRights As String
        Dim strScreenId As String
        ' The Catch only rethrows with a bare Throw, which keeps the original stack trace. Nothing
        ' is rolled back, so any session or tag change made before a failure stays in place.
        Try
            '* Audit Trail Entry for All Actions & Call Actions Only
            If blnFrmShowMsg = False And Microsoft.VisualBasic.Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
                '*Many-a-times the called/RP/LP scenarios when called from clients may cause multiple actions
                'to occur with a button click hence the check
            End If
            ' Only the last character of the tag is kept, taken before any case changes it. The
            ' Print and Execute branches use it to restore the tag after their handler runs, so
            ' those two actions do not leave the page in a new mode. For example, if the tag is
            ' "M", PreTBAction becomes "M", the tag is set to "P" for printing, and then it is set
            ' back to "M".
            Me.ViewState("PreTBAction") = Microsoft.VisualBasic.Right(FnRtnColValue("evOprtnTag"), 1)
            ' Each value is pulled from the single hidden field HdnPageQryStrVal by a
            ' FnPageQryStrVal key. The values therefore survive postbacks without reading
            ' Request.QueryString again.
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            strScreenId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            strMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            strAccessRights = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)

            ' An action code with no matching case writes no audit entry and calls no handler. It
            ' still reaches the state-storing calls after the Select.
            Select Case Action
                Case "F"
                    If blnFrmShowMsg = False Then
                        ' The audit row carries the session's UNQID and evUsrId, the menu id, and
                        ' today's date formatted with Global_asax.DateFormat. The last argument is
                        ' the label for the action, here "Draft".
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now().Date, Global_asax.DateFormat), "Draft")
                    End If
                    ' In the "V" state the draft is not processed here. The action is handed to
                    ' the add page through session and a redirect instead.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' The key is the screen id with "CALLED" appended, so a screen id of "S01"
                        ' gives the key "S01CALLED". Session.Add replaces any earlier value under
                        ' that key, so only the latest requested action is kept.
                        Session.Add(strScreenId & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action)
                        ' Entity columns and dataset fields must be stored before the redirect,
                        ' because the add page can only find them in storage and session.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' Child pages add CHILD=YES to the same query string, so the target page
                        ' knows it was opened as a child.
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                            '* Cannot use Page.Redirect() as redirects control to BtnDown() before finishing the following executions of this sub
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' The extra True argument is passed only here and in the Confirm branch.
                        ' Every other branch calls FnChangeColValues with two arguments.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If
                ' View has no "V"-state redirect. It always sets the tag to "V" and opens the main
                ' page here, which is the state the other branches test for.
                Case "V"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now().Date, Global_asax.DateFormat), "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ProcMainPgOpenAction()
                Case "D"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now().Date, Global_asax.DateFormat), "Delete")
                    End If
                    ' Delete follows the same pattern as Draft. From the "V" state the code "D"
                    ' goes to the add page; otherwise ProcDeleteAction runs on this page.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenId & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcDeleteAction()
                    End If
                Case "N"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now().Date, Global_asax.DateFormat), "Add")
                    End If
                    ' Add follows the same pattern. From the "V" state the code "N" is recorded
                    ' and the add page is opened; otherwise ProcAddAction runs here.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenId & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()
                    End If
                Case "M"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now().Date, Global_asax.DateFormat), "Modify")
                    End If
                    ' Modify follows the same pattern, recording "M" or calling ProcEditAction.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenId & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcEditAction()
                    End If
                Case "Z"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now().Date, Global_asax.DateFormat), "Cancel")
                    End If
                    ' Unlike the other branches, Cancel redirects from the "V" state only when the
                    ' page is not a child. It then exits, so the state-storing calls after the
                    ' Select are skipped; they already ran just above.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenId & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If Not (IsChildPage = True) Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                            Exit Function
                        End If
                    End If
                    ' A child page, whether or not it was in the "V" state, hands control to
                    ' ProcBtnUp and records "BtnUp" in session. It then leaves without calling
                    ' ProcCancelAction or the final storage calls.
                    If IsChildPage = True Then
                        ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    End If
                    ' This point is reached only on a non-child page outside the "V" state.
                    FnChangeColValues("evOprtnTag", Action)
                    ProcCancelAction()
                Case "C"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now().Date, Global_asax.DateFormat), "Confirm")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenId & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Confirm passes True as the third argument, like Draft, before
                        ' ProcConfirmAction runs.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If
                Case "A"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now().Date, Global_asax.DateFormat), "Approval")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenId & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Approval and Reject below share the Draft pattern, recording "A" or "R"
                        ' from the "V" state.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()
                    End If
                Case "R"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now().Date, Global_asax.DateFormat), "Reject")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenId & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()
                    End If
                Case "L"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now().Date, Global_asax.DateFormat), "Clear")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenId & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Clear is the only non-"V" branch that does not change the tag before its
                        ' handler, so ProcClearAction runs with whatever mode the page was already
                        ' in.
                        ProcClearAction()
                    End If
                ' Print has no "V"-state redirect. It always runs on this page.
                Case "P"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now().Date, Global_asax.DateFormat), "Print")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ProcPrintAction()
                    ' The tag is restored from the value saved before the Select. Only one
                    ' character was saved, so a longer tag value would come back shortened.
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"))
                Case "H"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now().Date, Global_asax.DateFormat), "History")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenId & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' History, GetDraft and GetUnauthorised below share the Draft pattern,
                        ' recording "H", "G" or "U" from the "V" state.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()
                    End If
                Case "G"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now().Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenId & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetDraftAction()
                    End If
                Case "U"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now().Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenId & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetUnauthorised()
                    End If
                Case "E"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now().Date, Global_asax.DateFormat), "Execute")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenId & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        ' Execute restores the previous tag only in the non-"V" branch. After a
                        ' redirect the tag stays "E" when the state is stored below.
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"))
                    End If
            End Select
            ' These calls run after every branch except the early exits in Cancel. They store any
            ' tag or data changes made by the handlers, and they also run after a redirect because
            ' the redirect does not end the response.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch
            Throw
        End Try
    End Function

    '***********************

End Class
