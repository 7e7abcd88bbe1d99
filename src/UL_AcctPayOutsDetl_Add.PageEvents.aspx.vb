Imports System
Imports System.Xml
Imports System.Data
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports VB = Microsoft.VisualBasic
Imports System.Web.UI
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTErrorHandler
Partial Class UL_AcctPayOutsDetl_Add
    Inherits System.Web.UI.Page

    ' Set when Page_Load stops early, so toolbar actions and tasks do not run for this request.
    Private blnStopPageActions As Boolean = False

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent()
            btnHidden.Attributes.Add("onclick", "fnOnProcessStart();")
        Catch ex As Exception
            ' Publish the error, leave the message in session for the error page, then redirect
            ' there.
            TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim strRegScript As String = "<SCRIPT language='javascript'>OnPageLoad();</SCRIPT>"            '/* This script will do initial setups when page load */
            RegisterStartupScript("GrdPgLd", strRegScript)
            ' Session.Timeout is in minutes and setTimeout wants milliseconds. For example, a 20
            ' minute timeout gives 20 * 60 * 1000 = 1,200,000.
            Dim StrOnLoad As String = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & Session.Timeout * 60 * 1000 & ")</script>"
            RegisterStartupScript("SessionExp", StrOnLoad)
            ' Scripts registered above are still emitted, and PreRender still runs after this Exit
            ' Sub.
            If Session("evUsrId") = "" Then
                Dim strLogin As String = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", strLogin)
                blnStopPageActions = True
                Exit Sub
            End If
            If Not Page.IsPostBack Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                ' IsChildPage is worked out only on first load, so postbacks restore it from
                ' ViewState. A missing value gives False.
                IsChildPage = CBool(Me.ViewState("IsChildPage"))
            End If
            Session("UNQID") = Session.SessionID
            '   The menu with which this page is linked is checked for validity using FuncisMnuValid function
            '   It returns an error string ,if any, otherwise succeeds with -1
            Dim dtNow As DateTime = Now
            Dim strErr() As String = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(dtNow.Date(), Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, Session("evBrId"), Session("evJobRole"), StrErrMsg)
            ' "-1" in the first element means the menu is valid. Otherwise the second element
            ' holds the message.
            If strErr(0) <> "-1" Then
                blnStopPageActions = True
                ' On the first failed menu check, set the flag and show the message page. A later
                ' request carrying the flag in ViewState goes to ProcBtnUp instead, so the message
                ' appears once per page instance.
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                Else
                    Me.ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = strErr(1)
                    FnShowMsgPage("PB", False)
                End If
                Exit Sub
            ElseIf Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "" Then
                Me.ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(Me.ViewState("ScrType"))
            End If
            GetEntColFrmStorage()
            ProcRefreshSessions()
            FnAsgnPrntValToOMProp()
            If Not Page.IsPostBack Then         '/* No need to load the dataset and do following actions again if page is getting loaded from postback */
                If Not IsChildPage = True Then
                    BtnParent.Visible = False
                End If
                BtnClose.Visible = False

                ' An operation tag starting with "V" loads the fields from session instead of
                ' building a fresh dataset.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If

                ProcAsgnEntValues()
                ' The caption XML is edited in place, then serialized back. It is kept in
                ' ViewState so postbacks restore it (below) without rebuilding.
                StrXmlCaption = FnXMLforCaption()
                Dim dmXMLCaption As New XmlDocument()
                dmXMLCaption.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(dmXMLCaption)
                StrXmlCaption = dmXMLCaption.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption
                Me.ViewState("StrXmlCaption") = StrXmlCaption
                ' Take the schema after ProcAsgnEntValues has filled the dataset.
                StrDetXmlSchema = dsFlds.GetXmlSchema                           '/* Get the Schema of the XML data for other validations later */
                objOMan.ScrXmlSchema = StrDetXmlSchema
                Me.ViewState("StrDetXmlSchema") = StrDetXmlSchema
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date(), Global_asax.DateFormat), "PageLoad")
                TXTPayOutType.AutoPostBack = True                               '/*  Txt Box lost focus  event is automatically called */
                '/* Do the required action to handle a view page open mode */
                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then ProcViewPgOpenAction()
                '/*   If the user chooses an option from Get list ,The following block of code will execute */
                If Session("BtnTriggered") IsNot Nothing Then
                    ' Remove the trigger before acting on it, so it fires once even if the action
                    ' fails.
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")

                        Dim strParentTask As String = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN")
                        ' If no parent toolbar action was saved, leave Page_Load here, which also
                        ' skips the rest of first-load setup and the storage writes at the end.
                        If strParentTask = "" Then Exit Sub
                        FnChangeColValues("evOprtnTag", strParentTask, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        ' Copy the parent's dataset into the shared "Dsflds" slot before running
                        ' tasks, then read it back into dsFlds and remove it, so the second
                        ' FnRetriveFromDs sees the dataset after the toolbar action.
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "Dsflds")
                        FnExecuteTask(False)
                        FnRetriveFromDs()
                        ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN")
                        FnToolbarActions(ToolTxt.Value, True)
                        dsFlds = CType(Session("Dsflds"), DataSet)
                        Session.Remove("Dsflds")
                        FnRetriveFromDs()
                    End If
                End If
                '/* An action pressed in view mode is handed on here: show the record viewed and do the action on it */
                Dim strCalled As String = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "CALLED")
                If Len(strCalled) = 1 Then
                    GetDsfldsFrmSession()
                    FnRetriveFromDs()
                    ToolTxt.Value = strCalled
                    If InStr("GHU", strCalled) > 0 Then FnGHUToolBarAction(strCalled, True) Else FnToolbarActions(strCalled, True)
                End If              '/* If Page is Not view , Reset the Top Toolbar and Disable the Buttons to do further actions */
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    If IsChildPage Then
                        BtnParent.Visible = True
                        If Len(strCalled) <> 1 Then FnInitDataset() : FnRetSessionVar()
                    Else
                        BtnClose.Visible = True
                        ' A non-child page with an empty or "Z" toolbar value is reset through
                        ' ProcCancelAction.
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then ProcCancelAction()
                    End If                  '/*  Reseting the Toolbar and Disabling buttons completed */
                    '/*  Call FnPageInitFuncs where user can define any functions on the page load */
                    Dim SplValue = FnPageInitFuncs()
                    ' Any value other than "-1" stops loading. The dataset is not retrieved and
                    ' the state is not stored.
                    If SplValue <> "-1" Then                    '/* This calling is after default datasets are loaded and before retrieving values from the Ds */
                        Me.ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    Else
                        FnRetriveFromDs()
                        ' The current toolbar value and "#D|Y:" are put in front of the existing
                        ' hidden value, not in place of it.
                        HdnDynTlBrChange.Value = ToolTxt.Value & "#D|Y:" & HdnDynTlBrChange.Value
                        Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")
                    End If
                End If
            Else
                ' On postback, schema and caption come from ViewState and entities and dataset
                ' from session, instead of being built again.
                StrDetXmlSchema = Me.ViewState("StrDetXmlSchema")
                StrXmlCaption = Me.ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If
            ' Every path that reaches here saves entity columns and the dataset for the next
            ' request. Early Exit Sub paths above skip this save.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Try
            ' These parent-keyed entries are read during Page_Load, so they are removed only here
            ' in PreRender, and only on first load.
            Dim strParentID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Not IsPostBack Then
                If Not Session(strParentID & "PrntTlBarAXN") Is Nothing Then Session.Remove(strParentID & "PrntTlBarAXN")
                If Not Session(strParentID & "CALLED") Is Nothing Then Session.Remove(strParentID & "CALLED")
            End If
            '/* If URL is having multiple tasks to be executed with Subsequent Load of form ,The following block of */
            '/* code will execute each task defined one by one */
            If Not blnStopPageActions AndAlso Not IsStartupScriptRegistered("ExecuteTask") Then FnExecuteTask(True)
            If Not blnStopPageActions AndAlso Me.ViewState("OMTaskGroup") <> Nothing Then ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)
            Dim strRegScript As String
            ' This is registered after the task scripts above.
            strRegScript = "<script language=JavaScript>"
            strRegScript = strRegScript + "fnOnProcessEnd();<"
            strRegScript = strRegScript + "/script>"
            RegisterStartupScript("OnProcessEnd", strRegScript)
        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            If blnStopPageActions Then Exit Sub
            FnToolbarActions(ToolTxt.Value.Trim, False)             '/* If Server Click, Determine the action based on ToolText variable */
        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        If blnStopPageActions Then Exit Sub
        Try
            '/* This is a dummy control which was kept hidden and in order to cause a post back from JavaScript functions - if required */
            ' "-1" means continue normally. Otherwise record btnHidden as the event source, show
            ' the message page and reload the task group.
            Dim SplvalueFn = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If SplvalueFn <> "-1" Then
                Me.ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            Else
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()
                ' A non-empty evOMSplValue is registered as-is, so it must already be complete
                ' script markup.
                If FnRtnColValue("evOMSplValue") <> "" Then
                    Dim strSplHidden As String = FnRtnColValue("evOMSplValue")
                    RegisterStartupScript("btnHidden", strSplHidden)
                End If
            End If
        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

End Class
