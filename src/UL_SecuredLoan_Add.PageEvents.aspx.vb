' Handles the page lifecycle and hidden-button postbacks for a data-entry screen. On each request
' Page_Load checks the login and menu rights, then either builds the field dataset, captions and
' combos (first request) or restores them from ViewState and Session (postback), and finally
' writes them back to storage. Click handlers then run toolbar, GHU, parent, close and get-it
' actions, and Page_PreRender runs any pending task and OM task group. blnStopPageActions is
' shared across these steps: Page_Load sets it, and later handlers check it so that a refused
' request does nothing more. Screen-scoped Session keys (screen id plus "PrntTlBarAXN", "CALLED",
' "Dsflds") carry one-shot state between parent and child pages.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.UI
Imports System.Xml
Imports System.Math
Imports TTDateWeb.TTControl
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONOFRW.FRW.TTErrorHandler


Partial Public Class UL_SecuredLoan_Add
    Inherits System.Web.UI.Page

    ' Set when Page_Load stops early, so toolbar actions and tasks do not run for this request.
    Private blnStopPageActions As Boolean = False

    ''' <summary>
    ''' Runs the designer setup; on failure, as in every handler here, the exception is published, a
    ''' message built from Err and strlang goes into Session("TTErrMsg"), and the user is redirected
    ''' to the shared error page.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            '
            'CODEGEN: This method call is required by the Web Form Designer
            'Do not modify it using the code editor.
            '
            InitializeComponent()
        Catch Excep As Exception
            ExceptionManager.Publish(Excep)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, Excep)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' Session.Timeout is in minutes, so 20 gives 20*60*1000 = 1,200,000 ms; the script is
            ' registered on every request, so the client timer restarts whenever the server
            ' session is renewed.
            Dim StrToolTip As String = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & (Session.Timeout * 60) * 1000 & ")</script>"
            RegisterStartupScript("SessionExp", StrToolTip)
            ' An empty or missing user id means no login; the client is sent to the login page,
            ' and the flag stops the click handlers and PreRender tasks for this request.
            If Session("evUsrId") = "" Then
                Dim StrLogin As String = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", StrLogin)
                blnStopPageActions = True
                Exit Sub
            End If

            ' IsChildPage is a page field lost between requests, so it is worked out once and then
            ' restored from ViewState on postbacks.
            If Not IsPostBack Then
                FnVerifyChildPage()

                FnInitScrSessions()
            Else
                IsChildPage = Me.ViewState("IsChildPage")
            End If
            Session("UNQID") = Session.SessionID
            Dim ValidPage() As String
            Dim dtNow As DateTime = Now
            ' A first element of "-1" means the menu is allowed for this user, branch and role;
            ' any other value is a refusal, and the second element holds its message.
            ValidPage = objSecurity.FuncisMnuValid(CStr(Session("UNQID")), CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, Session("evBrId"), Session("evJobRole"), StrErrMsg)
            If ValidPage(0) <> "-1" Then
                blnStopPageActions = True
                ' The first refusal marks IsFromPostBack and shows the message page; a refusal
                ' after that flag is set goes up to the parent instead of showing the message
                ' again.
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                End If
                Me.ViewState("IsFromPostBack") = "True"
                StrRtnErrMsg = ValidPage(1)
                FnShowMsgPage("PB", False)
                Exit Sub
            End If

            ' The screen type arrives once through Session: it is copied to ViewState and the
            ' hidden field, then cleared, so later pages do not inherit it.
            If Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "" Then
                Me.ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(CStr(Me.ViewState("ScrType")))
            End If

            GetEntColFrmStorage()
            ProcRefreshSessions()
            If Me.ViewState("DoLdCMenu") = "Y" Then
                ProcChildMenu(ToolTxt.Value.Trim())
            End If

            If Not IsPostBack Then

                If IsChildPage = False Then
                    BtnParent.Visible = False
                End If
                BtnClose.Visible = False

                ' An operation tag starting with "V" is view mode, which reuses the dataset kept
                ' in Session instead of building a new one.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If

                ProcAsgnEntValues()
                'Here we form the xml with the field captions
                StrXmlCaption = FnXMLforCaption()
                Dim xmlCap As New XmlDocument
                ' Captions are built once, filled with values, then kept in ViewState so postbacks
                ' can restore them without rebuilding.
                xmlCap.LoadXml(StrXmlCaption)

                ProcAsgnValToCaptn(xmlCap)
                StrXmlCaption = xmlCap.InnerXml
                'Assing the the caption xml to the OM component property
                objOMan.ScrXmlCaption = StrXmlCaption
                Me.ViewState("StrXmlCaption") = StrXmlCaption
                'Get Schema out of the dataset
                StrDetXmlSchema = dsFlds.GetXmlSchema()
                'Assing the the schema xml to the OM component property
                objOMan.ScrXmlSchema = StrDetXmlSchema
                Me.ViewState("StrDetXmlSchema") = StrDetXmlSchema

                'Audit Trail Insertion
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "PageLoad")

                ' Combos are filled only on the first request; the three flag combos share the
                ' "FRZ" list. AutoPostBack makes a change of customer id or the account-level
                ' checkbox post back at once.
                FnFillcombo(CBOSanctnAuth, "SANAUTH")
                FnFillcombo(CBOCyID, "CurrID")
                FnFillcombo(CBOSplRateID, "SplRt")
                FnFillcombo(CBOMortBy, "MortBy")
                FnFillcombo(CBOFSARFAESIINITD, "FRZ")
                FnFillcombo(CBOFMULFINANCE, "FRZ")
                FnFillcombo(CBOFRAUD, "FRZ")
                FnFillChkList(CKLChargeId, "AChrg", HDNAcctCharge)
                FnFillcombo(CBOIntVariance, "IntVar")
                TXTCusID.AutoPostBack = True
                CHKAcctLevelAdd.AutoPostBack = True

                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If

                'Following IF block is to excecute when a button was hit in a child  page 
                'and the task was not completed due the invalid entries
                If Session("BtnTriggered") IsNot Nothing Then
                    'If btnGetIt then execute getit action
                    If Session("BtnTriggered") = "btnGetIt" Then
                        ' Take to the functionality called from parent screen
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        'IF a BtnUp or BtnParent triggered then take back to parent screen
                        Session.Remove("PrntIDs")
                        ' The parent's toolbar action is read from a key scoped by screen id; if
                        ' it is empty the load ends here and skips the storage write-back.
                        Dim OpNewTp As String = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + "PrntTlBarAXN")
                        If OpNewTp = "" Then Exit Sub
                        FnChangeColValues("evOprtnTag", OpNewTp, False)

                        GetEntColFrmStorage()

                        GetDsfldsFrmSession()   'Retrive the dsFLds dataset from its version stored in session variable
                        ' Session("Dsflds") is staged from the screen copy so the task and the
                        ' replayed toolbar action can work on it; dsFlds is then replaced by it
                        ' and the key is removed.
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + "Dsflds")
                        FnExecuteTask(False)
                        FnRetriveFromDs()    'retrieve data from dataset into entity column values

                        ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + "PrntTlBarAXN")
                        FnToolbarActions(ToolTxt.Value, True)
                        dsFlds = Session("Dsflds")
                        Session.Remove("Dsflds")

                        FnRetriveFromDs()    'retrieve data from dataset into entity column values

                    End If
                ElseIf Len(Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "CALLED")) = 1 Then
                    ' The action pressed after V on the view page: the record is shown and the
                    ' action runs here.
                    ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "CALLED")
                    dsFlds.Clear()
                    ' The stored dataset is read as XML with its schema ignored, into the cleared
                    ' dsFlds, so the current schema is kept.
                    dsFlds.ReadXml(New IO.StringReader(Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "Dsflds").GetXml()), XmlReadMode.IgnoreSchema)
                    FnRetriveFromDs()
                    ' "G", "H" or "U" are found in "GHU" (for example "H" gives 2) and go to the
                    ' GHU handler; any other letter gives 0 and goes to the general toolbar
                    ' handler.
                    If InStr("GHU", ToolTxt.Value) > 0 Then FnGHUToolBarAction(ToolTxt.Value, True) Else FnToolbarActions(ToolTxt.Value, True)
                End If

                ' Outside view mode, a child page shows the parent button and reloads values from
                ' its parent; a main page shows Close and cancels when the last toolbar tag is "Z"
                ' or empty.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    If IsChildPage = True Then
                        BtnParent.Visible = True
                        FnInitDataset()
                        FnRetSessionVar()
                    Else
                        BtnClose.Visible = True

                        'If its a main page - excute cancel action if previous tool bar tag is Z or no tool bar tag values
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()
                        End If
                    End If

                    Dim SBErrExists As Object
                    SBErrExists = FnPageInitFuncs()
                    ' "-1" means the init functions succeeded; any other value shows the message
                    ' page for the current operation letter and ends the load before the
                    ' write-back.
                    If SBErrExists <> "-1" Then
                        Me.ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    Else
                        FnRetriveFromDs()
                        ' The current toolbar value is prepended with a "#" separator, for example
                        ' "A" and "X#Y" give "A#X#Y".
                        HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                        Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")
                    End If
                End If

            Else
                ' On postback, the caption and schema XML saved on the first request are given
                ' back to the OM component before values are restored.
                StrDetXmlSchema = Me.ViewState("StrDetXmlSchema")
                StrXmlCaption = Me.ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()   'retrive column values from its storage place
                GetDsfldsFrmSession()   'Retrive the dsFLds dataset from its version stored in session variable
            End If


            ' Every load that reaches this point saves column values and the dataset, so the click
            ' handlers and PreRender that follow see the current state; early exits skip this.
            AsgnEntColintoStorage()             'Assign column values back to its storage place
            AsgnDsfldsintoSession()             'assign the dataset with all the fields and values to a session variable 

        Catch Excep As Exception
            ExceptionManager.Publish(Excep)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, Excep)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Runs after Page_Load and any click handler, so it sees what they changed.
    ''' </summary>
    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
        Try


            Dim StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            ' On a first request, Page_Load has already used the one-shot parent-action and
            ' called-action keys, so they are removed here so they cannot run again.
            If Not IsPostBack Then
                If Not Session(StrScrId & "PrntTlBarAXN") Is Nothing Then Session.Remove(StrScrId & "PrntTlBarAXN")
                If Not Session(StrScrId & "CALLED") Is Nothing Then Session.Remove(StrScrId & "CALLED")
            End If


            ' The task runs only when the request was not stopped and no script under the
            ' "ExecuteTask" key has been registered yet in this request.
            If Not blnStopPageActions AndAlso Not IsStartupScriptRegistered("ExecuteTask") Then
                FnExecuteTask(True)
            End If

            If Not blnStopPageActions AndAlso Me.ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)
            End If

            Dim StrOnProcessEnd As String
            StrOnProcessEnd = "<script language=JavaScript>"
            StrOnProcessEnd += "fnOnProcessEnd();<"
            StrOnProcessEnd += "/script>"
            ' fnOnProcessEnd is registered even when page actions were stopped.
            RegisterStartupScript("OnProcessEnd", StrOnProcessEnd)

        Catch Excp As Exception
            ExceptionManager.Publish(Excp)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, Excp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnToolHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick

        Try
            If blnStopPageActions Then Exit Sub
            ' Runs the toolbar action the client placed in ToolTxt.
            FnToolbarActions(ToolTxt.Value.Trim(), False)
        Catch excp As Exception
            ExceptionManager.Publish(excp)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, excp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        If blnStopPageActions Then Exit Sub
        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            Dim CaptnErr As Object
            ' "-1" means the UI event functions succeeded; otherwise the event name is remembered,
            ' the message page is shown for the toolbar value, and the OM task group is worked out
            ' again from dsFlds.
            CaptnErr = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If CaptnErr <> "-1" Then
                Me.ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            Else
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()

                ' A non-empty special value from the OM is registered as it stands, so it must
                ' already be complete script markup.
                If FnRtnColValue("evOMSplValue") <> "" Then
                    Dim StrCaptJs As String = FnRtnColValue("evOMSplValue")
                    RegisterStartupScript("btnHidden", StrCaptJs)
                End If
            End If

        Catch excp As Exception
            ExceptionManager.Publish(excp)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, excp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGHUHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            If blnStopPageActions Then Exit Sub
            ' A value of "1" resets both the current and previous toolbar tags to "Z" and returns
            ' to the previous toolbar action instead of running the GHU action.
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim(), False)
            End If

        Catch excp As Exception
            ExceptionManager.Publish(excp)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, excp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnParent_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ' Goes up to the parent, then records the trigger so the BtnTriggered branch in
            ' Page_Load can take the parent back to its last toolbar action; this handler does not
            ' check blnStopPageActions.
            ProcBtnUp()
            Session("BtnTriggered") = "BtnParent"
        Catch excp As Exception
            ExceptionManager.Publish(excp)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, excp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub


    Private Sub BtnClose_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ' Does not check blnStopPageActions before closing.
            ProcBtnClose()
        Catch excp As Exception
            ExceptionManager.Publish(excp)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, excp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub


    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            ' Does not check blnStopPageActions; the BtnTriggered branch in Page_Load calls
            ' FnGetItAction when the value "btnGetIt" is found.
            FnGetIt()
        Catch excp As Exception
            ExceptionManager.Publish(excp)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, excp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#Region " Class Variable declaration"

#End Region

End Class
