''' <summary>
''' Both programs start, keep their settings over a restart, and the drabeTix form's own controls
''' work: the database choice, Clear, the list buttons, Enter, and the Table Editor button.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub DrabeTixStartsWithVersionOraclePanelAndDefaultPorts()
        ClearSettings("drabeTix")
        Using d As New FormDriver(New drabeTix.frmDBtoTb())
            ' The title must end in a four-part version number.
            Assert.Matches("^Reverse DB to TableEditor ver : \d+\.\d+\.\d+\.\d+$", d.Form.Text)
            Assert.True(d.Ctl(Of Panel)("panOracle").Visible)
            Assert.False(d.Ctl(Of Panel)("panMySQL").Visible)
            Assert.False(d.Ctl(Of Panel)("panSQLServer").Visible)
            ' Default ports: Oracle 1521, MySQL 3306, SQL Server 1433.
            Assert.Equal({"1521", "3306", "1433"}, {d.Text("txtOraPort"), d.Text("txtMySQLPort"), d.Text("txtSQLServerPort")})
            Assert.False(d.Ctl(Of Panel)("panRevMDB").Enabled)
            Assert.True(d.Ctl(Of Button)("cmdOraConnect").Enabled)
            Assert.False(d.Ctl(Of Label)("lblMessage").Visible)
        End Using
    End Sub

    <Fact>
    Public Sub EvbeTecStartsWithVersionPostgreSQLPanelAndDefaultPort()
        ClearSettings("evbeTec")
        Using d As New FormDriver(New evbeTec.frmPostgreSQLtoTB())
            Assert.Matches("^Reverse PostgreSQL to TableEditor ver : \d+\.\d+\.\d+\.\d+$", d.Form.Text)
            Assert.True(d.Ctl(Of Panel)("panPostgreSQL").Visible)
            Assert.Equal("5432", d.Text("txtNpgSQLPort"))
            Assert.False(d.Ctl(Of Panel)("panRevMDB").Enabled)
            Assert.True(d.Ctl(Of Button)("cmdPostgreSQLConnect").Enabled)
        End Using
    End Sub

    ''' <summary>
    ''' The files are checked after the first driver is disposed. The second driver, started over
    ''' the same folder, must restore the location and every list.
    ''' </summary>
    <Fact>
    Public Sub DrabeTixSavesPositionAndListsOnCloseAndRestoresThem()
        Dim strDir As String = ClearSettings("drabeTix")
        Dim lists() As String = {"lstOraDbList", "lstMySQLDbList", "lstSQLServerList", "lstMDBFile"}
        Using d As New FormDriver(New drabeTix.frmDBtoTb())
            d.Form.Location = New Point(123, 45)
            For Each strList As String In lists
                ' The entries are tab-separated like the saved connections the form writes itself.
                d.Ctl(Of ListBox)(strList).Items.Add("127.0.0.1" & vbTab & strList)
            Next
        End Using
        ' One ini file per list, plus a form-settings file and one named after the program and
        ' form.
        For Each strFile As String In {"frmDBtoTb.DbListORA.ini", "frmDBtoTb.DbListMySQL.ini", "frmDBtoTb.DbListSQLServer.ini", "frmDBtoTb.MDbList.ini", "frmDBtoTb.FormSetting.ini", "drabeTix_frmDBtoTb.ini"}
            Assert.True(IO.File.Exists(IO.Path.Combine(strDir, strFile)), strFile)
        Next
        Using d As New FormDriver(New drabeTix.frmDBtoTb())
            Assert.Equal(New Point(123, 45), d.Form.Location)
            For Each strList As String In lists
                Assert.Equal({"127.0.0.1" & vbTab & strList}, d.Items(strList))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub EvbeTecSavesPositionAndListsOnCloseAndRestoresThem()
        Dim strDir As String = ClearSettings("evbeTec")
        Using d As New FormDriver(New evbeTec.frmPostgreSQLtoTB())
            d.Form.Location = New Point(77, 88)
            d.Ctl(Of ListBox)("lstPostgreSQLList").Items.Add("127.0.0.1" & vbTab & "pg")
            d.Ctl(Of ListBox)("lstMDBFile").Items.Add("a.mdb" & vbTab & "/tmp/a.mdb")
        End Using
        Assert.True(IO.File.Exists(IO.Path.Combine(strDir, "evbeTec_frmPostgreSQLtoTB.ini")))
        Using d As New FormDriver(New evbeTec.frmPostgreSQLtoTB())
            Assert.Equal(New Point(77, 88), d.Form.Location)
            Assert.Equal({"127.0.0.1" & vbTab & "pg"}, d.Items("lstPostgreSQLList"))
            Assert.Equal({"a.mdb" & vbTab & "/tmp/a.mdb"}, d.Items("lstMDBFile"))
        End Using
    End Sub

    <Fact>
    Public Sub DrabeTixRadioButtonsClearAndListButtonsDriveThePanels()
        ClearSettings("drabeTix")
        Using d As New FormDriver(New drabeTix.frmDBtoTb())
            d.Click("rdoMySQL")
            ' Each radio button shows only its own panel.
            Assert.Equal({False, True, False}, {d.Ctl(Of Panel)("panOracle").Visible, d.Ctl(Of Panel)("panMySQL").Visible, d.Ctl(Of Panel)("panSQLServer").Visible})
            d.Click("rdoSQLServer")
            Assert.Equal({False, False, True}, {d.Ctl(Of Panel)("panOracle").Visible, d.Ctl(Of Panel)("panMySQL").Visible, d.Ctl(Of Panel)("panSQLServer").Visible})

            d.Type("txtSQLServerHostName", "10.1.2.3")
            d.Type("txtSQLServerPort", "1500")
            d.Click("cmdSQLServerClear")
            ' Clear empties the host but sets the port back to its default 1433 instead of
            ' blanking it.
            Assert.Equal({"", "1433"}, {d.Text("txtSQLServerHostName"), d.Text("txtSQLServerPort")})

            ' The list button toggles the list: the first click shows it, the second hides it.
            d.Click("cmdSQLServerOpenDBlist")
            Assert.True(d.Ctl(Of ListBox)("lstSQLServerList").Visible)
            d.Click("cmdSQLServerOpenDBlist")
            Assert.False(d.Ctl(Of ListBox)("lstSQLServerList").Visible)

            d.Click("rdoOra")
            d.Type("txtOraInstance", "XE")
            d.Click("cmdOraClear")
            ' Oracle's Clear resets the instance to "orcl".
            Assert.Equal("orcl", d.Text("txtOraInstance"))
        End Using
    End Sub

    <Fact>
    Public Sub EnterMovesToTheNextFieldAndShiftEnterBack()
        ClearSettings("drabeTix")
        Using d As New FormDriver(New drabeTix.frmDBtoTb())
            ' The form is activated before focusing so that ActiveControl follows the focus and
            ' the keys.
            d.Form.Activate()
            d.Ctl(Of TextBox)("txtOraHostName").Focus()
            d.PressKey(Keys.Enter)
            ' This only checks that Enter moved focus off the host box, not which field it moved
            ' to.
            Assert.NotSame(d.Ctl(Of TextBox)("txtOraHostName"), d.Form.ActiveControl)
            d.PressKey(Keys.Enter Or Keys.Shift)
            ' Shift+Enter must return to the exact starting box.
            Assert.Same(d.Ctl(Of TextBox)("txtOraHostName"), d.Form.ActiveControl)
        End Using
    End Sub

    <Fact>
    Public Sub TableEditorButtonSaysWhenTableEditorIsMissing()
        ClearSettings("evbeTec")
        Using d As New FormDriver(New evbeTec.frmPostgreSQLtoTB())
            d.Click("cmdOpenTb")
            ' With no Table Editor installed, the button gives one message containing the
            ' not-installed text.
            Assert.Contains("所定のフォルダにインストールされていないようです。", Assert.Single(d.Messages))
        End Using
    End Sub

End Class
