' The framework services the pages create: configuration, data access, resources, audit trail and
' error handling. Captions and messages are rows of SAM_tResource (db/framework.sql), the audit trail
' and the error log rows of SAM_tAuditTrail and SAM_tErrLog.
Imports Npgsql

Namespace Global.WELNONOFRW.FRW.CBS_Config

    Public Class CBS_Config
        ' The connection string "WELNONO" of Web.config.
        Public Function GetCnStr() As String
            Return System.Configuration.ConfigurationManager.ConnectionStrings("WELNONO").ConnectionString
        End Function
    End Class

End Namespace

Namespace Global.WELNONOFRW.FRW

    ' Runs the framework's SQL; values go in as @p0, @p1, ...
    Friend Module FrwDb
        Friend Function FnRows(ByVal strSql As String, ByVal ParamArray args() As Object) As DataTable
            Using cn As New NpgsqlConnection(New CBS_Config.CBS_Config().GetCnStr)
                cn.Open()
                Using cmd As New NpgsqlCommand(strSql, cn)
                    For i As Integer = 0 To args.Length - 1
                        cmd.Parameters.AddWithValue("p" & i, If(args(i), DBNull.Value))
                    Next
                    Dim dt As New DataTable
                    Using rdr As NpgsqlDataReader = cmd.ExecuteReader()
                        dt.Load(rdr)
                    End Using
                    Return dt
                End Using
            End Using
        End Function
    End Module

End Namespace

Namespace Global.WELNONOFRW.FRW.TTDeveloper

    Public Class StrManip
        ' A caption ("CAPTION", key <MnuId>_<Field>) or message ("MSG", key P038, P039) in the
        ' user's language; "" when there is none, so the page keeps its English default.
        Public Function FNReadResource(ByVal strKey As String, ByVal strLang As String, ByVal strType As String) As String
            Dim dt As DataTable = FrwDb.FnRows("SELECT ResValue FROM SAM_tResource WHERE ResKey = @p0 AND ResType = @p1 AND LangId = @p2", strKey, strType, If(strLang, "ENG"))
            If dt.Rows.Count = 0 Then Return ""
            Return CStr(dt.Rows(0)(0))
        End Function

        Public Function FnXMLToDS(ByVal strXml As String, Optional ByVal strSchema As String = "") As DataSet
            Dim ds As New DataSet
            If Not strXml Is Nothing AndAlso strXml.Trim <> "" Then ds.ReadXml(New IO.StringReader(strXml))
            Return ds
        End Function
    End Class

    ' Multi-line text (remarks, descriptions) is kept HTML-encoded.
    Public Class Encoder
        Public Function Encode(ByVal strText As String) As String
            Return HttpUtility.HtmlEncode(strText)
        End Function

        Public Function Decode(ByVal strText As String) As String
            Return HttpUtility.HtmlDecode(strText)
        End Function
    End Class

End Namespace

Namespace Global.WELNONOFRW.FRW.TTAuditTrail

    Public Class DAL_AuditTrial
        Public Function FnCallFrmUIInsertAudit(ByVal strUnqId As String, ByVal strAudType As String, ByVal strUsrId As String, ByVal strMnuId As String, ByVal strAudDate As String, ByVal strEvent As String) As Boolean
            FrwDb.FnRows("INSERT INTO SAM_tAuditTrail (UnqId, AudType, UsrId, MnuId, AudDate, AudEvent) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)", strUnqId, strAudType, strUsrId, strMnuId, strAudDate, strEvent)
            Return True
        End Function
    End Class

End Namespace

Namespace Global.WELNONOFRW.FRW.TTErrorHandler

    Public Class ErrorHandler
    End Class

    Public Class ExceptionManager
        ' Records the exception in SAM_tErrLog; a failure to record it is left to the trace.
        Public Shared Sub Publish(ByVal ex As Exception)
            Try
                FrwDb.FnRows("INSERT INTO SAM_tErrLog (ErrSource, ErrMsg, ErrDetail) VALUES (@p0, @p1, @p2)", ex.Source, ex.Message, ex.ToString)
            Catch exLog As Exception
                Diagnostics.Trace.WriteLine(ex.ToString & vbCrLf & exLog.ToString)
            End Try
        End Sub
    End Class

    Public Class TTException
        ' The text the error page shows.
        Public Shared Function GetErrMsg(ByVal intErrNo As Integer, ByVal strErrDesc As String, ByVal strLang As String, Optional ByVal ex As Exception = Nothing) As String
            Return "Error " & intErrNo & ": " & strErrDesc
        End Function
    End Class

End Namespace

Namespace Global.TTDataAccess.FRW.TTDataAccess

    Public Class DAComCon
        Private Shared colCnStr As New Dictionary(Of String, String)

        ' Keeps the connection string for the session key; later calls pass the same key.
        Public Function FuncCreateConnection(ByVal strUnqId As String, ByVal strCnStr As String) As Boolean
            SyncLock colCnStr
                colCnStr(If(strUnqId, "")) = strCnStr
            End SyncLock
            Return True
        End Function

        ' The rows of a stored function, as a DataSet of one table.
        Public Function FuncSPRtnDS(ByVal strUnqId As String, ByVal strSPName As String) As DataSet
            Dim ds As New DataSet
            Using cn As New Npgsql.NpgsqlConnection(colCnStr(If(strUnqId, "")))
                cn.Open()
                Using cmd As New Npgsql.NpgsqlCommand(strSPName, cn)
                    cmd.CommandType = CommandType.StoredProcedure
                    Dim dt As New DataTable
                    Using rdr As Npgsql.NpgsqlDataReader = cmd.ExecuteReader()
                        dt.Load(rdr)
                    End Using
                    ds.Tables.Add(dt)
                End Using
            End Using
            Return ds
        End Function
    End Class

End Namespace
