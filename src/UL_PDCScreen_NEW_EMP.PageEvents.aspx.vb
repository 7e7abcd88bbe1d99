' Runs one screen's server side: a grid, two date fields and two dropdowns, driven by
' single-letter toolbar actions that client script posts in ToolTxt through hidden buttons.
' Page_Load first checks the login and the menu permission. A failure sets blnStopPageActions,
' which makes PreRender and the toolbar/OM handlers skip their work. On first load it builds the
' caption XML and dataset schema, keeps both in ViewState, fills the dropdowns, and replays any
' action handed over through Session keys (BtnTriggered, PrntTlBarAXN, CALLED). Postbacks restore
' caption and schema from ViewState and the entity collection and dsFlds from storage, and load
' writes them back at its end unless it exits early. PreRender then runs the pending task and
' always registers the end-of-process script.
#Region "Namespace"
Imports System
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.UI
Imports WELNONO.DAL_WELNONO
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONOFRW.FRW.TTXMLPacket
Imports WELNONOFRW.FRW.TTErrorHandler.TTException
Imports WELNONO.SAM
Imports WELNONO.OM_Loans
#End Region

Partial Public Class UL_PDCScreen_NEW_EMP
    Inherits System.Web.UI.Page

#Region "----- Controls -----"

    Protected WithEvents BtnParent As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnClose As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnGetIt As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Carries the user's answer from the message page: "Y" with a BRExceptions message allows an
    ''' override, "N" with a Process message cancels, and "1" in the GHU handler resets the screen
    ''' to action "Z".
    ''' </summary>
    Protected WithEvents HdnErrMsgvalue As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Set to "Z" together with ToolTxt when the GHU handler sees error value "1".
    ''' </summary>
    Protected WithEvents PrevToolTxt As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents CBOChequesubmission As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents TTDChequeDt As Global.TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents TTDProcessDt As Global.TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents btnHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents datagrid1 As Global.System.Web.UI.WebControls.DataGrid
    Protected WithEvents CBOChequeType As Global.System.Web.UI.WebControls.DropDownList

#End Region

#Region "----- Decls -----"

    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' Field initialisers run for every request, because ASP.NET builds a new page instance each
    ''' time.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim dsXML As New DataSet
    ''' <summary>
    ''' Empty message element passed to the permission check.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    ''' <summary>
    ''' Becomes True only when btnHdnErrMsg accepts a BRExceptions override, and lasts for that
    ''' request only.
    ''' </summary>
    Dim blnAllowOverride As Boolean
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String
    Dim objAudTrl As New DAL_AuditTrial
    Dim objSecurity As New ClsSecurity
    Dim ObjWELNONO As New clsWELNONO
    Dim objXmlMsg As New clsXMLMessage
    Dim ColnEntVar() As Collection
    Dim StrScrType As String
    ''' <summary>
    ''' Gets ScrXmlCaption and ScrXmlSchema on each request that reaches either branch of the
    ''' caption/schema code in Page_Load.
    ''' </summary>
    Dim objOMan As New OM_PDCScreen_NEW
    Dim ActionTag As String
    Dim objErr As New ErrorHandler
    ''' <summary>
    ''' Open and add page names are the same page.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_PDCScreen_NEW_EMP.aspx"
    Dim StrAddPageName As String = "UL_PDCScreen_NEW_EMP.aspx"
    ' Set when Page_Load stops early, so toolbar actions and tasks do not run for this request.
    Private blnStopPageActions As Boolean = False

#End Region

#Region "-------- Page Load -------"
    ''' <summary>
    ''' Order matters: session timer and login, then the menu permission check, then screen type,
    ''' entity collection and sessions. After that comes first-load setup or postback restore, and
    ''' finally the write-back to storage.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load


        Try

            Dim strSessionExp As String
            ' 60 * 1000 * 60 = 3,600,000 ms, so the client calls FnSessionEnded one hour after
            ' each rendered page, and the timer restarts with every response.
            strSessionExp = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & 60 * 1000 * 60 & ")</script>"
            RegisterStartupScript("SessionExp", strSessionExp)

            Dim strLogin As String

            ' With no user id the login redirect script is queued and load stops before the
            ' permission check. The stop flag keeps PreRender and the handlers from running tasks
            ' for this request.
            If Session("evUsrId") = "" Then
                strLogin = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", strLogin)
                blnStopPageActions = True
                Exit Sub
            End If

            ' The first request binds the grid and works out the child-page status. Postbacks read
            ' IsChildPage back from the ViewState key "IsChildPage" instead of recomputing it.
            If Not IsPostBack Then
                datagrid1.DataBind()
                datagrid1.Visible = True
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                datagrid1.AllowCustomPaging = False
                datagrid1.Visible = True
                IsChildPage = Me.ViewState.Item("IsChildPage")
            End If

            ' Runs on both first loads and postbacks.
            FnGridProperty(1)

            '///// BEGIN SECURITY CHECK /////'

            Session("UNQID") = Session.SessionID

            ' Arguments are the session id copied into UNQID, user, the MID part of the hidden
            ' query-string value, the date in Global_asax.DateFormat plus two spaces and the time
            ' of day, branch and job role.
            Dim strarrMnuValidity() As String
            Dim dtNow As DateTime = Now
            strarrMnuValidity = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, Session("evBrId"), Session("evJobRole"), StrErrMsg)

            ' Element 0 "-1" means the menu is allowed; anything else puts the message from
            ' element 1 on the message page with "PB". After the user answers, IsFromPostBack is
            ' "True", so a repeat denial goes up via ProcBtnUp instead of showing the message
            ' again.
            If strarrMnuValidity(0) <> "-1" Then
                blnStopPageActions = True
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                End If

                ViewState.Item("IsFromPostBack") = "True"

                StrRtnErrMsg = strarrMnuValidity(1)
                FnShowMsgPage("PB", False)
                Exit Sub
            End If
            '///// END SECURITY CHECK /////'


            If Session.Item("evScrType") <> Nothing And Trim(Session.Item("evScrType")) <> "" Then
                ViewState.Item("ScrType") = Trim(Session.Item("evScrType"))
                Session.Item("evScrType") = ""
                HdnScrType.Value = Trim(ViewState.Item("ScrType"))
            End If

            ' The entity collection must be loaded before any FnRtnColValue read below.
            GetEntColFrmStorage()
            ProcRefreshSessions()

            If Not IsPostBack Then
                If Not Me.IsChildPage Then
                    BtnParent.Visible = False
                End If

                BtnClose.Visible = False
                ' A tag starting with "V" reloads dsFlds from the session; any other tag starts
                ' from a fresh dataset and fresh entity variables.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    '------- Session Init -------'
                    FnInitDataset()

                    '------- Init Enterprise Variables -------'
                    procInitEntVar()
                Else
                    '------- Init Field Variables -------
                    GetDsfldsFrmSession()
                End If

                ProcAsgnEntValues()

                ' The caption XML goes through an XmlDocument so ProcAsgnValToCaptn can fill
                ' default values before it is serialised back. Caption and schema are kept in
                ' ViewState because the postback branch restores them from there rather than
                ' rebuilding them.
                StrXmlCaption = FnXMLforCaption()
                Dim xmlDocGrid As New System.Xml.XmlDocument
                xmlDocGrid.LoadXml(StrXmlCaption)

                ' ----- Assigns Default values to Caption values -----'
                ProcAsgnValToCaptn(xmlDocGrid)
                StrXmlCaption = xmlDocGrid.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption
                ViewState("StrXmlCaption") = StrXmlCaption

                StrDetXmlSchema = dsFlds.GetXmlSchema
                objOMan.ScrXmlSchema = StrDetXmlSchema
                ViewState("StrDetXmlSchema") = StrDetXmlSchema
                '---------- Audit trail --------'
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "PageLoad")
                '---------- Audit trail --------'
                Dim strFiledDateFormat As String

                strFiledDateFormat = Format(TTDProcessDt.Text, Global_asax.DateFormat)
                strFiledDateFormat = Format(TTDChequeDt.Text, Global_asax.DateFormat)
                ' The dropdowns are filled with the "Cancel" and "ISTYP" lists before
                ' CreateDataSource and before any view-mode open action.
                FnFillcombo(CBOChequesubmission, "Cancel")
                FnFillcombo(CBOChequeType, "ISTYP")
                CreateDataSource()
                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If

                ' BtnTriggered is set by BtnParent ("BtnParent") or by btnHdnErrMsg on a child
                ' page ("BtnUp"). It is removed as soon as it is read so the replay happens only
                ' once.
                If Not Session.Item("BtnTriggered") Is Nothing Then
                    If Session.Item("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session.Item("BtnTriggered") = "BtnParent" Or Session.Item("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        Dim StrOprtnTag As String
                        ' The parent's toolbar action is read by screen id; PreRender removes that
                        ' key on first loads.
                        StrOprtnTag = Session.Item(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + "PrntTlBarAXN")

                        ' An empty action leaves Page_Load here, which also skips the entity and
                        ' dsFlds write-back at the end of load for this request.
                        If StrOprtnTag = "" Then
                            Exit Sub
                        End If

                        ' The tag is set before the entity collection is reloaded. dsFlds is
                        ' parked under "Dsflds" while the task and toolbar action run, then dsFlds
                        ' is set back to that Session object and the fields are refilled.
                        FnChangeColValues("evOprtnTag", StrOprtnTag, False)
                        Call GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + "Dsflds")
                        FnExecuteTask(False)
                        FnRetriveFromDs()
                        ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + "PrntTlBarAXN")
                        FnToolbarActions(ToolTxt.Value, True)
                        dsFlds = CType(Session.Item("Dsflds"), DataSet)
                        Session.Remove("Dsflds")
                        FnRetriveFromDs()
                    End If
                End If
                ' An action pressed in V mode comes back here as its letter in CALLED (Get It's
                ' hand-over puts the keys there): it runs on the viewed record.
                Dim StrCalled As String = Session.Item(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + "CALLED")
                ' Len of a missing (Nothing) value is 0, so a missing CALLED key is skipped.
                If Len(StrCalled) = 1 Then
                    GetDsfldsFrmSession()
                    FnRetriveFromDs()
                    ToolTxt.Value = StrCalled
                    FnToolbarActions(ToolTxt.Value, True)
                End If
                ' A child page shows BtnParent and, unless a CALLED action just ran, starts from a
                ' fresh dataset and session values. A top-level page shows BtnClose and cancels
                ' when the action is "Z" or empty.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    If Me.IsChildPage Then
                        BtnParent.Visible = True
                        If Len(StrCalled) <> 1 Then
                            FnInitDataset()
                            FnRetSessionVar()
                        End If
                    Else
                        BtnClose.Visible = True
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()
                        End If
                    End If
                    Dim objVal
                    objVal = FnPageInitFuncs()
                    ' Any result other than "-1" shows the message page using the tag's first
                    ' letter. IsFromPostBack is set so btnHdnErrMsg takes the go-up path once the
                    ' user answers.
                    If objVal <> "-1" Then
                        ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If
                    FnRetriveFromDs()
                    ' Prefixes the current action letter and "#" to the existing value, e.g. "A"
                    ' and "X" become "A#X".
                    HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                    ViewState("DefaultOMTask") = ViewState("OMTaskGroup")
                End If
            Else
                ' Postbacks reuse the first-load caption and schema and reload state from storage.
                StrDetXmlSchema = ViewState("StrDetXmlSchema")
                StrXmlCaption = ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If

            ' Reached only when no early Exit Sub fired, so this request's entity collection and
            ' dsFlds are saved for the next one.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

        Catch ex As Exception
            ' Every handler here publishes the exception, stores a message in TTErrMsg and
            ' redirects to the shared error page.
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' PreRender runs after the click handlers, so it sees the action and task group those handlers
    ''' left behind.
    ''' </summary>
    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Try

            Dim strScreenId, StrScript As String
            strScreenId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)

            ' Clearing the hand-over keys on first load makes PrntTlBarAXN and CALLED act for one
            ' request only.
            If Not IsPostBack Then

                If Not Session.Item(strScreenId + "PrntTlBarAXN") Is Nothing Then
                    Session.Remove(strScreenId + "PrntTlBarAXN")
                End If
                If Not Session.Item(strScreenId + "CALLED") Is Nothing Then
                    Session.Remove(strScreenId + "CALLED")
                End If
            End If

            ' Skipped on a stopped request, or when a startup script with key "ExecuteTask" is
            ' already registered for this response.
            If Not blnStopPageActions AndAlso Not IsStartupScriptRegistered("ExecuteTask") Then
                FnExecuteTask(True)
            End If

            ' Starts the OM task group that the handlers or FnGetOMTaskGroup left in ViewState.
            If Not blnStopPageActions AndAlso ViewState.Item("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(ViewState.Item("OMTaskGroup"), False)
            End If

            ' Registered on every request, stopped ones included, producing "<script
            ' language=JavaScript>fnOnProcessEnd();</script>".
            StrScript = "<script language=JavaScript>"
            StrScript += "fnOnProcessEnd();<"
            StrScript += "/script>"
            RegisterStartupScript("OnProcessEnd", StrScript)

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region "-------- Button name:btnToolHidden(Hidden Button on toolbar) --------"
    ''' <summary>
    ''' Client script puts the action letter in ToolTxt before posting; the trimmed letter is passed
    ''' with False.
    ''' </summary>
    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            If blnStopPageActions Then Exit Sub
            FnToolbarActions(ToolTxt.Value.Trim, False)
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region


#Region "-------- Button name:btnHidden(Hidden button for OM Actions) --------"

    ''' <summary>
    ''' A result other than "-1" stores "True#btnHidden", so btnHdnErrMsg later splits it and sets
    ''' focus on btnHidden. It then shows the message for the current action and fetches the OM task
    ''' group for PreRender.
    ''' </summary>
    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Try
            If blnStopPageActions Then Exit Sub
            Dim strMsg As String
            Dim strFuncRes As Object
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            strFuncRes = FnUIEventRtnFuncs("btnHidden", "ServerClick")

            If strFuncRes <> "-1" Then
                ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)

                Exit Sub
            End If
            ' On success the fields are refilled and session values are taken from the OM result.
            ' Any evOMSplValue text is registered as a startup script just as it stands.
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            If FnRtnColValue("evOMSplValue") <> "" Then
                strMsg = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("btnHidden", strMsg)
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

#End Region

#Region "-------- Button name:btnGHUHidden(Hidden Button For Toolbar actions after GHU On Master) --------"
    ''' <summary>
    ''' Error value "1" returns the screen to action "Z"; any other value continues the trimmed
    ''' action after GHU.
    ''' </summary>
    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            If blnStopPageActions Then Exit Sub
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                Call FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim, False)
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region "-------- Button name:BtnParent(ParentButton) --------"
    ''' <summary>
    ''' Runs ProcBtnUp first, then leaves "BtnParent" in Session for the first-load replay in
    ''' Page_Load.
    ''' </summary>
    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ProcBtnUp()
            Session.Item("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "-------- Button name:BtnClose(CloseButton) --------"
    Private Sub BtnClose_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region "-------- Button Name : btngetIt --------"

    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region "-------- Button name:btnHdnErrMsg(Hidden Button For Err Message) --------"
    ''' <summary>
    ''' Decision order: an accepted BRExceptions override re-runs the toolbar action with the tag
    ''' set back to PreTBAction. A permission or init failure goes up and clears this screen's
    ''' stored EntColl and Dsflds. An event message only restores focus. Every other case reverts to
    ''' PreTBAction.
    ''' </summary>
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Dim blnCancelClicked As Boolean
        Dim strErrMsgVal As String
        Dim strarrEvent() As String
        Try
            blnCancelClicked = False
            strErrMsgVal = HdnErrMsgvalue.Value
            If strErrMsgVal = "Y" And Me.FnIsMsgTypeExist(UCase(Me.ViewState.Item("StrRtnErrMsg")), UCase("BRExceptions")) Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""
                Exit Sub
            End If
            ' On a child page "BtnUp" makes the parent replay its toolbar action on its next first
            ' load.
            If ViewState("IsFromPostBack") = "True" Then
                ProcBtnUp()
                If IsChildPage Then
                    Session.Item("BtnTriggered") = "BtnUp"
                End If
                ViewState("IsFromPostBack") = "False"

                Dim strScreenId As String
                strScreenId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
                Session(strScreenId + "EntColl") = Nothing
                Session(strScreenId + "Dsflds") = Nothing

                Exit Sub
            End If
            If Not IsNothing(ViewState.Item("IsFromEvent")) Then
                ' For example "True#btnHidden" splits into "True" and "btnHidden": the flag
                ' becomes "True" and focus goes to btnHidden, while plain "True" just stays
                ' "True".
                strarrEvent = ViewState.Item("IsFromEvent").Split("#")
                Select Case strarrEvent.Length()
                    Case 0
                        ViewState.Item("IsFromEvent") = "False"
                    Case 1
                        ViewState.Item("IsFromEvent") = strarrEvent(0)
                    Case 2
                        ViewState.Item("IsFromEvent") = strarrEvent(0)
                        SetFocus(strarrEvent(1))
                End Select
            End If
            If ViewState.Item("IsFromEvent") <> "True" Then
                ' When the current action is "C" and the message is a Process message, answer "N"
                ' cancels. Otherwise, on a page with a child, the tag is kept in OprtnTagTemp and
                ' the action falls back to "M".
                If ToolTxt.Value = "C" Then
                    If Me.FnIsMsgTypeExist(UCase(Me.ViewState.Item("StrRtnErrMsg")), UCase("Process")) Then
                        If (strErrMsgVal = "N") Then
                            blnCancelClicked = True
                        ElseIf blnHasChildPage Then
                            Me.ViewState.Item("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                            Me.ViewState.Item("PreTBAction") = "M"
                        End If
                    End If
                End If
                FnRetriveFromDs()
                If blnCancelClicked Then
                    ViewState("PreTBAction") = "Z"
                    ProcCancelAction()
                ElseIf StrScrType = "V" And Me.ViewState("PreTBAction") = "V" Then
                    ViewState("PreTBAction") = "Z"
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                    FnToolbarActions(ViewState("PreTBAction"), True)
                End If
                ' Each non-event path ends with the tag and ToolTxt set to PreTBAction before the
                ' record status is updated and the previous action is restored.
                FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                ToolTxt.Value = Me.ViewState("PreTBAction")
                FnRecModifyStatus(True)
                FnChangeToPreTBAction()
            Else
                ' Event-raised messages change nothing on the screen; resetting the flag sends the
                ' next message through the toolbar path.
                Me.ViewState.Item("IsFromEvent") = "False"
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "-------- Page unload --------"
    ''' <summary>
    ''' Runs after rendering; state that must outlive the request is only what was written to
    ''' Session or ViewState.
    ''' </summary>
    Private Sub Page_Unload(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Unload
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

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region


End Class
