' Handles this screen's page life cycle and the hidden buttons the client script clicks, and hands
' the work to the class's shared helpers. Page_Load checks the login and the menu right, then
' either builds a fresh dataset and entity collection or restores them. It also replays actions
' that a parent or child screen left in session, and writes its state back to storage at the end.
' PreRender clears one-shot session keys and runs the task. The click handlers run after Page_Load
' and check blnStopPageActions, which Page_Load sets. ViewState keys such as IsFromPostBack,
' PreTBAction and IsFromEvent carry the message-page flow across postbacks.
Imports OMM_LOANS
Imports SBMgr_LOANS
Imports System.Xml
Imports DAL_LOANS
Imports TTClassGen
Imports System.DateTime
Imports System.Web.UI
Imports System.Web.UI.Page
Imports System.Web.UI.HtmlControls
Imports System.Configuration
Imports System.Web.Services
Imports System.Data
Imports System.Web
Imports WELNONOFRW.FRW

 
Partial Public Class UL_LnSuitfiles_Add
    Inherits System.Web.UI.Page

    ' Set when Page_Load stops early, so toolbar actions and tasks do not run for this request.
    Private blnStopPageActions As Boolean = False

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent()
        Catch ex As Exception
            ' Every handler in this file ends with this same pattern: it publishes the exception,
            ' keeps the message for the error page in Session("TTErrMsg") and redirects there.
            Call TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' The client timer fires FnSessionEnded when the session lapses; Session.Timeout is in
            ' minutes, so a timeout of 20 gives 20*60*1000 = 1200000 milliseconds.
            Dim StrsessionExp As String = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & Session.Timeout * 60 * 1000 & ")</script>"
            Page.RegisterStartupScript("SessionExp", StrsessionExp)

            ' A missing user id also matches here, because VB compares Nothing as equal to an
            ' empty string. The login redirect is done by client script, so the flag is what stops
            ' toolbar, event and task work for the rest of this request.
            If Session("evUsrId") = "" Then
                Dim StrScript As String = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                Page.RegisterStartupScript("Login", StrScript)
                blnStopPageActions = True
                Exit Sub
            End If

            ' On the first request the child-page state and screen sessions are set up; on a
            ' postback IsChildPage is read back from ViewState instead.
            If IsPostBack = False Then
                Call FnVerifyChildPage()
                Call FnInitScrSessions()
            Else
                IsChildPage = Me.ViewState("IsChildPage")
            End If
            Dim StrMenu As String()
            Session("UNQID") = Session.SessionID
            Dim dtNow As DateTime = Now
            ' A first element of "-1" means the menu is allowed, and any other value blocks the
            ' page with element 1 as the message. The date-time argument is the date in
            ' Global_asax.DateFormat, then two spaces, then the time of day.
            StrMenu = objSecurity.FuncisMnuValid(CStr(Session("UNQID")), CStr(Session("evUsrId")), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, CStr(Session("evBrId")), CStr(Session("evJobRole")), StrErrMsg)
            If StrMenu(0) <> "-1" Then
                blnStopPageActions = True
                ' The first refusal shows the message page and marks IsFromPostBack. The reply to
                ' that message then reaches the IsFromPostBack branch of btnHdnErrMsg_ServerClick.
                ' If the check fails again on a later postback, the page goes up through ProcBtnUp
                ' instead.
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

            ' The screen type handed over in session is used once: it is copied to ViewState and
            ' to the hidden field, then blanked so a later screen does not pick it up.
            If Session("evScrType") <> Nothing And Not Trim(Session("evScrType")) = "" Then
                Me.ViewState("ScrType") = Trim(CStr(Session("evScrType")))
                Session("evScrType") = ""
                Me.HdnScrType.Value = Trim(CStr(Me.ViewState("ScrType")))
            End If
            ' The entity collection is loaded before any FnRtnColValue read below;
            ' AsgnEntColintoStorage at the end writes it back, but only when the method is not
            ' left early.
            GetEntColFrmStorage()

            Call ProcRefreshSessions()

            ' The same registration is repeated in PreRender, but only when page actions have not
            ' been stopped.
            If Me.ViewState("OMTaskGroup") <> Nothing Then
                Call ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)
            End If

            If IsPostBack = False Then

                Me.BtnParent.Visible = False
                Me.BtnClose.Visible = False

                ' A first letter of "V" on evOprtnTag means view mode, where the dataset and
                ' fields come from session instead of being built fresh.
                If Left(Me.FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If

                Call ProcAsgnEntValues()

                ''Caption Change
                StrXmlCaption = FnXMLforCaption()
                ' The caption XML is adjusted and then kept in objOMan and ViewState, so a
                ' postback restores it from ViewState without building it again; the dataset
                ' schema below is kept the same way.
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
                FnFillcombo(CBOFSARFAESIINITD, "FRZ")
                ' Three combos are filled from the FRZ list and the possession combo from the
                ' SUITTYPE list.
                FnFillcombo(CBOFMULFINANCE, "FRZ")
                FnFillcombo(CBOFRAUD, "FRZ")
                FnFillcombo(cbopossesion, "SUITTYPE")

                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    Call ProcViewPgOpenAction()
                End If
                ' A marker left in session by a button handler is removed before it is acted on,
                ' so each one triggers only once.
                If Not Session("BtnTriggered") Is Nothing Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf (Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp") Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        ' The session key is prefixed with the screen id and holds the toolbar
                        ' action to resume. If it is empty, Page_Load ends here, which also skips
                        ' the write-back to storage at the end.
                        Dim StrBtnTriggered As String = Session(FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN")

                        If StrBtnTriggered = "" Then
                            Exit Sub
                        End If
                        Call FnChangeColValues("evOprtnTag", StrBtnTriggered, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        ' The screen's saved dataset is parked in Session("Dsflds") before the
                        ' task and toolbar replay, because the replay works on the current
                        ' dataset.
                        Session("Dsflds") = Session(FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "Dsflds")
                        Call FnExecuteTask(False)
                        FnRetriveFromDs()

                        Me.ToolTxt.Value = (Session(FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN"))
                        'This is special case (No Rec Location, Means When Parent Screen Is Called via Get or Postkey. And then it triggers a child screen, and 
                        'When come back to parent screen the Current Values in Session are those of last record in ds not of the Current observed record in Screen
                        FnToolbarActions(ToolTxt.Value, True)
                        ' The parked dataset replaces the one the replay left, and the temporary
                        ' key is dropped, so the record shown comes from the saved copy.
                        dsFlds = CType(Session("Dsflds"), DataSet)
                        Session.Remove("Dsflds")
                        FnRetriveFromDs()
                    End If
                End If
                ' An action pressed in V mode comes back here as its letter in CALLED (Get It's
                ' hand-over puts the keys there): it runs on the viewed record.
                Dim StrCalled As String = Session(FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "CALLED")
                ' Only a one-character value counts as a toolbar letter; a missing key gives a
                ' length of 0 and is skipped. The letter is replayed on the viewed record taken
                ' from session.
                If Len(StrCalled) = 1 Then
                    GetDsfldsFrmSession()
                    FnRetriveFromDs()
                    Me.ToolTxt.Value = StrCalled
                    FnToolbarActions(ToolTxt.Value, True)
                End If

                ' Outside view mode, a child page shows Parent and reloads the dataset and session
                ' values unless a CALLED action was just replayed. A top-level page shows Close
                ' and cancels when the toolbar is "Z" or blank.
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
                    Dim StrOut As Object = FnPageInitFuncs()
                    ' "-1" means the init functions succeeded. Any other result shows the message
                    ' page for the current mode letter, and IsFromPostBack routes the reply to
                    ' ProcBtnUp.
                    If StrOut <> "-1" Then
                        Me.ViewState("IsFromPostBack") = "True"
                        Call FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If
                    FnRetriveFromDs()
                    ' The current toolbar letter is put in front of the previous value with "#",
                    ' so "A" and "x" give "A#x".
                    Me.HdnDynTlBrChange.Value = Me.ToolTxt.Value & "#" & Me.HdnDynTlBrChange.Value
                    Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")
                End If
            Else
                ' On a postback, the caption and schema are restored from ViewState rather than
                ' rebuilt, and the entity collection and dataset are reloaded from storage and
                ' session.
                StrDetXmlSchema = CStr(Me.ViewState("StrDetXmlSchema"))
                StrXmlCaption = CStr(Me.ViewState("StrXmlCaption"))
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If

            'Asgn/Store Updated Ent Coll Values into Stroage
            Call AsgnEntColintoStorage()
            ' These writes run only when Page_Load reaches its end; every early Exit Sub above
            ' leaves the stored state as it was.
            Call AsgnDsfldsintoSession()
        Catch ex As Exception
            Call TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub Page_LoadComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LoadComplete
    End Sub

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Try


            Dim StrScript As String, StrIDPrefix As String
            ' Session keys for this screen are prefixed with the screen id taken from the hidden
            ' query-string field, so several screens can keep their values apart.
            StrIDPrefix = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            ' On the first render, PrntTlBarAXN and CALLED have already been read by Page_Load, so
            ' they are removed here to stop a later load from replaying them.
            If IsPostBack = False Then
                If Session(StrIDPrefix & "PrntTlBarAXN") Is Nothing = False Then
                    Session.Remove(StrIDPrefix & "PrntTlBarAXN")
                End If
                If Session(StrIDPrefix & "CALLED") Is Nothing = False Then
                    Session.Remove(StrIDPrefix & "CALLED")
                End If
            End If
            ' The task runs only when actions are not stopped and no "ExecuteTask" startup script
            ' is registered yet in this request.
            If Not blnStopPageActions AndAlso IsStartupScriptRegistered("ExecuteTask") = False Then
                Call FnExecuteTask(True)
            End If

            If Not blnStopPageActions AndAlso Me.ViewState("OMTaskGroup") <> Nothing Then
                Call ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)
            End If
            ' fnOnProcessEnd is registered on every render that does not throw, including renders
            ' where page actions were stopped.
            StrScript = "<script language=JavaScript>"
            StrScript &= "fnOnProcessEnd();<" & "/script>"
            Page.RegisterStartupScript("OnProcessEnd", StrScript)
        Catch ex As Exception
            Call TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnToolHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        'ToolBar Action Processing
        Try
            If blnStopPageActions Then Exit Sub
            ' ToolTxt carries the toolbar letter chosen on the client; it is trimmed before it is
            ' dispatched.
            FnToolbarActions(ToolTxt.Value.Trim, False)
        Catch ex As Exception
            Call TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        If blnStopPageActions Then Exit Sub
        'OM Events Processing
        Dim StrOut As Object
        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            StrOut = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            ' "-1" means the OM event succeeded. Otherwise IsFromEvent is stored as
            ' "True#btnHidden", so the message reply can later put focus back on this button, and
            ' the OM task group is read from the dataset.
            If StrOut <> "-1" Then
                Me.ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            Call FnAssgnSessValFrmOM()
            ' A non-empty evOMSplValue is registered as it stands as a startup script under the
            ' "btnHidden" key.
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

    Private Sub btnGHUHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            If blnStopPageActions Then Exit Sub
            ' A value of "1" in HdnErrMsgvalue sets both the current and the previous toolbar
            ' letter to "Z" and reverts; any other value runs the GHU action for the current
            ' letter.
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

    Private Sub BtnParent_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            Call ProcBtnUp()
            ' The next non-postback Page_Load reads this marker and replays the stored toolbar
            ' action.
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            Call TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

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

    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As Object, _
                                ByVal e As System.EventArgs) _
                                Handles btnHdnErrMsg.ServerClick
        Try
            Dim booRecAdded As Boolean = False
            '*******Message Button Processing
            Dim StrBtnName As String = HdnErrMsgvalue.Value
            ' A "Y" reply to a BRExceptions message allows the override, restores the operation
            ' tag from PreTBAction and runs the toolbar action again.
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
                    ' For "True#btnHidden" the split gives two parts, so the value becomes "True"
                    ' and focus moves to btnHidden. A value without "#" gives one part and is kept
                    ' as it is.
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
                    ' When a "C" action raised a Process message, "N" marks the added record for
                    ' cancelling. Otherwise, if the screen has a child page, the current tag is
                    ' saved and PreTBAction is set to "M".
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
                    If booRecAdded Then
                        Me.ViewState("PreTBAction") = "Z"
                        ProcCancelAction()
                    ElseIf (StrScrType = "V" And Me.ViewState("PreTBAction") = "V") Then
                        'Undo the Query
                        Me.ViewState("PreTBAction") = "Z"
                        Call FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                        FnToolbarActions(Me.ViewState("PreTBAction"), True)
                    End If
                    ' The operation tag and ToolTxt are both set to PreTBAction before the screen
                    ' is reverted, so the server and the client toolbar agree.
                    Call FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                    ToolTxt.Value = Me.ViewState("PreTBAction")
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()
                Else
                    Me.ViewState("IsFromEvent") = "False"
                End If
            End If
        Catch ex As Exception
            Call TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
End Class
