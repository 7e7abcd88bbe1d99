' Runs the first-load and postback lifecycle for a risk assessment web page. Page_Init builds the
' page's components, and Page_Load does the work: it checks the login, validates menu access, and
' then either builds the entity dataset and caption XML or restores them on postback. On first
' load it also replays toolbar actions that were left pending in session by a parent or child
' screen. Page_Load ends by writing the entity columns and dataset back to storage and session for
' the next request. Any exception is published, its message is put in Session("TTErrMsg"), and the
' user is redirected to the shared error page.
Imports System.Xml
Imports System.Data.SqlClient

Imports System.Web
Imports System.Web.UI.Page
Imports System.Web.UI.WebControls
Imports System.Web.UI

Imports TTUtils
Imports TTDateFuncs
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONO.Doc.DOC_Document
Imports System.Web.Script
Imports WELNONOFRW.FRW

Imports WELNONO.SAM
Imports WELNONO.LOANS
Imports WELNONO.ReportSrv
Partial Public Class UL_RiskAssessment
    Inherits System.Web.UI.Page

    ' Set when Page_Load stops early, so toolbar actions and tasks do not run for this request.
    Private blnStopPageActions As Boolean = False

    ''' <summary>
    ''' Builds the page's components before Load runs, using the same publish-and-redirect error
    ''' path as Page_Load.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim StrUsrLogin, StrScrLogin As String
            Dim objMnuEvt() As String

            ' The timeout is converted from minutes to milliseconds for window.setTimeout, so a 20
            ' minute session gives 20*60*1000 = 1200000 ms before FnSessionEnded runs in the
            ' browser.
            StrUsrLogin = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & Session.Timeout * 60 * 1000 & ")</script>"
            RegisterStartupScript("SessionExp", StrUsrLogin)

            'Get User Credentials
            If Session("evUsrId") = "" Then
                ' With no user id in session, the browser is sent to the login page and the rest
                ' of the load is skipped.
                StrScrLogin = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", StrScrLogin)
                blnStopPageActions = True
                Exit Sub
            End If

            If Not IsPostBack Then
                FnVerifyChildPage()

                'Initialise Your Sessions at one place (i.e here)
                FnInitScrSessions()
            Else
                ' FnVerifyChildPage runs only on first load, so postbacks read the child-page flag
                ' back from ViewState.
                IsChildPage = ViewState("IsChildPage")
            End If

            Session("UNQID") = Session.SessionID

            Dim dtNow As DateTime = Now
            ' Menu access is validated against the session id, user, menu id from the hidden query
            ' string, current date and time, branch and job role. A first element of "-1" is
            ' treated as access granted.
            objMnuEvt = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString(), Session("evBrId"), Session("evJobRole"), StrErrMsg)

            If Not objMnuEvt(0) = "-1" Then
                blnStopPageActions = True
                'Session expired.....redirect to login page
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                Else
                    ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = objMnuEvt(1)
                    FnShowMsgPage("PB", False)
                    Exit Sub
                End If
            End If

            ' The screen type in session is consumed once: it is copied to ViewState and the
            ' hidden field, then cleared, so it does not carry over to the next page that reads
            ' it.
            If Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "" Then
                ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(ViewState("ScrType"))
            End If

            'Rebuild the column array from the attributes storage
            GetEntColFrmStorage()

            ProcRefreshSessions()

            If Not IsPostBack Then
                If IsChildPage = False Then
                    BtnParent.Visible = False
                End If
                Me.BtnClose.Visible = False

                ' An operation tag starting with "V" means view mode, where the dataset comes from
                ' session instead of being initialised fresh.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    'For View Option build Your Dataset (dsFlds) from here
                    GetDsfldsFrmSession()
                End If

                ProcAsgnEntValues()

                StrXmlCaption = FnXMLforCaption()

                Dim xmlDOc As New XmlDocument()
                ' LoadXml throws on malformed caption XML, and the Catch block then sends the user
                ' to the error page.
                xmlDOc.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(xmlDOc)
                StrXmlCaption = xmlDOc.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption
                ' The caption and schema are saved in ViewState so that postbacks can rebuild
                ' objOMan without regenerating them.
                ViewState("StrXmlCaption") = StrXmlCaption

                'Store Xml Schema of Entity Dataset in objOMan Class and ViewSate 
                StrDetXmlSchema = dsFlds.GetXmlSchema()
                objOMan.ScrXmlSchema = StrDetXmlSchema
                ViewState("StrDetXmlSchema") = StrDetXmlSchema

                'Insert Audit Data From UI
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "PageLoad")
                FnCtlSpecTasks("CBOStatus")

                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If

                ' A button recorded in session by a previous screen is replayed here once, and
                ' then removed so it does not fire again.
                If Not Session("BtnTriggered") Is Nothing Then
                    'End button is clicked from previous screen..close the child window and initiate pageload
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        'UP button is clicked on child window..close the child window and initiate pageload
                        Dim StrParentToolTxt As String
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        StrParentToolTxt = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN")
                        ' With no stored parent toolbar action, Page_Load returns early. This
                        ' skips the storage and session writes at the end of the method.
                        If StrParentToolTxt = "" Then Exit Sub
                        FnChangeColValues("evOprtnTag", StrParentToolTxt, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()

                        'this assignment triggers OnObCallBackVB subroutine
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "Dsflds")

                        FnExecuteTask(False)
                        FnRetriveFromDs()

                        'set the new optag in tlbar txt
                        ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN")
                        FnToolbarActions(ToolTxt.Value, True)
                        ' The dataset left in Session("Dsflds") by the toolbar action becomes the
                        ' page dataset, and the session key is cleared.
                        dsFlds = Session("Dsflds")
                        Session.Remove("Dsflds")
                        FnRetriveFromDs()
                    End If
                ElseIf Len(Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "CALLED")) = 1 Then
                    GetDsfldsFrmSession()
                    FnRetriveFromDs()
                    ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "CALLED")
                    ' The codes G, H and U go to the GHU handler, and every other code goes to the
                    ' general toolbar handler.
                    If InStr("GHU", ToolTxt.Value) > 0 Then FnGHUToolBarAction(ToolTxt.Value, True) Else FnToolbarActions(ToolTxt.Value, True)
                End If

                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    If IsChildPage Then
                        BtnParent.Visible = True
                        FnInitDataset()
                        FnRetSessionVar()
                    Else
                        Me.BtnClose.Visible = True
                        ' A toolbar value of "Z" or empty on a top-level page resets the screen
                        ' through the cancel action.
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()
                        End If
                    End If
                    'Page Initialize Function
                    Dim objRetVal As Object = FnPageInitFuncs()
                    ' Any init result other than "-1" is treated as a failure. The message page is
                    ' shown, and Page_Load returns before the dataset values are displayed.
                    If objRetVal <> "-1" Then
                        ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If
                    FnRetriveFromDs()
                    'Set toolbar initial state for web
                    HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                    ViewState("DefaultOMTask") = ViewState("OMTaskGroup")
                End If
            Else
                'Since we want to show the page as static as possible, on post backs both the Xmlschema
                'and caption are transferred to the script manager(objOMan)

                StrDetXmlSchema = ViewState("StrDetXmlSchema")
                ' On postback the caption and schema come from ViewState, and the column array and
                ' dataset are reloaded from storage and session.
                StrXmlCaption = ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema

                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If
            ' On every path that reaches this point, the column array and dataset are written back
            ' so the next request can rebuild them.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch ex As Exception
            ' Publishes the error and redirects with the message held in session.
            ' Response.Redirect ends the current response.
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub


End Class
