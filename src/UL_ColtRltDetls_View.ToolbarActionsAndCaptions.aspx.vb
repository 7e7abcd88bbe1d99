' Handles the toolbar actions and captions of a record detail page. Cancel, Clear, Edit and Add
' reset or load the form fields. The open actions either redirect to another page or switch this
' one to a read-only view, and the caption routines fill label text from an XML caption document
' and resources. The action routines share two ViewState flags, ClrKeyFlds and ClrNonKeyFlds:
' Cancel, Edit, Add and View set them, and the Clear action reads them later to decide which field
' groups to blank. Startup scripts are registered under fixed keys ("focus", "OMTask",
' "DefaultOMTask", "ChangeToPreTBAction"), so other code can test whether one is already queued
' for this response. Exceptions pass to the caller unchanged.
Imports System.Web
Imports System.Xml
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.HttpContext
Imports System.Web.HttpServerUtility
Imports System.Security.Cryptography

Imports TTText.CLSTTText
Imports WELNONO.WelnoNoService

Partial Public Class UL_ColtRltDetls_View
    Inherits System.Web.UI.Page

#Region "User Defined Procedures"

#Region "Action Button Procedures"

    ''' <summary>
    ''' Returns the page to its starting state. It blanks the status-bar texts and their column
    ''' values, hides Xml2, sets both clear flags, drops the stored parent toolbar action and
    ''' restores the default task script. It then clears the controls, the dataset and the key
    ''' controls, and calls FnShowNonKeyFlds with False as its first argument, where Edit, Add and
    ''' View pass True.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try
            ' Controls in the parent frame are cleared only when this page is not running as a
            ' child page.
            If IsChildPage = False Then
                Call FnClearParentFrmCtls()
                Call FnClearParentFrmKeyCtls()
            End If
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""

            ' Each status-bar span is paired with an ev* column value of the same name, and both
            ' halves of every pair are blanked so neither keeps the previous record's status.
            Call FnChangeColValues("evRecStatus", "", False)
            Call FnChangeColValues("evRecModifiedStatus", "", False)
            Call FnChangeColValues("evModifiedBy", "", False)
            Call FnChangeColValues("evModifiedDate", "", False)
            Xml2.Visible = False
            ' With both flags True, the next ProcClearAction blanks both key and non-key fields.
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' The session key is the screen ID followed by "PrntTlBarAXN". For example, screen
            ' "S10" gives "S10PrntTlBarAXN". Setting it to Nothing discards the stored action for
            ' this screen only.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR) & "PrntTlBarAXN") = Nothing
            ' The default task script is copied back as the current one. When set, it is emitted
            ' under the "DefaultOMTask" key because IsFromPB is passed as True.
            ViewState("OMTaskGroup") = ViewState("DefaultOMTask")
            If ViewState("OMTaskGroup") <> Nothing Then
                Call ProcRegStartOMTask(ViewState("OMTaskGroup"), True)
            End If
            Call FnChangeColValues("evTaskName", "", False)
            Call FnClearCtls()
            Call FnClearDataset()

            Call FnClearKeyCtls()
            FnShowNonKeyFlds(False, True)

        Catch
            ' A bare Throw rethrows the same exception with its original stack trace, so this Try
            ' adds no handling of its own; the same holds for every routine below.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Blanks only what the flags allow. Cancel sets both, Add sets only the non-key flag, and Edit
    ''' and View set neither. A Clear after Edit therefore only empties the dataset.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            ' A flag that was never set is Nothing, which compares as False here, so neither block
            ' runs until some action has set the flags.
            If ViewState("ClrKeyFlds") = True Then
                'Clear the Main Key Fields
                Call FnClearKeyCtls()
                If IsChildPage = False Then
                    Call FnClearParentFrmKeyCtls()
                End If
                ' SetFocus registers its script under "focus". When a focus script is already
                ' queued in this response, it is kept and the default first-key-control focus is
                ' skipped.
                If IsStartupScriptRegistered("focus") = False Then
                    Call FnFocusToFirstKCtl()
                End If
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                'Clear the Main Non-Key Fields
                Call FnClearCtls()
                If IsChildPage = False Then
                    Call FnClearParentFrmCtls()
                End If

                ' Checked again here, so any focus script queued earlier in this response takes
                ' precedence over focusing the first non-key control.
                If IsStartupScriptRegistered("focus") = False Then
                    Call FnFocusToFirstCtl()
                End If
            End If
            ' The dataset is cleared whatever the flags say.
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Validates through FnRetValues, copies the record from the dataset into the controls, turns
    ''' off both clear flags, then shows the non-key fields and enables the buttons.
    ''' </summary>
    Private Sub ProcEditAction()
        Try

            Dim strErrMsg As Object

            strErrMsg = FnRetValues()

            ' Any result other than "-1" counts as a failure. The message page is shown with the
            ' current toolbar action code and the routine stops before anything is loaded.
            If strErrMsg <> "-1" Then
                Call FnShowMsgPage(ToolTxt.Value.Trim, False)

                Exit Sub
            End If

            ' Marks the toolbar for change when the record's modified status is "Y". For example,
            ' ToolTxt "E" gives the value "E#D|Y".
            If (FnRtnColValue("evRecModifiedStatus") = "Y") Then
                HdnDynTlBrChange.Value = ToolTxt.Value + "#D|" + "Y"
            End If

            Call FnRetriveFromDs()

            ' Both flags False means a Clear pressed after Edit leaves the loaded key and non-key
            ' fields in place.
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False

            Call FnShowNonKeyFlds(True, True)

            Call FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Differs from Edit in two ways. It blanks the form (and the parent frame controls on a
    ''' non-child page) before FnRetriveFromDs runs, and it leaves ClrNonKeyFlds True, so a later
    ''' Clear empties the non-key fields but keeps the key.
    ''' </summary>
    Private Sub ProcAddAction()
        Try

            Dim strErrMsg As Object

            strErrMsg = FnRetValues()

            If strErrMsg <> "-1" Then
                Call FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            If Not IsChildPage Then
                Call FnClearParentFrmCtls()
            End If

            ' Clearing before the retrieve removes values left over from an earlier record that
            ' the retrieve does not overwrite.
            Call FnClearCtls()

            Call FnRetriveFromDs()


            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = True

            Call FnShowNonKeyFlds(True, True)

            Call FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "On Page Open Actions Procedures"


    ''' <summary>
    ''' Validates, stores entity columns and dataset fields, then redirects to StrOpenPageName,
    ''' carrying the four page values in the query string.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Try

            Dim strMenuID As String
            Dim strScrID As String
            Dim strMenuPath As String
            Dim strAcr As String
            Dim strErrMsg As Object

            ' The page value carries four parts: 1 menu ID, 2 screen ID, 3 the MPT value, 4
            ' access rights. All four are passed on in the redirect query string.
            strMenuID = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
            strScrID = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            strMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MPT)
            strAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)


            strErrMsg = FnRetValues()

            ' On failure DoLdCMenu is set to "N" and no redirect happens; it becomes "Y" only on
            ' the success path below.
            If strErrMsg <> "-1" Then
                Call FnShowMsgPage(ToolTxt.Value.Trim, False)
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If
            ' Both calls run before the redirect is issued, so what they store is in place by the
            ' time the response is sent.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

            ViewState("DoLdCMenu") = "Y"

            If IsChildPage Then
                ' Example: StrOpenPageName "Det.aspx", ACR "A", MID "M1", SCR "S1", MPT "P" gives
                ' "Det.aspx?ACR=A&MID=M1&SCR=S1&MPT=P", with "&CHILD=YES" added for a child page.
                ' Passing False keeps the response open, so the rest of the page lifecycle still
                ' runs after this call.
                Response.Redirect(StrOpenPageName & "?ACR=" & strAcr & "&MID=" & strMenuID & "&SCR=" & strScrID & "&MPT=" & strMenuPath & "&CHILD=YES", False)
            Else
                Response.Redirect(StrOpenPageName & "?ACR=" & strAcr & "&MID=" & strMenuID & "&SCR=" & strScrID & "&MPT=" & strMenuPath, False)
            End If

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Puts the page into view mode. It sets the toolbar code to "V", rebuilds the toolbar, loads
    ''' the record and turns off both clear flags. It shows the non-key fields with a second
    ''' argument of False, where Edit and Add pass True, and disables data and sub controls while
    ''' leaving the buttons enabled.
    ''' </summary>
    Private Sub ProcViewPgOpenAction()
        Try

            ToolTxt.Value = "V"
            ' The toolbar script is queued before the data is loaded, and it uses the screen type
            ' saved in ViewState.
            Call FnChangeToPreTBAction()
            Call FnRetriveFromDs()
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            Call FnShowNonKeyFlds(True, False)
            Call FnEnableCtls(False)
            Call FnEnableSubCtls(False)

            Call FnEnableBtnCtls(True)

        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Common Procedures"

    ''' <summary>
    ''' A screen type in ViewState takes precedence. Otherwise the type is "Y" when the page has a
    ''' child page and "N" when it does not. The same value goes into HdnScrType and into both
    ''' client calls, Build first, then fnChangeTBBtn.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        'Purpose:        Procedure will change the tool bar status depending on the status passed.
        'Params:         None

        Try
            Dim strScript As String
            Dim strTypePassed As String

            If ViewState("ScrType") <> Nothing Then
                strTypePassed = ViewState("ScrType")
            Else
                strTypePassed = If(blnHasChildPage, "Y", "N")
            End If

            HdnScrType.Value = Trim(strTypePassed)

            strScript = "<SCRIPT language='javascript'>objTB.Build('" & Trim(strTypePassed) & "');" & _
            "objTB.fnChangeTBBtn('" & Trim(strTypePassed) & "');" & _
                        "</SCRIPT>"

            ' The fixed key means that if this runs twice in one response, only the first script
            ' is emitted.
            RegisterStartupScript("ChangeToPreTBAction", strScript)

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' ctrl is the client-side element ID. The "focus" key is the one ProcClearAction tests.
    ''' Because only the first registration per key is kept, the earliest SetFocus call in a
    ''' response decides the focus.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try

            Dim sScript As String

            sScript = "<SCRIPT language='javascript'>document.getElementById('" & ctrl & "').focus() </SCRIPT>"

            RegisterStartupScript("focus", sScript)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' strTaskGroup is script text that is wrapped in SCRIPT tags as given. The two keys let a
    ''' default task script (IsFromPB True, as Cancel passes) and an ordinary one both appear in the
    ''' same response. Repeats under one key keep the first.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim strScript As String
            strScript = "<SCRIPT language='javascript'>" + strTaskGroup + "</SCRIPT>"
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
    ''' Blanks the seven control-setting columns in each row of TBLOMTASK but keeps the rows, so the
    ''' row count is unchanged. An empty table makes the loop do nothing. A missing table makes
    ''' Tables return Nothing, and the resulting NullReferenceException is rethrown.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim intSecDS As Integer
            Dim drSecDs As DataRow
            For intSecDS = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                drSecDs = dsFlds.Tables("TBLOMTASK").Rows(intSecDS)
                drSecDs("CTLID") = ""
                drSecDs("ENABLE") = ""
                drSecDs("VISIBLE") = ""
                drSecDs("READONLY") = ""
                drSecDs("ROWHIDE") = ""
                drSecDs("CLEARCTL") = ""
                drSecDs("FOCUSTOCTRL") = ""
            Next
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites captions in xmlDoc with the Name/Value rows of DView. Each Name carries the menu
    ''' ID plus one separator character, which Mid strips. For example, menu ID "M01" (length 3) and
    ''' Name "M01_SecCode" start at position 5, giving "SecCode".
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim strMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)

        Try
            Dim intI As Integer
            Dim xmlNodeList As XmlNodeList
            Dim xmlNode As XmlNode
            Dim strXPath As String

            For intI = 0 To DView.Count - 1
                ' Selects the PageCtlName node of the Table entry whose name matches, so the
                ' caption is found through the parent node below.
                strXPath = "DETAIL/Table" & "[PageCtlName='" & Mid(DView(intI)("Name"), strMenuId.Length + 2) & "']/PageCtlName"
                xmlNode = xmlDoc.SelectSingleNode(strXPath)

                ' Rows whose name matches no Table entry, or whose entry has no PageCtlCaption,
                ' are skipped. Only the first PageCtlCaption node is replaced.
                If Not IsNothing(xmlNode) Then
                    xmlNodeList = xmlNode.ParentNode.SelectNodes("PageCtlCaption")

                    If xmlNodeList.Count > 0 Then
                        xmlNodeList.Item(0).InnerText = DView(intI)("Value")
                    End If
                End If

            Next

        Catch
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Every label is set the same way. FnAsgnCaptn receives the caption document, a default text,
    ''' the control key, and the resource text found under "&lt;menu ID&gt;_&lt;key&gt;" for the
    ''' current language with type "CAPTION". That is the same "&lt;menu ID&gt;_&lt;name&gt;" form
    ''' that ProcAsgnCaptn strips from its names.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try

            Dim strMenuId As String
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)


            ' The page title comes first, then the field labels. A default text is not always
            ' built from its key: AuditorName gets "Advocate Code", Margin "Lendable Amount" and
            ' DocDetails "Document No".
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Security Related Details", "PGCaption", objTdll.FNReadResource(strMenuId & "_PGCaption", strlang, "CAPTION"))
            LVLBSecCode.Text = FnAsgnCaptn(xmlDoc, "Security Code", "SecCode", objTdll.FNReadResource(strMenuId & "_SecCode", strlang, "CAPTION"))
            LVLBInsurCoName.Text = FnAsgnCaptn(xmlDoc, "Insurance company Name", "InsurCoName", objTdll.FNReadResource(strMenuId & "_InsurCoName", strlang, "CAPTION"))
            LVLBIncome.Text = FnAsgnCaptn(xmlDoc, "Income", "Income", objTdll.FNReadResource(strMenuId & "_Income", strlang, "CAPTION"))
            LVLBUndividedShare.Text = FnAsgnCaptn(xmlDoc, "Undivided Share", "UndividedShare", objTdll.FNReadResource(strMenuId & "_UndividedShare", strlang, "CAPTION"))
            LVLBSecOwnerCusID.Text = FnAsgnCaptn(xmlDoc, "Security Owner Customer/Folio NO", "SecOwnerCusID", objTdll.FNReadResource(strMenuId & "_SecOwnerCusID", strlang, "CAPTION"))
            LVLBAssetType.Text = FnAsgnCaptn(xmlDoc, "Asset Type", "AssetType", objTdll.FNReadResource(strMenuId & "_AssetType", strlang, "CAPTION"))
            LCHKIncomeEarned.Text = FnAsgnCaptn(xmlDoc, "Income Earned", "IncomeEarned", objTdll.FNReadResource(strMenuId & "_IncomeEarned", strlang, "CAPTION"))
            LVLBPledgeToOthIns.Text = FnAsgnCaptn(xmlDoc, "PledgeTo Other Institutions", "PledgeToOthIns", objTdll.FNReadResource(strMenuId & "_PledgeToOthIns", strlang, "CAPTION"))
            LVLBSecOwnedBy.Text = FnAsgnCaptn(xmlDoc, "Security Owned By", "SecOwnedBy", objTdll.FNReadResource(strMenuId & "_SecOwnedBy", strlang, "CAPTION"))
            LVLBSecOwnerBrID.Text = FnAsgnCaptn(xmlDoc, "Security Owner Branch ID", "SecOwnerBrID", objTdll.FNReadResource(strMenuId & "_SecOwnerBrID", strlang, "CAPTION"))
            LVLBDueDate.Text = FnAsgnCaptn(xmlDoc, "Due Date", "DueDate", objTdll.FNReadResource(strMenuId & "_DueDate", strlang, "CAPTION"))
            LVLBValue_per_Unit.Text = FnAsgnCaptn(xmlDoc, "Value per Unit", "Value_per_Unit", objTdll.FNReadResource(strMenuId & "_Value_per_Unit", strlang, "CAPTION"))
            LVLBPledgeToBank.Text = FnAsgnCaptn(xmlDoc, "Pledge To Bank", "PledgeToBank", objTdll.FNReadResource(strMenuId & "_PledgeToBank", strlang, "CAPTION"))
            LVLBChassisNo.Text = FnAsgnCaptn(xmlDoc, "Chassis No", "ChassisNo", objTdll.FNReadResource(strMenuId & "_ChassisNo", strlang, "CAPTION"))
            LVLBDocNo.Text = FnAsgnCaptn(xmlDoc, "Document No", "DocNo", objTdll.FNReadResource(strMenuId & "_DocNo", strlang, "CAPTION"))
            LVLBNo_Of_Units.Text = FnAsgnCaptn(xmlDoc, "No Of Units", "No_Of_Units", objTdll.FNReadResource(strMenuId & "_No_Of_Units", strlang, "CAPTION"))
            LVLBNew_or_Old.Text = FnAsgnCaptn(xmlDoc, "New Or Old", "New_or_Old", objTdll.FNReadResource(strMenuId & "_New_or_Old", strlang, "CAPTION"))
            LVLBDate_Of_Purchase.Text = FnAsgnCaptn(xmlDoc, "Date Of Purchase", "Date_Of_Purchase", objTdll.FNReadResource(strMenuId & "_Date_Of_Purchase", strlang, "CAPTION"))
            LVLBEngineNo.Text = FnAsgnCaptn(xmlDoc, "Engine No", "EngineNo", objTdll.FNReadResource(strMenuId & "_EngineNo", strlang, "CAPTION"))
            LVLBAuditorName.Text = FnAsgnCaptn(xmlDoc, "Advocate Code", "AuditorName", objTdll.FNReadResource(strMenuId & "_AuditorName", strlang, "CAPTION"))
            LVLBManufactureBy.Text = FnAsgnCaptn(xmlDoc, "Manufactured By", "ManufactureBy", objTdll.FNReadResource(strMenuId & "_ManufactureBy", strlang, "CAPTION"))
            LVLBManufactureDate.Text = FnAsgnCaptn(xmlDoc, "Manufactured Date", "ManufactureDate", objTdll.FNReadResource(strMenuId & "_ManufactureDate", strlang, "CAPTION"))
            LVLBUnitSqfeet_Meter.Text = FnAsgnCaptn(xmlDoc, "UnitSqfeet_Meter", "UnitSqfeet_Meter", objTdll.FNReadResource(strMenuId & "_UnitSqfeet_Meter", strlang, "CAPTION"))
            LVLBArea.Text = FnAsgnCaptn(xmlDoc, "Area", "Area", objTdll.FNReadResource(strMenuId & "_Area", strlang, "CAPTION"))
            LMULLegalOpinion.Text = FnAsgnCaptn(xmlDoc, "Legal Opinion", "LegalOpinion", objTdll.FNReadResource(strMenuId & "_LegalOpinion", strlang, "CAPTION"))
            LVLBEncumFrmDt.Text = FnAsgnCaptn(xmlDoc, "Encumberance From Date", "EncumFrmDt", objTdll.FNReadResource(strMenuId & "_EncumFrmDt", strlang, "CAPTION"))
            LVLBEncumToDt.Text = FnAsgnCaptn(xmlDoc, "Encumberance To Date", "EncumToDt", objTdll.FNReadResource(strMenuId & "_EncumToDt", strlang, "CAPTION"))
            LVLBLocation.Text = FnAsgnCaptn(xmlDoc, "Location", "Location", objTdll.FNReadResource(strMenuId & "_Location", strlang, "CAPTION"))
            LVLBDocName.Text = FnAsgnCaptn(xmlDoc, "Document Name", "DocName", objTdll.FNReadResource(strMenuId & "_DocName", strlang, "CAPTION"))
            LVLBDocDt.Text = FnAsgnCaptn(xmlDoc, "Document Date", "DocDt", objTdll.FNReadResource(strMenuId & "_DocDt", strlang, "CAPTION"))
            LMULDocDetails.Text = FnAsgnCaptn(xmlDoc, "Document No", "DocDetails", objTdll.FNReadResource(strMenuId & "_DocDetails", strlang, "CAPTION"))
            LVLBElecFilePath.Text = FnAsgnCaptn(xmlDoc, "Electronic File Path", "ElecFilePath", objTdll.FNReadResource(strMenuId & "_ElecFilePath", strlang, "CAPTION"))
            LVLBElecFileName.Text = FnAsgnCaptn(xmlDoc, "Electronic File Name", "ElecFileName", objTdll.FNReadResource(strMenuId & "_ElecFileName", strlang, "CAPTION"))
            LVLBDocLocation.Text = FnAsgnCaptn(xmlDoc, "Document Location", "DocLocation", objTdll.FNReadResource(strMenuId & "_DocLocation", strlang, "CAPTION"))
            LVLBMargin.Text = FnAsgnCaptn(xmlDoc, "Lendable Amount", "Margin", objTdll.FNReadResource(strMenuId & "_Margin", strlang, "CAPTION"))
            LVLBDate_Title_Deeds.Text = FnAsgnCaptn(xmlDoc, "Date Title Deeds", "Date_Title_Deeds", objTdll.FNReadResource(strMenuId & "_Date_Title_Deeds", strlang, "CAPTION"))
            LVLBDoc_In.Text = FnAsgnCaptn(xmlDoc, "Document In", "Doc_In", objTdll.FNReadResource(strMenuId & "_Doc_In", strlang, "CAPTION"))
            LCHKCollExt.Text = FnAsgnCaptn(xmlDoc, "Security ID Already Exists", "CollExt", objTdll.FNReadResource(strMenuId & "_CollExt", strlang, "CAPTION"))
            LVLBColl_ID.Text = FnAsgnCaptn(xmlDoc, "Security ID", "Coll_ID", objTdll.FNReadResource(strMenuId & "_Coll_ID", strlang, "CAPTION"))
            LMULDescr.Text = FnAsgnCaptn(xmlDoc, "Security Description", "Descr", objTdll.FNReadResource(strMenuId & "_Descr", strlang, "CAPTION"))
            LVLBDocDueDt.Text = FnAsgnCaptn(xmlDoc, "Document Due Date", "DocDueDt", objTdll.FNReadResource(strMenuId & "_DocDueDt", strlang, "CAPTION"))
            LVLBColDetail.Text = FnAsgnCaptn(xmlDoc, "Security Detail", "ColDetail", objTdll.FNReadResource(strMenuId & "_ColDetail", strlang, "CAPTION"))
            LVLBCollDate.Text = FnAsgnCaptn(xmlDoc, "Security Date", "CollDate", objTdll.FNReadResource(strMenuId & "_CollDate", strlang, "CAPTION"))
            LVLBSecWorth.Text = FnAsgnCaptn(xmlDoc, "Security Worth", "SecWorth", objTdll.FNReadResource(strMenuId & "_SecWorth", strlang, "CAPTION"))
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch D", "BrID", objTdll.FNReadResource(strMenuId & "_BrID", strlang, "CAPTION"))
            LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "Account ID", "AcctID", objTdll.FNReadResource(strMenuId & "_AcctID", strlang, "CAPTION"))
            LTXTPrdID.Text = FnAsgnCaptn(xmlDoc, "Product ID", "PrdID", objTdll.FNReadResource(strMenuId & "_PrdID", strlang, "CAPTION"))
            LVLBInsurDesc.Text = FnAsgnCaptn(xmlDoc, "Insurance Description", "InsurDesc", objTdll.FNReadResource(strMenuId & "_InsurDesc", strlang, "CAPTION"))
            LCHKInsurReq.Text = FnAsgnCaptn(xmlDoc, "Is Insurance Required", "InsurReq", objTdll.FNReadResource(strMenuId & "_InsurReq", strlang, "CAPTION"))
            LVLBInsurTo.Text = FnAsgnCaptn(xmlDoc, "Insurance To Date", "InsurTo", objTdll.FNReadResource(strMenuId & "_InsurTo", strlang, "CAPTION"))
            LVLBInsurAmt.Text = FnAsgnCaptn(xmlDoc, "Insurance Amount", "InsurAmt", objTdll.FNReadResource(strMenuId & "_InsurAmt", strlang, "CAPTION"))
            LVLBInsurPremAmt.Text = FnAsgnCaptn(xmlDoc, "Insurance Premium Amount", "InsurPremAmt", objTdll.FNReadResource(strMenuId & "_InsurPremAmt", strlang, "CAPTION"))
            LVLBInsurNo.Text = FnAsgnCaptn(xmlDoc, "Insurance Number", "InsurNo", objTdll.FNReadResource(strMenuId & "_InsurNo", strlang, "CAPTION"))
            LVLBStatus.Text = FnAsgnCaptn(xmlDoc, "Status", "Status", objTdll.FNReadResource(strMenuId & "_Status", strlang, "CAPTION"))
            LVLBInsurFrm.Text = FnAsgnCaptn(xmlDoc, "Insurance From Date", "InsurFrm", objTdll.FNReadResource(strMenuId & "_InsurFrm", strlang, "CAPTION"))
            LVLBMakerName.Text = FnAsgnCaptn(xmlDoc, "Maker Name", "MakerName", objTdll.FNReadResource(strMenuId & "_MakerName", strlang, "CAPTION"))
            ' A suffixed key such as Quantity_LON_tFurnMchDetl keeps this label's resource and XML
            ' entry separate from the plain Quantity label set further down.
            LVLBQuantity_LON_tFurnMchDetl.Text = FnAsgnCaptn(xmlDoc, "Quantity", "Quantity_LON_tFurnMchDetl", objTdll.FNReadResource(strMenuId & "_Quantity_LON_tFurnMchDetl", strlang, "CAPTION"))
            LVLBRCBookNo.Text = FnAsgnCaptn(xmlDoc, "RC Book No", "RCBookNo", objTdll.FNReadResource(strMenuId & "_RCBookNo", strlang, "CAPTION"))
            LVLBVehicleType.Text = FnAsgnCaptn(xmlDoc, "Vehicle Type", "VehicleType", objTdll.FNReadResource(strMenuId & "_VehicleType", strlang, "CAPTION"))
            LVLBType.Text = FnAsgnCaptn(xmlDoc, "Type", "Type", objTdll.FNReadResource(strMenuId & "_Type", strlang, "CAPTION"))
            LVLBArticleType.Text = FnAsgnCaptn(xmlDoc, "Article Type", "ArticleType", objTdll.FNReadResource(strMenuId & "_ArticleType", strlang, "CAPTION"))
            LVLBSalesPeriod.Text = FnAsgnCaptn(xmlDoc, "Sales Period", "SalesPeriod", objTdll.FNReadResource(strMenuId & "_SalesPeriod", strlang, "CAPTION"))
            LVLBSalesTrnOver.Text = FnAsgnCaptn(xmlDoc, "Sales Turn Over", "SalesTrnOver", objTdll.FNReadResource(strMenuId & "_SalesTrnOver", strlang, "CAPTION"))
            LVLBHypothecationDetl.Text = FnAsgnCaptn(xmlDoc, "Hypothecation Details", "HypothecationDetl", objTdll.FNReadResource(strMenuId & "_HypothecationDetl", strlang, "CAPTION"))
            LVLBValuationDate.Text = FnAsgnCaptn(xmlDoc, "Valuation Date", "ValuationDate", objTdll.FNReadResource(strMenuId & "_ValuationDate", strlang, "CAPTION"))
            LVLBValueOfStock.Text = FnAsgnCaptn(xmlDoc, "Value Of Stock", "ValueOfStock", objTdll.FNReadResource(strMenuId & "_ValueOfStock", strlang, "CAPTION"))
            LVLBQuantity.Text = FnAsgnCaptn(xmlDoc, "Quantity", "Quantity", objTdll.FNReadResource(strMenuId & "_Quantity", strlang, "CAPTION"))
            LVLBValueDate.Text = FnAsgnCaptn(xmlDoc, "Value Date", "ValueDate", objTdll.FNReadResource(strMenuId & "_ValueDate", strlang, "CAPTION"))
            LVLBItemDesc.Text = FnAsgnCaptn(xmlDoc, "Item Description", "ItemDesc", objTdll.FNReadResource(strMenuId & "_ItemDesc", strlang, "CAPTION"))
            LVLBTotValue.Text = FnAsgnCaptn(xmlDoc, "Total Value", "TotValue", objTdll.FNReadResource(strMenuId & "_TotValue", strlang, "CAPTION"))
            LVLBArticleDesc.Text = FnAsgnCaptn(xmlDoc, "Article Description ", "ArticleDesc", objTdll.FNReadResource(strMenuId & "_ArticleDesc", strlang, "CAPTION"))
            ' Likewise, PurchaseDate_LON_tConsArtDetl and the plain PurchaseDate key below resolve
            ' to separate captions even though both default to "Purchase Date".
            LVLBPurchaseDate_LON_tConsArtDetl.Text = FnAsgnCaptn(xmlDoc, "Purchase Date", "PurchaseDate_LON_tConsArtDetl", objTdll.FNReadResource(strMenuId & "_PurchaseDate_LON_tConsArtDetl", strlang, "CAPTION"))
            LVLBArticleValue.Text = FnAsgnCaptn(xmlDoc, "Article Value", "ArticleValue", objTdll.FNReadResource(strMenuId & "_ArticleValue", strlang, "CAPTION"))
            LVLBFaceValue.Text = FnAsgnCaptn(xmlDoc, "Face Value", "FaceValue", objTdll.FNReadResource(strMenuId & "_FaceValue", strlang, "CAPTION"))
            LVLBSurrenderValue.Text = FnAsgnCaptn(xmlDoc, "Surrender Value", "SurrenderValue", objTdll.FNReadResource(strMenuId & "_SurrenderValue", strlang, "CAPTION"))
            LVLBModel.Text = FnAsgnCaptn(xmlDoc, "Model", "Model", objTdll.FNReadResource(strMenuId & "_Model", strlang, "CAPTION"))
            LVLBPurchaseDate.Text = FnAsgnCaptn(xmlDoc, "Purchase Date", "PurchaseDate", objTdll.FNReadResource(strMenuId & "_PurchaseDate", strlang, "CAPTION"))
            LVLBAssNotedDate.Text = FnAsgnCaptn(xmlDoc, "Assignment Noted Date", "AssNotedDate", objTdll.FNReadResource(strMenuId & "_AssNotedDate", strlang, "CAPTION"))
            LCHKTradable.Text = FnAsgnCaptn(xmlDoc, "Tradable", "Tradable", objTdll.FNReadResource(strMenuId & "_Tradable", strlang, "CAPTION"))
            LCHKRtOfRCBook.Text = FnAsgnCaptn(xmlDoc, "Receipt Of RC Book", "RtOfRCBook", objTdll.FNReadResource(strMenuId & "_RtOfRCBook", strlang, "CAPTION"))
            LCHKRtOfDupKey.Text = FnAsgnCaptn(xmlDoc, "Receipt Of Duplicate Key", "RtOfDupKey", objTdll.FNReadResource(strMenuId & "_RtOfDupKey", strlang, "CAPTION"))
            LVLBNoOfPrevOwners.Text = FnAsgnCaptn(xmlDoc, "No Of Previous Owners", "NoOfPrevOwners", objTdll.FNReadResource(strMenuId & "_NoOfPrevOwners", strlang, "CAPTION"))
            LVLBModelType.Text = FnAsgnCaptn(xmlDoc, "Model Type", "ModelType", objTdll.FNReadResource(strMenuId & "_ModelType", strlang, "CAPTION"))
            LVLBRegnNo.Text = FnAsgnCaptn(xmlDoc, "Registration No", "RegnNo", objTdll.FNReadResource(strMenuId & "_RegnNo", strlang, "CAPTION"))
            LVLBModelYear.Text = FnAsgnCaptn(xmlDoc, "Model Year", "ModelYear", objTdll.FNReadResource(strMenuId & "_ModelYear", strlang, "CAPTION"))
            LVLBIncomePeriod.Text = FnAsgnCaptn(xmlDoc, "Income Period", "IncomePeriod", objTdll.FNReadResource(strMenuId & "_IncomePeriod", strlang, "CAPTION"))

            ' These are the group headings. The controls are named LTXTGN_<group>, but the key
            ' drops the GN_ prefix, so for example the resource key is "<menu ID>_PROPERTY" and
            ' the default text is the key itself.
            LTXTGN_PROPERTY.Text = FnAsgnCaptn(xmlDoc, "PROPERTY", "PROPERTY", objTdll.FNReadResource(strMenuId & "_PROPERTY", strlang, "CAPTION"))
            LTXTGN_AUTOMOBILES.Text = FnAsgnCaptn(xmlDoc, "AUTOMOBILES", "AUTOMOBILES", objTdll.FNReadResource(strMenuId & "_AUTOMOBILES", strlang, "CAPTION"))
            LTXTGN_FORM_SECURITY.Text = FnAsgnCaptn(xmlDoc, "FORM_SECURITY", "FORM_SECURITY", objTdll.FNReadResource(strMenuId & "_FORM_SECURITY", strlang, "CAPTION"))
            LTXTGN_CONSUMER_ARTICLES.Text = FnAsgnCaptn(xmlDoc, "CONSUMER_ARTICLES", "CONSUMER_ARTICLES", objTdll.FNReadResource(strMenuId & "_CONSUMER_ARTICLES", strlang, "CAPTION"))
            LTXTGN_STOCK_IN_TRADE.Text = FnAsgnCaptn(xmlDoc, "STOCK_IN_TRADE", "STOCK_IN_TRADE", objTdll.FNReadResource(strMenuId & "_STOCK_IN_TRADE", strlang, "CAPTION"))
            LTXTGN_FURNITURE_MACHINERY.Text = FnAsgnCaptn(xmlDoc, "FURNITURE_MACHINERY", "FURNITURE_MACHINERY", objTdll.FNReadResource(strMenuId & "_FURNITURE_MACHINERY", strlang, "CAPTION"))
            LTXTGN_SECURITYDOCUMENTS.Text = FnAsgnCaptn(xmlDoc, "SECURITYDOCUMENTS", "SECURITYDOCUMENTS", objTdll.FNReadResource(strMenuId & "_SECURITYDOCUMENTS", strlang, "CAPTION"))

        Catch
            Throw
        End Try
    End Sub

#End Region

#End Region

End Class
