' Runs the page lifecycle and the hidden-button postbacks for a security-details screen, sending
' each request through a login check and a menu authorization check before any screen work. On
' first load it builds or restores the dataset and entity values, stores caption XML and the
' dataset schema in objOMan and view state, fills the lookup lists, and may replay a toolbar
' action that a parent or calling screen left in session. On postback it restores caption and
' schema from view state and the entity collection and dataset from storage. Reaching the end of
' Page_Load writes both back. Page_Load sets blnStopPageActions, and PreRender and all three
' hidden-button handlers read it; ASP.NET runs Load before these, so the flag is always decided
' first.
Imports System
Imports System.Data
Imports System.Collections.Generic
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports Microsoft.VisualBasic
Imports System.Web.Services
Imports TTUtils.CFEncryption
Imports TTUtils.CFCommonUtils
Imports System.Xml
Imports System.Xml.Serialization
Imports TTUtils.CFSAM
Imports TTConst.CFCommon
Imports TTConst.CFDefaults
Imports TTConst.CFMessages
Imports TTConst.CFOMLogic
Imports TTConst.CFLOLogic
Imports TTConst.CFLOConst
Imports OMLogic
Imports OMLogic.CFOMEntities
Imports OMLogic.CFLOEntities
Imports OMLogic.CFCommEntities
Imports TTUtils
Imports DAL_LOANS
Imports DAL_LOANS.TTSEntities
Imports OM_LOANS.CFLoanEntities



Partial Public Class UL_LON_SecTDS
    Inherits System.Web.UI.Page

    ' Set when Page_Load stops early, so toolbar actions and tasks do not run for this request.
    Private blnStopPageActions As Boolean = False

    ''' <summary>
    ''' ASP.NET binds each of these fields to the markup control whose ID equals the field name, so
    ''' renaming one without the markup leaves it Nothing.
    ''' </summary>
    Protected WithEvents LTTDAOFSALEDT_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTDAOFSALEDT_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TTDAOFSALEDT As Global.TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents lttsfVALOFPROPERTY As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VttsfVALOFPROPERTY As Global.System.Web.UI.WebControls.Label
    Protected WithEvents ttsfVALOFPROPERTY As Global.TTtext.FRW.TTtext
    Protected WithEvents LCBOFMULFINANCE As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VCBOFMULFINANCE As Global.System.Web.UI.WebControls.Label
    Protected WithEvents CBOFMULFINANCE As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents LCBOFRAUD As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VCBOFRAUD As Global.System.Web.UI.WebControls.Label
    Protected WithEvents CBOFRAUD As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents VTXTDocType As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTTNDocNum As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTNDocNum As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_CustomerInformation As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_LoanInformation As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_AccountInformation As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_InterestInformation As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_RepaymentInformation As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_RemarkInformation As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents divDet As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents VCBOSanctnAuth As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTSecId As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPropId As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTSecVal As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTSecId As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTPropId As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTSecVal As Global.System.Web.UI.WebControls.Label


    ''' <summary>
    ''' Any failure here follows the same pattern as the other handlers: publish the exception, put
    ''' a message for the shared error page in Session("TTErrMsg"), and redirect there, which ends
    ''' the response.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            ' Inside a Catch, VB fills the Err object from the caught exception, so Err.Number and
            ' Err.Description describe ex.
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim StrSessionHandler As String
            Dim ArrUserAuth() As String
            Dim strmsg As String
            Dim XmlDoc As XmlDocument
            Dim objViewState As Object


            ' Session.Timeout is in minutes and setTimeout takes milliseconds, so 20 minutes gives
            ' 20 * 60 * 1000 = 1,200,000 ms before the client calls FnSessionEnded. It is
            ' registered ahead of the login check, so every response carries it.
            StrSessionHandler = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & Session.Timeout * 60 * 1000 & ")</script>"
            RegisterStartupScript("SessionExp", StrSessionHandler)

            ' In VB, a missing session key compares equal to "", so both an absent and an empty
            ' user id send the browser to the login page and stop all later actions.
            If Session("evUsrId") = "" Then
                strmsg = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", strmsg)
                blnStopPageActions = True
                Exit Sub
            End If


            ' Child-page status is worked out once on first load. Postbacks read it back from view
            ' state, where CBool of a missing entry gives False.
            If Not IsPostBack Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                IsChildPage = CBool(Me.ViewState("IsChildPage"))
            End If


            ' The session id doubles as the unique id for the authorization call below and the
            ' audit entry on first load.
            Session("UNQID") = Session.SessionID
            Dim dtNow As DateTime = Now
            ' The menu id comes from the hidden query-string value, and the time stamp is the date
            ' in the app format, two spaces, then the time of day. Element 0 equal to "-1" means
            ' access is granted; any other value puts the message in element 1.
            ArrUserAuth = objSecurity.FuncisMnuValid(CStr(Session("UNQID")), CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), (Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString), CStr(Session("evBrId")), CStr(Session("evJobRole")), StrErrMsg)

            ' A denied request stops page actions. The first denial marks IsFromPostBack and shows
            ' the message page with "PB". A later denial, once the mark is in view state, calls
            ' ProcBtnUp instead.
            If ArrUserAuth(0) <> "-1" Then
                blnStopPageActions = True
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                End If
                Me.ViewState("IsFromPostBack") = "True"
                StrRtnErrMsg = ArrUserAuth(1)
                FnShowMsgPage("PB", False)
                Exit Sub
            End If


            ' The screen type is handed over once through session. It is copied into view state
            ' and the hidden field and then blanked in session, so later postbacks keep it only
            ' through view state.
            If Session("evScrType") <> Nothing And Trim(CStr(Session("evScrType"))) <> "" Then
                Me.ViewState("ScrType") = Trim(CStr(Session("evScrType")))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(CStr(Me.ViewState("ScrType")))
            End If

            GetEntColFrmStorage()
            ProcRefreshSessions()
            ' When DoLdCMenu is "Y", the child menu is rebuilt from the current toolbar letter on
            ' every request, postbacks included.
            If Me.ViewState("DoLdCMenu") = "Y" Then
                ProcChildMenu(ToolTxt.Value.Trim)
            End If
            If Not IsPostBack Then
                If IsChildPage = False Then
                    BtnParent.Visible = False
                End If
                BtnClose.Visible = False
                ' An operation tag starting with "V" (view) reuses the dataset held in session
                ' instead of starting a fresh dataset and entity values.
                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If

                ProcAsgnEntValues()

                ' The caption XML is built, edited in place by ProcAsgnValToCaptn, and saved to
                ' objOMan and view state. Postbacks can then restore it without building it again.
                StrXmlCaption = FnXMLforCaption()

                XmlDoc = New XmlDocument
                XmlDoc.LoadXml(StrXmlCaption)

                ProcAsgnValToCaptn(XmlDoc)

                ' The updated Xml Document must be obtained again
                StrXmlCaption = XmlDoc.InnerXml

                objOMan.ScrXmlCaption = StrXmlCaption
                Me.ViewState("StrXmlCaption") = StrXmlCaption

                ' The dataset schema is kept in objOMan and view state in the same way as the
                ' caption.
                StrDetXmlSchema = CType(dsFlds.GetXmlSchema, String)

                objOMan.ScrXmlSchema = StrDetXmlSchema
                Me.ViewState("StrDetXmlSchema") = StrDetXmlSchema

                objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "PageLoad")
                Format(TTDSanctionDt.Text, Global_asax.DateFormat)
                Format(TTDOpeningDt.Text, Global_asax.DateFormat)
                Format(TTDValueDt.Text, Global_asax.DateFormat)
                FnFillcombo(CBOSanctnAuth, "SANAUTH")
                FnFillcombo(CBOCyID, "CurrID")
                FnFillcombo(CBOSplRateID, "SplRt")
                FnFillcombo(CBOMortBy, "MortBy")

                ' These three dropdowns share the "FRZ" lookup key, so they list the same options.
                FnFillcombo(CBOFSARFAESIINITD, "FRZ")
                FnFillcombo(CBOFMULFINANCE, "FRZ")
                FnFillcombo(CBOFRAUD, "FRZ")

                FnFillChkList(CKLChargeId, "AChrg", HDNAcctCharge)

                FnFillcombo(CBOIntVariance, "IntVar")


                Format(TTDRepayStDt.Text, Global_asax.DateFormat)
                ' AutoPostBack is set only on first load because the control keeps it in its view
                ' state afterward.
                TXTCusID.AutoPostBack = True
                CHKAcctLevelAdd.AutoPostBack = True

                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If
                ' BtnTriggered is removed before it is acted on, so a parent's button replays only
                ' once. "btnGetIt" runs the get-it action. "BtnParent" and "BtnUp" restore the
                ' toolbar action that was saved for this screen.
                If Session.Item("BtnTriggered") IsNot Nothing Then
                    If Session.Item("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session.Item("BtnTriggered") = "BtnParent" Or Session.Item("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        Dim previousaction As String = CStr(Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + "PrntTlBarAXN"))
                        ' With no saved action, Page_Load ends here, skipping the rest of
                        ' first-load setup and the final write-back to storage.
                        If previousaction = "" Then
                            Exit Sub
                        End If
                        ' The saved action becomes the operation tag before the entity collection
                        ' and dataset are reloaded, so the task and toolbar action run under it.
                        FnChangeColValues("evOprtnTag", previousaction, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        ' The screen's saved dataset is held in Session("Dsflds") across the task
                        ' and toolbar calls and then assigned back to dsFlds and shown again. The
                        ' controls therefore end up with that saved copy, whatever those calls did
                        ' to dsFlds.
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "Dsflds")
                        FnExecuteTask(False)
                        FnRetriveFromDs()
                        ToolTxt.Value = CStr(Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + "PrntTlBarAXN"))
                        FnToolbarActions(ToolTxt.Value, True)
                        dsFlds = CType(Session("Dsflds"), DataSet)
                        Session.Remove("Dsflds")
                        FnRetriveFromDs()
                    End If

                ElseIf Len(Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "CALLED")) = 1 Then
                    ' The action pressed after V: the record is shown and the action runs here.
                    ToolTxt.Value = CStr(Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "CALLED"))
                    ' The stored dataset's rows are copied into the existing dsFlds with
                    ' IgnoreSchema, so dsFlds keeps its own schema and data that does not fit it
                    ' is dropped.
                    dsFlds.Clear()
                    dsFlds.ReadXml(New IO.StringReader(CType(Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "Dsflds"), DataSet).GetXml()), XmlReadMode.IgnoreSchema)
                    FnRetriveFromDs()
                    ' The letters G, H and U go to the GHU handler and every other letter goes to
                    ' the general one. For example, "H" gives InStr = 2 and takes the GHU path,
                    ' while "A" gives 0 and takes the general path.
                    If InStr("GHU", ToolTxt.Value) > 0 Then FnGHUToolBarAction(ToolTxt.Value, True) Else FnToolbarActions(ToolTxt.Value, True)
                End If

                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ' A child page shows the parent button and re-initialises the dataset. A
                    ' top-level page shows the close button and cancels when the toolbar letter is
                    ' "Z" or empty.
                    If IsChildPage = True Then
                        BtnParent.Visible = True
                        FnInitDataset()
                        FnRetSessionVar()
                    Else
                        BtnClose.Visible = True
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()
                        End If
                    End If


                    ' Any result other than "-1" shows the message page for the operation letter
                    ' and ends the load before the controls are filled.
                    objViewState = FnPageInitFuncs()

                    If objViewState <> "-1" Then
                        Me.ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If

                    FnRetriveFromDs()
                    ' The current toolbar letter is put in front with "#". For example, "A" with
                    ' an empty field gives "A#".
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                    ' The task group chosen on first load is kept as the default for later
                    ' requests.
                    Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")
                End If

            Else
                ' Postbacks rebuild objOMan's caption and schema from view state rather than
                ' regenerating them.
                StrDetXmlSchema = CStr(Me.ViewState("StrDetXmlSchema"))
                StrXmlCaption = CStr(Me.ViewState("StrXmlCaption"))
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema

                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If

            ' Every request that reaches this point saves the entity collection and dataset. Early
            ' exits above skip the save.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub


    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.PreRender

        Try

            Dim StrEventScript As String
            Dim StrScrId As String

            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)

            ' The parent action and the called action were read during this first load. Removing
            ' them here means a later load of the screen does not replay them.
            If Not IsPostBack Then

                If Session(StrScrId & "PrntTlBarAXN") IsNot Nothing Then
                    Session.Remove(StrScrId & "PrntTlBarAXN")
                End If

                If Session(StrScrId & "CALLED") IsNot Nothing Then
                    Session.Remove(StrScrId & "CALLED")
                End If
            End If

            ' The task runs only when page actions are allowed and no startup script with the key
            ' "ExecuteTask" is registered yet for this response.
            If Not blnStopPageActions AndAlso Not IsStartupScriptRegistered("ExecuteTask") Then FnExecuteTask(True)

            If Not blnStopPageActions AndAlso Me.ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(CStr(Me.ViewState("OMTaskGroup")), False)
            End If

            ' fnOnProcessEnd is registered on every response, stopped ones included, so the
            ' client's end-of-process hook always runs.
            StrEventScript = "<script language=JavaScript>"
            StrEventScript = StrEventScript & "fnOnProcessEnd();<"
            StrEventScript = StrEventScript & "/script>"

            RegisterStartupScript("OnProcessEnd", StrEventScript)

        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub


    Private Sub btnToolHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            ' Toolbar actions are ignored when Page_Load stopped the request. The letter comes
            ' from ToolTxt, which client script sets.
            If blnStopPageActions Then Exit Sub
            FnToolbarActions(ToolTxt.Value.Trim, False)
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        ' The stop check sits outside the Try, so a stopped request leaves before any event
        ' processing.
        If blnStopPageActions Then Exit Sub

        Dim scriptstring As String
        Dim retVal As Object

        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")

            ' A result other than "-1" records the event as "True#btnHidden" in view state, shows
            ' the message page for the current toolbar letter, and refreshes the OM task group
            ' from dsFlds instead of showing the data.
            retVal = FnUIEventRtnFuncs("btnHidden", "ServerClick")

            If retVal <> "-1" Then
                Me.ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)

                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If

            FnRetriveFromDs()

            FnAssgnSessValFrmOM()

            ' A non-empty special value returned from the OM layer is registered as a startup
            ' script exactly as received.
            If FnRtnColValue("evOMSplValue") <> "" Then
                scriptstring = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("btnHidden", scriptstring)
            End If

        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub
    Private Sub btnGHUHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            If blnStopPageActions Then Exit Sub
            ' This is for sending the error message to the user. After proper validation, toolbar functions need to be called
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim, False)
            End If
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub


End Class
