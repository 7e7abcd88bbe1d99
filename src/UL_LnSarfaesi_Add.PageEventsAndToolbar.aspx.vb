' Runs the server side of a loan-account entry screen. Page_Load checks the login and the menu
' rights, then restores or builds two pieces of per-screen state: the entity collection ColnEntVar
' and the field dataset dsFlds. It fills captions and combos, replays any action handed over
' through session keys, and ends by writing both back to session under keys prefixed with the
' screen id. Toolbar letters posted in ToolTxt go to FnToolbarActions, which writes an audit
' entry, sets evOprtnTag and either runs the matching Proc…Action or, when the screen is in view
' mode, stores state, records the letter under the CALLED key and redirects to the add page.
' Control events go through FnUIEventRtnFuncs, where any result other than "-1" means a message
' page is shown instead of refreshing the fields. Client behaviour is driven by startup scripts
' registered under fixed keys, and only the first script registered under a key in a request is
' emitted.
Imports System.Xml
Imports WELNONOFRW
Imports WELNONOFRW.FRW
Imports WELNONO.OM_Loans

' The page-cycle handlers, toolbar actions and session helpers of the loan-account template, as
' UL_LnSuitfiles_Add holds them (its PageEvents, ControlEventsAndNavigation, NavigationAndCaptions, Toolbar and
' SessionsAndToolbarActions files), with this page's controls.
Partial Public Class UL_LnSarfaesi_Add
    Inherits System.Web.UI.Page

    ' Set when Page_Load stops early, so toolbar actions and tasks do not run for this request.
    Private blnStopPageActions As Boolean = False

    ''' <summary>
    ''' Order matters here: login check, rights check, entity and dataset restore, then either the
    ''' first-request build (captions, combos, replays of handed-over actions) or the postback
    ''' restore. Every path that reaches the end writes ColnEntVar and dsFlds back to session. Early
    ''' exits set blnStopPageActions where later handlers must not act, and they skip that
    ''' write-back.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' The client timer matches the server session lifetime in milliseconds. For example,
            ' Session.Timeout of 20 gives 20 * 60 * 1000 = 1,200,000 ms before FnSessionEnded runs
            ' in the browser.
            Dim StrsessionExp As String = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & Session.Timeout * 60 * 1000 & ")</script>"
            Page.RegisterStartupScript("SessionExp", StrsessionExp)

            ' In Visual Basic a missing session value compares equal to "", so both an empty and
            ' an absent user id count as not logged in. The login page is opened by client script,
            ' and the flag stops PreRender and the hidden-button handlers from running tasks for
            ' this request.
            If Session("evUsrId") = "" Then
                Dim StrScript As String = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                Page.RegisterStartupScript("Login", StrScript)
                blnStopPageActions = True
                Exit Sub
            End If

            ' Only the first request asks whether this is a child page and sets up screen
            ' sessions. Postbacks take IsChildPage back from ViewState instead of repeating the
            ' check.
            If IsPostBack = False Then
                Call FnVerifyChildPage()
                Call FnInitScrSessions()
            Else
                IsChildPage = Me.ViewState("IsChildPage")
            End If
            Dim StrMenu As String()
            ' UNQID is reset to the ASP.NET session id on every request. It is the first argument
            ' of the rights check and of every audit call on this page.
            Session("UNQID") = Session.SessionID
            Dim dtNow As DateTime = Now
            ' The rights check gets the menu id from the hidden query-string value and a timestamp
            ' made of the date in Global_asax.DateFormat, two spaces, and the time of day. Element
            ' 0 of the returned array is "-1" when access is allowed; otherwise element 1 carries
            ' the message text shown to the user.
            StrMenu = objSecurity.FuncisMnuValid(CStr(Session("UNQID")), CStr(Session("evUsrId")), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, CStr(Session("evBrId")), CStr(Session("evJobRole")), StrErrMsg)
            ' On refusal the first request shows the message page and marks IsFromPostBack "True".
            ' The next request that still fails, or the message button handled in
            ' btnHdnErrMsg_ServerClick, sees that mark and sends the user up a menu level instead.
            ' Both paths stop page actions and skip the session write-back.
            If StrMenu(0) <> "-1" Then
                blnStopPageActions = True
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                Else
                    Me.ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = StrMenu(1)
                    FnShowMsgPage("PB", False)
                    Exit Sub
                End If
            End If

            ' The screen type is handed over once through evScrType. It is copied into ViewState
            ' and the hidden field, then cleared in session so the next screen opened in this
            ' session does not inherit it.
            If Session("evScrType") <> Nothing And Not Trim(Session("evScrType")) = "" Then
                Me.ViewState("ScrType") = Trim(CStr(Session("evScrType")))
                Session("evScrType") = ""
                Me.HdnScrType.Value = Trim(CStr(Me.ViewState("ScrType")))
            End If
            ' The entity collection must be in place before anything reads entity values through
            ' FnRtnColValue, such as the view-mode checks below. When session holds none for this
            ' screen id, procInitEntVar builds a fresh one with evOprtnTag "Z".
            GetEntColFrmStorage()

            Call ProcRefreshSessions()

            ' A task group kept in ViewState from an earlier request is re-registered as a startup
            ' script, so its client actions run again after this postback.
            If Me.ViewState("OMTaskGroup") <> Nothing Then
                Call ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)
            End If

            ' First request for this URL, including requests reached by the redirects in
            ' FnToolbarActions and ProcMainPgOpenAction.
            If IsPostBack = False Then

                ' Both navigation buttons start hidden. Further down, outside view mode, a child
                ' page shows BtnParent and a top-level page shows BtnClose; in view mode neither
                ' is shown.
                Me.BtnParent.Visible = False
                Me.BtnClose.Visible = False

                ' A first letter "V" in evOprtnTag means the page was opened to view a record
                ' already fetched by another page. So the dataset is taken from session as it is,
                ' instead of building an empty one and resetting the entity values.
                If Left(Me.FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If

                Call ProcAsgnEntValues()

                ''Caption Change
                StrXmlCaption = FnXMLforCaption()
                ' The caption XML is parsed so ProcAsgnValToCaptn can change captions in place.
                ' The edited InnerXml is then kept both on objOMan and in ViewState, and postbacks
                ' restore it from ViewState without rebuilding it.
                Dim XmlDocCaption As New XmlDocument
                XmlDocCaption.LoadXml(StrXmlCaption)
                Call ProcAsgnValToCaptn(XmlDocCaption)

                'Setting Caption XML from Ent to Sys Xmlprovider
                StrXmlCaption = XmlDocCaption.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption
                Me.ViewState("StrXmlCaption") = StrXmlCaption
                'Sys Xmlprovider
                StrDetXmlSchema = dsFlds.GetXmlSchema()
                objOMan.ScrXmlSchema = StrDetXmlSchema
                Me.ViewState("StrDetXmlSchema") = StrDetXmlSchema
                'Audit Log Entry
                objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "PageLoad")
                'Audit Log Entry over
                FnFillcombo(CBOFMULFINANCE, "FRZ")
                FnFillcombo(CBOFRAUD, "FRZ")
                FnFillcombo(cbopossesion, "SUITTYPE")

                ' In view mode the page shows the fetched record read-only through
                ' ProcViewPgOpenAction before any replay below.
                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    Call ProcViewPgOpenAction()
                End If
                ' BtnTriggered is set in session by BtnParent_ServerClick, by the message button
                ' handler and by the "Z" branch of FnToolbarActions. It is removed before it is
                ' acted on, so each setting triggers one replay only.
                If Not Session("BtnTriggered") Is Nothing Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf (Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp") Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        ' A returning parent screen finds the toolbar letter that
                        ' btnChildMnu_ServerClick saved under its own screen id plus
                        ' "PrntTlBarAXN". If none was saved there is nothing to replay, and
                        ' Page_Load ends before the view-mode replay and the session write-back.
                        Dim StrBtnTriggered As String = Session(FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN")

                        If StrBtnTriggered = "" Then
                            Exit Sub
                        End If
                        ' The saved letter becomes evOprtnTag. Entity values and the dataset are
                        ' then reloaded from this screen's session keys, and a reference to that
                        ' dataset is also parked under the shared "Dsflds" key before the task and
                        ' the replay run.
                        Call FnChangeColValues("evOprtnTag", StrBtnTriggered, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        Session("Dsflds") = Session(FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "Dsflds")
                        Call FnExecuteTask(False)
                        FnRetriveFromDs()

                        Me.ToolTxt.Value = (Session(FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN"))
                        'This is special case (No Rec Location, Means When Parent Screen Is Called via Get or Postkey. And then it triggers a child screen, and 
                        'When come back to parent screen the Current Values in Session are those of last record in ds not of the Current observed record in Screen
                        FnToolbarActions(ToolTxt.Value, True)
                        ' The replay can load a different record into dsFlds, such as the last row
                        ' of a fetched set. Putting back the dataset parked before the replay
                        ' keeps the record the user was looking at, and the shared key is removed
                        ' so no other screen picks it up.
                        dsFlds = CType(Session("Dsflds"), DataSet)
                        Session.Remove("Dsflds")
                        FnRetriveFromDs()
                    End If
                End If
                ' An action pressed in V mode comes back here as its letter in CALLED (Get It's
                ' hand-over puts the keys there): it runs on the viewed record.
                Dim StrCalled As String = Session(FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "CALLED")
                ' A one-letter CALLED value is the action FnToolbarActions recorded before
                ' redirecting away from view mode. For example, pressing "M" while viewing stores
                ' "M" and sets evOprtnTag to "M". This request then runs FnToolbarActions("M",
                ' True): the edit path runs, with no second audit entry. PreRender removes the key
                ' on this same first request, so a refresh does not repeat it.
                If Len(StrCalled) = 1 Then
                    GetDsfldsFrmSession()
                    FnRetriveFromDs()
                    Me.ToolTxt.Value = StrCalled
                    FnToolbarActions(ToolTxt.Value, True)
                End If

                ' Outside view mode the page prepares for entry. A child page shows BtnParent and,
                ' unless an action was just replayed, starts a fresh dataset filled from values
                ' the parent left in session. A top-level page shows BtnClose and clears the form
                ' when the toolbar is empty or "Z".
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    If IsChildPage Then
                        Me.BtnParent.Visible = True
                        If Len(StrCalled) <> 1 Then
                            FnInitDataset()
                            FnRetSessionVar()
                        End If
                    Else
                        Me.BtnClose.Visible = True
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()
                        End If
                    End If
                    ' FnPageInitFuncs returns "-1" to go on. Any other value shows its message for
                    ' the current mode letter and sets IsFromPostBack, so the message button later
                    ' sends the user up a menu level.
                    Dim StrOut As Object = FnPageInitFuncs()
                    If StrOut <> "-1" Then
                        Me.ViewState("IsFromPostBack") = "True"
                        Call FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If
                    FnRetriveFromDs()
                    ' The toolbar state string gets the current letter and "#" in front. For
                    ' example, letter "Z" and an empty previous value give "Z#".
                    Me.HdnDynTlBrChange.Value = Me.ToolTxt.Value & "#" & Me.HdnDynTlBrChange.Value
                    ' The task group at the end of the first load is remembered as the default
                    ' one.
                    Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")
                End If
            Else
                ' On postbacks the caption and schema strings saved at first load go back onto
                ' objOMan, and entity values and the dataset are reloaded from this screen's
                ' session keys. Neither is rebuilt.
                StrDetXmlSchema = CStr(Me.ViewState("StrDetXmlSchema"))
                StrXmlCaption = CStr(Me.ViewState("StrXmlCaption"))
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If

            'Asgn/Store Updated Ent Coll Values into Stroage
            Call AsgnEntColintoStorage()
            ' Writing both back on every completed request lets the next postback, a child screen
            ' and a return from it all read the same state under this screen id.
            Call AsgnDsfldsintoSession()
        Catch ex As Exception
            ' The same handling is used by every handler here: publish the exception, put a
            ' readable message in session under TTErrMsg, and move to the shared error page, which
            ' reads that message.
            Call TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub Page_LoadComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LoadComplete
    End Sub

    ''' <summary>
    ''' PreRender runs after the control and hidden-button handlers. So task scripts registered here
    ''' reflect whatever those handlers changed in this request.
    ''' </summary>
    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Try


            Dim StrScript As String, StrIDPrefix As String
            StrIDPrefix = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            ' The hand-over keys PrntTlBarAXN and CALLED have been consumed by Page_Load on a
            ' first request. Removing them here keeps a browser refresh or a later visit from
            ' replaying the same action.
            If IsPostBack = False Then
                If Session(StrIDPrefix & "PrntTlBarAXN") Is Nothing = False Then
                    Session.Remove(StrIDPrefix & "PrntTlBarAXN")
                End If
                If Session(StrIDPrefix & "CALLED") Is Nothing = False Then
                    Session.Remove(StrIDPrefix & "CALLED")
                End If
            End If
            ' FnExecuteTask runs only when no script under the ExecuteTask key is registered yet
            ' in this request. It is skipped entirely after a stop in Page_Load.
            If Not blnStopPageActions AndAlso IsStartupScriptRegistered("ExecuteTask") = False Then
                Call FnExecuteTask(True)
            End If

            ' This covers a handler in this request that set OMTaskGroup after Page_Load had found
            ' none to register.
            If Not blnStopPageActions AndAlso Me.ViewState("OMTaskGroup") <> Nothing Then
                Call ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)
            End If
            ' fnOnProcessEnd is emitted on every render. It closes the busy state started by the
            ' fnOnProcessStart attributes added in the event handlers.
            StrScript = "<script language=JavaScript>"
            StrScript &= "fnOnProcessEnd();<" & "/script>"
            Page.RegisterStartupScript("OnProcessEnd", StrScript)
        Catch ex As Exception
            Call TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' The client posts this hidden button with an action letter in ToolTxt. The trimmed letter
    ''' goes to FnToolbarActions as a normal user action, so it is audited.
    ''' </summary>
    Private Sub btnToolHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        'ToolBar Action Processing
        Try
            If blnStopPageActions Then Exit Sub
            FnToolbarActions(ToolTxt.Value.Trim, False)
        Catch ex As Exception
            Call TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' The client posts this hidden button for a generic OM event. The stop check sits before the
    ''' Try, so a stopped request leaves without touching the error page.
    ''' </summary>
    Private Sub btnHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        If blnStopPageActions Then Exit Sub
        'OM Events Processing
        Dim StrOut As Object
        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            StrOut = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            ' A result other than "-1" is a message. IsFromEvent records "True" plus the control
            ' name, so after the message the handler for btnHdnErrMsg can put focus back on this
            ' control, and the task group is taken from the current dataset.
            If StrOut <> "-1" Then
                Me.ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            Call FnAssgnSessValFrmOM()
            ' evOMSplValue carries script text returned by the OM layer, and it is emitted as a
            ' startup script only when not empty.
            If Not (FnRtnColValue("evOMSplValue") = "") Then
                Dim strOMSplValue As String = FnRtnColValue("evOMSplValue")
                Page.RegisterStartupScript("btnHidden", strOMSplValue)
            End If

        Catch ex As Exception
            Call TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' An error flag of "1" from the message page resets both toolbar letters to "Z" and rebuilds
    ''' the toolbar. Any other value passes the current letter to FnGHUToolBarAction.
    ''' </summary>
    Private Sub btnGHUHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            If blnStopPageActions Then Exit Sub
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim, False)
            End If
        Catch ex As Exception
            Call TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' ProcBtnUp registers the client navigation to the parent menu. BtnTriggered tells the parent
    ''' page's next first load to replay its saved toolbar action.
    ''' </summary>
    Private Sub BtnParent_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            Call ProcBtnUp()
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            Call TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Close navigates to the top menu entry through a client script registered by ProcBtnClose.
    ''' </summary>
    Private Sub BtnClose_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            Call ProcBtnClose()
        Catch ex As Exception
            Call TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGetIt_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnGetIt.ServerClick
        Try
            Call FnGetIt()
        Catch ex As Exception
            Call TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Handles the button clicked on the message page, whose choice arrives in HdnErrMsgvalue.
    ''' There are three paths: override a business-rule exception, leave after a rights or init
    ''' failure, or restore the toolbar after an event or toolbar message.
    ''' </summary>
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As Object, _
                                ByVal e As System.EventArgs) _
                                Handles btnHdnErrMsg.ServerClick
        Try
            Dim booRecAdded As Boolean = False
            '*******Message Button Processing
            Dim StrBtnName As String = HdnErrMsgvalue.Value
            ' "Y" on a message of type BRExceptions allows the override. The mode from before the
            ' message (PreTBAction) is restored and the action in ToolTxt is run again with
            ' blnFrmShowMsg True, so it gets no second audit entry, and then the choice is
            ' cleared.
            If StrBtnName = "Y" And FnIsMsgTypeExist(UCase(Me.ViewState("StrRtnErrMsg")), UCase("BRExceptions")) Then
                blnAllowOverride = True
                Call FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""
            ElseIf Me.ViewState("IsFromPostBack") = "True" Then
                Call ProcBtnUp()
                If IsChildPage Then
                    Session("BtnTriggered") = "BtnUp"
                End If
                Me.ViewState("IsFromPostBack") = "False"
                Dim strScreenId As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
                Session(strScreenId & "EntColl") = Nothing
                Session(strScreenId & "Dsflds") = Nothing
            Else
                'Btn U Not From Post Back and Else Part of CheckFroPrompt: When Record is modified then GHU is triggered and then U is clicked on Msg Page
                If Not IsNothing(Me.ViewState("IsFromEvent")) Then
                    '********When Msg is appearing due to UIOMEvents then reset the ToolTxt as before (necessary as GHU sets the Tool bar to Z)
                    Dim ArrValue As String() = Me.ViewState("IsFromEvent").Split("#")
                    ' The event marker is split on "#". For example, "True#TXTCusID" gives two
                    ' parts: the marker becomes "True" and focus goes back to TXTCusID. A single
                    ' part such as "False" is kept as it is.
                    Select Case ArrValue.Length
                        Case 0
                            Me.ViewState("IsFromEvent") = "False"
                        Case 1
                            Me.ViewState("IsFromEvent") = ArrValue(0)
                        Case 2
                            Me.ViewState("IsFromEvent") = ArrValue(0)
                            SetFocus(ArrValue(1))
                    End Select
                End If
                'When Msg is appearing due to Fn CheckFroPrompt, then proceed the ToolTxt
                If Me.ViewState("IsFromEvent") <> "True" Then
                    ' For a Confirm that returned a Process message, "N" means the added record
                    ' must be dropped, which is done by cancelling below. Otherwise, when the
                    ' screen has child pages, the mode falls back to Modify.
                    If ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(UCase(Me.ViewState("StrRtnErrMsg")), UCase("Process")) Then
                            If StrBtnName = "N" Then
                                booRecAdded = True 'Ds is extra have to be deleted that's all is done in Rej
                            ElseIf blnHasChildPage Then
                                Me.ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                Me.ViewState("PreTBAction") = "M"
                            End If
                        End If
                    End If
                    '****CAncela ction Btn pressed and want to undo record added/edited then At Cancel Btn Click current record id has to be retrieved as new values got in ds reterieved against current 
                    ' id are not shown, instead want to show the old ones.
                    FnRetriveFromDs()
                    ' A dropped record ends in Cancel, which clears the form and the dataset. A
                    ' query undone on a view-type screen goes back to "Z" through a full toolbar
                    ' run.
                    If booRecAdded Then
                        Me.ViewState("PreTBAction") = "Z"
                        ProcCancelAction()
                    ElseIf (StrScrType = "V" And Me.ViewState("PreTBAction") = "V") Then
                        'Undo the Query
                        Me.ViewState("PreTBAction") = "Z"
                        Call FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                        FnToolbarActions(Me.ViewState("PreTBAction"), True)
                    End If
                    ' Whatever path was taken, evOprtnTag and ToolTxt are set to PreTBAction and
                    ' the toolbar is rebuilt. For example, pressing "C" while in "M" stores "M" as
                    ' PreTBAction in FnToolbarActions, so answering the message returns the page
                    ' to Modify.
                    Call FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                    ToolTxt.Value = Me.ViewState("PreTBAction")
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()
                Else
                    ' A message from a control event needs no toolbar restore. The marker is reset
                    ' so the next message counts as a toolbar message.
                    Me.ViewState("IsFromEvent") = "False"
                End If
            End If
        Catch ex As Exception
            Call TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
   ' declaration of inner and outer control
#Region " InitialiseEntVariable"
    ''' <summary>
    ''' ReDim without Preserve replaces any earlier array with 24 empty slots, indexes 0 to 23. Each
    ''' slot holds a Collection with the value under the key INNERTEXT and the entity name under the
    ''' key NAME. Most values come from session; the menu id, screen id and access rights come from
    ''' positions 1, 2 and 4 of the pipe-separated HdnPageQryStrVal.
    ''' </summary>
    Private Sub procInitEntVar()
        Try
            ReDim ColnEntVar(23)
            ColnEntVar(0) = New Collection
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT", , )
            ColnEntVar(0).Add("evUsrId", "NAME", , )
            ColnEntVar(1) = New Collection
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT", , )
            ColnEntVar(1).Add("evJobRole", "NAME", , )
            ColnEntVar(2) = New Collection
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT", , )
            ColnEntVar(2).Add("evLogDt", "NAME", , )
            ColnEntVar(3) = New Collection
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT", , )
            ColnEntVar(3).Add("evLogTime", "NAME", , )
            ColnEntVar(4) = New Collection
            ColnEntVar(4).Add(fnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT", , )
            ColnEntVar(4).Add("evMnuId", "NAME", , )
            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(fnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT", , )
            ColnEntVar(5).Add("evScrId", "NAME", , )
            ColnEntVar(6) = New Collection
            ' A fresh collection starts in mode "Z". That is why the view-mode checks in Page_Load
            ' and FnToolbarActions never fire on newly built values.
            ColnEntVar(6).Add("Z", "INNERTEXT", , )
            ColnEntVar(6).Add("evOprtnTag", "NAME", , )
            ColnEntVar(7) = New Collection
            ColnEntVar(7).Add("", "INNERTEXT", , )
            ColnEntVar(7).Add("evRecStatus", "NAME", , )
            ColnEntVar(8) = New Collection
            ColnEntVar(8).Add("", "INNERTEXT", , )
            ColnEntVar(8).Add("evTaskName", "NAME", , )
            ColnEntVar(9) = New Collection
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT", , )
            ColnEntVar(9).Add("evBrId", "NAME", , )
            ColnEntVar(10) = New Collection
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT", , )
            ColnEntVar(10).Add("evBrName", "NAME", , )
            ColnEntVar(11) = New Collection
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT", , )
            ColnEntVar(11).Add("evBusnsDt", "NAME", , )
            ColnEntVar(12) = New Collection
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT", , )
            ColnEntVar(12).Add("evBrCyId", "NAME", , )
            ColnEntVar(13) = New Collection
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT", , )
            ColnEntVar(13).Add("evBrDefLangId", "NAME", , )
            ColnEntVar(14) = New Collection
            ColnEntVar(14).Add(fnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT", , )
            ColnEntVar(14).Add("evAccessRights", "NAME", , )
            ColnEntVar(15) = New Collection
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT", , )
            ColnEntVar(15).Add("evDateTime", "NAME", , )
            ColnEntVar(16) = New Collection
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT", , )
            ColnEntVar(16).Add("evUsrBrwLang", "NAME", , )
            ColnEntVar(17) = New Collection
            ' The unique id entity value is the ASP.NET session id, the same value Page_Load
            ' stores as UNQID.
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT", , )
            ColnEntVar(17).Add("evGenUniqueID", "NAME", , )
            ColnEntVar(18) = New Collection
            ColnEntVar(18).Add("", "INNERTEXT", , )
            ColnEntVar(18).Add("evOMSplValue", "NAME", , )
            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add("", "INNERTEXT", , )
            ColnEntVar(19).Add("evOMSessionValue", "NAME", , )
            ColnEntVar(20) = New Collection
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT", , )
            ColnEntVar(20).Add("evCmpName", "NAME", , )
            ColnEntVar(21) = New Collection
            ColnEntVar(21).Add("", "INNERTEXT", , )
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME", , ) 'The NAME field of ColnEntVar Collection remains the same as that of Node of EntVar prpprty of QryObject for Add Operation Procedures
            ColnEntVar(22) = New Collection
            ColnEntVar(22).Add("", "INNERTEXT", , )
            ColnEntVar(22).Add("evModifiedBy", "NAME", , ) 'The NAME field of ColnEntVar Collection remains the same as that of Node of EntVar prpprty of QryObject for Add Operation Procedures
            ColnEntVar(23) = New Collection
            ColnEntVar(23).Add("", "INNERTEXT", , )
            ColnEntVar(23).Add("evModifiedDate", "NAME", , ) 'The NAME field of ColnEntVar Collection remains the same as that of Node of EntVar prpprty of QryObject for Add Operation Procedures
        Catch
            Throw
        End Try
    End Sub
#End Region
#Region "PageLoad"
    ''' <summary>
    ''' Page-level fields are released once the response is done. Nothing here persists; state that
    ''' outlives the request is already in session or ViewState.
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
            objOMan = Nothing
            IsChildPage = Nothing
            blnHasChildPage = Nothing
            StrOpenPageName = Nothing
            StrAddPageName = Nothing
        Catch Ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(Ex) 'Publish the exception on to the application log
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")    'Pass the session variable to the exception page
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Finds the menu entry one level up and opens it by client script. The lookup key passed first
    ''' is the screen id, the user id and the time of day joined together. When no table comes back,
    ''' no script is registered and the page stays where it is.
    ''' </summary>
    Private Sub ProcBtnUp()
        Dim dsMenu As DataSet
        Dim strurl, _
            strMnuType, _
            strMsg, strTmp As String
        Try
            dsMenu = New DataSet
            dsMenu = ObjOmMgr.FnGetUpMenuDetl(fnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, _
                                              fnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                              Session("evUsrId"), _
                                              Session("evJobRole"))
            If dsMenu.Tables.Count > 0 Then
                With dsMenu.Tables(0).Rows(0)
                    ' The hidden query-string value is rebuilt from the returned row in the order
                    ' menu id, screen id, menu path, access rights. That lets fnRetPageHdnVal read
                    ' the target's values, and the original is put back afterwards.
                    strTmp = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = fnChkDBNull(.Item("MId"), "String").Trim() + "|"
                    HdnPageQryStrVal.Value += fnChkDBNull(.Item("ScrId"), "String").Trim() + "|"
                    HdnPageQryStrVal.Value += fnChkDBNull(.Item("MenuPath"), "String").Trim() + "|"
                    HdnPageQryStrVal.Value += fnChkDBNull(.Item("AccessRights"), "String").Trim()
                    strurl = fnChkDBNull(.Item("link"), "String").Trim()
                    strMnuType = fnChkDBNull(.Item("MnuType"), "String").Trim()
                    ' A menu entry of type "M" is opened by its link alone. Any other type gets
                    ' the four values as a query string; for example, link "Pg.aspx" and
                    ' "M1|S1|Path|R" give "Pg.aspx?ACR=R&MID=M1&SCR=S1&MPT=Path".
                    If strMnuType = "M" Then
                        strurl = strurl
                    Else
                        strurl = strurl + "?ACR=" + fnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + fnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + fnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + fnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                    End If
                    HdnPageQryStrVal.Value = strTmp 'retains the qry string value
                End With
                strMsg = "<SCRIPT language='javascript'>FnLinkUp('" + strurl + "')</SCRIPT>"
                RegisterStartupScript("UpMenu", strMsg)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

#Region "eventhandlers"
    ''' <summary>
    ''' Opens a child screen from this one. The current toolbar letter and the parent ids are saved
    ''' first, and key fields, dataset and entity values are written to session. This happens before
    ''' the window opens, so the child can read them and this screen can replay its action when the
    ''' user comes back.
    ''' </summary>
    Private Sub btnChildMnu_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChildMnu.ServerClick
        Dim strScript As String
        Dim i As Integer
        Dim strParams As String
        Dim arrParams As String()
        Try
            Session(fnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "PrntTlBarAXN") = Me.ToolTxt.Value.Trim
            Session("PrntIDs") = fnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "|" + fnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            ProcAsgnKeyFldValToSes()
            FnAssignToDataset()
            FnAsgnSessionVar() 'To store key values in session
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            ' The pipe-separated HDNCommon value becomes the arguments of FnOpenWindow, each
            ' JavaScript-encoded and quoted. For example, "a|b" gives FnOpenWindow('a','b'). The
            ' field is then emptied so a later postback does not reopen the window.
            arrParams = FnSplit(Me.HDNCommon.Value, "|")
            strParams = "FnOpenWindow("
            For i = 0 To arrParams.Length - 1
                If i = arrParams.Length - 1 Then
                    strParams = strParams + "'" + HttpUtility.JavaScriptStringEncode(arrParams(i)) + "')"
                Else
                    strParams = strParams + "'" + HttpUtility.JavaScriptStringEncode(arrParams(i)) + "',"
                End If
            Next
            Me.HDNCommon.Value = ""
            strScript = "<SCRIPT language='javascript'>" + strParams + "</SCRIPT>"
            RegisterStartupScript("OpenChildPage", strScript)
        Catch Ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(Ex) 'Publish the exception on to the application log
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")    'Pass the session variable to the exception page
        End Try
    End Sub
	
    ''' <summary>
    ''' This and the handlers below follow one pattern. Call the OM rules for the control and event;
    ''' on a message, record the control for refocus and pick the task group. Otherwise refill the
    ''' controls from the dataset, copy OM-returned values into session, emit any script the OM
    ''' layer returned, and focus the control.
    ''' </summary>
    Private Sub TXTCusID_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXTCusID.TextChanged
        Dim objResult As Object
        Dim strMsg As String
        Try
            TXTCusID.Attributes.Add("OnTextChanged", "fnOnProcessStart();")
            ' The OM result is compared as a string, so only the exact value "-1" counts as
            ' success.
            objResult = FnUIEventRtnFuncs("TXTCusID", "TextChanged")
            If objResult <> "-1" Then
                Me.ViewState.Add("IsFromEvent", "True#TXTCusID")
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM() 'The function to set values returned by OM layer (accessed using FnRtnColValue) to the current page's session variables using the object of dataset returned by OM layer
            If FnRtnColValue("evOMSplValue") <> "" Then
                strMsg = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("TXTCusID", strMsg)
            End If
            SetFocus("TXTCusID")
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex) 'Publish the exception on to the application log
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")    'Pass the session variable to the exception page
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as for the customer id. After the refill, the address hidden value is also passed
    ''' through FnChangeAttribute before session values are copied.
    ''' </summary>
    Private Sub BTNADDRESS_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNADDRESS.ServerClick
        Dim objResult As Object
        Dim strMsg As String
        Try
            BTNADDRESS.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            objResult = FnUIEventRtnFuncs("BTNADDRESS", "ServerClick")
            If objResult <> "-1" Then
                Me.ViewState.Add("IsFromEvent", "True#BTNADDRESS")
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            Me.HDNAddressHdn.Value = Me.FnChangeAttribute(Me.HDNAddressHdn.Value)
            FnAssgnSessValFrmOM() 'The function to set values returned by OM layer (accessed using FnRtnColValue) to the current page's session variables using the object of dataset returned by OM layer
            If FnRtnColValue("evOMSplValue") <> "" Then
                strMsg = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("BTNADDRESS", strMsg)
            End If
            SetFocus("BTNADDRESS")
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex) 'Publish the exception on to the application log
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")    'Pass the session variable to the exception page
        End Try
    End Sub
    ''' <summary>
    ''' Same flow for the checkbox. It is also the only control ProcEditAction enables again when
    ''' HDNDisableAll is "Y".
    ''' </summary>
    Private Sub CHKAcctLevelAdd_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHKAcctLevelAdd.CheckedChanged
        Dim objResult As Object
        Dim strMsg As String
        Try
            CHKAcctLevelAdd.Attributes.Add("OnCheckedChanged", "fnOnProcessStart();")
            objResult = FnUIEventRtnFuncs("CHKAcctLevelAdd", "CheckedChanged")
            If objResult <> "-1" Then
                Me.ViewState.Add("IsFromEvent", "True#CHKAcctLevelAdd")
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM() 'The function to set values returned by OM layer (accessed using FnRtnColValue) to the current page's session variables using the object of dataset returned by OM layer
            If FnRtnColValue("evOMSplValue") <> "" Then
                strMsg = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("CHKAcctLevelAdd", strMsg)
            End If
            SetFocus("CHKAcctLevelAdd")
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex) 'Publish the exception on to the application log
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")    'Pass the session variable to the exception page
        End Try
    End Sub
    ''' <summary>
    ''' Same flow, with the interest-parameter hidden value passed through FnChangeAttribute after
    ''' the refill.
    ''' </summary>
    Private Sub BTNInterestParameter_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNInterestParameter.ServerClick
        Dim objResult As Object
        Dim strMsg As String
        Try
            BTNInterestParameter.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            objResult = FnUIEventRtnFuncs("BTNInterestParameter", "ServerClick")
            If objResult <> "-1" Then
                Me.ViewState.Add("IsFromEvent", "True#BTNInterestParameter")
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            Me.HDNIntParam.Value = Me.FnChangeAttribute(Me.HDNIntParam.Value)
            FnAssgnSessValFrmOM() 'The function to set values returned by OM layer (accessed using FnRtnColValue) to the current page's session variables using the object of dataset returned by OM layer
            If FnRtnColValue("evOMSplValue") <> "" Then
                strMsg = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("BTNInterestParameter", strMsg)
            End If
            SetFocus("BTNInterestParameter")
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex) 'Publish the exception on to the application log
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")    'Pass the session variable to the exception page
        End Try
    End Sub
	
    ''' <summary>
    ''' Same OM event flow for the repayment calculation button, with no extra field handling.
    ''' </summary>
    Private Sub BTNRepaymentCalc_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNRepaymentCalc.ServerClick
        Dim objResult As Object
        Dim strMsg As String
        Try
            BTNRepaymentCalc.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            objResult = FnUIEventRtnFuncs("BTNRepaymentCalc", "ServerClick")
            If objResult <> "-1" Then
                Me.ViewState.Add("IsFromEvent", "True#BTNRepaymentCalc")
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM() 'The function to set values returned by OM layer (accessed using FnRtnColValue) to the current page's session variables using the object of dataset returned by OM layer
            If FnRtnColValue("evOMSplValue") <> "" Then
                strMsg = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("BTNRepaymentCalc", strMsg)
            End If
            SetFocus("BTNRepaymentCalc")
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex) 'Publish the exception on to the application log
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")    'Pass the session variable to the exception page
        End Try
    End Sub
    ''' <summary>
    ''' Same OM event flow for the repayment schedule button, with no extra field handling.
    ''' </summary>
    Private Sub BTNRepaymentSch_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNRepaymentSch.ServerClick
        Dim objResult As Object
        Dim strMsg As String
        Try
            BTNRepaymentSch.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            objResult = FnUIEventRtnFuncs("BTNRepaymentSch", "ServerClick")
            If objResult <> "-1" Then
                Me.ViewState.Add("IsFromEvent", "True#BTNRepaymentSch")
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM() 'The function to set values returned by OM layer (accessed using FnRtnColValue) to the current page's session variables using the object of dataset returned by OM layer
            If FnRtnColValue("evOMSplValue") <> "" Then
                strMsg = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("BTNRepaymentSch", strMsg)
            End If
            SetFocus("BTNRepaymentSch")
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex) 'Publish the exception on to the application log
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")    'Pass the session variable to the exception page
        End Try
    End Sub
#End Region


#Region "Page level Variables"
#End Region

#Region "Private Procedures/Functions"

    'Method for Forming the ChildMenu Nodes
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        ' Builds the child-menu XML shown by Xml2 for a toolbar letter. The menu id comes from the
        ' query string when present, else from the hidden value. A first table whose first column
        ' is named "Exit", or a second table with no rows, hides the menu. With no tables at all,
        ' nothing is loaded and Xml2 keeps its visibility.
        Try
            Dim ODSGetChildren As DataSet = New DataSet
            Dim strChildXML As String
            Dim xmlDoc As XmlDocument = New XmlDocument
            Dim rel As DataRelation
            Dim strMenuId As String
            Dim TmStmp As String
            Dim BCnt, FCnt As Integer

            If Request.QueryString("MID") <> "" Then
                strMenuId = Request.QueryString("MID")
            Else
                strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            End If
            Dim dtNow As DateTime = Now
            TmStmp = Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString
            'pass type,date properties to gets the corresponding child menu details
            ODSGetChildren = ObjOmMgr.FnGetChildMnuDetl(TmStmp, StrToolTxt, Session("evUsrId"), strMenuId, Session("evJobRole"))
            ODSGetChildren.DataSetName = "menubars"
            If ODSGetChildren.Tables.Count > 0 Then
                ODSGetChildren.Tables(0).TableName = "menus"
                If ODSGetChildren.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If

            If ODSGetChildren.Tables.Count > 1 Then
                If ODSGetChildren.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                End If
                ODSGetChildren.Tables(1).TableName = "items"
                ' Nested relations make GetXml write child rows inside their parent rows. The
                ' first level links column 0 of the menus table to column 0 of the items table,
                ' and each deeper level links column 1 of one items table to column 0 of the next.
                rel = New DataRelation("items", ODSGetChildren.Tables(0).Columns(0), ODSGetChildren.Tables(1).Columns(0), True)
                ODSGetChildren.Relations.Add(rel)
                rel.Nested = True
            End If

            FCnt = ODSGetChildren.Tables.Count - 1
            ' Tables in a DataSet need distinct names, so levels are named items1, items2 and so
            ' on. For example, three tables become menus, items1 and items2, with one relation
            ' from items1 to items2.
            For BCnt = 1 To FCnt
                ODSGetChildren.Tables(BCnt).TableName = "items" & BCnt
                If BCnt + 1 <= ODSGetChildren.Tables.Count - 1 Then
                    rel = New DataRelation("items" & BCnt, ODSGetChildren.Tables(BCnt).Columns(1), ODSGetChildren.Tables(BCnt + 1).Columns(0), True)
                    ODSGetChildren.Relations.Add(rel)
                    rel.Nested = True
                End If
            Next

            strChildXML = ODSGetChildren.GetXml

            ' After serialising, every numbered tag is renamed back to plain items. For example,
            ' <items2> becomes <items>, so all levels share one element name in the loaded XML.
            If ODSGetChildren.Tables.Count > 1 Then
                FCnt = ODSGetChildren.Tables.Count - 1
                For BCnt = 1 To FCnt
                    strChildXML = Replace(strChildXML, "<items" & BCnt & ">", "<items>")
                    strChildXML = Replace(strChildXML, "</items" & BCnt & ">", "</items>")
                Next
            End If

            'load the xml
            If ODSGetChildren.Tables.Count > 0 Then
                xmlDoc.LoadXml(strChildXML)
                Xml2.Document = xmlDoc
                Xml2.Visible = True
            End If
        Catch
            Throw
        End Try
    End Sub

    'Method for generating the report
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        ' Backslashes are doubled so the path survives inside a JavaScript string literal; for
        ' example a\b becomes a\\b. The report opens in a popup window named OpenReport.
        Try
            'here we pass the report path
            Dim strscript As String

            StrReportPath = StrReportPath.Replace("\", "\\")
            strscript = "<script language='javascript'>window.open('" + StrReportPath + "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", strscript)
        Catch
            Throw
        End Try
    End Sub

    'Method for assigning the captions
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        ' Each label gets its text from FnAsgnCaptn, which takes the caption XML, a default text,
        ' a caption id and the language resource read under the menu id plus "_" plus that id. An
        ' empty page caption falls back to the product name looked up by menu id.
        Dim strPGCaption, strMenuId As String
        Try
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            strPGCaption = FnAsgnCaptn(xmlDoc, "", "PGCaption", objTdll.FNReadResource(strMenuId + "_PGCaption", strlang, "CAPTION"))
            If strPGCaption = "" Then
                LTXTPGCaption.Text = (ObjDAL.FnGetPrdName(strMenuId))
            Else
                LTXTPGCaption.Text = strPGCaption
            End If
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(strMenuId + "_BrID", strlang, "CAPTION"))
            LTXTPrdID.Text = FnAsgnCaptn(xmlDoc, "Product ID", "PrdID", objTdll.FNReadResource(strMenuId + "_PrdID", strlang, "CAPTION"))
            LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "Account ID", "AcctID", objTdll.FNReadResource(strMenuId + "_AcctID", strlang, "CAPTION"))

        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Page Specific - Captions, Menu Display in XML Format, Help"

#End Region


    '***********************

    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False) As Object
        '*If blnFrmShowMsg=True it is called for SM or Short Msg invocations from screen
        Dim strMenuId As String
        ' Dispatches one toolbar letter. blnFrmShowMsg True, used for replays and message answers,
        ' skips the audit entry. From view mode most letters record themselves under CALLED, store
        ' state and redirect to the add page, which replays them on its first load; otherwise the
        ' matching action runs here. State is written back to session at the end.
        Dim strMenuPath As String
        Dim strAccessRights As String
        Dim strScreenId As String
        Try
            '* Audit Trail Entry for All Actions & Call Actions Only
            If blnFrmShowMsg = False And Microsoft.VisualBasic.Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
                '*Many-a-times the called/RP/LP scenarios when called from clients may cause multiple actions
                'to occur with a button click hence the check
            End If
            ' PreTBAction is the last character of the mode before this action. Print and Execute
            ' restore it afterwards, and the message button handler uses it to put the toolbar
            ' back.
            Me.ViewState("PreTBAction") = Microsoft.VisualBasic.Right(FnRtnColValue("evOprtnTag"), 1)
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            strScreenId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            strMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            strAccessRights = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)

            Select Case Action
                Case "F"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now().Date, Global_asax.DateFormat), "Draft")
                    End If
                    ' In view mode the redirect passes False for endResponse, so the request is
                    ' not ended there and this method still reaches its final write-back.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenId & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                            '* Cannot use Page.Redirect() as redirects control to BtnDown() before finishing the following executions of this sub
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If
                ' View always opens the separate view page through ProcMainPgOpenAction, whatever
                ' the current mode, and stores no CALLED letter.
                Case "V"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now().Date, Global_asax.DateFormat), "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ProcMainPgOpenAction()
                Case "D"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now().Date, Global_asax.DateFormat), "Delete")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenId & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcDeleteAction()
                    End If
                Case "N"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now().Date, Global_asax.DateFormat), "Add")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenId & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()
                    End If
                Case "M"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now().Date, Global_asax.DateFormat), "Modify")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenId & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcEditAction()
                    End If
                ' Cancel from view mode on a top-level page redirects to the add page and returns
                ' at once. On a child page Cancel always goes up to the parent and flags BtnUp,
                ' returning before the form is cleared.
                Case "Z"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now().Date, Global_asax.DateFormat), "Cancel")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenId & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If Not (IsChildPage = True) Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                            Exit Function
                        End If
                    End If
                    If IsChildPage = True Then
                        ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ProcCancelAction()
                Case "C"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now().Date, Global_asax.DateFormat), "Confirm")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenId & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If
                Case "A"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now().Date, Global_asax.DateFormat), "Approval")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenId & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()
                    End If
                Case "R"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now().Date, Global_asax.DateFormat), "Reject")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenId & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()
                    End If
                ' Clear outside view mode leaves evOprtnTag unchanged. It clears only what the
                ' previous action's ClrKeyFlds and ClrNonKeyFlds flags allow.
                Case "L"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now().Date, Global_asax.DateFormat), "Clear")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenId & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ProcClearAction()
                    End If
                Case "P"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now().Date, Global_asax.DateFormat), "Print")
                    End If
                    ' Print switches the mode to "P" only for the print call and then restores it.
                    ' For example, printing from "M" leaves evOprtnTag at "M" afterwards.
                    FnChangeColValues("evOprtnTag", Action)
                    ProcPrintAction()
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"))
                Case "H"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now().Date, Global_asax.DateFormat), "History")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenId & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()
                    End If
                Case "G"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now().Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenId & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetDraftAction()
                    End If
                Case "U"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now().Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenId & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetUnauthorised()
                    End If
                Case "E"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now().Date, Global_asax.DateFormat), "Execute")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScreenId & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Execute switches the mode the same way as Print, and only when the page
                        ' is not in view mode.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"))
                    End If
            End Select
            ' Reached after every case that does not return early, including a letter matching no
            ' case. That last case only writes state back.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch
            Throw
        End Try
    End Function

    '***********************


#Region "Close Button Event Actions"

    ''' <summary>
    ''' Like ProcBtnUp, but it looks up the top menu entry and registers its script under the
    ''' CloseMenu key. The hidden query-string value is borrowed to build the URL and then restored.
    ''' </summary>
    Private Sub ProcBtnClose()
        Try
            Dim dsTopMenu As DataSet
            Dim drTopMenu As DataRow
            Dim strPgLocation, ChildPageState, strMenuLinkName, strMenuID, strMenuType As String
            dsTopMenu = New DataSet
            dsTopMenu = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session("evUsrId") + Now.TimeOfDay.ToString, _
                            FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session("evUsrId"), Session("evJobRole"))

            If dsTopMenu.Tables.Count > 0 Then
                drTopMenu = dsTopMenu.Tables(0).Rows(0)
                ChildPageState = HdnPageQryStrVal.Value

                HdnPageQryStrVal.Value = FnChkDBNull(drTopMenu.Item("MId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drTopMenu.Item("ScrId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drTopMenu.Item("MenuPath"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drTopMenu.Item("AccessRights"), "String").Trim
                strMenuLinkName = FnChkDBNull(drTopMenu.Item("link"), "String").Trim
                strMenuType = FnChkDBNull(drTopMenu.Item("MnuType"), "String").Trim

                If strMenuType = "M" Then
                    strPgLocation = strMenuLinkName
                Else
                    strPgLocation = strMenuLinkName + "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                End If

                HdnPageQryStrVal.Value = ChildPageState
                drTopMenu = Nothing

                Dim strCtlArry As String
                strCtlArry = "<SCRIPT language='javascript'>FnLinkUp('" & strPgLocation & "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", strCtlArry)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region "Load Function actions"

    ''' <summary>
    ''' Session keys are prefixed with the screen id, so several screens open in one session keep
    ''' separate values. For example, screen "S1" uses "S1EntColl". Both branches leave the current
    ''' ColnEntVar under that key.
    ''' </summary>
    Private Sub AsgnEntColintoStorage()
        Try
            Dim strScreenId As String
            strScreenId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)

            If Session(strScreenId + "EntColl") Is Nothing Then
                Session.Add(strScreenId + "EntColl", ColnEntVar)
            Else
                Session(strScreenId + "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' When this screen has no stored collection, a fresh one is built with default values and mode
    ''' "Z".
    ''' </summary>
    Private Sub GetEntColFrmStorage()
        Try
            Dim strScreenId As String
            strScreenId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)

            If Session(strScreenId + "EntColl") IsNot Nothing Then
                ColnEntVar = Session(strScreenId + "EntColl")
            Else
                procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Stores the current dsFlds under the screen id plus "Dsflds", the key that
    ''' GetDsfldsFrmSession and the child-return replay read.
    ''' </summary>
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim strScreenId As String
            strScreenId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)

            If Session(strScreenId + "Dsflds") Is Nothing Then
                Session.Add(strScreenId + "Dsflds", dsFlds)
            Else
                Session(strScreenId + "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' When nothing is stored for this screen, dsFlds is left as it is, unlike the entity reader,
    ''' which rebuilds.
    ''' </summary>
    Private Sub GetDsfldsFrmSession()
        Try
            Dim strScreenId As String
            strScreenId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)

            If Not Session(strScreenId + "Dsflds") Is Nothing Then
                dsFlds = Session(strScreenId + "Dsflds")
            End If
        Catch
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Runs on every request that passes the rights check. The browser language wins over the
    ''' branch default language. The screen type is read from the query string each time, which is
    ''' why every redirect here carries SCRTYP.
    ''' </summary>
    Private Sub ProcRefreshSessions()
        Try
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If

            tdBusDt.InnerText = Session("evBusnsDt")
            sbDatePnl.InnerText = Now.Date
            FnRecModifyStatus(False)
            StrScrType = Request.QueryString("SCRTYP")
        Catch

            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Fills the header and status-bar texts from the hidden query-string value and session values.
    ''' It runs on the first request only.
    ''' </summary>
    Private Sub ProcAsgnEntValues()
        Try
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)


            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            LBLCmpName.Text = Session("evCmpName")
            tdPrdDesc.InnerText = Session("evPrdDesc")
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Actions"

    ''' <summary>
    ''' FnSaveValues returns "-1" on success. On success the fields are refilled and both clear
    ''' flags are set, so a later Clear empties the whole form, and a success message with code "F"
    ''' is shown. Any other result is shown as the error message for the current letter.
    ''' </summary>
    Private Sub ProcDraftAction()
        Try
            Dim varUpdRes As Object
            varUpdRes = FnSaveValues()

            If varUpdRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False) 'display the result message within the innertext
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
    ''' On a successful history fetch, fields are kept (both clear flags false) and non-key fields
    ''' are shown. Buttons are enabled, focus goes to the get-it box, and the child menu is loaded
    ''' for the letter.
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Try
            Dim varUpdRes As Object
            varUpdRes = FnGetHistoryValues()

            If varUpdRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False) 'display the result message within the innertext
                Exit Sub
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, True) 'pass the value True in order to clear the non modifiable field values
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
                ViewState("DoLdCMenu") = "Y"
                ProcChildMenu(ToolTxt.Value.Trim) 'Call to enable and disable the child buttons by passing the toolbar txt (i.e) Unauthorise
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Fetches a draft and shows it editable with buttons enabled. No child menu is loaded, unlike
    ''' history and edit.
    ''' </summary>
    Private Sub ProcGetDraftAction()
        Try
            Dim varUpdRes As Object
            varUpdRes = FnGetDraftValues()

            If varUpdRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False) 'display the result message within the innertext
                Exit Sub
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True) 'pass the value True in order to clear the non modifiable field values
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Shows an unauthorised record with key and sub-key controls disabled and the child menu
    ''' loaded, keeping values for a later Clear.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Try
            Dim varUpdRes As Object
            varUpdRes = FnGetUnauthorised()

            If varUpdRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False) 'display the result message within the innertext
                Exit Sub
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
                ViewState("DoLdCMenu") = "Y"
                ProcChildMenu(ToolTxt.Value.Trim) 'Call to enable and disable the child buttons by passing the toolbar txt (i.e) Unauthorise
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Approval saves through the same call as Confirm and Reject. Only the success message code
    ''' differs: "AP" here, "R" for reject and "CN" for confirm.
    ''' </summary>
    Private Sub ProcApprovalAction()
        Try
            Dim varUpdRes As Object
            varUpdRes = FnSaveValues()

            If varUpdRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False) 'display the result message within the innertext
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

    Private Sub ProcRejectAction()
        Try
            Dim varUpdRes As Object
            varUpdRes = FnSaveValues()

            If varUpdRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False) 'display the result message within the innertext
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

    Private Sub ProcConfirmAction()
        Try
            Dim varUpdRes As Object
            varUpdRes = FnSaveValues()

            If varUpdRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False) 'display the result message within the innertext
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
    ''' Execute does not refill the fields from the dataset. It shows only the success or error
    ''' message.
    ''' </summary>
    Private Sub ProcExecuteAction()
        Try
            Dim varUpdRes As Object
            varUpdRes = FnExecuteValues()

            If varUpdRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False) 'display the result message within the innertext
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The report URL is read from the first row of the TBLCONTROLDEF table that FnPrintValues
    ''' leaves in dsFlds, then opened in a popup, and focus returns to the first control.
    ''' </summary>
    Private Sub ProcPrintAction()
        Try
            Dim varUpdRes As Object
            varUpdRes = FnPrintValues()

            If varUpdRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False) 'display the result message within the innertext
            Else
                Dim drPrintRes As DataRow
                drPrintRes = dsFlds.Tables("TBLCONTROLDEF").Rows(0)

                ProcGenerateRpt(drPrintRes("URL"))
                drPrintRes = Nothing
                FnFocusToFirstCtl()

            End If

        Catch
            Throw


        End Try
    End Sub

    ''' <summary>
    ''' On a successful delete the fields are refilled from the dataset and a message with code "D"
    ''' is shown. The clear flags are left as the previous action set them.
    ''' </summary>
    Private Sub ProcDeleteAction()
        Try
            Dim varUpdRes As Object
            varUpdRes = FnDeleteValues()

            If varUpdRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False) 'display the result message within the innertext
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Resets the screen to an empty entry state: status-bar and status entity values, the task
    ''' group and the saved parent toolbar letter. Controls, dataset and key fields are cleared.
    ''' Parent-form controls are cleared only on a top-level page, and both clear flags are set for
    ''' a later Clear.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try
            If Not IsChildPage Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If
            ViewState("DoLdCMenu") = "N"
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)
            Xml2.Visible = False
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + "PrntTlBarAXN") = Nothing
            ViewState("OMTaskGroup") = Nothing
            FnChangeColValues("evTaskName", "", False)
            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            FnShowNonKeyFlds(False, True)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Clears only what the last action allowed. For example, after Edit both flags are false and
    ''' only the dataset is cleared, while after a successful save both are true and every field
    ''' empties. Focus is set only when no script under the focus key is registered yet, since
    ''' SetFocus uses that key.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If Not IsChildPage Then FnClearParentFrmKeyCtls()
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstKCtl()
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If Not IsChildPage Then FnClearParentFrmCtls()
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstCtl()
            End If
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' When the record is marked modified, the toolbar string gets "#D|Y:" in place of "#", so "M"
    ''' gives "M#D|Y:" plus the previous value. With HDNDisableAll "Y", every control is disabled
    ''' except the account-level checkbox.
    ''' </summary>
    Private Sub ProcEditAction()
        Try
            Dim varUpdRes As Object
            varUpdRes = FnRetValues()

            If varUpdRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False) 'display the result message within the innertext
                Exit Sub
            Else
                FnRetriveFromDs()
                If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                    HdnDynTlBrChange.Value = ToolTxt.Value + "#D|Y:" + HdnDynTlBrChange.Value
                Else
                    HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                End If
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True) 'pass the value True in order to clear the non modifiable field values
                FnEnableBtnCtls(True)
                If HDNDisableAll.Value = "Y" Then
                    FnEnableCtls(False)
                    FnEnableSubCtls(False)
                    CHKAcctLevelAdd.Enabled = True
                End If
                ViewState("DoLdCMenu") = "Y"
                ProcChildMenu(ToolTxt.Value.Trim) 'Call to enable and disable the child buttons by passing the toolbar txt (i.e) Edit 
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Add keeps key fields, clears non-key fields (ClrNonKeyFlds true), and on a top-level page
    ''' also clears the parent-form controls before refilling.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            Dim varUpdRes As Object
            varUpdRes = FnRetValues()

            If varUpdRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False) 'display the result message within the innertext
                Exit Sub
            Else
                If Not IsChildPage Then FnClearParentFrmCtls()

                FnClearCtls()
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = True
                FnShowNonKeyFlds(True, True) 'pass the value True in order to clear the non modifiable field values
                FnEnableBtnCtls(True)
                ViewState("DoLdCMenu") = "Y"
                ProcChildMenu(ToolTxt.Value.Trim) 'Call to enable and disable the child buttons by passing the toolbar txt (i.e) ADD
            End If

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' On success the entity values and dataset are stored before the redirect, because the view
    ''' page reads them from session. A failure shows the message and turns off the child-menu load.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Try
            Dim strMenuId, strScrID, strMenuPath, strACR As String
            Dim varUpdRes As Object
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            strScrID = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            strMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            strACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            varUpdRes = FnRetValues()

            If varUpdRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False) 'display the result message within the innertext
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            Else
                '--- Entity Value Collection & Field Details to be assigned in Session for storage
                AsgnEntColintoStorage()
                AsgnDsfldsintoSession()
                ViewState("DoLdCMenu") = "Y"
                If IsChildPage Then
                    Response.Redirect(StrOpenPageName + "?ACR=" + strACR + "&MID=" + strMenuId + "&SCR=" + strScrID + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                Else
                    Response.Redirect(StrOpenPageName + "?ACR=" + strACR + "&MID=" + strMenuId + "&SCR=" + strScrID + "&MPT=" + strMenuPath + "&SCRTYP=" + StrScrType, False)
                End If
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Shows a fetched record read-only. The toolbar is set to "V" and rebuilt, and the fields are
    ''' refilled. Non-key fields are shown without clearing, editable and sub controls are disabled,
    ''' and buttons stay enabled.
    ''' </summary>
    Private Sub ProcViewPgOpenAction()
        Try
            ToolTxt.Value = "V" 'Set the value as V(i.e) View under the Hidden variable
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, False) 'pass the value False in order to show the non modifiable field values
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The toolbar type is the screen type kept in ViewState, else "Y" when the screen has child
    ''' pages, else "N". The same value goes to objTB.Build and objTB.fnChangeTBBtn on the client.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim scr, ScrType As String
            If ViewState("ScrType") <> Nothing Then
                ScrType = ViewState("ScrType")
            ElseIf blnHasChildPage Then
                ScrType = "Y"
            Else
                ScrType = "N"
            End If
            HdnScrType.Value = Trim(ScrType)
            scr = "<SCRIPT language='javascript'>objTB.Build('" + Trim(ScrType) + "');objTB.fnChangeTBBtn('" + Trim(ScrType) + "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", scr)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Every call uses the key "focus", so only the first control focused in a request gets focus.
    ''' The script skips a control that is disabled on the client.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim strScript As String
            strScript = "<SCRIPT language='javascript'>" + _
                        "if (document.getElementById('" + ctrl + "').disabled == false){" + _
                                "document.getElementById('" + ctrl + "').focus()}" + _
                        ";</SCRIPT>"

            RegisterStartupScript("focus", strScript)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The task group is itself script text and is wrapped in script tags as it is. Two keys let
    ''' the default group and the current group both be registered in one request.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim strScript As String
            strScript = "<SCRIPT language='javascript'>" + strTaskGroup + "</SCRIPT>"
            If Not IsFromPB Then
                RegisterStartupScript("OMTask", strScript)
            Else
                RegisterStartupScript("DefaultOMTask", strScript)
            End If

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Blanks the seven control-setting columns of every row in TBLOMTASK; the rows themselves
    ''' stay. The parameter has the same name as the page's dataset field and hides it inside this
    ''' method.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            For intRow As Integer = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                Dim drFields As DataRow
                drFields = dsFlds.Tables("TBLOMTASK").Rows(intRow) ' To hold individual row of the field Dataset
                drFields("CTLID") = ""
                drFields("ENABLE") = ""
                drFields("VISIBLE") = ""
                drFields("READONLY") = ""
                drFields("ROWHIDE") = ""
                drFields("CLEARCTL") = ""
                drFields("FOCUSTOCTRL") = ""
                drFields = Nothing
            Next
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Each view row's Name carries the screen id and one separator in front of the control name.
    ''' Mid from screen-id length plus 2 removes them; for example, screen "S1" and name "S1_TXTA"
    ''' give "TXTA". The first PageCtlCaption next to the matching PageCtlName gets the row's Value,
    ''' and rows with no match are skipped.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim strScreenId As String
        Try
            Dim xmlNdLst As XmlNodeList
            Dim xmlNd As XmlNode

            Dim xpath As String
            Dim idx As Integer
            strScreenId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            For idx = 0 To DView.Count - 1
                xpath = "DETAIL/Table[PageCtlName='" + Mid(DView(idx).Item("Name"), strScreenId.Length + 2) + "']/PageCtlName"
                xmlNd = xmlDoc.SelectSingleNode(xpath)

                If Not IsNothing(xmlNd) Then
                    xmlNdLst = xmlNd.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNdLst.Count > 0 Then
                        xmlNdLst.Item(0).InnerText = DView(idx).Item("Value")
                    End If
                End If

            Next

        Catch
            Throw
        End Try
    End Sub

#End Region

End Class
