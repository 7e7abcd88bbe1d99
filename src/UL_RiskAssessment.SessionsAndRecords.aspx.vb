' Code-behind for a page that keeps its screen parameters, session keys and toolbar state across
' postbacks and exchanges data with a back-end object through XML built from the shared ColnEntVar
' collection and dsFlds dataset. FnInitScrSessions rebuilds the pipe-delimited parameter string
' that later steps read through FnRetPageHdnVal. When a parent screen has left values in Session,
' FnGetItAction passes them to ProcRetKeyFldValFrmSes, which fills the key text boxes and runs a
' toolbar action. The fetch and save methods share one order: copy the controls into the dataset,
' stamp evDateTime, send the XML, parse the reply back into the same collection and dataset, then
' run FnExecuteTask.
Imports System.Xml
Imports System.Web.Extensions
Imports System.Web
Imports PCAS
Imports System.Object
Imports System.Collections.ObjectModel
Imports WELNONOFRW.FRW.TTDeveloper
Imports System.Data
Imports System.Web.UI.WebControls
Imports WELNONO.OM_Loans

Partial Public Class UL_RiskAssessment
    Inherits System.Web.UI.Page


#Region "Page Events"
    Private Function FnInitScrSessions()
        Try
            ' The previous hidden value is copied first because the first assignment below
            ' overwrites HdnPageQryStrVal, and the later fallbacks must still read the old
            ' segments from it.
            Dim StrTemp As String
            StrTemp = HdnPageQryStrVal.Value
            ' Builds "MID|SCR|MPT|ACR", taking each part from the query string when present and
            ' otherwise from the earlier value. For example, a request with MID=7 and no other
            ' parameters after "1|S1|P|A" gives "7|S1|P|A".
            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") + "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrTemp, FnPageQryStrVal.MID) + "|"
            End If
            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("SCR") + "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrTemp, FnPageQryStrVal.SCR) + "|"
            End If
            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("MPT") + "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrTemp, FnPageQryStrVal.MPT) + "|"
            End If
            If Request.QueryString("ACR") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrTemp, FnPageQryStrVal.ACR)
            End If
            ' HdnStrTag changes only when the rebuilt ACR segment is non-empty; otherwise it keeps
            ' its earlier value.
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) <> "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            End If

        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Common Functions"
    ''' <summary>
    ''' Ctrl is late-bound, so any object with a Checked property works; anything else fails at run
    ''' time and the error is rethrown.
    ''' </summary>
    Private Function FnRtnBlnValue(ByVal Ctrl) As String
        Try
            If Ctrl.Checked = True Then
                Return "Y"
            Else
                Return "N"
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Any value other than exactly "Y" clears the check box, including "y", "N" and an empty
    ''' string.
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

    Function FnChkDBNull(ByVal strValue As Object, ByVal StrType As Object)
        Try
            '' 1)This function used for Handling DBNull when data is in dataset
            '' while displaying data in controls.
            '' 2)This function removes the '/r/n' characters. In textbox if we enter 
            '' value in multilines it will add extra '/r/n' to the string & might 
            '' raise error when this data is stored in database.
            Select Case UCase(Trim(StrType))
                ' The type name is trimmed and upper-cased, so "string " and "String" both match.
                Case UCase("String")
                    If IsDBNull(strValue) Then
                        strValue = ""
                    End If
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) Then
                        ' The numeric 0 is passed through Replace below, so a null Int32 comes
                        ' back as the string "0".
                        strValue = 0
                    End If
            End Select
            ' The combined pair is removed before the single characters, so "a" & vbCrLf & "b"
            ' becomes "ab" with nothing left to replace in the next two steps.
            strValue = Replace(strValue, vbCrLf, "")
            strValue = Replace(strValue, vbCr, "")
            strValue = Replace(strValue, vbLf, "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function

    Private Function FnVerifyChildPage()
        Try
            'During the startup of page this function is called
            'This function checks the query string Child that determines whether the current page is a child page.
            If Request.QueryString("CHILD") Is Nothing Then
                'Treat the Child page state as false if a Value of Child not come in the query string
                IsChildPage = False
            ElseIf Request.QueryString("CHILD") = "YES" Then
                ' The match is case-sensitive; a value such as "yes" matches neither branch and
                ' leaves IsChildPage as it was before the call.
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
            Dim StrScrId As String
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            ' Both session entries, each keyed by the screen ID plus a fixed suffix, must exist
            ' before anything runs. The operation tag is set before the key fields are restored,
            ' so the toolbar action run inside ProcRetKeyFldValFrmSes sees the parent's action.
            If Session(StrScrId + "PrntTlBarAXN") IsNot Nothing Then
                If Session(StrScrId + "CALLED") IsNot Nothing Then
                    FnChangeColValues("evOprtnTag", CStr(Session(StrScrId + "PrntTlBarAXN")), False)
                    ProcRetKeyFldValFrmSes(CStr(Session(StrScrId + "CALLED")))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim Ctr As Integer
            Dim StrFcsCtrl As String
            Dim StrCtlID, StrClrCtl, StrRdOnly, StrVisible, StrEnable, StrTemp, StrRowHide As String
            ' Each row of TBLOMTASK with a non-empty CTLID adds one script line; rows with a blank
            ' CTLID add nothing, not even their focus target. Every flag is lower-cased, but the
            ' control IDs are kept as they are.
            For Ctr = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                With dsFlds.Tables("TBLOMTASK").Rows(Ctr)
                    StrCtlID = ""
                    StrCtlID = Trim(FnChkDBNull(.Item("CTLID"), "String"))
                    StrEnable = LCase(Trim(FnChkDBNull(.Item("ENABLE"), "String")))
                    StrVisible = LCase(Trim(FnChkDBNull(.Item("VISIBLE"), "String")))
                    StrRdOnly = LCase(Trim(FnChkDBNull(.Item("READONLY"), "String")))
                    StrRowHide = LCase(Trim(FnChkDBNull(.Item("ROWHIDE"), "String")))
                    StrClrCtl = LCase(Trim(FnChkDBNull(.Item("CLEARCTL"), "String")))
                    StrFcsCtrl = Trim(FnChkDBNull(.Item("FOCUSTOCTRL"), "String"))
                    If StrCtlID <> "" Then
                        StrTemp += "FnTaskGroupsProp('" & StrCtlID & "','" & StrEnable & "','" & StrVisible & "','" & StrRdOnly & "','" & StrRowHide & "','" & StrClrCtl & "')" & vbNewLine
                        If StrFcsCtrl <> "" Then
                            ' When several rows name a focus control, the last one read is the one
                            ' kept.
                            ViewState("FocusToCtrl") = StrFcsCtrl
                        End If
                    End If
                End With
            Next
            Return StrTemp
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim StrTemp As String

            ' When the table has no usable rows the result is empty and nothing is registered or
            ' stored.
            StrTemp = FnOMTaskGroupsProp(dsFlds)
            If StrTemp <> "" Then
                ' The same script is stored in ViewState in both branches. The only difference is
                ' the flag passed to ProcRegStartOMTask, which tells it whether an "OMTask"
                ' startup script is already on the page.
                If IsStartupScriptRegistered("OMTask") = False Then
                    ViewState("OMTaskGroup") = StrTemp
                    ProcRegStartOMTask(StrTemp, False)
                Else
                    ViewState("OMTaskGroup") = StrTemp
                    ProcRegStartOMTask(StrTemp, True) ''calls the function to get the OMTask .
                End If
                ' The focus target is never cleared here, so a value stored on an earlier request
                ' still sets focus now.
                If ViewState("FocusToCtrl") <> Nothing Then
                    SetFocus(CStr(ViewState("FocusToCtrl")))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim BlnSEt As Boolean
            BlnSEt = False
            ' In Visual Basic an empty string compares equal to vbNullString, so an empty ResValue
            ' also skips the update and the original caption is returned.
            If ResValue <> vbNullString Then
                Dim ChildIDNode As XmlNode
                Dim xmlNodeList As XmlNodeList
                Dim propertypath As String
                ' The XPath selects the PageCtlName of the DETAIL/Table row whose PageCtlName
                ' equals StrName. Only the first PageCtlCaption under that row is changed, and
                ' xmlDoc is edited in place.
                propertypath = "DETAIL/Table[PageCtlName='" + StrName + "']/PageCtlName"
                ChildIDNode = xmlDoc.SelectSingleNode(propertypath)
                If Not IsNothing(ChildIDNode) Then
                    xmlNodeList = ChildIDNode.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNodeList.Count > 0 Then
                        xmlNodeList.Item(0).InnerText = ResValue
                        BlnSEt = True
                    End If
                End If
            End If
            If BlnSEt Then
                FnAsgnCaptn = ResValue
            Else
                FnAsgnCaptn = strCaptn
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnAssgnSessValFrmOM()
        Try
            '' This function calls an OM to get back the control variables and put them in 
            '' a collection from which OM collects the necessary values
            Dim i As Integer
            Dim StrKeyValuePair() As String
            Dim StrKeyandValue() As String
            ' evOMSessionValue is read as comma-separated "key|value" pairs. For example,
            ' "BR|01,PRD|L2" sets Session("BR") to "01" and Session("PRD") to "L2"; empty pairs,
            ' such as the one after a trailing comma, are skipped.
            If FnRtnColValue("evOMSessionValue") <> "" Then
                StrKeyValuePair = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                For i = 0 To StrKeyValuePair.Length - 1
                    If StrKeyValuePair(i) <> "" Then
                        Dim strRecKey() As String = New String(2) {}
                        StrKeyandValue = FnSplit(StrKeyValuePair(i), "|")
                        If StrKeyandValue(0) <> "" Then
                            Session(StrKeyandValue(0)) = StrKeyandValue(1)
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
            Dim Values As String()
            Values = Split(Value, Splitter)
            Return Values
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Control Specific"
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            ' Only CBOStatus has a task; any other ID does nothing.
            Select Case CtlID
                Case "CBOStatus"
                    FnFillcombo(CBOStatus, "BnkGurReg")
            End Select

        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Hide RecordModify Button "
    ''' <summary>
    ''' The two modes work as a pair. A normal call moves HDNDynTlBrChange into ViewState when its
    ''' first "#" field differs from the current action in ToolTxt. A call with IsFrmErrMsg set
    ''' moves the stored value back only when that field matches ToolTxt again.
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            If IsFrmErrMsg = False Then
                If HDNDynTlBrChange.Value <> "" Then
                    Dim strParts() As String = Split(HDNDynTlBrChange.Value, "#")
                    If strParts(0) <> ToolTxt.Value Then
                        ViewState("DynTlBar") = HDNDynTlBrChange.Value
                        HDNDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    Dim strParts() As String = Split(ViewState("DynTlBar"), "#")
                    If strParts(0) = ToolTxt.Value Then
                        HDNDynTlBrChange.Value = ViewState("DynTlBar")
                        ViewState("DynTlBar") = ""
                    End If
                End If
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Page Specific Functions"
    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Try
            Dim StrSelText As String = "<Select>"
            Dim StrSelVal As String = ""
            Dim mdltblrepeat As Integer
            Dim dsList As DataSet

            Dim dtNow As DateTime = Now
            ' The time stamp is written before the XML request is built, so the list request
            ' carries the current date followed by two spaces and the time of day, for example
            ' "...  14:05:09.1234567".
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, False)

            dsList = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), False), "")
            ' The selected text and value are captured before the items are cleared; after Clear
            ' the old selection no longer exists.
            If Not IsNothing(ctrlName.SelectedItem) Then
                StrSelText = ctrlName.SelectedItem.Text
                StrSelVal = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", ""))

            If dsList.Tables.Count > 0 Then
                Dim dtList As DataTable
                dtList = dsList.Tables(0)
                If dtList.Rows.Count > 0 Then
                    For mdltblrepeat = 0 To dtList.Rows.Count - 1
                        ' With two or more columns, column 0 is the display text and column 1 the
                        ' value. A one-column list uses column 0 for both.
                        If dtList.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(dtList.Rows(mdltblrepeat)(0), dtList.Rows(mdltblrepeat)(1)))
                        Else
                            ctrlName.Items.Add(New ListItem(dtList.Rows(mdltblrepeat)(0), dtList.Rows(mdltblrepeat)(0)))
                        End If
                    Next
                End If
                dtList = Nothing
            End If
            ' A previously selected value that is not in the refilled list is not reselected. A blank
            ' selection always matches the placeholder added above.
            Dim itmSel As ListItem = ctrlName.Items.FindByValue(FnChkDBNull(StrSelVal, "String"))
            If Not IsNothing(itmSel) Then
                itmSel.Selected = True
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnChangeAttrib(ByVal HdnCtlName As String) As String
        Try
            If Trim(HdnCtlName) <> "" Then
                Dim dsTest As DataSet
                dsTest = New DataSet
                Dim columnNam As DataColumn
                dsTest = objTdll.FnXMLToDS(HdnCtlName, "")
                ' Every column of the first table is set to element mapping, so GetXml writes each
                ' column as a child element instead of an attribute. A blank input returns an
                ' empty string without parsing.
                For Each columnNam In dsTest.Tables(0).Columns
                    columnNam.ColumnMapping = MappingType.Element
                Next
                HdnCtlName = dsTest.Tables(0).DataSet.GetXml()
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
            Dim intCount As Integer
            ' Fields 3 to 5 go to the branch, product and account boxes. Fields beyond 5 are
            ' ignored, and boxes whose field is missing keep their current text.
            StrKeyWords = Split(KeyWords, StrSeperator)
            For intCount = 3 To StrKeyWords.Length - 1
                Select Case intCount
                    Case 3
                        TXTBrID.Text = StrKeyWords(3)
                    Case 4
                        TXTPrdID.Text = StrKeyWords(4)
                    Case 5
                        TXTAcctID.Text = StrKeyWords(5)
                End Select
            Next

            ' Field 2 is the action; a string of fewer fields, such as "ACR|", sets "Z".
            If StrKeyWords.Length > 2 Then
                Select Case StrKeyWords(2)
                    ' Action "C" is stored as "C" in ToolTxt, but the toolbar action run is "M".
                    Case "C"
                        ToolTxt.Value = StrKeyWords(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = StrKeyWords(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select

            Else
                ' A string without the action field sets "Z" without running any toolbar action.
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function

    Public Function FnAsgnSessionVar()
        Try
            ' The stored parent action is the first character of the temporary tag when one
            ' exists, otherwise of evOprtnTag, with "G" mapped to "N". For example, "GX" gives "N"
            ' and "M1" gives "M".
            If ViewState("OprtnTagTemp") <> Nothing Then
                If Left(ViewState("OprtnTagTemp"), 1) = ("G") Then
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

    Public Function FnRetSessionVar()
        Try
            ' Screen type "V" always forces "V"; otherwise the action saved by FnAsgnSessionVar is
            ' restored. The operation tag is updated before FnAssignToDataset runs.
            If StrScrType = "V" Then
                ToolTxt.Value = "V"
            Else
                ToolTxt.Value = CStr(Session("ParentPgAction"))
            End If

            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            FnAssignToDataset()

        Catch
            Throw
        End Try
    End Function

    Public Function FnSaveValues()
        Try
            Dim StrOutBnd() As String
            ' The controls are copied into the dataset before the XML is built, so the request
            ' carries what is on screen.
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, False)
            ' Element 1 of the reply is parsed back into ColnEntVar and dsFlds, replacing their
            ' contents, and element 0 is returned to the caller. The override flag is passed as a
            ' string here, unlike in the fetch methods.
            StrOutBnd = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CStr(blnAllowOverride))
            objXmlMsg.FuncGetXMLString(StrOutBnd(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = StrOutBnd(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnRetValues() As String
        Try
            Dim StrOutBnd() As String
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, False)
            ' Same sequence as FnSaveValues, but through FnFetchFrmDB with the Boolean override
            ' flag.
            StrOutBnd = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrOutBnd(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = StrOutBnd(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnGetUnauthorised() As String
        Try
            Dim StrOutBnd() As String
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, False)
            ' The body is the same as FnRetValues, so what is fetched differs only through the
            ' state set before the call.
            StrOutBnd = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrOutBnd(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = StrOutBnd(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnGetHistoryValues() As String
        Try
            Dim StrOutBnd() As String
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, False)
            ' Same fetch sequence as FnRetValues; what is fetched differs only through the state
            ' set beforehand.
            StrOutBnd = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrOutBnd(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = StrOutBnd(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnGetDraftValues() As String
        Try
            Dim StrOutBnd() As String
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, False)
            ' Same fetch sequence as FnRetValues; what is fetched differs only through the state
            ' set beforehand.
            StrOutBnd = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrOutBnd(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = StrOutBnd(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

#End Region

End Class
