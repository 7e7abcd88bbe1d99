' Handles the screen's toolbar actions and also fills in its captions and child menu. Most actions
' call a data step that returns "-1" on success; any other result shows the message page for the
' trimmed ToolTxt value and stops. On success an action reloads controls from the dataset and
' prepends ToolTxt plus "#" to HDNDynTlBrChange. It also sets the ClrKeyFlds and ClrNonKeyFlds
' view-state flags, which ProcClearAction later reads to decide what to clear. Browser-side work
' such as focus, toolbar rebuild, report window and task scripts is queued with
' RegisterStartupScript under fixed keys, so a second registration under the same key in one
' request is ignored. Every procedure rethrows exceptions unchanged, leaving handling to its
' caller.
Imports System.Xml
Imports System.Web.UI.WebControls

Partial Public Class UL_InPrincipal
    Inherits System.Web.UI.Page

    ' --------------------------------------------------------------------------------------------
    '   Form            : UL_InPrincipal.Aspx.Vb
    '   Desc            : UL_InPrincipal Functions
    ' ----------------------------------------------------------------------------------- 

#Region " Global Variable Declaration "

#End Region

#Region " Control Action Procedure"


    '************************************************************************************************
    'Procedure:               PROCGETUNAUTHORISED
    'Description:             Gets the Unauthorised records 
    '************************************************************************************************
    Private Sub ProcGetUnauthorised()
        Try
            Dim retSt
            ' FnGetUnauthorised returns "-1" on success; any other value sends the user to the
            ' message page and leaves the form as it was.
            retSt = FnGetUnauthorised()
            If retSt <> "-1" Then
                fnShowMsgPage(ToolTxt.Value.Trim, False)    ' Calling Message Page Function 
                Exit Sub
            End If
            FnRetriveFromDs()
            ' Prepends the ToolTxt value and a "#" to the previous value, so ToolTxt "U" with a
            ' prior value "A#" gives "U#A#"; the newest action is always first.
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            ' Both flags False means a later ProcClearAction keeps key and non-key fields, so the
            ' loaded record stays on screen.
            Me.ViewState("ClrKeyFlds") = False              ' Assigning false to viewstate "ClrKeyFlds"
            Me.ViewState("ClrNonKeyFlds") = False           ' Assigning false to viewstate "ClrNonKeyFlds"
            FnShowNonKeyFlds(False, False)                  ' Calling Non Key Field Function 
            ' Key and sub-key inputs are locked while buttons stay enabled, so the user can act on
            ' the loaded record but not change which record it is.
            FnEnableKeyCtls(False)                          ' Calling function for disable key field controls
            FnEnableSubKeyCtls(False)                       ' Calling function for disable Sub key field controls
            FnEnableBtnCtls(True)
            ' Registers under the "focus" key, which stops ProcClearAction from moving focus later
            ' in the same request.
            SetFocus("txtGetIt")                            ' Assigning textbox focus as given
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcApprovalAction()
        Try
            Dim retSt
            ' Approve, reject and confirm share this save call and flow, and differ only in the
            ' message code passed to fnShowMsgPage at the end.
            retSt = FnSaveValues()
            If retSt <> "-1" Then
                fnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            ' Both flags True make the next ProcClearAction empty key and non-key controls, so the
            ' form is blank after the message.
            Me.ViewState("ClrKeyFlds") = True
            Me.ViewState("ClrNonKeyFlds") = True
            ' Resets the hidden error text to the success marker "-1" before the success message
            ' is shown.
            HdnErrMsgTxt.Value = "-1"
            fnShowMsgPage("AP", True)
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcRejectAction()
        Try
            Dim retSt
            retSt = FnSaveValues()
            If retSt <> "-1" Then
                fnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            Me.ViewState("ClrKeyFlds") = True
            Me.ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1"
            ' Same flow as approval; "R" is the message code passed for this outcome.
            fnShowMsgPage("R", True)
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcConfirmAction()
        Try
            Dim retSt
            retSt = FnSaveValues()
            If retSt <> "-1" Then
                fnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            Me.ViewState("ClrKeyFlds") = True
            Me.ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1"
            ' Same flow again, with message code "CN".
            fnShowMsgPage("CN", True)
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcExecuteAction()
        Try
            Dim retVal
            ' Unlike the save actions, execute neither reloads from the dataset nor changes
            ' HDNDynTlBrChange or the clear flags, so the form keeps its current contents.
            retVal = FnExecuteValues()
            If retVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            HdnErrMsgTxt.Value = "-1"
            fnShowMsgPage("E", True)
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcPrintAction()
        Try
            Dim retVal
            retVal = FnPrintValues()
            If retVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            ' The report URL comes from the first row of TBLCONTROLDEF; the table must hold at
            ' least one row here or Rows(0) raises an exception.
            Dim PrmDR As DataRow = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            ProcGenerateRpt(PrmDR.Item("URL"))
            PrmDR = Nothing
            ' Focus returns to the first control once the report window script has been queued.
            FnFocusToFirstCtl()
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcDeleteAction()
        Try
            Dim retSt
            ' Delete follows the save pattern: reload, history update, both clear flags set, and
            ' message code "D".
            retSt = FnDeleteValues()
            If retSt <> "-1" Then
                fnShowMsgPage(ToolTxt.Value.Trim, False)    ' Calling Message Page Function 
                Exit Sub
            End If
            FnRetriveFromDs()                               ' Calling Function For Retrive Value From dataset
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            Me.ViewState("ClrKeyFlds") = True
            Me.ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1"
            fnShowMsgPage("D", True)                        ' Calling The Message Page
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcCancelAction()
        Try
            ' A child page leaves the parent frame's controls alone; only a top-level page clears
            ' them.
            If Not IsChildPage Then                             ' Checking condition if ischildpage or not
                FnClearParentFrmCtls()                          ' calling function for clearing  controls
                FnClearParentFrmKeyCtls()                       ' calling function for clearing key controls
            End If
            ' Status texts are blanked both on screen and, through FnChangeColValues, in the
            ' matching columns, so the two stay in step.
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)
            ' Hides the child menu that ProcChildMenu fills.
            Xml2.Visible = False
            Me.ViewState("ClrKeyFlds") = True
            Me.ViewState("ClrNonKeyFlds") = True
            Me.ViewState("FocusToCtrl") = Nothing
            ' The session key is the screen name followed by "PrntTlBarAXN", so each screen has
            ' its own entry; only this screen's entry is dropped.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN") = Nothing
            Me.ViewState("OMTaskGroup") = Nothing
            FnChangeColValues("evTaskName", "", False)
            ' Controls are cleared first, then the dataset, then the key controls, before
            ' FnShowNonKeyFlds runs.
            FnClearCtls()                                       ' calling function for clearing  controls
            FnClearDataset()                                    ' calling function for clearing dataset
            FnClearKeyCtls()                                    ' calling function for clearing key controls
            FnShowNonKeyFlds(False, True)                       ' Calling Show NonKey Field Function
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcClearAction()
        Try
            ' The flags come from the previous action: after ProcAddAction ClrKeyFlds is False and
            ' ClrNonKeyFlds True, so only non-key controls are cleared and the entered key stays.
            If Me.ViewState("ClrKeyFlds") = True Then               ' Checking if viewstate is true or not
                FnClearKeyCtls()                                    ' calling function for clearing key controls
                If Not IsChildPage Then                             ' Checking condition if ischildpage or not
                    FnClearParentFrmKeyCtls()                       ' calling function for clearing key controls
                End If
                ' Focus is moved only if no earlier step in this request registered a "focus"
                ' script, so a SetFocus call made by an action wins over this default.
                If Not IsStartupScriptRegistered("focus") Then      'Check if at Startup of the Page Script of setting focus is registered or not 
                    FnFocusToFirstKCtl()                            ' Calling Function For Focus on first Key Control
                End If
            End If
            If Me.ViewState("ClrNonKeyFlds") = True Then            ' Checking if viewstate is true or not
                FnClearCtls()                                       ' calling function for clearing  controls
                If Not IsChildPage Then                             ' Checking condition if ischildpage or not
                    FnClearParentFrmCtls()
                End If
                ' When both blocks run, the key-field focus was registered first, so this check
                ' finds "focus" taken and the first key control keeps focus.
                If Not IsStartupScriptRegistered("focus") Then      'Check if at Startup of the Page Script of setting focus is registered or not 
                    FnFocusToFirstCtl()                             ' Calling Function For Focus on first Control
                End If
            End If
            ' The dataset is cleared whatever the flags say.
            FnClearDataset()                                        ' calling function for clearing dataset
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcEditAction()
        Try
            Dim retSt
            ' FnRetValues fills the screen's dataset; the same call also serves add and the main
            ' page open.
            retSt = FnRetValues()
            If retSt <> "-1" Then
                fnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            ' When evRecModifiedStatus is "Y", an extra "D|Y:" segment goes between the code and
            ' the old history; ToolTxt "M" with prior "A#" gives "M#D|Y:A#".
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                HDNDynTlBrChange.Value = ToolTxt.Value & "#D|Y:" & HDNDynTlBrChange.Value
            Else
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            End If
            Me.ViewState("ClrKeyFlds") = False
            Me.ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)                            'Calling Show NonKey Field Function
            FnEnableBtnCtls(True)
            ' HDNDisableAll "Y" overrides edit mode: controls and sub-controls are disabled after
            ' being shown, while buttons stay enabled.
            If HDNDisableAll.Value = "Y" Then
                FnEnableCtls(False)
                FnEnableSubCtls(False)
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcAddAction()
        Try
            Dim retSt
            retSt = FnRetValues()
            If retSt <> "-1" Then
                fnShowMsgPage(ToolTxt.Value.Trim, False)            ' Calling Message Page Function 
                Exit Sub
            End If
            ' Form controls are cleared before the reload, so the screen holds only what
            ' FnRetriveFromDs supplies and not the previous record's values.
            If Not IsChildPage Then
                FnClearParentFrmCtls()                                   ' calling function for clearing  controls
            End If
            FnClearCtls()
            FnRetriveFromDs()                                       ' Calling Function For Retrive Value From dataset
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            ' Key False and non-key True: a later clear keeps the entered key but empties the
            ' rest.
            Me.ViewState("ClrKeyFlds") = False                      ' Assigning False to Viewstate ClrKeyFlds
            Me.ViewState("ClrNonKeyFlds") = True
            FnShowNonKeyFlds(True, True)                               'Calling Show NonKey Field Function
            FnEnableBtnCtls(True)

        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcMainPgOpenAction()
        Try
            Dim retSt
            ' Fields 1 to 4 of the hidden value are menu ID, screen name, menu path and access
            ' code.
            Dim MenuID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID) ' Retriving MenuID from hidden field 
            Dim strScreenName As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) ' Retriving ScreenName from hidden field 
            Dim strMenuPath As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT) 'Retriving MenuPath from hidden field 
            Dim strAccessCode As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) 'Retriving AccessCode from hidden field 

            retSt = FnRetValues()                           ' Get the values of screen in dataset
            If retSt <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)    ' Calling Message Page Function 
                ' DoLdCMenu "N" records that the open failed; it becomes "Y" only after storage
                ' and session are filled.
                Me.ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If
            ' The enterprise collection and the field dataset are both stored before the redirect
            ' is issued.
            AsgnEntColintoStorage()                         ' Asgin enterprise Collection into Storage

            AsgnDsfldsintoSession()                         ' Call Asign DS Field Function

            Me.ViewState("DoLdCMenu") = "Y"
            ' The query string carries the four hidden-field values plus the screen type; a child
            ' page also adds CHILD=YES.
            If IsChildPage Then
                ' Passing False to Redirect lets the current request finish instead of aborting
                ' the thread, so no ThreadAbortException reaches the Catch.
                Response.Redirect(StrOpenPageName & "?ACR=" & strAccessCode & "&MID=" & MenuID & "&SCR=" & strScreenName & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
            Else
                Response.Redirect(StrOpenPageName & "?ACR=" & strAccessCode & "&MID=" & MenuID & "&SCR=" & strScreenName & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcViewPgOpenAction()
        Try
            ' ToolTxt is forced to "V" before the toolbar is rebuilt, so the history written below
            ' starts with "V#".
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()                             ' Calling function for changing the toolbar action  
            FnRetriveFromDs()                                   ' Calling Function For Retrive Value From dataset
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            Me.ViewState("ClrKeyFlds") = False
            Me.ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, False)                       'Calling Show NonKey Field Function
            ' View mode disables data controls and sub-controls but keeps buttons active.
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")                                ' Assigning textbox focus as given
        Catch
            Throw
        End Try

    End Sub
    Private Sub FnChangeToPreTBAction()
        Try
            Dim StrJsTb As String
            Dim strScrTypTemp As String
            ' Screen type comes from ViewState when set; otherwise it is "Y" for a page that has a
            ' child page and "N" for one that does not.
            If Me.ViewState.Item("ScrType") <> Nothing Then
                strScrTypTemp = ViewState.Item("ScrType")
            ElseIf blnHasChildPage = True Then
                strScrTypTemp = "Y"
            Else
                strScrTypTemp = "N"
            End If
            HdnScrType.Value = Trim(strScrTypTemp)
            ' The same screen type goes to HdnScrType and to objTB.Build and objTB.fnChangeTBBtn,
            ' so the hidden field and the browser toolbar agree.
            StrJsTb = "<SCRIPT language='javascript'>objTB.Build('" & Trim(strScrTypTemp) & "');objTB.fnChangeTBBtn('" & Trim(strScrTypTemp) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", StrJsTb)
        Catch
            Throw
        End Try
    End Sub
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim strFocusScr As String
            ' The script checks the element's disabled flag first, so a disabled control is not
            ' focused; an element with that id must exist on the page.
            strFocusScr = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
            ' Key "focus" is the one ProcClearAction tests; since duplicate keys are ignored, the
            ' first SetFocus in a request is the one that runs.
            RegisterStartupScript("focus", strFocusScr)
        Catch
            Throw
        End Try
    End Sub
    '************************************************************************************************
    'Procedure:               PROCREGSTOMITASK
    'Description:             Registers the the startup script for OMTask and defaultOMTask procedures
    '************************************************************************************************
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim strOMTask As String
            ' strTaskGroup must already be JavaScript; it is wrapped in a script block as given.
            strOMTask = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            ' Separate keys let a task script and a default task script both be queued in the same
            ' response.
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", strOMTask)
            Else
                RegisterStartupScript("DefaultOMTask", strOMTask)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            ' Rows are kept; only their seven setting columns are set to empty strings, and an
            ' empty table leaves nothing to do.
            For LoopValidateCount As Integer = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                With dsFlds.Tables("TBLOMTASK").Rows(LoopValidateCount)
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
    '*************************************************************************************************************************
    'Procedure Name         :   PROCASSIGNCAPTION
    'Procedure Desc         :   Assigning Caption Function For Form Controls
    '*************************************************************************************************************************
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim strMenuId As String
        Try
            Dim StrTableNa As String
            ' Each DView row carries a Name prefixed with the menu id and a Value holding the
            ' caption text.
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            For Cnt As Integer = 0 To DView.Count - 1
                Dim XmlNde As XmlNode
                Dim XmlList As XmlNodeList
                ' The name is cut after the menu id plus one separator character; with a
                ' 4-character menu id, "xxxx_PrdID" becomes "PrdID".
                StrTableNa = "DETAIL/Table[PageCtlName='" & Mid(DView.Item(Cnt).Item("Name"), Len(strMenuId) + 2) & "']/PageCtlName"
                XmlNde = xmlDoc.SelectSingleNode(StrTableNa)
                ' Rows with no matching control node in the XML are skipped without error.
                If Not IsNothing(XmlNde) Then
                    ' Only the first PageCtlCaption under the matching DETAIL/Table node is
                    ' updated, so each view row changes at most one caption.
                    XmlList = XmlNde.ParentNode.SelectNodes("PageCtlCaption")
                    If XmlList.Count > 0 Then
                        XmlList.Item(0).InnerText = DView.Item(Cnt).Item("Value")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim XmDs As New DataSet
            Dim StrCnt As Integer
            Dim xmlMenu As String
            Dim StrMId As String
            ' A menu id in the query string takes precedence over the hidden field value.
            If Request.QueryString("MID") <> "" Then
                StrMId = Request.QueryString("MID")
            Else
                StrMId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            End If
            Dim dtNow As DateTime = Now
            ' The first argument joins user id, screen name, today's date in
            ' Global_asax.DateFormat, two spaces and the time of day, so it changes with every
            ' call.
            XmDs = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, StrToolTxt, Session("evUsrId"), StrMId, Session("evJobRole"))
            XmDs.DataSetName = "menubars"
            If XmDs.Tables.Count > 0 Then
                XmDs.Tables(0).TableName = "menus"
                ' A first column named "Exit" means there is no child menu for this action, so the
                ' menu is hidden.
                If XmDs.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If
            Dim thisRelation As DataRelation
            If XmDs.Tables.Count > 1 Then
                ' An empty second table also hides the menu.
                If XmDs.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                End If
                XmDs.Tables(1).TableName = "items"
                ' Links column 0 of menus to column 0 of items; with createConstraints True the
                ' parent column must hold unique values or Add raises an exception.
                thisRelation = New System.Data.DataRelation("items", XmDs.Tables(0).Columns(0), XmDs.Tables(1).Columns(0), True)
                XmDs.Relations.Add(thisRelation)
                ' Nested relations make GetXml write child rows inside their parent element
                ' instead of as separate lists.
                thisRelation.Nested = True
            End If
            ' Tables from index 1 on are renamed items1, items2 and so on, replacing table 1's
            ' "items" name, and each level's column 1 is linked to the next level's column 0.
            For StrCnt = 1 To XmDs.Tables.Count - 1
                XmDs.Tables(StrCnt).TableName = "items" & StrCnt
                If StrCnt + 1 <= XmDs.Tables.Count - 1 Then
                    thisRelation = New System.Data.DataRelation("items" & StrCnt, XmDs.Tables(StrCnt).Columns(1), XmDs.Tables(StrCnt + 1).Columns(0), True)
                    XmDs.Relations.Add(thisRelation)
                    thisRelation.Nested = True
                End If
            Next
            xmlMenu = XmDs.GetXml
            If XmDs.Tables.Count > 1 Then
                For StrCnt = 1 To XmDs.Tables.Count - 1
                    ' Numbered tags are folded back to plain items, so with three tables menus,
                    ' items1, items2 become menus, items, items, and every level uses one element
                    ' name.
                    xmlMenu = Replace(xmlMenu, "<items" & StrCnt & ">", "<items>")
                    xmlMenu = Replace(xmlMenu, "</items" & StrCnt & ">", "</items>")
                Next
            End If
            If XmDs.Tables.Count > 0 Then
                Dim mDoc As New XmlDocument
                ' The loaded XML becomes the Document of Xml2, which is then shown.
                mDoc.LoadXml(xmlMenu)
                Xml2.Document = mDoc
                Xml2.Visible = True
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Dim StrSb As String
        Try
            ' Backslashes are doubled so the path survives inside the JavaScript string:
            ' C:\Rpt\a.rpt is written as C:\\Rpt\\a.rpt and read back by the browser as the
            ' original path.
            StrReportPath = StrReportPath.Replace("\", "\\")
            StrSb = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            ' Registered under "OpenReport", so only one report window script is queued per
            ' response.
            RegisterStartupScript("OpenReport", StrSb)
        Catch
            Throw
        End Try
        Exit Sub
    End Sub
    '*************************************************************************************************************************
    'Procedure Name         :   PROCASSIGNVALUETOCAPTION
    'Procedure Desc         :   Captions assigning Function For Form Controls
    '*************************************************************************************************************************
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Dim strMenuId As String
        Try
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            ' Each label gets FnAsgnCaptn's result from the XML document, a default caption, a
            ' control key, and the resource text stored under menu id, "_", key for the language
            ' in strlang.
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Credit Score Details", "PGCaption", objTdll.FNReadResource(strMenuId & "_PGCaption", strlang, "CAPTION"))

            LTXTPrdID.Text = FnAsgnCaptn(xmlDoc, "Product ID", "PrdID", objTdll.FNReadResource(strMenuId & "_PrdID", strlang, "CAPTION"))
            LTXTAmtReq.Text = FnAsgnCaptn(xmlDoc, "Amount Requierd", "TXTAmtReq", objTdll.FNReadResource(strMenuId & "_TXTAmtReq", strlang, "CAPTION"))
            LTXTCusID.Text = FnAsgnCaptn(xmlDoc, "Customer/Folio NO", "CusID", objTdll.FNReadResource(strMenuId & "_CusID", strlang, "CAPTION"))
            LTXTCusName.Text = FnAsgnCaptn(xmlDoc, "Customer Name", "LTXTCusName", objTdll.FNReadResource(strMenuId & "_LTXTCusName", strlang, "CAPTION"))
            LTXTCoapp.Text = FnAsgnCaptn(xmlDoc, "Number Of Coapplicant(s)", "LTXTCoapp", objTdll.FNReadResource(strMenuId & "_LTXTCoapp", strlang, "CAPTION"))

            LTXTTotMonInc.Text = FnAsgnCaptn(xmlDoc, "Total monthly income", "LTXTTotMonInc", objTdll.FNReadResource(strMenuId & "_LTXTTotMonInc", strlang, "CAPTION"))
            LTXTTotMonDed.Text = FnAsgnCaptn(xmlDoc, "Total monthly deduction", "LTXTTotMonDed", objTdll.FNReadResource(strMenuId & "_LTXTTotMonDed", strlang, "CAPTION"))
            LTXTProjCost.Text = FnAsgnCaptn(xmlDoc, "Project cost", "LTXTProjCost", objTdll.FNReadResource(strMenuId & "_LTXTProjCost", strlang, "CAPTION"))
            LTXTbussenp.Text = FnAsgnCaptn(xmlDoc, "In case of Business/SE NP", "LTXTbussenp", objTdll.FNReadResource(strMenuId & "_LTXTbussenp", strlang, "CAPTION"))
            LTXTfinpapers.Text = FnAsgnCaptn(xmlDoc, "Availability of finacial papers", "LTXTfinpapers", objTdll.FNReadResource(strMenuId & "_LTXTfinpapers", strlang, "CAPTION"))
            LTXTnbank.Text = FnAsgnCaptn(xmlDoc, "Nbanking transactoin", "LTXTnbank", objTdll.FNReadResource(strMenuId & "_LTXTnbank", strlang, "CAPTION"))
            LTXTprimesec.Text = FnAsgnCaptn(xmlDoc, "Prime Security", "LTXTprimesec", objTdll.FNReadResource(strMenuId & "_LTXTprimesec", strlang, "CAPTION"))
            LTXTperfs.Text = FnAsgnCaptn(xmlDoc, "Perfection of security", "LTXTperfs", objTdll.FNReadResource(strMenuId & "_LTXTperfs", strlang, "CAPTION"))
            LTXTmodofrepay.Text = FnAsgnCaptn(xmlDoc, "Mode of repayment", "LTXTmodofrepay", objTdll.FNReadResource(strMenuId & "_LTXTmodofrepay", strlang, "CAPTION"))
            LTXTCibil.Text = FnAsgnCaptn(xmlDoc, "Risk Rate", "LTXTCibil", objTdll.FNReadResource(strMenuId & "_LTXTCibil", strlang, "CAPTION"))
            ' Keys do not always follow the label name: this label uses "CFPOL", and LTXTAmtReq
            ' uses "TXTAmtReq".
            LTXTLoanPur.Text = FnAsgnCaptn(xmlDoc, "Loan Purpose", "CFPOL", objTdll.FNReadResource(strMenuId & "_CFPOL", strlang, "CAPTION"))
        Catch
            Throw
        End Try
    End Sub

#End Region

End Class
