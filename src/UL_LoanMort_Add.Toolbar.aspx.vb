' Turns a one-letter toolbar code into a page action for this partial page class. FnToolbarActions
' writes an audit entry unless told not to, then checks the current operation tag held in the
' evOprtnTag column value. When that tag is "V", the chosen letter is stored in Session under the
' screen code plus "CALLED", the tag is switched, page data is saved to storage and Session, and
' the browser is sent to the add page with the original query values. Otherwise the tag is
' switched and the matching Proc handler runs in place. Print and Execute put the earlier tag back
' afterwards, and page data is saved again once the Select ends.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Security
Imports System.Web
Imports System.Data.SqlClient
Imports System.Web.HttpContext
Imports System.Web.HttpServerUtility
Imports System.Web.UI.HtmlControls
Imports System.Web.HttpException
Imports System.Web.HttpApplication
Imports System.String
Imports System.Web.UI.WebControls.WebControl
Imports System.Xml.XPath
Imports System.Web.Security
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Web.Mail
Imports System.Math
Imports System.Security.Cryptography
Imports System.Net.Mail
Imports TTControlsFRW.FRW
Imports WELNONOFRW.FRW
Imports SIGNFRW.FRW
Imports System.Web.Services
Imports System.Web.Script.Services
Imports System.Web.Script.Serialization
Imports System.Data.OleDb
Imports ClosedXML.Excel
Imports TTGrid.FRW

Partial Public Class UL_LoanMort_Add
    Inherits System.Web.UI.Page

#Region "Toolbar and Alerts"

    ''' <summary>
    ''' Action is a single letter, and a letter outside the listed cases falls through the Select
    ''' and only triggers the final save. Passing blnFrmShowMsg as True skips the audit insert in
    ''' every case and leaves the rest of the flow unchanged.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            ' Keeps only the last character of the current tag, for example "V" in view mode.
            ' Print and Execute read it back after their handlers run, to restore the mode that
            ' was active before them.
            ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)

            ' The first four parts of the hidden query-string value go into the redirect as MID,
            ' SCR, MPT and ACR, in that order. The first part is also the menu id sent to the
            ' audit trail.
            Dim sMid As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            Dim sScr As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            Dim sMp As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            Dim sAcr As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)

            ' Every branch except View and Print first checks for view mode ("V") and redirects
            ' only then. In each of those redirect paths the tag is changed before the two save
            ' calls, so the saved values already carry the new letter.
            Select Case Action

                Case "F" 'Draft
                    ' The audit entry carries the session's unique id, the user id, the menu id
                    ' and today's date in the application's date format. The last argument is a
                    ' label, which for some letters differs from the letter's meaning; for example
                    ' N is logged as Add and M as Modify.
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' Session.Add replaces any earlier value under the same key. For a screen
                        ' code of S1, the key S1CALLED holds "F" after this line, whatever action
                        ' was stored there before.
                        Session.Add(sScr & "CALLED", "F")

                        FnChangeColValues("evOprtnTag", Action)

                        ' Both saves run before the redirect, so storage and Session are updated
                        ' with the tag already switched to the new letter.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        ' Child pages add CHILD=YES to the query string; otherwise the redirect
                        ' URL is the same.
                        If IsChildPage = True Then
                            ' Redirect passes False for endResponse, so this request keeps running
                            ' after the call. It reaches the two save calls after the Select and
                            ' saves the same data a second time.
                            Response.Redirect(StrAddPageName & "?ACR=" & sAcr & "&MID=" & sMid & "&SCR=" & sScr & "&MPT=" & sMp & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & sAcr & "&MID=" & sMid & "&SCR=" & sScr & "&MPT=" & sMp & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Draft and Confirm are the only branches that pass True as the third
                        ' argument to FnChangeColValues.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If

                ' View skips the view-mode check: it sets the tag to V and reopens the main page
                ' through ProcMainPgOpenAction, with no redirect.
                Case "V" 'View
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "View")
                    FnChangeColValues("evOprtnTag", Action)
                    ProcMainPgOpenAction()

                ' Delete uses the same redirect-or-run pattern as Draft and ends in
                ' ProcDeleteAction when the page is not in view mode.
                Case "D" 'Delete
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(sScr & "CALLED", "D")

                        FnChangeColValues("evOprtnTag", Action)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & sAcr & "&MID=" & sMid & "&SCR=" & sScr & "&MPT=" & sMp & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & sAcr & "&MID=" & sMid & "&SCR=" & sScr & "&MPT=" & sMp & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcDeleteAction()
                    End If

                Case "N" 'New
                    ' New is audited under the label Add, not New.
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Add")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(sScr & "CALLED", "N")

                        FnChangeColValues("evOprtnTag", Action)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & sAcr & "&MID=" & sMid & "&SCR=" & sScr & "&MPT=" & sMp & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & sAcr & "&MID=" & sMid & "&SCR=" & sScr & "&MPT=" & sMp & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()
                    End If

                Case "M" 'Edit
                    ' Edit is audited under the label Modify.
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(sScr & "CALLED", "M")

                        FnChangeColValues("evOprtnTag", Action)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & sAcr & "&MID=" & sMid & "&SCR=" & sScr & "&MPT=" & sMp & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & sAcr & "&MID=" & sMid & "&SCR=" & sScr & "&MPT=" & sMp & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcEditAction()
                    End If

                ' Cancel differs from the other redirect branches. Only non-child pages redirect,
                ' and they leave the function at once, which skips the final save calls.
                Case "Z" 'Cancel
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(sScr & "CALLED", "Z")

                        FnChangeColValues("evOprtnTag", Action)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        ' A child page in view mode does not redirect. After saving, with the tag
                        ' already set to Z, it falls through to the block below.
                        If IsChildPage = False Then
                            Response.Redirect(StrAddPageName & "?ACR=" & sAcr & "&MID=" & sMid & "&SCR=" & sScr & "&MPT=" & sMp & "&SCRTYP=" & StrScrType, False)
                            Exit Function
                        End If
                    End If

                    ' On a child page, Cancel never runs ProcCancelAction. It calls ProcBtnUp,
                    ' marks Session BtnTriggered as BtnUp and exits, so the save calls after the
                    ' Select do not run.
                    If IsChildPage = True Then
                        ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        ' Reached only by non-child pages that were not in view mode.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcCancelAction()
                    End If

                Case "C" 'Confirm
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(sScr & "CALLED", "C")

                        FnChangeColValues("evOprtnTag", Action)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & sAcr & "&MID=" & sMid & "&SCR=" & sScr & "&MPT=" & sMp & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & sAcr & "&MID=" & sMid & "&SCR=" & sScr & "&MPT=" & sMp & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Confirm passes True here, the same as Draft.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If

                Case "A" 'Approval
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(sScr & "CALLED", "A")

                        FnChangeColValues("evOprtnTag", Action)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & sAcr & "&MID=" & sMid & "&SCR=" & sScr & "&MPT=" & sMp & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & sAcr & "&MID=" & sMid & "&SCR=" & sScr & "&MPT=" & sMp & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()
                    End If

                ' Reject uses the shared pattern and ends in ProcRejectAction outside view mode.
                Case "R" 'Reject
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(sScr & "CALLED", "R")

                        FnChangeColValues("evOprtnTag", Action)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & sAcr & "&MID=" & sMid & "&SCR=" & sScr & "&MPT=" & sMp & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & sAcr & "&MID=" & sMid & "&SCR=" & sScr & "&MPT=" & sMp & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()
                    End If

                ' Clear is the only redirect-style branch whose non-view path leaves the tag
                ' untouched.
                Case "L" 'Clear
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(sScr & "CALLED", "L")

                        FnChangeColValues("evOprtnTag", Action)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & sAcr & "&MID=" & sMid & "&SCR=" & sScr & "&MPT=" & sMp & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & sAcr & "&MID=" & sMid & "&SCR=" & sScr & "&MPT=" & sMp & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' The tag is not changed first, so the page stays in whatever mode it was
                        ' in when Clear was pressed.
                        ProcClearAction()
                    End If


                ' Print runs in any mode and never redirects.
                Case "P" 'Print
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Print")
                    FnChangeColValues("evOprtnTag", Action)
                    ProcPrintAction()
                    ' Restores the letter saved in PreTBAction, so the tag returns to its value
                    ' before Print; a page that was in V goes back to V.
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))

                ' History uses the shared pattern and ends in ProcGetHistoryAction outside view
                ' mode.
                Case "H" 'History
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "History")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(sScr & "CALLED", "H")

                        FnChangeColValues("evOprtnTag", Action)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & sAcr & "&MID=" & sMid & "&SCR=" & sScr & "&MPT=" & sMp & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & sAcr & "&MID=" & sMid & "&SCR=" & sScr & "&MPT=" & sMp & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()
                    End If

                ' GetDraft uses the shared pattern and ends in ProcGetDraftAction outside view
                ' mode.
                Case "G" 'GetDraft
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(sScr & "CALLED", "G")

                        FnChangeColValues("evOprtnTag", Action)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & sAcr & "&MID=" & sMid & "&SCR=" & sScr & "&MPT=" & sMp & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & sAcr & "&MID=" & sMid & "&SCR=" & sScr & "&MPT=" & sMp & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetDraftAction()
                    End If

                Case "U" 'UnAuthorised
                    ' The audit label here is GetUnauthorised.
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(sScr & "CALLED", "U")

                        FnChangeColValues("evOprtnTag", Action)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & sAcr & "&MID=" & sMid & "&SCR=" & sScr & "&MPT=" & sMp & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & sAcr & "&MID=" & sMid & "&SCR=" & sScr & "&MPT=" & sMp & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetUnauthorised()
                    End If

                Case "E"
                    ' E is audited under the label Execute.
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(sScr & "CALLED", "E")

                        FnChangeColValues("evOprtnTag", Action)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & sAcr & "&MID=" & sMid & "&SCR=" & sScr & "&MPT=" & sMp & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & sAcr & "&MID=" & sMid & "&SCR=" & sScr & "&MPT=" & sMp & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        ' As with Print, the earlier tag letter is put back once ProcExecuteAction
                        ' returns. The view-mode redirect path above leaves the tag as E.
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                    End If

            End Select
            ' Runs after every branch that does not exit early, including the redirect paths,
            ' because Redirect was told not to end the response. For an unmatched letter, these
            ' two calls are all that happens.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch

            ' Rethrows the original exception with its stack trace intact, so callers see any
            ' failure from the audit insert, tag change, handlers or redirect.
            Throw
        End Try
    End Function


#End Region

End Class
