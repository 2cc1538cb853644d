''' <summary>
''' drabeTix through its Oracle panel, against the Oracle stand-in on MariaDB: connect, saved
''' connections, disconnect, and the reverse with its indexes and key rules.
''' </summary>
Public Class OracleTests

    ''' <summary>
    ''' A good connect shows no message box, logs the connect and locks the Oracle and
    ''' database-choice panels. It opens the reverse panel and saves exactly one connection. The
    ''' second half reloads that saved connection into cleared fields.
    ''' </summary>
    <Fact>
    Public Sub ConnectLocksThePanelAndSavesTheConnection()
        EnsureScott()
        Using d As FormDriver = DrabeTixOnOracle("scott")
            Assert.Empty(d.Messages)
            Assert.True(d.LogHas("Oracle.に接続しました."))
            Assert.False(d.Ctl(Of Panel)("panOracle").Enabled)
            Assert.False(d.Ctl(Of Panel)("panSelect").Enabled)
            Assert.True(d.Ctl(Of Panel)("panRevMDB").Enabled)
            ' Assert.Single fails unless the connect added exactly one entry to the saved list.
            Dim strEntry As String = Assert.Single(d.Items("lstOraDbList"))
            ' The saved entry is tab-separated as host, user, password, instance, port, which is a
            ' different order from the input fields. The password slot is saved empty. The port is
            ' MySqlPort because the Oracle panel is pointed at the test MariaDB server.
            Assert.Equal({"127.0.0.1", "tester", "", "scott", MySqlPort}, strEntry.Split(CChar(vbTab)).Select(Function(s) s.Trim()))

            d.Click("cmdDisConnect")
            Assert.True(d.LogHas("Oracle.接続を解除しました."))
            Assert.True(d.Ctl(Of Panel)("panOracle").Enabled)
            ' Clearing first means every field value checked below must come from the
            ' double-clicked entry, not from the earlier connect.
            d.Click("cmdOraClear")
            d.Click("cmdOraOpenDBlist")
            d.DoubleClickItem("lstOraDbList", "scott")
            ' With the password slot empty, the only message is the one the connect check gives
            ' for an empty password.
            Assert.Equal("Password.が未設定です.", Assert.Single(d.Messages))
            ' This array follows OraFields order (host, port, instance, user, password), so it
            ' holds the same values as the saved entry, reordered.
            Assert.Equal({"127.0.0.1", MySqlPort, "scott", "tester", ""},
                         {d.Text("txtOraHostName"), d.Text("txtOraPort"), d.Text("txtOraInstance"), d.Text("txtOraUserName"), d.Text("txtOraPassword")})
            d.Type("txtOraPassword", Password)
            ' Typing only the password is enough to connect again, because every other field came
            ' back from the list.
            d.Click("cmdOraConnect")
            Assert.True(d.Ctl(Of Panel)("panRevMDB").Enabled)
        End Using
    End Sub

    ''' <summary>
    ''' A refused login puts the server's "Access denied" text into the single message and logs an
    ''' [ERROR] line. It leaves the Oracle panel open and adds nothing to the saved list, so only a
    ''' successful connect is saved.
    ''' </summary>
    <Fact>
    Public Sub RefusedConnectShowsTheReasonAndLeavesThePanelOpen()
        Using d As FormDriver = DrabeTixOnOracle("scott", "wrong")
            Assert.Contains("Access denied", Assert.Single(d.Messages))
            Assert.True(d.LogHas("[ERROR] : "))
            Assert.True(d.Ctl(Of Panel)("panOracle").Enabled)
            Assert.False(d.Ctl(Of Panel)("panRevMDB").Enabled)
            Assert.Empty(d.Items("lstOraDbList"))
        End Using
    End Sub

    <Fact>
    Public Sub InputChecksNameTheMissingOrWrongField()
        ' Each row holds the expected message, then host, port, instance, user and password in
        ' OraFields order. Each of the first five rows leaves one field empty. The last row fills
        ' everything but gives a host name where only an IP address is accepted.
        Dim cases()() As String = {
            New String() {"Host Name.が未設定です.", "", "1521", "orcl", "u", "p"},
            New String() {"Port.が未設定です.", "127.0.0.1", "", "orcl", "u", "p"},
            New String() {"Instance.が未設定です.", "127.0.0.1", "1521", "", "u", "p"},
            New String() {"User Name.が未設定です.", "127.0.0.1", "1521", "orcl", "", "p"},
            New String() {"Password.が未設定です.", "127.0.0.1", "1521", "orcl", "u", ""},
            New String() {"Host Name.がIPAddressとして正しくありません.", "oracle-host", "1521", "orcl", "u", "p"}}
        ' Starts from an emptied settings folder, so the form opens with its defaults.
        ClearSettings("drabeTix")
        Using d As New FormDriver(New drabeTix.frmDBtoTb())
            For Each c In cases
                ' Skip(1) drops the expected message and leaves the five field values.
                d.Fill(OraFields, c.Skip(1).ToArray())
                ' Messages collect over the whole form's life, so clearing before each click lets
                ' Assert.Single show that each click gives exactly one message.
                d.Messages.Clear()
                d.Click("cmdOraConnect")
                Assert.Equal(c(0), Assert.Single(d.Messages))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub ReverseWritesTablesColumnsAndIndexesWithTheKeyRules()
        EnsureScott()
        Dim strMdb As String = MakeCatalog("SCOTT")
        Using d As FormDriver = DrabeTixOnOracle("scott")
            d.DropFiles("txtMDBFile", strMdb)
            ' Index 0 is SCOTT, the only system MakeCatalog put in the catalog.
            d.Ctl(Of ListBox)("lstSystem").SelectedIndex = 0
            d.Ctl(Of ComboBox)("cmbAddPos").Text = "前に"
            d.Click("cmdAddStringDbName")
            ' With the position "前に", the button fills in the connected user name plus "_"
            ' ("tester_"), not the instance "scott".
            Assert.Equal("tester_", d.Text("cmbAddString"))
            ' With chkNameJPN checked, 日本語名 below gets the prefixed table name. With chkGetCount
            ' checked, 現在数 gets the row counts (dept 2, emp 3).
            d.Ctl(Of CheckBox)("chkNameJPN").Checked = True
            d.Ctl(Of CheckBox)("chkGetCount").Checked = True
            d.Click("cmdReverse")
            ' The second reverse runs over the same catalog. The queries below still find one row
            ' per table, so a rerun updates rows instead of adding them.
            d.Click("cmdReverse")
            Assert.Equal({"リバースを開始します.", "リバースを開始します."}, d.Messages)
            Assert.Equal("ok", d.ReturnCode())
        End Using
        ' 画面名等 holds the unprefixed names 'dept' and 'emp', which is why the later queries filter
        ' on it.
        Dim tables = CatalogRows(strMdb, "SELECT * FROM MAS_TABLEINFO ORDER BY 画面名等")
        Assert.Equal({"tester_dept", "tester_emp"}, tables.Select(Function(r) CStr(r("テーブル名"))))
        Assert.Equal({"tester_dept", "tester_emp"}, tables.Select(Function(r) CStr(r("日本語名"))))
        Assert.All(tables, Sub(r) Assert.Equal({"SCOTT", "Oracle"}, {r("システム名"), r("ファイル種別")}))
        ' 概要 takes the table comment when there is one ('部署'). Otherwise it is "Reverse : " plus
        ' the table name, as for emp.
        Assert.Equal({"部署", "Reverse : emp"}, tables.Select(Function(r) CStr(r("概要"))))
        Assert.Equal({2.0, 3.0}, tables.Select(Function(r) CDbl(r("現在数"))))

        Dim dept = CatalogRows(strMdb, "SELECT d.* FROM MAS_TABLEDETAILES d JOIN MAS_TABLEINFO t ON t.ID = d.ID WHERE t.画面名等 = 'dept' ORDER BY ROWNO")
        Assert.Equal({"deptno", "dname", "loc"}, dept.Select(Function(r) CStr(r("項目名"))))
        ' KEY is -1 for primary-key columns and 0 for the rest.
        Assert.Equal({-1L, 0L, 0L}, dept.Select(Function(r) CLng(r("KEY"))))
        Assert.Equal({"int", "varchar", "varchar"}, dept.Select(Function(r) CStr(r("型"))))
        ' 長さ is 10 for deptno INT and the declared lengths for the varchars, 14 and 13.
        Assert.Equal({10L, 14L, 13L}, dept.Select(Function(r) CLng(r("長さ"))))
        Assert.Equal({"NOT NULL", "NOT NULL", "NULL"}, dept.Select(Function(r) CStr(r("Null値"))))
        ' The default is kept with its quotes ('none'). A column without a default stores NULL,
        ' which is shown here as "".
        Assert.Equal({"", "'none'", ""}, dept.Select(Function(r) If(IsDBNull(r("初期値")), "", CStr(r("初期値")))))
        ' The column comment goes to 備考.
        Assert.Equal("部署名", CStr(dept(1)("備考")))

        Dim emp = CatalogRows(strMdb, "SELECT d.* FROM MAS_TABLEDETAILES d JOIN MAS_TABLEINFO t ON t.ID = d.ID WHERE t.画面名等 = 'emp' ORDER BY ROWNO")
        ' emp has no primary key, only the unique index emp_uk on empno, yet empno gets KEY -1:
        ' the unique index takes the key's place.
        Assert.Equal({-1L, 0L, 0L, 0L}, emp.Select(Function(r) CLng(r("KEY"))))
        ' sal DECIMAL(7,2) gives 整数桁数 7 and 少数桁数 2. The precision is stored as is, not reduced by
        ' the scale.
        Assert.Equal({7L, 2L}, {CLng(emp(2)("整数桁数")), CLng(emp(2)("少数桁数"))})

        Dim idx = CatalogRows(strMdb, "SELECT i.* FROM MAS_INDEX i JOIN MAS_TABLEINFO t ON t.ID = i.ID WHERE t.画面名等 = 'emp' ORDER BY INDEX_NAME, 順序")
        ' Each string is index name, ROWNO and 順序. ROWNO is the column's position in the table
        ' (deptno 4, ename 2, empno 1). 順序 counts from 0 within the index, so emp_dept_ix lists
        ' deptno before ename as declared.
        Assert.Equal({"emp_dept_ix:4:0", "emp_dept_ix:2:1", "emp_uk:1:0"}, idx.Select(Function(r) r("INDEX_NAME") & ":" & r("ROWNO") & ":" & r("順序")))
        ' dept's only index is its primary key, which yields exactly one MAS_INDEX row.
        Assert.Single(CatalogRows(strMdb, "SELECT i.* FROM MAS_INDEX i JOIN MAS_TABLEINFO t ON t.ID = i.ID WHERE t.画面名等 = 'dept'"))
    End Sub

    <Fact>
    Public Sub ATableRegisteredAsStandardKeepsItsDetails()
        EnsureScott()
        Dim strMdb As String = MakeCatalog("SCOTT")
        ' REVERSE_DB 0 registers dept by hand as a standard table under ID 5.
        CatalogExec(strMdb, "INSERT INTO MAS_TABLEINFO (ID, システム名, 画面名等, テーブル名, 日本語名, REVERSE_DB, 現在数) VALUES (5, 'SCOTT', 'dept', 'dept', '部署', 0, 0)")
        CatalogExec(strMdb, "INSERT INTO MAS_TABLEDETAILES (ID, ROWNO, 項目名) VALUES (5, 1, 'hand_made')")
        Using d As FormDriver = DrabeTixOnOracle("scott")
            d.DropFiles("txtMDBFile", strMdb)
            d.Ctl(Of ListBox)("lstSystem").SelectedIndex = 0
            d.Ctl(Of CheckBox)("chkGetCount").Checked = True
            d.Click("cmdReverse")
            ' The INFO tag here is spelled "[INFO ] :", while evbeTec writes "[INFO]  :".
            Assert.True(d.LogHas("[INFO ] : dept.は、標準(リバースでない)として登録されています."))
        End Using
        ' The hand-made detail row survives and no reversed columns replace it.
        Assert.Equal({"hand_made"}, CatalogRows(strMdb, "SELECT 項目名 FROM MAS_TABLEDETAILES WHERE ID = 5").Select(Function(r) CStr(r("項目名"))))
        Dim row = CatalogRows(strMdb, "SELECT * FROM MAS_TABLEINFO WHERE ID = 5")(0)
        Assert.Equal({"部署", "Oracle"}, {row("日本語名"), row("ファイル種別")})
        ' The table row is still touched: ファイル種別 becomes Oracle and 現在数 gets dept's 2 rows, while
        ' 日本語名 keeps '部署'.
        Assert.Equal(2.0, CDbl(row("現在数")))
    End Sub

End Class
