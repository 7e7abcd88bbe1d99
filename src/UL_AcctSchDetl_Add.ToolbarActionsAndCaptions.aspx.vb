' Runs the page's toolbar actions and fills its labels' captions from XML and resource text. Most
' action procedures follow one path. They call a data function and treat any result other than
' "-1" as failure, which shows a message page keyed by the toolbar code in ToolTxt. Otherwise they
' reload controls from the dataset, prefix that code onto HDNDynTlBrChange and set the ClrKeyFlds
' and ClrNonKeyFlds view-state flags, which ProcClearAction later reads to decide what to blank.
' Focus, toolbar rebuilds, report windows and task scripts reach the browser as startup scripts
' under fixed keys.
#Region " Imports "

Imports System
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml
Imports System.Data
Imports System.Web

#End Region
Partial Public Class UL_AcctSchDetl_Add
    Inherits System.Web.UI.Page


#Region " Procedures under Toolbar Button Actions (Add,Save,Delete,Confirm,Reject,Cancel,ViewClose) "

    ''' <summary>
    ''' Loads a historical record: on success the record is shown read-only in its non-key fields,
    ''' buttons are enabled and focus goes to txtGetIt.
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Try
            Dim RtnVal As Object
            RtnVal = FnGetHistoryValues()
            ' Only "-1" counts as success; any other value shows a message page keyed by the
            ' current toolbar code, and the page state is left untouched.
            If RtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            ' Prepends the action code, so with ToolTxt "H" and an existing value "E#X" the field
            ' becomes "H#E#X"; the value grows by one segment per action.
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            ' Both flags False keep the loaded values on screen when ProcClearAction runs later.
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            ' Differs from the draft path only in the first argument (False here, True for
            ' drafts), and it also moves focus to txtGetIt.
            FnShowNonKeyFlds(False, True)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")

        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Loads a draft record the same way as the history action but passes True as the first
    ''' argument of FnShowNonKeyFlds and sets no focus.
    ''' </summary>
    Private Sub ProcGetDraftAction()
        Try
            Dim RtnVal As Object
            RtnVal = FnGetDraftValues()
            If RtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Loads an unauthorised record and then disables the key and sub-key controls, so only the
    ''' buttons remain active for the follow-up action.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Try
            Dim RtnVal As Object
            RtnVal = FnGetUnauthorised()
            If RtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(False, False)
            FnEnableKeyCtls(False)
            FnEnableSubKeyCtls(False)
            FnEnableBtnCtls(True)

            SetFocus("txtGetIt")

        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Saves the record as an approval. On success it sets both clear flags so the next clear pass
    ''' blanks key and non-key fields, then shows the "AP" message.
    ''' </summary>
    Private Sub ProcApprovalAction()
        Try
            Dim RtnVal As Object
            RtnVal = FnSaveValues()
            If RtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value

            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ' The error text is reset to "-1" before the message page is shown, so no earlier
            ' error text is carried into it.
            HdnErrMsgTxt.Value = "-1"

            FnShowMsgPage("AP", True)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Same save flow as approval; only the message code "R" differs.
    ''' </summary>
    Private Sub ProcRejectAction()
        Try
            Dim RtnVal As Object
            RtnVal = FnSaveValues()
            If RtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value

            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1"

            FnShowMsgPage("R", True)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Same save flow as approval; only the message code "CN" differs.
    ''' </summary>
    Private Sub ProcConfirmAction()
        Try
            Dim RtnVal As Object
            RtnVal = FnSaveValues()
            If RtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value

            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1"

            FnShowMsgPage("CN", True)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the save actions, a successful execute neither reloads from the dataset nor touches
    ''' the toolbar string or clear flags; it only shows the "E" message.
    ''' </summary>
    Private Sub ProcExecuteAction()
        Try
            Dim RtnVal As Object
            RtnVal = FnExecuteValues()
            If RtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("E", True)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Produces a report after FnPrintValues succeeds, using the URL in the first row of
    ''' TBLCONTROLDEF.
    ''' </summary>
    Private Sub ProcPrintAction()
        Try
            Dim StrReportPath As String

            Dim RtnVal As Object
            RtnVal = FnPrintValues()
            If RtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            Dim dr As DataRow
            ' Needs at least one row in TBLCONTROLDEF; with none, Rows(0) throws and the exception
            ' is rethrown to the caller.
            dr = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            StrReportPath = dr("URL")
            ProcGenerateRpt(StrReportPath)
            dr = Nothing

            FnFocusToFirstCtl()

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the record and shows the "D" message. The clear flags are not changed here, so their
    ''' values from the previous action still govern ProcClearAction.
    ''' </summary>
    Private Sub ProcDeleteAction()
        Try

            Dim RtnVal As Object
            RtnVal = FnDeleteValues()
            If RtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("D", True)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Resets the page to its empty starting state: parent-frame controls (only when this is not a
    ''' child page), status-bar texts and their matching column values, the child menu, the flags
    ''' and the dataset.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try
            'clear down client instances

            If IsChildPage = False Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If
            ' Each status-bar text is blanked together with its "ev" column value, so the visible
            ' text and the stored value stay in step.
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
            ' The session key is the screen id plus "PrntTlBarAXN", so only this screen's stored
            ' parent toolbar action is removed.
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

    ''' <summary>
    ''' Clears controls according to the flags set by the last action: key controls when ClrKeyFlds
    ''' is True, non-key controls when ClrNonKeyFlds is True. The dataset is cleared in every case.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If IsChildPage = False Then FnClearParentFrmKeyCtls()

                ' Focus is set only when no "focus" script is registered yet in this request, so
                ' an earlier SetFocus call keeps priority.
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstKCtl()
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If IsChildPage = False Then FnClearParentFrmCtls()
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstCtl()
            End If
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Opens the record for editing. If the record carries a modified status of "Y", an extra
    ''' "D|Y:" segment is added to the toolbar string, e.g. "E#D|Y:" followed by the earlier value.
    ''' </summary>
    Private Sub ProcEditAction()
        Try
            Dim RtnVal As Object
            RtnVal = FnRetValues()
            If RtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()

            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & "D|" & "Y" & ":" & HDNDynTlBrChange.Value
            Else
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            End If
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
            ' When HDNDisableAll is "Y", every control and sub-control is disabled even though the
            ' record is in edit mode, leaving only the buttons usable.
            If HDNDisableAll.Value = "Y" Then
                FnEnableCtls(False)
                FnEnableSubCtls(False)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Prepares a new entry. Non-key controls are cleared before FnRetriveFromDs repopulates from
    ''' the dataset, and ClrNonKeyFlds is True while ClrKeyFlds is False, so a later clear keeps the
    ''' keys and blanks the rest.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            Dim RtnVal As Object
            RtnVal = FnRetValues()
            If RtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            If IsChildPage = False Then FnClearParentFrmCtls()
            FnClearCtls()
            FnRetriveFromDs()
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = True
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the main page opens. On success it stores entity columns and the dataset fields,
    ''' marks the context menu for loading with "Y", then shows the page in view mode; on failure it
    ''' sets "N" and stops.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Try
            Dim StrAccRights As String
            Dim StrMnuId As String
            Dim StrMnuPath As String
            Dim StrScrId As String
            Dim RtnVal As Object
            StrMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            StrMnuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            StrAccRights = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)

            RtnVal = FnRetValues()
            If RtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            ViewState("DoLdCMenu") = "Y"

            ProcViewPgOpenAction()

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Puts the page into view mode. ToolTxt is set to "V" first, so the toolbar rebuild and the
    ''' prefix added to HDNDynTlBrChange both use "V".
    ''' </summary>
    Private Sub ProcViewPgOpenAction()
        Try
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False

            ' All data controls are disabled right after display; only the buttons stay enabled.
            FnShowNonKeyFlds(True, False)
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")

        Catch
            Throw
        End Try
    End Sub

#End Region
#Region " Procedures under page functions "
    ''' <summary>
    ''' Picks the screen type (a stored ViewState value first, else "Y" when the page has a child
    ''' page and "N" otherwise), keeps it in HdnScrType, and emits script that rebuilds the client
    ''' toolbar for that type.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim strScript As String
            Dim strScrType As String

            If ViewState("ScrType") <> Nothing Then
                strScrType = ViewState("ScrType")
            Else
                If blnHasChildPage = True Then
                    strScrType = "Y"
                Else
                    strScrType = "N"
                End If
            End If

            HdnScrType.Value = Trim(strScrType)

            strScript = "<SCRIPT language='javascript'>objTB.Build('" & Trim(strScrType) & "');" & _
                  "objTB.fnChangeTBBtn('" & Trim(strScrType) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", strScript)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Registers a script that focuses the element with the given id only if it is not disabled.
    ''' The "focus" key is also what ProcClearAction checks before setting its own focus.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try

            Dim scriptString As String
            ' The closing tag is split as "</" & "SCRIPT>", keeping the literal tag text out of
            ' the source string.
            scriptString = "<SCRIPT language='javascript'>if (document.getElementById('" + ctrl + "').disabled == false){document.getElementById('" + ctrl + "').focus()};</" & "SCRIPT>"
            RegisterStartupScript("focus", scriptString)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Wraps the given script text in a script tag. IsFromPB selects the key ("DefaultOMTask" or
    ''' "OMTask"), so both kinds can be registered in one request.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim strScript As String
            strScript = "<SCRIPT language='javascript'>" + strTaskGroup + "</" & "SCRIPT>"
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", strScript)
            Else
                RegisterStartupScript("DefaultOMTask", strScript)
            End If

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Blanks the seven per-control settings in every TBLOMTASK row. The rows stay, so the row
    ''' count is unchanged; with no rows the loop does nothing.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim dr As DataRow
            Dim I As Integer
            For I = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                dr = dsFlds.Tables("TBLOMTASK").Rows(I)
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
    ''' <summary>
    ''' Copies caption values from the view into the XML. For each view row, the menu-id prefix and
    ''' one separator character are cut from Name, e.g. menu id "M01" (length 3) and Name "M01_BrID"
    ''' give Mid(...,5) = "BrID".
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Try
            Dim I As Integer
            Dim strXPath As String
            Dim xmlNode As XmlNode
            Dim NdList As XmlNodeList
            Dim Cnt As Integer
            Dim strMenuId As String
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)

            Cnt = DView.Count - 1



            For I = 0 To Cnt


                ' The XPath finds the PageCtlName node whose text equals the stripped name; when
                ' it exists, the caption is written into its sibling PageCtlCaption.
                strXPath = "DETAIL/Table[PageCtlName='" + Mid(DView(I)("Name"), strMenuId.Length + 2) + "']/PageCtlName"
                xmlNode = xmlDoc.SelectSingleNode(strXPath)
                If IsNothing(xmlNode) = False Then
                    NdList = xmlNode.ParentNode.SelectNodes("PageCtlCaption")
                    If NdList.Count > 0 Then

                        ' Only the first PageCtlCaption under the matching Table is updated; a row
                        ' with no matching node or caption is skipped.
                        NdList.Item(0).InnerText = DView(I)("Value")

                    End If

                End If
            Next


        Catch
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Builds the child-menu XML for the given toolbar code and binds it to Xml2. Xml2 is hidden
    ''' when the data says "Exit" or the first item table is empty.
    ''' </summary>
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim ds As New DataSet
            Dim DataRelation1 As DataRelation
            Dim i As Integer
            Dim Cnt As Integer
            Dim Strpath As String
            Dim strMID As String

            Dim o As New XmlDocument

            ' The MID query-string value takes precedence over the stored page value.
            If Request.QueryString("MID") <> "" Then
                strMID = Request.QueryString("MID")
            Else
                strMID = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            End If

            Dim dtNow As DateTime = Now
            ' The first argument joins the user id, screen id, formatted date, two spaces and the
            ' time of day into one string for this request.
            ds = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, StrToolTxt, Session("evUsrId"), strMID, Session("evJobRole"))
            ds.DataSetName = "menubars"

            If ds.Tables.Count > 0 Then
                ds.Tables(0).TableName = "menus"

                ' A first column named "Exit" ends processing with the menu hidden.
                If ds.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False

                    Exit Sub
                End If
            End If

            If ds.Tables.Count > 1 Then
                If ds.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                End If
                ds.Tables(1).TableName = "items"
                ' The first item table is linked by its first column to the menus table's first
                ' column. Nested = True makes GetXml write items inside their parent menu.
                DataRelation1 = New DataRelation("items", ds.Tables(0).Columns(0), ds.Tables(1).Columns(0), True)
                ds.Relations.Add(DataRelation1)
                DataRelation1.Nested = True
            End If


            Cnt = ds.Tables.Count - 1

            ' Each item table i is renamed "items" & i and linked by its second column to the
            ' first column of table i+1, forming a chain. With three tables this gives menus,
            ' items1 and items2, linked by relations "items" and "items1".
            For i = 1 To Cnt

                ds.Tables(i).TableName = "items" & i
                If i + 1 <= ds.Tables.Count - 1 Then


                    DataRelation1 = New DataRelation("items" & i, ds.Tables(i).Columns(1), ds.Tables(i + 1).Columns(0), True)
                    ds.Relations.Add(DataRelation1)
                    DataRelation1.Nested = True
                End If
            Next

            Strpath = ds.GetXml

            If ds.Tables.Count > 1 Then
                Cnt = ds.Tables.Count - 1
                For i = 1 To Cnt
                    ' After serialisation every numbered element name is turned back into plain
                    ' <items>, so all nesting levels use the same tag. The closing ">" in the
                    ' search text keeps "<items1>" from matching "<items10>".
                    Strpath = Replace(Strpath, "<" & "items" & i & ">", "<" & "items" & ">")
                    Strpath = Replace(Strpath, "</" & "items" & i & ">", "</" & "items" & ">")

                Next
            End If

            ' The XML is loaded only when the dataset returned at least one table.
            If ds.Tables.Count > 0 Then
                o.LoadXml(Strpath)
                Xml2.Document = o
                Xml2.Visible = True
            End If

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Opens the report URL in a new browser window named OpenReport through a startup script.
    ''' </summary>
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            Dim ScriptString As String

            ' Backslashes are doubled so a Windows-style path keeps them inside the JavaScript
            ' string literal; e.g. "a\b" becomes "a\\b" in the script.
            StrReportPath = StrReportPath.Replace("\", "\\")

            ScriptString = "<script language='javascript'>window.open('" + StrReportPath + "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</" & "script>"
            RegisterStartupScript("OpenReport", ScriptString)


        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Sets each label's text through FnAsgnCaptn with a default caption, the control key, and the
    ''' resource text read under "&lt;menu id&gt;_&lt;key&gt;" for the current language.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            Dim strMenuId As String
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Loan Rephasement", "PGCaption", objTdll.FNReadResource(strMenuId & "_PGCaption", strlang, "CAPTION"))
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(strMenuId & "_BrID", strlang, "CAPTION"))
            LTXTPrdID.Text = FnAsgnCaptn(xmlDoc, "Product ID", "PrdID", objTdll.FNReadResource(strMenuId & "_PrdID", strlang, "CAPTION"))
            ' These few labels get fixed text and do not go through the XML or resource lookup.
            LTXTAcctID.Text = "Proposal No"
            LTXTRevID.Text = FnAsgnCaptn(xmlDoc, "Revision ID", "RevID", objTdll.FNReadResource(strMenuId & "_RevID", strlang, "CAPTION"))
            LTTDRevDate_TEXT.Text = FnAsgnCaptn(xmlDoc, "Revised Date", "RevDate", objTdll.FNReadResource(strMenuId & "_RevDate", strlang, "CAPTION"))
            LLBLLnAmt.Text = "Sanction Amount"
            LLBLRevLnAmt.Text = FnAsgnCaptn(xmlDoc, "Prin.O/S As Per Schedule", "RevLnAmt", objTdll.FNReadResource(strMenuId & "_RevLnAmt", strlang, "CAPTION"))
            LLBLTenureDays.Text = FnAsgnCaptn(xmlDoc, "Tenure Days", "TenureDays", objTdll.FNReadResource(strMenuId & "_TenureDays", strlang, "CAPTION"))
            LLBLTenureMonths.Text = FnAsgnCaptn(xmlDoc, "Tenure Months", "TenureMonths", objTdll.FNReadResource(strMenuId & "_TenureMonths", strlang, "CAPTION"))
            LLBLOpeningDt.Text = FnAsgnCaptn(xmlDoc, "Loan Date", "OpeningDt", objTdll.FNReadResource(strMenuId & "_OpeningDt", strlang, "CAPTION"))
            LLBLExpiryDt.Text = FnAsgnCaptn(xmlDoc, "Current Expiry Date", "ExpiryDt", objTdll.FNReadResource(strMenuId & "_ExpiryDt", strlang, "CAPTION"))
            LLBLAcctName.Text = "Applicant Name"
            LCBOPurPose.Text = FnAsgnCaptn(xmlDoc, "PurPose", "PurPose", objTdll.FNReadResource(strMenuId & "_PurPose", strlang, "CAPTION"))
            LLBLTotOS.Text = FnAsgnCaptn(xmlDoc, "OutStanding Amount", "TotOS", objTdll.FNReadResource(strMenuId & "_TotOS", strlang, "CAPTION"))
            LTTNExtendAmt.Text = FnAsgnCaptn(xmlDoc, "Extended Amount", "ExtendAmt", objTdll.FNReadResource(strMenuId & "_ExtendAmt", strlang, "CAPTION"))
            LBTNRateofInterest.Text = FnAsgnCaptn(xmlDoc, "Rate of Interest", "RateofInterest", objTdll.FNReadResource(strMenuId & "_RateofInterest", strlang, "CAPTION"))
            LLBLIntVariance.Text = FnAsgnCaptn(xmlDoc, "Interest Variance", "IntVariance", objTdll.FNReadResource(strMenuId & "_IntVariance", strlang, "CAPTION"))
            LLBLIntVarRate.Text = FnAsgnCaptn(xmlDoc, "Interst Variance Rate", "IntVarRate", objTdll.FNReadResource(strMenuId & "_IntVarRate", strlang, "CAPTION"))
            LCBORevIntVariance.Text = FnAsgnCaptn(xmlDoc, "Want To", "RevIntVariance", objTdll.FNReadResource(strMenuId & "_RevIntVariance", strlang, "CAPTION"))
            LTTNRevIntVarRate.Text = FnAsgnCaptn(xmlDoc, "ROI To be Revised By", "RevIntVarRate", objTdll.FNReadResource(strMenuId & "_RevIntVarRate", strlang, "CAPTION"))
            LBTNRepayCalc.Text = FnAsgnCaptn(xmlDoc, "Calculate", "RepayCalc", objTdll.FNReadResource(strMenuId & "_RepayCalc", strlang, "CAPTION"))
            LLBLPrinRepayamt.Text = FnAsgnCaptn(xmlDoc, "Principal Repayment Amount", "PrinRepayamt", objTdll.FNReadResource(strMenuId & "_PrinRepayamt", strlang, "CAPTION"))
            LLBLFirstmonInstAmt.Text = FnAsgnCaptn(xmlDoc, "First Month Installment Amount", "FirstmonInstAmt", objTdll.FNReadResource(strMenuId & "_FirstmonInstAmt", strlang, "CAPTION"))
            LLBLRestMonInstAmt.Text = FnAsgnCaptn(xmlDoc, "Rest Month Installment Amount", "RestMonInstAmt", objTdll.FNReadResource(strMenuId & "_RestMonInstAmt", strlang, "CAPTION"))
            LBTNRepSch.Text = FnAsgnCaptn(xmlDoc, "Repayment Schedule", "RepSch", objTdll.FNReadResource(strMenuId & "_RepSch", strlang, "CAPTION"))
            LLBLRevExpDate.Text = FnAsgnCaptn(xmlDoc, "Revised Expiry Date", "RevExpDate", objTdll.FNReadResource(strMenuId & "_RevExpDate", strlang, "CAPTION"))
            LMULRemarks.Text = FnAsgnCaptn(xmlDoc, "Remarks", "Remarks", objTdll.FNReadResource(strMenuId & "_Remarks", strlang, "CAPTION"))
            LTTNExtendedDays.Text = FnAsgnCaptn(xmlDoc, "Extended Days", "ExtendedDays", objTdll.FNReadResource(strMenuId & "_ExtendedDays", strlang, "CAPTION"))
            LTTNExtendedMonths.Text = FnAsgnCaptn(xmlDoc, "Tenure To be Revised By", "ExtendedMonths", objTdll.FNReadResource(strMenuId & "_ExtendedMonths", strlang, "CAPTION"))
            LLBLEFI.Text = FnAsgnCaptn(xmlDoc, "EMI", "EFI", objTdll.FNReadResource(strMenuId & "_EFI", strlang, "CAPTION"))
            LLBLTmpRevDays.Text = FnAsgnCaptn(xmlDoc, "Revised Days", "TmpRevDays", objTdll.FNReadResource(strMenuId & "_TmpRevDays", strlang, "CAPTION"))
            LLBLTmpRevMon.Text = FnAsgnCaptn(xmlDoc, "Revised Months", "TmpRevMon", objTdll.FNReadResource(strMenuId & "_TmpRevMon", strlang, "CAPTION"))
            LCHKEmiRevision.Text = FnAsgnCaptn(xmlDoc, "Revision With Adv.Collection", "EmiRevision", objTdll.FNReadResource(strMenuId & "_EmiRevision", strlang, "CAPTION"))
            LLBLEmidt.Text = FnAsgnCaptn(xmlDoc, "EMI Start Date", "Emidt", objTdll.FNReadResource(strMenuId & "_Emidt", strlang, "CAPTION"))
            LCBOReOptn.Text = FnAsgnCaptn(xmlDoc, "Revision Option", "ReOptn", objTdll.FNReadResource(strMenuId & "_ReOptn", strlang, "CAPTION"))
            LLBLRevEMi.Text = FnAsgnCaptn(xmlDoc, "Revised Repayment Amount", "RevEMi", objTdll.FNReadResource(strMenuId & "_RevEMi", strlang, "CAPTION"))
            LCBOTenureOptn.Text = FnAsgnCaptn(xmlDoc, "Want To", "TenureOptn", objTdll.FNReadResource(strMenuId & "_TenureOptn", strlang, "CAPTION"))



            ' The two section headings go through the same lookup, with the key itself as the
            ' default caption.
            LTXTGN_RepaymentInformation.Text = FnAsgnCaptn(xmlDoc, "RepaymentInformation", "RepaymentInformation", objTdll.FNReadResource(strMenuId & "_RepaymentInformation", strlang, "CAPTION"))
            LTXTGN_RemarkInformation.Text = FnAsgnCaptn(xmlDoc, "RemarkInformation", "RemarkInformation", objTdll.FNReadResource(strMenuId & "_RemarkInformation", strlang, "CAPTION"))

        Catch
            Throw
        End Try
    End Sub

#End Region

End Class
