Imports System.Web.UI
Imports System.Web

Partial Public Class UL_LetterOfCredit_Add
    Inherits System.Web.UI.Page

#Region "Global Declarations"
#End Region

#Region "Controls"
#End Region

#Region "CTL_Actions"

#Region "Form_Level_Ctl_Action"
    Private Function FnInitScrSessions()
        Try
            ' The old value is copied first because the assignments below overwrite the hidden
            ' field, and every fallback must read the entries as they stood on entry.
            Dim strPageHidValue As String = HdnPageQryStrVal.Value
            ' A missing key yields Nothing, which VB string comparison treats as equal to "", so
            ' an absent key and an empty one both take the fallback.
            If Request.QueryString("MID") <> "" Then
                ' The hidden field is rebuilt as MID|SCR|MPT|ACR, each from the query string when
                ' set there, else from the old entry. For example, MID=12, SCR=40 and MPT=abc with
                ' no ACR give "12|40|abc|" plus the earlier ACR entry.
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(strPageHidValue, FnPageQryStrVal.MID) & "|"
            End If

            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value &= Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(strPageHidValue, FnPageQryStrVal.SCR) & "|"
            End If

            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value &= Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(strPageHidValue, FnPageQryStrVal.MPT) & "|"
            End If

            If Request.QueryString("ACR") <> "" Then
                HdnPageQryStrVal.Value &= Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(strPageHidValue, FnPageQryStrVal.ACR)
            End If

            ' HdnStrTag changes only when the rebuilt ACR entry is not empty; otherwise it keeps
            ' its previous value.
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) <> "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "CheckBox_Actions"
    ''' <summary>
    ''' Ctrl is late bound, so it must expose a Checked property at run time or the call raises an
    ''' error that is rethrown.
    ''' </summary>
    Private Function FnRtnBlnValue(ByVal Ctrl As Object) As String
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
    ''' Only the exact string "Y" checks the box; "N", "", Nothing or any other text unchecks it, so
    ''' a round trip through FnRtnBlnValue restores the same state.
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

#Region "Date Format Actions"
    ''' <summary>
    ''' StrType is trimmed and upper-cased, so " int32" matches too. DBNull becomes "" or 0, and
    ''' then every value loses its line breaks and is trimmed, so the result is a String: a numeric
    ''' DBNull returns "0".
    ''' </summary>
    Function FnChkDBNull(ByVal strValue As Object, ByVal StrType As Object) As Object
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
            ' Breaks are deleted, not turned into spaces: "ab" & vbCrLf & "cd" becomes "abcd".
            strValue = Replace(strValue, vbCrLf, "")
            strValue = Replace(strValue, vbCr, "")
            strValue = Replace(strValue, vbLf, "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Child Page Actions"
    ''' <summary>
    ''' CHILD absent or "NO" gives False, "YES" gives True, and any other value leaves IsChildPage
    ''' unchanged; the result is copied to ViewState in every case.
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
#End Region

#Region "Navigation Actions"
    ''' <summary>
    ''' The SCR entry of the rebuilt hidden field prefixes two Session keys, so FnInitScrSessions
    ''' must run first. Only when both PrntTlBarAXN and CALLED exist does it set evOprtnTag to the
    ''' parent action and pass the CALLED value to ProcRetKeyFldValFrmSes.
    ''' </summary>
    Private Function FnGetItAction()
        Try
            Dim strPrnWinId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Not Session(strPrnWinId & "PrntTlBarAXN") Is Nothing Then
                If Not Session(strPrnWinId & "CALLED") Is Nothing Then
                    FnChangeColValues("evOprtnTag", Session(strPrnWinId & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(strPrnWinId & "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "OMTask_Groups"
    ''' <summary>
    ''' Emits one FnTaskGroupsProp script call per TBLOMTASK row with a CTLID, joined by vbCrLf; the
    ''' id keeps its case, the five flags are lower-cased. CTLID TXTAmt, ENABLE "Y", VISIBLE "N",
    ''' rest null gives FnTaskGroupsProp('TXTAmt','y','n','',''). With no such rows the result stays
    ''' Nothing, which equals "".
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        '“Disable|Blank value/Enable|Invisible/visible|Non Readonly/Readonly”
        Try
            ' Count is the last row index, so an empty table gives -1 and the loop never runs.
            Dim Count As Integer = dsFlds.Tables("TBLOMTASK").Rows.Count - 1
            Dim StrCtrlScript As String
            For ctr As Integer = 0 To Count
                With dsFlds.Tables("TBLOMTASK").Rows(ctr)
                    Dim StrCtlNm As String = ""
                    StrCtlNm = Trim(FnChkDBNull(.Item("CTLID"), "String"))
                    Dim StrEnbl As String = LCase(Trim(FnChkDBNull(.Item("ENABLE"), "String")))
                    Dim StrVsbl As String = LCase(Trim(FnChkDBNull(.Item("VISIBLE"), "String")))
                    Dim StrRdOnly As String = LCase(Trim(FnChkDBNull(.Item("READONLY"), "String")))
                    Dim StrRowHde As String = LCase(Trim(FnChkDBNull(.Item("ROWHIDE"), "String")))
                    Dim StrCclStat As String = LCase(Trim(FnChkDBNull(.Item("CLEARCTL"), "String")))
                    Dim strFocusCtrl As String = Trim(FnChkDBNull(.Item("FOCUSTOCTRL"), "String"))
                    If StrCtlNm <> "" Then
                        StrCtrlScript = StrCtrlScript & "FnTaskGroupsProp('" & StrCtlNm & "','" & StrEnbl & "','" & StrVsbl & "','" & StrRdOnly & "','" & StrRowHde & "','" & StrCclStat & "')" & vbCrLf
                        If strFocusCtrl <> "" Then
                            ' Rows without a CTLID never set focus; when several rows name a focus
                            ' control the last wins, and the value stays in ViewState for later
                            ' calls.
                            ViewState("FocusToCtrl") = strFocusCtrl
                        End If
                    End If
                End With
            Next
            Return StrCtrlScript
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Both branches store the script in ViewState and pass it to ProcRegStartOMTask, differing
    ''' only in the second argument: True when a startup script keyed "OMTask" is already
    ''' registered. An empty script registers nothing, and the focus set below may come from an
    ''' earlier call.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As Data.DataSet)
        Try
            Dim strTskGrpFn As String = FnOMTaskGroupsProp(dsFlds)
            If strTskGrpFn <> "" Then
                If IsStartupScriptRegistered("OMTask") = False Then
                    ViewState("OMTaskGroup") = strTskGrpFn
                    ProcRegStartOMTask(strTskGrpFn, False)
                Else
                    ViewState("OMTaskGroup") = strTskGrpFn
                    ProcRegStartOMTask(strTskGrpFn, True)
                End If
                If ViewState("FocusToCtrl") <> Nothing Then
                    SetFocus(CStr(ViewState("FocusToCtrl")))
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Writes ResValue into the first PageCtlCaption beside the PageCtlName equal to StrName,
    ''' changing xmlDoc in place. ResValue is returned only if that write happened; an empty
    ''' ResValue (equal to Nothing), an unmatched name or a missing caption returns strCaptn.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal strCaptn As String, _
                                ByVal StrName As String, ByVal ResValue As String) As String
        'Use the code in this region only if page is bilingual
        Try
            Dim blnFound As Boolean
            Dim xmlCpt As System.Xml.XmlNodeList
            Dim xmlCtlNd As System.Xml.XmlNode
            blnFound = False

            If ResValue <> Nothing Then
                Dim StrXPtah As String
                ' The path is relative to the document node, so DETAIL must be the root element
                ' for any match.
                StrXPtah = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                xmlCtlNd = xmlDoc.SelectSingleNode(StrXPtah)
                If Not IsNothing(xmlCtlNd) Then
                    xmlCpt = xmlCtlNd.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlCpt.Count > 0 Then
                        xmlCpt.Item(0).InnerText = ResValue
                        blnFound = True
                    End If
                End If
            End If
            If blnFound = True Then
                Return ResValue
            Else
                Return strCaptn
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "OM From Other Page Business"
    ''' <summary>
    ''' evOMSessionValue holds comma-separated key|value items, each with a non-empty key becoming a
    ''' Session entry: "A|1,,B|2" skips the empty item and sets Session("A")="1" and
    ''' Session("B")="2". Each non-empty item needs a "|", as the second part is read directly.
    ''' </summary>
    Private Function FnAssgnSessValFrmOM()
        Try
            If FnRtnColValue("evOMSessionValue") <> "" Then
                Dim StrValue() As String
                Dim StrType() As String
                StrValue = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                For Ctr As Integer = 0 To StrValue.Length - 1
                    If StrValue(Ctr) <> "" Then
                        ReDim StrType(2)
                        StrType = FnSplit(StrValue(Ctr), "|")
                        If StrType(0) <> "" Then
                            Session(StrType(0)) = StrType(1)
                        End If
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "others"
    ''' <summary>
    ''' Split() function of VB.net actually gives you an array 
    ''' </summary>
    ''' <param name="Value">Takes Value as string</param>
    ''' <param name="Splitter">Takes splitter as string used to split</param>
    ''' <returns>Array of string after splitting</returns>
    ''' <remarks>function will be used to split the string passed by hidden control from javacript function
    ''' in child page</remarks>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        ' For an empty Value, Split returns one empty element, so a loop over the result sees a
        ' single "" item.
        Try
            Return Split(Value, Splitter)
        Catch
            Throw
        End Try
    End Function


    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Select Case CtlID
            End Select
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "datetime picker "
    ''' <summary>
    ''' Moves a pending toolbar-change value between HdnDynTlBrChange and ViewState("DynTlBar"),
    ''' comparing the text before the first "#" with ToolTxt. Normally a value whose code differs
    ''' from ToolTxt is parked and the field cleared; with IsFrmErrMsg True it returns only once its
    ''' code equals ToolTxt. "M#x" with ToolTxt "V" is parked and restored when ToolTxt is "M".
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            If IsFrmErrMsg = False Then
                If HdnDynTlBrChange.Value <> "" Then
                    Dim strSplitDtTpr() As String
                    strSplitDtTpr = Split(HdnDynTlBrChange.Value, "#")
                    If strSplitDtTpr(0) <> ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    Dim strSplitDtTpr() As String
                    strSplitDtTpr = Split(ViewState("DynTlBar"), "#")
                    If strSplitDtTpr(0) = ToolTxt.Value Then
                        HdnDynTlBrChange.Value = ViewState("DynTlBar")
                        ViewState("DynTlBar") = ""
                    End If
                End If
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#End Region

#Region "DB_Actions"

#Region "Change_Attribute"
    ''' <summary>
    ''' Loads the XML text through objTdll.FnXMLToDS, switches every column of the first table to
    ''' element mapping so GetXml writes values as child elements, and returns that XML; blank input
    ''' returns "". GetXml covers the whole DataSet, so any other tables appear with their own
    ''' mappings.
    ''' </summary>
    Private Function FnChangeAttribute(ByVal HdnCtlName As String) As String
        Try
            If Trim(HdnCtlName) <> "" Then
                Dim dsTmp As New DataSet
                dsTmp = objTdll.FnXMLToDS(HdnCtlName, "")
                Dim col As Data.DataColumn
                For Each col In dsTmp.Tables(0).Columns
                    col.ColumnMapping = Data.MappingType.Element
                Next
                HdnCtlName = dsTmp.Tables(0).DataSet.GetXml
            Else
                HdnCtlName = ""
            End If
            Return HdnCtlName
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Assign Key value if coming from other Menu Pad"
    ''' <summary>
    ''' Parts 3 to 5 of KeyWords fill TXTBrID, LBLPrdID and TXTAcctID, and part 2 picks the action.
    ''' Missing parts leave controls untouched and parts past 5 are ignored. Parts x, y, C, 001, P1,
    ''' A9 fill 001, P1, A9, set ToolTxt "C" and run Edit "M". True means no audit row; under three
    ''' parts only ToolTxt becomes "Z".
    ''' </summary>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim StrKeyWords() As String
            StrKeyWords = Split(KeyWords, StrSeperator)
            For i As Integer = 3 To StrKeyWords.Length - 1
                Select Case i
                    Case 3
                        TXTBrID.Text = StrKeyWords(3)
                    Case 4
                        LBLPrdID.Text = StrKeyWords(4)
                    Case 5
                        TXTAcctID.Text = StrKeyWords(5)
                End Select
            Next
            If StrKeyWords.Length > 2 Then
                Select Case StrKeyWords(2)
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
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Framework Session Var Business"
    ''' <summary>
    ''' Stores the first letter of ViewState("OprtnTagTemp"), or of evOprtnTag when that is unset,
    ''' in Session("ParentPgAction"); a leading "G" is stored as "N", while "M" stays "M".
    ''' FnRetSessionVar reads it back.
    ''' </summary>
    Public Function FnAsgnSessionVar()
        Try
            ''This code is for setting the Old action and the new action to check on invalid action we can also use the old action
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
    ''' Screen type "V" forces view mode; otherwise ToolTxt takes the saved parent action, and the
    ''' tag is updated before FnAssignToDataset runs.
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

#Region "Page Save_XML"
    ''' <summary>
    ''' Each data call here runs FnAssignToDataset, stamps evDateTime, serialises ColnEntVar and
    ''' dsFlds, sends them to objOMan, parses reply part 1 back into both, returns part 0, then runs
    ''' FnExecuteTask(False). The reply must have at least two parts.
    ''' </summary>
    Public Function FnSaveValues()
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            ' The stamp is the date in DateFormat, two spaces, then TimeSpan text: 14:05:09.25
            ' gives "14:05:09.2500000".
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim StrSplitAppString() As String
            StrSplitAppString = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' ColnEntVar and dsFlds are overwritten before FnExecuteTask runs, so it sees the
            ' returned values.
            objXmlMsg.FuncGetXMLString(StrSplitAppString(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = StrSplitAppString(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Page Retrieve_XML"
    ''' <summary>
    ''' Same sequence as FnSaveValues, sent through FnFetchFrmDB.
    ''' </summary>
    Public Function FnRetValues() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim StrSplitAppString() As String
            StrSplitAppString = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrSplitAppString(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = StrSplitAppString(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Page Retrieve_XML Unauthorised"
    ''' <summary>
    ''' Body identical to FnRetValues; the request differs only through state already in ColnEntVar
    ''' and dsFlds.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim StrSplitAppString() As String
            StrSplitAppString = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrSplitAppString(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = StrSplitAppString(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Retrieve History Table"
    ''' <summary>
    ''' Same fetch sequence as FnRetValues, returned under this name.
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim StrSplitAppString() As String
            StrSplitAppString = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrSplitAppString(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = StrSplitAppString(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Get number of draft"
    ''' <summary>
    ''' Same fetch sequence as FnRetValues.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Try
            FnAssignToDataset()
            'to get the number of draft value from the tblPrdDraft
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim StrSplitAppString() As String
            StrSplitAppString = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrSplitAppString(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = StrSplitAppString(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Delete_XML"
    ''' <summary>
    ''' Same sequence, sent through FnDeleteFrmDB.
    ''' </summary>
    Public Function FnDeleteValues() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim StrSplitAppString() As String
            StrSplitAppString = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrSplitAppString(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = StrSplitAppString(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
#End Region

#End Region

End Class
