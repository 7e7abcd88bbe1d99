' Holds the page's helper routines for carrying state across postbacks and between this page and
' pages it calls. The screen's MID, SCR, MPT and ACR query-string parts are kept in one
' pipe-joined hidden field, and the SCR part then prefixes the session keys that hand an action
' and key string back from a called page. Drop-downs and checkbox lists are refilled from list
' data fetched by purpose name, keeping the user's selection. TBLOMTASK rows become client script
' calls registered at page start. Key fields are copied into Session before leaving for another
' page and read back, with the toolbar action, on return.
#Region " Imports "

Imports System
Imports System.Data
Imports System.Math
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml

#End Region

Partial Public Class UL_LoanOnCashCertificate_Add
    Inherits System.Web.UI.Page

#Region "Page Specific User Defined Functions"

    ''' <summary>
    ''' Rebuilds HdnPageQryStrVal as MID|SCR|MPT|ACR. Each part comes from the query string when
    ''' that value is non-empty, otherwise from the previous hidden value through FnRetPageHdnVal,
    ''' so postbacks without a query string keep the earlier parts.
    ''' </summary>
    Private Function FnInitScrSessions()
        Try
            Dim loStrOldQryStrVal As String

            ' The old value must be saved before the field is overwritten, because every fallback
            ' below reads from it.
            loStrOldQryStrVal = HdnPageQryStrVal.Value
            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(loStrOldQryStrVal, FnPageQryStrVal.MID) & "|"
            End If
            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(loStrOldQryStrVal, FnPageQryStrVal.SCR) & "|"
            End If
            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(loStrOldQryStrVal, FnPageQryStrVal.MPT) & "|"
            End If
            If Request.QueryString("ACR") <> "" Then
                ' The last part gets no trailing separator.
                HdnPageQryStrVal.Value += Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(loStrOldQryStrVal, FnPageQryStrVal.ACR)
            End If
            ' HdnStrTag changes only when the rebuilt ACR part is non-empty, so a blank ACR leaves
            ' its earlier value in place.
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) <> "" Then HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reads Checked through late binding, so any object with a Checked property works. An object
    ''' without one raises a member-access error, which is rethrown.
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
    ''' Only the exact string "Y" checks the control; "y", "N", an empty string or anything else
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
    ''' Maps DBNull to "" for "String" or to 0 for the listed numeric type names, matching the type
    ''' name trimmed and case-insensitively. It then removes line breaks and trims, so the result is
    ''' text: a numeric null comes back as "0".
    ''' </summary>
    Public Function FnChkDBNull(ByVal strValue As Object, ByVal StrType As String) As Object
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
            ' Removing CR-LF pairs first and then lone CR and LF clears every kind of line break.
            ' For example, "ab" & vbCrLf & " c " & vbLf becomes "ab c " and then "ab c" after the
            ' trim.
            strValue = Replace(strValue, vbCrLf, "")
            strValue = Replace(strValue, vbCr, "")
            strValue = Replace(strValue, vbLf, "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' A missing CHILD parameter or "NO" gives False and "YES" gives True. Any other value leaves
    ''' IsChildPage as it was before the value is saved to ViewState.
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
            ViewState("IsChildPage") = CBool(IsChildPage)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The SCR part of the hidden query-string value prefixes the session keys. Nothing happens
    ''' unless both the toolbar-action key and the CALLED key exist. The operation tag is set before
    ''' the key string is replayed, because that replay runs toolbar actions.
    ''' </summary>
    Private Function FnGetItAction()
        Try
            Dim lostrScrKey As String
            lostrScrKey = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Session(lostrScrKey & "PrntTlBarAXN") IsNot Nothing Then
                If Session(lostrScrKey & "CALLED") IsNot Nothing Then
                    FnChangeColValues("evOprtnTag", Session(lostrScrKey & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(lostrScrKey & "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Turns each TBLOMTASK row with a non-blank CTLID into one FnTaskGroupsProp call line. Flag
    ''' columns are lower-cased and the control ID is kept as-is. Rows with a blank CTLID are
    ''' skipped entirely, focus column included. With no usable rows the result is Nothing, which
    ''' the caller's comparison with "" treats as empty.
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim loDtRow As DataRow
            Dim loStrScript As String
            Dim loStrEnable As String
            Dim loStrVisible As String
            Dim loStrReadOnly As String
            Dim loStrRowHide As String
            Dim loStrClearCtl As String
            Dim loStrCtlID As String
            Dim loStrFocusCtlId As String
            Dim li As Integer

            For li = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                loDtRow = dsFlds.Tables("TBLOMTASK").Rows(li)

                loStrCtlID = ""
                loStrCtlID = Trim(FnChkDBNull(loDtRow.Item("CTLID"), "String"))
                loStrEnable = LCase(Trim(FnChkDBNull(loDtRow.Item("ENABLE"), "String")))
                loStrVisible = LCase(Trim(FnChkDBNull(loDtRow.Item("VISIBLE"), "String")))
                loStrReadOnly = LCase(Trim(FnChkDBNull(loDtRow.Item("READONLY"), "String")))
                loStrRowHide = LCase(Trim(FnChkDBNull(loDtRow.Item("ROWHIDE"), "String")))
                loStrClearCtl = LCase(Trim(FnChkDBNull(loDtRow.Item("CLEARCTL"), "String")))
                loStrFocusCtlId = Trim(FnChkDBNull(loDtRow.Item("FOCUSTOCTRL"), "String"))

                If loStrCtlID <> "" Then
                    ' Example: CTLID TXTA, ENABLE Y, VISIBLE N and the other flags blank give
                    ' FnTaskGroupsProp('TXTA','y','n','','','') followed by a line break.
                    loStrScript = loStrScript & "FnTaskGroupsProp('" & loStrCtlID & "','" & loStrEnable & "','" & loStrVisible & "','" & loStrReadOnly & "','" & loStrRowHide & "','" & loStrClearCtl & "')" & vbCrLf
                    If loStrFocusCtlId <> "" Then
                        ' Each later row with a focus target overwrites this, so the last such row
                        ' decides both the saved value and the focus.
                        Me.ViewState("FocusToCtrl") = loStrFocusCtlId
                        SetFocus(loStrFocusCtlId)
                    End If
                End If

                loDtRow = Nothing
            Next
            Return loStrScript
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The script is stored in ViewState("OMTaskGroup") in both branches. The only difference is
    ''' whether ProcRegStartOMTask is told that a startup script named "OMTask" is already
    ''' registered. An empty script registers and stores nothing.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim lsStrScript As String
            Dim lostrScriptName As String

            lsStrScript = FnOMTaskGroupsProp(dsFlds)
            If lsStrScript <> "" Then

                lostrScriptName = "OMTask"
                If IsStartupScriptRegistered(lostrScriptName) = False Then

                    Me.ViewState("OMTaskGroup") = lsStrScript
                    ProcRegStartOMTask(lsStrScript, False)
                Else
                    Me.ViewState("OMTaskGroup") = lsStrScript
                    ProcRegStartOMTask(lsStrScript, True)

                End If

            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Finds the DETAIL/Table row whose PageCtlName equals StrName and writes ResValue into its
    ''' first PageCtlCaption, changing xmlDoc in place. It returns ResValue only when that write
    ''' happened, otherwise the caption passed in.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim lbFound As Boolean = False
            Dim loXmlNdLst As XmlNodeList
            Dim loXmlNd As XmlNode
            ' In VB a string compared with Nothing is compared as "", so an empty ResValue is
            ' skipped as well.
            If ResValue <> Nothing Then
                Dim strPath As String = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                loXmlNd = xmlDoc.SelectSingleNode(strPath)
                If Not IsNothing(loXmlNd) Then
                    loXmlNdLst = loXmlNd.ParentNode().SelectNodes("PageCtlCaption")
                    If loXmlNdLst.Count > 0 Then
                        loXmlNdLst.Item(0).InnerText = ResValue
                        lbFound = True
                    End If
                End If
            End If
            If lbFound Then
                Return ResValue
            Else
                Return strCaptn
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' evOMSessionValue holds comma-separated key|value pairs, and each pair with a non-empty key
    ''' is stored in Session. For example, "BrID|001,PrdID|L1" sets Session("BrID") to "001" and
    ''' Session("PrdID") to "L1". Empty entries, such as those left by a trailing comma, are
    ''' skipped.
    ''' </summary>
    Private Function FnAssgnSessValFrmOM()
        Try
            Dim lvar_Cntr As Integer
            Dim lStrParamSplitter() As String
            Dim lMaxArraySize As Integer
            Dim lStrSplitValue() As String
            If FnRtnColValue("evOMSessionValue") <> "" Then
                lStrParamSplitter = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                lMaxArraySize = lStrParamSplitter.Length - 1
                For lvar_Cntr = 0 To lMaxArraySize
                    If lStrParamSplitter(lvar_Cntr) <> "" Then
                        ReDim lStrSplitValue(2)
                        lStrSplitValue = FnSplit(lStrParamSplitter(lvar_Cntr), "|")
                        If lStrSplitValue(0) <> "" Then
                            Session(lStrSplitValue(0)) = lStrSplitValue(1)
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
    ''' Dispatches a control ID to the refill for that control and its list purpose. IDs not listed
    ''' do nothing.
    ''' </summary>
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Select Case CtlID
                Case "CBOCyID"
                    FnFillcombo(CBOCyID, "CurrID")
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
    ''' Moves a pending dynamic-toolbar change between the hidden field and ViewState. Normally, a
    ''' change whose first '#' part differs from the current ToolTxt is parked in ViewState and the
    ''' field is cleared. On the error-message path, a parked change whose first part equals ToolTxt
    ''' is put back and the parked copy is cleared. Example: a hidden value of "M#..." with ToolTxt
    ''' "A" is parked, and is restored later when the error path runs with ToolTxt "M".
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            If Not IsFrmErrMsg Then
                If HdnDynTlBrChange.Value <> "" Then
                    Dim lapstrDynTlbr() As String
                    lapstrDynTlbr = Split(HdnDynTlBrChange.Value, "#")
                    If lapstrDynTlbr(0) <> ToolTxt.Value Then
                        Me.ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If Me.ViewState("DynTlBar") <> "" Then
                    Dim lapstrDynTlbr() As String
                    lapstrDynTlbr = Split(Me.ViewState("DynTlBar"), "#")
                    If lapstrDynTlbr(0) = ToolTxt.Value Then
                        HdnDynTlBrChange.Value = Me.ViewState("DynTlBar")
                        Me.ViewState("DynTlBar") = ""
                    End If
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Saves the current selection, fetches the list for strPurpose and rebinds, then reapplies the
    ''' selection. Tables with two or more columns use column 0 as text and column 1 as value; a
    ''' single column serves as both. Items are cleared only when rows come back, so an empty result
    ''' keeps the old items.
    ''' </summary>
    Private Function FnFillChkList(ByVal ctrlName As CheckBoxList, ByVal strPurpose As String, ByVal HdnCtrl As HtmlInputHidden)
        Try
            Dim MydataSet As DataSet
            Dim j As Integer
            Dim lStrSelVal As String = ""
            lStrSelVal = FnGetFromChkLst(ctrlName) ' For maintaining the previous selction after control data binding
            Dim dtNow As DateTime = Now
            ' The timestamp is the date in Global_asax.DateFormat, two spaces, then the time of
            ' day, and it is set just before the list request is built.
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            MydataSet = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            If MydataSet.Tables.Count > 0 Then
                Dim dtTable As DataTable

                dtTable = MydataSet.Tables(0)
                If dtTable.Rows.Count > 0 Then
                    ctrlName.Items.Clear()
                    For j = 0 To dtTable.Rows.Count - 1
                        If dtTable.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(dtTable.Rows(j).Item(0), dtTable.Rows(j).Item(1)))
                        Else
                            ctrlName.Items.Add(New ListItem(dtTable.Rows(j).Item(0), dtTable.Rows(j).Item(0)))
                        End If
                    Next
                End If
                dtTable = Nothing
            End If
            ' When nothing was selected, the hidden control is left untouched.
            If lStrSelVal <> "" Then
                FnSetToChkLst(ctrlName, lStrSelVal, HdnCtrl)
            End If
        Catch
            Throw
        End Try
    End Function

    '    Added to change the Column type attribute
    Private Function FnChangeAttribute(ByVal HdnCtlName As String) As String
        ' Loads the XML into a DataSet, sets every column of the first table to element mapping
        ' and returns the DataSet's XML. Values held as attributes are therefore written as child
        ' elements. Blank input returns "" without parsing.
        Try
            If Trim(HdnCtlName) <> "" Then
                Dim lods As New DataSet
                Dim ldacCol As DataColumn
                lods = objTdll.FnXMLToDS(HdnCtlName, "")
                For Each ldacCol In lods.Tables(0).Columns
                    ldacCol.ColumnMapping = MappingType.Element
                Next
                ' Tables(0).DataSet is the DataSet itself, so every table is serialized even
                ' though only the first one's columns are remapped.
                HdnCtlName = lods.Tables(0).DataSet.GetXml
            Else
                HdnCtlName = ""
            End If
            Return HdnCtlName
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Unlike the checkbox-list fill, this always clears the list and puts a "&lt;Select&gt;" item
    ''' with an empty value first. An empty fetch therefore leaves only that item. The previous
    ''' value is then reselected if it is still present.
    ''' </summary>
    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Try
            Dim MydataSet As DataSet
            Dim j As Integer
            Dim lStrSelText As String = "<Select>"
            Dim lStrSelVal As String = ""
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            MydataSet = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            If Not IsNothing(ctrlName.SelectedItem) Then
                lStrSelText = ctrlName.SelectedItem.Text
                lStrSelVal = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If MydataSet.Tables.Count > 0 Then
                Dim dtTable As DataTable

                dtTable = MydataSet.Tables(0)
                If dtTable.Rows.Count > 0 Then
                    For j = 0 To dtTable.Rows.Count - 1
                        If dtTable.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(dtTable.Rows(j).Item(0), dtTable.Rows(j).Item(1)))
                        Else
                            ctrlName.Items.Add(New ListItem(dtTable.Rows(j).Item(0), dtTable.Rows(j).Item(0)))
                        End If
                    Next
                End If
                dtTable = Nothing
            End If
            ' If the previous value is no longer in the list, nothing is marked selected and the
            ' drop-down shows its first item, the "<Select>" entry.
            Dim lItmSel As ListItem = ctrlName.Items.FindByValue(FnChkDBNull(lStrSelVal, "String"))
            If Not IsNothing(lItmSel) Then lItmSel.Selected = True
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Joins the values of the selected items with "|" in list order. For example, items A, B, C
    ''' with A and C checked give "A|C". With nothing checked the result is "".
    ''' </summary>
    Public Function FnGetFromChkLst(ByVal ChkLstCtrl As CheckBoxList) As String
        Try
            Dim k As Integer
            Dim lStrSSnCntrlCse As String = ""
            For k = 0 To ChkLstCtrl.Items.Count - 1
                If ChkLstCtrl.Items(k).Selected Then
                    If Trim(lStrSSnCntrlCse) = "" Then
                        lStrSSnCntrlCse = ChkLstCtrl.Items(k).Value
                    Else
                        lStrSSnCntrlCse = Trim(lStrSSnCntrlCse) & "|" & ChkLstCtrl.Items(k).Value
                    End If
                End If
            Next
            Return lStrSSnCntrlCse
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies the string into the hidden control, clears all checks, then checks the first item
    ''' matching each "|" part. Parts with no matching item are ignored, and when item values repeat
    ''' only the first match is checked.
    ''' </summary>
    Public Function FnSetToChkLst(ByVal ChkLstCtrl As CheckBoxList, ByVal SelectedItems As String, ByVal HdnCtrl As HtmlInputHidden)
        Try
            Dim lArssStrSel() As String
            Dim li As Integer
            Dim lj As Integer
            Dim lUprBndValue As Integer
            Dim lUprBndForSSnSExist As Integer
            HdnCtrl.Value = SelectedItems
            lArssStrSel = Split(SelectedItems, "|")
            ChkLstCtrl.ClearSelection()
            lUprBndForSSnSExist = lArssStrSel.Length - 1
            lUprBndValue = ChkLstCtrl.Items.Count - 1
            For li = 0 To lUprBndForSSnSExist
                For lj = 0 To lUprBndValue
                    If lArssStrSel(li) = ChkLstCtrl.Items(lj).Value Then
                        ChkLstCtrl.Items(lj).Selected = True
                        Exit For
                    End If
                Next
            Next
        Catch
            Throw
        End Try
    End Function

#Region "URLEncryption Function"
    ''' <summary>
    ''' Splits the key string on StrSeperator. Parts 3, 4 and 5, when present, fill branch, product
    ''' and account; parts 0 and 1 and any beyond 5 are not used here. Part 2 selects the toolbar
    ''' action. Example: parts a, b, C, 001, L1, 9 set the three fields to 001, L1 and 9, set
    ''' ToolTxt to "C" and run action "M".
    ''' </summary>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim lastrKeySplit() As String
            Dim lacntr As Integer
            Dim lMaxArraySize As Integer
            lastrKeySplit = Split(KeyWords, StrSeperator)
            lMaxArraySize = lastrKeySplit.Length - 1
            For lacntr = 3 To lMaxArraySize
                Select Case lacntr
                    Case 3
                        TXTBrID.Text = lastrKeySplit(3)
                    Case 4
                        LBLPrdID.Text = lastrKeySplit(4)
                    Case 5
                        TXTAcctID.Text = lastrKeySplit(5)
                End Select
            Next lacntr
            ' The key fields are filled before the toolbar action runs, so the action sees them.
            If lastrKeySplit.Length > 2 Then
                Select Case lastrKeySplit(2)
                    Case "C"
                        ToolTxt.Value = lastrKeySplit(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = lastrKeySplit(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ' With fewer than two separators in KeyWords, only ToolTxt is set and FnToolbarActions is not
                ' called.
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Stores this page's key fields under the _LON keys and the lien-reference fields under the
    ''' plain BrID, PrdID and AcctID keys. ParentPgAction is the first letter of
    ''' ViewState("OprtnTagTemp"), or of evOprtnTag when that ViewState entry is empty, with "G"
    ''' stored as "N".
    ''' </summary>
    Public Function FnAsgnSessionVar()
        Try
            Session("BrID_LON") = TXTBrID.Text
            Session("PrdID_LON") = LBLPrdID.Text
            Session("AcctID_LON") = TXTAcctID.Text

            Session("BrID") = TXTBrID_SAM_tLienRefDet.Text
            Session("PrdID") = TXTPrdID_SAM_tLienRefDet.Text
            Session("AcctID") = TXTAcctID_SAM_tLienRefDet.Text
            Session("AccType") = HDNAccType.Value

            ' An empty string also equals Nothing here, so an empty temporary tag falls through to
            ' evOprtnTag.
            If ViewState("OprtnTagTemp") <> Nothing Then
                If Left(ViewState("OprtnTagTemp"), 1) = "G" Then
                    Session("ParentPgAction") = "N"
                Else
                    Session("ParentPgAction") = Left(ViewState("OprtnTagTemp"), 1)
                End If
            ElseIf Left(FnRtnColValue("evOprtnTag"), 1) = "G" Then
                Session("ParentPgAction") = "N"
            Else
                Session("ParentPgAction") = Left(FnRtnColValue("evOprtnTag"), 1)
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reverses the save on return. A "V" screen type forces view mode; otherwise the
    ''' ParentPgAction stored by FnAsgnSessionVar is restored. The action is written to evOprtnTag
    ''' before FnAssignToDataset runs.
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

End Class
