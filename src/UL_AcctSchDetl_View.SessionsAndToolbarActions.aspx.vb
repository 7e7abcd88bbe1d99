Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports WELNONOFRW.FRW.TTDataAccess
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTException
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW.TTConfig
Imports System.Web.UI.Page
Imports System.Web.HttpContext
Imports System.Web.Security
Imports System.Web.UI.HtmlControls
Imports OM_LOANS.OM.Loans
Imports WELNONO.OM_Loans
Imports WELNONO.SAM
Imports WELNONO.DAL_WELNONO
Imports WELNONOFRW.FRW.TTXMLMessage

Partial Public Class UL_AcctSchDetl_View
    Inherits System.Web.UI.Page

#Region "Global Variable Declaration"
#End Region


    ''' <summary>
    ''' Runs last in the page life cycle, after rendering, and drops the page's references to its
    ''' helper objects, the message DataSet, the entry-variable array and the cached strings.
    ''' Nothing here writes to Session, so the copies that AsgnEntColintoStorage and
    ''' AsgnDsfldsintoSession stored under the screen-keyed names stay available to the next
    ''' request.
    ''' </summary>
    Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try
            'object clean up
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
            ' strlang is set to Nothing a few lines above, so a failure after that point reaches
            ' GetErrMsg with no language value. Session is written before Redirect because
            ' Redirect ends the response and nothing after it runs.
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang)
            Response.Redirect("/Includes/TTErrPage.aspx")


        End Try

    End Sub

#Region "Procedure that populates entry variable holding collection"
    ''' <summary>
    ''' Builds a fresh entry-variable array. Each element is a VB Collection holding the value under
    ''' the key "INNERTEXT" and the variable's name under the key "NAME". That array and dsFlds are
    ''' what objXmlMsg.FuncSetXMLString serialises for the business layer. Values come from Session,
    ''' from the pipe-separated HdnPageQryStrVal field, or are fixed starting values, which are
    ''' filled in later.
    ''' </summary>
    Private Sub procInitEntVar()
        Try
            'Creating the collection class objects
            ReDim ColnEntVar(23)
            ColnEntVar(0) = New Collection
            ColnEntVar(0).Add(Session.Item("evUsrId"), "INNERTEXT")
            ColnEntVar(0).Add("evUsrId", "NAME")
            ColnEntVar(1) = New Collection
            ColnEntVar(1).Add(Session.Item("evJobRole"), "INNERTEXT")
            ColnEntVar(1).Add("evJobRole", "NAME")
            ColnEntVar(2) = New Collection
            ColnEntVar(2).Add(Session.Item("evLogDt"), "INNERTEXT")
            ColnEntVar(2).Add("evLogDt", "NAME")
            ColnEntVar(3) = New Collection
            ColnEntVar(3).Add(Session.Item("evLogTime"), "INNERTEXT")
            ColnEntVar(3).Add("evLogTime", "NAME")
            ColnEntVar(4) = New Collection
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), "INNERTEXT")
            ColnEntVar(4).Add("evMnuId", "NAME")
            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), "INNERTEXT")
            ColnEntVar(5).Add("evScrId", "NAME")
            ColnEntVar(6) = New Collection
            ' evOprtnTag starts as "Z", the same mode ProcRetKeyFldValFrmSes falls back to when no
            ' mode segment is passed.
            ColnEntVar(6).Add("Z", "INNERTEXT")
            ColnEntVar(6).Add("evOprtnTag", "NAME")
            ColnEntVar(7) = New Collection
            ColnEntVar(7).Add("", "INNERTEXT")
            ColnEntVar(7).Add("evRecStatus", "NAME")
            ColnEntVar(8) = New Collection
            ColnEntVar(8).Add("", "INNERTEXT")
            ColnEntVar(8).Add("evTaskName", "NAME")
            ColnEntVar(9) = New Collection
            ColnEntVar(9).Add(Session.Item("evBrId"), "INNERTEXT")
            ColnEntVar(9).Add("evBrId", "NAME")
            ColnEntVar(10) = New Collection
            ColnEntVar(10).Add(Session.Item("evBrName"), "INNERTEXT")
            ColnEntVar(10).Add("evBrName", "NAME")
            ColnEntVar(11) = New Collection
            ColnEntVar(11).Add(Session.Item("evBusnsDt"), "INNERTEXT")
            ColnEntVar(11).Add("evBusnsDt", "NAME")
            ColnEntVar(12) = New Collection
            ColnEntVar(12).Add(Session.Item("evBrCyId"), "INNERTEXT")
            ColnEntVar(12).Add("evBrCyId", "NAME")
            ColnEntVar(13) = New Collection
            ColnEntVar(13).Add(Session.Item("evBrDefLangId"), "INNERTEXT")
            ColnEntVar(13).Add("evBrDefLangId", "NAME")
            ColnEntVar(14) = New Collection
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR), "INNERTEXT")
            ColnEntVar(14).Add("evAccessRights", "NAME")
            ColnEntVar(15) = New Collection
            ColnEntVar(15).Add(Session.Item("evDateTime"), "INNERTEXT")
            ColnEntVar(15).Add("evDateTime", "NAME")
            ColnEntVar(16) = New Collection
            ColnEntVar(16).Add(Session.Item("evUsrBrwLang"), "INNERTEXT")
            ColnEntVar(16).Add("evUsrBrwLang", "NAME")
            ColnEntVar(17) = New Collection
            ' evGenUniqueID is the ASP.NET session ID, so it is the same for every request in one
            ' user session rather than unique per request.
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT")
            ColnEntVar(17).Add("evGenUniqueID", "NAME")
            ColnEntVar(18) = New Collection
            ColnEntVar(18).Add("", "INNERTEXT")
            ColnEntVar(18).Add("evOMSplValue", "NAME")
            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add("", "INNERTEXT")
            ColnEntVar(19).Add("evOMSessionValue", "NAME")
            'For System Default page
            ColnEntVar(20) = New Collection
            ColnEntVar(20).Add(Session.Item("evCmpName"), "INNERTEXT")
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
            Throw
        End Try
    End Sub
#End Region

#Region "Procedure for Up Button"
    ''' <summary>
    ''' Asks ObjOmMgr for the menu entry one level up and sends the browser there through the
    ''' client-side FnLinkUp. If the returned DataSet has no table or no rows, nothing is changed or
    ''' registered and the page stays as it is.
    ''' </summary>
    Private Sub ProcBtnUp()
        Dim dsPath As New DataSet
        Dim dr As DataRow
        Dim clientScript As String
        Dim StrPath As String
        Dim StrLnk As String
        Dim StrMnuType As String

        Try

            ' The first argument joins the screen ID, the user ID and the current time of day, for
            ' example "SCR01" & "u1" & "14:05:09.1234567", so it differs from call to call.
            dsPath = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session.Item("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session.Item("evUsrId"), Session.Item("evJobRole"))
            If dsPath.Tables.Count > 0 AndAlso dsPath.Tables(0).Rows.Count > 0 Then
                dr = dsPath.Tables(0).Rows(0)
                ' HdnPageQryStrVal is rebuilt as "MId|ScrId|MenuPath|AccessRights" from the
                ' fetched row. Every later FnRetPageHdnVal read, including the screen-keyed
                ' Session names used by the storage procedures, now refers to the target menu
                ' instead of this page.
                HdnPageQryStrVal.Value = FnChkDBNull(dr("MId"), "String").ToString().Trim() + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dr("ScrId"), "String").ToString().Trim() + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dr("MenuPath"), "String").ToString().Trim() + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dr("AccessRights"), "String").ToString().Trim()
                StrLnk = FnChkDBNull(dr("link"), "String").ToString().Trim()
                StrMnuType = FnChkDBNull(dr("MnuType"), "String").ToString().Trim()
                ' Menu type "M" uses the link exactly as stored. Any other type gets the query
                ' string appended, such as "x.aspx?ACR=..&MID=..&SCR=..&MPT=..".
                If StrMnuType = "M" Then
                    StrPath = StrLnk
                Else
                    ' These values are read back from HdnPageQryStrVal after the rewrite above, so
                    ' the URL carries the fetched row's rights, IDs and path.
                    StrPath = StrLnk + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                End If
                dr = Nothing
                clientScript = "<SCRIPT language='javascript'>FnLinkUp('" + StrPath + "')</SCRIPT>"
                ' RegisterStartupScript ignores a second registration under the same key in one
                ' request, so only the first "UpMenu" script is emitted.
                RegisterStartupScript("UpMenu", clientScript)
            End If

        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Procedure for Close Button"
    ''' <summary>
    ''' Works like ProcBtnUp, but fetches the top-level menu entry through FnGetTopMenuDetl and
    ''' registers the script under "CloseMenu". Both procedures call the same client-side FnLinkUp.
    ''' </summary>
    Private Sub ProcBtnClose()
        Dim dsPath As New DataSet
        Dim dr As DataRow
        Dim clientScript As String
        Dim StrPath As String
        Dim StrLnk As String
        Dim StrMnuType As String

        Try

            dsPath = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session.Item("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session.Item("evUsrId"), Session.Item("evJobRole"))
            If dsPath.Tables.Count > 0 AndAlso dsPath.Tables(0).Rows.Count > 0 Then
                dr = dsPath.Tables(0).Rows(0)
                HdnPageQryStrVal.Value = FnChkDBNull(dr("MId"), "String").ToString().Trim() + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dr("ScrId"), "String").ToString().Trim() + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dr("MenuPath"), "String").ToString().Trim() + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dr("AccessRights"), "String").ToString().Trim()
                StrLnk = FnChkDBNull(dr("link"), "String").ToString().Trim()
                StrMnuType = FnChkDBNull(dr("MnuType"), "String").ToString().Trim()
                If StrMnuType = "M" Then
                    StrPath = StrLnk
                Else
                    StrPath = StrLnk + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                End If
                dr = Nothing
                clientScript = "<SCRIPT language='javascript'>FnLinkUp('" + StrPath + "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", clientScript)
            End If

        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Procedure for Storing Entry Variable Collection in Session"
    ''' <summary>
    ''' Keeps ColnEntVar in Session under the screen ID followed by "EntColl", for example
    ''' "SCR01EntColl". Each screen ID therefore has its own slot, and both branches leave the same
    ''' value stored.
    ''' </summary>
    Private Sub AsgnEntColintoStorage()
        Try
            If Session.Item(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "EntColl") Is Nothing Then
                Session.Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "EntColl", ColnEntVar)
            Else
                Session.Item(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Procedure for Retreiving Entry Variable Collection from Session"
    ''' <summary>
    ''' The Session name depends on the SCR part of HdnPageQryStrVal, so that field must already
    ''' hold this screen's value. When no collection is stored yet, procInitEntVar builds the
    ''' starting values instead.
    ''' </summary>
    Private Sub GetEntColFrmStorage()
        Try
            If Session.Item(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "EntColl") IsNot Nothing Then
                ColnEntVar = Session.Item(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "EntColl")
            Else
                'if no collection object is stored in enviroment storage
                'hence new collection object is created
                procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Procedure for  Asgning Dataset into Session variable"
    ''' <summary>
    ''' Stores dsFlds under the screen ID followed by "Dsflds", alongside the entry-variable
    ''' collection that AsgnEntColintoStorage keeps.
    ''' </summary>
    Private Sub AsgnDsfldsintoSession()
        Try
            If Session.Item(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "Dsflds") Is Nothing Then
                Session.Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "Dsflds", dsFlds)
            Else
                Session.Item(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Procedure for Retreiving dsflds data or Cateproc data from System session"
    ''' <summary>
    ''' Unlike GetEntColFrmStorage, this has no fallback. When nothing is stored, dsFlds keeps
    ''' whatever it already held.
    ''' </summary>
    Private Sub GetDsfldsFrmSession()
        Try
            If Session.Item(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "Dsflds") IsNot Nothing Then
                dsFlds = Session.Item(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "Dsflds")
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "procedure to refresh the username,branch,branchdate,Language and enterprise variable "

    ''' <summary>
    ''' strlang prefers the user's browser language and falls back to the branch default. It is the
    ''' language passed to GetErrMsg by the error handlers, so it should be set early in a request.
    ''' </summary>
    Private Sub ProcRefreshSessions()
        Try
            If Not IsNothing(Session.Item("evUsrBrwLang")) Then
                strlang = Session.Item("evUsrBrwLang")
            Else
                strlang = Session.Item("evBrDefLangId")
            End If
            tdBusDt.InnerText = Session.Item("evBusnsDt")
            ' This is the web server's current date, formatted by the server culture, and is
            ' separate from the business date shown above.
            sbDatePnl.InnerText = Now.Date
            ' A pending toolbar change recorded for a different mode is parked in ViewState here,
            ' before any toolbar action of this request runs.
            FnRecModifyStatus(False)

        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Procedure to Assign values to Entery Varibale"
    ''' <summary>
    ''' Fills the header and status bar. The bank cell reads "bank-branch" and the user panel reads
    ''' "user[role]". The menu and screen IDs are copied into their own hidden fields from the
    ''' pipe-separated query-string field.
    ''' </summary>
    Private Sub ProcAsgnEntValues()
        Try
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)

            tdBankName.InnerText = Session.Item("evBnkName") & "-" & Session.Item("evBrName")
            LBLCmpName.Text = Session.Item("evCmpName")
            tdPrdDesc.InnerText = Session.Item("evPrdDesc")

            sbUsrPnl.InnerText = Session.Item("evUsrId") & "[" & Session.Item("evJobRole") & "]"
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Procedure to redirect to check page if Draft Button is pressed "

    ''' <summary>
    ''' FnSaveValues returns the business layer's status text. Any value other than "-1" shows the
    ''' message page for the current mode with False. On "-1" the fields are reloaded from dsFlds,
    ''' key and non-key fields are marked for clearing, and the message page is shown as mode "N"
    ''' with True. ProcApprovalAction, ProcRejectAction and ProcConfirmAction have the same body, so
    ''' the outcome depends only on what ColnEntVar and dsFlds hold when each is called.
    ''' </summary>
    Private Sub ProcDraftAction()
        Dim ObjVal As Object
        Try
            ObjVal = FnSaveValues()
            If ObjVal <> "-1" Then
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
#End Region

#Region "Procedure to redirect to check page if History Button is pressed "

    ''' <summary>
    ''' On "-1" the fetched history is loaded into the fields and both clear flags are set to False,
    ''' so the values stay on screen. FnShowNonKeyFlds gets (False, True) here, while the draft
    ''' fetch passes (True, True).
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Dim ObjVal As Object
        Try
            ObjVal = FnGetHistoryValues()
            If ObjVal <> "-1" Then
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
#End Region

#Region "Procedure to redirect to check page if Get Draft Button is pressed "

    Private Sub ProcGetDraftAction()
        Dim ObjVal As Object
        Try
            ObjVal = FnGetDraftValues()
            If ObjVal <> "-1" Then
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
#End Region

#Region "Procedure to redirect to check page if Get Unauthorised Button is pressed "

    ''' <summary>
    ''' On "-1", besides loading the record and keeping the fields, the key and sub-key controls are
    ''' disabled and only the button controls are enabled.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Dim ObjVal As Object
        Try
            ObjVal = FnGetUnauthorised()
            If ObjVal <> "-1" Then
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
#End Region

#Region "Procedure to redirect to check page if Approve Button is pressed "

    Private Sub ProcApprovalAction()
        Dim ObjVal As Object
        Try
            ObjVal = FnSaveValues()
            If ObjVal <> "-1" Then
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
#End Region

#Region "Procedure to redirect to check page if Reject Button is pressed "

    Private Sub ProcRejectAction()
        Dim ObjVal As Object
        Try
            ObjVal = FnSaveValues()
            If ObjVal <> "-1" Then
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

#End Region

#Region "Procedure to redirect to check page if Cinfirm Button is pressed "


    Private Sub ProcConfirmAction()
        Dim ObjVal As Object
        Try
            ObjVal = FnSaveValues()
            If ObjVal <> "-1" Then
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
#End Region

#Region "Procedure to redirect to check page if Execute Button is pressed "


    ''' <summary>
    ''' Unlike the other actions, the result is not reloaded through FnRetriveFromDs, and the clear
    ''' flags are left untouched. A "-1" status shows the message page as mode "E".
    ''' </summary>
    Private Sub ProcExecuteAction()
        Dim ObjVal As Object
        Try
            ObjVal = FnExecuteValues()
            If ObjVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Procedure to redirect to check page if Delete Button is pressed "

    ''' <summary>
    ''' On "-1" the fields are reloaded and the page is shown as mode "N", but ClrKeyFlds and
    ''' ClrNonKeyFlds are not set here. They keep whatever an earlier action left in ViewState.
    ''' </summary>
    Private Sub ProcDeleteAction()
        Dim ObjVal As Object
        Try

            ObjVal = FnDeleteValues()
            If ObjVal <> "-1" Then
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
#End Region

End Class
