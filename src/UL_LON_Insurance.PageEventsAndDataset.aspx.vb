' Runs the page's ASP.NET life cycle. Page_Load checks the login and menu rights, builds or
' restores dsFlds and the caption and schema XML, and on first load replays actions that a parent
' or view screen left in session. The server-button handlers then route toolbar, GHU, hidden,
' parent, close and message-reply clicks. FnAssignToDataset and FnRetriveFromDs copy values
' between the controls and row 0 of the four dsFlds tables. ViewState and session keys prefixed
' with the screen id carry state between requests, while blnStopPageActions stops later handlers
' and PreRender's task run on a request that was turned away.
Partial Public Class UL_LON_Insurance
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Scratch row used only to give a table its first blank row. It is reassigned each time and
    ''' never read for data.
    ''' </summary>
    Dim wrkdr As DataRow
    ' Set when Page_Load stops early, so toolbar actions and tasks do not run for this request.
    Private blnStopPageActions As Boolean = False

#Region "Events"
    ''' <summary>
    ''' InitializeComponent runs during Init, before any Load work. A failure here goes to the
    ''' shared error page like every other handler.
    ''' </summary>
    Private Sub Page_Init(sender As Object, e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim StrSession As String       'A string that contains the time left on page refersh
            ' Session.Timeout is in minutes and setTimeout wants milliseconds. A 20-minute timeout
            ' gives 20*60*1000 = 1,200,000 ms before FnSessionEnded runs in the browser.
            StrSession = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & (Session.Timeout * 60 * 1000) & ")</script>"
            RegisterStartupScript("SessionExp", StrSession)

            ' With no user id in the session, the browser is sent to the login page and the rest
            ' of the load is skipped, including the storage saves at the end. blnStopPageActions
            ' makes the click handlers and PreRender skip their work for this request too.
            If Session("evUsrId") = "" Then
                Dim StrAlterScript As String
                StrAlterScript = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", StrAlterScript)
                blnStopPageActions = True
                Exit Sub
            End If

            ' On first load the page works out whether it is a child page and sets up its screen
            ' sessions. On postback the child flag comes back from ViewState instead.
            If IsPostBack = False Then   'checking weather the page is loaded for the first time or being postbacked, if postbacked than IsPostBack is true
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                IsChildPage = ViewState("IsChildPage")
            End If


            ' The session id doubles as the unique id passed to the security and audit calls.
            Session("UNQID") = Session.SessionID()
            Dim StrMnuValidty() As String
            Dim dtNow As DateTime = Now
            ' The menu check gets the unique id, the user, the menu id from the hidden
            ' query-string field, and the date and time in the same "date  time" form as the
            ' back-end round trips. It also gets the branch and the job role.
            StrMnuValidty = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, Session("evBrId"), Session("evJobRole"), StrErrMsg)

            ' Only "-1" lets the load continue. Any other result first shows element 1 as a "PB"
            ' message page and sets IsFromPostBack. When a later request arrives with that mark
            ' still set, ProcBtnUp runs instead of showing the message again.
            If Not StrMnuValidty(0) = "-1" Then
                blnStopPageActions = True
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                Else
                    ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = StrMnuValidty(1)
                    FnShowMsgPage("PB", False)
                    Exit Sub
                End If
            End If

            ' A screen type left in session by another page is moved into ViewState and the hidden
            ' field. The session entry is then cleared, so the type is picked up by one load only.
            If (Session("evScrType") <> Nothing) And (Not Trim(Session("evScrType")) = "") Then
                ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(ViewState("ScrType"))
            End If

            ' Entity values are fetched from storage here, ahead of the session refresh and the
            ' evOprtnTag checks that follow.
            GetEntColFrmStorage()
            ProcRefreshSessions()   'Refresh form session while navigating from other page

            ' A task group kept in ViewState from an earlier request is registered again on every
            ' load, because a startup script is rendered only in the response of the request that
            ' registers it.
            If ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(CStr(ViewState("OMTaskGroup")), False)
            End If

            If IsPostBack = False Then   'checking weather the page is loaded for the first time or being postbacked, if postbacked than IsPostBack is true
                BtnParent.Visible = False
                BtnClose.Visible = False
                ' An operation tag starting with "V" opens the page on a record passed in session,
                ' so the dataset is restored from there instead of being built empty with fresh
                ' entity values.
                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If

                ProcAsgnEntValues()
                ' The caption XML is parsed, adjusted in place by ProcAsgnValToCaptn, and
                ' serialized back. The result goes to objOMan and into ViewState, where the
                ' postback branch reads it instead of rebuilding it.
                StrXmlCaption = FnXMLforCaption()
                Dim objXmlCpt As New System.Xml.XmlDocument
                objXmlCpt.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(objXmlCpt)
                StrXmlCaption = objXmlCpt.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption

                ViewState("StrXmlCaption") = StrXmlCaption
                ' The schema is taken only after the dataset has been built or restored, so it
                ' describes the tables that FnAssignToDataset fills and that the reply is read
                ' back against.
                StrDetXmlSchema = dsFlds.GetXmlSchema()
                objOMan.ScrXmlSchema = StrDetXmlSchema

                ViewState("StrDetXmlSchema") = StrDetXmlSchema
                ' Each first load writes a PageLoad audit entry carrying the user, the menu id and
                ' the date.
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "PageLoad")
                'Fill the combo boxes
                FnFillcombo(CBOPolinature, "Policynatur")
                ' These lists, with the one above, must be filled before FnRetriveFromDs runs,
                ' because it selects combo items by their stored value.
                FnFillcombo(CBOPolicycover, "Policover")
                FnFillcombo(CBOInsur, "Insurtype")
                FnFillcombo(CBOProperty, "Property")
                FnFillcombo(CBOPrpayfr, "Prpayfr")

                ' In view mode the open action runs only after the dataset, captions, schema and
                ' combo lists are all in place.
                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If

                ' BtnTriggered is a one-shot flag left by an earlier request. "btnGetIt" reruns
                ' the fetch. "BtnParent" or "BtnUp", set by BtnParent_ServerClick and the
                ' message-reply handler, restores the toolbar action saved for this screen. Each
                ' flag is removed as soon as it is read.
                If Not Session("BtnTriggered") Is Nothing Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        Dim StrReturnBtnName As String
                        StrReturnBtnName = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN")
                        ' With no saved toolbar action the load ends here, so the storage saves at
                        ' the end of Page_Load are skipped for this request.
                        If StrReturnBtnName = "" Then
                            Exit Sub
                        End If
                        FnChangeColValues("evOprtnTag", StrReturnBtnName, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        ' The screen's saved dataset is parked in Session("Dsflds") before the
                        ' toolbar action runs and put back afterwards. Whatever FnToolbarActions
                        ' leaves in dsFlds is therefore replaced by the saved copy before the last
                        ' FnRetriveFromDs refills the controls.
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

                'An action pressed in view mode is handed on here: show the record viewed and do the action on it
                Dim StrCalled As String = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "CALLED")
                ' A missing entry has length 0, so only a one-letter toolbar code gets through. G,
                ' H and U go to the GHU handler and any other letter goes to FnToolbarActions,
                ' both called with True.
                If Len(StrCalled) = 1 Then
                    GetDsfldsFrmSession()
                    FnRetriveFromDs()
                    ToolTxt.Value = StrCalled
                    If InStr("GHU", StrCalled) > 0 Then FnGHUToolBarAction(StrCalled, True) Else FnToolbarActions(StrCalled, True)
                End If

                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    If IsChildPage = True Then

                        BtnParent.Visible = True
                        ' In a single-line If the colon keeps FnRetSessionVar inside the Then
                        ' part. Both the fresh dataset and the session variables are set up only
                        ' when no one-letter action was replayed above.
                        If Len(StrCalled) <> 1 Then FnInitDataset() : FnRetSessionVar()
                    Else
                        BtnClose.Visible = True
                        ' A top-level page whose toolbar code is empty or Z starts in the
                        ' cancelled state.
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()
                        End If
                    End If
                    'This function will contain other mendatory functions to be called on page initialization
                    Dim objRetVal As Object
                    ' A page-init status other than "-1" shows a message page keyed by the first
                    ' letter of the operation tag and ends the load. IsFromPostBack makes the
                    ' reply to that message call ProcBtnUp.
                    objRetVal = FnPageInitFuncs()
                    If objRetVal <> "-1" Then
                        ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If
                    FnRetriveFromDs()
                    ' The current toolbar code is put in front of the hidden value with a "#"
                    ' separator, so code "A" in front of "X" gives "A#X".
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                    ' The task group from the first load is kept as the default, separate from the
                    ' OMTaskGroup that later events replace.
                    ViewState("DefaultOMTask") = ViewState("OMTaskGroup")
                End If
                'These two statements will not occur when the page is being loaded for first time.
                'When the page loads again than it will assign the parameters value from viewstate
                'as these parameters overrides the default dataset values
            Else
                'Assink Values
                StrDetXmlSchema = ViewState("StrDetXmlSchema")
                ' On postback the schema and captions come back from ViewState and are handed to
                ' objOMan again, because Page_Unload clears these fields at the end of every
                ' request.
                StrXmlCaption = ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If
            ' Entity values and the dataset are saved on every load that reaches this point, so
            ' the next request can restore them.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    'This event will occur on the completion of the page loaded and the preparation of viewing after
    'loaded
    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Try
            Dim StrdynJs As String            'A string that contain js fro dynamically
            Dim StrScrId As String
            ' Handoff keys in session are prefixed with this screen id, so each screen reads and
            ' removes only its own.
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            ' Once a first load has used the handed-over toolbar action and the view-mode call,
            ' both keys are removed so a later load does not replay them.
            If IsPostBack = False Then   'checking weather the page is loaded for the first time or being postbacked, if postbacked than IsPostBack is true
                If (Not Session(StrScrId & "PrntTlBarAXN") Is Nothing) Then
                    Session.Remove(StrScrId & "PrntTlBarAXN")
                End If
                If (Not Session(StrScrId & "CALLED") Is Nothing) Then
                    Session.Remove(StrScrId & "CALLED")
                End If
            End If
            'Execute the task
            If Not blnStopPageActions AndAlso IsStartupScriptRegistered("ExecuteTask") = False Then
                FnExecuteTask(True)
            End If

            'generating javascript  at runtime
            StrdynJs = "<script language=JavaScript>"
            StrdynJs = StrdynJs & "fnOnProcessEnd();<"
            StrdynJs = StrdynJs & "/script>"
            RegisterStartupScript("OnProcessEnd", StrdynJs)
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    'This event is called on the unloading of the page
    Private Sub Page_Unload(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Unload
        ' Drops the references the page fields hold once the response is finished; a new page
        ' object serves the next request.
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
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    'This event will occur on the server's tool bar buttons click
    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            ' A request stopped in Page_Load does no toolbar work. Otherwise the trimmed code in
            ' ToolTxt picks the action, with False marking a click rather than a replay from
            ' Page_Load.
            If blnStopPageActions Then Exit Sub
            'calling the procedure for toolbar buttons events
            FnToolbarActions(ToolTxt.Value.Trim, False)
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    'This event will occur on the server hidden button's click
    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        ' Checked before the Try, so a stopped request leaves without any back-end call.
        If blnStopPageActions Then Exit Sub
        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            Dim ObjReturn As Object

            ' The click is reported to the back end. A status other than "-1" shows its message
            ' and records "True#btnHidden" so the reply can restore focus here. "-1" refills the
            ' controls and registers any script the back end sent in evOMSplValue.
            ObjReturn = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If ObjReturn <> "-1" Then
                ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
            Else
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()
                If Not FnRtnColValue("evOMSplValue") = "" Then
                    Dim StrSplValue As String
                    StrSplValue = FnRtnColValue("evOMSplValue")
                    RegisterStartupScript("btnHidden", StrSplValue)
                End If
            End If
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    'This event will occur on the server's GUH button's click
    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            If blnStopPageActions Then Exit Sub
            'This function will perform all the neccessary action after the GHU button is clicked
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim, False)
            End If
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    'This event will occur on the server's butoon click which will occur when trying to view parent page
    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ' The flag is set after ProcBtnUp, and a later first load of this page reads it to
            ' restore the saved toolbar action.
            ProcBtnUp()
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    'This event occurs while clicking the server button Close 
    Private Sub BtnClose_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    'This event is going to be called when an element is trying to retrive from the database
    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    'This event occurs on the server button, btnHdnErrMsg_ServerClick to take action depending upon the message whice occured while saving, deleting process executes
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Dim StrFocusId() As String
            Dim BtnTextValue As String
            ' HdnErrMsgvalue holds the user's answer to the message page, and each branch below
            ' handles one kind of message.
            BtnTextValue = HdnErrMsgvalue.Value
            ' Y confirms an override. The previous operation tag is restored and the toolbar
            ' action runs again with blnAllowOverride set to True. The answer is then cleared so
            ' it cannot be acted on twice.
            If BtnTextValue = "Y" Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""

            ElseIf ViewState("IsFromPostBack") = "True" Then
                ProcBtnUp()
                If IsChildPage = True Then
                    Session("BtnTriggered") = "BtnUp"
                End If

                ViewState("IsFromPostBack") = "False"
                Exit Sub
            Else
                ' IsFromEvent is "True#control" after an event message. Splitting on "#" gives two
                ' parts, so it becomes "True" and focus goes back to that control. A value without
                ' "#", such as "False", is kept as it is.
                If Not IsNothing(ViewState("IsFromEvent")) Then
                    StrFocusId = ViewState("IsFromEvent").Split("#")

                    Select Case StrFocusId.Length
                        Case 0
                            ViewState("IsFromEvent") = "False"

                        Case 1
                            ViewState("IsFromEvent") = StrFocusId(0)
                        Case 2
                            ViewState("IsFromEvent") = StrFocusId(0)
                            SetFocus(StrFocusId(1))
                    End Select
                End If

                ' A message that did not come from a control event takes the page back to the
                ' toolbar action in force before it.
                If ViewState("IsFromEvent") <> "True" Then
                    ' For toolbar code C with a Process-type message on a page that has child
                    ' pages, the current operation tag is kept in OprtnTagTemp and the previous
                    ' action is forced to M.
                    If ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), "Process") Then
                            If blnHasChildPage = True Then
                                ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                ViewState("PreTBAction") = "M"
                            End If
                        End If
                    End If
                    ' Controls are refilled from the dataset first. Then the operation tag and
                    ' ToolTxt go back to PreTBAction and the record is marked modified before the
                    ' toolbar state is restored.
                    FnRetriveFromDs()
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                    ToolTxt.Value = ViewState("PreTBAction")
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()
                Else
                    ' An event message needs no toolbar change, so the marker is only cleared.
                    ViewState("IsFromEvent") = "False"
                End If
            End If
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "Dataset Functions"
    ''' <summary>
    ''' Builds the dataset's four tables, each with a single row: the columns that FnClearDataset
    ''' resets, and the branch that the key fields carry.
    ''' </summary>
    Function FnInitDataset()
        Try
            ' A new dataset named DETAIL replaces any existing one, so any previous values are
            ' discarded.
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"
            dsFlds.Tables.Add("SAM_tERT")
            ' The row is added before the columns. Columns added afterwards give that existing row
            ' DBNull in every new field, which FnRetriveFromDs reads through FnChkDBNull.
            wrkdr = dsFlds.Tables("SAM_tERT").NewRow()
            dsFlds.Tables("SAM_tERT").Rows.Add(wrkdr)
            With dsFlds.Tables("SAM_tERT").Columns
                ' Every column is a string, including dates and amounts, so values travel as the
                ' text shown in the controls. Each key appears twice, for example DBrID and BrID,
                ' matching the DTXT and TXT controls.
                .Add("DBrID", Type.GetType("System.String"))
                .Add("BrID", Type.GetType("System.String"))
                .Add("DPrdID", Type.GetType("System.String"))
                .Add("PrdID", Type.GetType("System.String"))
                .Add("DAcctID", Type.GetType("System.String"))
                .Add("AcctID", Type.GetType("System.String"))
                .Add("cusid", Type.GetType("System.String"))
                .Add("Acctname", Type.GetType("System.String"))
                .Add("Accstatus", Type.GetType("System.String"))
                .Add("Disbstat", Type.GetType("System.String"))
                .Add("Lontenure", Type.GetType("System.String"))
                .Add("Expdate", Type.GetType("System.String"))
                .Add("Insuexecby", Type.GetType("System.String"))
                .Add("Comminu", Type.GetType("System.String"))
                .Add("Loanroi", Type.GetType("System.String"))
                .Add("Loanemi", Type.GetType("System.String"))
                .Add("cersai", Type.GetType("System.String"))
                .Add("Property", Type.GetType("System.String"))
                .Add("Polino", Type.GetType("System.String"))
                .Add("Policynatur", Type.GetType("System.String"))
                .Add("Policover", Type.GetType("System.String"))
                .Add("Insurtype", Type.GetType("System.String"))
                .Add("Polibene", Type.GetType("System.String"))
                .Add("policer", Type.GetType("System.String"))
                .Add("Policostdt", Type.GetType("System.String"))
                .Add("Policoendt", Type.GetType("System.String"))
                .Add("Poliprstdt", Type.GetType("System.String"))
                .Add("Poliprendt", Type.GetType("System.String"))
                .Add("Lstprpaidt", Type.GetType("System.String"))
                .Add("Lstnxtdudt", Type.GetType("System.String"))
                .Add("MarBui", Type.GetType("System.String"))
                .Add("Preamt", Type.GetType("System.String"))
                .Add("Gsttax", Type.GetType("System.String"))
                .Add("Toprem", Type.GetType("System.String"))
                .Add("Prpayfr", Type.GetType("System.String"))
                .Add("Polinomi", Type.GetType("System.String"))
                .Add("Popapar", Type.GetType("System.String"))
                .Add("Addicovdet", Type.GetType("System.String"))
                .Add("Addrdetail", Type.GetType("System.String"))
                .Add("Processedby", Type.GetType("System.String"))
                .Add("ID", Type.GetType("System.String"))
                .Add("contdet", Type.GetType("System.String"))
                .Add("Attach", Type.GetType("System.String"))
            End With
            ' TBLCONTROL carries only the operating branch, taken from the hidden HDNOprBrID
            ' field.
            dsFlds.Tables.Add("TBLCONTROL")
            wrkdr = dsFlds.Tables("TBLCONTROL").NewRow()
            dsFlds.Tables("TBLCONTROL").Rows.Add(wrkdr)
            With dsFlds.Tables("TBLCONTROL").Columns
                .Add("OprBrID", Type.GetType("System.String"))
            End With
            ' TBLCONTROLDEF holds the three hidden-field values that FnClearCtls empties.
            dsFlds.Tables.Add("TBLCONTROLDEF")
            wrkdr = dsFlds.Tables("TBLCONTROLDEF").NewRow()
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(wrkdr)
            With dsFlds.Tables("TBLCONTROLDEF").Columns
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
            End With
            ' TBLOMTASK's columns hold per-control instructions. FnAssignToDataset clears it
            ' instead of filling it from controls, and FnRetriveFromDs reads it through
            ' FnGetOMTaskGroup.
            dsFlds.Tables.Add("TBLOMTASK")
            wrkdr = dsFlds.Tables("TBLOMTASK").NewRow()
            dsFlds.Tables("TBLOMTASK").Rows.Add(wrkdr)
            With dsFlds.Tables("TBLOMTASK").Columns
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

    Function FnAssignToDataset()
        Try
            ' Each table gets a blank row if it has none, so Rows(0) exists before it is written.
            If dsFlds.Tables("SAM_tERT").Rows.Count <= 0 Then
                wrkdr = dsFlds.Tables("SAM_tERT").NewRow()
                dsFlds.Tables("SAM_tERT").Rows.Add(wrkdr)
            End If
            With dsFlds.Tables("SAM_tERT").Rows(0)
                .Item("DBrID") = DTXTBrID.Text
                .Item("BrID") = TXTBrID.Text
                .Item("DPrdID") = DTXTPrdID.Text
                .Item("PrdID") = TXTPrdID.Text
                .Item("DAcctID") = DTXTAcctID.Text
                .Item("AcctID") = TXTAcctID.Text
                .Item("cusid") = TXTcusid.Text
                .Item("Acctname") = TXTAcctname.Text
                .Item("Accstatus") = TxtAccstatus.Text
                .Item("Disbstat") = TXTDisbsta.Text
                .Item("Lontenure") = TXTLotenure.Text
                .Item("Expdate") = TXTLoexpdate.Text
                .Item("Insuexecby") = TXTInsuexeby.Text
                .Item("Comminu") = TXTCommni.Text
                .Item("Loanroi") = TXTLoanroi.Text
                .Item("Loanemi") = TXTLoanemi.Text
                ' Combos store the selected item's value rather than its display text, and
                ' FnRetriveFromDs selects by that same value.
                .Item("Property") = CBOProperty.SelectedItem.Value.ToString()
                .Item("Polino") = TXTPolino.Text
                .Item("Policynatur") = CBOPolinature.SelectedItem.Value.ToString()
                .Item("Policover") = CBOPolicycover.SelectedItem.Value.ToString()
                .Item("Insurtype") = CBOInsur.SelectedItem.Value.ToString()
                .Item("Polibene") = TXTPolicybene.Text
                .Item("policer") = TXTpolicerno.Text
                .Item("Policostdt") = TTDPocostdt.Text
                .Item("Policoendt") = TTDPocoendt.Text
                .Item("Poliprstdt") = TTDPoprstdt.Text
                .Item("Poliprendt") = TTDPoprendt.Text
                .Item("Lstprpaidt") = TTDLstprdt.Text
                .Item("Lstnxtdudt") = TTDNxtdudt.Text
                .Item("MarBui") = TXTMarBui.Text
                .Item("Preamt") = TXTPremamt.Text
                .Item("Gsttax") = TXTGsttax.Text
                .Item("Toprem") = TXTTopre.Text
                .Item("Prpayfr") = CBOPrpayfr.SelectedItem.Value.ToString()
                .Item("Polinomi") = TXTPolinomi.Text
                .Item("Popapar") = TXTPopapar.Text
                .Item("Addicovdet") = TXTAddicov.Text
                .Item("Addrdetail") = TXTAddetail.Text
                .Item("Processedby") = TXTProcessedby.Text
                .Item("ID") = TXTId.Text
                .Item("contdet") = TXTCondet.Text
                ' The attachment column takes the label's text, the file name shown on the page.
                .Item("Attach") = lblfilename.Text
            End With
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                wrkdr = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(wrkdr)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("OprBrID") = HDNOprBrID.Value
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                wrkdr = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(wrkdr)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value
                .Item("URL") = HDN_URL.Value
                .Item("DynTlBrChange") = HdnDynTlBrChange.Value
            End With
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                wrkdr = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(wrkdr)
            End If
            ' TBLOMTASK is given a row if needed and then reset by ProcClearOMTaskDS.
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function

    Function FnRetriveFromDs()
        Try
            ' The status-bar texts come from entity values rather than from the dataset, and they
            ' are set before any table is read.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")
            If dsFlds.Tables("SAM_tERT").Rows.Count <= 0 Then
                wrkdr = dsFlds.Tables("SAM_tERT").NewRow()
                dsFlds.Tables("SAM_tERT").Rows.Add(wrkdr)
            End If
            With dsFlds.Tables("SAM_tERT").Rows(0)
                ' Each field passes through FnChkDBNull with "String" before it reaches a control,
                ' since a freshly built row holds DBNull in every column.
                DTXTBrID.Text = FnChkDBNull(.Item("DBrID"), "String")
                TXTBrID.Text = FnChkDBNull(.Item("BrID"), "String")
                DTXTPrdID.Text = FnChkDBNull(.Item("DPrdID"), "String")
                TXTPrdID.Text = FnChkDBNull(.Item("PrdID"), "String")
                DTXTAcctID.Text = FnChkDBNull(.Item("DAcctID"), "String")
                TXTAcctID.Text = FnChkDBNull(.Item("AcctID"), "String")
                TXTcusid.Text = FnChkDBNull(.Item("cusid"), "String")
                TXTAcctname.Text = FnChkDBNull(.Item("Acctname"), "String")
                TxtAccstatus.Text = FnChkDBNull(.Item("Accstatus"), "String")
                TXTDisbsta.Text = FnChkDBNull(.Item("Disbstat"), "String")
                TXTLotenure.Text = FnChkDBNull(.Item("Lontenure"), "String")
                TXTLoexpdate.Text = FnChkDBNull(.Item("Expdate"), "String")
                TXTInsuexeby.Text = FnChkDBNull(.Item("Insuexecby"), "String")
                TXTCommni.Text = FnChkDBNull(.Item("Comminu"), "String")
                TXTLoanroi.Text = FnChkDBNull(.Item("Loanroi"), "String")
                TXTLoanemi.Text = FnChkDBNull(.Item("Loanemi"), "String")
                ' Each combo's selection is cleared before the item with the stored value is
                ' selected, so only one item ends up selected. The lists must already be filled,
                ' as Page_Load does on first load before calling this.
                CBOProperty.ClearSelection()
                CBOProperty.Items.FindByValue(FnChkDBNull(.Item("Property"), "String")).Selected = True
                TXTPolino.Text = FnChkDBNull(.Item("Polino"), "String")
                CBOPolinature.ClearSelection()
                CBOPolinature.Items.FindByValue(FnChkDBNull(.Item("Policynatur"), "String")).Selected = True
                CBOPolicycover.ClearSelection()
                CBOPolicycover.Items.FindByValue(FnChkDBNull(.Item("Policover"), "String")).Selected = True
                CBOInsur.ClearSelection()
                CBOInsur.Items.FindByValue(FnChkDBNull(.Item("Insurtype"), "String")).Selected = True
                TXTPolicybene.Text = FnChkDBNull(.Item("Polibene"), "String")
                TXTpolicerno.Text = FnChkDBNull(.Item("policer"), "String")
                TTDPocostdt.Text = FnChkDBNull(.Item("Policostdt"), "String")
                TTDPocoendt.Text = FnChkDBNull(.Item("Policoendt"), "String")
                TTDPoprstdt.Text = FnChkDBNull(.Item("Poliprstdt"), "String")
                TTDPoprendt.Text = FnChkDBNull(.Item("Poliprendt"), "String")
                TTDLstprdt.Text = FnChkDBNull(.Item("Lstprpaidt"), "String")
                TTDNxtdudt.Text = FnChkDBNull(.Item("Lstnxtdudt"), "String")
                TXTMarBui.Text = FnChkDBNull(.Item("MarBui"), "String")
                TXTPremamt.Text = FnChkDBNull(.Item("Preamt"), "String")
                TXTGsttax.Text = FnChkDBNull(.Item("Gsttax"), "String")
                TXTTopre.Text = FnChkDBNull(.Item("Toprem"), "String")
                CBOPrpayfr.ClearSelection()
                CBOPrpayfr.Items.FindByValue(FnChkDBNull(.Item("Prpayfr"), "String")).Selected = True
                TXTPolinomi.Text = FnChkDBNull(.Item("Polinomi"), "String")
                TXTPopapar.Text = FnChkDBNull(.Item("Popapar"), "String")
                TXTAddicov.Text = FnChkDBNull(.Item("Addicovdet"), "String")
                TXTAddetail.Text = FnChkDBNull(.Item("Addrdetail"), "String")
                TXTProcessedby.Text = FnChkDBNull(.Item("Processedby"), "String")
                TXTId.Text = FnChkDBNull(.Item("ID"), "String")
                TXTCondet.Text = FnChkDBNull(.Item("contdet"), "String")
                lblfilename.Text = FnChkDBNull(.Item("Attach"), "String")
            End With
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                wrkdr = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(wrkdr)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                HDNOprBrID.Value = FnChkDBNull(.Item("OprBrID"), "String")
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                wrkdr = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(wrkdr)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
                HdnDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
            End With
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                wrkdr = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(wrkdr)
            End If
            ' FnGetOMTaskGroup reads TBLOMTASK last, after every control has been given its value.
            FnGetOMTaskGroup(dsFlds)
        Catch
            Throw
        End Try
    End Function
#End Region

    Function FnClearParentFrmCtls()
        Try
        Catch
            Throw
        End Try
    End Function

    Function FnClearCtls()
        Try
            ' Only the three hidden fields behind TBLCONTROLDEF are cleared here; FnClearKeyCtls
            ' empties the entry fields.
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""
        Catch
            Throw
        End Try
    End Function

    Function FnClearParentFrmKeyCtls()
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' As on the valuation page, the branch stays filled after a clear.
    ''' </summary>
    Function FnClearKeyCtls()
        Try
            ' Besides product and account, every detail field is emptied here as well, and each
            ' combo is left with no selection.
            DTXTPrdID.Text = ""
            TXTPrdID.Text = ""
            DTXTAcctID.Text = ""
            TXTAcctID.Text = ""
            TXTcusid.Text = ""
            TXTAcctname.Text = ""
            TxtAccstatus.Text = ""
            TXTDisbsta.Text = ""
            TXTLotenure.Text = ""
            TXTLoexpdate.Text = ""
            TXTInsuexeby.Text = ""
            TXTCommni.Text = ""
            TXTLoanroi.Text = ""
            TXTLoanemi.Text = ""
            CBOProperty.ClearSelection()
            TXTPolino.Text = ""
            CBOPolinature.ClearSelection()
            CBOPolicycover.ClearSelection()
            CBOInsur.ClearSelection()
            TXTPolicybene.Text = ""
            TXTpolicerno.Text = ""
            TTDPocostdt.Text = ""
            TTDPocoendt.Text = ""
            TTDPoprstdt.Text = ""
            TTDPoprendt.Text = ""
            TTDLstprdt.Text = ""
            TTDNxtdudt.Text = ""
            TXTMarBui.Text = ""
            TXTPremamt.Text = ""
            TXTGsttax.Text = ""
            TXTTopre.Text = ""
            CBOPrpayfr.ClearSelection()
            TXTPolinomi.Text = ""
            TXTPopapar.Text = ""
            TXTAddicov.Text = ""
            TXTAddetail.Text = ""
            TXTProcessedby.Text = ""
            TXTId.Text = ""
            TXTCondet.Text = ""
            lblfilename.Text = ""
        Catch
            Throw
        End Try
    End Function

    Function FnFocusToFirstCtl()
        Try
        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function

    Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            ' One Enabled state is applied to every non-key field, including the attachment label.
            ' TXTBrID, TXTPrdID and TXTAcctID are left to FnEnableKeyCtls, and neither method sets
            ' the D-prefixed controls.
            TXTcusid.Enabled = Enabled
            TXTAcctname.Enabled = Enabled
            TxtAccstatus.Enabled = Enabled
            TXTDisbsta.Enabled = Enabled
            TXTLotenure.Enabled = Enabled
            TXTLoexpdate.Enabled = Enabled
            TXTInsuexeby.Enabled = Enabled
            TXTCommni.Enabled = Enabled
            TXTLoanroi.Enabled = Enabled
            TXTLoanemi.Enabled = Enabled
            CBOProperty.Enabled = Enabled
            TXTPolino.Enabled = Enabled
            CBOPolinature.Enabled = Enabled
            CBOPolicycover.Enabled = Enabled
            CBOInsur.Enabled = Enabled
            TXTPolicybene.Enabled = Enabled
            TXTpolicerno.Enabled = Enabled
            TTDPocostdt.Enabled = Enabled
            TTDPocoendt.Enabled = Enabled
            TTDPoprstdt.Enabled = Enabled
            TTDPoprendt.Enabled = Enabled
            TTDLstprdt.Enabled = Enabled
            TTDNxtdudt.Enabled = Enabled
            TXTMarBui.Enabled = Enabled
            TXTPremamt.Enabled = Enabled
            TXTGsttax.Enabled = Enabled
            TXTTopre.Enabled = Enabled
            CBOPrpayfr.Enabled = Enabled
            TXTPolinomi.Enabled = Enabled
            TXTPopapar.Enabled = Enabled
            TXTAddicov.Enabled = Enabled
            TXTAddetail.Enabled = Enabled
            TXTProcessedby.Enabled = Enabled
            TXTId.Enabled = Enabled
            TXTCondet.Enabled = Enabled
            lblfilename.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function

    Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function

    Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            ' Only the three key entry boxes change; their D-prefixed counterparts keep whatever
            ' state they already had.
            TXTBrID.Enabled = Enabled
            TXTPrdID.Enabled = Enabled
            TXTAcctID.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function

End Class
