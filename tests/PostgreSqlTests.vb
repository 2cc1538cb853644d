''' <summary>
''' evbeTec against PostgreSQL: connect, saved connections, disconnect, and the reverse into a
''' catalog, with the rules the reverse rests on.
''' </summary>
Public Class PostgreSqlTests

    ''' <summary>
    ''' evbeTec connected to "sales" with a catalog holding the system SALES opened and chosen.
    ''' </summary>
    Private Function ReadyToReverse(ByRef rMdb As String) As FormDriver
        ' The schema is built once per run, but each call makes a new catalog. Its path goes back
        ' through rMdb, so the caller can query the file after disposing the driver it owns.
        EnsureSales()
        rMdb = MakeCatalog("SALES")
        Dim d As FormDriver = EvbeTecOnPg("sales")
        ' The catalog is opened directly here, where the Oracle tests drop the file onto
        ' txtMDBFile.
        d.OpenCatalog(rMdb)
        d.Ctl(Of ListBox)("lstSystem").SelectedIndex = 0
        Return d
    End Function

    <Fact>
    Public Sub ConnectLocksThePanelAndSavesTheConnection()
        EnsureSales()
        Using d As FormDriver = EvbeTecOnPg("sales")
            Assert.Empty(d.Messages)
            Assert.True(d.LogHas("PostgreSQL.に接続しました."))
            Assert.False(d.Ctl(Of Panel)("panPostgreSQL").Enabled)
            Assert.True(d.Ctl(Of Panel)("panRevMDB").Enabled)
            Dim strEntry As String = Assert.Single(d.Items("lstPostgreSQLList"))
            ' Same saved layout as drabeTix: host, user, empty password, database, port.
            Assert.Equal({"127.0.0.1", "tester", "", "sales", PgPort}, strEntry.Split(CChar(vbTab)).Select(Function(s) s.Trim()))
        End Using
    End Sub

    ''' <summary>
    ''' The server's "password authentication failed" text reaches the single message, while the log
    ''' line carries a fixed prefix. Nothing is saved and the panel stays open.
    ''' </summary>
    <Fact>
    Public Sub RefusedConnectShowsTheServerMessageAndLeavesThePanelOpen()
        Using d As FormDriver = EvbeTecOnPg("sales", "wrong")
            Assert.Contains("password authentication failed", Assert.Single(d.Messages))
            Assert.True(d.LogHas("[ERROR] : PostgreSQLDbConnection.でエラーがありました."))
            Assert.True(d.Ctl(Of Panel)("panPostgreSQL").Enabled)
            Assert.False(d.Ctl(Of Panel)("panRevMDB").Enabled)
            Assert.Empty(d.Items("lstPostgreSQLList"))
        End Using
    End Sub

    <Fact>
    Public Sub InputChecksNameTheMissingOrWrongField()
        ' Rows follow PgFields order: host, port, user, password, database. An empty port and
        ' 70000 (above 65535) both give "Port.が正しくありません." here, not the "not set" message the
        ' other fields give.
        Dim cases()() As String = {
            New String() {"Host Name.が未設定です.", "", "5432", "u", "p", "d"},
            New String() {"Port.が正しくありません.", "127.0.0.1", "70000", "u", "p", "d"},
            New String() {"Port.が正しくありません.", "127.0.0.1", "", "u", "p", "d"},
            New String() {"DB Name.が未設定です.", "127.0.0.1", "5432", "u", "p", ""},
            New String() {"User Name.が未設定です.", "127.0.0.1", "5432", "", "p", "d"},
            New String() {"Password.が未設定です.", "127.0.0.1", "5432", "u", "", "d"},
            New String() {"Host Name.がIPAddressとして正しくありません.", "db.example", "5432", "u", "p", "d"}}
        ClearSettings("evbeTec")
        Using d As New FormDriver(New evbeTec.frmPostgreSQLtoTB())
            For Each c In cases
                d.Fill(PgFields, c.Skip(1).ToArray())
                d.Messages.Clear()
                d.Click("cmdPostgreSQLConnect")
                Assert.Equal(c(0), Assert.Single(d.Messages))
                ' Every input-check message is also written to the log as an [ERROR] line with the
                ' same text.
                Assert.True(d.LogHas("[ERROR] : " & c(0)))
            Next
        End Using
    End Sub

    ''' <summary>
    ''' A saved connection comes back without its password. The double-click then gives the
    ''' empty-password message, and typing the password completes the connect.
    ''' </summary>
    <Fact>
    Public Sub DoubleClickingASavedConnectionFillsTheFieldsAndAsksForThePassword()
        EnsureSales()
        Using d As FormDriver = EvbeTecOnPg("sales")
            d.Click("cmdDisConnect")
            d.Click("cmdPostgreSQLClear")
            d.Click("cmdPostgreSQLOpenDBlist")
            ' The item is picked by the text "sales", which appears in the saved entry.
            d.DoubleClickItem("lstPostgreSQLList", "sales")
            Assert.Equal("Password.が未設定です.", Assert.Single(d.Messages))
            Assert.Equal({"127.0.0.1", PgPort, "tester", "", "sales"},
                         {d.Text("txtNpgSQLHostName"), d.Text("txtNpgSQLPort"), d.Text("txtNpgSQLUserName"), d.Text("txtNpgSQLPassword"), d.Text("txtNpgSQLDbName")})
            d.Type("txtNpgSQLPassword", Password)
            d.Click("cmdPostgreSQLConnect")
            Assert.True(d.Ctl(Of Panel)("panRevMDB").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub DisconnectUnlocksThePanelAndClearsTheCatalog()
        Dim strMdb As String = Nothing
        Using d As FormDriver = ReadyToReverse(strMdb)
            ' The added text is set to a value other than the default so the reset below is
            ' visible.
            d.Ctl(Of ComboBox)("cmbAddString").Text = "_rv"
            d.Click("cmdDisConnect")
            Assert.True(d.LogHas("PostgreSQL.接続を解除しました."))
            Assert.True(d.Ctl(Of Panel)("panPostgreSQL").Enabled)
            Assert.False(d.Ctl(Of Panel)("panRevMDB").Enabled)
            ' Disconnecting clears the catalog path and returns the added text to its default
            ' "<なし>". It also empties the system list and hides cmdReverse, so a reverse needs a
            ' new catalog.
            Assert.Equal({"", "<なし>"}, {d.Text("txtMDBFull"), d.Text("cmbAddString")})
            Assert.Empty(d.Items("lstSystem"))
            Assert.False(d.Ctl(Of Button)("cmdReverse").Visible)
        End Using
    End Sub

    <Fact>
    Public Sub ReverseWritesEveryTableWithItsColumnsAndUpdatesOnTheSecondRun()
        Dim strMdb As String = Nothing
        Using d As FormDriver = ReadyToReverse(strMdb)
            d.Click("cmdReverse")
            d.Click("cmdReverse")
            ' Each click shows the start message once, and ReturnCode reports "ok" after the
            ' second run.
            Assert.Equal({"リバースを開始します.", "リバースを開始します."}, d.Messages)
            Assert.Equal("ok", d.ReturnCode())
        End Using
        Dim tables = CatalogRows(strMdb, "SELECT * FROM MAS_TABLEINFO ORDER BY 画面名等")
        Assert.Equal({"m_customer", "t_sale"}, tables.Select(Function(r) CStr(r("テーブル名"))))
        Assert.All(tables, Sub(r) Assert.Equal({"SALES", "PostgreSQL"}, {r("システム名"), r("ファイル種別")}))
        ' 概要 takes the table comment or, for t_sale which has none, "Reverse : " plus the name.
        Assert.Equal({"顧客マスタ", "Reverse : t_sale"}, tables.Select(Function(r) CStr(r("概要"))))
        ' Row counts of the seeded data: 2 customers and 3 sales. This test never touches
        ' chkGetCount.
        Assert.Equal({2.0, 3.0}, tables.Select(Function(r) CDbl(r("現在数"))))

        Dim customer = CatalogRows(strMdb, "SELECT d.* FROM MAS_TABLEDETAILES d JOIN MAS_TABLEINFO t ON t.ID = d.ID WHERE t.画面名等 = 'm_customer' ORDER BY ROWNO")
        Assert.Equal({"customer_id", "name", "rate"}, customer.Select(Function(r) CStr(r("項目名"))))
        Assert.Equal({-1L, 0L, 0L}, customer.Select(Function(r) CLng(r("KEY"))))
        ' Types come as PostgreSQL names them, with character varying shortened to varchar.
        Assert.Equal({"integer", "varchar", "numeric"}, customer.Select(Function(r) CStr(r("型"))))
        ' 整数桁数 is 32 for integer, the varchar length 50, and the precision 5 for numeric(5,2). Its
        ' scale 2 goes to 少数桁数.
        Assert.Equal({32L, 50L, 5L}, customer.Select(Function(r) CLng(r("整数桁数"))))
        Assert.Equal(2L, CLng(customer(2)("少数桁数")))
        Assert.Equal({"NOT NULL", "NOT NULL", "NULL"}, customer.Select(Function(r) CStr(r("Null値"))))
        ' The default is kept as PostgreSQL's expression text, cast included.
        Assert.Equal("'nobody'::character varying", CStr(customer(1)("初期値")))
        Assert.Equal("顧客名", CStr(customer(1)("備考")))

        Dim sale = CatalogRows(strMdb, "SELECT d.* FROM MAS_TABLEDETAILES d JOIN MAS_TABLEINFO t ON t.ID = d.ID WHERE t.画面名等 = 't_sale' ORDER BY ROWNO")
        ' Both columns of t_sale's composite primary key get KEY -1.
        Assert.Equal({-1L, -1L, 0L, 0L, 0L}, sale.Select(Function(r) CLng(r("KEY"))))
        Assert.Equal("0", CStr(sale(3)("初期値")))
    End Sub

    <Fact>
    Public Sub AddedTextAndTheChoicesShapeTheRowsAndComeBackWithTheCatalog()
        Dim strMdb As String = Nothing
        Using d As FormDriver = ReadyToReverse(strMdb)
            d.Ctl(Of ComboBox)("cmbAddPos").Text = "前に"
            d.Click("cmdAddStringDbName")
            ' evbeTec fills in the database name plus "_" ("sales_"), where drabeTix on Oracle
            ' used the user name.
            Assert.Equal("sales_", d.Text("cmbAddString"))
            ' With chkNameJPN unchecked, 日本語名 below keeps the bare table name, while テーブル名 and 略名
            ' get the prefix.
            d.Ctl(Of CheckBox)("chkNameJPN").Checked = False
            d.Click("cmdReverse")

            ' The added text is reset before reloading the system list. The values that come back
            ' therefore can only have been read from the catalog the reverse wrote.
            d.Ctl(Of ComboBox)("cmbAddString").Text = "<なし>"
            d.Click("cmdGetMDBSystemList")
            Assert.Equal({"sales_", "前に", "SALES"}, {d.Text("cmbAddString"), d.Text("cmbAddPos"), d.Text("lstSystem")})
            Assert.False(d.Ctl(Of CheckBox)("chkNameJPN").Checked)
        End Using
        Dim tables = CatalogRows(strMdb, "SELECT * FROM MAS_TABLEINFO ORDER BY 画面名等")
        Assert.Equal({"sales_m_customer", "sales_t_sale"}, tables.Select(Function(r) CStr(r("テーブル名"))))
        Assert.Equal({"m_customer", "t_sale"}, tables.Select(Function(r) CStr(r("日本語名"))))
        Assert.Equal({"sales_m_customer", "sales_t_sale"}, tables.Select(Function(r) CStr(r("略名"))))
    End Sub

    <Fact>
    Public Sub ATableRegisteredAsStandardKeepsItsDetails()
        Dim strMdb As String = Nothing
        Using d As FormDriver = ReadyToReverse(strMdb)
            CatalogExec(strMdb, "INSERT INTO MAS_TABLEINFO (ID, システム名, 画面名等, テーブル名, 日本語名, REVERSE_DB, 現在数) VALUES (9, 'SALES', 't_sale', 't_sale', '売上', 0, 0)")
            CatalogExec(strMdb, "INSERT INTO MAS_TABLEDETAILES (ID, ROWNO, 項目名) VALUES (9, 1, 'hand_made')")
            d.Click("cmdReverse")
            ' The exact spacing "[INFO]  :" is part of what the log check matches.
            Assert.True(d.LogHas("[INFO]  : t_sale.は、標準(リバースでない)として登録されています."))
        End Using
        Assert.Equal({"hand_made"}, CatalogRows(strMdb, "SELECT 項目名 FROM MAS_TABLEDETAILES WHERE ID = 9").Select(Function(r) CStr(r("項目名"))))
        Dim row = CatalogRows(strMdb, "SELECT * FROM MAS_TABLEINFO WHERE ID = 9")(0)
        Assert.Equal({"売上", "PostgreSQL"}, {row("日本語名"), row("ファイル種別")})
        ' 現在数 becomes 3, t_sale's row count, even for a row registered as standard.
        Assert.Equal(3.0, CDbl(row("現在数")))
    End Sub

    <Fact>
    Public Sub ReverseChecksTheSystemChoiceAndTheAddedText()
        Dim strMdb As String = Nothing
        Using d As FormDriver = ReadyToReverse(strMdb)
            ' -1 clears the system choice, the first of three refused attempts.
            d.Ctl(Of ListBox)("lstSystem").SelectedIndex = -1
            d.Click("cmdReverse")
            d.Ctl(Of ListBox)("lstSystem").SelectedIndex = 0
            ' "rv" has no "_" and is used with the default position "後に" (after).
            d.Ctl(Of ComboBox)("cmbAddString").Text = "rv"
            d.Click("cmdReverse")
            d.Ctl(Of ComboBox)("cmbAddString").Text = "_rv"
            d.Ctl(Of ComboBox)("cmbAddPos").Text = "前に"
            d.Click("cmdReverse")
            ' Each refused click gives one message, in the order tried.
            Assert.Equal({"リバース先のシステム名が選択されていません.", "「後に」の文字には、_ が必要です.", "「前に」で、最初の文字に _ は使えません."}, d.Messages)
        End Using
        ' No attempt wrote anything to the catalog.
        Assert.Empty(CatalogRows(strMdb, "SELECT * FROM MAS_TABLEINFO"))
    End Sub

End Class
