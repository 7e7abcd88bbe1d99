' Keeps this page's screen context across requests and moves data between form controls, Session,
' ViewState and the operation manager objOMan. FnInitScrSessions rebuilds the hidden value
' HdnPageQryStrVal as four pipe-separated parts, and other methods take its SCR part to build
' per-screen Session keys. Parent pages pass key fields and a toolbar mode through Session, which
' ProcRetKeyFldValFrmSes applies to the text boxes and toolbar. Each of the five operation-manager
' methods follows the same order: copy controls into the dataset, stamp evDateTime, send the
' request XML, parse the reply back into ColnEntVar and dsFlds, then run FnExecuteTask.
#Region "Namespace"
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml
Imports TTSHELPER
Imports ajaxToolkit
Imports System.Web
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Logging
Imports System.Web.Security
Imports System.Web.UI.Page


#End Region

Partial Public Class UL_AcctSchDetl_Add
    Inherits System.Web.UI.Page

#Region "Page Queries Function"

    ''' <summary>
    ''' Builds HdnPageQryStrVal as "MID|SCR|MPT|ACR". Each part comes from the query string when it
    ''' is non-empty, and otherwise from the previous hidden value. For example,
    ''' ?MID=5&amp;SCR=AB&amp;MPT=1&amp;ACR=X gives "5|AB|1|X", and a later request without those
    ''' parameters recovers each part from that stored value.
    ''' </summary>
    Private Function FnInitScrSessions()

        Try
            ' The old value is copied before the field is overwritten, because every fallback
            ' below must read the previous parts and not the partly rebuilt string.
            Dim StrScrSesnVal As String = HdnPageQryStrVal.Value

            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") + "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrScrSesnVal, FnPageQryStrVal.MID) + "|"
            End If

            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + Request.QueryString("SCR") + "|"
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + FnRetPageHdnVal(StrScrSesnVal, FnPageQryStrVal.SCR) + "|"
            End If

            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + Request.QueryString("MPT") + "|"
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + FnRetPageHdnVal(StrScrSesnVal, FnPageQryStrVal.MPT) + "|"
            End If

            ' ACR is the last part, so no trailing separator is added after it.
            If Request.QueryString("ACR") <> "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + FnRetPageHdnVal(StrScrSesnVal, FnPageQryStrVal.ACR)
            End If

            ' HdnStrTag is only overwritten when the rebuilt ACR part is non-empty; otherwise it
            ' keeps whatever value it already had.
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) <> "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            End If
        Catch

            Throw
        End Try
    End Function

    ''' <summary>
    ''' Ctrl is late-bound, so any object with a Checked property works. Checked gives "Y" and
    ''' unchecked gives "N"; an object without Checked raises at run time, and the exception is
    ''' rethrown.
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
    ''' Inverse of FnRtnBlnValue: only the exact value "Y" checks the control, while "N", an empty
    ''' string or any other text unchecks it.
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
    ''' Turns DBNull into "" when the type is String, or into 0 for the listed numeric types. The
    ''' type name is trimmed and compared case-insensitively. The value then has its line breaks
    ''' removed and is trimmed. For example, DBNull with "Int32" returns "0".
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

            ' The CRLF pair is removed before lone CR and LF, so "A" CRLF "B" becomes "AB" with
            ' nothing left between the parts.
            strValue = Replace(strValue, vbCrLf, "")
            strValue = Replace(strValue, vbCr, "")
            strValue = Replace(strValue, vbLf, "")

            Return Trim(strValue)
        Catch

            Throw
        End Try
    End Function

#End Region

#Region "GRID SELECT OPTION"

    ''' <summary>
    ''' A missing CHILD parameter or "NO" sets False, and "YES" sets True. Any other value leaves
    ''' IsChildPage as it was, and that value is still saved to ViewState.
    ''' </summary>
    Private Function FnVerifyChildPage()
        Try
            'Check if the Page is a Child 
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

    ''Called from Child Grid Pages
    Private Function FnGetItAction()
        Try
            ' Session keys are prefixed with the SCR part of the hidden value, so each screen code
            ' reads its own PrntTlBarAXN and CALLED entries.
            Dim StrScrSessn As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            ' Both entries must exist. The parent's toolbar action is written into evOprtnTag
            ' before ProcRetKeyFldValFrmSes applies the key fields and mode taken from the CALLED
            ' string.
            If Session(StrScrSessn + "PrntTlBarAXN") IsNot Nothing Then
                If Session(StrScrSessn + "CALLED") IsNot Nothing Then
                    FnChangeColValues("evOprtnTag", Session(StrScrSessn + "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(StrScrSessn + "CALLED"))
                End If
            End If

        Catch

            Throw
        End Try
    End Function

#End Region

#Region "OM Task"

    ''' <summary>
    ''' Turns each TBLOMTASK row with a non-empty CTLID into one script line,
    ''' FnTaskGroupsProp('id','enable','visible','readonly','rowhide','clear'), with the flags
    ''' lowercased. If no row qualifies, the string is never assigned and stays Nothing, which the
    ''' caller compares equal to "".
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim StrOMTaskGroup As String
            Dim noOfCtrls As Integer = dsFlds.Tables("TBLOMTASK").Rows.Count - 1
            For Intctr = 0 To noOfCtrls
                With dsFlds.Tables("TBLOMTASK").Rows(Intctr)
                    Dim StrCtrlID, StrCtrlEnbl, StrCtrlVisibility, StrCtrlReadOnly, StrCtrlRowHide, StrCtrlClear, StrCtrlFocusPriority As String
                    StrCtrlID = ""
                    StrCtrlID = Trim(FnChkDBNull(.Item("CTLID"), "String"))
                    StrCtrlEnbl = LCase(Trim(FnChkDBNull(.Item("ENABLE"), "String")))
                    StrCtrlVisibility = LCase(Trim(FnChkDBNull(.Item("VISIBLE"), "String")))
                    StrCtrlReadOnly = LCase(Trim(FnChkDBNull(.Item("READONLY"), "String")))
                    StrCtrlRowHide = LCase(Trim(FnChkDBNull(.Item("ROWHIDE"), "String")))
                    StrCtrlClear = LCase(Trim(FnChkDBNull(.Item("CLEARCTL"), "String")))
                    ' FOCUSTOCTRL is not lowercased, and the last row with a non-empty value wins
                    ' in ViewState("FocusToCtrl").
                    StrCtrlFocusPriority = Trim(FnChkDBNull(.Item("FOCUSTOCTRL"), "String"))
                    If StrCtrlID <> "" Then
                        StrOMTaskGroup = StrOMTaskGroup + "FnTaskGroupsProp('" & StrCtrlID & "','" & StrCtrlEnbl & "','" & StrCtrlVisibility & "','" & StrCtrlReadOnly & "','" & StrCtrlRowHide & "','" & StrCtrlClear & "')" + vbCrLf
                        If StrCtrlFocusPriority <> "" Then
                            ViewState("FocusToCtrl") = StrCtrlFocusPriority
                        End If
                    End If
                End With
            Next

            Return StrOMTaskGroup
        Catch

            Throw
        End Try
    End Function

    ''' <summary>
    ''' Saves the built script in ViewState and passes it to ProcRegStartOMTask. The second argument
    ''' is True only when a startup script keyed "OMTask" is already registered. Nothing happens
    ''' when the script is empty.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim strOMTaskGroup As String = FnOMTaskGroupsProp(dsFlds)
            If strOMTaskGroup <> "" Then
                If Not IsStartupScriptRegistered("OMTask") Then
                    ViewState("OMTaskGroup") = strOMTaskGroup
                    ProcRegStartOMTask(strOMTaskGroup, False)
                Else
                    ViewState("OMTaskGroup") = strOMTaskGroup
                    ProcRegStartOMTask(strOMTaskGroup, True)
                End If
                ' This ViewState entry is only overwritten when a row supplies a focus target, so
                ' the control focused here can come from an earlier request.
                If ViewState("FocusToCtrl") <> Nothing Then
                    SetFocus(CStr(ViewState("FocusToCtrl")))
                End If
            End If

        Catch

            Throw
        End Try
    End Function

#End Region

#Region "Control Property Setting Functions"

    ''' <summary>
    ''' Finds the DETAIL/Table element whose PageCtlName equals StrName and overwrites its first
    ''' PageCtlCaption child with ResValue, changing xmlDoc in place. ResValue is returned only when
    ''' it was written; an empty ResValue compares equal to Nothing, so it counts as no value and
    ''' strCaptn is returned.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim BlnValueSet As Boolean = False
            If ResValue <> Nothing Then
                Dim StrReSearchString As String = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                Dim xmlNode As XmlNode = xmlDoc.SelectSingleNode(StrReSearchString)
                If Not IsNothing(xmlNode) Then
                    Dim xmlNodes As XmlNodeList = xmlNode.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNodes.Count > 0 Then
                        xmlNodes.Item(0).InnerText = ResValue
                        BlnValueSet = True
                    End If
                End If
            End If
            If BlnValueSet Then
                Return ResValue
            Else
                Return strCaptn
            End If

        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Assigning Control Values"

    ''' <summary>
    ''' Reads evOMSessionValue as comma-separated "key|value" pairs and stores each pair in Session.
    ''' For example, "BRID|01,PRD|SB" sets Session("BRID")="01" and Session("PRD")="SB". Empty
    ''' entries and empty keys are skipped.
    ''' </summary>
    Private Function FnAssgnSessValFrmOM()
        Try
            If FnRtnColValue("evOMSessionValue") <> "" Then
                Dim strOMSession() As String = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                For i = 0 To (strOMSession.Length) - 1
                    If strOMSession(i) <> "" Then
                        Dim strSession(2) As String
                        ' The Split result replaces the declared array, so the bound 2 does not
                        ' limit it. For "a|b|c" the value is "b", and the parts after it are
                        ' ignored.
                        strSession = FnSplit(strOMSession(i), "|")
                        If strSession(0) <> "" Then
                            Session(strSession(0)) = strSession(1)
                        End If
                    End If
                Next
            End If

        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Split Function"
    ''' <summary>
    ''' Wraps the Visual Basic Split; an empty input returns a one-element array holding "", so
    ''' callers test for "" before splitting.
    ''' </summary>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Return Split(Value, Splitter)
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Control Based Functions"
    ''' <summary>
    ''' Maps each combo ID to the list purpose passed to FnFillcombo; any other ID does nothing.
    ''' </summary>
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Select Case CtlID
                Case "CBOPurPose"
                    FnFillcombo(CBOPurPose, "LnReph")
                Case "CBOReOptn"
                    FnFillcombo(CBOReOptn, "LnReOptn")
                Case "CBOTenureOptn"
                    FnFillcombo(CBOTenureOptn, "TenureOptn")
                Case "CBORevIntVariance"
                    FnFillcombo(CBORevIntVariance, "IntVar")
            End Select
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "ChangedRecord Status Set"
    ''' <summary>
    ''' Moves a pending toolbar change between HDNDynTlBrChange and ViewState("DynTlBar"). On the
    ''' normal path, a hidden value whose first "#" part differs from ToolTxt is parked in ViewState
    ''' and the field is cleared. With IsFrmErrMsg, the parked value is restored only when its first
    ''' part equals ToolTxt. For example, "M#..." is parked while ToolTxt is "V" and restored after
    ''' an error once ToolTxt is "M".
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            If Not IsFrmErrMsg Then
                If HDNDynTlBrChange.Value <> "" Then
                    Dim arr As String() = Split(HDNDynTlBrChange.Value, "#")
                    If arr(0) <> ToolTxt.Value() Then
                        ViewState("DynTlBar") = HDNDynTlBrChange.Value
                        HDNDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    Dim arr As String() = Split(ViewState("DynTlBar"), "#")
                    If arr(0) = ToolTxt.Value() Then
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

#Region "Popuate ComboBox"
    ''' <summary>
    ''' Refills the drop-down from the rows that objOMan.FnRtnListItem returns for strPurpose,
    ''' keeping the previous selection by value. evDateTime is stamped before the request XML is
    ''' built.
    ''' </summary>
    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Try
            Dim strSelVal As String = "<Select>"
            Dim strSelCode As String = ""
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim DsDataCD As DataSet = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            ' The current selection must be read before Items.Clear, which discards it. Only
            ' strSelCode is used later to reselect.
            If Not IsNothing(ctrlName.SelectedItem) Then
                strSelVal = ctrlName.SelectedItem.Text
                strSelCode = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ' The "<Select>" item with empty value is always first, so an empty previous code
            ' selects it again through FindByValue("").
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If DsDataCD.Tables.Count > 0 Then
                Dim Dt_List As DataTable = DsDataCD.Tables(0)
                If Dt_List.Rows.Count > 0 Then
                    For ListTable = 0 To (Dt_List.Rows.Count) - 1
                        ' With two or more columns, column 0 is the text and column 1 the value;
                        ' with one column, the same cell serves as both.
                        If Dt_List.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(Dt_List.Rows(ListTable).Item(0), Dt_List.Rows(ListTable).Item(1)))
                        Else
                            ctrlName.Items.Add(New ListItem(Dt_List.Rows(ListTable).Item(0), Dt_List.Rows(ListTable).Item(0)))
                        End If
                    Next
                End If
                Dt_List = Nothing
            End If
            Dim LstSelItem As ListItem = ctrlName.Items.FindByValue(FnChkDBNull(strSelCode, "String"))
            If Not IsNothing(LstSelItem) Then
                LstSelItem.Selected() = True
            End If
        Catch

            Throw
        End Try
    End Function
#End Region

#Region "Function for Neglating the Collection mapping"
    ''' <summary>
    ''' Loads the XML into a DataSet and sets every column of the first table to Element mapping, so
    ''' attribute values are written as child elements. It then returns the whole DataSet's XML.
    ''' Blank input returns "".
    ''' </summary>
    Private Function FnChangeAttribute(ByVal HdnCtlName As String) As String
        Try
            If Trim(HdnCtlName) <> "" Then
                Dim objTemp As New DataSet
                objTemp = objTdll.FnXMLToDS(HdnCtlName, "")
                For Each objColumn As Data.DataColumn In objTemp.Tables(0).Columns
                    objColumn.ColumnMapping = MappingType.Element
                Next
                HdnCtlName = objTemp.Tables(0).DataSet.GetXml
            Else
                HdnCtlName = ""
            End If

            Return HdnCtlName

        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Proc to assign the Values from Parent Page"
    ''' <summary>
    ''' Parts 3 to 6 of KeyWords fill TXTBrID, TXTPrdID, TXTAcctID and TXTRevID. A shorter list
    ''' fills only the positions present, and parts beyond 6 are ignored. Part 2 carries the toolbar
    ''' mode.
    ''' </summary>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim KeyWordsSplit() As String = Split(KeyWords, StrSeperator)
            For i = 3 To KeyWordsSplit.Length - 1
                Select Case i
                    Case 3
                        TXTBrID.Text = KeyWordsSplit(3)
                    Case 4
                        TXTPrdID.Text = KeyWordsSplit(4)
                    Case 5
                        TXTAcctID.Text = KeyWordsSplit(5)
                    Case 6
                        TXTRevID.Text = KeyWordsSplit(6)
                End Select
            Next

            'Default the Operation to Modify Mode
            If KeyWordsSplit.Length > 2 Then
                ' "C" is stored in ToolTxt, but the toolbar runs in "M". An empty mode becomes "Z"
                ' for both, and any other code is used unchanged for both.
                Select Case KeyWordsSplit(2)
                    Case "C"
                        ToolTxt.Value = KeyWordsSplit(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = KeyWordsSplit(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ' With fewer than three elements, the mode is set to "Z" without calling the toolbar.
                ToolTxt.Value = "Z"
            End If
        Catch

            Throw
        End Try
    End Function
#End Region

#Region "Assign Session Variable"
    ''' <summary>
    ''' Stores the first letter of the operation tag in Session("ParentPgAction"), with "G" mapped
    ''' to "N", so "GX" gives "N" and "MOD" gives "M". ViewState("OprtnTagTemp") is preferred; when
    ''' it is empty, evOprtnTag is used.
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
#End Region

#Region "Retrieve Session Variable"
    ''' <summary>
    ''' Counterpart of FnAsgnSessionVar: ToolTxt comes from Session("ParentPgAction") unless
    ''' StrScrType "V" forces "V". The mode is then written to evOprtnTag before FnAssignToDataset
    ''' runs.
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
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Operation Manager Functions"

    ''' <summary>
    ''' Control values go into the dataset first, so the request XML carries current input.
    ''' FnSetToDB returns an array: element 1 is parsed back into ColnEntVar and dsFlds, and element
    ''' 0 becomes the result.
    ''' </summary>
    Public Function FnSaveValues()
        Try

            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim StrFnName As String() = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            'Gets the Return Data
            objXmlMsg.FuncGetXMLString(StrFnName(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            ' The result is assigned before FnExecuteTask; if that call throws, the exception is
            ' rethrown and no value is returned.
            FnSaveValues = StrFnName(0)
            'Execute Next Task of the FrameWork
            FnExecuteTask(False)
        Catch

            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same sequence as FnSaveValues, but the request goes to FnFetchFrmDB, and the reply
    ''' overwrites the current collections.
    ''' </summary>
    Public Function FnRetValues() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim StrFnName As String() = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            'Gets the Return Data
            objXmlMsg.FuncGetXMLString(StrFnName(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = StrFnName(0)
            'Execute Next Task of the FrameWork
            FnExecuteTask(False)
        Catch

            Throw
        End Try
    End Function

    ''' <summary>
    ''' The body matches FnRetValues; the request carries only the collections and blnAllowOverride,
    ''' so what is fetched depends on the values they already hold.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim StrFnName As String() = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            'Gets the Return Data
            objXmlMsg.FuncGetXMLString(StrFnName(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = StrFnName(0)
            'Execute Next Task of the FrameWork
            FnExecuteTask(False)
        Catch

            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same fetch sequence; the reply XML replaces the current values in ColnEntVar and dsFlds
    ''' before the next task runs.
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Try

            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim StrFnName As String() = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            'Gets the Return Data
            objXmlMsg.FuncGetXMLString(StrFnName(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = StrFnName(0)
            'Execute Next Task of the FrameWork
            FnExecuteTask(False)
        Catch

            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same fetch sequence as FnRetValues, returning element 0 of the reply array.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Try
            'Call the Function to Assign Values to the DataTable
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim StrFnName As String() = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            'Gets the Return Data
            objXmlMsg.FuncGetXMLString(StrFnName(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = StrFnName(0)
            'Execute Next Task of the FrameWork
            FnExecuteTask(False)
        Catch

            Throw
        End Try
    End Function

#End Region

End Class
