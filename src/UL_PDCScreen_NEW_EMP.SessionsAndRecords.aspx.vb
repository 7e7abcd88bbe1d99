' This partial page class holds the helpers that move screen data between the form, session state,
' view state and XML message strings. FnInitScrSessions packs four pipe-separated fields into
' HdnPageQryStrVal, taken from the query string or kept from the earlier value. FnRetPageHdnVal
' then reads those fields back by 1-based position, and FnGetItAction uses the screen field as a
' prefix for session keys. The public save and fetch methods share one order: FnAssignToDataset
' fills dsFlds, evDateTime is stamped, and objXmlMsg serializes the data for objOMan. The returned
' XML goes back into dsFlds, the returned message is passed up, and FnExecuteTask(False) runs.
' Each method catches and rethrows any exception unchanged.
Imports System.Xml
Imports System.Web.UI.WebControls
Imports System.Web

Partial Public Class UL_PDCScreen_NEW_EMP
    Inherits System.Web.UI.Page


#Region "Declarations"

    ''' <summary>
    ''' Gets the ACR field of HdnPageQryStrVal, but only when FnInitScrSessions finds that field
    ''' non-empty.
    ''' </summary>
    Protected WithEvents HdnStrTag As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Filled from part 3 of the key string in ProcRetKeyFldValFrmSes.
    ''' </summary>
    Protected WithEvents TXTBrID As Global.TTtext.FRW.TTtext
    ''' <summary>
    ''' Filled from part 8 of the key string in ProcRetKeyFldValFrmSes.
    ''' </summary>
    Protected WithEvents TXTBRSAcctId As Global.TTtext.FRW.TTtext
    ''' <summary>
    ''' Filled from part 7 of the key string in ProcRetKeyFldValFrmSes.
    ''' </summary>
    Protected WithEvents TXTBRSPrdId As Global.TTtext.FRW.TTtext
#End Region


#Region "----- User Defined functions -----"

    ''' <summary>
    ''' Sets the first element named TagName to the MSGVALUE content of XMLStr followed by value,
    ''' then returns the whole document's markup. For example, with MSGVALUE holding "A" and value
    ''' "B", that element then holds "AB". TagName must occur in XMLStr.
    ''' </summary>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim objXMLDoc As XmlDocument
            Dim objXmlElm As XmlElement
            objXMLDoc = New XmlDocument
            objXMLDoc.LoadXml(XMLStr)
            objXmlElm = objXMLDoc.GetElementsByTagName(TagName).Item(0)
            ' MSGVALUE is read from the untouched input string, so the prefix never includes the
            ' new value. InnerXml parses the joined text as markup, so it must form a well-formed
            ' fragment.
            objXmlElm.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") & value
            Return objXMLDoc.InnerXml
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the inner markup of the first element named TagName, or "" when there is no such
    ''' element. LoadXml throws on text that is not well-formed XML.
    ''' </summary>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim objXMLDoc As XmlDocument
            Dim objXmlNodeList As XmlNodeList
            objXMLDoc = New XmlDocument
            objXMLDoc.LoadXml(Str)
            objXmlNodeList = objXMLDoc.GetElementsByTagName(TagName)
            If objXmlNodeList.Count > 0 Then
                Return objXmlNodeList(0).InnerXml
            Else
                Return ""
            End If
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Reads one "|"-separated field by 1-based position. For "10|S1|P|RW", position 2 gives "S1"
    ''' and position 5 gives "" because the string has only four fields.
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim strArr(4) As String
            strArr = Split(Value, "|")
            If strArr.Length >= ForMenuOrScreenOrPathOrRights Then
                Return strArr(ForMenuOrScreenOrPathOrRights - 1)
            Else
                Return ""
            End If
        Catch Ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Passes the session's UNQID together with the screen id and key fields to objUIFunctions. The
    ''' function has no declared type, so the array comes back as Object.
    ''' </summary>
    Private Function FnGetUnAuthorizedId(ByVal ScrId As String, ByVal KeyFields As String)
        Try
            Dim strArr(2) As String
            Dim StrUnId As String
            StrUnId = Session("UNQID")
            strArr = objUIFunctions.FnGetUnAuthorizedId(StrUnId, ScrId, KeyFields)
            Return strArr
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds HdnPageQryStrVal as MID|SCR|MPT|ACR. Each field comes from its query-string value
    ''' when that value is non-empty, and is otherwise kept from the earlier hidden value. For
    ''' example, old "10|S1|P|RW" with ?SCR=S9 becomes "10|S9|P|RW", so postbacks without a query
    ''' string keep the first request's values.
    ''' </summary>
    Private Function FnInitScrSessions()
        Try
            Dim StrPrevVal As String
            ' The old value is captured first because the rebuild below overwrites the field it
            ' reads the kept values from.
            StrPrevVal = HdnPageQryStrVal.Value
            If Not Request.QueryString("MID") = "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrPrevVal, FnPageQryStrVal.MID) & "|"
            End If
            If Not Request.QueryString("SCR") = "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(StrPrevVal, FnPageQryStrVal.SCR) & "|"
            End If
            If Not Request.QueryString("MPT") = "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(StrPrevVal, FnPageQryStrVal.MPT) & "|"
            End If
            ' The last field gets no trailing "|", so the result always splits into exactly four
            ' parts.
            If Not Request.QueryString("ACR") = "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(StrPrevVal, FnPageQryStrVal.ACR)
            End If
            ' HdnStrTag is left unchanged when ACR is empty.
            If Not FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR) = "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.ACR)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reads Checked late-bound, so Ctrl must expose a Checked property, as a CheckBox or
    ''' RadioButton does. Returns "Y" or "N".
    ''' </summary>
    Private Function FnRtnBlnValue(ByVal Ctrl As Object) As String
        Try
            If Ctrl.Checked = True Then
                Return "Y"
            Else
                Return "N"
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Maps DBNull to "" for "String" and to 0 for the four numeric type names, matching the name
    ''' without regard to case or padding. It then strips CR and LF and trims. For example, DBNull
    ''' with "int32" gives "0", and "a" &amp; vbCrLf &amp; "b " gives "ab".
    ''' </summary>
    Function FnChkDBNull(ByVal strValue As Object, ByVal StrType As Object)
        Try
            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    If IsDBNull(strValue) Then strValue = ""
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) Then strValue = 0
            End Select
            strValue = Replace(strValue, vbCrLf, "")
            strValue = Replace(strValue, vbCr, "")
            strValue = Replace(strValue, vbLf, "")
            Return Trim(strValue)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' CHILD=YES sets IsChildPage, and CHILD=NO or a missing CHILD clears it. Any other value
    ''' leaves the current value. The result is kept in view state for later requests.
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
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The SCR field of HdnPageQryStrVal is the prefix of both session keys, so FnInitScrSessions
    ''' must run first. The operation tag and key fields are applied only when both PrntTlBarAXN and
    ''' CALLED exist for this screen.
    ''' </summary>
    Private Function FnGetItAction()
        Try
            Dim strScreenId As String
            strScreenId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.SCR)
            If Not Session(strScreenId & "PrntTlBarAXN") Is Nothing Then
                If Not Session(strScreenId & "CALLED") Is Nothing Then
                    FnChangeColValues("evOprtnTag", Session(strScreenId & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(strScreenId & "CALLED"))
                End If

            End If
        Catch
            Throw
        End Try
    End Function

#Region "User controls for making the CAND events"

    'This Function act as protocall for this class. 
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim Cntr As Integer
            Dim strRetURL As String
            Dim CTLID As String
            Dim DisCtl As String
            Dim EnaCtl As String
            Dim HdnCtl As String
            Dim ReadCtl As String
            Dim Focus As String
            Dim ClearCtl As String


            ' Emits one FnTaskGroupsProp(...) script call per TBLOMTASK row with a non-empty
            ' CTLID, each ending in a line break. ENABLE fills the second argument and VISIBLE the
            ' third, and all flags are lowercased. For example, CTLID "TXTA" with ENABLE "N" gives
            ' "FnTaskGroupsProp('TXTA','n',...)". When several rows name a focus control, the last
            ' one wins. With no qualifying row the result stays Nothing, which VB's = treats as
            ' equal to "".
            For Cntr = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                With dsFlds.Tables("TBLOMTASK").Rows(Cntr)
                    CTLID = ""
                    CTLID = Trim(FnChkDBNull(.Item("CTLID"), "String"))
                    DisCtl = LCase(Trim(FnChkDBNull(.Item("ENABLE"), "String")))
                    EnaCtl = LCase(Trim(FnChkDBNull(.Item("VISIBLE"), "String")))
                    ReadCtl = LCase(Trim(FnChkDBNull(.Item("READONLY"), "String")))
                    HdnCtl = LCase(Trim(FnChkDBNull(.Item("ROWHIDE"), "String")))
                    ClearCtl = LCase(Trim(FnChkDBNull(.Item("CLEARCTL"), "String")))
                    Focus = Trim(FnChkDBNull(.Item("FOCUSTOCTRL"), "String"))
                    If Not CTLID = "" Then
                        strRetURL = strRetURL & "FnTaskGroupsProp('" & CTLID & "','" & DisCtl & "','" _
                            & EnaCtl & "','" & ReadCtl & "','" & HdnCtl & "','" & ClearCtl & "')" & vbCrLf
                        If Not Focus = "" Then
                            Me.ViewState("FocusToCtrl") = Focus
                        End If
                    End If
                End With
            Next

            Return strRetURL
        Catch ex As Exception
            Throw
        End Try
    End Function

    'This Function act as protocall for this class. 
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim strTaskGrp As String
            ' The script is kept in view state under OMTaskGroup, and ProcRegStartOMTask is told
            ' whether an "OMTask" startup script is already registered. FocusToCtrl also lives in
            ' view state, so a focus target from an earlier request still applies when this pass
            ' sets none.
            strTaskGrp = FnOMTaskGroupsProp(dsFlds)
            If Not strTaskGrp = "" Then
                If Not IsStartupScriptRegistered("OMTask") Then
                    Me.ViewState("OMTaskGroup") = strTaskGrp
                    ProcRegStartOMTask(strTaskGrp, False)
                Else
                    Me.ViewState("OMTaskGroup") = strTaskGrp
                    ProcRegStartOMTask(strTaskGrp, True)
                End If
                If Not Me.ViewState("FocusToCtrl") = Nothing Then SetFocus(Me.ViewState("FocusToCtrl"))
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region

    'This Function is for Captionisation...
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        ' Looks for the DETAIL/Table element whose PageCtlName equals StrName and overwrites its
        ' first PageCtlCaption text with ResValue. xmlDoc is changed in place. It returns ResValue
        ' when it finds a caption, and strCaptn otherwise. An empty ResValue compares equal to
        ' Nothing and leaves the document untouched.
        Dim blnIsResSet As Boolean = False
        Dim xmlList As XmlNodeList
        Dim xmlNode As XmlNode
        Dim xPath As String
        Try
            If ResValue <> Nothing Then
                xPath = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                xmlNode = xmlDoc.SelectSingleNode(xPath)
                If Not IsNothing(xmlNode) Then
                    xmlList = xmlNode.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlList.Count > 0 Then
                        xmlList.Item(0).InnerText = ResValue
                        blnIsResSet = True
                    End If
                End If
            End If
            If blnIsResSet = True Then
                Return ResValue
            Else
                Return strCaptn
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function FnAssgnSessValFrmOM()
        Try
            Dim cnt, TotCnt As Integer
            Dim StrCol() As String
            Dim KeyValue() As String
            ' evOMSessionValue is a comma list of key|value pairs. Empty entries and entries with
            ' an empty key are skipped.
            If Not FnRtnColValue("evOMSessionValue") = "" Then
                StrCol = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                TotCnt = StrCol.Length - 1
                For cnt = 0 To TotCnt
                    If Not StrCol(cnt) = "" Then
                        ReDim KeyValue(2)
                        ' Each non-empty entry must hold a "|", or KeyValue(1) is out of range.
                        ' Example: "A|1,B|2" sets Session("A") to "1" and Session("B") to "2".
                        ' With "A|1|2" only "1" is stored.
                        KeyValue = FnSplit(StrCol(cnt), "|")
                        If Not KeyValue(0) = "" Then
                            Session(KeyValue(0)) = KeyValue(1)
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' VB's Split returns a one-element array holding "" for an empty Value, so callers always get
    ''' at least one element.
    ''' </summary>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Dim StrArr() As String
            StrArr = Split(Value, Splitter)
            Return StrArr
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Only CBOChequesubmission gets extra work, a refill of its list for the "Cancel" purpose. Any
    ''' other id does nothing.
    ''' </summary>
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Select Case CtlID
                Case "CBOChequesubmission"
                    FnFillcombo(CBOChequesubmission, "Cancel")
                Case Else
            End Select
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Works in pairs across requests. On a normal pass, a "#"-separated value in HDNDynTlBrChange
    ''' whose first part differs from ToolTxt is moved into view state and the hidden field is
    ''' cleared. On an error pass, that value is put back only when its first part matches ToolTxt.
    ''' For example, a stored "M#x" with ToolTxt "M" returns to the hidden field, and view state is
    ''' emptied.
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            Dim StrArr() As String
            If Not IsFrmErrMsg Then
                If HDNDynTlBrChange.Value <> "" Then
                    StrArr = Split(HDNDynTlBrChange.Value, "#")
                    If StrArr(0) <> ToolTxt.Value Then
                        Me.ViewState("DynTlBar") = HDNDynTlBrChange.Value
                        HDNDynTlBrChange.Value = ""
                    End If
                End If
            Else
                ' A missing view-state entry is Nothing, which equals "" in VB, so this branch is
                ' skipped.
                If Me.ViewState("DynTlBar") <> "" Then
                    StrArr = Split(Me.ViewState("DynTlBar"), "#")
                    If StrArr(0) = ToolTxt.Value Then
                        HDNDynTlBrChange.Value = Me.ViewState("DynTlBar")
                        Me.ViewState("DynTlBar") = ""
                    End If
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    'This Function is for Populating the combo boxes
    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal StrPurpose As String)
        Try
            Dim DsCodeDesc As DataSet
            Dim CodeDescCnt As Integer
            Dim LstTxt As String = "<Select>"
            Dim LstVal As String = ""
            Dim dtNow As DateTime = Now
            ' The date-time stamp is set before dsFlds is serialized, so the list request carries
            ' the current time. objOMan returns the list as XML, which objTdll turns into a
            ' DataSet.
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, False)
            DsCodeDesc = objTdll.FnXMLToDS(objOMan.FnRtnListItem(StrPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")

            ' The current selection is saved before Items.Clear so it can be restored once the
            ' list is rebuilt.
            If Not IsNothing(ctrlName.SelectedItem) Then
                LstTxt = ctrlName.SelectedItem.Text
                LstVal = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ' A "<Select>" item with an empty value always comes first.
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If DsCodeDesc.Tables.Count > 0 Then
                Dim CodeDescDt As DataTable
                Dim i As Integer
                CodeDescDt = DsCodeDesc.Tables(0)

                If CodeDescDt.Rows.Count > 0 Then
                    For i = 0 To CodeDescDt.Rows.Count - 1
                        ' With two or more columns, column 0 is the text and column 1 the value.
                        ' With a single column, column 0 serves as both.
                        If CodeDescDt.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(CodeDescDt.Rows(i)(0), CodeDescDt.Rows(i)(1)))
                        Else
                            ctrlName.Items.Add(New ListItem(CodeDescDt.Rows(i)(0), CodeDescDt.Rows(i)(0)))
                        End If

                    Next i
                End If
                CodeDescDt = Nothing
            End If
            ' The previously selected value is reselected when it is still in the rebuilt list; an
            ' empty value reselects the "<Select>" item.
            Dim SelItem As ListItem = ctrlName.Items.FindByValue(FnChkDBNull(LstVal, "String"))
            If Not IsNothing(SelItem) Then SelItem.Selected = True

        Catch ex As Exception
            Throw
        End Try

    End Function

    'This Routine retives Values from Query Strring which is sent from Query Screen's
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim Cnter As Integer
            Dim arrKeyWords() As String
            ' Parts 0 and 1 are not used here, part 2 is the action and parts 3 to 8 are key
            ' fields, with 5 and 6 ignored. The loop is bounded by the array length, so a short
            ' string fills only the controls it reaches. For example, parts [x, y, E, 101] set
            ' TXTBrID to 101 and then call FnToolbarActions("E", True).
            arrKeyWords = Split(KeyWords, StrSeperator)
            For Cnter = 3 To arrKeyWords.Length - 1
                Select Case Cnter
                    Case 3
                        TXTBrID.Text = arrKeyWords(3).ToString
                    Case 4
                        TTDProcessDt.Text = arrKeyWords(4).ToString
                    Case 5
                    Case 6
                    Case 7
                        TXTBRSPrdId.Text = arrKeyWords(7).ToString
                    Case 8
                        TXTBRSAcctId.Text = arrKeyWords(8).ToString
                End Select
            Next
            Dim StrVal As String
            If arrKeyWords.Length > 2 Then
                StrVal = arrKeyWords(2)
                ' "C" keeps "C" in ToolTxt but runs the "M" toolbar action. An empty action
                ' becomes "Z". With fewer than three parts, ToolTxt becomes "Z" and no toolbar
                ' action runs.
                Select Case StrVal
                    Case "C"
                        ToolTxt.Value = arrKeyWords(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = arrKeyWords(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ToolTxt.Value = "Z"
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region

#Region "Session & PassToOM"

    ''' <summary>
    ''' The first letter of the operation tag is stored for the child screen, taken from
    ''' OprtnTagTemp in view state when set and from evOprtnTag otherwise. "G" is stored as "N". For
    ''' example, "GX" gives "N" and "M1" gives "M". Session.Add replaces an existing key, so each
    ''' call overwrites the earlier values.
    ''' </summary>
    Public Function FnAsgnSessionVar() '•••Will be called on processRecord***
        Try
            Session.Add("Details", datagrid1.ToString())
            If Me.ViewState("OprtnTagTemp") <> Nothing Then
                If Left(Me.ViewState("OprtnTagTemp"), 1) = "G" Then
                    Session.Add("ParentPgAction", "N")
                Else
                    Session.Add("ParentPgAction", Left(Me.ViewState("OprtnTagTemp"), 1))
                End If
            Else
                If Left(FnRtnColValue("evOprtnTag"), 1) = "G" Then
                    Session.Add("ParentPgAction", "N")
                Else
                    Session.Add("ParentPgAction", Left(FnRtnColValue("evOprtnTag"), 1))
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Restores the parent action saved by FnAsgnSessionVar, except that screen type "V" always
    ''' forces "V". The action is written to evOprtnTag before FnAssignToDataset runs.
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
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function FnSaveValues() '•••Will be called on processRecord***
        Dim ReturnValues() As String
        Try
            ' The form must be copied into dsFlds before serializing. ReturnValues(1) is XML that
            ' is loaded back into dsFlds, and ReturnValues(0) is the message returned to the
            ' caller.
            FnAssignToDataset() '•••Fill dsFld DataSet From Form Data
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, False)
            ReturnValues = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ReturnValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema) '•••Fill Form Data From dsFld DataSet. 
            FnSaveValues = ReturnValues(0) 'RETURN THE MESSAGE
            FnExecuteTask(False)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same sequence as FnSaveValues, but it goes through objOMan.FnFetchFrmDB.
    ''' </summary>
    Public Function FnRetValues() As String
        Dim ReturnValues() As String
        Try
            FnAssignToDataset() '•••Fill dsFld DataSet From Form Data
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, False)
            ReturnValues = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ReturnValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema) '•••Fill Form Data From dsFld DataSet. 
            FnRetValues = ReturnValues(0) 'RETURN THE MESSAGE
            FnExecuteTask(False)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The body matches FnRetValues, so what is fetched depends only on what dsFlds and its column
    ''' values hold at call time.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Dim ReturnValues() As String
        Try
            FnAssignToDataset() '•••Fill dsFld DataSet From Form Data
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, False)
            ReturnValues = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ReturnValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema) '•••Fill Form Data From dsFld DataSet. 
            FnGetUnauthorised = ReturnValues(0) 'RETURN THE MESSAGE
            FnExecuteTask(False)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The body matches FnRetValues. The request differs only through the dsFlds content set before
    ''' the call.
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Dim ReturnValues() As String
        Try
            FnAssignToDataset() '•••Fill dsFld DataSet From Form Data
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, False)
            ReturnValues = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ReturnValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema) '•••Fill Form Data From dsFld DataSet. 
            FnGetHistoryValues = ReturnValues(0) 'RETURN THE MESSAGE
            FnExecuteTask(False)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The body matches FnRetValues. The request differs only through the dsFlds content set before
    ''' the call.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Dim ReturnValues() As String
        Try
            FnAssignToDataset() '•••Fill dsFld DataSet From Form Data
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) + "  " + dtNow.TimeOfDay.ToString, False)

            ReturnValues = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ReturnValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema) '•••Fill Form Data From dsFld DataSet. 
            FnGetDraftValues = ReturnValues(0) 'RETURN THE MESSAGE
            FnExecuteTask(False)
        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region

End Class
