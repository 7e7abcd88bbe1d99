' Page-load helpers for the loan mortgage add page. They rebuild a pipe-joined "MID|SCR|MPT|ACR"
' hidden value from the query string or the earlier postback, and read child-page mode. They also
' apply the object manager's TBLOMTASK rows as startup script, fill dropdowns from object-manager
' list items, and move key fields and the toolbar action between Session, ViewState and the page.
' Session keys in FnGetItAction are prefixed with the SCR part of HdnPageQryStrVal, so
' FnInitScrSessions must run first. ViewState keys such as "FocusToCtrl", "OMTaskGroup" and
' "DynTlBar" carry state across postbacks.
Partial Class UL_LoanMort_Add
    Inherits System.Web.UI.Page
#Region "Page Load sub Sections"


    ''' <summary>
    ''' Rebuilds HdnPageQryStrVal part by part: each part comes from the query string when it is
    ''' non-empty, otherwise from the same position of the previous value. On a postback without a
    ''' query string, "LON19|SCR19|Loans/X|NMV" is rebuilt unchanged.
    ''' </summary>
    Private Function FnInitScrSessions()
        Try

            Dim StrTemp As String
            ' The old value is copied first because the hidden field is overwritten piece by piece
            ' below and can no longer be read by position.
            StrTemp = HdnPageQryStrVal.Value
            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrTemp, FnPageQryStrVal.MID) & "|"
            End If

            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + FnRetPageHdnVal(StrTemp, FnPageQryStrVal.SCR) & "|"
            End If
            If Request.QueryString("MPT") <> "" Then

                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + FnRetPageHdnVal(StrTemp, FnPageQryStrVal.MPT) & "|"
            End If

            If Request.QueryString("ACR") <> "" Then

                ' ACR is the last part, so no trailing pipe is added; the positions read by
                ' FnRetPageHdnVal depend on this order.
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + FnRetPageHdnVal(StrTemp, FnPageQryStrVal.ACR)
            End If
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) <> "" Then
                ' HdnStrTag changes only when ACR is non-empty, so an empty ACR keeps the tag from
                ' the earlier request.
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            End If


        Catch
            Throw
        End Try
    End Function

    'FUNCTION    
    Private Function FnRtnBlnValue(ByVal Ctrl As Object) As String

        Try
            ' Ctrl is late-bound, so any control with a Checked property works; a control without
            ' one fails at run time and the exception is rethrown.
            If Ctrl.Checked = True Then

                Return "Y"
            Else

                Return "N"
            End If
        Catch

            Throw
        End Try
    End Function
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        Try
            ' The comparison is exact, so only "Y" checks the box; "y", "", "N" or Nothing all
            ' clear it.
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
    ''' Normalises a database value. DBNull becomes "" for the type name "String" and 0 for
    ''' Int16/Int32/Int64/Double, matched trimmed and case-insensitively. Line breaks are then
    ''' removed and the result is trimmed, so "  ab" &amp; vbCrLf &amp; "cd " returns "abcd", and a
    ''' numeric DBNull returns "0".
    ''' </summary>
    Function FnChkDBNull(ByVal strValue, ByVal StrType)
        Dim StrChkType As String
        Try
            StrChkType = UCase(Trim(StrType))
            If StrChkType = UCase("String") Then
                If IsDBNull(strValue) Then
                    strValue = ""
                End If

            ElseIf StrChkType = UCase("Int16") Or StrChkType = UCase("Int32") Or StrChkType = UCase("Int64") Or StrChkType = UCase("Double") Then
                If IsDBNull(strValue) Then
                    strValue = 0
                End If
            End If
            ' CR+LF pairs are removed before lone CR and LF, so every line break form is dropped
            ' without leaving a space.
            strValue = Replace(strValue, Chr(13) & Chr(10), "")
            strValue = Replace(strValue, Chr(13), "")
            strValue = Replace(strValue, Chr(10), "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function
    Private Function FnVerifyChildPage()
        Try

            ' A missing CHILD gives False, "YES" gives True and "NO" gives False; any other value
            ' leaves IsChildPage as it was, and that value is saved to ViewState.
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
    Private Function FnGetItAction()
        Dim StrScrID As String
        Try

            ' The session keys belong to this screen ID, so two screens open in one session keep
            ' separate calling state.
            StrScrID = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            'chk wehter the page is called from any other page
            If Not Session(StrScrID & "PrntTlBarAXN") Is Nothing Then
                ' Only when a parent set both its toolbar action and the CALLED key string is this
                ' page switched to the parent's action and given the parent's key fields.
                If Not Session(StrScrID & "CALLED") Is Nothing Then
                    FnChangeColValues("evOprtnTag", Session(StrScrID & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(StrScrID & "CALLED"))
                End If
            End If

        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Builds one client call per TBLOMTASK row with a non-empty CTLID, with the flag values
    ''' lowercased and the calls separated by vbCrLf. A row with CTLID "TXTAcctID" and ENABLE "N"
    ''' yields "FnTaskGroupsProp('TXTAcctID','n',…)". With no usable rows strTemp is never assigned,
    ''' and the caller treats that the same as "".
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try

            Dim intRowCnt As Integer
            Dim strTemp As String
            Dim ctrlName As String
            Dim CtrlVisible As String
            Dim CtrlRdOnly As String
            Dim CtrlHide As String
            Dim CtrlEnable As String
            Dim ClearCtrl As String
            Dim FocusToCtrl As String
            Dim dr As DataRow
            For intRowCnt = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                dr = dsFlds.Tables("TBLOMTASK").Rows(intRowCnt)
                ctrlName = ""

                ctrlName = Trim(FnChkDBNull(dr.Item("CTLID"), "String"))
                CtrlEnable = LCase(Trim(FnChkDBNull(dr.Item("ENABLE"), "String")))
                CtrlVisible = LCase(Trim(FnChkDBNull(dr.Item("VISIBLE"), "String")))
                CtrlRdOnly = LCase(Trim(FnChkDBNull(dr.Item("READONLY"), "String")))
                CtrlHide = LCase(Trim(FnChkDBNull(dr.Item("ROWHIDE"), "String")))
                ClearCtrl = LCase(Trim(FnChkDBNull(dr.Item("CLEARCTL"), "String")))
                FocusToCtrl = Trim(FnChkDBNull(dr.Item("FOCUSTOCTRL"), "String"))
                If ctrlName <> "" Then

                    strTemp = strTemp + "FnTaskGroupsProp('" + ctrlName + "','" + CtrlEnable + "','" + CtrlVisible + "','" + CtrlRdOnly + "','" + CtrlHide + "','" + ClearCtrl + "')" + vbCrLf
                    If FocusToCtrl <> "" Then
                        ' A later row with a non-empty FOCUSTOCTRL overwrites an earlier one, so
                        ' the last such row decides the focus.
                        Me.ViewState("FocusToCtrl") = FocusToCtrl
                    End If
                End If
                dr = Nothing
            Next

            Return strTemp
        Catch
            Throw
        End Try

    End Function
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try

            Dim strTemp As String
            strTemp = FnOMTaskGroupsProp(dsFlds)
            If strTemp <> "" Then
                ' Both branches store the script for later postbacks; the second argument tells
                ' ProcRegStartOMTask whether the "OMTask" key is already registered.
                If IsStartupScriptRegistered("OMTask") = False Then
                    Me.ViewState("OMTaskGroup") = strTemp
                    ProcRegStartOMTask(strTemp, False)
                Else
                    Me.ViewState("OMTaskGroup") = strTemp
                    ProcRegStartOMTask(strTemp, True)
                End If
                ' FocusToCtrl is never cleared here, so a value saved on an earlier postback still
                ' sets focus when the current rows give none.
                If Me.ViewState("FocusToCtrl") <> Nothing Then
                    SetFocus(CType(Me.ViewState("FocusToCtrl"), String))
                End If
            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Overwrites the first PageCtlCaption of the DETAIL/Table row whose PageCtlName equals
    ''' StrName, and returns ResValue only when that write happened; otherwise strCaptn comes back
    ''' unchanged. In VB an empty ResValue compares equal to Nothing, so "" also leaves the XML
    ''' untouched.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Dim blnBool As Boolean
        Dim XMLNodes As XmlNodeList
        Dim XmlNode As XmlNode
        Try
            blnBool = False
            Dim strModPath As String
            If ResValue <> Nothing Then
                strModPath = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                XmlNode = xmlDoc.SelectSingleNode(strModPath)
                If Not IsNothing(XmlNode) Then
                    XMLNodes = XmlNode.ParentNode.SelectNodes("PageCtlCaption")
                    If XMLNodes.Count > 0 Then
                        XMLNodes.Item(0).InnerText = ResValue
                        blnBool = True

                    End If

                End If
            End If
            If blnBool Then
                Return ResValue
            Else
                Return strCaptn
            End If
        Catch

            Throw
        End Try
    End Function
    Private Function FnAssgnSessValFrmOM()
        Dim intRowCnt As Integer
        Dim CtrlsSes1 As Integer
        Dim arrOMSes() As String
        Dim arrOMSes1() As String

        Try
            If FnRtnColValue("evOMSessionValue") <> "" Then
                ' evOMSessionValue holds comma-separated "key|value" pairs. "BrID|01,,PrdID|7"
                ' sets Session("BrID") = "01" and Session("PrdID") = "7", and the empty middle
                ' entry is skipped.
                arrOMSes = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                CtrlsSes1 = arrOMSes.Length - 1
                For intRowCnt = 0 To CtrlsSes1
                    If arrOMSes(intRowCnt) <> "" Then
                        ' The array from Split replaces this ReDim, so the size given here has no
                        ' effect.
                        ReDim arrOMSes1(2)
                        arrOMSes1 = FnSplit(arrOMSes(intRowCnt), "|")
                        If arrOMSes1(0) <> "" Then
                            Session(arrOMSes1(0)) = arrOMSes1(1)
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
            FnSplit = Split(Value, Splitter)
        Catch
            Throw
        End Try
    End Function

    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            ' Maps a control ID to its list purpose for FnFillcombo; any other ID does nothing.
            Select Case CtlID
                Case "CBOSanctnAuth"
                    FnFillcombo(CBOSanctnAuth, "SANAUTH")
                Case "CBOCyID"
                    FnFillcombo(CBOCyID, "CurrID")
                Case "CBOSplRateID"
                    FnFillcombo(CBOSplRateID, "SplRt")
                Case "CBOIntVariance"
                    FnFillcombo(CBOIntVariance, "IntVar")
                Case "CBOMortBy"
                    FnFillcombo(CBOMortBy, "MortBy")
            End Select
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' HdnDynTlBrChange holds "action#…", where the first part is a toolbar action. A normal call
    ''' parks the value in ViewState and clears the field when that action differs from ToolTxt.
    ''' After an error message, the value is restored when its action matches ToolTxt again, so the
    ''' change survives the failed round trip.
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try

            Dim arrDynTlBar As String()
            If Not IsFrmErrMsg Then

                If Not HdnDynTlBrChange.Value = "" Then
                    arrDynTlBar = Split(HdnDynTlBrChange.Value, "#")
                    If Not arrDynTlBar(0) = ToolTxt.Value Then
                        Me.ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else

                If Me.ViewState("DynTlBar") <> "" Then
                    arrDynTlBar = Split(Me.ViewState("DynTlBar"), "#")
                    If arrDynTlBar(0) = ToolTxt.Value Then
                        HdnDynTlBrChange.Value = Me.ViewState("DynTlBar")
                        Me.ViewState("DynTlBar") = ""
                    End If
                End If
            End If

        Catch
            Throw
        End Try
    End Function


    Private Function FnChangeAttribute(ByVal HdnCtlName As String) As String
        Try

            Dim dc As DataColumn

            If Trim(HdnCtlName) <> "" Then


                Dim dsTemp As New DataSet
                ' Every column of the first table is switched to element mapping, so values read
                ' as attributes are written back as child elements; blank input returns "".
                dsTemp = objTdll.FnXMLToDS(HdnCtlName, "")
                For Each dc In dsTemp.Tables(0).Columns
                    dc.ColumnMapping = MappingType.Element
                Next
                HdnCtlName = dsTemp.Tables(0).DataSet.GetXml()

            Else
                HdnCtlName = ""
            End If


            Return HdnCtlName

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the dropdown from the object manager's list for strPurpose, always starting with
    ''' "&lt;Select&gt;" and an empty value. A two-or-more-column table supplies the text from
    ''' column 0 and the value from column 1; a one-column table uses column 0 for both.
    ''' </summary>
    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Dim dsListDB As DataSet
        Dim intCnt As Integer
        Dim intRowCnt1 As Integer
        Dim dt1 As DataTable
        Dim CtrlVal As String = "<Select>"
        Dim CtrlValValue As String = ""
        Try
            Dim dtNow As DateTime = Now
            ' The timestamp is written into the entry variables before they are serialised for the
            ' list request, in the form of date, two spaces, then time of day.
            FnChangeColValues("evDateTime", Format(dtNow.Date, global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            dsListDB = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            ' The current value is captured before Items.Clear, which drops the selection.
            If Not IsNothing(ctrlName.SelectedItem) Then
                CtrlVal = ctrlName.SelectedItem.Text
                CtrlValValue = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If dsListDB.Tables.Count > 0 Then
                dt1 = dsListDB.Tables(0)
                If dt1.Rows.Count > 0 Then

                    intRowCnt1 = dt1.Rows.Count - 1
                    For intCnt = 0 To intRowCnt1
                        If dt1.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(dt1.Rows(intCnt).Item(0), dt1.Rows(intCnt).Item(1)))
                        Else
                            ctrlName.Items.Add(New ListItem(dt1.Rows(intCnt).Item(0), dt1.Rows(intCnt).Item(0)))
                        End If
                    Next
                End If
                dt1 = Nothing
            End If

            ' The earlier value is looked up in the reloaded list; an empty value matches the
            ' "<Select>" entry, and a value no longer in the list leaves nothing selected.
            Dim LstSelItem As ListItem = ctrlName.Items.FindByValue(FnChkDBNull(CtrlValValue, "String"))
            If Not IsNothing(LstSelItem) Then LstSelItem.Selected = True

        Catch
            Throw
        End Try
    End Function




#End Region


    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Dim intCnt As Integer
        Dim StrKeyWords() As String
        Dim IntKeyWord As Integer

        Try
            ' Parts 3, 4 and 5 fill branch, product and account, and parts past 5 are ignored.
            ' Part 2 is the action: "C" is shown as C but runs toolbar action M, "" becomes Z, and
            ' any other letter runs as itself.
            StrKeyWords = Split(KeyWords, StrSeperator)
            intCnt = StrKeyWords.Length - 1
            For IntKeyWord = 3 To intCnt
                Select Case IntKeyWord
                    Case 3
                        TXTBrID.Text = StrKeyWords(3).ToString
                    Case 4
                        TXTPrdID.Text = StrKeyWords(4).ToString
                    Case 5
                        TXTAcctID.Text = StrKeyWords(5).ToString
                End Select
            Next
            Dim strTemp As String
            If StrKeyWords.Length > 2 Then
                strTemp = StrKeyWords(2)
                If strTemp = "C" Then
                    ToolTxt.Value = StrKeyWords(2)
                    FnToolbarActions("M", True)
                ElseIf strTemp = "" Then
                    ToolTxt.Value = "Z"
                    FnToolbarActions("Z", True)
                Else
                    ToolTxt.Value = StrKeyWords(2)
                    FnToolbarActions(ToolTxt.Value, True)
                End If
            Else
                ' With fewer than three parts only ToolTxt is set; no toolbar action runs.
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function

    Public Function FnAsgnSessionVar()
        Try
            ' Key fields are published under fixed "_LON" keys for a page opened from this one.
            Session("BrID_LON") = TXTBrID.Text
            Session("PrdID_LON") = TXTPrdID.Text
            Session("AcctID_LON") = TXTAcctID.Text
            ' A stored OprtnTagTemp takes precedence over evOprtnTag, and an empty one counts as
            ' missing. Only the first letter is passed on, with "G" mapped to "N".
            If Me.ViewState("OprtnTagTemp") <> Nothing Then
                If (Left(ViewState("OprtnTagTemp"), 1)) = "G" Then
                    Session("ParentPgAction") = "N"
                Else
                    Session("ParentPgAction") = Left(ViewState("OprtnTagTemp"), 1)
                End If
            Else
                If (Left(FnRtnColValue("evOprtnTag"), 1)) = "G" Then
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


            ' A view-type screen always returns to V; otherwise the action saved by
            ' FnAsgnSessionVar is restored into ToolTxt and evOprtnTag before the dataset is
            ' refreshed.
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
