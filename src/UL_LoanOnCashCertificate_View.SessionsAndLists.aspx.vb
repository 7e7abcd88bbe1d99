Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONO.OM_Loans
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web
Imports System.Web.SessionState
Imports System.Web.Security
Imports System.Web.UI.HtmlControls
Imports TTtext.FRW

Imports System.Data
Imports System.Xml

Partial Public Class UL_LoanOnCashCertificate_View
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Rebuilds HdnPageQryStrVal as "MID|SCR|MPT|ACR", four parts joined by "|". Each part comes
    ''' from the query string when it has a value, or else from the same slot of the value posted
    ''' back. For example, a request with only MID=12 and SCR=S1 and a previous value of
    ''' "10|S0|P|RW" gives "12|S1|P|RW". Later code reads the parts back by slot, so the order must
    ''' stay the same.
    ''' </summary>
    Private Function FnInitScrSessions()
        Try
            Dim StrHdnPageQryStrVal As String
            StrHdnPageQryStrVal = HdnPageQryStrVal.Value

            ' A missing key returns Nothing, and Nothing <> "" is False in VB string comparison.
            ' So an absent key also falls back to the stored part.
            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrHdnPageQryStrVal, FnPageQryStrVal.MID) & "|"
            End If
            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value &= Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(StrHdnPageQryStrVal, FnPageQryStrVal.SCR) & "|"
            End If
            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value &= Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(StrHdnPageQryStrVal, FnPageQryStrVal.MPT) & "|"
            End If
            If Request.QueryString("ACR") <> "" Then
                HdnPageQryStrVal.Value &= Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(StrHdnPageQryStrVal, FnPageQryStrVal.ACR)
            End If
            ' HdnStrTag gets the access-rights part only when that part is not empty. Otherwise it
            ' keeps whatever it held before.
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) <> "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            End If

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Reads Checked by late binding, so any control with a Checked property works. Returns "Y"
    ''' when it is ticked and "N" when it is not.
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
    ''' Only the exact value "Y" ticks the control. Any other value, including empty, unticks it.
    ''' </summary>
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        Try
            If CtrlValue = "Y" Then
                Ctrl.Checked() = True
            Else
                Ctrl.Checked() = False
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The type name is trimmed and upper-cased before the match, so " string " works like
    ''' "String". A DBNull becomes "" for String, or 0 for the listed numeric types. Line breaks are
    ''' then removed and the result trimmed. Replace returns a String, so a numeric null comes back
    ''' as "0", and " a" &amp; vbCrLf &amp; "b " comes back as "ab".
    ''' </summary>
    Function FnChkDBNull(ByVal strValue, ByVal StrType) As Object
        Try
            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    If IsDBNull(strValue) = True Then strValue = ""
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) = True Then strValue = 0
            End Select
            strValue = Replace(strValue, vbNewLine, "")
            strValue = Replace(strValue, vbCr, "")
            strValue = Replace(strValue, vbLf, "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' CHILD absent gives False, "YES" gives True and "NO" gives False. Any other value leaves
    ''' IsChildPage as it was. The result is kept in ViewState so it survives postbacks.
    ''' </summary>
    Private Function FnVerifyChildPage()
        Try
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
    ''' <summary>
    ''' The session keys are the calling screen id plus a suffix. Both "PrntTlBarAXN" and "CALLED"
    ''' must be present. Only then is the parent's toolbar action copied into evOprtnTag and the
    ''' CALLED string unpacked into the key fields.
    ''' </summary>
    Private Function FnGetItAction()
        Try
            Dim StrCalledFrmSession As String
            StrCalledFrmSession = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Not Session(StrCalledFrmSession & "PrntTlBarAXN") Is Nothing Then
                If Not Session(StrCalledFrmSession & "CALLED") Is Nothing Then
                    FnChangeColValues("evOprtnTag", Session(StrCalledFrmSession & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(StrCalledFrmSession & "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Builds one client call per TBLOMTASK row that has a CTLID, with one call per line. All flags
    ''' except the control id are lower-cased. A table with no rows leaves strQuery as Nothing.
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim strQuery As String
            Dim cntr As Integer = 0
            
            For cntr = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                Dim drRows As DataRow = dsFlds.Tables("TBLOMTASK").Rows(cntr)
                Dim StrCtrl, StrEnable, StrReadOnly, StrVisible, StrRowHide, StrFocusToCtrl As String
                Dim StrClearCtrl As String
                StrCtrl = ""
                StrCtrl = Trim(FnChkDBNull(drRows("CTLID"), "String"))
                StrEnable = LCase(Trim(FnChkDBNull(drRows("ENABLE"), "String")))
                StrVisible = LCase(Trim(FnChkDBNull(drRows("VISIBLE"), "String")))
                StrReadOnly = LCase(Trim(FnChkDBNull(drRows("READONLY"), "String")))
                StrRowHide = LCase(Trim(FnChkDBNull(drRows("ROWHIDE"), "String")))
                StrClearCtrl = LCase(Trim(FnChkDBNull(drRows("CLEARCTL"), "String")))
                StrFocusToCtrl = Trim(FnChkDBNull(drRows("FOCUSTOCTRL"), "String"))
                If StrCtrl <> "" Then
                    ' The call gets six quoted arguments in this order: control id, enable,
                    ' visible, read-only, row-hide, clear. For example, a row with CTLID TXTA and
                    ' flags Y,N,N,N,Y gives FnTaskGroupsProp('TXTA','y','n','n','n','y').
                    strQuery &= "FnTaskGroupsProp('" & StrCtrl & "','" & StrEnable & "','" & StrVisible & "','" & StrReadOnly & "','" & StrRowHide & "','" & StrClearCtrl & "')" & vbCrLf
                    ' Every row with a focus target calls SetFocus. The last such row is the one
                    ' left in ViewState("FocusToCtrl").
                    If StrFocusToCtrl <> "" Then
                        ViewState("FocusToCtrl") = StrFocusToCtrl
                        SetFocus(StrFocusToCtrl)
                    End If
                End If
                drRows = Nothing
            Next
            Return strQuery
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The script text is kept in ViewState whatever happens. The second argument to
    ''' ProcRegStartOMTask is True only when a startup script with the key "OMTask" is already
    ''' registered in this request.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim StrOMTaskGroup As String = FnOMTaskGroupsProp(dsFlds)
            ' A Nothing result from FnOMTaskGroupsProp compares equal to "", so no script is
            ' registered when no row had a control id.
            If StrOMTaskGroup <> "" Then
                If Not IsStartupScriptRegistered("OMTask") Then
                    ViewState("OMTaskGroup") = StrOMTaskGroup
                    ProcRegStartOMTask(StrOMTaskGroup, False)
                Else
                    ViewState("OMTaskGroup") = StrOMTaskGroup
                    ProcRegStartOMTask(StrOMTaskGroup, True)
                End If
            End If
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Finds the DETAIL/Table node whose PageCtlName equals StrName and overwrites its first
    ''' PageCtlCaption with ResValue, changing xmlDoc in place. The method returns ResValue only
    ''' when a caption was actually written. If ResValue is empty, the node is missing or it has no
    ''' caption child, strCaptn comes back unchanged.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim IsCapAsgnd As Boolean = False
            Dim xmlNdLst As XmlNodeList
            Dim xmlFoundNd As XmlNode
            If ResValue <> Nothing Then
                Dim StrQuery As String = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                xmlFoundNd = xmlDoc.SelectSingleNode(StrQuery)
                If Not IsNothing(xmlFoundNd) Then
                    xmlNdLst = xmlFoundNd.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNdLst.Count > 0 Then
                        xmlNdLst.Item(0).InnerText = ResValue
                        IsCapAsgnd = True
                    End If
                End If
            End If
            If IsCapAsgnd = True Then Return ResValue Else Return strCaptn
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' evOMSessionValue holds comma-separated "key|value" pairs, and each one is copied into
    ''' Session. For example, "BrID|001,Mode|A" sets Session("BrID")="001" and Session("Mode")="A".
    ''' Empty entries and entries with an empty key are skipped.
    ''' </summary>
    Private Function FnAssgnSessValFrmOM()
        Try
            If Not FnRtnColValue("evOMSessionValue") = "" Then
                Dim StrOMSessionValue() As String
                StrOMSessionValue = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                Dim Cntr As Integer
                For Cntr = 0 To StrOMSessionValue.Length - 1
                    If Not StrOMSessionValue(Cntr) = "" Then
                        Dim StrSessionKeyValue(2) As String
                        ' Each non-empty entry must contain a "|", because index 1 of the split is
                        ' read directly.
                        StrSessionKeyValue = FnSplit(StrOMSessionValue(Cntr), "|")
                        If Not StrSessionKeyValue(0) = "" Then
                            Session(StrSessionKeyValue(0)) = StrSessionKeyValue(1)
                        End If
                    End If
                Next
            End If
        Catch
            Throw

        End Try
    End Function

    ''' <summary>
    ''' Uses the VB Split, which turns an empty input into a one-element array holding "".
    ''' </summary>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Return Split(Value, Splitter)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Refills the list for one control id, passing that control's purpose code to the list
    ''' service. Ids not named here are ignored.
    ''' </summary>
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Select Case CtlID
                Case "CBOSplRateID"
                    FnFillcombo(CBOSplRateID, "SplRt")
                Case "CKLChargeId"
                    FnFillChkList(CKLChargeId, "AChrg", HDNAcctCharge)
                Case "CBOIntVariance"
                    FnFillcombo(CBOIntVariance, "IntVar")
            End Select
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' HdnDynTlBrChange holds "action#rest". On a normal pass, a value whose action differs from
    ''' the current ToolTxt is moved into ViewState("DynTlBar") and the hidden field is emptied. For
    ''' example, hidden "E#x" with ToolTxt "A" is stashed. When called from an error message, the
    ''' stash is put back only if its action equals the current ToolTxt, and the stash is then
    ''' cleared.
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            If IsFrmErrMsg = False Then
                If HdnDynTlBrChange.Value <> "" Then
                    Dim StrArr() As String
                    StrArr = Split(HdnDynTlBrChange.Value, "#")
                    If StrArr(0) <> ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    Dim StrArr() As String
                    StrArr = Split(ViewState("DynTlBar"), "#")
                    If StrArr(0) = ToolTxt.Value Then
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
    ''' The current ticks are captured as "v1|v2" before the items are rebuilt, then ticked again
    ''' afterwards. The evDateTime column is stamped first, so the list request carries the current
    ''' time.
    ''' </summary>
    Private Function FnFillChkList(ByVal ctrlName As CheckBoxList, ByVal strPurpose As String, ByVal HdnCtrl As HtmlInputHidden)
        Try
            Dim dsList As DataSet
            Dim dtTble As DataTable
            Dim Cntr As Integer
            Dim rowUpBound As Integer
            Dim strList As String = ""
            strList = FnGetFromChkLst(ctrlName)
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            dsList = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            If dsList.Tables.Count > 0 Then
                dtTble = dsList.Tables(0)
                ' Items are replaced only when the service returns rows. An empty result keeps the
                ' old items, unlike FnFillcombo.
                If dtTble.Rows.Count > 0 Then
                    ctrlName.Items.Clear()
                    rowUpBound = dtTble.Rows.Count - 1
                    For Cntr = 0 To rowUpBound
                        'Add dropdown entries as per query output columns.
                        If dtTble.Columns.Count > 1 Then
                            ' The first column is the display text. The second column is the value
                            ' when it exists; otherwise the text is used as the value too.
                            ctrlName.Items.Add(New ListItem(dtTble.Rows(Cntr).Item(0), dtTble.Rows(Cntr).Item(1)))
                        Else
                            ctrlName.Items.Add(New ListItem(dtTble.Rows(Cntr).Item(0), dtTble.Rows(Cntr).Item(0)))
                        End If
                        
                    Next
                End If
                dtTble = Nothing
            End If
            If strList <> "" Then
                FnSetToChkLst(ctrlName, strList, HdnCtrl)
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The parameter holds an XML string, not a control name. Every column of the first table is
    ''' switched to element mapping, so GetXml writes each field as a child element. A blank input
    ''' returns "".
    ''' </summary>
    Private Function FnChangeAttribute(ByVal HdnCtlName As String) As String
        Try
            If Trim(HdnCtlName) <> "" Then
                Dim dsFlds As New DataSet
                dsFlds = objTdll.FnXMLToDS(HdnCtlName, "")
                For Each Col As DataColumn In dsFlds.Tables(0).Columns
                    Col.ColumnMapping = MappingType.Element
                Next
                HdnCtlName = dsFlds.Tables(0).DataSet.GetXml
            Else
                HdnCtlName = ""
            End If
            Return HdnCtlName
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Keeps the selected value across the refill. The list is always cleared and starts with
    ''' "&lt;Select&gt;" whose value is "", even when the service returns no rows.
    ''' </summary>
    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Try
            Dim dsList As DataSet
            Dim dtTble As DataTable
            Dim Cntr As Integer
            Dim rowUpBound As Integer
            Dim DDSelectedTxt As String = "<Select>"
            Dim DDSelectedVal As String = ""
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            dsList = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            If Not IsNothing(ctrlName.SelectedItem) Then
                DDSelectedTxt = ctrlName.SelectedItem.Text
                DDSelectedVal = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If dsList.Tables.Count > 0 Then
                dtTble = dsList.Tables(0)
                If dtTble.Rows.Count > 0 Then
                    rowUpBound = dtTble.Rows.Count - 1
                    For Cntr = 0 To rowUpBound
                        'Add dropdown entries as per query output columns.
                        If dtTble.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(dtTble.Rows(Cntr).Item(0), dtTble.Rows(Cntr).Item(1)))
                        Else
                            ctrlName.Items.Add(New ListItem(dtTble.Rows(Cntr).Item(0), dtTble.Rows(Cntr).Item(0)))
                        End If

                    Next
                End If
                dtTble = Nothing
            End If

            ' Re-selects the earlier value only if it still exists. With nothing selected before,
            ' the saved value is "", which matches the "<Select>" entry.
            If Not IsNothing(ctrlName.Items.FindByValue(FnChkDBNull(DDSelectedVal, "String"))) Then
                ctrlName.Items.FindByValue(FnChkDBNull(DDSelectedVal, "String")).Selected() = True
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Joins the values of the ticked items with "|" in list order. It returns "" when nothing is
    ''' ticked.
    ''' </summary>
    Function FnGetFromChkLst(ByVal ChkLstCtrl As CheckBoxList) As String
        Dim cntr As Integer
        Dim ReturnStr As String = ""
        Try
            For cntr = 0 To ChkLstCtrl.Items.Count - 1
                If ChkLstCtrl.Items.Item(cntr).Selected Then
                    If Trim(ReturnStr) = "" Then
                        ReturnStr = ChkLstCtrl.Items.Item(cntr).Value
                    Else
                        ReturnStr = Trim(ReturnStr) & "|" & ChkLstCtrl.Items.Item(cntr).Value
                    End If
                End If
            Next
            Return ReturnStr
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Writes the "|"-joined string to the hidden control, clears every tick, then ticks the first
    ''' item matching each value. Values with no matching item are ignored.
    ''' </summary>
    Function FnSetToChkLst(ByVal ChkLstCtrl As CheckBoxList, ByVal SelectedItems As String, ByVal HdnCtrl As HtmlInputHidden)
        Dim cntr As Integer
        Dim itmChkLst As Integer
        Try
            HdnCtrl.Value = SelectedItems
            Dim StrArr() As String = Split(SelectedItems, "|")
            ChkLstCtrl.ClearSelection() 'Clear all options before checking options.
            For itmChkLst = 0 To StrArr.Length - 1
                For cntr = 0 To ChkLstCtrl.Items.Count - 1
                    If StrArr(itmChkLst) = ChkLstCtrl.Items(cntr).Value Then
                        ChkLstCtrl.Items(cntr).Selected = True
                        Exit For
                    End If
                Next
            Next

        Catch
            Throw
        End Try
    End Function
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            ' The string is split on StrSeperator. Part 2 is the toolbar action, and parts 3 to 5
            ' are branch, product and account ids. Parts beyond 5 are ignored, and missing parts
            ' leave their controls unchanged.
            Dim strSessionVlu() As String = Split(KeyWords, StrSeperator)
            Dim cntr As Integer
            Dim CntStrSsnVlu As Integer = strSessionVlu.Length - 1
            For cntr = 3 To CntStrSsnVlu
                Select Case cntr
                    Case 3
                        TXTBrID.Text = strSessionVlu(3)
                    Case 4
                        LBLPrdID.Text = strSessionVlu(4)
                    Case 5
                        TXTAcctID.Text = strSessionVlu(5)
                End Select
            Next

            If strSessionVlu.Length > 2 Then
                Select Case strSessionVlu(2)
                    ' Action "C" keeps "C" in ToolTxt but runs the toolbar actions for "M". An
                    ' empty action becomes "Z".
                    Case "C"
                        ToolTxt.Value = strSessionVlu(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = strSessionVlu(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ' With fewer than three parts ToolTxt becomes "Z", but FnToolbarActions is not
                ' called.
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try

    End Function
    ''' <summary>
    ''' The "_LON" keys hold the ids shown on this screen. The plain BrID, PrdID and AcctID keys
    ''' hold the lien reference ids from the hidden fields.
    ''' </summary>
    Public Function FnAsgnSessionVar()
        Try
            Session("BrID_LON") = TXTBrID.Text
            Session("PrdID_LON") = LBLPrdID.Text
            Session("AcctID_LON") = TXTAcctID.Text

            Session("BrID") = HDNBrID_SAM_tLienRefDet.Value
            Session("PrdID") = HDNPrdID_SAM_tLienRefDet.Value
            Session("AcctID") = HDNAcctID_SAM_tLienRefDet.Value
            ' ParentPgAction is the first letter of the saved operation tag, or of evOprtnTag when
            ' none is saved. A "G" is stored as "N".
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
    ''' Screen type "V" forces view mode. Otherwise the action saved in Session("ParentPgAction") is
    ''' restored and pushed into evOprtnTag before the dataset is reloaded.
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
End Class
