Imports System.Xml
Imports WELNONOFRW.FRW
Imports WELNONO.OM_Loans
Imports WELNONO.DAL_LOANS
Imports System.Configuration.ConfigurationManager
Imports System.Web.UI.HtmlControls
Imports System.Data.SqlClient
Imports System.Data
Imports TTDataAccess
Imports System.Web.UI
Imports System.Web.UI.WebControls


Partial Public Class UL_ColtRltDetls_View
    Inherits System.Web.UI.Page
#Region "GVAR"
#End Region

    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        Try
            ' Only an exact upper-case "Y" checks the control; "y", empty or Nothing uncheck it.
            ' Ctrl is late-bound and must expose a Checked property.
            If CtrlValue = "Y" Then
                Ctrl.Checked = True
            Else
                Ctrl.Checked = False
            End If
        Catch
            Throw
        End Try
    End Function
    '-----------------------------------------------------------------
    ' Checking if dbnull else returns zero
    ' Input params         : Object of any type
    ' Returns              : Object after checking DBNull
    '-----------------------------------------------------------------
    Function FnChkDBNull(ByVal strValue, ByVal StrType)
        Dim blnIsDbNull As Boolean
        Try
            ' Type names are compared trimmed and case-insensitively. DBNull becomes "" for String
            ' and 0 for the numeric types. The value is then returned as a trimmed string with
            ' every line break removed: for example, DBNull as "Int32" gives "0", and " ab" &
            ' vbCrLf & "cd " gives "abcd".
            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    blnIsDbNull = IsDBNull(strValue)
                    If blnIsDbNull Then strValue = ""
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    blnIsDbNull = IsDBNull(strValue)
                    If blnIsDbNull Then strValue = 0
                Case Else
            End Select
            strValue = Replace(strValue, vbCrLf, "")
            strValue = Replace(strValue, vbCr, "")
            strValue = Replace(strValue, vbLf, "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function
#Region " Code for handling Errormessages and auditlog messages. "
    '-----------------------------------------------------------------
    ' Checks if page is child page
    ' Input params         : None
    ' Returns              : None
    '-----------------------------------------------------------------
    Private Function FnVerifyChildPage()
        Try

            ' A missing CHILD means not a child page. "YES" and "NO" set the flag explicitly, and
            ' any other value leaves the field unchanged, which is False on a fresh request. The
            ' flag is kept in ViewState so postbacks keep it without the query string.
            If Request.QueryString("CHILD") Is Nothing Then
                IsChildPage = False
            Else
                If Request.QueryString("CHILD") = "YES" Then
                    IsChildPage = True
                ElseIf Request.QueryString("CHILD") = "NO" Then
                    IsChildPage = False
                End If
            End If

            ViewState("IsChildPage") = IsChildPage
        Catch
            Throw
        End Try
    End Function
#End Region
    ''' <summary>
    ''' This function changes oprtntag value
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FnGetItAction()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            ' Both parent session entries must exist. The operation tag is set before the key
            ' fields are parsed, and that parsing also runs the toolbar actions.
            If Not Session(strScrId & "PrntTlBarAXN") Is Nothing Then
                If Not Session(strScrId & "CALLED") Is Nothing Then
                    FnChangeColValues("evOprtnTag", Session(strScrId & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(strScrId & "CALLED"))
                End If
            End If

        Catch
            Throw
        End Try
    End Function
    '-----------------------------------------------------------------
    ' Write OMTaskGroups for all controls holding data binding
    ' informations
    ' Input params         : DataSet holding the task groups
    ' Returns              : Task group script
    '-----------------------------------------------------------------
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Dim intCnt As Integer
        Dim StrSub As String
        Try
            For intCnt = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                With dsFlds.Tables("TBLOMTASK").Rows(intCnt)
                    'Only controls having not null entries in XML against their names
                    'will be included in the task group script
                    Dim CtlId As String = Trim(FnChkDBNull(.Item("CTLID"), "String"))
                    Dim Enable As String = LCase(Trim(FnChkDBNull(.Item("ENABLE"), "String")))
                    Dim Visible As String = LCase(Trim(FnChkDBNull(.Item("VISIBLE"), "String")))
                    Dim ReadOnly_ As String = LCase(Trim(FnChkDBNull(.Item("READONLY"), "String")))
                    Dim RowHide As String = LCase(Trim(FnChkDBNull(.Item("ROWHIDE"), "String")))
                    Dim ClearCtl As String = LCase(Trim(FnChkDBNull(.Item("CLEARCTL"), "String")))
                    Dim FocusToCtrl As String = Trim(FnChkDBNull(.Item("FOCUSTOCTRL"), "String"))


                    ' Rows with an empty CTLID add no call, and their FOCUSTOCTRL is ignored.
                    ' Flags are lower-cased, while the control id and focus target keep their
                    ' case. For example, a row with CTLID "TXTBrID", ENABLE "N" and VISIBLE "Y"
                    ' gives FnTaskGroupsProp('TXTBrID','n','y','','','').
                    If CtlId <> "" Then
                        StrSub = StrSub & "FnTaskGroupsProp('" & CtlId & "','" & Enable & "','" & Visible & "','" & ReadOnly_ & "','" & RowHide & "','" & ClearCtl & "')" & vbCrLf

                        If FocusToCtrl <> "" Then
                            ' Each later row with a focus target overwrites this one, so ViewState
                            ' keeps the last.
                            ViewState("FocusToCtrl") = FocusToCtrl
                            SetFocus(FocusToCtrl)
                        End If
                    End If
                End With
            Next
            ' This is Nothing when no row qualifies; the caller's concatenation then yields "".
            Return StrSub
        Catch
            Throw
        End Try
    End Function
    '-----------------------------------------------------------------
    ' Write OMTaskGroups for all controls holding data binding
    ' informations
    ' Input params         : DataSet holding the task groups
    ' Returns              : None
    '-----------------------------------------------------------------
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim StrScript As String
            StrScript = StrScript & FnOMTaskGroupsProp(dsFlds)
            ' A script is registered only when at least one row produced a call. Both branches
            ' keep the script in ViewState and tell ProcRegStartOMTask whether "OMTask" is already
            ' registered.
            If StrScript <> "" Then

                If IsStartupScriptRegistered("OMTask") = False Then
                    ViewState("OMTaskGroup") = StrScript
                    ProcRegStartOMTask(StrScript, False)
                Else
                    ViewState("OMTaskGroup") = StrScript
                    ProcRegStartOMTask(StrScript, True)
                End If
            End If
            Exit Function
        Catch
            Throw
        End Try
    End Function
    '------------------------------------------------------------------
    ' Replaces the caption of the given page control with the label
    ' given in the resource file if there is any.
    ' Input params : XmlDocument of the current page, current caption,
    '                control name and the label from the resource file.
    ' Return value : Caption after replacing it from the respective
    '                resource file.
    '------------------------------------------------------------------
    Private Function FnAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Dim BlnReplace As Boolean
        Dim NdLst As XmlNodeList
        Dim objXmlNode As XmlNode
        Try
            BlnReplace = False
            Dim stxpath As String
            ' VB compares Nothing and "" as equal, so an empty resource value also keeps the
            ' current caption.
            If ResValue <> Nothing Then
                stxpath = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                objXmlNode = xmlDoc.SelectSingleNode(stxpath)
                If Not IsNothing(objXmlNode) Then
                    ' Only the first PageCtlCaption under the matched row is changed, and it is
                    ' changed inside xmlDoc itself.
                    NdLst = objXmlNode.ParentNode.SelectNodes("PageCtlCaption")
                    If NdLst.Count > 0 Then
                        NdLst.Item(0).InnerText = ResValue
                        BlnReplace = True
                    End If
                End If
            End If
            ' The resource value is returned only when a matching row with a caption node was
            ' actually updated.
            If BlnReplace Then
                Return ResValue
            Else
                Return strCaptn
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnAssgnSessValFrmOM()
        Try
            If FnRtnColValue("evOMSessionValue") <> "" Then
                ' evOMSessionValue holds comma-separated "key|value" pairs. For example,
                ' "BrID_LON|001,PrdID_LON|L1" sets Session("BrID_LON") to "001". Empty entries are
                ' skipped, and an entry with no "|" throws on index 1.
                Dim StrVar() As String = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                Dim Cnt As Integer
                Dim StrVar1(2) As String
                For Cnt = 0 To StrVar.Length - 1
                    If StrVar(Cnt) <> "" Then
                        StrVar1 = FnSplit(StrVar(Cnt), "|")
                        ' Only the text between the first and second "|" is stored; anything after
                        ' a second "|" is dropped. Entries with an empty key are ignored.
                        If StrVar1(0) <> "" Then Session(StrVar1(0)) = StrVar1(1)
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Dim arr() As String = Split(Value, Splitter)
            Return arr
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
    ''' <summary>
    ''' This function Populate values to toolbar tt
    ''' </summary>
    ''' <param name="IsFrmErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            If IsFrmErrMsg = False Then
                If HdnDynTlBrChange.Value <> "" Then
                    ' The value has the form "mode#..."; only the part before the first "#" is
                    ' compared with the current mode.
                    Dim StrTlBr() As String = Split(HdnDynTlBrChange.Value, "#")
                    ' A change meant for a different mode is parked in ViewState and cleared from
                    ' the page, so it is not applied on this request.
                    If StrTlBr(0) <> ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    Dim StrTlBr() As String = Split(ViewState("DynTlBar"), "#")
                    ' After an error, the parked change is restored only if its mode matches the
                    ' current mode again, and it is cleared from ViewState once restored.
                    If StrTlBr(0) = ToolTxt.Value Then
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
    ''' This function populates values to textboxs from previous page
    ''' </summary>
    ''' <param name="KeyWords"></param>
    ''' <remarks></remarks>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim StrArrVar() As String
            ' KeyWords is split on StrSeperator. Position 2 holds the toolbar action, 3 the
            ' branch, 4 the product and 5 the account; positions 0 and 1 are not read here. When
            ' trailing positions are missing, those text boxes are left as they were.
            StrArrVar = Split(KeyWords, StrSeperator)
            Dim IntCnt As Integer
            For IntCnt = 3 To StrArrVar.Length - 1
                Select Case IntCnt
                    Case 3
                        DirectCast(TXTBrID, TextBox).Text = StrArrVar(3).ToString
                    Case 4
                        DirectCast(TXTPrdID, TextBox).Text = StrArrVar(4).ToString
                    Case 5
                        DirectCast(TXTAcctID, TextBox).Text = StrArrVar(5).ToString
                        '---------- To populated value on head field ---------



                End Select
            Next
            If StrArrVar.Length > 2 Then
                Select Case StrArrVar(2)
                    ' Action "C" stays "C" in ToolTxt, but the toolbar is driven in "M" mode.
                    Case "C"
                        ToolTxt.Value = StrArrVar(2)
                        FnToolbarActions("M", True)
                    ' An empty action is treated as mode "Z".
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = StrArrVar(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ' With fewer than three parts, only ToolTxt is set to "Z" and no toolbar action
                ' runs.
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw

        End Try
    End Function
    ''' <summary>
    ''' This function populates values from previous page
    ''' </summary>
    ''' <remarks></remarks>
    Public Function FnAsgnSessionVar()
        Try
            ' OprtnTagTemp takes precedence when it is present and non-empty; otherwise evOprtnTag
            ' is used.
            If ViewState("OprtnTagTemp") <> Nothing Then
                ' Only the first character is passed on, and "G" is passed as "N".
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
    ''' This function set the value of session to head textbox
    ''' </summary>
    ''' <remarks></remarks>
    Public Function FnRetSessionVar()
        Try
            ' Keys come from the BrID_LON, PrdID_LON and AcctID_LON session entries; a missing
            ' entry leaves the text box empty.
            DirectCast(TXTBrID, TextBox).Text = Session("BrID_LON")
            DirectCast(TXTPrdID, TextBox).Text = Session("PrdID_LON")
            DirectCast(TXTAcctID, TextBox).Text = Session("AcctID_LON")
            ToolTxt.Value = Session("ParentPgAction")
            ' The operation tag is set and the dataset refreshed before any mode-specific toolbar
            ' call below.
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            '-------------------- Session variables populated to dataset
            FnAssignToDataset()
            'Enabling or disabling control based on the action
            Select Case ToolTxt.Value
                Case "G"
                    FnGHUToolBarAction("G", False)
                Case "H"
                    'This is to track if the page in Clear or Fill mode.
                    ViewState("ClrKeyFlds") = False
                    ViewState("ClrNonKeyFlds") = False
                    ' In "H" mode both key and non-key fields count as filled, so non-key fields
                    ' are shown and buttons enabled.
                    FnShowNonKeyFlds(False, True)
                    FnEnableBtnCtls(True)
                Case "U"
                    Dim StrArr(2) As String
                    Dim strMenuId As String
                    strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)
                    Dim UnAuthID As String
                    ' The unauthorised lookup key is "branch|product|account", for example
                    ' "001|L1|12345".
                    UnAuthID = DirectCast(TXTBrID, TextBox).Text & "|" & DirectCast(TXTPrdID, TextBox).Text & "|" & DirectCast(TXTAcctID, TextBox).Text
                    StrArr = FnGetUnAuthorizedId(strMenuId, UnAuthID)
                    ' When element 0 is "-1", element 1 is kept as the record key. Any other
                    ' result stores "-1" and sets IsFromPostBack.
                    If StrArr(0) = "-1" Then
                        HDN_HDU_PK_ID.Value = StrArr(1)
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
#Region "Function for manipulation of informations between business logic and xml"
    ''' <summary>
    ''' This function saves values to db
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FnSaveValues()
        Try
            'Assigning the field values to the main data set
            FnAssignToDataset()
            'This is intentionally kept before the OMs are invoked as it cannot be determined as
            'to which OM needs the value and which doesn't.
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            'Initializing business logic
            objOMan = New OM_CollDetl
            Dim strXml As String()
            ' The business call returns two elements. Element 0 goes back to the caller as the
            ' result, and element 1 is XML that is read back into ColnEntVar and dsFlds.
            strXml = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strXml(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = strXml(0)
            'Managing task group and enabling / disabling controls or performing other ui related tasks before returning back to aspx page
            FnExecuteTask(False)
            Exit Function
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' This function returns values from db
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FnRetValues() As String
        Try
            FnAssignToDataset()
            'This is intentionally kept before the OMs are invoked as it cannot be determined as
            'to which OM needs the value and which doesn't.
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            'Initializing business logic
            objOMan = New OM_CollDetl

            Dim strXml As String()
            strXml = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg))
            objXmlMsg.FuncGetXMLString(strXml(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = strXml(0)

            'Managing task group and enabling / disabling controls or performing other
            'ui related tasks before returning back to aspx page
            FnExecuteTask(False)
            Exit Function
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' This function fetches unauthorised record
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FnGetUnauthorised() As String
        Try
            FnAssignToDataset()
            'This is intentionally kept before the OMs are invoked as it cannot be determined as
            'to which OM needs the value and which doesn't.
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            'Initializing business logic
            objOMan = New OM_CollDetl

            Dim strXml As String()
            ' This is the same FnFetchFrmDB call as in FnRetValues, so which records come back
            ' depends only on the field values placed in the dataset beforehand.
            strXml = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg))
            objXmlMsg.FuncGetXMLString(strXml(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = strXml(0)
            'Managing task group and enabling / disabling controls or performing other
            'ui related tasks before returning back to aspx page
            FnExecuteTask(False)
            Exit Function
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' This function returns history values from db
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FnGetHistoryValues() As String
        Try
            FnAssignToDataset()
            'This is intentionally kept before the OMs are invoked as it cannot be determined as
            'to which OM needs the value and which doesn't.
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            'Initializing business logic
            objOMan = New OM_CollDetl
            Dim strXml As String()
            ' Same fetch call as FnRetValues; only the dataset contents select history records.
            strXml = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg))
            objXmlMsg.FuncGetXMLString(strXml(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = strXml(0)
            'Managing task group and enabling / disabling controls or performing other
            'ui related tasks before returning back to aspx page
            FnExecuteTask(False)
            Exit Function
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' this function retuns values from draft
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FnGetDraftValues() As String
        Try
            FnAssignToDataset()
            'This is intentionally kept before the OMs are invoked as it cannot be determined as
            'to which OM needs the value and which doesn't.
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            'Initializing business logic
            objOMan = New OM_CollDetl
            Dim strXml As String()
            ' Same fetch call as FnRetValues; only the dataset contents select draft records.
            strXml = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg))
            objXmlMsg.FuncGetXMLString(strXml(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = strXml(0)
            'Managing task group and enabling / disabling controls or performing other
            'ui related tasks before returning back to aspx page
            FnExecuteTask(False)
            Exit Function
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' this function deletes values in db
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FnDeleteValues() As String
        Try
            FnAssignToDataset()
            'This is intentionally kept before the OMs are invoked as it cannot be determined as
            'to which OM needs the value and which doesn't.
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            'Initializing business logic
            objOMan = New OM_CollDetl
            Dim strXml As String()
            strXml = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg))
            objXmlMsg.FuncGetXMLString(strXml(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = strXml(0)
            'Managing task group and enabling / disabling controls or performing other
            'ui related tasks before returning back to aspx page
            FnExecuteTask(False)
            Exit Function
        Catch
            Throw
        End Try
    End Function
#End Region

End Class
