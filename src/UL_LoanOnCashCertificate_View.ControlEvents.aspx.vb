Imports System.Web.UI.WebControls

Imports System.Data.SqlClient
Imports System.Configuration
Imports System.Web.UI
Imports System.Web
Imports System
Imports System.Web.UI.HtmlControls
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTErrorHandler

Partial Public Class UL_LoanOnCashCertificate_View
    Inherits System.Web.UI.Page

    'Declaring variables
    Dim strlang As String
    ''' <summary>
    ''' Holds no value set anywhere in this class; the error text that the error-message handler
    ''' checks is read from ViewState("StrRtnErrMsg") instead.
    ''' </summary>
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption, StrDetXmlSchema As String
    ''' <summary>
    ''' Field dataset handed to FnGetOMTaskGroup when a control event returns anything other than
    ''' "-1"; Page_Unload resets it to Nothing.
    ''' </summary>
    Dim dsFlds As DataSet
    ''' <summary>
    ''' Array of 24 Collections built by procInitEntVar, one per entity variable, each holding the
    ''' value under key "INNERTEXT" and the variable name under key "NAME".
    ''' </summary>
    Dim ColnEntVar() As Collection
    ''' <summary>
    ''' Compared with "V" in btnHdnErrMsg_ServerClick; together with a "V" PreTBAction it makes the
    ''' handler reset the toolbar action to "Z".
    ''' </summary>
    Dim StrScrType As String

    ''' <summary>
    ''' Read in btnHdnErrMsg_ServerClick; only when it is True does going back up the page also
    ''' record Session("BtnTriggered") = "BtnUp".
    ''' </summary>
    Dim IsChildPage As Boolean

    Protected WithEvents BtnParent As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents HDNCommon As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgvalue As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents PrevToolTxt As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents BTNADDRESS As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BTNInterestParameter As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BTNInterestRate As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '-----To Call OBJEvents============= Added for Retrieve
    Private Sub btnHidden_ServerClick(sender As Object, e As System.EventArgs) Handles btnHidden.ServerClick
        ' The stop flag is checked before the Try block, so a stopped page skips the retrieve
        ' event without touching the error page.
        If blnStopPageActions Then Exit Sub

        Try
            Dim strRetVal As Object
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            ' The button id and event name are passed as plain strings, and the result is compared
            ' only with the text "-1"; any other value, including empty, counts as a message case.
            strRetVal = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If Not strRetVal = "-1" Then
                ' Stores "True#" plus the control id so that btnHdnErrMsg_ServerClick can later
                ' split it on "#", restore focus to this control and skip refilling the form.
                ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
            Else
                ' On the "-1" path the form is refilled first, then the session values are
                ' assigned, and only then is the evOMSplValue entity variable checked, so a script
                ' set during this event is seen.
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()
                If Not FnRtnColValue("evOMSplValue") = "" Then
                    Dim strScrpt As String
                    strScrpt = FnRtnColValue("evOMSplValue")
                    ' The key "btnHidden" is given to RegisterStartupScript, so only one script
                    ' under that key is emitted per request.
                    RegisterStartupScript("btnHidden", strScrpt)
                End If
            End If
        Catch Exp As Exception
            ' Every handler in this class follows the same path: the exception is published, a
            ' language-aware message is stored in Session("TTErrMsg"), and the browser is sent to
            ' the shared error page.
            ExceptionManager.Publish(Exp)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    ''' <summary>
    ''' HdnErrMsgvalue decides the branch: "1" resets the toolbar, and any other value runs the GHU
    ''' toolbar action for the trimmed ToolTxt.
    ''' </summary>
    Private Sub btnGHUHidden_ServerClick(sender As Object, e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            If blnStopPageActions Then Exit Sub
            If HdnErrMsgvalue.Value = "1" Then
                ' Both ToolTxt and PrevToolTxt are set to "Z" before FnChangeToPreTBAction runs,
                ' so the previous and current toolbar states agree.
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim, False)
            End If

        Catch Exp As Exception
            ExceptionManager.Publish(Exp)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub BtnParent_ServerClick(sender As Object, e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ' The up processing runs first, and "BtnParent" is recorded in the session only if it
            ' finishes without throwing.
            ProcBtnUp()
            Session("BtnTriggered") = "BtnParent"
        Catch Exp As Exception
            ExceptionManager.Publish(Exp)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub BtnClose_ServerClick(sender As Object, e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch Exp As Exception
            ExceptionManager.Publish(Exp)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub btnGetIt_ServerClick(sender As Object, e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch Exp As Exception
            ExceptionManager.Publish(Exp)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    ''' <summary>
    ''' Runs after the client answers a message, with the answer in HdnErrMsgvalue ("Y", "N" or
    ''' other), and picks one of three paths: override a business-rule exception, return up after a
    ''' postback, or restore the form and previous toolbar action.
    ''' </summary>
    Private Sub btnHdnErrMsg_ServerClick(sender As Object, e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Dim blnCancelFlag As Boolean = False
            Dim strErrType As String = HdnErrMsgvalue.Value
            '-----------------------------------------------------------------------------------------------------------
            'Check the ErrorType and acts accordly
            If strErrType = "Y" And FnIsMsgTypeExist(UCase(ViewState("StrRtnErrMsg")), UCase("BRExceptions")) Then
                ' With the override flag set, the operation tag is put back to the previous
                ' toolbar action and that action is replayed with its second argument True.
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                ' The answer is cleared so a later postback does not reuse this "Y".
                HdnErrMsgvalue.Value = ""
                '-----------------------------------------------------------------------------------------------------------
                'If there is no error in Process Message type this controll is passed
            ElseIf ViewState("IsFromPostBack") = "True" Then
                ProcBtnUp()
                If IsChildPage Then
                    Session("BtnTriggered") = "BtnUp"
                End If
                ViewState("IsFromPostBack") = "False"
                ' The screen code from the hidden query-string field is the prefix of the
                ' per-screen session keys, so clearing "<SCR>EntColl" and "<SCR>Dsflds" drops only
                ' this screen's stored state.
                Dim strScrCode As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
                Session(strScrCode & "EntColl") = Nothing
                Session(strScrCode & "Dsflds") = Nothing
            Else
                '-------------------------------------------------------------------------------------------------------------------------
                'This part arised because when PrevtoolBar button is used the controls are purging of no values, so 
                'Refilling the form for tool bar actions
                If Not IsNothing(ViewState("IsFromEvent")) Then

                    Dim arr As String()
                    ' Example: "True#BTNADDRESS" splits into {"True", "BTNADDRESS"}; the flag
                    ' becomes "True" and focus goes back to BTNADDRESS. A value with two or more
                    ' "#" matches no case and is left as it is.
                    arr = ViewState("IsFromEvent").Split("#")

                    Select Case arr.Length
                        Case 0
                            ViewState("IsFromEvent") = "False"
                        Case 1
                            ViewState("IsFromEvent") = arr(0)
                        Case 2
                            ViewState("IsFromEvent") = arr(0)
                            SetFocus(arr(1))
                    End Select
                End If
                ' A flag that is still "True" after the split means the message came from a
                ' control event, so refilling is skipped and the flag is reset to "False" below.
                If Not ViewState("IsFromEvent") = "True" Then
                    If ToolTxt.Value = "C" Then
                        ' The cancel checks apply only when the toolbar is on "C" and the stored
                        ' message has the Process type; an "N" answer marks a cancel.
                        If FnIsMsgTypeExist(UCase(ViewState("StrRtnErrMsg")), UCase("Process")) Then
                            If strErrType = "N" Then
                                blnCancelFlag = True
                            Else
                                ' With any answer other than "N" and a child page, the current
                                ' operation tag is kept in OprtnTagTemp and the previous action is
                                ' forced to "M".
                                If blnHasChildPage Then
                                    ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                    ViewState("PreTBAction") = "M"
                                End If
                            End If
                        End If
                    End If
                    ' The form is refilled before the cancel or view handling, so those actions
                    ' work on restored field values.
                    FnRetriveFromDs() 'Refill the form from dataset fields

                    If blnCancelFlag Then
                        ' The previous action is set to "Z" before ProcCancelAction, so the lines
                        ' after it restore a "Z" toolbar.
                        ViewState("PreTBAction") = "Z"
                        ProcCancelAction()
                    ElseIf StrScrType = "V" And ViewState("PreTBAction") = "V" Then
                        ViewState("PreTBAction") = "Z"
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False) 'InnerText value Change
                        FnToolbarActions(ViewState("PreTBAction"), True)
                    End If
                    ' Whichever branch ran, the operation tag, ToolTxt and the modify status are
                    ' aligned with PreTBAction before the toolbar is switched back.
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False) 'InnerText value Change
                    ToolTxt.Value = ViewState("PreTBAction")
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()
                Else
                    ViewState("IsFromEvent") = "False"
                End If
            End If

        Catch Exp As Exception
            ExceptionManager.Publish(Exp)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub
    ''' <summary>
    ''' Page-level fields are set to Nothing at the end of each request; Boolean fields such as
    ''' blnAllowOverride and blnHasChildPage become False this way.
    ''' </summary>
    Private Sub Page_Unload(sender As Object, e As System.EventArgs) Handles Me.Unload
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
        Catch Exp As Exception
            ExceptionManager.Publish(Exp)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    ''' <summary>
    ''' Saves this page's state for a child window, then emits a script that opens each child page
    ''' listed in HDNCommon.
    ''' </summary>
    Private Sub btnChildMnu_ServerClick(sender As Object, e As System.EventArgs) Handles btnChildMnu.ServerClick

        Try
            ' The current toolbar action is stored under "<SCR>PrntTlBarAXN", and the parent menu
            ' and screen ids under "PrntIDs" as "MID|SCR".
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN") = ToolTxt.Value.Trim
            Session("PrntIDs") = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) & "|" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)

            ' The key fields go to the session and the dataset is filled before the session
            ' variables, entity collection and fields are stored, so each stored step sees the
            ' values from the one before.
            ProcAsgnKeyFldValToSes()
            FnAssignToDataset()

            FnAsgnSessionVar()
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

            ' Example: HDNCommon "P1|P2" builds "FnOpenWindow('P1','P2')"; each name is
            ' JavaScript-string encoded, and only the last one closes the call with ")".
            Dim strChildPgs As String() = FnSplit(HDNCommon.Value, "|")
            Dim strScript As String = "FnOpenWindow("
            For IntCnt As Integer = 0 To strChildPgs.Length - 1
                If Not IntCnt = (strChildPgs.Length - 1) Then
                    strScript = strScript & "'" & HttpUtility.JavaScriptStringEncode(strChildPgs(IntCnt)) & "',"
                Else
                    strScript = strScript & "'" & HttpUtility.JavaScriptStringEncode(strChildPgs(IntCnt)) & "')"
                End If
            Next
            ' The list is cleared so the next postback does not open the same child windows again.
            HDNCommon.Value = ""
            Dim strScript1 As String = "<SCRIPT language='javascript'>" & strScript & "</SCRIPT>"

            RegisterStartupScript("OpenChildPage", strScript1)
        Catch Exp As Exception
            ExceptionManager.Publish(Exp)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    '-----To call OBJEvents ============= Added for BTNADDRESS ---
    Private Sub BTNADDRESS_ServerClick(sender As Object, e As System.EventArgs) Handles BTNADDRESS.ServerClick

        ' Works like the retrieve handler, except that on the "-1" path HDNAddressHdn is passed
        ' through FnChangeAttribute after the refill and focus returns to the address button.
        Try
            Dim strRetVal As Object
            BTNADDRESS.Attributes.Add("OnServerClick", "fnOnProcessStart();")

            strRetVal = FnUIEventRtnFuncs("BTNADDRESS", "ServerClick")
            ' "True#BTNADDRESS" is read back by btnHdnErrMsg_ServerClick to restore focus to this
            ' button.
            If Not strRetVal = "-1" Then
                ViewState("IsFromEvent") = "True#BTNADDRESS"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
            Else
                FnRetriveFromDs()
                HDNAddressHdn.Value = FnChangeAttribute(HDNAddressHdn.Value)
                FnAssgnSessValFrmOM()
                If Not FnRtnColValue("evOMSplValue") = "" Then
                    Dim strScrpt As String
                    strScrpt = FnRtnColValue("evOMSplValue")
                    RegisterStartupScript("BTNADDRESS", strScrpt)
                End If
                SetFocus("BTNADDRESS")
            End If
        Catch Exp As Exception
            ExceptionManager.Publish(Exp)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub
    '-----To call OBJEvents ============= Added for BTNInterestParameter ---
    Private Sub BTNInterestParameter_ServerClick(sender As Object, e As System.EventArgs) Handles BTNInterestParameter.ServerClick

        ' Same flow as the address button, but on the "-1" path HDNIntParam is passed through
        ' FnChangeAttribute and focus goes to the interest parameter button.
        Try
            Dim strRetVal As Object
            BTNInterestParameter.Attributes.Add("OnServerClick", "fnOnProcessStart();")

            strRetVal = FnUIEventRtnFuncs("BTNInterestParameter", "ServerClick")
            If Not strRetVal = "-1" Then
                ViewState("IsFromEvent") = "True#BTNInterestParameter"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
            Else
                FnRetriveFromDs()
                HDNIntParam.Value = FnChangeAttribute(HDNIntParam.Value)
                FnAssgnSessValFrmOM()
                If Not FnRtnColValue("evOMSplValue") = "" Then
                    Dim strScrpt As String
                    strScrpt = FnRtnColValue("evOMSplValue")
                    RegisterStartupScript("BTNInterestParameter", strScrpt)
                End If
                SetFocus("BTNInterestParameter")
            End If
        Catch Exp As Exception
            ExceptionManager.Publish(Exp)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub
    '-----To call OBJEvents ============= Added for BTNInterestRate ---
    Private Sub BTNInterestRate_ServerClick(sender As Object, e As System.EventArgs) Handles BTNInterestRate.ServerClick

        ' Same flow as the other object-event buttons; on the "-1" path no hidden field changes,
        ' and focus returns to the interest rate button.
        Try
            Dim strRetVal As Object
            BTNInterestRate.Attributes.Add("OnServerClick", "fnOnProcessStart();")

            strRetVal = FnUIEventRtnFuncs("BTNInterestRate", "ServerClick")
            If Not strRetVal = "-1" Then
                ViewState("IsFromEvent") = "True#BTNInterestRate"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
            Else
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()
                If Not FnRtnColValue("evOMSplValue") = "" Then
                    Dim strScrpt As String
                    strScrpt = FnRtnColValue("evOMSplValue")
                    RegisterStartupScript("BTNInterestRate", strScrpt)
                End If
                SetFocus("BTNInterestRate")
            End If
        Catch Exp As Exception
            ExceptionManager.Publish(Exp)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub
    ''' <summary>
    ''' Builds the 24 entity variables from the session, the hidden query-string field and fixed
    ''' defaults; an exception is rethrown, so the caller's handler deals with it.
    ''' </summary>
    Private Sub procInitEntVar()
        Try
            'Setting values to entvars
            ReDim ColnEntVar(23)
            ' Collection.Add takes the item first and the key second, so each pair is read back by
            ' the keys "INNERTEXT" and "NAME".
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
            ' The menu id (index 4), screen id (index 5) and access rights (index 14) come from
            ' HdnPageQryStrVal, not from the session.
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), "INNERTEXT")
            ColnEntVar(4).Add("evMnuId", "NAME")
            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), "INNERTEXT")
            ColnEntVar(5).Add("evScrId", "NAME")
            ColnEntVar(6) = New Collection
            ' The operation tag starts at "Z", the same value the handlers above use to reset the
            ' toolbar.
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
            ' The session id is stored as evGenUniqueID, so the value stays the same across
            ' requests in one session.
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT")
            ColnEntVar(17).Add("evGenUniqueID", "NAME")

            ColnEntVar(18) = New Collection
            ' evOMSplValue starts empty; the control event handlers emit a startup script only
            ' when it holds a non-empty value.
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
        Catch ex As Exception
            Throw
        End Try
    End Sub

End Class
