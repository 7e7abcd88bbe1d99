' Drives the page life cycle of the jewel loan add screen and sends its hidden toolbar buttons to
' the shared toolbar, task and message routines. Page_Load first checks the login and menu rights.
' On the first request it builds the dataset, captions, schema and combos, then resumes any action
' handed over through screen-prefixed session keys. On a postback it restores the caption and
' schema from ViewState. Page_PreRender clears those hand-over keys and runs pending tasks.
' blnStopPageActions is shared state: once Page_Load sets it, PreRender tasks and most button
' handlers do nothing.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web
Imports System.Data
Imports System.Xml

Partial Public Class UL_JewelLoan_Add
    Inherits System.Web.UI.Page

    ' Set when Page_Load stops early, so toolbar actions and tasks do not run for this request.
    Private blnStopPageActions As Boolean = False

    ''' <summary>
    ''' Only initializes components. Any exception is published, its message is put in
    ''' Session("TTErrMsg") and the user is sent to the shared error page; every handler here uses
    ''' this same pattern.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent()

        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            Dim StrSessChk As String
            ' Session.Timeout is in minutes, so it is turned into milliseconds: 20 minutes gives
            ' 20 * 60 * 1000 = 1,200,000, and FnSessionEnded runs on the client when the session
            ' would expire.
            StrSessChk = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & Session.Timeout * 60 * 1000 & ")</script>"
            Page.RegisterStartupScript("SessionExp", StrSessChk)

            Dim MnuChk() As String
            Dim StrSescript As String
            ' A missing session value also compares equal to "" under VB late binding. So both an
            ' empty and an absent user id send the client to the login page and stop all later
            ' page actions.
            If (Session("evUsrId") = "") Then
                StrSescript = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                Page.RegisterStartupScript("Login", StrSescript)
                blnStopPageActions = True
                Exit Sub
            End If
            ' The first request verifies the child-page state; postbacks only read the flag back
            ' from ViewState.
            If Not IsPostBack Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                Me.IsChildPage = CBool(Me.ViewState("IsChildPage"))
            End If

            Session("UNQID") = Session.SessionID

            Dim dtNow As DateTime = Now
            ' The request time is the date in Global_asax.DateFormat, two spaces, then the time of
            ' day. The session id stored just above serves as the unique id.
            MnuChk = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString(), Session("evBrId"), Session("evJobRole"), StrErrMsg)

            ' Any first element other than "-1" fails the check, and MnuChk(1) holds the message.
            ' The first failure shows the message page and marks IsFromPostBack. A later failure
            ' with that mark already in ViewState calls ProcBtnUp instead of showing the message
            ' again.
            If Not MnuChk(0) = "-1" Then
                blnStopPageActions = True
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                Else
                    Me.ViewState("IsFromPostBack") = "True"
                End If

                StrRtnErrMsg = MnuChk(1)
                FnShowMsgPage("PB", False)
                Exit Sub
            End If

            ' The screen type is handed over through the session once. It is kept in ViewState and
            ' the hidden field and then blanked, so a later page does not pick it up.
            If Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "" Then
                Me.ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(Me.ViewState("ScrType"))
            End If
            GetEntColFrmStorage()
            ProcRefreshSessions()
            If Me.ViewState("DoLdCMenu") = "Y" Then
                ProcChildMenu(ToolTxt.Value.Trim())
            End If

            If Not IsPostBack Then
                If Not Me.IsChildPage Then
                    BtnParent.Visible = False
                End If
                BtnClose.Visible = False
                ' An operation tag starting with "V" reloads the dataset fields from the session
                ' instead of creating a new dataset.
                If (Not Left(FnRtnColValue("evOprtnTag"), 1) = "V") Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If

                ProcAsgnEntValues()
                StrXmlCaption = FnXMLforCaption()
                Dim objXMLDoc As System.Xml.XmlDocument
                objXMLDoc = New System.Xml.XmlDocument
                ' The caption XML is parsed so ProcAsgnValToCaptn can set values in it, then
                ' serialized back. It is cached in ViewState so postbacks can restore it without
                ' rebuilding.
                objXMLDoc.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(objXMLDoc)
                StrXmlCaption = objXMLDoc.InnerXml()
                objOMan.ScrXmlCaption = StrXmlCaption
                Me.ViewState("StrXmlCaption") = StrXmlCaption

                ' The dsFlds schema is cached the same way and restored by the postback branch
                ' below.
                StrDetXmlSchema = dsFlds.GetXmlSchema
                objOMan.ScrXmlSchema = StrDetXmlSchema
                Me.ViewState("StrDetXmlSchema") = StrDetXmlSchema

                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "PageLoad")


                'Code starts (manually written)

                'Filling the Dropdown list and code starts for addition ---> AMS/RMS screen generation

                FnFillcombo(CBOJLOptionChg, "JLOpt")
                FnFillcombo(CBOJewelType, "JL")
                FnFillcombo(CBOCyID, "CurrID")
                FnFillcombo(CBOSplRateID, "SplRt")
                FnFillChkList(CKLChargeId, "AChrg", HDNAcctCharge)
                FnFillcombo(CBOIntVariance, "IntVar")
                ' These controls post back on change, so their server-side handlers run
                ' immediately.
                TXTCusID.AutoPostBack = True
                TTCSanctionAmt.AutoPostBack = True

                CHKAcctLevelAdd.AutoPostBack = True
                CBOJLOptionChg.AutoPostBack = True

                'Filling the Dropdown list and code ends  ---> AMS/RMS screen generation

                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If
                ' BtnTriggered is left by a previous request, for example BtnParent_ServerClick.
                ' It is removed at once so the hand-over runs only once.
                If Not Session("BtnTriggered") Is Nothing Then

                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")

                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        Dim StrTA As String
                        StrTA = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + "PrntTlBarAXN")
                        ' Exit Sub here also skips the writes to storage and session at the end of
                        ' Page_Load.
                        If StrTA = "" Then Exit Sub
                        FnChangeColValues("evOprtnTag", StrTA, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        ' The screen's stored dataset is parked under "Dsflds" while the task and
                        ' toolbar action run. It is then put back into dsFlds and the key removed.
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + "Dsflds")

                        FnExecuteTask(False)
                        FnRetriveFromDs()

                        ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + "PrntTlBarAXN")
                        ' A "U" action is replaced by "Z" in both the operation tag and ToolTxt
                        ' before the toolbar action runs.
                        If ToolTxt.Value = "U" Then
                            FnChangeColValues("evOprtnTag", "Z", False)
                            ToolTxt.Value = "Z"
                        End If
                        FnToolbarActions(ToolTxt.Value, True)

                        dsFlds = Session("Dsflds")
                        Session.Remove("Dsflds")
                        FnRetriveFromDs()
                    End If
                ElseIf Len(Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "CALLED")) = 1 Then
                    ' The action pressed after V on the view page: the record is shown and the
                    ' action runs here.
                    ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "CALLED")
                    ' IgnoreSchema keeps dsFlds' current schema, so only data fitting its tables
                    ' and columns is loaded from the stored dataset's XML.
                    dsFlds.Clear()
                    dsFlds.ReadXml(New IO.StringReader(Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "Dsflds").GetXml()), XmlReadMode.IgnoreSchema)
                    FnRetriveFromDs()
                    ' The CALLED value is one character here, so InStr picks the GHU routine only
                    ' for G, H or U.
                    If InStr("GHU", ToolTxt.Value) > 0 Then FnGHUToolBarAction(ToolTxt.Value, True) Else FnToolbarActions(ToolTxt.Value, True)
                End If
                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    If (Me.IsChildPage) Then
                        BtnParent.Visible = True
                        FnInitDataset()
                        FnRetSessionVar()
                    Else
                        BtnClose.Visible = True
                        ' A top-level page with no pending action, or with "Z", runs the cancel
                        ' action.
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()
                        End If
                    End If

                    Dim LBReturn As Object
                    LBReturn = FnPageInitFuncs()
                    ' Any value other than "-1" means the init checks failed: the message page is
                    ' shown and the rest of the load is skipped.
                    If LBReturn <> "-1" Then
                        Me.ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If
                    FnRetriveFromDs()
                    ' Prepends the current action and "#", so "Z" with an empty field gives "Z#".
                    HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                    ' Remembers the task group set during this first load.
                    Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")
                End If
            Else
                ' On postback nothing is rebuilt: captions and schema come from ViewState, and
                ' entity columns and dataset come from storage.
                StrDetXmlSchema = Me.ViewState("StrDetXmlSchema")
                StrXmlCaption = Me.ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema

                GetEntColFrmStorage()
                GetDsfldsFrmSession()
                FnGridEnable()
            End If
            ' Every path that reaches here saves the entity columns and dataset, so the next
            ' request sees this request's changes.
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
            Dim strScript As String
            Dim PrntPg As String
            ' Hand-over keys are per screen, prefixed with the SCR value from the hidden
            ' query-string field.
            PrntPg = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Not IsPostBack Then
                ' Clearing these on a first load makes the PrntTlBarAXN and CALLED hand-overs used
                ' in Page_Load act only once.
                If Not Session(PrntPg + "PrntTlBarAXN") Is Nothing Then
                    Session.Remove(PrntPg + "PrntTlBarAXN")
                End If

                If Not Session(PrntPg + "CALLED") Is Nothing Then
                    Session.Remove(PrntPg + "CALLED")
                End If
            End If

            ' The task runs only when page actions were not stopped and no "ExecuteTask" startup
            ' script has yet been registered in this request.
            If Not blnStopPageActions AndAlso Not IsStartupScriptRegistered("ExecuteTask") Then
                FnExecuteTask(True)
            End If
            If Not blnStopPageActions AndAlso Me.ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)
            End If

            strScript = "<script language=JavaScript>"
            ' The pieces join into one script block calling fnOnProcessEnd. It is registered on
            ' every request, even when page actions were stopped.
            strScript = strScript & "fnOnProcessEnd();<"
            strScript = strScript & "/script>"
            Page.RegisterStartupScript("OnProcessEnd", strScript)
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub btnToolHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try

            If blnStopPageActions Then Exit Sub
            ' ToolTxt carries the toolbar action chosen on the client.
            FnToolbarActions(ToolTxt.Value.Trim(), False)

        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub btnHidden_ServerClick(sender As Object, e As EventArgs) Handles btnHidden.ServerClick
        If blnStopPageActions Then Exit Sub
        Try
            ' The stop check sits outside Try, so a stopped request returns before any work is
            ' done.
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")

            Dim LBReturn As Object
            LBReturn = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            ' Any value other than "-1" records the event in ViewState, shows the message for the
            ' current action, loads the task group and stops.
            If LBReturn <> "-1" Then
                Me.ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            ' A non-empty evOMSplValue is emitted unchanged as a startup script.
            If Not FnRtnColValue("evOMSplValue") = "" Then
                Dim STrCodefrOMScripts As String
                STrCodefrOMScripts = FnRtnColValue("evOMSplValue")
                Page.RegisterStartupScript("btnHidden", STrCodefrOMScripts)
            End If
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            If blnStopPageActions Then Exit Sub
            ' A value of "1" resets both the current and previous actions to "Z" and restores the
            ' earlier toolbar state instead of running the action.
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim(), False)
            End If
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub


    Private Sub BtnParent_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ProcBtnUp()
            ' This runs after ProcBtnUp, and the next first load of the page acts on the flag in
            ' its BtnParent/BtnUp branch.
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub BtnClose_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub btnGetIt_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            ' The "btnGetIt" branch of Page_Load runs FnGetItAction when BtnTriggered holds that
            ' value on a first load.
            FnGetIt()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
End Class
