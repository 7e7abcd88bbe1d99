' Helpers behind a record-entry page that move one record between the form's controls, a shared
' dataset and a backing service, and that drive client-side control behaviour. Rows of the
' dataset's TBLOMTASK table become a script of FnTaskGroupsProp calls registered at page startup,
' and dropdowns are refilled from list items the service returns for a purpose code. Key values
' arrive either as a separator-delimited keyword string or from Session entries, and the action
' found with them picks the toolbar action to run. The save, fetch, unauthorised, history, draft
' and delete functions share one order: sync controls into the dataset, stamp evDateTime, send the
' dataset as XML, read the reply back into the dataset, then run control tasks. State passes
' between calls through ViewState, Session and the hidden fields ToolTxt and HdnDynTlBrChange.
Imports System.Web.UI
Imports System.Web.UI.Page
Imports System.Xml
Imports System.Web.UI.WebControls
Imports WELNONOFRW.FRW
Imports System.Web.UI.HtmlControls
Imports System.Math
Imports System.IO
Partial Public Class UL_ColtRltDetls_Add
    Inherits System.Web.UI.Page

#Region " Global Variables "


    '      ---------- Global variables used in new temaplet as on dated 23-6-4  ---------
    '      --------------------------------------------------------------------------------

#End Region



#Region "Functions & Procedures"

    '---------------------- OM Task Groups Properties    --------------------
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String

        ' Builds one script line per TBLOMTASK row whose CTLID is non-empty, in the form
        ' FnTaskGroupsProp('id','enable','visible','readonly','rowhide','clearctl') followed by
        ' CRLF. A row with CTLID "TXTAcctID" and ENABLE " N " gives a line starting
        ' FnTaskGroupsProp('TXTAcctID','n',... because the flag columns are trimmed and
        ' lower-cased. DBNull cells become empty strings through FnChkDBNull. If no row qualifies,
        ' StrTasksVal is never assigned and Nothing is returned.
        Try

            Dim i As Integer
            Dim CntlID As String
            Dim StrTasksVal As String

            Dim StrEna As String
            Dim StrRowHide As String
            Dim StrReadOnly As String
            Dim StrVisual As String
            Dim StrClearCtls As String
            Dim StrFocusToCtrl As String

            For i = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1

                Dim drTaskRow As DataRow = dsFlds.Tables("TBLOMTASK").Rows(i)

                CntlID = ""

                ' The control ID keeps its case because it is written into the script as the name
                ' of a control.
                CntlID = Trim(FnChkDBNull(drTaskRow("CTLID"), TypeName("")))

                StrEna = LCase(Trim(FnChkDBNull(drTaskRow("ENABLE"), TypeName(""))))
                StrVisual = LCase(Trim(FnChkDBNull(drTaskRow("VISIBLE"), TypeName(""))))
                StrReadOnly = LCase(Trim(FnChkDBNull(drTaskRow("READONLY"), TypeName(""))))
                StrRowHide = LCase(Trim(FnChkDBNull(drTaskRow("ROWHIDE"), TypeName(""))))
                StrClearCtls = LCase(Trim(FnChkDBNull(drTaskRow("CLEARCTL"), TypeName(""))))
                ' FOCUSTOCTRL is trimmed but not lower-cased, because it is passed to SetFocus as
                ' a control ID.
                StrFocusToCtrl = Trim(FnChkDBNull(drTaskRow("FOCUSTOCTRL"), TypeName("")))

                If CntlID <> "" Then
                    StrTasksVal = StrTasksVal & "FnTaskGroupsProp('" & CntlID & "','" & StrEna & "','" & StrVisual & "','" & StrReadOnly & "','" & StrRowHide & "','" & StrClearCtls & "')" & vbCrLf

                    ' A focus target is honoured only on rows that also have a CTLID. When several
                    ' rows name one, each calls SetFocus and ViewState keeps the last.
                    If StrFocusToCtrl <> "" Then
                        ViewState("FocusToCtrl") = StrFocusToCtrl
                        SetFocus(StrFocusToCtrl)
                    End If

                End If

                drTaskRow = Nothing
            Next

            Return StrTasksVal

        Catch ex As Exception
            Throw
        End Try

    End Function

    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        ' Registers the task script built from dsFlds. A Nothing result compares equal to "" in
        ' VB, so an empty task table registers nothing. The script is kept in
        ' ViewState("OMTaskGroup") in both branches; the second argument tells ProcRegStartOMTask
        ' whether a startup script under the key "OMTask" is already registered.
        Try

            Dim StrTaskGroupUI As String

            StrTaskGroupUI = FnOMTaskGroupsProp(dsFlds)

            If StrTaskGroupUI <> "" Then
                If IsStartupScriptRegistered("OMTask") = False Then
                    ViewState("OMTaskGroup") = StrTaskGroupUI
                    ProcRegStartOMTask(StrTaskGroupUI, False)
                Else
                    ViewState("OMTaskGroup") = StrTaskGroupUI
                    ProcRegStartOMTask(StrTaskGroupUI, True)
                End If

            End If

        Catch ex As Exception
            Throw
        End Try


    End Function

    '---------------------- This function assigns caption from the XML  metadata file
    Private Function FnAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        ' Finds the DETAIL/Table element whose PageCtlName equals StrName and overwrites the text
        ' of its first PageCtlCaption child with ResValue, changing the caller's XmlDocument in
        ' place. ResValue is returned only when that write happened; otherwise the caption passed
        ' in comes back unchanged. An empty ResValue compares equal to Nothing, so it also leaves
        ' the document untouched.
        Try
            Dim blnRetVal As Boolean

            blnRetVal = False
            If ResValue <> Nothing Then
                Dim xPathQry As String
                Dim xmlNode As XmlNode

                xPathQry = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                xmlNode = xmlDoc.SelectSingleNode(xPathQry)
                If Not (IsNothing(xmlNode)) Then
                    Dim OXmlNodeLst As XmlNodeList

                    OXmlNodeLst = xmlNode.ParentNode.SelectNodes("PageCtlCaption")
                    If OXmlNodeLst.Count > 0 Then
                        OXmlNodeLst.Item(0).InnerText = ResValue ' assign value of the Caption from resource file 
                        blnRetVal = True
                    End If
                End If
            End If
            If blnRetVal = True Then
                Return ResValue
            Else
                Return strCaptn
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Copies name/value pairs from the evOMSessionValue column into Session. The expected form is
    ''' "name|value,name|value", so "A|1,B|2" sets Session("A")="1" and Session("B")="2". Empty
    ''' entries, as from a trailing comma, and entries with an empty name are skipped.
    ''' </summary>
    Private Function FnAssgnSessValFrmOM()

        Try

            Dim intCount As Integer
            Dim strSplit() As String
            Dim strSplitValue() As String

            If FnRtnColValue("evOMSessionValue") <> "" Then

                strSplit = FnSplit(FnRtnColValue("evOMSessionValue"), ",")

                For intCount = 0 To strSplit.Length - 1
                    If strSplit(intCount) <> "" Then
                        strSplitValue = New String(2) {}
                        strSplitValue = FnSplit(strSplit(intCount), "|")
                        If strSplitValue(0) <> "" Then
                            Session(strSplitValue(0)) = strSplitValue(1)
                        End If
                    End If

                Next

            End If

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Thin wrapper over the VB Split function. An empty or Nothing input yields a one-element
    ''' array holding an empty string, not an empty array.
    ''' </summary>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Dim Split_Coll() As String
            Split_Coll = Split(Value, Splitter)
            Return Split_Coll
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Maps a dropdown's control ID to the purpose code used to reload its items through
    ''' FnFillcombo. Any ID not listed does nothing.
    ''' </summary>
    Private Function FnCtlSpecTasks(ByVal CtlID As String)

        Try

            Select Case CtlID

                Case "CBOSecOwnedBy"
                    FnFillcombo(CBOSecOwnedBy, "SECOW")

                Case "CBOStatus"
                    FnFillcombo(CBOStatus, "INSUR")

                Case "CBOUnitSqfeet_Meter"
                    FnFillcombo(CBOUnitSqfeet_Meter, "CSQM")

                Case "CBOIncomePeriod"
                    FnFillcombo(CBOIncomePeriod, "CINP")

                Case "CBONew_or_Old"
                    FnFillcombo(CBONew_or_Old, "CNO")

                Case "CBOType"
                    FnFillcombo(CBOType, "CFS") 'IMPORTEXPORTTYPE

                Case "CBOSalesPeriod"
                    FnFillcombo(CBOSalesPeriod, "CSLP")

            End Select


        Catch ex As Exception
            Throw
        End Try

    End Function

    '------ This function keeps the dynamic toolbar change depending on the error msg===10-05-07=====
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        ' Moves a pending toolbar change between the hidden field HdnDynTlBrChange and
        ' ViewState("DynTlBar"); the text before the first "#" names the action it belongs to.
        ' Normally a value whose action differs from ToolTxt is parked in ViewState and the hidden
        ' field is cleared. With IsFrmErrMsg set, a parked value is written back only when its
        ' action equals the current ToolTxt. For example, "M#..." parked earlier returns to the
        ' field once ToolTxt is "M", and ViewState is then emptied.
        Try
            Dim StrSplitVal() As String

            If Not IsFrmErrMsg Then
                If HdnDynTlBrChange.Value <> "" Then
                    StrSplitVal = Split(HdnDynTlBrChange.Value, "#")
                    If StrSplitVal(0) <> ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""

                    End If

                End If

            Else

                ' An unset ViewState entry compares equal to "" here, so the restore is skipped
                ' when nothing was parked.
                If ViewState("DynTlBar") <> "" Then
                    StrSplitVal = Split(ViewState("DynTlBar"), "#")
                    If StrSplitVal(0) = ToolTxt.Value Then
                        HdnDynTlBrChange.Value = ViewState("DynTlBar")
                        ViewState("DynTlBar") = ""
                    End If
                End If

            End If
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Reloads a dropdown with the list the service returns for strPurpose. The request sends the
    ''' whole dataset as XML after evDateTime is stamped, and the reply is turned back into a
    ''' DataSet whose first table supplies the items. The list always restarts with a
    ''' "&lt;Select&gt;" entry whose value is empty, then the previous selection is restored by
    ''' value.
    ''' </summary>
    Private Function FnFillcombo(ByVal ctrlName As System.Web.UI.WebControls.DropDownList, ByVal strPurpose As String) As Object

        Try
            Dim DSCode As DataSet
            Dim DTCode As DataTable
            Dim IntCtr As Integer
            Dim IntMaxCtr As Integer
            Dim StrSelected As String
            Dim StrSelValue As String

            StrSelected = "<Select>"
            StrSelValue = ""
            Dim dtNow As DateTime = Now
            ' evDateTime holds the date in Global_asax.DateFormat, two spaces, then the time of
            ' day as a TimeSpan string such as "14:05:09.1234567". The same stamp is made before
            ' every service call in this page.
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            DSCode = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")

            ' The current selection is read before Items.Clear, because clearing discards it.
            If Not IsNothing(ctrlName.SelectedItem) Then
                StrSelected = ctrlName.SelectedItem.Text
                StrSelValue = ctrlName.SelectedItem.Value
            End If

            ctrlName.Items.Clear()
            ctrlName.Items.Add(New System.Web.UI.WebControls.ListItem("<Select>", ""))
            If DSCode.Tables.Count > 0 Then
                DTCode = DSCode.Tables(0)
                If DTCode.Rows.Count > 0 Then
                    IntMaxCtr = DTCode.Rows.Count - 1
                    For IntCtr = 0 To IntMaxCtr
                        ' A table with two or more columns gives text from column 0 and value from
                        ' column 1; a one-column table uses column 0 for both.
                        If DTCode.Columns.Count > 1 Then
                            ctrlName.Items.Add(New System.Web.UI.WebControls.ListItem(DTCode.Rows(IntCtr).Item(0), DTCode.Rows(IntCtr).Item(1)))
                        Else
                            ctrlName.Items.Add(New System.Web.UI.WebControls.ListItem(DTCode.Rows(IntCtr).Item(0), DTCode.Rows(IntCtr).Item(0)))
                        End If
                    Next
                End If
                DTCode = Nothing
            End If

            ' FindByValue returns Nothing when the previously selected value is not in the
            ' reloaded list, and then no item is marked selected. The empty value always matches the
            ' "<Select>" entry added above.
            Dim LstSelItem As System.Web.UI.WebControls.ListItem = ctrlName.Items.FindByValue(FnChkDBNull(StrSelValue, TypeName("")))
            If Not IsNothing(LstSelItem) Then LstSelItem.Selected = True

        Catch ex As Exception
            Throw
        End Try
    End Function




    'generic proc for fetching key fld values from the key words
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)

        ' Reads key fields and an action from a keyword string split on StrSeperator. Segments 3,
        ' 4 and 5 fill the branch, product and account boxes; a shorter string leaves the
        ' remaining boxes as they were, and segments after 5 are ignored.
        Dim strSplit() As String
        Dim intCount As Integer
        Dim StrTemp As String

        Try

            strSplit = Split(KeyWords, StrSeperator)
            For intCount = 3 To strSplit.Length - 1

                Select Case intCount

                    Case 3
                        TXTBrID.Text = strSplit(3).ToString
                    Case 4
                        TXTPrdID.Text = strSplit(4).ToString
                    Case 5
                        TXTAcctID.Text = strSplit(5).ToString
                End Select
            Next

            ' With at least three segments, index 2 is read. Segment 2 is the action; segments 3
            ' to 5 are branch, product and account.
            If strSplit.Length > 2 Then
                StrTemp = strSplit(2)

                ' Example: segments "", "", "C", "01", "22", "333" fill the three key boxes, set
                ' ToolTxt to "C" and run toolbar action "M". An empty segment 2 runs "Z", and any
                ' other value runs as given.
                Select Case StrTemp

                    Case "C"  'Part of child page flow
                        ToolTxt.Value = strSplit(2)
                        FnToolbarActions("M", True)
                    Case ""
                        '-------- Execute Query Flow----via go click
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = strSplit(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select

            Else
                ' Fewer than three segments set "Z" without running any toolbar action.
                ToolTxt.Value = "Z"
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function


    '----------------- Below function is used to assign the session variables 
    Public Function FnAsgnSessionVar()
        ' Stores the first character of the current operation tag as Session("ParentPgAction"),
        ' taking ViewState("OprtnTagTemp") when it is set and otherwise the evOprtnTag column. A
        ' tag starting with "G" is stored as "N", so "G1" gives "N" and "U1" gives "U"; an empty
        ' tag gives "".
        Try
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

        Catch ex As Exception
            Throw
        End Try
    End Function

    '----------------- Below function is used to retrieve the session variables 
    Public Function FnRetSessionVar()
        ' Restores the page from the Session entries written for it: the three key boxes, then
        ' ToolTxt from ParentPgAction, which is also written to evOprtnTag. FnAssignToDataset runs
        ' before the branch, so the dataset already holds these values when the chosen action
        ' reads it.
        Try
            Dim StrMenuId As String
            Dim StrSplitAuthIDVal() As String

            TXTBrID.Text = Session("BrID_LON")  ' BRID
            TXTPrdID.Text = Session("PrdID_LON") ' PRDID
            TXTAcctID.Text = Session("AcctID_LON") ' ACCTID 
            ToolTxt.Value = Session("ParentPgAction")
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            FnAssignToDataset() 'modified on 07-11-2010

            Select Case ToolTxt.Value

                Case "G"
                    FnGHUToolBarAction("G", False)

                Case "H"
                    ' For "H", both clear flags are set to False, non-key fields are shown and
                    ' buttons enabled; unlike "U" and the other actions, no toolbar action is run.
                    ViewState("ClrKeyFlds") = False
                    ViewState("ClrNonKeyFlds") = False
                    FnShowNonKeyFlds(False, True)
                    FnEnableBtnCtls(True)

                Case "U"

                    Dim StrtempSesVar As String

                    ReDim StrSplitAuthIDVal(2)

                    StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, FnPageQryStrVal.MID)

                    ' The record key is sent as "branch|product|account", for example
                    ' "001|22|333".
                    StrtempSesVar = TXTBrID.Text & "|" & TXTPrdID.Text & "|" & TXTAcctID.Text

                    StrSplitAuthIDVal = FnGetUnAuthorizedId(StrMenuId, StrtempSesVar)
                    ' A first element of "-1" makes the second element the hidden primary ID. Any
                    ' other first element stores "-1" instead and sets ViewState("IsFromPostBack")
                    ' to True.
                    If StrSplitAuthIDVal(0) = "-1" Then
                        HDN_HDU_PK_ID.Value = StrSplitAuthIDVal(1)
                    Else
                        HDN_HDU_PK_ID.Value = "-1"
                        ViewState("IsFromPostBack") = True
                    End If

                    'Call function to perform all operations related to toolbar click
                    FnToolbarActions(ToolTxt.Value, True)

                Case Else
                    'Call function to perform all operations related to toolbar click
                    FnToolbarActions(ToolTxt.Value, True)
            End Select


        Catch ex As Exception
            Throw
        End Try
    End Function


    '----------------- Function to save the values to the database 
    Public Function FnSaveValues()

        ' Saves the record. The dataset is synced from the controls first, so the XML sent
        ' reflects what is on screen. blnAllowOverride is passed through to FnSetToDB. Element 1
        ' of the reply is read back into ColnEntVar and dsFlds, and element 0 is returned. Control
        ' tasks run last so they act on the refreshed dataset.
        Try

            Dim StrSerMsg(1) As String

            '--------- change thru Spread - sync the data set  
            FnAssignToDataset()


            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            StrSerMsg = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrSerMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)


            FnSaveValues = StrSerMsg(0)

            'Call to execute Enable and Disabling task functions
            FnExecuteTask(False)

        Catch ex As Exception
            Throw
        End Try

    End Function


    '----------------- Function to get the values from the database 
    Public Function FnRetValues() As String

        ' Fetches the record with the same steps as the save, but through FnFetchFrmDB. The
        ' returned value is element 0 of the reply, and element 1 replaces the dataset contents
        ' before control tasks run.
        Try

            Dim StrSerMsg(1) As String

            '--------- change thru Spread - sync the data set  
            FnAssignToDataset()

            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            StrSerMsg = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg))


            '-----used to bind metadata to resource file -------
            objXmlMsg.FuncGetXMLString(StrSerMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            'Return row tag value 
            FnRetValues = StrSerMsg(0)

            'Execute Control Tasks after fetching values from the database 
            FnExecuteTask(False)


        Catch ex As Exception
            Throw
        End Try
    End Function
    '    ---------------Funciton to fetch unauthorised or modified details -----
    Public Function FnGetUnauthorised() As String

        ' Runs the same calls, with the same arguments, as FnRetValues, so any difference in the
        ' result comes only from what ColnEntVar and dsFlds hold when it is called.
        Try

            Dim StrSerMsg(1) As String

            '--------- change thru Spread - sync the data set  
            FnAssignToDataset()

            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            StrSerMsg = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg))


            '-----used to bind metadata to resource file -------
            objXmlMsg.FuncGetXMLString(StrSerMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            'Return row tag value 
            FnGetUnauthorised = StrSerMsg(0)

            'Execute Control Tasks after fetching values from the database 
            FnExecuteTask(False)


        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same sequence as FnRetValues, including the FnFetchFrmDB call; the request is shaped only by
    ''' the current contents of ColnEntVar and dsFlds.
    ''' </summary>
    Public Function FnGetHistoryValues() As String

        Try

            Dim StrSerMsg(1) As String

            '--------- change thru Spread - sync the data set  
            FnAssignToDataset()

            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            StrSerMsg = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg))


            '-----used to bind metadata to resource file -------
            objXmlMsg.FuncGetXMLString(StrSerMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            'Return row tag value 
            FnGetHistoryValues = StrSerMsg(0)

            'Execute Control Tasks after fetching values from the database 
            FnExecuteTask(False)


        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same sequence as FnRetValues; the request is built from the dataset as it stands after
    ''' FnAssignToDataset.
    ''' </summary>
    Public Function FnGetDraftValues() As String

        Try

            Dim StrSerMsg(1) As String

            '--------- change thru Spread - sync the data set  
            FnAssignToDataset()

            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            StrSerMsg = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg))


            '-----used to bind metadata to resource file -------
            objXmlMsg.FuncGetXMLString(StrSerMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            'Return row tag value 
            FnGetDraftValues = StrSerMsg(0)

            'Execute Control Tasks after fetching values from the database 
            FnExecuteTask(False)


        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sends the current dataset to FnDeleteFrmDB. The reply is still read back into the dataset
    ''' and control tasks still run, so the controls reflect whatever state the service returns
    ''' after the delete.
    ''' </summary>
    Public Function FnDeleteValues() As String

        Try

            Dim StrSerMsg(1) As String

            '--------- change thru Spread - sync the data set  
            FnAssignToDataset()

            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)

            StrSerMsg = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg))


            '-----used to bind metadata to resource file -------
            objXmlMsg.FuncGetXMLString(StrSerMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            'Return row tag value 
            FnDeleteValues = StrSerMsg(0)

            'Execute Control Tasks after fetching values from the database 
            FnExecuteTask(False)


        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region

End Class
