#Region "Imports"
Imports System
Imports System.Xml
Imports System.Data
Imports System.Web
Imports System.IO
Imports System.Math
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Linq
Imports System.Configuration
Imports System.Web.Script.Serialization
Imports System.Web.UI.HtmlControls
Imports TTDataAccess.DBTxnLayer
Imports TTDataAccess.TransactionLayer
Imports TTDataAccess.TransactionObject
Imports OM_LOANS.LoanTxn
Imports DAL_LOANS.LoanDAL
Imports WELNONOFRW.FRW
Imports TTtext.FRW
Imports System.Web.UI.WebControls.WebControl
Imports TTDateWeb.VBScriptFn
#End Region

Partial Public Class UL_JewelLoan_View
    Inherits System.Web.UI.Page

#Region " Procedures for Initialising and Verifying Session Varaiables "

    ''' <summary>
    ''' Rebuilds HdnPageQryStrVal as four pipe-joined parts in the order MID|SCR|MPT|ACR. Each part
    ''' is taken from the query string when it is non-empty, and otherwise from the previous hidden
    ''' value through FnRetPageHdnVal, so the parts survive postbacks that carry no query string.
    ''' For example, a request with only MID and SCR keeps the old MPT and ACR parts.
    ''' </summary>
    Private Function FnInitScrSessions()
        Try


            Dim StrHdnPageQryStrVal As String

            ' The old hidden value is copied before the field is overwritten part by part. Every
            ' fallback below must read from this copy, not from the half-built new value.
            StrHdnPageQryStrVal = HdnPageQryStrVal.Value
            ''-- Retriving mode
            If Request.QueryString("MID") <> "" Then
                ' In VB a missing query parameter (Nothing) compares equal to "", so an absent MID
                ' falls to the Else branch just as an empty one does.
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrHdnPageQryStrVal, FnPageQryStrVal.MID) & "|"
            End If
            ''-- Retriving Screen Name
            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(StrHdnPageQryStrVal, FnPageQryStrVal.SCR) & "|"
            End If
            ''-- Retriving template path
            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(StrHdnPageQryStrVal, FnPageQryStrVal.MPT) & "|"
            End If

            ''-- Retriving access controls 
            If Request.QueryString("ACR") <> "" Then
                ' ACR is the last part, so no trailing "|" is appended here, unlike the three
                ' parts before it.
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(StrHdnPageQryStrVal, FnPageQryStrVal.ACR)
            End If

            ' HdnStrTag is only overwritten when the rebuilt ACR part is non-empty; otherwise it
            ' keeps whatever it already held.
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) <> "" Then HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
        Catch                                   ''-- if exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Ctrl is late-bound, so any object exposing a Checked property works. An object without one
    ''' raises at run time and is rethrown. Checked maps to "Y" and unchecked to "N", matching what
    ''' FnSetBlnValue reads back.
    ''' </summary>
    Private Function FnRtnBlnValue(ByVal Ctrl As Object) As String
        Try
            If Ctrl.Checked = True Then
                Return "Y"
            Else
                Return "N"
            End If
        Catch                                   ''-- if exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Only the exact string "Y" checks the control; "N", "" or any other value unchecks it.
    ''' </summary>
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        Try
            If CtrlValue = "Y" Then
                Ctrl.Checked = True
            Else
                Ctrl.Checked = False
            End If
        Catch                                   ''-- if exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Normalises a database value for display or comparison. StrType is trimmed and compared
    ''' case-insensitively. DBNull becomes "" for "String" and 0 for the integer and Double type
    ''' names. The value is then converted to a trimmed string with all line breaks removed, so
    ''' DBNull with "Int32" returns "0" and " ab" &amp; vbCrLf &amp; "cd " returns "abcd".
    ''' </summary>
    Public Function FnChkDBNull(ByVal strValue As Object, ByVal StrType As Object) 'or you can pass as object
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

            ' Combined CR+LF pairs are removed first, then any lone CR or LF, so every line-break
            ' form is stripped whichever way the text was stored.
            strValue = Replace(strValue, vbCrLf, "")
            strValue = Replace(strValue, vbCr, "")
            strValue = Replace(strValue, Chr(10), "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' A missing CHILD parameter means not a child page, and "YES" or "NO" set the flag explicitly.
    ''' Any other value leaves IsChildPage as it already was. The result is kept in ViewState for
    ''' later postbacks.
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
    ''' Session keys are prefixed with the SCR part of the hidden query value, so several screens
    ''' can hold their own entries side by side. Both the PrntTlBarAXN and CALLED entries must
    ''' exist. The parent toolbar action is written to evOprtnTag before ProcRetKeyFldValFrmSes
    ''' runs, because that call fills the key fields and fires a toolbar action.
    ''' </summary>
    Private Function FnGetItAction()
        Try
            Dim StrSesName As String
            StrSesName = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)

            If Not (Session(StrSesName & "PrntTlBarAXN") Is Nothing) Then
                If Not (Session(StrSesName & "CALLED") Is Nothing) Then
                    FnChangeColValues("evOprtnTag", Session(StrSesName & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(StrSesName & "CALLED"))
                End If
            End If
        Catch                                   ''-- if exception
            Throw
        End Try
    End Function

#End Region

#Region "Procedures for Setting Page attributes based on Page Access"

    ''' <summary>
    ''' Turns each TBLOMTASK row with a non-empty CTLID into one FnTaskGroupsProp(...) script line,
    ''' with the flags lowercased and the lines joined by CR+LF. For example, CTLID TXTAcctID with
    ''' ENABLE N, VISIBLE Y and the rest blank yields
    ''' FnTaskGroupsProp('TXTAcctID','n','y','','',''). When no row qualifies, the result is
    ''' Nothing, which the caller's &lt;&gt; "" test treats as empty.
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim StrRtnVal As String
            Dim DR As DataRow

            Dim StrCtlID As String
            Dim StrCtlEnable As String
            Dim StrCtlVisible As String
            Dim StrCtlReadonly As String
            Dim StrRowHide As String
            Dim StrClearCtl As String
            Dim StrFocusToCtrl As String

            Dim intLoop As Integer
            For intLoop = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                DR = dsFlds.Tables("TBLOMTASK").Rows(intLoop)

                StrCtlID = ""
                StrCtlID = Trim(FnChkDBNull(DR.Item("CTLID"), "String"))
                StrCtlEnable = LCase(Trim(FnChkDBNull(DR.Item("ENABLE"), "String")))
                StrCtlVisible = LCase(Trim(FnChkDBNull(DR.Item("VISIBLE"), "String")))
                StrCtlReadonly = LCase(Trim(FnChkDBNull(DR.Item("READONLY"), "String")))
                StrRowHide = LCase(Trim(FnChkDBNull(DR.Item("ROWHIDE"), "String")))
                StrClearCtl = LCase(Trim(FnChkDBNull(DR.Item("CLEARCTL"), "String")))
                ' The focus target is not lowercased because it is passed to SetFocus as a control
                ' ID.
                StrFocusToCtrl = Trim(FnChkDBNull(DR.Item("FOCUSTOCTRL"), "String"))

                If StrCtlID <> "" Then
                    StrRtnVal = StrRtnVal & "FnTaskGroupsProp('" & StrCtlID & "','" & StrCtlEnable & "','" & StrCtlVisible & "','" & StrCtlReadonly & "','" & StrRowHide & "','" & StrClearCtl & "')" & vbCrLf

                    ''-- Focus to Ctrl Asignments                                        
                    If StrFocusToCtrl <> "" Then
                        ' A later row with a focus target overwrites an earlier one, both in
                        ' ViewState and in the SetFocus call.
                        ViewState("FocusToCtrl") = StrFocusToCtrl
                        SetFocus(StrFocusToCtrl)

                    End If
                End If
                DR = Nothing
            Next
            Return StrRtnVal
        Catch       ''If Error Occurs
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Both branches keep the generated script in ViewState("OMTaskGroup"). The flag passed to
    ''' ProcRegStartOMTask tells it whether an "OMTask" startup script is already registered for
    ''' this request. An empty script registers nothing.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim strOMTaskGroup As String
            strOMTaskGroup = FnOMTaskGroupsProp(dsFlds)
            If strOMTaskGroup <> "" Then
                If Not IsStartupScriptRegistered("OMTask") Then
                    ViewState("OMTaskGroup") = strOMTaskGroup
                    ProcRegStartOMTask(strOMTaskGroup, False)
                Else
                    ViewState("OMTaskGroup") = strOMTaskGroup
                    ProcRegStartOMTask(strOMTaskGroup, True)
                End If
            End If
        Catch       ''If Error Occurs
            Throw
        End Try
    End Function

#End Region

#Region "Procedures for Setting DropDown Descriptions based on Dropdown Codes"


    ''' <summary>
    ''' Looks up the DETAIL/Table entry whose PageCtlName equals StrName and overwrites its first
    ''' PageCtlCaption with ResValue, modifying the caller's document in place. ResValue is returned
    ''' only when that write happens; an empty ResValue, an unknown name or a missing caption node
    ''' returns strCaptn unchanged.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim XMLNODELIST1 As XmlNodeList
            Dim XMLNODE1 As XmlNode
            Dim StrSearch As String
            Dim blnIsAsgned As Boolean
            blnIsAsgned = False

            ''--ResValue is the Control' Caption
            If ResValue <> vbNullString Then
                StrSearch = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                XMLNODE1 = xmlDoc.SelectSingleNode(StrSearch)
                If Not IsNothing(XMLNODE1) Then

                    XMLNODELIST1 = XMLNODE1.ParentNode.SelectNodes("PageCtlCaption")
                    If XMLNODELIST1.Count > 0 Then
                        XMLNODELIST1(0).InnerText = ResValue
                        blnIsAsgned = True
                    End If
                End If
            End If

            If blnIsAsgned Then
                Return ResValue
            Else
                Return strCaptn
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''-To Assign Sessions Values based on OMSessionValue
    Private Function FnAssgnSessValFrmOM()
        ' evOMSessionValue holds comma-separated name|value pairs. For example, "A|1,B|2" sets
        ' Session("A") = "1" and Session("B") = "2". Empty entries and entries with an empty name
        ' are skipped. Each non-empty entry needs a "|" so that Str(1) exists, and any text after
        ' a second "|" is ignored.
        Try
            Dim StrValues() As String

            Dim intCount As Integer
            Dim intLoop As Integer

            If FnRtnColValue("evOMSessionValue") <> "" Then
                StrValues = FnSplit(FnRtnColValue("evOMSessionValue"), ",")

                intCount = StrValues.Length - 1
                Dim Str() As String

                For intLoop = 0 To intCount
                    If StrValues(intLoop) <> "" Then
                        ReDim Str(2)
                        Str = FnSplit(StrValues(intLoop), "|")
                        If Str(0) <> "" Then
                            Session(Str(0)) = Str(1)
                        End If
                    End If
                Next
            End If
        Catch                                   ''If Error Occurs
            Throw
        End Try
    End Function

    ''' <summary>
    ''' A thin wrapper over VB Split. An empty Value yields a one-element array holding "", which is
    ''' why callers test each element for "".
    ''' </summary>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Return Split(Value, Splitter)
        Catch       'Error Section
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Maps a control ID to the list purpose used to reload it. IDs not listed here do nothing.
    ''' </summary>
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try

            Select Case CtlID
                Case "CBOJLOptionChg"
                    FnFillcombo(CBOJLOptionChg, "JLOpt")
                Case "CBOSplRateID"
                    FnFillcombo(CBOSplRateID, "SplRt")
                Case "CKLChargeId"
                    FnFillChkList(CKLChargeId, "AChrg", HDNAcctCharge)
                Case "CBOIntVariance"
                    FnFillcombo(CBOIntVariance, "IntVar")
            End Select
        Catch       ''If Error Occurs
            Throw
        End Try
    End Function

#End Region

#Region "Procedures for Disabling Control based on Record Modify Status"

    ''' <summary>
    ''' Moves the dynamic-toolbar string between the hidden field and ViewState, keyed on its first
    ''' "#" segment compared with the current mode in ToolTxt. On a normal pass, a string such as
    ''' "M#..." seen while ToolTxt is "A" is parked in ViewState and the field is cleared. On the
    ''' error-message pass, it is restored to the field only when ToolTxt is back to "M", and the
    ''' ViewState copy is then cleared.
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            If IsFrmErrMsg = False Then
                If Not (HdnDynTlBrChange.Value = "") Then
                    Dim strDyn() As String
                    strDyn = Split(HdnDynTlBrChange.Value, "#")
                    If Not (strDyn(0) = ToolTxt.Value) Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    Dim strDyn() As String
                    strDyn = Split(ViewState("DynTlBar"), "#")
                    If strDyn(0) = ToolTxt.Value Then
                        HdnDynTlBrChange.Value = ViewState("DynTlBar")
                        ViewState("DynTlBar") = ""
                    End If
                End If
            End If
        Catch       ''If Error Occurs
            Throw
        End Try
    End Function

#End Region

#Region "CheckBox List Control Related"

    ''' <summary>
    ''' The current selection is captured before the items are cleared and is reapplied afterwards.
    ''' Each row supplies text from column 0 and a value from column 1, or from column 0 when there
    ''' is only one column. If the service returns no rows, the existing items are kept. The hidden
    ''' control is only refreshed when something was selected.
    ''' </summary>
    Private Function FnFillChkList(ByVal ctrlName As CheckBoxList, ByVal strPurpose As String, ByVal HdnCtrl As HtmlControls.HtmlInputHidden)
        Try
            Dim dsReturn As DataSet
            Dim intCount As Integer

            Dim strSelectedItems As String = ""

            strSelectedItems = FnGetFromChkLst(ctrlName)
            Dim dtNow As DateTime = Now
            ' evDateTime is set just before the request XML is built from ColnEntVar and dsFlds,
            ' so the list request carries the current date (in Global_asax.DateFormat), two
            ' spaces, and the time of day.
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            dsReturn = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            If dsReturn.Tables.Count > 0 Then
                Dim dtTbl As DataTable
                dtTbl = dsReturn.Tables(0)

                If dtTbl.Rows.Count > 0 Then
                    ctrlName.Items.Clear()

                    For intCount = 0 To dtTbl.Rows.Count - 1
                        If dtTbl.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(dtTbl.Rows(intCount)(0), dtTbl.Rows(intCount)(1)))
                        Else
                            ctrlName.Items.Add(New ListItem(dtTbl.Rows(intCount)(0), dtTbl.Rows(intCount)(0)))
                        End If
                    Next
                End If
                dtTbl = Nothing
            End If

            If strSelectedItems <> "" Then FnSetToChkLst(ctrlName, strSelectedItems, HdnCtrl)
        Catch       'Error Section
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Loads the XML into a DataSet and remaps every column of its first table to Element. GetXml
    ''' then writes values held as attributes as child elements. Blank or whitespace-only input
    ''' returns "".
    ''' </summary>
    Private Function FnChangeAttribute(ByVal HdnCtlName As String) As String
        Try

            Dim dsData1 As DataSet
            Dim dcl As DataColumn

            If Trim(HdnCtlName) <> "" Then

                dsData1 = New DataSet
                dsData1 = objTdll.FnXMLToDS(HdnCtlName, "")
                For Each dcl In dsData1.Tables(0).Columns
                    dcl.ColumnMapping = MappingType.Element
                Next
                HdnCtlName = dsData1.Tables(0).DataSet.GetXml()
            Else
                HdnCtlName = ""
            End If
            Return HdnCtlName

        Catch       'Error Section
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Unlike FnFillChkList, the combo is always cleared and re-seeded with a "&lt;Select&gt;" item
    ''' whose value is "", even when the service returns no rows. The previous selection is then
    ''' reselected by value if it is still offered.
    ''' </summary>
    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Try
            'Take this string from resource
            Dim strDescList As String = "<Select>"
            Dim strCodeList As String
            Dim dsReturn As DataSet
            Dim intCount As Integer
            strCodeList = ""


            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            dsReturn = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            If Not (IsNothing(ctrlName.SelectedItem)) Then
                strDescList = ctrlName.SelectedItem.Text
                strCodeList = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If dsReturn.Tables.Count > 0 Then
                Dim dtTbl As DataTable
                dtTbl = dsReturn.Tables(0)
                If dtTbl.Rows.Count > 0 Then
                    For intCount = 0 To dtTbl.Rows.Count - 1
                        If dtTbl.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(dtTbl.Rows(intCount)(0), dtTbl.Rows(intCount)(1)))
                        Else
                            ctrlName.Items.Add(New ListItem(dtTbl.Rows(intCount)(0), dtTbl.Rows(intCount)(0)))
                        End If
                    Next
                End If
                dtTbl = Nothing
            End If
            ' When nothing was selected before, strCodeList is "". This matches the "<Select>"
            ' placeholder's value, so the placeholder becomes the selection.
            Dim objSelItem As ListItem = ctrlName.Items.FindByValue(FnChkDBNull(strCodeList, "String"))
            If Not IsNothing(objSelItem) Then objSelItem.Selected = True
        Catch       'Error Section
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The function name serves as the accumulator. Selected values are joined with "|" in item
    ''' order, so checking the first and third of items A, B, C gives "A|C". With nothing checked,
    ''' the result is "".
    ''' </summary>
    Public Function FnGetFromChkLst(ByVal ChkLstCtrl As System.Web.UI.WebControls.CheckBoxList) As String
        Try
            Dim inti As Integer
            FnGetFromChkLst = ""
            For inti = 0 To ChkLstCtrl.Items.Count - 1
                If ChkLstCtrl.Items(inti).Selected = True Then
                    If Trim(FnGetFromChkLst) = "" Then
                        FnGetFromChkLst = ChkLstCtrl.Items(inti).Value
                    Else
                        FnGetFromChkLst = Trim(FnGetFromChkLst) & "|" & ChkLstCtrl.Items(inti).Value
                    End If
                End If
            Next
        Catch       'Error Section
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The raw string is written to the hidden control before parsing, so the hidden field and the
    ''' list stay in step. Each "|" part selects the first item with an equal value. Parts that
    ''' match no item are ignored, so "A|X" against items A, B selects only A.
    ''' </summary>
    Public Function FnSetToChkLst(ByVal ChkLstCtrl As System.Web.UI.WebControls.CheckBoxList, ByVal SelectedItems As String, ByVal HdnCtrl As HtmlControls.HtmlInputHidden)
        Try
            HdnCtrl.Value = SelectedItems
            Dim Strvalue As String()
            Dim intSelCount As Integer
            Dim intCount As Integer
            Dim intLoop As Integer
            Dim intLoop1 As Integer
            Strvalue = Split(SelectedItems, "|")
            ChkLstCtrl.ClearSelection()
            intCount = Strvalue.Length - 1
            intSelCount = ChkLstCtrl.Items.Count - 1
            For intLoop = 0 To intCount
                For intLoop1 = 0 To intSelCount
                    If Strvalue(intLoop) = ChkLstCtrl.Items(intLoop1).Value Then
                        ChkLstCtrl.Items(intLoop1).Selected = True
                        Exit For
                    End If
                Next
            Next
        Catch       'Error Section
            Throw
        End Try
    End Function

#End Region

#Region "Procedures for Setting Session Variables for Key Fields"

    ''' <summary>
    ''' Splits the key string by StrSeperator. Parts 3, 4 and 5 fill the branch, product and account
    ''' fields, and part 2 is the toolbar mode. For example, parts [s0, s1, "C", "01", "P1", "1001"]
    ''' fill "01", "P1" and "1001", set ToolTxt to "C" and run the modify action "M".
    ''' </summary>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try

            Dim StrKyFld() As String                ''-- Key fields delimited by |

            Dim intLoop As Integer                  ''-- loop variable
            Dim intCount As Integer                 ''-- Holds Length of the Array
            Dim StrActTag As String                 ''-- To Retrun For which ToolBar Action
            StrKyFld = Split(KeyWords, StrSeperator)
            intCount = StrKyFld.Length - 1
            ' Starting at 3 and stopping at the array end means a short string leaves the
            ' remaining fields untouched; parts after 5 are ignored.
            For intLoop = 3 To intCount
                Select Case intLoop
                    Case 3
                        TXTBrID.Text = StrKyFld(3)    '' BrID
                    Case 4
                        LBLPrdID.Text = StrKyFld(4) '' PrdID
                    Case 5
                        TXTAcctID.Text = StrKyFld(5) '' AcctID


                End Select

            Next

            ' With three or more parts a toolbar action always runs, and an empty mode is treated
            ' as "Z". With fewer parts, ToolTxt is set but no action is executed.
            If StrKyFld.Length > 2 Then
                StrActTag = StrKyFld(2)

                If StrActTag = "C" Then             ''-- If It is Enquiry

                    ToolTxt.Value = StrKyFld(2)
                    FnToolbarActions("M", True)
                ElseIf StrActTag = "" Then
                    ToolTxt.Value = "Z"
                    FnToolbarActions("Z", True)
                Else

                    ToolTxt.Value = StrKyFld(2)
                    FnToolbarActions(ToolTxt.Value, True)     ''-- Execute the Function based on the Mode
                End If
            Else

                ToolTxt.Value = "Z"                 ''-- If There is only ScreenName|Mode  then Initializing  with ZView
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Setting Session Variables while navigating to other Screens"

    ''' <summary>
    ''' Publishes the key fields under *_LON session keys and records the parent's mode in
    ''' ParentPgAction for FnRetSessionVar to read back. The mode is the first character of
    ''' OprtnTagTemp when that is set, otherwise of evOprtnTag. "G" is mapped to "N", so "G..."
    ''' gives "N" and "M..." gives "M".
    ''' </summary>
    Public Function FnAsgnSessionVar()

        Try

            Session("BrID_LON") = TXTBrID.Text '' BrID
            Session("PrdID_LON") = LBLPrdID.Text '' PrdID
            Session("AcctID_LON") = TXTAcctID.Text '' AcctID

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

        Catch                                   ''-- if exception
            Throw
        End Try
    End Function

#End Region

#Region "Returing Session values"

    ''THIS IS RETRIEVE FUNCTION AFTER VALIDATION
    Public Function FnRetSessionVar()

        ' A "V" screen type always forces mode "V". Other screens resume the mode the parent
        ' stored in ParentPgAction. evOprtnTag is updated before FnAssignToDataset so that the
        ' dataset picks up the restored mode.
        Try
            If StrScrType = "V" Then
                ToolTxt.Value = "V"
            Else
                ToolTxt.Value = Session("ParentPgAction")
            End If
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            FnAssignToDataset()

        Catch                                   ''-- if exception
            Throw
        End Try
    End Function

#End Region

End Class
