Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports Tt.CmnTtLib
Imports TTI28Tele
Imports WELNONOFRW.FRW.TTErrorHandler

Partial Class UL_SecuredLoan_Add
    Inherits System.Web.UI.Page


#Region "Code Written by U.I team"


    ''' <summary>
    ''' Runs when the client posts the hidden message button after the user answers a message; the
    ''' answer arrives in HdnErrMsgvalue. There are four outcomes: re-run the toolbar action as an
    ''' override, finish a pending postback, end a control-event message, or restore the previous
    ''' toolbar action.
    ''' </summary>
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            ' Becomes True only when the toolbar is "C", the returned message includes a Process
            ' type and the user answered "N". It selects the cancel path further down.
            Dim blnIsRecDel As Boolean = False
            Dim StrVal As String
            Dim StrEvent() As String
            StrVal = HdnErrMsgvalue.Value

            'To avoid override exceptions
            If StrVal = "Y" And FnIsMsgTypeExist(UCase(ViewState("StrRtnErrMsg")), UCase("BRExceptions")) Then
                ' The flag is set before the toolbar action is re-run so that the rerun can read
                ' it. Page_Unload resets it to False, so it lasts for this request only.
                blnAllowOverride = True
                ' The operation tag is put back to the action saved before the message appeared,
                ' so the rerun works on that action and not on a later one.
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                ' The answer is cleared so that a later postback of this button does not see a
                ' stale "Y" and override again.
                HdnErrMsgvalue.Value = ""
            Else
                'Temporary solution begin
                If ViewState("IsFromPostBack") = "True" Then
                    ' This branch runs ProcBtnUp, clears the session state for this screen and
                    ' leaves the method. All IsFromEvent handling below is skipped.
                    ProcBtnUp()
                    If IsChildPage = True Then
                        ' The marker is written only when this page is open as a child page.
                        Session("BtnTriggered") = "BtnUp"
                    End If
                    ' The flag is reset so that this shortcut runs once per pending postback.
                    ViewState("IsFromPostBack") = "False"
                    ' Session entries are keyed by the screen id followed by a suffix. For
                    ' example, a screen id of S1 clears S1EntColl and S1Dsflds.
                    Dim StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
                    Session(StrScrId & "EntColl") = Nothing
                    Session(StrScrId & "Dsflds") = Nothing
                    Exit Sub
                End If
                'Temporary solution end
                If Not IsNothing(ViewState("IsFromEvent")) Then
                    ' The control handlers below store the value as "True#ControlId". For example,
                    ' "True#TXTCusID" splits into {"True", "TXTCusID"}: case 2 keeps "True" and
                    ' sets the focus back on TXTCusID. With three or more parts no case matches,
                    ' so the whole string stays and fails the "True" test below.
                    StrEvent = ViewState("IsFromEvent").Split("#")
                    Select Case StrEvent.Length
                        Case 0
                            ViewState("IsFromEvent") = "False"
                        Case 1
                            ViewState("IsFromEvent") = StrEvent(0)
                        Case 2
                            ViewState("IsFromEvent") = StrEvent(0)
                            SetFocus(StrEvent(1))
                    End Select
                End If

                ' A message raised by a control event only needs its flag cleared. Any other
                ' message leads to the previous toolbar action being restored.
                If ViewState("IsFromEvent") <> "True" Then
                    ' For toolbar "C" with a Process message, the answer "N" marks the record for
                    ' cancelling. Otherwise, on a page that has a child page, the current
                    ' operation tag is saved and the previous action is switched to "M".
                    If ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(UCase(ViewState("StrRtnErrMsg")), UCase("Process")) Then
                            If StrVal = "N" Then
                                blnIsRecDel = True
                            ElseIf blnHasChildPage Then
                                ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                ViewState("PreTBAction") = "M"
                            End If
                        End If
                    End If

                    ' Page data is reloaded before PreTBAction is acted on and written back below.
                    FnRetriveFromDs()

                    ' "Z" is also the starting evOprtnTag value set in procInitEntVar, so
                    ' cancelling returns the operation tag to its initial state before
                    ' ProcCancelAction runs.
                    If blnIsRecDel = True Then
                        ViewState("PreTBAction") = "Z"
                        ProcCancelAction()

                    ElseIf StrScrType = "V" And ViewState("PreTBAction") = "V" Then
                        ViewState("PreTBAction") = "Z"
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                        FnToolbarActions(ViewState("PreTBAction"), True)

                    End If
                    ' Every branch ends here. PreTBAction is written into both evOprtnTag and
                    ' ToolTxt, so the server data and the client toolbar hold the same action
                    ' before FnRecModifyStatus and FnChangeToPreTBAction run.
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                    ToolTxt.Value = ViewState("PreTBAction")
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()
                Else
                    ' The flag set by a control handler is cleared so that the next message answer
                    ' is handled normally.
                    ViewState("IsFromEvent") = "False"
                End If

            End If ' End of override exception handling
        Catch ex As Exception
            ' All handlers in this class share one error pattern: publish the exception, store a
            ' message in the session built from the VB Err object (filled in by the Catch) and the
            ' language, then redirect to the shared error page.
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number(), Err.Description(), strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    ''' <summary>
    ''' Clears the page-level fields at the end of the request and sets the boolean flags back to
    ''' False, so no value set during this request is still held by these fields after it.
    ''' </summary>
    Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try
            ActionTag = Nothing
            objErr = Nothing
            objTdll = Nothing
            objUIFunctions = Nothing
            StrSeperator = Nothing
            strlang = Nothing
            dsXML = Nothing
            StrErrMsg = Nothing
            ' Resetting this flag here limits an override allowed by btnHdnErrMsg_ServerClick to
            ' the request in which it was granted.
            blnAllowOverride = False
            StrRtnErrMsg = Nothing
            StrXmlCaption = Nothing 'To clear the caption value
            StrDetXmlSchema = Nothing 'Detail view node structure.
            dsFlds = Nothing 'To clear the dataset value.
            objAudTrl = Nothing 'To clear the Audit Trail value
            objSecurity = Nothing
            ObjWELNONO = Nothing
            objXmlMsg = Nothing
            ObjOmMgr = Nothing
            ColnEntVar = Nothing
            objOMan = Nothing
            IsChildPage = False
            blnHasChildPage = False
            StrOpenPageName = Nothing
            StrAddPageName = Nothing
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number(), Err.Description(), strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    ''' <summary>
    ''' Prepares and opens a child window. It saves the parent's toolbar action and ids, copies the
    ''' UI values into the dataset and the session, and then emits a startup script that calls
    ''' FnOpenWindow with the arguments packed into HDNCommon.
    ''' </summary>
    Private Sub btnChildMnu_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnChildMnu.ServerClick
        Try

            Dim index As Integer
            Dim StrAction As String

            ' The key is the screen id followed by "PrntTlBarAXN", so each parent screen keeps its
            ' own toolbar action.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN") = ToolTxt.Value.Trim
            ' Stored as "menuId|screenId", the menu id first.
            Session("PrntIDs") = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) & "|" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)

            'For Saving the Key value
            ProcAsgnKeyFldValToSes()

            'To retrieve the Values from UI to DataSet.
            FnAssignToDataset()

            'Code for Session Variables
            FnAsgnSessionVar()

            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

            'To open the window based on window type
            Dim StrTmp() As String

            ' HDNCommon holds pipe-separated arguments. For example, "A|B|C" builds
            ' FnOpenWindow('A','B','C'): each part is quoted and a comma follows every part but
            ' the last, which closes the call.
            StrTmp = FnSplit(HDNCommon.Value, "|")
            Dim StrCallScrpt As String = "FnOpenWindow("
            For index = 0 To StrTmp.Length - 1
                If index <> StrTmp.Length - 1 Then
                    ' JavaScriptStringEncode escapes quotes and backslashes, so an argument
                    ' containing ' cannot end the quoted string early.
                    StrCallScrpt = StrCallScrpt & "'" & HttpUtility.JavaScriptStringEncode(StrTmp(index)) & "',"
                Else
                    StrCallScrpt = StrCallScrpt & "'" & HttpUtility.JavaScriptStringEncode(StrTmp(index)) & "')"
                End If
            Next index

            ' The arguments are cleared so that a later postback does not open the window again.
            HDNCommon.Value = ""
            StrAction = "<SCRIPT language='javascript'>" & StrCallScrpt & "</SCRIPT>"
            ' The script is registered under a fixed key. A second registration with the same key
            ' in one request is ignored.
            RegisterStartupScript("OpenChildPage", StrAction)

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number(), Err.Description(), strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    ''' <summary>
    ''' This is the pattern shared by the six control handlers below. FnUIEventRtnFuncs runs with
    ''' the control id and event name. Any result other than "-1" means a message must be shown:
    ''' IsFromEvent is marked and the message page opens. The result "-1" reloads the page data,
    ''' applies session values, runs any evOMSplValue script and restores the focus.
    ''' </summary>
    Private Sub TXTCusID_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXTCusID.TextChanged
        Dim strOMMsg As Object
        Dim strScriptValue As String

        Try
            TXTCusID.Attributes.Add("OnTextChanged", "fnOnProcessStart();")
            strOMMsg = FnUIEventRtnFuncs("TXTCusID", "TextChanged")

            ' strOMMsg is an Object, so this is a late-bound comparison with the string "-1".
            If strOMMsg <> "-1" Then
                ' btnHdnErrMsg_ServerClick splits this value on "#" after the user answers, keeps
                ' "True" and sets the focus back on TXTCusID.
                ViewState("IsFromEvent") = "True#TXTCusID"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
            Else
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()
                ' evOMSplValue starts empty in procInitEntVar, so a script is registered only when
                ' something has set a value for it.
                If FnRtnColValue("evOMSplValue") <> "" Then
                    strScriptValue = FnRtnColValue("evOMSplValue")
                    ' The control id is used as the script key, so each handler registers its own
                    ' script.
                    RegisterStartupScript("TXTCusID", strScriptValue)
                End If
                SetFocus("TXTCusID")
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number(), Err.Description(), strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    ''' <summary>
    ''' Follows the TXTCusID_TextChanged pattern. The only addition is that HDNAddressHdn passes
    ''' through FnChangeAttribute after the reload and before the session values are applied.
    ''' </summary>
    Private Sub BTNADDRESS_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNADDRESS.ServerClick
        Dim strOMMsg As Object
        Dim strScriptValue As String
        Try
            BTNADDRESS.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            strOMMsg = FnUIEventRtnFuncs("BTNADDRESS", "ServerClick")

            If strOMMsg <> "-1" Then
                ViewState("IsFromEvent") = "True#BTNADDRESS"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
            Else
                FnRetriveFromDs()
                ' This runs after FnRetriveFromDs, so it works on the reloaded value rather than
                ' the value that was posted.
                HDNAddressHdn.Value = FnChangeAttribute(HDNAddressHdn.Value)
                FnAssgnSessValFrmOM()
                If FnRtnColValue("evOMSplValue") <> "" Then
                    strScriptValue = FnRtnColValue("evOMSplValue")
                    RegisterStartupScript("BTNADDRESS", strScriptValue)
                End If
                SetFocus("BTNADDRESS")
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number(), Err.Description(), strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    ''' <summary>
    ''' Follows the TXTCusID_TextChanged pattern for the checkbox's CheckedChanged event.
    ''' </summary>
    Private Sub CHKAcctLevelAdd_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHKAcctLevelAdd.CheckedChanged
        Dim strOMMsg As Object
        Dim strScriptValue As String
        Try
            CHKAcctLevelAdd.Attributes.Add("OnCheckedChanged", "fnOnProcessStart();")
            strOMMsg = FnUIEventRtnFuncs("CHKAcctLevelAdd", "CheckedChanged")

            If strOMMsg <> "-1" Then
                ViewState("IsFromEvent") = "True#CHKAcctLevelAdd"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
            Else
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()
                If FnRtnColValue("evOMSplValue") <> "" Then
                    strScriptValue = FnRtnColValue("evOMSplValue")
                    RegisterStartupScript("CHKAcctLevelAdd", strScriptValue)
                End If
                SetFocus("CHKAcctLevelAdd")
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number(), Err.Description(), strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    ''' <summary>
    ''' Follows the TXTCusID_TextChanged pattern. HDNIntParam also passes through FnChangeAttribute
    ''' after the reload.
    ''' </summary>
    Private Sub BTNInterestParameter_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNInterestParameter.ServerClick
        Dim strOMMsg As Object
        Dim strScriptValue As String
        Try
            BTNInterestParameter.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            strOMMsg = FnUIEventRtnFuncs("BTNInterestParameter", "ServerClick")

            If strOMMsg <> "-1" Then
                ViewState("IsFromEvent") = "True#BTNInterestParameter"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
            Else
                FnRetriveFromDs()
                HDNIntParam.Value = FnChangeAttribute(HDNIntParam.Value)
                FnAssgnSessValFrmOM()
                If FnRtnColValue("evOMSplValue") <> "" Then
                    strScriptValue = FnRtnColValue("evOMSplValue")
                    RegisterStartupScript("BTNInterestParameter", strScriptValue)
                End If
                SetFocus("BTNInterestParameter")
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number(), Err.Description(), strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    ''' <summary>
    ''' Follows the TXTCusID_TextChanged pattern with no extra steps.
    ''' </summary>
    Private Sub BTNRepaymentCalc_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNRepaymentCalc.ServerClick
        Dim strOMMsg As Object
        Dim strScriptValue As String
        Try
            BTNRepaymentCalc.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            strOMMsg = FnUIEventRtnFuncs("BTNRepaymentCalc", "ServerClick")

            If strOMMsg <> "-1" Then
                ViewState("IsFromEvent") = "True#BTNRepaymentCalc"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
            Else
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()
                If FnRtnColValue("evOMSplValue") <> "" Then
                    strScriptValue = FnRtnColValue("evOMSplValue")
                    RegisterStartupScript("BTNRepaymentCalc", strScriptValue)
                End If
                SetFocus("BTNRepaymentCalc")
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number(), Err.Description(), strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    ''' <summary>
    ''' Follows the TXTCusID_TextChanged pattern with no extra steps.
    ''' </summary>
    Private Sub BTNRepaymentSch_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNRepaymentSch.ServerClick
        Dim strOMMsg As Object
        Dim strScriptValue As String
        Try
            BTNRepaymentSch.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            strOMMsg = FnUIEventRtnFuncs("BTNRepaymentSch", "ServerClick")

            If strOMMsg <> "-1" Then
                ViewState("IsFromEvent") = "True#BTNRepaymentSch"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
            Else
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()
                If FnRtnColValue("evOMSplValue") <> "" Then
                    strScriptValue = FnRtnColValue("evOMSplValue")
                    RegisterStartupScript("BTNRepaymentSch", strScriptValue)
                End If
                SetFocus("BTNRepaymentSch")
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number(), Err.Description(), strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    ''' <summary>
    ''' Follows the TXTCusID_TextChanged pattern with no extra steps.
    ''' </summary>
    Private Sub BTNInterestRate_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNInterestRate.ServerClick
        Dim strOMMsg As Object
        Dim strScriptValue As String
        Try
            BTNInterestRate.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            strOMMsg = FnUIEventRtnFuncs("BTNInterestRate", "ServerClick")

            If strOMMsg <> "-1" Then
                ViewState("IsFromEvent") = "True#BTNInterestRate"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
            Else
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()
                If FnRtnColValue("evOMSplValue") <> "" Then
                    strScriptValue = FnRtnColValue("evOMSplValue")
                    RegisterStartupScript("BTNInterestRate", strScriptValue)
                End If
                SetFocus("BTNInterestRate")
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number(), Err.Description(), strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    ''' <summary>
    ''' Builds ColnEntVar as an array of collections, one per environment variable. Each collection
    ''' holds a value under the key "INNERTEXT" and the variable's name under "NAME". Values come
    ''' from the session, from the hidden query-string field, or from fixed starting values.
    ''' </summary>
    Private Sub procInitEntVar()
        Try
            Const CONST_COL_COUNT As Int16 = 24
            ' ReDim takes an upper bound, so COUNT - 1 gives indexes 0 to 23, which is 24 slots.
            ' Adding a variable needs a larger constant, or its index would fall outside the
            ' array.
            ReDim ColnEntVar(CONST_COL_COUNT - 1)

            ColnEntVar(0) = New Collection
            ' If the session key is absent, Nothing is stored as the value. Collection.Add accepts
            ' Nothing as an item.
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT")
            ColnEntVar(0).Add("evUsrId", "NAME")

            ColnEntVar(1) = New Collection
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT")
            ColnEntVar(1).Add("evJobRole", "NAME")

            ColnEntVar(2) = New Collection
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT")
            ColnEntVar(2).Add("evLogDt", "NAME")

            ColnEntVar(3) = New Collection
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT")
            ColnEntVar(3).Add("evLogTime", "NAME")

            ColnEntVar(4) = New Collection
            ' The menu id, screen id and access rights (index 14) are read from the hidden
            ' query-string field rather than from the session.
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), "INNERTEXT")
            ColnEntVar(4).Add("evMnuId", "NAME")

            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), "INNERTEXT")
            ColnEntVar(5).Add("evScrId", "NAME")

            ColnEntVar(6) = New Collection
            ' The operation tag starts as "Z", the same value that btnHdnErrMsg_ServerClick sets
            ' before cancelling.
            ColnEntVar(6).Add("Z", "INNERTEXT")
            ColnEntVar(6).Add("evOprtnTag", "NAME")

            ColnEntVar(7) = New Collection
            ColnEntVar(7).Add("", "INNERTEXT")
            ColnEntVar(7).Add("evRecStatus", "NAME")

            ColnEntVar(8) = New Collection
            ColnEntVar(8).Add("", "INNERTEXT")
            ColnEntVar(8).Add("evTaskName", "NAME")

            ColnEntVar(9) = New Collection
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT")
            ColnEntVar(9).Add("evBrId", "NAME")

            ColnEntVar(10) = New Collection
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT")
            ColnEntVar(10).Add("evBrName", "NAME")

            ColnEntVar(11) = New Collection
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT")
            ColnEntVar(11).Add("evBusnsDt", "NAME")

            ColnEntVar(12) = New Collection
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT")
            ColnEntVar(12).Add("evBrCyId", "NAME")

            ColnEntVar(13) = New Collection
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT")
            ColnEntVar(13).Add("evBrDefLangId", "NAME")

            ColnEntVar(14) = New Collection
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR), "INNERTEXT")
            ColnEntVar(14).Add("evAccessRights", "NAME")

            ColnEntVar(15) = New Collection
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT")
            ColnEntVar(15).Add("evDateTime", "NAME")

            ColnEntVar(16) = New Collection
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT")
            ColnEntVar(16).Add("evUsrBrwLang", "NAME")

            ColnEntVar(17) = New Collection
            ' The ASP.NET session id serves as the unique id, so it stays the same for every
            ' request in one session.
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT")
            ColnEntVar(17).Add("evGenUniqueID", "NAME")

            ColnEntVar(18) = New Collection
            ColnEntVar(18).Add("", "INNERTEXT")
            ' This value is empty at the start. The control handlers above register it as a
            ' startup script only once it is non-empty.
            ColnEntVar(18).Add("evOMSplValue", "NAME")

            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add("", "INNERTEXT")
            ' Starts empty, like the other values (indexes 7, 8, 18, 19, 21, 22 and 23) that are
            ' filled in only later.
            ColnEntVar(19).Add("evOMSessionValue", "NAME")

            ColnEntVar(20) = New Collection
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT")
            ColnEntVar(20).Add("evCmpName", "NAME")

            ColnEntVar(21) = New Collection
            ColnEntVar(21).Add("", "INNERTEXT")
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME")

            ColnEntVar(22) = New Collection
            ColnEntVar(22).Add("", "INNERTEXT")
            ColnEntVar(22).Add("evModifiedBy", "NAME")

            ColnEntVar(23) = New Collection
            ColnEntVar(23).Add("", "INNERTEXT")
            ColnEntVar(23).Add("evModifiedDate", "NAME")
        Catch
            ' A bare Throw rethrows the same exception with its stack trace intact, so the caller
            ' handles any error raised while building the collections.
            Throw
        End Try
    End Sub


#End Region

End Class
