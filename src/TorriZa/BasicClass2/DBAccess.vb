Namespace TorriZa.BasicClass2
    ''' <summary>
    ''' 整个程序共享的数据库连接（PostgreSQL，连接串取环境变量 EXAM_PG，缺省为本机）。
    ''' </summary>
    Public Class DBAccess
        ''' <summary>
        ''' Each DBAccess has one connection. It is opened on the first query and stays open between
        ''' calls.
        ''' </summary>
        Private cConn As Npgsql.NpgsqlConnection
        ''' <summary>最近一次执行失败的语句的错误信息，由 UserInfo.ShowErrRecord 显示后清空。</summary>
        Public ErrRecord As String = ""

        Public Sub New()
            Dim lvConnString As String = Environment.GetEnvironmentVariable("EXAM_PG")
            ' An unset variable gives Nothing, which VB compares equal to "". Both the unset and
            ' the empty case therefore fall back to the built-in local connection string.
            If lvConnString = "" Then lvConnString = "Host=localhost;Port=5432;Username=app;Password=app;Database=exam"
            cConn = New Npgsql.NpgsqlConnection(lvConnString)
        End Sub

        ''' <summary>
        ''' 执行 SQL，返回其结果集；values 依次绑定到 @p0、@p1 …
        ''' </summary>
        Public Function QueryData(ByVal strSQL As String, ByVal ParamArray values() As Object) As DataSet
            ' The regex below rewrites "ALTER COLUMN Name varchar(20)" as "ALTER COLUMN Name TYPE
            ' varchar(20)". Where TYPE already follows, the lookahead leaves the text unchanged.
            Dim lvDataSet As New DataSet
            ' SQL Server 的 ALTER COLUMN 列 类型 在 PostgreSQL 中写作 ALTER COLUMN 列 TYPE 类型。
            strSQL = System.Text.RegularExpressions.Regex.Replace(strSQL, "(ALTER\s+COLUMN\s+\w+\s+)(?!TYPE\b)", "$1TYPE ", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            Try
                If cConn.State <> ConnectionState.Open Then cConn.Open()
                Dim lvCmd As New Npgsql.NpgsqlCommand(strSQL, cConn)
                For i As Integer = 0 To values.Length - 1
                    ' values(0) becomes parameter p0, which matches @p0 in the SQL. With no values
                    ' the loop does nothing.
                    lvCmd.Parameters.AddWithValue("p" & i, values(i))
                Next
                Dim lvAdapter As New Npgsql.NpgsqlDataAdapter(lvCmd)
                lvAdapter.Fill(lvDataSet)
            Catch ex As Exception
                ' The message is kept before the rethrow, so the caller still gets the exception
                ' and ShowErrRecord can show it later. Each failure overwrites the previous
                ' message.
                ErrRecord = ex.Message
                Throw
            End Try
            Return lvDataSet
        End Function

        Public Sub CloseDBConnect()
            ' Closing is not final: the next QueryData finds the state is not Open and reopens the
            ' connection.
            cConn.Close()
        End Sub
    End Class
End Namespace
