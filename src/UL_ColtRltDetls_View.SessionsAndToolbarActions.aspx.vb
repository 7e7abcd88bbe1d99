#Region "Imports"
Imports System.Data.SqlClient
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTUtils
Imports System.Web.UI
Imports System.Web.UI.Page
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONO.DAL_WELNONO
Imports WELNONO.DAL_WELNONO.clsWELNONO
Imports WELNONO.DAL_LOANS
Imports WELNONO.SAM
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONO.OM_Loans

#End Region

Partial Public Class UL_ColtRltDetls_View
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs when the page unloads after each request and sets every page-level field to Nothing, so
    ''' nothing from this request is held through those fields. If that fails, the exception is
    ''' published, a translated message is stored in Session("TTErrMsg"), and the browser is sent to
    ''' the shared error page.
    ''' </summary>
    Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try
            objOMan = Nothing
            objTdll = Nothing
            objUIFunctions = Nothing
            StrSeperator = Nothing
            objErr = Nothing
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
            blnHasChildPage = Nothing
            StrOpenPageName = Nothing
            StrAddPageName = Nothing
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            ' The message is looked up from the VB Err object's number and description in the
            ' language held in strlang.
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the entity-variable array that describes the current user, branch and screen. Each
    ''' slot is a Collection with two keyed items: "INNERTEXT" holds the value and "NAME" holds the
    ''' field name it maps to. GetEntColFrmStorage calls this only when no copy is already stored in
    ''' the session for the current screen.
    ''' </summary>
    Private Sub procInitEntVar()
        Try

            ' ReDim with upper bound 23 gives 24 slots, 0 to 23, and discards any earlier
            ' contents. A new entry needs a higher bound as well as its own New Collection, or the
            ' assignment will fail with an index error.
            ReDim ColnEntVar(23)

            ColnEntVar(0) = New Collection
            ' Collection.Add takes the item first and the key second. A Collection rejects a
            ' duplicate key, so each slot can hold only one "INNERTEXT" and one "NAME".
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT")
            ColnEntVar(0).Add("evUsrId", "NAME")   '----- This name must be same name of calling page text box name( user id)
            ColnEntVar(1) = New Collection
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT")
            ColnEntVar(1).Add("evJobRole", "NAME")
            ColnEntVar(2) = New Collection
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT")
            ColnEntVar(2).Add("evLogDt", "NAME")   '----- This name must be same name of hidden field in which value of current date is stored
            ColnEntVar(3) = New Collection
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT")
            ColnEntVar(3).Add("evLogTime", "NAME")    '----- This name must be same name of hidden field in which value of current time is stored
            ColnEntVar(4) = New Collection
            ' The menu id comes from the page's hidden query-string value, not from the session,
            ' so it follows the screen that is currently open.
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), "INNERTEXT")
            ColnEntVar(4).Add("evMnuId", "NAME")  '----- This name must be same name of hidden field in which value of Menu id is stored
            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), "INNERTEXT")
            ColnEntVar(5).Add("evScrId", "NAME")   '----- This name must be same name of hidden field in which value of screen id is stored
            ColnEntVar(6) = New Collection
            ' The operation tag always starts as "Z". The record status, task name and other slots
            ' set to "" start empty here.
            ColnEntVar(6).Add("Z", "INNERTEXT")
            ColnEntVar(6).Add("evOprtnTag", "NAME")
            ColnEntVar(7) = New Collection
            ColnEntVar(7).Add("", "INNERTEXT")
            ColnEntVar(7).Add("evRecStatus", "NAME")  '----- This name must be same name of hidden field in which value of Functional area
            ColnEntVar(8) = New Collection
            ColnEntVar(8).Add("", "INNERTEXT")
            ColnEntVar(8).Add("evTaskName", "NAME")  ' This name must be same name of hidden field in which value of Task name
            ColnEntVar(9) = New Collection
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT")
            ColnEntVar(9).Add("evBrId", "NAME")
            ColnEntVar(10) = New Collection
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT")
            ColnEntVar(10).Add("evBrName", "NAME")
            ColnEntVar(11) = New Collection
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT")
            ColnEntVar(11).Add("evBusnsDt", "NAME")
            ColnEntVar(12) = New Collection
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT")
            ColnEntVar(12).Add("evBrCyId", "NAME")
            ColnEntVar(13) = New Collection
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT")
            ColnEntVar(13).Add("evBrDefLangId", "NAME")
            ColnEntVar(14) = New Collection
            ' Access rights are also read from the hidden query-string value, so each screen
            ' carries its own rights.
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR), "INNERTEXT")
            ColnEntVar(14).Add("evAccessRights", "NAME")
            ColnEntVar(15) = New Collection
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT")
            ColnEntVar(15).Add("evDateTime", "NAME")
            ColnEntVar(16) = New Collection
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT")
            ColnEntVar(16).Add("evUsrBrwLang", "NAME")
            ColnEntVar(17) = New Collection
            ' The ASP.NET session id is used as the unique id, so it stays the same across
            ' requests in one browser session.
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT")
            ColnEntVar(17).Add("evGenUniqueID", "NAME")
            ColnEntVar(18) = New Collection
            ColnEntVar(18).Add("", "INNERTEXT")
            ColnEntVar(18).Add("evOMSplValue", "NAME")  '----- This name must be same name of hidden field in which value of Other Master Reference is stored
            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add("", "INNERTEXT")
            ColnEntVar(19).Add("evOMSessionValue", "NAME")  '----- This name must be same name of hidden field in which value of Other Master Reference is stored
            ' Slots 18 and 19 both start empty. They differ only in the field name they are paired
            ' with.
            ColnEntVar(20) = New Collection
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT")
            ColnEntVar(20).Add("evCmpName", "NAME")
            ColnEntVar(21) = New Collection
            ColnEntVar(21).Add("", "INNERTEXT")
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME")
            ColnEntVar(22) = New Collection
            ColnEntVar(22).Add("", "INNERTEXT")
            ColnEntVar(22).Add("evModifiedBy", "NAME")
            ColnEntVar(23) = New Collection
            ColnEntVar(23).Add("", "INNERTEXT")
            ColnEntVar(23).Add("evModifiedDate", "NAME")

        Catch
            ' A bare Throw rethrows the original exception with its stack trace, so the caller's
            ' handler does the reporting.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Finds the menu entry one level up and sends the browser there. It briefly overwrites
    ''' HdnPageQryStrVal with that entry's values so FnRetPageHdnVal can pull out its parts, builds
    ''' the target URL, restores the original value, and registers a client script that calls
    ''' FnLinkUp.
    ''' </summary>
    Private Sub ProcBtnUp()
        Try
            Dim strlink As String
            Dim stropenpage As String
            Dim strMnuType As String
            Dim strScript As String
            Dim dsMenu As New DataSet
            Dim DRow1 As DataRow
            ' The first argument joins screen id, user id and time of day. For example, "S01",
            ' "U1" and "10:15:30.1234567" give "S01U110:15:30.1234567", so the value changes on
            ' every call.
            dsMenu = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session("evUsrId"), Session("evJobRole"))
            If dsMenu.Tables.Count > 0 Then
                ' Only the first row of the first returned table is read.
                DRow1 = dsMenu.Tables(0).Rows(0)
                Dim StrPartailQueryStrVal As String
                StrPartailQueryStrVal = HdnPageQryStrVal.Value
                ' Rebuilds the hidden value in the layout MId|ScrId|MenuPath|AccessRights.
                ' FnRetPageHdnVal reads its MID, SCR, MPT and ACR parts from this value.
                HdnPageQryStrVal.Value = FnChkDBNull(DRow1("MId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DRow1("ScrId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DRow1("MenuPath"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DRow1("AccessRights"), "String").Trim
                strlink = FnChkDBNull(DRow1("link"), "String").Trim
                strMnuType = FnChkDBNull(DRow1("MnuType"), "String").Trim
                ' A menu type of "M" opens the stored link as it is. Any other type appends the
                ' parts of the target entry. For example, link "X.aspx" with MId "M1", ScrId "S2",
                ' MenuPath "P" and AccessRights "R" gives "X.aspx?ACR=R&MID=M1&SCR=S2&MPT=P".
                If strMnuType = "M" Then
                    stropenpage = strlink
                Else
                    stropenpage = strlink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                End If
                ' Restores the current screen's hidden value, so later code in this request still
                ' sees this screen's ids and rights.
                HdnPageQryStrVal.Value = StrPartailQueryStrVal
                DRow1 = Nothing
                strScript = "<SCRIPT language='javascript'>FnLinkUp('" & stropenpage & "')</SCRIPT>"
                ' The script is registered under the key "UpMenu". A second registration with the
                ' same key on one page is ignored.
                RegisterStartupScript("UpMenu", strScript)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same steps as ProcBtnUp, but it asks FnGetTopMenuDetl for the target and
    ''' registers its script under "CloseMenu". It also calls the same client function, FnLinkUp.
    ''' </summary>
    Private Sub ProcBtnClose()
        Try
            Dim strlink As String
            Dim stropenpage As String
            Dim strMnuType As String
            Dim strScript As String
            Dim dsMenu As New DataSet
            Dim DRow1 As DataRow
            dsMenu = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session("evUsrId"), Session("evJobRole"))

            If dsMenu.Tables.Count > 0 Then
                DRow1 = dsMenu.Tables(0).Rows(0)
                Dim StrPartailQueryStrVal As String
                StrPartailQueryStrVal = HdnPageQryStrVal.Value

                HdnPageQryStrVal.Value = FnChkDBNull(DRow1("MId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DRow1("ScrId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DRow1("MenuPath"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DRow1("AccessRights"), "String").Trim

                strlink = FnChkDBNull(DRow1("link"), "String").Trim
                strMnuType = FnChkDBNull(DRow1("MnuType"), "String").Trim

                If strMnuType = "M" Then
                    stropenpage = strlink
                Else
                    stropenpage = strlink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                End If
                HdnPageQryStrVal.Value = StrPartailQueryStrVal
                DRow1 = Nothing
                strScript = "<SCRIPT language='javascript'>FnLinkUp('" & stropenpage & "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", strScript)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''''''''''''' This Sub used to Assign EntCol into Sesion Storage
    Private Sub AsgnEntColintoStorage()
        Try
            Dim StrScrId As String

            ' The session key is the screen id plus "EntColl", so each screen keeps its own array
            ' within one user session.
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            ' Both branches store the same array under the same key. Session.Add creates the entry
            ' the first time, and the indexer replaces it after that.
            If Session(StrScrId + "EntColl") Is Nothing Then
                Session.Add(StrScrId + "EntColl", ColnEntVar)
            Else
                Session(StrScrId + "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try
    End Sub
    ''''''''''''' This Sub used to Get EntCol From Sesion Storage
    Private Sub GetEntColFrmStorage()
        Try
            Dim StrScrId As String

            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            ' A stored array is reused. Without one, a fresh array is built from the current
            ' session and hidden values.
            If Not Session(StrScrId + "EntColl") Is Nothing Then
                ' The stored object must be a Collection array. Anything else under this key makes
                ' CType throw an InvalidCastException.
                ColnEntVar = CType(Session(StrScrId + "EntColl"), Collection())
            Else
                procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub
    ''''''''''''''' This Sub used to Assign Dsflds into Sesion Storage
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim StrScrId As String
            ' Uses the same per-screen key scheme as the entity array, with the suffix "Dsflds".
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session(StrScrId + "Dsflds") Is Nothing Then
                Session.Add(StrScrId + "Dsflds", dsFlds)
            Else
                Session(StrScrId + "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try
    End Sub
    ''''''''''''' This Sub used to Get Dsflds From Sesion Storage
    Private Sub GetDsfldsFrmSession()
        Try
            Dim StrScrId As String

            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            ' When nothing is stored under the key, dsFlds keeps whatever it already holds.
            If Not Session(StrScrId + "Dsflds") Is Nothing Then
                dsFlds = CType(Session(StrScrId + "Dsflds"), DataSet)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Sets the working language and refreshes the status fields shown on the page. The browser
    ''' language is used when it is present in the session; otherwise the branch's default language
    ''' is used.
    ''' </summary>
    Private Sub ProcRefreshSessions()
        Try
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If
            tdBusDt.InnerText = Session("evBusnsDt")
            ' InnerText takes today's date converted to a string, so its format follows the
            ' current culture.
            sbDatePnl.InnerText = Now.Date
            ' Called with False, so every refresh resets the record-modified status through
            ' FnRecModifyStatus.
            FnRecModifyStatus(False)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Copies the menu id and screen id parts of the hidden query-string value into their own
    ''' hidden fields, and fills the header labels from the session.
    ''' </summary>
    Private Sub ProcAsgnEntValues()
        Try
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            ' The bank name and branch name are joined with "-". For example, "B" and "Main" show
            ' as "B-Main".
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            LBLCmpName.Text = Session("evCmpName")
            tdPrdDesc.InnerText = Session("evPrdDesc")
            ' The user panel shows the user id with the job role in brackets, for example
            ' "U1[Teller]".
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"
        Catch
            Throw
        End Try
    End Sub
    ''''''''''''''' This Sub-Routine used to called when Draft button clicked
    Private Sub ProcDraftAction()
        ' FnSaveValues returns an Object, so the <> "-1" comparison below is late-bound.
        Try
            Dim strReadValue As Object
            strReadValue = FnSaveValues()
            ' Any result other than "-1" shows the text in ToolTxt with the flag False. A result
            ' of "-1" reloads the fields from the dataset, sets both ViewState clear flags to
            ' True, sets HdnErrMsgTxt to "-1", and shows message "N" with True.
            If strReadValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("N", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Loads history values. On "-1" it keeps the field contents (both clear flags are False),
    ''' shows the non-key fields with FnShowNonKeyFlds(False, True), and enables the buttons.
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Try
            Dim strReadValue As Object
            strReadValue = FnGetHistoryValues()
            If strReadValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Works like ProcGetHistoryAction, except that FnShowNonKeyFlds gets True as its first
    ''' argument.
    ''' </summary>
    Private Sub ProcGetDraftAction()
        Try
            Dim strReadValue As Object
            strReadValue = FnGetDraftValues()
            If strReadValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If

        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' On "-1" it also disables the key and sub-key controls through FnEnableKeyCtls(False) and
    ''' FnEnableSubKeyCtls(False), and still enables the buttons.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Try
            Dim strReadValue As Object
            strReadValue = FnGetUnauthorised()
            If strReadValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, False)
                FnEnableKeyCtls(False)
                FnEnableSubKeyCtls(False)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same steps as ProcDraftAction: it saves through FnSaveValues and clears both
    ''' field groups on "-1".
    ''' </summary>
    Private Sub ProcApprovalAction()
        Try
            Dim strReadValue As Object
            strReadValue = FnSaveValues()
            If strReadValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("N", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Runs the same save-and-clear steps as ProcDraftAction and ProcApprovalAction.
    ''' </summary>
    Private Sub ProcRejectAction()
        Try
            Dim strReadValue As Object
            strReadValue = FnSaveValues()
            If strReadValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("N", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Also repeats the save-and-clear steps, so a change to that shared flow has to be made in
    ''' each of these four routines.
    ''' </summary>
    Private Sub ProcConfirmAction()
        Try
            Dim strReadValue As Object
            strReadValue = FnSaveValues()
            If strReadValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("N", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the save routines, it does not reload from the dataset or set the ViewState clear
    ''' flags on "-1". It sets HdnErrMsgTxt to "-1" and shows message "E".
    ''' </summary>
    Private Sub ProcExecuteAction()
        Try
            Dim strReadValue As Object
            strReadValue = FnExecuteValues()
            If strReadValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)

            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' On "-1" it reloads from the dataset and shows message "N", but leaves the ViewState clear
    ''' flags unchanged.
    ''' </summary>
    Private Sub ProcDeleteAction()
        Try
            Dim strReadValue As Object
            strReadValue = FnDeleteValues()
            If strReadValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()

                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("N", True)

            End If
        Catch
            Throw
        End Try
    End Sub

End Class
