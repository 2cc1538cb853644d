' STAND-IN for the Oracle client (Oracle.ManagedDataAccess, not served for .NET Framework here) and
' for an Oracle server (none can run here). It has only the members drabeTix calls, and hands the
' work to a MySQL/MariaDB server through MySql.Data: the connection goes to the host and port of the
' ODP.NET Data Source ("host:port/instance"), with the instance as the database. That database
' stands for the Oracle schema: it must hold the views of dictionary.sql beside this file, and the
' server must run with lower_case_table_names=1, as Oracle finds unquoted names whatever their case.
' The session takes double-quoted identifiers, as Oracle does.
Namespace Oracle.ManagedDataAccess.Client

    Public Class OracleConnection
        Implements IDisposable

        Friend mMySql As MySql.Data.MySqlClient.MySqlConnection

        ''' <summary>
        ''' An ODP.NET connection string: User Id, Password and Data Source ("host:port/instance",
        ''' the port 1521 when left out).
        ''' </summary>
        Public Property ConnectionString As String = ""

        Public Sub Open()
            Dim csb As New System.Data.Common.DbConnectionStringBuilder()
            csb.ConnectionString = ConnectionString
            Dim strSource As String = CStr(csb("Data Source"))
            Dim intSlash As Integer = strSource.IndexOf("/"c)
            Dim strHostPort() As String = strSource.Substring(0, intSlash).Split(":"c)
            Dim msb As New MySql.Data.MySqlClient.MySqlConnectionStringBuilder()
            msb.Server = strHostPort(0)
            msb.Port = If(strHostPort.Length > 1, CUInt(strHostPort(1)), 1521UI)
            msb.Database = strSource.Substring(intSlash + 1)
            msb.UserID = CStr(csb("User Id"))
            msb.Password = CStr(csb("Password"))
            mMySql = New MySql.Data.MySqlClient.MySqlConnection(msb.ConnectionString)
            mMySql.Open()
            Using cmd As New MySql.Data.MySqlClient.MySqlCommand("SET SESSION sql_mode = CONCAT(@@SESSION.sql_mode, ',ANSI_QUOTES')", mMySql)
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        Public Sub Close()
            If mMySql IsNot Nothing Then mMySql.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If mMySql IsNot Nothing Then mMySql.Dispose()
            mMySql = Nothing
        End Sub
    End Class

    Public Class OracleCommand
        Public Property Connection As OracleConnection
        Public Property CommandText As String = ""

        Public Function ExecuteReader() As OracleDataReader
            Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(CommandText, Connection.mMySql)
            Return New OracleDataReader(cmd.ExecuteReader())
        End Function
    End Class

    Public Class OracleDataReader
        Private ReadOnly mReader As MySql.Data.MySqlClient.MySqlDataReader

        Friend Sub New(ByVal reader As MySql.Data.MySqlClient.MySqlDataReader)
            mReader = reader
        End Sub

        Public ReadOnly Property HasRows As Boolean
            Get
                Return mReader.HasRows
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal strName As String) As Object
            Get
                Return mReader(strName)
            End Get
        End Property

        Public Function Read() As Boolean
            Return mReader.Read()
        End Function

        Public Sub Close()
            mReader.Close()
        End Sub
    End Class

End Namespace
