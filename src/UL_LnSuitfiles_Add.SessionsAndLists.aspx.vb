' Keeps one entry screen's state in step across requests by moving values between the query
' string, hidden fields, ViewState, Session and bound controls. FnInitScrSessions rebuilds the
' pipe-delimited screen value ("MID|SCR|MPT|ACR"), and FnGetItAction reads its SCR part to build
' Session keys, so the first must run before the second. Drop-down and check-list fillers fetch
' rows per purpose code through the shared request objects, then restore the earlier selection.
' FnOMTaskGroupsProp turns task-group rows into client script that FnGetOMTaskGroup registers.
' FnAsgnSessionVar stores key fields and a one-letter parent action in Session, and
' FnRetSessionVar reads that action back.
Imports System.Web.UI
Imports System.Xml
Imports System.Web.UI.WebControls
Partial Public Class UL_LnSuitfiles_Add
    Inherits System.Web.UI.Page

#Region " VARIABLE DECLARATION"
#End Region

#Region " Page Initialisation Functions"


#Region " FnInitScrSessions "
    ''' <summary>
    ''' Rebuilds HdnPageQryStrVal in the fixed order MID, SCR, MPT, ACR, each followed by "|" except
    ''' the last. Each part comes from the query string when present. Otherwise it is whatever
    ''' FnRetPageHdnVal yields for that key from the earlier hidden value, so a postback without a
    ''' query string keeps the earlier parts.
    ''' </summary>
    Private Function FnInitScrSessions()
        Try
            ' The old value is captured before the hidden field is overwritten. Without it, every
            ' fallback below would read the partly rebuilt string instead of the previous one.
            Dim strTmp As String = HdnPageQryStrVal.Value 'Value is read from session page variable
            '<Parsing Pagequerystring And Saving Its Value To Hidden Variable >
            ' The Order of the Querystring 
            ' MID = Menu id, SCR = Screen id, ACR = Action tag,    MPT = Parent Name (this is added later on)

            ' Modified on 20070924 for logging Enhancement
            If Not Request.QueryString("MID") = "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(strTmp, FnPageQryStrVal.MID) & "|"
            End If
            ' changes end here
            If Not Request.QueryString("SCR") = "" Then ' Changed for Logging Enhancement
                HdnPageQryStrVal.Value &= Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(strTmp, FnPageQryStrVal.SCR) & "|"
            End If

            If Not Request.QueryString("MPT") = "" Then ' Changed for Logging Enhancement
                HdnPageQryStrVal.Value &= Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(strTmp, FnPageQryStrVal.MPT) & "|"
            End If

            If Not Request.QueryString("ACR") = "" Then ' Changed for Logging Enhancement
                HdnPageQryStrVal.Value &= Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(strTmp, FnPageQryStrVal.ACR)
            End If
            '<End Of Parsing Pagequerystring>
            If Not FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) = "" Then ' Changed for Logging Enhancement
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)

            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnRtnBlnValue"
    ''' <summary>
    ''' Reads Checked through late binding, so any control with that property works. An object
    ''' without it raises an error, which is rethrown. Checked gives "Y" and unchecked gives "N".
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
#End Region

#Region "FnSetBlnValue"
    ''' <summary>
    ''' Only the exact text "Y" checks the control. Any other value, including "y", "" or Nothing,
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
#End Region

#Region "FnChkDBNull"
    ''' <summary>
    ''' The type name is trimmed and compared without regard to case. DBNull becomes "" for "String"
    ''' and 0 for the four numeric names, and any other type name leaves the value as it is. The
    ''' result is always a string from Replace and Trim, so a numeric null comes back as "0".
    ''' </summary>
    Function FnChkDBNull(ByVal strValue, ByVal StrType)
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
            '22915
            strValue = Replace(strValue, vbCrLf, "")
            strValue = Replace(strValue, vbCr, "")
            strValue = Replace(strValue, vbLf, "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "'FnVerifyChildPage: "
    ''' <summary>
    ''' A missing CHILD parameter means not a child page, and only the exact values "YES" and "NO"
    ''' change the flag. Any other value keeps IsChildPage as it was. The result is copied to
    ''' ViewState in every case.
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
            Me.ViewState("IsChildPage") = IsChildPage
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnGetItAction"
    ''' <summary>
    ''' The Session keys are prefixed with the screen id taken from HdnPageQryStrVal, so
    ''' FnInitScrSessions must have filled that field first. Nothing happens unless both
    ''' "PrntTlBarAXN" and "CALLED" exist for this screen. When they do, the parent toolbar action
    ''' becomes evOprtnTag and the key fields are loaded from the CALLED string.
    ''' </summary>
    Private Function FnGetItAction()
        Try
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)

            If Not Session(strScrId & "PrntTlBarAXN") Is Nothing Then
                If Not Session(strScrId & "CALLED") Is Nothing Then
                    FnChangeColValues("evOprtnTag", CStr(Session(strScrId & "PrntTlBarAXN")), False)
                    ProcRetKeyFldValFrmSes(CStr(Session(strScrId & "CALLED")))
                End If
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region " FnOMTaskGroupsProp "
    ''' <summary>
    ''' Appends one FnTaskGroupsProp call, followed by a line break, for each TBLOMTASK row with a
    ''' non-empty CTLID. The flags are lower-cased but the control id keeps its case. Example: a row
    ''' with CTLID "TXTAcctID", ENABLE "N", VISIBLE "Y" and CLEARCTL "Y" adds
    ''' FnTaskGroupsProp('TXTAcctID','n','y','','','y'). With no qualifying rows the result is
    ''' Nothing, which callers compare equal to "".
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim inti As Integer
            Dim dr As DataRow
            Dim strCtlId, strFocusTocntrlid As String
            Dim sCmdString As String
            Dim strRowHide As String
            Dim strReadonly As String
            Dim strVisible As String
            Dim strEnable As String
            Dim strClrContr As String
            For inti = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                dr = dsFlds.Tables("TBLOMTASK").Rows(inti)
                strCtlId = ""
                strCtlId = Trim(FnChkDBNull(dr("CTLID"), "String"))
                strEnable = LCase(Trim(FnChkDBNull(dr("ENABLE"), "String")))
                strVisible = LCase(Trim(FnChkDBNull(dr("VISIBLE"), "String")))
                strReadonly = LCase(Trim(FnChkDBNull(dr("READONLY"), "String")))
                strRowHide = LCase(Trim(FnChkDBNull(dr("ROWHIDE"), "String")))
                strClrContr = LCase(Trim(FnChkDBNull(dr("CLEARCTL"), "String")))
                strFocusTocntrlid = Trim(FnChkDBNull(dr("FOCUSTOCTRL"), "String"))
                If (Not strCtlId = "") Then
                    sCmdString = sCmdString & "FnTaskGroupsProp('" & strCtlId & "','" & strEnable & "','" & strVisible & "','" & strReadonly & "','" & strRowHide & "','" & strClrContr & "')" & vbCrLf 'strClrContr clears the content of the control before setting or clearing readonly, visible and disabled properties
                    If Not strFocusTocntrlid = "" Then
                        ' When several rows name a focus target, the last qualifying row wins. The
                        ' value is not cleared when no row names one.
                        Me.ViewState("FocusToCtrl") = strFocusTocntrlid
                    End If
                End If
                dr = Nothing
            Next
            Return sCmdString
        Catch
            Throw
        End Try
    End Function
#End Region

#Region " FnGetOMTaskGroup "
    ''' <summary>
    ''' The script is kept in ViewState "OMTaskGroup" in both branches. The second argument tells
    ''' ProcRegStartOMTask whether a startup script under the key "OMTask" is already registered.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim StrCntrlstring As String = FnOMTaskGroupsProp(dsFlds)
            If Not StrCntrlstring = "" Then
                If Not IsStartupScriptRegistered("OMTask") Then
                    Me.ViewState("OMTaskGroup") = StrCntrlstring
                    ProcRegStartOMTask(StrCntrlstring, False)
                Else
                    Me.ViewState("OMTaskGroup") = StrCntrlstring
                    ProcRegStartOMTask(StrCntrlstring, True)

                End If
                ' FocusToCtrl is never cleared here, so a focus target saved on an earlier request
                ' still applies when the current rows name none.
                If Me.ViewState("FocusToCtrl") <> Nothing Then
                    SetFocus(CStr(Me.ViewState("FocusToCtrl")))
                End If
            End If
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "FnAsgnCaptn"
    ''' <summary>
    ''' Changes the XML document in place. It takes the first Table under DETAIL whose PageCtlName
    ''' equals StrName and overwrites that table's first PageCtlCaption with ResValue. ResValue =
    ''' Nothing is also true for "", so an empty value skips the lookup. The new caption is returned
    ''' only when a node was updated; otherwise strCaptn comes back unchanged.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim blnFound As Boolean = False
            If Not ResValue = Nothing Then
                Dim strNodePath As String = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                Dim objNode As XmlNode = xmlDoc.SelectSingleNode(strNodePath)
                If Not IsNothing(objNode) Then
                    Dim objDynNodes As XmlNodeList = objNode.ParentNode.SelectNodes("PageCtlCaption")
                    If objDynNodes.Count > 0 Then
                        objDynNodes.Item(0).InnerText = ResValue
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
#Region "FnAssgnSessValFrmOM"
    ''' <summary>
    ''' evOMSessionValue holds comma-separated "key|value" pairs. Example: "BrID|01,AcctID|778" sets
    ''' Session("BrID") to "01" and Session("AcctID") to "778". Empty pairs and pairs with an empty
    ''' key are skipped. A pair with no "|" has no second element, and the resulting index error is
    ''' rethrown.
    ''' </summary>
    Private Function FnAssgnSessValFrmOM()
        Try
            If Not FnRtnColValue("evOMSessionValue") = "" Then
                Dim strSessInfo() As String = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                Dim intCnt, intTmp As Integer
                intTmp = strSessInfo.Length - 1
                For intCnt = 0 To intTmp
                    If Not strSessInfo(intCnt) = "" Then
                        ' The fixed size is replaced by Split's result, so any text after a second
                        ' "|" is ignored.
                        Dim strInfo(2) As String
                        strInfo = FnSplit(strSessInfo(intCnt), "|")
                        If Not strInfo(0) = "" Then
                            Session(strInfo(0)) = strInfo(1)
                        End If
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnSplit"
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '<Procedure Name    : Split                                      >
    '<Comment           : Function to split string and returns string>
    '<                     Array                                      > 
    '<Created On        : 29-Aug-2006                                >
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Return Split(Value, Splitter)
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnCtlSpecTasks"
    ''' <summary>
    ''' Maps a control id to the purpose code used to reload that control's list. The match is
    ''' case-sensitive, and an unknown id does nothing.
    ''' </summary>
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Select Case CtlID
                Case Is = "CBOSanctnAuth"
                    FnFillcombo(CBOSanctnAuth, "SANAUTH")
                Case Is = "CBOCyID"
                    FnFillcombo(CBOCyID, "CurrID")
                Case Is = "CBOSplRateID"
                    FnFillcombo(CBOSplRateID, "SplRt")
                Case Is = "CKLChargeId"
                    FnFillChkList(CKLChargeId, "AChrg", HDNAcctCharge)
                Case Is = "CBOIntVariance"
                    FnFillcombo(CBOIntVariance, "IntVar")
                Case Is = "CBOMortBy"
                    FnFillcombo(CBOMortBy, "MortBy")
            End Select
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnRecModifyStatus"
    ''' <summary>
    ''' HdnDynTlBrChange holds a "#"-separated value whose first part is compared with the current
    ''' toolbar action in ToolTxt. On the normal path, a pending change for a different action is
    ''' parked in ViewState "DynTlBar" and the hidden field is cleared. On the error-message path it
    ''' is moved back once ToolTxt again matches its first part.
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            If IsFrmErrMsg = False Then
                If Not HdnDynTlBrChange.Value = "" Then
                    Dim strDynAry() As String = Split(HdnDynTlBrChange.Value, "#")
                    If Not strDynAry(0) = ToolTxt.Value Then
                        Me.ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                ' ViewState returns Object, and a missing "DynTlBar" entry compares as empty here,
                ' so the branch is skipped.
                If Me.ViewState("DynTlBar") <> "" Then
                    Dim strDynAry() As String = Split(Me.ViewState("DynTlBar"), "#")
                    If strDynAry(0) = ToolTxt.Value Then
                        HdnDynTlBrChange.Value = Me.ViewState("DynTlBar")
                        Me.ViewState("DynTlBar") = ""
                    End If
                End If
            End If

        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnFillChkList"
    ''' <summary>
    ''' Remembers the selected values, stamps evDateTime, then asks for the purpose's list rows. The
    ''' items are rebuilt only when a table with rows comes back, so an empty result keeps the old
    ''' items. Column 0 is the text, and column 1, when present, is the value; otherwise column 0 is
    ''' both.
    ''' </summary>
    Private Function FnFillChkList(ByVal ctrlName As CheckBoxList, ByVal strPurpose As String, ByVal HdnCtrl As System.Web.UI.HtmlControls.HtmlInputHidden)
        Try

            Dim strCode As String = ""
            strCode = FnGetFromChkLst(ctrlName)

            Dim dtNow As DateTime = Now
            ' The stamp is the date in Global_asax.DateFormat, two spaces, then the time of day.
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim MyDataSet As DataSet
            MyDataSet = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")

            If MyDataSet.Tables.Count > 0 Then '23862
                Dim dtbl As DataTable = MyDataSet.Tables(0)
                If dtbl.Rows.Count > 0 Then

                    ctrlName.Items.Clear()

                    Dim i As Int32
                    For i = 0 To dtbl.Rows.Count - 1
                        If dtbl.Columns.Count > 1 Then
                            ctrlName.Items.Add(New System.Web.UI.WebControls.ListItem(dtbl.Rows(i)(0), dtbl.Rows(i)(1)))
                        Else
                            ctrlName.Items.Add(New System.Web.UI.WebControls.ListItem(dtbl.Rows(i)(0), dtbl.Rows(i)(0)))
                        End If
                    Next
                End If
                dtbl = Nothing
            End If
            ' The earlier values are reselected and copied to HdnCtrl only when something was
            ' selected before. With no earlier selection, HdnCtrl keeps its old value.
            If Not strCode = "" Then
                FnSetToChkLst(ctrlName, strCode, HdnCtrl)
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "'FnChangeAttribute"

    ''' <summary>
    ''' Loads the XML into a DataSet and sets every column of the first table to Element mapping, so
    ''' GetXml writes those values as child elements instead of attributes. Other tables keep their
    ''' mapping but are still written out. Blank or whitespace input returns "".
    ''' </summary>
    Private Function FnChangeAttribute(ByVal HdnCtlName As String) As String
        Try
            If Not Trim(HdnCtlName) = "" Then
                Dim objds As DataSet
                Dim col As DataColumn

                objds = New DataSet()
                ''' Added To remove the Serialization while Saving

                objds = objTdll.FnXMLToDS(HdnCtlName, "")

                For Each col In objds.Tables(0).Columns
                    col.ColumnMapping = MappingType.Element
                Next

                HdnCtlName = objds.Tables(0).DataSet.GetXml
            Else
                HdnCtlName = ""
            End If
            Return HdnCtlName
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnFillcombo"
    ''' <summary>
    ''' Unlike FnFillChkList, the list is always cleared and restarted with a "&lt;Select&gt;" item
    ''' whose value is "". An empty or missing result therefore leaves only that placeholder.
    ''' </summary>
    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Try
            Dim strCode As String = "<Select>" ' added 26Jun08
            Dim strCodeDesc As String = ""
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim MyDataSet As DataSet
            MyDataSet = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")

            If Not IsNothing(ctrlName.SelectedItem) Then
                strCode = ctrlName.SelectedItem.Text
                strCodeDesc = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ctrlName.Items.Add(New System.Web.UI.WebControls.ListItem("<Select>", "")) 'After saving one record, also unable to add a second record without logging out.


            If MyDataSet.Tables.Count > 0 Then
                Dim dtbl As DataTable = MyDataSet.Tables(0)

                If dtbl.Rows.Count > 0 Then

                    Dim i As Int32
                    For i = 0 To dtbl.Rows.Count - 1

                        If dtbl.Columns.Count > 1 Then
                            ctrlName.Items.Add(New System.Web.UI.WebControls.ListItem(dtbl.Rows(i)(0), dtbl.Rows(i)(1)))
                        Else
                            ctrlName.Items.Add(New System.Web.UI.WebControls.ListItem(dtbl.Rows(i)(0), dtbl.Rows(i)(0)))
                        End If
                    Next
                End If
                dtbl = Nothing
            End If
            ' The earlier selection is restored by value when that value is still in the
            ' reloaded list. An empty value reselects the "<Select>" placeholder.
            Dim objSelItem As System.Web.UI.WebControls.ListItem = ctrlName.Items.FindByValue(FnChkDBNull(strCodeDesc, "String"))
            If Not IsNothing(objSelItem) Then
                objSelItem.Selected = True
            End If

        Catch
            Throw
        End Try
    End Function
#End Region
#Region "FnGetFromChkLst"
    ''' <summary>
    ''' Joins the values of the selected items with "|" in list order. Example: selected values "A"
    ''' and "C" give "A|C", and no selection gives "".
    ''' </summary>
    Function FnGetFromChkLst(ByVal ChkLstCtrl As CheckBoxList) As String
        Try
            Dim intloop As Integer
            Dim strRoles As String = ""
            For intloop = 0 To ChkLstCtrl.Items.Count - 1
                If ChkLstCtrl.Items(intloop).Selected Then

                    If Trim(strRoles) = "" Then
                        strRoles = ChkLstCtrl.Items(intloop).Value
                    Else
                        strRoles = Trim(strRoles) & "|" & ChkLstCtrl.Items(intloop).Value
                    End If
                End If
            Next

            Return strRoles
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnSetToChkLst"
    ''' <summary>
    ''' The raw string is written to HdnCtrl before any matching is done. Each "|" part selects the
    ''' first item whose value equals it exactly. Parts with no match are ignored, and an empty
    ''' string selects nothing after ClearSelection.
    ''' </summary>
    Public Function FnSetToChkLst(ByVal ChkLstCtrl As CheckBoxList, ByVal SelectedItems As String, ByVal HdnCtrl As System.Web.UI.HtmlControls.HtmlInputHidden)
        Try
            HdnCtrl.Value = SelectedItems
            Dim ArrSelItems() As String = Split(SelectedItems, "|")
            Dim intCount, IntCnt1 As Integer


            ChkLstCtrl.ClearSelection()
            For intCount = 0 To ArrSelItems.Length - 1

                For IntCnt1 = 0 To ChkLstCtrl.Items.Count - 1
                    If ArrSelItems(intCount) = ChkLstCtrl.Items(IntCnt1).Value Then
                        ChkLstCtrl.Items(IntCnt1).Selected = True
                        Exit For
                    End If
                Next
                Continue For
            Next
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "ProcRetKeyFldValFrmSes"
    ''' <summary>
    ''' Parts 3, 4 and 5 of the split string fill the branch, product and account boxes; fewer parts
    ''' leave the missing boxes unchanged, and parts after 5 are ignored. Part 2 is the action. "C"
    ''' stores "C" but runs the toolbar action "M", an empty action becomes "Z", and with fewer than
    ''' three parts ToolTxt becomes "Z" without running any toolbar action. Example:
    ''' "x~y~C~01~LN~123", if "~" were the separator, sets the boxes to 01, LN and 123 and runs "M".
    ''' </summary>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim arrfld() As String
            arrfld = Split(KeyWords, StrSeperator)
            Dim intCnt, intTemp As Integer

            For intCnt = 3 To arrfld.Length - 1
                Select Case intCnt
                    Case 3
                        TXTBrID.Text = arrfld(3).ToString
                    Case 4
                        TXTPrdID.Text = arrfld(4).ToString
                    Case 5
                        TXTAcctID.Text = arrfld(5).ToString
                End Select
            Next
            Dim strAction As String
            If arrfld.Length > 2 Then
                strAction = arrfld(2)
                If strAction = "C" Then
                    ToolTxt.Value = arrfld(2)
                    FnToolbarActions("M", True)
                Else
                    If strAction = "" Then
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Else
                        ToolTxt.Value = arrfld(2)
                        FnToolbarActions(ToolTxt.Value, True)
                    End If
                End If
            Else
                ToolTxt.Value = "Z"
            End If

        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnAsgnSessionVar"
    ''' <summary>
    ''' ViewState "OprtnTagTemp" is used when present; otherwise evOprtnTag is used. Only its first
    ''' letter is stored, with "G" stored as "N". FnRetSessionVar reads this "ParentPgAction" back.
    ''' </summary>
    Public Function FnAsgnSessionVar()
        Try
            Session("BrID_LON") = TXTBrID.Text
            Session("PrdID_LON") = TXTPrdID.Text
            Session("AcctID_LON") = TXTAcctID.Text

            If Me.ViewState("OprtnTagTemp") <> Nothing Then
                If Left(Me.ViewState("OprtnTagTemp"), 1) = "G" Then
                    Session("ParentPgAction") = "N"
                Else
                    Session("ParentPgAction") = Left(Me.ViewState("OprtnTagTemp"), 1)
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
#End Region

#Region "FnRetSessionVar"
    ''' <summary>
    ''' Screen type "V" always forces "V"; any other type restores the stored parent action. ToolTxt
    ''' is set first because evOprtnTag is copied from it before FnAssignToDataset runs.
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

#End Region
End Class
