Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports WELNONOFRW.FRW.TTCommon
Imports WELNONOFRW.FRW.TTErrorHandler
Imports System.Web
Imports WELNONOFRW.FRW.TTTextDataSet
Imports WELNONOFRW.FRW.TTGridDataSet
Imports System.Xml
Imports System.web.httpcontext
Imports TTDB = System.Data

Partial Public Class UL_JewelLoan_View
    Inherits System.Web.UI.Page

    ' Set when Page_Load stops early, so toolbar actions and tasks do not run for this request.
    Private blnStopPageActions As Boolean = False

#Region " Web Form Designer Generated Code "

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        Try
            InitializeComponent()
        Catch Exc As Exception              ' Report Error to Event Viewer
            ' Errors are published, the message is kept in the session for the error page, and the
            ' user is then redirected to it.
            ExceptionManager.Publish(Exc)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Exc)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim StrScrStartupScript As String
        Try

            ' Session.Timeout is in minutes, so it is turned into milliseconds for setTimeout (for
            ' example, 20 minutes gives 20 * 60 * 1000 = 1,200,000 ms). The script is registered
            ' on every request, so the countdown restarts with each round trip.
            StrScrStartupScript = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & (Session.Timeout * 60 * 1000) & ")</script>"
            Page.RegisterStartupScript("SessionExp", StrScrStartupScript)

            ' With no user id, the login redirect happens on the client, and Exit Sub skips
            ' everything below, including writing the entity collection and dataset back to
            ' storage.
            If Session("evUsrId") = "" Then
                Dim strScript As String = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                Page.RegisterStartupScript("Login", strScript)
                blnStopPageActions = True
                Exit Sub
            End If

            If Not IsPostBack Then                                      'The following code block is executed during the First ReqOut
                FnVerifyChildPage()
                FnInitScrSessions()
            Else                                                        'The following code block is executed during the PostBack Events
                ' FnVerifyChildPage runs only on the first request, so on postbacks the child-page
                ' flag must come from ViewState.
                IsChildPage = ViewState("IsChildPage")
            End If

            ' UNQID must hold the session id before the menu-rights check below, which receives it
            ' as its first argument.
            Session("UNQID") = Session.SessionID

            Dim dtNow As DateTime = Now
            Dim arrSession() As String = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), (Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString), Session("evBrId"), Session("evJobRole"), StrErrMsg)

            ' Any result other than "-1" means the menu check failed, and arrSession(1) carries
            ' the message to show.
            If arrSession(0) <> "-1" Then
                blnStopPageActions = True
                ' The first failure shows the message page and sets the flag. The next request
                ' that fails again while the flag is set goes up a level instead of showing the
                ' message again.
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                Else
                    ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = arrSession(1)
                    FnShowMsgPage("PB", False)
                    Exit Sub
                End If
            End If

            ' evScrType is read once, then cleared from the session so it does not carry over to
            ' the next screen opened.
            If (Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "") Then
                ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(ViewState("ScrType"))
            End If

            GetEntColFrmStorage()           'copy the entcol to ViewState

            ProcRefreshSessions()           'clear the session of a particular task [dsflds or textbox values]

            If Not IsPostBack Then          'The following code block is executed during the First ReqOut
                If Not IsChildPage Then
                    BtnParent.Visible = False
                End If
                BtnClose.Visible = False
                ' An operation tag starting with "V" reuses the dataset already in the session.
                ' Any other tag builds a fresh dataset and entity variables.
                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If
                ProcAsgnEntValues()

                StrXmlCaption = FnXMLforCaption()                                 'For Creating the Caption Collection
                Dim DocforCaption As New XmlDocument()
                DocforCaption.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(DocforCaption)
                StrXmlCaption = DocforCaption.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption
                ' Caption XML and schema are kept in ViewState so postbacks restore them in the
                ' Else branch without rebuilding.
                ViewState("StrXmlCaption") = StrXmlCaption

                StrDetXmlSchema = dsFlds.GetXmlSchema()                             'Get the Schema
                objOMan.ScrXmlSchema = StrDetXmlSchema
                ViewState("StrDetXmlSchema") = StrDetXmlSchema

                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "PageLoad")
                FnFillcombo(CBOJLOptionChg, "JLOpt")
                FnFillcombo(CBOSplRateID, "SplRt")
                FnFillChkList(CKLChargeId, "AChrg", HDNAcctCharge)
                FnFillcombo(CBOIntVariance, "IntVar")

                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If
                ' BtnTriggered is removed before its action runs, so an exception cannot make the
                ' same action replay on the next load.
                If Session("BtnTriggered") IsNot Nothing Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        Dim strSesSionName As String

                        strSesSionName = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + "PrntTlBarAXN")
                        ' If no parent toolbar action was saved, this exits before the storage
                        ' write-back at the end of the method.
                        If strSesSionName = "" Then
                            Exit Sub
                        End If
                        FnChangeColValues("evOprtnTag", strSesSionName, False)
                        GetEntColFrmStorage() 'copy the changed entcol to ViewState
                        GetDsfldsFrmSession()
                        ' Session("Dsflds") must be filled from the page-prefixed key before
                        ' FnExecuteTask and the toolbar action. Afterwards the dataset is read
                        ' back from it and the key is dropped, so this order must not change.
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + "Dsflds")
                        FnExecuteTask(False)
                        FnRetriveFromDs()

                        ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + "PrntTlBarAXN")

                        FnToolbarActions(ToolTxt.Value, True)

                        dsFlds = CType(Session("Dsflds"), DataSet)
                        Session.Remove("Dsflds")
                        FnRetriveFromDs()
                    End If
                End If
                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    If IsChildPage Then
                        BtnParent.Visible = True
                        FnInitDataset()
                        FnRetSessionVar()
                    Else 'Else part is executed when it is parent screen
                        BtnClose.Visible = True
                        'If No Childpage from current page Then Clear the sessions
                        If (ToolTxt.Value = "Z" Or ToolTxt.Value = "") Then ProcCancelAction() 'Added to set toolbar of the page through code for Menu Post back
                    End If
                    ' FnPageInitFuncs returns "-1" on success. Any other value shows the message
                    ' page and sets IsFromPostBack, so the next request goes up a level.
                    Dim pageInitRes = FnPageInitFuncs()
                    If pageInitRes <> "-1" Then
                        ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    Else
                        FnRetriveFromDs()
                        '-----------------used for Revise button functionality which restore the toolbar status if ReviseData()--------------
                        HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                        '--------------------set the default OMTaskGroup of the ScreenWhile page load and Before ExecuteTask------------------
                        ViewState("DefaultOMTask") = ViewState("OMTaskGroup") 'Default TaskGroup assigned
                    End If
                End If
            Else
                StrDetXmlSchema = ViewState("StrDetXmlSchema")
                StrXmlCaption = ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage() 'copy the entcol from storage to ViewState 
                GetDsfldsFrmSession() 'copy the dsflds from session to ViewState
                FnGridEnable()
            End If

            ' These write-backs run only when no earlier Exit Sub was taken. The next postback
            ' reloads from this storage, so skipped paths leave the previous copy in place.
            AsgnEntColintoStorage() 'copy the entcol to storage from ViewState 
            AsgnDsfldsintoSession() 'copy the dsflds to session from ViewState
        Catch Exc As Exception              ' Report Error to Event Viewer
            ExceptionManager.Publish(Exc)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Exc)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
        Dim StrScrStartupScript As String
        Dim strScrId As String
        Try

            ' The second part of the query-string hidden value is the prefix for this screen's
            ' session keys.
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)

            ' The parent toolbar action and CALLED keys are consumed during Load. Removing them
            ' here stops a later first load of this screen from replaying them.
            If Not IsPostBack Then
                If (Session(strScrId & "PrntTlBarAXN") Is Nothing) = False Then
                    Session.Remove(strScrId & "PrntTlBarAXN")
                End If
                If (Session(strScrId & "CALLED") Is Nothing) = False Then
                    Session.Remove(strScrId & "CALLED")
                End If
            End If

            ' This runs FnExecuteTask only when no earlier step registered the ExecuteTask script,
            ' so the task is not registered twice.
            If Not blnStopPageActions AndAlso Not IsStartupScriptRegistered("ExecuteTask") Then
                FnExecuteTask(True)
            End If

            If Not blnStopPageActions AndAlso ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(ViewState("OMTaskGroup"), False)
            End If
            StrScrStartupScript = "<script language=JavaScript>"
            StrScrStartupScript = StrScrStartupScript & "fnOnProcessEnd();<"
            StrScrStartupScript = StrScrStartupScript & "/script>"
            Page.RegisterStartupScript("OnProcessEnd", StrScrStartupScript)

        Catch Exc As Exception              ' Report Error to Event Viewer
            ExceptionManager.Publish(Exc)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Exc)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ' btnToolHidden_ServerClick - This Event will up upon on all the toolbar clicks.
    Private Sub btnToolHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            ' Every toolbar click comes through here. The value is trimmed, unlike the parent or
            ' up path in Page_Load, which passes ToolTxt.Value untrimmed with True.
            If blnStopPageActions Then Exit Sub
            FnToolbarActions(ToolTxt.Value.Trim(), False)
        Catch Exc As Exception              ' Report Error to Event Viewer
            ExceptionManager.Publish(Exc)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Exc)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub


End Class
