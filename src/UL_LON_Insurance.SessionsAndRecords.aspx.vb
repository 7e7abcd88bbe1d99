' Moves form data between page controls, ViewState, Session and a back-end service that exchanges
' XML messages. Each master function follows the same order: copy the controls into the shared
' dsFlds through FnAssignToDataset, stamp evDateTime, serialize ColnEntVar and dsFlds with
' objXmlMsg.FuncSetXMLString, send the XML to an objOMan call, parse the reply back into the same
' structures, then run FnExecuteTask(False). Helper routines turn TBLOMTASK rows into client
' startup script. They also rebuild dropdowns from list-item replies while keeping the prior
' selection. A toolbar action and key fields pass between parent and child pages through Session
' keys, some prefixed with the screen id.
Imports System.Web.UI.WebControls
Imports System.Xml
Imports TTDAL = WELNONOFRW.FRW.TTDeveloper
Imports TTXMLENT = WELNONOFRW.FRW.TTXMLMessage
Imports OMLON = WELNONO.OM_Loans

Partial Public Class UL_LON_Insurance
    Inherits System.Web.UI.Page

#Region "--- Controls ---"
#End Region

#Region "--- Private Declaration ---"
    'Form Related
#End Region

#Region "--- Common Utility Functions ---"

    'This function will be helpful for getting YDropDowns, ZCheckbox values 
    Private Function FnRtnBlnValue(ByVal Ctrl) As String
        ' Ctrl is untyped and late bound, so any control exposing Checked works; one without it
        ' raises an error that the Catch rethrows. A ticked box gives "Y", anything else "N".
        Try
            If Ctrl.Checked = True Then
                Return ("Y")
            Else
                Return ("N")
            End If
        Catch
            Throw
        End Try
    End Function

    'This function will be helpful for converting all Database null values to blank
    Function FnChkDBNull(ByVal strValue As Object, ByVal StrType As Object)
        Try
            ' Both sides are upper-cased, so "string" and "String" match. Any other type name,
            ' such as "Date", leaves a DBNull value untouched.
            StrType = UCase(Trim(StrType))
            Select Case StrType
                Case UCase("String")
                    If IsDBNull(strValue) Then strValue = ""
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) Then strValue = 0
            End Select
            ' Line breaks are stripped in every branch, so "a" & vbCrLf & "b" comes back as "ab".
            ' A numeric DBNull becomes 0 and is returned as the string "0".
            strValue = Replace(strValue, vbCrLf, "")
            strValue = Replace(strValue, vbCr, "")
            strValue = Replace(strValue, vbLf, "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function

    'This Function will be helpful to know whether the called page is child page or not
    Private Function FnVerifyChildPage()
        Try
            ' A missing CHILD value gives False, "YES" gives True and "NO" gives False. Any other
            ' value leaves IsChildPage as it was. The result is kept in ViewState so postbacks see
            ' it.
            If (Request.QueryString("CHILD") Is Nothing) Then IsChildPage = False Else If Request.QueryString("CHILD") = "YES" Then IsChildPage = True Else If Request.QueryString("CHILD") = "NO" Then IsChildPage = False
            ViewState("IsChildPage") = IsChildPage
        Catch
            Throw
        End Try
    End Function

    'This function will be helpful for inquiring automatically at page load time
    Private Function FnGetItAction()
        Dim strScrId As String
        Try
            ' The screen id prefixes the Session keys, so values left by one screen do not mix
            ' with another's.
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            ' Both keys must be set. The parent's toolbar action goes into evOprtnTag before the
            ' key string is parsed, because parsing may run a toolbar action that reads it.
            If Session(strScrId & "PrntTlBarAXN") IsNot Nothing Then
                If Session(strScrId & "CALLED") IsNot Nothing Then
                    FnChangeColValues("evOprtnTag", Session(strScrId & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(strScrId & "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    'This function will be helpful for getting name of the respective page and by passing to function to run their respective task groups at  pageload tims
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Dim strCtlID As String
        Dim strEnaOnActn As String
        Dim strVisOnActn As String
        Dim strReadOnlyOnActn As String
        Dim strRowHideOnActn As String
        Dim strCtlClear As String
        Dim strFocusTo As String
        Dim intRow As Integer
        Dim drow As DataRow
        Try
            ' Each row with a non-empty CTLID adds one script line, and rows without one are
            ' skipped. The flag columns are lower-cased, so a row TXTA, "Y", "N", "", "", "Y"
            ' yields FnTaskGroupsProp('TXTA','y','n','','','y').
            For intRow = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                drow = dsFlds.Tables("TBLOMTASK").Rows(intRow)
                strCtlID = ""
                strCtlID = Trim(FnChkDBNull(drow("CTLID"), "String"))
                strEnaOnActn = LCase(Trim(FnChkDBNull(drow("ENABLE"), "String")))
                strVisOnActn = LCase(Trim(FnChkDBNull(drow("VISIBLE"), "String")))
                strReadOnlyOnActn = LCase(Trim(FnChkDBNull(drow("READONLY"), "String")))
                strRowHideOnActn = LCase(Trim(FnChkDBNull(drow("ROWHIDE"), "String")))
                strCtlClear = LCase(Trim(FnChkDBNull(drow("CLEARCTL"), "String")))
                strFocusTo = Trim(FnChkDBNull(drow("FOCUSTOCTRL"), "String"))
                If strCtlID <> "" Then
                    ' The function name serves as the accumulator. It starts as Nothing, which
                    ' concatenates as an empty string.
                    FnOMTaskGroupsProp = FnOMTaskGroupsProp & "FnTaskGroupsProp('" & strCtlID & "','" & strEnaOnActn & "','" & strVisOnActn & "','" & strReadOnlyOnActn & "','" & strRowHideOnActn & "','" & strCtlClear & "')" & vbNewLine
                    ' FOCUSTOCTRL is not part of the script line. Each non-empty value overwrites
                    ' ViewState("FocusToCtrl") and calls SetFocus, so the last such row sets the
                    ' focus.
                    If strFocusTo <> "" Then
                        ViewState("FocusToCtrl") = strFocusTo
                        SetFocus(strFocusTo)
                    End If
                End If
                drow = Nothing
            Next
            ' If no row qualifies, Nothing is returned. The caller's comparison with "" treats
            ' this as empty and registers nothing.
            Return FnOMTaskGroupsProp
        Catch
            Throw
        End Try
    End Function

    'This function will be helpful for running respective page's task groups forcefully
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Dim StrScriptContain As String
        Try
            StrScriptContain = FnOMTaskGroupsProp(dsFlds)
            ' Both branches keep the script in ViewState("OMTaskGroup"). The only difference is
            ' the flag telling ProcRegStartOMTask whether an "OMTask" startup script is already on
            ' the page.
            If StrScriptContain <> "" Then
                If IsStartupScriptRegistered("OMTask") = False Then
                    ViewState("OMTaskGroup") = StrScriptContain
                    ProcRegStartOMTask(StrScriptContain, False)
                Else                                            'Javscript are already registered for the page
                    ViewState("OMTaskGroup") = StrScriptContain
                    ProcRegStartOMTask(StrScriptContain, True)  'to refold the OM.js
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    'This function will be helpful for assigning captions to header column of the popup grid panel
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Dim xmlReqPageNodLst As XmlNodeList
        Dim xmlReqPageNod As XmlNode
        Dim blnExitFunc As Boolean
        Dim XPathToReach As String
        Try
            blnExitFunc = False
            ' Comparing a string with Nothing treats Nothing as "", so an empty ResValue also
            ' skips the lookup and the caption passed in is returned.
            If ResValue <> Nothing Then
                ' The node is found by matching PageCtlName under DETAIL/Table. Its first sibling
                ' PageCtlCaption is then reached through the parent. xmlDoc is changed in place,
                ' and ResValue is returned only when that edit happened.
                XPathToReach = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                xmlReqPageNod = xmlDoc.SelectSingleNode(XPathToReach)
                If Not IsNothing(xmlReqPageNod) Then
                    xmlReqPageNodLst = xmlReqPageNod.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlReqPageNodLst.Count > 0 Then
                        xmlReqPageNodLst.Item(0).InnerText = ResValue
                        blnExitFunc = True
                    End If
                End If
            End If
            '*******************************
            If blnExitFunc = True Then Return ResValue Else Return strCaptn
            '*******************************
        Catch
            Throw
        End Try
    End Function

    'This function helps in assigning SessionValue once response recieved from OM and then remove it finally in the page unload event
    Private Function FnAssgnSessValFrmOM()
        Dim iAryCount, AryCount As Integer
        Dim strArySeCn(), strArytemp() As String
        Try
            ' evOMSessionValue holds comma-separated "key|value" pairs. For example, "A|1,B|2"
            ' sets Session("A") = "1" and Session("B") = "2". Empty entries and entries with an
            ' empty key are skipped.
            If FnRtnColValue("evOMSessionValue") <> "" Then
                strArySeCn = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                AryCount = strArySeCn.Length - 1
                For iAryCount = 0 To AryCount
                    If strArySeCn(iAryCount) <> "" Then
                        ReDim strArytemp(2)
                        ' The ReDim is replaced by the Split result. Each non-empty entry must
                        ' contain a "|", otherwise reading index 1 throws and the error
                        ' propagates.
                        strArytemp = FnSplit(strArySeCn(iAryCount), "|")
                        If strArytemp(0) <> "" Then Session(strArytemp(0)) = strArytemp(1)
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

    'This function helps in splitting the values by passing variable to modular function and then using it in our coding block
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Return (Split(Value, Splitter))
        Catch
            Throw
        End Try
    End Function

    'This function will be helpful for filling the combo boxes specfic to the current opertn page which has some other curr field dependency
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            ' The mapping from control id to target dropdown and list purpose is fixed here. Ids
            ' not listed do nothing.
            Select Case CtlID
                Case "CBOPolinature"
                    FnFillcombo(CBOPolinature, "Policynatur")
                Case "CBOPolicycover"
                    FnFillcombo(CBOPolicycover, "Policover")
                Case "CBOInsur"
                    FnFillcombo(CBOInsur, "Insurtype")
                Case "CBOcersai"
                    FnFillcombo(CBOProperty, "Property")
                Case "CBOPrpayfr"
                    FnFillcombo(CBOPrpayfr, "Prpayfr")
            End Select
        Catch
            Throw
        End Try
    End Function

    'This function will be helpful for dynamically changing the recmodestatus according to validations
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Dim StrArr() As String
        Try
            ' On a normal pass, a pending HdnDynTlBrChange value ("action#...") whose action
            ' differs from ToolTxt is stashed in ViewState and cleared. After an error, a stash
            ' whose action equals ToolTxt is put back and the stash emptied. For example, "M#x" is
            ' stashed while ToolTxt is "Z", then restored on an error pass once ToolTxt is "M".
            If Not IsFrmErrMsg Then
                If HdnDynTlBrChange.Value <> "" Then
                    StrArr = Split(HdnDynTlBrChange.Value, "#")
                    If StrArr(0) <> ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    StrArr = Split(ViewState("DynTlBar"), "#")
                    If StrArr(0) = ToolTxt.Value Then
                        HdnDynTlBrChange.Value = ViewState("DynTlBar")
                        ViewState("DynTlBar") = ""
                    End If
                End If
            End If
            '******************************************
        Catch
            Throw
        End Try
    End Function

    'This function is used to fill the dropdown list based on the specific purpose via OM Requests by passing to modular function and it assigns the previous value which the box holds when binding again after inquiry fresh value
    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Dim strValue As String
        Dim strDispMem As String
        Dim DsListing As DataSet
        Dim DtListing As DataTable
        Dim iRow As Integer
        Dim iRowCount As Integer
        Try
            strDispMem = "<Select>"
            strValue = ""
            Dim dtNow As DateTime = Now
            ' The timestamp is set before the request XML is built, so the list request carries
            ' it. The format is the date in Global_asax.DateFormat, two spaces, then the time of
            ' day.
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            ' The request is built from the current ColnEntVar and dsFlds, so the returned list
            ' can depend on other field values.
            DsListing = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            ' The selection is read before Items.Clear, because clearing discards it.
            If Not IsNothing(ctrlName.SelectedItem) Then
                strDispMem = ctrlName.SelectedItem.Text
                strValue = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ' Index 0 is always a "<Select>" placeholder with an empty value.
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If DsListing.Tables.Count > 0 Then
                DtListing = DsListing.Tables(0)
                If DtListing.Rows.Count > 0 Then
                    iRowCount = DtListing.Rows.Count - 1
                    For iRow = 0 To iRowCount
                        ' With two or more columns, column 0 is the text and column 1 the value. A
                        ' single column supplies both.
                        If DtListing.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(CType(DtListing.Rows(iRow).Item(0), String), CType(DtListing.Rows(iRow).Item(1), String)))
                        Else
                            ctrlName.Items.Add(New ListItem(CType(DtListing.Rows(iRow).Item(0), String), CType(DtListing.Rows(iRow).Item(0), String)))
                        End If
                    Next
                End If
                DtListing = Nothing
            End If
            ' The earlier value is reselected only if the new list still contains it. Otherwise no
            ' item is marked selected.
            If Not IsNothing(ctrlName.Items.FindByValue(FnChkDBNull(strValue, "String"))) Then ctrlName.Items.FindByValue(FnChkDBNull(strValue, "String")).Selected = True
        Catch
            Throw
        End Try
    End Function

    'This function helps in assigning the key field values and invoke by passing to with commandws/query strings recieved from parent pages
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Dim i, iLoop As Integer
        Dim ActnTag As String
        Dim ArrKeyField() As String
        Const TRANID As Integer = 3
        Const TXNDATE As Integer = 4
        Const TXNREFNUM As Integer = 5
        Try
            ' Split on StrSeperator, positions 3, 4 and 5 fill TXTBrID, TXTPrdID and TXTAcctID.
            ' The loop starts at 3 and stops at the last index, so a shorter string fills fewer
            ' boxes and positions past 5 are ignored.
            ArrKeyField = Split(KeyWords, StrSeperator)
            iLoop = ArrKeyField.Length - 1
            For i = TRANID To iLoop
                Select Case i
                    Case TRANID
                        TXTBrID.Text = ArrKeyField(TRANID).ToString()
                    Case TXNDATE
                        TXTPrdID.Text = ArrKeyField(TXNDATE).ToString()
                    Case TXNREFNUM
                        TXTAcctID.Text = ArrKeyField(TXNREFNUM).ToString()
                End Select
            Next
            ' Position 2 is the action. "C" keeps "C" in ToolTxt but runs the "M" toolbar action,
            ' an empty value becomes "Z", and anything else passes through. With fewer than three
            ' parts, ToolTxt becomes "Z" and no toolbar action runs.
            If ArrKeyField.Length > 2 Then
                ActnTag = ArrKeyField(2)
                Select Case ActnTag
                    Case "C"
                        ToolTxt.Value = ArrKeyField(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = ArrKeyField(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Stores the first character of the current action in Session("ParentPgAction"), with "G"
    ''' mapped to "N". ViewState("OprtnTagTemp") takes precedence, but an empty value there counts
    ''' as Nothing and the evOprtnTag column is used instead.
    ''' </summary>
    Function FnAsgnSessionVar()
        Try
            If ViewState("OprtnTagTemp") <> Nothing Then
                If Left(ViewState("OprtnTagTemp"), 1) = "G" Then
                    Session("ParentPgAction") = "N"
                Else
                    Session("ParentPgAction") = Left(ViewState("OprtnTagTemp"), 1)
                End If
            Else
                If Left(FnRtnColValue("evOprtnTag"), 1) = "G" Then
                    Session("ParentPgAction") = "N"
                Else
                    Session("ParentPgAction") = Left(FnRtnColValue("evOprtnTag"), 1)
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reverses FnAsgnSessionVar by restoring ToolTxt and evOprtnTag from
    ''' Session("ParentPgAction"). It then copies the controls into the dataset so the restored
    ''' action travels with the next request.
    ''' </summary>
    Function FnRetSessionVar()
        Try
            ToolTxt.Value = Session("ParentPgAction")
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            FnAssignToDataset()
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "--- Master Functions ---"
    Public Function FnSaveValues()
        Dim StrOPArray() As String
        Try
            ' Controls are copied into dsFlds first, so the outgoing XML carries what is on
            ' screen.
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            ' FnSetToDB returns two strings. Index 1 is reply XML that is parsed back into
            ' ColnEntVar and dsFlds, and index 0 becomes the function's result.
            StrOPArray = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrOPArray(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = StrOPArray(0)
            ' Task handling runs only after the reply has refreshed the dataset, so it works on
            ' the saved values.
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnRetValues() As String
        Dim StrOPArray() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            ' Same sequence as the save, but through FnFetchFrmDB.
            StrOPArray = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrOPArray(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = StrOPArray(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnGetUnauthorised() As String
        Dim StrOPArray() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            ' This call is identical to the one in FnRetValues. Any difference in what comes back
            ' depends on the values already set in ColnEntVar and dsFlds.
            StrOPArray = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrOPArray(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = StrOPArray(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnGetHistoryValues() As String
        Dim StrOPArray() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            ' The same fetch again; the mode is carried by the column values set before the call.
            StrOPArray = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrOPArray(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = StrOPArray(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnGetDraftValues() As String
        Dim StrOPArray() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            ' The same fetch again; the mode is carried by the column values set before the call.
            StrOPArray = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrOPArray(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = StrOPArray(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnDeleteValues() As String
        Dim StrOPArray() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            ' FnDeleteFrmDB is used here, and the reply is processed the same way as in the other
            ' master functions.
            StrOPArray = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrOPArray(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = StrOPArray(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
#End Region

End Class
