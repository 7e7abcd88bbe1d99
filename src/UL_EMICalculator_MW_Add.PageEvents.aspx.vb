' Code-behind for a loan EMI calculator maker screen that drives a framework-managed dataset
' (dsFlds), entity column storage and toolbar actions across page loads and hidden-button
' postbacks. Page_Load does the full first-load setup: it runs the user and menu checks, builds
' captions and schema, writes an audit entry and replays any pending parent or Get-It action. On
' postback it only restores schema, captions, columns and dataset from ViewState and session. Both
' paths end by writing columns and dataset back to storage so the next request can read them. The
' hidden button handlers carry toolbar, event and message-screen round trips, and pass state
' between requests through ViewState keys and the Session flag BtnTriggered.
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.Page
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.IO
Imports System.Xml
Imports System.Math
Imports DAL_LOANS
Imports OM_LOANS
Imports WELNONO.Utilities.Utility
Imports WELNONOFRW.FRW

Partial Public Class UL_EMICalculator_MW_Add
        Inherits System.Web.UI.Page

#Region "   Web Form Designer Generated Code    "


#End Region

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init

        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        Try
            InitializeComponent()
            ' The browser runs fnOnProcessStart() when btnHidden is clicked, before the postback
            ' reaches btnHidden_ServerClick.
            btnHidden.Attributes.Add("onclick", "fnOnProcessStart();")

        Catch Ex As Exception
            'Handle Session TimeOut Condition
            TTErrorHandler.ExceptionManager.Publish(Ex)
            ' Every handler in this page recovers the same way: it publishes the exception, builds
            ' a message from Err.Number and Err.Description in the language strlang, stores it in
            ' Session("TTErrMsg") and redirects to the shared error page.
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim StrJavaScript As String
        Dim StrAppSplValue As String

        Try

            ' A screen type handed over in Session("evScrType") is moved into ViewState and the
            ' hidden field, and the session value is blanked, so each handover is taken up only
            ' once.
            If Session.Item("evScrType") <> Nothing And Trim(Session.Item("evScrType")) <> "" Then
                ViewState.Item("ScrType") = Trim(Session.Item("evScrType"))
                Session.Item("evScrType") = ""
                HdnScrType.Value = Trim(ViewState.Item("ScrType"))
            End If

            If Not IsPostBack Then
                Call FnVerifyChildPage()
                Call FnInitScrSessions()
            Else
                ' On postback IsChildPage is restored from ViewState rather than by running
                ' FnVerifyChildPage again.
                IsChildPage = ViewState("IsChildPage")
            End If
            ' The session id serves as the unique id passed to the audit and menu-validity calls
            ' below.
            Session("UNQID") = Session.SessionID
            Call GetEntColFrmStorage()

            Call ProcRefreshSessions()
            ' The OM task group saved in ViewState is registered again on every load, both first
            ' load and postback.
            If Not ViewState("OMTaskGroup") = Nothing Then ProcRegStartOMTask(ViewState("OMTaskGroup"), False)
            If Not IsPostBack Then
                'OM Task registration
                If Session.item("evUsrId") = "" Then
                    ' With no user id in session, the browser is sent to the login page and
                    ' Page_Load ends early, so the storage writes at the end of the method do not
                    ' run.
                    StrJavaScript = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                    Me.RegisterStartupScript("Login", StrJavaScript)
                    Exit Sub
                End If


                ' An operation tag starting with "V" means view mode: the dataset fields come from
                ' session instead of a fresh init.
                If Not (Left(FnRtnColValue("evOprtnTag"), 1) = "V") Then
                    Call FnInitDataset()
                    Call procInitEntVar()
                Else
                    Call GetDsfldsFrmSession()
                End If

                Call ProcAsgnEntValues()
                ' Captions are built as XML, filled in through an XmlDocument and serialized back,
                ' then kept in ViewState so postbacks can restore them without rebuilding.
                StrXmlCaption = FnXMLforCaption()
                Dim xmlDoc As New System.Xml.XmlDocument
                xmlDoc.LoadXml(StrXmlCaption)
                Call ProcAsgnValToCaptn(xmlDoc)
                StrXmlCaption = xmlDoc.InnerXml

                ViewState("StrXmlCaption") = StrXmlCaption
                ' The dataset schema is kept in ViewState and on objOMan, and the postback branch
                ' restores both from that copy.
                StrDetXmlSchema = dsFlds.GetXmlSchema

                'this variable is used to redefine the schema for grid , because grid displays only one instance of records from all available records.

                objOMan.ScrXmlSchema = StrDetXmlSchema
                ViewState("StrDetXmlSchema") = StrDetXmlSchema

                ' Audit entry for this first load, keyed by session id, user, the MID taken from
                ' the hidden query-string value and today's date.
                objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")),
                                                 "Screen",
                                                 CStr(Session("evUsrId")),
                                                 FnRetPageHdnVal(HdnPageQryStrVal.value, FnPageQryStrVal.MID),
                                                 Format(Now().Date, Global_asax.DateFormat),
                                                 "PageLoad")

                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    Call ProcViewPgOpenAction()
                End If
                Dim AryResult() As String
                Dim dtNow As DateTime = Now
                ' The timestamp passed in is the formatted date, two spaces, then the time of day.
                AryResult = objSecurity.FuncisMnuValid(CStr(Session("UNQID")),
                                                       CStr(Session("evUsrId")),
                                                       FnRetPageHdnVal(HdnPageQryStrVal.value, FnPageQryStrVal.MID),
                                                       Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString,
                                                       CStr(Session("evBrId")),
                                                       CStr(Session("evJobRole")),
                                                       StrErrMsg)

                ' Any first element other than "-1" sends the page into the message flow. The
                ' first time, it sets IsFromPostBack, shows AryResult(1) on the message page and
                ' stops. If IsFromPostBack is already "True", it goes up with ProcBtnUp instead.
                If Not AryResult(0) = "-1" Then
                    If ViewState("IsFromPostBack") = "True" Then
                        Call ProcBtnUp()
                        Exit Sub
                    Else
                        ViewState("IsFromPostBack") = "True"
                        StrRtnErrMsg = AryResult(1)
                        FnShowMsgPage("PB", False)
                        Exit Sub
                    End If
                End If

                ' BtnTriggered is set by btnGetIt_ServerClick or BtnParent_ServerClick, or by
                ' btnHdnErrMsg_ServerClick for child pages. It is read and removed only here, on
                ' the next first load, so each pending action is replayed once.
                If Not Session("BtnTriggered") Is Nothing Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        Call FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        ' The operation tag is reset to the parent toolbar action saved under the
                        ' screen key (SCR value + "PrntTlBarAXN"), and entity columns and dataset
                        ' are reloaded before that action is run again.
                        Call FnChangeColValues("evOprtnTag", Session(FnRetPageHdnVal(HdnPageQryStrVal.value, FnPageQryStrVal.SCR) & "PrntTlBarAXN"), False)
                        Call GetEntColFrmStorage()

                        Call GetDsfldsFrmSession()

                        ' The screen-specific dataset is copied into Session("Dsflds"). After the
                        ' toolbar action runs, dsFlds is reloaded from that copy and the key is
                        ' removed, so it does not carry over into later loads.
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.value, FnPageQryStrVal.SCR) & "Dsflds")

                        Call FnExecuteTask(False)
                        Call FnRetriveFromDs()
                        ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.value, FnPageQryStrVal.SCR) & "PrntTlBarAXN")
                        Call FnToolbarActions(ToolTxt.Value, True)

                        dsFlds = Session("Dsflds")

                        Session.Remove("Dsflds")
                        Call FnRetriveFromDs()
                    End If
                End If


                ' Outside view mode, a child page starts from a fresh dataset filled from session
                ' variables before the fields are loaded from it.
                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    If IsChildPage Then
                        Call FnInitDataset()
                        Call FnRetSessionVar()
                    End If
                    StrAppSplValue = "-1"
                    If Not StrAppSplValue = "-1" Then
                        ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    Else
                        Call FnRetriveFromDs()
                    End If
                    ' The task group in effect after first load is remembered as the default.
                    ViewState("DefaultOMTask") = ViewState("OMTaskGroup")
                End If

            Else

                ' Postback path: schema and captions come back from the ViewState copies saved on
                ' first load, and columns and dataset come from storage.
                StrDetXmlSchema = ViewState("StrDetXmlSchema")
                StrXmlCaption = ViewState("StrXmlCaption")
                objOMan.ScrXmlSchema = StrDetXmlSchema
                Call GetEntColFrmStorage()
                Call GetDsfldsFrmSession()                                                                                  ' to retrieve session variable dsflds in post back.
            End If

            ' These writes run at the end of every load that does not exit early, so the next
            ' request's GetEntColFrmStorage and GetDsfldsFrmSession read the current state.
            Call AsgnEntColintoStorage()
            Call AsgnDsfldsintoSession()                                                                                   ' to keep the DS fields in session variable always.
            Call FnAsgnPrntValToOMProp()

        Catch Ex As Exception
            'Handle Session TimeOut Condition
            TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Try
        Catch Ex As Exception
            'Handle Session TimeOut Condition
            TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            ' Runs the toolbar action whose code the client placed in ToolTxt, e.g. "C".
            FnToolbarActions(ToolTxt.Value.Trim, False)

        Catch Ex As Exception
            'Handle Session TimeOut Condition
            TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Try
            Dim StrOMSplValue As Object
            ' A return value other than "-1" means the message page must be shown.
            StrOMSplValue = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If Not StrOMSplValue = "-1" Then
                'Display MSG Screen irrespective of whether Message is exists or not
                ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            Else
                Call FnRetriveFromDs()
                Call FnAssgnSessValFrmOM()

                ' A non-empty evOMSplValue is registered as it stands as a startup script, so it
                ' must already be a complete script block.
                If Not (FnRtnColValue("evOMSplValue") = "") Then
                    Dim StrMsg As String
                    StrMsg = FnRtnColValue("evOMSplValue")
                    RegisterStartupScript("btnHidden", StrMsg)
                End If
            End If

        Catch Ex As Exception
            'Handle Session TimeOut Condition
            TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            ' Called when a FW pops up the Error message screen
            ' EvError was set to true in the FW. at this point the DS stored is the pre update DS because the 
            ' Screen is in the Ready Mode that is the data is being displayed 
            If HdnErrMsgvalue.Value = "1" Then
                ' When HdnErrMsgvalue is "1", both tool fields are set to "Z" and the page reverts
                ' to the previous toolbar action instead of running the GHU action.
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim, False)
            End If
        Catch Ex As Exception
            'Handle Session TimeOut Condition
            TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ProcBtnUp()
            ' The flag is read on the next first load of the page, where Page_Load resets the
            ' operation tag and replays the parent toolbar action.
            Session("BtnTriggered") = "BtnParent"

        Catch Ex As Exception
            'Handle Session TimeOut Condition
            TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BTNClose_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNClose.ServerClick
        Try
            ' Unlike BtnParent, closing passes True to ProcBtnUp and leaves no BtnTriggered flag,
            ' so nothing is replayed afterwards.
            ProcBtnUp(True)
        Catch Ex As Exception
            TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
            ' Page_Load takes this flag on the next first load and calls FnGetItAction.
            Session("BtnTriggered") = "btnGetIt"
        Catch Ex As Exception
            'Handle Session TimeOut Condition
            TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Dim strMsgType As String
        Dim intCtlLoop As Integer


        Try
            strMsgType = HdnErrMsgvalue.Value
            ' "Y" means the user chose to override: the operation tag goes back to PreTBAction and
            ' the toolbar action in ToolTxt is run again with override allowed.
            If strMsgType = "Y" Then
                blnAllowOverride = True
                Call FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                Call FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""
            Else
                ' ------- FOR TAKING ACTION IN THE CASE OF OK BUTTON FROM POST BACK MAKER SCREEN ----------
                If ViewState("IsFromPostBack") = "True" Then
                    Call ProcBtnUp()
                    If IsChildPage Then Session("BtnTriggered") = "BtnUp"
                    ViewState("IsFromPostBack") = "False"
                    Exit Sub
                End If
                'Reached here from Event through Message Screen. So pass only UniqueID for fwUserExit to avoid Focus Control removal.
                If Not (IsNothing(ViewState("IsFromEvent"))) Then
                    Dim AryToken() As String
                    ' For example, "True#btnHidden" splits into two tokens: IsFromEvent becomes
                    ' "True" and focus moves to btnHidden. A single token such as "False" is kept
                    ' as it is.
                    AryToken = ViewState("IsFromEvent").Split("#")
                    Select Case AryToken.Length
                        Case 0
                            ViewState("IsFromEvent") = "False"
                        Case 1
                            ViewState("IsFromEvent") = AryToken(0)
                        Case 2
                            ViewState("IsFromEvent") = AryToken(0)
                            SetFocus(AryToken(1))
                    End Select
                End If

                ' The message did not come from an event, so the page returns to its previous
                ' toolbar action.
                If ViewState("IsFromEvent") <> "True" Then
                    ' After a "C" action whose returned message includes a PROCESS type, a page
                    ' with child pages saves its current operation tag and switches PreTBAction to
                    ' "M".
                    If ToolTxt.value = "C" Then
                        If FnIsMsgTypeExist(UCase(ViewState("StrRtnErrMsg")), UCase("Process")) Then
                            If blnHasChildPage Then
                                ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                ViewState("PreTBAction") = "M"
                            End If
                        End If
                    End If

                    Call FnRetriveFromDs()

                    Call FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                    ToolTxt.Value = ViewState("PreTBAction")
                    Call FnChangeToPreTBAction()
                Else
                    ' Event-driven messages change no toolbar state; the flag is only cleared for
                    ' the next round trip.
                    ViewState("IsFromEvent") = "False"
                End If
            End If

        Catch Ex As Exception
            'Handle Session TimeOut Condition
            TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub
End Class
