' Code-behind for the letter-of-credit entry page that switches the page between key entry and
' detail entry, resets its bound dataset, and runs the round trips to the server-side manager. The
' enable helpers toggle groups of controls, and FnShowNonKeyFlds combines them so that key fields
' and detail fields are always in opposite states. Each round trip copies the UI into dsFlds,
' stamps evDateTime, sends dsFlds as XML through objOMan, and loads the reply XML back into
' dsFlds. FnExecuteTask then reads evTaskName from the reply and runs each named task both as
' client script and through the server-side task hook.
Imports System.ComponentModel
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Services
Imports System.Math
Imports System.Web.HttpServerUtility
Imports WELNONO.OM_Loans
Imports WELNONOFRW.FRW
''' <summary>
''' Summary description for UL_LetterOfCredit_Add.
''' </summary>
Partial Public Class UL_LetterOfCredit_Add
    Inherits System.Web.UI.Page
#Region "Declarations"

#End Region
#Region "declaration"
#End Region

    ''' <summary>
    ''' Turns the detail (non-key) entry controls on or off together. Web controls take Enabled
    ''' directly, but BTNADDRESS and BTNBenAddr are HTML controls that expose Disabled, so they get
    ''' the negated flag. For example, Enabled=False sets every text box to Enabled=False and both
    ''' address buttons to Disabled=True.
    ''' </summary>
    Public Function FnEnableCtls(ByVal Enabled As Boolean)

        Try
            Me.TXTCustomerID.Enabled = Enabled
            Me.TXTCustName.Enabled = Enabled
            Me.CHKAcctLevelAdd.Enabled = Enabled
            Me.BTNADDRESS.Disabled = Not (Enabled)
            Me.TXTBenName.Enabled = Enabled
            Me.BTNBenAddr.Disabled = Not (Enabled)
            Me.MULBenCharges.Enabled = Enabled
            Me.MULBenBankCredit.Enabled = Enabled
            Me.TXTTypeOfLC.Enabled = Enabled
            Me.TTDDateofIssue.Enabled = Enabled
            Me.TTDExpiryDate.Enabled = Enabled
            Me.TXTPlace.Enabled = Enabled
            Me.TXTCountry.Enabled = Enabled
            Me.TTNAmount.Enabled = Enabled
            Me.TXTVariation.Enabled = Enabled
            Me.MULCreditavailwith.Enabled = Enabled
            Me.MULCreditavailby.Enabled = Enabled
            Me.TXTUsance.Enabled = Enabled
            Me.MULDraftsToBeDrawn.Enabled = Enabled
            Me.TXTDeferredpayment.Enabled = Enabled
            Me.TXTPartialshipment.Enabled = Enabled
            Me.TXTTransshipments.Enabled = Enabled
            Me.TXTShipmentfrom.Enabled = Enabled
            Me.TXTShipmentto.Enabled = Enabled
            Me.TTDLatestShipDt.Enabled = Enabled
            Me.MULGoodsDescription.Enabled = Enabled
            Me.MULDocuments.Enabled = Enabled
            Me.MULConditions.Enabled = Enabled
            Me.MULPresentedDoc.Enabled = Enabled
            Me.MULInstruction.Enabled = Enabled

        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' FnShowNonKeyFlds calls this with the same flag it passes to FnEnableCtls, or with False on a
    ''' child page.
    ''' </summary>
    Public Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)

        Try

        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Toggles only the two address pop-up buttons, with the same negation as in FnEnableCtls, and
    ''' leaves the text fields as they are.
    ''' </summary>
    Public Function FnEnableBtnCtls(ByVal Enabled As Boolean)

        Try

            Me.BTNADDRESS.Disabled = Not (Enabled)
            Me.BTNBenAddr.Disabled = Not (Enabled)


        Catch
            Throw
        End Try

    End Function

    Public Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)

        Try

        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Toggles the key fields that identify the record: branch, product and account.
    ''' FnShowNonKeyFlds always passes these the opposite of the detail-field flag, so keys are
    ''' editable only while the details are locked.
    ''' </summary>
    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            Me.TXTBrID.Enabled = Enabled
            Me.LBLPrdID.Enabled = Enabled
            Me.TXTAcctID.Enabled = Enabled

        Catch
            Throw
        End Try

    End Function

    Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)

        Try

        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Toggles the branch and account find buttons, which are HTML controls, and swaps their CSS
    ''' class to match.
    ''' </summary>
    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)

        Try
            Me.TTFTXTBrID.Disabled = Not (Enabled)
            Me.TTFTXTAcctID.Disabled = Not (Enabled)
            ' Removes the existing class before adding the new one, so repeated calls never leave
            ' two class values on a button.
            Me.TTFTXTBrID.Attributes.Remove("Class")
            Me.TTFTXTAcctID.Attributes.Remove("Class")
            ' Enabled shows the buttons with the "find" style; disabled shows them with
            ' "finddisabled".
            If Enabled Then
                Me.TTFTXTBrID.Attributes.Add("Class", "find")
                Me.TTFTXTAcctID.Attributes.Add("Class", "find")
            Else
                Me.TTFTXTBrID.Attributes.Add("Class", "finddisabled")
                Me.TTFTXTAcctID.Attributes.Add("Class", "finddisabled")
            End If

        Catch
            Throw
        End Try

    End Function

    Public Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)

        Try

        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Toggles the customer find button and its style the same way as FnEnableSubKeyCtls. It
    ''' follows the detail-field flag rather than the key flag.
    ''' </summary>
    Public Function FnEnableSubCtls(ByVal Enabled As Boolean)

        Try
            Me.TTFTXTCustomerID.Disabled = Not (Enabled)
            Me.TTFTXTCustomerID.Attributes.Remove("Class")
            If Enabled Then
                Me.TTFTXTCustomerID.Attributes.Add("Class", "find")
            Else
                Me.TTFTXTCustomerID.Attributes.Add("Class", "finddisabled")
            End If

        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Copies one cell into the hidden field Hdnxml when SetXml is True, and does nothing when it
    ''' is False. It reads from row 0 of the named table, so the table must already have a row, or
    ''' the indexer throws and the exception is rethrown.
    ''' </summary>
    Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)

        Try
            If SetXml Then
                ' CtlName is used as the column name, so it must match a column in TableName.
                Hdnxml.Value = CStr(dsFlds.Tables(TableName).Rows(0)(CtlName))
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Makes sure each table the page binds to has a row 0 and blanks that row. After a cancel, the
    ''' controls then rebind to empty values instead of the last record.
    ''' </summary>
    Public Function FnClearDataset()

        Try

            ' Following lines are very important, when user cancels from editmode. Otherwise UI gets the old values.
            Dim oDataRow As DataRow
            ' A new row is added only when the table is empty. Existing rows are reused, and only
            ' row 0 is reset.
            If dsFlds.Tables("LON_tLCCreation").Rows.Count <= 0 Then
                oDataRow = dsFlds.Tables("LON_tLCCreation").NewRow
                dsFlds.Tables("LON_tLCCreation").Rows.Add(oDataRow)
            End If
            With dsFlds.Tables("LON_tLCCreation").Rows(0)
                .Item("DBrID") = ""
                .Item("BrID") = ""
                .Item("DPrdID") = ""
                .Item("PrdID") = ""
                .Item("DAcctID") = ""
                .Item("AcctID") = ""
                .Item("CustomerID") = ""
                .Item("CustName") = ""
                .Item("BenName") = ""
                .Item("BenAddr") = ""
                .Item("BenCharges") = ""
                .Item("BenBankCredit") = ""
                .Item("TypeOfLC") = ""
                .Item("DateofIssue") = ""
                .Item("ExpiryDate") = ""
                .Item("Place") = ""
                .Item("Country") = ""
                ' Amount is reset to 0 rather than an empty string, unlike the other columns.
                .Item("Amount") = 0
                .Item("Variation") = ""
                .Item("Creditavailwith") = ""
                .Item("Creditavailby") = ""
                .Item("Usance") = ""
                .Item("DraftsToBeDrawn") = ""
                .Item("Deferredpayment") = ""
                .Item("Partialshipment") = ""
                .Item("Transshipments") = ""
                .Item("Shipmentfrom") = ""
                .Item("Shipmentto") = ""
                .Item("LatestShipDt") = ""
                .Item("GoodsDescription") = ""
                .Item("Documents") = ""
                .Item("Conditions") = ""
                .Item("PresentedDoc") = ""
                .Item("Instruction") = ""
            End With

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                oDataRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(oDataRow)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("OprBrid") = ""
                .Item("BusinessDt") = ""
                .Item("CusAddressHdn") = ""
                .Item("CusAddressRdOnly") = ""
                .Item("BenAddressRdOnly") = ""
                .Item("BenAddressHdn") = ""
                .Item("AcctLevelAdd") = ""
            End With

            If dsFlds.Tables("SAM_tAddDetl").Rows.Count <= 0 Then
                oDataRow = dsFlds.Tables("SAM_tAddDetl").NewRow
                dsFlds.Tables("SAM_tAddDetl").Rows.Add(oDataRow)
            End If
            With dsFlds.Tables("SAM_tAddDetl").Rows(0)
                .Item("ADDRESS") = ""
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                oDataRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(oDataRow)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With

            ' TBLOMTASK only gets its row created here. Clearing its values is left to
            ' ProcClearOMTaskDS, which receives the whole dataset.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                oDataRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(oDataRow)
            End If
            ProcClearOMTaskDS(dsFlds)

        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Switches the page between key entry (ShwNonKeyflds False) and detail entry (True). It sets
    ''' the parent-form groups, then the page's own groups, then the focus. For example, on a
    ''' non-child page with True, the parent detail controls are enabled and the parent key controls
    ''' disabled. The page's detail and customer-find controls are enabled, the branch, product and
    ''' account fields and their find buttons are disabled, and focus goes to the first detail
    ''' control.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)

        Try
            ' A child page disables every parent-form group regardless of the flag, so the parent
            ' cannot be edited while the child is shown.
            If IsChildPage Then
                FnEnableParentFrmCtls(False)
                FnEnableParentFrmSubCtls(False)
                FnEnableParentFrmKeyCtls(False)
                FnEnableParentFrmSubKeyCtls(False)
            Else
                FnEnableParentFrmCtls(ShwNonKeyflds)
                FnEnableParentFrmSubCtls(ShwNonKeyflds)
                FnEnableParentFrmKeyCtls(Not (ShwNonKeyflds))
                FnEnableParentFrmSubKeyCtls(Not (ShwNonKeyflds))
            End If

            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not (ShwNonKeyflds))
            FnEnableSubKeyCtls(Not (ShwNonKeyflds))

            ' IsSetFocus False lets a caller change modes without moving the cursor.
            If IsSetFocus Then
                If ShwNonKeyflds Then
                    FnFocusToFirstCtl()
                Else
                    FnFocusToFirstKCtl()
                End If
            End If
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Puts focus on the branch ID field, but only when that field is enabled. After
    ''' FnShowNonKeyFlds(True) the field is disabled, so this call then does nothing.
    ''' </summary>
    Public Function FnFocusToFirstKCtl()

        Try
            If IsChildPage Then
                If Me.TXTBrID.Enabled Then
                    SetFocus("TXTBrID")
                End If

            Else
                If Me.TXTBrID.Enabled Then
                    SetFocus("TXTBrID")
                End If

            End If
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Saves the record through the manager, returns its message, and refreshes dsFlds with the
    ''' reply. The steps must run in this order: the UI is copied in first so the XML holds the
    ''' user's edits, and the reply is loaded before FnExecuteTask so that evTaskName comes from the
    ''' reply.
    ''' </summary>
    Public Function FnExecuteValues()

        Dim strMessage() As String

        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            ' The timestamp is the date in Global_asax.DateFormat, two spaces, then the time of
            ' day as a TimeSpan string, for example "<date>  14:05:09.1234567".
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            ' The manager returns a string array. Element 0 is the message this function returns,
            ' and element 1 is the XML that is loaded back into dsFlds.
            strMessage = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CStr(blnAllowOverride))
            objXmlMsg.FuncGetXMLString(strMessage(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = strMessage(0)

            FnExecuteTask()
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Follows the same save round trip as FnExecuteValues through objOMan.FnSetToDB, including the
    ''' task run afterward.
    ''' </summary>
    Public Function FnPrintValues()

        Dim strMessage() As String

        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            strMessage = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CStr(blnAllowOverride))

            objXmlMsg.FuncGetXMLString(strMessage(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnPrintValues = strMessage(0)

            FnExecuteTask()
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Sends the current form state, plus the name of the control and event that fired, to the
    ''' manager's UI-event handler. It then applies the returned XML and tasks exactly as the save
    ''' path does.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String

        Dim strMessage() As String

        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            ' blnAllowOverride is passed here as it is, while the other round trips pass CStr of
            ' it.
            strMessage = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, (blnAllowOverride))
            objXmlMsg.FuncGetXMLString(strMessage(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = strMessage(0)
            FnExecuteTask()
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Runs the initial round trip when the page loads. It skips FnAssignToDataset, so dsFlds is
    ''' sent as it already is rather than refilled from the controls.
    ''' </summary>
    Public Function FnPageInitFuncs() As String

        Dim strMessage() As String

        Try
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            strMessage = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CStr(blnAllowOverride))
            objXmlMsg.FuncGetXMLString(strMessage(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = strMessage(0)

            FnExecuteTask()
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Splits a "|"-separated task list. With a function name, it returns one JavaScript call per
    ''' task. For example, "A|B" with "FnExecuteTasks" gives
    ''' "FnExecuteTasks('A');FnExecuteTasks('B');". With an empty function name, it passes each task
    ''' to FnExeCuteServerTasks instead and builds no script.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String

        Dim idx1, idxlen As Integer

        Try
            Dim arrTasks() As String
            arrTasks = Split(Value, "|")

            idxlen = arrTasks.Length - 1
            For idx1 = 0 To idxlen
                If FnName <> "" Then
                    ' Task names are inserted between single quotes in the script as they stand.
                    FnSplitTaskGrp = FnSplitTaskGrp & FnName & "('" & arrTasks(idx1) & "');"
                Else
                    FnExeCuteServerTasks((arrTasks(idx1)))
                End If

            Next
            Return FnSplitTaskGrp
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Runs whatever tasks the last round trip named in evTaskName, first as client script and then
    ''' on the server, and finally calls AsgnEntColintoStorage. An empty task name skips all of
    ''' this.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String

        Dim strScript As String

        Try
            ' Keeps the task list in ViewState so it survives to the next postback.
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")

            If ViewState("ScrTaskName") <> "" Then
                strScript = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(CStr(ViewState("ScrTaskName")), "FnExecuteTasks") & "</SCRIPT>"
                ' Different script keys let a postback-triggered run and a normal run both
                ' register in the same request. RegisterStartupScript ignores a second script that
                ' uses the same key.
                If Not (IsFromPB) Then
                    RegisterStartupScript("ExecuteTask", strScript)
                Else
                    RegisterStartupScript("DefaultExecuteTask", strScript)
                End If

                ' This second pass, with an empty function name, sends each task through the
                ' server-side hook rather than building script.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                AsgnEntColintoStorage()

            End If

        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Returns a fixed XML list that pairs each page control name with its display caption, one
    ''' Table element per control inside DETAIL.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        Try
            Return "<DETAIL>  <Table>    <PageCtlName>AcctID</PageCtlName>    <PageCtlCaption>Account ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AcctLevelAdd</PageCtlName>    <PageCtlCaption>Account Level Address</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ADDRESS</PageCtlName>    <PageCtlCaption>Customer Address</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Amount</PageCtlName>    <PageCtlCaption>Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BenAddr</PageCtlName>    <PageCtlCaption>Beneficiary Address</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BenAddressHdn</PageCtlName>    <PageCtlCaption>BenAddressHdn</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BenAddressRdOnly</PageCtlName>    <PageCtlCaption>BenAddressRdOnly</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BenBankCredit</PageCtlName>    <PageCtlCaption>Beneficiary BankCredit</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BenCharges</PageCtlName>    <PageCtlCaption>Beneficiary Charges</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BeneficiaryInformation</PageCtlName>    <PageCtlCaption>BeneficiaryInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BenName</PageCtlName>    <PageCtlCaption>Beneficiary Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BrID</PageCtlName>    <PageCtlCaption>Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BusinessDt</PageCtlName>    <PageCtlCaption>BusinessDt</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Conditions</PageCtlName>    <PageCtlCaption>Additional Conditions</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Country</PageCtlName>    <PageCtlCaption>Country</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Creditavailby</PageCtlName>    <PageCtlCaption>Credit Available By</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Creditavailwith</PageCtlName>    <PageCtlCaption>Credit Available With</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CusAddressHdn</PageCtlName>    <PageCtlCaption>CusAddressHdn</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CusAddressRdOnly</PageCtlName>    <PageCtlCaption>CusAddressRdOnly</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CustName</PageCtlName>    <PageCtlCaption>Applicant Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CustomerID</PageCtlName>    <PageCtlCaption>Customer/Folio NO</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CustomerInformation</PageCtlName>    <PageCtlCaption>CustomerInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DateofIssue</PageCtlName>    <PageCtlCaption>Date of Issue</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Deferredpayment</PageCtlName>    <PageCtlCaption>Deferred Payment</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Documents</PageCtlName>    <PageCtlCaption>Documents Required</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DraftsToBeDrawn</PageCtlName>    <PageCtlCaption>Drafts To Be Drawn</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ExpiryDate</PageCtlName>    <PageCtlCaption>Expiry Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>GoodsDescription</PageCtlName>    <PageCtlCaption>Goods Description</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Instruction</PageCtlName>    <PageCtlCaption>Instruction</PageCtlCaption>  </Table>  <Table>    <PageCtlName>LatestShipDt</PageCtlName>    <PageCtlCaption>Latest Shipment Dt</PageCtlCaption>  </Table>  <Table>    <PageCtlName>LCInformation</PageCtlName>    <PageCtlCaption>LCInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OprBrid</PageCtlName>    <PageCtlCaption>OprBrid</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Others</PageCtlName>    <PageCtlCaption>Others</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Partialshipment</PageCtlName>    <PageCtlCaption>Partial Shipment</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>Letter Of Credit</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Place</PageCtlName>    <PageCtlCaption>Place</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PrdID</PageCtlName>    <PageCtlCaption>Prdouct ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PresentedDoc</PageCtlName>    <PageCtlCaption>Presented Document</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Shipmentfrom</PageCtlName>    <PageCtlCaption>Shipment From</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ShipmentInformation</PageCtlName>    <PageCtlCaption>ShipmentInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Shipmentto</PageCtlName>    <PageCtlCaption>Shipment To</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Transshipments</PageCtlName>    <PageCtlCaption>Transshipments</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TypeOfLC</PageCtlName>    <PageCtlCaption>Type Of LC</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Usance</PageCtlName>    <PageCtlCaption>Usance</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Variation</PageCtlName>    <PageCtlCaption>Variation</PageCtlCaption>  </Table></DETAIL>"

        Catch
            Throw
        End Try
    End Function

    Private Function FnExeCuteServerTasks(ByVal TaskName As String)

    End Function

End Class
