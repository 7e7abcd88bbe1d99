' Code-behind for the page that shows one account's pay-out instruction and the grid of pay-outs
' in view mode. Each request goes through Page_Init, then Page_Load, which checks the login and
' the menu, then builds or restores the dataset dsFlds along with its caption and schema and saves
' them back. Then come the handler of whichever hidden button posted, and last Page_PreRender,
' which runs the queued tasks and the task group. FnInitDataset defines the four one-row tables,
' FnAssignToDataset copies the controls into them and FnRetriveFromDs copies them back. The
' blnStopPageActions flag, set by Page_Load, tells the later stages to do nothing.
Imports WELNONOFRW
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTErrorHandler

Partial Public Class UL_AcctPayOutsDetl_View
    Inherits System.Web.UI.Page

    ' Set when Page_Load stops early, so toolbar actions and tasks do not run for this request.
    Private blnStopPageActions As Boolean = False

    ''' <summary>
    ''' Runs before Page_Load. Any exception is published, its message is put in Session("TTErrMsg")
    ''' and the browser is sent to the error page; every handler below uses this same catch pattern.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent()
            ' The client calls fnOnProcessStart when btnHidden is clicked, and Page_PreRender
            ' registers fnOnProcessEnd on every response, so the two calls bracket each round trip
            ' started by this button.
            btnHidden.Attributes.Add("onclick", "fnOnProcessStart();")
        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here: login check, menu check, restoring the stored entity columns, then a
    ''' first-load or postback branch, and finally saving the state back at the end. Every Exit Sub
    ''' before the end skips that save.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim strRegScript As String = "<SCRIPT language='javascript'>OnPageLoad();</SCRIPT>"            '/* This script will do initial setups when page load */
            RegisterStartupScript("GrdPgLd", strRegScript)
            ' Session.Timeout is in minutes, so it is multiplied by 60 * 1000 to get the
            ' milliseconds setTimeout expects; a 20-minute timeout gives 1200000, and
            ' FnSessionEnded runs in the browser when the server session would lapse.
            Dim StrOnLoad As String = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & Session.Timeout * 60 * 1000 & ")</script>"
            RegisterStartupScript("SessionExp", StrOnLoad)
            ' With no user id in the session, the page only registers the login redirect. It sets
            ' blnStopPageActions so that Page_PreRender and the toolbar handlers skip their work,
            ' and leaves before any dataset is touched.
            If Session("evUsrId") = "" Then
                Dim strLogin As String = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", strLogin)
                blnStopPageActions = True
                Exit Sub
            End If
            ' On postbacks IsChildPage comes back from ViewState; CBool turns a missing entry into
            ' False, so the page then acts as a standalone page.
            If Not Page.IsPostBack Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                IsChildPage = CBool(Me.ViewState("IsChildPage"))
            End If
            ' The session id serves as the unique key passed to the menu check and to the audit
            ' call below.
            Session("UNQID") = Session.SessionID
            '   The menu with which this page is linked is checked for validity using FuncisMnuValid function
            '   It returns an error string ,if any, otherwise succeeds with -1
            Dim dtNow As DateTime = Now
            ' The date and time go as the date in Global_asax.DateFormat, two spaces, then the
            ' time of day.
            Dim strErr() As String = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(dtNow.Date(), Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, Session("evBrId"), Session("evJobRole"), StrErrMsg)
            ' A refused menu stops page actions either way. The first time, the page stores the
            ' error text, shows the message page with "PB" and marks IsFromPostBack; when
            ' IsFromPostBack is already "True", it calls ProcBtnUp instead.
            If strErr(0) <> "-1" Then
                blnStopPageActions = True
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
            ' The entity columns are restored here, ahead of the first-load block, which reads
            ' evOprtnTag through FnRtnColValue.
            GetEntColFrmStorage()
            ProcRefreshSessions()
            FnAsgnPrntValToOMProp()
            If Not Page.IsPostBack Then         '/* No need to load the dataset and do following actions again if page is getting loaded from postback */
                If Not IsChildPage = True Then
                    BtnParent.Visible = False
                End If
                BtnClose.Visible = False

                ' An operation tag starting with "V" (view) takes its dataset fields from the
                ' session. Every other tag builds a new empty dataset through FnInitDataset and
                ' sets up fresh entity variables.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If

                ProcAsgnEntValues()
                ' The caption XML and the dsFlds schema are built only on first load and kept in
                ' both objOMan and ViewState; the postback branch below restores them from
                ' ViewState rather than rebuilding them.
                StrXmlCaption = FnXMLforCaption()
                Dim dmXMLCaption As New XmlDocument()
                dmXMLCaption.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(dmXMLCaption)
                StrXmlCaption = dmXMLCaption.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption
                Me.ViewState("StrXmlCaption") = StrXmlCaption
                StrDetXmlSchema = dsFlds.GetXmlSchema                           '/* Get the Schema of the XML data for other validations later */
                objOMan.ScrXmlSchema = StrDetXmlSchema
                Me.ViewState("StrDetXmlSchema") = StrDetXmlSchema
                ' The page-load audit row is written only on a first load, never on postbacks.
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date(), Global_asax.DateFormat), "PageLoad")
                '/* Do the required action to handle a view page open mode */
                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then ProcViewPgOpenAction()
                '/*   If the user chooses an option from Get list ,The following block of code will execute */
                If Session("BtnTriggered") IsNot Nothing Then
                    ' BtnTriggered is removed before it is acted on, so a trigger is handled on
                    ' one load only.
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")

                        Dim strParentTask As String = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN")
                        If strParentTask = "" Then Exit Sub
                        ' The stored action replaces the operation tag, the task is run, the page
                        ' is refilled, and the toolbar action is replayed before the saved dataset
                        ' is read back.
                        FnChangeColValues("evOprtnTag", strParentTask, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        ' The dataset saved under the screen key is put in Session("Dsflds"). The
                        ' lines further down copy it back into dsFlds after the toolbar action and
                        ' then remove it, so the controls finally show that saved dataset and not
                        ' what the replayed action left.
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "Dsflds")
                        FnExecuteTask(False)
                        FnRetriveFromDs()
                        ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN")
                        FnToolbarActions(ToolTxt.Value, True)
                        dsFlds = CType(Session("Dsflds"), DataSet)
                        Session.Remove("Dsflds")
                        FnRetriveFromDs()
                    End If
                End If              '/* If Page is Not view , Reset the Top Toolbar and Disable the Buttons to do further actions */
                ' In modes other than view, a child page shows BtnParent and starts from an empty
                ' dataset filled from session variables. A standalone page shows BtnClose and
                ' cancels when the toolbar value is "Z" or empty.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    If IsChildPage Then
                        BtnParent.Visible = True
                        FnInitDataset()
                        FnRetSessionVar()
                    Else
                        BtnClose.Visible = True
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then ProcCancelAction()
                    End If                  '/*  Reseting the Toolbar and Disabling buttons completed */
                    '/*  Call FnPageInitFuncs where user can define any functions on the page load */
                    Dim SplValue = FnPageInitFuncs()
                    ' FnPageInitFuncs returns "-1" to go on. Any other value marks IsFromPostBack,
                    ' shows the message page for the first letter of the operation tag, and leaves
                    ' before the controls are filled or the state is saved.
                    If SplValue <> "-1" Then                    '/* This calling is after default datasets are loaded and before retrieving values from the Ds */
                        Me.ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    Else
                        FnRetriveFromDs()
                        ' The current toolbar value and "#D|Y:" are put in front of the hidden
                        ' value. For example, toolbar "A" with an empty hidden value gives
                        ' "A#D|Y:". The task group in force now is then kept as the default.
                        HdnDynTlBrChange.Value = ToolTxt.Value & "#D|Y:" & HdnDynTlBrChange.Value
                        Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")
                    End If
                End If
            Else
                ' On a postback the caption and schema come from ViewState and the entity columns
                ' and dataset come from storage, so no dataset is rebuilt.
                StrDetXmlSchema = Me.ViewState("StrDetXmlSchema")
                StrXmlCaption = Me.ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If
            ' The entity columns and dsFlds are saved for the next request; any early exit in this
            ' method skips the save.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Page_PreRender runs after Page_Load. On a first load it removes the screen's PrntTlBarAXN
    ''' and CALLED keys, so a parent action read in Page_Load is used by this one request only.
    ''' </summary>
    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Try
            Dim strParentID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Not IsPostBack Then
                If Not Session(strParentID & "PrntTlBarAXN") Is Nothing Then Session.Remove(strParentID & "PrntTlBarAXN")
                If Not Session(strParentID & "CALLED") Is Nothing Then Session.Remove(strParentID & "CALLED")
            End If
            '/* If URL is having multiple tasks to be executed with Subsequent Load of form ,The following block of */
            '/* code will execute each task defined one by one */
            If Not blnStopPageActions AndAlso Not IsStartupScriptRegistered("ExecuteTask") Then FnExecuteTask(True)
            ' Queued tasks (above) and then the ViewState task group are replayed only when page
            ' actions were not stopped. fnOnProcessEnd is registered in every case, so the
            ' client's processing state always ends.
            If Not blnStopPageActions AndAlso Me.ViewState("OMTaskGroup") <> Nothing Then ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)
            Dim strRegScript As String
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

    ''' <summary>
    ''' ToolTxt carries the toolbar action code set in the browser; nothing runs when Page_Load
    ''' stopped page actions.
    ''' </summary>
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

    ''' <summary>
    ''' The stop flag is checked before the Try, so a stopped request returns without any handling.
    ''' </summary>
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
                ' On "-1" the controls are refilled from dsFlds and the session values are taken
                ' from the OM reply. Any evOMSplValue the rules returned is then registered as a
                ' startup script under the key "btnHidden".
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()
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

    ''' <summary>
    ''' HdnErrMsgvalue "1" resets both the current and the previous toolbar values to "Z" and
    ''' returns to the previous toolbar state. Any other value runs the GHU toolbar action for the
    ''' current ToolTxt.
    ''' </summary>
    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            If blnStopPageActions Then Exit Sub
            'If Button Pressed equals 1 then a valid error is there
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim(), False)
            End If
        Catch Exp As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(Exp)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' ProcBtnUp runs first, then BtnTriggered is set to "BtnParent", which the BtnTriggered block
    ''' of Page_Load handles on a first load. This handler, BtnClose and btnGetIt do not check
    ''' blnStopPageActions.
    ''' </summary>
    Private Sub BtnParent_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ProcBtnUp()
            Session("BtnTriggered") = "BtnParent"
        Catch Exp As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(Exp)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnClose_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch Exp As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(Exp)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' FnGetIt runs here; the matching "btnGetIt" trigger is handled in Page_Load through
    ''' FnGetItAction.
    ''' </summary>
    Private Sub btnGetIt_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch Exp As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(Exp)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the DETAIL dataset with four tables, each holding exactly one row. The row is added
    ''' before the columns, so every column starts as DBNull in that row; FnRetriveFromDs turns
    ''' those into empty values through FnChkDBNull.
    ''' </summary>
    Public Function FnInitDataset() As Object
        Try
            Dim dtTbl As DataTable
            Dim dtCol As DataColumnCollection
            Dim dwr As DataRow
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"
            'Table Creation for Main Page
            dsFlds.Tables.Add("SAM_tAcctPayOuts")
            dwr = dsFlds.Tables("SAM_tAcctPayOuts").NewRow
            dsFlds.Tables("SAM_tAcctPayOuts").Rows.Add(dwr)
            dtCol = dsFlds.Tables("SAM_tAcctPayOuts").Columns
            With dtCol
                .Add("DBrID", Type.GetType("System.String"))
                .Add("BrID", Type.GetType("System.String"))
                .Add("DPrdID", Type.GetType("System.String"))
                .Add("PrdID", Type.GetType("System.String"))
                .Add("AcctID", Type.GetType("System.String"))
                .Add("Remove", Type.GetType("System.String"))
                .Add("PayOutID", Type.GetType("System.String"))
                .Add("DPayOutType", Type.GetType("System.String"))
                .Add("PayOutType", Type.GetType("System.String"))
                .Add("SequenceNo", Type.GetType("System.String"))
                .Add("IsOwnBank", Type.GetType("System.String"))
                .Add("DPayOutBrID", Type.GetType("System.String"))
                .Add("PayOutBrID", Type.GetType("System.String"))
                .Add("DPayOutPrdID", Type.GetType("System.String"))
                .Add("PayOutPrdID", Type.GetType("System.String"))
                .Add("PayOutAcctID", Type.GetType("System.String"))
                .Add("ExcessAmtCredit", Type.GetType("System.String"))
                .Add("CreditPercentage", Type.GetType("System.String"))
                .Add("DestMicrNo", Type.GetType("System.String"))
                .Add("DestPrdID", Type.GetType("System.String"))
                .Add("DestLdgrFolioNo", Type.GetType("System.String"))
                .Add("DestAcctNo", Type.GetType("System.String"))
                .Add("DestAcctName", Type.GetType("System.String"))
            End With
            'Table Creation for Frame Page
            dsFlds.Tables.Add("TBLCONTROL")
            dwr = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(dwr)
            dtCol = dsFlds.Tables("TBLCONTROL").Columns
            With dtCol
                .Add("AcctName", Type.GetType("System.String"))
                .Add("GrdAcctPayOut_GrdXml", Type.GetType("System.String"))
                .Add("GrdAcctPayOut_TotXml", Type.GetType("System.String"))
                .Add("GrdAcctPayOut_DelRows", Type.GetType("System.String"))
                .Add("GrdAcctPayOut_GridRecCnt", Type.GetType("System.Int32"))
                .Add("PayoutAcctName", Type.GetType("System.String"))
                .Add("MnuID", Type.GetType("System.String"))
                .Add("ScrMVal", Type.GetType("System.String"))
                .Add("OprBrID", Type.GetType("System.String"))
                .Add("AmtLdgr", Type.GetType("System.String"))
                .Add("PayoutAcctValue", Type.GetType("System.String"))
                .Add("GrdValdn", Type.GetType("System.String"))
            End With
            'Table Creation for Hidden Col 
            dsFlds.Tables.Add("TBLCONTROLDEF")
            dwr = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dwr)
            dtCol = dsFlds.Tables("TBLCONTROLDEF").Columns
            With dtCol
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
                .Add("DisableAll", Type.GetType("System.String"))
            End With
            'New OM Task Pattern Table Update
            dsFlds.Tables.Add("TBLOMTASK")
            dwr = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(dwr)
            dtCol = dsFlds.Tables("TBLOMTASK").Columns
            With dtCol
                .Add("CTLID", Type.GetType("System.String"))
                .Add("ENABLE", Type.GetType("System.String"))
                .Add("VISIBLE", Type.GetType("System.String"))
                .Add("READONLY", Type.GetType("System.String"))
                .Add("ROWHIDE", Type.GetType("System.String"))
                .Add("CLEARCTL", Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", Type.GetType("System.String"))
            End With
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The inverse of FnRetriveFromDs: control values go into row 0 of each table, and a missing
    ''' row is created first so that Rows(0) always exists.
    ''' </summary>
    Public Function FnAssignToDataset() As Object
        Try
            Dim dwr As DataRow
            Dim dwr2 As DataRow
            Dim dwr3 As DataRow
            Dim dwr8 As DataRow

            'SAM_tAcctPayOuts Tab
            If dsFlds.Tables("SAM_tAcctPayOuts").Rows.Count <= 0 Then
                dwr = dsFlds.Tables("SAM_tAcctPayOuts").NewRow
                dsFlds.Tables("SAM_tAcctPayOuts").Rows.Add(dwr)
            End If
            With dsFlds.Tables("SAM_tAcctPayOuts").Rows(0)
                .Item("DBrID") = DTXTBrID.Text
                .Item("BrID") = TXTBrID.Text
                .Item("DPrdID") = DTXTPrdID.Text
                .Item("PrdID") = TXTPrdID.Text
                .Item("AcctID") = TXTAcctID.Text
                ' Check boxes are stored through FnRtnBlnValue and read back through
                ' FnSetBlnValue, so the two must agree on the stored form.
                .Item("Remove") = FnRtnBlnValue(CHKRemove)
                .Item("PayOutID") = HDNPayOutID.Value
                .Item("DPayOutType") = DVLBPayOutType.Text
                .Item("PayOutType") = VLBPayOutType.Text
                .Item("SequenceNo") = VLBSequenceNo.Text
                .Item("IsOwnBank") = HDNIsOwnBank.Value
                .Item("DPayOutBrID") = DVLBPayOutBrID.Text
                .Item("PayOutBrID") = VLBPayOutBrID.Text
                .Item("DPayOutPrdID") = DVLBPayOutPrdID.Text
                .Item("PayOutPrdID") = VLBPayOutPrdID.Text
                .Item("PayOutAcctID") = VLBPayOutAcctID.Text
                .Item("ExcessAmtCredit") = FnRtnBlnValue(CHKExcessAmtCredit)
                .Item("CreditPercentage") = VLBCreditPercentage.Text
                .Item("DestMicrNo") = VLBDestMicrNo.Text
                .Item("DestPrdID") = VLBDestPrdID.Text
                .Item("DestLdgrFolioNo") = VLBDestLdgrFolioNo.Text
                .Item("DestAcctNo") = VLBDestAcctNo.Text
                .Item("DestAcctName") = VLBDestAcctName.Text
            End With
            'TBLCONTROL Tab
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dwr2 = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(dwr2)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("AcctName") = VLBAcctName.Text
                ' The grid's state is taken from its four properties, with the record count cast
                ' to Integer to match the Int32 column.
                .Item("GrdAcctPayOut_GrdXml") = CType(GRDGrdAcctPayOut.GetGridXml, String)
                .Item("GrdAcctPayOut_TotXml") = CType(GRDGrdAcctPayOut.GetTotXml, String)
                .Item("GrdAcctPayOut_DelRows") = CType(GRDGrdAcctPayOut.GetDelRows, String)
                .Item("GrdAcctPayOut_GridRecCnt") = CType(GRDGrdAcctPayOut.GetRecCnt, Integer)
                .Item("PayoutAcctName") = VLBPayoutAcctName.Text
                .Item("MnuID") = HDNMnuID.Value
                .Item("ScrMVal") = HDNScrMVal.Value
                .Item("OprBrID") = HDNOprBrID.Value
                .Item("AmtLdgr") = HDNAmtLdgr.Value
                .Item("PayoutAcctValue") = HDNPayoutAcctValue.Value
            End With

            'Added to Store the Extra Control Properties
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                dwr3 = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dwr3)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value
                .Item("URL") = HDN_URL.Value
                .Item("DynTlBrChange") = HdnDynTlBrChange.Value

                .Item("DisableAll") = HDNDisableAll.Value
            End With

            ' With the task table's row in place, ProcClearOMTaskDS gets the dataset as the last
            ' step, after every table has been filled.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                dwr8 = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(dwr8)
            End If
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Fills the status bar from the entity columns, then every control from row 0 of each table.
    ''' FnChkDBNull turns DBNull into a value of the named type, which the fresh rows of
    ''' FnInitDataset need.
    ''' </summary>
    Public Function FnRetriveFromDs() As Object
        Try
            'Retrieve record status related informations
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            Dim dwr As DataRow
            Dim dwr2 As DataRow
            Dim dwr3 As DataRow
            Dim dwr8 As DataRow

            'SAM_tAcctPayOuts Tab
            If dsFlds.Tables("SAM_tAcctPayOuts").Rows.Count <= 0 Then
                dwr = dsFlds.Tables("SAM_tAcctPayOuts").NewRow
                dsFlds.Tables("SAM_tAcctPayOuts").Rows.Add(dwr)
            End If
            With dsFlds.Tables("SAM_tAcctPayOuts").Rows(0)
                DTXTBrID.Text = CType(FnChkDBNull(.Item("DBrID"), "String"), String)
                TXTBrID.Text = CType(FnChkDBNull(.Item("BrID"), "String"), String)
                DTXTPrdID.Text = CType(FnChkDBNull(.Item("DPrdID"), "String"), String)
                TXTPrdID.Text = CType(FnChkDBNull(.Item("PrdID"), "String"), String)
                TXTAcctID.Text = CType(FnChkDBNull(.Item("AcctID"), "String"), String)
                FnSetBlnValue(CHKRemove, CType(FnChkDBNull(.Item("Remove"), "String"), String))
                HDNPayOutID.Value = CType(FnChkDBNull(.Item("PayOutID"), "String"), String)
                DVLBPayOutType.Text = CType(FnChkDBNull(.Item("DPayOutType"), "String"), String)
                VLBPayOutType.Text = CType(FnChkDBNull(.Item("PayOutType"), "String"), String)
                VLBSequenceNo.Text = CType(FnChkDBNull(.Item("SequenceNo"), "String"), String)
                HDNIsOwnBank.Value = CType(FnChkDBNull(.Item("IsOwnBank"), "String"), String)
                DVLBPayOutBrID.Text = CType(FnChkDBNull(.Item("DPayOutBrID"), "String"), String)
                VLBPayOutBrID.Text = CType(FnChkDBNull(.Item("PayOutBrID"), "String"), String)
                DVLBPayOutPrdID.Text = CType(FnChkDBNull(.Item("DPayOutPrdID"), "String"), String)
                VLBPayOutPrdID.Text = CType(FnChkDBNull(.Item("PayOutPrdID"), "String"), String)
                VLBPayOutAcctID.Text = CType(FnChkDBNull(.Item("PayOutAcctID"), "String"), String)
                FnSetBlnValue(CHKExcessAmtCredit, CType(FnChkDBNull(.Item("ExcessAmtCredit"), "String"), String))
                VLBCreditPercentage.Text = CType(FnChkDBNull(.Item("CreditPercentage"), "String"), String)
                VLBDestMicrNo.Text = CType(FnChkDBNull(.Item("DestMicrNo"), "String"), String)
                VLBDestPrdID.Text = CType(FnChkDBNull(.Item("DestPrdID"), "String"), String)
                VLBDestLdgrFolioNo.Text = CType(FnChkDBNull(.Item("DestLdgrFolioNo"), "String"), String)
                VLBDestAcctNo.Text = CType(FnChkDBNull(.Item("DestAcctNo"), "String"), String)
                VLBDestAcctName.Text = CType(FnChkDBNull(.Item("DestAcctName"), "String"), String)
            End With
            'TBLCONTROL Tab
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dwr2 = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(dwr2)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                VLBAcctName.Text = CType(FnChkDBNull(.Item("AcctName"), "String"), String)
                GRDGrdAcctPayOut.GetGridXml = CType(FnChkDBNull(.Item("GrdAcctPayOut_GrdXml"), "String"), String)
                GRDGrdAcctPayOut.GetTotXml = CType(FnChkDBNull(.Item("GrdAcctPayOut_TotXml"), "String"), String)
                GRDGrdAcctPayOut.GetDelRows = CType(FnChkDBNull(.Item("GrdAcctPayOut_DelRows"), "String"), String)
                ' The count is read back with "Int32" because the column was created as
                ' System.Int32.
                GRDGrdAcctPayOut.GetRecCnt = CType(FnChkDBNull(.Item("GrdAcctPayOut_GridRecCnt"), "Int32"), Integer)
                VLBPayoutAcctName.Text = CType(FnChkDBNull(.Item("PayoutAcctName"), "String"), String)
                HDNMnuID.Value = CType(FnChkDBNull(.Item("MnuID"), "String"), String)
                HDNScrMVal.Value = CType(FnChkDBNull(.Item("ScrMVal"), "String"), String)
                HDNOprBrID.Value = CType(FnChkDBNull(.Item("OprBrID"), "String"), String)
                HDNAmtLdgr.Value = CType(FnChkDBNull(.Item("AmtLdgr"), "String"), String)
                HDNPayoutAcctValue.Value = CType(FnChkDBNull(.Item("PayoutAcctValue"), "String"), String)
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                dwr3 = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dwr3)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = CType(FnChkDBNull(.Item("HDU_PK_ID"), "String"), String)
                HDN_URL.Value = CType(FnChkDBNull(.Item("URL"), "String"), String)
                HdnDynTlBrChange.Value = CType(FnChkDBNull(.Item("DynTlBrChange"), "String"), String)
                HDNDisableAll.Value = CType(FnChkDBNull(.Item("DisableAll"), "String"), String)
            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                dwr8 = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(dwr8)
            End If
            ' The task group is read from dsFlds only after every control has been set.
            FnGetOMTaskGroup(dsFlds)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Empty bodies: this hook and FnClearKeyCtls change nothing when called, and any error is just
    ''' rethrown.
    ''' </summary>
    Public Function FnClearParentFrmCtls()
        Try

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Clears the non-key controls and the grid; a check box is reset with CStr(False), the string
    ''' "False". The branch, product and account keys stay, and HDNOprBrID is not cleared here.
    ''' </summary>
    Public Function FnClearCtls()
        Try
            VLBAcctName.Text = ""
            FnSetBlnValue(CHKRemove, CStr(False))
            GRDGrdAcctPayOut.ClearGrid()
            HDNPayOutID.Value = ""
            DVLBPayOutType.Text = ""
            VLBPayOutType.Text = ""
            VLBSequenceNo.Text = ""
            HDNIsOwnBank.Value = ""
            DVLBPayOutBrID.Text = ""
            VLBPayOutBrID.Text = ""
            DVLBPayOutPrdID.Text = ""
            VLBPayOutPrdID.Text = ""
            VLBPayOutAcctID.Text = ""
            VLBPayoutAcctName.Text = ""
            FnSetBlnValue(CHKExcessAmtCredit, CStr(False))
            VLBCreditPercentage.Text = ""
            HDNMnuID.Value = ""
            HDNScrMVal.Value = ""
            HDNAmtLdgr.Value = ""
            HDNPayoutAcctValue.Value = ""
            VLBDestMicrNo.Text = ""
            VLBDestPrdID.Text = ""
            VLBDestLdgrFolioNo.Text = ""
            VLBDestAcctNo.Text = ""
            VLBDestAcctName.Text = ""
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Clears the parent-frame keys that name the loan account: branch, product, account and the
    ''' branch and product descriptions.
    ''' </summary>
    Public Function FnClearParentFrmKeyCtls()
        Try
            DTXTBrID.Text = ""
            TXTBrID.Text = ""
            DTXTPrdID.Text = ""
            TXTPrdID.Text = ""
            TXTAcctID.Text = ""
        Catch
            Throw
        End Try
    End Function

    Public Function FnClearKeyCtls()
        Try

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The field is focused only when enabled. Child and standalone pages both target
    ''' VLBPayOutType.
    ''' </summary>
    Public Function FnFocusToFirstCtl() As Object
        Try
            If IsChildPage Then
                If (VLBPayOutType.Enabled = True) Then
                    SetFocus("VLBPayOutType")
                End If
            Else
                If (VLBPayOutType.Enabled = True) Then
                    SetFocus("VLBPayOutType")
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Server text boxes and check boxes take Enabled, while HTML buttons take Disabled, so those
    ''' get Not Enabled.
    ''' </summary>
    Public Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            VLBAcctName.Enabled = Enabled
            CHKRemove.Enabled = Enabled
            GRDGrdAcctPayOut.Enabled = Enabled
            btnAddToGRDGrdAcctPayOut.Disabled = Not Enabled
            VLBPayOutType.Enabled = Enabled
            VLBSequenceNo.Enabled = Enabled
            VLBPayOutBrID.Enabled = Enabled
            VLBPayOutPrdID.Enabled = Enabled
            VLBPayOutAcctID.Enabled = Enabled
            VLBPayoutAcctName.Enabled = Enabled
            CHKExcessAmtCredit.Enabled = Enabled
            VLBCreditPercentage.Enabled = Enabled
            BTNGrdValdn.Disabled = Not Enabled
            VLBDestMicrNo.Enabled = Enabled
            VLBDestPrdID.Enabled = Enabled
            VLBDestLdgrFolioNo.Enabled = Enabled
            VLBDestAcctNo.Enabled = Enabled
            VLBDestAcctName.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Only the grid-validation button is switched here.
    ''' </summary>
    Public Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try
            BTNGrdValdn.Disabled = Not Enabled
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Switches only the parent-frame key text boxes; their finder buttons are handled by
    ''' FnEnableParentFrmSubKeyCtls.
    ''' </summary>
    Public Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try
            TXTBrID.Enabled = Enabled
            TXTPrdID.Enabled = Enabled
            TXTAcctID.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Each finder gets both its disabled state and a style. The Class attribute is removed first
    ''' and then added, so only one of "find" and "finddisabled" is left on it.
    ''' </summary>
    Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try
            TTFTXTBrID.Disabled = Not Enabled
            TTFTXTPrdID.Disabled = Not Enabled
            TTFTXTAcctID.Disabled = Not Enabled
            TTFTXTBrID.Attributes.Remove("Class")
            TTFTXTPrdID.Attributes.Remove("Class")
            TTFTXTAcctID.Attributes.Remove("Class")
            If Enabled Then
                TTFTXTBrID.Attributes.Add("Class", "find")
                TTFTXTPrdID.Attributes.Add("Class", "find")
                TTFTXTAcctID.Attributes.Add("Class", "find")
            Else
                TTFTXTBrID.Attributes.Add("Class", "finddisabled")
                TTFTXTPrdID.Attributes.Add("Class", "finddisabled")
                TTFTXTAcctID.Attributes.Add("Class", "finddisabled")
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' FnEnableSubKeyCtls, FnEnableParentFrmSubCtls and FnEnableSubCtls have empty bodies and only
    ''' rethrow.
    ''' </summary>
    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function


    Public Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

End Class
