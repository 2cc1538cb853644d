''' <summary>
''' What the tests share: the settings folder, the servers that tests/run starts, and catalogs made
''' from the project's schema.
''' </summary>
Public Module TestEnv

    Public ReadOnly Password As String = Environment.GetEnvironmentVariable("BACKEND_TEST_PASSWORD")
    Public ReadOnly MySqlPort As String = Environment.GetEnvironmentVariable("BACKEND_MYSQL_PORT")
    Public ReadOnly PgPort As String = Environment.GetEnvironmentVariable("BACKEND_PG_PORT")

    ' The connection fields of each panel, in the order the tests fill them.
    Public ReadOnly MySqlFields() As String = {"txtMySQLHostName", "txtMySQLPort", "txtMySQLUserName", "txtMySQLPassword", "txtMySQLSchema"}
    Public ReadOnly PgFields() As String = {"txtNpgSQLHostName", "txtNpgSQLPort", "txtNpgSQLUserName", "txtNpgSQLPassword", "txtNpgSQLDbName"}
    Public ReadOnly OraFields() As String = {"txtOraHostName", "txtOraPort", "txtOraInstance", "txtOraUserName", "txtOraPassword"}
    Public ReadOnly SqlServerFields() As String = {"txtSQLServerHostName", "txtSQLServerPort", "txtSQLServerDBname", "txtSQLServerUserName", "txtSQLServerPassword"}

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
            CatalogExec(strFile, "INSERT INTO MAS_SYSTEM VALUES (?, ?)", strSystem.TrimStart("-"c), If(strSystem.StartsWith("-"), -1, 0))
        Next
        Return strFile
    End Function

    Public Sub CatalogExec(ByVal strFile As String, ByVal strSQL As String, ParamArray values() As Object)
        Using conn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & strFile)
            conn.Open()
            Using cmd As New Mono.Data.Sqlite.SqliteCommand(strSQL, conn)
                For Each value As Object In values
                    cmd.Parameters.Add(New Mono.Data.Sqlite.SqliteParameter() With {.Value = value})
                Next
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

    Private mbolShop As Boolean = False
    Private mbolSales As Boolean = False

    ''' <summary>
    ''' The MariaDB schema "shop": two tables with keys, comments and defaults, and a few rows.
    ''' </summary>
    Public Sub EnsureShop()
        If mbolShop Then Exit Sub
        MySqlExec("", "DROP DATABASE IF EXISTS shop", "CREATE DATABASE shop CHARACTER SET utf8mb4")
        MySqlExec("shop",
            "CREATE TABLE m_item (item_id INT NOT NULL PRIMARY KEY COMMENT '品目ID', name VARCHAR(40) NOT NULL DEFAULT 'none' COMMENT '品名', price DECIMAL(10,2) NULL, memo TEXT NULL) COMMENT = '品目マスタ'",
            "CREATE TABLE t_order (order_no INT NOT NULL, line_no INT NOT NULL, item_id INT NOT NULL, qty INT NOT NULL DEFAULT 1, ordered DATETIME NULL, PRIMARY KEY (order_no, line_no))",
            "INSERT INTO m_item (item_id, name) VALUES (1, 'pen'), (2, 'ink'), (3, 'pad')",
            "INSERT INTO t_order (order_no, line_no, item_id) VALUES (1, 1, 1), (1, 2, 3)")
        mbolShop = True
    End Sub

    ''' <summary>
    ''' The PostgreSQL database "sales": two tables with keys, comments and defaults, and a few rows.
    ''' </summary>
    Public Sub EnsureSales()
        If mbolSales Then Exit Sub
        PgExec("postgres", "DROP DATABASE IF EXISTS sales", "CREATE DATABASE sales")
        PgExec("sales",
            "CREATE TABLE m_customer (customer_id integer PRIMARY KEY, name character varying(50) NOT NULL DEFAULT 'nobody', rate numeric(5,2))",
            "COMMENT ON TABLE m_customer IS '顧客マスタ'",
            "COMMENT ON COLUMN m_customer.name IS '顧客名'",
            "CREATE TABLE t_sale (sale_no integer NOT NULL, line_no integer NOT NULL, customer_id integer, amount numeric(12,0) DEFAULT 0, note text, PRIMARY KEY (sale_no, line_no))",
            "INSERT INTO m_customer (customer_id) VALUES (1), (2)",
            "INSERT INTO t_sale (sale_no, line_no, customer_id) VALUES (1, 1, 1), (1, 2, 2), (2, 1, 1)",
            "ANALYZE")
        mbolSales = True
    End Sub

    ''' <summary>
    ''' drabeTix, started with empty settings and connected to a MariaDB schema through the MySQL panel.
    ''' </summary>
    Public Function DrabeTixOnMySql(ByVal strSchema As String, Optional ByVal strPassword As String = Nothing) As FormDriver
        ClearSettings("drabeTix")
        Dim d As New FormDriver(New drabeTix.frmDBtoTb())
        d.Click("rdoMySQL")
        d.Fill(MySqlFields, "127.0.0.1", MySqlPort, "tester", If(strPassword, Password), strSchema)
        d.Click("cmdMySQLConnect")
        Return d
    End Function

    ''' <summary>
    ''' evbeTec, started with empty settings and connected to a PostgreSQL database.
    ''' </summary>
    Public Function EvbeTecOnPg(ByVal strDatabase As String, Optional ByVal strPassword As String = Nothing) As FormDriver
        ClearSettings("evbeTec")
        Dim d As New FormDriver(New evbeTec.frmPostgreSQLtoTB())
        d.Fill(PgFields, "127.0.0.1", PgPort, "tester", If(strPassword, Password), strDatabase)
        d.Click("cmdPostgreSQLConnect")
        Return d
    End Function

    Private mbolScott As Boolean = False

    ''' <summary>
    ''' The MariaDB database "scott", standing for an Oracle schema: the dictionary views of the
    ''' Oracle stand-in, a table with a primary key and one with only a unique index, with comments,
    ''' defaults and a second, non-unique index.
    ''' </summary>
    Public Sub EnsureScott()
        If mbolScott Then Exit Sub
        MySqlExec("", "DROP DATABASE IF EXISTS scott", "CREATE DATABASE scott")
        Dim strViews As String = IO.File.ReadAllText(IO.Path.Combine(RepoRoot(), "stubs", "Oracle.ManagedDataAccess", "dictionary.sql"))
        strViews = String.Join(vbLf, strViews.Split(CChar(vbLf)).Where(Function(s) Not s.StartsWith("--")))
        MySqlExec("scott", strViews.Split(";"c).Where(Function(s) s.Trim() <> "").ToArray())
        MySqlExec("scott",
            "CREATE TABLE dept (deptno INT NOT NULL PRIMARY KEY, dname VARCHAR(14) NOT NULL DEFAULT 'none' COMMENT '部署名', loc VARCHAR(13)) COMMENT = '部署'",
            "CREATE TABLE emp (empno INT NOT NULL, ename VARCHAR(10), sal DECIMAL(7,2) DEFAULT 0, deptno INT, UNIQUE KEY emp_uk (empno), KEY emp_dept_ix (deptno, ename))",
            "INSERT INTO dept VALUES (10, 'ACCOUNTING', 'NEW YORK'), (20, 'RESEARCH', 'DALLAS')",
            "INSERT INTO emp VALUES (7369, 'SMITH', 800, 20), (7499, 'ALLEN', 1600, 10), (7521, 'WARD', 1250, 10)")
        mbolScott = True
    End Sub

    ''' <summary>
    ''' drabeTix, started with empty settings and connected through its Oracle panel (the Oracle
    ''' stand-in) to the instance strInstance of the test MariaDB server.
    ''' </summary>
    Public Function DrabeTixOnOracle(ByVal strInstance As String, Optional ByVal strPassword As String = Nothing) As FormDriver
        ClearSettings("drabeTix")
        Dim d As New FormDriver(New drabeTix.frmDBtoTb())
        d.Fill(OraFields, "127.0.0.1", MySqlPort, strInstance, "tester", If(strPassword, Password))
        d.Click("cmdOraConnect")
        Return d
    End Function

End Module
