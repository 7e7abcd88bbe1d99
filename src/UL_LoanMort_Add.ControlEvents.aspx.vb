#Region "Imports"
Imports System
Imports System.Math
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports TTExceptionMgr
Imports TTDataAccess
Imports TTDllTypes
Imports TTDBCommon
Imports OMAUDTRL
Imports Microsoft.VisualBasic
Imports TTEnumCommon
Imports OMFields
Imports DALTTSecurity
Imports Microsoft.VisualBasic.Strings
Imports DALWELNONO
Imports DALLOANS
Imports DALUI_Functions
Imports OMXMLMSG
Imports OMOMMGR
Imports OMCOLNENTVAR
Imports System.Web.HttpServerUtility
Imports OMCOMMON
Imports OMCOMMONEXTN
Imports System.Collections.ObjectModel
Imports WELNONOFRW.FRW.TTErrorHandler
#End Region

Partial Class UL_LoanMort_Add
    Inherits System.Web.UI.Page

#Region "Page Events"
#Region "Process Buttons"
    ''' <summary>
    ''' Runs ProcBtnUp, then records that this request ended through BtnParent. The session value is
    ''' written only if ProcBtnUp returns without throwing.
    ''' </summary>
    Private Sub BtnParent_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles BtnParent.ServerClick
        Try
            ProcBtnUp()
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            ' Each handler in this file handles an error the same way. It publishes the exception,
            ' builds a message in the user's language and stores it in session under TTErrMsg,
            ' then redirects to the shared error page. Err.Number and Err.Description are filled
            ' from the caught exception.
            Dim objException As Exception = ex
            ExceptionManager.Publish(objException)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, objException)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Hands the close request to ProcBtnClose. Any exception goes to the error page.
    ''' </summary>
    Private Sub BtnClose_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ex As Exception
            Dim objException As Exception = ex
            ExceptionManager.Publish(objException)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, objException)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Runs FnGetIt for the GetIt button. Errors are routed to the error page.
    ''' </summary>
    Private Sub btnGetIt_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch ex As Exception
            Dim objException As Exception = ex
            ExceptionManager.Publish(objException)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, objException)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    
    ''' <summary>
    ''' Runs after a message is answered. It picks one of four paths in order, and the first match
    ''' ends the routine: a business-rule override, a return from a postback, an answer to a control
    ''' event, or the general restore of the previous toolbar action.
    ''' </summary>
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Dim blnStayOnThePage As Boolean = False, StrHdnErrMsg As String = HdnErrMsgvalue.Value
            Dim strRetPageHdnvaluesArr() As String
            ' An answer of "Y" to a message set that holds a BRExceptions entry allows the
            ' override. The saved previous action becomes the tag again, and the toolbar action in
            ' ToolTxt is run again with its second argument True.
            If StrHdnErrMsg = "Y" And FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), "BRExceptions") = True Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                FnToolbarActions((ToolTxt.Value).Trim, True)
                ' Clears the answer so that a later postback through this button does not take the
                ' override path again.
                HdnErrMsgvalue.Value = ""
                Exit Try
            End If
            ' After a postback-driven message, the page goes up one level. The per-screen session
            ' entries are then dropped. For example, a screen id of S1 clears the entries
            ' S1EntColl and S1Dsflds.
            If ViewState("IsFromPostBack") = "True" Then
                ProcBtnUp()
                ' Only a child page records BtnUp as the trigger. A top-level page leaves the
                ' BtnTriggered value unchanged.
                If IsChildPage = True Then Session("BtnTriggered") = "BtnUp"
                ViewState("IsFromPostBack") = "False"
                Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)

                Session(strScrId & "EntColl") = Nothing

                Session(strScrId & "Dsflds") = Nothing
                Exit Try
            End If
            ' The control event handlers below store "True#ControlId". For example,
            ' "True#TXTCusID" splits into two parts, so the flag becomes "True" and focus returns
            ' to TXTCusID. A value with three or more parts is left unchanged, so it will not
            ' equal "True" at the next check.
            If Not IsNothing(ViewState("IsFromEvent")) Then
                strRetPageHdnvaluesArr = ViewState("IsFromEvent").Split("#")
                Select Case strRetPageHdnvaluesArr.Length
                    Case 0
                        ViewState("IsFromEvent") = "False"
                    Case 1
                        ViewState("IsFromEvent") = strRetPageHdnvaluesArr(0)
                    Case 2
                        ViewState("IsFromEvent") = strRetPageHdnvaluesArr(0)
                        SetFocus(strRetPageHdnvaluesArr(1))
                End Select
            End If
            ' This runs when the message did not come from a control event. It restores the screen
            ' to the toolbar action that was in effect before the message.
            If ViewState("IsFromEvent") <> "True" Then
                ' Only Confirm with a Process-type message can change the outcome. An answer of
                ' "N" cancels, and any other answer on a page with a child page switches the
                ' restore target to Modify.
                If ToolTxt.Value = "C" Then
                    ''Function of Opening Process is to be called.
                    If FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), "Process") = True Then
                        If StrHdnErrMsg = "N" Then
                            blnStayOnThePage = True
                        Else
                            If blnHasChildPage Then
                                ' The current tag is kept in OprtnTagTemp before PreTBAction is
                                ' overwritten with "M". Without this step the tag would be lost
                                ' once the restore below sets the tag to "M".
                                ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag") '''To Retain the OprtnTag ForFurtherOperations
                                ViewState("PreTBAction") = "M"
                            End If
                        End If ''for if stayonthepage = true condition
                    End If ''for if fnistypexists condition
                End If ''for if toolbar c condition
                ' The field values are reloaded before any Cancel or toolbar action below runs on
                ' them.
                FnRetriveFromDs()
                If blnStayOnThePage Then
                    ' PreTBAction is set to "Z" before the cancel. The restore steps below then
                    ' leave the tag and the toolbar on Cancel.
                    ViewState("PreTBAction") = "Z"
                    ProcCancelAction()
                Else
                    ' On a view-type screen that was in view mode, the restore target becomes
                    ' Cancel. The Cancel toolbar action is run in place, with its second argument
                    ' True.
                    If (StrScrType = "V") And (ViewState("PreTBAction") = "V") Then
                        ViewState("PreTBAction") = "Z"
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                        FnToolbarActions(ViewState("PreTBAction"), True)
                    End If
                End If
                ' Each restore path ends here. The tag and the toolbar value are both set to the
                ' chosen previous action, the record is marked as modified, and the screen is
                ' switched to that action.
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                ToolTxt.Value = ViewState("PreTBAction")
                FnRecModifyStatus(True)
                FnChangeToPreTBAction()
            Else
                ' Resets the flag so that the next message answer that does not come from a
                ' control event goes through the restore path.
                ViewState("IsFromEvent") = "False"
            End If
        Catch ex As Exception
            Dim objException As Exception = ex
            ExceptionManager.Publish(objException)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, objException)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Runs at the end of each request. It drops the page's references to helpers, datasets and
    ''' strings, and resets the flags to False.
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
            blnAllowOverride = False
            StrRtnErrMsg = Nothing
            StrXmlCaption = Nothing
            StrDetXmlSchema = Nothing
            dsFlds = Nothing
            objAudTrl = Nothing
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
            Dim objException As Exception = ex
            ExceptionManager.Publish(objException)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, objException)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Opens a child menu from the parent record. The parent's state is saved first, and then a
    ''' startup script is registered that opens the child window on the client.
    ''' </summary>
    Private Sub btnChildMnu_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChildMnu.ServerClick
        Try 'After entering record in Parent Mnu when press button Child Mnu
            Dim StrScript As String, i As Integer
            ' Keeps the parent's toolbar action under the screen id followed by PrntTlBarAXN. It
            ' also keeps the parent ids as "MenuId|ScreenId", for example "M1|S1".
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN") = ToolTxt.Value.Trim
            Session("PrntIDs") = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) & "|" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)

            ' The order matters. Key values go to session first, then the form is copied into the
            ' dataset and session variables, and the entity columns and dataset fields are saved
            ' last, so the child sees the current parent record.
            ProcAsgnKeyFldValToSes()
            FnAssignToDataset()
            FnAsgnSessionVar()
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

            ' HDNCommon holds the window arguments separated by pipes. For example,
            ' "a.aspx|400|300" becomes FnOpenWindow('a.aspx','400','300'). Only the last argument
            ' closes the call. Each argument is passed through JavaScriptStringEncode, so a quote
            ' inside a value cannot end its string literal early.
            Dim strreturnval As String() = FnSplit(HDNCommon.Value, "|")
            Dim StrCommonFunctions As String = "FnOpenWindow("
            For i = 0 To strreturnval.Length - 1
                If i <> strreturnval.Length - 1 Then
                    StrCommonFunctions = StrCommonFunctions & "'" & HttpUtility.JavaScriptStringEncode(strreturnval(i)) & "',"
                Else
                    StrCommonFunctions = StrCommonFunctions & "'" & HttpUtility.JavaScriptStringEncode(strreturnval(i)) & "')"
                End If
            Next
            ' Clears the arguments so that a later postback does not open the child window again.
            HDNCommon.Value = ""

            StrScript = "<SCRIPT language='javascript'>" & StrCommonFunctions & "</SCRIPT>"
            ' The script is registered under the fixed key OpenChildPage, so at most one such
            ' script goes out per request.
            RegisterStartupScript("OpenChildPage", StrScript)

        Catch ex As Exception
            Dim objException As Exception = ex
            ExceptionManager.Publish(objException)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, objException)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "OnTextChanged/ServerClick & Other Events"
    ''' <summary>
    ''' Every control event below follows the same pattern. If FnUIEventRtnFuncs returns anything
    ''' other than "-1", a message page is shown and the event is marked so btnHdnErrMsg can restore
    ''' focus. Otherwise the fields are reloaded, values from the object layer are taken into
    ''' session, and any special value is run as script.
    ''' </summary>
    Private Sub TXTCusID_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXTCusID.TextChanged
        ''''''*****'''''''Developer Note Starts''''''*****'''''''
        ''Developer should write the code here - Start
        Dim strChangeEvent As Object, StrAlertStatement As String
        Try
            ' Adds the attribute on the server side, so it appears in the markup rendered for this
            ' response.
            TXTCusID.Attributes.Add("OnTextChanged", "fnOnProcessStart();")
            strChangeEvent = FnUIEventRtnFuncs("TXTCusID", "TextChanged")
            ' strChangeEvent is typed Object, so this comparison with "-1" is resolved at run
            ' time.
            If Not strChangeEvent = "-1" Then
                ' Uses the format "True#ControlId" that btnHdnErrMsg splits on "#" to return focus
                ' to this control.
                ViewState("IsFromEvent") = "True#TXTCusID"
                FnShowMsgPage((ToolTxt.Value).Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Try
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            ' A non-empty evOMSplValue is registered as a startup script under this control's
            ' name. It therefore runs on the client once the page loads.
            If FnRtnColValue("evOMSplValue") <> "" Then
                StrAlertStatement = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("TXTCusID", StrAlertStatement)
            End If
            SetFocus("TXTCusID")
        Catch ex As Exception
            Dim objException As Exception = ex
            ExceptionManager.Publish(objException)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, objException)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
        ''Developer should write the code here - End
    End Sub
    ''' <summary>
    ''' Works like TXTCusID_TextChanged. The one difference is that the address hidden field goes
    ''' through FnChangeAttribute after the reload and before session values are taken.
    ''' </summary>
    Private Sub BTNADDRESS_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNADDRESS.ServerClick
        ''''''*****'''''''Developer Note Starts''''''*****'''''''
        ''Developer should write the code here - Start
        Dim strChangeEvent As Object, StrAlertStatement As String
        Try
            BTNADDRESS.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            strChangeEvent = FnUIEventRtnFuncs("BTNADDRESS", "ServerClick")
            If Not strChangeEvent = "-1" Then
                ViewState("IsFromEvent") = "True#BTNADDRESS"
                FnShowMsgPage((ToolTxt.Value).Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Try
            End If
            FnRetriveFromDs()
            ' This transform has to come after FnRetriveFromDs and before FnAssgnSessValFrmOM, so
            ' the object-layer step sees the changed value.
            HDNAddressHdn.Value = FnChangeAttribute(HDNAddressHdn.Value)
            FnAssgnSessValFrmOM()
            If FnRtnColValue("evOMSplValue") <> "" Then
                StrAlertStatement = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("BTNADDRESS", StrAlertStatement)
            End If
            SetFocus("BTNADDRESS")
        Catch ex As Exception
            Dim objException As Exception = ex
            ExceptionManager.Publish(objException)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, objException)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
        ''Developer should write the code here - End
    End Sub
    ''' <summary>
    ''' Works like TXTCusID_TextChanged, with no extra field handling. The checked-state change goes
    ''' through the same message check first.
    ''' </summary>
    Private Sub CHKAcctLevelAdd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHKAcctLevelAdd.CheckedChanged
        ''''''*****'''''''Developer Note Starts''''''*****'''''''
        ''Developer should write the code here - Start
        Dim strChangeEvent As Object, StrAlertStatement As String
        Try
            CHKAcctLevelAdd.Attributes.Add("OnCheckedChanged", "fnOnProcessStart();")
            strChangeEvent = FnUIEventRtnFuncs("CHKAcctLevelAdd", "CheckedChanged")
            If Not strChangeEvent = "-1" Then
                ViewState("IsFromEvent") = "True#CHKAcctLevelAdd"
                FnShowMsgPage((ToolTxt.Value).Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Try
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            If FnRtnColValue("evOMSplValue") <> "" Then
                StrAlertStatement = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("CHKAcctLevelAdd", StrAlertStatement)
            End If
            SetFocus("CHKAcctLevelAdd")
        Catch ex As Exception
            Dim objException As Exception = ex
            ExceptionManager.Publish(objException)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, objException)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
        ''Developer should write the code here - End
    End Sub
    ''' <summary>
    ''' Works like BTNADDRESS_ServerClick, but the field transformed is the interest parameter
    ''' hidden field, HDNIntParam.
    ''' </summary>
    Private Sub BTNInterestParameter_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNInterestParameter.ServerClick
        ''''''*****'''''''Developer Note Starts''''''*****'''''''
        ''Developer should write the code here - Start
        Dim strChangeEvent As Object, StrAlertStatement As String
        Try
            BTNInterestParameter.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            strChangeEvent = FnUIEventRtnFuncs("BTNInterestParameter", "ServerClick")
            If Not strChangeEvent = "-1" Then
                ViewState("IsFromEvent") = "True#BTNInterestParameter"
                FnShowMsgPage((ToolTxt.Value).Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Try
            End If
            FnRetriveFromDs()
            HDNIntParam.Value = FnChangeAttribute(HDNIntParam.Value)
            FnAssgnSessValFrmOM()
            If FnRtnColValue("evOMSplValue") <> "" Then
                StrAlertStatement = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("BTNInterestParameter", StrAlertStatement)
            End If
            SetFocus("BTNInterestParameter")
        Catch ex As Exception
            Dim objException As Exception = ex
            ExceptionManager.Publish(objException)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, objException)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
        ''Developer should write the code here - End
    End Sub
    ''' <summary>
    ''' Works like TXTCusID_TextChanged for the repayment calculation button. Focus returns to the
    ''' button afterwards.
    ''' </summary>
    Private Sub BTNRepaymentCalc_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNRepaymentCalc.ServerClick
        ''''''*****'''''''Developer Note Starts''''''*****'''''''
        ''Developer should write the code here - Start
        Dim strChangeEvent As Object, StrAlertStatement As String
        Try
            BTNRepaymentCalc.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            strChangeEvent = FnUIEventRtnFuncs("BTNRepaymentCalc", "ServerClick")
            If Not strChangeEvent = "-1" Then
                ViewState("IsFromEvent") = "True#BTNRepaymentCalc"
                FnShowMsgPage((ToolTxt.Value).Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Try
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            If FnRtnColValue("evOMSplValue") <> "" Then
                StrAlertStatement = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("BTNRepaymentCalc", StrAlertStatement)
            End If
            SetFocus("BTNRepaymentCalc")
        Catch ex As Exception
            Dim objException As Exception = ex
            ExceptionManager.Publish(objException)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, objException)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
        ''Developer should write the code here - End
    End Sub
    ''' <summary>
    ''' Works like TXTCusID_TextChanged for the repayment schedule button, with the same message
    ''' check and script step.
    ''' </summary>
    Private Sub BTNRepaymentSch_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNRepaymentSch.ServerClick
        ''''''*****'''''''Developer Note Starts''''''*****'''''''
        ''Developer should write the code here - Start
        Dim strChangeEvent As Object, StrAlertStatement As String
        Try
            BTNRepaymentSch.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            strChangeEvent = FnUIEventRtnFuncs("BTNRepaymentSch", "ServerClick")
            If Not strChangeEvent = "-1" Then
                ViewState("IsFromEvent") = "True#BTNRepaymentSch"
                FnShowMsgPage((ToolTxt.Value).Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Try
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            If FnRtnColValue("evOMSplValue") <> "" Then
                StrAlertStatement = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("BTNRepaymentSch", StrAlertStatement)
            End If
            SetFocus("BTNRepaymentSch")
        Catch ex As Exception
            Dim objException As Exception = ex
            ExceptionManager.Publish(objException)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, objException)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
        ''Developer should write the code here - End
    End Sub
#End Region
#End Region

#Region "UL Functions"

    ''' <summary>
    ''' Builds the entity variable array as 24 collections, indices 0 to 23. Each collection holds
    ''' the value under the key INNERTEXT and the variable name under the key NAME. Adding an entry
    ''' means raising the array bound and filling the new index.
    ''' </summary>
    Private Sub procInitEntVar()
        Try
            ' The bound 23 must match the highest index filled below. Writing to index 24 without
            ' raising it throws IndexOutOfRangeException.
            ColnEntVar = New Collection(23) {}

            ColnEntVar(0) = New Collection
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
            ' The menu id, screen id and access rights come from the hidden query string value,
            ' not from session. They therefore follow the page that posted back.
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), "INNERTEXT")
            ColnEntVar(4).Add("evMnuId", "NAME")

            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), "INNERTEXT")
            ColnEntVar(5).Add("evScrId", "NAME")

            ColnEntVar(6) = New Collection
            ' The operation tag starts as "Z", so a freshly built array begins in Cancel mode.
            ColnEntVar(6).Add("Z", "INNERTEXT")
            ColnEntVar(6).Add("evOprtnTag", "NAME")

            ColnEntVar(7) = New Collection
            ' Status, task name, special value, session value and modification fields start empty.
            ' Other routines fill them later.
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
            ' The ASP.NET session id serves as the generated unique id. It stays the same for
            ' every request in the same session.
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT")
            ColnEntVar(17).Add("evGenUniqueID", "NAME")

            ColnEntVar(18) = New Collection
            ColnEntVar(18).Add("", "INNERTEXT")
            ColnEntVar(18).Add("evOMSplValue", "NAME")

            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add("", "INNERTEXT")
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
            Throw
        End Try
    End Sub

#End Region

End Class
