Imports System.Xml
Imports System.IO
Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports WELNONO.SAM
Imports System.Web.Services
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONO.OM_LOANS
Imports System.Data
Imports System.Data.OleDb
Imports System.Xml.Schema
Imports System.Configuration.ConfigurationManager
Partial Public Class UL_LoanOnCashCertificate_View
    Inherits System.Web.UI.Page

    'Set When Page_Load Stops Early, So Toolbar Actions And Tasks Do Not Run For This Request.
    Private blnStopPageActions As Boolean = False

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            ' Redirect ends the response, so no later step runs for this request.
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            'Set The Session Expiry.
            Dim strSessionTO As String = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & Session.Timeout * 60 * 1000 & ")</script>"
            ' Session.Timeout is in minutes and setTimeout wants milliseconds, so a 20-minute
            ' timeout calls FnSessionEnded after 20 * 60 * 1000 = 1,200,000 ms.
            RegisterStartupScript("SessionExp", strSessionTO)
            'If user login is expired then navigate to login page
            If Session("evUsrId") = "" Then
                Dim strLogin As String = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", strLogin)
                blnStopPageActions = True
                ' The login redirect runs in the browser, so the server-side load has to stop
                ' here.
                Exit Sub
            End If
            'The Following Code Will Execute Only During The First Load Of The Page.
            If IsPostBack = False Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                ' On postbacks IsChildPage is read from view state instead of being checked again.
                IsChildPage = ViewState.Item("IsChildPage")
            End If
            ' UNQID must be set before the menu check and the audit entry, which both pass it.
            Session("UNQID") = Session.SessionID
            Dim StrAppRes() As String
            'Check Whether The Screen Is Accessed Through The Dash Board
            Dim dtNow As DateTime = Now
            StrAppRes = objSecurity.FuncisMnuValid(CStr(Session("UNQID")), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(dtNow.Date(), Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString(), Session("evBrId"), Session("evJobRole"), StrErrMsg)
            ' Any value but "-1" in StrAppRes(0) means the menu check failed. The first failure
            ' shows StrAppRes(1) on the message page and sets IsFromPostBack; once that flag is in
            ' view state, later failures call ProcBtnUp instead.
            If StrAppRes(0) <> "-1" Then
                blnStopPageActions = True
                If ViewState.Item("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                Else
                    ViewState.Item("IsFromPostBack") = "True"
                    StrRtnErrMsg = StrAppRes(1)
                    FnShowMsgPage("PB", False)
                    Exit Sub
                End If
            End If

            'Retrive The Value Sent By The Parent Screen Through Session.
            If Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "" Then
                ' The screen type is moved to view state and cleared in session, so it is taken
                ' once and does not carry over to the next screen opened.
                ViewState.Item("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(ViewState.Item("ScrType"))
            End If

            GetEntColFrmStorage()
            'The Following Function Is To Initialize The Sessions Which Are Used To Track The Running Instances Of
            'The Current Screen.
            ProcRefreshSessions()
            ' When the operation tag starts with V the child menus are always rebuilt; otherwise
            ' only when DoLdCMenu is Y.
            If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                If ViewState.Item("DoLdCMenu") = "Y" Then
                    'Create The Menus Of The Child Screen.
                    ProcChildMenu(ToolTxt.Value.Trim)
                End If
            Else
                'Create The Menus Of The Child Screen.
                ProcChildMenu(ToolTxt.Value.Trim)
            End If

            If IsPostBack = False Then
                'If The Screen Is Not A Child Screen Then The Parent Button Should Be Hidden.
                If IsChildPage = False Then
                    BtnParent.Visible = False
                End If
                BtnClose.Visible = False

                'When The Screen Is Being Called The First Time Initialize Dataset And Other Variables. But When The
                'Screen Is Being Called From Notification Sender Then The Dataset And Other Variables Should Not Be Reinitialized.
                'As The Data Base Loaded On The First Entry On The Screen Should Remain Unchanged.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    FnInitDataset()
                    'Initialize The Enterprise And Variables.
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If

                'This Function Will Bind All Server Side Controls To The Variable Field Of Enterprise Object
                ProcAsgnEntValues()

                'Code for the Caption by using XML file
                'Step 1 :Get the XML file to create Caption
                StrXmlCaption = FnXMLforCaption()
                'Step 1.1:Load Caption to XML Document
                Dim doc As New XmlDocument()

                ' LoadXml throws on an empty or malformed caption string, and the catch then sends
                ' the user to the error page.
                doc.LoadXml(StrXmlCaption)
                'Step 2 :Call the Fn & pass the Captions XML file to get the Caption
                ProcAsgnValToCaptn(doc)

                ' The caption text is read back from doc after ProcAsgnValToCaptn, so whatever
                ' that call changed is what gets stored.
                StrXmlCaption = doc.InnerXml


                'Step 4 :Pass the Values to Dataobject from here
                objOMan.ScrXmlCaption = StrXmlCaption
                ' Caption and schema are kept in view state so that postbacks restore them below
                ' without building them again.
                ViewState.Item("StrXmlCaption") = StrXmlCaption

                StrDetXmlSchema = dsFlds.GetXmlSchema()

                'Pass The Schema To The Dataobjects In Order To Avoid Further Calls
                objOMan.ScrXmlSchema = StrDetXmlSchema
                ViewState.Item("StrDetXmlSchema") = StrDetXmlSchema

                'Initialize the audit trail.
                objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now().Date(), Global_asax.DateFormat), "PageLoad")

                'Populate The Combo Boxes
                FnFillcombo(CBOSplRateID, "SplRt")
                FnFillChkList(CKLChargeId, "AChrg", HDNAcctCharge)
                FnFillcombo(CBOIntVariance, "IntVar")

                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    'This Function Will Execute Custom Functions For Initializing The Screen
                    ProcViewPgOpenAction()
                End If

                If Session("BtnTriggered") IsNot Nothing Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        ' BtnTriggered is removed before the action runs, so a later load of this
                        ' screen does not repeat it.
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                        'This Code Will Remove The BtnUp Session And Any Other Selected Rows Id's Saved.
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        Dim strUpTskLst As String
                        strUpTskLst = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN")
                        ' An empty parent toolbar action ends Page_Load here, so the entity
                        ' collection and dataset are not saved back to storage or session on this
                        ' request.
                        If strUpTskLst = "" Then
                            Exit Sub
                        End If
                        ' The operation tag is switched to the parent's toolbar action before the
                        ' entity collection and dataset are reloaded and the task is executed.
                        FnChangeColValues("evOprtnTag", strUpTskLst, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "Dsflds")
                        FnExecuteTask(False)
                        FnRetriveFromDs()
                        ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN")
                        FnToolbarActions(ToolTxt.Value, True)
                        ' dsFlds is replaced with the dataset put in Session("Dsflds") above, the
                        ' session copy is dropped, and the controls are filled again from it.
                        dsFlds = CType(Session("Dsflds"), DataSet)
                        Session.Remove("Dsflds")
                        FnRetriveFromDs()
                    End If
                End If

                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    If IsChildPage Then
                        'Child screen can have parent button
                        BtnParent.Visible = True
                        FnInitDataset()
                        'Get the data of the parent screen from the session and assign it to the child screen.
                        FnRetSessionVar()
                    Else
                        'Child screen cannot have parent buttons so it has close button
                        BtnClose.Visible = True
                        ' An empty toolbar value or "Z" on a top-level screen runs the cancel
                        ' action.
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()
                        End If
                    End If
                    'Initialize The Controls On The Page
                    Dim RetVal
                    RetVal = FnPageInitFuncs()
                    ' "-1" is the success value. Any other result shows the message page, sets
                    ' IsFromPostBack and leaves before the data is retrieved or stored.
                    If RetVal <> "-1" Then
                        ViewState.Item("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    Else
                        FnRetriveFromDs()
                        ' The toolbar value is put in front, with "#" between. For example, "S"
                        ' and "X#Y" become "S#X#Y".
                        HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                        ' DefaultOMTask keeps the task group that was in force after the first
                        ' load.
                        ViewState.Item("DefaultOMTask") = ViewState.Item("OMTaskGroup")

                    End If
                End If
            Else
                'This Xmlschema and Xmlcaption are get from view state not request from dataobject
                StrDetXmlSchema = ViewState.Item("StrDetXmlSchema")
                StrXmlCaption = ViewState.Item("StrXmlCaption")

                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                'Get the data from the view state which are stored after coming postback.
                GetEntColFrmStorage()
                ' Postbacks take the entity collection and dataset from storage, because the
                ' dataset is only initialized on the first load.
                GetDsfldsFrmSession()
            End If
            'when using objCompAct and objCompInAct objects remember to call this function
            'So that the object stores the active and inactive entity collection in view state of the page
            AsgnEntColintoStorage()
            'Store the dataset In The Session
            AsgnDsfldsintoSession()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Try
            Dim strPageId As String
            strPageId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            'This Code Will Remove The BtnUp Session And Any Other Selected Rows Id's Saved.
            If IsPostBack = False Then
                ' These page-keyed entries are removed only on the first load, after Page_Load has
                ' read PrntTlBarAXN, so a parent action is replayed once. The keys start with
                ' field 2 of HdnPageQryStrVal, so each screen has its own entries.
                If Session(strPageId & "PrntTlBarAXN") IsNot Nothing Then
                    Session.Remove(strPageId & "PrntTlBarAXN")
                End If
                If Session(strPageId & "CALLED") IsNot Nothing Then
                    Session.Remove(strPageId & "CALLED")
                End If
            End If

            ' This is skipped when a startup script keyed ExecuteTask is already registered for
            ' this request, so the task is not run twice.
            If Not blnStopPageActions AndAlso Not Page.IsStartupScriptRegistered("ExecuteTask") Then
                FnExecuteTask(True)
            End If

            'This Is Work Flow Process Defining Part. Defining work flow task to do page audit trail only after page level
            If Not blnStopPageActions AndAlso ViewState.Item("OMTaskGroup") <> Nothing Then
                'Registering The OM Task 
                ProcRegStartOMTask(CStr(ViewState("OMTaskGroup")), False)
            End If

            'This Code Will Call The  Javascript Which will Unblock The UI And Enables The different Funxtionalities And buttons in the page
            Dim Unblockui As String
            Unblockui = "<script language=JavaScript>"
            Unblockui = Unblockui + "fnOnProcessEnd();<"
            ' The pieces join into a closing script tag, giving "<script
            ' language=JavaScript>fnOnProcessEnd();</script>".
            Unblockui = Unblockui + "/script>"
            RegisterStartupScript("OnProcessEnd", Unblockui)
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' This fires after Page_Load for the same postback and acts on the trimmed toolbar value the
    ''' client posted in ToolTxt.
    ''' </summary>
    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            'The Following Code Is To Raise The Corresponding Action Based On The Toolbar Button Clicked.
            If blnStopPageActions Then
                Exit Sub
            End If
            FnToolbarActions(ToolTxt.Value.Trim, False)
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub


End Class
