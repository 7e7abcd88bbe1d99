Namespace OM_Loans

    ''' <summary>
    ''' The object managers' access to PostgreSQL (connection string "WELNONO" of Web.config).
    ''' Values go in as parameters @p0, @p1, ...
    ''' </summary>
    Public Module OMDb

        Private Function FnCommand(ByVal cn As Npgsql.NpgsqlConnection, ByVal strSql As String, ByVal args() As Object) As Npgsql.NpgsqlCommand
            Dim cmd As New Npgsql.NpgsqlCommand(strSql, cn)
            ' An empty ParamArray gives UBound -1, so no parameters are added.
            For i As Integer = 0 To UBound(args)
                cmd.Parameters.AddWithValue("p" & i, IIf(args(i) Is Nothing, DBNull.Value, args(i)))
            Next
            Return cmd
        End Function

        ''' <summary>
        ''' Returns an already opened connection that the caller must dispose, as both callers do
        ''' with Using.
        ''' </summary>
        Private Function FnConnection() As Npgsql.NpgsqlConnection
            Dim cn As New Npgsql.NpgsqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("WELNONO").ConnectionString)
            cn.Open()
            Return cn
        End Function

        Public Function DbRows(ByVal strSql As String, ByVal ParamArray args() As Object) As DataTable
            Using cn As Npgsql.NpgsqlConnection = FnConnection()
                Dim dt As New DataTable
                ' Rows are copied into the table before the connection closes, so the DataTable
                ' stays usable after it is returned.
                Using rd As Npgsql.NpgsqlDataReader = FnCommand(cn, strSql, args).ExecuteReader()
                    dt.Load(rd)
                End Using
                Return dt
            End Using
        End Function

        ''' <summary>
        ''' Each call opens its own connection and returns ExecuteNonQuery's affected-row count.
        ''' </summary>
        Public Function DbExec(ByVal strSql As String, ByVal ParamArray args() As Object) As Integer
            Using cn As Npgsql.NpgsqlConnection = FnConnection()
                Return FnCommand(cn, strSql, args).ExecuteNonQuery()
            End Using
        End Function

    End Module

End Namespace
