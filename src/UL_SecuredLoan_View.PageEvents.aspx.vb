' Serves the secured-loan view screen's page lifecycle and its hidden-button postbacks. Page_Load
' checks the login, asks objSecurity whether the menu is allowed, and restores or builds the
' entity collection and dsFlds dataset. On a first load it also replays a toolbar action that a
' child page handed back through session keys. Click handlers then route toolbar, event,
' message-answer and child-menu requests, and PreRender runs the pending task. State passes
' between requests through ViewState and through session keys prefixed with the screen id, and
' blnStopPageActions tells later handlers to skip work when Page_Load stopped early.
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml
Imports System.Math
Imports Microsoft.VisualBasic
Imports System.Web.HttpContext
Imports TTUIFunctions.UIFunctions
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTErrorHandler
Imports TTODManagerUI.ODManagerUI

Partial Public Class UL_SecuredLoan_View
    Inherits System.Web.UI.Page

    ' Set when Page_Load stops early, so toolbar actions and tasks do not run for this request.
    Private blnStopPageActions As Boolean = False

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim MsgStr As String
            ' Session.Timeout is in minutes, so it is scaled to milliseconds for setTimeout; for
            ' example, 20 minutes gives 20*60*1000 = 1,200,000 ms before FnSessionEnded runs in
            ' the browser.
            MsgStr = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & _
                    (Session.Timeout * 60 * 1000) & ")</script>"
            RegisterStartupScript("SessionExp", MsgStr)

            Dim LogOutUrl As String
            ' With no user id the login redirect script is registered and the method exits before
            ' the entity collection and dataset are stored back; the flag makes PreRender and the
            ' guarded click handlers do nothing for this request.
            If Session("evUsrId") = "" Then
                LogOutUrl = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", LogOutUrl)
                blnStopPageActions = True
                Exit Sub
            End If

            'Functions which need to be called every time goes here
            If Not IsPostBack Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                ' On postbacks IsChildPage is read back from ViewState, so it depends on a value
                ' stored there on an earlier request.
                IsChildPage = Me.ViewState("IsChildPage")
            End If

            ' The session id doubles as the unique key passed to the security check and the audit
            ' call.
            Session("UNQID") = Session.SessionID
            Dim UsrMnuAuth() As String

            'Check whether the User is Right to perform a particular action
            Dim dtNow As DateTime = Now
            ' The timestamp is the date in Global_asax.DateFormat, two spaces, then the time of
            ' day; element 0 of the result is "-1" when access is allowed, and element 1 carries
            ' the refusal message otherwise.
            UsrMnuAuth = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), _
                                                    Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, Session("evBrId"), _
                                                    Session("evJobRole"), StrErrMsg)

            ' On the first refusal the message page is shown and IsFromPostBack is set to "True";
            ' a refused request that finds the flag already set goes up with ProcBtnUp instead of
            ' showing the message again.
            If UsrMnuAuth(0) <> "-1" Then
                blnStopPageActions = True
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                Else
                    Me.ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = UsrMnuAuth(1)
                    FnShowMsgPage("PB", False)
                    Exit Sub
                End If
            End If


            ' The screen type in session is used once: it is copied to ViewState and the hidden
            ' field, then cleared so another page does not pick it up.
            If Session("evScrType") <> Nothing And Not Trim(Session("evScrType")) = "" Then
                Me.ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(Me.ViewState("ScrType"))
            End If

            ' The entity collection must be restored before any FnRtnColValue call, because
            ' evOprtnTag is read from it just below.
            GetEntColFrmStorage()
            ProcRefreshSessions()


            'Functions which needs to be called based on the toolbar action goes here
            If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                ' For non-view operations the child menu is built only when DoLdCMenu is "Y"; when
                ' the operation tag starts with "V" it is always built.
                If Me.ViewState("DoLdCMenu") = "Y" Then
                    ProcChildMenu(ToolTxt.Value.Trim)
                End If
            Else
                ProcChildMenu(ToolTxt.Value.Trim)
            End If

            If Not IsPostBack Then
                If Not IsChildPage Then
                    BtnParent.Visible = False
                End If
                BtnClose.Visible = False
                ' Non-view operations start from a fresh dataset and entity variables, while view
                ' operations reload the dataset kept in session.
                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If
                ProcAsgnEntValues()
                StrXmlCaption = FnXMLforCaption()

                Dim objDoc As XmlDocument
                objDoc = New XmlDocument
                ' The caption XML is loaded into a document so ProcAsgnValToCaptn can change it;
                ' the edited text then goes to objOMan and ViewState, and postbacks read it back
                ' from ViewState at the else branch instead of rebuilding it.
                objDoc.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(objDoc)
                StrXmlCaption = objDoc.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption

                Me.ViewState("StrXmlCaption") = StrXmlCaption

                ' The dataset schema is cached in the same way, so postbacks can hand it to
                ' objOMan without recreating dsFlds.
                StrDetXmlSchema = dsFlds.GetXmlSchema
                objOMan.ScrXmlSchema = StrDetXmlSchema

                Me.ViewState("StrDetXmlSchema") = StrDetXmlSchema

                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), _
                                              Format(Now.Date, Global_asax.DateFormat), "PageLoad")

                FnFillcombo(CBOSanctnAuth, "SANAUTH")
                FnFillcombo(CBOSplRateID, "SplRt")
                FnFillChkList(CKLChargeId, "AChrg", HDNAcctCharge)
                FnFillcombo(CBOIntVariance, "IntVar")
                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If

                ' BtnTriggered is set by BtnParent or by the message handler on a child page; the
                ' key is removed before acting, so the replay happens only once.
                If Not Session("BtnTriggered") Is Nothing Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Dim StrButtonAxn As String
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        ' The action comes from the key that btnChildMnu wrote under screen id
                        ' plus "PrntTlBarAXN"; when it is empty there is nothing to replay, and
                        ' the exit also skips storing the collection and dataset at the end.
                        StrButtonAxn = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN")
                        If StrButtonAxn = "" Then
                            Exit Sub
                        End If
                        FnChangeColValues("evOprtnTag", StrButtonAxn, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        ' The screen's saved dataset is copied to the generic Dsflds key, the task
                        ' and the saved toolbar action are replayed, and dsFlds is then taken back
                        ' from that copy and the key removed before the fields are refilled.
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "Dsflds")
                        FnExecuteTask(False)
                        FnRetriveFromDs()
                        ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN")
                        FnToolbarActions(ToolTxt.Value, True)
                        dsFlds = Session("Dsflds")
                        Session.Remove("Dsflds")
                        FnRetriveFromDs()
                    End If
                End If

                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ' A child page shows the parent button, starts a new dataset and loads the
                    ' values passed from the parent through FnRetSessionVar.
                    If IsChildPage Then
                        BtnParent.Visible = True
                        FnInitDataset()
                        FnRetSessionVar()

                    Else
                        BtnClose.Visible = True
                        ' A top-level page with no toolbar action, or with "Z", is put through the
                        ' cancel action so it opens in its reset state.
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()
                        End If
                    End If
                    ' Page Load Event Funtions
                    Dim PageLoadRtn
                    PageLoadRtn = FnPageInitFuncs()
                    ' Any result other than "-1" counts as failure: IsFromPostBack marks that
                    ' dismissing the message should go up, and the message page gets the first
                    ' letter of the operation tag.
                    If PageLoadRtn <> "-1" Then
                        Me.ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    Else
                        FnRetriveFromDs()
                        ' The current toolbar value is put in front of the existing hidden value
                        ' with a "#" separator; for example, "A" and "X" give "A#X".
                        HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                        Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")
                    End If
                End If

            Else
                ' Postbacks rebuild nothing and restore the cached XML and session-held state
                ' instead.
                StrDetXmlSchema = Me.ViewState("StrDetXmlSchema")
                StrXmlCaption = Me.ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema

                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If

            ' Every load that reaches this point writes the collection and dataset back, so the
            ' next request sees this request's changes.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()


        Catch ex As Exception
            ' Every handler in this file follows the same error path: publish the exception, keep
            ' a language-specific message in session and redirect to the error page.
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, Me.strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Try
            Dim MsgStr As String
            Dim StrScrId As String
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Not IsPostBack Then
                ' On a first load the parent's saved toolbar action and the CALLED marker are
                ' cleared, so they apply to one round trip only.
                If Not Session(StrScrId & "PrntTlBarAXN") Is Nothing Then
                    Session.Remove(StrScrId & "PrntTlBarAXN")
                End If
                If Not Session(StrScrId & "CALLED") Is Nothing Then
                    Session.Remove(StrScrId & "CALLED")
                End If
            End If
            ' The task runs only when Page_Load did not stop and no ExecuteTask script has already
            ' been registered in this request, which avoids registering it twice.
            If Not blnStopPageActions AndAlso Not IsStartupScriptRegistered("ExecuteTask") Then
                FnExecuteTask(True)
            End If

            If Not blnStopPageActions AndAlso Me.ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)
            End If

            ' The process-end script is registered on every request, including stopped ones; the
            ' closing tag is split across two concatenations.
            MsgStr = "<script language=JavaScript>"
            MsgStr = MsgStr + "fnOnProcessEnd();<"
            MsgStr = MsgStr + "/script>"
            RegisterStartupScript("OnProcessEnd", MsgStr)

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, Me.strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            ' The operation code for the toolbar action is taken from the hidden ToolTxt field set
            ' by the client.
            If blnStopPageActions Then Exit Sub
            FnToolbarActions(ToolTxt.Value.Trim, False)
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, Me.strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        ' This check sits outside the Try, so a stopped request returns before any event function
        ' runs.
        If blnStopPageActions Then Exit Sub
        Try
            Dim EventRtn
            Dim HiddenScript As String
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            ' "-1" means the event function succeeded; otherwise IsFromEvent records
            ' "True#btnHidden" so the message handler can split it at "#" and return focus to this
            ' button after the message is dismissed.
            EventRtn = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If EventRtn <> "-1" Then
                Me.ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            ' A non-empty evOMSplValue holds script text that is sent back to the browser as a
            ' startup script.
            If Not FnRtnColValue("evOMSplValue") = "" Then
                HiddenScript = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("btnHidden", HiddenScript)
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, Me.strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            If blnStopPageActions Then Exit Sub
            ' A message answer of "1" abandons the action: both toolbar fields are reset to "Z"
            ' and the toolbar goes back to its previous state.
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim, False)
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ProcBtnUp()
            ' The marker is set after ProcBtnUp so the parent page's first load replays the action
            ' saved for this screen.
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnClose_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Dim lblnAllowOverride As Boolean
            Dim lstrProcessFlag As String
            Dim strEventList() As String
            Dim StrScrId As String
            lblnAllowOverride = False
            ' HdnErrMsgvalue carries the user's answer to the last message, such as "Y" or "N".
            lstrProcessFlag = HdnErrMsgvalue.Value
            ' A "Y" answer to a message of the BRExceptions type overrides it: the previous
            ' operation tag is restored and the current toolbar action is run again.
            If lstrProcessFlag = "Y" And FnIsMsgTypeExist(UCase(Me.ViewState("StrRtnErrMsg")), UCase("BRExceptions")) Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""
            Else
                ' IsFromPostBack is set when Page_Load failed the security check or the init
                ' functions, so dismissing the message goes up a level, marks a child page for
                ' replay, and drops this screen's stored collection and dataset.
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    If IsChildPage Then
                        Session("BtnTriggered") = "BtnUp"
                    End If
                    Me.ViewState("IsFromPostBack") = "False"
                    StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
                    Session(StrScrId & "EntColl") = Nothing
                    Session(StrScrId & "Dsflds") = Nothing
                    Exit Sub
                ElseIf Not IsNothing(Me.ViewState("IsFromEvent")) Then
                    ' For example, "True#btnHidden" splits into two parts, so IsFromEvent becomes
                    ' "True" and focus returns to btnHidden.
                    strEventList = Me.ViewState("IsFromEvent").Split("#")
                    Select Case strEventList.Length
                        Case 0
                            Me.ViewState("IsFromEvent") = "False"
                        Case 1
                            Me.ViewState("IsFromEvent") = strEventList(0)
                        Case 2
                            Me.ViewState("IsFromEvent") = strEventList(0)
                            SetFocus(strEventList(1))
                    End Select
                End If

                If Me.ViewState("IsFromEvent") <> "True" Then
                    ' After a process-type message on the "C" action, an "N" answer leads to a
                    ' cancel; on a page with a child page the current tag is saved and the
                    ' previous action becomes "M".
                    If ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(UCase(Me.ViewState("StrRtnErrMsg")), UCase("Process")) Then
                            If lstrProcessFlag = "N" Then
                                lblnAllowOverride = True
                            ElseIf blnHasChildPage Then
                                'In case of child made the IF condition statment to true
                                Me.ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                Me.ViewState("PreTBAction") = "M"
                            End If
                        End If
                    End If

                    FnRetriveFromDs()
                    ' A cancel resets the previous action to "Z" first, so the lines below apply
                    ' "Z" to the tag and the toolbar.
                    If lblnAllowOverride = True Then
                        Me.ViewState("PreTBAction") = "Z"
                        ProcCancelAction()
                    ElseIf (StrScrType = "V") And Me.ViewState("PreTBAction") = "V" Then
                        Me.ViewState("PreTBAction") = "Z"
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                        FnToolbarActions(Me.ViewState("PreTBAction"), True)
                    End If
                    ' Whatever branch ran, the previous action becomes the current operation tag
                    ' and toolbar value, the record is marked unmodified and the toolbar is
                    ' restored.
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                    ToolTxt.Value = Me.ViewState("PreTBAction")
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()

                Else

                    ' Messages raised by an event only clear the event flag; the toolbar is left
                    ' as it was.
                    Me.ViewState("IsFromEvent") = "False"
                End If
            End If


        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub


    Private Sub Page_Unload(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try
            ' Unload runs after the response has been rendered, so releasing these page fields
            ' only drops references and does not change the output.
            objOMan = Nothing
            objTdll = Nothing
            objUIFunctions = Nothing
            StrSeperator = Nothing
            objErr = Nothing
            strlang = Nothing
            dsXML = Nothing
            StrErrMsg = Nothing
            blnAllowOverride = Nothing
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
            blnHasChildPage = Nothing
            StrOpenPageName = Nothing
            StrAddPageName = Nothing
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnChildMnu_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChildMnu.ServerClick

        Try
            ' The current toolbar action and the parent ids (MID, "|", SCR) are saved before the
            ' child opens; the child uses them to return, and this page's first load replays them.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN") = ToolTxt.Value.Trim
            Session("PrntIDs") = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) & "|" & _
                                   FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            ' Key field values, dataset contents and session variables are pushed into session,
            ' and the collection and dataset are stored, so the child window can read them.
            ProcAsgnKeyFldValToSes()
            FnAssignToDataset()
            FnAsgnSessionVar()
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

            Dim StrQryString As String
            Dim IntCount As Integer
            Dim StrOnclickFnt As String
            Dim ChildMnuArgu As String()
            ' HDNCommon holds pipe-separated arguments that become one FnOpenWindow call, each
            ' argument JavaScript-encoded and quoted; for example, "a|b" gives
            ' FnOpenWindow('a','b').
            ChildMnuArgu = FnSplit(HDNCommon.Value, "|")
            StrOnclickFnt = "FnOpenWindow("
            For IntCount = 0 To ChildMnuArgu.Length - 1
                If IntCount = ChildMnuArgu.Length - 1 Then
                    StrOnclickFnt = StrOnclickFnt & "'" & System.Web.HttpUtility.JavaScriptStringEncode(ChildMnuArgu(IntCount)) & "')"

                Else
                    StrOnclickFnt = StrOnclickFnt & "'" & System.Web.HttpUtility.JavaScriptStringEncode(ChildMnuArgu(IntCount)) & "',"

                End If
            Next
            ' The hidden arguments are cleared so a later postback does not open the child window
            ' again.
            HDNCommon.Value = ""
            StrQryString = "<SCRIPT language='javascript'>" & StrOnclickFnt & "</SCRIPT>"
            RegisterStartupScript("OpenChildPage", StrQryString)
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    Private Sub BTNADDRESS_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNADDRESS.ServerClick
        Try
            Dim EventRtn
            Dim HiddenScript As String
            ' This follows the btnHidden pattern, with "True#BTNADDRESS" recorded on failure so
            ' focus can return here.
            BTNADDRESS.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            EventRtn = FnUIEventRtnFuncs("BTNADDRESS", "ServerClick")
            If EventRtn <> "-1" Then
                Me.ViewState("IsFromEvent") = "True#BTNADDRESS"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If

            FnRetriveFromDs()
            ' The address hidden value is passed through FnChangeAttribute after the dataset has
            ' been copied back to the fields, and before the session values come in from the OM
            ' manager.
            HDNAddressHdn.Value = FnChangeAttribute(HDNAddressHdn.Value)
            FnAssgnSessValFrmOM()
            If Not FnRtnColValue("evOMSplValue") = "" Then
                HiddenScript = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("BTNADDRESS", HiddenScript)
            End If
            SetFocus("BTNADDRESS")

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

End Class
