' Code-behind logic for a loan account schedule detail page. It builds the page's in-memory
' DataSet, sends it to a business object to save, fetch or delete, and parses the XML reply back
' into the same DataSet. It turns TBLOMTASK rows into client-side FnTaskGroupsProp calls that are
' registered as a startup script. It also shuttles the page mode between hidden fields, ToolTxt,
' ViewState and Session. FnInitDataset has to run before any data method, because those methods
' all read and overwrite the shared dsFlds.
Imports WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTDeveloper
Imports System.Configuration.ConfigurationSettings
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Math
Imports WELNONO.OM_Loans

Partial Public Class UL_AcctSchDetl_View
    Inherits System.Web.UI.Page

#Region "User Defined Fns"

    ''' <summary>
    ''' Builds one FnTaskGroupsProp JavaScript call per TBLOMTASK row and joins the calls with CRLF.
    ''' For example, CTLID "TXTBrID" with ENABLE "False" and VISIBLE "True" yields
    ''' "FnTaskGroupsProp('TXTBrID','false','true','','','')". StrScr starts as Nothing, so when no
    ''' row qualifies the caller gets Nothing, which VB compares equal to "".
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim StrScr, CtlId, CtlEnable, CtlVisible, CtlReadOnly, CtlRowHide, StrFocusToCtrl, CtlClearCtl As String
            Dim ICnt As Integer
            Dim DtOMTask As DataRow
            For ICnt = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                DtOMTask = dsFlds.Tables("TBLOMTASK").Rows(ICnt)
                CtlId = ""

                ' The id keeps its case, but the flag values below are lowercased, so the script
                ' sees "true" or "false" whatever case the data used.
                CtlId = Trim(FnChkDBNull(DtOMTask.Item("CTLID"), "String"))
                CtlEnable = LCase(Trim(FnChkDBNull(DtOMTask.Item("ENABLE"), "String")))
                CtlVisible = LCase(Trim(FnChkDBNull(DtOMTask.Item("VISIBLE"), "String")))
                CtlReadOnly = LCase(Trim(FnChkDBNull(DtOMTask.Item("READONLY"), "String")))
                CtlRowHide = LCase(Trim(FnChkDBNull(DtOMTask.Item("ROWHIDE"), "String")))
                CtlClearCtl = LCase(Trim(FnChkDBNull(DtOMTask.Item("CLEARCTL"), "String")))
                StrFocusToCtrl = Trim(FnChkDBNull(DtOMTask.Item("FOCUSTOCTRL"), "String"))
                ' Rows whose trimmed CTLID is blank add no script and are not considered for
                ' focus.
                If CtlId <> "" Then
                    StrScr = StrScr & "FnTaskGroupsProp('" & CtlId & "','" & CtlEnable & "','" & CtlVisible & "','" & CtlReadOnly & "','" & CtlRowHide & "','" & CtlClearCtl & "')" & vbCrLf
                    ' Each row with a focus target overwrites ViewState("FocusToCtrl") and calls
                    ' SetFocus again, so the last such row in table order wins.
                    If StrFocusToCtrl <> "" Then
                        ViewState("FocusToCtrl") = StrFocusToCtrl
                        SetFocus(StrFocusToCtrl)
                    End If
                End If
                DtOMTask = Nothing
            Next ICnt
            Return StrScr
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Stores the generated script in ViewState("OMTaskGroup") in both branches and hands it to
    ''' ProcRegStartOMTask. The second argument is True only when a startup script keyed "OMTask" is
    ''' already registered on the page. Nothing happens when the script is empty.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim StrScr As String
            StrScr = FnOMTaskGroupsProp(dsFlds)
            If StrScr <> "" Then
                If IsStartupScriptRegistered("OMTask") = False Then
                    ViewState("OMTaskGroup") = StrScr
                    ProcRegStartOMTask(StrScr, False)
                Else
                    ViewState("OMTaskGroup") = StrScr
                    ProcRegStartOMTask(StrScr, True)
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Looks under DETAIL/Table for the row whose PageCtlName equals StrName and overwrites its
    ''' first PageCtlCaption in place in xmlDoc. For example, ResValue "Branch" with a matching row
    ''' that has a caption sets that caption and returns "Branch". With no match, no PageCtlCaption
    ''' child, or an empty ResValue, xmlDoc is left untouched and strCaptn is returned.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim xmlSNode As XmlNode
            Dim xmlChildNodes As XmlNodeList
            Dim Validation As Boolean = False
            Dim StrNodePath As String
            ' In VB an empty string equals vbNullString, so both "" and Nothing skip the lookup.
            If ResValue <> vbNullString Then
                StrNodePath = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                xmlSNode = xmlDoc.SelectSingleNode(StrNodePath)
                If Not IsNothing(xmlSNode) Then
                    xmlChildNodes = xmlSNode.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlChildNodes.Count > 0 Then
                        xmlChildNodes.Item(0).InnerText = ResValue
                        Validation = True
                    End If
                End If
            End If
            If Validation = True Then Return ResValue Else Return strCaptn
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Reads evOMSessionValue as a comma-separated list of name|value pairs and writes each pair
    ''' into Session. For example, "BrID|001,PrdID|L1" sets Session("BrID")="001" and
    ''' Session("PrdID")="L1".
    ''' </summary>
    Private Function FnAssgnSessValFrmOM()
        Try
            Dim ACnt As Integer
            If FnRtnColValue("evOMSessionValue") <> "" Then
                Dim strScr() As String
                Dim strScr1(2) As String
                strScr = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                For ACnt = 0 To strScr.Length - 1
                    ' Empty segments, such as the one left by a trailing comma, are skipped.
                    If strScr(ACnt) <> "" Then
                        strScr1 = FnSplit(strScr(ACnt), "|")
                        ' Only the text between the first and second "|" is stored, and pairs with
                        ' a blank name are ignored.
                        If strScr1(0) <> "" Then
                            Session.Item(strScr1(0)) = strScr1(1)
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Thin wrapper over the VB Split function. An empty Value gives a one-element array holding
    ''' "", which callers' loops then see as a single empty segment.
    ''' </summary>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Dim strScr() As String
            strScr = Split(Value, Splitter)
            Return strScr
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Select Case CtlID

            End Select
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' HdnDynTlBrChange carries a "mode#..." string whose first part is compared with ToolTxt. On a
    ''' normal call, a pending value for a different mode is parked in ViewState("DynTlBar") and the
    ''' hidden field is cleared. On the error-message path, the parked value goes back into the
    ''' hidden field only if its mode matches the current ToolTxt. For example, "M#x" is parked
    ''' while ToolTxt is "Z" and restored once ToolTxt is "M".
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            If IsFrmErrMsg = False Then
                If HdnDynTlBrChange.Value <> "" Then
                    Dim StrScr() As String = Split(HdnDynTlBrChange.Value, "#")
                    If StrScr(0) <> ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                ' An unset ViewState entry is Nothing, which compares equal to "", so nothing is
                ' restored when nothing was parked.
                If ViewState("DynTlBar") <> "" Then
                    Dim StrScr() As String = Split(ViewState("DynTlBar"), "#")
                    If StrScr(0) = ToolTxt.Value Then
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
    ''' Loads the XML through objTdll.FnXMLToDS and switches every column of the first table to
    ''' element mapping. The re-serialised XML therefore carries those fields as child elements
    ''' instead of attributes. A blank or whitespace-only input returns "".
    ''' </summary>
    Private Function FnChangeAttribute(ByVal HdnCtlName As String) As String
        Try
            If Trim(HdnCtlName) <> "" Then
                Dim DSt As DataSet = New DataSet
                DSt = objTdll.FnXMLToDS(HdnCtlName, "")
                Dim column As DataColumn
                For Each column In DSt.Tables(0).Columns
                    column.ColumnMapping = System.Data.MappingType.Element
                Next
                ' Tables(0).DataSet is DSt itself, so GetXml emits every table in DSt, though only
                ' the first table was remapped.
                HdnCtlName = DSt.Tables(0).DataSet.GetXml
            Else
                HdnCtlName = ""
            End If
            Return HdnCtlName
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Splits KeyWords on StrSeperator. Positions 3 to 6 fill TXTBrID, TXTPrdID, TXTAcctID and
    ''' TXTRevID, and position 2 selects the page mode. For example, "P|xml|C|001|L1|A9|2" fills all
    ''' four boxes, sets ToolTxt to "C" and runs the toolbar for "M".
    ''' </summary>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim StrScr As String() = Split(KeyWords, StrSeperator)
            'StrScr(0) = BsFrmRef Parent Form
            'StrScr(1) = Xml Message
            'StrScr(2) = Mode Of Operation
            For ACnt As Integer = 3 To StrScr.Length - 1
                ' Looping only to the real upper bound means a short key string leaves the later
                ' boxes unchanged instead of indexing past the array, and segments beyond position
                ' 6 are ignored.
                Select Case ACnt
                    Case 3
                        TXTBrID.Text = StrScr(3)
                    Case 4
                        TXTPrdID.Text = StrScr(4)
                    Case 5
                        TXTAcctID.Text = StrScr(5)
                    Case 6
                        TXTRevID.Text = StrScr(6)
                End Select
            Next

            If StrScr.Length > 2 Then
                Dim StrNewTool As String
                StrNewTool = StrScr(2)
                ' Mode "C" is kept in ToolTxt, but the toolbar is driven as "M". A blank mode
                ' becomes "Z", and any other mode is used as given.
                If StrNewTool = "C" Then
                    ToolTxt.Value = StrScr(2)
                    FnToolbarActions("M", True)
                ElseIf StrNewTool = "" Then
                    ToolTxt.Value = "Z"
                    FnToolbarActions("Z", True)
                Else
                    ToolTxt.Value = StrScr(2)
                    FnToolbarActions(ToolTxt.Value, True)
                End If
            Else
                ' Without a mode segment the mode falls back to "Z" and FnToolbarActions is not
                ' called.
                ToolTxt.Value = "Z"
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Derives Session("ParentPgAction") from the first character of ViewState("OprtnTagTemp"), or
    ''' from the evOprtnTag column when that ViewState entry is empty. A leading "G" maps to "N" and
    ''' any other letter is copied, so "GX" gives "N" and "MX" gives "M".
    ''' </summary>
    Public Function FnAsgnSessionVar()
        Try
            Dim btrackSect As Boolean
            ' An empty string also compares equal to Nothing here, so a blank OprtnTagTemp falls
            ' through to evOprtnTag.
            If ViewState("OprtnTagTemp") <> Nothing Then
                btrackSect = Left(ViewState("OprtnTagTemp"), 1) = "G"
                If btrackSect = True Then
                    Session("ParentPgAction") = "N"
                Else
                    Session("ParentPgAction") = Left(ViewState("OprtnTagTemp"), 1)
                End If
            Else
                btrackSect = Left(FnRtnColValue("evOprtnTag"), 1) = "G"
                If btrackSect = True Then
                    Session("ParentPgAction") = "N"
                Else
                    Session("ParentPgAction") = Left(FnRtnColValue("evOprtnTag"), 1)
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reads back the action that FnAsgnSessionVar stores in Session. It puts that value into
    ''' ToolTxt and the evOprtnTag column, then calls FnAssignToDataset so dsFlds reflects it.
    ''' </summary>
    Public Function FnRetSessionVar()
        Try

            ToolTxt.Value = Session("ParentPgAction")

            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)

            FnAssignToDataset()
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "User Defined Fns to Interact with Business Layer"

    ''' <summary>
    ''' Sends dsFlds to objOMan.FnSetToDB as XML, then parses reply element 1 back into ColnEntVar
    ''' and dsFlds. Element 0 is returned and FnExecuteTask(False) runs against the refreshed data.
    ''' FnAssignToDataset must run first so the outgoing XML carries the current page values.
    ''' </summary>
    Public Function FnSaveValues()
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            ' The timestamp is the date in Global_asax.DateFormat, two spaces, then the TimeSpan
            ' text of the time of day. For example, a time of 14:05:09.1234567 appends "
            ' 14:05:09.1234567".
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim RetStr() As String
            ' Only the save call passes blnAllowOverride; the fetch and delete calls below always
            ' pass False.
            RetStr = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(RetStr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = RetStr(0)
            FnExecuteTask(False)

        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Fetch round trip through objOMan.FnFetchFrmDB. The outgoing dsFlds and ColnEntVar are
    ''' serialised, and reply element 1 overwrites them before FnExecuteTask runs. Reply element 0
    ''' is the return value.
    ''' </summary>
    Public Function FnRetValues() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim RetStr() As String
            RetStr = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), False)
            objXmlMsg.FuncGetXMLString(RetStr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = RetStr(0)
            FnExecuteTask(False)

        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Same body as FnRetValues, so any difference in what the business object returns comes from
    ''' values, such as evOprtnTag, set in the DataSet before the call.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim RetStr() As String
            RetStr = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), False)
            objXmlMsg.FuncGetXMLString(RetStr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = RetStr(0)
            FnExecuteTask(False)

        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Identical fetch sequence to FnRetValues. The history request is distinguished only by state
    ''' already placed in dsFlds or ColnEntVar.
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim RetStr() As String
            RetStr = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), False)
            objXmlMsg.FuncGetXMLString(RetStr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = RetStr(0)
            FnExecuteTask(False)

        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Identical fetch sequence to FnRetValues. The kind of record fetched depends on state already
    ''' set before the call, not on anything in this body.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Try
            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim RetStr() As String
            RetStr = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), False)
            objXmlMsg.FuncGetXMLString(RetStr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = RetStr(0)
            FnExecuteTask(False)

        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Delete round trip through objOMan.FnDeleteFrmDB. It stamps evDateTime, sends the serialised
    ''' DataSet, then refreshes dsFlds and ColnEntVar from reply element 1 and returns element 0.
    ''' </summary>
    Public Function FnDeleteValues() As String
        Try

            FnAssignToDataset()
            Dim dtNow As DateTime = Now
            FnChangeColValues("evDateTime", Format(dtNow.Date, Global_asax.DateFormat) & "  " & dtNow.TimeOfDay.ToString, False)
            Dim RetStr() As String
            RetStr = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), False)
            objXmlMsg.FuncGetXMLString(RetStr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = RetStr(0)
            FnExecuteTask(False)


        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Replaces dsFlds with a new DataSet named DETAIL holding six tables, each with exactly one
    ''' row and only string columns. Every earlier value in dsFlds is discarded, so this must run
    ''' before the save, fetch and task methods.
    ''' </summary>
    Public Function FnInitDataset()
        Try
            Dim dtRow As DataRow
            Dim dtColn As DataColumnCollection
            'Method : Dataset Initialisation
            dsFlds = New DataSet
            ' DataSetName becomes the root element name when the DataSet is written as XML.
            dsFlds.DataSetName = "DETAIL"

            dsFlds.Tables.Add("LON_tAcctSchDetl")
            ' The row is added before the columns exist, so each column added afterwards starts as
            ' DBNull in that single row.
            dtRow = dsFlds.Tables("LON_tAcctSchDetl").NewRow
            dsFlds.Tables("LON_tAcctSchDetl").Rows.Add(dtRow)
            dtColn = dsFlds.Tables("LON_tAcctSchDetl").Columns
            With dtColn
                .Add("DBrID", Type.GetType("System.String"))
                .Add("BrID", Type.GetType("System.String"))
                .Add("DPrdID", Type.GetType("System.String"))
                .Add("PrdID", Type.GetType("System.String"))
                .Add("DAcctID", Type.GetType("System.String"))
                .Add("AcctID", Type.GetType("System.String"))
                .Add("DRevID", Type.GetType("System.String"))
                .Add("RevID", Type.GetType("System.String"))
                .Add("PurPose", Type.GetType("System.String"))
                .Add("RevDate", Type.GetType("System.String"))
                .Add("EffDate", Type.GetType("System.String"))
                .Add("RevLnAmt", Type.GetType("System.String"))
                .Add("RevDays", Type.GetType("System.String"))
                .Add("RevMonths", Type.GetType("System.String"))
                .Add("RevExpDate", Type.GetType("System.String"))
                .Add("RevIntVariance", Type.GetType("System.String"))
                .Add("RevIntVarRate", Type.GetType("System.String"))
                .Add("Remarks", Type.GetType("System.String"))
            End With


            dsFlds.Tables.Add("TBLCONTROL")
            dtRow = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(dtRow)
            dtColn = dsFlds.Tables("TBLCONTROL").Columns
            With dtColn
                .Add("AcctName", Type.GetType("System.String"))
                .Add("ExtendAmt", Type.GetType("System.String"))
                .Add("ExtendedDays", Type.GetType("System.String"))
                .Add("ExtendedMonths", Type.GetType("System.String"))
                .Add("PreviousRevisedDate", Type.GetType("System.String"))
                .Add("ROI", Type.GetType("System.String"))
                .Add("RepayTemp", Type.GetType("System.String"))
                .Add("RepaymentCalc", Type.GetType("System.String"))
                .Add("RepaySch", Type.GetType("System.String"))
                .Add("BusnsDate", Type.GetType("System.String"))
                .Add("OprBrID", Type.GetType("System.String"))
                .Add("IntParam", Type.GetType("System.String"))
                .Add("RepayCalc", Type.GetType("System.String"))
                .Add("EFI", Type.GetType("System.String"))
                .Add("PrinRepayamt", Type.GetType("System.String"))
                .Add("FirstmonInstAmt", Type.GetType("System.String"))
                .Add("RestMonInstAmt", Type.GetType("System.String"))
                .Add("RepSch", Type.GetType("System.String"))
                .Add("RateofInterest", Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("LON_tInstEnt")
            dtRow = dsFlds.Tables("LON_tInstEnt").NewRow
            dsFlds.Tables("LON_tInstEnt").Rows.Add(dtRow)
            dtColn = dsFlds.Tables("LON_tInstEnt").Columns
            With dtColn
                .Add("LnAmt", Type.GetType("System.String"))
                .Add("TenureDays", Type.GetType("System.String"))
                .Add("TenureMonths", Type.GetType("System.String"))
                .Add("OpeningDt", Type.GetType("System.String"))
                .Add("ExpiryDt", Type.GetType("System.String"))
                .Add("IntVariance", Type.GetType("System.String"))
                .Add("IntVarRate", Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("LON_tAcctBaln")
            dtRow = dsFlds.Tables("LON_tAcctBaln").NewRow
            dsFlds.Tables("LON_tAcctBaln").Rows.Add(dtRow)
            dtColn = dsFlds.Tables("LON_tAcctBaln").Columns
            With dtColn
                .Add("TotOS", Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("TBLCONTROLDEF")
            dtRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dtRow)
            dtColn = dsFlds.Tables("TBLCONTROLDEF").Columns
            With dtColn
                .Add("HDU_PK_ID", Type.GetType("System.String"))
            End With

            ' The single blank TBLOMTASK row is the only row until a reply refills the table.
            ' FnOMTaskGroupsProp emits a script call only for rows with a non-blank CTLID.
            dsFlds.Tables.Add("TBLOMTASK")
            dtRow = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(dtRow)
            dtColn = dsFlds.Tables("TBLOMTASK").Columns
            With dtColn
                .Add("CTLID", Type.GetType("System.String"))
                .Add("ENABLE", Type.GetType("System.String"))
                .Add("VISIBLE", Type.GetType("System.String"))
                .Add("READONLY", Type.GetType("System.String"))
                .Add("ROWHIDE", Type.GetType("System.String"))
                .Add("CLEARCTL", Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", Type.GetType("System.String"))
            End With

        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

End Class
