Imports WELNONOFRW.FRW

Partial Public Class UL_LnApplnReg_Add

    ' Set when Page_Load stops early, so toolbar actions and tasks do not run for this request.
    Private blnStopPageActions As Boolean = False

    ''' <summary>
    ''' InitializeComponent runs inside the Try, so a failure while wiring the page is handled like
    ''' any other: it is published, its message is stored in Session TTErrMsg in the language held
    ''' by strlang, and the browser is sent to the shared error page. Every event handler in this
    ''' class ends with this same publish, store and redirect sequence.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            ' Inside a Catch, VB fills the Err object from the caught exception, so Err.Number and
            ' Err.Description here describe ex.
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Page_Load runs the request in a fixed order: it registers the session-timeout script,
    ''' rejects a missing login, builds or restores the screen ids, checks menu access, and loads
    ''' the entity collection and dataset from storage. A first load then builds the dataset,
    ''' captions and schema and replays any action left by a parent or child page. A postback
    ''' instead restores caption and schema from ViewState. Any early stop sets blnStopPageActions,
    ''' so PreRender and the hidden-button handlers skip their work for this request.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim strSessionScript As String
        Dim strArrRetGrpAXN() As String
        Dim strLoginScript As String
        Dim objSrcXmlDoc As System.Xml.XmlDocument
        Dim strRetTGAction As String
        Try
            ' Session.Timeout is in minutes, and setTimeout needs milliseconds. For example, a
            ' 20-minute timeout gives 20 * 60 * 1000 = 1200000, so FnSessionEnded runs in the
            ' browser 20 minutes after this response. Each later response registers the script
            ' again and starts a new timer.
            strSessionScript = "<script language=javascript> window.setTimeout('FnSessionEnded()'," + CStr(Session.Timeout * 60 * 1000) + ")</script>"
            RegisterStartupScript("SessionExp", strSessionScript)
            ' VB compares Nothing as equal to an empty string, so a missing evUsrId and an empty
            ' one both count as not logged in. The browser is then sent to the login page.
            If Session("evUsrId") = "" Then
                strLoginScript = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", strLoginScript)
                ' The flag is set before returning, so PreRender and the hidden-button handlers
                ' run no task or toolbar action for this request.
                blnStopPageActions = True
                Return
            End If

            ' On a first load, the child flag comes from the query string and the hidden id field
            ' is built. On a postback, the child flag is read back from ViewState, where
            ' FnVerifyChildPage stored it.
            If Not IsPostBack Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                IsChildPage = Me.ViewState("IsChildPage")
            End If

            ' UNQID is reset to the session id on every request. The access check below and the
            ' audit call on first load both pass it.
            Session("UNQID") = Session.SessionID
            Dim dtNow As DateTime = Now
            ' The menu id is read from the hidden field, so on a first load FnInitScrSessions must
            ' already have filled it. The time argument is the date in Global_asax.DateFormat, two
            ' spaces, and then the time of day.
            strArrRetGrpAXN = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, Session("evBrId"), Session("evJobRole"), StrErrMsg)
            ' A first element of "-1" means the menu is allowed for this user. Any other value
            ' stops the page, and element 1 then holds the message that is shown.
            If strArrRetGrpAXN(0) <> "-1" Then
                blnStopPageActions = True
                ' The first refusal shows the message page and sets IsFromPostBack in ViewState.
                ' If a later postback is refused while the flag is still True, ProcBtnUp registers
                ' a link up to the parent menu instead of showing the message again.
                If Me.ViewState("IsFromPostBack") = "True" Then	'To avoid loop since the checking for ruleset fncall is in POSTBACK
                    ProcBtnUp() : Return
                End If
                Me.ViewState("IsFromPostBack") = "True"

                ' FnShowMsgPage takes the refusal text through StrRtnErrMsg. "PB" is passed in
                ' place of a toolbar action.
                StrRtnErrMsg = strArrRetGrpAXN(1)
                FnShowMsgPage("PB", False)
                Return
            Else
                ' evScrType is used once. It is copied to ViewState and HdnScrType and then
                ' blanked in Session, so a later screen in the same session does not pick up the
                ' same screen type.
                If Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "" Then
                    Me.ViewState("ScrType") = Trim(Session("evScrType"))
                    Session("evScrType") = ""
                    HdnScrType.Value = Trim(Me.ViewState("ScrType"))
                End If
            End If

            ' The collection and dataset are loaded on every request that passes the checks. On a
            ' first load the branch below may replace them.
            GetEntColFrmStorage()
            ProcRefreshSessions()

            If Not IsPostBack Then
                If Not IsChildPage Then
                    ' BtnParent stays visible only on a child page, and BtnClose is hidden at
                    ' first. Both may be shown again further down, once the operation tag is
                    ' known.
                    BtnParent.Visible = False
                End If
                BtnClose.Visible = False

                ' In a single-line If, both calls joined by the colon belong to Then. A tag that
                ' does not start with V builds an empty dataset and a fresh collection whose tag
                ' is Z. A view tag keeps the dataset saved in session.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then FnInitDataset() : procInitEntVar() Else GetDsfldsFrmSession()

                ProcAsgnEntValues()
                ' FnXMLforCaption gives the caption document. ProcAsgnValToCaptn writes localized
                ' text into its PageCtlCaption nodes in place (through FnAsgnCaptn), and InnerXml
                ' then captures the changed document.
                StrXmlCaption = FnXMLforCaption()

                objSrcXmlDoc = New System.Xml.XmlDocument
                objSrcXmlDoc.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(objSrcXmlDoc)
                StrXmlCaption = objSrcXmlDoc.InnerXml

                ' Caption XML and dataset schema go both to objOMan and to ViewState. Page_Unload
                ' clears objOMan, so the postback branch reads both back from ViewState.
                objOMan.ScrXmlCaption = StrXmlCaption
                Me.ViewState("StrXmlCaption") = StrXmlCaption

                ' The schema is taken from dsFlds as it stands now, either built by FnInitDataset
                ' or loaded from session. FuncGetXMLString later uses it when reading replies.
                StrDetXmlSchema = dsFlds.GetXmlSchema()
                objOMan.ScrXmlSchema = StrDetXmlSchema
                Me.ViewState("StrDetXmlSchema") = StrDetXmlSchema

                ' One audit row, tagged "PageLoad", is written for each first load, not for each
                ' postback.
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now().Date, Global_asax.DateFormat), "PageLoad")

                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If

                ' BtnTriggered is set by BtnParent_ServerClick and btnHdnErrMsg_ServerClick. Each
                ' branch removes it before acting, so the stored action is replayed only once.
                If Session.Item("BtnTriggered") IsNot Nothing Then
                    If Session.Item("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")

                        ' FnGetItAction refills the key fields only when both the PrntTlBarAXN and
                        ' CALLED session entries exist for this screen.
                        FnGetItAction()
                    ElseIf Session.Item("BtnTriggered") = "BtnParent" Or Session.Item("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")

                        Session.Remove("PrntIDs")

                        ' Session keys are prefixed with the screen id, so each screen keeps its
                        ' own values. For example, screen id S reads SPrntTlBarAXN.
                        strRetTGAction = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN")

                        ' With no stored parent action, Return also skips the saves to storage at
                        ' the end of Page_Load.
                        If strRetTGAction = "" Then
                            Return
                        Else
                            ' The stored action becomes the operation tag. Collection and dataset
                            ' are then reloaded, and Session Dsflds is pointed at this screen's
                            ' stored dataset before the task and toolbar action run.
                            FnChangeColValues("evOprtnTag", strRetTGAction, False)

                            GetEntColFrmStorage()
                            GetDsfldsFrmSession()
                            Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "Dsflds")
                            FnExecuteTask(False)
                            FnRetriveFromDs()
                            ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN")
                            FnToolbarActions(ToolTxt.Value, True)

                            ' After the toolbar action, dsFlds is taken from Session Dsflds and
                            ' that entry is removed. The controls are filled again from it, so
                            ' they show the stored screen data.
                            dsFlds = Session("Dsflds")
                            Session.Remove("Dsflds")
                            FnRetriveFromDs()
                        End If
                    End If
                ElseIf Len(Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "CALLED")) = 1 Then
                    GetDsfldsFrmSession()
                    FnRetriveFromDs()
                    ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "CALLED")
                    ' InStr gives a position above 0 only for G, H or U. For example, "H" goes to
                    ' FnGHUToolBarAction, while "M" gives 0 and goes to FnToolbarActions.
                    If InStr("GHU", ToolTxt.Value) > 0 Then FnGHUToolBarAction(ToolTxt.Value, True) Else FnToolbarActions(ToolTxt.Value, True)
                End If

                ' The remaining setup is skipped for view mode, whose open action already ran
                ' through ProcViewPgOpenAction.
                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    If IsChildPage Then
                        BtnParent.Visible = True
                        ' A child page starts from an empty dataset. FnRetSessionVar then sets the
                        ' action to V for a view screen type, or else to Session ParentPgAction,
                        ' and copies the controls into the dataset.
                        FnInitDataset()

                        FnRetSessionVar()
                    Else
                        BtnClose.Visible = True
                        ' A standalone page with no action, or with Z, runs ProcCancelAction
                        ' before the init functions.
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()
                        End If
                    End If
                    Dim Result As Object = FnPageInitFuncs()
                    ' "-1" means the init functions succeeded. Any other value shows the message
                    ' page for the first letter of the operation tag and leaves without saving to
                    ' storage.
                    If Result <> "-1" Then
                        ' With IsFromPostBack set to True, dismissing that message in
                        ' btnHdnErrMsg_ServerClick navigates up through ProcBtnUp.
                        Me.ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    Else
                        FnRetriveFromDs()
                        ' The current action is prefixed with "#". For example, ToolTxt "A" and a
                        ' field value "X" give "A#X". FnRecModifyStatus later splits on "#" and
                        ' compares the first part with ToolTxt.
                        HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                        ' The task group from the first load is kept as DefaultOMTask, separate
                        ' from OMTaskGroup, which later events overwrite.
                        Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")
                    End If
                End If
            Else
                ' On a postback, schema and caption come from ViewState and are put back on
                ' objOMan, because Page_Unload cleared both the fields and objOMan.
                StrDetXmlSchema = Me.ViewState("StrDetXmlSchema")
                StrXmlCaption = Me.ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If

            ' Collection and dataset are saved at the end of each request that reaches here. The
            ' early Return and Exit Sub paths above skip these saves.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' PreRender runs after the event handlers. On a first load it removes the per-screen
    ''' PrntTlBarAXN and CALLED entries, which Page_Load has already used, so they act only once.
    ''' Unless the page was stopped, it then runs the pending task and registers the stored
    ''' task-group script again. It always registers fnOnProcessEnd.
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

            ' The check on ExecuteTask keeps the task script from being registered twice in one
            ' request when a handler has already registered it.
            If Not blnStopPageActions AndAlso Not IsStartupScriptRegistered("ExecuteTask") Then FnExecuteTask(True)

            ' OMTaskGroup in ViewState is registered on every request, so control states set by an
            ' earlier event survive later postbacks. VB treats an empty value as equal to Nothing,
            ' so an empty group is skipped.
            If Not blnStopPageActions AndAlso Me.ViewState("OMTaskGroup") <> Nothing Then ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)

            strStartScprt = "<script language=JavaScript>"
            ' The pieces join to a script block that calls fnOnProcessEnd. It is registered even
            ' when the page was stopped, so the browser's end-of-process handler runs on every
            ' response.
            strStartScprt = strStartScprt & "fnOnProcessEnd();<"
            strStartScprt = strStartScprt & "/script>"
            RegisterStartupScript("OnProcessEnd", strStartScprt)

        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Toolbar actions started from the browser pass False as the second argument. The replays in
    ''' Page_Load and btnHdnErrMsg_ServerClick pass True.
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
    ''' The flag is checked before the Try, so a stopped page returns at once. A result other than
    ''' "-1" shows the message and applies the returned control rules. On success, the controls are
    ''' refilled, OM session values are copied, and any special value from the entity collection is
    ''' sent as script.
    ''' </summary>
    Private Sub btnHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        If blnStopPageActions Then Exit Sub
        Dim objRetFunc As Object
        Dim strAlertMsg As String
        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            objRetFunc = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If objRetFunc <> "-1" Then
                ' The part after "#" names the control to focus. btnHdnErrMsg_ServerClick splits
                ' the value and keeps "True" before calling SetFocus on btnHidden.
                Me.ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            Else
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()

                ' evOMSplValue is registered as it stands, so it has to be complete script markup.
                ' The key "btnHidden" lets only one such script through per request.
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
    ''' HdnErrMsgvalue "1" resets both the current and the previous toolbar value to Z before
    ''' restoring the previous state. Any other value runs the G, H or U action in ToolTxt.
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
    ''' ProcBtnUp registers the link up to the parent menu. BtnTriggered is set afterwards, so a
    ''' later first load in this session replays the stored parent action in Page_Load.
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
    ''' This handler runs after the message page closes, and HdnErrMsgvalue holds the answer. "Y" to
    ''' a business-rule exception retries the action with override. After a refused page or failed
    ''' init it navigates up. Otherwise it restores the previous toolbar state, unless the message
    ''' came from a UI event.
    ''' </summary>
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Dim fnsplit As Boolean = False
        Dim strTempErrMsgType As String
        Dim strSessionPageName As String
        Dim strFetchVal() As String
        Try
            strTempErrMsgType = HdnErrMsgvalue.Value
            If strTempErrMsgType = "Y" And FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("BRExceptions")) = True Then
                ' blnAllowOverride is sent with every objOMan call in the save and fetch
                ' functions. Page_Unload resets it to False, so the override lasts only for this
                ' request.
                blnAllowOverride = True
                ' The operation tag is put back to the action saved before the message, and only
                ' then is the toolbar action replayed.
                FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""
            ElseIf Me.ViewState("IsFromPostBack") = "True" Then
                ' The next load of a child page sees BtnUp and replays the parent action. The
                ' screen's stored collection and dataset are cleared, so the next load starts from
                ' scratch.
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
                    ' Split on "#" turns "True#TXTCusID" into two parts: "True" is kept, and focus
                    ' moves to TXTCusID. A value without "#", such as "False", gives one part and
                    ' is kept as it is.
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

                ' The previous-toolbar restore below runs only when the message did not come from
                ' a UI event.
                If Me.ViewState("IsFromEvent") <> "True" Then		'It is not return from UIEvents->CheckUIEvents
                    ' For a create action whose message is of Process type, answer "N" marks the
                    ' action for cancel. Otherwise, when the page has a child page, the tag is
                    ' remembered and the previous action becomes M.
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

                    ' A cancel resets the previous action to Z. On a view screen whose previous
                    ' action was V, the tag is reset to Z and the toolbar replays Z.
                    If fnsplit Then
                        Me.ViewState("PreTBAction") = "Z"
                        ProcCancelAction()
                    ElseIf StrScrType = "V" And Me.ViewState("PreTBAction") = "V" Then
                        Me.ViewState("PreTBAction") = "Z"
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                        FnToolbarActions(Me.ViewState("PreTBAction"), True)
                    End If

                    ' Tag and ToolTxt both take the previous action. FnRecModifyStatus(True) then
                    ' puts back the dynamic toolbar value saved for that action before the
                    ' previous state is restored.
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                    ToolTxt.Value = Me.ViewState("PreTBAction")
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()

                Else
                    ' When the message came from a UI event, IsFromEvent is reset to "False", so
                    ' the next dismissal takes the normal path.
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
    ''' Page fields are cleared at the end of each request. Values needed later live in ViewState or
    ''' in storage, which is why Page_Load reloads them. The override flag is reset so it never
    ''' carries over.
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

    Private Sub ADDADDRESS_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ADDADDRESS.ServerClick
        Dim strScript As String
        Try
            ' FnChangeAttrib rewrites the stored address XML into element form before the dialog
            ' reads it.
            HDNAddress.Value = FnChangeAttrib(HDNAddress.Value)
            ' In V, U or H mode the dialog gets "Y" in strtag, meaning read-only.
            If ToolTxt.Value = "V" Or ToolTxt.Value = "U" Or ToolTxt.Value = "H" Then
                HDNAddRO.Value = "Y"
            End If
            ' The dialog gets the read-only flag and the address XML. Its returned str is written
            ' back to HDNAddress, and FnAssignToDataset copies that into both SAM_tAddDetl.ADDRESS
            ' and TBLCONTROL.Address.
            strScript = "<script language='javascript'>var objAdd=new Object(); var argobject=new Object();argobject.strtag=document.getElementById('HDNAddRO').value; argobject.str=document.getElementById('HDNAddress').value; objAdd=window.showModalDialog('/Includes/UL_Address.aspx',argobject, 'dialogHeight: 270px; dialogWidth: 600px;edge: Sunken;directories=no;center: Yes;help: no;scrollbars=no; resizable: No; status: no;toolbar=no;menubar=no;location=no; modal=yes;titlebar=no;');document.getElementById('HDNAddress').value=objAdd.str;document.getElementById('ADDADDRESS').focus();</script>"
            ' Both address buttons use the key Address, so within one request only the first
            ' registered dialog script is kept.
            RegisterStartupScript("Address", strScript)
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub ADDNomAdd_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ADDNomAdd.ServerClick
        Try
            ' The nominee address follows the same path through HDNNominAddr, which
            ' FnAssignToDataset copies into TBLCONTROL.NominAddr.
            HDNNominAddr.Value = FnChangeAttrib(HDNNominAddr.Value)
            If ToolTxt.Value = "V" Or ToolTxt.Value = "U" Or ToolTxt.Value = "H" Then
                HDNAddRO.Value = "Y"
            End If
            Dim strbuf As String = "<script language='javascript'>var objAdd=new Object(); var argobject=new Object();" & _
            "argobject.strtag=document.getElementById('HDNAddRO').value; " & _
            "argobject.str=document.getElementById('HDNNominAddr').value; " & _
            "objAdd=window.showModalDialog('/Includes/UL_Address.aspx',argobject, 'dialogHeight: 270px; dialogWidth: 600px;edge: Sunken;directories=no;center: Yes;help: no;scrollbars=no; resizable: No; status: no;toolbar=no;menubar=no;location=no; modal=yes;titlebar=no;');" & _
            "document.getElementById('HDNNominAddr').value=objAdd.str;" & _
            "document.getElementById('ADDNomAdd').focus();</script>"
            RegisterStartupScript("Address", strbuf)
            Exit Sub
        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    ''' <summary>
    ''' procInitEntVar builds the entity collection sent with every objOMan call. Each slot is a
    ''' Collection holding the value under key INNERTEXT and the variable name under key NAME.
    ''' Values come from Session, the hidden id field or fixed defaults. The operation tag starts as
    ''' Z, and several status fields start empty.
    ''' </summary>
    Private Sub procInitEntVar()
        ' -1 + 24 gives an upper bound of 23, so slots 0 to 23. Adding a variable means raising 24
        ' and filling the next index.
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
        ' Menu id, screen id and access rights are read from the hidden field, so
        ' FnInitScrSessions must run before this.
        ColnEntVar(4).Add(CType(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Object), CType("INNERTEXT", String))
        ColnEntVar(4).Add(CType("evMnuId", String), CType("NAME", String))
        ColnEntVar(5) = New Collection()
        ColnEntVar(5).Add(CType(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), Object), CType("INNERTEXT", String))
        ColnEntVar(5).Add(CType("evScrId", String), CType("NAME", String))
        ColnEntVar(6) = New Collection()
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
        ' evGenUniqueID holds the session id, the same value Page_Load stores as Session UNQID.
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
    End Sub

    ''' <summary>
    ''' ProcBtnUp asks ObjOmMgr for the parent of the current menu and reads only the first row. The
    ''' hidden field is briefly rewritten with the parent's ids so FnRetPageHdnVal can read them
    ''' into a query string, and is then restored. A FnLinkUp script opens the parent. With no rows,
    ''' nothing is registered.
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
            ' The first argument joins screen id, user id and time of day.
            dsMt = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session("evUsrId") + System.DateTime.Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session("evUsrId"), Session("evJobRole"))
            If dsMt.Tables.Count > 0 AndAlso dsMt.Tables(0).Rows.Count > 0 Then
                dsMtRow = dsMt.Tables(0).Rows(0)
                strTemp = HdnPageQryStrVal.Value
                ' The parts are written in the order MID, SCR, MPT, ACR that FnInitScrSessions
                ' uses. For example, row values M1, S1, P and R give "M1|S1|P|R".
                HdnPageQryStrVal.Value = FnChkDBNull(dsMtRow.Item("MId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dsMtRow.Item("ScrId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dsMtRow.Item("MenuPath"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dsMtRow.Item("AccessRights"), "String").Trim
                strArgs = FnChkDBNull(dsMtRow.Item("link"), "String").Trim
                LinkType = FnChkDBNull(dsMtRow.Item("MnuType"), "String").Trim
                ' Menu type M uses the link as it stands. Any other type gets the parent ids
                ' appended. For example, link X.aspx with the values above becomes
                ' X.aspx?ACR=R&MID=M1&SCR=S1&MPT=P.
                If LinkType = "M" Then
                    strArgsNew = strArgs
                Else
                    strArgsNew = strArgs + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) & "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) & _
                                 "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                End If
                ' The page's own ids are restored, so this page keeps its identity for the rest of
                ' the request.
                HdnPageQryStrVal.Value = strTemp
                dsMtRow = Nothing
                strScript = "<" & "SCRIPT language='javascript'>FnLinkUp('" & strArgsNew & "')<" & "/SCRIPT>"
                RegisterStartupScript("UpMenu", strScript)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' FnInitScrSessions builds the hidden field as MID|SCR|MPT|ACR. Each part comes from a
    ''' non-empty query-string value, or else from the same part of the previous hidden value. For
    ''' example, MID=10&amp;SCR=S&amp;MPT=P&amp;ACR=R gives "10|S|P|R", with no separator after ACR.
    ''' A non-empty ACR is also copied to HdnStrTag.
    ''' </summary>
    Private Function FnInitScrSessions() As Object
        Try
            Dim LocHidVal As String
            ' The old value is saved first because the field is rebuilt piece by piece, and each
            ' fallback must read the old parts.
            LocHidVal = HdnPageQryStrVal.Value
            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(LocHidVal, FnPageQryStrVal.MID) & "|"
            End If
            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(LocHidVal, FnPageQryStrVal.SCR) & "|"
            End If
            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(LocHidVal, FnPageQryStrVal.MPT) & "|"
            End If
            If Request.QueryString("ACR") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(LocHidVal, FnPageQryStrVal.ACR)
            End If
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) <> "" Then HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' FnChkDBNull maps DBNull to "" for String, and to 0 for the named numeric types, matching the
    ''' type name without regard to case. It then removes CR and LF and trims. Replace returns a
    ''' string, so a null Int32 comes back as "0". For example, "  AB" followed by CR LF and "C "
    ''' becomes "ABC".
    ''' </summary>
    Function FnChkDBNull(ByVal strValue, ByVal StrType)
        Try
            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    If IsDBNull(strValue) = True Then strValue = ""
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) = True Then strValue = 0
            End Select
            ' The CR LF pair is removed first, then any single CR or LF, so no line break
            ' survives.
            strValue = Replace(strValue, vbCrLf, "")
            strValue = Replace(strValue, Chr(13), "")
            strValue = Replace(strValue, Chr(10), "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' A missing CHILD gives False, "YES" gives True and "NO" gives False. Any other value leaves
    ''' IsChildPage as it was. The result is stored in ViewState, where Page_Load reads it on
    ''' postbacks.
    ''' </summary>
    Private Function FnVerifyChildPage() As Object
        Try
            If Request.QueryString("CHILD") Is Nothing Then
                IsChildPage = False
            Else
                If Request.QueryString("CHILD") = "YES" Then
                    IsChildPage = True
                ElseIf Request.QueryString("CHILD") = "NO" Then
                    IsChildPage = False
                End If
            End If
            Me.ViewState("IsChildPage") = IsChildPage
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The key fields are restored only when both per-screen entries exist. PrntTlBarAXN becomes
    ''' the operation tag, and the CALLED string is split into key values and an action by
    ''' ProcRetKeyFldValFrmSes.
    ''' </summary>
    Private Function FnGetItAction() As Object
        Try
            Dim StrScrId As String
            Dim ActTag As String
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session(StrScrId & "PrntTlBarAXN") IsNot Nothing Then
                If Session(StrScrId & "CALLED") IsNot Nothing Then
                    ActTag = Session(StrScrId & "PrntTlBarAXN")
                    FnChangeColValues("evOprtnTag", ActTag)
                    ProcRetKeyFldValFrmSes(Session(StrScrId & "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' FnOMTaskGroupsProp turns each TBLOMTASK row with a control id into one FnTaskGroupsProp
    ''' call, with the flags in lower case. For example, CTLID TXTLANo with ENABLE "N" and VISIBLE
    ''' "Y" gives FnTaskGroupsProp('TXTLANo','n','y','','',''). With no usable rows the result stays
    ''' Nothing, which callers treat as empty.
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim intCntr As Integer
            Dim rowCur As DataRow
            Dim CtlID As String
            Dim StrScript As String
            Dim StrClear As String
            Dim StrFcs As String
            Dim StrEnab As String
            Dim StrVisb As String
            Dim StrReadOnly As String
            Dim StrRowHide As String

            For intCntr = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                rowCur = dsFlds.Tables("TBLOMTASK").Rows(intCntr)
                CtlID = ""
                CtlID = Trim(FnChkDBNull(rowCur.Item("CTLID"), "String"))
                StrEnab = LCase(Trim(FnChkDBNull(rowCur.Item("ENABLE"), "String")))
                StrVisb = LCase(Trim(FnChkDBNull(rowCur.Item("VISIBLE"), "String")))
                StrReadOnly = LCase(Trim(FnChkDBNull(rowCur.Item("READONLY"), "String")))
                StrRowHide = LCase(Trim(FnChkDBNull(rowCur.Item("ROWHIDE"), "String")))
                StrClear = LCase(Trim(FnChkDBNull(rowCur.Item("CLEARCTL"), "String")))
                ' The focus target keeps its case because it is a control id.
                StrFcs = Trim(FnChkDBNull(rowCur.Item("FOCUSTOCTRL"), "String"))
                If CtlID <> "" Then
                    StrScript += "FnTaskGroupsProp('" & CtlID & "','" & StrEnab & "','" & StrVisb & "','" & StrReadOnly & "','" & StrRowHide & "','" & StrClear & "')" & vbCrLf
                    ' Each row with a focus value overwrites the last one, so the last such row
                    ' wins. The value persists in ViewState across later requests.
                    If StrFcs <> "" Then Me.ViewState("FocusToCtrl") = StrFcs
                End If
                rowCur = Nothing
            Next
            Return StrScript
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The script is stored in ViewState so PreRender registers it again on later requests. The
    ''' extra argument True is passed only when an OMTask script is already registered in this
    ''' request. With an empty script, ViewState and focus are left unchanged.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim strStartupScript As String
            strStartupScript = FnOMTaskGroupsProp(dsFlds)
            If strStartupScript <> "" Then
                If Not IsStartupScriptRegistered("OMTask") Then
                    Me.ViewState("OMTaskGroup") = strStartupScript
                    ProcRegStartOMTask(strStartupScript)
                Else
                    Me.ViewState("OMTaskGroup") = strStartupScript
                    ProcRegStartOMTask(strStartupScript, True)
                End If
                If Me.ViewState("FocusToCtrl") <> Nothing Then
                    SetFocus(Me.ViewState("FocusToCtrl"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' FnAsgnCaptn returns the localized text when it is non-empty and the caption document has a
    ''' Table row whose PageCtlName equals StrName. In that case it also writes the text into that
    ''' row's first PageCtlCaption. Otherwise it returns the default caption strCaptn, and the
    ''' document is left unchanged.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim strCaptnName, StrXmlCaptn As String
            Dim xmlNdList As XmlNodeList
            Dim xmlNd As XmlNode
            Dim blnStatus As Boolean

            blnStatus = False
            ' An empty resource string compares equal to Nothing in VB, so it falls back to the
            ' default caption as well.
            If Not ResValue = Nothing Then
                ' The path starts at the document's DETAIL root. For example, StrName BrID selects
                ' the PageCtlName of the Table row whose PageCtlName is 'BrID'.
                strCaptnName = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                xmlNd = xmlDoc.SelectSingleNode(strCaptnName)
                If Not IsNothing(xmlNd) Then
                    ' The parent of the matched node is the Table row, and only its first
                    ' PageCtlCaption is changed.
                    xmlNdList = xmlNd.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNdList.Count > 0 Then
                        xmlNdList.Item(0).InnerText = ResValue
                        blnStatus = True
                    End If
                End If
            End If
            If blnStatus = True Then
                Return ResValue
            Else
                FnAsgnCaptn = strCaptn
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' evOMSessionValue holds comma-separated name|value pairs, and each becomes a Session entry.
    ''' For example, "A|1,B|2" sets Session A to "1" and Session B to "2". Empty items and empty
    ''' names are skipped. An item without "|" has no element 1, so it throws, and the error is
    ''' rethrown to the handler.
    ''' </summary>
    Private Function FnAssgnSessValFrmOM() As Object
        Try
            Dim StrVal(), AssgnVal() As String
            Dim intCount, intCounter As Integer
            If Not FnRtnColValue("evOMSessionValue") = "" Then
                StrVal = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                For intCount = 0 To StrVal.Length - 1
                    If StrVal(intCount) <> "" Then
                        ReDim AssgnVal(2)
                        AssgnVal = FnSplit(StrVal(intCount), "|")
                        If AssgnVal(0) <> "" Then Session(AssgnVal(0)) = AssgnVal(1)
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The VB Split function is used, so an empty Value gives a one-element array holding "".
    ''' </summary>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Dim ArrValue() As String
            ArrValue = Split(Value, Splitter)
            Return ArrValue
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The dynamic toolbar value moves in two directions. Without the flag, a value whose action
    ''' part differs from ToolTxt is moved into ViewState and the field is cleared. With the flag, a
    ''' saved value whose action part equals ToolTxt is moved back. For example, "A#X" is saved
    ''' while ToolTxt is "M", then restored once ToolTxt is "A" again.
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            Dim StrTag() As String
            Dim SesStrTag() As String

            If Not IsFrmErrMsg Then
                If Not HdnDynTlBrChange.Value = "" Then
                    StrTag = Split(HdnDynTlBrChange.Value, "#")
                    If Not StrTag(0) = ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    SesStrTag = Split(ViewState("DynTlBar"), "#")
                    If SesStrTag(0) = ToolTxt.Value Then
                        HdnDynTlBrChange.Value = ViewState("DynTlBar")
                        ViewState("DynTlBar") = ""
                    End If
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Non-blank XML is loaded into a DataSet through objTdll. Every column of its first table is
    ''' mapped to element form, and the whole DataSet is written out again, so values held as
    ''' attributes come back as child elements. Blank input returns "".
    ''' </summary>
    Private Function FnChangeAttrib(ByVal HdnCtlName As String) As String
        Try
            If Not Trim(HdnCtlName) = "" Then
                Dim dsTemp As DataSet
                Dim DataColumn As DataColumn
                dsTemp = New DataSet
                dsTemp = objTdll.FnXMLToDS(HdnCtlName)
                For Each DataColumn In dsTemp.Tables(0).Columns
                    DataColumn.ColumnMapping = System.Data.MappingType.Element
                Next
                HdnCtlName = dsTemp.Tables(0).DataSet.GetXml()
            Else
                HdnCtlName = ""
            End If
            Return HdnCtlName
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The value is split on StrSeperator. Parts 3, 4 and 5 fill branch, product and application
    ''' number, and part 2 is the action. For example, parts x, y, C, B1, P1, L1 fill B1, P1 and L1,
    ''' show C and run M. Missing parts are skipped, parts after 5 are ignored, and fewer than three
    ''' parts set Z without running a toolbar action.
    ''' </summary>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim intCount, intLastIdx As Integer
            Dim StrKeyWords() As String
            StrKeyWords = Split(KeyWords, StrSeperator)
            intLastIdx = StrKeyWords.Length - 1
            Dim ToolBrChng() As String
            Dim StrAction As String
            For intCount = 3 To intLastIdx
                Select Case intCount
                    Case 3
                        TXTBrID.Text = StrKeyWords(3)
                    Case 4
                        TXTPrdID.Text = StrKeyWords(4)
                    Case 5
                        TXTLANo.Text = StrKeyWords(5)
                End Select
            Next
            If StrKeyWords.Length > 2 Then
                StrAction = StrKeyWords(2)
                Select Case StrAction
                    ' ToolTxt shows C, but the toolbar runs M.
                    Case "C"
                        ToolTxt.Value = StrKeyWords(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = StrKeyWords(2)          'Z,M,V,S,A accordingly the action performed by invoking page
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' A view screen type forces V. Otherwise the action is taken from Session ParentPgAction. The
    ''' tag is set and the controls are copied into the dataset.
    ''' </summary>
    Public Function FnRetSessionVar()
        Try
            If StrScrType = "V" Then
                ToolTxt.Value = "V"
            Else
                ToolTxt.Value = Session("ParentPgAction")
            End If
            FnChangeColValues("evOprtnTag", ToolTxt.Value)
            FnAssignToDataset()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The six save and fetch functions share one flow. Controls are copied into the dataset and
    ''' evDateTime is stamped. Collection and dataset are serialized and sent to objOMan with the
    ''' override flag. Element 1 of the reply is read back into collection, dataset and message
    ''' using the stored schema, and element 0 is returned as the status. FnExecuteTask(False) then
    ''' runs.
    ''' </summary>
    Public Function FnSaveValues() As Object
        Dim StrStatus() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            ' The timestamp uses the same format as the access check: date, two spaces, then time
            ' of day.
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString())
            StrStatus = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrStatus(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = StrStatus(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnRetValues() As String
        Dim StrStatus() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString())
            ' The only inputs sent are the serialized collection and dataset and the override
            ' flag. What is fetched therefore depends on the operation tag and field values
            ' already set.
            StrStatus = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrStatus(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = StrStatus(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnGetUnauthorised() As String
        Dim StrStatus() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString())
            ' Same body as FnRetValues.
            StrStatus = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrStatus(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = StrStatus(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnGetHistoryValues() As String
        Dim StrStatus() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString())
            ' Same body as FnRetValues.
            StrStatus = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrStatus(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = StrStatus(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnGetDraftValues() As String
        Dim StrStatus() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString())
            ' Same body as FnRetValues.
            StrStatus = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrStatus(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = StrStatus(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnDeleteValues() As String
        Dim StrStatus() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString())
            ' Same flow as FnSaveValues, except the request goes to FnDeleteFrmDB.
            StrStatus = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrStatus(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = StrStatus(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' FnInitDataset builds the DETAIL dataset: six tables, each with one empty row. All columns
    ''' are String except the grid record count, which is Int32. These names become the XML sent
    ''' through objXmlMsg and the schema stored in ViewState, so renaming a table or column changes
    ''' both.
    ''' </summary>
    Public Function FnInitDataset()
        Dim dr As DataRow
        Dim dcColl As DataColumnCollection
        Try
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"

            dsFlds.Tables.Add("LON_tLnApplnReg")
            ' The row is added before the columns. A DataTable allows this, and the existing row
            ' gets each new column with no value.
            dr = dsFlds.Tables("LON_tLnApplnReg").NewRow
            dsFlds.Tables("LON_tLnApplnReg").Rows.Add(dr)
            dcColl = dsFlds.Tables("LON_tLnApplnReg").Columns
            With dcColl
                .Add("DBrID", Type.GetType("System.String"))
                .Add("BrID", Type.GetType("System.String"))
                .Add("DPrdID", Type.GetType("System.String"))
                .Add("PrdID", Type.GetType("System.String"))
                .Add("DLANo", Type.GetType("System.String"))
                .Add("LANo", Type.GetType("System.String"))
                .Add("ReceiptDate", Type.GetType("System.String"))
                .Add("PrdName", Type.GetType("System.String"))
                .Add("CusID", Type.GetType("System.String"))
                .Add("MemNo", Type.GetType("System.String"))
                .Add("Title", Type.GetType("System.String"))
                .Add("Initial", Type.GetType("System.String"))
                .Add("MemLName", Type.GetType("System.String"))
                .Add("Purpose", Type.GetType("System.String"))
                .Add("LoanNo", Type.GetType("System.String"))
                .Add("AmtApplied", Type.GetType("System.String"))
                .Add("AmtRecommended", Type.GetType("System.String"))
                .Add("SancAmt", Type.GetType("System.String"))
                .Add("LoanAmt", Type.GetType("System.String"))
                .Add("ServCharge", Type.GetType("System.String"))
                .Add("ServAmout", Type.GetType("System.String"))
                .Add("ServDate", Type.GetType("System.String"))
                .Add("RecNo", Type.GetType("System.String"))
                .Add("ApplnStatus", Type.GetType("System.String"))
                .Add("InspectionDate", Type.GetType("System.String"))
                .Add("LSONO", Type.GetType("System.String"))
                .Add("LSONODate", Type.GetType("System.String"))
                .Add("DateoffirstDisb", Type.GetType("System.String"))
                .Add("DateoffinalDisb", Type.GetType("System.String"))
                .Add("BCS_Sent_HO", Type.GetType("System.String"))
                .Add("EVC_Sent_HO", Type.GetType("System.String"))
                .Add("DSanctionBy", Type.GetType("System.String"))
                .Add("SanctionBy", Type.GetType("System.String"))
                .Add("SancDate", Type.GetType("System.String"))
            End With
            dsFlds.Tables.Add("SAM_tAddDetl")
            dr = dsFlds.Tables("SAM_tAddDetl").NewRow
            dsFlds.Tables("SAM_tAddDetl").Rows.Add(dr)
            dcColl = dsFlds.Tables("SAM_tAddDetl").Columns
            With dcColl
                .Add("ADDRESS", Type.GetType("System.String"))
            End With
            dsFlds.Tables.Add("TBLCONTROL")
            dr = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(dr)
            dcColl = dsFlds.Tables("TBLCONTROL").Columns
            With dcColl
                .Add("GRID_GrdXml", Type.GetType("System.String"))
                .Add("GRID_TotXml", Type.GetType("System.String"))
                .Add("GRID_DelRows", Type.GetType("System.String"))
                ' The grid count is typed Int32 and takes GRDGRID.GetRecCnt in FnAssignToDataset.
                .Add("GRID_GridRecCnt", Type.GetType("System.Int32"))
                .Add("Address", Type.GetType("System.String"))
                .Add("BusnsDate", Type.GetType("System.String"))
                .Add("AddRO", Type.GetType("System.String"))
                .Add("OprBrID", Type.GetType("System.String"))
                .Add("AddCO", Type.GetType("System.String"))
                .Add("NominAddr", Type.GetType("System.String"))
            End With
            dsFlds.Tables.Add("LON_tLnApplnRegDetl")
            dr = dsFlds.Tables("LON_tLnApplnRegDetl").NewRow
            dsFlds.Tables("LON_tLnApplnRegDetl").Rows.Add(dr)
            dcColl = dsFlds.Tables("LON_tLnApplnRegDetl").Columns
            With dcColl
                .Add("Type", Type.GetType("System.String"))
                .Add("JointID", Type.GetType("System.String"))
                .Add("MemberNo", Type.GetType("System.String"))
                .Add("AppFName", Type.GetType("System.String"))
                .Add("AppLName", Type.GetType("System.String"))
            End With
            dsFlds.Tables.Add("TBLCONTROLDEF")
            dr = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dr)
            dcColl = dsFlds.Tables("TBLCONTROLDEF").Columns
            With dcColl
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
                .Add("DisableAll", Type.GetType("System.String"))
            End With

            ' TBLOMTASK holds per-control rules, one row per control, which FnOMTaskGroupsProp
            ' turns into script.
            dsFlds.Tables.Add("TBLOMTASK")
            dr = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(dr)
            dcColl = dsFlds.Tables("TBLOMTASK").Columns
            With dcColl
                .Add("CTLID", Type.GetType("System.String"))
                .Add("ENABLE", Type.GetType("System.String"))
                .Add("VISIBLE", Type.GetType("System.String"))
                .Add("READONLY", Type.GetType("System.String"))
                .Add("ROWHIDE", Type.GetType("System.String"))
                .Add("CLEARCTL", Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", Type.GetType("System.String"))
            End With

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' FnAssignToDataset copies control values into row 0 of each table, adding a row first when a
    ''' table is empty. dsFlds must already hold these tables. The dropdowns must have items, since
    ''' SelectedItem.Value is read directly.
    ''' </summary>
    Public Function FnAssignToDataset()
        Dim dr As DataRow
        Try
            If dsFlds.Tables("LON_tLnApplnReg").Rows.Count <= 0 Then
                dr = dsFlds.Tables("LON_tLnApplnReg").NewRow
                dsFlds.Tables("LON_tLnApplnReg").Rows.Add(dr)
            End If
            ' Only row 0 is written, and any further rows keep their values.
            With dsFlds.Tables("LON_tLnApplnReg").Rows(0)
                .Item("DBrID") = DTXTBrID.Text
                .Item("BrID") = TXTBrID.Text
                .Item("DPrdID") = DTXTPrdID.Text
                .Item("PrdID") = TXTPrdID.Text
                .Item("DLANo") = DTXTLANo.Text
                .Item("LANo") = TXTLANo.Text
                .Item("ReceiptDate") = TTDReceiptDate.Text
                .Item("PrdName") = TXTPrdName.Text
                .Item("CusID") = TXTCusID.Text
                .Item("MemNo") = TXTMemNo.Text
                .Item("Title") = CBOTitle.SelectedItem.Value
                .Item("Initial") = TXTInitial.Text
                .Item("MemLName") = TXTMemLName.Text
                .Item("Purpose") = TXTPurpose.Text
                .Item("LoanNo") = TXTLoanNo.Text
                .Item("AmtApplied") = TTNAmtApplied.Text
                .Item("AmtRecommended") = TTNAmtRecommended.Text
                .Item("SancAmt") = TTNSancAmt.Text
                .Item("LoanAmt") = TTNLoanAmt.Text
                .Item("ServCharge") = CBOServCharge.SelectedItem.Value
                .Item("ServAmout") = TTNServAmout.Text
                .Item("ServDate") = TTDServDate.Text
                .Item("RecNo") = TTNRecNo.Text
                .Item("ApplnStatus") = CBOApplnStatus.SelectedItem.Value
                .Item("InspectionDate") = TTDInspectionDate.Text
                .Item("LSONO") = TTNLSONO.Text
                .Item("LSONODate") = TTDLSONODate.Text
                .Item("DateoffirstDisb") = TTDDateoffirstDisb.Text
                .Item("DateoffinalDisb") = TTDDateoffinalDisb.Text
                .Item("BCS_Sent_HO") = TTDBCS_Sent_HO.Text
                .Item("EVC_Sent_HO") = TTDEVC_Sent_HO.Text
                .Item("DSanctionBy") = DTXTSanctionBy.Text
                .Item("SanctionBy") = TXTSanctionBy.Text
                .Item("SancDate") = TTDSancDate.Text
            End With
            If dsFlds.Tables("SAM_tAddDetl").Rows.Count <= 0 Then
                dr = dsFlds.Tables("SAM_tAddDetl").NewRow
                dsFlds.Tables("SAM_tAddDetl").Rows.Add(dr)
            End If
            With dsFlds.Tables("SAM_tAddDetl").Rows(0)
                .Item("ADDRESS") = HDNAddress.Value
            End With
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dr = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(dr)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                ' The grid's XML, totals, deleted rows and record count are carried in TBLCONTROL
                ' alongside the form fields.
                .Item("GRID_GrdXml") = GRDGRID.GetGridXml
                .Item("GRID_TotXml") = GRDGRID.GetTotXml
                .Item("GRID_DelRows") = GRDGRID.GetDelRows
                .Item("GRID_GridRecCnt") = GRDGRID.GetRecCnt
                ' The same address XML goes here and into SAM_tAddDetl.ADDRESS.
                .Item("Address") = HDNAddress.Value
                .Item("BusnsDate") = HDNBusnsDate.Value
                .Item("AddRO") = HDNAddRO.Value
                .Item("OprBrID") = HDNOprBrID.Value
                .Item("AddCO") = HDNAddCO.Value
                .Item("NominAddr") = HDNNominAddr.Value
            End With
            If dsFlds.Tables("LON_tLnApplnRegDetl").Rows.Count <= 0 Then
                dr = dsFlds.Tables("LON_tLnApplnRegDetl").NewRow
                dsFlds.Tables("LON_tLnApplnRegDetl").Rows.Add(dr)
            End If
            With dsFlds.Tables("LON_tLnApplnRegDetl").Rows(0)
                .Item("Type") = CBOType.SelectedItem.Value
                .Item("JointID") = TXTJointID.Text
                .Item("MemberNo") = TXTMemberNo.Text
                .Item("AppFName") = TXTAppFName.Text
                .Item("AppLName") = TXTAppLName.Text
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                dr = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dr)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value
                .Item("URL") = HDN_URL.Value
                ' The dynamic toolbar value is saved with the dataset, so it is sent along with
                ' each objOMan call.
                .Item("DynTlBrChange") = HdnDynTlBrChange.Value
                .Item("DisableAll") = HDNDisableAll.Value
            End With
            ' TBLOMTASK is given a row before the dataset is handed to ProcClearOMTaskDS.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                dr = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(dr)
            End If
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' This handler follows the btnHidden pattern. A result other than "-1" shows the message,
    ''' applies the control rules and leaves through Exit Try, after which the Sub ends. On success
    ''' it refills the controls, copies OM session values, sends any special script and returns
    ''' focus to TXTCusID.
    ''' </summary>
    Private Sub TXTCusID_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXTCusID.TextChanged
        Dim strChangeEvent As Object, StrAlertStatement As String
        Try
            TXTCusID.Attributes.Add("OnTextChanged", "fnOnProcessStart();")
            strChangeEvent = FnUIEventRtnFuncs("TXTCusID", "TextChanged")
            If Not strChangeEvent = "-1" Then
                ' After the message closes, btnHdnErrMsg_ServerClick splits this value and moves
                ' focus back to TXTCusID.
                ViewState("IsFromEvent") = "True#TXTCusID"
                FnShowMsgPage((ToolTxt.Value).Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Try
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            If FnRtnColValue("evOMSplValue") <> "" Then
                StrAlertStatement = FnRtnColValue("evOMSplValue")
                ' Using the control name as the key allows one special script per control in each
                ' request.
                RegisterStartupScript("TXTCusID", StrAlertStatement)
            End If
            SetFocus("TXTCusID")
        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as TXTCusID_TextChanged, for the joint applicant id.
    ''' </summary>
    Private Sub TXTJointID_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXTJointID.TextChanged
        Dim strChangeEvent As Object, StrAlertStatement As String
        Try
            TXTJointID.Attributes.Add("OnTextChanged", "fnOnProcessStart();")
            strChangeEvent = FnUIEventRtnFuncs("TXTJointID", "TextChanged")
            If Not strChangeEvent = "-1" Then
                ViewState("IsFromEvent") = "True#TXTJointID"
                FnShowMsgPage((ToolTxt.Value).Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Try
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            If FnRtnColValue("evOMSplValue") <> "" Then
                StrAlertStatement = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("TXTJointID", StrAlertStatement)
            End If
            SetFocus("TXTJointID")
        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' The form's joint-applicant fields become a new grid row. A blank id adds nothing. The
    ''' existing grid XML is read into a DataSet named GRID. With no table, JointApplicant is
    ''' created with the five columns. The row is added, the XML and count are written back, and the
    ''' inputs are cleared. For example, two existing rows become three, and GetRecCnt becomes 3.
    ''' </summary>
    Private Sub btnAddToGRDGRID_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddToGRDGRID.ServerClick
        Dim dsGrid As New DataSet("GRID")
        Dim dtGrid As DataTable
        Try
            If Trim(TXTJointID.Text) = "" Then Exit Sub
            If GRDGRID.GetGridXml <> "" Then dsGrid.ReadXml(New IO.StringReader(GRDGRID.GetGridXml))
            If dsGrid.Tables.Count = 0 Then
                dtGrid = dsGrid.Tables.Add("JointApplicant")
                For Each strCol As String In New String() {"Type", "JointID", "MemberNo", "AppFName", "AppLName"}
                    dtGrid.Columns.Add(strCol)
                Next
            End If
            ' Tables(0) is whichever table the XML defined first, or JointApplicant when it was
            ' just created.
            dtGrid = dsGrid.Tables(0)
            ' The values are positional and must follow the column order Type, JointID, MemberNo,
            ' AppFName, AppLName.
            dtGrid.Rows.Add(CBOType.SelectedValue, TXTJointID.Text, TXTMemberNo.Text, TXTAppFName.Text, TXTAppLName.Text)
            GRDGRID.GetGridXml = dsGrid.GetXml()
            ' The count is taken after the add, so it includes the new row.
            GRDGRID.GetRecCnt = dtGrid.Rows.Count
            CBOType.ClearSelection()
            TXTJointID.Text = "" : TXTMemberNo.Text = "" : TXTAppFName.Text = "" : TXTAppLName.Text = ""
            SetFocus("TXTJointID")
        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
End Class
