''' <summary>
''' drabeTix's SQL Server panel, as far as a machine without SQL Server allows: the input checks,
''' and a refused connect, which must leave the form ready for another try.
''' </summary>
Public Class SqlServerTests

    ''' <summary>
    ''' Starts drabeTix with emptied settings and switches to the SQL Server panel. It fills
    ''' SqlServerFields in the order host, port, database, user, password, clicks connect, and
    ''' returns the driver as the connect left it.
    ''' </summary>
    Private Shared Function OnSqlServerPanel(ParamArray strFields() As String) As FormDriver
        ClearSettings("drabeTix")
        Dim d As New FormDriver(New drabeTix.frmDBtoTb())
        d.Click("rdoSQLServer")
        d.Fill(SqlServerFields, strFields)
        d.Click("cmdSQLServerConnect")
        Return d
    End Function

    <Fact>
    Public Sub InputChecksNameTheMissingOrWrongField()
        ' Each row's one bad field trips its own message. 70000 lies outside the port range, and
        ' "sqlhost" is a name where only an IP address passes.
        Dim cases()() As String = {
            New String() {"Host Name.が未設定です.", "", "1433", "db", "u", "p"},
            New String() {"Port.が正しくありません.", "127.0.0.1", "70000", "db", "u", "p"},
            New String() {"DB Name.が未設定です.", "127.0.0.1", "1433", "", "u", "p"},
            New String() {"User Name.が未設定です.", "127.0.0.1", "1433", "db", "", "p"},
            New String() {"Password.が未設定です.", "127.0.0.1", "1433", "db", "u", ""},
            New String() {"Host Name.がIPAddressとして正しくありません.", "sqlhost", "1433", "db", "u", "p"}}
        For Each c In cases
            Using d As FormDriver = OnSqlServerPanel(c.Skip(1).ToArray())
                Assert.Equal(c(0), Assert.Single(d.Messages))
                ' A failed input check leaves the reverse panel disabled.
                Assert.False(d.Ctl(Of Panel)("panRevMDB").Enabled)
            End Using
        Next
    End Sub

    <Fact>
    Public Sub RefusedConnectReportsAndLeavesTheFormReadyForAnotherTry()
        ' Nothing is expected to listen on loopback port 1, so the connect fails. The message
        ' starts with a fixed prefix followed by the driver's own text.
        Using d As FormDriver = OnSqlServerPanel("127.0.0.1", "1", "db", "sa", "pw")
            Assert.StartsWith("SQLServerDbConnection.でエラーがありました.", Assert.Single(d.Messages))
            Assert.True(d.LogHas("[ERROR] : SQLServerDbConnection.でエラーがありました."))
            ' After the failure the SQL Server panel and the database choice are both still
            ' enabled, so another try can be made.
            Assert.True(d.Ctl(Of Panel)("panSQLServer").Enabled)
            Assert.True(d.Ctl(Of Panel)("panSelect").Enabled)
            Assert.False(d.Ctl(Of Panel)("panRevMDB").Enabled)
            Assert.Empty(d.Items("lstSQLServerList"))
        End Using
    End Sub

    <Fact>
    Public Sub PortOtherThan1433IsTheOneConnectedTo()
        Dim listener As Net.Sockets.TcpListener = Nothing
        Dim rnd As New Random()
        Do
            Try
                ' A random port from 2000 to 9999 is tried. Start throws SocketException if the
                ' port is taken, which sets listener back to Nothing and loops again.
                listener = New Net.Sockets.TcpListener(Net.IPAddress.Loopback, rnd.Next(2000, 10000))
                listener.Start()
            Catch ex As Net.Sockets.SocketException
                listener = Nothing
            End Try
        Loop While listener Is Nothing
        ' The listener speaks no SQL Server protocol: it takes the connection and closes it.
        Dim arrived = listener.AcceptTcpClientAsync().ContinueWith(Sub(t) t.Result.Close())
        Try
            ' The port actually bound is read back from the listener and typed into the form.
            Dim strPort As String = CType(listener.LocalEndpoint, Net.IPEndPoint).Port.ToString()
            Using d As FormDriver = OnSqlServerPanel("127.0.0.1", strPort, "db", "sa", "pw")
                ' The accept completes only if the form connected to this port, which shows the
                ' typed port is used instead of 1433. The wait gives up after 5 seconds.
                Assert.True(arrived.Wait(5000))
            End Using
        Finally
            ' The listener is stopped in Finally so its port is freed even when the assertion
            ' fails.
            listener.Stop()
        End Try
    End Sub

End Class
