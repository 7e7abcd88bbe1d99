Imports System.Web
Imports System.Web.UI.WebControls
Imports ClosedXML.Excel
Imports TTDataAccess.DbSelect
Imports WELNONOFRW.FRW
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports OM_LOANS.UL_LnApplnReg_View
Imports DAL_LOANS.UL_LnApplnReg_View
Imports System.Data.SqlClient
Imports TTText.TTXT
Imports TTDateWeb.Dateweb
Imports System.Convert
Imports Microsoft.VisualBasic.Collection

#Region "InterfaceDeclareForOMLoanAddMgr"
Imports OM_LOANS
#End Region

Partial Class UL_LnApplnReg_View
    Inherits System.Web.UI.Page
    '**** Component Specific Variable Parts
#Region "Implementintial_CompSpecVariable"
#End Region

    ''' <summary>
    ''' Handles the nominee address button. It opens a modal address dialog on the client and passes
    ''' it the hidden address and a read-only flag. The value the dialog returns is written back
    ''' into HDNNominAddr, so the address travels through that hidden field and not through server
    ''' state.
    ''' </summary>
    Private Sub ADDNomAdd_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ADDNomAdd.ServerClick
        Try
            HDNNominAddr.Value = FnChangeAttrib(HDNNominAddr.Value)
            ' In modes V, U and H the dialog gets the read-only flag. This handler only ever sets
            ' HDNAddRO to Y and never clears it, so once set it stays Y for later clicks until
            ' other code resets it.
            If ToolTxt.Value = "V" Or ToolTxt.Value = "U" Or ToolTxt.Value = "H" Then
                HDNAddRO.Value = "Y"
            End If
            ' The script reads both hidden fields by element id. The ids HDNAddRO, HDNNominAddr
            ' and ADDNomAdd must match the rendered client ids, or the dialog opens with empty
            ' arguments and the result is lost.
            Dim strbuf As String = "<script language='javascript'>var objAdd=new Object(); var argobject=new Object();" & _
            "argobject.strtag=document.getElementById('HDNAddRO').value; " & _
            "argobject.str=document.getElementById('HDNNominAddr').value; " & _
            "objAdd=window.showModalDialog('/Includes/UL_Address.aspx',argobject, 'dialogHeight: 270px; dialogWidth: 600px;edge: Sunken;directories=no;center: Yes;help: no;scrollbars=no; resizable: No; status: no;toolbar=no;menubar=no;location=no; modal=yes;titlebar=no;');" & _
            "document.getElementById('HDNNominAddr').value=objAdd.str;" & _
            "document.getElementById('ADDNomAdd').focus();</script>"
            ' Startup scripts are keyed, so a second registration under "Address" in the same
            ' request is ignored rather than emitted twice.
            RegisterStartupScript("Address", strbuf)
            Exit Sub
        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            ' The message text is localised through strlang, which ProcRefreshSessions fills from
            ' the session language values.
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub
    ''' <summary>
    ''' Builds the 24-entry entity array from scratch. Each entry is a VB Collection with two keyed
    ''' items: "INNERTEXT" holds the value and "NAME" holds the variable name. Session values, the
    ''' page's hidden query-string parts and the session id seed the entries. The rest start empty.
    ''' </summary>
    Private Sub procInitEntVar()
        ''****'' Component Specific Parts
#Region "btn_Codes"
        ' The upper bound is 23, which gives slots 0 to 23. A new entry needs this bound raised
        ' along with its own index.
        ReDim ColnEntVar(-1 + 24)
        ColnEntVar(0) = New Collection()
        ' Collection.Add takes the item first and the key second. Adding a key that is already in
        ' the same Collection throws, so each entry gets exactly one INNERTEXT and one NAME.
        ColnEntVar(0).Add(CType(Session("evUsrId"), Object), CType("INNERTEXT", String))
        ColnEntVar(0).Add(CType("evUsrId", String), CType("NAME", String))
        ColnEntVar(1) = New Collection()
        ColnEntVar(1).Add(CType(Session("evJobRole"), Object), CType("INNERTEXT", String))
        ColnEntVar(1).Add(CType("evJobRole", String), CType("NAME", String))
        ColnEntVar(2) = New Collection()
        ColnEntVar(2).Add(CType(Session("evLogDt"), Object), CType("INNERTEXT", String))
        ColnEntVar(2).Add(CType("evLogDt", String), CType("NAME", String))
        ColnEntVar(3) = New Collection()
        ColnEntVar(3).Add(CType(Session("evLogTime"), Object), CType("INNERTEXT", String))
        ColnEntVar(3).Add(CType("evLogTime", String), CType("NAME", String))
        ColnEntVar(4) = New Collection()
        ' The menu, screen and access-rights entries come from the pipe-separated
        ' HdnPageQryStrVal, not from the session. They therefore reflect the page the user came in
        ' on.
        ColnEntVar(4).Add(CType(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Object), CType("INNERTEXT", String))
        ColnEntVar(4).Add(CType("evMnuId", String), CType("NAME", String))
        ColnEntVar(5) = New Collection()
        ColnEntVar(5).Add(CType(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), Object), CType("INNERTEXT", String))
        ColnEntVar(5).Add(CType("evScrId", String), CType("NAME", String))
        ColnEntVar(6) = New Collection()
        ' The operation tag starts as "Z", not "V". FnToolbarActions redirects only when the tag
        ' is "V", so a freshly built array makes toolbar actions run in place on this page.
        ColnEntVar(6).Add(CType("Z", Object), CType("INNERTEXT", String))
        ColnEntVar(6).Add(CType("evOprtnTag", String), CType("NAME", String))
        ColnEntVar(7) = New Collection()
        ColnEntVar(7).Add(CType("", Object), CType("INNERTEXT", String))
        ColnEntVar(7).Add(CType("evRecStatus", String), CType("NAME", String))
        ColnEntVar(8) = New Collection()
        ColnEntVar(8).Add(CType("", Object), CType("INNERTEXT", String))
        ColnEntVar(8).Add(CType("evTaskName", String), CType("NAME", String))
        ColnEntVar(9) = New Collection()
        ColnEntVar(9).Add(CType(Session("evBrId"), Object), CType("INNERTEXT", String))
        ColnEntVar(9).Add(CType("evBrId", String), CType("NAME", String))
        ColnEntVar(10) = New Collection()
        ColnEntVar(10).Add(CType(Session("evBrName"), Object), CType("INNERTEXT", String))
        ColnEntVar(10).Add(CType("evBrName", String), CType("NAME", String))
        ColnEntVar(11) = New Collection()
        ColnEntVar(11).Add(CType(Session("evBusnsDt"), Object), CType("INNERTEXT", String))
        ColnEntVar(11).Add(CType("evBusnsDt", String), CType("NAME", String))
        ColnEntVar(12) = New Collection()
        ColnEntVar(12).Add(CType(Session("evBrCyId"), Object), CType("INNERTEXT", String))
        ColnEntVar(12).Add(CType("evBrCyId", String), CType("NAME", String))
        ColnEntVar(13) = New Collection()
        ColnEntVar(13).Add(CType(Session("evBrDefLangId"), Object), CType("INNERTEXT", String))
        ColnEntVar(13).Add(CType("evBrDefLangId", String), CType("NAME", String))
        ColnEntVar(14) = New Collection()
        ColnEntVar(14).Add(CType(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR), Object), CType("INNERTEXT", String))
        ColnEntVar(14).Add(CType("evAccessRights", String), CType("NAME", String))
        ColnEntVar(15) = New Collection()
        ColnEntVar(15).Add(CType(Session("evDateTime"), Object), CType("INNERTEXT", String))
        ColnEntVar(15).Add(CType("evDateTime", String), CType("NAME", String))
        ColnEntVar(16) = New Collection()
        ColnEntVar(16).Add(CType(Session("evUsrBrwLang"), Object), CType("INNERTEXT", String))
        ColnEntVar(16).Add(CType("evUsrBrwLang", String), CType("NAME", String))
        ColnEntVar(17) = New Collection()
        ' The ASP.NET session id fills the unique-id slot, so it stays the same for every page
        ' within one browser session.
        ColnEntVar(17).Add(CType(Session.SessionID, Object), CType("INNERTEXT", String))
        ColnEntVar(17).Add(CType("evGenUniqueID", String), CType("NAME", String))
        ColnEntVar(18) = New Collection()
        ColnEntVar(18).Add(CType("", Object), CType("INNERTEXT", String))
        ColnEntVar(18).Add(CType("evOMSplValue", String), CType("NAME", String))
        ColnEntVar(19) = New Collection()
        ColnEntVar(19).Add(CType("", Object), CType("INNERTEXT", String))
        ColnEntVar(19).Add(CType("evOMSessionValue", String), CType("NAME", String))
        ColnEntVar(20) = New Collection()
        ColnEntVar(20).Add(CType(Session("evCmpName"), Object), CType("INNERTEXT", String))
        ColnEntVar(20).Add(CType("evCmpName", String), CType("NAME", String))
        ColnEntVar(21) = New Collection()
        ColnEntVar(21).Add(CType("", Object), CType("INNERTEXT", String))
        ColnEntVar(21).Add(CType("evRecModifiedStatus", String), CType("NAME", String))
        ColnEntVar(22) = New Collection()
        ColnEntVar(22).Add(CType("", Object), CType("INNERTEXT", String))
        ColnEntVar(22).Add(CType("evModifiedBy", String), CType("NAME", String))
        ColnEntVar(23) = New Collection()
        ColnEntVar(23).Add(CType("", Object), CType("INNERTEXT", String))
        ColnEntVar(23).Add(CType("evModifiedDate", String), CType("NAME", String))
#End Region
    End Sub

    ''' <summary>
    ''' Resolves the parent menu link and sends the browser there through the client function
    ''' FnLinkUp. It overwrites HdnPageQryStrVal for a moment with the returned row's values so the
    ''' query string can be built from them, then restores the current page's value. For example,
    ''' row MId 10, ScrId S2, MenuPath Loans, AccessRights RW and link /a.aspx with a type other
    ''' than M set the field to "10|S2|Loans|RW", which gives
    ''' "/a.aspx?ACR=RW&amp;MID=10&amp;SCR=S2&amp;MPT=Loans".
    ''' </summary>
    Private Sub ProcBtnUp()
        '***Top Menu Onclick
        Dim dsMt As DataSet
        Dim dsMtRow As DataRow
        Dim strArgs As String
        Dim strArgsNew As String
        Dim LinkType As String
        Dim strTemp As String
        Dim strScript As String

        Try
            '*** Get sub Menu Link
            dsMt = New DataSet
            ' The first argument joins the screen id, the user id and the current time of day, so
            ' each call passes a different value.
            dsMt = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session("evUsrId") + System.DateTime.Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session("evUsrId"), Session("evJobRole"))
            ' When no table or no row comes back, no script is registered and the click does
            ' nothing.
            If dsMt.Tables.Count > 0 AndAlso dsMt.Tables(0).Rows.Count > 0 Then
                '*** Resolve Current Page URL with query string
                dsMtRow = dsMt.Tables(0).Rows(0)
                strTemp = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(dsMtRow.Item("MId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dsMtRow.Item("ScrId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dsMtRow.Item("MenuPath"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dsMtRow.Item("AccessRights"), "String").Trim
                strArgs = FnChkDBNull(dsMtRow.Item("link"), "String").Trim
                LinkType = FnChkDBNull(dsMtRow.Item("MnuType"), "String").Trim
                ' Links of type M are used as stored, with no query string added.
                If LinkType = "M" Then
                    strArgsNew = strArgs
                Else
                    strArgsNew = strArgs + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) & "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) & _
                                 "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                End If
                ' The restore is required. The storage methods key session entries by the SCR part
                ' of this field, so leaving the target's values in place would file this page's
                ' state under the wrong screen id.
                HdnPageQryStrVal.Value = strTemp
                '*** Echo Button onclick procedure
                dsMtRow = Nothing
                strScript = "<" & "SCRIPT language='javascript'>FnLinkUp('" & strArgsNew & "')<" & "/SCRIPT>"
                RegisterStartupScript("UpMenu", strScript)
            End If

        Catch ex As Exception
            ' The error is passed up to the caller, whose handler deals with it.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Works like ProcBtnUp but takes the link from FnGetTopMenuDetl. It uses the first row once at
    ''' least one table is returned.
    ''' </summary>
    Private Sub ProcBtnClose()
        '***Top Menu Onclick
        Dim dsMt As DataSet
        Dim dsMtRow As DataRow
        Dim strArgs As String
        Dim strArgsNew As String
        Dim LinkType As String
        Dim strTemp As String
        Dim strScript As String

        Try
            '*** Get sub Menu Link
            dsMt = New DataSet
            dsMt = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session("evUsrId") + System.DateTime.Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session("evUsrId"), Session("evJobRole"))
            If dsMt.Tables.Count > 0 Then
                '*** Resolve Current Page URL with query string
                dsMtRow = dsMt.Tables(0).Rows(0)
                strTemp = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(dsMtRow.Item("MId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dsMtRow.Item("ScrId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dsMtRow.Item("MenuPath"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dsMtRow.Item("AccessRights"), "String").Trim
                strArgs = FnChkDBNull(dsMtRow.Item("link"), "String").Trim
                LinkType = FnChkDBNull(dsMtRow.Item("MnuType"), "String").Trim
                If LinkType = "M" Then
                    strArgsNew = strArgs

                Else
                    strArgsNew = strArgs + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) & "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) & _
                                 "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                End If
                HdnPageQryStrVal.Value = strTemp
                dsMtRow = Nothing
                strScript = "<" & "SCRIPT language='javascript'>FnLinkUp('" & strArgsNew & "')<" & "/SCRIPT>"
                ' A separate key, "CloseMenu", lets this script and the "UpMenu" script both
                ' register in one request.
                RegisterStartupScript("CloseMenu", strScript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Saves the entity array in session under the current screen id plus "EntColl". The array
    ''' itself is stored, so later changes to ColnEntVar on this request are seen through the
    ''' session entry too.
    ''' </summary>
    Private Sub AsgnEntColintoStorage()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            ' The Add and assign branches give the same result: one entry per screen id, replaced
            ' on each save.
            If Session(strScrId + "EntColl") Is Nothing Then
                Session.Add(strScrId + "EntColl", ColnEntVar)
            Else
                Session(strScrId + "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Loads the entity array saved for this screen, or builds a new one when none exists. A page
    ''' that is redirected to can therefore pick up the operation tag set before the redirect in
    ''' FnToolbarActions.
    ''' </summary>
    Private Sub GetEntColFrmStorage()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session(strScrId + "EntColl") IsNot Nothing Then
                ColnEntVar = CType(Session(strScrId + "EntColl"), Collection())
            Else
                ' On the first visit for a screen id, the tag starts as "Z" from procInitEntVar.
                procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Saves dsFlds in session under the screen id plus "Dsflds", in the same way the entity array
    ''' is saved.
    ''' </summary>
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session(strScrId + "Dsflds") Is Nothing Then
                Session.Add(strScrId + "Dsflds", dsFlds)
            Else
                Session(strScrId + "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' When nothing is stored for this screen, dsFlds keeps whatever value it already had on this
    ''' request.
    ''' </summary>
    Private Sub GetDsfldsFrmSession()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session(strScrId + "Dsflds") IsNot Nothing Then
                dsFlds = CType(Session(strScrId + "Dsflds"), DataSet)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Sets up per-request values. The browser language takes precedence over the branch default
    ''' language. StrScrType is read from SCRTYP and is then reused in every toolbar redirect URL,
    ''' so this must run before FnToolbarActions.
    ''' </summary>
    Private Sub ProcRefreshSessions()
        Try
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If
            tdBusDt.InnerText = Session("evBusnsDt")
            ' Shows the server's date, not the session business date that tdBusDt shows.
            sbDatePnl.InnerText = CStr(Now.Date)
            FnRecModifyStatus(False)
            StrScrType = Request.QueryString("SCRTYP")
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Fills the header labels from the hidden query-string parts and the session. Menu path, bank
    ''' and branch, company and user with job role are shown to the user.
    ''' </summary>
    Private Sub ProcAsgnEntValues()
        Try
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            ' Bank and branch names are joined with a hyphen, for example "Bank-Main".
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            LBLCmpName.Text = CType(Session("evCmpName"), String)
            tdPrdDesc.InnerText = Session("evPrdDesc")
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Saves as draft. In these handlers "-1" marks success. Any other result is treated as a
    ''' failure: the message page is shown with the current toolbar letter and False, and the fields
    ''' are left as they are.
    ''' </summary>
    Private Sub ProcDraftAction()
        Try
            Dim strResult As Object
            strResult = FnSaveValues()
            If strResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ' The toolbar letter is put in front of the history kept in HdnDynTlBrChange. With
                ' ToolTxt "F" and a stored "N", the result is "F#N".
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ' Both clear flags are set on success, so key and non-key fields are cleared after
                ' the draft is saved.
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Loads history. On success the fields keep their values (both clear flags are False), the
    ''' buttons are enabled and focus moves to txtGetIt. No success message is shown.
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Try
            Dim strHistoryResult As Object
            strHistoryResult = FnGetHistoryValues()
            If strHistoryResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as history, but FnShowNonKeyFlds gets True as its first argument and focus is not
    ''' moved.
    ''' </summary>
    Private Sub ProcGetDraftAction()
        Try
            Dim strDraftResult As Object
            strDraftResult = FnGetDraftValues()
            If strDraftResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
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
    ''' Loads a pending record for review. On success the key and sub-key controls are locked and
    ''' the buttons stay enabled, so only toolbar actions are left.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Try
            Dim strUnauthResult As Object
            strUnauthResult = FnGetUnauthorised()
            If strUnauthResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, False)
                FnEnableKeyCtls(False)
                FnEnableSubKeyCtls(False)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Approval, Reject and Confirm call the same FnSaveValues. Within these methods only the
    ''' success message code differs; FnToolbarActions sets evOprtnTag to the action letter just
    ''' before each call.
    ''' </summary>
    Private Sub ProcApprovalAction()
        Try
            Dim strResult As Object
            strResult = FnSaveValues()
            If strResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                ' "AP" is passed to the message page with True, marking a successful approval.
                FnShowMsgPage("AP", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' On success the fields are cleared and "R" goes to the message page.
    ''' </summary>
    Private Sub ProcRejectAction()
        Try
            Dim strResult As Object
            strResult = FnSaveValues()
            If strResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' On success the fields are cleared and "CN" goes to the message page.
    ''' </summary>
    Private Sub ProcConfirmAction()
        Try
            Dim strResult As Object
            strResult = FnSaveValues()
            If strResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Executes the action. Success only shows the "E" message. Fields are not refreshed, the clear
    ''' flags and toolbar history are left as they are, and FnToolbarActions sets the tag back
    ''' afterwards.
    ''' </summary>
    Private Sub ProcExecuteAction()
        Try
            Dim strResult As Object
            strResult = FnExecuteValues()
            If strResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch
            Throw
        End Try
    End Sub

End Class
