Imports System.Xml
Imports System.Data
Imports System.Math
Imports System.IO
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Mail
Imports ClosedXML.Excel

Imports WELNONOFRW

Partial Public Class UL_AcctPayOutsDetl_Add
    Inherits System.Web.UI.Page

#Region " Variable Declarations "
#End Region

#Region " Button Procedures "

    ''' <summary>
    ''' Handles the hidden toolbar button. When HdnErrMsgvalue is "1", the current and previous
    ''' toolbar codes are both reset to Z and FnChangeToPreTBAction restores the toolbar. Otherwise
    ''' the trimmed toolbar code goes to FnGHUToolBarAction with False.
    ''' </summary>
    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            If blnStopPageActions Then Exit Sub
            'If Button Pressed equals 1 then a valid error is there
            If HdnErrMsgvalue.Value = "1" Then
                ' Z goes into both ToolTxt and PrevToolTxt, so the two fields agree before
                ' FnChangeToPreTBAction reads the page state.
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim(), False)
            End If
        Catch Exp As Exception
            ' Every event handler in this file ends the same way on an exception. It publishes the
            ' exception, stores a message built from Err and strlang in Session TTErrMsg, and
            ' redirects to the shared error page.
            FRW.TTErrorHandler.ExceptionManager.Publish(Exp)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Session BtnTriggered is set only after ProcBtnUp returns normally. If ProcBtnUp throws, the
    ''' catch redirects and the flag keeps its earlier value.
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

    ''' <summary>
    ''' Delegates to ProcBtnClose and adds only the shared error handling.
    ''' </summary>
    Private Sub BtnClose_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch Exp As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(Exp)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region "User defined functions"

    ''' <summary>
    ''' Delegates to FnGetIt and adds only the shared error handling.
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
    ''' Runs when the browser's message popup is closed. HdnErrMsgvalue and ViewState choose one of
    ''' three early paths: replay the toolbar action with override, route up a page, or consume a
    ''' pending IsFromEvent marker. Otherwise the common path refills the screen from dsFlds and
    ''' returns to the previous toolbar action.
    ''' </summary>
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        ' Becomes True only for toolbar code C with a Process message and HdnErrMsgvalue "N". The
        ' screen is then cancelled instead of restored.
        Dim RefreshPage As Boolean = False

        Try
            Dim StrHdnErrVal As String = HdnErrMsgvalue.Value
            'If hdnErrmsgvalue = "Y" Implies that no sever side validations are thr and only browser side validations are thr
            'Condition introduced to handle multiple validations popup at one time uptill 30 validations
            'If a user previously pressed OK then the next comes with previous toolbar value and validations are shown again on Ok
            If StrHdnErrVal = "Y" And FnIsMsgTypeExist(UCase(Me.ViewState("StrRtnErrMsg")), UCase("BRExceptions")) Then
                ' Reached when HdnErrMsgvalue is "Y" and the stored return messages include
                ' BRExceptions. The override flag is raised before evOprtnTag is set back to
                ' PreTBAction, so the replayed toolbar action sees both.
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim(), True)
                'To make this blank because multiple popup
                HdnErrMsgvalue.Value = ""
                Exit Sub
            ElseIf Me.ViewState("IsFromPostBack") = "True" Then
                ProcBtnUp()
                If IsChildPage Then
                    Session("BtnTriggered") = "BtnUp"
                End If
                Me.ViewState("IsFromPostBack") = "False"
                ' The session keys are the screen id with EntColl or Dsflds appended. Setting them
                ' to Nothing drops this screen's stored entity collection and dataset after
                ' routing up.
                Dim StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
                Session(StrScrId & "EntColl") = Nothing
                Session(StrScrId & "Dsflds") = Nothing
                Exit Sub
            ElseIf Not IsNothing(Me.ViewState("IsFromEvent")) Then
                ' The UI event handlers below store IsFromEvent as "True#ControlId". Splitting on
                ' # separates the flag from the control that should get focus back.
                Dim strSplit() As String = Me.ViewState("IsFromEvent").Split("#")

                'The Value we are checking here "IsFromEvent" is assigned from newly clicked event in case 
                'There are no browser validations.
                Select Case strSplit.Length
                    Case 0
                        Me.ViewState("IsFromEvent") = "False"
                    Case 1
                        Me.ViewState("IsFromEvent") = strSplit(0)
                    ' For "True#TXTPayOutType" there are two parts. IsFromEvent becomes "True", so
                    ' the common path below is skipped, and focus goes to TXTPayOutType. With
                    ' three or more parts, no case matches and the value is left unchanged.
                    Case 2
                        Me.ViewState("IsFromEvent") = strSplit(0)
                        'To set focus to the newly clicked even or object
                        SetFocus(strSplit(1))
                End Select
            End If

            'Condition to check whether IsFromEvent is not equal to true
            If Me.ViewState("IsFromEvent") <> "True" Then
                '***********************Process Flag *******************
                If ToolTxt.Value = "C" Then
                    ' For toolbar code C with a Process message, "N" sets RefreshPage. Any other
                    ' value, on a page with a child page, saves the current operation tag in
                    ' OprtnTagTemp and forces PreTBAction to M.
                    If FnIsMsgTypeExist(UCase(Me.ViewState("StrRtnErrMsg")), UCase("Process")) Then
                        If StrHdnErrVal = "N" Then
                            RefreshPage = True
                        ElseIf blnHasChildPage Then
                            ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                            ViewState("PreTBAction") = "M"
                        End If
                    End If
                End If

                ' The controls are refilled from dsFlds before PreTBAction is applied, so the
                ' screen shows the dataset's values whichever branch follows.
                FnRetriveFromDs()
                If RefreshPage = True Then
                    ' Z is stored before ProcCancelAction runs. The common steps below then write
                    ' this Z into evOprtnTag and ToolTxt.
                    Me.ViewState("PreTBAction") = "Z"
                    ProcCancelAction()
                ElseIf StrScrType = "V" And ViewState("PreTBAction") = "V" Then
                    ' On a view-type screen whose previous action was V, the toolbar action Z is
                    ' replayed first, and the common steps below then apply Z again.
                    Me.ViewState("PreTBAction") = "Z"
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                    FnToolbarActions(Me.ViewState("PreTBAction"), True)
                End If

                ' Both branches above fall through to here. evOprtnTag and ToolTxt take
                ' PreTBAction, FnRecModifyStatus is called with True, and FnChangeToPreTBAction
                ' restores the toolbar.
                FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                ToolTxt.Value = Me.ViewState("PreTBAction")
                FnRecModifyStatus(True)
                FnChangeToPreTBAction()
            Else
                ' The pending event marker is consumed here. The next time the popup closes,
                ' IsFromEvent no longer reads "True", so the common restore path runs.
                Me.ViewState("IsFromEvent") = "False"
            End If

        Catch Exp As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(Exp)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Clears the page-level fields when the page unloads. In VB, assigning Nothing to a value-type
    ''' field gives its default value, for example False for a Boolean.
    ''' </summary>
    Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try
            ActionTag = Nothing
            objErr = Nothing
            objTdll = Nothing
            'Variables
            objUIFunctions = Nothing
            StrSeperator = Nothing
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
            objOMan = Nothing
            IsChildPage = Nothing
            blnHasChildPage = Nothing
            StrOpenPageName = Nothing
            StrAddPageName = Nothing
        Catch Exp As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(Exp)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region " Event Procedures "
#Region "Page Attributes"

    ''' <summary>
    ''' Runs the server-side UI event for the payout type. A result other than "-1" takes the
    ''' message path: the marker names this control so btnHdnErrMsg can return focus after the
    ''' popup, and the handler stops there. On "-1" the controls are refilled from dsFlds and the
    ''' session values are assigned.
    ''' </summary>
    Private Sub TXTPayOutType_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXTPayOutType.TextChanged
        Dim StrScript As Object
        Try
            'If Primary key filed is null on UI Event Excuted
            TXTPayOutType.Attributes.Add("OnTextChanged", "fnOnProcessStart();")
            StrScript = FnUIEventRtnFuncs("TXTPayOutType", "TextChanged")
            If StrScript <> "-1" Then
                Me.ViewState("IsFromEvent") = "True#TXTPayOutType"
                'To check whether windows message is there
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                'Get the validations from the xml
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            Else
                'Call the retrieve procedure to retrieve values for the primary key field
                FnRetriveFromDs()
            End If
            'Sub to fill the secondary keys based on form values
            FnAssgnSessValFrmOM()
            ' When evOMSplValue is not empty, its text is registered as a startup script under
            ' this control's name. RegisterStartupScript emits a given key only once per response.
            If FnRtnColValue("evOMSplValue") <> "" Then
                Dim StrUISplValue As String = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("TXTPayOutType", StrUISplValue)
            End If
            SetFocus("TXTPayOutType")
        Catch Exp As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(Exp)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same flow as TXTPayOutType_TextChanged, but for the grid validation button. The
    ''' IsFromEvent marker and the final focus both name TXTPayOutType, not this button, so after a
    ''' popup focus returns to the payout type field.
    ''' </summary>
    Private Sub BTNGrdValdn_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNGrdValdn.ServerClick
        Dim StrScript As Object
        Try
            'If Primary key filed is null on UI Event Excuted
            BTNGrdValdn.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            StrScript = FnUIEventRtnFuncs("BTNGrdValdn", "ServerClick")
            If StrScript <> "-1" Then
                Me.ViewState("IsFromEvent") = "True#TXTPayOutType"
                'To check whether windows message is there
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                'Get the validations from the xml
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            Else
                'Call the retrieve procedure to retrieve values for the primary key field
                FnRetriveFromDs()
            End If
            'Sub to fill the secondary keys based on form values
            FnAssgnSessValFrmOM()
            If FnRtnColValue("evOMSplValue") <> "" Then
                Dim StrUISplValue As String = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("BTNGrdValdn", StrUISplValue)
            End If
            SetFocus("TXTPayOutType")
        Catch Exp As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(Exp)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Fills ColnEntVar with 24 entries, indexes 0 to 23. Each entry is a Collection holding a
    ''' value under the key INNERTEXT and the variable's name under the key NAME. Values come from
    ''' Session, from HdnPageQryStrVal through FnRetPageHdnVal, or from fixed starting values:
    ''' evOprtnTag starts at Z, and the status, task and modified fields start empty.
    ''' </summary>
    Private Sub procInitEntVar()
        Try
            ' ReDim without Preserve discards any collections already held, so every call rebuilds
            ' the full set.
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
            ' MID, SCR and ACR are read from the same pipe-separated hidden value that ProcBtnUp
            ' temporarily replaces with the parent's values.
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), "INNERTEXT")
            ColnEntVar(4).Add("evMnuId", "NAME")

            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), "INNERTEXT")
            ColnEntVar(5).Add("evScrId", "NAME")

            ColnEntVar(6) = New Collection
            ColnEntVar(6).Add("Z", "INNERTEXT")
            ColnEntVar(6).Add("evOprtnTag", "NAME")

            ColnEntVar(7) = New Collection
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
            ' The ASP.NET session id stays the same for every request in one session, so
            ' evGenUniqueID does not change between postbacks.
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT")
            ColnEntVar(17).Add("evGenUniqueID", "NAME")

            ColnEntVar(18) = New Collection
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
    ''Used to Route to Up Pages , i.e. previous page
    ''This Procedure should be changed based on the menu path button css
    ''Also the rollback button script in the Toolbar procedure (to trigger this procedure) should also be changed
    Private Sub ProcBtnUp()
        ' Finds the parent menu entry for this screen, user and job role. It then registers a
        ' startup script that calls FnLinkUp with the parent's link, so the navigation happens in
        ' the browser after the page renders.
        Dim dsUpMenu As DataSet
        Dim StrLinkPage As String
        Dim BtnType As String
        Dim StrUpLink As String
        Dim StrRoverRights As String
        Dim strHdnPageQryStrVal As String
        Try
            dsUpMenu = New DataSet
            ' The first argument joins the screen id, the user id and the current time of day. The
            ' menu id, user id and job role are passed separately.
            dsUpMenu = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session("evUsrId") + Now.TimeOfDay.ToString(), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session("evUsrId"), Session("evJobRole"))
            ' Only the first row is used. If there is no table or the table has no rows, nothing
            ' is registered and the page stays where it is.
            If dsUpMenu.Tables.Count > 0 AndAlso dsUpMenu.Tables(0).Rows.Count > 0 Then
                Dim dr As DataRow = dsUpMenu.Tables(0).Rows(0)
                ' The current hidden value is saved first. The next lines overwrite
                ' HdnPageQryStrVal with the parent's MId|ScrId|MenuPath|AccessRights so that
                ' FnRetPageHdnVal reads the parent's values, and the saved value is put back
                ' before the script is registered.
                strHdnPageQryStrVal = HdnPageQryStrVal.Value

                HdnPageQryStrVal.Value = Trim(FnChkDBNull(dr("MId"), "String")) + "|"
                HdnPageQryStrVal.Value += Trim(FnChkDBNull(dr("ScrId"), "String")) + "|"
                HdnPageQryStrVal.Value += Trim(FnChkDBNull(dr("MenuPath"), "String")) + "|"
                HdnPageQryStrVal.Value += Trim(FnChkDBNull(dr("AccessRights"), "String"))
                StrLinkPage = Trim(FnChkDBNull(dr("link"), "String"))
                BtnType = Trim(FnChkDBNull(dr("MnuType"), "String"))
                ' Menu type M uses the link as it stands. Any other type gets ACR, MID, SCR and
                ' MPT appended as a query string, taken from the parent's values while they are
                ' still in the hidden field.
                If BtnType = "M" Then
                    StrUpLink = StrLinkPage
                Else
                    StrUpLink = StrLinkPage + "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                End If

                HdnPageQryStrVal.Value = strHdnPageQryStrVal

                dr = Nothing
                Dim StrScript As String
                StrScript = "<SCRIPT language='javascript'>FnLinkUp('" & StrUpLink & "')</SCRIPT>"
                RegisterStartupScript("UpMenu", StrScript)
            End If

        Catch
            ' Unlike the event handlers, ProcBtnUp and procInitEntVar rethrow. The calling
            ' handler's catch then publishes the error and redirects.
            Throw
        End Try
    End Sub
End Class
