' Helpers for this page that carry screen parameters across postbacks, turn data rows into client
' script and list items, and move key values between Session and controls. FnInitScrSessions
' rebuilds the hidden "MID|SCR|MPT|ACR" string, and FnGetItAction later reads the screen id back
' from it, so it must run first. List-filling methods stamp evDateTime, request list rows for a
' purpose code through objOMan and rebuild the control while keeping the user's selection. State
' is shared through HdnPageQryStrVal, ViewState keys such as FocusToCtrl and DynTlBar, and Session
' keys prefixed with the screen id.
Imports System.Web
Imports System.Web.UI.WebControls
Imports WELNONOFRW
Imports System.Xml
Imports System
Imports System.Configuration
Imports System.Web.HttpServerUtility
Imports System.Data
Imports System.Xml.XPath

Partial Public Class UL_JewelLoan_Add
    Inherits System.Web.UI.Page

#Region "Common Implementation Strategies"

#Region "Screen Initialize Function"

    ''' <summary>
    ''' Builds HdnPageQryStrVal as MID, SCR, MPT and ACR joined by "|". Each part comes from the
    ''' query string when it is non-empty, otherwise from the value the hidden field held on entry,
    ''' so a postback without a query string keeps the earlier parts. For example,
    ''' ?MID=5&amp;SCR=S1&amp;MPT=X&amp;ACR=A gives "5|S1|X|A".
    ''' </summary>
    Private Function FnInitScrSessions()
        Try
            ' The entry value is captured before any part is overwritten, because every fallback
            ' lookup below reads this copy and not the field being rebuilt.
            Dim StrPageQryStr As String = HdnPageQryStrVal.Value

            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrPageQryStr, FnPageQryStrVal.MID) & "|"
            End If

            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrPageQryStr, FnPageQryStrVal.SCR) & "|"
            End If

            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrPageQryStr, FnPageQryStrVal.MPT) & "|"
            End If

            ' ACR is the last part, so no separator is appended after it.
            If Request.QueryString("ACR") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrPageQryStr, FnPageQryStrVal.ACR)
            End If

            ' HdnStrTag changes only when ACR is non-empty; otherwise it keeps whatever it held
            ' before.
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) <> "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            End If

        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Code related to checkbox setting"

    ''' <summary>
    ''' Ctrl is late bound, so any object with a Checked property works; returns "Y" when checked
    ''' and "N" otherwise.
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
    ''' Only the exact string "Y" checks the control; "y", "" or any other value clears it.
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

#Region "Function to check NULL value in Controls"

    ''' <summary>
    ''' The type name is trimmed and compared case-insensitively. DBNull becomes "" for String and 0
    ''' for Int16, Int32, Int64 and Double; the result is then returned as trimmed text.
    ''' </summary>
    Function FnChkDBNull(ByVal strValue, ByVal StrType)
        Try
            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    If IsDBNull(strValue) Then strValue = ""

                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) Then strValue = 0

            End Select

            ' All CR and LF characters are stripped, so multi-line text is joined; for example "
            ' A" & vbCrLf & "B " returns "AB".
            strValue = Replace(strValue, Chr(13) & Chr(10), "")
            strValue = Replace(strValue, Chr(13), "")
            strValue = Replace(strValue, Chr(10), "")

            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Reads CHILD from the query string: when it is absent IsChildPage is False, "YES" gives True
    ''' and "NO" gives False. Any other value leaves IsChildPage unchanged, and the result is always
    ''' stored in ViewState("IsChildPage").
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

#Region "Code regarding while coming from Account Parameters page"

    ''' <summary>
    ''' Acts only when both "&lt;SCR&gt;PrntTlBarAXN" and "&lt;SCR&gt;CALLED" exist in Session. The
    ''' parent toolbar action is copied into evOprtnTag first, and then the CALLED string is split
    ''' into the key fields and the toolbar mode.
    ''' </summary>
    Private Function FnGetItAction()
        Try
            Dim StrScrID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Not Session(StrScrID & "PrntTlBarAXN") Is Nothing Then
                If Not Session(StrScrID & "CALLED") Is Nothing Then
                    FnChangeColValues("evOprtnTag", Session(StrScrID & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(StrScrID & "CALLED"))
                End If
            End If

            Return Nothing
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Function To GetCtrlEventProperty"
    ''' <summary>
    ''' Emits one FnTaskGroupsProp(...) call per TBLOMTASK row with a non-empty CTLID, each ending
    ''' in vbCrLf. The flag values are lowercased but CTLID keeps its case. For example, CTLID
    ''' "TXTBrID", ENABLE "N", VISIBLE "Y" and the rest null give
    ''' "FnTaskGroupsProp('TXTBrID','n','y','','','')". With no qualifying rows the result is
    ''' Nothing.
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim StrOMTaskGroups As String
            Dim I As Integer

            For I = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                With dsFlds.Tables("TBLOMTASK").Rows(I)

                    Dim StrCtlID, StrEnable, StrVis, StrReadOnly, StrRowHide, StrClearCtrlVal, StrFocusToCtrl As String
                    StrCtlID = ""
                    StrCtlID = Trim(FnChkDBNull(.Item("CTLID"), "String"))
                    StrEnable = LCase(Trim(FnChkDBNull(.Item("ENABLE"), "String")))
                    StrVis = LCase(Trim(FnChkDBNull(.Item("VISIBLE"), "String")))
                    StrReadOnly = LCase(Trim(FnChkDBNull(.Item("READONLY"), "String")))
                    StrRowHide = LCase(Trim(FnChkDBNull(.Item("ROWHIDE"), "String")))
                    StrClearCtrlVal = LCase(Trim(FnChkDBNull(.Item("CLEARCTL"), "String")))

                    StrFocusToCtrl = Trim(FnChkDBNull(.Item("FOCUSTOCTRL"), "String"))

                    If StrCtlID <> "" Then
                        StrOMTaskGroups += "FnTaskGroupsProp('" & StrCtlID & "','" & StrEnable & "','" _
                                            & StrVis & "','" & StrReadOnly & "','" & StrRowHide & "','" _
                                            & StrClearCtrlVal & "')" & vbCrLf
                        ' FOCUSTOCTRL is not part of the script; later rows overwrite earlier
                        ' ones, so focus goes to the last non-empty value.
                        If StrFocusToCtrl <> "" Then
                            ViewState("FocusToCtrl") = StrFocusToCtrl
                        End If
                    End If
                End With
            Next

            Return StrOMTaskGroups

        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Function to GetCtrlEvents From XML"

    ''' <summary>
    ''' A Nothing or empty script skips everything. Otherwise the script is kept in
    ''' ViewState("OMTaskGroup") and passed to ProcRegStartOMTask, whose flag is True when a startup
    ''' script keyed "OMTask" is already registered.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim strOMTaskGroup As String
            strOMTaskGroup = FnOMTaskGroupsProp(dsFlds)
            If strOMTaskGroup <> "" Then
                If IsStartupScriptRegistered("OMTask") = False Then
                    ViewState("OMTaskGroup") = strOMTaskGroup
                    ProcRegStartOMTask(strOMTaskGroup, False)
                Else
                    ViewState("OMTaskGroup") = strOMTaskGroup
                    ProcRegStartOMTask(strOMTaskGroup, True)
                End If

                ' FocusToCtrl is never cleared here, so a value stored on an earlier request can
                ' still set the focus.
                If ViewState("FocusToCtrl") <> Nothing Then
                    SetFocus(ViewState("FocusToCtrl"))
                End If
            End If


        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Function to Assiganing Caption"

    ''' <summary>
    ''' When ResValue is non-empty and a DETAIL/Table row has PageCtlName equal to StrName, ResValue
    ''' is written into that row's first PageCtlCaption and returned. Otherwise strCaptn comes back
    ''' and the document is left untouched.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim FndCaptnNode As Boolean = False
            Dim objNodes As XmlNodeList
            Dim ndCheck As XmlNode
            Dim strpath As String

            If ResValue <> Nothing Then
                strpath = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                ndCheck = xmlDoc.SelectSingleNode(strpath)
                If Not IsNothing(ndCheck) Then
                    objNodes = ndCheck.ParentNode.SelectNodes("PageCtlCaption")
                    If objNodes.Count > 0 Then
                        objNodes.Item(0).InnerText = ResValue
                        FndCaptnNode = True
                    End If
                End If
            End If
            If FndCaptnNode = True Then
                Return ResValue
            Else
                Return strCaptn
            End If
        Catch
            Throw
        End Try
    End Function
    
#End Region

#Region "Function to Assgin Session Values "

    ''' <summary>
    ''' evOMSessionValue holds "key|value" pairs separated by commas; "A|1,B|2" sets
    ''' Session("A")="1" and Session("B")="2". Empty pairs and empty keys are skipped, and a pair
    ''' with no "|" makes MyArr(1) out of range, so the exception is rethrown.
    ''' </summary>
    Private Function FnAssgnSessValFrmOM()
        Try
            If FnRtnColValue("evOMSessionValue") <> "" Then
                Dim ScrArr() As String
                ScrArr = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                For I As Integer = 0 To ScrArr.Length - 1
                    If ScrArr(I) <> "" Then
                        Dim MyArr(2) As String
                        MyArr = FnSplit(ScrArr(I), "|")
                        If MyArr(0) <> "" Then
                            Session(MyArr(0)) = (MyArr(1))
                        End If
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

#Region "Function to split string value"

    ''' <summary>
    ''' Uses VB Split, so an empty Value yields a one-element array holding "".
    ''' </summary>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Return Split(Value, Splitter)
        Catch
            Throw
        End Try
    End Function

#End Region

#End Region

#Region "Function to fill Pick List"
    ''' <summary>
    ''' Maps each list control id to the purpose code used to fetch its items; an id not listed does
    ''' nothing.
    ''' </summary>
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Select Case CtlID
                Case "CBOJLOptionChg"
                    FnFillcombo(CBOJLOptionChg, "JLOpt")
                Case "CBOJewelType"
                    FnFillcombo(CBOJewelType, "JL")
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
#End Region

#Region "coding regarding if any field is modified"

    ''' <summary>
    ''' Works in two directions keyed on the first "#" part compared with ToolTxt. A normal call
    ''' parks a change marker from a different toolbar mode in ViewState and clears the hidden
    ''' field; the error-message call puts it back when the mode matches again. For example, "M#..."
    ''' is parked while ToolTxt is "A" and restored once ToolTxt is "M".
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            If IsFrmErrMsg = False Then 'Set the modification status into textbox.
                If HdnDynTlBrChange.Value <> "" Then 'This function is called whenever any type of data change happen in the page
                    Dim TmpArr() As String = Split(HdnDynTlBrChange.Value, "#")                                          'This code is to know the Originator page of the change 
                    If TmpArr(0) <> ToolTxt.Value Then                                                                 'and then stores the changes in hidden Var from textbox
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    Dim TmpArr() As String = Split(ViewState("DynTlBar"), "#")
                    If TmpArr(0) = ToolTxt.Value Then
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

    ''' <summary>
    ''' Selections are saved first and restored last. The items are replaced only when the first
    ''' returned table has rows, so an empty result keeps the old items. Text comes from column 0
    ''' and the value from column 1, or from column 0 when there is only one column.
    ''' </summary>
    Private Function FnFillChkList(ByVal ctrlName As System.Web.UI.WebControls.CheckBoxList, ByVal strPurpose As String, ByVal HdnCtrl As System.Web.UI.HtmlControls.HtmlInputHidden)
        Try
            Dim ChkList As Integer
            Dim SelectedItems As String = ""

            'The Current ChkList items selected user is stored in the variable given below, filling the checkbox list clears all the selected items
            SelectedItems = FnGetFromChkLst(ctrlName)

            'Get the Combo details from Middle tier 
            Dim dtNow As DateTime = Now
            ' evDateTime is updated, as "date  time" with two spaces, just before the request
            ' message is built on the next line.
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, False)
            Dim dsList As DataSet = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            If dsList.Tables.Count > 0 Then
                With dsList.Tables(0)
                    If .Rows.Count > 0 Then
                        ctrlName.Items.Clear()
                        For ChkList = 0 To .Rows.Count - 1
                            If .Columns.Count > 1 Then
                                ctrlName.Items.Add(New ListItem(.Rows(ChkList).Item(0), .Rows(ChkList).Item(1)))
                            Else
                                ctrlName.Items.Add(New ListItem(.Rows(ChkList).Item(0), .Rows(ChkList).Item(0)))
                            End If
                        Next
                    End If
                End With

            End If
            'Populate the Currently selected items into the list
            If SelectedItems <> "" Then
                ' The hidden control is rewritten only when something was selected; with no prior
                ' selection it keeps its old value.
                FnSetToChkLst(ctrlName, SelectedItems, HdnCtrl)
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Loads the XML into a DataSet, sets every column of the first table to element mapping and
    ''' re-serialises it, so the returned XML uses child elements instead of attributes. Blank or
    ''' whitespace input returns "".
    ''' </summary>
    Private Function FnChangeAttribute(ByVal HdnCtlName As String) As String
        Try
            If Trim(HdnCtlName) <> "" Then
                Dim Ds As New DataSet
                Ds = objTdll.FnXMLToDS(HdnCtlName, "")
                Dim DtCol As DataColumn
                For Each DtCol In Ds.Tables(0).Columns
                    DtCol.ColumnMapping = MappingType.Element
                Next
                HdnCtlName = Ds.Tables(0).DataSet.GetXml
            Else
                HdnCtlName = ""
            End If


            Return HdnCtlName
        Catch
            Throw
        End Try
    End Function

#Region "Function to Bind Pick Lists"
    ''' <summary>
    ''' Unlike FnFillChkList, the list is always cleared and reseeded with "&lt;Select&gt;" (value
    ''' ""), so an empty result leaves only that entry. The previously selected value is found again
    ''' by exact value match after the rebuild.
    ''' </summary>
    Private Function FnFillcombo(ByVal ctrlName As System.Web.UI.WebControls.DropDownList, ByVal strPurpose As String)
        Try
            Dim cbo As Integer
            Dim StrValueTmp As String = "<Select>"
            Dim strvalue As String = ""

            'Get the Combo details from Middle tier 
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, False)
            Dim dsList As DataSet = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            ' The current selection is read before Items.Clear, which would discard it.
            If Not IsNothing(ctrlName.SelectedItem) Then
                StrValueTmp = ctrlName.SelectedItem.Text
                strvalue = ctrlName.SelectedItem.Value
            End If

            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If dsList.Tables.Count > 0 Then
                With dsList.Tables(0)
                    If .Rows.Count > 0 Then
                        For cbo = 0 To .Rows.Count - 1
                            If .Columns.Count > 1 Then
                                ctrlName.Items.Add(New ListItem(.Rows(cbo).Item(0), .Rows(cbo).Item(1)))
                            Else
                                ctrlName.Items.Add(New ListItem(.Rows(cbo).Item(0), .Rows(cbo).Item(0)))

                            End If
                        Next
                    End If
                End With
            End If
            Dim LstItm As ListItem = ctrlName.Items.FindByValue(FnChkDBNull(strvalue, "String"))
            If Not IsNothing(LstItm) Then LstItm.Selected = True
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Function to do the stuffs for Multi select List Boxes - 28July08"

    ''' <summary>
    ''' Joins the values of checked items with "|" in list order; checked "C1" and "C3" give
    ''' "C1|C3", and none gives "".
    ''' </summary>
    Public Function FnGetFromChkLst(ByVal ChkLstCtrl As CheckBoxList) As String
        Try
            Dim LstCount As Integer
            Dim SelectedVal As String = ""

            For LstCount = 0 To ChkLstCtrl.Items.Count - 1
                'The check box whose corresppnding value is selected is taken.
                If ChkLstCtrl.Items(LstCount).Selected = True Then
                    If Trim(SelectedVal) = "" Then
                        SelectedVal = ChkLstCtrl.Items(LstCount).Value
                    Else
                        SelectedVal = Trim(SelectedVal) & "|" & ChkLstCtrl.Items(LstCount).Value
                    End If
                End If
            Next
            Return SelectedVal
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Stores the string in the hidden control, clears every check, then checks each item whose
    ''' value equals a part. Parts with no matching item are ignored, and Exit For stops at the
    ''' first matching item, so among duplicate values only the first is checked.
    ''' </summary>
    Public Function FnSetToChkLst(ByVal ChkLstCtrl As CheckBoxList, ByVal SelectedItems As String, ByVal HdnCtrl As System.Web.UI.HtmlControls.HtmlInputHidden)
        Try
            HdnCtrl.Value = SelectedItems
            Dim SelItemsArr() As String = Split(SelectedItems, "|")
            Dim LstCount, CheckListCount As Integer

            ChkLstCtrl.ClearSelection()
            'Now the saved Items in the sent value are compared with the each item in the checkbox list & it is checked 
            For LstCount = 0 To SelItemsArr.Length - 1
                For CheckListCount = 0 To ChkLstCtrl.Items.Count - 1
                    If SelItemsArr(LstCount) = ChkLstCtrl.Items(CheckListCount).Value Then
                        ChkLstCtrl.Items(CheckListCount).Selected = True
                        Exit For
                    End If
                Next CheckListCount
            Next
        Catch
            Throw
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Parts 3 to 6 of KeyWords fill branch, product, account and new account; parts beyond 6 are
    ''' ignored and missing ones leave their controls untouched. Part 2 picks the toolbar mode. For
    ''' example, parts a, b, C, 01, P1, ACC9 set TXTBrID "01", LBLPrdID "P1" and TXTAcctID "ACC9",
    ''' keep ToolTxt "C" and run action "M".
    ''' </summary>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim TmpArr() As String
            TmpArr = Split(KeyWords, StrSeperator)

            Dim J, M As Integer
            M = TmpArr.Length - 1
            J = 3
            ' Looping only up to the last index keeps short arrays from indexing past their end.
            While (J <= M)
                Select Case J
                    Case 3
                        Me.TXTBrID.Text = TmpArr(3)
                    Case 4
                        Me.LBLPrdID.Text = TmpArr(4)
                    Case 5
                        Me.TXTAcctID.Text = TmpArr(5)
                    Case 6
                        Me.TXTNewAccountID.Text = TmpArr(6)

                End Select
                J += 1
            End While
            If TmpArr.Length > 2 Then
                Select Case TmpArr(2)
                    Case "C"
                        ToolTxt.Value = TmpArr(2)
                        FnToolbarActions("M", True)

                    ' An empty mode falls back to "Z" for both ToolTxt and the action run.
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)


                    Case Else
                        ToolTxt.Value = TmpArr(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ' With fewer than three parts, ToolTxt becomes "Z" but no toolbar action is run.
                ToolTxt.Value = "Z"
            End If
            Return Nothing
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies the four key fields into fixed Session keys. ParentPgAction is the first character of
    ''' ViewState("OprtnTagTemp"), or of evOprtnTag when that is empty, with "G" mapped to "N"; for
    ''' example "GX" gives "N" and "M1" gives "M".
    ''' </summary>
    Public Function FnAsgnSessionVar()
        Try
            Session("BrID_LON") = TXTBrID.Text
            Session("PrdID_LON") = LBLPrdID.Text
            Session("AcctID_LON") = TXTAcctID.Text
            Session("NewAccountID") = TXTNewAccountID.Text
            If ViewState("OprtnTagTemp") <> Nothing Then
                If Left(ViewState("OprtnTagTemp"), 1) = "G" Then Session("ParentPgAction") = "N" Else Session("ParentPgAction") = Left(ViewState("OprtnTagTemp"), 1)
            Else
                If Left(FnRtnColValue("evOprtnTag"), 1) = "G" Then Session("ParentPgAction") = "N" Else Session("ParentPgAction") = Left(FnRtnColValue("evOprtnTag"), 1)

            End If
            Return Nothing
        Catch
            Throw
        End Try
    End Function
#End Region

End Class
