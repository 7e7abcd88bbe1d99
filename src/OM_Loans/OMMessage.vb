Namespace OM_Loans

    ''' <summary>
    ''' One request of a page to its object manager, read and written through clsXMLMessage:
    ''' the entity values (ColnEntVar), the screen's dataset (dsFlds) and the messages of the reply.
    ''' </summary>
    Public Class OMMessage
        ''' <summary>
        ''' One Collection per entity, keyed "NAME" and "INNERTEXT"; FnEntItem finds an entity by
        ''' these keys, Ent reads it, and SetEnt adds or replaces it.
        ''' </summary>
        Private ColnEntVar() As Collection
        Private dsFlds As DataSet
        ''' <summary>
        ''' Holds the XML fragments that AddMsg appends, and FnReply wraps them in ERRMSG; it stays
        ''' "" until a message is added.
        ''' </summary>
        Private StrMsgs As String = ""

        Public Sub New(ByVal strXml As String)
            Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
            Dim StrRtnErrMsg As String = ""
            objXmlMsg.FuncGetXMLString(strXml, ColnEntVar, dsFlds, StrRtnErrMsg)
            ' Either value may still be Nothing after FuncGetXMLString, so an empty array and an
            ' empty DETAIL dataset take their place and let the other methods use both without
            ' null checks.
            If ColnEntVar Is Nothing Then ColnEntVar = New Collection() {}
            If dsFlds Is Nothing Then dsFlds = New DataSet("DETAIL")
        End Sub

        Public ReadOnly Property Ds As DataSet
            Get
                Return dsFlds
            End Get
        End Property

        Public ReadOnly Property HasMsg As Boolean
            Get
                ' True for a message of any kind, while HasErr looks for only two kinds.
                Return StrMsgs <> ""
            End Get
        End Property

        ' True when a message stops the action (Validations or BRExceptions).
        Public ReadOnly Property HasErr As Boolean
            Get
                ' Matching on the tag is sound because AddMsg escapes the text, so a text holding
                ' "<Validations>" is stored as "&lt;Validations&gt;" and does not count.
                Return StrMsgs.Contains("<Validations>") OrElse StrMsgs.Contains("<BRExceptions>")
            End Get
        End Property

        Private Function FnEntItem(ByVal strName As String) As Collection
            For Each col As Collection In ColnEntVar
                ' The first match wins and names are compared without case; items without NAME are
                ' passed over, and Nothing comes back when no item matches.
                If col IsNot Nothing AndAlso col.Contains("NAME") AndAlso String.Equals(CStr(col("NAME")), strName, StringComparison.OrdinalIgnoreCase) Then Return col
            Next
            Return Nothing
        End Function

        Public Function Ent(ByVal strName As String) As String
            Dim col As Collection = FnEntItem(strName)
            ' An unknown entity and one without a value both read as "", so callers cannot tell
            ' them apart.
            If col Is Nothing OrElse Not col.Contains("INNERTEXT") Then Return ""
            Return col("INNERTEXT") & ""
        End Function

        Public Sub SetEnt(ByVal strName As String, ByVal strValue As String)
            Dim col As Collection = FnEntItem(strName)
            If col Is Nothing Then
                col = New Collection
                col.Add(strName, "NAME")
                ' Grows the array by one: with 3 items, Length becomes 4 and the new entity goes
                ' to index 3.
                ReDim Preserve ColnEntVar(ColnEntVar.Length)
                ColnEntVar(ColnEntVar.Length - 1) = col
            End If
            ' Collection.Add throws on a key that is already present, so the old value is removed
            ' first.
            If col.Contains("INNERTEXT") Then col.Remove("INNERTEXT")
            col.Add(strValue, "INNERTEXT")
        End Sub

        Public Function Fld(ByVal strTable As String, ByVal strColumn As String) As String
            If Not dsFlds.Tables.Contains(strTable) Then Return ""
            Dim tbl As DataTable = dsFlds.Tables(strTable)
            ' Only the first row is read; a missing table, column or row gives "", and the & ""
            ' below turns DBNull into "" too.
            If tbl.Rows.Count = 0 OrElse Not tbl.Columns.Contains(strColumn) Then Return ""
            Return tbl.Rows(0)(strColumn) & ""
        End Function

        Public Sub SetFld(ByVal strTable As String, ByVal strColumn As String, ByVal objValue As Object)
            ' An unknown table is ignored without a message, and FnPut likewise ignores an unknown
            ' column.
            If Not dsFlds.Tables.Contains(strTable) Then Exit Sub
            FnPut(dsFlds.Tables(strTable), strColumn, objValue)
        End Sub

        ' Puts a value into Rows(0) of a dataset table; Nothing or blank becomes "" or DBNull by the column's type.
        Friend Shared Sub FnPut(ByVal tbl As DataTable, ByVal strColumn As String, ByVal objValue As Object)
            If Not tbl.Columns.Contains(strColumn) Then Exit Sub
            ' An empty table gets a new row so the value has somewhere to go.
            If tbl.Rows.Count = 0 Then tbl.Rows.Add(tbl.NewRow())
            Dim dc As DataColumn = tbl.Columns(strColumn)
            ' For a numeric or date column, "" becomes DBNull.Value; for a String column, Nothing
            ' or DBNull becomes "". A non-blank value such as 0 is kept as given, since CStr(0) is
            ' "0".
            If objValue Is Nothing OrElse IsDBNull(objValue) OrElse (dc.DataType IsNot GetType(String) AndAlso CStr(objValue) = "") Then
                objValue = IIf(dc.DataType Is GetType(String), "", DBNull.Value)
            End If
            tbl.Rows(0)(dc) = objValue
        End Sub

        Public Sub AddMsg(ByVal strKind As String, ByVal strText As String)
            ' Line breaks become spaces and the text is XML-escaped, so "a<b" is stored as
            ' "a&lt;b"; strKind goes in unescaped as the tag name.
            StrMsgs &= "<" & strKind & "><MSGVALUE>" & System.Security.SecurityElement.Escape(strText.Replace(vbCr, " ").Replace(vbLf, " ")) & "</MSGVALUE></" & strKind & ">"
        End Sub

        Public Sub AddTask(ByVal strTaskName As String)
            ' Task names build up joined by "|": after AddTask("A") and AddTask("B"), evTaskName
            ' is "A|B", and repeated names are kept.
            SetEnt("evTaskName", IIf(Ent("evTaskName") = "", strTaskName, Ent("evTaskName") & "|" & strTaskName))
        End Sub

        Public Sub TaskRow(ByVal strCtlId As String, ByVal strEnable As String, ByVal strVisible As String, ByVal strReadOnly As String, ByVal strRowHide As String, ByVal strClearCtl As String, ByVal strFocus As String)
            ' Needs the TBLOMTASK table; each call appends a new row, so several controls can be
            ' set in one reply, as FnEnable in Collateral.vb does.
            If Not dsFlds.Tables.Contains("TBLOMTASK") Then Exit Sub
            Dim row As DataRow = dsFlds.Tables("TBLOMTASK").NewRow()
            Dim strNames() As String = {"CTLID", "ENABLE", "VISIBLE", "READONLY", "ROWHIDE", "CLEARCTL", "FOCUSTOCTRL"}
            Dim strValues() As String = {strCtlId, strEnable, strVisible, strReadOnly, strRowHide, strClearCtl, strFocus}
            For i As Integer = 0 To 6
                ' Columns the table lacks are skipped, so a TBLOMTASK with only some of these
                ' columns still takes the row.
                If row.Table.Columns.Contains(strNames(i)) Then row(strNames(i)) = strValues(i)
            Next
            row.Table.Rows.Add(row)
        End Sub

        ''' <summary>The reply message: entity values, dsFlds and the ERRMSG of the messages added.</summary>
        Public Function FnReply() As String
            ' When no message was added, the ERRMSG element is empty.
            Return New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage().FuncSetXMLString(ColnEntVar, dsFlds, "<ERRMSG>" & StrMsgs & "</ERRMSG>")
        End Function

    End Class

End Namespace
