#Region "Imports"
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Math
Imports System.Web
Imports System.Xml
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports WELNONO.Colln
Imports WELNONO.Utility
#End Region

Partial Public Class UL_SecuredLoan_View
    Inherits System.Web.UI.Page

#Region "Variable Declarations"

#End Region

    ' SECTION : OBLIGATOR FUNCTIONS FOR UNDERLYING AND SECURITY STARTS

    Private Function FnInitScrSessions()
        ' The hidden field is rebuilt on every call as four pipe-separated parts in the order
        ' MID|SCR|MPT|ACR, with no trailing separator after ACR. Each part comes from the query
        ' string when it is non-empty and otherwise from the previous hidden value. For example,
        ' ?MID=10&SCR=S1&MPT=P&ACR=X gives "10|S1|P|X", and a later postback without a query
        ' string keeps each part from the earlier value.
        Try
            ' The old value is captured first because each Else branch reads from it while
            ' HdnPageQryStrVal.Value is being overwritten piece by piece.
            Dim StrFrmHidVal As String = HdnPageQryStrVal.Value

            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrFrmHidVal, FnPageQryStrVal.MID) & "|"
            End If

            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrFrmHidVal, FnPageQryStrVal.SCR) & "|"
            End If

            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("MPT") & "|"
            Else

                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrFrmHidVal, FnPageQryStrVal.MPT) & "|"
            End If

            If Request.QueryString("ACR") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrFrmHidVal, FnPageQryStrVal.ACR)
            End If

            ' HdnStrTag is only overwritten when the rebuilt ACR part is non-empty, so an empty
            ' ACR leaves its earlier value in place.
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) <> "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Ctrl is untyped and late-bound, so any object exposing a Checked property can be passed; the
    ''' state is returned as the flag "Y" or "N".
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
    ''' This is the reverse of FnRtnBlnValue: only the value "Y" checks the control, and any other
    ''' value, including an empty string, unchecks it.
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
    ''' The type name is matched after trimming and upper-casing, so "string" and " String " both
    ''' select the first case. DBNull becomes "" for String and 0 for the numeric names. The result
    ''' then has CR/LF removed and is trimmed, so it comes back as text. For example, DBNull with
    ''' "Int32" yields "0", and " AB" &amp; vbCrLf &amp; "C " yields "ABC".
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
            strValue = Replace(strValue, ControlChars.CrLf, "")
            strValue = Replace(strValue, Chr(13), "")
            strValue = Replace(strValue, Chr(10), "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' When CHILD is absent the page is treated as not a child. "YES" and "NO" set the flag
    ''' explicitly, and any other value leaves IsChildPage as it was. The result is copied to
    ''' ViewState so later postbacks can read it without the query string.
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
    ''' Session keys are prefixed with the screen id taken from the SCR part of the hidden field, so
    ''' each screen has its own keys. Both the parent toolbar action and the CALLED entry must be
    ''' present. The operation tag is set to the parent's action before ProcRetKeyFldValFrmSes
    ''' reloads the key fields and runs the toolbar action.
    ''' </summary>
    Private Function FnGetItAction()
        Try
            Dim StrScrId As String
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)

            If Not Session(StrScrId & "PrntTlBarAXN") Is Nothing Then
                If Not Session(StrScrId & "CALLED") Is Nothing Then
                    Call FnChangeColValues("evOprtnTag", Session(StrScrId & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(StrScrId & "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Builds client script with one FnTaskGroupsProp call per TBLOMTASK row that has a non-empty
    ''' CTLID; each call sits on its own CRLF-terminated line. Attribute values are lower-cased and
    ''' the control id keeps its case. For example, CTLID=TXTAcctID, ENABLE=N, VISIBLE=Y and the
    ''' rest null yield FnTaskGroupsProp('TXTAcctID','n','y','','',''). When no row qualifies, Ctrl
    ''' is never assigned and Nothing is returned, which callers comparing with "" treat as empty.
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        'Calling Name Items from fields Collection
        Dim Ctrl As String
        Dim StrCtrlID As String
        Dim strAtrEnable As String
        Dim strAtrVisible As String
        Dim strAtrReadOnly As String
        Dim strAtrRowHide As String
        Dim strAtrClear As String
        Dim strFocusToCtrl As String
        Dim DRow As DataRow

        Dim IntLoopCntr As Integer
        Try
            For IntLoopCntr = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1


                DRow = dsFlds.Tables("TBLOMTASK").Rows(IntLoopCntr)
                StrCtrlID = ""

                StrCtrlID = Trim(FnChkDBNull(DRow("CTLID"), "String"))
                strAtrEnable = LCase(Trim(FnChkDBNull(DRow("ENABLE"), "String")))
                strAtrVisible = LCase(Trim(FnChkDBNull(DRow("VISIBLE"), "String")))
                strAtrReadOnly = LCase(Trim(FnChkDBNull(DRow("READONLY"), "String")))
                strAtrRowHide = LCase(Trim(FnChkDBNull(DRow("ROWHIDE"), "String")))
                strAtrClear = LCase(Trim(FnChkDBNull(DRow("CLEARCTL"), "String")))
                strFocusToCtrl = Trim(FnChkDBNull(DRow("FOCUSTOCTRL"), "String"))

                If StrCtrlID <> "" Then
                    Ctrl = Ctrl & "FnTaskGroupsProp('" & StrCtrlID & "','" & strAtrEnable & "','" & strAtrVisible & "','" & strAtrReadOnly & "','" _
                                & strAtrRowHide & "','" & strAtrClear & "')" & ControlChars.CrLf
                    ' When several rows name a focus control, the last qualifying row wins,
                    ' because each one overwrites the same ViewState entry.
                    If strFocusToCtrl <> "" Then
                        ViewState("FocusToCtrl") = strFocusToCtrl
                    End If
                End If

            Next

            Return Ctrl
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' The generated script is kept in ViewState and passed to ProcRegStartOMTask. The second
    ''' argument is True when a startup script under the key "OMTask" is already registered for this
    ''' request. Focus is applied afterwards only if some focus target is stored; because ViewState
    ''' persists, that target may come from an earlier request.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try


            Dim strOmTaskGroup As String = FnOMTaskGroupsProp(dsFlds)

            If strOmTaskGroup <> "" Then

                If IsStartupScriptRegistered("OMTask") = False Then
                    ViewState("OMTaskGroup") = strOmTaskGroup
                    ProcRegStartOMTask(strOmTaskGroup, False)
                Else
                    ViewState("OMTaskGroup") = strOmTaskGroup
                    ProcRegStartOMTask(strOmTaskGroup, True)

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
    ''' Finds the DETAIL/Table node whose PageCtlName equals StrName and overwrites its first
    ''' PageCtlCaption with ResValue. The change is made on the passed document itself. ResValue is
    ''' returned only when that overwrite happened; otherwise strCaptn comes back unchanged. An
    ''' empty ResValue compares equal to Nothing, so it never replaces a caption.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Dim blnIsCaptn As Boolean = False
        Dim xmlNdLst As XmlNodeList
        Dim xmlNod As XmlNode
        Dim stritem As String
        Try
            If ResValue <> Nothing Then
                stritem = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                xmlNod = xmlDoc.SelectSingleNode(stritem)
                If Not IsNothing(xmlNod) Then
                    xmlNdLst = xmlNod.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNdLst.Count > 0 Then
                        xmlNdLst.Item(0).InnerText = ResValue
                        blnIsCaptn = True
                    End If
                End If
            End If
            If blnIsCaptn = True Then
                Return ResValue
            Else
                Return strCaptn
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' evOMSessionValue holds comma-separated name|value pairs. For example, "A|1,B|2" sets
    ''' Session("A")="1" and Session("B")="2". Empty entries, such as one left by a trailing comma,
    ''' are skipped. A pair with an empty name is ignored. Each non-empty entry must contain "|",
    ''' because index 1 is read without a length check and the resulting error is rethrown.
    ''' </summary>
    Private Function FnAssgnSessValFrmOM()

        Dim strOMSessionValue() As String
        Dim IntLoopCntr, IntArrLen As Integer
        Dim strNVPair() As String

        Try
            If FnRtnColValue("evOMSessionValue") <> "" Then


                strOMSessionValue = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                IntArrLen = strOMSessionValue.Length - 1

                For IntLoopCntr = 0 To IntArrLen
                    If strOMSessionValue(IntLoopCntr) <> "" Then
                        ReDim strNVPair(2)
                        ' The ReDim above is replaced here by the array FnSplit returns; text
                        ' after a second "|" in a pair is not used.
                        strNVPair = FnSplit(strOMSessionValue(IntLoopCntr), "|")
                        If strNVPair(0) <> "" Then
                            Session(strNVPair(0)) = strNVPair(1)

                        End If

                    End If

                Next

            End If
        Catch
            Throw
        End Try
    End Function

    ' Splits the Value based on the Seperator passed and Returns the array
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            ' With an empty Value, Split returns a one-element array holding "", not an empty
            ' array.
            Return Split(Value, Splitter)
        Catch
            Throw
        End Try
    End Function

    ' Passes the control to the OM to get the actions to be peformed on Postback for Child Controls 
    ' Fills Child Controls
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        ' Control ids not listed in this Select fall through and nothing is refilled. The charge
        ' check list is refilled together with HDNAcctCharge, which receives the restored
        ' selection.
        Try
            Select Case CtlID

                Case "CBOSanctnAuth"
                    FnFillcombo(CBOSanctnAuth, "SANAUTH")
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
    'purpose: To update the Modify Status value entered previously before leaving the screen
    '         OR To Throw a dialog box indicating that the Modify Status of the record will be lost   
    '         if not submitted.
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        ' HdnDynTlBrChange holds "#"-separated fields whose first field is compared with the
        ' current toolbar action in ToolTxt. On a normal call, a pending change for a different
        ' action is moved into ViewState and the hidden field is cleared. On the error path, the
        ' saved value is put back only if its action matches the current one. For example, "M#..."
        ' is saved while ToolTxt is "A" and restored once ToolTxt is "M" again.
        Dim FieldValues() As String

        Try
            If IsFrmErrMsg = False Then
                If HdnDynTlBrChange.Value <> "" Then
                    FieldValues = Split(HdnDynTlBrChange.Value, "#")
                    If FieldValues(0) <> ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    Dim FieldsValues() As String
                    FieldsValues = Split(ViewState("DynTlBar"), "#")
                    If FieldsValues(0) = ToolTxt.Value Then
                        HdnDynTlBrChange.Value = ViewState("DynTlBar")
                        ViewState("DynTlBar") = ""
                    End If
                    Exit Function
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    ' Passes the Systemcodes to fill the checklist , Sets Charges SubProcess

    Private Function FnFillChkList(ByVal ctrlName As CheckBoxList, ByVal strPurpose As String, ByVal HdnCtrl As HtmlInputHidden)
        ' The current selection is read before the list is refilled so it can be reapplied
        ' afterwards; FnSetToChkLst also writes it into HdnCtrl. Items are cleared only when the
        ' returned table has rows, so an empty result leaves the old items in place. The first
        ' column is the text, and the second column is the value when present; otherwise the text
        ' is used for both.
        Dim DSList As DataSet
        Dim DtRow As DataTable
        Dim intRowCount As Integer
        Dim StrSelCtrl As String = ""
        Try

            StrSelCtrl = FnGetFromChkLst(ctrlName)

            Dim dtNow As DateTime = Now
            ' The request timestamp is the date in Global_asax.DateFormat, two spaces, then the
            ' time of day; it is set before the collection is serialised for the list request.
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)


            DSList = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString _
                                                            (ColnEntVar, dsFlds, StrErrMsg)), "")

            If DSList.Tables.Count > 0 Then
                DtRow = DSList.Tables(0)
                If DtRow.Rows.Count > 0 Then
                    ctrlName.Items.Clear()
                    For intRowCount = 0 To DtRow.Rows.Count - 1
                        If DtRow.Columns.Count > 1 Then

                            ctrlName.Items.Add(New ListItem(CStr(DtRow.Rows(intRowCount).Item(0)), CStr(DtRow.Rows(intRowCount).Item(1))))
                        Else
                            ctrlName.Items.Add(New ListItem(CStr(DtRow.Rows(intRowCount).Item(0)), CStr(DtRow.Rows(intRowCount).Item(0))))

                        End If
                    Next
                End If
            End If
            If StrSelCtrl <> "" Then
                FnSetToChkLst(ctrlName, StrSelCtrl, HdnCtrl)
            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Parses the XML string into a DataSet and switches every column of the first table to element
    ''' mapping, so GetXml writes each field as a child element rather than an attribute.
    ''' Tables(0).DataSet is the same DataSet, so the whole set is serialised. Blank or
    ''' whitespace-only input returns "" without parsing.
    ''' </summary>
    Private Function FnChangeAttribute(ByVal HdnCtlName As String) As String
        Try
            If Trim(HdnCtlName) <> "" Then
                Dim lbldataset As DataSet = New DataSet
                Dim lblCol As DataColumn
                lbldataset = objTdll.FnXMLToDS(HdnCtlName, "")
                For Each lblCol In lbldataset.Tables(0).Columns
                    lblCol.ColumnMapping = MappingType.Element
                Next
                HdnCtlName = lbldataset.Tables(0).DataSet.GetXml
            Else
                HdnCtlName = ""
            End If

            Return HdnCtlName

        Catch
            Throw
        End Try
    End Function

    ' Passes the SystemCodes to fill the Combo and also select the relevent Item 
    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Dim DSList As DataSet
        Dim DtRow As DataTable
        Dim strSelectStr As String = "<Select>"
        Dim strSelectVal As String = ""
        Dim intRowCount As Integer

        Try

            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            DSList = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString _
                                                                (ColnEntVar, dsFlds, StrErrMsg)), "")
            If Not IsNothing(ctrlName.SelectedItem) Then
                strSelectStr = ctrlName.SelectedItem.Text
                strSelectVal = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If DSList.Tables.Count > 0 Then
                DtRow = DSList.Tables(0)
                If DtRow.Rows.Count > 0 Then
                    For intRowCount = 0 To DtRow.Rows.Count - 1
                        If DtRow.Columns.Count > 1 Then

                            ctrlName.Items.Add(New ListItem(CStr(DtRow.Rows(intRowCount).Item(0)), CStr(DtRow.Rows(intRowCount).Item(1))))
                        Else
                            ctrlName.Items.Add(New ListItem(CStr(DtRow.Rows(intRowCount).Item(0)), CStr(DtRow.Rows(intRowCount).Item(0))))

                        End If
                    Next
                End If

            End If
            ' The saved value passes through FnChkDBNull, which trims it and removes line breaks
            ' before the lookup by value.
            Dim itmSelected As ListItem = ctrlName.Items.FindByValue(FnChkDBNull(strSelectVal, "String"))
            If Not itmSelected Is Nothing Then
                itmSelected.Selected = True
            End If

        Catch
            Throw
        End Try
    End Function
    ' Takes the Collection name for which the index is required

    Public Function FnGetFromChkLst(ByVal ChkLstCtrl As CheckBoxList) As String
        Try
            Dim intLp As Integer
            Dim strSelectedList As String = ""
            For intLp = 0 To ChkLstCtrl.Items.Count - 1
                If ChkLstCtrl.Items(intLp).Selected Then
                    If Trim(strSelectedList) = "" Then
                        strSelectedList = ChkLstCtrl.Items(intLp).Value
                    Else
                        strSelectedList = Trim(strSelectedList) & "|" & ChkLstCtrl.Items(intLp).Value
                    End If
                End If
            Next

            Return strSelectedList
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The raw string is stored in the hidden control before parsing. All current checks are
    ''' cleared, and then for each "|" token the first item with an equal value is checked. Tokens
    ''' with no match are ignored. An empty string yields a single "" token, which only matches an
    ''' item whose value is empty.
    ''' </summary>
    Public Function FnSetToChkLst(ByVal ChkLstCtrl As CheckBoxList, ByVal SelectedItems As String, ByVal HdnCtrl As HtmlInputHidden)
        Try
            Dim arrSelectedItems() As String

            HdnCtrl.Value = SelectedItems
            arrSelectedItems = Split(SelectedItems, "|")
            Dim intLpArr, intLpCBox, intCBCnt, intArrCnt As Integer

            ChkLstCtrl.ClearSelection()
            intArrCnt = arrSelectedItems.Length - 1
            intCBCnt = ChkLstCtrl.Items.Count - 1
            For intLpArr = 0 To intArrCnt
                For intLpCBox = 0 To intCBCnt
                    If arrSelectedItems(intLpArr) = ChkLstCtrl.Items(intLpCBox).Value Then
                        ChkLstCtrl.Items(intLpCBox).Selected = True
                        Exit For
                    End If
                Next
            Next


        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' KeyWords is split on StrSeperator. Positions 3, 4 and 5 fill branch, product and account, so
    ''' a shorter array fills fewer fields and positions past 5 are ignored. Position 2 is the
    ''' action code.
    ''' </summary>
    Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Dim IntIdx As Integer
        Dim IntIdx1 As Integer
        Dim ArrKeyWrds() As String

        Try
            ArrKeyWrds = Split(KeyWords, StrSeperator)
            IntIdx1 = ArrKeyWrds.Length - 1

            For IntIdx = 3 To IntIdx1
                Select Case IntIdx
                    Case 3
                        TXTBrID.Text = ArrKeyWrds(3).ToString
                    Case 4
                        LBLPrdID.Text = ArrKeyWrds(4).ToString
                    Case 5
                        TXTAcctID.Text = ArrKeyWrds(5).ToString

                End Select
            Next

            If ArrKeyWrds.Length > 2 Then
                ' "C" is kept in ToolTxt, but the toolbar is driven as "M". An empty code becomes
                ' "Z". With fewer than three parts ToolTxt is set to "Z" without calling
                ' FnToolbarActions.
                Select Case ArrKeyWrds(2)
                    Case "C"
                        ToolTxt.Value = ArrKeyWrds(2)
                        Call FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        Call FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = ArrKeyWrds(2)
                        Call FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Publishes the key fields under the _LON session keys and stores the first character of the
    ''' operation tag as the parent action. A temporary tag in ViewState takes priority over
    ''' evOprtnTag. A leading "G" is stored as "N", so "GX" gives "N" and "M1" gives "M".
    ''' </summary>
    Public Function FnAsgnSessionVar()
        Try
            Session("BrID_LON") = TXTBrID.Text
            Session("PrdID_LON") = LBLPrdID.Text
            Session("AcctID_LON") = TXTAcctID.Text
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
    ''' View screens always come back in "V" mode; other screens take the parent action saved by
    ''' FnAsgnSessionVar. ToolTxt must be set before it is copied into evOprtnTag, which is done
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
            Call FnAssignToDataset()

        Catch
            Throw
        End Try
    End Function

End Class
