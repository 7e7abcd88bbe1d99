' Server-side handlers for the page's toolbar buttons, hidden message-reply button and data
' controls, all on one partial page class. Each handler hands its work to helpers defined
' elsewhere in the class. Each one ends the same way on error: it publishes the exception, stores
' a localized message in Session("TTErrMsg") and redirects to the shared error page. The control
' handlers first ask FnUIEventRtnFuncs whether a message must be shown. If so, they record
' "True#<control>" in ViewState("IsFromEvent") and stop. The later btnHdnErrMsg postback reads
' that flag back, restores focus to the control and decides between the override, cancel and
' toolbar paths.
Option Strict Off
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Configuration
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONO.SAM

Imports WELNONO.DAL_WELNONO

Partial Public Class UL_LON_SecTDS
    Inherits System.Web.UI.Page
#Region "Global Variable Declaration"

    'Variables to get the data returned from the From & To Date Validation functions
#End Region

    ''' <summary>
    ''' ProcBtnUp runs before Session("BtnTriggered") is set, so if it throws, the parent trigger is
    ''' never recorded.
    ''' </summary>
    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ProcBtnUp()
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            'Publish Exception
            ExceptionManager.Publish(ex)
            ' In VB the Catch block fills the Err object, so Err.Number and Err.Description
            ' describe the caught exception; strlang supplies the language for the message text.
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnClose_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ex As Exception
            'Publish Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' btnGetIt has no flag or session bookkeeping of its own; FnGetIt does the whole job.
    ''' </summary>
    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch ex As Exception
            'Publish Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the client posts back the user's answer to a message, which is held in
    ''' HdnErrMsgvalue. The checks run in a fixed order: override answer, then pending postback,
    ''' then the event flag, then the toolbar follow-up. Each earlier branch exits before the later
    ''' ones.
    ''' </summary>
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Dim StrSplValue As String
        Dim blnIsErrOk As Boolean = False
        Try
            StrSplValue = HdnErrMsgvalue.Value

            ' VB And does not short-circuit, so FnIsMsgTypeExist runs even when the answer is not
            ' "Y". On "Y" with a BRExceptions message, blnAllowOverride is set and the previous
            ' toolbar action is replayed. The hidden answer is then cleared so a later postback
            ' cannot replay it again.
            If StrSplValue = "Y" And (FnIsMsgTypeExist(UCase(ViewState("StrRtnErrMsg")), UCase("BRExceptions"))) Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""
                Exit Sub
            End If

            ' With Option Strict Off, a missing ViewState entry compared to "True" is False, so
            ' this path needs an explicit earlier assignment. After ProcBtnUp, the flag is reset
            ' and the screen's cached entity collection and field set are dropped from Session.
            If ViewState("IsFromPostBack") = "True" Then
                ProcBtnUp()
                If IsChildPage = True Then
                    Session("BtnTriggered") = "BtnUp"
                End If
                ViewState("IsFromPostBack") = "False"
                Dim StrScrId As String
                ' The screen id taken from the hidden query-string value prefixes the Session
                ' keys, giving keys such as "<scr>EntColl" and "<scr>Dsflds".
                StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
                Session(StrScrId & "EntColl") = Nothing
                Session(StrScrId & "Dsflds") = Nothing
                Exit Sub
            End If

            ' The control handlers store the flag as "True#<control>". For example,
            ' "True#TXTCusID" splits into two parts, so the flag becomes "True" and focus returns
            ' to TXTCusID. A plain "True" gives one part and is kept as is. With three or more
            ' parts no case matches, so the stored value stays unchanged and is not equal to
            ' "True".
            If Not IsNothing(ViewState("IsFromEvent")) Then
                Dim strarr() As String
                strarr = ViewState("IsFromEvent").Split("#")
                Select Case strarr.Length
                    Case 0
                        ViewState("IsFromEvent") = "False"
                    Case 1
                        ViewState("IsFromEvent") = strarr(0)
                    Case 2
                        ViewState("IsFromEvent") = strarr(0)
                        SetFocus(strarr(1))
                End Select
            End If

            '                    There is no need to validate the processing information after Validation
            '                    The processing information gets vaidated at the Time of fetching the record
            If ViewState("IsFromEvent") <> "True" Then  'Not from Event so it must be from Toolbar
                ' On Close with a Process-type message, an "N" answer marks the record for
                ' cancelling below. Otherwise, a page with a child page keeps its current
                ' operation tag in OprtnTagTemp and is switched to the "M" action.
                If ToolTxt.Value = "C" Then  'Close operation
                    If FnIsMsgTypeExist(UCase(ViewState("StrRtnErrMsg")), UCase("Process")) Then
                        If StrSplValue = "N" Then
                            blnIsErrOk = True
                        ElseIf blnHasChildPage = True Then
                            ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                            ViewState("PreTBAction") = "M"
                        End If
                    End If
                End If
                ' The fields are reloaded from the dataset before any branch changes the action,
                ' so the cancel and view branches work on current values.
                FnRetriveFromDs()
                If blnIsErrOk = True Then
                    ' PreTBAction is set to "Z" before ProcCancelAction runs, and the lines after
                    ' the If reuse that value.
                    ViewState("PreTBAction") = "Z"
                    ProcCancelAction()
                ElseIf StrScrType = "V" And ViewState("PreTBAction") = "V" Then
                    ViewState("PreTBAction") = "Z"
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                    FnToolbarActions(ViewState("PreTBAction"), True)
                End If
                ' Every toolbar branch ends here. The operation tag column and ToolTxt both take
                ' the possibly changed PreTBAction, so the value posted next time matches what was
                ' applied.
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                ToolTxt.Value = ViewState("PreTBAction")
                FnRecModifyStatus(True)
                FnChangeToPreTBAction()

            Else
                '                    from event.. so reset the isFromEvent
                ViewState("IsFromEvent") = "False"
            End If
        Catch ex As Exception
            'Publish Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Clears the page-level fields at the end of each request. Boolean fields assigned Nothing
    ''' become False, and strings and objects become Nothing.
    ''' </summary>
    Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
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
            'Publish Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Before the child window is opened, the parent's toolbar action is saved under
    ''' "&lt;scr&gt;PrntTlBarAXN" and its ids are saved as "MID|SCR" in Session("PrntIDs"). Key
    ''' values, the dataset, session variables, the entity collection and the field set are stored
    ''' next. All of this is in place before the response sends the script that opens the child.
    ''' </summary>
    Private Sub btnChildMnu_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChildMnu.ServerClick
        Try
            Dim StrScriptStr As String
            Dim i As Integer
            Dim ArrPageNames() As String
            Dim StrChildFunStr As String
            'Adding the Child Page Toolbar action in Session
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN") = ToolTxt.Value.Trim()
            Session("PrntIDs") = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) & "|" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            ProcAsgnKeyFldValToSes()
            FnAssignToDataset()
            FnAsgnSessionVar()
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

            'Setting the scripts for Opening the child Page
            ArrPageNames = FnSplit(HDNCommon.Value, "|")
            StrChildFunStr = "FnOpenWindow("
            For i = 0 To ArrPageNames.Length - 1
                If Not (i = ArrPageNames.Length - 1) Then
                    StrChildFunStr = StrChildFunStr + "'" + System.Web.HttpUtility.JavaScriptStringEncode(ArrPageNames(i)) + "',"
                Else
                    StrChildFunStr = StrChildFunStr + "'" + System.Web.HttpUtility.JavaScriptStringEncode(ArrPageNames(i)) + "')"
                End If
            Next
            ' HDNCommon is cleared so the same child pages are not opened again on the next
            ' postback.
            HDNCommon.Value = ""
            StrScriptStr = "<SCRIPT language='javascript'>" + StrChildFunStr + "</SCRIPT>"
            ' The script is registered under the key "OpenChildPage"; a second registration with
            ' that key in the same request is ignored.
            RegisterStartupScript("OpenChildPage", StrScriptStr)
        Catch ex As Exception
            'Publish Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' This pattern is shared by the control handlers below, which differ only in the control name
    ''' and in optional hidden-field steps. The client attribute is re-added on every event.
    ''' </summary>
    Private Sub TXTCusID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXTCusID.TextChanged
        Dim RtnValue As Object
        Dim StrSplValue As String
        Try
            TXTCusID.Attributes.Add("OnTextChanged", "fnOnProcessStart();")

            ' The return value is compared late-bound under Option Strict Off. Any value other
            ' than "-1" means a message must be shown: the flag carries the control name for
            ' btnHdnErrMsg, and the handler returns before any data is retrieved.
            RtnValue = FnUIEventRtnFuncs("TXTCusID", "TextChanged")
            If RtnValue <> "-1" Then
                ViewState("IsFromEvent") = "True#TXTCusID"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If

            ' On the normal path, the page fields are reloaded, session values are copied back
            ' from the OM, and a non-empty evOMSplValue is emitted as a startup script keyed by
            ' the control's name.
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            If FnRtnColValue("evOMSplValue") <> "" Then
                StrSplValue = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("TXTCusID", StrSplValue)
            End If
            ' Focus goes back to the control that raised the event, as it does in the message path
            ' through btnHdnErrMsg.
            SetFocus("TXTCusID")
        Catch ex As Exception
            'Publish Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as TXTCusID, with one added step for the address hidden field.
    ''' </summary>
    Private Sub BTNADDRESS_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNADDRESS.ServerClick
        Dim RtnValue As Object
        Dim StrSplValue As String
        Try
            BTNADDRESS.Attributes.Add("OnServerClick", "fnOnProcessStart();")

            RtnValue = FnUIEventRtnFuncs("BTNADDRESS", "ServerClick")
            If RtnValue <> "-1" Then
                ViewState("IsFromEvent") = "True#BTNADDRESS"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If

            FnRetriveFromDs()
            ' HDNAddressHdn is rewritten by FnChangeAttribute after the dataset reload and before
            ' the OM session values are assigned.
            HDNAddressHdn.Value = FnChangeAttribute(HDNAddressHdn.Value)
            FnAssgnSessValFrmOM()
            If FnRtnColValue("evOMSplValue") <> "" Then
                StrSplValue = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("BTNADDRESS", StrSplValue)
            End If
            SetFocus("BTNADDRESS")
        Catch ex As Exception
            'Publish Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as TXTCusID; the flag "True#CHKAcctLevelAdd" restores focus to the checkbox after
    ''' a message.
    ''' </summary>
    Private Sub CHKAcctLevelAdd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHKAcctLevelAdd.CheckedChanged
        Dim RtnValue As Object
        Dim StrSplValue As String
        Try
            CHKAcctLevelAdd.Attributes.Add("OnCheckedChanged", "fnOnProcessStart();")

            RtnValue = FnUIEventRtnFuncs("CHKAcctLevelAdd", "CheckedChanged")
            If RtnValue <> "-1" Then
                ViewState("IsFromEvent") = "True#CHKAcctLevelAdd"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If

            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            If FnRtnColValue("evOMSplValue") <> "" Then
                StrSplValue = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("CHKAcctLevelAdd", StrSplValue)
            End If
            SetFocus("CHKAcctLevelAdd")
        Catch ex As Exception
            'Publish Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as BTNADDRESS, using the interest-parameter hidden field.
    ''' </summary>
    Private Sub BTNInterestParameter_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNInterestParameter.ServerClick
        Dim RtnValue As Object
        Dim StrSplValue As String
        Try
            BTNInterestParameter.Attributes.Add("OnServerClick", "fnOnProcessStart();")

            RtnValue = FnUIEventRtnFuncs("BTNInterestParameter", "ServerClick")
            If RtnValue <> "-1" Then
                ViewState("IsFromEvent") = "True#BTNInterestParameter"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If

            FnRetriveFromDs()
            ' HDNIntParam is passed through FnChangeAttribute at the same point in the sequence as
            ' HDNAddressHdn.
            HDNIntParam.Value = FnChangeAttribute(HDNIntParam.Value)
            FnAssgnSessValFrmOM()
            If FnRtnColValue("evOMSplValue") <> "" Then
                StrSplValue = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("BTNInterestParameter", StrSplValue)
            End If
            SetFocus("BTNInterestParameter")
        Catch ex As Exception
            'Publish Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as TXTCusID with no hidden-field step; the startup script key is the button name.
    ''' </summary>
    Private Sub BTNRepaymentCalc_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNRepaymentCalc.ServerClick
        Dim RtnValue As Object
        Dim StrSplValue As String
        Try
            BTNRepaymentCalc.Attributes.Add("OnServerClick", "fnOnProcessStart();")

            RtnValue = FnUIEventRtnFuncs("BTNRepaymentCalc", "ServerClick")
            If RtnValue <> "-1" Then
                ViewState("IsFromEvent") = "True#BTNRepaymentCalc"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If

            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            If FnRtnColValue("evOMSplValue") <> "" Then
                StrSplValue = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("BTNRepaymentCalc", StrSplValue)
            End If
            SetFocus("BTNRepaymentCalc")
        Catch ex As Exception
            'Publish Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as BTNRepaymentCalc; only the control name in the flag, script key and focus
    ''' changes.
    ''' </summary>
    Private Sub BTNRepaymentSch_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNRepaymentSch.ServerClick
        Dim RtnValue As Object
        Dim StrSplValue As String
        Try
            BTNRepaymentSch.Attributes.Add("OnServerClick", "fnOnProcessStart();")

            RtnValue = FnUIEventRtnFuncs("BTNRepaymentSch", "ServerClick")
            If RtnValue <> "-1" Then
                ViewState("IsFromEvent") = "True#BTNRepaymentSch"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If

            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            If FnRtnColValue("evOMSplValue") <> "" Then
                StrSplValue = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("BTNRepaymentSch", StrSplValue)
            End If
            SetFocus("BTNRepaymentSch")
        Catch ex As Exception
            'Publish Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as BTNRepaymentCalc; a pending message leaves "True#BTNInterestRate" for
    ''' btnHdnErrMsg to split.
    ''' </summary>
    Private Sub BTNInterestRate_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNInterestRate.ServerClick
        Dim RtnValue As Object
        Dim StrSplValue As String
        Try
            BTNInterestRate.Attributes.Add("OnServerClick", "fnOnProcessStart();")

            RtnValue = FnUIEventRtnFuncs("BTNInterestRate", "ServerClick")
            If RtnValue <> "-1" Then
                ViewState("IsFromEvent") = "True#BTNInterestRate"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If

            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            If FnRtnColValue("evOMSplValue") <> "" Then
                StrSplValue = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("BTNInterestRate", StrSplValue)
            End If
            SetFocus("BTNInterestRate")
        Catch ex As Exception
            'Publish Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
End Class
