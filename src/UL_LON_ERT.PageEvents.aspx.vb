' Runs the page lifecycle and the server-side button handlers of a screen whose real work is done
' by helper methods of the partial class. Page_Load checks the session user and menu access. On a
' first load it builds the dataset, caption XML and schema; on a postback it restores them from
' ViewState and session. At the end it saves the entity collection and dataset back.
' Screen-prefixed session keys carry a toolbar action from another page into a fresh load, and
' Page_PreRender removes them. The blnStopPageActions flag set in Page_Load stops the later click
' handlers and the task run.
Imports System.ComponentModel
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Services
Imports System.Web.Services.WebService
Imports System.Web.Services.WebMethodAttribute
Imports System.Xml

Imports System.IO.StringWriter
Imports System.IO.File
Imports System.Web.HttpServerUtility

Imports System.Web.UI.Page
Imports Microsoft.VisualBasic.CompilerServices
Imports WELNONOFRW
Imports WELNONOFRW.FRW
Imports WELNONO.SAM
Imports WELNONO.ConstsNMsgs

Partial Public Class UL_LON_ERT
    Inherits System.Web.UI.Page

    ' Set when Page_Load stops early, so toolbar actions and tasks do not run for this request.
    Private blnStopPageActions As Boolean = False

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        Try
            InitializeComponent()
            ' Pairs with the fnOnProcessEnd script that Page_PreRender registers, so the client
            ' sees both the start and the end of a btnHidden round trip.
            btnHidden.Attributes.Add("onclick", "fnOnProcessStart();")
        Catch Ex As Exception
            ' Same error path as every handler here: publish the exception, put a readable message
            ' in session for the error page, then redirect there.
            FRW.TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim strJavaScript As String      'for Redirection to Session expired page
            ' Session.Timeout is in minutes, and setTimeout wants milliseconds. For example, 20
            ' minutes gives 20 * 60 * 1000 = 1,200,000.
            strJavaScript = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & (Session.Timeout * 60 * 1000) & ")</script>"
            RegisterStartupScript("SessionExp", strJavaScript)

            ' With an empty user id the page only registers the login link script and stops. The
            ' flag keeps PreRender's task run and the postback click handlers, which run after
            ' Page_Load, from doing anything.
            If Session("evUsrId") = "" Then
                Dim StrLink As String = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", StrLink)
                blnStopPageActions = True
                Exit Sub
            End If

            If Not IsPostBack Then
                FnVerifyChildPage()
                FnInitScrSessions()          'To initialize Session variable
            Else
                ' On postback the child-page state comes back from ViewState instead of being
                ' checked again.
                IsChildPage = ViewState("IsChildPage")
            End If

            Session("UNQID") = Session.SessionID

            Dim dtNow As DateTime = Now
            ' The menu check gets the MID from the hidden query-string value, plus the current
            ' date in Global_asax.DateFormat followed by two spaces and the time of day. Element 0
            ' of the result is "-1" when access passes; element 1 holds the message otherwise.
            Dim StrRtnVal() As String = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString(), Session("evBrId"), Session("evJobRole"), StrErrMsg)

            If StrRtnVal(0) <> "-1" Then
                blnStopPageActions = True
                ' The first failure shows the message page and sets IsFromPostBack. A later
                ' request that fails again calls ProcBtnUp instead of showing the message a second
                ' time.
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                Else
                    Me.ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = StrRtnVal(1)
                    FnShowMsgPage("PB", False)
                    Exit Sub
                End If
            End If

            ' The screen type is moved into ViewState and cleared from session, so it is read only
            ' once per hand-over.
            If Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "" Then
                ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(ViewState("ScrType"))
            End If

            GetEntColFrmStorage()        'Retrieve Object Entity collection from ViewState

            ProcRefreshSessions()

            ' Restarts the OM task group saved by an earlier request, passing False.
            If ViewState("OMTaskGroup") <> Nothing Then ProcRegStartOMTask(ViewState("OMTaskGroup"), False)

            If Not IsPostBack Then
                BtnParent.Visible = False
                BtnClose.Visible = False

                ' A tag whose first character is "V" reuses the dataset already in session. Any
                ' other tag builds a fresh dataset and entity variables.
                If Not (Left(FnRtnColValue("evOprtnTag"), 1) = "V") Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If
                ProcAsgnEntValues()

                StrXmlCaption = FnXMLforCaption()
                ' The caption XML is parsed so ProcAsgnValToCaptn can fill values in and then
                ' serialized back. It is kept in objOMan and in ViewState, as is the dataset
                ' schema, so postbacks restore both without rebuilding them.
                Dim myXmlDoc As New XmlDocument
                myXmlDoc.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(myXmlDoc)
                StrXmlCaption = myXmlDoc.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption
                ViewState("StrXmlCaption") = StrXmlCaption
                StrDetXmlSchema = dsFlds.GetXmlSchema
                objOMan.ScrXmlSchema = StrDetXmlSchema
                ViewState("StrDetXmlSchema") = StrDetXmlSchema

                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), _
                                                   Format(Now.Date, Global_asax.DateFormat), "PageLoad")

                FnFillcombo(CBOPurpose, "LONERT")
                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If

                ' BtnParent_ServerClick sets this flag. It is removed before it is acted on, so
                ' the replay happens on one load only.
                If Session("BtnTriggered") IsNot Nothing Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        Dim StrCalledPrgng As String = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN")
                        ' With no parent toolbar action stored, the method returns at once, and
                        ' nothing after this runs for the request.
                        If StrCalledPrgng = "" Then
                            Exit Sub
                        End If
                        FnChangeColValues("evOprtnTag", StrCalledPrgng, False)
                        GetEntColFrmStorage()        'Retrieve Object Entity collection from ViewState
                        GetDsfldsFrmSession()

                        ' Session("Dsflds") is a temporary slot. It is filled from the
                        ' screen-prefixed copy before the task and toolbar action run, then read
                        ' back into dsFlds and removed.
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
                ' Only a single-character action code is replayed. Because of this check, InStr
                ' below never gets an empty string, which it would report as found at position 1.
                If Len(StrCalled) = 1 Then
                    GetDsfldsFrmSession()
                    FnRetriveFromDs()
                    ToolTxt.Value = StrCalled
                    ' Codes G, H and U go to the GHU handler, for example "H" gives InStr 2. Any
                    ' other code, such as "A" giving 0, goes to the general toolbar handler.
                    If InStr("GHU", StrCalled) > 0 Then FnGHUToolBarAction(StrCalled, True) Else FnToolbarActions(StrCalled, True)
                End If
                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    If IsChildPage Then
                        BtnParent.Visible = True
                        ' Both calls after the colon belong to the single-line If, so neither runs
                        ' when an action was replayed above.
                        If Len(StrCalled) <> 1 Then FnInitDataset() : FnRetSessionVar() 'To initialize Dataset
                    Else
                        BtnClose.Visible = True
                        ' A non-child page with no action yet, or with action "Z", is put into its
                        ' cancelled state.
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()
                        End If
                    End If

                    ' "-1" means the init functions succeeded. Any other value shows the message
                    ' page for the tag's first character and stops the load.
                    Dim FnCallStatus = FnPageInitFuncs()
                    If FnCallStatus <> "-1" Then
                        Me.ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    Else
                        FnRetriveFromDs()
                        ' The current toolbar code is prepended with a "#" separator. For example,
                        ' "A" and an existing "X" give "A#X".
                        HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                        ViewState("DefaultOMTask") = ViewState("OMTaskGroup")
                    End If
                End If

            Else
                ' On postback the caption and schema built on first load come back from ViewState,
                ' and the entity collection and dataset come back from storage.
                StrDetXmlSchema = ViewState("StrDetXmlSchema")
                StrXmlCaption = ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()        'Retrieve Object Entity collection from ViewState
                GetDsfldsFrmSession()
            End If
            ' Every request that reaches this point saves the entity collection and dataset again
            ' for the next request.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch Ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Try

            Dim CalledIDsPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)

            If Not IsPostBack Then
                ' Page_Load has already used these hand-over keys on this load. Removing them
                ' keeps a later fresh load from replaying the same action.
                If Session(CalledIDsPrefix & "PrntTlBarAXN") IsNot Nothing Then Session.Remove(CalledIDsPrefix & "PrntTlBarAXN")
                If Session(CalledIDsPrefix & "CALLED") IsNot Nothing Then Session.Remove(CalledIDsPrefix & "CALLED")
            End If

            ' The task runs once per request. It is skipped when the page was stopped, or when an
            ' ExecuteTask script is already registered.
            If Not blnStopPageActions AndAlso Not IsStartupScriptRegistered("ExecuteTask") Then
                FnExecuteTask(True)
            End If

            Dim strJavaScript As String      'for Redirection to END OF LOAD
            strJavaScript = "<script language=JavaScript>"
            strJavaScript += "fnOnProcessEnd();<"
            strJavaScript += "/script>"
            RegisterStartupScript("OnProcessEnd", strJavaScript)
        Catch Ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            ' Page_Load runs before postback click events, so a stop set there also applies here.
            If blnStopPageActions Then Exit Sub
            FnToolbarActions(ToolTxt.Value.Trim, False)
        Catch Ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        If blnStopPageActions Then Exit Sub
        Try

            ' "-1" lets the event continue. Otherwise the event origin is recorded in ViewState,
            ' the message page is shown for the current toolbar code, and the OM task group is
            ' read from dsFlds.
            Dim FnCallStatus = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If FnCallStatus <> "-1" Then
                Me.ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            Else
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()
                ' A non-empty evOMSplValue is emitted to the client as given, as a startup script
                ' under the key "btnHidden".
                If FnRtnColValue("evOMSplValue") <> "" Then
                    Dim ScrpScr = FnRtnColValue("evOMSplValue")
                    RegisterStartupScript("btnHidden", ScrpScr)
                End If
            End If
        Catch Ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            If blnStopPageActions Then Exit Sub
            ' When the hidden error flag is "1", both toolbar codes are reset to "Z" and the
            ' previous toolbar action is restored instead of running the GHU action.
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim, False)
            End If
        Catch Ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub BtnParent_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ProcBtnUp()
            ' Page_Load reads this flag when the page next loads fresh, and then replays the
            ' parent toolbar action.
            Session("BtnTriggered") = "BtnParent"
        Catch Ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub BtnClose_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()

        Catch Ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub btnGetIt_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            ' Page_Load calls FnGetItAction, a different method, when BtnTriggered is "btnGetIt".
            FnGetIt()
        Catch Ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

End Class
