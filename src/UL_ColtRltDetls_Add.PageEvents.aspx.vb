' Runs the page events and hidden-button clicks of a collateral details entry screen. Page_Load
' checks that a user is logged in and that the menu is valid. It then builds or restores the
' working dataset, the entity collection and the caption XML, fills the combos, and replays any
' action handed over from another screen through session keys. The click handlers run after
' Page_Load and do nothing once it has set blnStopPageActions. Page_PreRender runs last: it clears
' one-shot session keys, runs the pending task and registers the closing client script. State
' passes between requests through Session keys prefixed with the screen ID, and through ViewState.
Imports System
Imports System.Configuration.ConfigurationManager
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.Mail
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml
Imports TTDateWeb.DateUI
Imports TTDateWeb.DateProcesses
Imports WELNONO.UI_BS_Lang
Imports WELNONO.WelnoNo
Imports WELNONO.SAM
Imports WELNONO.ORG
Imports DAL_LOANS.DB_LOANS
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTAuditTrail
Imports OM_LOANS.OMCOLLDTLS
Imports System.Web.Services

Partial Public Class UL_ColtRltDetls_Add
    Inherits System.Web.UI.Page

    ' Set when Page_Load stops early, so toolbar actions and tasks do not run for this request.
    Private blnStopPageActions As Boolean = False

    ''' <summary>
    ''' Server controls declared in code so this class can reach them; btnHidden is WithEvents so
    ''' that btnHidden_ServerClick can handle its click.
    ''' </summary>
    Protected WithEvents VTXTColDetail As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTPrdID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTSecCode As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTVehicleType As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPGCaption As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_PROPERTY As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_AUTOMOBILES As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_FORM_SECURITY As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_CONSUMER_ARTICLES As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_STOCK_IN_TRADE As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_FURNITURE_MACHINERY As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_SECURITYDOCUMENTS As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTColl_ID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTSecOwnerCusID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents divDet As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    ''' <summary>
    ''' On any failure here, and in every handler below, the exception is published, a localized
    ''' message is put in Session("TTErrMsg") and the browser is sent to the shared error page.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        Try
            InitializeComponent()

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' ASP.NET runs this before the postback click handlers, so a blnStopPageActions set here is
    ''' already visible to them.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Dim StrSessionExpScript As String
            Dim SerJavaScript As String
            ' Session.Timeout is in minutes and setTimeout takes milliseconds, hence the factor of
            ' 60 * 1000; a 20 minute timeout gives 1200000 ms before FnSessionEnded runs on the
            ' client.
            StrSessionExpScript = "<script language=javascript> " & "window.setTimeout('FnSessionEnded()'," & CStr(Session.Timeout * 60 * 1000) & ")" & "</script>"
            'Client Sript Manager will write the script in the HTML file of the page
            RegisterStartupScript("SessionExp", StrSessionExpScript)
            ' CStr of a missing session entry yields "", so a missing key and an empty user ID are
            ' handled alike: the client is sent to the login page by script and the rest of the
            ' request is blocked.
            If CStr(Session("evUsrId")) = "" Then
                SerJavaScript = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", SerJavaScript)
                blnStopPageActions = True
                Exit Sub
            End If
            ' Fields do not survive between requests, so on a postback IsChildPage is read back
            ' from the ViewState value kept for it.
            If Not IsPostBack Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                IsChildPage = CBool(ViewState("IsChildPage"))
            End If
            ' The session ID serves as the unique key passed to the menu check and to the audit
            ' trail.
            Session("UNQID") = Session.SessionID
            Dim dtNow As DateTime = Now
            ' Checks the menu ID taken from the hidden query-string field, using the user, branch
            ' and job role, with the current date and time passed as the formatted date, two
            ' spaces and the time of day. Element 0 equal to "-1" means the menu is valid; any
            ' other value comes with a message in element 1.
            Dim arrValidateMnu() As String = objSecurity.FuncisMnuValid(CType(Session("UNQID"), String), CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, CStr(Session("evBrId")), CStr(Session("evJobRole")), StrErrMsg)
            If arrValidateMnu(0) <> "-1" Then
                blnStopPageActions = True
                ' IsFromPostBack shows that the message page has already been shown once; on the
                ' next failing request the page goes up with ProcBtnUp instead of showing the
                ' message again.
                If CType(ViewState("IsFromPostBack"), String) = "True" Then
                    ProcBtnUp()
                    Exit Sub
                End If
                ViewState("IsFromPostBack") = "True"
                StrRtnErrMsg = arrValidateMnu(1)
                FnShowMsgPage("PB", False)
                Exit Sub
            Else
                ' The screen type is handed over through the session only once: it is copied to
                ' ViewState and the hidden field, then blanked in session so that no later screen
                ' picks it up.
                If (Not Session("evScrType") Is Nothing) And (Trim(CType(Session("evScrType"), String)) <> "") Then
                    ViewState("ScrType") = Trim(CType(Session("evScrType"), String))
                    Session("evScrType") = ""
                    HdnScrType.Value = CStr(Trim((CType(ViewState("ScrType"), String))))
                End If
                GetEntColFrmStorage()
                ProcRefreshSessions()


            End If

            ' When a task group was kept in ViewState, its task is registered again on every
            ' request.
            If ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(CStr(ViewState("OMTaskGroup")), False)
            End If

            If Not IsPostBack Then

                BtnParent.Visible = False
                BtnClose.Visible = False
                ' Unless the operation tag starts with V, a fresh dataset and entity variables are
                ' built; with V the dataset fields come back from session, and
                ' ProcViewPgOpenAction runs further down.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()

                End If
                ProcAsgnEntValues()
                ' The caption XML is filled with values through an XmlDocument. The result is
                ' stored on objOMan and in ViewState, so postbacks restore it rather than building
                ' it again.
                StrXmlCaption = FnXMLforCaption()
                Dim xmlrd As XmlDocument
                xmlrd = New XmlDocument
                ' loads strxml in xmldoc
                xmlrd.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(xmlrd)
                StrXmlCaption = xmlrd.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption
                ViewState("StrXmlCaption") = StrXmlCaption

                ' The dataset schema is kept the same way as the caption and restored on postback.
                StrDetXmlSchema = dsFlds.GetXmlSchema()
                objOMan.ScrXmlSchema = StrDetXmlSchema
                ViewState("StrDetXmlSchema") = StrDetXmlSchema


                ' Writes an audit entry for this screen being loaded.
                objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "PageLoad")


                Dim DateStrColl_Date As String = Format(TTDCollDate.Text, Global_asax.DateFormat)
                ' Each combo is filled by FnFillcombo from the lookup code passed with it.
                FnFillcombo(CBOSecOwnedBy, "SECOW") 'as long as we are handling dd/mm/yyyy in Page Load this will work
                FnFillcombo(CBOStatus, "INSUR")
                Dim Datestring3 As String = Format(TTDInsurFrm.Text, Global_asax.DateFormat)
                Dim Datestring4 As String = Format(TTDInsurTo.Text, Global_asax.DateFormat)
                FnFillcombo(CBOUnitSqfeet_Meter, "CSQM")
                FnFillcombo(CBOIncomePeriod, "CINP")
                FnFillcombo(CBONew_or_Old, "CNO")

                Dim DateStringTTDDate_Of_Purchase As String = Format(TTDDate_Of_Purchase.Text, Global_asax.DateFormat)
                Dim DateStringTTDManufactureDate As String = Format(TTDManufactureDate.Text, Global_asax.DateFormat)
                FnFillcombo(CBOType, "CFS")
                Dim DUDate As String = Format(TTDPurchaseDate.Text, Global_asax.DateFormat)
                Dim DateStringPrvAvsNotedDate As String = Format(TTDAssNotedDate.Text, Global_asax.DateFormat)
                Dim DateStringDUDate As String = Format(TTDDueDate.Text, Global_asax.DateFormat)
                Dim DateStringTTDPurchaseDate_LON_tConsArtDetl As String = Format(TTDPurchaseDate_LON_tConsArtDetl.Text, Global_asax.DateFormat)

                Dim DateStringTTDValuationDate As String = Format(TTDValuationDate.Text, Global_asax.DateFormat)
                FnFillcombo(CBOSalesPeriod, "CSLP")
                Dim DateStringvalue As String = Format(TTDValueDate.Text, Global_asax.DateFormat)
                Dim DateStringTitle_document_Date As String = Format(TTDDate_Title_Deeds.Text, Global_asax.DateFormat)
                Dim DateStringStkTrdDocDt As String = Format(TTDDocDt.Text, Global_asax.DateFormat)
                Dim DateStringStkTrdDocDueDt As String = Format(TTDDocDueDt.Text, Global_asax.DateFormat)


                Dim DateStrigEncumFrmDt As String = Format(TTDEncumFrmDt.Text, Global_asax.DateFormat)
                Dim DateStrigEncumToDt As String = Format(TTDEncumToDt.Text, Global_asax.DateFormat)
                'where ever the autopostback is set, there is no Controls are sub controls list
                CHKCollExt.AutoPostBack = True
                ' These controls post back when their value changes, so the server can react to
                ' them at once.
                TXTColl_ID.AutoPostBack = True
                CBONew_or_Old.AutoPostBack = True
                CHKIncomeEarned.AutoPostBack = True
                CHKRtOfRCBook.AutoPostBack = True
                CHKInsurReq.AutoPostBack = True
                TXTSecCode.AutoPostBack = True

                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then ProcViewPgOpenAction()

                ' BtnTriggered is a one-shot flag left by an earlier request, such as
                ' BtnParent_ServerClick; it is removed before it is acted on, so it fires once.
                If Not Session("BtnTriggered") Is Nothing Then
                    If CType(Session("BtnTriggered"), String) = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()

                    ElseIf CType(Session("BtnTriggered"), String) = "BtnParent" Or CType(Session("BtnTriggered"), String) = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        ' Returning from a parent or up action, the operation tag is set back to
                        ' the toolbar action saved under this screen's PrntTlBarAXN key, and that
                        ' action is run again.
                        FnChangeColValues("evOprtnTag", CType(Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN"), String), False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        ' The screen's saved dataset is parked in Session("Dsflds") before the
                        ' task and toolbar action run. It is then read back into dsFlds and shown,
                        ' so the form ends with the saved values, and the temporary key is
                        ' removed.
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "Dsflds")
                        FnExecuteTask(False)
                        FnRetriveFromDs()
                        ToolTxt.Value = CType(Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN"), String)
                        FnToolbarActions(ToolTxt.Value, True)
                        dsFlds = CType(Session("Dsflds"), DataSet)
                        Session.Remove("Dsflds")
                        FnRetriveFromDs()
                    End If
                End If

                ' An action pressed in view mode is handed on here: show the record viewed and do
                ' the action on it. The view page's dataset has fewer columns: its values are read
                ' into this page's own.
                Dim StrCalled As String = CType(Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "CALLED"), String)
                ' A single-letter code is an action handed on from the view page; Len of a missing
                ' value is 0, so a missing key skips this block.
                If Len(StrCalled) = 1 Then
                    dsFlds.Clear()
                    ' IgnoreSchema reads the view page's values into this page's existing columns
                    ' rather than taking on that dataset's structure.
                    dsFlds.ReadXml(New IO.StringReader(CType(Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "Dsflds"), DataSet).GetXml), XmlReadMode.IgnoreSchema)
                    FnRetriveFromDs()
                    ToolTxt.Value = StrCalled
                    ' InStr gives a position above 0 for G, H or U only: "H" returns 2 and goes to
                    ' the GHU handler, while "A" returns 0 and goes to the general toolbar
                    ' handler.
                    If InStr("GHU", StrCalled) > 0 Then FnGHUToolBarAction(StrCalled, True) Else FnToolbarActions(StrCalled, True)
                End If

                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    ' A child page shows the Parent button and reloads its dataset and session
                    ' variables, except when an action was just handed on. Otherwise the page
                    ' shows Close and cancels when the toolbar action is Z or empty.
                    If IsChildPage Then
                        BtnParent.Visible = True
                        If Len(StrCalled) <> 1 Then FnInitDataset() : FnRetSessionVar()
                    Else
                        BtnClose.Visible = True
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then ProcCancelAction()
                    End If

                    ' FnPageInitFuncs returns "-1" on success; any other result shows the message
                    ' page for the current operation letter and ends the load.
                    Dim ArrResult As Object = FnPageInitFuncs()
                    If ArrResult <> "-1" Then
                        ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    Else
                        FnRetriveFromDs()
                        ' The task group in force after a successful start is remembered as the
                        ' default.
                        ViewState("DefaultOMTask") = ViewState("OMTaskGroup")

                    End If


                End If

            Else
                ' On postback the caption XML and schema come from ViewState rather than being
                ' rebuilt, and the entity collection and dataset are reloaded from storage.
                StrDetXmlSchema = CStr(ViewState("StrDetXmlSchema"))
                StrXmlCaption = CStr(ViewState("StrXmlCaption"))
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema

                GetEntColFrmStorage()
                GetDsfldsFrmSession()

            End If
            ' The entity collection and dataset are saved at the end of every load that reaches
            ' here, so the click handlers and the next request see current values.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            FnAsgnPrntValToOMProp()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try


    End Sub

    ''' <summary>
    ''' Runs after the click handlers. It clears handover keys that were read during a first-time
    ''' load, then runs the pending task unless the page was stopped or an ExecuteTask script is
    ''' already registered for this request.
    ''' </summary>
    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
        Try
            Dim strOnStart As String
            Dim StrScrId As String

            ' The screen ID taken from the hidden query-string value prefixes every
            ' screen-specific session key.
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Not IsPostBack Then
                If Not Session(StrScrId & "PrntTlBarAXN") Is Nothing Then
                    Session.Remove((StrScrId & "PrntTlBarAXN"))
                End If
                If Not Session(StrScrId & "CALLED") Is Nothing Then
                    Session.Remove((StrScrId & "CALLED"))
                End If


            End If
            If Not blnStopPageActions AndAlso Not IsStartupScriptRegistered("ExecuteTask") Then FnExecuteTask(True)

            'Client Sript Manager writes the script in the html file
            strOnStart = "<script language=JavaScript>"
            strOnStart += "fnOnProcessEnd();<"
            strOnStart += "/script>"
            ' The client-side end-of-process function is registered on every request that reaches
            ' here, whether or not a task ran.
            RegisterStartupScript("OnProcessEnd", strOnStart)

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    ''' <summary>
    ''' Runs the toolbar action whose code the client wrote into ToolTxt before triggering this
    ''' hidden button.
    ''' </summary>
    Private Sub btnToolHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            If blnStopPageActions Then Exit Sub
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
            Dim strOMJSCript As String
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            ' FnUIEventRtnFuncs returns "-1" on success. Otherwise the event is marked in
            ' ViewState as "True#btnHidden", the message page is shown, the task group is taken
            ' from the dataset and processing stops.
            Dim IntrRtnVal As Object = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If IntrRtnVal <> "-1" Then
                ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            ' After the form is refreshed from the dataset, session values are copied back from
            ' objOMan; any special value it produced is sent to the client as a startup script.
            FnAssgnSessValFrmOM()

            If FnRtnColValue("evOMSplValue") <> "" Then
                strOMJSCript = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("btnHidden", strOMJSCript)
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    Private Sub btnGHUHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            If blnStopPageActions Then Exit Sub
            ' A hidden error flag of "1" resets both the current and previous toolbar codes to Z
            ' and returns to the previous toolbar action instead of running G, H or U.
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


    ''' <summary>
    ''' Goes up first, then leaves BtnTriggered set so that a later first-time load of this page
    ''' runs the parent-return branch in Page_Load.
    ''' </summary>
    Private Sub BtnParent_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ProcBtnUp()
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub


    ''' <summary>
    ''' Closes the screen through ProcBtnClose; this handler does not check blnStopPageActions.
    ''' </summary>
    Private Sub BtnClose_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Page_Load has a branch for BtnTriggered equal to "btnGetIt" that calls FnGetItAction; this
    ''' click calls FnGetIt and does not check blnStopPageActions.
    ''' </summary>
    Private Sub btnGetIt_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

End Class
