Imports System.Data
Imports System.Data.SqlClient
Imports System.DBNull
Imports BaseC
Imports System.Collections.Specialized.NameValueCollection
Imports System.Net.HttpWebRequest
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.Page
Imports TTUIAppFW
Imports TTUIAppFW.WebController
Imports TTClntSrvrFW
Imports TTFldValHlpr
Imports WELNONOFRW
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTErrorHandler
Imports TTDateValidator
Imports System.Web.UI.WebControls
Imports WELNONO.OM_LOANS
Partial Public Class UL_AcctSchDetl_Add
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Sends this text change to the business layer through FnUIEventRtnFuncs. A reply other than
    ''' "-1" shows the message page and stops. On "-1" the page is refilled from the reply, and any
    ''' script the reply carries is registered.
    ''' </summary>
    Private Sub TTNRevIntVarRate_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TTNRevIntVarRate.TextChanged
        Try
            ' The attribute is added after the event has already fired, so it only affects the
            ' markup rendered in this response.
            TTNRevIntVarRate.Attributes.Add("OnTextChanged", "fnOnProcessStart();")
            ' FnUIEventRtnFuncs copies the page into dsFlds, calls the business layer, loads the
            ' reply XML back into dsFlds and runs the tasks it raised, all before this comparison.
            Dim tempEventRtn As Object = FnUIEventRtnFuncs("TTNRevIntVarRate", "TextChanged")
            If tempEventRtn <> "-1" Then
                ' The handling control is recorded after "True#" in ViewState, so later code can
                ' tell which control raised the event.
                ViewState.Item("IsFromEvent") = "True#TTNRevIntVarRate"
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                ' By this point dsFlds already holds the reply. The task group is therefore read
                ' from the business layer's answer, not from the values the user typed.
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            Else
                ' Only the "-1" path copies the reply dataset back onto the controls and refreshes
                ' session values from it.
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()
            End If
            Dim tempOMData As String
            ' evOMSplValue starts empty in procInitEntVar. Script is registered only when the
            ' reply filled it, and it is keyed by the control name so each handler registers at
            ' most once per request.
            If Not (FnRtnColValue("evOMSplValue") = "") Then
                tempOMData = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("TTNRevIntVarRate", tempOMData)
            End If
            SetFocus("TTNRevIntVarRate")
        Catch ex As Exception
            ' Every exception is published, then turned into a message in Session for the shared
            ' error page, and the browser is redirected there.
            TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    ''' <summary>
    ''' Checks the ROI first, sends the click to the business layer, then works out the revised
    ''' tenure in months. After that it locks the inputs used for the calculation.
    ''' </summary>
    Private Sub BTNRepayCalc_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNRepayCalc.ServerClick
        Try

            Dim ToDt As Date
            Dim FrmDate As Date
            '***********Event Handler Funciton*************
            If (LBLProROI.Text = "") Then
                ' An empty ROI label stops the click before anything is sent to the business layer
                ' or copied into the dataset.
                VLBLProROI.Text = "Enter Valid ROI"
                Exit Sub
            Else
                VLBLProROI.Text = ""
            End If
            BTNRepayCalc.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            Dim strtempEvent As Object = FnUIEventRtnFuncs("BTNRepayCalc", "ServerClick")
            ' A value other than "-1" shows the message page and returns. In that case the tenure
            ' below is not recomputed and no control is locked.
            If strtempEvent <> "-1" Then
                ViewState.Item("IsFromEvent") = "True#BTNRepayCalc"
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            Else
                FnRetriveFromDs()
            End If
            ' The hidden field is rewritten through FnChangeAttribute before session values are
            ' refreshed from the reply.
            HDNRepaymentCalc.Value = FnChangeAttribute(HDNRepaymentCalc.Value)
            FnAssgnSessValFrmOM()
            Dim tempOMData As String
            If Not (FnRtnColValue("evOMSplValue") = "") Then
                tempOMData = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("BTNRepayCalc", tempOMData)
            End If

            ' CDate parses the label text with the current culture. Empty or unparsable text
            ' throws and ends on the error page.
            FrmDate = CDate(TTDRevDate.Text)
            ToDt = CDate(LBLRevExpDate.Text)
            ' DateDiff by month counts month boundaries crossed, not whole months. For example,
            ' the end of January to the start of February gives 1.
            LBLRevTenure.Text = DateDiff(DateInterval.Month, FrmDate, ToDt).ToString()
            LBLTmpRevMon.Text = LBLRevTenure.Text
            SetFocus("MULRemarks")
            CBOPurPose.Enabled = False
            CBORevIntVariance.Enabled = False

            TTNRevIntVarRate.ReadOnly = True

            CBOReOptn.Enabled = False
            ' Index 2 adds the extended months to the current tenure and index 1 subtracts them.
            ' Any other index keeps the DateDiff result. For example, a current tenure of 36 with
            ' 6 months gives 42 for index 2 and 30 for index 1.
            If (CBOTenureOptn.SelectedIndex = 2) Then
                ' CInt throws on empty or non-numeric text, so both labels must hold whole numbers
                ' when index 1 or 2 is chosen.
                LBLTmpRevMon.Text = CInt(LBLCurTenure.Text) + CInt(TTNExtendedMonths.Text)
            ElseIf (CBOTenureOptn.SelectedIndex = 1) Then
                LBLTmpRevMon.Text = CInt(LBLCurTenure.Text) - CInt(TTNExtendedMonths.Text)
            End If
            ' These lines run only after a successful calculation. They leave the tenure choice,
            ' the extension months and the button itself unchangeable in the page.
            CBOTenureOptn.Enabled = False
            TTNExtendedMonths.Visible = True
            TTNExtendedMonths.ReadOnly = True
            CBOConPrepay.Enabled = False
            BTNRepayCalc.Disabled = True
        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub
    ''' <summary>
    ''' Only round-trips the click to the business layer and registers any script it returns. No
    ''' value is calculated here, and focus stays on the button.
    ''' </summary>
    Private Sub BTNRepSch_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNRepSch.ServerClick
        Try
            BTNRepSch.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            Dim strtempEvent As Object = FnUIEventRtnFuncs("BTNRepSch", "ServerClick")
            If strtempEvent <> "-1" Then
                ViewState.Item("IsFromEvent") = "True#BTNRepSch"
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            Else
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()
            End If
            Dim tempOMData As String
            If Not (FnRtnColValue("evOMSplValue") = "") Then
                tempOMData = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("BTNRepSch", tempOMData)
            End If
            SetFocus("BTNRepSch")
        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    ''' <summary>
    ''' Builds the 24 name/value pairs that are serialised with dsFlds into every request XML. Each
    ''' slot is a Collection holding the value under key "INNERTEXT" and the variable name under key
    ''' "NAME".
    ''' </summary>
    Private Sub procInitEntVar()
        Try
            ' An upper bound of 23 gives slots 0 to 23, and every slot is filled below.
            ColnEntVar = New Collection(23) {}

            ColnEntVar(0) = New Collection()
            ' Session values are copied once, at build time. Later changes to Session do not reach
            ' this collection until it is rebuilt.
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(0).Add("evUsrId", "NAME", Nothing, Nothing)

            ColnEntVar(1) = New Collection()
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(1).Add("evJobRole", "NAME", Nothing, Nothing)

            ColnEntVar(2) = New Collection()
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(2).Add("evLogDt", "NAME", Nothing, Nothing)

            ColnEntVar(3) = New Collection()
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(3).Add("evLogTime", "NAME", Nothing, Nothing)

            ColnEntVar(4) = New Collection()
            ' Menu, screen and access-right values come from the hidden page field, not from the
            ' query string of this request.
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(4).Add("evMnuId", "NAME", Nothing, Nothing)

            ColnEntVar(5) = New Collection()
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(5).Add("evScrId", "NAME", Nothing, Nothing)

            ColnEntVar(6) = New Collection()
            ColnEntVar(6).Add("Z", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(6).Add("evOprtnTag", "NAME", Nothing, Nothing)

            ColnEntVar(7) = New Collection()
            ' Record status, task name, special value, session value and the modified fields start
            ' empty. The business layer's reply fills them through FuncGetXMLString.
            ColnEntVar(7).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(7).Add("evRecStatus", "NAME", Nothing, Nothing)

            ColnEntVar(8) = New Collection()
            ColnEntVar(8).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(8).Add("evTaskName", "NAME", Nothing, Nothing)

            ColnEntVar(9) = New Collection()
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(9).Add("evBrId", "NAME", Nothing, Nothing)

            ColnEntVar(10) = New Collection()
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(10).Add("evBrName", "NAME", Nothing, Nothing)

            ColnEntVar(11) = New Collection()
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(11).Add("evBusnsDt", "NAME", Nothing, Nothing)

            ColnEntVar(12) = New Collection()
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(12).Add("evBrCyId", "NAME", Nothing, Nothing)

            ColnEntVar(13) = New Collection()
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(13).Add("evBrDefLangId", "NAME", Nothing, Nothing)

            ColnEntVar(14) = New Collection()
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(14).Add("evAccessRights", "NAME", Nothing, Nothing)

            ColnEntVar(15) = New Collection()
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(15).Add("evDateTime", "NAME", Nothing, Nothing)

            ColnEntVar(16) = New Collection()
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(16).Add("evUsrBrwLang", "NAME", Nothing, Nothing)

            ColnEntVar(17) = New Collection()
            ' The session ID is the same for every request in one browser session, so this value
            ' is not unique per request.
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT", Nothing, Nothing)
            ColnEntVar(17).Add("evGenUniqueID", "NAME", Nothing, Nothing)

            ColnEntVar(18) = New Collection()
            ColnEntVar(18).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(18).Add("evOMSplValue", "NAME", Nothing, Nothing)

            ColnEntVar(19) = New Collection()
            ColnEntVar(19).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(19).Add("evOMSessionValue", "NAME", Nothing, Nothing)

            ColnEntVar(20) = New Collection()
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(20).Add("evCmpName", "NAME", Nothing, Nothing)

            ColnEntVar(21) = New Collection()
            ColnEntVar(21).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME", Nothing, Nothing)

            ColnEntVar(22) = New Collection()
            ColnEntVar(22).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(22).Add("evModifiedBy", "NAME", Nothing, Nothing)

            ColnEntVar(23) = New Collection()
            ColnEntVar(23).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(23).Add("evModifiedDate", "NAME", Nothing, Nothing)

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the menu one level up for this screen and registers a FnLinkUp script to move the
    ''' browser there.
    ''' </summary>
    Private Sub ProcBtnUp()
        Try
            Dim DSUpMenu As New DataSet
            Dim objDR As DataRow
            Dim DbUpLink As String
            Dim StrLink, strUpMenu, StrMnuPath, strTempMenu As String
            ' The first argument joins the screen ID, the user ID and the current time of day into
            ' one string for this call.
            DSUpMenu = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session("evUsrId"), Session("evJobRole"))

            ' Only the table count is checked. A table with no rows makes Rows(0) throw, and the
            ' exception is rethrown to the caller.
            If DSUpMenu.Tables.Count > 0 Then
                objDR = DSUpMenu.Tables(0).Rows(0)
                ' The hidden field is overwritten with the target menu's values in the same
                ' "|"-separated order, so FnRetPageHdnVal can read them while the URL is built. It
                ' must be restored before the page continues.
                strTempMenu = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(objDR("MId"), "String").Trim() + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(objDR("ScrId"), "String").Trim() + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(objDR("MenuPath"), "String").Trim() + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(objDR("AccessRights"), "String").Trim()
                StrLink = FnChkDBNull(objDR("link"), "String").Trim()
                StrMnuPath = FnChkDBNull(objDR("MnuType"), "String").Trim()
                ' Menu type "M" uses the link as it is. Any other type gets ACR, MID, SCR and MPT
                ' appended, each read from the temporarily replaced hidden field.
                If StrMnuPath = "M" Then
                    strUpMenu = StrLink
                Else
                    strUpMenu = StrLink + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                End If
                ' Restores this page's own menu values. Without this, later postbacks would act as
                ' the target screen.
                HdnPageQryStrVal.Value = strTempMenu
                objDR = Nothing
                DbUpLink = "<SCRIPT language='javascript'>FnLinkUp('" + strUpMenu + "')</SCRIPT>"
                RegisterStartupScript("UpMenu", DbUpLink)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same steps as ProcBtnUp, but it asks for the top menu and registers its script
    ''' under "CloseMenu". Both scripts can therefore be registered in one request.
    ''' </summary>
    Private Sub ProcBtnClose()
        Try
            Dim DsTopLink As New DataSet
            Dim ObjDR As DataRow
            Dim DbLink As String
            Dim StrLink, StrMnuPath, StrTopMenu, strTempMenu As String
            DsTopLink = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session("evUsrId"), Session("evJobRole"))

            If DsTopLink.Tables.Count > 0 Then
                ObjDR = DsTopLink.Tables(0).Rows(0)
                strTempMenu = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(ObjDR("MId"), "String").Trim() + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(ObjDR("ScrId"), "String").Trim() + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(ObjDR("MenuPath"), "String").Trim() + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(ObjDR("AccessRights"), "String").Trim()
                StrLink = FnChkDBNull(ObjDR("link"), "String").Trim()
                StrMnuPath = FnChkDBNull(ObjDR("MnuType"), "String").Trim()
                If StrMnuPath = "M" Then
                    StrTopMenu = StrLink
                Else
                    StrTopMenu = StrLink + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                End If
                HdnPageQryStrVal.Value = strTempMenu
                ObjDR = Nothing
                DbLink = "<SCRIPT language='javascript'>FnLinkUp('" + StrTopMenu + "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", DbLink)

            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Stores ColnEntVar in Session under the screen ID plus "EntColl", so each screen keeps its
    ''' own collection within one session. Both branches end with the same stored value.
    ''' </summary>
    Private Sub AsgnEntColintoStorage()
        Try
            Dim strMnuScrId As String
            strMnuScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If (Session(strMnuScrId & "EntColl") Is Nothing) Then
                Session.Add(strMnuScrId & "EntColl", ColnEntVar)
            Else
                Session(strMnuScrId & "EntColl") = ColnEntVar
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' When nothing is stored for this screen, the collection is built fresh from the current
    ''' Session values.
    ''' </summary>
    Private Sub GetEntColFrmStorage()
        Try
            Dim strMnuScrId As String
            strMnuScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Not (Session(strMnuScrId & "EntColl") Is Nothing) Then
                ColnEntVar = Session(strMnuScrId & "EntColl")
            Else
                procInitEntVar()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' dsFlds is kept per screen under the screen ID plus "Dsflds", following the same pattern as
    ''' the entity collection.
    ''' </summary>
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim strMnuScrId As String
            strMnuScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If (Session(strMnuScrId & "Dsflds") Is Nothing) Then
                Session.Add(strMnuScrId & "Dsflds", dsFlds)
            Else
                Session(strMnuScrId & "Dsflds") = dsFlds
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    Private Sub GetDsfldsFrmSession()
        Try
            Dim strMnuScrId As String
            strMnuScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            ' With nothing stored, dsFlds keeps whatever it already held.
            If Not (Session(strMnuScrId & "Dsflds") Is Nothing) Then
                dsFlds = Session(strMnuScrId & "Dsflds")
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Prefers the browser language and falls back to the branch default language. The result is
    ''' the language later passed to error-message lookup.
    ''' </summary>
    Private Sub ProcRefreshSessions()
        Try
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If
            tdBusDt.InnerText = Session("evBusnsDt")
            sbDatePnl.InnerText = Now.Date
            FnRecModifyStatus(False)
            ' StrScrType is Nothing when the request has no SCRTYP query value.
            StrScrType = Request.QueryString("SCRTYP")
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Fills the hidden menu and screen fields and the header labels. The menu path is read from
    ''' the hidden page value, and the rest comes from Session.
    ''' </summary>
    Private Sub ProcAsgnEntValues()
        Try
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            ' The & operator treats a missing Session value as an empty string, so a missing bank
            ' name still gives "-" followed by the branch name.
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            LBLCmpName.Text = Session("evCmpName")
            tdPrdDesc.InnerText = Session("evPrdDesc")

            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Saves the record. A status other than "-1" only shows the message page. On "-1" the page is
    ''' refilled from the reply, both field groups are flagged for clearing and the "F" message page
    ''' is shown.
    ''' </summary>
    Private Sub ProcDraftAction()
        Try

            Dim strRetStat As Object
            strRetStat = FnSaveValues()
            If strRetStat <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            Else
                FnRetriveFromDs()
                ' Prefixes the toolbar value to the existing hidden value. For example, "S" and
                ' "A" give "S#A".
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                ' The error text is set to "-1" before FnShowMsgPage runs, so that call sees it.
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)

            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

End Class
