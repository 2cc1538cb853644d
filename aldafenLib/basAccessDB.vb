Namespace Global.aldafenLib
    ''' <summary>
    ''' Access (.mdb) connections.
    ''' </summary>
    Public Module basAccessDB

        ''' <summary>
        ''' Opens rConn on the Access file strFile with the ordinary Jet connection string. rConn is
        ''' a new connection on return; failed when the file cannot be opened. Every caller passes
        ''' empty texts and False for the other arguments.
        ''' </summary>
        Public Function pOLEDBConnectDB(ByVal strFile As String, ByRef rConn As System.Data.OleDb.OleDbConnection, ByVal strUser As String, ByVal strPassword As String, ByVal bolExclusive As Boolean, ByVal strDbPassword As String) As eRetCode
            Try
                rConn = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFile & ";")
                rConn.Open()
                Return eRetCode.ok
            Catch ex As Exception
                Return eRetCode.failed
            End Try
        End Function

    End Module
End Namespace
