' The page class routes toolbar button presses, each passed as a one-letter operation tag, to the
' matching handler routine. It first saves the last character of the current tag in ViewState and
' reads the menu, screen, ACR and MPT values from the hidden query-string field. For each action
' it writes an audit row, unless the call comes from a message prompt. If the page is in view mode
' ("V"), it records the requested action in Session under the screen id plus "CALLED", saves
' entity and dataset state, and redirects to the add page. In any other mode it sets the tag and
' calls the Proc handler for that action on the page it is already on.
Imports System.Web.Services
Imports System.Web.Script.Services
Imports WELNONO.FIN

Imports WELNONO.FIN.BS
Imports TTClasses.LoansApp

Imports System.Web
Imports System.Web.UI
Imports BS_DAL.FIN
Imports OM_Loans.HR
Imports DAL_Loans.HRApp
Imports System.Data.SqlClient
Imports DAL_Loans

Partial Public Class UL_AcctSchDetl_View
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Action is one of the letters handled in the Select below, and any other letter runs no case.
    ''' When blnFrmShowMsg is True, every case skips its audit write, so an action that is replayed
    ''' after a message box is not audited twice.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        ' Action is Operation Tag
        Try
            If blnFrmShowMsg = False And Microsoft.VisualBasic.Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If
            ' This captures only the last character of the tag before any case changes it. For
            ' example, a tag "V" is saved as "V" and a tag "XM" is saved as "M". Case "E" reads
            ' this value back to restore the mode after executing.
            ViewState("PreTBAction") = Microsoft.VisualBasic.Right(FnRtnColValue("evOprtnTag"), 1)
            Dim strMnuId, strScrId, strAcr, strMpt As String 'menu id, screen id, acr, mpt

            ' These four values are read once from the hidden field. They are used only to rebuild
            ' the query string on the redirects below, so the add page opens with the same ACR,
            ' MID, SCR and MPT.
            strMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) : strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) : strMpt = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT) : strAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            ' Most cases follow the same pattern: an optional audit write, then a check of the
            ' mode that was current on entry. The check runs before FnChangeColValues, so it sees
            ' the old tag, not the new one.
            Select Case Action
                Case "F" 'Save As Draft
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If
                    ' From view mode the action is not run here. It is handed to the add page
                    ' through Session and a redirect. In any other mode ProcDraftAction runs on
                    ' the current page.
                    If FnRtnColValue("evOprtnTag") = "V" Then 'This means Call of Drats Scr is from View Mode, Disp msg and force to Edit Mode
                        ' The Session key is the screen id with "CALLED" appended. For example,
                        ' screen "S1" gives key "S1CALLED" with value "F", which the add page can
                        ' read to learn which action was requested.
                        Session.Add(strScrId + "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action)
                        ' Entity columns and dataset fields are saved before the redirect so the
                        ' next page can rebuild its state from storage and Session.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            ' Passing False for endResponse lets execution continue after the
                            ' redirect is queued. The storage writes after the Select therefore
                            ' still run for this path.
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMpt + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMpt, False)
                        End If
                    Else
                        ' Only "F" and "C" pass True as the third argument to FnChangeColValues;
                        ' every other case uses the two-argument form.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If

                ' Back/close never checks view mode. It always sets the tag to "V" and reopens the
                ' main page through ProcMainPgOpenAction.
                Case "V" 'Back or close
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ProcMainPgOpenAction()

                ' Delete follows the shared pattern, handing off to the add page from view mode
                ' and otherwise calling ProcDeleteAction.
                Case "D" 'Delete Action
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then 'This means Call of Delete Scr is from View Mode, Disp msg and force to Edit Mode
                        Session.Add(strScrId + "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMpt + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMpt, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcDeleteAction()
                    End If

                ' Add new follows the shared pattern and calls ProcAddAction outside view mode.
                Case "N" 'Addnew
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then 'This means Call of AddNew Scr is from View Mode, Disp msg and force to Edit Mode
                        Session.Add(strScrId + "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMpt + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMpt, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()
                    End If

                ' Modify follows the shared pattern and calls ProcEditAction outside view mode.
                Case "M" 'Modify
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then 'This means Call of Modify Scr is from View Mode, Disp msg and force to Edit Mode
                        Session.Add(strScrId + "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMpt + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMpt, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcEditAction()
                    End If

                ' Cancel differs from the other cases. From view mode it redirects only when the
                ' page is not a child page; a child page in view mode falls through to the child
                ' handling below.
                Case "Z" 'Cancel
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then 'This means Call of Cancel Scr is from View Mode, Disp msg and force to Edit Mode
                        Session.Add(strScrId + "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = False Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMpt, False)
                            ' Exit Function here skips the storage writes after the Select, so
                            ' only the writes just above take effect on this path.
                            Exit Function
                        End If
                    End If

                    ' A child page never calls ProcCancelAction. It calls ProcBtnUp and flags
                    ' Session("BtnTriggered") as "BtnUp" instead.
                    If IsChildPage Then
                        ' Exiting here skips the final storage writes. The tag also stays as it
                        ' was, except when it was already changed to "Z" in the view-mode branch.
                        ProcBtnUp() : Session("BtnTriggered") = "BtnUp" : Exit Function
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcCancelAction()
                    End If

                ' Confirm follows the shared pattern and, like "F", passes True when it sets the
                ' tag before ProcConfirmAction.
                Case "C" 'Confirm
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then 'This means Call of Confirm Scr is from View Mode, Disp msg and force to Edit Mode
                        Session.Add(strScrId + "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMpt + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMpt, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If

                ' Approve follows the shared pattern and calls ProcApprovalAction outside view
                ' mode.
                Case "A" 'Approve
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then 'This means Call of Approve Scr is from View Mode, Disp msg and force to Edit Mode
                        Session.Add(strScrId + "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMpt + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMpt, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()
                    End If

                ' Reject follows the shared pattern and calls ProcRejectAction outside view mode.
                Case "R" 'Reject
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then 'This means Call of Reject Scr is from View Mode, Disp msg and force to Edit Mode
                        Session.Add(strScrId + "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMpt + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMpt, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()
                    End If

                ' Clear outside view mode calls ProcClearAction without changing the tag, so the
                ' page keeps its current mode.
                Case "L" 'Clear Action, it will just clear the fields on the UI
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then 'This means Call of Clear Scr is from View Mode, Disp msg and force to Edit Mode
                        Session.Add(strScrId + "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMpt + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMpt, False)
                        End If
                    Else
                        ProcClearAction()
                    End If

                ' Print only writes the audit row and sets the tag to "P". No handler routine is
                ' called from this method.
                Case "P" 'Print Action Get External Report Calls Action, Get It from Db, default it disables it
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If
                    FnChangeColValues("evOprtnTag", Action)

                ' History follows the shared pattern and calls ProcGetHistoryAction outside view
                ' mode.
                Case "H" 'Get History
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then 'This means Call of History Scr is from View Mode, Disp msg and force to Edit Mode
                        Session.Add(strScrId + "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMpt + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMpt, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()
                    End If
                ' Get Draft follows the shared pattern and calls ProcGetDraftAction outside view
                ' mode.
                Case "G" 'Get Draft
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then 'This means Call of Draft Scr is from View Mode, Disp msg and force to Edit Mode
                        Session.Add(strScrId + "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMpt + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMpt, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetDraftAction()
                    End If
                ' Get Unauthorised follows the shared pattern and calls ProcGetUnauthorised
                ' outside view mode.
                Case "U" 'Get UnauthorisedUth
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then 'This means Call of Unauth Scr is from View Mode, Disp msg and force to Edit Mode
                        Session.Add(strScrId + "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMpt + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMpt, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetUnauthorised()
                    End If
                ' Execute follows the shared pattern from view mode. In any other mode the "E" tag
                ' is kept only while the action runs.
                Case "E" 'Execute Action
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then 'This means Call of Execute Scr is from View Mode, Disp msg and force to Edit Mode
                        Session.Add(strScrId + "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMpt + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMnuId + "&SCR=" + strScrId + "&MPT=" + strMpt, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        ' The tag is restored to the character saved at entry. For example, a page
                        ' in mode "M" becomes "E" during ProcExecuteAction and returns to "M"
                        ' afterwards.
                        FnChangeColValues("evOprtnTag", CType(ViewState("PreTBAction"), String))
                    End If
            End Select

            ' These writes run on every path that reaches the end, including after a queued
            ' redirect. They do not run on the two Exit Function paths in case "Z".
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch
            Throw
        End Try
    End Function


End Class
