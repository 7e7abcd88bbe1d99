' Code-behind for a details entry page that moves screen data through the DataSet dsFlds to an
' object manager (objOMan) and back. FnInitDataset builds the DataSet's tables. Each database
' function copies the screen into dsFlds, stamps evDateTime, serializes dsFlds to XML through
' objXmlMsg, and parses the reply back into dsFlds. It then returns the first reply element and
' runs FnExecuteTask(False). TBLOMTASK rows become client-side FnTaskGroupsProp calls registered
' as a startup script. Session and ViewState carry key field values, the parent page's toolbar
' action and the dynamic toolbar state between pages and postbacks.
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.Page
Imports System.Web
Imports System.Web.UI.WebControls
Imports WELNONO.COMMONWEBUI.COMMONWEBUI
Imports WELNONOFRW.FRW
Imports System.Transactions
Imports AjaxControlToolkit
Imports System.Xml
Imports WELNONO.Exceptions

Partial Public Class UL_LON_ERT

    Inherits System.Web.UI.Page


#Region "Variable Declaration"

#End Region

#Region "Variable Declaration"

#End Region 'Variable Declaration Ends here    

#Region "Controls"
#End Region

#Region "Control Actions"

    ''' <summary>
    ''' Ctrl is late bound, so any object exposing a Checked member works, such as a CheckBox or
    ''' RadioButton. An object without Checked fails at run time and the error is rethrown.
    ''' </summary>
    Private Function FnRtnBlnValue(ByVal Ctrl As Object) As String
        Try
            If Ctrl.Checked() = True Then
                Return "Y"
            Else
                Return "N"
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' DBNull becomes "" when the type name is "String", or 0 for the four numeric type names; the
    ''' name match is trimmed and case-insensitive. Line breaks are then stripped and the result
    ''' trimmed, so a numeric null comes back as the string "0". For example " a" &amp; vbCrLf &amp;
    ''' "b " becomes "ab".
    ''' </summary>
    Public Function FnChkDBNull(ByVal strValue As Object, ByVal StrType As Object)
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
            ' CR LF pairs, lone CR and lone LF are all removed, so a multi-line value comes back
            ' as a single line.
            strValue = Replace(strValue, Chr(13) & Chr(10), "")
            strValue = Replace(strValue, Chr(13), "")
            strValue = Replace(strValue, Chr(10), "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' A missing CHILD value or "NO" gives False and "YES" gives True. Any other value leaves
    ''' IsChildPage as it was before the copy into ViewState.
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

    ''' <summary>
    ''' Session keys carry the screen ID from the hidden field as a prefix, so different screens do
    ''' not share these entries. Both the parent toolbar action and the CALLED key string must be
    ''' present. Only then is evOprtnTag set to the parent's action and the key fields loaded from
    ''' the CALLED string.
    ''' </summary>
    Private Function FnGetItAction()
        Try
            Dim StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Not Session(StrScrId & "PrntTlBarAXN") Is Nothing Then
                If Not Session(StrScrId & "CALLED") Is Nothing Then
                    FnChangeColValues("evOprtnTag", Session(StrScrId & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(StrScrId & "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Each TBLOMTASK row with a non-empty CTLID adds one script call. The blank row that
    ''' FnInitDataset adds is skipped this way. Flags are lower-cased, and the focus control ID
    ''' keeps its case. If several rows name a focus control, the last one wins. For example CTLID
    ''' "TXTAcctID", ENABLE "Y", VISIBLE "N" and the rest empty give
    ''' FnTaskGroupsProp('TXTAcctID','y','n','','',''). With no usable rows StrScript stays Nothing,
    ''' which VB compares equal to "".
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim StrScript As String
            Dim i As Integer
            For i = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                Dim row As DataRow = dsFlds.Tables("TBLOMTASK").Rows(i)
                Dim strCtlID As String = ""
                Dim strClearCtl As String
                Dim strEnable As String
                Dim strFocus As String
                Dim strVisible As String
                Dim strReadOnly As String
                Dim strRowHide As String

                strCtlID = Trim(FnChkDBNull(row("CTLID"), "String"))
                strEnable = LCase(Trim(FnChkDBNull(row("ENABLE"), "String")))
                strVisible = LCase(Trim(FnChkDBNull(row("VISIBLE"), "String")))
                strReadOnly = LCase(Trim(FnChkDBNull(row("READONLY"), "String")))
                strRowHide = LCase(Trim(FnChkDBNull(row("ROWHIDE"), "String")))
                strClearCtl = LCase(Trim(FnChkDBNull(row("CLEARCTL"), "String")))
                strFocus = Trim(FnChkDBNull(row("FOCUSTOCTRL"), "String"))
                If strCtlID <> "" Then
                    ' Each call ends with a CR LF, so the script holds one call per line.
                    StrScript = StrScript & "FnTaskGroupsProp('" & strCtlID & "','" & strEnable & "','" & strVisible & "','" & strReadOnly & "','" & strRowHide & "','" & strClearCtl & "')" & vbCrLf
                    If strFocus <> "" Then
                        ViewState("FocusToCtrl") = strFocus
                        SetFocus(strFocus)
                    End If
                End If
                row = Nothing
            Next
            Return StrScript
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' An empty script leaves ViewState("OMTaskGroup") with its previous value. Otherwise both
    ''' branches store the script. The only difference is the flag passed to ProcRegStartOMTask,
    ''' which is whether a startup script under the key "OMTask" is already registered in this
    ''' request.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim StrScript As String

            StrScript = FnOMTaskGroupsProp(dsFlds)
            If StrScript <> "" Then
                If IsStartupScriptRegistered("OMTask") = False Then
                    ViewState("OMTaskGroup") = StrScript
                    ProcRegStartOMTask(StrScript, False)
                Else
                    ViewState("OMTaskGroup") = StrScript
                    ProcRegStartOMTask(StrScript, True)
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' xmlDoc is changed in place. The method finds the DETAIL/Table element whose PageCtlName
    ''' equals StrName and overwrites its first PageCtlCaption with ResValue. It returns ResValue
    ''' only when that replacement happened; otherwise it returns strCaptn unchanged. VB treats
    ''' Nothing and "" as equal here, so an empty ResValue also leaves the document alone.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim blnIsElementPresent As Boolean = False
            If Not ResValue = Nothing Then
                Dim strLink As String = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                Dim objNodeList As System.Xml.XmlNodeList
                Dim objNode As System.Xml.XmlNode
                objNode = xmlDoc.SelectSingleNode(strLink)
                If Not IsNothing(objNode) Then
                    objNodeList = objNode.ParentNode.SelectNodes("PageCtlCaption")
                    If objNodeList.Count > 0 Then
                        objNodeList.Item(0).InnerText = ResValue
                        blnIsElementPresent = True
                    End If
                End If
            End If
            If blnIsElementPresent = True Then
                Return ResValue
            Else
                Return strCaptn
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' evOMSessionValue holds comma-separated "key|value" entries. For example "BrID|001,PrdID|L2"
    ''' sets Session("BrID") to "001" and Session("PrdID") to "L2". Empty entries and entries with
    ''' an empty key are skipped. Each other entry must contain a "|", and any parts after the
    ''' second are ignored.
    ''' </summary>
    Private Function FnAssgnSessValFrmOM() 'To assign Values returned by OM to Session
        Try
            If Not FnRtnColValue("evOMSessionValue") = "" Then
                Dim ArrValue() As String = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                Dim inti As Integer
                For inti = 0 To ArrValue.Length - 1
                    If Not ArrValue(inti) = "" Then
                        ' The declared size is not kept, because the array is replaced by the
                        ' split result.
                        Dim ArrSessDet(2) As String
                        ArrSessDet = FnSplit(ArrValue(inti), "|")
                        If Not ArrSessDet(0) = "" Then
                            Session(ArrSessDet(0)) = ArrSessDet(1)
                        End If
                    End If
                Next inti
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
    ''' Only CBOPurpose has a task, which refills it from the "LONERT" list. Any other ID does
    ''' nothing.
    ''' </summary>
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Dim strCtlValue As String
            Select Case CtlID
                Case "CBOPurpose"
                    FnFillcombo(CBOPurpose, "LONERT")
            End Select
        Catch
            Throw
        End Try
    End Function

    'Restores the dynamic toolbar state on the page load event if an error occurred
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        ' The first part of the "#"-separated toolbar state is a toolbar mode. On a normal call, a
        ' state whose mode differs from ToolTxt is moved into ViewState and the hidden field is
        ' cleared. For example "M#..." while ToolTxt is "A" is stashed. On the error path the
        ' stashed state is written back only when its mode matches ToolTxt again, and it is then
        ' cleared from ViewState.
        Try
            If Not IsFrmErrMsg Then
                If Not HdnDynTlBrChange.Value = "" Then
                    Dim ArrValue As String()
                    ArrValue = Split(HdnDynTlBrChange.Value, "#")

                    If Not ArrValue(0) = ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                ' An unset ViewState entry is Nothing, which compares equal to "", so this branch
                ' is skipped.
                If ViewState("DynTlBar") <> "" Then
                    Dim ArrValue As String()
                    ArrValue = Split(ViewState("DynTlBar"), "#")
                    If ArrValue(0) = ToolTxt.Value Then
                        HdnDynTlBrChange.Value = ViewState("DynTlBar")
                        ViewState("DynTlBar") = ""
                    End If
                End If
            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The list for strPurpose is fetched by serializing the whole screen DataSet, and the XML
    ''' reply is converted into a DataSet. The list is rebuilt with a "&lt;Select&gt;" entry whose
    ''' value is "". Only the first table's rows are added. With two or more columns, column 0 is
    ''' the text and column 1 the value; with one column, column 0 serves as both.
    ''' </summary>
    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Try
            Dim ds As DataSet
            Dim StrSelValue As String = "<Select>"
            Dim StrSelValue1 As String = ""
            Dim intj As Integer
            Dim intListCount As Integer

            Dim dtNow As DateTime = Now
            ' The timestamp is the date in Global_asax.DateFormat, two spaces, then TimeOfDay as a
            ' TimeSpan string, such as 14:05:09.1234567.
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            ds = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            If Not IsNothing(ctrlName.SelectedItem) Then
                StrSelValue = ctrlName.SelectedItem.Text
                StrSelValue1 = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()

            ctrlName.Items.Add(New ListItem("<Select>", ""))

            If ds.Tables.Count > 0 Then
                Dim dt As DataTable
                dt = ds.Tables(0)
                If dt.Rows.Count > 0 Then
                    intListCount = dt.Rows.Count - 1
                    Dim i As Integer
                    For i = 0 To intListCount
                        If dt.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(dt.Rows(i).Item(0), dt.Rows(i).Item(1)))
                        Else
                            ctrlName.Items.Add(New ListItem(dt.Rows(i).Item(0), dt.Rows(i).Item(0)))
                        End If
                    Next

                End If

                dt = Nothing
            End If
            ' The selection was read before Items.Clear, which would otherwise lose it. When
            ' nothing was selected, StrSelValue1 is "" and the "<Select>" entry is chosen again.
            ' If the previous value is not in the refreshed list, FindByValue returns Nothing and
            ' no entry is marked, so the first entry stays shown.
            Dim selItem As ListItem = ctrlName.Items.FindByValue(FnChkDBNull(StrSelValue1, "String"))
            If Not IsNothing(selItem) Then
                selItem.Selected = True
            End If
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Parts 0 and 1 are not read here. Part 2 is the operation code, and parts 3, 4 and 5 fill the
    ''' branch, product and account boxes. For example "a|b|A|01|L2|123" split on StrSeperator
    ''' (shown here as "|") fills all three boxes, sets ToolTxt to "A" and calls
    ''' FnToolbarActions("A", True). With fewer than three parts, ToolTxt becomes "Z" and no toolbar
    ''' action runs.
    ''' </summary>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        '******************************************************************************************************
        ' The function splits the keywords to concurrent fieldname fieldvalue pairs.
        ' The objective of this split of the keywords is to populate the screen fields for the generated
        ' Event.
        '******************************************************************************************************
        Try
            Dim intj As Integer
            Dim intListCount As Integer
            Dim strOperation As String
            Dim ArrKeyWordValues As String()

            ArrKeyWordValues = Split(KeyWords, StrSeperator)
            intListCount = ArrKeyWordValues.Length - 1
            ' Looping from 3 to the last index means a shorter string fills only the boxes it has
            ' values for, and parts after index 5 are ignored.
            For intj = 3 To intListCount
                Select Case intj
                    Case 3
                        TXTBrID.Text = ArrKeyWordValues(3)
                    Case 4
                        TXTPrdID.Text = ArrKeyWordValues(4)
                    Case 5
                        TXTAcctID.Text = ArrKeyWordValues(5)

                End Select
            Next
            If ArrKeyWordValues.Length > 2 Then
                strOperation = ArrKeyWordValues(2)
                Select Case strOperation
                    Case "C"
                        '' The details entry page is called from self
                        '' Modify Mode of the details page
                        ToolTxt.Value = ArrKeyWordValues(2)
                        ' ToolTxt keeps "C" while the toolbar runs in "M" mode, so later reads of
                        ' ToolTxt still see "C".
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        '' The details entry page is called from other tables
                        '' Values copied and set to Add mode
                        ToolTxt.Value = ArrKeyWordValues(2)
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
    ''' Only the first letter of the operation tag is stored, and "G" is mapped to "N". For example
    ''' "GX" stores "N" and "M1" stores "M". ViewState("OprtnTagTemp") takes precedence, and an
    ''' empty value there counts as unset, so the evOprtnTag column is used instead.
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
    ''' Reads back the action that FnAsgnSessionVar stored. It puts the action into ToolTxt and
    ''' evOprtnTag, then copies the screen into dsFlds so the dataset reflects the restored mode.
    ''' </summary>
    Public Function FnRetSessionVar()
        Try
            ToolTxt.Value = Session("ParentPgAction")
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            FnAssignToDataset()
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Database Operation"

    ''' <summary>
    ''' The order is needed. The screen must be copied into dsFlds before serialization, or stale
    ''' values would be sent. The reply's element 1 is XML parsed back into dsFlds, replacing its
    ''' contents, and element 0 becomes the return value. FnExecuteTask runs last so it sees the
    ''' reply data.
    ''' </summary>
    Public Function FnSaveValues()
        Try
            Dim retArray() As String
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            retArray = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(retArray(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = retArray(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same steps as FnSaveValues but through FnFetchFrmDB. The returned XML refills dsFlds for
    ''' display.
    ''' </summary>
    Public Function FnRetValues() As String
        Try
            Dim ArrCustValues() As String
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            ArrCustValues = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)            'Filling in the Screen Values from the Dataset
            objXmlMsg.FuncGetXMLString(ArrCustValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = ArrCustValues(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The body matches FnRetValues. Nothing here sets the request apart, so any difference comes
    ''' from values already in ColnEntVar or dsFlds.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Try
            Dim ArrVehiValues() As String
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            ArrVehiValues = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ArrVehiValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = ArrVehiValues(0)

            FnExecuteTask(False)
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Same body as FnRetValues. The request differs only through values already held in ColnEntVar
    ''' or dsFlds.
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Try
            Dim ArrVehiValues() As String
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            ArrVehiValues = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ArrVehiValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = ArrVehiValues(0)

            FnExecuteTask(False)
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Same body as FnRetValues. The request differs only through values already held in ColnEntVar
    ''' or dsFlds.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Try
            Dim ArrVehiValues() As String
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            ArrVehiValues = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ArrVehiValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = ArrVehiValues(0)

            FnExecuteTask(False)
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Same steps as FnSaveValues through FnDeleteFrmDB. The reply is still parsed into dsFlds
    ''' before FnExecuteTask runs.
    ''' </summary>
    Public Function FnDeleteValues() As String
        Try
            Dim ArrDelValues() As String
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            ArrDelValues = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ArrDelValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = ArrDelValues(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' dsFlds is replaced with a new DataSet named DETAIL, which becomes the XML root name. Each of
    ''' the four tables gets one row before its columns are added. Columns added to a table that
    ''' already has rows start as DBNull in those rows, so every field begins DBNull, which
    ''' FnChkDBNull reads as "".
    ''' </summary>
    Public Function FnInitDataset()
        Try
            Dim dtfields As DataTable
            Dim dtrowfields As DataRow
            Dim dccolumns As DataColumnCollection
            dsFlds = New DataSet()
            dsFlds.DataSetName = "DETAIL"
            dsFlds.Tables.Add("SAM_tERT")
            dtrowfields = dsFlds.Tables("SAM_tERT").NewRow()
            dsFlds.Tables("SAM_tERT").Rows.Add(dtrowfields)
            dccolumns = dsFlds.Tables("SAM_tERT").Columns
            ' Every field, amounts and rates included, is typed as String, so numeric values
            ' travel as text in the XML.
            With dccolumns
                .Add("DBrID", Type.GetType("System.String"))
                .Add("BrID", Type.GetType("System.String"))
                .Add("DPrdID", Type.GetType("System.String"))
                .Add("PrdID", Type.GetType("System.String"))
                .Add("DAcctID", Type.GetType("System.String"))
                .Add("AcctID", Type.GetType("System.String"))
                .Add("Purpose", Type.GetType("System.String"))
                .Add("SancAmt", Type.GetType("System.String"))
                .Add("LnAmt", Type.GetType("System.String"))
                .Add("RevLnAmt", Type.GetType("System.String"))

                .Add("RevEMI", Type.GetType("System.String"))
                .Add("RevTenr", Type.GetType("System.String"))
                .Add("RevROI", Type.GetType("System.String"))
                .Add("RB1", Type.GetType("System.String"))
                .Add("RB2", Type.GetType("System.String"))
                .Add("ROI", Type.GetType("System.String"))
                .Add("EMI", Type.GetType("System.String"))
                .Add("Tenr", Type.GetType("System.String"))
                .Add("ExEMI", Type.GetType("System.String"))
                .Add("ExTenr", Type.GetType("System.String"))
                .Add("ExROI", Type.GetType("System.String"))
                .Add("RBROI1", Type.GetType("System.String"))
                .Add("RBROI2", Type.GetType("System.String"))
                .Add("NewROI", Type.GetType("System.String"))
                .Add("NewEMI", Type.GetType("System.String"))
                .Add("NewTenr", Type.GetType("System.String"))
                .Add("RBEMI1", Type.GetType("System.String"))
                .Add("RBEMI2", Type.GetType("System.String"))
                .Add("RBTenr1", Type.GetType("System.String"))
                .Add("RBTenr2", Type.GetType("System.String"))

            End With

            'Defining Table structure to accept Control information
            dsFlds.Tables.Add("TBLCONTROL")
            dtrowfields = dsFlds.Tables("TBLCONTROL").NewRow()
            dsFlds.Tables("TBLCONTROL").Rows.Add(dtrowfields)
            dccolumns = dsFlds.Tables("TBLCONTROL").Columns
            With dccolumns
                .Add("OprBrID", Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("TBLCONTROLDEF")
            dtrowfields = dsFlds.Tables("TBLCONTROLDEF").NewRow()
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dtrowfields)
            dccolumns = dsFlds.Tables("TBLCONTROLDEF").Columns
            With dccolumns
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
            End With
            'Defining Table Structure for OM task groups
            dsFlds.Tables.Add("TBLOMTASK")
            ' These column names are the ones FnOMTaskGroupsProp reads by name, so renaming one
            ' here breaks that lookup at run time.
            dtrowfields = dsFlds.Tables("TBLOMTASK").NewRow()
            dsFlds.Tables("TBLOMTASK").Rows.Add(dtrowfields)
            dccolumns = dsFlds.Tables("TBLOMTASK").Columns
            With dccolumns
                .Add("CTLID", Type.GetType("System.String"))
                .Add("ENABLE", Type.GetType("System.String"))
                .Add("VISIBLE", Type.GetType("System.String"))
                .Add("READONLY", Type.GetType("System.String"))
                .Add("ROWHIDE", Type.GetType("System.String"))
                .Add("CLEARCTL", Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", Type.GetType("System.String"))
            End With

        Catch
            Throw
        End Try
    End Function
#End Region


End Class
