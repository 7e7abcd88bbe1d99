' Runs the toolbar actions of the secured loan view page. Each Proc…Action calls one Fn… data
' method and treats the return value "-1" as success. Any other value goes to FnShowMsgPage with
' the current toolbar code from ToolTxt. On success most handlers reload the controls through
' FnRetriveFromDs and prefix the action code onto HdnDynTlBrChange. They also set the ViewState
' flags ClrKeyFlds, ClrNonKeyFlds and DoLdCMenu, which ProcClearAction and the child menu rely on
' later. Client behaviour (focus, toolbar rebuild, OM tasks, report window) is sent as startup
' scripts under fixed keys, so a second script with the same key in one response is ignored.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports OM.DataAccessLayer
Imports OM
Imports System.Web.HttpServerUtility
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Web.Mail

Partial Public Class UL_SecuredLoan_View : Inherits System.Web.UI.Page


    ''' <summary>
    ''' Loads a history record onto the screen and leaves both clear flags False, so a following
    ''' ProcClearAction keeps the loaded values. It then puts focus on txtGetIt and rebuilds the
    ''' child menu.
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Try
            'TO BE SELECTED ROW FROM GRID -> IT WILL FETCH  FIELD VALUES ON TO SCREEN
            Dim RtnVal
            ' RtnVal is an untyped Object. Only a value equal to "-1" counts as success; every
            ' other value, including other error codes, takes the failure branch.
            RtnVal = FnGetHistoryValues()
            If RtnVal <> "-1" Then 'FAILURE CASE
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else 'SUCCESS CASE
                FnRetriveFromDs()
                ' Prefixes the action code with a "#" separator. For example, ToolTxt "E" and an
                ' existing value "abc" give "E#abc".
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
                Me.SetFocus("txtGetIt")
                ' DoLdCMenu must be "Y" before ProcChildMenu runs, so the child toolbar menu is
                ' loaded for this record.
                Me.ViewState("DoLdCMenu") = "Y"
                Me.ProcChildMenu(ToolTxt.Value.Trim)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same path as the history load, but calls FnShowNonKeyFlds with (True, True). It
    ''' neither sets focus nor rebuilds the child menu.
    ''' </summary>
    Private Sub ProcGetDraftAction()
        Try
            'TO BE SELECTED ROW FROM GRID -> IT WILL FETCH  FIELD VALUES ON TO SCREEN
            Dim RtnVal
            RtnVal = FnGetDraftValues()
            If RtnVal <> "-1" Then 'FAILURE CASE
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else 'SUCCESS CASE
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Loads an unauthorised record like the history load, but also disables the key and sub-key
    ''' controls so the record's key cannot be changed on screen.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Try
            'TO BE SELECTED ROW FROM GRID -> IT WILL FETCH  FIELD VALUES ON TO SCREEN
            Dim RtnVal
            RtnVal = FnGetUnauthorised()
            If RtnVal <> "-1" Then 'FAILURE CASE
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else 'SUCCESS CASE
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = False
                ' Both arguments are False here, unlike the history and draft loads.
                FnShowNonKeyFlds(False, False)
                FnEnableKeyCtls(False)
                FnEnableSubKeyCtls(False)
                FnEnableBtnCtls(True)
                Me.SetFocus("txtGetIt")
                Me.ViewState("DoLdCMenu") = "Y"
                Me.ProcChildMenu(ToolTxt.Value.Trim)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Approve, reject and confirm all save through FnSaveValues. On success both clear flags
    ''' become True, so the next ProcClearAction wipes the whole screen. The message page then gets
    ''' the code "AP", "R" or "CN" together with True.
    ''' </summary>
    Private Sub ProcApprovalAction()
        Try
            'TO SAVE THE RECORD INTO DB
            Dim RtnVal
            RtnVal = FnSaveValues()
            If RtnVal <> "-1" Then 'FAILURE CASE
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else 'SUCCESS CASE
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True
                ' Marks the stored error text as the success value before the message page is
                ' shown.
                HdnErrMsgTxt.Value = "-1"
                Me.FnShowMsgPage("AP", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcRejectAction()
        Try
            'TO SAVE THE RECORD INTO DB
            Dim RtnVal
            RtnVal = FnSaveValues()
            If RtnVal <> "-1" Then 'FAILURE CASE
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else 'SUCCESS CASE
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                Me.FnShowMsgPage("R", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcConfirmAction()
        Try
            'TO SAVE THE RECORD INTO DB
            Dim RtnVal
            RtnVal = FnSaveValues()
            If RtnVal <> "-1" Then 'FAILURE CASE
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else 'SUCCESS CASE
                ' Only confirm sets DoLdCMenu here; approve and reject leave the flag as it was.
                Me.ViewState("DoLdCMenu") = "Y"  'TAKES CARE OF ENABLING CHILD TOOL BAR MENU ITEMS

                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                Me.FnShowMsgPage("CN", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Task generation does not reload the controls or change the clear flags. The only visible
    ''' result is the "E" message.
    ''' </summary>
    Private Sub ProcExecuteAction()
        Try
            'TO GENERATE THE TASKS
            Dim RtnVal = FnExecuteValues()
            If RtnVal <> "-1" Then 'FAILURE CASE
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else 'SUCCESS CASE
                HdnErrMsgTxt.Value = "-1"
                Me.FnShowMsgPage("E", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcPrintAction()
        Try
            'TO GENERATE CR REPORT
            Dim RtnVal
            ' FnPrintValues must leave dsFlds filled, because the success branch reads the report
            ' URL from it.
            RtnVal = FnPrintValues()
            If RtnVal <> "-1" Then 'FAILURE CASE
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else 'SUCCESS CASE
                Dim dtrow As DataRow
                ' Uses the first row of TBLCONTROLDEF. If that table has no rows, indexing Rows(0)
                ' throws and the Catch rethrows the error.
                dtrow = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                Me.ProcGenerateRpt(dtrow("URL"))
                dtrow = Nothing
                Me.FnFocusToFirstCtl()
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Delete reloads the controls but leaves the clear flags as they were before showing the "D"
    ''' message.
    ''' </summary>
    Private Sub ProcDeleteAction()
        Try
            'TO DELETE THE RECORD IN DB
            Dim RtnVal
            RtnVal = FnDeleteValues()
            If RtnVal <> "-1" Then 'FAILURE CASE
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else 'SUCCESS CASE
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1"
                Me.FnShowMsgPage("D", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Cancel resets the whole screen whatever the clear flags say. It blanks the status bar spans
    ''' and their stored column values, hides the child menu, drops the stored focus target and the
    ''' OM task group, and removes the session entry for the previous parent toolbar action.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try
            ' Parent frame controls are cleared only when this page is not a child page.
            If Not IsChildPage Then

                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If

            Me.ViewState("DoLdCMenu") = "N"

            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""

            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)
            Xml2.Visible = False

            ' Both flags are set True so that a later ProcClearAction also clears key and non-key
            ' controls.
            Me.ViewState("ClrKeyFlds") = True
            Me.ViewState("ClrNonKeyFlds") = True

            'CLEARS ANY PREVIOUS FOCUS VALUE
            Me.ViewState("FocusToCtrl") = Nothing

            'CLEARS PREVIOUS ACTION VALUE
            Session(Me.FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN") = Nothing
            'CLEARS TASKS FROM OM (ON CANCEL)
            Me.ViewState("OMTaskGroup") = Nothing

            ' The session key above is the SCR value plus "PrntTlBarAXN"; for example, SCR "S1"
            ' gives "S1PrntTlBarAXN". The task name column is blanked here as well.
            FnChangeColValues("evTaskName", "", False)
            Me.FnClearCtls()
            Me.FnClearDataset()
            Me.FnClearKeyCtls()
            Me.FnShowNonKeyFlds(False, True)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Which controls are cleared depends entirely on the two flags left by the previous action. A
    ''' flag that was never set compares as False, so nothing is cleared for it. FnClearDataset
    ''' always runs.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            'CLEARS ALL CONTROLS ON THE SCREEN - LOOKS LIKE A FRESH PAGE
            If Me.ViewState("ClrKeyFlds") = True Then
                Me.FnClearKeyCtls()
                If Not IsChildPage Then
                    FnClearParentFrmKeyCtls()
                End If
                ' Focus is only set when no "focus" script is registered yet in this response, so
                ' a focus target chosen earlier in the request is kept.
                If Not IsStartupScriptRegistered("focus") Then
                    Me.FnFocusToFirstKCtl()
                End If
            End If
            If Me.ViewState("ClrNonKeyFlds") = True Then
                Me.FnClearCtls()
                If Not IsChildPage Then
                    FnClearParentFrmCtls()
                End If
                If Not IsStartupScriptRegistered("focus") Then
                    Me.FnFocusToFirstCtl()
                End If
            End If
            Me.FnClearDataset()
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Edit loads the record with FnRetValues, keeps the loaded values (both flags False), enables
    ''' the buttons and loads the child menu.
    ''' </summary>
    Private Sub ProcEditAction()
        Try
            'GETS A RECORD FROM DB AND FILLS UP THE CONTROLS
            Dim RtnVal
            RtnVal = FnRetValues()
            If RtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                    ' When the record's modified status is "Y", an extra "D|Y:" segment is
                    ' inserted. For example, "E" and "abc" give "E#D|Y:abc".
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & "D|" & "Y" & ":" & HdnDynTlBrChange.Value
                Else
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                End If
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
                ' HDNDisableAll "Y" disables the editable controls after loading, while the
                ' buttons stay enabled from the line above.
                If HDNDisableAll.Value = "Y" Then
                    FnEnableCtls(False)
                    FnEnableSubCtls(False)
                End If
                Me.ViewState("DoLdCMenu") = "Y"
                Me.ProcChildMenu(ToolTxt.Value.Trim)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Add clears the non-key controls (and the parent frame's, if this is not a child page) before
    ''' FnRetriveFromDs, so the new values land on a blank screen.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            'TO ADD A NEW TXN/ CLEAR SCREEN
            Dim RtnVal
            RtnVal = FnRetValues()
            If RtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                If Not IsChildPage Then
                    Me.FnClearParentFrmCtls()
                End If
                Me.FnClearCtls()
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ' Key fields survive the next clear, but non-key fields are wiped by it.
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = True
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
                Me.ViewState("DoLdCMenu") = "Y"
                Me.ProcChildMenu(ToolTxt.Value.Trim)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcMainPgOpenAction()
        Try
            'ON A TOOLBAR ITEM CLICK ON THE MAIN PAGE
            Dim StrMId, StrScr, StrMpt, StrAcr As String, RtnValue
            ' MID, SCR, MPT and ACR are read from the packed hidden field, not from the query
            ' string, and are passed on to the opened page.
            StrMId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            StrScr = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            StrMpt = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            StrAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)

            RtnValue = FnRetValues()
            If RtnValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ' On failure DoLdCMenu is "N", so the child menu is not treated as loaded.
                Me.ViewState("DoLdCMenu") = "N"
            Else
                'PASSED ONLY WHEN DETL. SCREEN IS IN EDIT MODE
                AsgnEntColintoStorage()
                ' The entity columns and dataset fields are stored before the redirect so the
                ' opened page can read them.
                AsgnDsfldsintoSession()
                'KEY VALUES AS QUERY STRING AND REFERENCE AS SESSION

                Me.ViewState("DoLdCMenu") = "Y"
                If IsChildPage Then
                    ' Passing False to Redirect does not end the response, so the rest of this
                    ' request's page life cycle still runs. The values are joined into the URL
                    ' without encoding, and only a child page adds CHILD=YES.
                    Response.Redirect(StrOpenPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScr & "&MPT=" & StrMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                Else
                    Response.Redirect(StrOpenPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScr & "&MPT=" & StrMpt & "&SCRTYP=" & StrScrType, False)
                End If
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcViewPgOpenAction()
        Try
            ' ToolTxt is forced to "V" before the toolbar script and the prefix below, so
            ' HdnDynTlBrChange gets "V#…".
            ToolTxt.Value = "V"

            'TO CHANGE THE CONTEXT MENU OF THE TOOL BAR
            FnChangeToPreTBAction()

            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

            Me.ViewState("ClrKeyFlds") = False
            Me.ViewState("ClrNonKeyFlds") = False
            ' Shows the record read-only: the editable controls are disabled and only the buttons
            ' stay enabled.
            FnShowNonKeyFlds(True, False)
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)

            Me.SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub

    Private Sub FnChangeToPreTBAction()
        Try
            'TO SET THE CONTEXT MENU TO THE INITIAL CONDITION (AFTER ECXECUTE)
            Dim ScriptStr, strTbScrType As String
            ' ScrType from ViewState takes precedence. An empty string compares equal to Nothing
            ' in VB, so it also falls back to "Y" or "N" from blnHasChildPage.
            If Me.ViewState("ScrType") <> Nothing Then
                strTbScrType = Me.ViewState("ScrType")
            Else
                If blnHasChildPage Then
                    strTbScrType = "Y"
                Else
                    strTbScrType = "N"
                End If
            End If
            HdnScrType.Value = Trim(strTbScrType)
            ' The same trimmed type is passed to the client toolbar object's Build and
            ' fnChangeTBBtn calls.
            ScriptStr = "<SCRIPT language='javascript'>" & _
                        "objTB.Build('" & Trim(strTbScrType) & "');" & _
                        "objTB.fnChangeTBBtn('" & Trim(strTbScrType) & "');" & _
                        "</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", ScriptStr)
        Catch
            Throw
        End Try
    End Sub

    Private Sub SetFocus(ByVal ctrl As String)
        Try
            'METHOD TO SHIFT FOCUS TO CURRENT PAGE CONTROL
            Dim strFocusScrpt As String
            ' The control id is inserted into the script as given. Focus is only moved when the
            ' element is not disabled.
            strFocusScrpt = "<SCRIPT language='javascript'>" & _
            "if (document.getElementById('" & ctrl & "').disabled == false){" & _
            "document.getElementById('" & ctrl & "').focus()};" & _
            "</SCRIPT>"
            ' The "focus" key is also checked by ProcClearAction. Only the first focus script
            ' registered in a response takes effect.
            RegisterStartupScript("focus", strFocusScrpt)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' strTaskGroup is inserted unchanged as the script body. IsFromPB picks the key
    ''' "DefaultOMTask" or "OMTask", so one script of each kind can be sent in the same response.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim ScriptStr As String
            ScriptStr = "<SCRIPT language='javascript'>" & _
                        strTaskGroup & _
                        "</SCRIPT>"
            If Not IsFromPB Then
                RegisterStartupScript("OMTask", ScriptStr)
            Else
                RegisterStartupScript("DefaultOMTask", ScriptStr)
            End If

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Blanks seven directive columns in every TBLOMTASK row but keeps the rows themselves. An
    ''' empty table leaves the loop doing nothing.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Dim introwcount As Integer
        Dim dtRow As DataRow
        Try
            For introwcount = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                dtRow = dsFlds.Tables("TBLOMTASK").Rows(introwcount)
                dtRow("CTLID") = ""
                dtRow("ENABLE") = ""
                dtRow("VISIBLE") = ""
                dtRow("READONLY") = ""
                dtRow("ROWHIDE") = ""
                dtRow("CLEARCTL") = ""
                dtRow("FOCUSTOCTRL") = ""
                dtRow = Nothing
            Next
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim strMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
        Dim XmlNdL As XmlNode
        Dim introwcount As Integer
        Dim StrXPath As String
        Dim XmlNdLst As XmlNodeList
        Try
            For introwcount = 0 To DView.Count - 1
                ' Mid is 1-based, so starting at length+2 skips the menu id and one separator
                ' character. For example, menu id "M12" and Name "M12_txtAmt" give "txtAmt".
                StrXPath = "DETAIL/Table[PageCtlName='" & Mid(DView(introwcount).Item("Name"), strMenuId.Length + 2) & "']/PageCtlName"
                XmlNdL = xmlDoc.SelectSingleNode(StrXPath)
                ' Names with no matching PageCtlName node are skipped. Only the first
                ' PageCtlCaption under the matched Table node gets the row's Value.
                If Not IsNothing(XmlNdL) Then
                    XmlNdLst = XmlNdL.ParentNode.SelectNodes("PageCtlCaption")
                    If XmlNdLst.Count > 0 Then
                        XmlNdLst.Item(0).InnerText = DView(introwcount).Item("Value")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim DataRl As DataRelation
            Dim dsChildMenu As New DataSet
            Dim InttblLoop As Integer
            Dim strqdets As String
            Dim xmlDoc As New XmlDocument
            Dim StrMId As String
            Dim dtmCurDateTime As Date
            Dim IntTableCnt As Integer   'REMOVE IF A STORED PROC USED
            'GETTING MENU DETAILS FROM SERVER AND BINDING ITOT XMLDOCTO
            If Request.QueryString("MID") <> "" Then
                StrMId = Request.QueryString("MID")
            Else
                StrMId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            End If
            With ObjOmMgr
                dtmCurDateTime = Date.Now
                ' The first argument joins the user id, the SCR value, the formatted current date,
                ' two spaces and the time of day into one string.
                dsChildMenu = .FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Format(dtmCurDateTime.Date, Global_asax.DateFormat) + "  " + Date.Now.TimeOfDay.ToString, StrToolTxt, Session("evUsrId"), StrMId, Session("evJobRole"))
            End With
            dsChildMenu.DataSetName = "menubars"

            If dsChildMenu.Tables.Count > 0 Then
                dsChildMenu.Tables(0).TableName = "menus"
                ' A first column named "Exit" in the first table hides the menu and stops before
                ' any relation is built.
                If dsChildMenu.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Me.Xml2.Visible = False 'XML MENU IS INVISIBLE - REMOVES IT FROM THE PAGE
                    Exit Sub
                End If
            End If
            'ESTABLISHING RELATION BETWEEN MENUS AND ITEMS TABLES
            If dsChildMenu.Tables.Count > 1 Then
                ' A second table with no rows also hides the menu.
                If dsChildMenu.Tables(1).Rows.Count = 0 Then
                    Me.Xml2.Visible = False
                    Exit Sub
                End If
                dsChildMenu.Tables(1).TableName = "items"
                ' The relation links column 0 of menus to column 0 of the second table. With
                ' createConstraints True, the parent column must hold unique values or adding the
                ' relation throws.
                DataRl = New DataRelation("items", dsChildMenu.Tables(0).Columns(0), dsChildMenu.Tables(1).Columns(0), True)
                dsChildMenu.Relations.Add(DataRl)
                ' Nested relations make GetXml write child rows inside their parent rows instead
                ' of as separate lists.
                DataRl.Nested = True
            End If
            ' Each child table is renamed itemsN and linked from its column 1 to column 0 of the
            ' next table, giving a chain of menu levels. The relation named "items" keeps its name
            ' after the rename.
            For InttblLoop = 1 To dsChildMenu.Tables.Count - 1
                dsChildMenu.Tables(InttblLoop).TableName = "items" & InttblLoop
                If (InttblLoop + 1) <= dsChildMenu.Tables.Count - 1 Then
                    DataRl = New DataRelation("items" & InttblLoop, dsChildMenu.Tables(InttblLoop).Columns(1), dsChildMenu.Tables(InttblLoop + 1).Columns(0), True)
                    dsChildMenu.Relations.Add(DataRl)
                    DataRl.Nested = True
                End If
            Next
            'STRIPPING OF <ITEMS1>NODE AND CORRESPONDING END TAG SO XML MENU COMES
            'IN THE FORMAT REQUIRED
            strqdets = dsChildMenu.GetXml
            If dsChildMenu.Tables.Count > 1 Then
                For IntTableCnt = 1 To dsChildMenu.Tables.Count - 1
                    ' Renaming the tags turns every level back into the same element name. For
                    ' example, tables menus, items1 and items2 become nested <items> elements.
                    strqdets = Replace(strqdets, "<items" & IntTableCnt & ">", "<items>")
                    strqdets = Replace(strqdets, "</items" & IntTableCnt & ">", "</items>")
                Next
            End If
            ' When the DataSet has no tables, the Xml2 control is left unchanged.
            If dsChildMenu.Tables.Count > 0 Then
                xmlDoc.LoadXml(strqdets)
                Me.Xml2.Document = xmlDoc
                Me.Xml2.Visible = True
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            'TO DISPLAY CRYSTAL REPORT
            Dim strscrpt As String
            ' Backslashes are doubled so the path survives inside the single-quoted script string;
            ' for example, a\b becomes a\\b.
            StrReportPath = StrReportPath.Replace("\", "\\")
            strscrpt = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            ' The "OpenReport" key allows one report window script per response.
            RegisterStartupScript("OpenReport", strscrpt)
        Catch
            Throw
        End Try


    End Sub
End Class
