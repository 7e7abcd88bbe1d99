' Handles a toolbar press by turning a one-letter action code into an audit entry, a change of the
' "evOprtnTag" operation tag, and then either a redirect to the add page or a local handler
' routine. The current tag decides the path. When it is "V", the letter is saved in Session under
' the screen id plus "CALLED", the tag is switched, entity and dataset values are stored, and the
' browser is sent to StrAddPageName. Otherwise the matching Proc routine runs in place.
' ViewState("PreTBAction") keeps the tag's last character from before the switch, so the execute
' path can restore it. Every path that does not exit early ends by storing entity columns and
' dataset fields again.
#Region "Imports"

Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.DBNull
Imports TTConnectionString.clsConnectionString
Imports TTConfiguration.clsConfiguration
Imports TTCore.DateConverter
Imports TTCore.Text
Imports thBusBase
Imports ClosedXML.Excel

Imports System.Web
Imports System.Web.Security
Imports securityKey
Imports WELNONOFRW
Imports WELNONOEntity
Imports Integration

#End Region

Partial Public Class UL_ColtRltDetls_View
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Action is expected to be a single letter. Passing blnFrmShowMsg as True skips the audit
    ''' insert in every case, and for draft it also makes the first guard read the tag. A letter
    ''' that matches no case runs no branch and only reaches the two storage calls at the end. The
    ''' function never assigns a return value, so it returns Nothing; callers see its effects only
    ''' through Session, ViewState, the operation tag and redirects.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try

            'Added on 6-Nov-06
            'Changes to cope with the toolbar back button 
            'value for the text boxes, dropdowns etc were not getting retained properly 
            Dim strAsgnedAction As String

            If Not blnFrmShowMsg And (Right(FnRtnColValue("evOprtnTag"), 1) = Action) Then
            End If
            ' Saved before any case changes the tag. Only the last character is kept, so a tag of
            ' "M" stores "M" and an empty tag stores an empty string. The execute case writes this
            ' value back after ProcExecuteAction.
            Me.ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)


            Dim strMenuId As String
            Dim strScrID As String
            Dim strMenuPath As String
            Dim strAcr As String

            ' The four values come from the posted hidden field HdnPageQryStrVal, not from
            ' Request.QueryString. They are used only to rebuild the redirect query string; the
            ' audit calls below re-read MID the same way.
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            strScrID = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            strMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            strAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)

            strAsgnedAction = Action
            ' Nearly every case follows one pattern: audit unless blnFrmShowMsg is True, then
            ' branch on whether the tag is still "V". View and print have no such branch. Cancel
            ' adds a child-page route, clear leaves the tag alone outside view mode, and execute
            ' restores the previous tag afterwards.
            Select Case strAsgnedAction

                Case "F"

                    ' The audit row receives Session("UNQID"), the literal "Screen", the user id
                    ' from Session("evUsrId"), the menu id, today's date formatted with
                    ' Global_asax.DateFormat, and a label naming the action. Each case below opens
                    ' with the same call and its own label.
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If

                    'ACTION - TOOLBAR

                    'CALLED value
                    'Draft   - F
                    'Confirm - C
                    'Reject  - R
                    'History - H   

                    If FnRtnColValue("evOprtnTag") = "V" Then


                        ' In view mode the action is not run here. The letter is parked in Session
                        ' under the screen id plus "CALLED", so screen id 12 gives the key
                        ' "12CALLED". Session.Add replaces an existing value, so only the latest
                        ' letter is kept for that screen.
                        Session.Add(strScrID + "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action)

                        'Get the fields which need to be added to audit
                        AsgnEntColintoStorage()
                        ' Entity columns and dataset fields are stored after the tag change and
                        ' before the redirect, so they are in place before the next page is
                        ' requested.
                        AsgnDsfldsintoSession()

                        ' Redirect is called with endResponse False, so the request is not
                        ' aborted. Execution leaves the Select and runs the two storage calls at
                        ' the end of the method a second time. Child pages get "&CHILD=YES"
                        ' appended, for example "?ACR=a&MID=m&SCR=s&MPT=p&CHILD=YES".
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrID & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrID & "&MPT=" & strMenuPath, False)
                        End If
                    Else
                        ' Outside view mode the draft is processed here. Only this case and
                        ' confirm pass True as the third argument to FnChangeColValues.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If

                Case "V"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    
                    ' View has no redirect route: whatever the current tag, it sets the tag to "V"
                    ' and calls ProcMainPgOpenAction.
                    FnChangeColValues("evOprtnTag", Action)

                    ProcMainPgOpenAction()


                ' Delete, add, modify, approval, reject, history, get-draft, get-unauthorised and
                ' execute repeat the draft pattern, each with its own letter, audit label and Proc
                ' routine.
                Case "D"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrID + "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action)

                        'Get the fields which need to be added to audit
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrID & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrID & "&MPT=" & strMenuPath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcDeleteAction()
                    End If

                Case "N"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrID + "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action)

                        'Get the fields which need to be added to audit
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrID & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrID & "&MPT=" & strMenuPath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()
                    End If

                Case "M"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrID + "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action)

                        'Get the fields which need to be added to audit
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrID & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrID & "&MPT=" & strMenuPath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcEditAction()
                    End If

                ' Cancel differs from the other cases. In view mode a top-level page redirects and
                ' exits at once, skipping the trailing storage calls. A child page in view mode
                ' stores its values but does not redirect; it falls through to the child-page
                ' handling below.
                Case "Z"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrID + "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action)

                        'Get the fields which need to be added to audit
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If Not IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrID & "&MPT=" & strMenuPath, False)
                            Exit Function
                        End If
                    End If

                    ' For child pages, from any tag, cancel becomes ProcBtnUp and marks
                    ' Session("BtnTriggered") as "BtnUp". The function then exits without calling
                    ' ProcCancelAction and without the trailing storage calls. Outside view mode a
                    ' child page therefore leaves the tag unchanged.
                    If IsChildPage Then
                        ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    End If

                    ' Only a top-level page whose tag is not "V" reaches this point.
                    FnChangeColValues("evOprtnTag", Action)
                    ProcCancelAction()

                Case "C"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrID + "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action)

                        'Get the fields which need to be added to audit
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrID & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrID & "&MPT=" & strMenuPath, False)
                        End If
                    Else
                        ' Like draft, confirm passes True as the third argument, which no other
                        ' case does.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If

                Case "A"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrID + "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action)

                        'Get the fields which need to be added to audit
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrID & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrID & "&MPT=" & strMenuPath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()
                    End If
                Case "R"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrID + "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action)

                        'Get the fields which need to be added to audit
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrID & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrID & "&MPT=" & strMenuPath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()
                    End If

                ' Clear follows the same view-mode redirect as the others.
                Case "L"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrID + "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action)

                        'Get the fields which need to be added to audit
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrID & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrID & "&MPT=" & strMenuPath, False)
                        End If

                    Else
                        ' Outside view mode, clear calls ProcClearAction without changing the tag,
                        ' so the tag keeps the mode that was active before clearing.
                        ProcClearAction()

                    End If

                Case "P"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If

                    ' Print only audits and sets the tag to "P". No print routine or redirect runs
                    ' here, whatever the current tag.
                    FnChangeColValues("evOprtnTag", Action)

                Case "H"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrID + "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action)

                        'Get the fields which need to be added to audit
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrID & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrID & "&MPT=" & strMenuPath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()
                    End If
                ' Get-draft and get-unauthorised below differ from draft only in their letter,
                ' audit label and handler.
                Case "G"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrID + "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action)

                        'Get the fields which need to be added to audit
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrID & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrID & "&MPT=" & strMenuPath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetDraftAction()
                    End If
                Case "U"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrID + "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action)

                        'Get the fields which need to be added to audit
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrID & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrID & "&MPT=" & strMenuPath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetUnauthorised()
                    End If
                Case "E"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrID + "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action)

                        'Get the fields which need to be added to audit
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrID & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrID & "&MPT=" & strMenuPath, False)
                        End If
                    Else
                        
                        ' Execute runs with the tag set to "E", then writes back the character
                        ' saved in ViewState("PreTBAction"). A page in modify mode therefore goes
                        ' "M" to "E" and back to "M". If the tag was empty before, the empty
                        ' string is written back.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        FnChangeColValues("evOprtnTag", Me.ViewState.Item("PreTBAction"))
                      
                    End If
                    
            End Select
            ' Runs after every case that did not exit early, including the redirect branches,
            ' where these two calls are repeated. It also runs when Action matches no case.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch
            ' Rethrows the original exception with its stack trace intact. Nothing is logged or
            ' undone, so audit rows, Session entries or tag changes made before the failure
            ' remain.
            Throw
        End Try
    End Function

End Class
