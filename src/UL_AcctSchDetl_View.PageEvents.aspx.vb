' Runs the server side of one data screen that can open as a view, as an editable record or as a
' child of another screen. Page_Load checks the logged-in user and menu permission, then either
' builds the screen state or restores it. Screen state means the entity collection, the fields
' dataset (dsFlds), the caption XML and the schema, all handed to objOMan. After that it replays
' any parent, up or get-it action left in Session by the previous request. The hidden-button
' handlers run after Page_Load and dispatch toolbar, UI-event, GHU, get-it, close, parent and
' message-reply actions. Page_PreRender then registers the client scripts. State passes between
' requests through Session keys, ViewState entries and hidden fields such as ToolTxt and
' HdnErrMsgvalue. blnStopPageActions, set during load, makes the handlers that test it do nothing.
#Region " System Imports "
Imports System
Imports System.Web
Imports System.Data
Imports System.Web.UI.WebControls
Imports System.Xml
Imports System.Web.UI
#End Region
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTErrorHandler

#Region " CBS Imports "
Imports WELNONOFRW.FRW.CustomFunctions
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONO.OM_Loans
Imports WELNONO.SAM
#End Region

Partial Public Class UL_AcctSchDetl_View
    Inherits System.Web.UI.Page

#Region "--- Variable declarations ---"
    ' Set when Page_Load stops early, so toolbar actions and tasks do not run for this request.
    Private blnStopPageActions As Boolean = False
#End Region

#Region "--- Controls ---"
#End Region

#Region "--- Page Load event procedure ---"
    Private Sub Page_Load(ByVal Sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim strScript As String
            Dim StrMnuRtnMsg() As String

            ' The delay is in milliseconds: Session.Timeout minutes × 60 × 1000, so 20 minutes
            ' gives 1,200,000, and the browser calls FnSessionEnded when the server session would
            ' lapse.
            strScript = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & Session.Timeout * 60 * 1000 & ")</script>"
            RegisterStartupScript("SessionExp", strScript)
            ' An empty user id means no login: the browser is sent to the login page by script,
            ' and the flag stops ExecuteTask in PreRender and the handlers that check it.
            If Session("evUsrId") = "" Then
                Dim strScriptRedirLogin As String = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", strScriptRedirLogin)
                blnStopPageActions = True
                Exit Sub
            End If

            ' Child status is worked out only on the first hit; postbacks read it back from
            ' ViewState instead.
            If Not IsPostBack Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                IsChildPage = Me.ViewState("IsChildPage")
            End If

            ' The session id serves as the unique id for the menu check and the audit entries.
            Session("UNQID") = Session.SessionID
            Dim dtNow As DateTime = Now
            ' The first element of the result is "-1" when the menu is allowed; any other value
            ' means denied, and the second element holds the message shown.
            StrMnuRtnMsg = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay().ToString(), Session("evBrId"), Session("evJobRole"), StrErrMsg)

            If StrMnuRtnMsg(0) <> "-1" Then
                blnStopPageActions = True
                ' IsFromPostBack = "True" makes the later reply from the message page take the
                ' ProcBtnUp branch in btnHdnErrMsg_ServerClick.
                Me.ViewState("IsFromPostBack") = "True"
                StrRtnErrMsg = StrMnuRtnMsg(1)
                FnShowMsgPage("PB", False)
                Exit Sub
            End If

            ' The screen type is a one-shot hand-off: it moves into ViewState and HdnScrType, and
            ' the session entry is blanked so the next screen does not pick it up.
            If Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "" Then
                Me.ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(Me.ViewState("ScrType"))
            End If

            'Get All controls values into one collection value
            GetEntColFrmStorage()

            'Refill session values if "From Process" Call
            ProcRefreshSessions()

            'Start OM if OMTask Tag registered 
            If Me.ViewState("OMTaskGroup") <> Nothing Then ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)

            'If not post back determine the operation, Assign or Retrieve value to all screen fields, Retrieve screen caption
            If Not IsPostBack Then
                'Make the buttons invisible for the first hit
                BtnParent.Visible = False
                ' Both navigation buttons start hidden; further down, a child page shows BtnParent
                ' and a top-level page shows BtnClose.
                BtnClose.Visible = False

                'If not view page
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    'Retrieve the Screen DS from Backend
                    FnInitDataset()
                    ' An operation tag starting with "V" means view mode, which reloads dsFlds
                    ' from Session instead of fetching it from the backend.
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If
                ProcAsgnEntValues()
                'Get xml for Screen Caption
                StrXmlCaption = FnXMLforCaption()
                ' The caption XML goes through a DOM so ProcAsgnValToCaptn can fill values into
                ' it. It is then serialised back and kept in ViewState, because postbacks restore
                ' it from there.
                Dim XmlDOM As New XmlDocument
                XmlDOM.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(XmlDOM)
                StrXmlCaption = XmlDOM.InnerXml
                'Assign the xml caption to the OM class
                objOMan.ScrXmlCaption = StrXmlCaption
                Me.ViewState("StrXmlCaption") = StrXmlCaption
                'Create the Screen DS schema in dataset for Object Manager
                StrDetXmlSchema = dsFlds.GetXmlSchema
                objOMan.ScrXmlSchema = StrDetXmlSchema
                Me.ViewState("StrDetXmlSchema") = StrDetXmlSchema
                'Add Security Audit Trail Entry for Form View 
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "PageLoad")

                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If

                ' BtnTriggered is set by the previous request ("BtnParent" from
                ' BtnParent_ServerClick, "BtnUp" from the message reply) and removed before
                ' acting, so it runs once.
                If Not Session("BtnTriggered") Is Nothing Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        ' Returning from a child: the operation tag comes from the "<screen
                        ' id>PrntTlBarAXN" session entry. The screen-specific Dsflds is staged
                        ' under the plain "Dsflds" key, and the task and toolbar action are
                        ' replayed with the True flag.
                        FnChangeColValues("evOprtnTag", Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN"), False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "Dsflds")
                        FnExecuteTask(False)
                        FnRetriveFromDs()
                        ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN")
                        FnToolbarActions(ToolTxt.Value, True)
                        ' dsFlds is taken back from the staged key after the toolbar action, and
                        ' the key is removed so it does not outlive this request.
                        dsFlds = Session("Dsflds")
                        Session.Remove("Dsflds")
                        FnRetriveFromDs()
                    End If
                End If

                ' Edit modes only: a child page reloads its dataset and session variables; a
                ' top-level page with toolbar "Z" or empty runs the cancel action.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    If IsChildPage Then
                        'Make the BtnParent button visible if child page
                        BtnParent.Visible = True
                        FnInitDataset()
                        FnRetSessionVar()
                    Else
                        BtnClose.Visible = True
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()
                        End If
                    End If

                    Dim RtnObject As Object
                    RtnObject = FnPageInitFuncs()
                    ' FnPageInitFuncs returns "-1" on success. Anything else shows a message keyed
                    ' by the operation letter and exits, so the write-back to storage at the end
                    ' of the load is skipped.
                    If RtnObject <> "-1" Then
                        Me.ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If
                    FnRetriveFromDs()
                    ' The task group that was active at first load is kept as the default for
                    ' later requests.
                    Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")
                End If
            Else
                ' On postback the caption and schema saved at first load are handed to objOMan
                ' again before the collection and dataset are reloaded.
                StrDetXmlSchema = Me.ViewState("StrDetXmlSchema")
                StrXmlCaption = Me.ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema

                'Get All controls values into one collection value
                GetEntColFrmStorage()

                'Get Fields Dataset Values
                GetDsfldsFrmSession()
            End If

            'Assign current control values back to collection value
            AsgnEntColintoStorage()

            'Assign Fields Dataset values to Session object
            AsgnDsfldsintoSession()

        Catch ex As Exception
            ' Every handler shares this error path: publish the exception, put a translated
            ' message in TTErrMsg, and redirect to the common error page.
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "--- Page_PreRender ---"
    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
        Try
            Dim strScr As String
            Dim strScrId As String
            ' The screen id from the hidden query-string value prefixes the per-screen Session
            ' keys.
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)

            'Remove already processed Menu based TimeBar Operation
            If Not IsPostBack Then
                ' By PreRender on a first hit, Page_Load has already consumed these parent-action
                ' entries, so they are dropped.
                If Not Session(strScrId & "PrntTlBarAXN") Is Nothing Then Session.Remove(strScrId & "PrntTlBarAXN")
                If Not Session(strScrId & "CALLED") Is Nothing Then Session.Remove(strScrId & "CALLED")
            End If

            'Register ExecuteTask as Startup Script
            If Not blnStopPageActions AndAlso Not IsStartupScriptRegistered("ExecuteTask") Then FnExecuteTask(True)

            ' This registration has no condition, so fnOnProcessEnd is sent even on requests where
            ' page actions were stopped.
            strScr = "<script language=JavaScript>"
            strScr &= "fnOnProcessEnd();<"
            strScr &= "/script>"
            RegisterStartupScript("OnProcessEnd", strScr)

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "--- Toolbar Tool Click event ---"
    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            ' The False argument marks a direct user click; the replays in Page_Load and the
            ' override reply pass True.
            If blnStopPageActions Then Exit Sub
            FnToolbarActions(ToolTxt.Value.Trim(), False)
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "--- Internal User Events ---"
    Private Sub btnHidden_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnHidden.ServerClick
        If blnStopPageActions Then Exit Sub
        Try
            Dim strFunRtn As String

            Dim FunRtnObj As Object
            ' A result other than "-1" stores "True#btnHidden", which the message reply later
            ' splits to restore the flag and put focus back on btnHidden.
            FunRtnObj = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If FunRtnObj <> "-1" Then
                Me.ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()

            ' evOMSplValue holds script text from the OM, sent to the browser as a startup script
            ' when it is non-empty.
            If FnRtnColValue("evOMSplValue") <> "" Then
                strFunRtn = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("btnHidden", strFunRtn)
            End If

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "--- From GHU Event ---"
    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            If blnStopPageActions Then Exit Sub
            ' "1" from the message page resets both the current and previous toolbar codes to "Z"
            ' and returns to the earlier toolbar state.
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim(), False)
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "--- BtnUp Click ---"
    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ProcBtnUp()
            ' This flag makes the next first-hit load run the parent-return branch.
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "--- BtnClose Click ---"
    Private Sub BtnClose_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "--- Get It Button Click ---"
    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "--- Error Message Page Return with a value click ---"
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        ' The hidden value decides among three paths: "Y" confirms an override, IsFromPostBack
        ' "True" means a load-time message and goes up a level, and anything else restores the
        ' toolbar state from before the message.
        Try
            Dim strMsgValue As String
            strMsgValue = HdnErrMsgvalue.Value
            If strMsgValue = "Y" Then
                ' After the override, the operation tag is reset to PreTBAction, the toolbar
                ' action is replayed, and the reply value is cleared so a later message starts
                ' empty.
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim(), True)
                HdnErrMsgvalue.Value = ""
            ElseIf Me.ViewState("IsFromPostBack") = "True" Then
                ProcBtnUp()
                If IsChildPage Then
                    Session("BtnTriggered") = "BtnUp"
                End If
                Me.ViewState("IsFromPostBack") = "False"
            Else
                'When the Msg request from Event
                If Not IsNothing(Me.ViewState("IsFromEvent")) Then
                    ' For example, "True#btnHidden" splits into two parts, so the flag becomes
                    ' "True" and focus goes to btnHidden; a value without '#' just keeps its text.
                    Dim strTemp() As String = Me.ViewState("IsFromEvent").Split("#")
                    Select Case strTemp.Length

                        Case 0
                            Me.ViewState("IsFromEvent") = "False"

                        Case 1
                            Me.ViewState("IsFromEvent") = strTemp(0)

                        Case 2
                            Me.ViewState("IsFromEvent") = strTemp(0)
                            SetFocus(strTemp(1))
                    End Select
                End If

                If Me.ViewState("IsFromEvent") <> "True" Then

                    ' After a "Process" message from a "C" action on a page with child pages, the
                    ' current tag is saved in OprtnTagTemp and "M" becomes the toolbar action to
                    ' return to.
                    If ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(UCase(Me.ViewState("StrRtnErrMsg")), UCase("Process")) Then
                            If blnHasChildPage Then
                                Me.ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                Me.ViewState("PreTBAction") = "M"
                            End If
                        End If
                    End If
                    ' The dataset is reloaded first, so the operation tag, ToolTxt and modify
                    ' status are applied to current values before switching back.
                    FnRetriveFromDs()
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                    ToolTxt.Value = Me.ViewState("PreTBAction")
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()
                Else
                    ' Replies to UI-event messages change nothing else; they only clear the event
                    ' flag.
                    Me.ViewState("IsFromEvent") = "False"
                End If
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

End Class
