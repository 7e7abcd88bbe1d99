' Routes a toolbar click, given as a one-letter action code, to the processing for that action,
' and keeps the page's operation tag, session keys and audit trail in step. The tag stored under
' "evOprtnTag" (read with FnRtnColValue, written with FnChangeColValues) picks the route. When it
' is "V", most actions record the code in session under the screen code plus "CALLED", save entity
' columns and dataset fields, and redirect to StrAddPageName with the same query-string values.
' Otherwise the action's own Proc routine runs on this page. Unless the caller passes True for
' blnFrmShowMsg, each action first writes an audit row.
#Region " Imports "

Imports System
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.HttpServerUtility
Imports System.Web.HttpResponse
Imports TTUtils
Imports TTUTils.CultureInfo
Imports DatabaseAccessLayer
Imports DataAccessLayer
Imports OM_LOANS
Imports DAL_LOANS
Imports TTDateWeb.TTDateCntrl
Imports System.Math
Imports WELNONOFRW.FRW

#End Region
Partial Class UL_AcctPayOutsDetl_Add
    Inherits System.Web.UI.Page

#Region "Page Methods"
    ''' <summary> 
    ''' Performs basic actions on Toolbar button Click 
    ''' </summary> 
    ''' <remarks>This Function is used to CRUD Operations based on toolbar click.</remarks> 
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try

            If blnFrmShowMsg = False And ((Right(FnRtnColValue("evOprtnTag"), 1)) = Action) Then
            End If


            ' Keeps the last character of the tag from before this click, since the cases below
            ' overwrite it. Print ("P") and the non-view Execute ("E") path read it back to
            ' restore the tag. For example, if the tag is "M", print sets it to "P", prints, then
            ' puts "M" back.
            Me.ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)

            ' These four values come from the hidden field HdnPageQryStrVal rather than the live
            ' query string, so they survive postbacks. Every redirect below passes them on as ACR,
            ' MID, SCR and MPT, so the add page opens with the same context.
            Dim strMID, strSCR, strMPT, strACR As String
            strMID = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            strSCR = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            strMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            strACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)

            ' Each case below is one action code. A code that matches no case does nothing here,
            ' but the save of columns and fields after the Select still runs.
            Select Case Action
                ' "F" is logged in the audit trail as "Draft".
                Case "F"
                    ' When the caller passes True, only the audit insert is skipped; the rest of
                    ' the case runs the same way. The same guard appears in every case.
                    If blnFrmShowMsg = False Then
                        ' The audit row gets the session's UNQID, the literal "Screen", the user
                        ' id from session, the MID from the hidden field, today's date formatted
                        ' with Global_asax.DateFormat, and the action label.
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session.Item("UNQID")), "Screen", CStr(Session.Item("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Date.Now.Date, Global_asax.DateFormat), "Draft")
                    End If
                    ' In view mode the action cannot run on this page, so control moves to the add
                    ' page. In any other mode the draft routine runs here.
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        ' The key is the screen code plus "CALLED". For example, SCR "ABC" gives
                        ' the key "ABCCALLED" with the value "F", so the add page can tell which
                        ' action sent it there. Session.Add overwrites any earlier value under
                        ' that key.
                        Session.Add(strSCR & "CALLED", "F")
                        ' The tag is changed before the save so that the stored state already
                        ' carries the new action when the add page loads it.
                        FnChangeColValues("evOprtnTag", Action)
                        ' Both saves must happen before the redirect, because the add page can
                        ' only rebuild what was put into storage and session.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        ' The child and non-child redirects differ only in the extra "&CHILD=YES"
                        ' parameter.
                        If Me.IsChildPage Then
                            ' Passing False to Redirect does not end the response, so execution
                            ' continues after the Select and the final save runs again.
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR &
                                                   "&MID=" & strMID &
                                                   "&SCR=" & strSCR &
                                                   "&MPT=" & strMPT &
                                                    "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR &
                                                  "&MID=" & strMID &
                                                  "&SCR=" & strSCR &
                                                  "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Only "F" and "C" pass True as the third argument to FnChangeColValues;
                        ' every other case uses the two-argument form.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If
                ' View has no view-mode check and no redirect: it always sets the tag to "V" and
                ' reopens the main page state on this page.
                Case "V"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session.Item("UNQID")), "Screen", CStr(Session.Item("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Date.Now.Date, Global_asax.DateFormat), "View")
                    End If
                    ' Setting "V" here is what routes later clicks to the redirect branches of the
                    ' other cases.
                    FnChangeColValues("evOprtnTag", Action)
                    ProcMainPgOpenAction()
                ' "D" follows the same pattern as "F": in view mode it stores the code and
                ' redirects, otherwise it runs ProcDeleteAction here.
                Case "D"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session.Item("UNQID")), "Screen", CStr(Session.Item("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Date.Now.Date, Global_asax.DateFormat), "Delete")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strSCR & "CALLED", "D")

                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If Me.IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR &
                                                  "&MID=" & strMID &
                                                  "&SCR=" & strSCR &
                                                  "&MPT=" & strMPT &
                                                   "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR &
                                                  "&MID=" & strMID &
                                                  "&SCR=" & strSCR &
                                                  "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcDeleteAction()
                    End If

                ' "N" is logged as "Add". From view mode the add page opens with "N" stored under
                ' the CALLED key; otherwise ProcAddAction runs on this page.
                Case "N"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session.Item("UNQID")), "Screen", CStr(Session.Item("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Date.Now.Date, Global_asax.DateFormat), "Add")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strSCR & "CALLED", "N")

                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If Me.IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR &
                                                  "&MID=" & strMID &
                                                  "&SCR=" & strSCR &
                                                  "&MPT=" & strMPT &
                                                   "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR &
                                                  "&MID=" & strMID &
                                                  "&SCR=" & strSCR &
                                                  "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()
                    End If
                ' "M" is logged as "Modify" and follows the same redirect-or-run pattern, with
                ' ProcEditAction as the local routine.
                Case "M"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session.Item("UNQID")), "Screen", CStr(Session.Item("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Date.Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strSCR & "CALLED", "M")

                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If Me.IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR &
                                                  "&MID=" & strMID &
                                                  "&SCR=" & strSCR &
                                                  "&MPT=" & strMPT &
                                                   "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR &
                                                  "&MID=" & strMID &
                                                  "&SCR=" & strSCR &
                                                  "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcEditAction()
                    End If

                ' Cancel has a different shape from the other redirecting cases. The redirect
                ' happens only for a non-child page in view mode. A child page always ends in
                ' ProcBtnUp, whether or not it was in view mode.
                Case "Z"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session.Item("UNQID")), "Screen", CStr(Session.Item("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Date.Now.Date, Global_asax.DateFormat), "Cancel")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strSCR & "CALLED", "Z")

                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        ' For example, a child page in view mode stores "Z", sets the tag and
                        ' saves, skips this block, and then reaches the child-page branch below.
                        If Not Me.IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR &
                                                    "&MID=" & strMID &
                                                    "&SCR=" & strSCR &
                                                    "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                            ' Exiting here skips the final save after the Select. The same saves
                            ' were just made above, so the redirected page still finds the current
                            ' state.
                            Exit Function
                        End If
                    End If
                    ' On a child page cancel never calls ProcCancelAction; it returns through
                    ' ProcBtnUp and exits, again skipping the final save.
                    If Me.IsChildPage Then
                        ProcBtnUp()
                        ' The session flag is set after ProcBtnUp returns, so anything reading
                        ' "BtnTriggered" later sees "BtnUp" for this click.
                        Session.Item("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else

                        ' Reached only by a non-child page that was not in view mode; the tag
                        ' becomes "Z" before the cancel routine runs.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcCancelAction()
                    End If

                ' "C" is logged as "Confirm". Like "F", its non-view path passes True to
                ' FnChangeColValues before ProcConfirmAction runs.
                Case "C"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session.Item("UNQID")), "Screen", CStr(Session.Item("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Date.Now.Date, Global_asax.DateFormat), "Confirm")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strSCR & "CALLED", "C")

                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If Me.IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR &
                                                    "&MID=" & strMID &
                                                    "&SCR=" & strSCR &
                                                    "&MPT=" & strMPT &
                                                     "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR &
                                                    "&MID=" & strMID &
                                                    "&SCR=" & strSCR &
                                                    "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If
                ' "A" is logged as "Approval" and redirects from view mode; otherwise
                ' ProcApprovalAction runs here.
                Case "A"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session.Item("UNQID")), "Screen", CStr(Session.Item("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Date.Now.Date, Global_asax.DateFormat), "Approval")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strSCR & "CALLED", "A")

                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If Me.IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR &
                                                    "&MID=" & strMID &
                                                    "&SCR=" & strSCR &
                                                    "&MPT=" & strMPT &
                                                     "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR &
                                                    "&MID=" & strMID &
                                                    "&SCR=" & strSCR &
                                                    "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()
                    End If
                ' "R" is logged as "Reject" and follows the same redirect-or-run pattern, with
                ' ProcRejectAction as the local routine.
                Case "R"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session.Item("UNQID")), "Screen", CStr(Session.Item("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Date.Now.Date, Global_asax.DateFormat), "Reject")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strSCR & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If Me.IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR &
                                                    "&MID=" & strMID &
                                                    "&SCR=" & strSCR &
                                                    "&MPT=" & strMPT &
                                                   "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR &
                                                    "&MID=" & strMID &
                                                    "&SCR=" & strSCR &
                                                    "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()
                    End If
                ' "L" is logged as "Clear" and redirects from view mode like the other cases.
                Case "L"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session.Item("UNQID")), "Screen", CStr(Session.Item("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Date.Now.Date, Global_asax.DateFormat), "Clear")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strSCR & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If Me.IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR &
                                                    "&MID=" & strMID &
                                                    "&SCR=" & strSCR &
                                                    "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR &
                                                    "&MID=" & strMID &
                                                    "&SCR=" & strSCR &
                                                    "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Unlike the other non-view paths, the tag is not changed before clearing.
                        ' For example, a page in mode "M" stays "M" after Clear.
                        ProcClearAction()
                    End If
                ' Print never redirects and has no view-mode check. It runs in whatever mode the
                ' page is in and leaves the tag as it found it.
                Case "P"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session.Item("UNQID")), "Screen", CStr(Session.Item("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Date.Now.Date, Global_asax.DateFormat), "Print")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ProcPrintAction()
                    ' Restores the tag saved at the top of the method, so printing does not change
                    ' the mode the next click will see.
                    FnChangeColValues("evOprtnTag", CStr(Me.ViewState("PreTBAction")))
                ' "H" is logged as "History"; from view mode it redirects, otherwise
                ' ProcGetHistoryAction runs with the tag set to "H".
                Case "H"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session.Item("UNQID")), "Screen", CStr(Session.Item("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Date.Now.Date, Global_asax.DateFormat), "History")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strSCR & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If Me.IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR &
                                                    "&MID=" & strMID &
                                                    "&SCR=" & strSCR &
                                                    "&MPT=" & strMPT &
                                                   "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR &
                                                    "&MID=" & strMID &
                                                    "&SCR=" & strSCR &
                                                    "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()
                    End If
                ' "G" is logged as "GetDraft"; from view mode it redirects, otherwise
                ' ProcGetDraftAction runs with the tag set to "G".
                Case "G"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session.Item("UNQID")), "Screen", CStr(Session.Item("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Date.Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strSCR & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If Me.IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR &
                                                    "&MID=" & strMID &
                                                    "&SCR=" & strSCR &
                                                    "&MPT=" & strMPT &
                                                 "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR &
                                                    "&MID=" & strMID &
                                                    "&SCR=" & strSCR &
                                                    "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)

                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetDraftAction()
                    End If

                ' "U" is logged as "GetUnauthorised"; from view mode it redirects, otherwise
                ' ProcGetUnauthorised runs with the tag set to "U".
                Case "U"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session.Item("UNQID")), "Screen", CStr(Session.Item("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Date.Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strSCR & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If Me.IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR &
                                                    "&MID=" & strMID &
                                                    "&SCR=" & strSCR &
                                                    "&MPT=" & strMPT &
                                                    "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR &
                                                    "&MID=" & strMID &
                                                    "&SCR=" & strSCR &
                                                    "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetUnauthorised()
                    End If
                ' "E" is logged as "Execute". From view mode it redirects like the others.
                ' Otherwise it behaves like Print and sets the tag back to its value from before
                ' the click.
                Case "E"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session.Item("UNQID")), "Screen", CStr(Session.Item("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Date.Now.Date, Global_asax.DateFormat), "Execute")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strSCR & "CALLED", "E")

                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If Me.IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR &
                                                    "&MID=" & strMID &
                                                    "&SCR=" & strSCR &
                                                    "&MPT=" & strMPT &
                                                   "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR &
                                                    "&MID=" & strMID &
                                                    "&SCR=" & strSCR &
                                                    "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        ' Without this restore, the tag would stay "E" and the next click's
                        ' view-mode checks would see "E" rather than the earlier mode.
                        FnChangeColValues("evOprtnTag", CStr(Me.ViewState("PreTBAction")))
                    End If
            End Select

            ' Runs after every case except the exits in Cancel, so storage and session reflect any
            ' tag change or Proc routine result. It also runs after the redirects, because those
            ' do not end the response.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

        Catch
            ' Rethrowing with a bare Throw keeps the original stack trace, so the caller sees the
            ' exception exactly as it was raised by the routines above.
            Throw
        End Try
    End Function


#End Region

End Class
