' Routes a one-letter toolbar action code for the risk assessment page to its matching handler.
' Unless blnFrmShowMsg is set, each recognised action first writes a screen audit row labelled
' with its name. When the current operation tag is "V", most actions hand off to StrAddPageName:
' they record the action in session, switch the tag, store page state and redirect with the menu
' context. Otherwise the tag is switched in place and the page's own Proc handler runs.
' ViewState("PreTBAction") keeps the prior tag so Print and Execute can restore it, and page state
' is stored again once the Select finishes.
#Region "Imports"
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web
Imports System.Math
Imports System.Data.SqlTypes
Imports OM_LOANS
Imports DAL_LOANS
Imports System.Web.Services

Imports TTexcel = ClosedXML.Excel

Imports WELNONOFRW.FRW.TTAuditTrail
Imports TTDateWeb
Imports TTTextDat
Imports TTDataAccess
Imports DAL_LOANS.UL_LAYER
#End Region
Partial Public Class UL_RiskAssessment
    Inherits System.Web.UI.Page

#Region "status"

    ''' <summary>
    ''' Action is a single code letter such as "F", "V" or "M", matched case by case below; an
    ''' unmatched letter changes nothing but still reaches the final storage calls. Passing
    ''' blnFrmShowMsg as True skips every audit insert while keeping the rest of the flow.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)

        Dim strScrId As String
        Dim strMenuId As String
        Dim strMenuPath As String
        Dim strAccRts As String

        Try
            If Not blnFrmShowMsg And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If
            ' Saves the last character of the tag before any case overwrites it, for example "M"
            ' while modifying; the Print and Execute paths put this value back afterwards.
            ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)
            ' These four values come from the hidden query-string field, so the add page receives
            ' the same access rights, menu, screen and menu path that this page was opened with.
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            strMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            strAccRts = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            ' Nearly every case follows one shape: an audit row, then either a view-mode hand-off
            ' to the add page or an in-place tag change plus handler. View, Cancel, Clear and
            ' Print depart from it.
            Select Case Action
                Case "F"
                    If Not blnFrmShowMsg Then
                        ' The date is today's date formatted by Global_asax.DateFormat. The last
                        ' argument is the label stored in the audit trail, "Draft" here.
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date(), Global_asax.DateFormat), "Draft")
                    End If

                    ' In view mode the action is carried to the add page instead of being run
                    ' here. The session key is the screen id with "CALLED" appended, so a screen
                    ' id of SCR1 stores "F" under "SCR1CALLED".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action)
                        ' Entity columns and dataset fields are stored before redirecting so the
                        ' next page can read them from storage and session.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAccRts + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAccRts + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        ' Draft and Confirm are the only cases that pass True as the third
                        ' argument when changing the tag; all other cases use the two-argument
                        ' form.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If
                ' View never redirects. It always sets the tag to "V" and reopens the main page,
                ' which is what makes later actions take the hand-off branch.
                Case "V"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date(), Global_asax.DateFormat), "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ProcMainPgOpenAction()

                Case "D"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date(), Global_asax.DateFormat), "Delete")
                    End If
                    ' Delete from view mode goes through the add page; outside view mode
                    ' ProcDeleteAction runs with the tag set to "D".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAccRts + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAccRts + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcDeleteAction()
                    End If
                Case "N"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date(), Global_asax.DateFormat), "Add")
                    End If
                    ' Add follows the same hand-off; once the tag is no longer "V", ProcAddAction
                    ' runs on this page with tag "N".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAccRts + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAccRts + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()
                    End If
                Case "M"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date(), Global_asax.DateFormat), "Modify")
                    End If
                    ' Modify from view mode redirects with "M" recorded in session; otherwise
                    ' ProcEditAction runs here.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAccRts + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAccRts + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcEditAction()
                    End If
                Case "Z"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date(), Global_asax.DateFormat), "Cancel")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' A child page in view mode still has its tag changed to "Z" and state
                        ' stored above. It then falls through to the child branch below instead of
                        ' redirecting.
                        If IsChildPage = False Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAccRts + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType, False)
                            Exit Function
                        End If
                    End If
                    ' Child pages go up through ProcBtnUp whatever the prior tag was.
                    ' Session("BtnTriggered") records "BtnUp", and Exit Function skips the final
                    ' storage calls. Non-child pages set "Z" and run ProcCancelAction.
                    If IsChildPage = True Then
                        ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcCancelAction()
                    End If
                Case "C"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date(), Global_asax.DateFormat), "Confirm")
                    End If
                    ' Confirm's in-place path, like Draft's, uses the flagged tag change before
                    ' ProcConfirmAction.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAccRts + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAccRts + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If
                Case "A"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date(), Global_asax.DateFormat), "Approval")
                    End If
                    ' Approval hands off from view mode; otherwise it sets "A" and calls
                    ' ProcApprovalAction.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAccRts + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAccRts + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()
                    End If
                Case "R"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date(), Global_asax.DateFormat), "Reject")
                    End If
                    ' Reject hands off from view mode; otherwise it sets "R" and calls
                    ' ProcRejectAction.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAccRts + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAccRts + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()
                    End If
                Case "L"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date(), Global_asax.DateFormat), "Clear")
                    End If
                    ' Clear redirects from view mode like the others. Its in-place branch leaves
                    ' the tag unchanged, so ProcClearAction runs under whatever tag was active.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAccRts + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAccRts + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType, False)
                        End If

                    Else
                        ProcClearAction()
                    End If
                ' Print never redirects, not even from view mode. The tag becomes "P" only for the
                ' length of ProcPrintAction and is then restored. If the tag was "M", it reads "P"
                ' during printing and "M" again afterwards.
                Case "P"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date(), Global_asax.DateFormat), "Print")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ProcPrintAction()
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))

                Case "H"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date(), Global_asax.DateFormat), "History")
                    End If
                    ' History hands off from view mode; otherwise ProcGetHistoryAction runs with
                    ' tag "H".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAccRts + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAccRts + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()
                    End If
                Case "G"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date(), Global_asax.DateFormat), "GetDraft")
                    End If
                    ' Fetching a draft hands off from view mode; otherwise ProcGetDraftAction runs
                    ' with tag "G".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAccRts + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAccRts + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetDraftAction()
                    End If
                Case "U"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date(), Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    ' Fetching unauthorised records hands off from view mode; otherwise
                    ' ProcGetUnauthorised runs with tag "U".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAccRts + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAccRts + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetUnauthorised()
                    End If

                ' Execute restores the earlier tag only on its in-place path. After the view-mode
                ' hand-off, the tag stays "E" for the add page.
                Case "E"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date(), Global_asax.DateFormat), "Execute")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAccRts + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAccRts + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                    End If

            End Select
            ' Every path that does not exit early reaches this point, including redirects made
            ' without ending the response. Storage therefore reflects the tag as each case left
            ' it.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch
            Throw
        End Try
    End Function

#End Region

End Class
