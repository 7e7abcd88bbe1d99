' Keeps this page's state across requests and screens. The screen parameters MID, SCR, MPT and ACR
' are rebuilt into a pipe-delimited hidden field, and other routines read them back by position.
' Task-group rows from a dataset become client script calls, and dropdowns and checkbox lists are
' filled with items from objOMan, keeping the user's selection by value. Branch, product, account
' and the last action move between Session, ViewState and the page controls. FnInitScrSessions
' must run before FnGetItAction, because FnGetItAction reads SCR from the hidden field that
' FnInitScrSessions builds.
Imports System.Data
Imports System.Xml
Imports System.Web.UI.Page
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports TTDataAccess
Imports TTDateWeb
Imports WELNONOFRW.FRW.TTXMLMessage
Imports TTtext

Partial Public Class UL_LnSarfaesi_Add
    Inherits System.Web.UI.Page

#Region "~~~~~~~~~~~ Procedure To Initialise Session Variables"
    ''' <summary>
    ''' To initialise the session variables
    ''' </summary>
    ''' <remarks></remarks>
    Private Function FnInitScrSessions()
        Try
            ' The old hidden value is copied first so that any parameter missing from this
            ' request's query string can be taken from the previous request. Example: a first
            ' request with MID=5, SCR=S1, MPT=P, ACR=A gives "5|S1|P|A", and a postback with no
            ' query string rebuilds the same value. ACR is appended without a trailing pipe, so
            ' the value has four fields and three separators.
            Dim HDNQryStr = HdnPageQryStrVal.Value()
            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(HDNQryStr, FnPageQryStrVal.MID) & "|"
            End If
            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(HDNQryStr, FnPageQryStrVal.SCR) & "|"
            End If
            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(HDNQryStr, FnPageQryStrVal.MPT) & "|"
            End If
            If Request.QueryString("ACR") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(HDNQryStr, FnPageQryStrVal.ACR)
            End If

            ' HdnStrTag changes only when an ACR value exists, so a blank ACR leaves the previous
            ' tag in place.
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) <> "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "" 'UDF
    ''' <summary>
    ''' Ctrl is late-bound, so any control with a Checked property works; an object without one
    ''' raises an error that is rethrown.
    ''' </summary>
    Private Function FnRtnBlnValue(ByVal Ctrl As Object) As String ' Return "Y" for true and "N" for false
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
    ''' Only the exact value "Y" checks the control; any other value, including an empty string,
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
    ''' The type name is trimmed and compared in upper case, so "string" and " String " are treated
    ''' alike. DBNull becomes "" for String and 0 for the numeric names. Line breaks are then
    ''' removed and the result is trimmed, so "  AB" &amp; vbCrLf &amp; "C " becomes "ABC", and a
    ''' null Int32 comes back as "0".
    ''' </summary>
    Public Function FnChkDBNull(ByVal strValue As Object, ByVal StrType As Object)
        Try
            Dim StrVal = UCase(Trim(StrType))
            Select Case StrVal
                Case UCase("String")
                    If IsDBNull(strValue) = True Then strValue = ""
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) = True Then strValue = 0
            End Select
            strValue = Replace(strValue, vbCrLf, "")
            strValue = Replace(strValue, vbCr, "")
            strValue = Replace(strValue, vbLf, "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "~~~~~~~~~~~ Procedure To Verify Child Pages"
    ''' <summary>
    ''' To Initialise Information About CHILD Pages Through ViewState
    ''' </summary>
    ''' <remarks></remarks>
    Private Function FnVerifyChildPage()
        Try
            ' If CHILD is missing, the page is not a child. YES and NO set the flag explicitly.
            ' Any other value leaves IsChildPage unchanged, and that unchanged value is still
            ' saved to ViewState.
            If Request.QueryString("CHILD") Is Nothing = True Then
                IsChildPage = False
            ElseIf Request.QueryString("CHILD") = "YES" Then
                IsChildPage = True
            ElseIf Request.QueryString("CHILD") = "NO" Then
                IsChildPage = False
            End If
            ViewState.Add("IsChildPage", IsChildPage)
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "~~~~~~~~~~~ Procedure To Replace the keyfld and keyfldvalue from the parent page to current page"
    ''' <summary>
    ''' To Replace the keyfld and keyfldvalue from the parent page to current page 
    ''' when the control navigates from the parent page to current page.
    ''' </summary>
    ''' <remarks></remarks>
    Private Function FnGetItAction()
        Try
            ' The screen id comes from the SCR field of HdnPageQryStrVal, so that field must
            ' already be filled.
            Dim strScreenId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            Dim strAction As String
            If Session(strScreenId & "PrntTlBarAXN") Is Nothing = False Then
                ' Both session entries keyed by the screen id must exist. The parent's toolbar
                ' action is written to evOprtnTag before the key fields are restored, because
                ' ProcRetKeyFldValFrmSes then runs toolbar actions itself.
                If Session(strScreenId & "CALLED") Is Nothing = False Then
                    strAction = Session(strScreenId & "PrntTlBarAXN")
                    FnChangeColValues("evOprtnTag", strAction, False)
                    ProcRetKeyFldValFrmSes(Session(strScreenId & "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "~~~~~~~~~~~ Procedure To Control Task Group Objects' Properties"
    ''' <summary>
    ''' Assigning Properties For The Task Groups
    ''' </summary>
    ''' <param name="dsFlds"></param>
    ''' <remarks></remarks>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Dim OMTask As String
        Try
            Dim ctlID, Enabled, Visible, ReadOnlyOn, RowHide, ClearCtl, FocusToCtrl As String
            Dim intCount As Integer
            ' Each TBLOMTASK row with a non-empty CTLID adds one FnTaskGroupsProp call line, with
            ' its flags in lower case. Example: CTLID=TXTA, ENABLE="Y", VISIBLE="N" and the other
            ' flags empty give FnTaskGroupsProp('TXTA','y','n','','',''). Rows with an empty CTLID
            ' are skipped entirely, including their focus target.
            For intCount = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                With dsFlds.Tables("TBLOMTASK").Rows(intCount)
                    ctlID = ""
                    ctlID = Trim(FnChkDBNull(.Item("CTLID"), "String"))
                    Enabled = LCase(Trim(FnChkDBNull(.Item("ENABLE"), "String")))
                    Visible = LCase(Trim(FnChkDBNull(.Item("VISIBLE"), "String")))
                    ReadOnlyOn = LCase(Trim(FnChkDBNull(.Item("READONLY"), "String")))
                    RowHide = LCase(Trim(FnChkDBNull(.Item("ROWHIDE"), "String")))
                    ClearCtl = LCase(Trim(FnChkDBNull(.Item("CLEARCTL"), "String")))
                    ' FOCUSTOCTRL is not lower-cased because it names a control. If several rows
                    ' give one, the last row wins.
                    FocusToCtrl = Trim(FnChkDBNull(.Item("FOCUSTOCTRL"), "String"))
                    If ctlID <> "" Then
                        OMTask = OMTask & "FnTaskGroupsProp('" & ctlID & "','" & Enabled & "','" & Visible & "','" & ReadOnlyOn & "','" & RowHide & "','" & ClearCtl & "')" & vbCrLf
                        If FocusToCtrl <> "" Then
                            Me.ViewState("FocusToCtrl") = FocusToCtrl
                        End If
                    End If
                End With
            Next
            ' With no qualifying rows OMTask is Nothing, which the caller's comparison with ""
            ' treats as empty.
            Return OMTask
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "~~~~~~~~~~~ Procedure To Call The Task Group Objects' Properties"
    ''' <summary>
    ''' Calls the OM group for every Black/Post Backs
    ''' </summary>
    ''' <param name="dsFlds"></param>
    ''' <remarks></remarks>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim OMTask As String = FnOMTaskGroupsProp(dsFlds)
            If OMTask <> "" Then
                ' Both branches store the script in ViewState. The flag passed to
                ' ProcRegStartOMTask tells it whether a startup script keyed "OMTask" is already
                ' registered on this request.
                If IsStartupScriptRegistered("OMTask") = False Then
                    Me.ViewState("OMTaskGroup") = OMTask
                    ProcRegStartOMTask(OMTask, False)
                Else
                    Me.ViewState("OMTaskGroup") = OMTask
                    ProcRegStartOMTask(OMTask, True)
                End If
                ' FocusToCtrl stays in ViewState across postbacks, so a focus target saved earlier
                ' is applied again even if this dataset gave none.
                If ViewState("FocusToCtrl") <> Nothing Then
                    SetFocus(CStr(ViewState("FocusToCtrl")))
                End If
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "~~~~~~~~~~~ Procedure To Assign Captions From Resource For The Controls"
    ''' <summary>
    ''' Assign Resource values To The Lable Caption
    ''' </summary>
    ''' <remarks></remarks>
    Private Function FnAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim blnIsResSet As Boolean = False
            Dim strXPath As String
            Dim xmlNodeLst As XmlNodeList
            Dim node As XmlNode
            ' An empty ResValue compares equal to Nothing, so a blank resource keeps the original
            ' caption.
            If ResValue <> Nothing Then
                strXPath = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                ' This finds the Table entry whose PageCtlName equals StrName and overwrites the
                ' first PageCtlCaption under that entry. The caller's xmlDoc is changed in place
                ' as well as the caption being returned.
                node = xmlDoc.SelectSingleNode(strXPath)
                If IsNothing(node) = False Then
                    xmlNodeLst = node.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNodeLst.Count > 0 Then
                        xmlNodeLst.Item(0).InnerText = ResValue
                        blnIsResSet = True
                    End If
                End If
            End If
            If blnIsResSet = True Then
                Return ResValue
            Else
                Return strCaptn
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "~~~~~~~~~~~ Procedure to assign values returned from OM for Session variable"
    ''' <summary>
    ''' To check Session array variables and assign values to those session variable
    ''' </summary>
    ''' <remarks></remarks>
    Private Function FnAssgnSessValFrmOM()
        Try
            ' evOMSessionValue holds comma-separated name|value pairs. Example: "A|1,B|2" sets
            ' Session("A")="1" and Session("B")="2". Empty entries, such as one left by a trailing
            ' comma, and entries with an empty name are skipped. Anything after a second pipe is
            ' ignored.
            If FnRtnColValue("evOMSessionValue") <> "" Then
                Dim CtlArray(), KeyValue() As String
                Dim arrcount, intCounter As Integer
                CtlArray = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                arrcount = CtlArray.Length - 1
                For intCounter = 0 To arrcount
                    If CtlArray(intCounter) <> "" Then
                        ReDim KeyValue(2)
                        KeyValue = FnSplit(CtlArray(intCounter), "|")
                        If KeyValue(0) <> "" Then
                            Session(KeyValue(0)) = KeyValue(1)
                        End If
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' To split a string by a particular splitter character and obtains the values in an array of string
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <param name="Splitter"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            ' With Visual Basic Split, an empty input gives a one-element array holding "", which
            ' the callers treat as no entries.
            Return Split(Value, Splitter)
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "~~~~~~~~~~~ Procedure To Assign The Properties"
    ''' <summary>
    ''' Assignment of Controls Task At Page Loading
    ''' </summary>
    ''' <param name="CtlID"></param>
    ''' <remarks></remarks>
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            ' Each control id maps to the list code used to load its items. Ids not listed here do
            ' nothing. The charge checkbox list also receives HDNAcctCharge, which keeps a copy of
            ' its selection.
            Select Case CtlID
                Case "CBOSanctnAuth"
                    FnFillcombo(CBOSanctnAuth, "SANAUTH")
                Case "CBOCyID"
                    FnFillcombo(CBOCyID, "CurrID")
                Case "CBOSplRateID"
                    FnFillcombo(CBOSplRateID, "SplRt")
                Case "CKLChargeId"
                    FnFillChkList(CKLChargeId, "AChrg", HDNAcctCharge)
                Case "CBOIntVariance"
                    FnFillcombo(CBOIntVariance, "IntVar")
                Case "CBOMortBy"
                    FnFillcombo(CBOMortBy, "MortBy")
            End Select
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "~~~~~~~~~~~ Utility Procedures"

    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            Dim ArrTlBar(), ArrDynTlBar() As String
            ' HdnDynTlBrChange holds "#"-separated parts, and its first part is an action compared
            ' with ToolTxt. On a normal call, a value whose action differs from the current one is
            ' moved into ViewState and the field is cleared.
            If Not IsFrmErrMsg Then
                If HdnDynTlBrChange.Value <> "" Then
                    ArrTlBar = Split(HdnDynTlBrChange.Value, "#")
                    If ArrTlBar(0) <> ToolTxt.Value Then
                        Me.ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                ' On the error path, a saved value with no ViewState entry compares equal to ""
                ' and is skipped. A saved value is put back, and the copy cleared, only when its
                ' action matches the current ToolTxt. Example: "M#x" saved while ToolTxt was "A"
                ' comes back once ToolTxt is "M".
                If Me.ViewState("DynTlBar") <> "" Then
                    ArrDynTlBar = Split(Me.ViewState("DynTlBar"), "#")
                    If ArrDynTlBar(0) = ToolTxt.Value Then
                        HdnDynTlBrChange.Value = Me.ViewState("DynTlBar")
                        Me.ViewState("DynTlBar") = ""
                    End If
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnFillChkList(ByVal ctrlName As System.Web.UI.WebControls.CheckBoxList, ByVal strPurpose As String, ByVal HdnCtrl As HtmlInputHidden)
        Dim ds As DataSet
        Try
            Dim intCount, loopV As Integer
            Dim strSelected As String = ""
            ' The current selection is read before the items are reloaded, so it can be applied
            ' again by value. Values missing from the new list are dropped.
            strSelected = FnGetFromChkLst(ctrlName)
            Dim dtNow As DateTime = Now
            ' The request time is stamped into evDateTime before the request XML is built from
            ' ColnEntVar, so the list request carries it.
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString(), False)
            ds = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            If ds.Tables.Count > 0 Then
                With ds.Tables(0)
                    ' The old items are cleared only when rows come back, so an empty result keeps
                    ' the existing list. With two or more columns, column 0 is the text and column
                    ' 1 the value; a single column serves as both.
                    If .Rows.Count > 0 Then
                        ctrlName.Items.Clear()
                        intCount = .Rows.Count - 1
                        For loopV = 0 To intCount
                            If .Columns.Count > 1 Then
                                ctrlName.Items.Add(New ListItem(.Rows(loopV).Item(0), .Rows(loopV).Item(1)))
                            Else
                                ctrlName.Items.Add(New ListItem(.Rows(loopV).Item(0), .Rows(loopV).Item(0)))
                            End If
                        Next
                    End If
                End With
            End If
            If strSelected <> "" Then
                FnSetToChkLst(ctrlName, strSelected, HdnCtrl)
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnChangeAttribute(ByVal HdnCtlName As String) As String
        Try
            ' A blank input returns "". Otherwise every column of the first table is switched to
            ' element mapping, so GetXml writes those values as child elements rather than
            ' attributes. GetXml writes out the whole dataset.
            If Trim(HdnCtlName) <> "" Then
                Dim DS As New DataSet
                DS = objTdll.FnXMLToDS(HdnCtlName, "")
                For Each dcCol As DataColumn In DS.Tables(0).Columns
                    dcCol.ColumnMapping = Data.MappingType.Element
                Next
                HdnCtlName = DS.Tables(0).DataSet.GetXml()
            Else
                HdnCtlName = ""
            End If
            Return HdnCtlName
        Catch
            Throw
        End Try
    End Function

#End Region

#Region " Procedure FnFill ComboBox "
    Private Function FnFillcombo(ByVal ctrlName As System.Web.UI.WebControls.DropDownList, ByVal strPurpose As String)
        Try
            Dim ds As DataSet
            Dim intCount As Integer
            Dim strText As String = "<Select>"
            Dim strValue As String = ""
            Dim loopV As Integer
            Dim dtNow As DateTime = Now
            ' The time is stamped the same way as in FnFillChkList, so the list request built next
            ' includes it.
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString(), False)
            ds = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")

            ' The selected value is saved before the list is rebuilt. Unlike the checkbox list,
            ' the items are always cleared and a "<Select>" entry with value "" is added, even
            ' when no rows return.
            If Not IsNothing(ctrlName.SelectedItem) Then
                strText = ctrlName.SelectedItem.Text
                strValue = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If ds.Tables.Count > 0 Then
                With ds.Tables(0)
                    If .Rows.Count > 0 Then
                        intCount = .Rows.Count - 1
                        For loopV = 0 To intCount
                            If .Columns.Count > 1 Then : ctrlName.Items.Add(New ListItem(.Rows(loopV).Item(0), .Rows(loopV).Item(1)))
                            Else : ctrlName.Items.Add(New ListItem(.Rows(loopV).Item(0), .Rows(loopV).Item(0)))
                            End If
                        Next
                    End If
                End With
            End If
            ' The saved value is selected again if it is still in the list. When nothing was
            ' selected before, the value "" selects the "<Select>" placeholder.
            Dim selItem As ListItem = ctrlName.Items.FindByValue(FnChkDBNull(strValue, "String"))
            If Not IsNothing(selItem) Then selItem.Selected = True
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "-----Procedure to get the Charges Selected from the Checklist------"
    Public Function FnGetFromChkLst(ByVal ChkLstCtrl As CheckBoxList) As String
        Try
            Dim intCounter As Integer
            Dim retStrValue As String = ""
            ' Selected values are joined with "|" in list order. Example: items 10, 20 and 30 with
            ' the first and third checked give "10|30". No selection gives "".
            For intCounter = 0 To ChkLstCtrl.Items.Count - 1
                If ChkLstCtrl.Items(intCounter).Selected = True Then
                    If Trim(retStrValue) = "" Then
                        retStrValue = ChkLstCtrl.Items(intCounter).Value
                    Else
                        retStrValue = Trim(retStrValue) & "|" & ChkLstCtrl.Items(intCounter).Value
                    End If
                End If
            Next
            Return retStrValue
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "-----Procedure to set the values to the checklist control------"
    Public Function FnSetToChkLst(ByVal ChkLstCtrl As CheckBoxList, ByVal SelectedItems As String, ByVal HdnCtrl As HtmlInputHidden)
        Try
            ' The hidden control gets the raw string even if some of its values match no item.
            HdnCtrl.Value = SelectedItems
            Dim SplitStr() As String = Split(SelectedItems, "|")
            Dim intCounter, intNxtCounter, Itemcount, LoopVar As Integer

            ChkLstCtrl.ClearSelection()
            Itemcount = SplitStr.Length - 1
            intCounter = ChkLstCtrl.Items.Count - 1

            ' The selection is cleared first, then the first item matching each value is checked.
            ' Exit For leaves only the inner loop. Example: "10|30" against items 10, 20, 30
            ' checks the first and third.
            For LoopVar = 0 To Itemcount
                For intNxtCounter = 0 To intCounter
                    If SplitStr(LoopVar) = ChkLstCtrl.Items(intNxtCounter).Value Then
                        ChkLstCtrl.Items(intNxtCounter).Selected = True
                        Exit For
                    End If
                Next
            Next
        Catch
            Throw
        End Try
    End Function
#End Region

#Region " Procedure ToSet the KeyFldvalue in Dataset for the KeyFld from the keyword returned by parent page "
    ''' <summary>
    ''' Return the Key Field value for the particular KeyFlds from the KeyWords returned from the Help Page
    ''' </summary>
    ''' <param name="KeyWords"></param>
    ''' <remarks></remarks>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            ' The session string is split on StrSeperator. Elements 3, 4 and 5 fill branch,
            ' product and account. Starting the loop at 3 means shorter arrays simply leave later
            ' fields unchanged. Example: five elements set branch and product but keep the current
            ' account; elements after 5 are ignored.
            Dim SesValueAll() As String = Split(KeyWords, StrSeperator)
            Dim intCtr As Integer
            Dim intCount As Integer = SesValueAll.Length - 1
            For intCtr = 3 To intCount
                Select Case intCtr
                    Case 3 ''Setting Branch
                        TXTBrID.Text = SesValueAll(3).ToString
                    Case 4 ''Setting Product
                        TXTPrdID.Text = SesValueAll(4).ToString
                    Case 5 ''Setting Account
                        TXTAcctID.Text = SesValueAll(5).ToString
                End Select
            Next
            If SesValueAll.Length > 2 Then
                ' Position 2 is the last action. "C" is shown as "C" but the toolbar is driven as
                ' "M", and an empty action becomes "Z". With fewer than three elements only ToolTxt is set
                ' to "Z" and no toolbar action runs.
                Select Case SesValueAll(2)
                    Case "C"
                        ToolTxt.Value = SesValueAll(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = SesValueAll(2)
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

#Region " Procedure To Assign the value to the session variables - DO NOT CHANGE THIS REGION "
    '------------ Procedure To Assign the value to the session variables-------------------
    Public Function FnAsgnSessionVar()
        Try
            ' The key fields go into Session under the _LON keys so that another page can read
            ' them.
            Session("BrID_LON") = TXTBrID.Text
            Session("PrdID_LON") = TXTPrdID.Text
            Session("AcctID_LON") = TXTAcctID.Text
            ' The first character of the saved action is used, with ViewState OprtnTagTemp taking
            ' priority over evOprtnTag, and "G" is passed on as "N". Example: "GX" gives "N", and
            ' "MOD" gives "M".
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

    Public Function FnRetSessionVar()
        Try
            ' Screen type "V" always forces view mode. Otherwise the action saved by
            ' FnAsgnSessionVar is restored, copied into evOprtnTag, and then FnAssignToDataset
            ' runs with that action in place.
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

End Class
