Imports System.Reflection

Namespace OM_Loans

    ''' <summary>
    ''' The shared machinery of the object managers. Each OM_* names its key fields and the
    ''' dataset tables it keeps; a table is stored in the PostgreSQL table of the same name, keyed
    ''' by the screen's key fields, or by its own written as "CUS_tCusMst(CusID)"; the rows of a grid
    ''' that fills a table (FnGridRows) are that table's rows under the key.
    ''' What the screen keeps in TBLCONTROL, the record's status, its drafts and its history are
    ''' kept per object manager and key in om_trecord, om_tdraft and om_thistory.
    ''' The action is the last letter of evOprtnTag; "NC" is a confirm of a new record.
    ''' </summary>
    Partial Public MustInherit Class OMBase
        ''' <summary>
        ''' Key field names split from the "|" list the subclass passes; their values, joined by
        ''' "|", form the keyval stored in om_trecord, om_tdraft and om_thistory.
        ''' </summary>
        Private ReadOnly StrKeyFields() As String
        ''' <summary>
        ''' Specs of the tables the screen writes, each a plain name or "Name(Field|Field)" with its
        ''' own key fields.
        ''' </summary>
        Private ReadOnly StrTables() As String
        ' Tables the screen only reads: fetched with the record and for a new one, never written or deleted by it
        Private ReadOnly StrReadTables() As String
        Private StrScrXmlSchema, StrScrXmlCaption, StrParentMnuId, StrParentScrId, StrParentXML As String
        ''' <summary>
        ''' Shared by every object manager: lower-cased table name to its column names, filled once
        ''' per table by FnDbColumns and kept for the life of the process.
        ''' </summary>
        Private Shared ReadOnly ColDbColumns As New Dictionary(Of String, List(Of String))

        ''' <summary>
        ''' C stores UNAUTHORISED and E EXECUTED; A and R turn an unauthorised record into
        ''' AUTHORISED or REJECTED; F and G set DRAFT in the message; D sets DELETED when another
        ''' screen still keeps the rows.
        ''' </summary>
        Public Const StsUnauthorised As String = "UNAUTHORISED"
        Public Const StsAuthorised As String = "AUTHORISED"
        Public Const StsRejected As String = "REJECTED"
        Public Const StsDraft As String = "DRAFT"
        Public Const StsExecuted As String = "EXECUTED"
        Public Const StsDeleted As String = "DELETED"

        ''' <summary>
        ''' Example: strKeys "BrId|AcctNo" and strTableList "LN_tLoan,CUS_tCusMst(CusID)" give two
        ''' key fields and two table specs.
        ''' </summary>
        Protected Sub New(ByVal strKeys As String, ByVal strTableList As String, Optional ByVal strReadList As String = "")
            StrKeyFields = strKeys.Split("|"c)
            ' An empty list is tested first because splitting "" yields one empty name, which
            ' would then be taken as a table.
            StrTables = If(strTableList = "", New String() {}, strTableList.Split(","c))
            StrReadTables = If(strReadList = "", New String() {}, strReadList.Split(","c))
        End Sub

#Region "Properties set by the pages"
        Public WriteOnly Property ScrXmlSchema As String
            Set(ByVal value As String)
                StrScrXmlSchema = value
            End Set
        End Property
        Public WriteOnly Property ScrXmlCaption As String
            Set(ByVal value As String)
                StrScrXmlCaption = value
            End Set
        End Property
        Public WriteOnly Property ParentMnuId As String
            Set(ByVal value As String)
                StrParentMnuId = value
            End Set
        End Property
        Public WriteOnly Property ParentScrId As String
            Set(ByVal value As String)
                StrParentScrId = value
            End Set
        End Property
        Public WriteOnly Property ParentXML As String
            Set(ByVal value As String)
                StrParentXML = value
            End Set
        End Property
#End Region

#Region "Calls of the pages"
        Public Function FnInitPage(ByVal strXml As String, Optional ByVal blnAllowOverride As Boolean = False) As String()
            ' Runs no action: the reply is the parsed message with its error flag.
            Return FnReply(New OMMessage(strXml))
        End Function

        Public Function FnSetToDB(ByVal strXml As String, Optional ByVal blnAllowOverride As Boolean = False) As String()
            ' Saving, fetching and deleting share FnAction; the action comes from evOprtnTag in
            ' the message, not from which of these the page calls.
            Return FnAction(strXml)
        End Function

        Public Function FnFetchFrmDB(ByVal strXml As String, Optional ByVal blnAllowOverride As Boolean = False) As String()
            Return FnAction(strXml)
        End Function

        Public Function FnDeleteFrmDB(ByVal strXml As String, Optional ByVal blnAllowOverride As Boolean = False) As String()
            Return FnAction(strXml)
        End Function

        ''' <summary>Runs UIEvent_&lt;strCtlName&gt;(m) of the screen's rules; none: the message goes back unchanged.</summary>
        Public Function FnCallFrmUIEvent(ByVal strXml As String, ByVal strCtlName As String, ByVal strEventName As String, Optional ByVal blnAllowOverride As Boolean = False) As String()
            Dim m As New OMMessage(strXml)
            ' Example: strCtlName "TxtAmount" looks for UIEvent_TxtAmount, in any letter case,
            ' taking one parameter.
            Dim mi As MethodInfo = FnFindMethod("UIEvent_" & strCtlName)
            ' With no handler the page gets "-1" and its own XML back.
            If mi Is Nothing Then Return New String() {"-1", strXml}
            mi.Invoke(Me, New Object() {m})
            ' Here the first element is "1" when m.HasMsg is True, rather than on HasErr as in
            ' FnReply.
            Return New String() {IIf(m.HasMsg, "1", "-1"), m.FnReply()}
        End Function

        ''' <summary>The list of a purpose as XML: ListItem_&lt;strPurpose&gt;(m) of the screen's rules, else the rows of sam_tlistitem.</summary>
        Public Function FnRtnListItem(ByVal strPurpose As String, ByVal strXml As String, Optional ByVal blnFlag As Boolean = False) As String
            Dim dt As DataTable
            Dim mi As MethodInfo = FnFindMethod("ListItem_" & strPurpose)
            If mi Is Nothing Then
                ' Without a ListItem_ handler, the rows of sam_tlistitem for the purpose in seq
                ' order, as columns text and value.
                dt = DbRows("SELECT text, value FROM sam_tlistitem WHERE purpose = @p0 ORDER BY seq", strPurpose)
            Else
                dt = mi.Invoke(Me, New Object() {New OMMessage(strXml)})
            End If
            Dim dsList As New DataSet("LIST")
            ' A copy is taken because a DataTable belongs to at most one DataSet and the handler's
            ' table may already sit in one; renaming the copy leaves the handler's table as it
            ' was.
            dt = dt.Copy()
            dt.TableName = "ITEM"
            dsList.Tables.Add(dt)
            ' With the DataSet named LIST and the table ITEM, GetXml writes one ITEM element per
            ' row under LIST, each column a child element.
            Return dsList.GetXml()
        End Function
#End Region

        ' A Sub or Function of the screen's own class first, then of its base types, name matched case-insensitively
        Private Function FnFindMethod(ByVal strName As String) As MethodInfo
            ' Starting at the runtime type finds a method of the concrete screen class before one
            ' of the same name in a base class.
            Dim t As Type = Me.GetType()
            While t IsNot Nothing
                ' DeclaredOnly limits each pass to one level's own methods, private ones included;
                ' the walk up BaseType covers the inherited ones.
                For Each mi As MethodInfo In t.GetMethods(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
                    ' Only one-parameter methods match, since the callers invoke with one
                    ' argument; the first in GetMethods order wins.
                    If String.Equals(mi.Name, strName, StringComparison.OrdinalIgnoreCase) AndAlso mi.GetParameters().Length = 1 Then Return mi
                Next
                t = t.BaseType
            End While
            Return Nothing
        End Function

        Private Function FnReply(ByVal m As OMMessage) As String()
            ' "1" when m.HasErr is True, else "-1", then the reply XML.
            Return New String() {IIf(m.HasErr, "1", "-1"), m.FnReply()}
        End Function

        Private ReadOnly Property StrOMName As String
            Get
                ' The runtime class name, stored as omname and used by FnShared to find the class
                ' again.
                Return Me.GetType().Name
            End Get
        End Property

#Region "Actions"
        Private Function FnAction(ByVal strXml As String) As String()
            Dim m As New OMMessage(strXml)
            ' Only the last letter picks the case; the leading "N" of "NC" is tested in the C/E
            ' branch.
            Dim strTag As String = Trim(m.Ent("evOprtnTag"))
            Dim strKey As String = FnKeyVal(m.Ds)
            ' The status row is read before the Select, so each case sees the record as it stood
            ' before this action.
            Dim rec As DataRow = FnRecord(strKey)
            Select Case Right(strTag, 1)
                Case "N"
                    ' A new record: only the read tables are loaded by key, and the status fields
                    ' are cleared.
                    FnLoad(m.Ds, strKey, True)
                    FnStatus(m, Nothing)
                Case "M", "V"
                    ' A record marked deleted counts as not found; with no status row at all,
                    ' FnLoad can still find stored rows.
                    If (rec Is Nothing OrElse rec("status") <> StsDeleted) AndAlso FnLoad(m.Ds, strKey) Then FnStatus(m, rec) Else m.AddMsg("Validations", "No record found for the key " & strKey)
                Case "C", "E"
                    If FnKeyMissing(m) Then Exit Select
                    ' Example: "NC" on a key whose status row is UNAUTHORISED is refused, while
                    ' "C" on the same key saves over it.
                    If Left(strTag, 1) = "N" AndAlso rec IsNot Nothing AndAlso rec("status") <> StsDeleted Then
                        m.AddMsg("Validations", "A record with the key " & strKey & " already exists")
                        Exit Select
                    End If
                    ' History is taken before FnWrite, since it reloads the stored values into a
                    ' copy and after the write would record the new ones.
                    FnKeepHistory(m.Ds, strKey, rec)
                    ' The address window hands the account's address back through HDNAddressHdn only
                    If m.Fld("TBLCONTROL", "AddressHdn") <> "" Then m.SetFld("SAM_tAddDetl", "ADDRESS", m.Fld("TBLCONTROL", "AddressHdn"))
                    ' FnWrite must run before FnSetStatus: it reads the old ctlxml to see whether
                    ' a grid was emptied, and FnSetStatus replaces that row.
                    FnWrite(m.Ds, strKey)
                    FnSetStatus(m, strKey, IIf(Right(strTag, 1) = "C", StsUnauthorised, StsExecuted), True)
                    DbExec("DELETE FROM om_tdraft WHERE omname = @p0 AND keyval = @p1", StrOMName, strKey)
                    ' Deleting before inserting leaves one TTUnAuthData row per key and menu after
                    ' a C, and none after an E.
                    DbExec("DELETE FROM TTUnAuthData WHERE KeyFields = @p0 AND MnuId = @p1", strKey, m.Ent("evMnuId"))
                    If Right(strTag, 1) = "C" Then DbExec("INSERT INTO TTUnAuthData (MnuId, KeyFields) VALUES (@p0, @p1)", m.Ent("evMnuId"), strKey)
                    m.AddMsg("Process", IIf(Right(strTag, 1) = "C", "Record saved, waiting for authorisation", "Record executed"))
                Case "F"
                    DbExec("DELETE FROM om_tdraft WHERE omname = @p0 AND keyval = @p1", StrOMName, strKey)
                    ' Removing the previous draft first keeps one draft per screen and key; the
                    ' snapshot holds every OM table and TBLCONTROL.
                    DbExec("INSERT INTO om_tdraft (omname, keyval, usrid, savedon, snapxml) VALUES (@p0, @p1, @p2, @p3, @p4)", StrOMName, strKey, m.Ent("evUsrId"), FnNow(m), FnSnap(m.Ds, True))
                    m.SetEnt("evRecStatus", StsDraft)
                    m.AddMsg("Process", "Draft saved")
                Case "G"
                    ' @p2 is True when every key field is blank, e.g. two empty fields give "|";
                    ' the user's newest draft of any key then qualifies too, and draftid DESC
                    ' picks the newest.
                    Dim dt As DataTable = DbRows("SELECT * FROM om_tdraft WHERE omname = @p0 AND (keyval = @p1 OR (@p2 AND usrid = @p3)) ORDER BY draftid DESC LIMIT 1", StrOMName, strKey, strKey.Replace("|", "") = "", m.Ent("evUsrId"))
                    If dt.Rows.Count = 0 Then
                        m.AddMsg("Validations", "No draft found for the key " & strKey)
                    Else
                        ' Row 0 of each table the snapshot shares with the message is overwritten;
                        ' evModifiedBy and evModifiedDate then show who saved the draft and when.
                        FnRestore(m.Ds, dt.Rows(0)("snapxml"))
                        m.SetEnt("evRecStatus", StsDraft) : m.SetEnt("evModifiedBy", dt.Rows(0)("usrid") & "") : m.SetEnt("evModifiedDate", dt.Rows(0)("savedon") & "")
                    End If
                Case "U"
                    ' HDU_PK_ID: the TTUnAuthData id that the page found for its menu and keys
                    Dim dt As DataTable = DbRows("SELECT KeyFields FROM TTUnAuthData WHERE CAST(UnAuthId AS text) = @p0", m.Fld("TBLCONTROLDEF", "HDU_PK_ID"))
                    If dt.Rows.Count > 0 Then
                        ' The stored key replaces the page's, is written into every key column of
                        ' the message's tables, and the status row is read again for it.
                        strKey = dt.Rows(0)(0)
                        FnSetKey(m.Ds, strKey)
                        rec = FnRecord(strKey)
                    End If
                    If rec Is Nothing OrElse rec("status") <> StsUnauthorised Then
                        m.AddMsg("Validations", "No unauthorised record for the key " & strKey)
                    Else
                        FnLoad(m.Ds, strKey) : FnStatus(m, rec)
                    End If
                Case "A", "R"
                    If rec Is Nothing OrElse rec("status") <> StsUnauthorised Then
                        m.AddMsg("Validations", "No unauthorised record for the key " & strKey)
                        Exit Select
                    End If
                    FnKeepHistory(m.Ds, strKey, rec)
                    ' Loads the stored values so the reply shows the record being approved or
                    ' rejected, not the page's copy.
                    FnLoad(m.Ds, strKey)
                    DbExec("DELETE FROM TTUnAuthData WHERE KeyFields = @p0 AND MnuId = @p1", strKey, m.Ent("evMnuId"))
                    ' blnControl False updates status, user and time only, keeping the ctlxml
                    ' stored by the save.
                    FnSetStatus(m, strKey, IIf(Right(strTag, 1) = "A", StsAuthorised, StsRejected), False)
                    m.AddMsg("Process", IIf(Right(strTag, 1) = "A", "Record approved", "Record rejected"))
                Case "H"
                    ' The newest history row; FnStatus reads its status, modifiedby and
                    ' modifieddate, so the reply shows the record as it stood then.
                    Dim dt As DataTable = DbRows("SELECT * FROM om_thistory WHERE omname = @p0 AND keyval = @p1 ORDER BY histid DESC LIMIT 1", StrOMName, strKey)
                    If dt.Rows.Count = 0 Then
                        m.AddMsg("Validations", "No history for the key " & strKey)
                    Else
                        FnRestore(m.Ds, dt.Rows(0)("snapxml"))
                        FnStatus(m, dt.Rows(0))
                    End If
                Case "D"
                    If rec Is Nothing OrElse rec("status") = StsDeleted Then
                        m.AddMsg("Validations", "No record found for the key " & strKey)
                        Exit Select
                    End If
                    FnKeepHistory(m.Ds, strKey, rec)
                    FnDelete(m.Ds, strKey, m.Ent("evMnuId"))
                    ' The status fields are cleared, since the record no longer exists for this
                    ' screen.
                    FnStatus(m, Nothing)
                    m.AddMsg("Process", "Record deleted")
                Case "P"
                    If rec Is Nothing Then
                        m.AddMsg("Validations", "No record found for the key " & strKey)
                    Else
                        ' The key is URL-encoded for the query string: "001|42" becomes
                        ' "001%7c42".
                        m.SetFld("TBLCONTROLDEF", "URL", "/stubs/OMReport.aspx?OM=" & StrOMName & "&KEY=" & HttpUtility.UrlEncode(strKey))
                    End If
            End Select
            Return FnReply(m)
        End Function

        ''' <summary>
        ''' Key fields are checked in declared order and only the first empty one is reported, e.g.
        ''' "Enter AcctNo".
        ''' </summary>
        Private Function FnKeyMissing(ByVal m As OMMessage) As Boolean
            For Each strField As String In StrKeyFields
                If FnFieldVal(m.Ds, strField) = "" Then
                    m.AddMsg("Validations", "Enter " & strField)
                    Return True
                End If
            Next
            Return False
        End Function

        Private Shared Function FnNow(ByVal m As OMMessage) As String
            ' Falls back to the server clock in the date, two spaces, time layout that
            ' Session_Start gives evDateTime.
            Return IIf(m.Ent("evDateTime") = "", Format(Now, "dd/MM/yyyy  HH:mm:ss"), m.Ent("evDateTime"))
        End Function

        ' evRecStatus, evModifiedBy and evModifiedDate from a status or history row; Nothing clears them
        Private Shared Sub FnStatus(ByVal m As OMMessage, ByVal rec As DataRow)
            ' Appending "" turns a DBNull column into "".
            m.SetEnt("evRecStatus", If(rec Is Nothing, "", rec("status") & ""))
            m.SetEnt("evModifiedBy", If(rec Is Nothing, "", rec("modifiedby") & ""))
            m.SetEnt("evModifiedDate", If(rec Is Nothing, "", rec("modifieddate") & ""))
        End Sub

        ''' <summary>
        ''' blnControl True deletes and inserts the status row with a fresh TBLCONTROL snapshot as
        ''' ctlxml; False updates an existing row only, so with no row nothing is written.
        ''' </summary>
        Private Sub FnSetStatus(ByVal m As OMMessage, ByVal strKey As String, ByVal strStatus As String, ByVal blnControl As Boolean)
            If blnControl Then
                DbExec("DELETE FROM om_trecord WHERE omname = @p0 AND keyval = @p1", StrOMName, strKey)
                DbExec("INSERT INTO om_trecord (omname, keyval, status, modifiedby, modifieddate, ctlxml) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)", StrOMName, strKey, strStatus, m.Ent("evUsrId"), FnNow(m), FnSnap(m.Ds, False))
            Else
                DbExec("UPDATE om_trecord SET status = @p2, modifiedby = @p3, modifieddate = @p4 WHERE omname = @p0 AND keyval = @p1", StrOMName, strKey, strStatus, m.Ent("evUsrId"), FnNow(m))
            End If
            ' Read back so the message carries exactly what was stored.
            FnStatus(m, FnRecord(strKey))
        End Sub

        ''' <summary>
        ''' The first row for this screen and key, or Nothing when none is stored.
        ''' </summary>
        Private Function FnRecord(ByVal strKey As String) As DataRow
            Dim dt As DataTable = DbRows("SELECT * FROM om_trecord WHERE omname = @p0 AND keyval = @p1", StrOMName, strKey)
            Return If(dt.Rows.Count = 0, Nothing, dt.Rows(0))
        End Function

        ' The stored record as it stands before a change goes to om_thistory
        Private Sub FnKeepHistory(ByVal ds As DataSet, ByVal strKey As String, ByVal rec As DataRow)
            ' A record never stored has no previous state to keep.
            If rec Is Nothing Then Exit Sub
            ' The copy keeps the reload of stored values from overwriting what the user sent.
            Dim dsOld As DataSet = ds.Copy()
            FnLoad(dsOld, strKey)
            DbExec("INSERT INTO om_thistory (omname, keyval, status, modifiedby, modifieddate, snapxml) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)", StrOMName, strKey, rec("status"), rec("modifiedby"), rec("modifieddate"), FnSnap(dsOld, True))
        End Sub
#End Region

#Region "Storage"
        ' The key of the screen: its key fields' values joined by "|"
        Private Function FnKeyVal(ByVal ds As DataSet) As String
            ' Example: key fields BrId and AcctNo with "001" and a blank give "001|", so a blank
            ' field keeps its place.
            Dim strVals(StrKeyFields.Length - 1) As String
            For i As Integer = 0 To StrKeyFields.Length - 1
                strVals(i) = FnFieldVal(ds, StrKeyFields(i))
            Next
            Return String.Join("|", strVals)
        End Function

        Private Sub FnSetKey(ByVal ds As DataSet, ByVal strKey As String)
            Dim strVals() As String = strKey.Split("|"c)
            ' Math.Min stops at the shorter list, so a key with fewer parts fills only the first
            ' key fields.
            For i As Integer = 0 To Math.Min(strVals.Length, StrKeyFields.Length) - 1
                For Each tbl As DataTable In ds.Tables
                    ' Every table of the message with that column gets the value, TBLCONTROL
                    ' included.
                    If tbl.Columns.Contains(StrKeyFields(i)) Then OMMessage.FnPut(tbl, StrKeyFields(i), strVals(i))
                Next
            Next
        End Sub

        ' A field's value: from the OM's own tables first, then from TBLCONTROL
        Private Function FnFieldVal(ByVal ds As DataSet, ByVal strField As String) As String
            ' Only row 0 of each table is read, and a blank value falls through to the next table
            ' in FnTableNames order.
            For Each strTable As String In FnTableNames()
                If ds.Tables.Contains(strTable) AndAlso ds.Tables(strTable).Columns.Contains(strField) AndAlso ds.Tables(strTable).Rows.Count > 0 Then
                    Dim strVal As String = Trim(ds.Tables(strTable).Rows(0)(strField) & "")
                    If strVal <> "" Then Return strVal
                End If
            Next
            Return ""
        End Function

        Private Function FnTableNames() As List(Of String)
            Dim lst As New List(Of String)
            For Each strSpec As String In StrTables
                ' The "(…)" key part is dropped: "CUS_tCusMst(CusID)" gives "CUS_tCusMst".
                lst.Add(strSpec.Split("("c)(0))
            Next
            For Each strSpec As String In StrReadTables
                lst.Add(strSpec.Split("("c)(0))
            Next
            lst.Add("TBLCONTROL")
            Return lst
        End Function

        ' Key fields and values of one table: its own, as "CUS_tCusMst(CusID)", else the screen's
        Private Function FnTableKey(ByVal ds As DataSet, ByVal strSpec As String, ByRef strFields() As String, ByRef strVals() As String) As Boolean
            ' Example: "CUS_tCusMst(CusID|BrId)" gives the fields CusID and BrId; a plain name
            ' gives the screen's key fields.
            strFields = If(strSpec.Contains("("), strSpec.Split("("c)(1).TrimEnd(")"c).Split("|"c), StrKeyFields)
            ReDim strVals(strFields.Length - 1)
            For i As Integer = 0 To strFields.Length - 1
                strVals(i) = FnFieldVal(ds, strFields(i))
                ' Stops at the first blank value, leaving strVals partly filled; callers then skip
                ' the table.
                If strVals(i) = "" Then Return False
            Next
            Return True
        End Function

        Private Shared Function FnDbColumns(ByVal strTable As String) As List(Of String)
            ' The lock guards the shared dictionary across concurrent requests; the query runs
            ' inside it, once per table.
            SyncLock ColDbColumns
                ' Keys and the table_name filter are lower-cased, matching the lower-cased quoted
                ' names used in the SQL here.
                If Not ColDbColumns.ContainsKey(strTable.ToLower()) Then
                    Dim lst As New List(Of String)
                    For Each row As DataRow In DbRows("SELECT column_name FROM information_schema.columns WHERE table_name = @p0", strTable.ToLower()).Rows
                        lst.Add(row(0))
                    Next
                    ColDbColumns(strTable.ToLower()) = lst
                End If
                Return ColDbColumns(strTable.ToLower())
            End SyncLock
        End Function

        Private Shared Function FnIsIn(ByVal strFields() As String, ByVal strName As String) As Boolean
            ' Case-insensitive, so "CusID" matches the database column "cusid".
            Return Array.Exists(strFields, Function(f) String.Equals(f, strName, StringComparison.OrdinalIgnoreCase))
        End Function

        Private Shared Function FnWhere(ByVal strFields() As String, ByVal intFirst As Integer) As String
            Dim strParts(strFields.Length - 1) As String
            For i As Integer = 0 To strFields.Length - 1
                ' Example: BrId and AcctNo with intFirst 0 give "brid" = @p0 AND "acctno" = @p1;
                ' callers pass the key values first so the numbers line up.
                strParts(i) = """" & strFields(i).ToLower() & """ = @p" & (intFirst + i)
            Next
            Return String.Join(" AND ", strParts)
        End Function

        ' Fills the OM's tables of ds from the stored record and TBLCONTROL from om_trecord; False when nothing is stored.
        ' blnReadOnly (a new record): only the tables the screen reads, from what is stored of them.
        ' A grid's table stays as the page sent it: its stored rows are the grid's, kept in TBLCONTROL.
        Private Function FnLoad(ByVal ds As DataSet, ByVal strKey As String, Optional ByVal blnReadOnly As Boolean = False) As Boolean
            Dim blnFound As Boolean = False
            Dim strFields() As String = Nothing, strVals() As String = Nothing
            ' For a new record the written tables and the status row are skipped, so no stored
            ' record's values or TBLCONTROL are filled in.
            Dim lstSpecs As New List(Of String)(If(blnReadOnly, New String() {}, StrTables))
            lstSpecs.AddRange(StrReadTables)
            Dim rec As DataRow = If(blnReadOnly, Nothing, FnRecord(strKey))
            ' TBLCONTROL is restored first, since it holds the grids' XML and may supply key
            ' values, both used by the checks below.
            If rec IsNot Nothing Then FnRestore(ds, rec("ctlxml") & "")
            For Each strSpec As String In lstSpecs
                Dim strTable As String = strSpec.Split("("c)(0)
                ' Skipped: tables the message lacks, tables whose key is incomplete, and tables a
                ' grid of TBLCONTROL holds, which stay as the page sent them.
                If Not ds.Tables.Contains(strTable) OrElse Not FnTableKey(ds, strSpec, strFields, strVals) OrElse FnGridRows(ds, strTable, strFields) IsNot Nothing Then Continue For
                Dim dt As DataTable = DbRows("SELECT * FROM """ & strTable.ToLower() & """ WHERE " & FnWhere(strFields, 0) & " LIMIT 1", strVals)
                blnFound = blnFound OrElse dt.Rows.Count > 0
                ' For a new record a missing row leaves the page's values; otherwise FnPut is
                ' given Nothing for each matching column.
                If blnReadOnly AndAlso dt.Rows.Count = 0 Then Continue For
                For Each dc As DataColumn In ds.Tables(strTable).Columns
                    ' Key columns are left alone, and only columns the stored row also has are
                    ' set.
                    If dt.Columns.Contains(dc.ColumnName) AndAlso Not FnIsIn(strFields, dc.ColumnName) Then
                        OMMessage.FnPut(ds.Tables(strTable), dc.ColumnName, If(dt.Rows.Count > 0, dt.Rows(0)(dc.ColumnName), Nothing))
                    End If
                Next
            Next
            ' A status row alone counts as found even when no table row is.
            Return blnFound OrElse rec IsNot Nothing
        End Function

        ' The rows of a grid of TBLCONTROL (a <Grid>_GrdXml, or the cheque grid DataGrid1) whose cells hold more than half of
        ' a table's fields beside its key, each row its cells by name; Nothing when no grid holds the table
        Private Shared Function FnGridRows(ByVal ds As DataSet, ByVal strTable As String, ByVal strFields() As String) As List(Of Dictionary(Of String, String))
            If Not ds.Tables.Contains("TBLCONTROL") OrElse ds.Tables("TBLCONTROL").Rows.Count = 0 Then Return Nothing
            ' The table's non-key columns; a grid must cover more than half of them.
            Dim lstOwn As List(Of String) = ds.Tables(strTable).Columns.Cast(Of DataColumn)().Select(Function(dc) dc.ColumnName).Where(Function(s) Not FnIsIn(strFields, s)).ToList()
            For Each dc As DataColumn In ds.Tables("TBLCONTROL").Columns
                Dim strXml As String = Trim(ds.Tables("TBLCONTROL").Rows(0)(dc) & "")
                ' Only TBLCONTROL columns named <Grid>_GrdXml or DataGrid1 that hold XML are
                ' tried; the first that passes wins, in column order.
                If Not (dc.ColumnName.EndsWith("_GrdXml") OrElse dc.ColumnName = "DataGrid1") OrElse strXml = "" Then Continue For
                Dim xDoc As New XmlDocument
                xDoc.LoadXml(strXml)
                Dim lstRows As New List(Of Dictionary(Of String, String))
                For Each xRow As XmlNode In xDoc.DocumentElement.SelectNodes("*")
                    ' Cell names match case-insensitively; a repeated cell name keeps its last
                    ' value.
                    lstRows.Add(New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase))
                    For Each xCell As XmlNode In xRow.SelectNodes("*")
                        lstRows(lstRows.Count - 1)(xCell.Name) = xCell.InnerText
                    Next
                Next
                ' Judged on the first row only. Example: 5 non-key columns, 3 covered gives 6 > 5,
                ' a grid; 2 covered gives 4, not.
                If lstRows.Count > 0 AndAlso lstOwn.FindAll(Function(s) FnCell(lstRows(0), s, strTable) IsNot Nothing).Count * 2 > lstOwn.Count Then Return lstRows
            Next
            Return Nothing
        End Function

        ' A grid row's cell of a table's column: the cell of that name, else for a column <Column>_<Table> the cell <Column>
        Private Shared Function FnCell(ByVal dicRow As Dictionary(Of String, String), ByVal strColumn As String, ByVal strTable As String) As String
            If dicRow.ContainsKey(strColumn) Then Return dicRow(strColumn)
            ' Example: table "tLoan" and column "Rate_tLoan" look up the cell "Rate"; the
            ' Substring removes the table name and its underscore.
            If Not strColumn.EndsWith("_" & strTable, StringComparison.OrdinalIgnoreCase) Then Return Nothing
            Dim strBare As String = strColumn.Substring(0, strColumn.Length - strTable.Length - 1)
            Return If(dicRow.ContainsKey(strBare), dicRow(strBare), Nothing)
        End Function

        ' Writes the OM's tables of ds: an update of the stored row, else an insert; a grid's rows replace the table's rows
        Private Sub FnWrite(ByVal ds As DataSet, ByVal strKey As String)
            Dim strFields() As String = Nothing, strVals() As String = Nothing
            For Each strSpec As String In StrTables
                Dim strTable As String = strSpec.Split("("c)(0)
                ' Tables without a row 0 or with an incomplete key are not written.
                If Not ds.Tables.Contains(strTable) OrElse ds.Tables(strTable).Rows.Count = 0 OrElse Not FnTableKey(ds, strSpec, strFields, strVals) Then Continue For
                Dim lstGrid As List(Of Dictionary(Of String, String)) = FnGridRows(ds, strTable, strFields)
                ' A grid emptied of its rows: the table is the one the grid kept with the record filled
                Dim rec As DataRow = If(lstGrid Is Nothing, FnRecord(strKey), Nothing)
                If rec IsNot Nothing Then
                    Dim dsOld As DataSet = ds.Copy()
                    FnRestore(dsOld, rec("ctlxml") & "")
                    ' The stored ctlxml had a grid for this table but the page's TBLCONTROL has
                    ' none: an empty list makes the branch below delete every stored row and
                    ' insert none.
                    If FnGridRows(dsOld, strTable, strFields) IsNot Nothing Then lstGrid = New List(Of Dictionary(Of String, String))
                End If
                If lstGrid IsNot Nothing Then
                    ' All stored rows under the key are deleted, then one row is inserted per grid
                    ' row.
                    DbExec("DELETE FROM """ & strTable.ToLower() & """ WHERE " & FnWhere(strFields, 0), strVals)
                    For Each dicRow As Dictionary(Of String, String) In lstGrid
                        Dim lstNames As New List(Of String)(strFields), lstRowArgs As New List(Of Object)(strVals)
                        ' Each database column beside the key takes its cell by FnCell's naming
                        ' rules; a column with no cell gets Nothing.
                        For Each strCol As String In FnDbColumns(strTable).Where(Function(c) Not FnIsIn(strFields, c))
                            lstNames.Add(strCol) : lstRowArgs.Add(FnCell(dicRow, strCol, strTable))
                        Next
                        FnInsert(strTable, lstNames, lstRowArgs)
                    Next
                    Continue For
                End If
                ' A row that another screen writing this table keeps a record under keeps its stored values
                ' where this screen sends none
                Dim blnShared As Boolean = FnShared(strTable, strKey)
                Dim lstCols As New List(Of String), lstArgs As New List(Of Object)
                For Each dc As DataColumn In ds.Tables(strTable).Columns
                    Dim strVal As String = If(IsDBNull(ds.Tables(strTable).Rows(0)(dc)), Nothing, ds.Tables(strTable).Rows(0)(dc) & "")
                    ' Blank values are left out for a shared row, so another screen's stored
                    ' values stay.
                    If blnShared AndAlso strVal & "" = "" Then Continue For
                    ' Only columns that exist in the database, are not key fields and were not
                    ' already taken under another letter case, e.g. "Rate" and "RATE".
                    If FnDbColumns(strTable).Contains(dc.ColumnName.ToLower()) AndAlso Not FnIsIn(strFields, dc.ColumnName) AndAlso Not lstCols.Contains(dc.ColumnName.ToLower()) Then
                        lstCols.Add(dc.ColumnName.ToLower())
                        lstArgs.Add(strVal)
                    End If
                Next
                Dim strSets(lstCols.Count - 1) As String
                For i As Integer = 0 To lstCols.Count - 1
                    ' Set values follow the key values: with 2 key fields and 3 columns they are
                    ' @p2, @p3 and @p4.
                    strSets(i) = """" & lstCols(i) & """ = @p" & (strFields.Length + i)
                Next
                Dim args As New List(Of Object)(strVals)
                args.AddRange(lstArgs)
                ' When DbExec returns more than zero for the update, the insert is skipped.
                If lstCols.Count > 0 AndAlso DbExec("UPDATE """ & strTable.ToLower() & """ SET " & String.Join(", ", strSets) & " WHERE " & FnWhere(strFields, 0), args.ToArray()) > 0 Then Continue For
                ' With no column to set, an existing row is left as it is.
                If lstCols.Count = 0 AndAlso DbRows("SELECT 1 FROM """ & strTable.ToLower() & """ WHERE " & FnWhere(strFields, 0), strVals).Rows.Count > 0 Then Continue For
                Dim strNames As New List(Of String)(strFields)
                strNames.AddRange(lstCols)
                ' Otherwise a new row of the key fields then the set columns, matching the order
                ' of args.
                FnInsert(strTable, strNames, args)
            Next
        End Sub

        Private Shared Sub FnInsert(ByVal strTable As String, ByVal lstNames As List(Of String), ByVal args As List(Of Object))
            Dim strParams As New List(Of String)
            For i As Integer = 0 To args.Count - 1
                strParams.Add("@p" & i)
            Next
            DbExec("INSERT INTO """ & strTable.ToLower() & """ (""" & String.Join(""", """, lstNames).ToLower() & """) VALUES (" & String.Join(", ", strParams) & ")", args.ToArray())
        End Sub

        ' True when another screen that writes this table keeps a record under the same key
        Private Function FnShared(ByVal strTable As String, ByVal strKey As String) As Boolean
            ' Other screens holding a status row under the same key that is not marked deleted.
            For Each row As DataRow In DbRows("SELECT omname FROM om_trecord WHERE keyval = @p0 AND omname <> @p1 AND status <> @p2", strKey, StrOMName, StsDeleted).Rows
                ' omname is a class name, so the class is looked up in this namespace and
                ' assembly; names that resolve to no type are passed over.
                Dim typOM As Type = Me.GetType().Assembly.GetType(GetType(OMBase).Namespace & "." & row(0))
                ' An instance is made only to read that screen's table specs; CreateInstance needs
                ' a public parameterless constructor.
                If typOM IsNot Nothing AndAlso Array.Exists(CType(Activator.CreateInstance(typOM), OMBase).StrTables, Function(s) s.Split("("c)(0) = strTable) Then Return True
            Next
            Return False
        End Function

        ' Deletes the record's status, drafts and control values, and each of its rows that no other screen writing that table keeps a record under
        Private Sub FnDelete(ByVal ds As DataSet, ByVal strKey As String, ByVal strMnuId As String)
            Dim strFields() As String = Nothing, strVals() As String = Nothing
            Dim blnKept As Boolean = False
            For Each strSpec As String In StrTables
                ' Tables whose key fields are not all filled are neither deleted nor counted as
                ' kept.
                If Not FnTableKey(ds, strSpec, strFields, strVals) Then Continue For
                If FnShared(strSpec, strKey) Then blnKept = True : Continue For
                DbExec("DELETE FROM """ & strSpec.ToLower() & """ WHERE " & FnWhere(strFields, 0), strVals)
            Next
            ' A row another screen still keeps stays: the record is then marked deleted, so this screen no longer finds it
            If blnKept Then
                DbExec("UPDATE om_trecord SET status = @p2 WHERE omname = @p0 AND keyval = @p1", StrOMName, strKey, StsDeleted)
            Else
                DbExec("DELETE FROM om_trecord WHERE omname = @p0 AND keyval = @p1", StrOMName, strKey)
            End If
            ' Drafts and the unauthorised entry go in either case.
            DbExec("DELETE FROM om_tdraft WHERE omname = @p0 AND keyval = @p1", StrOMName, strKey)
            DbExec("DELETE FROM TTUnAuthData WHERE KeyFields = @p0 AND MnuId = @p1", strKey, strMnuId)
        End Sub

        ' The stored rows of the OM's tables kept under the screen's key, its status row and what its screen keeps in TBLCONTROL, for the report page
        Friend Function FnStoredRows(ByVal strKey As String) As List(Of DataTable)
            Dim lst As New List(Of DataTable)
            ' The status row comes first, its table named after the screen class.
            lst.Add(DbRows("SELECT status, modifiedby, modifieddate FROM om_trecord WHERE omname = @p0 AND keyval = @p1", StrOMName, strKey))
            lst(0).TableName = StrOMName
            Dim rec As DataRow = FnRecord(strKey)
            If rec IsNot Nothing AndAlso rec("ctlxml") & "" <> "" Then
                Dim dsCtl As New DataSet
                ' ctlxml holds TBLCONTROL with its schema; each table is copied out of the
                ' temporary DataSet.
                dsCtl.ReadXml(New IO.StringReader(rec("ctlxml")))
                lst.AddRange(dsCtl.Tables.Cast(Of DataTable)().Select(Function(tbl) tbl.Copy()))
            End If
            For Each strSpec As String In StrTables
                ' Every table is read by the screen's key fields and the key split on "|", in the
                ' order FnKeyVal joined them.
                lst.Add(DbRows("SELECT * FROM """ & strSpec.ToLower() & """ WHERE " & FnWhere(StrKeyFields, 0), strKey.Split("|"c)))
                lst(lst.Count - 1).TableName = strSpec
            Next
            Return lst
        End Function

        ' The OM's tables (blnAll) or TBLCONTROL alone, with their schema
        Private Function FnSnap(ByVal ds As DataSet, ByVal blnAll As Boolean) As String
            ' Tables are copied because a DataTable belongs to one DataSet only, and the page's
            ' DataSet keeps its own.
            Dim dsSnap As New DataSet("SNAP")
            For Each strTable As String In FnTableNames()
                ' blnAll False keeps only TBLCONTROL, which becomes ctlxml; True adds every OM
                ' table, for drafts and history.
                If ds.Tables.Contains(strTable) AndAlso (blnAll OrElse strTable = "TBLCONTROL") Then dsSnap.Tables.Add(ds.Tables(strTable).Copy())
            Next
            Dim sw As New IO.StringWriter
            ' The schema is written so ReadXml in FnRestore rebuilds the columns with their types.
            dsSnap.WriteXml(sw, XmlWriteMode.WriteSchema)
            Return sw.ToString()
        End Function

        Private Shared Sub FnRestore(ByVal ds As DataSet, ByVal strXml As String)
            ' An empty snapshot, such as a status row without ctlxml, changes nothing.
            If strXml = "" Then Exit Sub
            Dim dsSnap As New DataSet
            dsSnap.ReadXml(New IO.StringReader(strXml))
            For Each tbl As DataTable In dsSnap.Tables
                ' Snapshot tables the message does not have are ignored.
                If Not ds.Tables.Contains(tbl.TableName) Then Continue For
                For Each dc As DataColumn In ds.Tables(tbl.TableName).Columns
                    ' Only row 0 is copied; a column missing from the snapshot, or a snapshot
                    ' table without rows, is passed Nothing.
                    OMMessage.FnPut(ds.Tables(tbl.TableName), dc.ColumnName, If(tbl.Columns.Contains(dc.ColumnName) AndAlso tbl.Rows.Count > 0, tbl.Rows(0)(dc.ColumnName), Nothing))
                Next
            Next
        End Sub
#End Region

    End Class

End Namespace
