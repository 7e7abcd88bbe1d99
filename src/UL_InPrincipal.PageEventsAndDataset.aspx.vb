Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTErrorHandler

Partial Public Class UL_InPrincipal

    ' Set when Page_Load stops early, so toolbar actions and tasks do not run for this request.
    Private blnStopPageActions As Boolean = False

    ''' <summary>
    ''' Rewrites HDNHAddTr through FnChangeAttrib, then registers a browser script that opens the
    ''' modal address dialog. The dialog gets HDNAddressRO as strtag and HDNHAddTr as str, and its
    ''' returned str is written back into HDNHAddTr. The edited address therefore travels back in
    ''' that hidden field on the next postback, where FnAssignToDataset copies it into TBLCONTROL.
    ''' </summary>
    Private Sub ADDAddress_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ADDAddress.ServerClick
        Try
            HDNHAddTr.Value = FnChangeAttrib(HDNHAddTr.Value)
            ' When ToolTxt holds V, U or H, the dialog is flagged with "Y". No other value is
            ' written here, so in any other mode HDNAddressRO keeps whatever FnRetriveFromDs or
            ' FnClearCtls last put in it.
            If ToolTxt.Value = "V" Or ToolTxt.Value = "U" Or ToolTxt.Value = "H" Then HDNAddressRO.Value = "Y"
            ' The script reads both hidden fields in the browser when the response runs, so it
            ' sees the values assigned above. It then moves focus back to the address button.
            Dim StrAddressPopup As String = "<script language='javascript'>var objAdd=new Object(); var argobject=new Object();argobject.strtag=document.getElementById('HDNAddressRO').value; argobject.str=document.getElementById('HDNHAddTr').value; objAdd=window.showModalDialog('/Includes/UL_Address.aspx',argobject, 'dialogHeight: 270px; dialogWidth: 600px;edge: Sunken;directories=no;center: Yes;help: no;scrollbars=no; resizable: No; status: no;toolbar=no;menubar=no;location=no; modal=yes;titlebar=no;');document.getElementById('HDNHAddTr').value=objAdd.str;document.getElementById('ADDAddress').focus();</script>"
            ' ASP.NET keeps only one startup script per key, so a second registration under
            ' "Address" in the same request adds nothing.
            Call Me.RegisterStartupScript("Address", StrAddressPopup)
        Catch ex As Exception
            ' Every event handler in this page uses the same error path. It publishes the
            ' exception, puts the localised message in Session("TTErrMsg") for the shared error
            ' page, and redirects there. Response.Redirect ends the response by default, so
            ' nothing after it runs.
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps dsFlds in session under the screen id plus "Dsflds", so each screen id has its own
    ''' dataset between requests. GetDsfldsFrmSession reads the same key, and Page_Load calls this
    ''' at the end of every load that gets that far.
    ''' </summary>
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, cSCRID)
            ' Both branches leave the key holding dsFlds. Add is used only when the key is absent.
            If Session(strScrId & "Dsflds") Is Nothing Then
                Session.Add(strScrId & "Dsflds", dsFlds)
            Else
                Session(strScrId & "Dsflds") = dsFlds
            End If
        Catch
            ' Rethrows unchanged, so the calling event handler's catch block does the publishing
            ' and redirecting.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Counterpart of AsgnDsfldsintoSession for the entity-variable array ColnEntVar, stored under
    ''' the screen id plus "EntColl". GetEntColFrmStorage reads it back.
    ''' </summary>
    Private Sub AsgnEntColintoStorage()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, cSCRID)
            If Session(strScrId & "EntColl") Is Nothing Then
                Session.Add(strScrId & "EntColl", ColnEntVar)
            Else
                Session(strScrId & "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Delegates to ProcBtnClose, which registers a script that sends the browser to the top menu
    ''' link for this screen.
    ''' </summary>
    Private Sub BtnClose_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGetIt_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Runs the G/H/U style toolbar action, unless Page_Load stopped the request or a message-page
    ''' return flagged an error.
    ''' </summary>
    Private Sub btnGHUHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            ' Page_Load always runs before postback event handlers, so this flag is already
            ' settled. It starts False for every request because each request gets a new page
            ' instance.
            If blnStopPageActions Then Exit Sub
            ' With HdnErrMsgvalue "1", both ToolTxt and PrevToolTxt are forced to "Z" and the page
            ' returns to its previous toolbar state instead of running the action. Otherwise the
            ' trimmed ToolTxt goes to FnGHUToolBarAction with False.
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

    ''' <summary>
    ''' Handles the postback made on return from the message page, and takes one of three paths. An
    ''' accepted business-rule exception re-runs the toolbar action with the override flag. A
    ''' failure that Page_Load or FnPageInitFuncs marked with IsFromPostBack navigates up a level.
    ''' Anything else decodes IsFromEvent and restores the previous toolbar action.
    ''' </summary>
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Dim blnIsServerCallFrmPB As Boolean = False, StrRtnMsg As String
            Dim Myarray() As String
            StrRtnMsg = HdnErrMsgvalue.Value
            ' UCase gives "BREXCEPTIONS". VB's And evaluates both sides, so FnIsMsgTypeExist runs
            ' even when the answer is not "Y".
            If StrRtnMsg = "Y" And FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("BRExceptions")) Then
                ' FnDeleteValues passes blnAllowOverride to objOMan, so the repeated action below
                ' goes out with the override set. Page_Unload resets it to False at the end of the
                ' request.
                blnAllowOverride = True
                ' evOprtnTag is put back to the action saved in PreTBAction before the current
                ' ToolTxt action is re-run with True. The hidden answer is then emptied so a later
                ' postback does not repeat the override.
                FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                FnToolbarActions(Me.ToolTxt.Value.Trim, True)
                Me.HdnErrMsgvalue.Value = ""
            ElseIf Me.ViewState("IsFromPostBack") = "True" Then
                ' Navigates to the parent menu link. On a child page it also leaves "BtnUp" in
                ' session, which the next first-time Page_Load reads to restore the parent's
                ' toolbar action.
                ProcBtnUp() : If IsChildPage Then Session("BtnTriggered") = "BtnUp"
                ' IsFromPostBack is reset so the next return from a message page does not navigate
                ' again. The session entries keyed by the SCR value are then dropped, so a later
                ' load finds no stored collection or dataset under that key.
                Me.ViewState("IsFromPostBack") = "False" : Dim strScrId As String : strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
                Session(strScrId & "EntColl") = Nothing : Session(strScrId & "Dsflds") = Nothing
            Else
                ' IsFromEvent is stored as "flag#controlId". For example, btnHidden stores
                ' "True#btnHidden". Split gives two parts, so "True" is written back and focus
                ' goes to btnHidden. A value with no "#" is stored back as it was. A value with
                ' more than one "#" matches no case and stays unsplit, so the "True" test below
                ' fails for it.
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
                ' "True" means a UI-event function raised the message, and only the flag is
                ' cleared. Any other value restores the toolbar state that was in force before the
                ' message.
                If Me.ViewState("IsFromEvent") <> "True" Then
                    ' For ToolTxt "C" with a PROCESS-type message, answer "N" marks the action for
                    ' cancelling. Any other answer on a page with a child page saves the current
                    ' evOprtnTag in OprtnTagTemp and makes "M" the action to return to.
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
                    ' Controls are refilled from dsFlds before the action is restored, so they
                    ' show the dataset and not the values posted with the message.
                    FnRetriveFromDs()
                    ' A cancel chosen above sets the saved action to "Z" and runs
                    ' ProcCancelAction. A screen of type "V" coming back to action "V" is also
                    ' moved to "Z", and that toolbar action is run at once.
                    If blnIsServerCallFrmPB Then
                        Me.ViewState("PreTBAction") = "Z"
                        ProcCancelAction()
                    ElseIf StrScrType = "V" And Me.ViewState("PreTBAction") = "V" Then
                        Me.ViewState("PreTBAction") = "Z"
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                        FnToolbarActions(Me.ViewState("PreTBAction"), True)
                    End If
                    ' Whichever branch ran, evOprtnTag and ToolTxt both end up as PreTBAction. The
                    ' page therefore comes back in that mode, with the modified-status display
                    ' refreshed.
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                    Me.ToolTxt.Value = Me.ViewState("PreTBAction")
                    FnRecModifyStatus(True) : FnChangeToPreTBAction()
                Else
                    Me.ViewState("IsFromEvent") = "False"
                End If
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Runs the page's UI-event function for this button. Only a result of "-1" lets the normal
    ''' path continue: refill the controls, pull session values from OM, and possibly emit an OM
    ''' script.
    ''' </summary>
    Private Sub btnHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        If blnStopPageActions Then Exit Sub
        Try
            ' StrMsg is an Object, so the comparison with "-1" below is late-bound.
            Dim StrMsg As Object, StrArgSpecial As String
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            StrMsg = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            ' In a single-line If, every statement after Then, including Exit Sub, runs only when
            ' the condition holds. On failure the event origin "True#btnHidden" is recorded for
            ' btnHdnErrMsg, the message page is shown and the OM task group is refreshed.
            If StrMsg <> "-1" Then Me.ViewState("IsFromEvent") = "True#btnHidden" : FnShowMsgPage(ToolTxt.Value.Trim, False) : FnGetOMTaskGroup(dsFlds) : Exit Sub
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            ' The text in evOMSplValue is registered verbatim as a startup script under key
            ' "btnHidden". It must therefore carry its own script tags, and an empty value
            ' registers nothing.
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
    ''' Navigates to the up-menu link and leaves "BtnParent" in session. The next first-time
    ''' Page_Load treats that value like "BtnUp" and restores the parent's toolbar action.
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

    ''' <summary>
    ''' Runs the trimmed ToolTxt action through FnToolbarActions with False, unless Page_Load
    ''' stopped the request.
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

    ''' <summary>
    ''' Copies the current control values into row 0 of each dataset table, creating that row when a
    ''' table is empty. It is the reverse of FnRetriveFromDs, and FnDeleteValues calls it before the
    ''' dataset is serialised. Lon_select is the only table with no empty-table guard, so it must
    ''' already have a row; FnInitDataset creates one.
    ''' </summary>
    Public Function FnAssignToDataset()
        Try
            If dsFlds.Tables("BRS_tInstEnt").Rows.Count <= 0 Then
                Dim RowTemp As DataRow = dsFlds.Tables("BRS_tInstEnt").NewRow()
                dsFlds.Tables("BRS_tInstEnt").Rows.Add(RowTemp)
            End If
            With dsFlds.Tables("BRS_tInstEnt").Rows(0)
                .Item("BrID") = TXTBrID.Text
                .Item("PrdID") = TXTPrdID.Text
                ' ListControl.SelectedValue returns an empty string when nothing is selected, so
                ' unselected lists are stored as "".
                .Item("CFPOL") = CBOLoanPur.SelectedValue.ToString
                .Item("CusID") = TXTCusID.Text
                .Item("LTXTCoapp") = TXTCoapp.Text
                .Item("LTXTTotMonInc") = TXTTotMonInc.Text
                .Item("LTXTTotMonDed") = TXTTotMonDed.Text
                .Item("LTXTProjCost") = TXTProjCost.Text
                .Item("LTXTbussenp") = TTDSSENP.SelectedValue.ToString
                .Item("LTXTnbank") = TTDSNbank.SelectedValue.ToString
                .Item("LTXTprimesec") = TTDSPrimesec.SelectedValue.ToString
                .Item("LTXTperfs") = TTDSPerfSec.SelectedValue.ToString
                .Item("LTXTmodofrepay") = TTDSModofrepay.SelectedValue.ToString
                .Item("LTXTCibil") = TXTCibil.Text
                .Item("LTXTfinpapers") = TTDSFinPaper.SelectedValue.ToString
            End With

            With dsFlds.Tables("Lon_select").Rows(0)
                .Item("OCCOLD") = TXTOCCOLD1.Text
                .Item("IIROLD") = TXTOLDIIR1.Text
                .Item("NETOLD") = TXTOLDNET1.Text
                .Item("PRIMEOLD") = TXTOLDPRIME1.Text
                .Item("LTVOLD") = TXTOLDLTV1.Text
            End With

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim RowTemp As DataRow = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(RowTemp)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                ' The same hidden value goes into both Address and HAddTr. FnRetriveFromDs reads
                ' both columns into HDNHAddTr, with HAddTr read last.
                .Item("Address") = HDNHAddTr.Value
                .Item("AddressRO") = HDNAddressRO.Value
                .Item("HAddTr") = HDNHAddTr.Value

            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim RowTemp As DataRow = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(RowTemp)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value
                .Item("URL") = HDN_URL.Value
                .Item("DynTlBrChange") = HDNDynTlBrChange.Value
                .Item("DisableAll") = HDNDisableAll.Value
            End With

            ' TBLOMTASK is given a row before ProcClearOMTaskDS receives the dataset.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim RowTemp As DataRow = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(RowTemp)
            End If
            Call ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Empties every entry control, clears every list selection, and blanks the hidden control
    ''' fields. The customer id controls are left to FnClearKeyCtls.
    ''' </summary>
    Public Function FnClearCtls()
        Try
            DTXTBrID.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            TXTBrID.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            DTXTPrdID.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            TXTPrdID.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            TXTAcctID.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            TXTOCC1.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            TxtPos1.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            Txtage1.Text = ""
            TxtEdu1.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            Txtser1.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            TxtIncase1.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            TxtBus1.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            TxtGood1.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            TxtCib1.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            TxtIIr1.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            TxtOth1.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            TxtNet1.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            TxtLtv1.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            TxtPrime1.Text = ""
            TxtAdd1.Text = ""
            TxtMode1.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            TxtNet1.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            TxtOth1.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            Txtper1.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            TxtBorr1.Text = ""
            TxtRepay1.Text = ""
            Txtcheq1.Text = ""
            Txttotal.Text = ""
            TxtRisk.Text = ""
            ' ClearSelection only deselects items. A drop-down list with nothing selected still
            ' renders its first item as the visible choice.
            LCBOOCC1.ClearSelection()
            LCboPos1.ClearSelection()
            LCboAGE1.ClearSelection()
            LCBoEdu1.ClearSelection()
            LCBoser1.ClearSelection()
            LCBoIncase1.ClearSelection()
            LcboBus1.ClearSelection()
            LcboGood1.ClearSelection()
            LcboCib1.ClearSelection()
            LcboIIr1.ClearSelection()
            LcboOth1.ClearSelection()
            LcboNet1.ClearSelection()
            LcboLtv1.ClearSelection()
            LcboPrime1.ClearSelection()
            LcboAdd1.ClearSelection()
            LcboMode1.ClearSelection()
            LcboBorr1.ClearSelection()
            Lcboper1.ClearSelection()
            LcboRepay1.ClearSelection()
            Lcbocheq1.ClearSelection()
            ' Clears the Lon_select display boxes as well, so a following FnAssignToDataset writes
            ' empty strings into that row.
            TXTOCCOLD1.Text = ""
            TXTOLDIIR1.Text = ""
            TXTOLDNET1.Text = ""
            TXTOLDPRIME1.Text = ""
            TXTOLDLTV1.Text = ""
            CBOLoanPur.ClearSelection()
            TTDSSENP.ClearSelection()
            TTDSNbank.ClearSelection()
            TTDSPrimesec.ClearSelection()
            TTDSPerfSec.ClearSelection()
            TTDSModofrepay.ClearSelection()
            TTDSFinPaper.ClearSelection()
            TXTCoapp.Text = ""
            TXTTotMonInc.Text = ""
            TXTTotMonDed.Text = ""
            TXTProjCost.Text = ""
            TXTCibil.Text = ""
            TXTAmtReq.Text = ""
            TXTFinDis.Text = ""
            TXTbantxn.Text = ""
            TXTmod.Text = ""
            TXTperf.Text = ""
            TXTprim.Text = ""
            HDNAddressRO.Value = ""
            HDNHAddTr.Value = ""
            HDNBusnsDt.Value = ""
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HDNDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Empties only the key fields (branch, product, account and customer) together with their
    ''' paired DTXT controls.
    ''' </summary>
    Public Function FnClearKeyCtls()
        Try
            DTXTBrID.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            TXTBrID.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            DTXTPrdID.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            TXTPrdID.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            TXTAcctID.Text = ""                                                  ' AutoPopulated EndOfProcedure()
            DTXTCusID.Text = ""
            TXTCusID.Text = ""
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function FnClearParentFrmCtls()
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function FnClearParentFrmKeyCtls()
        Try

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Deletes the current record through objOMan. The controls are copied into dsFlds and
    ''' evDateTime is stamped. Then ColnEntVar and dsFlds are serialised to XML and sent to
    ''' FnDeleteFrmDB with the override flag. The returned XML refreshes ColnEntVar, dsFlds and
    ''' StrRtnErrMsg, and the first array element is returned. Elsewhere in this page a result of
    ''' "-1" from such calls is handled as success.
    ''' </summary>
    Public Function FnDeleteValues() As String
        Dim RtnArray() As String
        Dim RtnValue As String
        Try
            Call FnAssignToDataset()
            Dim dtNow As DateTime = Now
            ' The stamp is the date in Global_asax.DateFormat, two spaces, then TimeSpan text. At
            ' 14:05:09.5 the time part reads "14:05:09.5000000". Page_Load builds the same format
            ' for the menu check.
            Call FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            ' Element 1 of the reply is the XML that repopulates the entity collection and
            ' dataset, and element 0 is the status returned to the caller.
            RtnArray = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(RtnArray(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            RtnValue = RtnArray(0)
            ' Tasks are run with False after the reply has been parsed, so they act on the dataset
            ' returned by the delete.
            Call FnExecuteTask(False)
        Catch
            Throw
        End Try
        Return RtnValue
    End Function

    Public Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try

        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function FnEnableCtls(ByVal Enabled As Boolean)
        Try

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Switches Enabled on the four key text boxes together. FnEnableSubKeyCtls handles the
    ''' matching find controls.
    ''' </summary>
    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            TXTBrID.Enabled = Enabled                                                ' AutoPopulated EndOfProcedure()
            TXTPrdID.Enabled = Enabled                                                ' AutoPopulated EndOfProcedure()
            TXTAcctID.Enabled = Enabled                                                ' AutoPopulated EndOfProcedure()
            TXTCusID.Enabled = Enabled
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try

        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try

        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Enables or disables the three find controls and swaps their class between "find" and
    ''' "finddisabled". The old class is removed first, so exactly one of the two values remains
    ''' afterwards.
    ''' </summary>
    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
            TTFTXTBrID.Disabled = Not Enabled                                                 ' AutoPopulated EndOfProcedure()
            TTFTXTPrdID.Disabled = Not Enabled                                                 ' AutoPopulated EndOfProcedure()
            TTFTXTAcctID.Disabled = Not Enabled                                                 ' AutoPopulated EndOfProcedure()
            TTFTXTBrID.Attributes.Remove("Class")
            TTFTXTPrdID.Attributes.Remove("Class")
            TTFTXTAcctID.Attributes.Remove("Class")
            If Enabled = True Then
                TTFTXTBrID.Attributes.Add("Class", "find")
                TTFTXTPrdID.Attributes.Add("Class", "find")
                TTFTXTAcctID.Attributes.Add("Class", "find")
            Else
                TTFTXTBrID.Attributes.Add("Class", "finddisabled")
                TTFTXTPrdID.Attributes.Add("Class", "finddisabled")
                TTFTXTAcctID.Attributes.Add("Class", "finddisabled")
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function FnFocusToFirstCtl()
        Try

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Builds a fresh dataset named DETAIL with five tables: BRS_tInstEnt, TBLCONTROL, Lon_select,
    ''' TBLCONTROLDEF and TBLOMTASK. Each has one row and string columns only. Page_Load takes the
    ''' XML schema from this dataset and keeps it in ViewState and objOMan, so adding or renaming a
    ''' column changes the schema sent with every request.
    ''' </summary>
    Public Function FnInitDataset()
        Try
            Dim RowTem As DataRow
            Dim dcFlds As DataColumnCollection
            dsFlds = New DataSet
            ' DataSetName becomes the root element name in the dataset's XML and schema.
            dsFlds.DataSetName = "DETAIL"


            dsFlds.Tables.Add("BRS_tInstEnt")
            ' The row is created before any column exists. Columns added afterwards also appear in
            ' that row holding DBNull, so every field starts as DBNull until assigned.
            RowTem = dsFlds.Tables("BRS_tInstEnt").NewRow()
            dsFlds.Tables("BRS_tInstEnt").Rows.Add(RowTem)
            dcFlds = dsFlds.Tables("BRS_tInstEnt").Columns
            With dcFlds
                .Add("BrID", Type.GetType("System.String"))
                .Add("PrdID", Type.GetType("System.String"))
                .Add("CFPOL", Type.GetType("System.String"))
                .Add("CusID", Type.GetType("System.String"))
                .Add("LTXTCoapp", Type.GetType("System.String"))
                .Add("LTXTTotMonInc", Type.GetType("System.String"))
                .Add("LTXTTotMonDed", Type.GetType("System.String"))
                .Add("LTXTProjCost", Type.GetType("System.String"))
                .Add("LTXTbussenp", Type.GetType("System.String"))
                .Add("LTXTnbank", Type.GetType("System.String"))
                .Add("LTXTprimesec", Type.GetType("System.String"))
                .Add("LTXTperfs", Type.GetType("System.String"))
                .Add("LTXTmodofrepay", Type.GetType("System.String"))
                .Add("LTXTCibil", Type.GetType("System.String"))
                .Add("LTXTfinpapers", Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("TBLCONTROL")
            RowTem = dsFlds.Tables("TBLCONTROL").NewRow()
            dsFlds.Tables("TBLCONTROL").Rows.Add(RowTem)
            dcFlds = dsFlds.Tables("TBLCONTROL").Columns
            With dcFlds
                .Add("Address", Type.GetType("System.String"))
                .Add("AddressRO", Type.GetType("System.String"))
                .Add("HAddTr", Type.GetType("System.String"))
                .Add("OprBrid", Type.GetType("System.String"))
                .Add("BusnsDt", Type.GetType("System.String"))
            End With
            dsFlds.Tables.Add("Lon_select")
            RowTem = dsFlds.Tables("Lon_select").NewRow()
            dsFlds.Tables("Lon_select").Rows.Add(RowTem)
            dcFlds = dsFlds.Tables("Lon_select").Columns
            With dcFlds
                .Add("OCCOLD", Type.GetType("System.String"))
                .Add("IIROLD", Type.GetType("System.String"))
                .Add("NETOLD", Type.GetType("System.String"))
                .Add("PRIMEOLD", Type.GetType("System.String"))
                .Add("LTVOLD", Type.GetType("System.String"))
            End With
            dsFlds.Tables.Add("TBLCONTROLDEF")
            RowTem = dsFlds.Tables("TBLCONTROLDEF").NewRow()
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(RowTem)
            dcFlds = dsFlds.Tables("TBLCONTROLDEF").Columns
            With dcFlds
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
                .Add("DisableAll", Type.GetType("System.String"))
            End With
            dsFlds.Tables.Add("TBLOMTASK")
            RowTem = dsFlds.Tables("TBLOMTASK").NewRow()
            dsFlds.Tables("TBLOMTASK").Rows.Add(RowTem)
            dcFlds = dsFlds.Tables("TBLOMTASK").Columns
            With dcFlds
                .Add("CTLID", Type.GetType("System.String"))
                .Add("ENABLE", Type.GetType("System.String"))
                .Add("VISIBLE", Type.GetType("System.String"))
                .Add("READONLY", Type.GetType("System.String"))
                .Add("ROWHIDE", Type.GetType("System.String"))
                .Add("CLEARCTL", Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", Type.GetType("System.String"))
            End With
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Fills the status-bar labels from the entity variables, then loads every control from row 0
    ''' of each table, turning DBNull into strings through FnChkDBNull. It finishes by re-reading
    ''' the OM task group. Several callers run it after a server call so the page shows what the
    ''' server returned.
    ''' </summary>
    Public Function FnRetriveFromDs()
        Try
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")                                            ' AutpPopulated Field - EnvVariables.vb 
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")                            ' AutpPopulated Field - EnvVariables.vb 
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")                                          ' AutpPopulated Field - EnvVariables.vb 
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")                                      ' AutpPopulated Field - EnvVariables.vb 

            Dim RowLon_select, RowBRS_tInstEnt, RowTBLCONTROLDEF, RowTBLOMTASK, RowTBLCONTROL As DataRow
            If dsFlds.Tables("BRS_tInstEnt").Rows.Count <= 0 Then
                RowBRS_tInstEnt = dsFlds.Tables("BRS_tInstEnt").NewRow()
                dsFlds.Tables("BRS_tInstEnt").Rows.Add(RowBRS_tInstEnt)
            End If
            RowBRS_tInstEnt = dsFlds.Tables("BRS_tInstEnt").Rows(0)
            TXTBrID.Text = FnChkDBNull(RowBRS_tInstEnt.Item("BrID"), "String")
            TXTPrdID.Text = FnChkDBNull(RowBRS_tInstEnt.Item("PrdID"), "String")
            ' A stored list value is matched with FindByValue. When there is no match,
            ' IndexOf(Nothing) gives -1, and setting SelectedIndex to -1 clears the selection. For
            ' example, an empty CFPOL leaves CBOLoanPur with nothing selected unless an item has
            ' the value "".
            CBOLoanPur.SelectedIndex = CBOLoanPur.Items.IndexOf(CBOLoanPur.Items.FindByValue(FnChkDBNull(RowBRS_tInstEnt.Item("CFPOL"), "String")))
            TXTCusID.Text = FnChkDBNull(RowBRS_tInstEnt.Item("CusID"), "String")
            TXTCoapp.Text = FnChkDBNull(RowBRS_tInstEnt.Item("LTXTCoapp"), "String")
            TXTTotMonInc.Text = FnChkDBNull(RowBRS_tInstEnt.Item("LTXTTotMonInc"), "String")
            TXTTotMonDed.Text = FnChkDBNull(RowBRS_tInstEnt.Item("LTXTTotMonDed"), "String")
            TXTProjCost.Text = FnChkDBNull(RowBRS_tInstEnt.Item("LTXTProjCost"), "String")
            TTDSSENP.SelectedIndex = TTDSSENP.Items.IndexOf(TTDSSENP.Items.FindByValue(FnChkDBNull(RowBRS_tInstEnt.Item("LTXTbussenp"), "String")))
            TTDSNbank.SelectedIndex = TTDSNbank.Items.IndexOf(TTDSNbank.Items.FindByValue(FnChkDBNull(RowBRS_tInstEnt.Item("LTXTnbank"), "String")))
            TTDSPrimesec.SelectedIndex = TTDSPrimesec.Items.IndexOf(TTDSPrimesec.Items.FindByValue(FnChkDBNull(RowBRS_tInstEnt.Item("LTXTprimesec"), "String")))
            TTDSPerfSec.SelectedIndex = TTDSPerfSec.Items.IndexOf(TTDSPerfSec.Items.FindByValue(FnChkDBNull(RowBRS_tInstEnt.Item("LTXTperfs"), "String")))
            TTDSModofrepay.SelectedIndex = TTDSModofrepay.Items.IndexOf(TTDSModofrepay.Items.FindByValue(FnChkDBNull(RowBRS_tInstEnt.Item("LTXTmodofrepay"), "String")))
            TXTCibil.Text = FnChkDBNull(RowBRS_tInstEnt.Item("LTXTCibil"), "String")
            TTDSFinPaper.SelectedIndex = TTDSFinPaper.Items.IndexOf(TTDSFinPaper.Items.FindByValue(FnChkDBNull(RowBRS_tInstEnt.Item("LTXTfinpapers"), "String")))
            RowBRS_tInstEnt = Nothing


            ' The guard here creates a TBLCONTROL row, while the lines after it read Lon_select
            ' row 0. Lon_select must therefore already hold a row.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                RowTBLCONTROL = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(RowTBLCONTROL)
            End If
            RowLon_select = dsFlds.Tables("Lon_select").Rows(0)
            TXTOCCOLD1.Text = FnChkDBNull(RowLon_select.Item("OCCOLD"), "String")
            TXTOLDIIR1.Text = FnChkDBNull(RowLon_select.Item("IIROLD"), "String")
            TXTOLDNET1.Text = FnChkDBNull(RowLon_select.Item("NETOLD"), "String")
            TXTOLDPRIME1.Text = FnChkDBNull(RowLon_select.Item("PRIMEOLD"), "String")
            TXTOLDLTV1.Text = FnChkDBNull(RowLon_select.Item("LTVOLD"), "String")
            RowLon_select = Nothing

            RowTBLCONTROL = dsFlds.Tables("TBLCONTROL").Rows(0)
            ' HDNHAddTr is filled from Address and then again from HAddTr, so the HAddTr column
            ' decides the final value.
            HDNHAddTr.Value = FnChkDBNull(RowTBLCONTROL.Item("Address"), "String")
            HDNAddressRO.Value = FnChkDBNull(RowTBLCONTROL.Item("AddressRO"), "String")
            HDNHAddTr.Value = FnChkDBNull(RowTBLCONTROL.Item("HAddTr"), "String")
            HDNOprBrid.Value = FnChkDBNull(RowTBLCONTROL.Item("OprBrid"), "String")
            HDNBusnsDt.Value = FnChkDBNull(RowTBLCONTROL.Item("BusnsDt"), "String")
            RowTBLCONTROL = Nothing

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                RowTBLCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(RowTBLCONTROLDEF)
            End If
            RowTBLCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            HDN_HDU_PK_ID.Value = FnChkDBNull(RowTBLCONTROLDEF.Item("HDU_PK_ID"), "String")
            HDN_URL.Value = FnChkDBNull(RowTBLCONTROLDEF.Item("URL"), "String")
            HDNDynTlBrChange.Value = FnChkDBNull(RowTBLCONTROLDEF.Item("DynTlBrChange"), "String")
            HDNDisableAll.Value = FnChkDBNull(RowTBLCONTROLDEF.Item("DisableAll"), "String")
            RowTBLCONTROLDEF = Nothing

            ' TBLOMTASK is given a row before FnGetOMTaskGroup reads the dataset.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                RowTBLOMTASK = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(RowTBLOMTASK)
            End If
            FnGetOMTaskGroup(dsFlds)

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Replaces dsFlds with the dataset stored for this screen id, if there is one. When nothing is
    ''' stored, dsFlds keeps whatever it already held in this request.
    ''' </summary>
    Private Sub GetDsfldsFrmSession()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, cSCRID)
            If Session(strScrId & "Dsflds") IsNot Nothing Then
                dsFlds = Session(strScrId & "Dsflds")
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Restores ColnEntVar from session. When the key is empty, a fresh collection is built
    ''' instead, so ColnEntVar is always set afterwards.
    ''' </summary>
    Private Sub GetEntColFrmStorage()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, cSCRID)
            If Session(strScrId & "EntColl") IsNot Nothing Then
                ColnEntVar = Session(strScrId & "EntColl")
            Else
                procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Runs the designer's component set-up, sending any failure to the shared error page.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    ''' <summary>
    ''' Runs on every request. It checks login and menu access, restores or builds the entity
    ''' collection and the dataset, and on first load sets up captions, the schema, the audit record
    ''' and any action handed over through session. It ends by storing both objects back in session.
    ''' Each early exit sets blnStopPageActions, or leaves before that final store, so later
    ''' handlers and PreRender can tell.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim StrUsrLogin, StrScrLogin As String
            Dim objMnuEvt() As String

            ' Session.Timeout is in minutes and setTimeout needs milliseconds. A 20-minute timeout
            ' gives 20*60*1000 = 1200000. The script is registered on postbacks too, so the
            ' browser timer restarts with each response.
            StrUsrLogin = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & Session.Timeout * 60 * 1000 & ")</script>"
            RegisterStartupScript("SessionExp", StrUsrLogin)

            ' VB treats Nothing as equal to "", so a missing user id in session also sends the
            ' browser to the login page.
            If Session("evUsrId") = "" Then
                StrScrLogin = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", StrScrLogin)
                blnStopPageActions = True
                Exit Sub
            End If

            ' On first load the child-page check and screen session set-up run. A postback takes
            ' IsChildPage back from ViewState.
            If Not IsPostBack Then
                FnVerifyChildPage()

                FnInitScrSessions()
            Else
                IsChildPage = ViewState("IsChildPage")
            End If

            Session("UNQID") = Session.SessionID

            Dim dtNow As DateTime = Now
            ' Checks that this user, job role and branch may use the menu id. A first element of
            ' "-1" is the only result that lets the page continue. The timestamp has the same
            ' date, two spaces and TimeSpan format used in FnDeleteValues.
            objMnuEvt = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString(), Session("evBrId"), Session("evJobRole"), StrErrMsg)

            ' On refusal, the first pass marks IsFromPostBack and shows the returned message with
            ' "PB". If IsFromPostBack is already "True" from an earlier pass, the page navigates
            ' up instead.
            If Not objMnuEvt(0) = "-1" Then
                blnStopPageActions = True
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                Else
                    ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = objMnuEvt(1)
                    FnShowMsgPage("PB", False)
                    Exit Sub
                End If
            End If

            ' A non-blank evScrType in session is taken once: copied to ViewState and HdnScrType,
            ' then blanked so it does not carry over to another load.
            If Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "" Then
                ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(ViewState("ScrType"))
            End If

            ' ColnEntVar must exist before the evOprtnTag checks below, which read values through
            ' FnRtnColValue.
            GetEntColFrmStorage()

            ProcRefreshSessions()

            If Not IsPostBack Then
                If IsChildPage = False Then
                    BtnParent.Visible = False
                End If
                Me.BtnClose.Visible = False

                ' Any operation tag not starting with "V" gets a new dataset and a fresh entity
                ' collection, and the fresh collection sets evOprtnTag to "Z". A "V" tag reuses
                ' the dataset stored in session.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If

                ProcAsgnEntValues()

                ' The caption XML is built once, filled in, and kept in objOMan and ViewState.
                ' Postbacks restore it from ViewState instead of rebuilding it.
                StrXmlCaption = FnXMLforCaption()

                Dim xmlDOc As New XmlDocument()
                xmlDOc.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(xmlDOc)
                StrXmlCaption = xmlDOc.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption
                ViewState("StrXmlCaption") = StrXmlCaption

                ' The schema is taken after the dataset has been chosen above, so it describes the
                ' dataset actually in use.
                StrDetXmlSchema = dsFlds.GetXmlSchema()
                objOMan.ScrXmlSchema = StrDetXmlSchema
                ViewState("StrDetXmlSchema") = StrDetXmlSchema

                ' Writes a "Screen" audit entry with tag "PageLoad", on first load only.
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "PageLoad")
                FnCtlSpecTasks("CBOLoanPur")

                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If

                ' A button value left in session by an earlier request is acted on once and
                ' removed. "btnGetIt" runs the get-it action. "BtnParent" and "BtnUp" restore the
                ' parent's toolbar action stored under the SCR value plus "PrntTlBarAXN". When
                ' that action is empty, the Exit Sub also skips the session stores at the end of
                ' this method.
                If Not Session("BtnTriggered") Is Nothing Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Dim StrParentToolTxt As String
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        StrParentToolTxt = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN")
                        If StrParentToolTxt = "" Then Exit Sub
                        FnChangeColValues("evOprtnTag", StrParentToolTxt, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()

                        ' The stored dataset is parked under the plain key "Dsflds" while tasks
                        ' and the toolbar action run. dsFlds is then reset from that copy, the
                        ' copy is removed, and the controls are refilled from it.
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "Dsflds")

                        FnExecuteTask(False)
                        FnRetriveFromDs()

                        ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN")
                        FnToolbarActions(ToolTxt.Value, True)
                        dsFlds = Session("Dsflds")
                        Session.Remove("Dsflds")
                        FnRetriveFromDs()
                    End If
                ElseIf Len(Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "CALLED")) = 1 Then
                    GetDsfldsFrmSession()
                    FnRetriveFromDs()
                    ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "CALLED")
                    If InStr("GHU", ToolTxt.Value) > 0 Then FnGHUToolBarAction(ToolTxt.Value, True) Else FnToolbarActions(ToolTxt.Value, True)
                End If

                ' For tags other than "V", a child page shows the parent button, builds a new
                ' dataset and reloads session values. A top-level page shows the close button and
                ' cancels when the action is "Z" or empty.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    If IsChildPage Then
                        BtnParent.Visible = True
                        FnInitDataset()
                        FnRetSessionVar()
                    Else
                        Me.BtnClose.Visible = True
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()
                        End If
                    End If
                    ' A result other than "-1" shows the message page for the first letter of
                    ' evOprtnTag. It also marks IsFromPostBack, so the return through btnHdnErrMsg
                    ' navigates up.
                    Dim objRetVal As Object = FnPageInitFuncs()
                    If objRetVal <> "-1" Then
                        ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If
                    FnRetriveFromDs()
                    ' Prefixes the current action and "#". With ToolTxt "Z" and an old value
                    ' "abc", the field becomes "Z#abc".
                    HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                    ' The OM task group current after first load is kept as the default group.
                    ViewState("DefaultOMTask") = ViewState("OMTaskGroup")
                End If
            Else

                ' On postback, caption and schema come back from ViewState into objOMan, and the
                ' collection and dataset come back from session.
                StrDetXmlSchema = ViewState("StrDetXmlSchema")
                StrXmlCaption = ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema

                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If
            ' Stored before any postback event handler runs, since those run after Page_Load.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' On first load, drops the one-time "PrntTlBarAXN" and "CALLED" session values for this screen
    ''' so they are not replayed. Unless the request was stopped, it runs the pending tasks and
    ''' registers the OM task script. It always registers the process-end script.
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
            ' PreRender runs after the event handlers, so tasks run here only when no handler has
            ' already registered the "ExecuteTask" script.
            If Not blnStopPageActions AndAlso Not Me.IsStartupScriptRegistered("ExecuteTask") Then FnExecuteTask(True)
            If Not blnStopPageActions AndAlso Me.ViewState("OMTaskGroup") <> Nothing Then ProcRegStartOMTask(ViewState("OMTaskGroup"), False)
            ' The pieces join into "<script language=JavaScript>fnOnProcessEnd();</script>".
            StrScript = "<script language=JavaScript>"
            StrScript = StrScript & "fnOnProcessEnd();<"
            StrScript = StrScript & "/script>"
            Me.RegisterStartupScript("OnProcessEnd", StrScript)

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Drops the page's references at the end of the request. Assigning Nothing to the Boolean
    ''' fields sets them to False.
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

    ''' <summary>
    ''' Fills the header: menu id and screen id from the page query values, the menu path, bank and
    ''' branch names joined by cHypDelim, the company, the product, and the user with the job role
    ''' in brackets.
    ''' </summary>
    Private Sub ProcAsgnEntValues()
        Try
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, cMENUID)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, cSCRID)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, cMENUPATH)
            tdBankName.InnerText = Session("evBnkName") & cHypDelim & Session("evBrName")
            LBLCmpName.Text = Session("evCmpName")
            tdPrdDesc.InnerText = Session("evPrdDesc")
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Asks ObjOmMgr for the top menu entry of this screen and registers a script that sends the
    ''' browser there. The first argument joins the screen id, user id and time of day. Only the
    ''' table count is checked, so a returned table must hold at least one row.
    ''' </summary>
    Private Sub ProcBtnClose()
        Try

            Dim dsXfr As DataSet
            Dim StrSrc As String
            Dim StrScript As String
            dsXfr = New DataSet()
            Dim RetVal_CloseMenu As String
            Dim RetVal As String
            dsXfr = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, cSCRID) _
                                              + Session("evUsrId") _
                                              + Now.TimeOfDay.ToString(), _
                                              FnRetPageHdnVal(HdnPageQryStrVal.Value, cMENUID), _
                                              Session("evUsrId"), Session("evJobRole"))

            If dsXfr.Tables.Count > 0 Then
                With dsXfr.Tables(0).Rows(0)
                    ' HdnPageQryStrVal is temporarily set to the menu row's fields joined by
                    ' cFldDelim, so FnRetPageHdnVal can read ACR, MID, SCR and MPT from it while
                    ' the URL is built. The original value is put back afterwards.
                    RetVal_CloseMenu = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = FnChkDBNull(.Item("MId").Trim, cString) + cFldDelim
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("ScrId").Trim, cString) + cFldDelim
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("MenuPath").Trim, cString) + cFldDelim
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("AccessRights").Trim, cString)
                    StrSrc = FnChkDBNull(.Item("link").Trim, cString)
                    ' Menu type "M" uses the link as it is. Any other type appends the ACR, MID,
                    ' SCR and MPT query values of the target.
                    Select Case CStr(FnChkDBNull(.Item("MnuType").Trim, cString))
                        Case "M"
                            RetVal = StrSrc
                        Case Else
                            RetVal = StrSrc + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, cACR) + _
                                     "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, cMENUID) + _
                                     "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, cSCRID) + _
                                     "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, cMENUPATH)
                    End Select

                    HdnPageQryStrVal.Value = RetVal_CloseMenu
                End With
                ' The URL is JavaScript-string encoded before it is placed inside the quoted
                ' FnLinkUp argument.
                StrScript = "<SCRIPT language='javascript'>FnLinkUp('" & System.Web.HttpUtility.JavaScriptStringEncode(RetVal) & "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", StrScript)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as ProcBtnClose, but for the up-menu entry. Fields are joined with "|" and read
    ''' back through the FnPageQryStrVal members. It only acts when the first table has at least one
    ''' row.
    ''' </summary>
    Private Sub ProcBtnUp()
        Try
            Dim objDs As New DataSet, strParentlink As String, StrScript As String, StrType As String, strLinkPath As String, StrMnuId As String
            objDs = ObjOmMgr.FnGetUpMenuDetl((FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Session("evUsrId") + Now.TimeOfDay.ToString), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Session("evUsrId"), Session("evJobRole"))
            If objDs.Tables.Count > 0 AndAlso objDs.Tables(0).Rows.Count > 0 Then
                With objDs.Tables(0).Rows(0)
                    StrMnuId = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = FnChkDBNull(.Item("MId"), "String").Trim + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("ScrId"), "String").Trim + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("MenuPath"), "String").Trim + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("AccessRights"), "String").Trim

                    strLinkPath = FnChkDBNull(.Item("link"), "String").Trim : StrType = FnChkDBNull(.Item("MnuType"), "String").Trim

                    ' Type "M" links directly. Other types get ACR, MID, SCR and MPT query values
                    ' taken from the swapped-in hidden value.
                    If StrType = "M" Then
                        StrParentLink = strLinkPath
                    Else
                        StrParentLink = strLinkPath & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
                    End If
                    ' Restores the page's own query value after the parent link has been built.
                    HdnPageQryStrVal.Value = StrMnuId
                End With
                StrScript = "<SCRIPT language='javascript'>FnLinkUp('" & StrParentLink & "')</SCRIPT>"
                Call RegisterStartupScript("UpMenu", StrScript)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Saves through FnSaveValues. Any result other than "-1" shows the message page for the
    ''' current action. On "-1" the controls are refilled, the action is prefixed to
    ''' HDNDynTlBrChange, both field groups are flagged for clearing, and the "F" message is shown
    ''' with True.
    ''' </summary>
    Private Sub ProcDraftAction()
        Try
            Dim RetVal As Object
            RetVal = FnSaveValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & cTBrButDelim & HDNDynTlBrChange.Value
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
    ''' Loads a draft through FnGetDraftValues. On "-1" the controls are refilled and the fields are
    ''' kept rather than cleared. The non-key fields are shown with True for both arguments and the
    ''' buttons are enabled.
    ''' </summary>
    Private Sub ProcGetDraftAction()
        Try
            Dim RetVal As Object
            RetVal = FnGetDraftValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & cTBrButDelim & HDNDynTlBrChange.Value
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
    ''' Loads history values through FnGetHistoryValues. On success the fields are kept, the non-key
    ''' fields are shown with False and True, the buttons are enabled, and focus goes to txtGetIt.
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Try
            Dim RetVal As Object
            RetVal = FnGetHistoryValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & cTBrButDelim & HDNDynTlBrChange.Value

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
    ''' Builds the entity-variable array that is serialised with dsFlds on server calls. ReDim (23)
    ''' gives 24 slots, 0 to 23. Each slot is a Collection with the value under key "INNERTEXT" and
    ''' the variable name under "NAME". Values come from session or the page query values, and
    ''' evOprtnTag starts as "Z". Slots are positional, so a new variable must go at a new index.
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
            ' evGenUniqueID takes the session id, the same value Page_Load stores in
            ' Session("UNQID").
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

    ''' <summary>
    ''' Refreshes per-request values. The language is the browser language if one is set in session,
    ''' otherwise the branch default. The business date and today's date fill the panels. StrScrType
    ''' comes from SCRTYP, which is Nothing when absent; btnHdnErrMsg compares it with "V".
    ''' </summary>
    Private Sub ProcRefreshSessions()
        Try
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If
            tdBusDt.InnerText = Session("evBusnsDt")
            ' The Date is turned into text using the current culture's date format.
            sbDatePnl.InnerText = Now.Date
            FnRecModifyStatus(False)
            StrScrType = Request.QueryString("SCRTYP")
        Catch
            Throw
        End Try
    End Sub
End Class
