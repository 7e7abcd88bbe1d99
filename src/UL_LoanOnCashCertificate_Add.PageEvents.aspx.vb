' Runs the page lifecycle and server-click events for a loan-on-cash-certificate add screen.
' Page_Load first checks the session user and the menu's validity. It then restores or initialises
' the entity collection and the field dataset. On a first load it also builds captions, fills the
' lists and replays any action handed over from a parent or view page through session keys
' prefixed with the screen id. When Page_Load stops early it sets blnStopPageActions, which keeps
' PreRender and the toolbar handlers from running tasks. State moves between requests through
' ViewState (caption, schema, IsFromPostBack, IsFromEvent, PreTBAction) and session (EntColl,
' Dsflds, PrntTlBarAXN, CALLED, BtnTriggered), and every handler publishes any exception and
' redirects to the error page.
#Region "Imports Directives"
Imports Componend_Tag_data
Imports DB_SearchCommon
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports TTSqlFunction.SQLFunction
Imports Resources
Imports System.Web
Imports System.Xml
Imports WELNONOFRW.FRW.TTErrorHandler
Imports System.Resources
Imports System.Web.UI
#End Region

Partial Public Class UL_LoanOnCashCertificate_Add
    Inherits System.Web.UI.Page

    ' Set when Page_Load stops early, so toolbar actions and tasks do not run for this request.
    Private blnStopPageActions As Boolean = False


#Region " Page Events "

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Schedules the client's FnSessionEnded call for when the session times out;
            ' Session.Timeout is in minutes, so a timeout of 20 becomes 20*60*1000 = 1,200,000 ms.
            Dim StrOnLoad As String = "<script language=javascript> window.setTimeout('FnSessionEnded()'," + CStr(Session.Timeout * 60 * 1000) + ")</script>"
            RegisterStartupScript("SessionExp", StrOnLoad)
            Dim strMnuValidity() As String
            ' With no user id in session, a startup script sends the browser to the login page,
            ' and the flag stops PreRender and the handlers from running tasks for this request.
            If Session("evUsrId") = "" Then
                Dim strlink As String = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", strlink)
                blnStopPageActions = True
                Exit Sub
            End If
            ' On postback IsChildPage comes back from ViewState, so the first load must have
            ' stored it there.
            If Not IsPostBack Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                IsChildPage = CType(ViewState("IsChildPage"), Boolean)
            End If
            Session("UNQID") = Session.SessionID
            'Validity Check for the screen starts here
            Dim dtNow As DateTime = Now
            ' FuncisMnuValid returns an array whose element 0 is "-1" when the screen may be used;
            ' otherwise element 1 holds the message to show. The timestamp joins the formatted
            ' date and the time of day with two spaces.
            strMnuValidity = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString(), Session("evBrId"), Session("evJobRole"), StrErrMsg)
            ' On the first failure the message page is shown and IsFromPostBack is set. If that
            ' flag is already set, the user has answered the message, so the page goes up instead
            ' of showing it again.
            If strMnuValidity(0) <> "-1" Then
                blnStopPageActions = True
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                Else
                    ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = strMnuValidity(1)
                    FnShowMsgPage("PB", False)
                End If
                Exit Sub
            Else
                ' A screen type passed in session by the previous page is moved into ViewState and
                ' a hidden field, then blanked in session so that it is consumed once.
                If Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "" Then
                    ViewState("ScrType") = Trim(Session("evScrType"))
                    Session("evScrType") = ""
                    HdnScrType.Value = Trim(ViewState("ScrType"))
                End If
            End If
            'Validity Check for the screen ends here
            GetEntColFrmStorage()
            ProcRefreshSessions()
            ' When DoLdCMenu is "Y", the child menu is rebuilt for the current toolbar action on
            ' every request.
            If ViewState("DoLdCMenu") = "Y" Then
                ProcChildMenu(ToolTxt.Value.Trim)
            End If
            If Not IsPostBack Then

                'Button check for child page starts here
                If IsChildPage = False Then
                    BtnParent.Visible = False
                End If

                'Button check for child page ends here
                BtnClose.Visible = False

                ' An operation tag starting with "V" (view) reuses the dataset held in session;
                ' any other tag starts a fresh dataset and fresh entity variables.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If

                ProcAsgnEntValues()

                ' The caption XML is filled with values, and its InnerXml is kept on the OM object
                ' and in ViewState, so postbacks restore it without building it again.
                StrXmlCaption = FnXMLforCaption()
                Dim doc As XmlDocument = New XmlDocument()
                doc.LoadXml(StrXmlCaption)

                ProcAsgnValToCaptn(doc)
                StrXmlCaption = doc.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption
                ViewState("StrXmlCaption") = StrXmlCaption
                StrDetXmlSchema = dsFlds.GetXmlSchema
                objOMan.ScrXmlSchema = StrDetXmlSchema
                ViewState("StrDetXmlSchema") = StrDetXmlSchema

                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "PageLoad")

                FnFillcombo(CBOCyID, "CurrID")
                FnFillcombo(CBOSplRateID, "SplRt")
                FnFillChkList(CKLChargeId, "AChrg", HDNAcctCharge)
                FnFillcombo(CBOIntVariance, "IntVar")

                ' AutoPostBack makes the account-level checkbox and the lien account id field post
                ' back as soon as they change.
                CHKAcctLevelAdd.AutoPostBack = True
                TXTAcctID_SAM_tLienRefDet.AutoPostBack = True

                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If

                ' BtnTriggered is set before leaving a page ("BtnParent" by the parent button,
                ' "BtnUp" by the message handler). It is removed here so that the replay happens
                ' once.
                If Not Session("BtnTriggered") Is Nothing Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        ' The parent's saved toolbar action is keyed by this screen's id. When it
                        ' is empty, the load ends here and skips the storage writes at the end.
                        Dim strOprtnTag As String = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN")
                        If strOprtnTag = "" Then
                            Exit Sub
                        End If
                        FnChangeColValues("evOprtnTag", strOprtnTag, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        ' The screen's saved dataset is parked under "Dsflds" while the task and
                        ' toolbar steps run. It is then read back into dsFlds, removed, and the
                        ' fields are refilled from it.
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "Dsflds")
                        FnExecuteTask(False)
                        FnRetriveFromDs()
                        ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN")
                        FnToolbarActions(ToolTxt.Value, True)
                        dsFlds = Session("Dsflds")
                        Session.Remove("Dsflds")
                        FnRetriveFromDs()
                    End If
                ElseIf Len(Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "CALLED")) = 1 Then
                    ' The action pressed after V on the view page: the record is shown and the
                    ' action runs here.
                    ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "CALLED")
                    ' IgnoreSchema reads only the data rows from the session dataset's XML, so the
                    ' page's existing dataset schema governs them.
                    dsFlds.Clear()
                    dsFlds.ReadXml(New IO.StringReader(Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "Dsflds").GetXml()), XmlReadMode.IgnoreSchema)
                    FnRetriveFromDs()
                    ' G, H and U go to the GHU handler, and any other single letter goes to the
                    ' general toolbar handler.
                    If InStr("GHU", ToolTxt.Value) > 0 Then FnGHUToolBarAction(ToolTxt.Value, True) Else FnToolbarActions(ToolTxt.Value, True)
                End If

                ' For non-view operations, a child page restores the values passed from its
                ' parent. A top-level page shows Close instead and cancels when the action is "Z"
                ' or empty.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then

                    'Button check for child page starts here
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
                    'Button check for child page ends here
                    Dim BlnPageNeedtoReturn As Object
                    BlnPageNeedtoReturn = FnPageInitFuncs()
                    ' FnPageInitFuncs returns "-1" when the page may continue. Any other value
                    ' shows the message page for the current operation letter, and IsFromPostBack
                    ' makes the user's reply go up.
                    If BlnPageNeedtoReturn <> "-1" Then
                        ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    Else
                        FnRetriveFromDs()
                        ' The current action is prepended to the hidden toolbar-change value with
                        ' "#"; action "A" with an existing "X" gives "A#X".
                        HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                        ViewState("DefaultOMTask") = ViewState("OMTaskGroup")
                    End If

                End If
            Else
                ' On postback the caption and schema come back from ViewState, and the entity
                ' collection and dataset come back from storage.
                StrDetXmlSchema = ViewState("StrDetXmlSchema")
                StrXmlCaption = ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If

            ' Every path that reaches this point writes the entity collection and dataset back for
            ' later handlers and the next request. Early exits skip this write.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Try
            Dim StrStartupScrpt As String
            Dim strCallID As String

            ' The screen id prefixes every session key this page hands over.
            strCallID = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            ' On a first render, the handed-over parent action and CALLED keys are removed after
            ' Page_Load has used them, so a later fresh load of this screen does not replay them.
            If Not IsPostBack Then
                If Not Session(strCallID & "PrntTlBarAXN") Is Nothing Then
                    Session.Remove(strCallID & "PrntTlBarAXN")
                End If
                If Not Session(strCallID & "CALLED") Is Nothing Then
                    Session.Remove(strCallID & "CALLED")
                End If
            End If

            ' Runs the pending task unless page actions were stopped or an ExecuteTask script was
            ' already registered in this request, so the task does not run twice.
            If Not blnStopPageActions AndAlso Not IsStartupScriptRegistered("ExecuteTask") Then
                FnExecuteTask(True)
            End If

            ' Starts the OM task group chosen earlier in the request, under the same stop rule.
            If Not blnStopPageActions AndAlso ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(ViewState("OMTaskGroup"), False)
            End If

            ' Registered at the end of PreRender, after the task scripts above, because startup
            ' scripts are emitted in the order they are registered.
            StrStartupScrpt = "<script language=JavaScript>"
            StrStartupScrpt += "fnOnProcessEnd();<"
            StrStartupScrpt += "/script>"
            RegisterStartupScript("OnProcessEnd", StrStartupScrpt)
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            If blnStopPageActions Then Exit Sub
            ' The hidden toolbar button carries the chosen action letter in ToolTxt.
            FnToolbarActions(ToolTxt.Value.Trim, False)
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        If blnStopPageActions Then Exit Sub
        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            Dim BlnPageNeedtoReturn As Object
            Dim StrtInpt As String
            ' FnUIEventRtnFuncs returns "-1" to continue. Otherwise the message is shown, and
            ' IsFromEvent "True#btnHidden" makes the message handler put focus back on this button
            ' and skip restoring the toolbar.
            BlnPageNeedtoReturn = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If BlnPageNeedtoReturn <> "-1" Then
                ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If

            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            ' A non-empty evOMSplValue is sent to the browser as a startup script under this
            ' button's key.
            If FnRtnColValue("evOMSplValue") <> "" Then
                StrtInpt = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("btnHidden", StrtInpt)
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub


    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            If blnStopPageActions Then Exit Sub
            ' A message reply of "1" resets the action to "Z" and returns to the previous toolbar
            ' state; otherwise the GHU action in ToolTxt runs.
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim, False)
            End If

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region " Control Events "

    Private Sub BtnParent_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ProcBtnUp()
            ' The flag is read on the next non-postback Page_Load, which then replays the saved
            ' parent toolbar action.
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnClose_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Dim BlnCancel As Boolean = False

            ' HdnErrMsgvalue holds the user's answer to the message box; "Y" and "N" are tested
            ' below.
            Dim StrUserOpt As String = HdnErrMsgvalue.Value

            Dim StrChildWinId() As String

            'Condition to check override needed for the "return false" .
            If StrUserOpt = "Y" And FnIsMsgTypeExist(UCase(ViewState("StrRtnErrMsg")), UCase("BRExceptions")) Then
                ' A "Y" answer to a BRExceptions message allows the override and reruns the
                ' previous toolbar action.
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""
            Else
                ' IsFromPostBack "True" means the message came from a failed load. The page goes
                ' up, and this screen's saved entity collection and dataset are cleared so that it
                ' starts fresh next time.
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    If IsChildPage = True Then
                        Session("BtnTriggered") = "BtnUp"
                    End If

                    ViewState("IsFromPostBack") = "False"
                    Dim StrchildID As String
                    StrchildID = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
                    Session(StrchildID & "EntColl") = Nothing
                    Session(StrchildID & "Dsflds") = Nothing


                    Exit Sub
                ElseIf Not IsNothing(ViewState("IsFromEvent")) Then
                    ' "True#BTNADDRESS" splits into two parts: "True" is kept as the flag and
                    ' focus goes to BTNADDRESS. A value without "#" keeps its single part.
                    StrChildWinId = ViewState("IsFromEvent").Split("#")
                    Select Case StrChildWinId.Length

                        Case 0
                            ViewState("IsFromEvent") = "False"

                        Case 1
                            ViewState("IsFromEvent") = StrChildWinId(0)

                        Case 2
                            ViewState("IsFromEvent") = StrChildWinId(0)
                            SetFocus(StrChildWinId(1))
                    End Select
                End If

                ' Only messages that did not come from a control event restore the toolbar. For
                ' action "C" with a Process message, "N" cancels; otherwise, with a child page,
                ' the operation tag is saved and the previous action becomes "M".
                If ViewState("IsFromEvent") <> "True" Then
                    If ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(UCase(ViewState("StrRtnErrMsg")), UCase("Process")) Then

                            If StrUserOpt = "N" Then
                                BlnCancel = True
                            Else

                                If blnHasChildPage Then
                                    ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                    ViewState("PreTBAction") = "M"
                                End If

                            End If

                        End If
                    End If

                    FnRetriveFromDs()

                    If BlnCancel Then
                        ViewState("PreTBAction") = "Z"
                        ProcCancelAction()
                    Else
                        ' On a view screen whose previous action was "V", the action becomes "Z"
                        ' and the toolbar is run with it.
                        If StrScrType = "V" And ViewState("PreTBAction") = "V" Then 'Condition to check override needed for the "return false" .
                            ViewState("PreTBAction") = "Z"
                            FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                            FnToolbarActions(ViewState("PreTBAction"), True)
                        End If
                    End If
                    ' Whichever branch ran, the operation tag and ToolTxt take PreTBAction before
                    ' FnRecModifyStatus(True) and FnChangeToPreTBAction run.
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                    ToolTxt.Value = ViewState("PreTBAction")

                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()
                Else
                    ' Resetting IsFromEvent to "False" makes the next message reply be treated as
                    ' a toolbar one.
                    ViewState("IsFromEvent") = "False"
                End If
            End If

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        ' Nullify the objects here, so that the below code will release all the memory allocated for  this page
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
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub


    Private Sub btnChildMnu_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnChildMnu.ServerClick
        Try
            Dim StrstartupScript As String
            ' Before the child window opens, the current action and the parent ids (MID|SCR) go to
            ' session, and the key fields, dataset and entity collection are stored, so the child
            ' and the return trip can restore them.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN") = ToolTxt.Value.Trim

            Session("PrntIDs") = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) & "|" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)

            ProcAsgnKeyFldValToSes()
            FnAssignToDataset()
            FnAsgnSessionVar()
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            Dim StrArrOptValues() As String
            ' HDNCommon holds pipe-separated arguments. Each one is JavaScript-encoded and quoted,
            ' so "a|b" becomes FnOpenWindow('a','b').
            StrArrOptValues = FnSplit(HDNCommon.Value, "|")
            Dim StrScrpt As String = "FnOpenWindow("
            For I As Integer = 0 To StrArrOptValues.Length - 1
                If I <> StrArrOptValues.Length - 1 Then
                    StrScrpt = StrScrpt + "'" + HttpUtility.JavaScriptStringEncode(StrArrOptValues(I)) + "',"
                Else
                    StrScrpt = StrScrpt + "'" + HttpUtility.JavaScriptStringEncode(StrArrOptValues(I)) + "')"
                End If
            Next
            ' Clearing the field stops a later postback from opening the window again.
            HDNCommon.Value = ""
            StrstartupScript = "<SCRIPT language='javascript'>" & StrScrpt & "</SCRIPT>"
            RegisterStartupScript("OpenChildPage", StrstartupScript)
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region " Common Function "
    Private Sub BTNADDRESS_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNADDRESS.ServerClick
        Try
            BTNADDRESS.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            Dim strScrpt As String
            Dim BlnPageNeedtoReturn As Object
            BlnPageNeedtoReturn = FnUIEventRtnFuncs("BTNADDRESS", "ServerClick")
            ' Uses the same continue-or-message pattern as btnHidden, with IsFromEvent naming
            ' BTNADDRESS so that focus returns to it after the message.
            If BlnPageNeedtoReturn <> "-1" Then
                ViewState("IsFromEvent") = "True#BTNADDRESS"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            ' The hidden address value passes through FnChangeAttribute before session values are
            ' taken from the OM result.
            HDNAddressHdn.Value = FnChangeAttribute(HDNAddressHdn.Value)
            FnAssgnSessValFrmOM()
            If FnRtnColValue("evOMSplValue") <> "" Then
                strScrpt = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("BTNADDRESS", strScrpt)
            End If
            SetFocus("BTNADDRESS")
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

End Class
