' STAND-IN for the Access engine behind System.Data.OleDb, which Mono does not implement and which
' cannot be had on this machine. It is compiled as source into each program, where it takes the
' place of System.Data's classes of the same names, with only the members the programs call.
' The work is handed to SQLite through Mono.Data.Sqlite: the catalog file (.mdb) that the user
' names is a SQLite database made from catalog.sql beside this file. "?" marks are bound by
' position, in the order of Parameters.AddWithValue; the names given there are not used.
Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Private ReadOnly mstrConnectionString As String
        Friend mSqlite As Mono.Data.Sqlite.SqliteConnection

        ''' <summary>
        ''' An ordinary Access connection string: the file is taken from its Data Source.
        ''' </summary>
        Public Sub New(ByVal strConnectionString As String)
            mstrConnectionString = strConnectionString
        End Sub

        ''' <summary>
        ''' Opens the file named by Data Source; like Access, it creates no file that is missing.
        ''' </summary>
        Public Sub Open()
            Dim csb As New Common.DbConnectionStringBuilder()
            csb.ConnectionString = mstrConnectionString
            mSqlite = New Mono.Data.Sqlite.SqliteConnection("Data Source=" & CStr(csb("Data Source")) & ";FailIfMissing=True")
            mSqlite.Open()
        End Sub

        Public Sub Close()
            If mSqlite IsNot Nothing Then mSqlite.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If mSqlite IsNot Nothing Then mSqlite.Dispose()
            mSqlite = Nothing
        End Sub
    End Class

    Public Class OleDbCommand
        Public Property Connection As OleDbConnection
        Public Property CommandText As String = ""
        Public ReadOnly Property Parameters As New OleDbParameterCollection()

        Public Function ExecuteReader() As OleDbDataReader
            Dim cmd As Mono.Data.Sqlite.SqliteCommand = NewSqliteCommand()
            Try
                Return New OleDbDataReader(cmd, cmd.ExecuteReader())
            Catch ex As Mono.Data.Sqlite.SqliteException
                cmd.Dispose()
                Throw EngineError(ex)
            End Try
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using cmd As Mono.Data.Sqlite.SqliteCommand = NewSqliteCommand()
                Try
                    Return cmd.ExecuteNonQuery()
                Catch ex As Mono.Data.Sqlite.SqliteException
                    Throw EngineError(ex)
                End Try
            End Using
        End Function

        ''' <summary>
        ''' A new SQLite command for each execution, so a reader left open keeps its own statement.
        ''' </summary>
        Private Function NewSqliteCommand() As Mono.Data.Sqlite.SqliteCommand
            Dim cmd As Mono.Data.Sqlite.SqliteCommand = Connection.mSqlite.CreateCommand()
            cmd.CommandText = CommandText
            For Each objValue As Object In Parameters.mValues
                Dim prm As New Mono.Data.Sqlite.SqliteParameter()
                prm.Value = objValue
                cmd.Parameters.Add(prm)
            Next
            Return cmd
        End Function

        ''' <summary>
        ''' A missing table is reported in the engine's words that the programs look for
        ''' ("見つかり" and the table's name); any other error keeps SQLite's message.
        ''' </summary>
        Private Shared Function EngineError(ByVal ex As Mono.Data.Sqlite.SqliteException) As Exception
            Dim intPos As Integer = ex.Message.IndexOf("no such table: ")
            If intPos = -1 Then Return ex
            Return New InvalidOperationException("テーブル '" & ex.Message.Substring(intPos + 15).Trim() & "' が見つかりません.", ex)
        End Function
    End Class

    Public Class OleDbParameterCollection
        Friend ReadOnly mValues As New Collections.Generic.List(Of Object)

        Public Sub Clear()
            mValues.Clear()
        End Sub

        ''' <summary>
        ''' Adds a value for the next "?" mark; the name is not used.
        ''' </summary>
        Public Sub AddWithValue(ByVal strName As String, ByVal objValue As Object)
            mValues.Add(objValue)
        End Sub
    End Class

    Public Class OleDbDataReader
        Private ReadOnly mCmd As Mono.Data.Sqlite.SqliteCommand
        Private ReadOnly mReader As Mono.Data.Sqlite.SqliteDataReader

        Friend Sub New(ByVal cmd As Mono.Data.Sqlite.SqliteCommand, ByVal reader As Mono.Data.Sqlite.SqliteDataReader)
            mCmd = cmd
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
            mCmd.Dispose()
        End Sub
    End Class

End Namespace
