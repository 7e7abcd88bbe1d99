' Handles the page's toolbar actions (cancel, clear, edit, add, open main page, open in view mode)
' and the helpers they share for client scripts, the task dataset, captions and the child menu.
' The actions coordinate through ViewState flags: ClrKeyFlds and ClrNonKeyFlds decide what
' ProcClearAction wipes, and DoLdCMenu marks whether a child menu applies. Edit, Add and main-page
' open first call FnRetValues, and stop with a message page unless it returns "-1". Edit and Add
' then prefix the action letter onto HdnDynTlBrChange and build the child menu XML for that
' action. Client-side behaviour is added as keyed startup scripts, which later code can test by
' key.
Imports System.Data
Imports System.Xml
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Partial Public Class UL_LON_SecTDS
    Inherits System.Web.UI.Page

    'Procedure for handing Cancel Action Click
    Private Sub ProcCancelAction()
        Try
            ' Parent-frame controls are cleared only when this page is not running as a child
            ' page.
            If IsChildPage = False Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If
            ' Edit, Add and main-page open set this back to "Y".
            ViewState("DoLdCMenu") = "N"

            'Set modified by,date,Rec status,Recmodified status as nothing
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            ' The status-bar texts and their stored column values are both emptied, so the display
            ' and the stored values stay in step.
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)
            Xml2.Visible = False
            ' Both flags are set to True so that a later ProcClearAction clears key and non-key
            ' fields alike.
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' The session key is the screen value followed by "PrntTlBarAXN", so only this
            ' screen's stored parent toolbar action is dropped.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN") = Nothing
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

    'Procedure for handling Clear Action Click
    Private Sub ProcClearAction()
        Try
            ' Cancel sets both flags to True, Edit and View set both to False, and Add sets only
            ' the non-key flag to True, so after Add a Clear keeps the key fields.
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If IsChildPage = False Then
                    FnClearParentFrmKeyCtls()
                End If
                ' A focus script that is already registered is kept rather than replaced.
                If IsStartupScriptRegistered("focus") = False Then FnFocusToFirstKCtl()
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If IsChildPage = False Then
                    FnClearParentFrmCtls()
                End If
                If IsStartupScriptRegistered("focus") = False Then FnFocusToFirstCtl()
            End If
            ' The dataset is cleared whatever the two flags say.
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub

    'Procedure for handing Edit Action Click
    Private Sub ProcEditAction()
        Dim RtnValue As Object
        Try
            ' Only a return of "-1" lets the edit go on; any other value shows a message page for
            ' the action and leaves the method.
            RtnValue = FnRetValues()
            If RtnValue <> "-1" Then FnShowMsgPage(ToolTxt.Value.Trim, False) : Exit Sub
            FnRetriveFromDs()

            ' The trimmed-free action value is put in front of the existing hidden text; for a
            ' value T and an empty field the result is "T#D|Y:" when the record is marked
            ' modified, otherwise "T#".
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                HdnDynTlBrChange.Value = ToolTxt.Value & "#D|Y:" & HdnDynTlBrChange.Value
            Else
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

            End If

            ' With both flags False, a following Clear leaves the loaded record on screen.
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
            ' In disable-all mode every control and sub-control is disabled, then CHKAcctLevelAdd
            ' alone is turned back on.
            If HDNDisableAll.Value = "Y" Then
                FnEnableCtls(False)
                FnEnableSubCtls(False)
                CHKAcctLevelAdd.Enabled = True
            End If
            ViewState("DoLdCMenu") = "Y"
            ProcChildMenu(ToolTxt.Value.Trim)
        Catch
            Throw
        End Try
    End Sub

    'Procedure for handing Add Action Click
    Private Sub ProcAddAction()
        Dim RtnValue As Object

        Try
            RtnValue = FnRetValues()
            If RtnValue <> "-1" Then FnShowMsgPage(ToolTxt.Value.Trim, False) : Exit Sub
            ' Add clears the entry controls before FnRetriveFromDs, and keeps the non-key clear
            ' flag True so a Clear empties the new entry.
            If IsChildPage = False Then
                FnClearParentFrmCtls()
            End If
            FnClearCtls()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = True
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
            ViewState("DoLdCMenu") = "Y"
            ProcChildMenu(ToolTxt.Value.Trim)
        Catch
            Throw
        End Try
    End Sub

    'Procedure for opening the main page
    Private Sub ProcMainPgOpenAction()
        Try
            Dim StrAcr As String
            Dim RtnValue As Object
            ' Menu id, screen, MPT and ACR are all read from the packed hidden query-string field
            ' rather than from the request.
            Dim StrMnuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            Dim StrMpt As String
            Dim StrScr As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            StrMpt = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            StrAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            RtnValue = FnRetValues()
            If RtnValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If
            ' Entity columns and dataset fields are stored before the redirect so the opened page
            ' can read them.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            ViewState("DoLdCMenu") = "Y"
            If IsChildPage Then
                ' Redirect with False does not end the response at once; child pages add CHILD=YES
                ' to the query string.
                Response.Redirect(StrOpenPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScr & _
                                  "&MPT=" & StrMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
            Else
                Response.Redirect(StrOpenPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScr & _
                                  "&MPT=" & StrMpt & "&SCRTYP=" & StrScrType, False)
            End If
        Catch
            Throw
        End Try
    End Sub

    'Procedure for opening the page in view mode
    Private Sub ProcViewPgOpenAction()
        Try
            ' The toolbar value is forced to "V" before the toolbar is rebuilt and the record
            ' reloaded.
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            ' Fields are shown but all entry controls are disabled; the buttons stay enabled and
            ' focus goes to txtGetIt.
            FnShowNonKeyFlds(True, False)
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub

    'Function for changing to Previous State after a toolbar click
    Private Sub FnChangeToPreTBAction()
        Dim StrTBScript, ScrType As String
        Try
            ' The screen type comes from ViewState when set, else "Y" if the page has a child
            ' page, else "N".
            If ViewState("ScrType") <> Nothing Then
                ScrType = CStr(ViewState("ScrType"))
            ElseIf blnHasChildPage = True Then
                ScrType = "Y"
            Else
                ScrType = "N"
            End If
            HdnScrType.Value = Trim(ScrType)
            'Build the toolbar according to screen type
            StrTBScript = "<SCRIPT language='javascript'>objTB.Build('" & Trim(ScrType) _
                            & "');objTB.fnChangeTBBtn('" & Trim(ScrType) & "');</SCRIPT>"
            ' The client toolbar object objTB is rebuilt and its buttons changed for that screen
            ' type.
            RegisterStartupScript("ChangeToPreTBAction", StrTBScript)

        Catch
            Throw
        End Try
    End Sub

    'Procedure to Set Focus to Textbox or DropDownList
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim StrScript As String
            ' The element is focused only when it is not disabled; the "focus" key is what
            ' ProcClearAction checks before setting its own focus.
            StrScript = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", StrScript)
        Catch
            Throw
        End Try
    End Sub

    'Procedure to call the OMTask script
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim StrTask As String
            StrTask = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            ' Two keys let a task-group script from the PB path and an ordinary one both be
            ' registered in the same request.
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", StrTask)
            Else
                RegisterStartupScript("DefaultOMTask", StrTask)
            End If
        Catch
            Throw
        End Try
    End Sub

    'Procedure to clear the page control value in dataset
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim intctr As Integer
            ' TBLOMTASK must exist in the dataset; each row keeps its other columns while all
            ' seven control-state columns are set to empty text.
            For intctr = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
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

    'Procedure to assign the PageCtrlCaption value to the PageCtlName element inner text
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Try
            Dim ctr As Integer
            Dim XmlNodeLst As XmlNodeList
            Dim XmlEntryNode As XmlNode
            Dim strMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            Dim StrXPath As String
            For ctr = 0 To DView.Count - 1
                ' Name carries the menu id plus one separator before the control name; Mid from
                ' length+2 strips it, so id "M1" and Name "M1_txtA" give "txtA".
                StrXPath = "DETAIL/Table[PageCtlName='" & Mid(CStr(DView(ctr).Item("Name")), strMenuId.Length + 2) & "']/PageCtlName"
                XmlEntryNode = xmlDoc.SelectSingleNode(StrXPath)
                If IsNothing(XmlEntryNode) = False Then
                    ' The caption is written only when the matching table node has a
                    ' PageCtlCaption child, and only into the first one.
                    XmlNodeLst = XmlEntryNode.ParentNode.SelectNodes("PageCtlCaption")
                    If XmlNodeLst.Count > 0 Then
                        XmlNodeLst.Item(0).InnerText = CStr(DView(ctr).Item("Value"))
                    End If
                End If
            Next

        Catch
            Throw
        End Try
    End Sub

    'Procedure to build the child menu for the toolbar action
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim StrMnuId As String
            Dim Dset As New DataSet
            Dim relation As DataRelation
            Dim ctr1, ctr2 As Integer
            Dim xmlstr As String
            Dim xmlDoc As New XmlDocument

            ' A MID in the request query string takes priority over the hidden field.
            If Request.QueryString("MID") <> "" Then
                StrMnuId = Request.QueryString("MID")
            Else
                StrMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            End If
            Dim dtNow As DateTime = Now
            ' The first argument joins the user id, screen value, formatted date and time of day
            ' into one string.
            Dset = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Format(dtNow.Date(), Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, _
                                        StrToolTxt, Session("evUsrId"), StrMnuId, Session("evJobRole"))
            Dset.DataSetName = "menubars"
            If Dset.Tables.Count > 0 Then
                Dset.Tables(0).TableName = "menus"
                ' A first column named "Exit" means no child menu, so the menu control is hidden.
                If Dset.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If
            If Dset.Tables.Count > 1 Then
                ' An empty second table also means nothing to show.
                If Dset.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                Else
                    Dset.Tables(1).TableName = "items"
                    ' The nested relation makes item rows appear inside their menu elements in the
                    ' generated XML.
                    relation = New DataRelation("items", Dset.Tables(0).Columns(0), Dset.Tables(1).Columns(0), True)
                    Dset.Relations.Add(relation)
                    relation.Nested = True
                End If
            End If

            ' Each table from the second on is renamed itemsN, and its second column is linked to
            ' the first column of the next table, forming one nested chain.
            For ctr1 = 1 To Dset.Tables.Count - 1
                Dset.Tables(ctr1).TableName = "items" & ctr1
                If (ctr1 + 1) <= Dset.Tables.Count - 1 Then
                    relation = New DataRelation("items" & ctr1, Dset.Tables(ctr1).Columns(1), Dset.Tables(ctr1 + 1).Columns(0), True)
                    Dset.Relations.Add(relation)
                    relation.Nested = True
                End If
            Next
            ' The numbered element names are turned back into "items", so "<items2>" becomes
            ' "<items>" and every level shares one element name.
            xmlstr = Dset.GetXml()
            If Dset.Tables.Count > 1 Then
                For ctr2 = 1 To Dset.Tables.Count - 1
                    xmlstr = Replace(xmlstr, "<items" & ctr2 & ">", "<items>")
                    xmlstr = Replace(xmlstr, "</items" & ctr2 & ">", "</items>")
                Next
            End If
            ' The XML control receives the document only when at least one table came back.
            If Dset.Tables.Count > 0 Then
                xmlDoc.LoadXml(xmlstr)
                Xml2.Document = xmlDoc
                Xml2.Visible = True
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            Dim StrScript As String
            ' Backslashes are doubled so the path keeps them inside the JavaScript string literal.
            StrReportPath = StrReportPath.Replace("\", "\\")
            ' The report opens in a pop-up window named OpenReport, registered under the same key.
            StrScript = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", StrScript)
        Catch
            Throw
        End Try
    End Sub
End Class
