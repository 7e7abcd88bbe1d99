Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTErrorHandler
Imports System.Web.UI.WebControls
Imports WELNONO.JewelLoanBAL
Imports WELNONOFRW
Imports WELNONOFRW.FRW.TTDB
Imports WELNONOFRW.FRW.TTSession
Imports WELNONOFRW.FRW.TTException
Imports WELNONOFRW.FRW.WELNONOException
Imports WELNONO.ExceptionHandler.BusinessLogicException
Imports WELNONO.ExceptionHandler.ApplicationException
Imports WELNONO.ExceptionHandler.DataAccessException
Imports System.Web

Partial Public Class UL_JewelLoan_Add
    Inherits System.Web.UI.Page

#Region "User Events"

    ''' <summary>
    ''' Runs when the hidden error-message button posts back. It either replays the pending toolbar
    ''' action as an override, finishes a child-page return, consumes the marker left by a control
    ''' event, or restores the previous toolbar action after a message.
    ''' </summary>
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Dim strHdnErrMsgvalue As String
        Dim blnAllowOverride As Boolean = False
        Dim StrChild As String
        Dim CmnMsgArray() As String

        Try
            blnAllowOverride = False
            strHdnErrMsgvalue = HdnErrMsgvalue.Value
            ' Both sides are upper-cased, so the message-type check ignores case. The And operator
            ' evaluates both operands, so FnIsMsgTypeExist runs even when the hidden value is not
            ' "Y".
            If strHdnErrMsgvalue = "Y" And FnIsMsgTypeExist(UCase(Me.ViewState("StrRtnErrMsg")), UCase("BRExceptions")) Then
                ' This sets the page field, which is a different variable from the local
                ' blnAllowOverride declared above. The local one stays False on this branch.
                Me.blnAllowOverride = True
                Me.FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                ' Replays the toolbar action still held in ToolTxt with its second argument True,
                ' after the operation tag has been set back to the previous action.
                Me.FnToolbarActions(ToolTxt.Value.Trim, True)
                ' Emptying the flag here keeps the next postback from applying the override again.
                HdnErrMsgvalue.Value = ""
            Else
                ' The "True" marker is consumed once. ProcBtnUp runs, and the marker is then set
                ' to "False" so a later postback takes the normal path.
                If Me.ViewState("IsFromPostBack") = "True" Then
                    Me.ProcBtnUp()
                    If IsChildPage Then
                        Session("BtnTriggered") = "BtnUp"
                    End If
                    Me.ViewState("IsFromPostBack") = "False"
                    ' The session keys are the screen ID from the hidden query-string field with
                    ' "EntColl" or "Dsflds" appended. Clearing both drops this screen's stored
                    ' entity collection and dataset.
                    StrChild = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
                    Session(StrChild + "EntColl") = Nothing
                    Session(StrChild + "Dsflds") = Nothing

                    Exit Sub
                ElseIf Not IsNothing(Me.ViewState("IsFromEvent")) Then
                    ' Control handlers store markers such as "True#TXTCusID". Splitting that gives
                    ' two parts, so the ViewState entry becomes "True" and focus moves to
                    ' TXTCusID. A marker without "#" is kept as its single part.
                    CmnMsgArray = Me.ViewState("IsFromEvent").Split("#")
                    Select Case CmnMsgArray.Length
                        Case 0
                            Me.ViewState("IsFromEvent") = "False"
                            Exit Select
                        Case 1
                            Me.ViewState("IsFromEvent") = CmnMsgArray(0)
                            Exit Select
                        Case 2
                            Me.ViewState("IsFromEvent") = CmnMsgArray(0)
                            Me.SetFocus(CmnMsgArray(1))
                            Exit Select
                        Case Else
                    End Select
                End If
                ' The "True" left by the split above sends control to the Else branch, which
                ' resets the marker. Any other value restores the form.
                If Me.ViewState("IsFromEvent") <> "True" Then
                    'start-code added for bug id:39111
                    If ToolTxt.Value = "C" Then
                        ' This applies only to the "C" toolbar action when the returned message
                        ' includes the Process type. Other actions skip straight to reloading the
                        ' controls.
                        If FnIsMsgTypeExist(UCase(Me.ViewState("StrRtnErrMsg")), UCase("Process")) Then
                            ' The three screen IDs are compared against the evScrId value from the
                            ' entity collection. A match forces a cancel whatever the hidden value
                            ' holds.
                            If (Me.FnRtnColValue("evScrId") = "LS11" Or Me.FnRtnColValue("evScrId") = "LS14" Or Me.FnRtnColValue("evScrId") = "LS15") Then
                                blnAllowOverride = True
                            ElseIf strHdnErrMsgvalue = "N" Then
                                blnAllowOverride = True
                            ElseIf blnHasChildPage Then
                                Me.ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                Me.ViewState("PreTBAction") = "M"
                            End If

                        End If
                    End If
                    'End--code added for bug id:39111
                    Me.FnRetriveFromDs()
                    ' A forced cancel sets the previous action to "Z" before ProcCancelAction
                    ' runs. The lines after the If then write "Z" into evOprtnTag and ToolTxt.
                    If blnAllowOverride Then
                        Me.ViewState("PreTBAction") = "Z"
                        Me.ProcCancelAction()
                    ElseIf StrScrType = "V" And Me.ViewState("PreTBAction") = "V" Then
                        Me.ViewState("PreTBAction") = "Z"
                        Me.FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                        Me.FnToolbarActions(Me.ViewState("PreTBAction"), True)
                    End If
                    ' Every non-event path ends here. The operation tag, the toolbar text box and
                    ' the modify status all follow PreTBAction, and then FnChangeToPreTBAction
                    ' runs.
                    Me.FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                    ToolTxt.Value = Me.ViewState("PreTBAction")
                    Me.FnRecModifyStatus(True)
                    Me.FnChangeToPreTBAction()
                Else
                    Me.ViewState("IsFromEvent") = "False"
                End If
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            ' Err().Number and Err().Description are the values Visual Basic fills in when the
            ' Catch block is entered. The message goes into session for the error page the next
            ' line redirects to.
            Session("TTErrMsg") = TTException.GetErrMsg(Err().Number, Err().Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    ''' <summary>
    ''' Drops the page's references when the request ends. Setting a Boolean field to Nothing gives
    ''' it False, and setting a String field to Nothing leaves it as Nothing.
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
            Session("TTErrMsg") = TTException.GetErrMsg(Err().Number, Err().Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    ''' <summary>
    ''' Saves the current form state into session and then emits a startup script that opens a child
    ''' window. The arguments for that window come from HDNCommon.
    ''' </summary>
    Private Sub btnChildMnu_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChildMnu.ServerClick
        Dim j, i As Integer
        Dim strShowMdlScript As String
        Dim StrChildMnu As String
        Dim CmnMsgArray() As String

        Try
            ' The key is the screen ID with "PrntTlBarAXN" appended. It records the parent's
            ' toolbar action so it can be read back after the child page closes.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + "PrntTlBarAXN") = ToolTxt.Value.Trim
            ' Stores the menu ID and the screen ID of this page, joined by "|".
            Session("PrntIDs") = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) + "|" + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            ' These five calls copy key values, the dataset, session variables, the entity
            ' collection and the field dataset into session before the child opens. The child
            ' reads them from session, since it gets no postback of this form.
            Me.ProcAsgnKeyFldValToSes()
            Me.FnAssignToDataset()
            Me.FnAsgnSessionVar()
            Me.AsgnEntColintoStorage()
            Me.AsgnDsfldsintoSession()
            ' Each piece becomes one quoted script argument. If FnSplit yields a, b and c, the
            ' loop builds FnOpenWindow('a','b','c').
            CmnMsgArray = FnSplit(HDNCommon.Value, "|")
            StrChildMnu = "FnOpenWindow("
            j = CmnMsgArray.Length - 1
            For i = 0 To j
                If i = CmnMsgArray.Length - 1 Then
                    ' JavaScriptStringEncode escapes quotes and backslashes in each piece, so a
                    ' value cannot break out of its string literal. The last piece closes the call
                    ' with ")" instead of ",".
                    StrChildMnu = StrChildMnu + "'" + HttpUtility.JavaScriptStringEncode(CmnMsgArray(i)) + "')"
                Else
                    StrChildMnu = StrChildMnu + "'" + HttpUtility.JavaScriptStringEncode(CmnMsgArray(i)) + "',"
                End If
            Next
            ' Emptying the hidden field keeps a later postback from opening the same child again.
            HDNCommon.Value = ""
            strShowMdlScript = "<SCRIPT language='javascript'>" + StrChildMnu + "</SCRIPT>"
            ' The "OpenChildPage" key registers one opening script per request.
            RegisterStartupScript("OpenChildPage", strShowMdlScript)

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err().Number, Err().Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Customer ID change handler. The six control handlers below follow the same pattern and
    ''' differ only in the control name and, for two buttons, a hidden field rewritten after the
    ''' reload.
    ''' </summary>
    Private Sub TXTCusID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXTCusID.TextChanged
        Dim UIEventRet As Object
        Dim SplValueOM As String

        Try
            TXTCusID.Attributes.Add("OnTextChanged", "fnOnProcessStart();")
            UIEventRet = FnUIEventRtnFuncs("TXTCusID", "TextChanged")
            ' A result other than "-1" means a message must be shown. The marker "True#TXTCusID"
            ' lets btnHdnErrMsg_ServerClick put focus back on this box after the message, and the
            ' handler stops here.
            If UIEventRet <> "-1" Then
                Me.ViewState("IsFromEvent") = "True#TXTCusID"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            Else
                ' On "-1" the controls are filled again from dsFlds, and session values supplied
                ' through FnAssgnSessValFrmOM are then applied.
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()
            End If
            ' A non-empty evOMSplValue is sent to the browser as a startup script, registered
            ' under the control's name as its key.
            If Not Me.FnRtnColValue("evOMSplValue") = "" Then
                SplValueOM = Me.FnRtnColValue("evOMSplValue")
                RegisterStartupScript("TXTCusID", SplValueOM)
            End If
            SetFocus("TXTCusID")
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err().Number, Err().Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    Private Sub BTNAddress_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNAddress.ServerClick
        Dim UIEventRet As Object
        Dim SplValueOM As String

        Try
            BTNAddress.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            UIEventRet = FnUIEventRtnFuncs("BTNADDRESS", "ServerClick")
            If UIEventRet <> "-1" Then
                Me.ViewState("IsFromEvent") = "True#BTNAddress"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            Else
                FnRetriveFromDs()
                ' This must follow FnRetriveFromDs. That call refills HDNAddressHdn from the
                ' TBLCONTROL row, which would overwrite a value set earlier.
                HDNAddressHdn.Value = FnChangeAttribute(HDNAddressHdn.Value)
                FnAssgnSessValFrmOM()
            End If
            If Not Me.FnRtnColValue("evOMSplValue") = "" Then
                SplValueOM = Me.FnRtnColValue("evOMSplValue")
                RegisterStartupScript("BTNADDRESS", SplValueOM)
            End If
            SetFocus("BTNADDRESS")
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err().Number, Err().Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern for the sanction amount box. The marker is "True#TTCSanctionAmt", so focus
    ''' comes back to this box after a message.
    ''' </summary>
    Private Sub TTCSanctionAmt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TTCSanctionAmt.TextChanged
        Dim UIEventRet As Object
        Dim SplValueOM As String

        Try
            TTCSanctionAmt.Attributes.Add("OnTextChanged", "fnOnProcessStart();")
            UIEventRet = FnUIEventRtnFuncs("TTCSanctionAmt", "TextChanged")
            If UIEventRet <> "-1" Then
                Me.ViewState("IsFromEvent") = "True#TTCSanctionAmt"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            Else
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()
            End If
            If Not Me.FnRtnColValue("evOMSplValue") = "" Then
                SplValueOM = Me.FnRtnColValue("evOMSplValue")
                RegisterStartupScript("TTCSanctionAmt", SplValueOM)
            End If
            SetFocus("TTCSanctionAmt")
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err().Number, Err().Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern for the account-level check box, with focus returning to it after a message or
    ''' a reload.
    ''' </summary>
    Private Sub CHKAcctLevelAdd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHKAcctLevelAdd.CheckedChanged
        Dim UIEventRet As Object
        Dim SplValueOM As String

        Try
            CHKAcctLevelAdd.Attributes.Add("OnCheckedChanged", "fnOnProcessStart();")
            UIEventRet = FnUIEventRtnFuncs("CHKAcctLevelAdd", "CheckedChanged")
            If UIEventRet <> "-1" Then
                Me.ViewState("IsFromEvent") = "True#CHKAcctLevelAdd"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            Else
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()
            End If
            If Not Me.FnRtnColValue("evOMSplValue") = "" Then
                SplValueOM = Me.FnRtnColValue("evOMSplValue")
                RegisterStartupScript("CHKAcctLevelAdd", SplValueOM)
            End If
            SetFocus("CHKAcctLevelAdd")
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err().Number, Err().Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern for the option drop-down. Its reload also reselects the stored JLOptionChg
    ''' value in the list.
    ''' </summary>
    Private Sub CBOJLOptionChg_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBOJLOptionChg.SelectedIndexChanged
        Dim UIEventRet As Object
        Dim SplValueOM As String

        Try
            CBOJLOptionChg.Attributes.Add("OnSelectedIndexChanged", "fnOnProcessStart();")
            UIEventRet = FnUIEventRtnFuncs("CBOJLOptionChg", "SelectedIndexChanged")
            If UIEventRet <> "-1" Then
                Me.ViewState("IsFromEvent") = "True#CBOJLOptionChg"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            Else
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()
            End If
            If Not Me.FnRtnColValue("evOMSplValue") = "" Then
                SplValueOM = Me.FnRtnColValue("evOMSplValue")
                RegisterStartupScript("CBOJLOptionChg", SplValueOM)
            End If
            SetFocus("CBOJLOptionChg")
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err().Number, Err().Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern for the interest-parameter button. Its hidden field is rewritten after the
    ''' reload.
    ''' </summary>
    Private Sub BTNInterestParameter_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNInterestParameter.ServerClick
        Dim UIEventRet As Object
        Dim SplValueOM As String

        Try
            BTNInterestParameter.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            UIEventRet = FnUIEventRtnFuncs("BTNInterestParameter", "ServerClick")
            If UIEventRet <> "-1" Then
                Me.ViewState("IsFromEvent") = "True#BTNInterestParameter"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            Else
                FnRetriveFromDs()
                ' As with the address button, the hidden interest-parameter value is reloaded
                ' first and then passed through FnChangeAttribute, so the rewritten value is the
                ' one that stays.
                HDNIntParam.Value = FnChangeAttribute(HDNIntParam.Value)
                FnAssgnSessValFrmOM()
            End If
            If Not Me.FnRtnColValue("evOMSplValue") = "" Then
                SplValueOM = Me.FnRtnColValue("evOMSplValue")
                RegisterStartupScript("BTNInterestParameter", SplValueOM)
            End If
            SetFocus("BTNInterestParameter")
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err().Number, Err().Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern for the interest-rate button, with no hidden field changed after the reload.
    ''' </summary>
    Private Sub BTNInterestRate_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNInterestRate.ServerClick
        Dim UIEventRet As Object
        Dim SplValueOM As String

        Try
            BTNInterestRate.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            UIEventRet = FnUIEventRtnFuncs("BTNInterestRate", "ServerClick")
            If UIEventRet <> "-1" Then
                Me.ViewState("IsFromEvent") = "True#BTNInterestRate"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            Else
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()
            End If
            If Not Me.FnRtnColValue("evOMSplValue") = "" Then
                SplValueOM = Me.FnRtnColValue("evOMSplValue")
                RegisterStartupScript("BTNInterestRate", SplValueOM)
            End If
            SetFocus("BTNInterestRate")
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err().Number, Err().Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Builds the page's entity collection. Each slot is a Collection holding the value under the
    ''' key "INNERTEXT" and the variable name under the key "NAME".
    ''' </summary>
    Private Sub procInitEntVar()
        Try
            ' ReDim with an upper bound of 23 gives 24 slots, 0 through 23. A new variable needs a
            ' larger bound and a new slot filled in the same two-key form.
            ReDim ColnEntVar(23)

            '0

            ColnEntVar(0) = New Collection
            ' Slots 0 to 3 and 9 to 13, 15, 16 and 20 copy session values, so their value is
            ' whatever session holds when this runs.
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT", , )
            ColnEntVar(0).Add("evUsrId", "NAME", , )

            '1

            ColnEntVar(1) = New Collection
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT", , )
            ColnEntVar(1).Add("evJobRole", "NAME", , )

            '2

            ColnEntVar(2) = New Collection
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT", , )
            ColnEntVar(2).Add("evLogDt", "NAME", , )

            '3

            ColnEntVar(3) = New Collection
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT", , )
            ColnEntVar(3).Add("evLogTime", "NAME", , )

            '4

            ColnEntVar(4) = New Collection
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), "INNERTEXT", , )
            ColnEntVar(4).Add("evMnuId", "NAME", , )

            '5

            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR), "INNERTEXT", , )
            ColnEntVar(5).Add("evScrId", "NAME", , )

            '6

            ColnEntVar(6) = New Collection
            ' The operation tag starts as "Z", the same value the cancel and view paths set
            ' PreTBAction to.
            ColnEntVar(6).Add("Z", "INNERTEXT", , )
            ColnEntVar(6).Add("evOprtnTag", "NAME", , )

            '7

            ColnEntVar(7) = New Collection
            ColnEntVar(7).Add("", "INNERTEXT", , )
            ColnEntVar(7).Add("evRecStatus", "NAME", , )

            '8

            ColnEntVar(8) = New Collection
            ColnEntVar(8).Add("", "INNERTEXT", , )
            ColnEntVar(8).Add("evTaskName", "NAME", , )

            '9

            ColnEntVar(9) = New Collection
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT", , )
            ColnEntVar(9).Add("evBrId", "NAME", , )

            '10

            ColnEntVar(10) = New Collection
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT", , )
            ColnEntVar(10).Add("evBrName", "NAME", , )

            '11

            ColnEntVar(11) = New Collection
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT", , )
            ColnEntVar(11).Add("evBusnsDt", "NAME", , )

            '12

            ColnEntVar(12) = New Collection
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT", , )
            ColnEntVar(12).Add("evBrCyId", "NAME", , )

            '13

            ColnEntVar(13) = New Collection
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT", , )
            ColnEntVar(13).Add("evBrDefLangId", "NAME", , )

            '14

            ColnEntVar(14) = New Collection
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR), "INNERTEXT", , )
            ColnEntVar(14).Add("evAccessRights", "NAME", , )

            '15

            ColnEntVar(15) = New Collection
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT", , )
            ColnEntVar(15).Add("evDateTime", "NAME", , )

            '16

            ColnEntVar(16) = New Collection
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT", , )
            ColnEntVar(16).Add("evUsrBrwLang", "NAME", , )

            '17

            ColnEntVar(17) = New Collection
            ' The session ID is used as the unique-ID value for this entity collection.
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT", , )
            ColnEntVar(17).Add("evGenUniqueID", "NAME", , )

            '18

            ColnEntVar(18) = New Collection
            ' evOMSplValue starts empty. The control handlers register it as a startup script only
            ' after it is filled with a non-empty value.
            ColnEntVar(18).Add("", "INNERTEXT", , )
            ColnEntVar(18).Add("evOMSplValue", "NAME", , )


            '19

            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add("", "INNERTEXT", , )
            ColnEntVar(19).Add("evOMSessionValue", "NAME", , )

            '20

            ColnEntVar(20) = New Collection
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT", , )
            ColnEntVar(20).Add("evCmpName", "NAME", , )

            '21

            ColnEntVar(21) = New Collection
            ColnEntVar(21).Add("", "INNERTEXT", , )
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME", , )

            '22

            ColnEntVar(22) = New Collection
            ColnEntVar(22).Add("", "INNERTEXT", , )
            ColnEntVar(22).Add("evModifiedBy", "NAME", , )

            '23

            ColnEntVar(23) = New Collection
            ColnEntVar(23).Add("", "INNERTEXT", , )
            ColnEntVar(23).Add("evModifiedDate", "NAME", , )

        Catch
            ' Rethrows the original exception unchanged, so the caller's handler deals with it.
            Throw
        End Try
    End Sub

End Class
