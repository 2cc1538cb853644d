Namespace Global.aldafenLib
    ''' <summary>
    ''' Oracle connections through ODP.NET (drabeTix only).
    ''' </summary>
    Public Module basODP

        ''' <summary>
        ''' Makes rConn a new connection to strDataSource ("host:port/instance") as strUser and opens
        ''' it. On failure rMsg holds the reason and failed is returned. Every caller passes False
        ''' for bolFlag.
        ''' </summary>
        Public Function pODPOraConnect(ByVal strUser As String, ByVal strPassword As String, ByVal strDataSource As String, ByVal bolFlag As Boolean, ByRef rConn As Oracle.ManagedDataAccess.Client.OracleConnection, ByRef rMsg As String) As eRetCode
            rMsg = ""
            Try
                rConn = New Oracle.ManagedDataAccess.Client.OracleConnection()
                rConn.ConnectionString = "User Id=" & strUser & ";Password=" & strPassword & ";Data Source=" & strDataSource & ";"
                rConn.Open()
                Return eRetCode.ok
            Catch ex As Exception
                rMsg = "Oracle.に接続できませんでした." & vbCrLf & ex.Message
                Return eRetCode.failed
            End Try
        End Function

    End Module
End Namespace
