' Page logic that exchanges the page's entity values (ColnEntVar and dsFlds) with objOMan as XML
' strings, both to save, fetch or delete records and to load dropdown lists. Every backend call
' follows the same order: stamp evDateTime, serialize ColnEntVar and dsFlds with objXmlMsg, call
' objOMan, then parse the reply's second element back into the same state. Per-control display
' rules from the TBLOMTASK table become startup script, and the last requested focus control is
' kept in ViewState. Key fields and the toolbar action travel between pages through Session values
' keyed by the screen id, and are held in ViewState across postbacks.
Imports System.Xml
Imports System.Data
Imports System.Xml.XPath
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONO.OM_Loans
Imports System.ComponentModel
Partial Public Class UL_LON_SecValue
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Receives the error text from objXmlMsg.FuncGetXMLString after each backend reply is parsed.
    ''' </summary>
    Dim StrRtnErrMsg As String
    ''' <summary>
    ''' Passed to objXmlMsg.FuncGetXMLString together with every backend reply.
    ''' </summary>
    Dim StrDetXmlSchema As String
    ''' <summary>
    ''' Shared dataset that is serialized into each request and refreshed from each reply;
    ''' FnOMTaskGroupsProp and FnGetOMTaskGroup take a parameter of the same name, which hides this
    ''' field inside them.
    ''' </summary>
    Dim dsFlds As DataSet
    ''' <summary>
    ''' Entity values sent to objOMan with dsFlds; each reply is parsed back into them, so later
    ''' calls see the updated values.
    ''' </summary>
    Dim ColnEntVar() As Collection

    ''' <summary>
    ''' Copied into ViewState("IsChildPage") by FnVerifyChildPage.
    ''' </summary>
    Dim IsChildPage As Boolean

    Protected WithEvents CBOSATIS As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOProperty As Global.System.Web.UI.WebControls.DropDownList

    ''' <summary>
    ''' Reads Checked late-bound, so any control with a Boolean Checked property works; True gives
    ''' "Y" and anything else gives "N".
    ''' </summary>
    Private Function FnRtnBlnValue(ByVal Ctrl) As String
        Try
            Select Case Ctrl.Checked
                Case True
                    Return "Y"
                Case Else
                    Return "N"
            End Select
        Catch

            Throw

        End Try
    End Function

    ''' <summary>
    ''' Normalizes a field value for display or comparison: for "String", DBNull becomes "", and for
    ''' the numeric type names it becomes 0. CR and LF are then removed and the result is trimmed,
    ''' so "AB" &amp; vbCrLf &amp; "C " returns "ABC", and a DBNull Int32 returns "0".
    ''' </summary>
    Function FnChkDBNull(ByVal strValue, ByVal StrType) As Object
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
            strValue = Replace(strValue, vbCrLf, "")
            strValue = Replace(strValue, Chr(13), "")
            strValue = Replace(strValue, Chr(10), "")
            Return Trim(strValue)
        Catch

            Throw

        End Try
    End Function

    ''' <summary>
    ''' A CHILD query value other than "YES" or "NO" leaves IsChildPage unchanged, which is False on
    ''' a fresh page instance.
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
    ''' Acts only when both Session keys for this screen id exist. evOprtnTag is set from the
    ''' parent's toolbar action before ProcRetKeyFldValFrmSes runs, and that routine may then
    ''' replace the action via FnToolbarActions.
    ''' </summary>
    Private Function FnGetItAction()
        Try
            Dim StrScrId As String
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session(StrScrId & "PrntTlBarAXN") IsNot Nothing Then
                If Session(StrScrId & "CALLED") IsNot Nothing Then
                    FnChangeColValues("evOprtnTag", Session(StrScrId & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(StrScrId & "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Emits one FnTaskGroupsProp(...) call per row with a nonblank CTLID. The flag columns are
    ''' lower-cased and CTLID keeps its case, so a row with CTLID TXTA, ENABLE TRUE and VISIBLE Y
    ''' gives FnTaskGroupsProp('TXTA','true','y','','','') followed by a line break. With no rows
    ''' the result is Nothing.
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim StrJScript As String
            Dim intLpVar As Integer
            Dim StrCtlID As String, StrEnb As String, StrRO As String, StrVis As String, StrClrCtrl As String
            Dim StrFocusToCtrl As String, StrRowHide As String
            For intLpVar = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                Dim myRow As DataRow
                myRow = dsFlds.Tables("TBLOMTASK").Rows(intLpVar)
                StrCtlID = "" : StrCtlID = Trim(FnChkDBNull(myRow.Item("CTLID"), "String")) 'Control ID
                StrEnb = LCase(Trim(FnChkDBNull(myRow.Item("ENABLE"), "String")))  'Whether to be enabled
                StrVis = LCase(Trim(FnChkDBNull(myRow.Item("VISIBLE"), "String")))  'Whether to be visible
                StrRO = LCase(Trim(FnChkDBNull(myRow.Item("READONLY"), "String"))) 'Whether to be readonly
                StrRowHide = LCase(Trim(FnChkDBNull(myRow.Item("ROWHIDE"), "String"))) 'Whether to hide the row
                StrClrCtrl = LCase(Trim(FnChkDBNull(myRow.Item("CLEARCTL"), "String")))  'Whether to be Cleared
                StrFocusToCtrl = Trim(FnChkDBNull(myRow.Item("FOCUSTOCTRL"), "String")) 'Whether to get the focus to a control
                If StrCtlID <> "" Then
                    StrJScript = StrJScript & "FnTaskGroupsProp('" & StrCtlID & "','" & StrEnb & "','" _
                                & StrVis & "','" & StrRO & "','" & StrRowHide & "','" & StrClrCtrl & "')" & vbCrLf
                    ' When several rows name a focus control, each calls SetFocus and the last
                    ' row's value is the one left in ViewState.
                    If StrFocusToCtrl <> "" Then
                        ViewState("FocusToCtrl") = StrFocusToCtrl
                        SetFocus(StrFocusToCtrl)
                    End If
                End If
                myRow = Nothing
            Next
            Return StrJScript

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Nothing or an empty script compares equal to "" in VB, so nothing is registered when no row
    ''' has a CTLID.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim StrJScript As String
            StrJScript = FnOMTaskGroupsProp(dsFlds)
            If StrJScript <> "" Then
                ' In both branches the script is saved to ViewState("OMTaskGroup"); the second
                ' argument tells ProcRegStartOMTask whether a script under the "OMTask" key is
                ' already registered.
                If IsStartupScriptRegistered("OMTask") = False Then
                    ViewState("OMTaskGroup") = StrJScript
                    ProcRegStartOMTask(StrJScript, False)
                Else
                    ViewState("OMTaskGroup") = StrJScript
                    ProcRegStartOMTask(StrJScript, True)
                End If
            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Finds the DETAIL/Table row whose PageCtlName equals StrName and overwrites its first
    ''' PageCtlCaption in xmlDoc in place. For example, StrName "TXTA" with ResValue "Value" sets
    ''' that caption and returns "Value". An empty ResValue, or a missing row or caption, returns
    ''' strCaptn unchanged.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim xmlNdLst As XmlNodeList, xmlNd As XmlNode, SelNode As String
            Dim StrParentNd As String = "DETAIL/Table"
            Dim blnFound As Boolean = False
            SelNode = ""
            xmlNd = Nothing : xmlNdLst = Nothing
            If ResValue <> Nothing Then
                SelNode = StrParentNd & "[PageCtlName='" & StrName & "']/PageCtlName"
                xmlNd = xmlDoc.SelectSingleNode(SelNode)
                If Not IsNothing(xmlNd) Then
                    xmlNdLst = xmlNd.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNdLst.Count > 0 Then
                        xmlNdLst.Item(0).InnerText = ResValue
                        blnFound = True
                    End If
                End If
            End If
            If blnFound Then
                Return ResValue
            Else
                Return strCaptn
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' evOMSessionValue holds comma-separated key|value pairs, so "A|1,B|2" sets Session("A")="1"
    ''' and Session("B")="2". Empty entries, as from a trailing comma, and entries with an empty key
    ''' are skipped.
    ''' </summary>
    Private Function FnAssgnSessValFrmOM()
        Try
            Dim I As Integer, StrArr() As String, lenValueArr As Integer
            If FnRtnColValue("evOMSessionValue") <> "" Then
                StrArr = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                lenValueArr = StrArr.Length - 1
                For I = 0 To lenValueArr
                    If StrArr(I) <> "" Then
                        Dim CaptionArr(2) As String
                        CaptionArr = FnSplit(StrArr(I), "|")
                        If CaptionArr(0) <> "" Then
                            Session(CaptionArr(0)) = CaptionArr(1)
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
    ''' The match is case-sensitive, and any other id is ignored; each known id maps to the list
    ''' purpose that FnFillcombo requests from objOMan.
    ''' </summary>
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Select Case CtlID
                Case "CBOSATIS"
                    Call FnFillcombo(CBOSATIS, "IntVar")
                Case "CBOcersai"
                    Call FnFillcombo(CBOcersai, "Cersai")
                Case "CBOProperty"
                    Call FnFillcombo(CBOProperty, "Property")

            End Select
        Catch
            Throw
        End Try
    End Function
    'function to retain the modified dynamic toolbar
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            If IsFrmErrMsg = False Then
                If HdnDynTlBrChange.Value <> "" Then
                    Dim StrArrDT() As String
                    StrArrDT = Split(HdnDynTlBrChange.Value, "#")
                    If StrArrDT(0) <> ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    Dim StrArrDT() As String
                    StrArrDT = Split(ViewState("DynTlBar"), "#")
                    If StrArrDT(0) = ToolTxt.Value Then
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
    ''' The list request carries the current entity state, so the page values at call time can
    ''' affect which items come back.
    ''' </summary>
    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Try
            Dim StrSel As String = "<Select>", StrSelValue As String = ""
            Dim LPVar As Integer, objTbl As DataTable
            Dim lenTbl As Integer

            Dim strDetailsFld As String, dsDetails As DataSet

            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            strDetailsFld = objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg))
            dsDetails = objTdll.FnXMLToDS(strDetailsFld, "")
            ' The current selection is read before the items are cleared, so the same value can be
            ' selected again after the reload.
            If Not IsNothing(ctrlName.SelectedItem) Then
                StrSel = ctrlName.SelectedItem.Text
                StrSelValue = ctrlName.SelectedItem.Value
            End If

            ctrlName.Items.Clear()
            ' The placeholder item always comes first, with an empty value.
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If dsDetails.Tables.Count > 0 Then
                objTbl = dsDetails.Tables(0)
                If objTbl.Rows.Count > 0 Then
                    lenTbl = objTbl.Rows.Count - 1
                    For LPVar = 0 To lenTbl
                        ' With two or more columns, column 0 is the text and column 1 the value; a
                        ' single-column table uses column 0 for both.
                        If objTbl.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(objTbl.Rows(LPVar)(0), objTbl.Rows(LPVar)(1)))
                        Else
                            ctrlName.Items.Add(New ListItem(objTbl.Rows(LPVar)(0), objTbl.Rows(LPVar)(0)))
                        End If
                    Next
                End If
                objTbl = Nothing
            End If
            Dim objSelItem As ListItem
            ' If the previously selected value is absent from the new list, nothing is set as
            ' selected here.
            objSelItem = ctrlName.Items.FindByValue(FnChkDBNull(StrSelValue, "String"))
            If Not IsNothing(objSelItem) Then
                objSelItem.Selected = True
            End If
        Catch
            Throw
        End Try
    End Function
    'Function to retrieve the Key fld value set from Desktop Page
    Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim Arr() As String, LenArr As Integer, LpVar As Integer
            Dim StrTlBr As String
            Arr = Split(KeyWords, StrSeperator)
            LenArr = Arr.Length - 1
            For LpVar = 3 To LenArr
                Select Case LpVar
                    Case 3
                        TXTBrID.Text = Arr(3).ToString
                    Case 4
                        TXTPrdID.Text = Arr(4).ToString
                    Case 5
                        TXTAcctID.Text = Arr(5).ToString
                End Select
            Next
            If Arr.Length > 2 Then
                StrTlBr = Arr(2)
                ' "C" stays in ToolTxt but FnToolbarActions is given "M"; an empty action becomes
                ' "Z"; any other action is passed through unchanged.
                Select Case StrTlBr
                    Case "C"
                        ToolTxt.Value = Arr(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = Arr(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ' With fewer than three fields in the key string, the action falls back to "Z" without
                ' calling FnToolbarActions.
                ToolTxt.Value = "Z"
            End If

        Catch
            Throw
        End Try
    End Function
    'This function will assign the Action to be taken into the Session Variable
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
    ' This function will fetch the Session Variable for the Parent Page Action
    Public Function FnRetSessionVar()
        Try
            ToolTxt.Value = Session("ParentPgAction")
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            FnAssignToDataset()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Element 1 of the reply is parsed back into ColnEntVar and dsFlds, and element 0 is returned.
    ''' FnExecuteTask runs only after the refreshed values are in place, and any failure along the
    ''' way is rethrown to the caller.
    ''' </summary>
    Public Function FnSaveValues()
        Try
            FnAssignToDataset()
            Dim strRtnMsg() As String
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            strRtnMsg = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = strRtnMsg(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' FnRetValues, FnGetUnauthorised, FnGetHistoryValues and FnGetDraftValues have identical
    ''' bodies, so a change to the fetch sequence belongs in all four.
    ''' </summary>
    Public Function FnRetValues() As String
        Try
            FnAssignToDataset()
            Dim strRtnMsg() As String
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            strRtnMsg = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = strRtnMsg(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    Public Function FnGetUnauthorised() As String
        Try
            FnAssignToDataset()
            Dim strRtnMsg() As String
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            strRtnMsg = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = strRtnMsg(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    Public Function FnGetHistoryValues() As String
        Try
            FnAssignToDataset()
            Dim strRtnMsg() As String
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            strRtnMsg = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = strRtnMsg(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnGetDraftValues() As String
        Try
            FnAssignToDataset()
            Dim strRtnMsg() As String
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            strRtnMsg = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            objXmlMsg.FuncGetXMLString(strRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = strRtnMsg(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Follows the same reply handling as FnSaveValues but calls FnDeleteFrmDB, so the page state
    ''' afterwards reflects whatever the delete reply contains.
    ''' </summary>
    Public Function FnDeleteValues() As String
        Try
            FnAssignToDataset()
            Dim strRtnMsg() As String
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            strRtnMsg = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = strRtnMsg(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
End Class
