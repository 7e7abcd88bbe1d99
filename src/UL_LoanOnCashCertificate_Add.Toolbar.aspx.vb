' Turns a one-letter toolbar action code into the page's handler for that operation, and writes a
' screen audit entry for it unless the caller suppresses that. The current operation tag, read
' through FnRtnColValue("evOprtnTag"), decides the path. When the tag is "V", most actions save
' the entry columns and dataset fields, leave the action letter in session under the screen id
' plus "CALLED", and redirect to StrAddPageName, rebuilding the query string from
' HdnPageQryStrVal. Otherwise the tag is set to the action and the matching Proc routine runs on
' the current request. The previous tag's last character is kept in ViewState("PreTBAction") so
' that print and execute can put it back.
Option Strict On

Imports TTConnection
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web
Imports TT.BO
Imports TT.BL
Imports TTConnManager
Imports WELNONOFRW.FRW
Imports ClosedXML.Excel
Imports System.Web.UI.HtmlControls

Partial Public Class UL_LoanOnCashCertificate_Add
    Inherits System.Web.UI.Page

#Region "Form Toolbar"

    ''' <summary>
    ''' Action is a single letter matched case-sensitively against the Select below; a letter with
    ''' no case skips the audit and handler and only reaches the storage calls at the end. Passing
    ''' blnFrmShowMsg as True skips the audit insert in every case, and the other steps still run.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False) As Object
        Try
            If blnFrmShowMsg = False And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If

            ' Right(…, 1) keeps only the last character of the tag, so a tag of "M" is saved as
            ' "M". This runs before any case changes the tag, which is what lets the P and E cases
            ' restore the earlier value.
            ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)
            ' The four query values are read from the hidden field HdnPageQryStrVal by key and
            ' reused unchanged in every redirect URL built below.
            Dim strMnuId As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            Dim strScrID As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            Dim strMPTID As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            Dim strAcr As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            Select Case Action
                ' Draft is audited as "Draft". Only this case and "C" pass True as the third
                ' argument to FnChangeColValues in the branch that does not redirect; every other
                ' case passes False.
                Case "F"
                    If blnFrmShowMsg = False Then
                        ' Each audit call passes the session values UNQID and evUsrId, the MID
                        ' value and today's date formatted with Global_asax.DateFormat. Only the
                        ' final label changes between cases.
                        objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If

                    ' In view mode the action is not carried out on this request. The letter is
                    ' left in session for the redirected page, and the page state is saved first
                    ' so the new request can rebuild it.
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        ' HttpSessionState.Add replaces an existing entry with the same key, so
                        ' pressing another action later overwrites the stored letter for this
                        ' screen.
                        Session.Add(strScrID & "CALLED", "F")
                        ' The tag is changed before AsgnEntColintoStorage runs, so the saved
                        ' columns already carry the new action letter and not "V".
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            ' Passing False to Redirect does not end the response, so execution
                            ' continues past End Select and the storage calls at the end run a
                            ' second time. Child pages get "&CHILD=YES" appended to the URL.
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMnuId & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMnuId & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If
                ' View has no view-mode check and never redirects. It always sets the tag to "V"
                ' and reloads through ProcMainPgOpenAction.
                Case "V"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcMainPgOpenAction()
                ' Delete follows the same pattern: redirect from view mode, otherwise set the tag
                ' and call ProcDeleteAction.
                Case "D"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If

                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(strScrID & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMnuId & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMnuId & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcDeleteAction()
                    End If
                ' Add is audited as "Add". Outside view mode it sets the tag to "N" and runs
                ' ProcAddAction.
                Case "N"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If

                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(strScrID & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMnuId & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMnuId & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcAddAction()
                    End If
                ' Modify is audited as "Modify". Outside view mode it sets the tag to "M" and runs
                ' ProcEditAction.
                Case "M"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If

                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(strScrID & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMnuId & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMnuId & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcEditAction()
                    End If
                ' Cancel differs from the other cases. In view mode only a page that is not a
                ' child redirects. A child page falls through to the IsChildPage branch below,
                ' with its tag already changed to "Z" and its state already saved.
                Case "Z"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If

                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(strScrID & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If Not IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMnuId & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType, False)
                            ' Exit Function here skips the final storage calls, which have just
                            ' run above for this path.
                            Exit Function
                        End If
                    End If
                    ' A child page never reaches ProcCancelAction. It runs ProcBtnUp, marks
                    ' Session("BtnTriggered") as "BtnUp" and exits without the final storage
                    ' calls. From outside view mode this leaves the tag unchanged.
                    If IsChildPage Then
                        ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        ' Only a page that is not a child, and is not in view mode, sets the tag
                        ' to "Z" and runs the cancel handler.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcCancelAction()
                    End If

                ' Confirm, like Draft, passes True to FnChangeColValues before calling
                ' ProcConfirmAction.
                Case "C"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If

                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(strScrID & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMnuId & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMnuId & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If
                ' Approval is audited as "Approval". Outside view mode it sets the tag to "A" and
                ' runs ProcApprovalAction.
                Case "A"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If

                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(strScrID & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMnuId & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMnuId & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcApprovalAction()
                    End If
                ' Reject is audited as "Reject". Outside view mode it sets the tag to "R" and runs
                ' ProcRejectAction.
                Case "R"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If

                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(strScrID & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMnuId & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMnuId & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcRejectAction()
                    End If
                ' Clear redirects from view mode like the others, but its other branch does not
                ' touch the tag. If the tag is "M" when Clear is pressed, ProcClearAction runs
                ' with the tag still "M".
                Case "L"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If

                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(strScrID & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMnuId & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMnuId & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ProcClearAction()
                    End If
                ' Print has no view-mode check. The tag is "P" only while ProcPrintAction runs and
                ' is then restored, so a tag of "V" goes "V" → "P" → "V" and the page stays in its
                ' mode.
                Case "P"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcPrintAction()
                    ' The restore uses the single character saved in PreTBAction, so only the
                    ' tag's last character comes back.
                    FnChangeColValues("evOprtnTag", CType(ViewState.Item("PreTBAction"), String), False)
                ' History is audited as "History". Outside view mode it sets the tag to "H" and
                ' runs ProcGetHistoryAction.
                Case "H"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If

                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(strScrID & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMnuId & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMnuId & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetHistoryAction()
                    End If
                ' Get-draft is audited as "GetDraft". Outside view mode it sets the tag to "G" and
                ' runs ProcGetDraftAction.
                Case "G"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If

                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(strScrID & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMnuId & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMnuId & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetDraftAction()
                    End If
                ' Get-unauthorised is audited as "GetUnauthorised". Outside view mode it sets the
                ' tag to "U" and runs ProcGetUnauthorised.
                Case "U"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If

                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(strScrID & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMnuId & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMnuId & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetUnauthorised()
                    End If

                ' Execute redirects from view mode like the others. Otherwise it sets the tag to
                ' "E" only while ProcExecuteAction runs, then restores the saved tag as Print
                ' does.
                Case "E"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If

                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(strScrID & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMnuId & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMnuId & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcExecuteAction()
                        ' Only this branch restores the tag. On the view-mode path the tag stays
                        ' "E" for the redirected page.
                        FnChangeColValues("evOprtnTag", CType(ViewState.Item("PreTBAction"), String), False)
                    End If
            End Select
            ' Every path reaches these two calls except those that leave through Exit Function in
            ' the Cancel case. They save the entry columns and dataset fields after the handler
            ' has run, so any changes the handler made are kept.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch ex As Exception
            ' A bare Throw rethrows the same exception with its original stack trace, so callers
            ' see the failure where it first happened.
            Throw
        End Try
    End Function
#End Region


End Class
