' Runs a page's toolbar actions (cancel, clear, edit, add, main-page open, view) and fills its
' captions. Edit, add and view first retrieve from the dataset, and edit and add do so only after
' FnRetValues returns "-1"; each then prepends the action to HdnDynTlBrChange and sets the
' ViewState flags ClrKeyFlds and ClrNonKeyFlds. ProcClearAction reads those flags later to decide
' which controls to clear. Client-side behaviour is sent as startup scripts under fixed keys, and
' ProcClearAction checks the "focus" key so a focus request made earlier in the request is kept.
' The caption procedures write texts into XML nodes and page labels.
Imports System.Data
Imports System.Web
Imports System.Web.Services
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Xml
Imports System.Math
Imports System.Data.SqlClient
Imports ClosedXML.Excel
Imports System.Web.HttpServerUtility
Imports WELNONOFRW.FRW.TTDeveloper

Partial Public Class UL_LON_SecValue
    Inherits System.Web.UI.Page

#Region " Page Level Private Procedures "

    '''''''cancel
    Private Sub ProcCancelAction()
        ' Cancel blanks the status-bar labels and their column values, then sets both clear flags
        ' to True so a later clear wipes key and non-key fields. Each Catch here only rethrows the
        ' exception unchanged.
        Try
            ' Parent-frame controls are cleared only when this page is not a child page.
            If IsChildPage = False Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)
            Xml2.Visible = False
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' The session key is the screen id followed by "PrntTlBarAXN", so each screen keeps
            ' its own entry.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN") = Nothing
            ' Restores the default task group and, if there is one, registers it again under the
            ' "DefaultOMTask" script key.
            ViewState("OMTaskGroup") = ViewState("DefaultOMTask")
            If ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(ViewState("OMTaskGroup"), True)
            End If

            FnChangeColValues("evTaskName", "", False)
            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            FnShowNonKeyFlds(False, True)
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcClearAction()
        Try
            ' Edit sets both flags False, so a clear after edit clears only the dataset. Add sets
            ' only ClrNonKeyFlds, so the key fields survive. Cancel sets both.
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If IsChildPage = False Then
                    FnClearParentFrmKeyCtls()
                End If
                ' SetFocus registers under the "focus" key, so a focus already requested in this
                ' request is not overridden.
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
            ' The dataset is cleared whatever the flags say.
            FnClearDataset()
        Catch
            Throw
        End Try

    End Sub

    Private Sub ProcEditAction()
        Try
            ' Any result other than "-1" makes the method pass the trimmed ToolTxt value to
            ' FnShowMsgPage and stop before any state changes.
            Dim strAction As Object = FnRetValues()

            If strAction <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            ' The action is prepended, so the hidden value builds up newest first. For example,
            ' ToolTxt "E" with a prior value "A#" gives "E#D|Y:A#" when the record is flagged "Y",
            ' and "E#A#" otherwise.
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                HdnDynTlBrChange.Value = ToolTxt.Value & "#D|Y:" & HdnDynTlBrChange.Value
            Else
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            End If
            ' Neither field set is cleared by a later clear, so the edited values stay on screen.
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcAddAction()
        Try
            Dim strAction As Object = FnRetValues()

            If strAction <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            ' Add clears the non-key controls before retrieving, so no values from the previous
            ' record carry over.
            If IsChildPage = False Then
                FnClearParentFrmCtls()
            End If
            FnClearCtls()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ' Key fields stay put and non-key fields are cleared by a later clear.
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = True
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcMainPgOpenAction()
        Try

            Dim strMId As String
            Dim strScrId As String
            Dim strMenuPath As String
            Dim strAcr As String
            Dim objAction As Object


            ' The hidden value holds positional segments: 1 menu id, 2 screen id, 3 menu path, 4
            ' access rights. They are passed on as MID, SCR, MPT and ACR.
            strMId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            strMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            strAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)

            ' On failure DoLdCMenu is set to "N", and on success to "Y".
            objAction = FnRetValues()
            If objAction <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If
            ' Entity columns and dataset fields are stored before leaving the page.
            Call AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            ViewState("DoLdCMenu") = "Y"
            ' Passing False to Redirect lets the rest of the request run. Child pages also get
            ' CHILD=YES.
            If IsChildPage = True Then
                Response.Redirect(StrOpenPageName & "?ACR=" & strAcr & "&MID=" & strMId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
            Else
                Response.Redirect(StrOpenPageName & "?ACR=" & strAcr & "&MID=" & strMId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcViewPgOpenAction()
        Try
            ' View forces ToolTxt to "V" before the toolbar script is built. It then disables the
            ' data and sub controls but enables the buttons.
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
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

    Private Sub FnChangeToPreTBAction()
        Try
            Dim strScript As String
            Dim strScrType As String
            ' The screen type comes from ViewState if set, otherwise "Y" when the page has a child
            ' page and "N" when it does not. The same value goes to HdnScrType and to both objTB
            ' calls.
            If ViewState("ScrType") <> Nothing Then
                strScrType = ViewState("ScrType")
            ElseIf blnHasChildPage = True Then
                strScrType = "Y"
            Else
                strScrType = "N"
            End If

            HdnScrType.Value = Trim(strScrType)

            strScript = "<SCRIPT language='javascript'>objTB.Build('" & Trim(strScrType) & "');objTB.fnChangeTBBtn('" & Trim(strScrType) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", strScript)
        Catch
            Throw
        End Try
    End Sub

    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim strScript As String
            ' The focus call runs only when the element is not disabled.
            strScript = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", strScript)
        Catch
            Throw
        End Try
    End Sub


    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim strScript As String
            ' The task group text is placed as-is inside the script block. The two keys let a
            ' normal and a default task script be registered in the same request.
            strScript = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", strScript)
            Else
                RegisterStartupScript("DefaultOMTask", strScript)
            End If
        Catch
            Throw
        End Try
    End Sub


    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)

        Try
            ' Seven columns are blanked in every row of TBLOMTASK. The rows themselves remain, so
            ' the row count is unchanged.
            For intctr As Integer = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                With dsFlds.Tables("TBLOMTASK").Rows(intctr)
                    .Item("CTLID") = ""
                    .Item("ENABLE") = ""
                    .Item("VISIBLE") = ""
                    .Item("READONLY") = ""
                    .Item("ROWHIDE") = ""
                    .Item("CLEARCTL") = ""
                    .Item("FOCUSTOCTRL") = ""
                End With
            Next
        Catch
            Throw
        End Try

    End Sub

    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim strMenuId As String
        Try
            Dim intctr As Integer
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)

            For intctr = 0 To DView.Count - 1
                ' Names carry the menu id plus one separator character, and Mid from Length+2
                ' strips both. For example, menu id "M12" with Name "M12_BrID" gives Mid(Name, 5)
                ' = "BrID".
                Dim strlev As String = "DETAIL/Table[PageCtlName=" & "'" & Mid(DView.Item(intctr)("Name"), strMenuId.Length + 2) & "'" & "]/PageCtlName"
                Dim objNode As XmlNode = xmlDoc.SelectSingleNode(strlev)
                ' Names with no matching Table node are skipped. Otherwise only the first
                ' PageCtlCaption sibling receives the value.
                If Not IsNothing(objNode) Then
                    Dim NL As XmlNodeList = objNode.ParentNode.SelectNodes("PageCtlCaption")
                    If NL.Count > 0 Then
                        NL.Item(0).InnerText = DView.Item(intctr)("Value")
                    End If
                End If
            Next
        Catch
            Throw
        End Try

    End Sub

    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Dim strscript As String
        Try
            ' Backslashes are doubled so the path survives inside the single-quoted JavaScript
            ' string.
            StrReportPath = StrReportPath.Replace("\", "\\")
            strscript = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", strscript)
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region " Page Level Private Function "

    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            Dim strMenuId As String
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            ' Each label gets FnAsgnCaptn with an English default, the control key and a resource
            ' looked up as menuId_key in strlang. These keys match the names ProcAsgnCaptn strips.
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Loan Security Value", "PGCaption", objTdll.FNReadResource(strMenuId & "_PGCaption", strlang, "CAPTION"))
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(strMenuId & "_BrID", strlang, "CAPTION"))
            LTXTPrdID.Text = FnAsgnCaptn(xmlDoc, "Product ID", "PrdID", objTdll.FNReadResource(strMenuId & "_PrdID", strlang, "CAPTION"))
            LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "Account ID", "AcctID", objTdll.FNReadResource(strMenuId & "_AcctID", strlang, "CAPTION"))
            LTXTSecID.Text = FnAsgnCaptn(xmlDoc, "Security ID", "SecID", objTdll.FNReadResource(strMenuId & "_SecID", strlang, "CAPTION"))
            LTXTPropID.Text = FnAsgnCaptn(xmlDoc, "Property ID", "PropID", objTdll.FNReadResource(strMenuId & "_PropID", strlang, "CAPTION"))
        Catch
            Throw
        End Try
    End Sub

#End Region

End Class
