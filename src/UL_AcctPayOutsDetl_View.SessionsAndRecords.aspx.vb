' Code-behind for a detail screen keyed by branch, product and account. It rebuilds a
' pipe-delimited hidden value from the query string, moves key fields and action codes between
' Session, ViewState, hidden fields and text boxes, and builds client script from a task table.
' FnInitScrSessions must run before anything that reads HdnPageQryStrVal, such as FnGetItAction
' and the "U" branch of FnRetSessionVar. FnAsgnSessionVar and FnRetSessionVar pass the action code
' through Session("ParentPgAction"). Each record operation copies the form into dsFlds, stamps
' evDateTime, sends serialized XML to objOMan, loads the reply back into dsFlds and then runs
' FnExecuteTask.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Xml
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONO.OM_Loans
Imports WELNONOFRW.FRW.TTDeveloper

Partial Public Class UL_AcctPayOutsDetl_View : Inherits System.Web.UI.Page

#Region "$Refers to System, Event Related Functions"
#Region "FnInitScrSessions"
    ' CHANGE MESSAGE : CALLS THIS FUNCTION BEGINNING ONLY
    Private Function FnInitScrSessions()
        Try
            ' Session Variables Initialisation for this Screen
            Dim strPageQryVals As String
            ' The old hidden value is kept so that parameters missing from this request fall back
            ' to their earlier values, e.g. MID=M1, SCR=S2, no MPT, ACR=A3 gives "M1|S2|<previous
            ' MPT>|A3".
            strPageQryVals = HdnPageQryStrVal.Value
            ' The segment order MID|SCR|MPT|ACR is fixed, because FnRetPageHdnVal reads segments
            ' through the FnPageQryStrVal members. ACR, the last segment, gets no trailing pipe.
            If (Request.QueryString("MID") <> "") = True Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(strPageQryVals, FnPageQryStrVal.MID) & "|"
            End If
            If (Request.QueryString("SCR") <> "") = True Then
                HdnPageQryStrVal.Value += Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(strPageQryVals, FnPageQryStrVal.SCR) & "|"
            End If
            If (Request.QueryString("MPT") <> "") = True Then
                HdnPageQryStrVal.Value += Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(strPageQryVals, FnPageQryStrVal.MPT) & "|"
            End If
            If (Request.QueryString("ACR") <> "") = True Then
                HdnPageQryStrVal.Value += Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(strPageQryVals, FnPageQryStrVal.ACR)
            End If
            ' HdnStrTag is set only when ACR is non-empty, so a blank ACR leaves any earlier tag
            ' in place.
            If Not (FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) = "") = True Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Functions To Assign Boolean Value to Control & Vice-Versa"
    ''' <summary>
    ''' Returns "Y" when Ctrl.Checked is true and "N" otherwise. Ctrl is late-bound, so a control
    ''' without a Checked property throws, and the Catch rethrows.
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
    ''' Only the exact uppercase "Y" checks the control. Values such as "y", "" or "N" all clear it.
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
#End Region

    ''' <summary>
    ''' Replaces DBNull with "" for the String type or 0 for the listed numeric types, removes every
    ''' CR and LF, and trims the result. For example, " ab" &amp; vbCrLf &amp; "cd " becomes "abcd",
    ''' and a DBNull Int32 comes back as "0".
    ''' </summary>
    Public Function FnChkDBNull(ByVal strValue, ByVal StrType)
        Try
            ' The type name is trimmed and compared in uppercase, so " int32" matches the same
            ' case as "Int32".
            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    If IsDBNull(strValue) Then strValue = ""
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) Then strValue = 0
            End Select
            strValue = Replace(strValue, Chr(13) & Chr(10), "")
            strValue = Replace(strValue, Chr(13), "")
            strValue = Replace(strValue, Chr(10), "")
            FnChkDBNull = Trim(strValue)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' A missing CHILD parameter or "NO" gives False and "YES" gives True. Any other value leaves
    ''' IsChildPage as it was. The result is kept in ViewState either way.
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

#Region "$Get the Action causing the Parent Screen of the Current Screen to be invoked"
    Private Function FnGetItAction()
        Try
            Dim StrScrId As String
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            ' Both Session keys are prefixed with this screen's SCR segment, and both must be
            ' present. Only then is the parent's toolbar action copied into evOprtnTag and the
            ' stored key string loaded.
            If Not Session.Item(StrScrId & "PrntTlBarAXN") Is Nothing Then

                If Not Session.Item(StrScrId & "CALLED") Is Nothing Then
                    FnChangeColValues("evOprtnTag", Session(StrScrId & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session.Item(StrScrId & "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "$Functions for Setting Properties of a Particular OM Task Group"
    ''' <summary>
    ''' Builds one FnTaskGroupsProp('ctl','enable','visible','readonly','rowhide','clearctl') call
    ''' per TBLOMTASK row, joined by CRLF. The flag values are lowercased, while the control ID
    ''' keeps its case, e.g. CTLID TXTAcctID with ENABLE "True" gives
    ''' FnTaskGroupsProp('TXTAcctID','true',...).
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim rCount As Integer, rTaskCount As Integer, drTask As DataRow
            Dim StrTaskName As String, StrTaskEnable As String, StrFocusToCtrl As String
            Dim StrTaskReadOnly As String, StrTaskVisible As String, StrClearCtrl As String, StrRowHide As String

            rTaskCount = dsFlds.Tables("TBLOMTASK").Rows.Count - 1
            For rCount = 0 To rTaskCount
                drTask = CType(dsFlds.Tables("TBLOMTASK").Rows(rCount), DataRow)
                StrTaskName = ""

                StrTaskName = Trim(FnChkDBNull(drTask.Item("CTLID"), "String"))
                StrTaskEnable = LCase(Trim(FnChkDBNull(drTask.Item("ENABLE"), "String")))
                StrTaskVisible = LCase(Trim(FnChkDBNull(drTask.Item("VISIBLE"), "String")))
                StrTaskReadOnly = LCase(Trim(FnChkDBNull(drTask.Item("READONLY"), "String")))
                StrRowHide = LCase(Trim(FnChkDBNull(drTask.Item("ROWHIDE"), "String")))
                StrClearCtrl = LCase(Trim(FnChkDBNull(drTask.Item("CLEARCTL"), "String")))
                StrFocusToCtrl = Trim(FnChkDBNull(drTask.Item("FOCUSTOCTRL"), "String"))

                ' Rows with a blank CTLID add no script. Of the remaining rows, the last one with
                ' a non-empty FOCUSTOCTRL decides ViewState("FocusToCtrl").
                If Not StrTaskName = "" Then
                    FnOMTaskGroupsProp = FnOMTaskGroupsProp & "FnTaskGroupsProp('" & StrTaskName & _
                               "','" & StrTaskEnable & _
                               "','" & StrTaskVisible & _
                               "','" & StrTaskReadOnly & _
                               "','" & StrRowHide & _
                               "','" & StrClearCtrl & _
                               "')" & vbCrLf

                    '-- Task To Focus Cursor on to some Specific Control  --
                    If Not StrFocusToCtrl = "" Then ViewState("FocusToCtrl") = StrFocusToCtrl
                    '-- Task To Focus Cursor on to some Specific Control --

                End If
                drTask = Nothing
            Next
        Catch
            Throw
        End Try
    End Function
    'To Send Script of OM Task Group to Client Side
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim StrTaskGroupScript As String
            ' Both branches store the same script in ViewState. The second argument passed to
            ' ProcRegStartOMTask only tells it whether the "OMTask" startup script was already
            ' registered on this page.
            StrTaskGroupScript = FnOMTaskGroupsProp(dsFlds)
            If Not StrTaskGroupScript = "" Then
                If Not Page.IsStartupScriptRegistered("OMTask") Then
                    ViewState("OMTaskGroup") = StrTaskGroupScript
                    ProcRegStartOMTask(StrTaskGroupScript, False)
                Else
                    ViewState("OMTaskGroup") = StrTaskGroupScript
                    ProcRegStartOMTask(StrTaskGroupScript, True)
                End If
                '-- Task To Focus Cursor on to some Specific Control  --
                If Not ViewState("FocusToCtrl") = Nothing Then
                    ' The focus target can come from ViewState saved on an earlier postback, not
                    ' only from the rows just read.
                    SetFocus(CStr(ViewState("FocusToCtrl")))
                End If
                '-- Task To Focus Cursor on to some Specific Control --
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Looks up the first DETAIL/Table entry whose PageCtlName equals StrName and writes ResValue
    ''' into that entry's first PageCtlCaption. It returns ResValue only when the write happened,
    ''' and otherwise returns strCaptn unchanged.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim blnReturn As Boolean = False
            ' In VB a string compared with Nothing also equals "", so an empty ResValue is skipped
            ' as well.
            If Not ResValue = Nothing Then 'Taking into Value only if given valid one
                Dim strxPath As String, xmlNd As XmlNode, xmlList As XmlNodeList
                strxPath = "DETAIL/Table" & "[PageCtlName='" + StrName + "']/PageCtlName"
                xmlNd = xmlDoc.SelectSingleNode(strxPath)
                If Not IsNothing(xmlNd) Then
                    xmlList = xmlNd.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlList.Count > 0 Then
                        xmlList.Item(0).InnerText = ResValue
                        blnReturn = True
                    End If
                End If
            End If
            If blnReturn = True Then
                FnAsgnCaptn = ResValue
            Else
                FnAsgnCaptn = strCaptn
            End If
        Catch
            Throw
        End Try
    End Function

#Region "Functions for Assigning Information from Session to Screen / Post Values to Form Object"
    ''' <summary>
    ''' evOMSessionValue has the form "key1|val1,key2|val2", and each pair becomes Session(key) =
    ''' value. With "A|B|C" only "B" is stored, under "A". A non-empty entry with no "|" has no
    ''' index 1, so it throws and the Catch rethrows.
    ''' </summary>
    Private Function FnAssgnSessValFrmOM()
        Try
            If Not FnRtnColValue("evOMSessionValue") = "" Then
                'Assigning values to Session(Only used for OM and this is the best place to do it - See event.xsl for further details)
                Dim strOMSessionValue() As String, iCount As Integer
                strOMSessionValue = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                iCount = strOMSessionValue.Length - 1
                Dim i As Integer
                For i = 0 To iCount
                    If Not strOMSessionValue(i) = "" Then
                        Dim strSesVal(2) As String
                        strSesVal = FnSplit(strOMSessionValue(i), "|")
                        ' Entries with an empty key, such as "|x", are skipped.
                        If Not strSesVal(0) = "" Then
                            Session(strSesVal(0)) = strSesVal(1)
                        End If
                    End If
                Next i
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' A plain wrapper over VB Split. An empty Value gives an array with one empty element, not an
    ''' empty array.
    ''' </summary>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Return Split(Value, Splitter)
        Catch
            Throw
        End Try
    End Function

#End Region

    'Function for Finding Special Fields having Particular Tasks to be taken up in Xml file( Event.xsl )
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Select Case CtlID
            End Select
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' On a normal pass, a pending toolbar layout from HdnDynTlBrChange is moved to
    ''' ViewState("DynTlBar") when its first "#" segment differs from the current action. On the
    ''' error-message pass it is moved back to the hidden field, but only if the action matches.
    ''' Example: hidden "M#1#0" with ToolTxt "A" is stashed, and a later error pass with ToolTxt "M"
    ''' restores it.
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            If IsFrmErrMsg = False Then
                Dim StrDynTbBrChange() As String
                If Not HdnDynTlBrChange.Value = "" Then
                    StrDynTbBrChange = Split(HdnDynTlBrChange.Value, "#") 'because no of buttons enabled will change depending on the StrOpTag.
                    If Not StrDynTbBrChange(0) = ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                Dim strvalue() As String
                If Not ViewState("DynTlBar") = "" Then
                    strvalue = Split(ViewState("DynTlBar"), "#")  'because no of buttons enabled will change depending on the StrOpTag.
                    If strvalue(0) = ToolTxt.Value Then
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
    ''' Parses the XML with objTdll.FnXMLToDS and maps every column of the first table to an
    ''' element. Attribute-style columns therefore come back from GetXml as child elements. Blank or
    ''' whitespace-only input returns "".
    ''' </summary>
    Private Function FnChangeAttribute(ByVal HdnCtlName As String) As String
        Try
            If Not Trim(HdnCtlName) = "" Then
                Dim DS As New DataSet
                DS = objTdll.FnXMLToDS(HdnCtlName, "")
                For Each column As DataColumn In DS.Tables(0).Columns
                    column.ColumnMapping = MappingType.Element
                Next
                ' GetXml is called on the whole DataSet, so any other tables in it are serialized
                ' too.
                HdnCtlName = DS.Tables(0).DataSet.GetXml()
            Else
                HdnCtlName = ""
            End If
            Return HdnCtlName
        Catch
            Throw
        End Try
    End Function

#Region "Procedure to Retrieve Key Field Values From Session to Screen"
    ''' <summary>
    ''' Splits the key string on StrSeperator. Part 2 is the action code, and parts 3 to 5 fill
    ''' branch, product and account. For example, parts [x, y, "V", "001", "P1", "A9"] fill TXTBrID,
    ''' TXTPrdID and TXTAcctID, set ToolTxt to "V" and run FnToolbarActions("V", True).
    ''' </summary>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim StrSessionVar() As String = Split(KeyWords, StrSeperator)
            Dim iCount, i As Integer
            iCount = StrSessionVar.Length - 1
            ' The loop bound is the array length, so a shorter string fills only the key fields it
            ' actually holds.
            For i = 3 To iCount
                Select Case i
                    Case 3
                        TXTBrID.Text = StrSessionVar(3)
                    Case 4
                        TXTPrdID.Text = StrSessionVar(4)
                    Case 5
                        TXTAcctID.Text = StrSessionVar(5)
                End Select
            Next i
            If StrSessionVar.Length > 2 Then
                Select Case StrSessionVar(2)
                    ' "C" is kept in ToolTxt, but the toolbar runs action "M".
                    Case "C"
                        ToolTxt.Value = StrSessionVar(2) 'Here if unauthorised and deleted records have been opened then the same logic as with option C must be executed(i.e.to search what is there in the grid and display that record)
                        FnToolbarActions("M", True)
                    ' An empty action part falls back to "Z".
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = StrSessionVar(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ' A key string without an action part sets action Z and runs no toolbar action.
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Saves only the first character of the operation tag as the parent page action, and maps "G"
    ''' to "N", e.g. "GX" gives "N" and "M1" gives "M". ViewState("OprtnTagTemp") wins over
    ''' evOprtnTag whenever it is non-empty.
    ''' </summary>
    Public Function FnAsgnSessionVar()
        Try
            If Not ViewState("OprtnTagTemp") = Nothing Then
                If Left(ViewState("OprtnTagTemp"), 1) = "G" Then
                    Session.Item("ParentPgAction") = "N"
                Else
                    Session.Item("ParentPgAction") = Left(ViewState("OprtnTagTemp"), 1)
                End If
            Else
                If Left(FnRtnColValue("evOprtnTag"), 1) = "G" Then
                    Session.Item("ParentPgAction") = "N"
                Else
                    Session.Item("ParentPgAction") = Left(FnRtnColValue("evOprtnTag"), 1)
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Restores the key fields from the *_LON Session entries. Screens of type "V" are always
    ''' forced to action "V", while other screens use ParentPgAction. evOprtnTag is updated and
    ''' FnAssignToDataset runs before the action dispatch, so dsFlds holds the chosen action.
    ''' </summary>
    Public Function FnRetSessionVar()
        Try
            TXTBrID.Text = Session.Item("BrID_LON")
            TXTPrdID.Text = Session.Item("PrdID_LON")
            TXTAcctID.Text = Session.Item("AcctID_LON")
            If StrScrType = "V" Then
                ToolTxt.Value = "V"
            Else
                ToolTxt.Value = Session.Item("ParentPgAction")
            End If
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            FnAssignToDataset()

            Select Case ToolTxt.Value
                Case "G"
                    FnGHUToolBarAction("G", False)
                Case "H"
                    ' For "H", both clear flags are set to False, non-key fields are shown and
                    ' button controls are enabled, without calling FnToolbarActions.
                    ViewState("ClrKeyFlds") = False
                    ViewState("ClrNonKeyFlds") = False
                    FnShowNonKeyFlds(False, True)
                    FnEnableBtnCtls(True)
                Case "U"
                    Dim strUnAuthId(2) As String, StrMnuId As String
                    Dim strTmp() As String, strResults As String
                    StrMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
                    ' The key is the three field values joined with "|", e.g. "001|P1|A9".
                    strTmp = New String() {TXTBrID.Text, "|", TXTPrdID.Text, "|", TXTAcctID.Text}
                    strResults = String.Concat(strTmp)
                    strUnAuthId = CType(FnGetUnAuthorizedId(StrMnuId, strResults), String())
                    ' When the first element returned is "-1", the second element goes into
                    ' HDN_HDU_PK_ID. Any other first element stores "-1" and sets IsFromPostBack.
                    If strUnAuthId(0) = "-1" Then
                        HDN_HDU_PK_ID.Value = strUnAuthId(1)
                    Else
                        HDN_HDU_PK_ID.Value = "-1"
                        ViewState("IsFromPostBack") = True
                    End If
                    FnToolbarActions(ToolTxt.Value, True)
                Case Else
                    FnToolbarActions(ToolTxt.Value, True)
            End Select
        Catch
            Throw
        End Try
    End Function
#Region "Important Procedures"
    ''' <summary>
    ''' Copies the form into the dataset first so that the serialized request carries current
    ''' values. It returns element 0 of the reply and loads element 1 back into dsFlds through
    ''' FuncGetXMLString.
    ''' </summary>
    Public Function FnSaveValues()
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            ' The stamp is the date in Global_asax.DateFormat, then two spaces, then the TimeSpan
            ' text of the time of day, e.g. "…  14:05:09.1234567".
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim strSaveRes() As String
            strSaveRes = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strSaveRes(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = strSaveRes(0)
            ' FnExecuteTask runs only after the reply has been loaded into dsFlds.
            Call FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same sequence as FnSaveValues, but through FnFetchFrmDB. The call is identical in
    ''' FnGetUnauthorised, FnGetHistoryValues and FnGetDraftValues, so any difference between these
    ''' four comes from state set in ColnEntVar and dsFlds before the call.
    ''' </summary>
    Public Function FnRetValues() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim strRetVals() As String
            strRetVals = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRetVals(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = strRetVals(0)
            Call FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Identical to FnRetValues. What is fetched depends only on the fields already set, such as
    ''' evOprtnTag.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim strRetVals() As String
            strRetVals = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRetVals(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = strRetVals(0)
            Call FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Identical fetch sequence. Element 0 of the reply is returned and element 1 refreshes dsFlds.
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim strRetVals() As String
            strRetVals = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRetVals(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = strRetVals(0)
            Call FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Identical fetch sequence. The returned value is element 0 of the objOMan reply.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim strRetVals() As String
            strRetVals = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRetVals(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = strRetVals(0)
            Call FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same request and reply handling as FnSaveValues, sent through FnDeleteFrmDB. dsFlds is
    ''' refreshed from the reply before FnExecuteTask runs.
    ''' </summary>
    Public Function FnDeleteValues() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim strDelRes() As String
            strDelRes = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strDelRes(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = strDelRes(0)
            Call FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
#End Region
#End Region

End Class
