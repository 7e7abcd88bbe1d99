' Runs one toolbar action on this page, picked by a single-letter code. For each code it writes an
' audit row, then takes one of two paths. If the page is in view mode ("V"), it saves the
' requested letter in session and redirects to the add page, rebuilding the query string from the
' hidden field. Otherwise it switches the "evOprtnTag" mode and runs the matching Proc handler in
' place. State is shared through the "evOprtnTag" column value, ViewState("PreTBAction"), the
' HdnPageQryStrVal hidden field and session keys built from the screen id. After the branch runs,
' entity columns and dataset fields are written back to storage and session, unless a branch exits
' early.
Imports OM_LOANS.OM.LN
Imports DAL_LOANS.DAL.LN
Imports System.Web

Imports WELNONOFRW.BSL.WelnoNoFramework

Partial Public Class UL_InPrincipal
    Inherits System.Web.UI.Page



    ''' <summary>
    ''' Action is one upper-case letter (F, V, D, N, M, Z, C, A, R, L, P, H, G, U or E). When
    ''' blnFrmShowMsg is True, no audit row is written, and for "N" the input controls are not
    ''' re-enabled. The dispatch itself still runs. A letter that matches no Case does nothing
    ''' except the final write-back.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)

        Try


            If (blnFrmShowMsg = False) And (Microsoft.VisualBasic.Right(FnRtnColValue("evOprtnTag"), 1) = Action) Then
            End If
            ' Saves the last character of the current mode before any branch changes it. Only the
            ' "P" branch and the in-place "E" branch read it back, to restore the mode after
            ' running their handler. For example, mode "M" gives PreTBAction "M", and printing
            ' then returns the page to "M".
            ViewState("PreTBAction") = Microsoft.VisualBasic.Right(FnRtnColValue("evOprtnTag"), 1)
            Dim strMnuId, strScrId, strMnuPath, StrAccRts As String
            ' These four values come from the hidden field, not the live request. They are used
            ' only to rebuild the query string on the redirects below. The audit calls re-read MID
            ' through the same FnRetPageHdnVal call.
            strMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            strMnuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            StrAccRts = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            ' Every Case follows the same shape: audit, then either the view-mode redirect or the
            ' in-place handler. "V" and "P" are the only codes that never redirect.
            Select Case Action

                Case "F"
                    If (blnFrmShowMsg = False) Then
                        ' Each audit call passes the session's UNQID and evUsrId, the literal
                        ' "Screen", the menu id and today's date formatted with
                        ' Global_asax.DateFormat. Only the trailing label differs per action, such
                        ' as "Draft" here.
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format((Now.Date), Global_asax.DateFormat), "Draft")
                    End If


                    ' This test compares the whole tag value against "V", while the line that
                    ' fills PreTBAction looks only at its last character. The two agree only when
                    ' the tag is a single letter.
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        ' The session key is the screen id followed by "CALLED", so each screen
                        ' keeps its own pending action. HttpSessionState.Add replaces an existing
                        ' value, so only the most recent requested letter is kept.
                        Session.Add(strScrId & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action)
                        ' The mode is changed and storage and session are filled before
                        ' redirecting, so the next request can pick up the current entity and
                        ' dataset values.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            ' Child pages add CHILD=YES to the query string. Passing False to
                            ' Redirect does not end the response, so execution continues past End
                            ' Select and the write-back at the end of the method runs a second
                            ' time.
                            Response.Redirect(StrAddPageName + "?ACR=" + StrAccRts + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMnuPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + StrAccRts + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMnuPath + "&SCRTYP=" + StrScrType, False)
                        End If

                    Else
                        ' Only the "F" and "C" branches pass True as the third argument to
                        ' FnChangeColValues. Every other branch uses the two-argument form.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If

                Case "V"
                    If (blnFrmShowMsg = False) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format((Now.Date), Global_asax.DateFormat), "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ' "V" always runs in place: it sets the mode to "V" and opens the main page,
                    ' with no redirect check.
                    ProcMainPgOpenAction()

                Case "D"

                    If (blnFrmShowMsg = False) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format((Now.Date), Global_asax.DateFormat), "Delete")
                    End If

                    ' "D" follows the same redirect-or-run pattern as "F". The in-place path calls
                    ' ProcDeleteAction after setting the mode.
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(strScrId & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + StrAccRts + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMnuPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + StrAccRts + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMnuPath + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcDeleteAction()

                    End If

                Case "N"
                    If (blnFrmShowMsg = False) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format((Now.Date), Global_asax.DateFormat), "Add")
                        ' These inputs are enabled whenever no message flag is set, before the
                        ' view-mode check. So they are switched on even when the branch then
                        ' redirects away.
                        TXTAmtReq.Enabled = True
                        TXTCoapp.Enabled = True
                        TXTTotMonInc.Enabled = True
                        TXTTotMonDed.Enabled = True
                        TXTProjCost.Enabled = True
                        TTDSSENP.Enabled = True
                        TTDSFinPaper.Enabled = True
                        TTDSNbank.Enabled = True
                        TTDSPrimesec.Enabled = True
                        TTDSPerfSec.Enabled = True
                        TTDSModofrepay.Enabled = True
                    End If

                    ' From view mode, "N" saves "N" under the screen's CALLED key and redirects.
                    ' Otherwise it sets the mode and calls ProcAddAction on this page.
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(strScrId & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + StrAccRts + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMnuPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + StrAccRts + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMnuPath + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()

                    End If

                Case "M"
                    If (blnFrmShowMsg = False) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format((Now.Date), Global_asax.DateFormat), "Modify")
                    End If
                    ' "M" mirrors the add path: it redirects from view mode, or else sets the mode
                    ' and runs ProcEditAction.
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(strScrId & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + StrAccRts + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMnuPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + StrAccRts + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMnuPath + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcEditAction()
                    End If

                ' Cancel has three outcomes. A non-child page in view mode redirects and exits at
                ' once. A child page always runs ProcBtnUp and exits. A non-child page not in view
                ' mode sets the mode and runs ProcCancelAction.
                Case "Z"

                    If (blnFrmShowMsg = False) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format((Now.Date), Global_asax.DateFormat), "Cancel")
                    End If

                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(strScrId & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' In view mode, only a non-child page redirects here. A child page in view
                        ' mode has already set the tag, filled storage and session, and saved "Z",
                        ' then falls through to the child check below without redirecting.
                        If (IsChildPage = False) Then
                            Response.Redirect(StrAddPageName + "?ACR=" + StrAccRts + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMnuPath + "&SCRTYP=" + StrScrType, False)
                            ' Leaving here skips the final write-back. That is fine because
                            ' storage and session were filled just above.
                            Exit Function
                        End If
                    End If
                    ' Child pages never reach ProcCancelAction. They set Session("BtnTriggered")
                    ' to "BtnUp" and exit, which skips the final write-back. When a child page was
                    ' not in view mode, the mode is left unchanged.
                    If IsChildPage Then
                        ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcCancelAction()
                    End If

                Case "C"

                    If (blnFrmShowMsg = False) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format((Now.Date), Global_asax.DateFormat), "Confirm")
                    End If

                    ' "C" takes the view-mode redirect like the others. On the in-place path it
                    ' is, with "F", one of the two branches that pass True to FnChangeColValues.
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(strScrId & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + StrAccRts + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMnuPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + StrAccRts + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMnuPath + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If

                Case "A"

                    If (blnFrmShowMsg = False) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format((Now.Date), Global_asax.DateFormat), "Approval")
                    End If

                    ' Approval and reject (below) differ only in their audit label and the handler
                    ' run in place, ProcApprovalAction or ProcRejectAction.
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(strScrId & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + StrAccRts + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMnuPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + StrAccRts + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMnuPath + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()
                    End If

                Case "R"
                    If (blnFrmShowMsg = False) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format((Now.Date), Global_asax.DateFormat), "Reject")
                    End If


                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(strScrId & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + StrAccRts + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMnuPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + StrAccRts + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMnuPath + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()
                    End If

                Case "L"
                    If (blnFrmShowMsg = False) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format((Now.Date), Global_asax.DateFormat), "Clear")
                    End If


                    ' From view mode, "L" redirects like the other codes.
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(strScrId & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + StrAccRts + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMnuPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + StrAccRts + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMnuPath + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        ' Unlike every other in-place branch, clearing does not change
                        ' "evOprtnTag". The mode stays whatever it was before the click.
                        ProcClearAction()
                    End If

                ' Print has no view-mode redirect. It sets the mode to "P" only while
                ' ProcPrintAction runs, then restores the saved letter. For example, from view
                ' mode: PreTBAction "V", tag becomes "P", print runs, tag returns to "V".
                Case "P"
                    If (blnFrmShowMsg = False) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format((Now.Date), Global_asax.DateFormat), "Print")
                    End If

                    FnChangeColValues("evOprtnTag", Action)
                    ProcPrintAction()
                    ' ViewState returns an Object, which is passed straight through. The restored
                    ' value is the single character taken at the top of the method, not the full
                    ' original tag.
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))

                Case "H"
                    If (blnFrmShowMsg = False) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format((Now.Date), Global_asax.DateFormat), "History")
                    End If


                    ' History, get-draft and get-unauthorised each follow the standard pattern.
                    ' Their in-place handlers are ProcGetHistoryAction, ProcGetDraftAction and
                    ' ProcGetUnauthorised.
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(strScrId & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + StrAccRts + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMnuPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + StrAccRts + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMnuPath + "&SCRTYP=" + StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()
                    End If

                Case "G"
                    If (blnFrmShowMsg = False) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format((Now.Date), Global_asax.DateFormat), "GetDraft")
                    End If


                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(strScrId & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + StrAccRts + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMnuPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + StrAccRts + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMnuPath + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetDraftAction()
                    End If

                Case "U"
                    If (blnFrmShowMsg = False) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format((Now.Date), Global_asax.DateFormat), "GetUnauthorised")
                    End If


                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(strScrId & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + StrAccRts + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMnuPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + StrAccRts + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMnuPath + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetUnauthorised()
                    End If

                Case "E"
                    If (blnFrmShowMsg = False) Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format((Now.Date), Global_asax.DateFormat), "Execute")
                    End If


                    ' Execute redirects from view mode like the others.
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(strScrId & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + StrAccRts + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMnuPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + StrAccRts + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMnuPath + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        ' On the in-place path, execute sets "E" only for the duration of
                        ' ProcExecuteAction and then restores the saved letter, the same way print
                        ' does.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                    End If
            End Select

            ' This write-back runs after every branch except the two Z exits. On redirect branches
            ' it repeats the writes already made before Response.Redirect. On in-place branches it
            ' saves whatever the handler changed.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch
            Throw
        End Try
    End Function

End Class
