Imports WELNONOFRW.FRW
Imports System.Web
Imports System.Web.UI
Imports System.Web.Services
Imports System.Web.UI.WebControls

Partial Public Class UL_LnApplnReg_View
    Inherits System.Web.UI.Page

    'Your process  action function for Print type of modes(P)
    Private Sub ProcPrintAction()
        Try
            Dim arrRetval
            arrRetval = FnPrintValues()
            ' "-1" means success. Any other value shows the message for the current toolbar
            ' action instead.
            If arrRetval <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                '-Output file path should be supplied in URL column of TBLCONTROLDEF table in dsFlds 
                Dim dr As DataRow
                ' The table must contain at least one row; the first row's URL is taken as the
                ' report path.
                dr = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(dr("URL"))
                FnFocusToFirstCtl()
                'Set focus to first control 
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Your process function for delete type of modes(D)
    Private Sub ProcDeleteAction()
        Try
            Dim arrRetval
            'Chk for -1,else ShowMsgBox
            arrRetval = FnDeleteValues()
            ' On success, the record is reloaded from the dataset before the toolbar string
            ' and message are updated.
            If arrRetval <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ' Each action is put in front of the previous toolbar string, so the newest
                ' comes first; a Delete after a View gives "D#V#...".
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1" 'Set Error message to default,i.e no error
                FnShowMsgPage("D", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Your process action function for Cancel type of modes(X)
    Private Sub ProcCancelAction()
        Try
            'Clear Ctls by Default for Parent Form in Child Page
            If IsChildPage = False Then
                FnClearParentFrmCtls()
                'Need to clear the Parent Key Fields
                FnClearParentFrmKeyCtls()
            End If
            'Clear Modules Specific CtlsStr functions

            '-I-False parameter in calls below is for key and non-key fields dont change
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)
            ' This hides the context menu built for the record being cancelled.
            Xml2.Visible = False
            '-I-END
            Me.ViewState("ClrKeyFlds") = True

            Me.ViewState("ClrNonKeyFlds") = True

            Me.ViewState("FocusToCtrl") = Nothing

            ' The session key is the screen id followed by "PrntTlBarAXN". Clearing it stops
            ' the parent toolbar action from carrying over.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN") = Nothing

            ' The task group and task name are cleared together, so no task from the cancelled
            ' record stays active.
            Me.ViewState("OMTaskGroup") = Nothing
            FnChangeColValues("evTaskName", "", False)
            'This process will clear user entered data for toolbaraction.
            FnClearCtls()

            FnClearDataset() 'Clearing the dataset
            'In Child Page this function should be called for key fields and non key fields 
            FnClearKeyCtls()

            FnShowNonKeyFlds(False, True) 'This needs to be called after the user entered fields are cleared.
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Your process action function for Clear type of modes(X)
    Private Sub ProcClearAction()
        Try
            ' These flags are only True after Cancel. Add clears non-key flags only, while
            ' Edit and View clear neither. If a flag was never set, the comparison is False,
            ' so only the dataset is cleared.
            If Me.ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                'Clear Ctls by Default for Only Parent Form and not the child
                If IsChildPage = False Then
                    FnClearParentFrmKeyCtls()
                End If
                ' A focus script registered earlier in this request wins. A second script
                ' under the same key would be ignored anyway.
                If IsStartupScriptRegistered("focus") = False Then
                    FnFocusToFirstKCtl()
                End If
            End If
            'Need to clear the Non Key Fields
            If Me.ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                'Clear Ctls by Default for Only Parent Form and not the child
                If IsChildPage = False Then
                    FnClearParentFrmCtls()
                End If
                If IsStartupScriptRegistered("focus") = False Then
                    FnFocusToFirstCtl()
                End If
            End If
            FnClearDataset()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Your process action function for Edit type of modes(E)
    Private Sub ProcEditAction()
        Try
            Dim arrRetval
            arrRetval = FnRetValues()
            'Chk for -1,else ShowMsgBox
            If arrRetval <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            ' A record with a modified status of "Y" adds "D|Y:" after the "#"; for example,
            ' "E" becomes "E#D|Y:" followed by the earlier string.
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                HdnDynTlBrChange.Value = ToolTxt.Value & "#D|Y:" & HdnDynTlBrChange.Value
            Else
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            End If
            ' Both flags are False, so a later Clear keeps the loaded values on screen.
            Me.ViewState("ClrKeyFlds") = False
            Me.ViewState("ClrNonKeyFlds") = False

            FnShowNonKeyFlds(True, True)
            'This needs to be called after the user entered fields are cleared.
            FnEnableBtnCtls(True)
            'Disable All Modules Controls for Disable screens cases
            'Disable All should be called after FnEnablectls.
            If HDNDisableAll.Value = "Y" Then
                'This function disable all Module cotnrols and sub controls which are not part of TB group in TB Screens
                FnEnableCtls(False)
                FnEnableSubCtls(False)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Your process action function for Add type of modes(A)
    Private Sub ProcAddAction()
        Try
            Dim ArrRetval
            'Chk for -1,else ShowMsgBox
            ArrRetval = FnRetValues()
            If ArrRetval <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            'This process will clear user entered data for toolbaraction.
            'In Child Page this function should be called for only key fields and non key fields 
            'are cleared to enter new data for addition
            If Not IsChildPage Then
                FnClearParentFrmCtls()
            End If
            FnClearCtls()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ' Key fields stay and non-key fields are cleared on a later Clear, ready for the
            ' next new entry.
            Me.ViewState("ClrKeyFlds") = False
            Me.ViewState("ClrNonKeyFlds") = True
            FnShowNonKeyFlds(True, True)
            'This needs to be called after the user entered fields are cleared.
            FnEnableBtnCtls(True)

        Catch ex As Exception
            Throw
        End Try

    End Sub

    Private Sub ProcMainPgOpenAction()
        Try
            Dim strMenuId, strScrId, strmpt, StrACR As String
            ' The hidden page value is read by position: 1 is the storage id, 2 the screen id,
            ' 3 mpt and 4 ACR. The same four values are passed to the next page.
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            strmpt = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            StrACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            Dim ArrRetval
            'Chk for -1,else ShowMsgBox
            ArrRetval = FnRetValues()
            If ArrRetval <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                'This function is called to prevent Load Childpage script from Define Add Edit
                Me.ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If
            AsgnEntColintoStorage()
            'Saving DS/Textfields to Session fields
            AsgnDsfldsintoSession()
            ' This is set before the redirect because the page keeps running after it.
            Me.ViewState("DoLdCMenu") = "Y"
            If IsChildPage Then
                ' Passing False to Redirect does not end the response, so no
                ' ThreadAbortException is raised and the rest of the request still runs.
                ' CHILD=YES is only added when this page is itself a child page.
                Response.Redirect(StrOpenPageName & "?ACR=" & StrACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strmpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
            Else
                Response.Redirect(StrOpenPageName & "?ACR=" & StrACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strmpt & "&SCRTYP=" & StrScrType, False)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Your process action function for View type of modes(V)
    Private Sub ProcViewPgOpenAction()
        Try
            'Need to keep this before call to FnRetriveFromDs
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()

            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

            Me.ViewState("ClrKeyFlds") = False

            Me.ViewState("ClrNonKeyFlds") = False

            FnShowNonKeyFlds(True, False)
            ' In View, all module controls and sub controls are disabled, and only the buttons
            ' stay enabled.
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
            'This is to set focus on Get It text box
            SetFocus("txtGetIt")
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The screen type stored in ViewState wins. Otherwise, "Y" is used when the page has a
    ''' child page and "N" when it does not. The value goes both to the hidden field and to the
    ''' client toolbar rebuild.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim StrScript, StrScrTyp As String
            If Me.ViewState("ScrType") <> Nothing Then
                StrScrTyp = Me.ViewState("ScrType")
            Else
                If blnHasChildPage = True Then
                    StrScrTyp = "Y"
                Else
                    StrScrTyp = "N"
                End If
            End If
            HdnScrType.Value = Trim(StrScrTyp)
            StrScript = "<SCRIPT language='javascript'>objTB.Build('" & Trim(StrScrTyp) & "');objTB.fnChangeTBBtn('" & Trim(StrScrTyp) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", StrScript)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'This function is to set focus to control given in the parameter 
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim StrScript As String
            ' The focus call is guarded by the disabled check, so a disabled control keeps the
            ' page from trying to focus it.
            StrScript = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", StrScript)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'This function register the task group of the process
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim StrScript As String
            StrScript = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", StrScript)
            Else
                RegisterStartupScript("DefaultOMTask", StrScript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'This function add empty rows for the columns CTLID,ENABLE,VISIBLE and READONLY in OMTASK table
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim intcnt As Integer
            For intcnt = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                'In OMTASK all controls are made empty which were needed to be 
                'enabled or visible so that all control become invisible and disabled
                With dsFlds.Tables("TBLOMTASK").Rows(intcnt)
                    .Item("CTLID") = ""
                    .Item("ENABLE") = ""
                    .Item("VISIBLE") = ""
                    .Item("READONLY") = ""
                    .Item("ROWHIDE") = ""
                    .Item("CLEARCTL") = ""
                    .Item("FOCUSTOCTRL") = ""
                End With
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Finds the DETAIL/Table element whose PageCtlName matches each view row and puts the
    ''' row's Value into that element's first PageCtlCaption. Rows with no matching element, or
    ''' a matching element with no PageCtlCaption child, leave the document unchanged.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal DView As DataView)

        Dim intCnt As Integer
        Dim strXmlPath As String
        Dim xmlNode As System.Xml.XmlNode
        Dim XlstCaption As System.Xml.XmlNodeList
        Dim strMenuId As String
        Try
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            For intCnt = 0 To DView.Count - 1
                strXmlPath = "DETAIL/Table[PageCtlName='" & Mid(DView(intCnt)("Name"), strMenuId.Length + 2) & "']/PageCtlName"
                xmlNode = xmlDoc.SelectSingleNode(strXmlPath)
                'If selected text is found in dataname in the xml then assign the value of the value field to the corresponding caption
                If Not IsNothing(xmlNode) Then
                    'Note: as assuming that caption and datafield will be inside table tags so the parent node should be table will be used
                    XlstCaption = xmlNode.ParentNode.SelectNodes("PageCtlCaption")
                    If XlstCaption.Count > 0 Then
                        XlstCaption.Item(0).InnerText = DView(intCnt)("Value")
                    End If
                End If
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            'Variables added for Child Menu part
            Dim dstchildmnu As DataSet = New DataSet
            Dim dtrelation As DataRelation
            Dim tmpstr As String
            Dim i As Integer
            Dim xmlDoc As New System.Xml.XmlDocument

            Dim StrMnuId As String
            ' A MID in the query string takes precedence over slot 1 of the hidden page value.
            If Request.QueryString("MID") <> "" Then
                StrMnuId = Request.QueryString("MID")
            Else
                StrMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            End If
            '1.Get Child Menu
            Dim dtNow As DateTime = Now
            dstchildmnu = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) + Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString(), StrToolTxt, Session("evUsrId"), StrMnuId, Session("evJobRole"))
            dstchildmnu.DataSetName = "menubars"
            '2.Fill Ds in ChildMenu Normal Form
            If dstchildmnu.Tables.Count > 0 Then
                dstchildmnu.Tables(0).TableName = "menus"
                ' A first column named "Exit" means there is no menu for this user and role,
                ' so the frame is hidden and no XML is built.
                If dstchildmnu.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If
            If dstchildmnu.Tables.Count > 1 Then
                ' An empty items table also means there is nothing to show.
                If dstchildmnu.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                End If
                dstchildmnu.Tables(1).TableName = "items"
                ' The child menu XML is nested by relations. The parent key column must hold
                ' unique values. With constraints on, every child row needs a matching parent,
                ' or adding the relation fails.
                dtrelation = New DataRelation("items", dstchildmnu.Tables(0).Columns(0), dstchildmnu.Tables(1).Columns(0), True)
                dstchildmnu.Relations.Add(dtrelation)
                dtrelation.Nested = True
            End If
            ' Tables from index 1 on are renamed items1, items2 and so on. Each table is then
            ' linked to the next through column 1 of the parent and column 0 of the child, so
            ' the last table gets no outgoing relation.
            For i = 1 To dstchildmnu.Tables.Count - 1
                dstchildmnu.Tables(i).TableName = "items" & i
                If i + 1 <= dstchildmnu.Tables.Count - 1 Then

                    dtrelation = New DataRelation("items" & i, dstchildmnu.Tables(i).Columns(1), dstchildmnu.Tables(i + 1).Columns(0), True)
                    dstchildmnu.Relations.Add(dtrelation)
                    dtrelation.Nested = True
                End If
            Next
            tmpstr = dstchildmnu.GetXml

            If dstchildmnu.Tables.Count > 1 Then
                For i = 1 To dstchildmnu.Tables.Count - 1
                    ' GetXml writes each renamed table under its own tag, such as items1 or
                    ' items2. Renaming every level back to "<items>" gives the menu XML one
                    ' element name at every depth; for example, "<items2>" becomes "<items>".
                    ' The closing ">" keeps "<items1>" from matching inside "<items10>".
                    tmpstr = Replace(tmpstr, "<items" & i & ">", "<items>")
                    tmpstr = Replace(tmpstr, "</items" & i & ">", "</items>")
                Next
            End If
            'To Show ChildMenu Frame
            If dstchildmnu.Tables.Count > 0 Then
                xmlDoc.LoadXml(tmpstr)
                Xml2.Document = xmlDoc
                Xml2.Visible = True
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            ' The path is written into a single-quoted JavaScript string, so each backslash
            ' must be doubled; for example, C:\Rpt\a.pdf is written as C:\\Rpt\\a.pdf.
            StrReportPath = StrReportPath.Replace("\", "\\")
            Dim StrScript As String
            StrScript = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", StrScript)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As System.Xml.XmlDocument)
        Try
            Dim strMenuId As String
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            ' Each caption is built from a default English text, the control name, and the
            ' resource read under the page id, an underscore and that name, such as the page
            ' id followed by "_LoanNo".
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "LOAN APPLICATION REGISTER", "PGCaption", objTdll.FNReadResource(strMenuId & "_PGCaption", strlang, "CAPTION"))
            LVLBServDate.Text = FnAsgnCaptn(xmlDoc, "Date", "ServDate", objTdll.FNReadResource(strMenuId & "_ServDate", strlang, "CAPTION"))
            LVLBRecNo.Text = FnAsgnCaptn(xmlDoc, "RecNo", "RecNo", objTdll.FNReadResource(strMenuId & "_RecNo", strlang, "CAPTION"))
            LVLBLSONO.Text = FnAsgnCaptn(xmlDoc, "LSONO", "LSONO", objTdll.FNReadResource(strMenuId & "_LSONO", strlang, "CAPTION"))
            LVLBDateoffirstDisb.Text = FnAsgnCaptn(xmlDoc, "Date Of First Disb", "DateoffirstDisb", objTdll.FNReadResource(strMenuId & "_DateoffirstDisb", strlang, "CAPTION"))
            LVLBAppFName.Text = FnAsgnCaptn(xmlDoc, "FirstName", "AppFName", objTdll.FNReadResource(strMenuId & "_AppFName", strlang, "CAPTION"))
            LVLBServAmout.Text = FnAsgnCaptn(xmlDoc, "Amout Collected", "ServAmout", objTdll.FNReadResource(strMenuId & "_ServAmout", strlang, "CAPTION"))
            LVLBServCharge.Text = FnAsgnCaptn(xmlDoc, "ServCharge", "ServCharge", objTdll.FNReadResource(strMenuId & "_ServCharge", strlang, "CAPTION"))
            LVLBInspectionDate.Text = FnAsgnCaptn(xmlDoc, "InspectionDate", "InspectionDate", objTdll.FNReadResource(strMenuId & "_InspectionDate", strlang, "CAPTION"))
            LVLBLoanNo.Text = FnAsgnCaptn(xmlDoc, "LoanNo", "LoanNo", objTdll.FNReadResource(strMenuId & "_LoanNo", strlang, "CAPTION"))
            LVLBInitial.Text = FnAsgnCaptn(xmlDoc, "Initial", "Initial", objTdll.FNReadResource(strMenuId & "_Initial", strlang, "CAPTION"))
            LVLBSanctionBy.Text = FnAsgnCaptn(xmlDoc, "Sanction By", "SanctionBy", objTdll.FNReadResource(strMenuId & "_SanctionBy", strlang, "CAPTION"))
            LVLBDateoffinalDisb.Text = FnAsgnCaptn(xmlDoc, "Date Of Final Disb", "DateoffinalDisb", objTdll.FNReadResource(strMenuId & "_DateoffinalDisb", strlang, "CAPTION"))
            LVLBLoanAmt.Text = FnAsgnCaptn(xmlDoc, "Loan Amount", "LoanAmt", objTdll.FNReadResource(strMenuId & "_LoanAmt", strlang, "CAPTION"))
            LVLBSancDate.Text = FnAsgnCaptn(xmlDoc, "Sanction Date", "SancDate", objTdll.FNReadResource(strMenuId & "_SancDate", strlang, "CAPTION"))
            LVLBTitle.Text = FnAsgnCaptn(xmlDoc, "Title", "Title", objTdll.FNReadResource(strMenuId & "_Title", strlang, "CAPTION"))
            LVLBBCS_Sent_HO.Text = FnAsgnCaptn(xmlDoc, "BCS Sent Date", "BCS_Sent_HO", objTdll.FNReadResource(strMenuId & "_BCS_Sent_HO", strlang, "CAPTION"))
            LVLBEVC_Sent_HO.Text = FnAsgnCaptn(xmlDoc, "EUC Sent Date", "EVC_Sent_HO", objTdll.FNReadResource(strMenuId & "_EVC_Sent_HO", strlang, "CAPTION"))
            LVLBSancAmt.Text = FnAsgnCaptn(xmlDoc, "Sanction Amount", "SancAmt", objTdll.FNReadResource(strMenuId & "_SancAmt", strlang, "CAPTION"))
            LVLBAmtRecommended.Text = FnAsgnCaptn(xmlDoc, "Amount Recommended", "AmtRecommended", objTdll.FNReadResource(strMenuId & "_AmtRecommended", strlang, "CAPTION"))
            LVLBApplnStatus.Text = FnAsgnCaptn(xmlDoc, "Application Status", "ApplnStatus", objTdll.FNReadResource(strMenuId & "_ApplnStatus", strlang, "CAPTION"))
            LVLBLSONODate.Text = FnAsgnCaptn(xmlDoc, "LSO  Date", "LSONODate", objTdll.FNReadResource(strMenuId & "_LSONODate", strlang, "CAPTION"))
            LVLBReceiptDate.Text = FnAsgnCaptn(xmlDoc, "Date of Receipt", "ReceiptDate", objTdll.FNReadResource(strMenuId & "_ReceiptDate", strlang, "CAPTION"))
            LVLBPurpose.Text = FnAsgnCaptn(xmlDoc, "Purpose of Loan", "Purpose", objTdll.FNReadResource(strMenuId & "_Purpose", strlang, "CAPTION"))
            LVLBAmtApplied.Text = FnAsgnCaptn(xmlDoc, "Amount Applied", "AmtApplied", objTdll.FNReadResource(strMenuId & "_AmtApplied", strlang, "CAPTION"))
            LADDNomAdd.Text = FnAsgnCaptn(xmlDoc, "Address", "NomAdd", objTdll.FNReadResource(strMenuId & "_NomAdd", strlang, "CAPTION"))
            LTXTJointID.Text = FnAsgnCaptn(xmlDoc, "CustomerID", "JointID", objTdll.FNReadResource(strMenuId & "_JointID", strlang, "CAPTION"))
            LVLBAppLName.Text = FnAsgnCaptn(xmlDoc, "LastName", "AppLName", objTdll.FNReadResource(strMenuId & "_AppLName", strlang, "CAPTION"))
            LVLBMemberNo.Text = FnAsgnCaptn(xmlDoc, "MemberNo", "MemberNo", objTdll.FNReadResource(strMenuId & "_MemberNo", strlang, "CAPTION"))
            LADDADDRESS.Text = FnAsgnCaptn(xmlDoc, "ADDRESS", "ADDRESS", objTdll.FNReadResource(strMenuId & "_ADDRESS", strlang, "CAPTION"))
            LVLBPrdName.Text = FnAsgnCaptn(xmlDoc, "Loan Scheme", "PrdName", objTdll.FNReadResource(strMenuId & "_PrdName", strlang, "CAPTION"))
            LTXTType.Text = FnAsgnCaptn(xmlDoc, "CusType", "Type", objTdll.FNReadResource(strMenuId & "_Type", strlang, "CAPTION"))
            LVLBCusID.Text = FnAsgnCaptn(xmlDoc, "Customer/Folio NO", "CusID", objTdll.FNReadResource(strMenuId & "_CusID", strlang, "CAPTION"))
            LVLBMemLName.Text = FnAsgnCaptn(xmlDoc, "MemberLastName", "MemLName", objTdll.FNReadResource(strMenuId & "_MemLName", strlang, "CAPTION"))
            LVLBMemNo.Text = FnAsgnCaptn(xmlDoc, "Member No.", "MemNo", objTdll.FNReadResource(strMenuId & "_MemNo", strlang, "CAPTION"))
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "BranchID", "BrID", objTdll.FNReadResource(strMenuId & "_BrID", strlang, "CAPTION"))
            LTXTPrdID.Text = FnAsgnCaptn(xmlDoc, "ProductID", "PrdID", objTdll.FNReadResource(strMenuId & "_PrdID", strlang, "CAPTION"))
            LTXTLANo.Text = FnAsgnCaptn(xmlDoc, "LoanApplication No", "LANo", objTdll.FNReadResource(strMenuId & "_LANo", strlang, "CAPTION"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

End Class
