Imports System.Web.UI.Page
Imports System.Data
Imports System
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.Security
Imports System.Web.HttpServerUtility

Partial Public Class UL_SecuredLoan_View
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Each button handler follows the same order of steps. FnUIEventRtnFuncs runs first with the
    ''' control and event names. Any result other than "-1" stops the handler after the message page
    ''' is shown. Only "-1" goes on to refill the screen from dsFlds, apply the session values and
    ''' run any script in evOMSplValue.
    ''' </summary>
    Private Sub BTNInterestParameter_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNInterestParameter.ServerClick
        Try
            Dim StrOMRetVal As Object
            Dim StrScriptExec As String
            ' The attribute is added on every click, before the event routine is asked for its
            ' result.
            Me.BTNInterestParameter.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            StrOMRetVal = FnUIEventRtnFuncs("BTNInterestParameter", "ServerClick")
            ' On this path the event source is recorded in ViewState as
            ' "True#BTNInterestParameter". The task group is rebuilt from dsFlds, and the handler
            ' returns without calling FnRetriveFromDs, so the fields keep their posted values.
            If StrOMRetVal <> "-1" Then
                Me.ViewState("IsFromEvent") = "True" & "#" & "BTNInterestParameter"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Return
            End If
            ' FnRetriveFromDs sets HDNIntParam from the TBLCONTROL row, so the FnChangeAttribute
            ' step must come after it. Placed before, its result would be overwritten by the
            ' stored value.
            FnRetriveFromDs()
            HDNIntParam.Value = FnChangeAttribute(HDNIntParam.Value)

            ' evOMSplValue is read only after FnAssgnSessValFrmOM has run. Empty text registers no
            ' script.
            FnAssgnSessValFrmOM()
            If Not (FnRtnColValue("evOMSplValue") = "") Then
                StrScriptExec = FnRtnColValue("evOMSplValue")
                ' The script key is the button name, and a second registration under the same key
                ' in one request is ignored by RegisterStartupScript.
                RegisterStartupScript("BTNInterestParameter", StrScriptExec)
            End If

            SetFocus("BTNInterestParameter")
            Exit Sub
        Catch exp As Exception
            ' The error is published, then a message is built from Err.Number, Err.Description and
            ' strlang and stored in Session("TTErrMsg") for the error page. Response.Redirect ends
            ' the response, so the handler does nothing after it.
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(exp)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as BTNInterestParameter_ServerClick, with no attribute change after the refill.
    ''' The ViewState tag becomes "True#BTNRepaymentCalc".
    ''' </summary>
    Private Sub BTNRepaymentCalc_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNRepaymentCalc.ServerClick
        Try
            Dim StrOMRetVal As Object
            Dim StrScriptExec As String
            Me.BTNRepaymentCalc.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            StrOMRetVal = FnUIEventRtnFuncs("BTNRepaymentCalc", "ServerClick")
            If StrOMRetVal <> "-1" Then
                Me.ViewState("IsFromEvent") = "True" & "#" & "BTNRepaymentCalc"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Return
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            If Not (FnRtnColValue("evOMSplValue") = "") Then
                StrScriptExec = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("BTNRepaymentCalc", StrScriptExec)
            End If

            SetFocus("BTNRepaymentCalc")
            Exit Sub
        Catch exp As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(exp)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the other button handlers, keyed on BTNRepaymentSch for ViewState, the script
    ''' key and focus.
    ''' </summary>
    Private Sub BTNRepaymentSch_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNRepaymentSch.ServerClick
        Try
            Dim StrOMRetVal As Object
            Dim StrScriptExec As String
            Me.BTNRepaymentSch.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            StrOMRetVal = FnUIEventRtnFuncs("BTNRepaymentSch", "ServerClick")
            If StrOMRetVal <> "-1" Then
                Me.ViewState("IsFromEvent") = "True" & "#" & "BTNRepaymentSch"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Return
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            If Not (FnRtnColValue("evOMSplValue") = "") Then
                StrScriptExec = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("BTNRepaymentSch", StrScriptExec)
            End If

            SetFocus("BTNRepaymentSch")
            Exit Sub
        Catch exp As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(exp)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the other button handlers, keyed on BTNInterestRate.
    ''' </summary>
    Private Sub BTNInterestRate_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNInterestRate.ServerClick
        Try
            Dim StrOMRetVal As Object
            Dim StrScriptExec As String
            Me.BTNInterestRate.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            StrOMRetVal = FnUIEventRtnFuncs("BTNInterestRate", "ServerClick")
            If StrOMRetVal <> "-1" Then
                Me.ViewState("IsFromEvent") = "True" & "#" & "BTNInterestRate"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Return
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            If Not (FnRtnColValue("evOMSplValue") = "") Then
                StrScriptExec = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("BTNInterestRate", StrScriptExec)
            End If

            SetFocus("BTNInterestRate")
            Exit Sub
        Catch exp As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(exp)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the 24 entity variables. Each one is a Collection with two keyed items: "INNERTEXT"
    ''' holds the value and "NAME" holds the variable name that FnRtnColValue and the other helpers
    ''' look up.
    ''' </summary>
    Private Sub procInitEntVar()

        Try
            ' ReDim without Preserve drops any earlier contents. Indexes 0 to 23 give exactly the
            ' 24 slots filled below.
            ReDim ColnEntVar(23)

            ColnEntVar(0) = New Collection
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT")
            ColnEntVar(0).Add("evUsrId", "NAME")

            ColnEntVar(1) = New Collection
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT")
            ColnEntVar(1).Add("evJobRole", "NAME")

            ColnEntVar(2) = New Collection
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT")
            ColnEntVar(2).Add("evLogDt", "NAME")

            ColnEntVar(3) = New Collection
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT")
            ColnEntVar(3).Add("evLogTime", "NAME")

            ColnEntVar(4) = New Collection
            ' Menu id, screen id and access rights come from the page's hidden query-string field
            ' through FnRetPageHdnVal, not from Session, so they follow the screen that is open.
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), "INNERTEXT")
            ColnEntVar(4).Add("evMnuId", "NAME")

            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), "INNERTEXT")
            ColnEntVar(5).Add("evScrId", "NAME")

            ColnEntVar(6) = New Collection
            ' The operation tag starts as the literal "Z". The slots that follow with empty text
            ' start blank.
            ColnEntVar(6).Add("Z", "INNERTEXT")
            ColnEntVar(6).Add("evOprtnTag", "NAME")

            ColnEntVar(7) = New Collection
            ' evRecStatus, evRecModifiedStatus, evModifiedBy and evModifiedDate start empty. These
            ' are the values FnRetriveFromDs copies into the status footer.
            ColnEntVar(7).Add("", "INNERTEXT")
            ColnEntVar(7).Add("evRecStatus", "NAME")

            ColnEntVar(8) = New Collection
            ColnEntVar(8).Add("", "INNERTEXT")
            ColnEntVar(8).Add("evTaskName", "NAME")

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
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR), "INNERTEXT")
            ColnEntVar(14).Add("evAccessRights", "NAME")

            ColnEntVar(15) = New Collection
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT")
            ColnEntVar(15).Add("evDateTime", "NAME")

            ColnEntVar(16) = New Collection
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT")
            ColnEntVar(16).Add("evUsrBrwLang", "NAME")

            ColnEntVar(17) = New Collection
            ' The session id stands as the unique id, so it is the same for every request in one
            ' session.
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT")
            ColnEntVar(17).Add("evGenUniqueID", "NAME")

            ColnEntVar(18) = New Collection
            ' evOMSplValue starts empty, so the button handlers register no script until something
            ' sets it.
            ColnEntVar(18).Add("", "INNERTEXT")
            ColnEntVar(18).Add("evOMSplValue", "NAME")

            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add("", "INNERTEXT")
            ColnEntVar(19).Add("evOMSessionValue", "NAME")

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
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Asks ObjOmMgr for the menu one level up and registers a script that calls FnLinkUp with the
    ''' target URL. Nothing happens unless the first table holds a row.
    ''' </summary>
    Private Sub ProcBtnUp()
        Try
            Dim dsGetMenu As New DataSet
            ' The first argument joins the screen id, the user id and the current time of day into
            ' one string.
            dsGetMenu = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session("evUsrId"), Session("evJobRole"))
            If dsGetMenu.Tables.Count > 0 AndAlso dsGetMenu.Tables(0).Rows.Count > 0 Then
                Dim dtrGetMenu As DataRow
                Dim StrScriptBlock As String
                Dim strNavUrl As String
                Dim strLnk As String
                Dim strMnuTyp As String
                Dim strHdnPgeQyStr As String
                dtrGetMenu = dsGetMenu.Tables(0).Rows(0)
                ' HdnPageQryStrVal is overwritten with "MId|ScrId|MenuPath|AccessRights" from the
                ' menu row, so FnRetPageHdnVal reads the target screen's values. The saved copy is
                ' put back afterwards.
                strHdnPgeQyStr = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(dtrGetMenu.Item("MId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrGetMenu.Item("ScrId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrGetMenu.Item("MenuPath"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrGetMenu.Item("AccessRights"), "String").Trim
                strLnk = FnChkDBNull(dtrGetMenu.Item("link"), "String").Trim
                strMnuTyp = FnChkDBNull(dtrGetMenu.Item("MnuType"), "String").Trim
                ' Menu type "M" uses the link as it stands. For any other type, ACR, MID, SCR and
                ' MPT are appended. For example, link "X.aspx" becomes
                ' "X.aspx?ACR=..&MID=..&SCR=..&MPT=..".
                If strMnuTyp = "M" Then
                    strNavUrl = strLnk
                Else
                    strNavUrl = strLnk & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                End If
                ' The page's own query-string values are restored here, so later calls on this
                ' page read this screen again.
                HdnPageQryStrVal.Value = strHdnPgeQyStr
                dtrGetMenu = Nothing
                StrScriptBlock = "<SCRIPT language='javascript'>" & "FnLinkUp('" & strNavUrl & "')" & "</SCRIPT>"
                RegisterStartupScript("UpMenu", StrScriptBlock)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as ProcBtnUp, but it uses FnGetTopMenuDetl and the script key "CloseMenu".
    ''' </summary>
    Private Sub ProcBtnClose()
        Try
            Dim dsGetMenu As New DataSet
            dsGetMenu = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session("evUsrId"), Session("evJobRole"))
            ' Only the table count is checked here, so the first table must hold a row for Rows(0)
            ' to succeed. If it has none, the exception is rethrown.
            If dsGetMenu.Tables.Count > 0 Then
                Dim dtrGetMenu As DataRow
                Dim StrScriptBlock As String
                Dim strNavUrl As String
                Dim strLnk As String
                Dim strMnuTyp As String
                Dim strHdnPgeQyStr As String
                dtrGetMenu = dsGetMenu.Tables(0).Rows(0)
                strHdnPgeQyStr = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(dtrGetMenu.Item("MId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrGetMenu.Item("ScrId"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrGetMenu.Item("MenuPath"), "String").Trim + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrGetMenu.Item("AccessRights"), "String").Trim
                strLnk = FnChkDBNull(dtrGetMenu.Item("link"), "String").Trim
                strMnuTyp = FnChkDBNull(dtrGetMenu.Item("MnuType"), "String").Trim
                If strMnuTyp = "M" Then
                    strNavUrl = strLnk
                Else
                    strNavUrl = strLnk & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                End If
                HdnPageQryStrVal.Value = strHdnPgeQyStr
                dtrGetMenu = Nothing
                StrScriptBlock = "<SCRIPT language='javascript'>" & "FnLinkUp('" & strNavUrl & "')" & "</SCRIPT>"
                RegisterStartupScript("CloseMenu", StrScriptBlock)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The session key is the screen id plus "EntColl", so each screen id keeps its own entity
    ''' array. Both branches store ColnEntVar under that key.
    ''' </summary>
    Private Sub AsgnEntColintoStorage()
        ' This sub will store the collection array into session 

        Try
            Dim StrScrId As String
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session(StrScrId + "EntColl") Is Nothing Then
                Session.Add(StrScrId + "EntColl", ColnEntVar)
            Else
                Session(StrScrId + "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub GetEntColFrmStorage()
        ' This sub will retrieve value from store and load it to collection array

        Try
            Dim StrScrId As String
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Not (Session(StrScrId + "EntColl") Is Nothing) Then
                ' The stored object must be a Collection array, or CType throws. When nothing is
                ' stored, procInitEntVar builds a fresh set.
                ColnEntVar = CType(Session(StrScrId + "EntColl"), Collection())
            Else
                procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Stores dsFlds under the screen id plus "Dsflds", one slot per screen id, in the same way as
    ''' the entity array.
    ''' </summary>
    Private Sub AsgnDsfldsintoSession()
        ' This sub will store the dataset into session 

        Try
            Dim StrScrId As String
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

    Private Sub GetDsfldsFrmSession()
        ' This sub will retrieve value from session and load it to the dataset

        Try
            Dim StrScrId As String
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            ' When nothing is stored under the key, dsFlds is left as it is.
            If Not (Session(StrScrId + "Dsflds") Is Nothing) Then
                dsFlds = CType(Session(StrScrId + "Dsflds"), DataSet)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcRefreshSessions()
        ' Reload the page from session 

        Try
            ' strlang is the browser language when that session value is set, else the branch
            ' default language. The error handlers pass strlang when building their message.
            If IsNothing(Session("evUsrBrwLang")) = False Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If
            tdBusDt.InnerText = Session("evBusnsDt")
            sbDatePnl.InnerText = Now.Date
            ' Resets the record-modified indicator. StrScrType below is Nothing when the request
            ' has no SCRTYP query value.
            FnRecModifyStatus(False)
            'Set the screen type
            StrScrType = Request.QueryString.Item("SCRTYP")
            'End--Set the screen type
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcAsgnEntValues()
        ' This procedure is to assign session values to page level controls 

        Try
            ' Menu id, screen id and menu path are split from the same hidden field that
            ' procInitEntVar reads. The bank, company, product and user labels come from Session.
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            LBLCmpName.Text = Session("evCmpName")
            tdPrdDesc.InnerText = Session("evPrdDesc")
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Saves through FnSaveValues. Any result other than "-1" shows the message page with ToolTxt
    ''' and leaves the fields untouched.
    ''' </summary>
    Private Sub ProcDraftAction()

        Try
            Dim StrOMRetVal As Object
            StrOMRetVal = FnSaveValues()
            If StrOMRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                ' On "-1" the screen is refilled first, because FnRetriveFromDs sets
                ' HdnDynTlBrChange. The next line then prefixes ToolTxt and "#"; for example, "A"
                ' and "B" become "A#B".
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ' Both flags ask for the key and non-key fields to be cleared. HdnErrMsgTxt is set
                ' to "-1" before the message page is shown with "F".
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
            End If

        Catch
            Throw
        End Try
    End Sub
End Class
