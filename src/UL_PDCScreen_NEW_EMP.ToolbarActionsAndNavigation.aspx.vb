' Runs the page's toolbar actions (cancel, clear, edit, add, main open and view open) and the
' client scripts, child menu and captions that go with them. Cancel, Add, Edit and View set the
' ViewState flags ClrKeyFlds and ClrNonKeyFlds, and ProcClearAction later reads those flags to
' decide which fields to wipe. Edit, Add and main open first call FnRetValues and stop with a
' message page unless it returns "-1". They then reload from the dataset and prefix the current
' ToolTxt action onto HDNDynTlBrChange. Client-side effects are emitted as named startup scripts,
' so each key is rendered at most once per request.
Imports WELNONOFRW.FRW
Imports OM_LOANS.OM
Imports System.Xml
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web
Partial Public Class UL_PDCScreen_NEW_EMP
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Language code passed to FNReadResource when captions are localised.
    ''' </summary>
    Dim strlang As String
    ''' <summary>
    ''' Page-level field; ProcClearOMTaskDS takes a parameter with the same name, which hides this
    ''' field inside that method.
    ''' </summary>
    Dim dsFlds As DataSet
    Dim ObjOmMgr As New OM_MainPage
    ''' <summary>
    ''' When False, cancel and clear also reset the parent frame's controls.
    ''' </summary>
    Dim IsChildPage As Boolean
    Dim objTdll As New TTDeveloper.StrManip
    ''' <summary>
    ''' Picks toolbar type "Y" or "N" in FnChangeToPreTBAction when ViewState holds no ScrType.
    ''' </summary>
    Dim blnHasChildPage As Boolean

    ''' <summary>
    ''' Server controls matched by id to the page markup.
    ''' </summary>
    Protected WithEvents Xml2 As Global.System.Web.UI.WebControls.Xml
    ''' <summary>
    ''' Packed page parameters; FnRetPageHdnVal reads the MID, SCR, MPT and ACR values from it.
    ''' </summary>
    Protected WithEvents HdnPageQryStrVal As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScrType As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtGetIt As Global.System.Web.UI.HtmlControls.HtmlInputText
    ''' <summary>
    ''' Current toolbar action code; used as the message text on failure and as the prefix written
    ''' to HDNDynTlBrChange.
    ''' </summary>
    Protected WithEvents ToolTxt As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents sbModifiedBy As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbModifiedDate As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbRecStatus As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbRecModifiedStatus As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents HDNDynTlBrChange As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNDisableAll As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Labels whose text ProcAsgnValToCaptn fills with localised captions.
    ''' </summary>
    Protected WithEvents LCBOChequesubmission As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTTDChequeDt_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTTDProcessDt_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTAcctID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTAmount As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTBankName_SAM_tPDC As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTBRDID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTBrID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTBRID_BRS_tInstrAcctLink As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTBRSAcctId As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTBRSPrdId As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTChequeNo As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTDraweeBranch As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPRDID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPGCaption As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTTNTotalChequeAmount As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTTNToChequeNo As Global.System.Web.UI.WebControls.Label

#Region "Add_Button_Event_Section"
    ''' <summary>
    ''' Resets the page to an empty state. It blanks the four status-bar cells and their column
    ''' values, hides the child menu and sets both clear flags True, so a following ProcClearAction
    ''' wipes key and non-key fields. It then clears controls and the dataset and hides the non-key
    ''' fields.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try
            If Not IsChildPage Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If
            Me.sbRecStatus.InnerText = ""
            Me.sbRecModifiedStatus.InnerText = ""
            Me.sbModifiedBy.InnerText = ""
            Me.sbModifiedDate.InnerText = ""
            Me.FnChangeColValues("evRecStatus", "", False)
            Me.FnChangeColValues("evRecModifiedStatus", "", False)
            Me.FnChangeColValues("evModifiedBy", "", False)
            Me.FnChangeColValues("evModifiedDate", "", False)
            Me.Xml2.Visible = False
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' The session key is the screen id plus "PrntTlBarAXN", so each screen's stored parent
            ' toolbar action is dropped separately.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN") = Nothing
            ViewState("OMTaskGroup") = Nothing
            FnChangeColValues("evTaskName", "", False)
            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            FnShowNonKeyFlds(False, True)
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Clears only what the last action allowed. Cancel sets both flags, Add sets only the non-key
    ''' flag, and Edit and View set neither, so after those two only the dataset is cleared. A flag
    ''' that was never set does not compare True, so it clears nothing.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If Not IsChildPage Then
                    FnClearParentFrmKeyCtls()
                End If
                ' Focus moves only if no "focus" script was registered earlier in this request, so
                ' an explicit SetFocus keeps priority.
                If Not IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstKCtl()
                End If
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If Not IsChildPage Then
                    FnClearParentFrmCtls()
                End If
                If Not IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstCtl()
                End If
            End If
            ' Runs whatever the flags were, so the dataset is emptied on every clear.
            FnClearDataset()
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Loads the record for editing. Any FnRetValues result other than "-1" shows a message page
    ''' and leaves the screen unchanged. Both clear flags are set False so a later clear keeps the
    ''' loaded values.
    ''' </summary>
    Private Sub ProcEditAction()
        Try
            Dim ValReturned As Object = FnRetValues()
            If ValReturned <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()

            ' A modified-status of "Y" inserts "D|Y:" after the action. For example, action A with
            ' an existing value X gives "A#D|Y:X"; otherwise the result is "A#X".
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then

                Me.HDNDynTlBrChange.Value = ToolTxt.Value & "#D|Y:" & HDNDynTlBrChange.Value
            Else

                Me.HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            End If
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
            ' Runs after FnEnableBtnCtls, so a fully disabled record still leaves the buttons
            ' enabled.
            If Me.HDNDisableAll.Value = "Y" Then
                FnEnableCtls(False)
                FnEnableSubCtls(False)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Prepares a new entry after the same "-1" check. Non-key controls are cleared before
    ''' FnRetriveFromDs, and only ClrNonKeyFlds is set True, so a later clear wipes entered values
    ''' but keeps the key fields.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            Dim ValReturned As Object = FnRetValues()
            If ValReturned <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            If Not IsChildPage Then
                FnClearParentFrmCtls()
            End If
            FnClearCtls()
            FnRetriveFromDs()
            Me.HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = True
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Entry point when the page opens from the main menu. On failure it sets DoLdCMenu to "N" and
    ''' stops. On success it stores entity columns and dataset fields, sets DoLdCMenu to "Y" and
    ''' continues into view mode.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Try
            Dim strMenuId As String
            Dim strScreenId As String
            Dim strMenuPath As String
            Dim strAccessRights As String
            Dim ValReturned As Object
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            strScreenId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            strMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            strAccessRights = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            ValReturned = FnRetValues()
            If ValReturned <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            Me.ViewState("DoLdCMenu") = "Y"
            ProcViewPgOpenAction()
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Puts the page into read-only view. ToolTxt is forced to "V" first, so both the toolbar
    ''' script and the HDNDynTlBrChange prefix ("V#...") reflect view mode. Data controls are
    ''' disabled, buttons stay enabled and focus goes to txtGetIt.
    ''' </summary>
    Private Sub ProcViewPgOpenAction()
        Try
            Me.ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            Me.HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value

            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False

            ' The second argument is False here, whereas Cancel, Edit and Add pass True.
            FnShowNonKeyFlds(True, False)
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' A toolbar type held in ViewState takes precedence; otherwise the type is "Y" when the page
    ''' has a child page and "N" when it does not. The same trimmed value goes to HdnScrType and to
    ''' both client calls, objTB.Build and objTB.fnChangeTBBtn.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim JavaScriptBlock As String
            Dim StrType As String
            If ViewState("ScrType") <> Nothing Then
                StrType = ViewState("ScrType")
            Else
                If blnHasChildPage Then
                    StrType = "Y"
                Else
                    StrType = "N"
                End If

            End If
            Me.HdnScrType.Value = Trim(StrType)
            JavaScriptBlock = "<SCRIPT language='javascript'>objTB.Build('" + Trim(StrType) + "');" & _
                              "objTB.fnChangeTBBtn('" + Trim(StrType) + "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", JavaScriptBlock)
        Catch ex As Exception
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Focuses the named element only if it is not disabled. It registers under the "focus" key
    ''' that ProcClearAction checks, so it wins over the default focus.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim JavaScriptBlock As String
            JavaScriptBlock = "<SCRIPT language='javascript'>if (document.getElementById('" + ctrl + "').disabled == false){document.getElementById('" + ctrl + "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", JavaScriptBlock)
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Emits the given text unchanged inside a script block. Distinct keys ("OMTask", or
    ''' "DefaultOMTask" when IsFromPB) let both scripts appear in the same response.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim JavaScriptBlock As String
            JavaScriptBlock = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If Not IsFromPB Then
                RegisterStartupScript("OMTask", JavaScriptBlock)
            Else
                RegisterStartupScript("DefaultOMTask", JavaScriptBlock)
            End If
        Catch Ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Blanks seven control-state columns on every TBLOMTASK row and keeps the rows themselves. An
    ''' empty table loops zero times, because the upper bound is Rows.Count - 1 = -1. The table must
    ''' exist in the passed dataset.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Dim iCount As Integer
        Dim iLoop As Integer
        Dim dr As DataRow

        Try

            iCount = dsFlds.Tables("TBLOMTASK").Rows.Count - 1
            For iLoop = 0 To iCount

                dr = dsFlds.Tables("TBLOMTASK").Rows(iLoop)

                dr.Item("CTLID") = ""
                dr.Item("ENABLE") = ""
                dr.Item("VISIBLE") = ""
                dr.Item("READONLY") = ""
                dr.Item("ROWHIDE") = ""
                dr.Item("CLEARCTL") = ""
                dr.Item("FOCUSTOCTRL") = ""

            Next iLoop
        Catch
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Copies caption values from DView into the layout XML. Each Name is the menu id, one
    ''' separator character and a control name; Mid strips the prefix. For example, with menu id
    ''' "M01" (length 3), "M01_ChequeNo" read from position 5 gives "ChequeNo". Names with no
    ''' matching PageCtlName node are skipped.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim strMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
        Try
            Dim XmlNdLst As XmlNodeList
            Dim XmlNd As XmlNode
            Dim strXPath As String

            For i As Integer = 0 To DView.Count - 1
                strXPath = "DETAIL/Table[PageCtlName='" & Mid(DView.Item(i)("Name"), strMenuId.Length + 2) & "']/PageCtlName"
                XmlNd = xmlDoc.SelectSingleNode(strXPath)
                If Not IsNothing(XmlNd) Then
                    ' Only the first PageCtlCaption under the matched Table node is overwritten.
                    XmlNdLst = XmlNd.ParentNode.SelectNodes("PageCtlCaption")
                    If XmlNdLst.Count > 0 Then
                        XmlNdLst.Item(0).InnerText = DView.Item(i)("Value")
                    End If
                End If
            Next i

        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Builds the nested child-menu XML and shows it in Xml2. Table 0 becomes "menus"; each later
    ''' table becomes "items" + n and is nested under the previous table. All item levels are then
    ''' renamed to one "items" element name. An "Exit" first column or an empty second table hides
    ''' the menu instead.
    ''' </summary>
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim refDataRel As System.Data.DataRelation
            Dim objDs As New DataSet
            Dim strXml As String
            Dim strMenuId As String
            Dim ObjDOM As New XmlDocument
            Dim num1, num2 As Integer

            ' A missing MID query value compares equal to "" in VB, so the hidden-field value is
            ' used then.
            If Request.QueryString("MID") <> "" Then
                strMenuId = Request.QueryString("MID")
            Else
                strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            End If
            Dim dtNow As DateTime = Now
            ' The first argument joins user id, screen id, the formatted date, two spaces and the
            ' time of day.
            objDs = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, StrToolTxt, Session("evUsrId"), strMenuId, Session("evJobRole"))
            objDs.DataSetName = "menubars"
            If objDs.Tables.Count > 0 Then
                objDs.Tables(0).TableName = "menus"
                If objDs.Tables(0).Columns.Item(0).ColumnName = "Exit" Then
                    Me.Xml2.Visible = False
                    Exit Sub
                End If
            End If
            If objDs.Tables.Count > 1 Then
                If objDs.Tables(1).Rows.Count = 0 Then
                    Me.Xml2.Visible = False
                    Exit Sub
                Else
                    objDs.Tables(1).TableName = "items"
                    ' Links menus column 0 to items column 0 with constraints enabled, so parent
                    ' values in that column must be unique. Nested output writes child rows inside
                    ' their parent.
                    refDataRel = New DataRelation("items", objDs.Tables(0).Columns(0), objDs.Tables(1).Columns(0), True)
                    objDs.Relations.Add(refDataRel)
                    refDataRel.Nested = True
                End If
            End If
            ' Renames table 1 again to "items1". From table 1 on, column 1 of each table is linked
            ' to column 0 of the next. With three tables the relations are menus→items1 and
            ' items1→items2.
            num2 = objDs.Tables.Count - 1
            For num1 = 1 To num2
                objDs.Tables(num1).TableName = "items" & num1
                If num1 + 1 <= objDs.Tables.Count - 1 Then
                    refDataRel = New DataRelation("items" & num1, objDs.Tables(num1).Columns(1), objDs.Tables(num1 + 1).Columns(0), True)
                    objDs.Relations.Add(refDataRel)
                    refDataRel.Nested = True
                End If
            Next

            strXml = objDs.GetXml()
            If objDs.Tables.Count > 1 Then
                num2 = objDs.Tables.Count - 1
                For num1 = 1 To num2
                    ' GetXml writes the per-level names, such as <items1> and <items2>; both are
                    ' rewritten to <items> so every level shares one tag.
                    strXml = Replace(strXml, "<items" & num1 & ">", "<items>")
                    strXml = Replace(strXml, "</items" & num1 & ">", "</items>")
                Next
            End If
            ' With no tables, Xml2's visibility is left as it was.
            If objDs.Tables.Count > 0 Then

                ObjDOM.LoadXml(strXml)
                Me.Xml2.Document = ObjDOM
                Me.Xml2.Visible = True

            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Opens the report in a popup window named "OpenReport". Backslashes are doubled so the path
    ''' survives as a JavaScript string literal; for example, "C:\r\a.pdf" becomes "C:\\r\\a.pdf".
    ''' </summary>
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            Dim JavaScriptBlock As String
            StrReportPath = StrReportPath.Replace("\", "\\")
            JavaScriptBlock = "<script language='javascript'>window.open('" + StrReportPath + "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", JavaScriptBlock)
        Catch Ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Sets each label through FnAsgnCaptn, passing a default English caption, the control's suffix
    ''' and the resource text read under the key menu id + "_" + suffix in strlang. For example,
    ''' menu id "M01" reads "M01_ChequeNo" for the cheque number label.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            Dim strMenuId As String
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            Me.LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "PDC Batch Process", "PGCaption", objTdll.FNReadResource(strMenuId & "_PGCaption", strlang, "CAPTION"))
            Me.LTXTChequeNo.Text = FnAsgnCaptn(xmlDoc, "Cheque No", "ChequeNo", objTdll.FNReadResource(strMenuId & "_ChequeNo", strlang, "CAPTION"))
            Me.LTTDChequeDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Cheque Date", "ChequeDt", objTdll.FNReadResource(strMenuId & "_ChequeDt", strlang, "CAPTION"))
            Me.LTXTAmount.Text = FnAsgnCaptn(xmlDoc, "Amount", "Amount", objTdll.FNReadResource(strMenuId & "_Amount", strlang, "CAPTION"))
            Me.LTXTBankName_SAM_tPDC.Text = FnAsgnCaptn(xmlDoc, "BankName", "BankName_SAM_tPDC", objTdll.FNReadResource(strMenuId & "_BankName_SAM_tPDC", strlang, "CAPTION"))
            Me.LCBOChequesubmission.Text = FnAsgnCaptn(xmlDoc, "BRS Account ID", "Chequesubmission", objTdll.FNReadResource(strMenuId & "_Chequesubmission", strlang, "CAPTION"))
            Me.LTXTBRDID.Text = FnAsgnCaptn(xmlDoc, "BRDID", "BRDID", objTdll.FNReadResource(strMenuId & "_BRDID", strlang, "CAPTION"))
            Me.LTXTBRID_BRS_tInstrAcctLink.Text = FnAsgnCaptn(xmlDoc, "Company ID", "BRID_BRS_tInstrAcctLink", objTdll.FNReadResource(strMenuId & "_BRID_BRS_tInstrAcctLink", strlang, "CAPTION"))
            Me.LTXTPRDID.Text = FnAsgnCaptn(xmlDoc, "Product ID", "PRDID", objTdll.FNReadResource(strMenuId & "_PRDID", strlang, "CAPTION"))
            Me.LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "Account ID", "AcctID", objTdll.FNReadResource(strMenuId & "_AcctID", strlang, "CAPTION"))
            Me.LTXTDraweeBranch.Text = FnAsgnCaptn(xmlDoc, "DraweeBranch", "DraweeBranch", objTdll.FNReadResource(strMenuId & "_DraweeBranch", strlang, "CAPTION"))
            Me.LTTDProcessDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Process Date", "ProcessDt", objTdll.FNReadResource(strMenuId & "_ProcessDt", strlang, "CAPTION"))
            Me.LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(strMenuId & "_BrID", strlang, "CAPTION"))
            Me.LTXTBRSPrdId.Text = FnAsgnCaptn(xmlDoc, "BRS Product ID", "BRSPrdId", objTdll.FNReadResource(strMenuId & "_BRSPrdId", strlang, "CAPTION"))
            Me.LTXTBRSAcctId.Text = FnAsgnCaptn(xmlDoc, "BRS Account ID", "BRSAcctId", objTdll.FNReadResource(strMenuId & "_BRSAcctId", strlang, "CAPTION"))
            Me.LTTNTotalChequeAmount.Text = FnAsgnCaptn(xmlDoc, "Total Cheque Amount", "TotalChequeAmount", objTdll.FNReadResource(strMenuId & "_TotalChequeAmount", strlang, "CAPTION"))
            Me.LTTNToChequeNo.Text = FnAsgnCaptn(xmlDoc, "No of Cheque's", "ToChequeNo", objTdll.FNReadResource(strMenuId & "_ToChequeNo", strlang, "CAPTION"))

        Catch
            Throw
        End Try
    End Sub
End Class
