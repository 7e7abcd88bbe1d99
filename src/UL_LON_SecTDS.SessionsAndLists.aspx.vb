' Handles shared screen-state plumbing for the loan security page. It keeps the MID, SCR, MPT and
' ACR query values in one '|'-joined hidden field, converts check boxes to and from "Y"/"N", and
' cleans database values. It reloads drop-downs and check-box lists by purpose code while keeping
' the user's earlier choice. It turns TBLOMTASK rows into client script, and parses a
' separator-joined key string into the branch, product and account fields and the toolbar mode.
' FnAsgnSessionVar writes those fields and the mode into Session. FnRetSessionVar reads the mode
' back into ToolTxt and the evOprtnTag column.
Imports System.Web.UI.WebControls
Imports System.Data

Partial Public Class UL_LON_SecTDS
    Inherits System.Web.UI.Page


#Region "Reterive Query String Values and Processing"
    ' This function Captures this module Specific Query String Values passed and saved into Hidden fields 
    ' for subsequent usage.
    Private Function FnInitScrSessions()
        ' The hidden value is rebuilt in the fixed order MID|SCR|MPT|ACR, with no separator after
        ' ACR. The old value is saved first because the next assignment overwrites it. A part
        ' whose query key is missing or empty (VB treats Nothing as equal to "") is taken from
        ' FnRetPageHdnVal applied to the saved string.
        Try
            Dim strPrevPgQryStr = HdnPageQryStrVal.Value
            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") + "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(strPrevPgQryStr, FnPageQryStrVal.MID) + "|"
            End If

            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("SCR") + "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(strPrevPgQryStr, FnPageQryStrVal.SCR) + "|"
            End If

            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("MPT") + "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(strPrevPgQryStr, FnPageQryStrVal.MPT) + "|"
            End If

            If Request.QueryString("ACR") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(strPrevPgQryStr, FnPageQryStrVal.ACR)
            End If

            ' HdnStrTag changes only when the rebuilt ACR part is non-empty, so an empty ACR
            ' leaves its earlier value in place.
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) <> "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            End If

        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Retriving Check_Box_Control Value and Setting into Hidden Field"
    Private Function FnRtnBlnValue(ByVal Ctrl As Object) As String
        Try
            ' Ctrl is late-bound, so any object without a Checked member fails here at run time
            ' and the error is rethrown; only True yields "Y".
            If Ctrl.Checked = True Then
                Return "Y"
            Else
                Return "N"
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Setting Check_Box_Control Value"

    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        Try
            ' Only the exact string "Y" checks the control; any other value, including "" or
            ' Nothing, unchecks it.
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

#Region "Check Db Null"
    Public Function FnChkDBNull(ByVal strValue, ByVal StrType)
        Try
            ' The type name is trimmed and upper-cased. DBNull becomes "" for "String" and 0 for
            ' the four numeric names. Any other type name leaves the value untouched before the
            ' string conversion below.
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
            ' Windows line endings are removed first, then any lone CR or LF, so every line break
            ' is dropped. For example "A" & vbCrLf & "B " returns "AB", and a numeric 0 comes back
            ' as the string "0".
            strValue = Replace(CType(strValue, String), vbCrLf, "")
            strValue = Replace(CType(strValue, String), vbCr, "")
            strValue = Replace(CType(strValue, String), vbLf, "")
            Return Trim(CType(strValue, String))
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Verify Child Page"

    Private Function FnVerifyChildPage()
        Try

            ' A CHILD value other than exactly "YES" or "NO" matches no branch and keeps
            ' IsChildPage's current value, which is still copied to ViewState.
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

#Region "Reterive OM Task groups from Messege Table"

    Private Function FnGetItAction()
        Dim strCompID As String

        Try
            ' Session keys are prefixed with the SCR part of the hidden value, so each screen
            ' reads its own entries. Both the parent toolbar action and the CALLED key string must
            ' be present. The action is written to evOprtnTag before the key string sets the
            ' fields and toolbar mode.
            strCompID = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)

            If Session(strCompID & "PrntTlBarAXN") IsNot Nothing Then
                If Session(strCompID & "CALLED") IsNot Nothing Then
                    FnChangeColValues("evOprtnTag", Session(strCompID & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(strCompID & "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function


    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Dim OMTaskGroupName As String
        Try
            Dim intCount As Integer
            Dim CtlId As String
            Dim Enable As String
            Dim Visible As String
            Dim [ReadOnly] As String
            Dim RowHide As String
            Dim ClearCtl As String
            Dim FocusToCtrl As String

            ' Each row with a non-empty CTLID adds one script line. ENABLE, VISIBLE, READONLY,
            ' ROWHIDE and CLEARCTL are lower-cased, and blank or null values become ''. For
            ' example, CTLID "TXTAcctid" with ENABLE "N" and VISIBLE "Y" gives
            ' FnTaskGroupsProp('TXTAcctid','n','y','','',''). FOCUSTOCTRL is not part of the call;
            ' when several rows set it, the last non-empty one wins.
            For intCount = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                Dim TmpRow As DataRow = dsFlds.Tables("TBLOMTASK").Rows(intCount)
                CtlId = ""
                CtlId = Trim(CType(FnChkDBNull(TmpRow.Item("CTLID"), "String"), String))
                Enable = LCase(Trim(FnChkDBNull(TmpRow.Item("ENABLE"), "String")))
                Visible = LCase(Trim(FnChkDBNull(TmpRow.Item("VISIBLE"), "String")))
                [ReadOnly] = LCase(Trim(FnChkDBNull(TmpRow.Item("READONLY"), "String")))
                RowHide = LCase(Trim(FnChkDBNull(TmpRow.Item("ROWHIDE"), "String")))
                ClearCtl = LCase(Trim(FnChkDBNull(TmpRow.Item("CLEARCTL"), "String")))
                FocusToCtrl = Trim(FnChkDBNull(TmpRow.Item("FOCUSTOCTRL"), "String"))
                If CtlId <> "" Then
                    OMTaskGroupName = OMTaskGroupName & "FnTaskGroupsProp('" & CtlId & "','" & Enable & "','" & Visible & "','" & [ReadOnly] & "','" & RowHide & "','" & ClearCtl & "')" & vbCrLf
                    If FocusToCtrl <> "" Then
                        ViewState("FocusToCtrl") = FocusToCtrl
                    End If
                End If
                TmpRow = Nothing
            Next
            ' With no usable rows the result stays Nothing, which the caller's <> "" test treats
            ' as empty, so no script is registered.
            Return OMTaskGroupName
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim strOMTaskGroup As String
            strOMTaskGroup = FnOMTaskGroupsProp(dsFlds)
            If strOMTaskGroup <> "" Then
                ' Both branches keep the script in ViewState and register it. The second argument
                ' only records whether a startup script named "OMTask" was already registered.
                If Not IsStartupScriptRegistered("OMTask") Then
                    ViewState("OMTaskGroup") = strOMTaskGroup
                    ProcRegStartOMTask(strOMTaskGroup, False)
                Else
                    ViewState("OMTaskGroup") = strOMTaskGroup
                    ProcRegStartOMTask(strOMTaskGroup, True)
                End If
                ' ViewState keeps FocusToCtrl across postbacks, so a focus target from an earlier
                ' load is still applied when the current rows name none.
                If ViewState("FocusToCtrl") <> Nothing Then
                    SetFocus(CType(ViewState("FocusToCtrl"), String))
                End If
            End If
        Catch
            Throw
        End Try
    End Function


    Private Function FnAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Dim xmlNdLst As System.Xml.XmlNodeList
        Dim xmlNode As System.Xml.XmlNode
        Dim strPath As String
        Dim IsCaptnFound As Boolean
        Try
            IsCaptnFound = False
            ' A Nothing or empty ResValue skips the lookup. Otherwise the first PageCtlCaption
            ' beside the PageCtlName equal to StrName under DETAIL/Table is overwritten in the
            ' caller's document. ResValue is returned only when that write happened; otherwise the
            ' given caption is returned.
            If ResValue <> Nothing Then
                strPath = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                xmlNode = xmlDoc.SelectSingleNode(strPath)
                If Not IsNothing(xmlNode) Then
                    xmlNdLst = xmlNode.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNdLst.Count > 0 Then
                        xmlNdLst.Item(0).InnerText = ResValue
                        IsCaptnFound = True
                    End If
                End If
            End If
            If IsCaptnFound = True Then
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
                Dim array() As String
                Dim i As Integer
                Dim j As Integer
                Dim keyWords() As String
                ' evOMSessionValue holds comma-separated "key|value" entries. For example
                ' "BrID|001,Mode|E" sets Session("BrID") to "001" and Session("Mode") to "E".
                ' Empty entries and entries with an empty key are skipped, text after a second '|'
                ' is ignored, and an entry with no '|' has no element 1 and raises an exception.
                array = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                j = array.Length - 1
                For i = 0 To j
                    If array(i) <> "" Then
                        ReDim keyWords(2)
                        keyWords = FnSplit(array(i), "|")
                        If keyWords(0) <> "" Then
                            Session(keyWords(0)) = keyWords(1)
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
            ' VB's Split returns a one-element array holding "" for an empty input, so callers get
            ' an empty entry rather than an empty array.
            Return Split(Value, Splitter)
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Set Attributes for Controls that do not have any"
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            ' Maps a control ID to its list purpose code; IDs not listed here do nothing. The
            ' charge check-box list also passes HDNAcctCharge, which receives its restored
            ' selection.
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

#Region "Dynamic Toolbar Visible status After Error Msg"
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Dim strArr() As String
        Dim strarr1() As String
        Try
            ' In a normal call, a pending toolbar change whose first '#' part differs from the
            ' current ToolTxt mode is moved into ViewState and the hidden field is cleared. After
            ' an error message, it is moved back only if its first part equals ToolTxt. For
            ' example, "E#..." saved while the mode is "A" is restored later once ToolTxt is "E".
            If IsFrmErrMsg = False Then
                If HdnDynTlBrChange.Value <> "" Then
                    strArr = Split(HdnDynTlBrChange.Value, "#")
                    If strArr(0) <> ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    strarr1 = Split(ViewState("DynTlBar"), "#")
                    If strarr1(0) = ToolTxt.Value Then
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

#Region "Subroutine To FillCombo"

    Private Function FnFillChkList(ByVal ctrlName As CheckBoxList, ByVal strPurpose As String, ByVal HdnCtrl As System.Web.UI.HtmlControls.HtmlInputHidden)
        Dim ObjDataSet As DataSet
        Dim ObjDataTable As DataTable
        Dim intLoopCount As Integer
        Dim intLoopMax As Integer
        Try
            Dim StrPreviousSelection As String = ""
            ' The current selection is read before the list is reloaded, because Items.Clear
            ' discards it. If the source returns no rows, the old items stay, since the clear
            ' happens only when rows exist.
            StrPreviousSelection = FnGetFromChkLst(ctrlName)
            Dim dtNow As DateTime = Now
            ' evDateTime is refreshed with the current date and time just before the list request
            ' is built from ColnEntVar and dsFlds.
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            ObjDataSet = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            If ObjDataSet.Tables.Count > 0 Then
                ObjDataTable = ObjDataSet.Tables(0)
                If ObjDataTable.Rows.Count > 0 Then
                    ctrlName.Items.Clear()
                    intLoopMax = ObjDataTable.Rows.Count - 1
                    For intLoopCount = 0 To intLoopMax
                        ' With two or more columns, column 0 is the item text and column 1 its
                        ' value; a one-column table uses column 0 for both.
                        If ObjDataTable.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(ObjDataTable.Rows(intLoopCount)(0), ObjDataTable.Rows(intLoopCount)(1)))
                        Else
                            ctrlName.Items.Add(New ListItem(ObjDataTable.Rows(intLoopCount)(0), ObjDataTable.Rows(intLoopCount)(0)))
                        End If
                    Next
                End If
                ObjDataTable = Nothing
            End If
            If StrPreviousSelection <> "" Then
                ' Restoring also rewrites the hidden control, so it is left untouched when nothing
                ' was selected before.
                FnSetToChkLst(ctrlName, StrPreviousSelection, HdnCtrl)
            End If
        Catch
            Throw
        End Try
    End Function


    Private Function FnChangeAttribute(ByVal HdnCtlName As String) As String
        Try
            If Trim(HdnCtlName) <> "" Then
                Dim dsDYNSECOND As DataSet
                dsDYNSECOND = New DataSet
                ' Loads the XML held in the string and sets every column of the first table to
                ' element mapping. Returning the whole DataSet XML therefore emits those columns
                ' as child elements rather than attributes. A blank input returns "".
                dsDYNSECOND = objTdll.FnXMLToDS(HdnCtlName, "")
                Dim ColStr As DataColumn
                For Each ColStr In dsDYNSECOND.Tables(0).Columns
                    ColStr.ColumnMapping = System.Data.MappingType.Element
                Next ColStr
                HdnCtlName = dsDYNSECOND.Tables(0).DataSet.GetXml
            Else
                HdnCtlName = ""
            End If
            Return HdnCtlName
        Catch
            Throw
        End Try
    End Function

    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Dim StrSelectedText As String = "<Select>"
        Dim StrSelectedValue As String = ""
        Dim ObjDataSet As DataSet
        Dim ObjDataTable As DataTable
        Dim intLoopCount As Integer
        Dim intLoopMax As Integer
        Try
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            ObjDataSet = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            ' The earlier choice is read before Items.Clear. Unlike the check-box list, the combo
            ' is always cleared and given a "<Select>" entry with an empty value, even when no
            ' rows come back.
            If Not IsNothing(ctrlName.SelectedItem) Then
                StrSelectedText = ctrlName.SelectedItem.Text
                StrSelectedValue = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If ObjDataSet.Tables.Count > 0 Then
                ObjDataTable = ObjDataSet.Tables(0)
                If ObjDataTable.Rows.Count > 0 Then
                    intLoopMax = ObjDataTable.Rows.Count - 1
                    For intLoopCount = 0 To intLoopMax
                        If ObjDataTable.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(ObjDataTable.Rows(intLoopCount)(0), ObjDataTable.Rows(intLoopCount)(1)))
                        Else
                            ctrlName.Items.Add(New ListItem(ObjDataTable.Rows(intLoopCount)(0), ObjDataTable.Rows(intLoopCount)(0)))
                        End If
                    Next
                End If
                ObjDataTable = Nothing
            End If
            ' FindByValue returns Nothing when the earlier value is not among the new items, and
            ' the list then keeps its default first entry. With no earlier selection the empty
            ' value picks the "<Select>" entry.
            Dim ObjPrevItem As ListItem = ctrlName.Items.FindByValue(CType(FnChkDBNull(StrSelectedValue, "String"), String))
            If ObjPrevItem IsNot Nothing Then
                ObjPrevItem.Selected = True
            End If

        Catch
            Throw
        End Try
    End Function

    Public Function FnGetFromChkLst(ByVal ChkLstCtrl As CheckBoxList) As String

        Dim intLoopMax As Integer
        Dim intLoopCount As Integer
        Dim StrSelectionValue As String = ""
        Try
            ' Checked values are joined with '|' in list order. For example, items A, B and C with
            ' A and C checked give "A|C", and no checked items give "".
            intLoopMax = ChkLstCtrl.Items.Count - 1
            For intLoopCount = 0 To intLoopMax
                If ChkLstCtrl.Items(intLoopCount).Selected = True Then
                    If Trim(StrSelectionValue) = "" Then
                        StrSelectionValue = ChkLstCtrl.Items(intLoopCount).Value
                    Else
                        StrSelectionValue = Trim(StrSelectionValue) & "|" & ChkLstCtrl.Items(intLoopCount).Value
                    End If
                End If
            Next
            Return StrSelectionValue
        Catch
            Throw
        End Try
    End Function

    Public Function FnSetToChkLst(ByVal ChkLstCtrl As CheckBoxList, ByVal SelectedItems As String, ByVal HdnCtrl As System.Web.UI.HtmlControls.HtmlInputHidden)
        Dim StrArr() As String
        Dim intLoopMax As Integer
        Dim intLoopInnerMax As Integer
        Dim intLoopCount As Integer
        Dim intLoopInnerCount As Integer
        Try
            ' This is the inverse of FnGetFromChkLst. The hidden control gets the raw string even
            ' if some values no longer exist. Each part checks the first item with an equal value,
            ' and parts with no matching item are ignored.
            HdnCtrl.Value = SelectedItems
            StrArr = Split(SelectedItems, "|")
            ChkLstCtrl.ClearSelection()
            intLoopMax = StrArr.Length - 1
            intLoopInnerMax = ChkLstCtrl.Items.Count - 1
            For intLoopCount = 0 To intLoopMax
                For intLoopInnerCount = 0 To intLoopInnerMax
                    If StrArr(intLoopCount) = ChkLstCtrl.Items(intLoopInnerCount).Value Then
                        ChkLstCtrl.Items(intLoopInnerCount).Selected = True
                        Exit For
                    End If
                Next
            Next
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Retreive Value From String"

    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Dim StrArr() As String
        Dim intlen, intLoopCnt As Integer
        Dim strtooltext As String
        Try
            ' Parts 3, 4 and 5 of the split fill branch, product and account; parts 0 and 1 are
            ' not read here. The loop runs only up to the last index present, so a string with
            ' four parts sets the branch alone.
            StrArr = Split(KeyWords, StrSeperator)
            intlen = StrArr.Length - 1
            For intLoopCnt = 3 To intlen
                Select Case intLoopCnt
                    Case 3
                        TXTBrID.Text = StrArr(3).ToString
                    Case 4
                        LBLPrdID.Text = StrArr(4).ToString
                    Case 5
                        TXTAcctid.Text = StrArr(5).ToString
                End Select
            Next
            ' Element 2 is the mode, so it is read only from a split with three or more elements.
            ' A shorter string falls to mode "Z" without driving the toolbar.
            If StrArr.Length > 2 Then
                strtooltext = StrArr(2)
                Select Case strtooltext
                    ' Mode "C" is stored in ToolTxt as "C", but the toolbar is driven with "M". An
                    ' empty mode becomes "Z", and any other mode is passed through unchanged.
                    Case "C"
                        ToolTxt.Value = StrArr(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = StrArr(2)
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

#Region "Assign Session Variables"
    Public Function FnAsgnSessionVar()
        Dim BlnStat As Boolean
        Try
            ' The three key fields go into Session under "_LON" names for other pages to read.
            ' ParentPgAction is the first character of ViewState("OprtnTagTemp") if set, else of
            ' the evOprtnTag column, and a leading "G" becomes "N". For example, "GEN" gives "N"
            ' and "E1" gives "E".
            Session("BrID_LON") = TXTBrID.Text
            Session("PrdID_LON") = LBLPrdID.Text
            Session("AcctID_LON") = TXTAcctid.Text
            If ViewState("OprtnTagTemp") <> Nothing Then
                BlnStat = (Left(ViewState("OprtnTagTemp"), 1) = "G")
                If BlnStat = True Then
                    Session("ParentPgAction") = "N"
                Else
                    Session("ParentPgAction") = Left(ViewState("OprtnTagTemp"), 1)
                End If
            Else
                BlnStat = (Left(FnRtnColValue("evOprtnTag"), 1) = "G")
                If BlnStat = True Then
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

#Region "Return Session variable"
    Public Function FnRetSessionVar()


        Try
            ' Screen type "V" forces mode "V". Any other screen takes the mode that
            ' FnAsgnSessionVar stored, and that mode is written to evOprtnTag before
            ' FnAssignToDataset runs.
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
