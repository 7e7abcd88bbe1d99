Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports TTUtils.CV
Imports TTUtils
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTErrorHandler
Imports System.Xml
Imports System.Configuration
Imports TTUtils.Catch
Imports System.Threading
Imports TTActivityLog

Partial Public Class UL_LoanMort_Add
    Inherits System.Web.UI.Page

    ' Set when Page_Load stops early, so toolbar actions and tasks do not run for this request.
    Private blnStopPageActions As Boolean = False

#Region "Page Events"
    '************************************************************************************************
    'Procedure:         Page_Init
    'Description:       This Event is raised when the page is initialized. 
    '                   I have used this event to initialize the Page members
    '************************************************************************************************
    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent()
        Catch Excep As Exception
            'Hoping that the custom error page is properly set in the web.config , this line should redirect
            'the application to the custom error page. For the custom error page to be invoked, the site
            'can not be executed in debug mode. So ensure the debug = false setting is there in the config file.
            ExceptionManager.Publish(Excep)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Excep)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    '************************************************************************************************
    'Procedure:         Page_Load
    'Description:       This Event is raised when the page is loading.
    '************************************************************************************************
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            'Set Session timeout here
            Dim strScript As String = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & CStr(Session.Timeout * 60 * 1000) & ")</script>"
            ' Session.Timeout is in minutes and the script above wants milliseconds. A 20
            ' minute timeout gives 20 * 60 * 1000 = 1200000, so FnSessionEnded runs after that
            ' much time on the client.
            RegisterStartupScript("SessionExp", strScript)

            Dim arrSc() As String
            Dim strLogin As String
            Dim XmlCaption As XmlDocument

            'Check for Session Expiry
            If Session("evUsrId") = "" Then
                strLogin = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", strLogin)
                blnStopPageActions = True
                Exit Sub
            End If

            'Authentication Procedure
            If Not (IsPostBack) Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                ' FnVerifyChildPage runs only on first load, so postbacks take the child flag
                ' back from ViewState. It must have been stored there during the first load.
                IsChildPage = CBool(ViewState("IsChildPage"))
            End If

            Session("UNQID") = Session.SessionID
            Dim dtNow As DateTime = Now
            arrSc = objSecurity.FuncisMnuValid(CStr(Session("UNQID")), CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, Session("evBrId"), Session("evJobRole"), StrErrMsg)
            ' FuncisMnuValid returns "-1" in the first element when access is allowed. Any
            ' other value is a refusal, and the second element holds the message to show.
            If arrSc(0) <> "-1" Then
                blnStopPageActions = True
                ' A refused menu check shows its message page once and sets IsFromPostBack.
                ' The next request that is still refused calls ProcBtnUp instead of showing
                ' the message again.
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                End If
                ViewState("IsFromPostBack") = "True"
                StrRtnErrMsg = arrSc(1)
                FnShowMsgPage("PB", False)
                Exit Sub
            End If

            'Load the Screen Type from the Session
            If (Session("evScrType") <> Nothing) And (Trim(CType(Session("evScrType"), String)) <> "") Then
                ' The screen type is taken from the session once and the session value is then
                ' blanked. It survives later postbacks only through ViewState and HdnScrType.
                ViewState("ScrType") = Trim(CType(Session("evScrType"), String))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(CStr(ViewState("ScrType")))
            End If

            GetEntColFrmStorage()

            ProcRefreshSessions()

            If (ViewState("OMTaskGroup") <> Nothing) Then
                ProcRegStartOMTask(ViewState("OMTaskGroup"), False)
            End If

            If Not (IsPostBack) Then
                BtnParent.Visible = False
                BtnClose.Visible = False
                'Set the Tool Bar Settings
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If

                ProcAsgnEntValues()

                StrXmlCaption = FnXMLforCaption()
                XmlCaption = New XmlDocument
                XmlCaption.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(XmlCaption)
                StrXmlCaption = XmlCaption.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption
                ' The captions and the dataset schema are built only on first load. Postbacks
                ' restore them from ViewState, so the ViewState keys must match those read in
                ' the Else branch.
                ViewState("StrXmlCaption") = StrXmlCaption

                StrDetXmlSchema = dsFlds.GetXmlSchema
                objOMan.ScrXmlSchema = StrDetXmlSchema
                ViewState("StrDetXmlSchema") = StrDetXmlSchema

                ' One audit record is written per first load of the screen. Postbacks do not
                ' add another.
                objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "PageLoad")

                FnFillcombo(CBOMortBy, "MortBy")
                FnFillcombo(CBOBorrower, "Borrower")

                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If

                'If the Original Screen is getting loaded in Child Page.
                If Not Session("BtnTriggered") Is Nothing Then
                    ' BtnTriggered and PrntIDs are removed before the action they request is
                    ' handled. A later first load then cannot replay the same return from a
                    ' child screen.
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf (Session("BtnTriggered") = "BtnParent") Or (Session("BtnTriggered") = "BtnUp") Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        'Fire the event No Save
                        Dim strEvent As String = CType(Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN"), String)
                        ' An empty stored parent action ends Page_Load here. The rest of
                        ' first-load setup and the storage calls at the end of the Try block
                        ' do not run for this request.
                        If strEvent = "" Then
                            Exit Sub
                        Else
                            FnChangeColValues("evOprtnTag", strEvent, False)
                            GetEntColFrmStorage()
                            GetDsfldsFrmSession()
                            Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "Dsflds")
                            FnExecuteTask(False)
                            FnRetriveFromDs()
                            ToolTxt.Value = CType(Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN"), String)
                            FnToolbarActions(ToolTxt.Value, True)
                            ' Session("Dsflds") was loaded from the parent-prefixed key above,
                            ' and the two calls before this may have changed it. It is read
                            ' back into dsFlds and then removed, so that key lives only for
                            ' this replay.
                            dsFlds = CType(Session("Dsflds"), DataSet)
                            Session.Remove("Dsflds")
                            FnRetriveFromDs()
                        End If
                    End If
                End If
                ' An action pressed in V mode comes back here as its letter in CALLED (Get It's
                ' hand-over puts the keys there): it runs on the viewed record.
                Dim strCalled As String = CType(Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "CALLED"), String)
                If Len(strCalled) = 1 Then
                    GetDsfldsFrmSession()
                    FnRetriveFromDs()
                    ToolTxt.Value = strCalled
                    FnToolbarActions(ToolTxt.Value, True)
                End If

                If (Left(FnRtnColValue("evOprtnTag"), 1) <> "V") Then
                    If IsChildPage = True Then
                        BtnParent.Visible = True
                        If Len(strCalled) <> 1 Then
                            FnInitDataset()
                            FnRetSessionVar()
                        End If
                    Else
                        BtnClose.Visible = True
                        'Set the Tool Bar Settings
                        If (ToolTxt.Value = "Z") Or (ToolTxt.Value = "") Then
                            ProcCancelAction()
                        End If
                    End If
                    Dim InitFnRetVal As Object = FnPageInitFuncs()
                    ' This uses the same convention as the menu check: anything other than
                    ' "-1" is a failure. The message page is shown for the current operation
                    ' letter.
                    If InitFnRetVal <> "-1" Then
                        ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If
                    FnRetriveFromDs()

                    ' The current tool action is put in front of the existing value, with "#"
                    ' between them. With ToolTxt "A" and an existing value "B", the field
                    ' becomes "A#B".
                    HdnDynTlBrChange.Value = (ToolTxt.Value) & "#" & HdnDynTlBrChange.Value
                    ViewState("DefaultOMTask") = ViewState("OMTaskGroup")
                End If
            Else
                ' The ViewState values stored on first load are handed to objOMan again on
                ' every postback, because they are not rebuilt here.
                StrDetXmlSchema = CType(ViewState("StrDetXmlSchema"), String)
                StrXmlCaption = CType(ViewState("StrXmlCaption"), String)
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If
            ' Entity values and the dataset are stored at the end of every load that
            ' completes, whether first load or postback. The early Exit Sub paths above skip
            ' this step.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch Excep As Exception
            'Hoping that the custom error page is properly set in the web.config , this line should redirect
            'the application to the custom error page. For the custom error page to be invoked, the site
            'can not be executed in debug mode. So ensure the debug = false setting is there in the config file.
            ExceptionManager.Publish(Excep)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Excep)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    '************************************************************************************************
    'Procedure:         Page_PreRender
    'Description:       This Event is raised just before the page is rendered.
    '************************************************************************************************
    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Dim strScript, strScrId As String
        Try
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Not Page.IsPostBack Then
                ' These prefixed keys are cleared on first load only after Page_Load has read
                ' PrntTlBarAXN. A parent action is therefore used by one load and then
                ' dropped.
                If Not Session(strScrId & "PrntTlBarAXN") Is Nothing Then
                    Session.Remove(strScrId & "PrntTlBarAXN")
                End If
                If Not Session(strScrId & "CALLED") Is Nothing Then
                    Session.Remove(strScrId & "CALLED")
                End If
            End If
            ' FnExecuteTask(True) runs only when nothing earlier in this request has
            ' registered the "ExecuteTask" startup script. This keeps the task from being
            ' emitted twice.
            If Not blnStopPageActions AndAlso Not IsStartupScriptRegistered("ExecuteTask") Then
                FnExecuteTask(True)
            End If
            ' The OM task group is registered again here because event handlers that run after
            ' Page_Load may have changed ViewState("OMTaskGroup").
            If Not blnStopPageActions AndAlso ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(ViewState("OMTaskGroup"), False)
            End If
            strScript = "<script language=JavaScript>"
            strScript = strScript & "fnOnProcessEnd();<"
            strScript = strScript & "/script>"
            'Registering the Script 
            RegisterStartupScript("OnProcessEnd", strScript)
        Catch Excep As Exception
            'Hoping that the custom error page is properly set in the web.config , this line should redirect
            'the application to the custom error page. For the custom error page to be invoked, the site
            'can not be executed in debug mode. So ensure the debug = false setting is there in the config file.
            ExceptionManager.Publish(Excep)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Excep)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    '************************************************************************************************
    'Procedure:         btnToolHidden_ServerClick
    'Description:       This is the Server Click action for btnToolHidden Button.
    '************************************************************************************************
    Private Sub btnToolHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            If blnStopPageActions Then Exit Sub
            FnToolbarActions(ToolTxt.Value.Trim, False)
        Catch Excep As Exception
            'Hoping that the custom error page is properly set in the web.config , this line should redirect
            'the application to the custom error page. For the custom error page to be invoked, the site
            'can not be executed in debug mode. So ensure the debug = false setting is there in the config file.
            ExceptionManager.Publish(Excep)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Excep)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region " Web Form Designer Generated Code "

    '************************************************************************************************
    'Procedure:         btnHidden
    'Description:       This is the Server Click action for btnHidden Button.
    '************************************************************************************************
    Private Sub btnHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        If blnStopPageActions Then Exit Sub
        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            Dim RetFunc As Object
            Dim strOM As String

            RetFunc = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            ' Any result other than "-1" from the event function shows the message page.
            ' IsFromEvent records which control raised the event, in the form
            ' "True#btnHidden".
            If RetFunc <> "-1" Then
                Me.ViewState("IsFromEvent") = "True" & "#" & "btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)

                Exit Sub
            Else
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()
                ' RegisterStartupScript writes this value into the page exactly as given.
                ' evOMSplValue must therefore hold complete script markup, not bare
                ' JavaScript.
                If FnRtnColValue("evOMSplValue") <> "" Then
                    strOM = FnRtnColValue("evOMSplValue")
                    RegisterStartupScript("btnHidden", strOM)
                End If
            End If
        Catch Excep As Exception
            'Hoping that the custom error page is properly set in the web.config , this line should redirect
            'the application to the custom error page. For the custom error page to be invoked, the site
            'can not be executed in debug mode. So ensure the debug = false setting is there in the config file.
            ExceptionManager.Publish(Excep)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Excep)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    '************************************************************************************************
    'Procedure:         btnGHUHidden_ServerClick
    'Description:       This is the Server Click action
    '************************************************************************************************
    Private Sub btnGHUHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            If blnStopPageActions Then Exit Sub
            ' When HdnErrMsgvalue is "1", both toolbar fields are reset to "Z" and the
            ' previous toolbar action is restored. FnGHUToolBarAction is not called in that
            ' case.
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
                Exit Sub
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim, False)
            End If
        Catch Excep As Exception
            'Hoping that the custom error page is properly set in the web.config , this line should redirect
            'the application to the custom error page. For the custom error page to be invoked, the site
            'can not be executed in debug mode. So ensure the debug = false setting is there in the config file.
            ExceptionManager.Publish(Excep)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Excep)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

End Class
