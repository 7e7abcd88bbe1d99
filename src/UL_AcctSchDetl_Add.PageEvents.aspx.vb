' Runs the request cycle of a Web Forms data-entry page. Page_Load checks the login and menu
' authority, then either builds the page on first load or restores it on postback. On first load
' it builds the field dataset and captions, fills the combos and replays any action another screen
' handed over through session keys scoped by the screen id. The hidden-button handlers run
' toolbar, task and error-acknowledgement steps, and Page_PreRender then queues pending tasks and
' the end-of-process script. ASP.NET runs Load, then the event handlers, then PreRender, so
' blnStopPageActions set in Page_Load stops the later steps, and ViewState flags such as
' IsFromPostBack, IsFromEvent and PreTBAction carry state between postbacks.
Imports System.Xml

Partial Public Class UL_AcctSchDetl_Add
    Inherits System.Web.UI.Page

    ' Set when Page_Load stops early, so toolbar actions and tasks do not run for this request.
    Private blnStopPageActions As Boolean = False

#Region "UI EVENTS"
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Try

            Dim StrScriptSession As String
            Dim SMSIds() As String
            Dim StrScriptLogin As String
            Dim XmlDOM As XmlDocument
            Dim PrntAXN As String
            Dim ErrStatus As Object
            ' Session.Timeout is in minutes and setTimeout needs milliseconds, so 20 minutes
            ' becomes 20 * 60 * 1000 = 1,200,000 ms before FnSessionEnded runs in the browser.
            StrScriptSession = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & (Session.Timeout * 60 * 1000) & ")</script>"
            RegisterStartupScript("SessionExp", StrScriptSession)
            ' A missing session value also compares equal to "" under VB's loose comparison, so an
            ' expired session is sent to login as well.
            If Session("evUsrId") = "" Then
                StrScriptLogin = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", StrScriptLogin)
                blnStopPageActions = True
                Exit Sub
            End If
            If Not IsPostBack Then
                'Cancel Any Running Process Which has not stopped During Previous PageLeave
                FnVerifyChildPage()

                FnInitScrSessions()
            Else
                IsChildPage = ViewState("IsChildPage")
            End If
            ' The session id is stored as UNQID and passed to the authority check and the audit
            ' call below.
            Session("UNQID") = Session.SessionID
            'Check Whether the user has authority to View the Screen
            SMSIds = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Date.Today, Global_asax.DateFormat) & "  " & Now.TimeOfDay.ToString, Session("evBrId"), Session("evJobRole"), StrErrMsg)
            ' "-1" in the first slot means access is granted, and any other value puts the message
            ' text in the second slot. The first denial shows the message and sets IsFromPostBack;
            ' a request that arrives with that flag already set goes straight up through
            ' ProcBtnUp.
            If SMSIds(0) <> "-1" Then
                blnStopPageActions = True
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                Else
                    Me.ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = SMSIds(1)
                    FnShowMsgPage("PB", False)
                End If
                Exit Sub
            End If
            ' evScrType is used once: it is copied into ViewState and the hidden field, then
            ' blanked so another screen does not pick it up.
            If (Session("evScrType") <> Nothing) And Trim(Session("evScrType")) <> "" Then
                Me.ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(ViewState("ScrType"))
            End If
            'Get Entire Collection From Storage
            GetEntColFrmStorage()

            'Refresh Session Variables
            ProcRefreshSessions()

            If Not IsPostBack Then

                If IsChildPage = False Then
                    BtnParent.Visible = False
                End If
                BtnClose.Visible = False

                ' An operation tag starting with "V" reuses the dataset already stored in session,
                ' and any other tag builds a fresh field list and entity variables.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then

                    'Load all Field List from XML
                    FnInitDataset()

                    'Initialising The Entity Variable
                    procInitEntVar()
                Else
                    'Get Dsflds from Session from GridView
                    GetDsfldsFrmSession()
                End If
                'Assigning Entity Variable values from Entity Collection
                ProcAsgnEntValues()

                'Getting the Caption Values by setting language preference
                StrXmlCaption = FnXMLforCaption()
                ' The caption XML is parsed so ProcAsgnValToCaptn can change it, then serialised
                ' back into StrXmlCaption.
                XmlDOM = New XmlDocument
                XmlDOM.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(XmlDOM)
                StrXmlCaption = XmlDOM.InnerXml

                'Assgning the Caption for the Fields 
                objOMan.ScrXmlCaption = StrXmlCaption
                ' Caption and schema are kept in ViewState because postbacks skip this block and
                ' restore both from there in the Else branch.
                Me.ViewState("StrXmlCaption") = StrXmlCaption
                StrDetXmlSchema = dsFlds.GetXmlSchema

                'Adding Df Xml Schema to OM to create Df DataTables in OM
                objOMan.ScrXmlSchema = StrDetXmlSchema
                Me.ViewState("StrDetXmlSchema") = StrDetXmlSchema

                'Audit Trail
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Date.Today, Global_asax.DateFormat), "PageLoad")

                'Fill Combos
                FnFillcombo(CBORevType, "RevType")
                ' Each combo is filled from a named lookup, and CBOConPrepay and CBOconEMI share
                ' the same "FRZ" list.
                FnFillcombo(CBOPurPose, "LnReph")
                FnFillcombo(CBOConPrepay, "FRZ")
                FnFillcombo(CBOReOptn, "LnReOptn")
                Format(TTDRevDate.Text, Global_asax.DateFormat)
                FnFillcombo(CBOTenureOptn, "TenureOptn")
                FnFillcombo(CBORevIntVariance, "IntVar")
                FnFillcombo(CBOconEMI, "FRZ")

                'Check and Set Operational Tag in case of New record generated 
                'from other screen which calls Clnt_AcctSch_Add
                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ' For "V" tags the view-open action runs before any retrieval or hand-off
                    ' below, so those steps see the view state.
                    ProcViewPgOpenAction()
                End If

                'Execute Getit action if Retrieval is triggered from previous page
                If Not (Session("BtnTriggered") Is Nothing) Then
                    ' BtnTriggered is set by BtnParent or by the error-acknowledgement handler,
                    ' and it is removed before acting so the action runs only once.
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        PrntAXN = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN")
                        ' With no stored parent action Page_Load ends here, which also skips the
                        ' storage and session writes at its end.
                        If PrntAXN = "" Then
                            Exit Sub
                        Else
                            'Calling Toolbar Action
                            FnChangeColValues("evOprtnTag", PrntAXN, False)
                            ' Order matters here: the tag is set, collection and dataset are
                            ' reloaded, the screen-scoped dataset is copied to the shared "Dsflds"
                            ' key, the task runs and the toolbar action replays. Only then is the
                            ' dataset read back and the shared key removed.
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
                End If

                'An action pressed in view mode is handed on here: show the record viewed and do the action on it
                Dim StrCalled As String = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "CALLED")
                ' A one-character value is a toolbar letter handed over from the view page; an
                ' empty or missing value has length 0 and skips the hand-off.
                If Len(StrCalled) = 1 Then
                    'The view page's dataset has fewer columns: its values are read into this page's own
                    dsFlds.Clear()
                    ' ReadXml with IgnoreSchema loads the values into this page's existing columns
                    ' and drops data the schema does not match.
                    dsFlds.ReadXml(New IO.StringReader(Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "Dsflds").GetXml), XmlReadMode.IgnoreSchema)
                    FnRetriveFromDs()
                    ToolTxt.Value = StrCalled
                    ' "G", "H" and "U" are found in "GHU" (for example "H" gives position 2) and
                    ' go to FnGHUToolBarAction; any other letter, such as "M", gives 0 and goes to
                    ' FnToolbarActions.
                    If InStr("GHU", StrCalled) > 0 Then FnGHUToolBarAction(StrCalled, True) Else FnToolbarActions(StrCalled, True)
                End If

                'Check and Set Operational Tag in case of New record generated 
                'from other screen which calls Clnt_AcctSch_Add
                'Now moved after the If Cnd bcz if FnGetIt() is called from the prevpage, then the tag must be passed first before further processing
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    If IsChildPage = True Then
                        BtnParent.Visible = True
                        ' The dataset is reinitialised only when no hand-off happened, so values
                        ' just read from the view page are not overwritten.
                        If Len(StrCalled) <> 1 Then FnInitDataset() : FnRetSessionVar()
                    Else
                        BtnClose.Visible = True
                        ' An empty toolbar value or "Z" on a top-level page runs the cancel action
                        ' to reset the form.
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()
                        End If
                    End If

                    ' FnPageInitFuncs returns "-1" on success; any other value is shown as a
                    ' message and ends the load.
                    ErrStatus = FnPageInitFuncs()
                    If ErrStatus <> "-1" Then
                        Me.ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If

                    FnRetriveFromDs()
                    ' The current toolbar letter is prefixed with "#": ToolTxt "A" and an existing
                    ' value "X" give "A#X".
                    HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value

                    ' The task group present after first load is saved as DefaultOMTask.
                    Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")
                End If

            Else
                'Retrieve the Dsflds in case of bubbled events

                StrDetXmlSchema = ViewState("StrDetXmlSchema")
                StrXmlCaption = ViewState("StrXmlCaption")

                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema

                'Get Entity Column collection from action storage
                GetEntColFrmStorage()

                'Get Dsflds from Session
                GetDsfldsFrmSession()

            End If

            ' Every request that reaches here writes the collection and dataset back, so the next
            ' postback's GetEntColFrmStorage and GetDsfldsFrmSession see this request's changes.
            AsgnEntColintoStorage() 'Move Local Collection to Action Storage

            'Assign Dsflds into Session
            AsgnDsfldsintoSession()
            ' The page caption depends only on the menu id: LM902, LM903 and LM35 each set a fixed
            ' title, and other ids keep the existing one.
            If HdnMenuID.Value = "LM902" Then
                LTXTPGCaption.Text = "PEMI To PEMI"
            ElseIf HdnMenuID.Value = "LM903" Then
                LTXTPGCaption.Text = "EMI To EMI"
            ElseIf HdnMenuID.Value = "LM35" Then
                LTXTPGCaption.Text = "PEMI To EMI"
            End If
            ' In toolbar mode "U" the repayment calculation button is disabled.
            If ToolTxt.Value = "U" Then
                BTNRepayCalc.Disabled = True
            End If
        Catch ex As Exception
            ' Every handler in this page follows the same error path: publish the exception, store
            ' a language-specific message in session and redirect to the shared error page.
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    ''' <summary>
    ''' Runs after Page_Load and the event handlers of the same request.
    ''' </summary>
    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Dim StrScriptProcEnd As String
        Try
            Dim StrParentId As String
            'Get ParentId from Query String
            StrParentId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)

            ' The parent action and view hand-off keys have been read by Page_Load by now, so they
            ' are removed on first load to keep a later fresh load of the same screen id from
            ' replaying them.
            If Not IsPostBack Then
                If Not (Session(StrParentId & "PrntTlBarAXN") Is Nothing) Then
                    Session.Remove(StrParentId & "PrntTlBarAXN")
                End If
                If Not (Session(StrParentId & "CALLED") Is Nothing) Then
                    Session.Remove(StrParentId & "CALLED")
                End If
            End If

            ' Checking for the registered "ExecuteTask" script keeps the task from being queued
            ' twice in one request.
            If Not blnStopPageActions AndAlso Not IsStartupScriptRegistered("ExecuteTask") Then
                FnExecuteTask(True)
            End If

            'If Any ToolBar Action is valid and not completed ,that is being Reset after PostBack.
            'Then this line will execute automatically OMTaskGroup Processing
            If Not blnStopPageActions AndAlso Me.ViewState("OMTaskGroup") <> Nothing Then
                ' A task group left in ViewState by an earlier step is started again here, so an
                ' action that was still running continues after the postback.
                ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)
            End If

            StrScriptProcEnd = "<script language=JavaScript>"
            ' The script tag is built in pieces and registered last, so fnOnProcessEnd runs after
            ' the other startup scripts of this request.
            StrScriptProcEnd += "fnOnProcessEnd();<"
            StrScriptProcEnd += "/script>"
            RegisterStartupScript("OnProcessEnd", StrScriptProcEnd)
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Runs the toolbar action whose letter the client placed in ToolTxt, unless Page_Load stopped
    ''' the request.
    ''' </summary>
    Private Sub btnToolHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            If blnStopPageActions Then Exit Sub
            FnToolbarActions(ToolTxt.Value.Trim(), False)
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Runs the server part of the hidden button's UI event and shows any returned message.
    ''' </summary>
    Private Sub btnHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        If blnStopPageActions Then Exit Sub
        Try
            Dim ErrStatus As Object
            Dim strMsg As String
            ErrStatus = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            ' "True#btnHidden" lets btnHdnErrMsg_ServerClick return focus to this control once the
            ' user dismisses the message.
            If ErrStatus <> "-1" Then 'Show Error message into the Page if Returns Error Msg
                Me.ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            If FnRtnColValue("evOMSplValue") <> "" Then
                strMsg = FnRtnColValue("evOMSplValue")
                ' evOMSplValue is registered as a startup script exactly as returned.
                RegisterStartupScript("btnHidden", strMsg)
            End If
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Hidden value "1" cancels: both toolbar fields become "Z" and the previous toolbar state is
    ''' restored. Otherwise the G/H/U toolbar action in ToolTxt runs.
    ''' </summary>
    Private Sub btnGHUHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            If blnStopPageActions Then Exit Sub
            If HdnErrMsgvalue.Value = "1" Then

                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()

            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim(), False)

            End If
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnParent_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ' BtnTriggered is read by Page_Load on the next first load, which then replays the
            ' parent's stored toolbar action.
            ProcBtnUp()
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnClose_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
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
    ''' Runs after the user answers a message; HdnErrMsgvalue holds the answer, for example "Y" or
    ''' "N".
    ''' </summary>
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Dim IsFromOMError As Boolean = False
            Dim MsgID As String = HdnErrMsgvalue.Value
            Dim StrScrId As String
            Dim ChildEvents() As String

            ' A "Y" answer to a business-rule exception allows an override and reruns the toolbar
            ' action under the previous operation tag.
            If MsgID = "Y" And FnIsMsgTypeExist(UCase(Me.ViewState("StrRtnErrMsg")), UCase("BRExceptions")) Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim(), True)
                HdnErrMsgvalue.Value = ""
                Exit Sub
            ElseIf Me.ViewState("IsFromPostBack") = "True" Then
                ProcBtnUp()
                If IsChildPage = True Then
                    Session("BtnTriggered") = "BtnUp"
                End If
                Me.ViewState("IsFromPostBack") = "False"

                StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
                Session(StrScrId & "EntColl") = Nothing

                Session(StrScrId & "Dsflds") = Nothing
                Exit Sub
            ElseIf Not IsNothing(Me.ViewState("IsFromEvent")) Then
                'If the script is previously not completed becoz of Prb with a Control whose event was called invoking the current event
                'The following code INITIALIZES the Control and rets the Focus to it. 
                'Then only the current event is invoked.
                ChildEvents = Me.ViewState("IsFromEvent").Split("#")
                ' A value such as "True#BTNRateofInterest" splits into two parts: the flag is kept
                ' as "True" and focus returns to the named control. A value with one part, such as
                ' "False", is stored unchanged.
                Select Case ChildEvents.Length
                    Case 0
                        Me.ViewState("IsFromEvent") = "False"
                    Case 1
                        Me.ViewState("IsFromEvent") = ChildEvents(0)
                    Case 2
                        Me.ViewState("IsFromEvent") = ChildEvents(0)
                        SetFocus(ChildEvents(1))
                End Select
            End If

            ' "True" means the message came from a control event, so the toolbar state is left
            ' alone and the flag is reset.
            If Me.ViewState("IsFromEvent") <> "True" Then
                ' For a "C" action that raised a process message, "N" cancels the action.
                ' Otherwise, if a child page exists, the current tag is kept in OprtnTagTemp and
                ' the page moves to "M".
                If ToolTxt.Value = "C" Then
                    If FnIsMsgTypeExist(UCase(Me.ViewState("StrRtnErrMsg")), UCase("Process")) Then
                        If MsgID = "N" Then
                            IsFromOMError = True
                        ElseIf blnHasChildPage Then
                            Me.ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                            Me.ViewState("PreTBAction") = "M"
                        End If
                    End If
                End If

                FnRetriveFromDs()

                If IsFromOMError Then
                    Me.ViewState("PreTBAction") = "Z"
                    ProcCancelAction()
                Else
                    ' A view-type screen returning to "V" is switched to "Z" and that action runs
                    ' before the tag is restored below.
                    If StrScrType = "V" And Me.ViewState("PreTBAction") = "V" Then
                        Me.ViewState("PreTBAction") = "Z"
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                        FnToolbarActions(Me.ViewState("PreTBAction"), True)
                    End If
                End If

                ' The operation tag and toolbar field are set back to PreTBAction before the
                ' record status and toolbar are restored.
                FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                ToolTxt.Value = Me.ViewState("PreTBAction")
                FnRecModifyStatus(True)
                FnChangeToPreTBAction()

            Else

                'this line was found when testing This issue was found ( FnGetIT , Authoriz , No record found status)
                Me.ViewState("IsFromEvent") = "False"

            End If
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Sets every page-level field back to Nothing at the end of the request.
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

        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same pattern as btnHidden_ServerClick, with its own event name and focus target.
    ''' </summary>
    Private Sub BTNRateofInterest_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNRateofInterest.ServerClick
        Try
            Dim ErrStatus As Object
            Dim strMsg As String
            BTNRateofInterest.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            ErrStatus = FnUIEventRtnFuncs("BTNRateofInterest", "ServerClick")
            If ErrStatus <> "-1" Then
                Me.ViewState("IsFromEvent") = "True#BTNRateofInterest"
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            If FnRtnColValue("evOMSplValue") <> "" Then
                strMsg = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("BTNRateofInterest", strMsg)
            End If
            ' Focus goes back to the button after a successful run; on error the IsFromEvent value
            ' restores focus once the message is dismissed.
            SetFocus("BTNRateofInterest")
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region


End Class
