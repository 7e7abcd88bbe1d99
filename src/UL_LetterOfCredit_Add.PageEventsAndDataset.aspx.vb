Imports WELNONOFRW.FRW

Partial Public Class UL_LetterOfCredit_Add

    ' Set when Page_Load stops early, so toolbar actions and tasks do not run for this request.
    Private blnStopPageActions As Boolean = False

    ''' <summary>
    ''' Runs before Load. If building the controls fails, the exception is published, a localized
    ''' message is put in Session("TTErrMsg") and the browser is redirected to the shared error
    ''' page. Each event handler in this class part repeats this catch block. The Proc and Fn
    ''' helpers below rethrow instead, so their failures end up in one of these handlers.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Page_Load works in a fixed order. It schedules the session-expiry script and checks the
    ''' login. It sets up child-page state on the first request, validates the menu and restores the
    ''' per-screen entity collection. Then it either builds the screen, on the first request, or
    ''' restores cached XML, on postback. Last, it writes the collection and dataset back to
    ''' session. Each early Return or Exit Sub skips that final save.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim strSessionScript As String
        Dim strArrRetGrpAXN() As String
        Dim strLoginScript As String
        Dim objSrcXmlDoc As System.Xml.XmlDocument
        Dim strRetTGAction As String
        Try
            ' Session.Timeout is in minutes, and setTimeout needs milliseconds. A 20-minute
            ' timeout therefore schedules FnSessionEnded after 20 * 60 * 1000 = 1,200,000 ms.
            strSessionScript = "<script language=javascript> window.setTimeout('FnSessionEnded()'," + CStr(Session.Timeout * 60 * 1000) + ")</script>"
            RegisterStartupScript("SessionExp", strSessionScript)
            ' An empty user id means nobody is logged in. The page emits a script that links to
            ' the login page. It sets blnStopPageActions so that PreRender and the hidden-button
            ' handlers skip task and toolbar work, then returns before any state is loaded or
            ' saved.
            If Session("evUsrId") = "" Then
                strLoginScript = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", strLoginScript)
                blnStopPageActions = True
                Return
            End If

            ' Only the first request runs the child-page check and sets up screen sessions.
            ' Postbacks read the IsChildPage flag back from ViewState instead of working it out
            ' again.
            If Not IsPostBack Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                IsChildPage = Me.ViewState("IsChildPage")
            End If

            ' The ASP.NET session id serves as the unique id for the menu check and the audit call
            ' below.
            Session("UNQID") = Session.SessionID
            Dim dtNow As DateTime = Now
            ' The menu check receives the unique id, the user and the menu id from the hidden
            ' query-string value. It also receives the current date in the application date
            ' format, two spaces and the time of day, then the branch and job role. Element 0 of
            ' the result is "-1" when the menu is valid. Any other value stops page actions, and
            ' element 1 carries the message to show.
            strArrRetGrpAXN = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, Session("evBrId"), Session("evJobRole"), StrErrMsg)
            If strArrRetGrpAXN(0) <> "-1" Then
                blnStopPageActions = True
                ' On the first failure the flag is set, the message is stored and the message page
                ' is shown with code "PB". If the failure comes back after the message has already
                ' been shown, the page navigates up instead of looping on the message.
                If Me.ViewState("IsFromPostBack") = "True" Then	'To avoid loop since the checking for ruleset fncall is in POSTBACK
                    ProcBtnUp() : Return
                End If
                Me.ViewState("IsFromPostBack") = "True"

                StrRtnErrMsg = strArrRetGrpAXN(1)
                FnShowMsgPage("PB", False)
                Return
            Else
                ' A screen type handed over in Session("evScrType") is used once. It is copied to
                ' ViewState and to HdnScrType, then blanked in session so a later screen does not
                ' pick it up.
                If Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "" Then
                    Me.ViewState("ScrType") = Trim(Session("evScrType"))
                    Session("evScrType") = ""
                    HdnScrType.Value = Trim(Me.ViewState("ScrType"))
                End If
            End If

            ' The entity collection kept for this screen is loaded before the steps below, so they
            ' see the values stored by earlier requests. When nothing is stored yet, a fresh one
            ' is built.
            GetEntColFrmStorage()
            ProcRefreshSessions()

            ' On the first request both navigation buttons start hidden. BtnParent is shown for
            ' child pages, and BtnClose for top-level pages, further down, and only when the
            ' operation tag does not start with "V".
            If Not IsPostBack Then
                If Not IsChildPage Then
                    BtnParent.Visible = False
                End If
                BtnClose.Visible = False

                ' An operation tag starting with "V" keeps the dataset already stored in session
                ' for this screen. Any other tag builds an empty dataset and resets the entity
                ' collection, which also puts evOprtnTag back to "Z".
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then FnInitDataset() : procInitEntVar() Else GetDsfldsFrmSession()

                ProcAsgnEntValues()
                ' The caption XML is built and loaded into a DOM so that ProcAsgnValToCaptn can
                ' change it, then serialized again. The result goes to objOMan and to ViewState,
                ' and postbacks reuse the ViewState copy instead of rebuilding it.
                StrXmlCaption = FnXMLforCaption()

                objSrcXmlDoc = New System.Xml.XmlDocument
                objSrcXmlDoc.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(objSrcXmlDoc)
                StrXmlCaption = objSrcXmlDoc.InnerXml

                objOMan.ScrXmlCaption = StrXmlCaption
                Me.ViewState("StrXmlCaption") = StrXmlCaption

                ' The dataset schema is cached in ViewState the same way. Postbacks can then give
                ' objOMan the schema without calling FnInitDataset.
                StrDetXmlSchema = dsFlds.GetXmlSchema()
                objOMan.ScrXmlSchema = StrDetXmlSchema
                Me.ViewState("StrDetXmlSchema") = StrDetXmlSchema

                ' Audits the screen load using the date only, formatted with the application date
                ' format.
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now().Date, Global_asax.DateFormat), "PageLoad")

                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If

                ' A BtnTriggered value left in session by an earlier request is removed before it
                ' is acted on, so it takes effect only once.
                If Session.Item("BtnTriggered") IsNot Nothing Then
                    If Session.Item("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")

                        FnGetItAction()
                    ElseIf Session.Item("BtnTriggered") = "BtnParent" Or Session.Item("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")

                        Session.Remove("PrntIDs")

                        ' The parent's toolbar action is stored under the screen id plus
                        ' "PrntTlBarAXN". For a screen id "LC01" the key is "LC01PrntTlBarAXN".
                        strRetTGAction = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN")

                        ' With no stored action, the Return also skips the session save at the end
                        ' of Page_Load.
                        If strRetTGAction = "" Then
                            Return
                        Else
                            ' Replays the parent action in this order. It sets the operation tag
                            ' to that action, reloads the collection and dataset, and parks the
                            ' dataset object under Session("Dsflds"). It then runs the task, fills
                            ' the controls and runs the toolbar action. Finally it takes dsFlds
                            ' back from the parked entry, removes that entry and fills the
                            ' controls again.
                            FnChangeColValues("evOprtnTag", strRetTGAction, False)

                            GetEntColFrmStorage()
                            GetDsfldsFrmSession()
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
                ElseIf Len(Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "CALLED")) = 1 Then
                    GetDsfldsFrmSession()
                    FnRetriveFromDs()
                    ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "CALLED")
                    If InStr("GHU", ToolTxt.Value) > 0 Then FnGHUToolBarAction(ToolTxt.Value, True) Else FnToolbarActions(ToolTxt.Value, True)
                End If

                ' Applies to operation tags that do not start with "V". A child page shows
                ' BtnParent, starts from an empty dataset and reads its session variables. A
                ' top-level page shows BtnClose and runs the cancel action when no toolbar code is
                ' pending ("Z" or empty).
                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    If IsChildPage Then
                        BtnParent.Visible = True
                        FnInitDataset()

                        FnRetSessionVar()
                    Else
                        BtnClose.Visible = True
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()
                        End If
                    End If
                    ' FnPageInitFuncs returns "-1" on success. Any other result sets
                    ' IsFromPostBack and shows the message for the first letter of the operation
                    ' tag, then exits without the final session save. When the message page posts
                    ' back, btnHdnErrMsg_ServerClick takes its navigate-up branch.
                    Dim Result As Object = FnPageInitFuncs()
                    If Result <> "-1" Then
                        Me.ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    Else
                        FnRetriveFromDs()
                        ' The current toolbar code is put in front of the hidden toolbar-change
                        ' value with a "#". For example, "Z" and "A#B" become "Z#A#B".
                        HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                        ' Remembers the task group active right after a successful first load as
                        ' the default.
                        Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")
                    End If
                End If
            Else
                ' On postback the caption and schema come from ViewState and are handed to
                ' objOMan. The stored collection and dataset are then read again from session.
                StrDetXmlSchema = Me.ViewState("StrDetXmlSchema")
                StrXmlCaption = Me.ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If

            ' Stores the collection and dataset under keys built from the screen id, so several
            ' screens in one session keep separate state.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Runs after the event handlers. On a first load it deletes the replay keys that Page_Load has
    ''' already used, so a later load of the same screen does not replay them.
    ''' </summary>
    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Dim strStartScprt As String
        Dim strPrntWndName As String
        Try
            strPrntWndName = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)

            If Not IsPostBack Then				'To del values in session, when the page loads for the first time
                If Session.Item(strPrntWndName & "PrntTlBarAXN") IsNot Nothing Then Session.Remove(strPrntWndName & "PrntTlBarAXN")
                If Session.Item(strPrntWndName & "CALLED") IsNot Nothing Then Session.Remove(strPrntWndName & "CALLED")
            End If

            ' FnExecuteTask runs only when page actions were not stopped and no startup script
            ' under the key "ExecuteTask" is registered yet for this response.
            ' RegisterStartupScript does not add a second script under a key that is already used.
            If Not blnStopPageActions AndAlso Not IsStartupScriptRegistered("ExecuteTask") Then FnExecuteTask(True)

            ' Starts the task group held in ViewState, if any, for this response.
            If Not blnStopPageActions AndAlso Me.ViewState("OMTaskGroup") <> Nothing Then ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)

            strStartScprt = "<script language=JavaScript>"
            strStartScprt = strStartScprt & "fnOnProcessEnd();<"
            strStartScprt = strStartScprt & "/script>"
            ' Registered on each PreRender that gets this far, including stopped requests. It
            ' pairs with the fnOnProcessStart attribute that the handlers below add.
            RegisterStartupScript("OnProcessEnd", strStartScprt)

        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' The client puts a toolbar code in ToolTxt and posts this hidden button. The trimmed code is
    ''' run with False, whereas Page_Load passes True when it replays a stored code.
    ''' </summary>
    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            If blnStopPageActions Then Exit Sub
            FnToolbarActions(ToolTxt.Value.Trim, False)
        Catch Exp As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(Exp)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' FnUIEventRtnFuncs returns "-1" on success. On failure, "True#btnHidden" is kept so that
    ''' btnHdnErrMsg_ServerClick can later split it and put the focus back on this control. The
    ''' message page is shown and the task group is refreshed.
    ''' </summary>
    Private Sub btnHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        If blnStopPageActions Then Exit Sub
        Dim objRetFunc As Object
        Dim strAlertMsg As String
        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            objRetFunc = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If objRetFunc <> "-1" Then
                Me.ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            Else
                ' On success the controls are refilled from the dataset and the task manager's
                ' session values are copied over.
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()

                ' A non-empty evOMSplValue is registered as the startup script exactly as stored,
                ' so it must already be complete script markup.
                If FnRtnColValue("evOMSplValue") <> "" Then
                    strAlertMsg = FnRtnColValue("evOMSplValue")
                    RegisterStartupScript("btnHidden", strAlertMsg)
                End If
            End If
        Catch Exp As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(Exp)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' HdnErrMsgvalue "1" resets the current and previous toolbar codes to "Z" and returns the
    ''' screen to its previous toolbar state. Any other value runs the posted G, H or U action.
    ''' </summary>
    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            If blnStopPageActions Then Exit Sub
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim, False)
            End If
        Catch Exp As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(Exp)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' ProcBtnUp registers the script that links to the up menu. The session flag makes the next
    ''' first load of a screen running this Page_Load replay the action stored under "PrntTlBarAXN".
    ''' </summary>
    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ProcBtnUp()
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Links to the top menu for this screen through ProcBtnClose.
    ''' </summary>
    Private Sub BtnClose_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Posted after the message page. There are three paths. The first is answer "Y" to a message
    ''' list holding a "BREXCEPTIONS" entry, which allows the override and reruns the previous
    ''' toolbar action. The second is a pending IsFromPostBack failure, which navigates up. The
    ''' third restores the screen after a failed event or toolbar action.
    ''' </summary>
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Dim fnsplit As Boolean = False
        Dim strTempErrMsgType As String
        Dim strSessionPageName As String
        Dim strFetchVal() As String
        Try
            strTempErrMsgType = HdnErrMsgvalue.Value
            If strTempErrMsgType = "Y" And FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("BRExceptions")) = True Then
                blnAllowOverride = True
                ' The operation tag is put back to the action that raised the message. The toolbar
                ' action is then rerun with blnAllowOverride set.
                FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""
            ElseIf Me.ViewState("IsFromPostBack") = "True" Then
                ' For a child page, BtnUp is flagged so the next first load replays the parent
                ' action. This screen's stored collection and dataset are dropped, so the next
                ' visit starts fresh.
                ProcBtnUp()
                If IsChildPage Then
                    Session("BtnTriggered") = "BtnUp"
                End If
                Me.ViewState("IsFromPostBack") = "False"
                strSessionPageName = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
                Session(strSessionPageName & "EntColl") = Nothing
                Session(strSessionPageName & "Dsflds") = Nothing
                Exit Sub
            Else
                If Not IsNothing(Me.ViewState("IsFromEvent")) Then
                    ' "True#TXTCustomerID" splits into "True" and "TXTCustomerID": the flag
                    ' becomes "True" and the focus goes back to that control. A value without "#"
                    ' gives one part and is kept as is. A value with two or more "#" matches no
                    ' case and is left unchanged.
                    strFetchVal = Me.ViewState("IsFromEvent").Split("#")
                    Select Case strFetchVal.Length
                        Case 0
                            Me.ViewState("IsFromEvent") = "False"
                        Case 1

                            Me.ViewState("IsFromEvent") = strFetchVal(0)
                        Case 2

                            Me.ViewState("IsFromEvent") = strFetchVal(0)
                            SetFocus(strFetchVal(1))
                    End Select
                End If

                ' After an event failure the flag is now "True", so the Else branch only resets it
                ' and leaves the controls as they are. Toolbar failures run the restore below.
                If Me.ViewState("IsFromEvent") <> "True" Then		'It is not return from UIEvents->CheckUIEvents
                    ' Applies when code "C" failed with a "PROCESS" message. Answer "N" cancels
                    ' the entry. Otherwise, when the screen has a child page, the operation tag is
                    ' saved in OprtnTagTemp and the previous action becomes "M".
                    If ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("Process")) Then
                            If strTempErrMsgType = "N" Then
                                fnsplit = True
                            ElseIf blnHasChildPage Then
                                Me.ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                Me.ViewState("PreTBAction") = "M"
                            End If
                        End If
                    End If

                    FnRetriveFromDs()

                    ' On the "N" path the previous action becomes "Z" and the cancel action runs.
                    ' A "V" screen type whose previous action was "V" is switched to "Z" and that
                    ' toolbar action is run.
                    If fnsplit Then
                        Me.ViewState("PreTBAction") = "Z"
                        ProcCancelAction()
                    ElseIf StrScrType = "V" And Me.ViewState("PreTBAction") = "V" Then
                        Me.ViewState("PreTBAction") = "Z"
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                        FnToolbarActions(Me.ViewState("PreTBAction"), True)
                    End If

                    ' On every restore path, the operation tag and ToolTxt are set to the previous
                    ' action. The modified status is refreshed, and the screen returns to that
                    ' toolbar state.
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                    ToolTxt.Value = Me.ViewState("PreTBAction")
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()

                Else
                    Me.ViewState("IsFromEvent") = "False"
                End If
            End If
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Releases the page fields at the end of the request. Values needed later were already saved
    ''' to session and ViewState during Page_Load. The two flags go back to False.
    ''' </summary>
    Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try
            objOMan = Nothing
            objTdll = Nothing
            objUIFunctions = Nothing
            StrSeperator = Nothing
            objErr = Nothing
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
            blnHasChildPage = False
            StrOpenPageName = Nothing
            StrAddPageName = Nothing
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the entity collection of 24 entries. Each entry is a Collection holding the value
    ''' under the key "INNERTEXT" and the entry's name under the key "NAME". Values come from
    ''' session, from the hidden query-string parts, or from literals.
    ''' </summary>
    Private Sub procInitEntVar()
#Region "btn_Codes"
        ' ReDim with an upper bound of -1 + 24 = 23 gives slots 0 to 23, matching the entries
        ' filled below. Adding an entry means raising 24.
        ReDim ColnEntVar(-1 + 24)
        ColnEntVar(0) = New Collection()
        ColnEntVar(0).Add(CType(Session("evUsrId"), Object), CType("INNERTEXT", String))
        ColnEntVar(0).Add(CType("evUsrId", String), CType("NAME", String))
        ColnEntVar(1) = New Collection()
        ColnEntVar(1).Add(CType(Session("evJobRole"), Object), CType("INNERTEXT", String))
        ColnEntVar(1).Add(CType("evJobRole", String), CType("NAME", String))
        ColnEntVar(2) = New Collection()
        ColnEntVar(2).Add(CType(Session("evLogDt"), Object), CType("INNERTEXT", String))
        ColnEntVar(2).Add(CType("evLogDt", String), CType("NAME", String))
        ColnEntVar(3) = New Collection()
        ColnEntVar(3).Add(CType(Session("evLogTime"), Object), CType("INNERTEXT", String))
        ColnEntVar(3).Add(CType("evLogTime", String), CType("NAME", String))
        ColnEntVar(4) = New Collection()
        ColnEntVar(4).Add(CType(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Object), CType("INNERTEXT", String))
        ColnEntVar(4).Add(CType("evMnuId", String), CType("NAME", String))
        ColnEntVar(5) = New Collection()
        ColnEntVar(5).Add(CType(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), Object), CType("INNERTEXT", String))
        ColnEntVar(5).Add(CType("evScrId", String), CType("NAME", String))
        ColnEntVar(6) = New Collection()
        ' The operation tag starts at "Z". Page_Load compares its first letter with "V" to choose
        ' view mode.
        ColnEntVar(6).Add(CType("Z", Object), CType("INNERTEXT", String))
        ColnEntVar(6).Add(CType("evOprtnTag", String), CType("NAME", String))
        ColnEntVar(7) = New Collection()
        ColnEntVar(7).Add(CType("", Object), CType("INNERTEXT", String))
        ColnEntVar(7).Add(CType("evRecStatus", String), CType("NAME", String))
        ColnEntVar(8) = New Collection()
        ColnEntVar(8).Add(CType("", Object), CType("INNERTEXT", String))
        ColnEntVar(8).Add(CType("evTaskName", String), CType("NAME", String))
        ColnEntVar(9) = New Collection()
        ColnEntVar(9).Add(CType(Session("evBrId"), Object), CType("INNERTEXT", String))
        ColnEntVar(9).Add(CType("evBrId", String), CType("NAME", String))
        ColnEntVar(10) = New Collection()
        ColnEntVar(10).Add(CType(Session("evBrName"), Object), CType("INNERTEXT", String))
        ColnEntVar(10).Add(CType("evBrName", String), CType("NAME", String))
        ColnEntVar(11) = New Collection()
        ColnEntVar(11).Add(CType(Session("evBusnsDt"), Object), CType("INNERTEXT", String))
        ColnEntVar(11).Add(CType("evBusnsDt", String), CType("NAME", String))
        ColnEntVar(12) = New Collection()
        ColnEntVar(12).Add(CType(Session("evBrCyId"), Object), CType("INNERTEXT", String))
        ColnEntVar(12).Add(CType("evBrCyId", String), CType("NAME", String))
        ColnEntVar(13) = New Collection()
        ColnEntVar(13).Add(CType(Session("evBrDefLangId"), Object), CType("INNERTEXT", String))
        ColnEntVar(13).Add(CType("evBrDefLangId", String), CType("NAME", String))
        ColnEntVar(14) = New Collection()
        ColnEntVar(14).Add(CType(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR), Object), CType("INNERTEXT", String))
        ColnEntVar(14).Add(CType("evAccessRights", String), CType("NAME", String))
        ColnEntVar(15) = New Collection()
        ColnEntVar(15).Add(CType(Session("evDateTime"), Object), CType("INNERTEXT", String))
        ColnEntVar(15).Add(CType("evDateTime", String), CType("NAME", String))
        ColnEntVar(16) = New Collection()
        ColnEntVar(16).Add(CType(Session("evUsrBrwLang"), Object), CType("INNERTEXT", String))
        ColnEntVar(16).Add(CType("evUsrBrwLang", String), CType("NAME", String))
        ColnEntVar(17) = New Collection()
        ' Holds the same session id that Page_Load stores as UNQID.
        ColnEntVar(17).Add(CType(Session.SessionID, Object), CType("INNERTEXT", String))
        ColnEntVar(17).Add(CType("evGenUniqueID", String), CType("NAME", String))
        ColnEntVar(18) = New Collection()
        ColnEntVar(18).Add(CType("", Object), CType("INNERTEXT", String))
        ColnEntVar(18).Add(CType("evOMSplValue", String), CType("NAME", String))
        ColnEntVar(19) = New Collection()
        ColnEntVar(19).Add(CType("", Object), CType("INNERTEXT", String))
        ColnEntVar(19).Add(CType("evOMSessionValue", String), CType("NAME", String))
        ColnEntVar(20) = New Collection()
        ColnEntVar(20).Add(CType(Session("evCmpName"), Object), CType("INNERTEXT", String))
        ColnEntVar(20).Add(CType("evCmpName", String), CType("NAME", String))
        ColnEntVar(21) = New Collection()
        ColnEntVar(21).Add(CType("", Object), CType("INNERTEXT", String))
        ColnEntVar(21).Add(CType("evRecModifiedStatus", String), CType("NAME", String))
        ColnEntVar(22) = New Collection()
        ColnEntVar(22).Add(CType("", Object), CType("INNERTEXT", String))
        ColnEntVar(22).Add(CType("evModifiedBy", String), CType("NAME", String))
        ColnEntVar(23) = New Collection()
        ColnEntVar(23).Add(CType("", Object), CType("INNERTEXT", String))
        ColnEntVar(23).Add(CType("evModifiedDate", String), CType("NAME", String))
#End Region
    End Sub

    ''' <summary>
    ''' Asks the menu manager for the up-menu entry and uses the first row only. The first argument
    ''' joins the screen id, the user id and the current time of day, as in "LC01" + "user1" +
    ''' "10:15:30.1234567". When no table or row comes back, nothing is registered.
    ''' </summary>
    Private Sub ProcBtnUp()
        Dim dsMt As DataSet
        Dim dsMtRow As DataRow
        Dim strArgs As String
        Dim strArgsNew As String
        Dim LinkType As String
        Dim strTemp As String
        Dim strScript As String

        Try
            dsMt = New DataSet
            dsMt = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session("evUsrId") + System.DateTime.Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session("evUsrId"), Session("evJobRole"))
            If dsMt.Tables.Count > 0 AndAlso dsMt.Tables(0).Rows.Count > 0 Then
                dsMtRow = dsMt.Tables(0).Rows(0)
                strTemp = HdnPageQryStrVal.Value
                ' The hidden query-string value is swapped for the target's
                ' "MId|ScrId|MenuPath|AccessRights" so that FnRetPageHdnVal reads the target's
                ' parts below. The original is restored right after.
                HdnPageQryStrVal.Value = FnChkDBNull(dsMtRow.Item("MId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dsMtRow.Item("ScrId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dsMtRow.Item("MenuPath"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dsMtRow.Item("AccessRights"), "String").Trim
                strArgs = FnChkDBNull(dsMtRow.Item("link"), "String").Trim
                LinkType = FnChkDBNull(dsMtRow.Item("MnuType"), "String").Trim
                ' A link of menu type "M" is used as is. Any other type gets
                ' "?ACR=a&MID=m&SCR=s&MPT=p" appended, with each value read back from the
                ' temporary hidden value.
                If LinkType = "M" Then
                    strArgsNew = strArgs
                Else
                    strArgsNew = strArgs + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) & "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) & _
                                 "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                End If
                ' Restoring the value keeps this screen's own ids for the rest of the request,
                ' including the session keys saved at the end of Page_Load.
                HdnPageQryStrVal.Value = strTemp
                dsMtRow = Nothing
                ' The script calls FnLinkUp with the built URL and is registered under the key
                ' "UpMenu".
                strScript = "<" & "SCRIPT language='javascript'>FnLinkUp('" & strArgsNew & "')<" & "/SCRIPT>"
                RegisterStartupScript("UpMenu", strScript)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Works like ProcBtnUp, but with the top-menu entry and the script key "CloseMenu". Only the
    ''' table count is checked before row 0 is read.
    ''' </summary>
    Private Sub ProcBtnClose()
        Dim dsMt As DataSet
        Dim dsMtRow As DataRow
        Dim strArgs As String
        Dim strArgsNew As String
        Dim LinkType As String
        Dim strTemp As String
        Dim strScript As String

        Try
            dsMt = New DataSet
            dsMt = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session("evUsrId") + System.DateTime.Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session("evUsrId"), Session("evJobRole"))
            If dsMt.Tables.Count > 0 Then
                dsMtRow = dsMt.Tables(0).Rows(0)
                strTemp = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(dsMtRow.Item("MId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dsMtRow.Item("ScrId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dsMtRow.Item("MenuPath"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dsMtRow.Item("AccessRights"), "String").Trim
                strArgs = FnChkDBNull(dsMtRow.Item("link"), "String").Trim
                LinkType = FnChkDBNull(dsMtRow.Item("MnuType"), "String").Trim
                If LinkType = "M" Then
                    strArgsNew = strArgs

                Else
                    strArgsNew = strArgs + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) & "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) & _
                                 "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                End If
                HdnPageQryStrVal.Value = strTemp
                dsMtRow = Nothing
                strScript = "<" & "SCRIPT language='javascript'>FnLinkUp('" & strArgsNew & "')<" & "/SCRIPT>"
                RegisterStartupScript("CloseMenu", strScript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Stores the entity collection under "&lt;screen id&gt;EntColl". Adding when the key is absent
    ''' and assigning when it exists both leave the current collection in session.
    ''' </summary>
    Private Sub AsgnEntColintoStorage()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session(strScrId + "EntColl") Is Nothing Then
                Session.Add(strScrId + "EntColl", ColnEntVar)
            Else
                Session(strScrId + "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Reads the stored collection back. When none is stored, as on a first visit, it builds a
    ''' fresh one with procInitEntVar.
    ''' </summary>
    Private Sub GetEntColFrmStorage()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session(strScrId + "EntColl") IsNot Nothing Then
                ColnEntVar = CType(Session(strScrId + "EntColl"), Collection())
            Else
                procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Stores dsFlds under "&lt;screen id&gt;Dsflds" in the same way.
    ''' </summary>
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session(strScrId + "Dsflds") Is Nothing Then
                Session.Add(strScrId + "Dsflds", dsFlds)
            Else
                Session(strScrId + "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Reads the stored dataset back. When none is stored, dsFlds keeps whatever it already holds.
    ''' </summary>
    Private Sub GetDsfldsFrmSession()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session(strScrId + "Dsflds") IsNot Nothing Then
                dsFlds = CType(Session(strScrId + "Dsflds"), DataSet)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcRefreshSessions()
        Try
            ' The browser language is preferred, and the branch default language is used when no
            ' browser language is in session.
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If
            tdBusDt.InnerText = Session("evBusnsDt")
            ' The business date comes from session, while this panel shows the server's current
            ' date converted to text.
            sbDatePnl.InnerText = CStr(Now.Date)
            FnRecModifyStatus(False)
            ' Reads the screen type from the SCRTYP query-string value. It is Nothing when the
            ' parameter is absent, and btnHdnErrMsg_ServerClick compares it with "V".
            StrScrType = Request.QueryString("SCRTYP")
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Fills the hidden menu and screen ids and the header texts from the query-string parts and
    ''' from session.
    ''' </summary>
    Private Sub ProcAsgnEntValues()
        Try
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            LBLCmpName.Text = CType(Session("evCmpName"), String)
            tdPrdDesc.InnerText = Session("evPrdDesc")
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' FnSaveValues returns "-1" on success; any other result shows the message for the current
    ''' toolbar code. On success the controls are refilled and the toolbar code is put in front of
    ''' the change value. Key and non-key fields are flagged for clearing and the error text is set
    ''' to "-1". The success message is then shown with code "F".
    ''' </summary>
    Private Sub ProcDraftAction()
        Try
            Dim strResult As Object
            strResult = FnSaveValues()
            If strResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' After a successful history fetch the fields are kept, not cleared. Non-key fields are shown
    ''' with FnShowNonKeyFlds(False, True), the buttons are enabled and the focus moves to txtGetIt.
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Try
            Dim strHistoryResult As Object
            strHistoryResult = FnGetHistoryValues()
            If strHistoryResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Works like the history path, but passes True, True to FnShowNonKeyFlds and leaves the focus
    ''' where it is.
    ''' </summary>
    Private Sub ProcGetDraftAction()
        Try
            Dim strDraftResult As Object
            strDraftResult = FnGetDraftValues()
            If strDraftResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' After a successful fetch, key and sub-key controls are disabled so the fetched record's keys
    ''' cannot be edited. The buttons stay enabled.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Try
            Dim strUnauthResult As Object
            strUnauthResult = FnGetUnauthorised()
            If strUnauthResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, False)
                FnEnableKeyCtls(False)
                FnEnableSubKeyCtls(False)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Follows the draft pattern, but the success message uses code "AP".
    ''' </summary>
    Private Sub ProcApprovalAction()
        Try
            Dim strResult As Object
            strResult = FnSaveValues()
            If strResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Follows the draft pattern, but the success message uses code "R".
    ''' </summary>
    Private Sub ProcRejectAction()
        Try
            Dim strResult As Object
            strResult = FnSaveValues()
            If strResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Follows the draft pattern, but the success message uses code "CN".
    ''' </summary>
    Private Sub ProcConfirmAction()
        Try
            Dim strResult As Object
            strResult = FnSaveValues()
            If strResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the save paths, success neither refills the controls nor sets the clear flags. It
    ''' only sets the error text and shows code "E".
    ''' </summary>
    Private Sub ProcExecuteAction()
        Try
            Dim strResult As Object
            strResult = FnExecuteValues()
            If strResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Creates the dataset "DETAIL" with five tables, and adds one empty row to each so that the
    ''' mapping methods can always use Rows(0). The table and column names end up in the schema
    ''' given to objOMan. They must match those used by FnAssignToDataset and FnRetriveFromDs.
    ''' </summary>
    Public Function FnInitDataset()
        Try
            Dim oDataRow As DataRow
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"
            dsFlds.Tables.Add("LON_tLCCreation")
            With dsFlds.Tables("LON_tLCCreation").Columns
                .Add("DBrID", Type.GetType("System.String"))
                .Add("BrID", Type.GetType("System.String"))
                .Add("DPrdID", Type.GetType("System.String"))
                .Add("PrdID", Type.GetType("System.String"))
                .Add("DAcctID", Type.GetType("System.String"))
                .Add("AcctID", Type.GetType("System.String"))
                .Add("CustomerID", Type.GetType("System.String"))
                .Add("CustName", Type.GetType("System.String"))
                .Add("BenName", Type.GetType("System.String"))
                .Add("BenAddr", Type.GetType("System.String"))
                .Add("BenCharges", Type.GetType("System.String"))
                .Add("BenBankCredit", Type.GetType("System.String"))
                .Add("TypeOfLC", Type.GetType("System.String"))
                .Add("DateofIssue", Type.GetType("System.String"))
                .Add("ExpiryDate", Type.GetType("System.String"))
                .Add("Place", Type.GetType("System.String"))
                .Add("Country", Type.GetType("System.String"))
                ' Amount is the only non-string column. It is written from the control's
                ' NumericValue and read back through FnChkDBNull with "Double".
                .Add("Amount", Type.GetType("System.Double"))
                .Add("Variation", Type.GetType("System.String"))
                .Add("Creditavailwith", Type.GetType("System.String"))
                .Add("Creditavailby", Type.GetType("System.String"))
                .Add("Usance", Type.GetType("System.String"))
                .Add("DraftsToBeDrawn", Type.GetType("System.String"))
                .Add("Deferredpayment", Type.GetType("System.String"))
                .Add("Partialshipment", Type.GetType("System.String"))
                .Add("Transshipments", Type.GetType("System.String"))
                .Add("Shipmentfrom", Type.GetType("System.String"))
                .Add("Shipmentto", Type.GetType("System.String"))
                .Add("LatestShipDt", Type.GetType("System.String"))
                .Add("GoodsDescription", Type.GetType("System.String"))
                .Add("Documents", Type.GetType("System.String"))
                .Add("Conditions", Type.GetType("System.String"))
                .Add("PresentedDoc", Type.GetType("System.String"))
                .Add("Instruction", Type.GetType("System.String"))
            End With
            oDataRow = dsFlds.Tables("LON_tLCCreation").NewRow
            dsFlds.Tables("LON_tLCCreation").Rows.Add(oDataRow)
            dsFlds.Tables.Add("TBLCONTROL")
            With dsFlds.Tables("TBLCONTROL").Columns
                .Add("OprBrid", Type.GetType("System.String"))
                .Add("BusinessDt", Type.GetType("System.String"))
                .Add("CusAddressHdn", Type.GetType("System.String"))
                .Add("CusAddressRdOnly", Type.GetType("System.String"))
                .Add("BenAddressRdOnly", Type.GetType("System.String"))
                .Add("BenAddressHdn", Type.GetType("System.String"))
                .Add("AcctLevelAdd", Type.GetType("System.String"))
            End With
            oDataRow = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(oDataRow)
            dsFlds.Tables.Add("SAM_tAddDetl")
            With dsFlds.Tables("SAM_tAddDetl").Columns
                .Add("ADDRESS", Type.GetType("System.String"))
            End With
            oDataRow = dsFlds.Tables("SAM_tAddDetl").NewRow
            dsFlds.Tables("SAM_tAddDetl").Rows.Add(oDataRow)
            dsFlds.Tables.Add("TBLCONTROLDEF")
            With dsFlds.Tables("TBLCONTROLDEF").Columns
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
                .Add("DisableAll", Type.GetType("System.String"))
            End With
            oDataRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(oDataRow)
            dsFlds.Tables.Add("TBLOMTASK")
            With dsFlds.Tables("TBLOMTASK").Columns
                .Add("CTLID", Type.GetType("System.String"))
                .Add("ENABLE", Type.GetType("System.String"))
                .Add("VISIBLE", Type.GetType("System.String"))
                .Add("READONLY", Type.GetType("System.String"))
                .Add("ROWHIDE", Type.GetType("System.String"))
                .Add("CLEARCTL", Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", Type.GetType("System.String"))
            End With
            oDataRow = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(oDataRow)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies the controls into row 0 of each table, adding a row first if a table is empty. The
    ''' beneficiary address hidden field feeds both BenAddr and BenAddressHdn. The customer address
    ''' hidden field feeds both CusAddressHdn and the ADDRESS column.
    ''' </summary>
    Public Function FnAssignToDataset()
        Try
            Dim oDataRow As DataRow
            If dsFlds.Tables("LON_tLCCreation").Rows.Count <= 0 Then
                oDataRow = dsFlds.Tables("LON_tLCCreation").NewRow
                dsFlds.Tables("LON_tLCCreation").Rows.Add(oDataRow)
            End If
            With dsFlds.Tables("LON_tLCCreation").Rows(0)
                .Item("DBrID") = DTXTBrID.Text
                .Item("BrID") = TXTBrID.Text
                .Item("DPrdID") = DLBLPrdID.Text
                .Item("PrdID") = LBLPrdID.Text
                .Item("DAcctID") = DTXTAcctID.Text
                .Item("AcctID") = TXTAcctID.Text
                .Item("CustomerID") = TXTCustomerID.Text
                .Item("CustName") = TXTCustName.Text
                .Item("BenName") = TXTBenName.Text
                .Item("BenAddr") = HDNBenAddressHdn.Value
                .Item("BenCharges") = MULBenCharges.Text
                .Item("BenBankCredit") = MULBenBankCredit.Text
                .Item("TypeOfLC") = TXTTypeOfLC.Text
                .Item("DateofIssue") = TTDDateofIssue.Text
                .Item("ExpiryDate") = TTDExpiryDate.Text
                .Item("Place") = TXTPlace.Text
                .Item("Country") = TXTCountry.Text
                .Item("Amount") = TTNAmount.NumericValue
                .Item("Variation") = TXTVariation.Text
                .Item("Creditavailwith") = MULCreditavailwith.Text
                .Item("Creditavailby") = MULCreditavailby.Text
                .Item("Usance") = TXTUsance.Text
                .Item("DraftsToBeDrawn") = MULDraftsToBeDrawn.Text
                .Item("Deferredpayment") = TXTDeferredpayment.Text
                .Item("Partialshipment") = TXTPartialshipment.Text
                .Item("Transshipments") = TXTTransshipments.Text
                .Item("Shipmentfrom") = TXTShipmentfrom.Text
                .Item("Shipmentto") = TXTShipmentto.Text
                .Item("LatestShipDt") = TTDLatestShipDt.Text
                .Item("GoodsDescription") = MULGoodsDescription.Text
                .Item("Documents") = MULDocuments.Text
                .Item("Conditions") = MULConditions.Text
                .Item("PresentedDoc") = MULPresentedDoc.Text
                .Item("Instruction") = MULInstruction.Text
            End With
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                oDataRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(oDataRow)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("OprBrid") = HDNOprBrid.Value
                .Item("BusinessDt") = HDNBusinessDt.Value
                .Item("CusAddressHdn") = HDNCusAddressHdn.Value
                .Item("CusAddressRdOnly") = HDNCusAddressRdOnly.Value
                .Item("BenAddressRdOnly") = HDNBenAddressRdOnly.Value
                .Item("BenAddressHdn") = HDNBenAddressHdn.Value
                ' The check box is stored as the value returned by FnRtnBlnValue. FnRetriveFromDs
                ' turns it back with FnSetBlnValue.
                .Item("AcctLevelAdd") = FnRtnBlnValue(CHKAcctLevelAdd)
            End With
            If dsFlds.Tables("SAM_tAddDetl").Rows.Count <= 0 Then
                oDataRow = dsFlds.Tables("SAM_tAddDetl").NewRow
                dsFlds.Tables("SAM_tAddDetl").Rows.Add(oDataRow)
            End If
            With dsFlds.Tables("SAM_tAddDetl").Rows(0)
                .Item("ADDRESS") = HDNCusAddressHdn.Value
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                oDataRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(oDataRow)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value
                .Item("URL") = HDN_URL.Value
                .Item("DynTlBrChange") = HdnDynTlBrChange.Value
                .Item("DisableAll") = HDNDisableAll.Value
            End With
            ' TBLOMTASK gets no control values. A row is ensured, then ProcClearOMTaskDS processes
            ' the dataset.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                oDataRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(oDataRow)
            End If
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies row 0 of each table back into the controls, adding a row when a table is empty. The
    ''' status-bar texts come from the entity collection. The method ends by fetching the task group
    ''' for the dataset.
    ''' </summary>
    Public Function FnRetriveFromDs()
        Try
            Dim oDataRow As DataRow
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")
            If dsFlds.Tables("LON_tLCCreation").Rows.Count <= 0 Then
                oDataRow = dsFlds.Tables("LON_tLCCreation").NewRow
                dsFlds.Tables("LON_tLCCreation").Rows.Add(oDataRow)
            End If
            With dsFlds.Tables("LON_tLCCreation").Rows(0)
                DTXTBrID.Text = FnChkDBNull(.Item("DBrID"), "String")
                TXTBrID.Text = FnChkDBNull(.Item("BrID"), "String")
                DLBLPrdID.Text = FnChkDBNull(.Item("DPrdID"), "String")
                LBLPrdID.Text = FnChkDBNull(.Item("PrdID"), "String")
                DTXTAcctID.Text = FnChkDBNull(.Item("DAcctID"), "String")
                TXTAcctID.Text = FnChkDBNull(.Item("AcctID"), "String")
                TXTCustomerID.Text = FnChkDBNull(.Item("CustomerID"), "String")
                TXTCustName.Text = FnChkDBNull(.Item("CustName"), "String")
                TXTBenName.Text = FnChkDBNull(.Item("BenName"), "String")
                ' This hidden field is set twice. It first takes BenAddr, then BenAddressHdn from
                ' TBLCONTROL, so the TBLCONTROL value wins when the two differ.
                HDNBenAddressHdn.Value = FnChkDBNull(.Item("BenAddr"), "String")
                MULBenCharges.Text = FnChkDBNull(.Item("BenCharges"), "String")
                MULBenBankCredit.Text = FnChkDBNull(.Item("BenBankCredit"), "String")
                TXTTypeOfLC.Text = FnChkDBNull(.Item("TypeOfLC"), "String")
                TTDDateofIssue.Text = FnChkDBNull(.Item("DateofIssue"), "String")
                TTDExpiryDate.Text = FnChkDBNull(.Item("ExpiryDate"), "String")
                TXTPlace.Text = FnChkDBNull(.Item("Place"), "String")
                TXTCountry.Text = FnChkDBNull(.Item("Country"), "String")
                TTNAmount.Text = FnChkDBNull(.Item("Amount"), "Double")
                TXTVariation.Text = FnChkDBNull(.Item("Variation"), "String")
                MULCreditavailwith.Text = FnChkDBNull(.Item("Creditavailwith"), "String")
                MULCreditavailby.Text = FnChkDBNull(.Item("Creditavailby"), "String")
                TXTUsance.Text = FnChkDBNull(.Item("Usance"), "String")
                MULDraftsToBeDrawn.Text = FnChkDBNull(.Item("DraftsToBeDrawn"), "String")
                TXTDeferredpayment.Text = FnChkDBNull(.Item("Deferredpayment"), "String")
                TXTPartialshipment.Text = FnChkDBNull(.Item("Partialshipment"), "String")
                TXTTransshipments.Text = FnChkDBNull(.Item("Transshipments"), "String")
                TXTShipmentfrom.Text = FnChkDBNull(.Item("Shipmentfrom"), "String")
                TXTShipmentto.Text = FnChkDBNull(.Item("Shipmentto"), "String")
                TTDLatestShipDt.Text = FnChkDBNull(.Item("LatestShipDt"), "String")
                MULGoodsDescription.Text = FnChkDBNull(.Item("GoodsDescription"), "String")
                MULDocuments.Text = FnChkDBNull(.Item("Documents"), "String")
                MULConditions.Text = FnChkDBNull(.Item("Conditions"), "String")
                MULPresentedDoc.Text = FnChkDBNull(.Item("PresentedDoc"), "String")
                MULInstruction.Text = FnChkDBNull(.Item("Instruction"), "String")
            End With
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                oDataRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(oDataRow)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                HDNOprBrid.Value = FnChkDBNull(.Item("OprBrid"), "String")
                HDNBusinessDt.Value = FnChkDBNull(.Item("BusinessDt"), "String")
                ' This hidden field is also set twice. The ADDRESS column of SAM_tAddDetl is read
                ' after CusAddressHdn, so the ADDRESS value wins when the two differ.
                HDNCusAddressHdn.Value = FnChkDBNull(.Item("CusAddressHdn"), "String")
                HDNCusAddressRdOnly.Value = FnChkDBNull(.Item("CusAddressRdOnly"), "String")
                HDNBenAddressRdOnly.Value = FnChkDBNull(.Item("BenAddressRdOnly"), "String")
                HDNBenAddressHdn.Value = FnChkDBNull(.Item("BenAddressHdn"), "String")
                FnSetBlnValue(CHKAcctLevelAdd, FnChkDBNull(.Item("AcctLevelAdd"), "String"))
            End With
            If dsFlds.Tables("SAM_tAddDetl").Rows.Count <= 0 Then
                oDataRow = dsFlds.Tables("SAM_tAddDetl").NewRow
                dsFlds.Tables("SAM_tAddDetl").Rows.Add(oDataRow)
            End If
            With dsFlds.Tables("SAM_tAddDetl").Rows(0)
                HDNCusAddressHdn.Value = FnChkDBNull(.Item("ADDRESS"), "String")
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                oDataRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(oDataRow)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
                HdnDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
                HDNDisableAll.Value = FnChkDBNull(.Item("DisableAll"), "String")
            End With
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                oDataRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(oDataRow)
            End If
            FnGetOMTaskGroup(dsFlds)
        Catch
            Throw
        End Try
    End Function

    Public Function FnClearParentFrmCtls()
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Clears the non-key fields and hidden values. The branch, product and account keys are
    ''' cleared separately by FnClearKeyCtls. HDNOprBrid and HDNBusinessDt are not cleared here.
    ''' </summary>
    Public Function FnClearCtls()
        Try
            TXTCustomerID.Text = ""
            TXTCustName.Text = ""
            TXTBenName.Text = ""
            MULBenCharges.Text = ""
            MULBenBankCredit.Text = ""
            TXTTypeOfLC.Text = ""
            TTDDateofIssue.Text = ""
            TTDExpiryDate.Text = ""
            TXTPlace.Text = ""
            TXTCountry.Text = ""
            TTNAmount.Text = ""
            TXTVariation.Text = ""
            MULCreditavailwith.Text = ""
            MULCreditavailby.Text = ""
            TXTUsance.Text = ""
            MULDraftsToBeDrawn.Text = ""
            TXTDeferredpayment.Text = ""
            TXTPartialshipment.Text = ""
            TXTTransshipments.Text = ""
            TXTShipmentfrom.Text = ""
            TXTShipmentto.Text = ""
            TTDLatestShipDt.Text = ""
            MULGoodsDescription.Text = ""
            MULDocuments.Text = ""
            MULConditions.Text = ""
            MULPresentedDoc.Text = ""
            MULInstruction.Text = ""
            CHKAcctLevelAdd.Checked = False
            HDNCusAddressHdn.Value = ""
            HDNBenAddressHdn.Value = ""
            HDNCusAddressRdOnly.Value = ""
            HDNBenAddressRdOnly.Value = ""
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""
        Catch
            Throw
        End Try
    End Function

    Public Function FnClearParentFrmKeyCtls()
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Clears the three key fields in both their D-prefixed and plain controls.
    ''' </summary>
    Public Function FnClearKeyCtls()
        Try
            DTXTBrID.Text = ""
            TXTBrID.Text = ""
            DLBLPrdID.Text = ""
            LBLPrdID.Text = ""
            DTXTAcctID.Text = ""
            TXTAcctID.Text = ""
        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Moves the focus to the customer id only when that control is enabled; otherwise the focus is
    ''' left where it is.
    ''' </summary>
    Public Function FnFocusToFirstCtl()
        Try
            If TXTCustomerID.Enabled Then SetFocus("TXTCustomerID")
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Follows the server-event pattern of btnHidden. A result other than "-1" keeps
    ''' "True#TXTCustomerID" for the later focus restore and shows the message. Exit Try then skips
    ''' the success steps.
    ''' </summary>
    Private Sub TXTCustomerID_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXTCustomerID.TextChanged
        Dim strChangeEvent As Object, StrAlertStatement As String
        Try
            TXTCustomerID.Attributes.Add("OnTextChanged", "fnOnProcessStart();")
            strChangeEvent = FnUIEventRtnFuncs("TXTCustomerID", "TextChanged")
            If Not strChangeEvent = "-1" Then
                ViewState("IsFromEvent") = "True#TXTCustomerID"
                FnShowMsgPage((ToolTxt.Value).Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Try
            End If
            ' On success the controls are refilled and the task manager's session values are
            ' copied. Any evOMSplValue is registered as a script under this control's key, and the
            ' focus returns to the customer id.
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            If FnRtnColValue("evOMSplValue") <> "" Then
                StrAlertStatement = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("TXTCustomerID", StrAlertStatement)
            End If
            SetFocus("TXTCustomerID")
        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same server-event pattern for the customer address button. After the controls
    ''' are refilled, the customer address hidden value is passed through FnChangeAttribute, so the
    ''' conversion applies to the value just loaded from the dataset.
    ''' </summary>
    Private Sub BTNADDRESS_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNADDRESS.ServerClick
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
            HDNCusAddressHdn.Value = FnChangeAttribute(HDNCusAddressHdn.Value)
            FnAssgnSessValFrmOM()
            If FnRtnColValue("evOMSplValue") <> "" Then
                StrAlertStatement = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("BTNADDRESS", StrAlertStatement)
            End If
            SetFocus("BTNADDRESS")
        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same pattern for the beneficiary address button. The beneficiary address hidden
    ''' value is converted with FnChangeAttribute right after the controls are refilled.
    ''' </summary>
    Private Sub BTNBenAddr_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNBenAddr.ServerClick
        Dim strChangeEvent As Object, StrAlertStatement As String
        Try
            BTNBenAddr.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            strChangeEvent = FnUIEventRtnFuncs("BTNBenAddr", "ServerClick")
            If Not strChangeEvent = "-1" Then
                ViewState("IsFromEvent") = "True#BTNBenAddr"
                FnShowMsgPage((ToolTxt.Value).Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Try
            End If
            FnRetriveFromDs()
            HDNBenAddressHdn.Value = FnChangeAttribute(HDNBenAddressHdn.Value)
            FnAssgnSessValFrmOM()
            If FnRtnColValue("evOMSplValue") <> "" Then
                StrAlertStatement = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("BTNBenAddr", StrAlertStatement)
            End If
            SetFocus("BTNBenAddr")
        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
End Class
