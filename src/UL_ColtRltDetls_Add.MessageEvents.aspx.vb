' Handles the click of a hidden server button that carries the user's answer to a page message. A
' "Y" answer replays the current toolbar action with override allowed. Any other answer either
' finishes an interrupted postback, restores the event flag and focus, or reloads the data and
' returns the page to its previous toolbar action.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports TTDataAccess
Imports DAL_LOANS
Imports TTDateWeb
Imports TTtextfile
Imports System.Data.SqlClient
Imports WELNONOFRW
Imports WELNONOFRW.FRW

Partial Class UL_ColtRltDetls_Add
    Inherits System.Web.UI.Page


    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Dim strMsg As String
            strMsg = HdnErrMsgvalue.Value
            If strMsg = "Y" Then
                ' The override flag is set before the toolbar action is replayed, so the replay
                ' runs with override allowed. The hidden value is then cleared so a later click is
                ' not read as another "Y".
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""
            Else
                ' A message raised during a postback is answered by running ProcBtnUp instead of
                ' rolling back. The flag is reset so this path runs only once.
                If ViewState("IsFromPostBack") = "True" Then
                    Call ProcBtnUp()
                    If IsChildPage Then
                        Session("BtnTriggered") = "BtnUp"
                    End If
                    ViewState("IsFromPostBack") = "False"
                    Exit Sub
                End If


                If Not IsNothing(ViewState("IsFromEvent")) Then
                    ' The stored value may be "flag#controlId". For example, "True#txtAmt" leaves
                    ' "True" and moves focus to txtAmt. With three or more parts, the value is
                    ' left unchanged.
                    Dim pageActions As String() = ViewState("IsFromEvent").Split("#")
                    Select Case pageActions.Length
                        Case 0
                            ViewState("IsFromEvent") = "False"

                        Case 1
                            ViewState("IsFromEvent") = pageActions(0)

                        Case 2
                            ViewState("IsFromEvent") = pageActions(0)
                            SetFocus(pageActions(1))
                    End Select
                End If

                If ViewState("IsFromEvent") <> "True" Then
                    If ToolTxt.Value = "C" Then
                        ' For a "C" action whose message has type Process on a page with child
                        ' pages, the operation tag is saved and "M" becomes the action to return
                        ' to.
                        If FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), "Process") Then
                            If blnHasChildPage Then
                                ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                ViewState("PreTBAction") = "M"
                            End If
                        End If
                    End If
                    ' Reloads the data, then resets the tag and toolbar to the previous action.
                    FnRetriveFromDs()
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                    ToolTxt.Value = ViewState("PreTBAction")
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()
                Else
                    ViewState("IsFromEvent") = "False"
                End If
            End If

        Catch ex As Exception
            ' Errors are published, their message is stored in session, and the user is redirected
            ' to the shared error page.
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub


End Class
