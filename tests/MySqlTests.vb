''' <summary>
''' drabeTix against MariaDB through its MySQL panel: connect, saved connections, disconnect, and
''' the reverse into a catalog, with the rules the reverse rests on.
''' </summary>
Public Class MySqlTests

    ''' <summary>
    ''' drabeTix connected to "shop" with a catalog holding the system SHOP opened and chosen.
    ''' </summary>
    Private Function ReadyToReverse(ByRef rMdb As String) As FormDriver
        EnsureShop()
        ' The catalog holds the single system SHOP, so selecting index 0 below picks it.
        rMdb = MakeCatalog("SHOP")
        Dim d As FormDriver = DrabeTixOnMySql("shop")
        d.OpenCatalog(rMdb)
        ' SelectedIndex is set directly, with no click, so the system is chosen when the reverse
        ' button is later pressed.
        d.Ctl(Of ListBox)("lstSystem").SelectedIndex = 0
        Return d
    End Function

    <Fact>
    Public Sub ConnectLocksThePanelAndSavesTheConnection()
        EnsureShop()
        Using d As FormDriver = DrabeTixOnMySql("shop")
            Assert.Empty(d.Messages)
            Assert.True(d.LogHas("MySQL.に接続しました."))
            Assert.False(d.Ctl(Of Panel)("panMySQL").Enabled)
            Assert.False(d.Ctl(Of Panel)("panSelect").Enabled)
            Assert.True(d.Ctl(Of Panel)("panRevMDB").Enabled)
            ' A saved connection is one tab-separated line in the order host, schema, user,
            ' password, port. Each part is trimmed before comparing, so padding in the list does
            ' not affect the result.
            Dim strEntry As String = Assert.Single(d.Items("lstMySQLDbList"))
            ' The password is not kept in the entry, which is saved as plain text.
            Assert.Equal({"127.0.0.1", "shop", "tester", "", MySqlPort}, strEntry.Split(CChar(vbTab)).Select(Function(s) s.Trim()))
        End Using
    End Sub

    <Fact>
    Public Sub RefusedConnectShowsTheServerMessageAndLeavesThePanelOpen()
        Using d As FormDriver = DrabeTixOnMySql("shop", "wrong")
            ' Only "Access denied" is checked, because the rest of the text is the server's own
            ' refusal message.
            Assert.Contains("Access denied", Assert.Single(d.Messages))
            Assert.True(d.LogHas("[ERROR] : MySQLDbConnection.でエラーがありました."))
            Assert.True(d.Ctl(Of Panel)("panMySQL").Enabled)
            Assert.True(d.Ctl(Of Panel)("panSelect").Enabled)
            Assert.False(d.Ctl(Of Panel)("panRevMDB").Enabled)
            ' A refused connect saves no entry.
            Assert.Empty(d.Items("lstMySQLDbList"))
        End Using
    End Sub

    <Fact>
    Public Sub InputChecksNameTheMissingOrWrongField()
        Dim cases()() As String = {
            New String() {"Host Name.が未設定です.", "", "3306", "u", "p", "s"},
            New String() {"Port.が未設定です.", "127.0.0.1", "", "u", "p", "s"},
            New String() {"User Name.が未設定です.", "127.0.0.1", "3306", "", "p", "s"},
            New String() {"Password.が未設定です.", "127.0.0.1", "3306", "u", "", "s"},
            New String() {"Schema.が未設定です.", "127.0.0.1", "3306", "u", "p", ""},
            New String() {"Host Name.がIPAddressとして正しくありません.", "localhost", "3306", "u", "p", "s"},
            New String() {"Host Name.がIPAddressとして正しくありません.", "127.0.0.256", "3306", "u", "p", "s"}}
        ClearSettings("drabeTix")
        Using d As New FormDriver(New drabeTix.frmDBtoTb())
            d.Click("rdoMySQL")
            For Each c In cases
                ' Skip(1) drops the expected message, which leaves the five field values.
                d.Fill(MySqlFields, c.Skip(1).ToArray())
                ' Messages are cleared before each click, so Assert.Single sees only this case's
                ' box.
                d.Messages.Clear()
                d.Click("cmdMySQLConnect")
                Assert.Equal(c(0), Assert.Single(d.Messages))
                ' The reverse panel must stay disabled after every refused input.
                Assert.False(d.Ctl(Of Panel)("panRevMDB").Enabled)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub DoubleClickingASavedConnectionFillsTheFieldsAndAsksForThePassword()
        EnsureShop()
        Using d As FormDriver = DrabeTixOnMySql("shop")
            ' Disconnecting, clearing the fields and reopening the saved list means the
            ' double-click alone has to fill the fields.
            d.Click("cmdDisConnect")
            d.Click("cmdMySQLClear")
            d.Click("cmdMySQLOpenDBlist")
            d.DoubleClickItem("lstMySQLDbList", "shop")
            ' The saved entry keeps no password, so the double-click fills the fields and then
            ' stops at the password check.
            Assert.Equal("Password.が未設定です.", Assert.Single(d.Messages))
            Assert.Equal({"127.0.0.1", MySqlPort, "tester", "", "shop"},
                         {d.Text("txtMySQLHostName"), d.Text("txtMySQLPort"), d.Text("txtMySQLUserName"), d.Text("txtMySQLPassword"), d.Text("txtMySQLSchema")})
            d.Type("txtMySQLPassword", Password)
            d.Click("cmdMySQLConnect")
            Assert.True(d.Ctl(Of Panel)("panRevMDB").Enabled)
            ' Two connect lines are expected: one from the first connect and one from this
            ' reconnect.
            Assert.Equal(2, d.Items("lstLog").Where(Function(s) s.Contains("MySQL.に接続しました.")).Count())
        End Using
    End Sub

    <Fact>
    Public Sub DisconnectUnlocksThePanelsAndClearsTheCatalog()
        ' ReadyToReverse fills this through its ByRef argument.
        Dim strMdb As String = Nothing
        Using d As FormDriver = ReadyToReverse(strMdb)
            d.Click("cmdDisConnect")
            Assert.True(d.LogHas("MySQL.接続を解除しました."))
            Assert.True(d.Ctl(Of Panel)("panMySQL").Enabled)
            Assert.True(d.Ctl(Of Panel)("panSelect").Enabled)
            Assert.False(d.Ctl(Of Panel)("panRevMDB").Enabled)
            ' Disconnecting also empties the catalog's full path and its systems, and hides the
            ' reverse button.
            Assert.Equal("", d.Text("txtMDBFull"))
            Assert.Empty(d.Items("lstSystem"))
            Assert.False(d.Ctl(Of Button)("cmdReverse").Visible)
        End Using
    End Sub

    <Fact>
    Public Sub ReverseWritesEveryTableWithItsColumnsAndUpdatesOnTheSecondRun()
        Dim strMdb As String = Nothing
        Using d As FormDriver = ReadyToReverse(strMdb)
            ' Reverse runs twice. The exact row checks below then show that the second run updates
            ' the tables already written and adds no duplicates.
            d.Click("cmdReverse")
            d.Click("cmdReverse")
            ' Each run shows only its start box, with no error box.
            Assert.Equal({"リバースを開始します.", "リバースを開始します."}, d.Messages)
            Assert.Equal("ok", d.ReturnCode())
        End Using
        ' Rows are ordered by 画面名等, which puts m_item before t_order in every list below.
        Dim tables = CatalogRows(strMdb, "SELECT * FROM MAS_TABLEINFO ORDER BY 画面名等")
        Assert.Equal({"m_item", "t_order"}, tables.Select(Function(r) CStr(r("テーブル名"))))
        Assert.All(tables, Sub(r) Assert.Equal({"SHOP", "MySQL", "Server"}, {r("システム名"), r("ファイル種別"), r("格納先")}))
        ' t_order's summary is "Reverse : " followed by the table name, unlike m_item's.
        Assert.Equal({"品目マスタ", "Reverse : t_order"}, tables.Select(Function(r) CStr(r("概要"))))
        ' The current-count column holds each table's row count, 3 and 2, because row counting is
        ' on by default; the next test turns it off and gets 0.
        Assert.Equal({3.0, 2.0}, tables.Select(Function(r) CDbl(r("現在数"))))
        ' The class follows the name's prefix: m_ gives the master class and t_ the transaction
        ' class.
        Assert.Equal({"マスタ", "トランザクション"}, tables.Select(Function(r) CStr(r("分類"))))

        Dim item = CatalogRows(strMdb, "SELECT d.* FROM MAS_TABLEDETAILES d JOIN MAS_TABLEINFO t ON t.ID = d.ID WHERE t.画面名等 = 'm_item' ORDER BY ROWNO")
        Assert.Equal({"item_id", "name", "price", "memo"}, item.Select(Function(r) CStr(r("項目名"))))
        ' A key column is stored as -1 and any other as 0. m_item's only key is its first column,
        ' while t_order's key is its first two.
        Assert.Equal({-1L, 0L, 0L, 0L}, item.Select(Function(r) CLng(r("KEY"))))
        Assert.Equal({"int", "varchar", "decimal", "text"}, item.Select(Function(r) CStr(r("型"))))
        ' The integer-digit column holds each declared length: 11 for the int, 40 for the varchar
        ' and 10 for the decimal, whose 2 decimals are checked next. The text column gets 0.
        Assert.Equal({11L, 40L, 10L, 0L}, item.Select(Function(r) CLng(r("整数桁数"))))
        Assert.Equal(2L, CLng(item(2)("少数桁数")))
        Assert.Equal({"NOT NULL", "NOT NULL", "NULL", "NULL"}, item.Select(Function(r) CStr(r("Null値"))))
        Assert.Contains("none", CStr(item(1)("初期値")))
        ' A column with no comment gets an empty note.
        Assert.Equal({"品目ID", "品名", "", ""}, item.Select(Function(r) CStr(r("備考"))))

        Dim order = CatalogRows(strMdb, "SELECT d.* FROM MAS_TABLEDETAILES d JOIN MAS_TABLEINFO t ON t.ID = d.ID WHERE t.画面名等 = 't_order' ORDER BY ROWNO")
        Assert.Equal({-1L, -1L, 0L, 0L, 0L}, order.Select(Function(r) CLng(r("KEY"))))
        Assert.Equal("日付", CStr(order(4)("項目分類")))
        ' The fourth column of t_order is expected to carry the default "1", and the fifth the
        ' date class.
        Assert.Equal("1", CStr(order(3)("初期値")))
    End Sub

    <Fact>
    Public Sub AddedTextAndTheChoicesShapeTheRowsAndComeBackWithTheCatalog()
        Dim strMdb As String = Nothing
        Using d As FormDriver = ReadyToReverse(strMdb)
            ' 前に puts the database name in front with an underscore after it, giving "shop_". 後に
            ' puts it behind with an underscore before it, giving "_shop".
            d.Ctl(Of ComboBox)("cmbAddPos").Text = "前に"
            d.Click("cmdAddStringDbName")
            Assert.Equal("shop_", d.Text("cmbAddString"))
            d.Ctl(Of ComboBox)("cmbAddPos").Text = "後に"
            d.Click("cmdAddStringDbName")
            Assert.Equal("_shop", d.Text("cmbAddString"))
            ' These choices turn off Japanese names and row counts and turn on upper-case types.
            ' Their effect on the rows is checked after the form closes.
            d.Ctl(Of CheckBox)("chkNameJPN").Checked = False
            d.Ctl(Of CheckBox)("chkGetCount").Checked = False
            d.Ctl(Of CheckBox)("chkTypeUpper").Checked = True
            d.Click("cmdReverse")

            ' These choices are changed after the run. Opening the catalog again must bring back
            ' the ones the reverse used.
            d.Ctl(Of ComboBox)("cmbAddString").Text = "<なし>"
            d.Ctl(Of CheckBox)("chkTypeUpper").Checked = False
            d.Click("cmdGetMDBSystemList")
            Assert.Equal({"_shop", "後に", "SHOP"}, {d.Text("cmbAddString"), d.Text("cmbAddPos"), d.Text("lstSystem")})
            Assert.Equal({False, False, True}, {d.Ctl(Of CheckBox)("chkNameJPN").Checked, d.Ctl(Of CheckBox)("chkGetCount").Checked, d.Ctl(Of CheckBox)("chkTypeUpper").Checked})
        End Using
        Dim tables = CatalogRows(strMdb, "SELECT * FROM MAS_TABLEINFO ORDER BY 画面名等")
        ' Names carry the "_shop" suffix, the Japanese name falls back to the bare table name,
        ' counts are 0 and types are upper case.
        Assert.Equal({"m_item_shop", "t_order_shop"}, tables.Select(Function(r) CStr(r("テーブル名"))))
        Assert.Equal({"m_item", "t_order"}, tables.Select(Function(r) CStr(r("日本語名"))))
        Assert.Equal({0.0, 0.0}, tables.Select(Function(r) CDbl(r("現在数"))))
        Assert.Equal("INT", CStr(CatalogRows(strMdb, "SELECT 型 FROM MAS_TABLEDETAILES WHERE 項目名 = 'item_id'")(0)("型")))
    End Sub

    <Fact>
    Public Sub SummaryAndHistoryTablesAreClassifiedByTheirPrefix()
        ' The database is dropped and made again, so each run starts from the same two tables.
        MySqlExec("", "DROP DATABASE IF EXISTS kinds", "CREATE DATABASE kinds")
        MySqlExec("kinds", "CREATE TABLE sum_sales (id INT)", "CREATE TABLE his_orders (id INT)")
        Dim strMdb As String = MakeCatalog("KINDS")
        Using d As FormDriver = DrabeTixOnMySql("kinds")
            d.OpenCatalog(strMdb)
            d.Ctl(Of ListBox)("lstSystem").SelectedIndex = 0
            d.Click("cmdReverse")
        End Using
        Dim tables = CatalogRows(strMdb, "SELECT * FROM MAS_TABLEINFO ORDER BY 画面名等")
        ' Ordered by name, his_orders comes before sum_sales: his_ gives the history class and
        ' sum_ the summary-data class.
        Assert.Equal({"履歴", "集計データ"}, tables.Select(Function(r) CStr(r("分類"))))
    End Sub

    <Fact>
    Public Sub AFailedReverseLeavesTheFormReadyForTheNext()
        Dim strMdb As String = Nothing
        Using d As FormDriver = ReadyToReverse(strMdb)
            ' The catalog's column table is away while the first run writes, and back for the second.
            CatalogExec(strMdb, "ALTER TABLE MAS_TABLEDETAILES RENAME TO DETAILES_AWAY")
            d.Click("cmdReverse")
            CatalogExec(strMdb, "ALTER TABLE DETAILES_AWAY RENAME TO MAS_TABLEDETAILES")
            d.Click("cmdReverse")
            ' The second run succeeds, so the failed run left nothing behind that blocks the next
            ' one.
            Assert.Equal("ok", d.ReturnCode())
            ' With the file deleted, the third run shows its start box and then the file-missing
            ' message.
            IO.File.Delete(strMdb)
            d.Click("cmdReverse")
            Assert.Equal({"リバースを開始します.", "MySQLDBtoMDBReverse.でエラーがありました." & vbNewLine & " テーブル 'MAS_TABLEDETAILES' が見つかりません.",
                          "リバースを開始します.", "リバースを開始します.", "指定のファイルが存在していません." & vbCrLf & "管理者に連絡してください."}, d.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub ATableRegisteredAsStandardKeepsItsDetails()
        Dim strMdb As String = Nothing
        Using d As FormDriver = ReadyToReverse(strMdb)
            ' A row with REVERSE_DB 0 marks m_item as registered by hand under ID 7, with a single
            ' detail row, hand_made.
            CatalogExec(strMdb, "INSERT INTO MAS_TABLEINFO (ID, システム名, 画面名等, テーブル名, 日本語名, REVERSE_DB, 現在数) VALUES (7, 'SHOP', 'm_item', 'm_item', '品目', 0, 0)")
            CatalogExec(strMdb, "INSERT INTO MAS_TABLEDETAILES (ID, ROWNO, 項目名) VALUES (7, 1, 'hand_made')")
            d.Click("cmdReverse")
            Assert.True(d.LogHas("[INFO ] : m_item.は、標準(リバースでない)として登録されています."))
        End Using
        ' The hand-made detail stays as it was, and the Japanese name is kept. The file type is
        ' still set to MySQL, and the count is updated to 3.
        Assert.Equal({"hand_made"}, CatalogRows(strMdb, "SELECT 項目名 FROM MAS_TABLEDETAILES WHERE ID = 7").Select(Function(r) CStr(r("項目名"))))
        Dim row = CatalogRows(strMdb, "SELECT * FROM MAS_TABLEINFO WHERE ID = 7")(0)
        Assert.Equal({"品目", "MySQL"}, {row("日本語名"), row("ファイル種別")})
        Assert.Equal(3.0, CDbl(row("現在数")))
    End Sub

    <Fact>
    Public Sub ReverseChecksTheSystemChoiceAndTheAddedText()
        ' Each case breaks one rule for the added text. "rv" with 後に lacks an underscore,
        ' "_abcdefghij" is 11 characters and so over the limit of 10, and the last two put the
        ' underscore at the end the position forbids.
        Dim cases As New Dictionary(Of String, String()) From {
            {"追加文字が未設定です.", {"", "後に"}},
            {"「後に」の文字には、_ が必要です.", {"rv", "後に"}},
            {"追加文字は、10文字以内で.", {"_abcdefghij", "後に"}},
            {"「前に」で、最初の文字に _ は使えません.", {"_rv", "前に"}},
            {"「後に」で、後ろの最後の文字に _ は使えません.", {"rv_", "後に"}}}
        Dim strMdb As String = Nothing
        Using d As FormDriver = ReadyToReverse(strMdb)
            ' With no system selected, the reverse stops at that check first.
            d.Ctl(Of ListBox)("lstSystem").SelectedIndex = -1
            d.Click("cmdReverse")
            Assert.Equal("リバース先のシステム名が選択されていません.", Assert.Single(d.Messages))
            d.Ctl(Of ListBox)("lstSystem").SelectedIndex = 0
            For Each c In cases
                d.Ctl(Of ComboBox)("cmbAddString").Text = c.Value(0)
                d.Ctl(Of ComboBox)("cmbAddPos").Text = c.Value(1)
                d.Messages.Clear()
                d.Click("cmdReverse")
                Assert.Equal(c.Key, Assert.Single(d.Messages))
            Next
            ' "_rv" with 後に passes every check, so the start box appears. Answering No cancels the
            ' run, and the catalog stays empty.
            d.Answer = DialogResult.No
            d.Ctl(Of ComboBox)("cmbAddString").Text = "_rv"
            d.Click("cmdReverse")
        End Using
        Assert.Empty(CatalogRows(strMdb, "SELECT * FROM MAS_TABLEINFO"))
    End Sub

End Class
