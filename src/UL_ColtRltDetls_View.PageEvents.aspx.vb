' Runs the page lifecycle and server-side button handlers for this screen. Page_Load sets up each
' request: it adds a session-expiry timer and sends users with no user id to login. It checks menu
' access, then either builds the dataset and captions on first load or restores them from
' ViewState and session on postback, and finally writes entity columns and the dataset back to
' session. The blnStopPageActions flag, set when loading stops early, makes PreRender and the
' toolbar and hidden-button handlers skip their work. Session keys such as BtnTriggered and the
' per-screen PrntTlBarAXN carry an action from one request into the next page load. Exceptions are
' published and the user is redirected to the shared error page.
Imports System.Data
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Xml
Imports System.Xml.XPath
Imports System.Collections.Specialized.ListDictionary
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.RuleExecution
Imports WELNONO.SAM
Imports Microsoft.VisualBasic
Imports WELNONO.OM_Loans

Partial Public Class UL_ColtRltDetls_View
    Inherits System.Web.UI.Page
#Region "Variable Declarations"
    ' Set when Page_Load stops early, so toolbar actions and tasks do not run for this request.
    Private blnStopPageActions As Boolean = False
#End Region

#Region "Page_Load"
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim LoadJavaScript As String
        Dim strLogin As String
        Try

            'On every postback at pageload, this javascript is used to redirect the page to the login page which registers the flag which notifies the session expiration
          LoadJavaScript = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & CStr(Session.Timeout * 60 * 1000) & ")</script>"
            ' Registered on every request so the client timer restarts with each round trip;
            ' Session.Timeout is in minutes, so 20 minutes becomes 20 * 60 * 1000 = 1,200,000 ms.
            RegisterStartupScript("SessionExp", LoadJavaScript)

            ' Session returns Object, so a missing entry (Nothing) also compares equal to "" here
            ' and takes the login path.
            If Session("evUsrId") = "" Then
                strLogin = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", strLogin)
                blnStopPageActions = True
                Exit Sub
            End If

            ' Child-page status is worked out only on the first request and read back from
            ' ViewState on postbacks, so IsChildPage has a value before the branches below use it.
            If Not IsPostBack Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                IsChildPage = ViewState("IsChildPage")
            End If

            Session("UNQID") = Session.SessionID
            Dim dtNow As DateTime = Now
            Dim strTempArr() As String = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format$(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, Session("evBrId"), Session("evJobRole"), StrErrMsg)

            ' "-1" in element 0 means the menu is allowed; any other value stops the page and
            ' shows the message returned in element 1, with IsFromPostBack marking the message for
            ' btnHdnErrMsg_ServerClick.
            If strTempArr(0) <> "-1" Then
                blnStopPageActions = True
                ViewState("IsFromPostBack") = "True"
                StrRtnErrMsg = strTempArr(1)
                FnShowMsgPage("PB", False)
                Exit Sub
            End If

            ' The screen type is used once: it is copied into ViewState and the hidden field, then
            ' cleared in session so a later page does not pick it up.
            If Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "" Then
                ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(ViewState("ScrType"))
            End If

            GetEntColFrmStorage()
            ProcRefreshSessions()

            '**The Below function is called to ensure database operation 
            If ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(ViewState("OMTaskGroup"), False)
            End If

            If Not IsPostBack Then
                BtnParent.Visible = False
                BtnClose.Visible = False
                ' An operation tag starting with "V" reuses the fields already held in session;
                ' any other tag starts from a newly initialised dataset.
                If Not (Left(FnRtnColValue("evOprtnTag"), 1) = "V") Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If
                ProcAsgnEntValues()
                StrXmlCaption = FnXMLforCaption()
                ' Captions are loaded, filled with values and serialised back, then kept in
                ' ViewState with the schema so postbacks can restore both without rebuilding them.
                Dim XmlDoc As New XmlDocument
                XmlDoc.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(XmlDoc)
                StrXmlCaption = XmlDoc.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption
                ViewState("StrXmlCaption") = StrXmlCaption

                StrDetXmlSchema = dsFlds.GetXmlSchema()
                objOMan.ScrXmlSchema = StrDetXmlSchema
                ViewState("StrDetXmlSchema") = StrDetXmlSchema

                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format$(Now.Date, Global_asax.DateFormat), "PageLoad")

                '**The Below function is called to read the record for the Primary Key(s) 
                If (Left(FnRtnColValue("evOprtnTag"), 1) = "V") Then
                    ProcViewPgOpenAction()
                End If


                ' BtnTriggered is set during an earlier request by the parent, up or get-it paths
                ' and is removed here before acting, so each trigger is replayed only once.
                If Not (Session("BtnTriggered") Is Nothing) Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf (Session("BtnTriggered") = "BtnParent") Or (Session("BtnTriggered") = "BtnUp") Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        ' The parent's toolbar action, saved under the screen id followed by
                        ' PrntTlBarAXN, becomes the operation tag before the stored fields are
                        ' reloaded and the action is replayed.
                        FnChangeColValues("evOprtnTag", Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN"), False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        ' dsFlds is kept in Session("Dsflds") while the task and toolbar action
                        ' run, then put back and the session entry removed, so those calls cannot
                        ' leave a different dataset behind.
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

                If Not (Left(FnRtnColValue("evOprtnTag"), 1) = "V") Then
                    If IsChildPage Then
                        BtnParent.Visible = True
                        FnInitDataset()
                        FnRetSessionVar()
                    Else
                        BtnClose.Visible = True
                        ' "Z" or an empty toolbar value means no action is pending, so the page
                        ' starts in the cancelled state.
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()
                        End If
                    End If
                    Dim returnerror As Object = FnPageInitFuncs()
                    ' Any value other than "-1" shows the message for the current operation and
                    ' ends the load; IsFromPostBack lets the message handler move the user up
                    ' afterwards.
                    If returnerror <> "-1" Then
                        ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    Else
                        FnRetriveFromDs()
                        ViewState("DefaultOMTask") = ViewState("OMTaskGroup")

                    End If
                End If

            Else
                ' Postbacks restore the schema and captions saved on first load and reload the
                ' session state.
                StrDetXmlSchema = ViewState("StrDetXmlSchema")
                StrXmlCaption = ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If
            ' Reached on every path that does not exit early, so session always holds the state
            ' left after this load.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            FnAsgnPrntValToOMProp()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "Page_PreRender"
    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Try
            Dim strScrId As String
            Dim strScript As String
            ' Per-screen session keys are named with the screen id taken from the hidden
            ' query-string value.
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Not IsPostBack Then
                ' On first load these per-screen keys have already been read during Page_Load, so
                ' removing them here keeps a later load from replaying the same parent action.
                If Not Session(strScrId & "PrntTlBarAXN") Is Nothing Then
                    Session.Remove(strScrId & "PrntTlBarAXN")
                End If
                If Not Session(strScrId & "CALLED") Is Nothing Then
                    Session.Remove(strScrId & "CALLED")
                End If

            End If

            ' Tasks run only when loading did not stop and nothing has already registered a script
            ' under the "ExecuteTask" key in this request.
            If Not blnStopPageActions AndAlso Not IsStartupScriptRegistered("ExecuteTask") Then
                FnExecuteTask(True)
            End If
            ' The closing tag is built from two pieces that join into "</script>"; this script is
            ' registered on every request, including stopped ones.
            strScript = "<script language=JavaScript>"
            strScript &= "fnOnProcessEnd();<"
            strScript &= "/script>"
            RegisterStartupScript("OnProcessEnd", strScript)
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region


#Region "btnToolHidden_ServerClick"
    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            If blnStopPageActions Then Exit Sub
            FnToolbarActions(ToolTxt.Value.Trim(), False)
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "btnHidden_ServerClick"
    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        ' Exits before the try block when Page_Load stopped early, so no UI event routine runs.
        If blnStopPageActions Then Exit Sub
        Try
            Dim StrFocusCtrl As String
            Dim returnerror As Object
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            returnerror = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            ' On failure, IsFromEvent becomes "True#btnHidden"; btnHdnErrMsg_ServerClick later
            ' splits it to set focus back on btnHidden.
            If returnerror <> "-1" Then
                ViewState("IsFromEvent") = "True" & "#" & "btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            Else
                FnRetriveFromDs()
                'Following Call Is Used To Assign Session Variables From OMan Object
                FnAssgnSessValFrmOM()
                ' A non-empty evOMSplValue is registered as startup script text under the
                ' "btnHidden" key.
                If Not (FnRtnColValue("evOMSplValue") = "") Then
                    StrFocusCtrl = FnRtnColValue("evOMSplValue")
                    RegisterStartupScript("btnHidden", StrFocusCtrl)
                End If
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region "btnGHUHidden_ServerClick"
    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            If blnStopPageActions Then Exit Sub
            ' "1" in the error field resets both the current and the previous toolbar value to "Z"
            ' before reverting to the previous action; otherwise the GHU toolbar action runs.
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim, False)
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region
#Region "BtnParent_ServerClick"
    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ProcBtnUp()
            ' Set after ProcBtnUp so the next first-load Page_Load replays the parent's saved
            ' toolbar action.
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "BtnClose_ServerClick"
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

#Region "btnGetIt_ServerClick"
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

#Region "btnHdnErrMsg_ServerClick"
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Dim strFocusControl() As String
            Select Case HdnErrMsgvalue.Value

                ' "Y" allows an override: the previous toolbar action becomes the operation tag
                ' and the toolbar action is rerun, then the error field is cleared.
                Case "Y"
                    blnAllowOverride = True
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                    FnToolbarActions(ToolTxt.Value.Trim(), True)
                    HdnErrMsgvalue.Value = ""

                Case Else
                    ' A message raised while loading moves the user up; a child page also sets
                    ' BtnUp so the parent replays its action, and the flag is reset so this runs
                    ' only once.
                    If ViewState("IsFromPostBack") = "True" Then
                        ProcBtnUp()
                        If IsChildPage Then
                            Session("BtnTriggered") = "BtnUp"
                        End If
                        ViewState("IsFromPostBack") = "False"
                        Exit Sub
                    ElseIf Not IsNothing(ViewState("IsFromEvent")) Then
                        ' For "True#btnHidden" the split gives two parts, so IsFromEvent becomes
                        ' "True" and focus goes to btnHidden; the check below then resets it to
                        ' "False" without reverting.
                        strFocusControl = ViewState("IsFromEvent").Split("#")
                        Select Case strFocusControl.Length
                            Case 0
                                ViewState("IsFromEvent") = "False"
                            Case 1
                                ViewState("IsFromEvent") = strFocusControl(0)
                            Case 2
                                ViewState("IsFromEvent") = strFocusControl(0)
                                SetFocus(strFocusControl(1))
                        End Select
                    End If
                    If ViewState("IsFromEvent") <> "True" Then

                        ' Only a "C" action whose message holds a "Process" type, on a page that
                        ' has a child page, changes the saved tag and previous action.
                        If ToolTxt.Value = "C" Then
                            ' With a child page, the previous action becomes "M" and the current
                            ' tag is kept in OprtnTagTemp.
                            If FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), "Process") Then
                                If blnHasChildPage = True Then
                                    ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                    ViewState("PreTBAction") = "M"
                                End If
                            End If
                        End If
                        ' Reloads the fields and restores the previous toolbar action as both the
                        ' operation tag and the toolbar value, so the screen returns to its state
                        ' before the failed action.
                        FnRetriveFromDs()
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                        ToolTxt.Value = ViewState("PreTBAction")
                        FnRecModifyStatus(True)
                        FnChangeToPreTBAction()
                    Else
                        ViewState("IsFromEvent") = "False"
                    End If

            End Select
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

End Class
