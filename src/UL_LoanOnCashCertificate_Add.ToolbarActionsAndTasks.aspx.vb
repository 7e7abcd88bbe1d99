Imports System.ComponentModel
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.HttpRequest
Imports System.Xml
Imports System.Data
Imports OM_LOANS

Partial Public Class UL_LoanOnCashCertificate_Add
    Inherits System.Web.UI.Page

    '=====================================================================================================
    ' Name of the Procedure :ProcGetHistoryAction
    ' Input Parameters      :None
    ' Output Parameters     :None
    ' Functions Called      :FnGetHistoryValues
    '                        ,FnShowMsgPage
    '                        ,FnRetriveFromDs
    '                        ,FnShowNonKeyFlds
    '                        ,FnEnableBtnCtls
    '                        ,SetFocus
    '                        ,ProcChildMenu
    'Functionality         : Shows the History of the Row
    '						and allows to select particular records
    '						and shows the history of that record.
    '=====================================================================================================
    Private Sub ProcGetHistoryAction()
        Try
            Dim ObjTmp As Object
            ObjTmp = FnGetHistoryValues()
            ' Every Fn call here returns "-1" on success. Any other value shows the message page
            ' for the current toolbar action and stops the step.
            If ObjTmp <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()

            ' The current action is put before the existing value, with "#" as the separator, so
            ' the client can rebuild the toolbar from the latest action.
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False

            FnShowNonKeyFlds(False, True)

            FnEnableBtnCtls(True)

            SetFocus("txtGetIt")

            ViewState("DoLdCMenu") = "Y"
            ProcChildMenu(ToolTxt.Value.Trim)
        Catch
            Throw
        End Try
    End Sub

    '=====================================================================================================
    ' Name of the Procedure :ProcGetDraftAction
    ' Input Parameters      :None
    ' Output Parameters     :None
    ' Functions Called      :FnGetDraftValues
    '                        ,FnShowMsgPage
    '                        ,FnRetriveFromDs
    '                        ,FnShowNonKeyFlds
    '                        ,FnEnableBtnCtls
    'Functionality         : Shows the History of the Row
    '						and allows to select particular records
    '						and shows the draft record for modify.
    '=====================================================================================================
    Private Sub ProcGetDraftAction()
        Try
            Dim ObjTmp As Object
            ObjTmp = FnGetDraftValues()
            If ObjTmp <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub

    '=====================================================================================================
    ' Name of the Procedure :ProcGetUnauthorised
    ' Input Parameters      :None
    ' Output Parameters     :None
    ' Functions Called      :FnGetUnauthorised
    '                        ,FnShowMsgPage
    '                        ,FnRetriveFromDs
    '                        ,FnShowNonKeyFlds
    '                        ,FnEnableKeyCtls
    '                        ,FnEnableSubKeyCtls
    '                        ,FnEnableBtnCtls
    '                        ,SetFocus
    '                        ,ProcChildMenu
    'Functionality         : Shows the the unauthorised record
    '						and allows to do the auth/reject
    '						action of that record.
    '=====================================================================================================
    Private Sub ProcGetUnauthorised()
        Try
            Dim ObjTmp As Object
            ObjTmp = FnGetUnauthorised()
            If ObjTmp <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()

            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(False, False)
            ' Key and sub-key controls are disabled, so the loaded record's key cannot be edited
            ' before authorise or reject.
            FnEnableKeyCtls(False)
            FnEnableSubKeyCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")

            ViewState("DoLdCMenu") = "Y"
            ProcChildMenu(ToolTxt.Value.Trim)
        Catch
            Throw
        End Try
    End Sub

    '=====================================================================================================
    ' Name of the Procedure :ProcApprovalAction
    ' Input Parameters      :None
    ' Output Parameters     :None
    ' Functions Called      :FnSaveValues
    '                        ,FnShowMsgPage
    '                        ,FnRetriveFromDs
    'Functionality         : Click of Authorise action button
    '						saves the record with auth status as "Y"
    '						and shows the message page to clear
    '						or continue the action.
    '=====================================================================================================
    Private Sub ProcApprovalAction()
        Try
            Dim ObjTmp As Object
            ObjTmp = FnSaveValues()
            If ObjTmp <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ' "-1" tells the message page that the save succeeded. The message page then clears or
            ' continues, and both key and non-key fields are marked for clearing.
            HdnErrMsgTxt.Value = "-1" 'UPDATED FLAG IN CONFIRM OR NOT
            ' "AP" selects the approval message, as "R", "CN", "E" and "D" do for reject, confirm,
            ' execute and delete.
            FnShowMsgPage("AP", True)

        Catch
            Throw
        End Try
    End Sub

    '=====================================================================================================
    ' Name of the Procedure :ProcRejectAction
    ' Input Parameters      :None
    ' Output Parameters     :None
    ' Functions Called      :FnSaveValues
    '                        ,FnShowMsgPage
    '                        ,FnRetriveFromDs
    'Functionality         : Click of Reject action button
    '						saves the record with auth status as "R"
    '						and shows the message page to clear or
    '						continue the action.
    '=====================================================================================================
    Private Sub ProcRejectAction()
        Try
            Dim ObjTmp As Object
            ObjTmp = FnSaveValues()
            If ObjTmp <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1" 'UPDATED FLAG IN CONFIRM OR NOT
            FnShowMsgPage("R", True)
        Catch
            Throw
        End Try
    End Sub

    '=====================================================================================================
    ' Name of the Procedure :ProcConfirmAction
    ' Input Parameters      :None
    ' Output Parameters     :None
    ' Functions Called      :FnSaveValues
    '                        ,FnShowMsgPage
    '                        ,FnRetriveFromDs
    'Functionality         : saves the record with auth status ""
    '						and shows the message page on user
    '						confirmation yes or no and continue the
    '						action and shows the empty page to add.
    '=====================================================================================================
    Private Sub ProcConfirmAction()
        Try
            Dim ObjTmp As Object
            ObjTmp = FnSaveValues()
            If ObjTmp <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            ' The child menu flag is set before the fields are reloaded, unlike the other actions,
            ' which set it after.
            ViewState("DoLdCMenu") = "Y"

            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1" 'UPDATED FLAG IN CONFIRM OR NOT
            FnShowMsgPage("CN", True)

        Catch
            Throw
        End Try
    End Sub

    '=====================================================================================================
    ' Name of the Procedure :ProcExecuteAction
    ' Input Parameters      :None
    ' Output Parameters     :None
    ' Functions Called      :FnExecuteValues
    '                        ,FnShowMsgPage
    'Functionality         : saves the record with auth status ""
    '						and shows the message page on user
    '						confirmation yes or no and continue the
    '						action and shows the empty record.
    '=====================================================================================================
    Private Sub ProcExecuteAction()
        Try
            Dim ObjTmp As Object
            ObjTmp = FnExecuteValues()
            If ObjTmp <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            ' Execute does not reload from the dataset and does not change the toolbar. Only the
            ' success flag and the message are set.
            HdnErrMsgTxt.Value = "-1" 'UPDATED FLAG IN CONFIRM OR NOT
            FnShowMsgPage("E", True)

        Catch
            Throw
        End Try
    End Sub

    '=====================================================================================================
    ' Name of the Procedure :ProcPrintAction
    ' Input Parameters      :None
    ' Output Parameters     :None
    ' Functions Called      :FnPrintValues
    '                        ,FnShowMsgPage
    '                        ,ProcGenerateRpt
    '                        ,FnFocusToFirstCtl
    'Functionality        :When user clicks on print button this function will
    '						display amesage page for the close,continue and print
    '						when it clicks on continue button it gives the user to print the
    '						report of the current record set which he/she loaded.
    '=====================================================================================================
    Private Sub ProcPrintAction()
        Try
            Dim ObjTmp As Object
            ObjTmp = FnPrintValues()
            If ObjTmp <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            Dim dr As DataRow
            ' The report URL comes from the first row of TBLCONTROLDEF. The table must have at
            ' least one row, or this line throws.
            dr = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            ProcGenerateRpt(dr("URL"))
            dr = Nothing
            FnFocusToFirstCtl()
        Catch
            Throw
        End Try

    End Sub

    '=====================================================================================================
    ' Name of the Procedure :ProcDeleteAction
    ' Input Parameters      :None
    ' Output Parameters     :None
    ' Functions Called      :FnDeleteValues
    '                        ,FnShowMsgPage
    '                        ,FnRetriveFromDs
    'Functionality         : delete the record and shows the message
    '						page on user confirmation yes or no and
    '						if yes then record is deleted and
    '						shows the empty page to add.
    '=====================================================================================================
    Private Sub ProcDeleteAction()
        Try
            Dim ObjTmp As Object
            ObjTmp = FnDeleteValues()
            If ObjTmp <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            HdnErrMsgTxt.Value = "-1" 'UPDATED FLAG IN CONFIRM OR NOT
            FnShowMsgPage("D", True)

        Catch
            Throw
        End Try
    End Sub

    '=====================================================================================================
    ' Name of the Procedure :ProcCancelAction
    ' Input Parameters      :None
    ' Output Parameters     :None
    ' Functions Called      :FnClearParentFrmCtls
    '                        ,FnClearParentFrmKeyCtls
    '                        ,FnChangeColValues
    '                        ,FnRetPageHdnVal
    '                        ,FnClearCtls
    '                        ,FnClearDataset
    '                        ,FnClearKeyCtls
    '                        ,FnShowNonKeyFlds
    'Functionality         : Cancels the currently working record
    '						and shows the empty page to add
    '=====================================================================================================
    Private Sub ProcCancelAction()
        Try
            ' Parent frame controls are cleared only when this page is not running as a child
            ' page.
            If IsChildPage = False Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If
            ViewState("DoLdCMenu") = "N"
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            ' The stored status values are blanked as well as the status bar cells, so a later
            ' read does not restore the cancelled record's status.
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)
            Xml2.Visible = False
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' The parent toolbar action is stored in session under the full screen id plus
            ' "PrntTlBarAXN". For screen "S1" the key is "S1PrntTlBarAXN".
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + "PrntTlBarAXN") = Nothing
            ViewState("OMTaskGroup") = Nothing
            FnChangeColValues("evTaskName", "", False)
            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            FnShowNonKeyFlds(False, True)
        Catch
            Throw
        End Try
    End Sub

    '=====================================================================================================
    ' Name of the Procedure :ProcClearAction
    ' Input Parameters      :None
    ' Output Parameters     :None
    ' Functions Called      :FnClearDataset
    '                        ,FnClearParentFrmKeyCtls
    '						 ,FnFocusToFirstKCtl
    '                        ,FnClearCtls
    '                        ,FnClearParentFrmCtls
    '                        ,FnFocusToFirstCtl
    '                        ,FnClearKeyCtls
    'Functionality         : Clears the Key or Non key fields
    '=====================================================================================================
    Private Sub ProcClearAction()
        Try
            ' These flags are set by the action that ran before. Key fields are cleared before
            ' non-key fields, so the key focus is requested first when both flags are true.
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If IsChildPage = False Then
                    FnClearParentFrmKeyCtls()
                End If
                ' RegisterStartupScript keeps only the first script registered under a key. If
                ' SetFocus has already asked for a control, the default first-control focus is not
                ' requested.
                If IsStartupScriptRegistered("focus") = False Then
                    FnFocusToFirstKCtl()
                End If
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If IsChildPage = False Then
                    FnClearParentFrmCtls()
                End If
                If IsStartupScriptRegistered("focus") = False Then
                    FnFocusToFirstCtl()
                End If
            End If
            ' The dataset is cleared on every clear, whichever flags are set.
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub

    '=====================================================================================================
    ' Name of the Procedure :ProcEditAction
    ' Input Parameters      :None
    ' Output Parameters     :None
    ' Functions Called      :FnRetValues
    '                        ,FnShowMsgPage
    '                        ,FnRetriveFromDs
    '                        ,FnRtnColValue
    '                        ,FnShowNonKeyFlds
    '                        ,FnEnableBtnCtls
    '                        ,FnEnableCtls
    '                        ,FnEnableSubCtls
    '                        ,ProcChildMenu
    'Functionality         : Shows the record in the current page
    '						to modify and if the modified status of the record
    '						is "Y" then the record is treated as "draft" record
    '=====================================================================================================
    Private Sub ProcEditAction()
        Try
            Dim ObjTmp As Object
            ObjTmp = FnRetValues()
            If ObjTmp <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then 'RECORD IS DRAFT RECORD
                ' "D|Y:" after the separator marks the loaded record as a draft, because its
                ' modified status is "Y".
                HdnDynTlBrChange.Value = ToolTxt.Value + "#D|Y:" + HdnDynTlBrChange.Value
            Else
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value

            End If
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
            ' With HDNDisableAll set to "Y", the record loads read-only apart from the
            ' account-level checkbox.
            If HDNDisableAll.Value = "Y" Then
                FnEnableCtls(False)
                FnEnableSubCtls(False)
                ' This must come after FnEnableCtls(False), which would otherwise leave the
                ' checkbox disabled too.
                CHKAcctLevelAdd.Enabled = True
            End If
            ViewState("DoLdCMenu") = "Y"
            ProcChildMenu(ToolTxt.Value.Trim)
        Catch
            Throw
        End Try
    End Sub

    '=====================================================================================================
    ' Name of the Procedure :ProcAddAction
    ' Input Parameters      :None
    ' Output Parameters     :None
    ' Functions Called      :FnRetValues
    '                        ,FnShowMsgPage
    '                        ,FnClearParentFrmCtls
    '                        ,FnClearCtls
    '                        ,FnRetriveFromDs
    '                        ,FnShowNonKeyFlds
    '                        ,FnEnableBtnCtls
    '                        ,ProcChildMenu
    'Functionality         : Shows the page for new record addition,
    '						for addition it first clears all the
    '						existing data.
    '=====================================================================================================
    Private Sub ProcAddAction()
        Try
            Dim ObjTmp As Object
            ObjTmp = FnRetValues()
            If ObjTmp <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            ' A child page leaves the parent frame's controls as they are.
            If IsChildPage = False Then
                FnClearParentFrmCtls()
            End If
            FnClearCtls()
            FnRetriveFromDs()

            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ' Key fields are kept for a later clear, and only non-key fields are cleared. The key
            ' that was entered stays in place for the new record.
            ViewState("ClrNonKeyFlds") = True
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)

            ViewState("DoLdCMenu") = "Y"
            ProcChildMenu(ToolTxt.Value.Trim)

        Catch
            Throw
        End Try
    End Sub

    '=====================================================================================================
    ' Name of the Procedure :ProcMainPgOpenAction
    ' Input Parameters      :None
    ' Output Parameters     :None
    ' Functions Called      :FnRetPageHdnVal
    '                        ,FnRetValues
    '                        ,FnShowMsgPage
    '                        ,AsgnEntColintoStorage
    '                        ,AsgnDsfldsintoSession
    'Functionality         : When user clicks on other program link
    '						the page is redirected with
    '						same query string values
    '=====================================================================================================
    Private Sub ProcMainPgOpenAction()
        Try
            Dim StrMenuId As String
            Dim StrScrId As String
            Dim StrMptId As String
            Dim StrAcr As String
            Dim ObjTmp As Object

            StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            StrMptId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            StrAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            ObjTmp = FnRetValues()
            If ObjTmp <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ' On failure the child menu is not reloaded.
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If
            ' Entry values and field definitions are stored before redirecting so the opened page
            ' can read them.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

            ViewState("DoLdCMenu") = "Y"
            If IsChildPage = True Then
                ' Segment 4 goes to ACR, segment 2 to SCR and segment 3 to MPT. CHILD=YES is added
                ' only when this page is a child page.
                Response.Redirect(StrOpenPageName + "?ACR=" + StrAcr + "&MID=" + StrMenuId + "&SCR=" + StrScrId + "&MPT=" + StrMptId + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
            Else
                ' Passing False does not end the response, so no ThreadAbortException is raised
                ' and the rest of the page life cycle still runs.
                Response.Redirect(StrOpenPageName + "?ACR=" + StrAcr + "&MID=" + StrMenuId + "&SCR=" + StrScrId + "&MPT=" + StrMptId + "&SCRTYP=" + StrScrType, False)
            End If

        Catch
            Throw
        End Try
    End Sub
    '=====================================================================================================
    ' Name of the Procedure :ProcViewPgOpenAction
    ' Input Parameters      :None
    ' Output Parameters     :None
    ' Functions Called      :FnChangeToPreTBAction
    '                        ,FnRetriveFromDs
    '                        ,FnShowNonKeyFlds
    '                        ,FnEnableCtls
    '                        ,FnEnableSubCtls
    '                        ,FnEnableBtnCtls
    '                        ,SetFocus
    'Functionality         : Shows the record in view mode only
    '=====================================================================================================
    Private Sub ProcViewPgOpenAction()
        Try
            ' The action is forced to view before the toolbar script and the toolbar history are
            ' built, so both record "V".
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, False)
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub

    '=====================================================================================================
    ' Name of the Procedure :FnChangeToPreTBAction
    ' Input Parameters      :None
    ' Output Parameters     :None
    ' Functions Called      :None
    ' Functionality         : Changes the toolbar to view toolbar mode.
    '=====================================================================================================
    Private Sub FnChangeToPreTBAction()
        Try
            Dim StrScr As String
            Dim strTBMode As String
            ' A screen type in ViewState overrides the default. Otherwise the toolbar mode is "Y"
            ' when the page has a child page and "N" when it does not.
            If ViewState("ScrType") <> Nothing Then
                strTBMode = CStr(ViewState("ScrType"))
            Else
                If blnHasChildPage = True Then
                    strTBMode = "Y"
                Else
                    strTBMode = "N"
                End If
            End If
            ' The mode is kept in a hidden field so the client toolbar and later postbacks see the
            ' same value.
            HdnScrType.Value = Trim(strTBMode)
            StrScr = "<SCRIPT language='javascript'>" + _
                        "objTB.Build('" + Trim(strTBMode) + "');" + _
                        "objTB.fnChangeTBBtn('" + Trim(strTBMode) + "');" + _
                        "</" + "SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", StrScr)
        Catch
            Throw
        End Try
    End Sub

    '=====================================================================================================
    ' Name of the Procedure :SetFocus
    ' Input Parameters      :String
    ' Output Parameters     :None
    ' Functions Called      :None
    ' Functionality         : It sets the focus to the controls ID
    '                        passed from other Modules.
    '=====================================================================================================
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim strFocus As String
            strFocus = "<SCRIPT language='javascript'>" + _
                        "if (document.getElementById('" + ctrl + "').disabled == false){" + _
                        "document.getElementById('" + ctrl + "').focus()};" + _
                        "</" + "SCRIPT>"
            ' Only the first focus request in a response takes effect, because later registrations
            ' under "focus" are ignored. The script skips a disabled control.
            RegisterStartupScript("focus", strFocus)
        Catch
            Throw
        End Try
    End Sub

    '=====================================================================================================
    ' Name of the Procedure :ProcRegStartOMTask
    ' Input Parameters      :String
    ' Output Parameters     :None
    ' Functions Called      :None
    ' Functionality         : It Registers the Client side script of
    '                        the task group.
    '=====================================================================================================
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim strTempTask As String
            ' The task group text is emitted as the script body exactly as given.
            strTempTask = "<SCRIPT language='javascript'>" + _
                        "" + strTaskGroup + "" + _
                                                "</" + "SCRIPT>"
            ' The two keys let a default task script and a regular task script both run in one
            ' response. A second call with the same flag is ignored.
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", strTempTask)
            Else
                RegisterStartupScript("DefaultOMTask", strTempTask)
            End If

        Catch
            Throw
        End Try
    End Sub
    '=====================================================================================================
    ' Name of the Procedure :ProcClearOMTaskDS
    ' Input Parameters      :DataSet
    ' Output Parameters     :None
    ' Functions Called      :None
    ' Functionality         : It Clears the DataSource Of OMTask
    '=====================================================================================================
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim dr As DataRow
            Dim ctr As Integer
            ' Rows are kept and only their per-control settings are blanked. The table TBLOMTASK
            ' must exist in the dataset passed in.
            For ctr = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                dr = dsFlds.Tables("TBLOMTASK").Rows(ctr)
                dr("CTLID") = ""
                dr("ENABLE") = ""
                dr("VISIBLE") = ""
                dr("READONLY") = ""
                dr("ROWHIDE") = ""
                dr("CLEARCTL") = ""
                dr("FOCUSTOCTRL") = ""
                dr = Nothing
            Next
        Catch
            Throw
        End Try
    End Sub
    '=====================================================================================================
    ' Name of the Procedure :ProcAsgnCaptn
    ' Input Parameters      :XMLDoc ,DataView Column
    ' Output Parameters     :None
    ' Functions Called      :None
    ' Functionality         : It assign the Caption from data view to
    '						the xml document.
    '=====================================================================================================
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Try
            Dim strMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            Dim ctr As Integer
            Dim NodeList As XmlNodeList
            Dim Node As XmlNode
            Dim StrPath As String
            For ctr = 0 To DView.Count - 1
                StrPath = "DETAIL/Table[PageCtlName=" & "'" & Mid(DView(ctr)("Name"), strMenuId.Length + 2) & "'" & "]" & "/PageCtlName"
                Node = xmlDoc.SelectSingleNode(StrPath)
                If Not IsNothing(Node) Then
                    ' Only the first PageCtlCaption under the matching control node is updated.
                    ' Controls with no matching node are skipped.
                    NodeList = Node.ParentNode.SelectNodes("PageCtlCaption")
                    If NodeList.Count > 0 Then
                        NodeList.Item(0).InnerText = DView(ctr)("Value")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub
    '=====================================================================================================
    ' Name of the Procedure :ProcChildMenu
    ' Input Parameters      :String
    ' Output Parameters     :None
    ' Functions Called      :FnRetPageHdnVal
    '                        ,FnGetChildMnuDetl
    ' Functionality         : Loads the Child Menu on the Page.
    '=====================================================================================================
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim StrMenuId As String
            Dim StrKeyVals As String
            Dim cnt As Integer
            Dim Xdoc As New XmlDocument

            ' Add tree menu
            Dim ds As New DataSet
            Dim drel As DataRelation
            Dim CurDate As Date
            Dim CurTime As TimeSpan
            Dim StrSlno As String

            ' A MID in the query string takes precedence over the first segment of
            ' HdnPageQryStrVal.
            If Request.QueryString("MID") <> "" Then
                StrMenuId = Request.QueryString("MID")
            Else
                StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            End If

            CurDate = Now
            CurTime = Now.TimeOfDay
            ' Serial passed to FnGetChildMnuDetl, built from user id, full screen id, date, two
            ' spaces and time of day. With user "U01" and screen "S1" it reads "U01S1" + date + "
            ' 10:15:30.1234567"; TimeSpan.ToString adds the fraction only when it is not zero.
            StrSlno = Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Format(CurDate.Date, Global_asax.DateFormat) + "  " + CurTime.ToString
            ' The menu depends on the user's job role in session, so the same screen can show
            ' different children per role.
            ds = ObjOmMgr.FnGetChildMnuDetl(StrSlno, StrToolTxt, Session("evUsrId"), StrMenuId, Session("evJobRole"))
            ' This becomes the root element name of the XML produced by GetXml.
            ds.DataSetName = "menubars"
            If ds.Tables.Count > 0 Then
                ds.Tables(0).TableName = "menus"
                ' A first column named "Exit" is the signal to show no child menu. The menu stays
                ' hidden and nothing more is built.
                If ds.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If
            If ds.Tables.Count > 1 Then
                ' A second table with no rows means there are no child entries, so the menu is
                ' hidden.
                If ds.Tables(1).Rows.Count = 0 Then 'There is NO Child
                    Xml2.Visible = False
                    Exit Sub
                End If
                ds.Tables(1).TableName = "items"

                ' createConstraints is True, so the parent column must hold unique values and
                ' every child value must match a parent; a duplicate or orphan menu id throws here
                ' rather than yielding a partial menu.
                drel = New DataRelation("items", ds.Tables(0).Columns(0), ds.Tables(1).Columns(0), True)
                ds.Relations.Add(drel)
                drel.Nested = True 'for XML hierarchy
            End If

            For cnt = 1 To ds.Tables.Count - 1
                ' This renames table 1 from "items" to "items1". The relation made above still
                ' points at the same table object.
                ds.Tables(cnt).TableName = "items" & cnt
                If cnt + 1 <= ds.Tables.Count - 1 Then
                    ' Each deeper level links column 1 of its own table to column 0 of the next
                    ' table. With four tables this gives items1 to items2 and items2 to items3.
                    drel = New DataRelation("items" & cnt, ds.Tables(cnt).Columns(1), ds.Tables(cnt + 1).Columns(0), True)
                    ds.Relations.Add(drel)
                    drel.Nested = True 'for XML hierarchy
                End If


            Next cnt

            StrKeyVals = ds.GetXml

            If ds.Tables.Count > 1 Then

                For cnt = 1 To ds.Tables.Count - 1
                    ' Every nesting level is written as the same element name, so the XML
                    ' transform sees one shape at any depth. For example, <items2> becomes
                    ' <items>.
                    StrKeyVals = Replace(StrKeyVals, "<items" & cnt & ">", "<items>") 'for resolve dataview problem
                    StrKeyVals = Replace(StrKeyVals, "</items" & cnt & ">", "</items>") 'for resolve dataview problem
                Next cnt
            End If

            ' With no tables returned, Xml2 keeps whatever visibility it already had.
            If ds.Tables.Count > 0 Then
                Xdoc.LoadXml(StrKeyVals)
                Xml2.Document = Xdoc
                Xml2.Visible = True
            End If

        Catch
            Throw
        End Try
    End Sub

    '=====================================================================================================
    ' Name of the Procedure :ProcGenerateRpt
    ' Input Parameters      :String
    ' Output Parameters     :None
    ' Functions Called      :None
    'Functionality         : Opens the report in a new window
    '=====================================================================================================
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            ' Backslashes are doubled so a path keeps them inside the single-quoted JavaScript
            ' string. For example, a\b is written as a\\b.
            StrReportPath = StrReportPath.Replace("\", "\\")
            Dim StrScr As String
            StrScr = "<script language='javascript'>" & _
                     "window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')" & _
                     "</" & "script>"
            ' The fixed window name "OpenReport" makes repeated prints reuse one browser window.
            RegisterStartupScript("OpenReport", StrScr)
        Catch
            Throw
        End Try
    End Sub
End Class
