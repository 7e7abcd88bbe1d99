' Code-behind for a loan in-principal screen that moves values between page controls, ViewState,
' Session and a record dataset (dsFlds) exchanged as XML with objOMan. FnInitScrSessions rebuilds
' the pipe-delimited MID|SCR|MPT|ACR string in HdnPageQryStrVal, and FnGetItAction uses its screen
' id to read toolbar actions a parent page left in Session. The save and fetch methods all follow
' one order: copy the form into dsFlds, stamp evDateTime, serialise and send, parse the reply back
' into dsFlds, then run FnExecuteTask. FnOMTaskGroupsProp and FnGetOMTaskGroup turn a TBLOMTASK
' table into client script that sets control enable, visible and read-only states.
Imports System.Xml
Imports WELNONOFRW.FRW
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data

Partial Class UL_InPrincipal
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Each of the four fields comes from the query string when that is non-empty, otherwise from
    ''' the previous hidden value. For example, query MID=5 with no other keys keeps SCR, MPT and
    ''' ACR from the old value and swaps only the first field. ACR is appended without a trailing
    ''' pipe, so the result always has exactly three separators.
    ''' </summary>
    Private Function FnInitScrSessions() As Object
        Try
            Dim strOldQryStr As String
            strOldQryStr = HdnPageQryStrVal.Value

            If Not Request.QueryString("MID") = "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(strOldQryStr, FnPageQryStrVal.MID) & "|"
            End If
            If Not Request.QueryString("SCR") = "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(strOldQryStr, FnPageQryStrVal.SCR) & "|"
            End If
            If Not Request.QueryString("MPT") = "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(strOldQryStr, FnPageQryStrVal.MPT) & "|"
            End If
            If Not Request.QueryString("ACR") = "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(strOldQryStr, FnPageQryStrVal.ACR)
            End If
            ' Only a non-empty ACR overwrites HdnStrTag, so an earlier tag survives a request that
            ' brings none.
            If Not FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) = "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Ctrl is late bound, so any object with a Checked property works. Checked maps to "Y" and
    ''' anything else to "N".
    ''' </summary>
    Private Function FnRtnBlnValue(ByVal Ctrl) As String
        Try
            If Ctrl.Checked = True Then
                FnRtnBlnValue = "Y"
            Else
                FnRtnBlnValue = "N"
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Only an exact upper-case "Y" checks the control. "y", an empty string or any other value
    ''' unchecks it.
    ''' </summary>
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        Try
            If CtrlValue = "Y" Then
                Ctrl.Checked = True
            Else
                Ctrl.Checked = False
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The type name is trimmed and compared case-insensitively. DBNull becomes "" for String and 0
    ''' for the numeric names, and other type names leave the value untouched. The Replace calls
    ''' then strip CR and LF, so the result is a string; for example, DBNull with "int32" returns
    ''' "0".
    ''' </summary>
    Public Function FnChkDBNull(ByVal strValue, ByVal StrType)
        Try
            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    If IsDBNull(strValue) Then
                        strValue = ""
                    End If
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) Then
                        strValue = 0
                    End If
            End Select
            strValue = Replace(strValue, Chr(13) & Chr(10), "")
            strValue = Replace(strValue, Chr(13), "")
            strValue = Replace(strValue, Chr(10), "")
            Return Trim(strValue)

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' An absent CHILD key means False. A value other than YES or NO leaves IsChildPage as it was,
    ''' and whichever value results is saved to ViewState for later postbacks.
    ''' </summary>
    Private Function FnVerifyChildPage()
        Try
            If Request.QueryString("CHILD") Is Nothing Then
                IsChildPage = False
            ElseIf Request.QueryString("CHILD") = "YES" Then
                IsChildPage = True
            ElseIf Request.QueryString("CHILD") = "NO" Then
                IsChildPage = False
            End If
            ViewState("IsChildPage") = IsChildPage
        Catch
            Throw
        End Try
    End Function


    Private Function FnGetItAction()
        Try
            Dim strScrID As String
            Dim strKeywords As String

            ' Session keys are prefixed with the screen id, so each screen reads only the entries
            ' stored under its own SCR value.
            strScrID = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Not Session(strScrID & "PrntTlBarAXN") Is Nothing Then
                ' Both keys must exist. The toolbar action is written to evOprtnTag before the key
                ' fields are applied, because ProcRetKeyFldValFrmSes may trigger toolbar actions
                ' straight away.
                If Not Session(strScrID & "CALLED") Is Nothing Then
                    strKeywords = Session(strScrID & "PrntTlBarAXN")
                    FnChangeColValues("evOprtnTag", strKeywords, False)
                    strKeywords = Session(strScrID & "CALLED")
                    ProcRetKeyFldValFrmSes(strKeywords)
                End If
            End If
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Builds one FnTaskGroupsProp(...) script line per TBLOMTASK row that has a non-blank CTLID.
    ''' The flag columns are lower-cased, while the control id and focus target keep their case. A
    ''' row with CTLID "TXTA" and ENABLE "Y" gives FnTaskGroupsProp('TXTA','y',...). With no usable
    ''' rows the result is Nothing, which compares equal to "".
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim intRowCount, inti As Integer
            Dim strKeyField As String
            Dim StrClrCtl, StrEnable, StrVisible, StrRdOnly, StrRowHide, StrFcsCtrl As String

            intRowCount = dsFlds.Tables("TBLOMTASK").Rows.Count
            For inti = 0 To intRowCount - 1
                With dsFlds.Tables("TBLOMTASK").Rows(inti)
                    strKeyField = ""

                    strKeyField = Trim(FnChkDBNull(.Item("CTLID"), "String"))
                    StrEnable = LCase(Trim(FnChkDBNull(.Item("ENABLE"), "String")))
                    StrVisible = LCase(Trim(FnChkDBNull(.Item("VISIBLE"), "String")))
                    StrRdOnly = LCase(Trim(FnChkDBNull(.Item("READONLY"), "String")))
                    StrRowHide = LCase(Trim(FnChkDBNull(.Item("ROWHIDE"), "String")))
                    StrClrCtl = LCase(Trim(FnChkDBNull(.Item("CLEARCTL"), "String")))
                    StrFcsCtrl = Trim(FnChkDBNull(.Item("FOCUSTOCTRL"), "String"))

                    If Not strKeyField = "" Then
                        FnOMTaskGroupsProp = FnOMTaskGroupsProp & "FnTaskGroupsProp('" & strKeyField & "','" & StrEnable & "','" & StrVisible & "','" & StrRdOnly & "','" & StrRowHide & "','" & StrClrCtl & "')" & vbCrLf
                        ' When several rows name a focus control, the last non-blank one wins.
                        If Not StrFcsCtrl = "" Then
                            ViewState("FocusToCtrl") = StrFcsCtrl
                        End If
                    End If
                End With
            Next
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The script is kept in ViewState either way. The Boolean passed to ProcRegStartOMTask is True
    ''' only when a startup script keyed "OMTask" is already registered on this request.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim strTask As String = FnOMTaskGroupsProp(dsFlds)
            If Not strTask = "" Then
                If Not IsStartupScriptRegistered("OMTask") Then
                    ViewState("OMTaskGroup") = strTask
                    Call ProcRegStartOMTask(strTask, False)
                Else
                    ViewState("OMTaskGroup") = strTask
                    Call ProcRegStartOMTask(strTask, True)
                End If

                ' ViewState persists across postbacks, so a focus target stored by an earlier
                ' batch still applies when this batch names none.
                If ViewState("FocusToCtrl") <> Nothing Then
                    SetFocus(CStr(ViewState("FocusToCtrl")))
                End If
            End If
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Looks up the DETAIL/Table node whose PageCtlName equals StrName and overwrites its first
    ''' PageCtlCaption in xmlDoc itself. ResValue is returned only when that write happened;
    ''' otherwise the caller's strCaptn comes back. An empty ResValue compares equal to Nothing in
    ''' VB, so it is also skipped.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim blnCaptnChange As Boolean = False
            Dim strXmlPath As String
            Dim xmlNdeLst As System.Xml.XmlNodeList
            Dim xmlNde As System.Xml.XmlNode

            If Not ResValue = Nothing Then

                strXmlPath = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                xmlNde = xmlDoc.SelectSingleNode(strXmlPath)
                If Not IsNothing(xmlNde) Then
                    xmlNdeLst = xmlNde.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNdeLst.Count > 0 Then
                        xmlNdeLst.Item(0).InnerText = ResValue
                        blnCaptnChange = True
                    End If
                End If
            End If
            If blnCaptnChange Then
                Return ResValue
            Else
                Return strCaptn
            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' evOMSessionValue holds comma-separated name|value pairs. For example, "A|1,B|2" sets
    ''' Session("A")="1" and Session("B")="2", and empty entries or empty names are skipped.
    ''' </summary>
    Private Function FnAssgnSessValFrmOM()
        Try
            Dim inti, intCnt As Integer
            Dim strSessVar() As String
            Dim strSessValue() As String

            If Not FnRtnColValue("evOMSessionValue") = "" Then
                strSessVar = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                intCnt = strSessVar.Length - 1
                For inti = 0 To intCnt
                    If Not strSessVar(inti) = "" Then
                        ReDim strSessValue(2)
                        strSessValue = FnSplit(strSessVar(inti), "|")
                        If Not strSessValue(0) = "" Then
                            Session(strSessValue(0)) = strSessValue(1)
                        End If
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Return Split(Value, Splitter)
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Only CBOLoanPur has a special task, which reloads its list with purpose code STCFPOL. Other
    ''' ids do nothing.
    ''' </summary>
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Select Case CtlID
                Case "CBOLoanPur"
                    FnFillcombo(CBOLoanPur, "STCFPOL")
            End Select
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' HDNDynTlBrChange holds '#'-separated data whose first field is a toolbar action. On a normal
    ''' pass, a change for a different action than ToolTxt is parked in ViewState and the hidden
    ''' field is cleared. On the error-message pass, the parked value is restored only when its
    ''' action matches ToolTxt again.
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            Dim StrTemp() As String
            If IsFrmErrMsg = False Then
                If Not HDNDynTlBrChange.Value = "" Then
                    StrTemp = Split(HDNDynTlBrChange.Value, "#")
                    If Not StrTemp(0) = ToolTxt.Value Then
                        ViewState("DynTlBar") = HDNDynTlBrChange.Value
                        HDNDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    StrTemp = Split(ViewState("DynTlBar"), "#")
                    If StrTemp(0) = ToolTxt.Value Then
                        HDNDynTlBrChange.Value = ViewState("DynTlBar")
                        ViewState("DynTlBar") = ""
                    End If
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' evDateTime is refreshed before the dsFlds XML is built, so the list request carries the
    ''' current timestamp.
    ''' </summary>
    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)

        Try
            Dim dsList As DataSet
            Dim strSelVal As String = "<Select>"
            Dim strSelItem As String = ""

            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            dsList = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), False), "")

            Dim DtTbl As DataTable
            ' The selected value is captured before Items.Clear, because clearing discards the
            ' selection.
            If Not IsNothing(ctrlName.SelectedItem) Then
                strSelVal = ctrlName.SelectedItem.Text
                strSelItem = ctrlName.SelectedItem.Value
            End If


            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If dsList.Tables.Count > 0 Then
                DtTbl = dsList.Tables(0)
                If DtTbl.Rows.Count > 0 Then
                    Dim inti As Integer
                    For inti = 0 To DtTbl.Rows.Count - 1
                        ' Two or more columns give text from column 0 and value from column 1. A
                        ' single column is used for both, so a one-column list item's value equals
                        ' its text.
                        If DtTbl.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(DtTbl.Rows(inti).Item(0), DtTbl.Rows(inti).Item(1)))
                        Else
                            ctrlName.Items.Add(New ListItem(DtTbl.Rows(inti).Item(0), DtTbl.Rows(inti).Item(0)))
                        End If
                    Next
                End If
                DtTbl = Nothing
            End If
            ' The previous value is reselected only if the new list still contains it. Otherwise
            ' the blank "<Select>" entry stays first and no item is marked selected.
            Dim lstSelItem As ListItem = ctrlName.Items.FindByValue(FnChkDBNull(strSelItem, "String"))
            If Not IsNothing(lstSelItem) Then lstSelItem.Selected = True
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Parses the XML string into a dataset and maps every column of the first table to Element.
    ''' GetXml then writes those columns as child elements rather than attributes, and the whole
    ''' dataset XML is returned. Blank input returns "".
    ''' </summary>
    Private Function FnChangeAttrib(ByVal HdnCtlName As String) As String
        Try
            If Not Trim(HdnCtlName) = "" Then
                Dim ds As DataSet
                ds = New DataSet
                ds = objTdll.FnXMLToDS(HdnCtlName, "")
                For Each col As DataColumn In ds.Tables(0).Columns
                    col.ColumnMapping = MappingType.Element
                Next
                HdnCtlName = ds.Tables(0).DataSet.GetXml
            Else
                HdnCtlName = ""
            End If
            Return HdnCtlName
        Catch
            Throw
        End Try
    End Function

    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim StrKeyWords() As String
            Dim intCount, intLastIdx As Integer
            Dim strAction As String

            ' The layout after splitting is: index 2 is the action, 3 the branch, 4 the product, 5
            ' the customer. Fields beyond 5 are ignored, and missing ones leave their text boxes
            ' unchanged.
            StrKeyWords = Split(KeyWords, StrSeperator)
            intLastIdx = StrKeyWords.Length - 1
            ' The loop starts at 3, so a shorter array simply never reaches the assignments.
            For intCount = 3 To intLastIdx
                Select Case intCount
                    Case 3 'BRANCH
                        TXTBrID.Text = StrKeyWords(3)
                    Case 4 'PRODUCT
                        TXTPrdID.Text = StrKeyWords(4)
                    Case 5 'CUSTOMER
                        TXTCusID.Text = StrKeyWords(5)
                End Select
            Next
            If StrKeyWords.Length > 2 Then 'Principally Assumes that the Parent Page will pass thisStringLen as value greaterThen 2
                strAction = StrKeyWords(2)
                Select Case strAction
                    ' "C" keeps ToolTxt as "C" but runs the toolbar as action "M". An empty action
                    ' becomes "Z".
                    Case "C"
                        ToolTxt.Value = StrKeyWords(2)
                        Call FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        Call FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = StrKeyWords(2)
                        Call FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ToolTxt.Value = "Z"
            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' ViewState OprtnTagTemp takes priority over evOprtnTag. Only the first character is stored,
    ''' and "G" is recorded as "N", so a child page reads back "N" where this page had "G".
    ''' </summary>
    Public Function FnAsgnSessionVar()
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
    ''' Screen type "V" always forces action "V". Otherwise the action stored by FnAsgnSessionVar is
    ''' restored, then written to evOprtnTag and pushed into the dataset.
    ''' </summary>
    Public Function FnRetSessionVar()
        Try
            If StrScrType = "V" Then
                ToolTxt.Value = "V"
            Else
                ToolTxt.Value = Session("ParentPgAction")
            End If
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            FnAssignToDataset()
            Return Nothing
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' The form is copied into dsFlds first so the XML sent carries the edits. Element 1 of the
    ''' reply is parsed back into dsFlds and its errors, element 0 is the returned status, and
    ''' FnExecuteTask runs only after dsFlds holds the reply.
    ''' </summary>
    Public Function FnSaveValues()
        Try
            Dim strStatus() As String
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            strStatus = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strStatus(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnSaveValues = strStatus(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Same steps as FnSaveValues, but through FnFetchFrmDB. The reply's element 1 overwrites
    ''' dsFlds with the fetched record.
    ''' </summary>
    Public Function FnRetValues() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim strStatus() As String
            strStatus = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strStatus(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = strStatus(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Same body as FnRetValues, with the same call to FnFetchFrmDB. Any difference in what comes
    ''' back rests on values already in ColnEntVar and dsFlds when it is called.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim strStatus() As String
            strStatus = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strStatus(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = strStatus(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Identical to FnRetValues in every step: dataset update, timestamp, FnFetchFrmDB, reply
    ''' parsing, then FnExecuteTask(False).
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim strStatus() As String
            strStatus = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strStatus(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = strStatus(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Also identical to FnRetValues. Element 0 of the reply becomes the return value only after
    ''' element 1 has been parsed into dsFlds.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim strStatus() As String
            strStatus = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strStatus(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = strStatus(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

End Class
