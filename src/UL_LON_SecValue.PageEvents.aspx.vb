Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW.TTAuditTrail
Imports System.Xml
Imports WELNONO.DAL_WELNONO
Imports WELNONOFRW.FRW.TTXMLMessage
Imports System.Xml.Serialization
Imports System.Data.SqlClient




Partial Public Class UL_LON_SecValue
    Inherits System.Web.UI.Page

    ' Set when Page_Load stops early, so toolbar actions and tasks do not run for this request.
    Private blnStopPageActions As Boolean = False

    Protected WithEvents BtnParent As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnClose As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnGetIt As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents Txtupdated As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Txtupdatedon As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents CBOCersai As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOTypofProperty As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOCommercial As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOIndHouse As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOVacant As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOTypeOfTrans As Global.System.Web.UI.WebControls.DropDownList

    Dim ActionTag As String               'page/screen action tag  
    Dim strlang As String
    'shows the description of error(if any) for user purpose while transaction is getting failed
    'Will contain info like success, error, warning, process continue etc
    'gives info that wether the user has to proceed even if any warning message comes or not
    Dim StrXmlCaption As String
    'A string containing complete xml format of each row(fields) of grid
    'An array of collection containing entity and column attribute values
    'True than it is a main page else it is a child page
    'True than it has a child page
#Region "Events"
    'This event will occur on the page load of web page.
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim StrSession As String       'A string that contains the time left on page refersh
            ' Session.Timeout is in minutes and setTimeout takes milliseconds, so a 20-minute
            ' timeout gives 20 * 60 * 1000 = 1,200,000 ms before FnSessionEnded runs in the
            ' browser.
            StrSession = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & (Session.Timeout * 60 * 1000) & ")</script>"
            RegisterStartupScript("SessionExp", StrSession)

            ''For Storing Entered Details
            Txtupdated.Text = Session("evUsrId")
            Txtupdatedon.Text = Session("evBusnsDt")
            ' An empty user id means there is no login for this session, so the browser is sent to
            ' the login page and nothing else on the page loads.
            If Session("evUsrId") = "" Then
                Dim StrAlterScript As String
                StrAlterScript = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", StrAlterScript)
                blnStopPageActions = True
                Exit Sub
            End If

            If IsPostBack = False Then   'checking weather the page is loaded for the first time or being postbacked, if postbacked than IsPostBack is true
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                ' A postback does not run FnVerifyChildPage, so the child flag comes back from
                ' ViewState.
                IsChildPage = ViewState("IsChildPage")
            End If


            Session("UNQID") = Session.SessionID()
            Dim StrMnuValidty() As String
            Dim dtNow As DateTime = Now
            StrMnuValidty = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, Session("evBrId"), Session("evJobRole"), StrErrMsg)

            ' Any first element other than "-1" means the menu check failed. The first time, the
            ' message in the second element is shown and the flag is set; after the message is
            ' answered, the next load moves up to the parent.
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

            ' The screen type is used only once. It is copied into ViewState and the hidden field,
            ' then cleared in the session so a later page does not pick it up.
            If (Session("evScrType") <> Nothing) And (Not Trim(Session("evScrType")) = "") Then
                ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(ViewState("ScrType"))
            End If

            GetEntColFrmStorage()
            ProcRefreshSessions()   'Refresh form session while navigating from other page

            If ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(CStr(ViewState("OMTaskGroup")), False)
            End If

            If IsPostBack = False Then   'checking weather the page is loaded for the first time or being postbacked, if postbacked than IsPostBack is true
                BtnParent.Visible = False
                BtnClose.Visible = False
                ' An operation tag starting with "V" opens an existing record, so the field
                ' dataset comes from the session instead of a new one.
                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If

                ProcAsgnEntValues()
                StrXmlCaption = FnXMLforCaption()
                Dim objXmlCpt As New System.Xml.XmlDocument
                ' Caption values are filled in through the XML document, and the result is kept in
                ' ViewState because postbacks do not rebuild it.
                objXmlCpt.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(objXmlCpt)
                StrXmlCaption = objXmlCpt.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption

                ViewState("StrXmlCaption") = StrXmlCaption
                StrDetXmlSchema = dsFlds.GetXmlSchema()
                objOMan.ScrXmlSchema = StrDetXmlSchema

                ViewState("StrDetXmlSchema") = StrDetXmlSchema
                ' Screen access is logged only on the first load, not on postbacks.
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "PageLoad")
                'Fill the combo boxes
                FnFillcombo(CBOSATIS, "option")

                FnFillcombo(CBOCersai, "option")

                FnFillcombo(CBOProperty, "Property")

                FnFillcombo(CBOTypofProperty, "TypeOfProp")

                FnFillcombo(CBOCommercial, "CommBuild")

                FnFillcombo(CBOIndHouse, "IndHs")

                FnFillcombo(CBOVacant, "VacantSite")

                FnFillcombo(CBOTypeOfTrans, "TypeOfTran")

                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If

                ' BtnTriggered is set by an earlier request (parent, up or get-it) and removed
                ' here so it acts only once.
                If Not Session("BtnTriggered") Is Nothing Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        Dim StrReturnBtnName As String
                        ' The parent's toolbar action is keyed by the called page name. PreRender
                        ' removes it after this first load.
                        StrReturnBtnName = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN")
                        ' With no stored action this returns early, so the storage writes at the
                        ' end of Page_Load are skipped.
                        If StrReturnBtnName = "" Then
                            Exit Sub
                        End If
                        FnChangeColValues("evOprtnTag", StrReturnBtnName, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        ' The parent's field dataset is copied under the shared "Dsflds" key for
                        ' the task and toolbar calls, then read back and removed.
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
                If Len(StrCalled) = 1 Then
                    GetDsfldsFrmSession()
                    FnRetriveFromDs()
                    ToolTxt.Value = StrCalled
                    If InStr("GHU", StrCalled) > 0 Then FnGHUToolBarAction(StrCalled, True) Else FnToolbarActions(StrCalled, True)
                End If

                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ' A child page gets the Parent button and takes its values from the session. A
                    ' main page gets Close and cancels when no toolbar action is pending ("Z" or
                    ' empty).
                    If IsChildPage = True Then

                        BtnParent.Visible = True
                        If Len(StrCalled) <> 1 Then FnInitDataset() : FnRetSessionVar()
                    Else
                        BtnClose.Visible = True
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()
                        End If
                    End If
                    'This function will contain other mendatory functions to be called on page initialization
                    Dim objRetVal As Object
                    objRetVal = FnPageInitFuncs()
                    ' "-1" means the init functions succeeded. Any other value shows the message
                    ' page for the current operation letter and stops the load.
                    If objRetVal <> "-1" Then
                        ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If
                    FnRetriveFromDs()
                    ' The current toolbar action is put in front of the previous value with "#",
                    ' so "A" and "M" give "A#M".
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                    ViewState("DefaultOMTask") = ViewState("OMTaskGroup")
                End If
                'These two statements will not occur when the page is being loaded for first time.
                'When the page loads again than it will assign the parameters value from viewstate
                'as these parameters overrides the default dataset values
            Else
                'Assink Values
                StrDetXmlSchema = ViewState("StrDetXmlSchema")
                StrXmlCaption = ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If
            ' Every load that reaches this point writes the entity columns and field dataset back,
            ' so the next request sees this request's state.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            ' The error text goes into the session for the error page to read after the redirect.
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    'This event will occur on the completion of the page loaded and the preparation of viewing after
    'loaded
    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Try
            Dim StrdynJs As String            'A string that contain js fro dynamically
            Dim StrScrId As String
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If IsPostBack = False Then   'checking weather the page is loaded for the first time or being postbacked, if postbacked than IsPostBack is true
                ' These keys are removed here only after Page_Load has already read them on the
                ' first load.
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
            ' fnOnProcessEnd is registered on every request, so the client's processing state
            ' always ends after the page renders.
            RegisterStartupScript("OnProcessEnd", StrdynJs)
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    'This event is called on the unloading of the page
    Private Sub Page_Unload(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try
            ' The page object lasts for one request only, and none of these fields carry over
            ' except through ViewState or the session.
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

    'This event will occur on the server's tool bar buttons click
    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            If blnStopPageActions Then Exit Sub
            'calling the procedure for toolbar buttons events
            FnToolbarActions(ToolTxt.Value.Trim, False)
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    'This event will occur on the server hidden button's click
    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        If blnStopPageActions Then Exit Sub
        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            Dim ObjReturn As Object

            ObjReturn = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            ' Any value other than "-1" shows a message. "True#btnHidden" lets btnHdnErrMsg put
            ' focus back on this button once the message is answered.
            If ObjReturn <> "-1" Then
                ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
            Else
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()
                ' evOMSplValue holds script text from the OM task and is registered only when it
                ' is not empty.
                If Not FnRtnColValue("evOMSplValue") = "" Then
                    Dim StrSplValue As String
                    StrSplValue = FnRtnColValue("evOMSplValue")
                    RegisterStartupScript("btnHidden", StrSplValue)
                End If
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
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
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    'This event will occur on the server's butoon click which will occur when trying to view parent page
    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ProcBtnUp()
            ' The flag is read on the next first load, where it restores the parent's toolbar
            ' action and dataset.
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    'This event occurs while clicking the server button Close 
    Private Sub BtnClose_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    'This event is going to be called when an element is trying to retrive from the database
    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    'This event occurs on the server button, btnHdnErrMsg_ServerClick to take action depending upon the message whice occured while saving, deleting process executes
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Dim StrFocusId() As String
            Dim BtnTextValue As String
            BtnTextValue = HdnErrMsgvalue.Value
            ' "Y" means the user chose to go on despite a warning. The operation tag is reset to
            ' the previous action and the toolbar action is run again with override allowed.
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
                If Not IsNothing(ViewState("IsFromEvent")) Then
                    ' The stored value has the form "True#controlId". The part before "#" becomes
                    ' the flag and the part after is the control that gets focus back.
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

                If ViewState("IsFromEvent") <> "True" Then
                    ' After a save ("C") that returned a Process message on a page with a child,
                    ' the operation tag is kept and the previous action becomes "M", so the page
                    ' returns in modify mode.
                    If ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), "Process") Then
                            If blnHasChildPage = True Then
                                ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                ViewState("PreTBAction") = "M"
                            End If
                        End If
                    End If
                    FnRetriveFromDs()
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                    ToolTxt.Value = ViewState("PreTBAction")
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()
                Else
                    ' A message raised by an event only resets the flag and does not restore the
                    ' previous toolbar action.
                    ViewState("IsFromEvent") = "False"
                End If
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

End Class
