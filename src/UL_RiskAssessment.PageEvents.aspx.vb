#Region "Imports"
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports Microsoft.VisualBasic
Imports System.Web.Security
Imports System.Collections.Generic
Imports TTDataAccess
Imports TTTextControl
Imports ClosedXML.Excel
Imports TTDateValidationWeb
Imports WELNONOFRW.FRW.TTXMLFunctions
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTErrorHandler
Imports TTDTFunctions
Imports System.ComponentModel

#End Region


Partial Public Class UL_RiskAssessment
    Inherits System.Web.UI.Page

#Region "Page Life Cycle"
    ''' <summary>
    ''' Runs late in every request, after the button handlers below. On a first load it clears the
    ''' per-screen session flags, keyed by screen id plus a suffix, so values left from an earlier
    ''' visit to the same screen are not reused. It then runs the pending task and the OM task
    ''' group, unless page actions are stopped. Last, it queues the fnOnProcessEnd call.
    ''' </summary>
    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Try
            Dim StrScript As String, StrPageName As String
            StrPageName = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Not IsPostBack Then
                If Not (Session(StrPageName & "PrntTlBarAXN") Is Nothing) Then
                    Session.Remove(StrPageName & "PrntTlBarAXN")
                End If
                If Not (Session(StrPageName & "CALLED") Is Nothing) Then Session.Remove(StrPageName & "CALLED")
            End If
            ' Skipped when a startup script keyed ExecuteTask is already registered in this
            ' request, so the task step is not repeated after an earlier handler queued it.
            If Not blnStopPageActions AndAlso Not Me.IsStartupScriptRegistered("ExecuteTask") Then FnExecuteTask(True)
            ' The late-bound comparison with Nothing treats an empty string the same as a missing
            ' entry, so an OM task group stored as "" does not start a task.
            If Not blnStopPageActions AndAlso Me.ViewState("OMTaskGroup") <> Nothing Then ProcRegStartOMTask(ViewState("OMTaskGroup"), False)
            ' The three pieces join to "<script language=JavaScript>fnOnProcessEnd();</script>".
            ' Because the key is fixed, a second registration under OnProcessEnd in the same
            ' request would be ignored.
            StrScript = "<script language=JavaScript>"
            StrScript = StrScript & "fnOnProcessEnd();<"
            StrScript = StrScript & "/script>"
            Me.RegisterStartupScript("OnProcessEnd", StrScript)

        Catch ex As Exception
            ' Every handler in this class uses this pattern: publish the exception, store a
            ' language-specific message built from Err and strlang in Session("TTErrMsg"), then
            ' leave for the shared error page, which reads that message.
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "Tool Bar Button Events"
    ''' <summary>
    ''' Toolbar buttons post back through this hidden button, and the pressed action code travels in
    ''' ToolTxt. The second argument is False here, while the override path in
    ''' btnHdnErrMsg_ServerClick passes True.
    ''' </summary>
    Private Sub btnToolHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            If blnStopPageActions Then Exit Sub
            FnToolbarActions(ToolTxt.Value.Trim, False)

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "User Defined Events"
    ''' <summary>
    ''' Unlike the other handlers, the blnStopPageActions check sits outside the Try, so it returns
    ''' before any error handling is set up.
    ''' </summary>
    Private Sub btnHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        If blnStopPageActions Then Exit Sub
        Try
            Dim StrMsg As Object, StrArgSpecial As String
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            ' "-1" means no message is pending. Any other result stores "True#btnHidden" in
            ' IsFromEvent, shows the message page and stops. btnHdnErrMsg_ServerClick later splits
            ' that value back into the flag and the control to focus.
            StrMsg = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If StrMsg <> "-1" Then Me.ViewState("IsFromEvent") = "True#btnHidden" : FnShowMsgPage(ToolTxt.Value.Trim, False) : FnGetOMTaskGroup(dsFlds) : Exit Sub
            ' The data is reloaded from the dataset before the session values are copied from OM,
            ' so the copy sees the values just read.
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            ' A non-empty evOMSplValue column is registered as a startup script exactly as stored,
            ' so it must already be complete script markup.
            If FnRtnColValue("evOMSplValue") <> "" Then
                StrArgSpecial = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("btnHidden", StrArgSpecial)
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' When HdnErrMsgvalue is "1", both the current and previous toolbar codes are reset to "Z",
    ''' the same code procInitEntVar gives evOprtnTag, before the page reverts to its earlier
    ''' toolbar action. Any other value runs the GHU toolbar action with the current code.
    ''' </summary>
    Private Sub btnGHUHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            If blnStopPageActions Then Exit Sub
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim, False)
            End If

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "Menu handler Events"
    ''' <summary>
    ''' The BtnTriggered flag is set only after ProcBtnUp returns, so it stays unset if building the
    ''' parent link throws.
    ''' </summary>
    Private Sub BtnParent_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles BtnParent.ServerClick
        Try
            ProcBtnUp()
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub BtnClose_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region "Get It Button Events"
    ''' <summary>
    ''' Delegates entirely to FnGetIt; only error handling is added here.
    ''' </summary>
    Private Sub btnGetIt_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "Message Server Click "
    ''' <summary>
    ''' Handles the user's answer to a message through HdnErrMsgvalue, with three exclusive paths. A
    ''' "Y" answer to a business-rule exception overrides it. A pending postback flag navigates up.
    ''' Otherwise it either consumes the flag left by btnHidden or restores the previous toolbar
    ''' action.
    ''' </summary>
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Dim blnIsServerCallFrmPB As Boolean = False, StrRtnMsg As String
            Dim Myarray() As String
            StrRtnMsg = HdnErrMsgvalue.Value
            ' "And" does not short-circuit, so FnIsMsgTypeExist is evaluated even when the answer
            ' is not "Y".
            If StrRtnMsg = "Y" And FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("BRExceptions")) Then
                ' With override allowed, evOprtnTag is put back to the action saved before the
                ' message, and that action is re-run with True. Clearing the hidden value stops a
                ' later postback from applying the override again.
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                FnToolbarActions(Me.ToolTxt.Value.Trim, True)
                Me.HdnErrMsgvalue.Value = ""
            ElseIf Me.ViewState("IsFromPostBack") = "True" Then
                ProcBtnUp() : If IsChildPage Then Session("BtnTriggered") = "BtnUp"
                Me.ViewState("IsFromPostBack") = "False" : Dim strScrId As String : strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
                Session(strScrId & "EntColl") = Nothing : Session(strScrId & "Dsflds") = Nothing
            Else
                ' Example: "True#btnHidden" splits into two parts, so IsFromEvent becomes "True"
                ' and focus moves to btnHidden. A value without "#" splits into one part and is
                ' kept unchanged.
                If Not IsNothing(Me.ViewState("IsFromEvent")) Then
                    Myarray = Me.ViewState("IsFromEvent").Split("#")
                    Select Case Myarray.Length
                        Case 0
                            Me.ViewState("IsFromEvent") = "False"
                        Case 1
                            Me.ViewState("IsFromEvent") = Myarray(0)
                        Case 2
                            Me.ViewState("IsFromEvent") = Myarray(0)
                            SetFocus(Myarray(1))
                    End Select
                End If
                ' Only in copy mode ("C") with a Process message does the answer matter here. "N"
                ' marks the action for cancelling. Otherwise, on a page with child pages, the
                ' current operation tag is saved in OprtnTagTemp and modify ("M") becomes the
                ' action to return to.
                If Me.ViewState("IsFromEvent") <> "True" Then
                    If ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("Process")) Then
                            If StrRtnMsg = "N" Then
                                blnIsServerCallFrmPB = True
                            ElseIf blnHasChildPage Then
                                Me.ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                Me.ViewState("PreTBAction") = "M"
                            End If
                        End If
                    End If
                    FnRetriveFromDs()
                    ' Cancelling resets the saved action to "Z" before ProcCancelAction runs. On a
                    ' view-type screen a saved "V" is also reset to "Z", and the toolbar is re-run
                    ' with that code.
                    If blnIsServerCallFrmPB Then
                        Me.ViewState("PreTBAction") = "Z"
                        ProcCancelAction()
                    ElseIf StrScrType = "V" And Me.ViewState("PreTBAction") = "V" Then
                        Me.ViewState("PreTBAction") = "Z"
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                        FnToolbarActions(Me.ViewState("PreTBAction"), True)
                    End If
                    ' Whatever path ran above, the operation tag and ToolTxt both end up equal to
                    ' PreTBAction, and only then is the page switched back to that action.
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                    Me.ToolTxt.Value = Me.ViewState("PreTBAction")
                    FnRecModifyStatus(True) : FnChangeToPreTBAction()
                Else
                    ' Clearing the flag makes the next message answer take the normal path instead
                    ' of being treated as coming from an event.
                    Me.ViewState("IsFromEvent") = "False"
                End If
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "UnLoad Event"
    ''' <summary>
    ''' Releases the page-level objects and values at the end of the request. Assigning Nothing
    ''' leaves a Boolean field False and a String field Nothing. strlang is cleared here too, so if
    ''' a later assignment throws, the error handler receives an empty language.
    ''' </summary>
    Private Sub Page_Unload(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try
            ActionTag = Nothing
            objErr = Nothing
            objTdll = Nothing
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
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub
#End Region

#Region "Address Server Click "
    Private Sub ADDAddress_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ADDAddress.ServerClick
        Try
            ' The stored address string is passed through FnChangeAttrib before the dialog script
            ' reads it from HDNHAddTr.
            HDNHAddTr.Value = FnChangeAttrib(HDNHAddTr.Value)
            ' View, "U" and "H" modes open the dialog read-only. This handler only ever sets the
            ' flag to "Y" and never clears it.
            If ToolTxt.Value = "V" Or ToolTxt.Value = "U" Or ToolTxt.Value = "H" Then HDNAddressRO.Value = "Y"
            ' The dialog gets the read-only flag as strtag and the address as str. Its returned
            ' str is written back into HDNHAddTr, so the new address reaches the server on the
            ' next postback, and focus returns to the address button.
            Dim StrAddressPopup As String = "<script language='javascript'>var objAdd=new Object(); var argobject=new Object();argobject.strtag=document.getElementById('HDNAddressRO').value; argobject.str=document.getElementById('HDNHAddTr').value; objAdd=window.showModalDialog('/Includes/UL_Address.aspx',argobject, 'dialogHeight: 270px; dialogWidth: 600px;edge: Sunken;directories=no;center: Yes;help: no;scrollbars=no; resizable: No; status: no;toolbar=no;menubar=no;location=no; modal=yes;titlebar=no;');document.getElementById('HDNHAddTr').value=objAdd.str;document.getElementById('ADDAddress').focus();</script>"
            Call Me.RegisterStartupScript("Address", StrAddressPopup)
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "Init Env Variables"
    ''' <summary>
    ''' Rebuilds the 24 environment entries (indices 0 to 23). ReDim discards any earlier contents.
    ''' Each entry is a Collection holding the value under key INNERTEXT and the variable name under
    ''' key NAME. Values come from the session, the hidden query-string field or fixed defaults,
    ''' such as "Z" for the operation tag and the session id as the unique id.
    ''' </summary>
    Private Sub procInitEntVar()
        Try
            ReDim ColnEntVar(23)
            ColnEntVar(0) = New Collection : ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT") : ColnEntVar(0).Add("evUsrId", "NAME")
            ColnEntVar(1) = New Collection : ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT") : ColnEntVar(1).Add("evJobRole", "NAME")
            ColnEntVar(2) = New Collection : ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT") : ColnEntVar(2).Add("evLogDt", "NAME")
            ColnEntVar(3) = New Collection : ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT") : ColnEntVar(3).Add("evLogTime", "NAME")
            ColnEntVar(4) = New Collection : ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), "INNERTEXT") : ColnEntVar(4).Add("evMnuId", "NAME")
            ColnEntVar(5) = New Collection : ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), "INNERTEXT") : ColnEntVar(5).Add("evScrId", "NAME")
            ColnEntVar(6) = New Collection : ColnEntVar(6).Add(CType("Z", String), "INNERTEXT") : ColnEntVar(6).Add("evOprtnTag", "NAME")
            ColnEntVar(7) = New Collection : ColnEntVar(7).Add(CType("", String), "INNERTEXT") : ColnEntVar(7).Add("evRecStatus", "NAME")
            ColnEntVar(8) = New Collection : ColnEntVar(8).Add(CType("", String), "INNERTEXT") : ColnEntVar(8).Add("evTaskName", "NAME")
            ColnEntVar(9) = New Collection : ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT") : ColnEntVar(9).Add("evBrId", "NAME")
            ColnEntVar(10) = New Collection : ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT") : ColnEntVar(10).Add("evBrName", "NAME")
            ColnEntVar(11) = New Collection : ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT") : ColnEntVar(11).Add("evBusnsDt", "NAME")
            ColnEntVar(12) = New Collection : ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT") : ColnEntVar(12).Add("evBrCyId", "NAME")
            ColnEntVar(13) = New Collection : ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT") : ColnEntVar(13).Add("evBrDefLangId", "NAME")
            ColnEntVar(14) = New Collection : ColnEntVar(14).Add(CType(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR), String), "INNERTEXT") : ColnEntVar(14).Add("evAccessRights", "NAME")
            ColnEntVar(15) = New Collection : ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT") : ColnEntVar(15).Add("evDateTime", "NAME")
            ColnEntVar(16) = New Collection : ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT") : ColnEntVar(16).Add("evUsrBrwLang", "NAME")
            ColnEntVar(17) = New Collection : ColnEntVar(17).Add(CType(Session.SessionID, String), "INNERTEXT") : ColnEntVar(17).Add("evGenUniqueID", "NAME")
            ColnEntVar(18) = New Collection : ColnEntVar(18).Add(CType("", String), "INNERTEXT") : ColnEntVar(18).Add("evOMSplValue", "NAME")
            ColnEntVar(19) = New Collection : ColnEntVar(19).Add(CType("", String), "INNERTEXT") : ColnEntVar(19).Add("evOMSessionValue", "NAME")
            ColnEntVar(20) = New Collection : ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT") : ColnEntVar(20).Add("evCmpName", "NAME")
            ColnEntVar(21) = New Collection : ColnEntVar(21).Add(CType("", String), "INNERTEXT") : ColnEntVar(21).Add("evRecModifiedStatus", "NAME")
            ColnEntVar(22) = New Collection : ColnEntVar(22).Add(CType("", String), "INNERTEXT") : ColnEntVar(22).Add("evModifiedBy", "NAME")
            ColnEntVar(23) = New Collection : ColnEntVar(23).Add(CType("", String), "INNERTEXT") : ColnEntVar(23).Add("evModifiedDate", "NAME")
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Child Page BtnUp Coding"
    ''' <summary>
    ''' Looks up the parent menu entry and queues a client-side FnLinkUp to it; when no parent row
    ''' comes back, nothing is queued. The first argument joins the screen id, the user id and the
    ''' time of day.
    ''' </summary>
    Private Sub ProcBtnUp()
        Try
            Dim objDs As New DataSet, strParentlink As String, StrScript As String, StrType As String, strLinkPath As String, StrMnuId As String
            objDs = ObjOmMgr.FnGetUpMenuDetl((FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session("evUsrId") + Now.TimeOfDay.ToString), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session("evUsrId"), Session("evJobRole"))
            If objDs.Tables.Count > 0 AndAlso objDs.Tables(0).Rows.Count > 0 Then
                With objDs.Tables(0).Rows(0)
                    ' HdnPageQryStrVal is temporarily replaced with the parent row's
                    ' "MId|ScrId|MenuPath|AccessRights" so that FnRetPageHdnVal reads the parent's
                    ' values while the link is built. It is restored afterwards. Restoring it
                    ' earlier would put the current screen's ids into the link.
                    StrMnuId = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = FnChkDBNull(.Item("MId"), "String").Trim + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("ScrId"), "String").Trim + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("MenuPath"), "String").Trim + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("AccessRights"), "String").Trim

                    strLinkPath = FnChkDBNull(.Item("link"), "String").Trim : StrType = FnChkDBNull(.Item("MnuType"), "String").Trim

                    ' Example: a parent with MnuType "M" is linked by its path alone. Any other
                    ' type gets the path plus "?ACR=…&MID=…&SCR=…&MPT=…", all taken from the
                    ' parent's values.
                    If StrType = "M" Then
                        StrParentLink = strLinkPath
                    Else
                        StrParentLink = strLinkPath & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                    End If
                    HdnPageQryStrVal.Value = StrMnuId
                End With
                StrScript = "<SCRIPT language='javascript'>FnLinkUp('" & StrParentLink & "')</SCRIPT>"
                Call RegisterStartupScript("UpMenu", StrScript)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

End Class
