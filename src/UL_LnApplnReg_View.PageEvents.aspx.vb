' Runs the request lifecycle and hidden-button postbacks of an ASP.NET form that loads, views and
' edits a record held in the dsFlds dataset and an entity collection. Page_Load checks the login
' and menu rights first. On the first request it builds the dataset, captions and schema; on a
' postback it restores them from ViewState and Session. Button handlers then act through shared
' helpers such as FnToolbarActions, FnShowMsgPage and ProcBtnUp, and Page_PreRender runs pending
' tasks unless blnStopPageActions was set. State carries across requests through ViewState keys
' (IsFromPostBack, PreTBAction, IsFromEvent) and through Session keys prefixed with the screen
' name, and every handler routes exceptions to the shared error page.
Imports System
Partial Public Class UL_LnApplnReg_View
    Inherits System.Web.UI.Page

    ' Set when Page_Load stops early, so toolbar actions and tasks do not run for this request.
    Private blnStopPageActions As Boolean = False

#Region " Web Form Designer Generated Code "

    ''' <summary>
    ''' A failure during designer initialization is published, its message is localized using
    ''' strlang and stored in Session, and the user is redirected to the error page.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        Try
            InitializeComponent()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' The order of steps matters: the expiry script and login check run first, then the
    ''' menu-rights check decides whether the page continues, and only after that is state loaded.
    ''' Both the first-load and postback branches end by writing the entity collection and dsFlds
    ''' back to storage, so any early Return skips that write.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim strSessionScript As String
        Dim strArrRetGrpAXN() As String
        Dim strLoginScript As String
        Dim objSrcXmlDoc As System.Xml.XmlDocument
        Dim strRetTGAction As String
        Try
            ' Session.Timeout is in minutes and setTimeout expects milliseconds, so a 20-minute
            ' timeout gives 20*60*1000 = 1200000 and the client calls FnSessionEnded when the
            ' server session would lapse.
            strSessionScript = "<script language=javascript> window.setTimeout('FnSessionEnded()'," + CStr(Session.Timeout * 60 * 1000) + ")</script>"
            RegisterStartupScript("SessionExp", strSessionScript)
            ' An empty user id means there is no logged-in user, so the client is sent to the
            ' login page and the flag stops PreRender tasks and the guarded hidden-button handlers
            ' for this request.
            If Session("evUsrId") = "" Then
                strLoginScript = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", strLoginScript)
                blnStopPageActions = True
                Return
            End If

            'Chk for base page
            If Not IsPostBack Then
                ' On a postback these calls are skipped and IsChildPage is read back from
                ' ViewState instead.
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                IsChildPage = Me.ViewState("IsChildPage")
            End If

            ' The session id is used as the unique key that is passed to the security and audit
            ' calls.
            Session("UNQID") = Session.SessionID
            Dim dtNow As DateTime = Now
            ' The menu id is taken from the hidden query-string field, and the timestamp is the
            ' formatted date, two spaces, then the time of day. A first element of "-1" means
            ' access is granted; any other value means element 1 holds the message to show.
            strArrRetGrpAXN = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, Session("evBrId"), Session("evJobRole"), StrErrMsg)
            If strArrRetGrpAXN(0) <> "-1" Then
                blnStopPageActions = True
                ' On the first failed check, IsFromPostBack is set and the message page is shown.
                ' When the user returns and the check fails again, the page goes straight up, so
                ' the message box does not reappear endlessly.
                If Me.ViewState("IsFromPostBack") = "True" Then	'To avoid loop since the checking for ruleset fncall is in POSTBACK
                    ProcBtnUp() : Return
                End If
                Me.ViewState("IsFromPostBack") = "True"

                StrRtnErrMsg = strArrRetGrpAXN(1)
                FnShowMsgPage("PB", False)
                Return
            Else
                ' Screen Type param
                If Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "" Then
                    Me.ViewState("ScrType") = Trim(Session("evScrType"))
                    Session("evScrType") = ""
                    HdnScrType.Value = Trim(Me.ViewState("ScrType"))
                End If
            End If

            GetEntColFrmStorage()
            ProcRefreshSessions()

            If Not IsPostBack Then
                If Not IsChildPage Then
                    BtnParent.Visible = False
                End If
                BtnClose.Visible = False

                ' An operation tag starting with "V" reuses the fields saved in Session; any other
                ' tag builds a fresh dataset and entity variables.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then FnInitDataset() : procInitEntVar() Else GetDsfldsFrmSession()

                ProcAsgnEntValues()
                StrXmlCaption = FnXMLforCaption()
                '''' Languge specific label replace start

                objSrcXmlDoc = New System.Xml.XmlDocument
                ' The caption XML goes through an XmlDocument so that ProcAsgnValToCaptn can
                ' rewrite nodes in place. Malformed XML throws here and ends in the catch block.
                objSrcXmlDoc.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(objSrcXmlDoc)
                StrXmlCaption = objSrcXmlDoc.InnerXml

                '''' Languge specific label replace completed
                objOMan.ScrXmlCaption = StrXmlCaption
                ' Caption and schema are kept in ViewState so that postbacks can restore them
                ' without rebuilding the dataset.
                Me.ViewState("StrXmlCaption") = StrXmlCaption

                StrDetXmlSchema = dsFlds.GetXmlSchema()
                objOMan.ScrXmlSchema = StrDetXmlSchema
                Me.ViewState("StrDetXmlSchema") = StrDetXmlSchema

                ' Writes a page-load audit entry keyed by the session id, user and menu id, with
                ' the date only.
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now().Date, Global_asax.DateFormat), "PageLoad")

                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If

                ' BtnTriggered is left in Session by BtnParent or by the message-box return. It is
                ' removed before it is acted on, so the replay happens only once.
                If Session.Item("BtnTriggered") IsNot Nothing Then
                    If Session.Item("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")

                        'Call the GetIt button action
                        FnGetItAction()
                    ElseIf Session.Item("BtnTriggered") = "BtnParent" Or Session.Item("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")

                        'Call the Up button action
                        Session.Remove("PrntIDs")

                        ' The parent toolbar action is stored under a key prefixed with the screen
                        ' name. When it is empty there is nothing to replay and Page_Load returns,
                        ' which also skips the storage write at the end.
                        strRetTGAction = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN")

                        If strRetTGAction = "" Then
                            Return
                        Else
                            ' The replay sets the operation tag and reloads the entity collection
                            ' and fields. It then stages the screen's saved dataset in
                            ' Session("Dsflds"), executes the task and re-runs the toolbar action.
                            ' Finally dsFlds is restored from that staged copy and the copy is
                            ' removed before the controls are refreshed again.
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
                End If

                ' For tags other than "V", a child page shows the Parent button and rebuilds its
                ' dataset from session variables. A top-level page shows Close and cancels when
                ' the toolbar value is "Z" or empty.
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
                    ' FnPageInitFuncs returns "-1" on success. Any other result shows the message
                    ' page; setting IsFromPostBack first means btnHdnErrMsg later takes the go-up
                    ' path.
                    Dim Result As Object = FnPageInitFuncs()
                    If Result <> "-1" Then
                        Me.ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    Else
                        FnRetriveFromDs()
                        ' Prepends the current toolbar value with a "#" separator: a toolbar value
                        ' of "A" and a hidden value of "X" give "A#X".
                        HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                        ' DefaultOMTask keeps the task group as it was at the end of the initial
                        ' load.
                        Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")
                    End If
                End If
            Else
                ' On a postback, captions and schema come back from ViewState and are handed to
                ' objOMan before the stored entity collection and fields are reloaded.
                StrDetXmlSchema = Me.ViewState("StrDetXmlSchema")
                StrXmlCaption = Me.ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If

            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' PreRender runs after Page_Load and the click handlers, so tasks and task groups set by those
    ''' handlers are registered here.
    ''' </summary>
    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Dim strStartScprt As String
        Dim strPrntWndName As String
        Try
            strPrntWndName = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)

            If Not IsPostBack Then				'To del values in session, when the page loads for the first time
                ' On the first load, the screen's PrntTlBarAXN and CALLED keys are cleared. This
                ' happens after Page_Load has already read PrntTlBarAXN for its replay.
                If Session.Item(strPrntWndName & "PrntTlBarAXN") IsNot Nothing Then Session.Remove(strPrntWndName & "PrntTlBarAXN")
                If Session.Item(strPrntWndName & "CALLED") IsNot Nothing Then Session.Remove(strPrntWndName & "CALLED")
            End If

            ' The check on the "ExecuteTask" startup script keeps FnExecuteTask from running when
            ' a handler has already registered that script in this request.
            If Not blnStopPageActions AndAlso Not IsStartupScriptRegistered("ExecuteTask") Then FnExecuteTask(True)

            If Not blnStopPageActions AndAlso Me.ViewState("OMTaskGroup") <> Nothing Then ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)

            strStartScprt = "<script language=JavaScript>"
            strStartScprt = strStartScprt & "fnOnProcessEnd();<"
            strStartScprt = strStartScprt & "/script>"
            ' Registered on every request, including stopped ones, so the client always leaves its
            ' processing state.
            RegisterStartupScript("OnProcessEnd", strStartScprt)

        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Runs the toolbar action typed into ToolTxt, unless Page_Load stopped the page.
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

    Private Sub btnHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        ' This guard sits outside the Try block, so it runs before any error handling.
        If blnStopPageActions Then Exit Sub
        Dim objRetFunc As Object
        Dim strAlertMsg As String
        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            ' FnUIEventRtnFuncs returns "-1" on success. Otherwise "True#btnHidden" is stored so
            ' that btnHdnErrMsg knows the message came from a UI event and which control to focus.
            objRetFunc = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If objRetFunc <> "-1" Then
                Me.ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            Else
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()

                ' A non-empty evOMSplValue from the object manager is registered as a startup
                ' script exactly as returned.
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

    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            If blnStopPageActions Then Exit Sub
            ' A value of "1" in HdnErrMsgvalue resets both toolbar fields to "Z" and restores the
            ' previous toolbar action. Any other value runs the GHU toolbar action.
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

    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ' After going up, BtnTriggered is set so that a later first load runs the
            ' parent-action replay in Page_Load.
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
    ''' Handles the return from the message page along one of three paths. A "Y" answer to a
    ''' BRExceptions message allows an override and re-runs the previous action. A message raised
    ''' during a postback goes up and clears the screen's saved EntColl and Dsflds. Any other case
    ''' restores the state that existed before the toolbar action.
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
                FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""
            ElseIf Me.ViewState("IsFromPostBack") = "True" Then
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
                    ' "True#btnHidden" splits into two parts, so IsFromEvent becomes "True" and
                    ' focus moves to btnHidden. A single part just keeps its value.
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

                If Me.ViewState("IsFromEvent") <> "True" Then		'It is not return from UIEvents->CheckUIEvents
                    ' For toolbar "C" with a Process message, the answer "N" marks the record for
                    ' cancelling. Otherwise, when the page has a child page, the current tag is
                    ' saved and the previous action becomes "M".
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

                    If fnsplit Then
                        Me.ViewState("PreTBAction") = "Z"
                        ProcCancelAction()
                    ElseIf StrScrType = "V" And Me.ViewState("PreTBAction") = "V" Then
                        'View screen coming after cancel operation
                        Me.ViewState("PreTBAction") = "Z"
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                        FnToolbarActions(Me.ViewState("PreTBAction"), True)
                    End If

                    ' Whatever branch ran above, the operation tag and toolbar are set to
                    ' PreTBAction, the record is flagged as modified, and the previous toolbar
                    ' state is restored.
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                    ToolTxt.Value = Me.ViewState("PreTBAction")
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()

                Else
                    ' IsFromEvent is reset so that the next message return takes the normal path.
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
    ''' Drops the page's references to helper objects, datasets and strings, and resets the override
    ''' and child-page flags at the end of each request.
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
            ' The stored address passes through FnChangeAttrib before it is shown. For toolbar
            ' values "V", "U" or "H", the read-only flag is set for the dialog.
            HDNAddress.Value = FnChangeAttrib(HDNAddress.Value)
            If ToolTxt.Value = "V" Or ToolTxt.Value = "U" Or ToolTxt.Value = "H" Then
                HDNAddRO.Value = "Y"
            End If
            ' The script opens the address dialog modally with the read-only flag and address as
            ' arguments, then writes the returned str back into HDNAddress and refocuses the
            ' button.
            strScript = "<script language='javascript'>var objAdd=new Object(); var argobject=new Object();argobject.strtag=document.getElementById('HDNAddRO').value; argobject.str=document.getElementById('HDNAddress').value; objAdd=window.showModalDialog('/Includes/UL_Address.aspx',argobject, 'dialogHeight: 270px; dialogWidth: 600px;edge: Sunken;directories=no;center: Yes;help: no;scrollbars=no; resizable: No; status: no;toolbar=no;menubar=no;location=no; modal=yes;titlebar=no;');document.getElementById('HDNAddress').value=objAdd.str;document.getElementById('ADDADDRESS').focus();</script>"
            RegisterStartupScript("Address", strScript)
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
End Class
