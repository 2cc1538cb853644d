''' <summary>
''' What the tests share: the settings folder, the servers that tests/run starts, and catalogs made
''' from the project's schema.
''' </summary>
Public Module TestEnv

    Public ReadOnly Password As String = Environment.GetEnvironmentVariable("BACKEND_TEST_PASSWORD")
    Public ReadOnly MySqlPort As String = Environment.GetEnvironmentVariable("BACKEND_MYSQL_PORT")
    Public ReadOnly PgPort As String = Environment.GetEnvironmentVariable("BACKEND_PG_PORT")

    ''' <summary>
    ''' The settings folder of one program, emptied.
    ''' </summary>
    Public Function ClearSettings(ByVal strProgram As String) As String
        Dim strPath As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Galratec", strProgram)
        If IO.Directory.Exists(strPath) Then IO.Directory.Delete(strPath, True)
        Return strPath
    End Function

    ''' <summary>
    ''' A new catalog made from stubs/OleDb/catalog.sql, holding the given systems; a system whose
    ''' name starts with "-" is flagged 出力しない.
    ''' </summary>
    Public Function MakeCatalog(ParamArray strSystems() As String) As String
        Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".mdb")
        Dim strSchema As String = IO.File.ReadAllText(IO.Path.Combine(RepoRoot(), "stubs", "OleDb", "catalog.sql"))
        Mono.Data.Sqlite.SqliteConnection.CreateFile(strFile)
        CatalogExec(strFile, strSchema)
        For Each strSystem As String In strSystems
            CatalogExec(strFile, "INSERT INTO MAS_SYSTEM VALUES ('" & strSystem.TrimStart("-"c) & "', " & If(strSystem.StartsWith("-"), "-1", "0") & ")")
        Next
        Return strFile
    End Function

    Public Sub CatalogExec(ByVal strFile As String, ByVal strSQL As String)
        Using conn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & strFile)
            conn.Open()
            Using cmd As New Mono.Data.Sqlite.SqliteCommand(strSQL, conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' The rows of a query on a catalog, each a map of column name to value.
    ''' </summary>
    Public Function CatalogRows(ByVal strFile As String, ByVal strSQL As String) As List(Of Dictionary(Of String, Object))
        Dim rows As New List(Of Dictionary(Of String, Object))
        Using conn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & strFile)
            conn.Open()
            Using cmd As New Mono.Data.Sqlite.SqliteCommand(strSQL, conn)
                Using reader = cmd.ExecuteReader()
                    While reader.Read()
                        Dim row As New Dictionary(Of String, Object)
                        For i As Integer = 0 To reader.FieldCount - 1
                            row(reader.GetName(i)) = reader.GetValue(i)
                        Next
                        rows.Add(row)
                    End While
                End Using
            End Using
        End Using
        Return rows
    End Function

    Public Function RepoRoot() As String
        Dim strDir As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until IO.Directory.Exists(IO.Path.Combine(strDir, "stubs"))
            strDir = IO.Path.GetDirectoryName(strDir.TrimEnd(IO.Path.DirectorySeparatorChar))
        Loop
        Return strDir
    End Function

    ''' <summary>
    ''' Runs SQL statements on the test MariaDB server, in strDatabase when given.
    ''' </summary>
    Public Sub MySqlExec(ByVal strDatabase As String, ParamArray strStatements() As String)
        Using conn As New MySql.Data.MySqlClient.MySqlConnection("Server=127.0.0.1;Port=" & MySqlPort & ";User ID=tester;Password=" & Password & If(strDatabase = "", "", ";Database=" & strDatabase))
            conn.Open()
            For Each strSQL As String In strStatements
                Using cmd As New MySql.Data.MySqlClient.MySqlCommand(strSQL, conn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Runs SQL statements on the test PostgreSQL server, in strDatabase.
    ''' </summary>
    Public Sub PgExec(ByVal strDatabase As String, ParamArray strStatements() As String)
        Using conn As New Npgsql.NpgsqlConnection("Host=127.0.0.1;Port=" & PgPort & ";Username=tester;Password=" & Password & ";Database=" & strDatabase)
            conn.Open()
            For Each strSQL As String In strStatements
                Using cmd As New Npgsql.NpgsqlCommand(strSQL, conn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

End Module
