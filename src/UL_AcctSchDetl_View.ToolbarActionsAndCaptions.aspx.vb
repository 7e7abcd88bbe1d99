' Handles the page's toolbar actions (cancel, clear, edit, add, opening the main page, view, and
' the G/H/U codes) and applies captions and client startup scripts. The actions share state
' through ViewState flags: Cancel, Edit, Add and View set ClrKeyFlds and ClrNonKeyFlds, and a
' later ProcClearAction reads them to decide what to clear. Edit, Add and main-page open first
' call FnRetValues and continue only when it returns "-1"; otherwise they show a message page and
' stop. The paths that leave the page call AsgnEntColintoStorage and AsgnDsfldsintoSession before
' Response.Redirect. The redirect query string is rebuilt from the hidden-field values, with
' "&CHILD=YES" added on child pages.
Imports System.Data
Imports System.Data.SqlClient
Partial Public Class UL_AcctSchDetl_View
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Returns the page to its starting state. Parent-frame controls are cleared only when this is
    ''' not a child page. The status-bar texts are blanked along with their matching "ev" column
    ''' values, and both clear flags are set so that a following Clear empties key and non-key
    ''' fields.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try
            If Not IsChildPage Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If
            ' Each status label is blanked together with its ev column so the shown and the stored
            ' status stay the same.
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)
            Xml2.Visible = False
            ' Both flags True means the next ProcClearAction clears key controls, non-key controls
            ' and the dataset.
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' The session key is the screen code followed by "PrntTlBarAXN". For a screen code
            ' "S1" that is "S1PrntTlBarAXN", and assigning Nothing drops whatever was stored
            ' there.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + "PrntTlBarAXN") = Nothing
            ' The task group falls back to DefaultOMTask. When that is Nothing, no script is
            ' registered; otherwise it goes out under the "DefaultOMTask" key because IsFromPB is
            ' True.
            ViewState("OMTaskGroup") = ViewState("DefaultOMTask")
            If ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(ViewState("OMTaskGroup"), True)
            End If
            FnChangeColValues("evTaskName", "", False)
            ' Controls, dataset and key controls are cleared only after the status and task
            ' resets, and non-key fields are hidden last.
            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            FnShowNonKeyFlds(False, True)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Clears key fields and non-key fields independently, according to the ViewState flags set by
    ''' the last action. After Add only non-key fields are cleared; after Edit or View neither group
    ''' is cleared; after Cancel both are. A flag never set does not equal True, so its group is
    ''' skipped. The dataset is always cleared.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If Not IsChildPage Then FnClearParentFrmKeyCtls()
                ' Focus moves to the first key control only if no "focus" script is registered
                ' yet. SetFocus uses that key, so an explicit SetFocus earlier in the request
                ' keeps its target.
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstKCtl()
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If Not IsChildPage Then FnClearParentFrmCtls()
                ' The same "focus" check applies here. If key fields were cleared and already
                ' registered focus, the first non-key control does not take it.
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstCtl()
            End If
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' A FnRetValues result other than "-1" stops the edit and shows the message page for the
    ''' trimmed toolbar code.
    ''' </summary>
    Private Sub ProcEditAction()
        Try
            Dim objRetval
            objRetval = FnRetValues()
            If objRetval <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            ' For a modified record the hidden field gets the toolbar code plus "#D|Y". For
            ' example, code "E" gives "E#D|Y".
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then HdnDynTlBrChange.Value = ToolTxt.Value & "#D|Y"
            FnRetriveFromDs()
            ' Both flags False means a later Clear leaves the entered key and non-key values and
            ' clears only the dataset.
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same FnRetValues guard as Edit. Non-key controls are cleared before FnRetriveFromDs
    ''' runs, and afterwards only non-key fields are marked for clearing.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            Dim objRetval
            objRetval = FnRetValues()
            If objRetval <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            If Not IsChildPage Then FnClearParentFrmCtls()
            FnClearCtls()
            FnRetriveFromDs()
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = True
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Reads menu id, screen code, menu path and access rights from the hidden query-string field,
    ''' then redirects to StrOpenPageName. DoLdCMenu records the outcome: "N" when the FnRetValues
    ''' guard fails, "Y" when the redirect proceeds.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Try
            Dim strMenuId, strAccRights, StrMainNonNumerickey As String
            Dim strScrCode As String
            Dim ObjRetVal As Object, Qrystr As String
            Dim strMnuPath As String
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            strScrCode = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            strMnuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            strAccRights = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            ObjRetVal = FnRetValues()
            If ObjRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If
            ' State is written to storage and session before redirecting, because nothing after
            ' the redirect reaches this page's controls.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            ViewState("DoLdCMenu") = "Y"
            ' With MID "M1", SCR "S1", MPT "P", ACR "A" the URL becomes
            ' "?ACR=A&MID=M1&SCR=S1&MPT=P", plus "&CHILD=YES" here. Passing False lets the request
            ' finish instead of ending the response at once.
            If IsChildPage Then
                Response.Redirect(StrOpenPageName + "?ACR=" & strAccRights & "&MID=" & strMenuId & "&SCR=" & strScrCode & "&MPT=" & strMnuPath & "&CHILD=YES", False)
            Else
                Response.Redirect(StrOpenPageName + "?ACR=" & strAccRights & "&MID=" & strMenuId & "&SCR=" & strScrCode & "&MPT=" & strMnuPath, False)
            End If

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Forces the toolbar code to "V" before the toolbar script is built. It loads values from the
    ''' dataset, disables the input and sub controls but keeps the buttons enabled, and sets both
    ''' clear flags False.
    ''' </summary>
    Private Sub ProcViewPgOpenAction()
        Try
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, False)
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Works out the screen type: ViewState ScrType if set, otherwise "Y" when blnHasChildPage is
    ''' True, else "N". The value is stored in HdnScrType and passed to objTB.Build and
    ''' objTB.fnChangeTBBtn. For example, with no ScrType and a child page the script is
    ''' "objTB.Build('Y');objTB.fnChangeTBBtn('Y');".
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim strlink As String
            Dim strVal As String
            Dim strSTmp As String
            If ViewState("ScrType") <> Nothing Then
                strVal = ViewState("ScrType")
            Else
                If blnHasChildPage = True Then
                    strVal = "Y"
                Else
                    strVal = "N"
                End If
            End If
            HdnScrType.Value = Trim(strVal)
            strSTmp = "<SCRIPT language='javascript'>objTB.Build('" & Trim(strVal) & "');objTB.fnChangeTBBtn('" & Trim(strVal) & "');</SCRIPT>"
            ' A second registration under the same key in one request keeps the first script.
            RegisterStartupScript("ChangeToPreTBAction", strSTmp)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Registers a script that focuses the element whose id is ctrl, under the "focus" key that
    ''' ProcClearAction checks before setting its own focus.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim scrpt As String
            scrpt = "<SCRIPT language='javascript'>document.getElementById('" + ctrl + "').focus() </SCRIPT>"
            RegisterStartupScript("focus", scrpt)
        Catch
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Wraps the task-group text, used as the script body, in script tags. The key depends on
    ''' IsFromPB, so a default task script and an ordinary one can both be emitted in the same
    ''' response; a repeat under the same key is ignored.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim strSTmp As String
            strSTmp = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If IsFromPB Then
                RegisterStartupScript("DefaultOMTask", strSTmp)
            Else
                RegisterStartupScript("OMTask", strSTmp)
            End If

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Blanks seven columns in every row of the TBLOMTASK table and keeps the rows themselves. An
    ''' empty table changes nothing, and a missing table or column raises an error, which is
    ''' rethrown.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim irCount As Integer
            Dim intcnt As Integer
            Dim row As DataRow
            For intcnt = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                row = dsFlds.Tables("TBLOMTASK").Rows(intcnt)
                row("CTLID") = ""
                row("ENABLE") = ""
                row("VISIBLE") = ""
                row("READONLY") = ""
                row("ROWHIDE") = ""
                row("CLEARCTL") = ""
                row("FOCUSTOCTRL") = ""
            Next
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Overrides captions in xmlDoc from the view's Name/Value rows. Each Name loses its menu-id
    ''' prefix plus one separator character: with MID "M01", "M01_BrID" is read from position 5 and
    ''' gives "BrID". The first DETAIL/Table node with that PageCtlName gets the Value written into
    ''' its first PageCtlCaption. Names with no matching node, or nodes without a caption child, are
    ''' skipped.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal DView As DataView)
        Dim strMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
        Try
            Dim intcnt As Integer
            Dim strName As String
            Dim xmlVal As System.Xml.XmlNode
            Dim xmlNodes As System.Xml.XmlNodeList
            Dim strXpath As String
            For intcnt = 0 To DView.Count - 1
                strXpath = "DETAIL/Table[PageCtlName='" & Mid(DView(intcnt)("Name"), strMenuId.Length + 2) & "']/PageCtlName"
                xmlVal = xmlDoc.SelectSingleNode(strXpath)
                If Not IsNothing(xmlVal) Then
                    xmlNodes = xmlVal.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNodes.Count > 0 Then
                        xmlNodes.Item(0).InnerText = DView(intcnt)("Value")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Sets each label's text through FnAsgnCaptn with the XML document, an English default, the
    ''' control suffix, and a resource caption read under the key menu id, "_" and suffix (for
    ''' example "M01_BrID"). This is the same prefix form that ProcAsgnCaptn strips.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As System.Xml.XmlDocument)
        Try
            Dim strMenuId As String
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Loan Rephasement", "PGCaption", objTdll.FNReadResource(strMenuId & "_PGCaption", strlang, "CAPTION"))
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(strMenuId & "_BrID", strlang, "CAPTION"))
            LTXTPrdID.Text = FnAsgnCaptn(xmlDoc, "Product ID", "PrdID", objTdll.FNReadResource(strMenuId & "_PrdID", strlang, "CAPTION"))
            LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "Account ID", "AcctID", objTdll.FNReadResource(strMenuId & "_AcctID", strlang, "CAPTION"))
            LTXTRevID.Text = FnAsgnCaptn(xmlDoc, "Revision ID", "RevID", objTdll.FNReadResource(strMenuId & "_RevID", strlang, "CAPTION"))
            LVLBRevDate.Text = FnAsgnCaptn(xmlDoc, "Revised Date", "RevDate", objTdll.FNReadResource(strMenuId & "_RevDate", strlang, "CAPTION"))
            LVLBLnAmt.Text = FnAsgnCaptn(xmlDoc, "Loan Amount", "LnAmt", objTdll.FNReadResource(strMenuId & "_LnAmt", strlang, "CAPTION"))
            LVLBRevLnAmt.Text = FnAsgnCaptn(xmlDoc, "Revised Loan Amount", "RevLnAmt", objTdll.FNReadResource(strMenuId & "_RevLnAmt", strlang, "CAPTION"))
            LVLBTenureDays.Text = FnAsgnCaptn(xmlDoc, "Tenure Days", "TenureDays", objTdll.FNReadResource(strMenuId & "_TenureDays", strlang, "CAPTION"))
            LVLBTenureMonths.Text = FnAsgnCaptn(xmlDoc, "Tenure Months", "TenureMonths", objTdll.FNReadResource(strMenuId & "_TenureMonths", strlang, "CAPTION"))
            LVLBRevDays.Text = FnAsgnCaptn(xmlDoc, "Revised Days", "RevDays", objTdll.FNReadResource(strMenuId & "_RevDays", strlang, "CAPTION"))
            LVLBRevMonths.Text = FnAsgnCaptn(xmlDoc, "Revised Months", "RevMonths", objTdll.FNReadResource(strMenuId & "_RevMonths", strlang, "CAPTION"))
            LVLBOpeningDt.Text = FnAsgnCaptn(xmlDoc, "Loan Date", "OpeningDt", objTdll.FNReadResource(strMenuId & "_OpeningDt", strlang, "CAPTION"))
            LVLBExpiryDt.Text = FnAsgnCaptn(xmlDoc, "Current Expiry Date", "ExpiryDt", objTdll.FNReadResource(strMenuId & "_ExpiryDt", strlang, "CAPTION"))
            LVLBAcctName.Text = FnAsgnCaptn(xmlDoc, "Account Name", "AcctName", objTdll.FNReadResource(strMenuId & "_AcctName", strlang, "CAPTION"))
            LVLBPurPose.Text = FnAsgnCaptn(xmlDoc, "PurPose", "PurPose", objTdll.FNReadResource(strMenuId & "_PurPose", strlang, "CAPTION"))
            LVLBTotOS.Text = FnAsgnCaptn(xmlDoc, "OutStanding Amount", "TotOS", objTdll.FNReadResource(strMenuId & "_TotOS", strlang, "CAPTION"))
            LVLBExtendAmt.Text = FnAsgnCaptn(xmlDoc, "Extended Amount", "ExtendAmt", objTdll.FNReadResource(strMenuId & "_ExtendAmt", strlang, "CAPTION"))
            LBTNRateofInterest.Text = FnAsgnCaptn(xmlDoc, "Rate of Interest", "RateofInterest", objTdll.FNReadResource(strMenuId & "_RateofInterest", strlang, "CAPTION"))
            LVLBIntVariance.Text = FnAsgnCaptn(xmlDoc, "Interest Variance", "IntVariance", objTdll.FNReadResource(strMenuId & "_IntVariance", strlang, "CAPTION"))
            LVLBIntVarRate.Text = FnAsgnCaptn(xmlDoc, "Interst Variance Rate", "IntVarRate", objTdll.FNReadResource(strMenuId & "_IntVarRate", strlang, "CAPTION"))
            LVLBRevIntVariance.Text = FnAsgnCaptn(xmlDoc, "Revised Interest Variance", "RevIntVariance", objTdll.FNReadResource(strMenuId & "_RevIntVariance", strlang, "CAPTION"))
            LVLBRevIntVarRate.Text = FnAsgnCaptn(xmlDoc, "RevInterestVarRate", "RevIntVarRate", objTdll.FNReadResource(strMenuId & "_RevIntVarRate", strlang, "CAPTION"))
            LBTNRepayCalc.Text = FnAsgnCaptn(xmlDoc, "Repayment Calculation", "RepayCalc", objTdll.FNReadResource(strMenuId & "_RepayCalc", strlang, "CAPTION"))
            LVLBPrinRepayamt.Text = FnAsgnCaptn(xmlDoc, "Principal Repayment Amount", "PrinRepayamt", objTdll.FNReadResource(strMenuId & "_PrinRepayamt", strlang, "CAPTION"))
            LVLBFirstmonInstAmt.Text = FnAsgnCaptn(xmlDoc, "First Month Installment Amount", "FirstmonInstAmt", objTdll.FNReadResource(strMenuId & "_FirstmonInstAmt", strlang, "CAPTION"))
            LVLBRestMonInstAmt.Text = FnAsgnCaptn(xmlDoc, "Rest Month Installment Amount", "RestMonInstAmt", objTdll.FNReadResource(strMenuId & "_RestMonInstAmt", strlang, "CAPTION"))
            LBTNRepSch.Text = FnAsgnCaptn(xmlDoc, "Repayment Schedule", "RepSch", objTdll.FNReadResource(strMenuId & "_RepSch", strlang, "CAPTION"))
            LVLBRevExpDate.Text = FnAsgnCaptn(xmlDoc, "Revised Expiry Date", "RevExpDate", objTdll.FNReadResource(strMenuId & "_RevExpDate", strlang, "CAPTION"))
            LMULRemarks.Text = FnAsgnCaptn(xmlDoc, "Remarks", "Remarks", objTdll.FNReadResource(strMenuId & "_Remarks", strlang, "CAPTION"))
            LVLBExtendedDays.Text = FnAsgnCaptn(xmlDoc, "Extended Days", "ExtendedDays", objTdll.FNReadResource(strMenuId & "_ExtendedDays", strlang, "CAPTION"))
            LVLBExtendedMonths.Text = FnAsgnCaptn(xmlDoc, "Extended Months", "ExtendedMonths", objTdll.FNReadResource(strMenuId & "_ExtendedMonths", strlang, "CAPTION"))
            LVLBEFI.Text = FnAsgnCaptn(xmlDoc, "EFI", "EFI", objTdll.FNReadResource(strMenuId & "_EFI", strlang, "CAPTION"))
            LTXTGN_RepaymentInformation.Text = FnAsgnCaptn(xmlDoc, "RepaymentInformation", "RepaymentInformation", objTdll.FNReadResource(strMenuId & "_RepaymentInformation", strlang, "CAPTION"))
            LTXTGN_InterestInformation.Text = FnAsgnCaptn(xmlDoc, "InterestInformation", "InterestInformation", objTdll.FNReadResource(strMenuId & "_InterestInformation", strlang, "CAPTION"))
            LTXTGN_RemarkInformation.Text = FnAsgnCaptn(xmlDoc, "RemarkInformation", "RemarkInformation", objTdll.FNReadResource(strMenuId & "_RemarkInformation", strlang, "CAPTION"))
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Handles the G, H and U toolbar codes with one shared shape. It writes an audit entry unless
    ''' blnFrmShowMsg is True. If evOprtnTag is currently "V", it records the code in session, sets
    ''' the tag, saves state and redirects to StrAddPageName. Otherwise it sets the tag, runs the
    ''' matching action in place and then saves state. Any other code does nothing.
    ''' </summary>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False) As Object
        Try
            Dim strMenuId, strAccRights, StrMainNonNumerickey As String
            Dim strScrCode As String
            Dim ObjRetVal, Qrystr As String
            Dim strMnuPath As String
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            strScrCode = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            strMnuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            strAccRights = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            If ToolTxt.Value.Trim = "G" Then
                If Not blnFrmShowMsg Then
                    ' The audit entry carries the session UNQID, the user id, the menu id, today's
                    ' date formatted with Global_asax.DateFormat, and the label "GetDraft".
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    ' The key is the screen code plus "CALLED", for example "S1CALLED". Adding to
                    ' an existing session key replaces its value.
                    Session.Add(strScrCode & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G", False)
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName + "?ACR=" & strAccRights & "&MID=" & strMenuId & "&SCR=" & strScrCode & "&MPT=" & strMnuPath & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName + "?ACR=" & strAccRights & "&MID=" & strMenuId & "&SCR=" & strScrCode & "&MPT=" & strMnuPath, False)
                    End If
                Else
                    ' The tag is set before ProcGetDraftAction runs and storage is saved after it,
                    ' so the saved state includes what the draft action loaded.
                    FnChangeColValues("evOprtnTag", "G", False)
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "H" Then
                If Not blnFrmShowMsg Then
                    ' Follows the same audit rule as the G branch, with the label "History".
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "History")
                End If

                If FnRtnColValue("evOprtnTag") = "V" Then
                    ' Stores "H" under the screen code plus "CALLED" before redirecting from view
                    ' mode.
                    Session.Add(strScrCode & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H", False)
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName + "?ACR=" & strAccRights & "&MID=" & strMenuId & "&SCR=" & strScrCode & "&MPT=" & strMnuPath & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName + "?ACR=" & strAccRights & "&MID=" & strMenuId & "&SCR=" & strScrCode & "&MPT=" & strMnuPath, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H", False)
                    ' Runs the history action in place, then saves state as in the G branch.
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "U" Then
                If Not blnFrmShowMsg Then
                    ' Follows the same audit rule, with the label "GetUnauthorised".
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    ' Stores "U" under the same session key before redirecting from view mode.
                    Session.Add(strScrCode & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U", False)
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName + "?ACR=" & strAccRights & "&MID=" & strMenuId & "&SCR=" & strScrCode & "&MPT=" & strMnuPath & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName + "?ACR=" & strAccRights & "&MID=" & strMenuId & "&SCR=" & strScrCode & "&MPT=" & strMnuPath, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "U", False)
                    ' Runs the unauthorised-records action in place, then saves state.
                    ProcGetUnauthorised()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If

            End If

        Catch
            Throw
        End Try
    End Function
End Class
