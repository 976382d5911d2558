' Stand-in for the Jet database engine (ADOX/JRO/OleDb), storing into SQLite through Mono.Data.Sqlite:
' System.Data.OleDb with only the members the program calls (connection, command, reader, parameters).
' Compiled into the program when not building on Windows; these types take precedence over System.Data's.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Enum OleDbType
        [Date] = 7
    End Enum

    Public Class OleDbParameter

        Public Property ParameterName As String
        Public Property OleDbType As OleDbType
        Public Property Value As Object

    End Class

    ''' <summary>Parameters are bound to the ? markers by position; their names are ignored, as in Jet.</summary>
    Public Class OleDbParameterCollection

        Friend ReadOnly List As New List(Of OleDbParameter)

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OleDbParameter

            Dim prm As New OleDbParameter With {.ParameterName = parameterName, .Value = value}

            List.Add(prm)
            Return prm

        End Function

        Public Function Add(ByVal parameterName As String, ByVal oleDbType As OleDbType) As OleDbParameter

            Dim prm As New OleDbParameter With {.ParameterName = parameterName, .OleDbType = oleDbType}

            List.Add(prm)
            Return prm

        End Function

        Public Sub Clear()

            List.Clear()

        End Sub

    End Class

    Public Class OleDbConnection
        Implements IDisposable

        Friend Sqlite As SqliteConnection
        Friend Reader As OleDbDataReader

        Public Property ConnectionString As String

        Public ReadOnly Property State As ConnectionState
            Get
                Return If(Sqlite Is Nothing, ConnectionState.Closed, ConnectionState.Open)
            End Get
        End Property

        ''' <summary>Opens the file named by Data Source; a closed connection can be opened again.</summary>
        Public Sub Open()

            If Sqlite IsNot Nothing Then Throw New InvalidOperationException("The connection was not closed. The connection's current state is open.")

            Sqlite = JetSqlite.OpenFile(JetSqlite.DataSource(ConnectionString))

        End Sub

        Public Sub Close()

            If Reader IsNot Nothing Then Reader.Close()
            If Sqlite IsNot Nothing Then Sqlite.Close()
            Sqlite = Nothing

        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose

            Close()

        End Sub

    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Public Property Connection As OleDbConnection
        Public Property CommandText As String
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Function ExecuteNonQuery() As Integer

            Using cmd As SqliteCommand = NewSqliteCommand()
                Return cmd.ExecuteNonQuery()
            End Using

        End Function

        Public Function ExecuteReader(ByVal behavior As CommandBehavior) As OleDbDataReader

            Dim cmd As SqliteCommand = NewSqliteCommand()

            ' Nothing checks for a reader that is already open on this connection, unlike OleDb,
            ' which throws InvalidOperationException; here the new reader simply replaces the old
            ' one in Connection.Reader, so closing the connection then closes only the newer
            ' reader.
            Connection.Reader = New OleDbDataReader(cmd, cmd.ExecuteReader(), Connection, behavior = CommandBehavior.CloseConnection)
            Return Connection.Reader

        End Function

        ''' <summary>
        ''' Left empty because each execution creates and disposes its own SQLite command, so the
        ''' command holds nothing between calls; the connection and the parameters stay usable after
        ''' Dispose.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose

        End Sub

        ''' <summary>The SQLite command for CommandText and the parameters, on the open connection.</summary>
        Private Function NewSqliteCommand() As SqliteCommand

            Dim cmd As SqliteCommand

            If Connection Is Nothing OrElse Connection.State <> ConnectionState.Open Then Throw New InvalidOperationException("The command needs an open connection.")

            cmd = Connection.Sqlite.CreateCommand()
            cmd.CommandText = JetSqlite.Translate(CommandText)
            For Each prm As OleDbParameter In Parameters.List
                ' Only the value is bound, and the OleDbType given through Add is never read,
                ' unlike OleDb, which converts the value to that type before sending it.
                cmd.Parameters.Add(New SqliteParameter With {.Value = JetSqlite.ParameterValue(prm.Value)})
            Next

            Return cmd

        End Function

    End Class

    Public Class OleDbDataReader
        Implements IDisposable

        Private ReadOnly mcmd As SqliteCommand
        Private ReadOnly mrdr As SqliteDataReader
        Private ReadOnly mconn As OleDbConnection
        Private ReadOnly mblnCloseConnection As Boolean
        Private ReadOnly mdicColumns As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)

        Friend Sub New(ByVal cmd As SqliteCommand, ByVal rdr As SqliteDataReader, ByVal conn As OleDbConnection, ByVal blnCloseConnection As Boolean)

            mcmd = cmd
            mrdr = rdr
            mconn = conn
            mblnCloseConnection = blnCloseConnection

            For i As Integer = 0 To rdr.FieldCount - 1
                If Not mdicColumns.ContainsKey(rdr.GetName(i)) Then mdicColumns.Add(rdr.GetName(i), i)
            Next

        End Sub

        Public Function Read() As Boolean

            Return mrdr.Read()

        End Function

        ''' <summary>The named column (any case) of the current row, in Jet's types or DBNull.</summary>
        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                If Not mdicColumns.ContainsKey(name) Then Throw New IndexOutOfRangeException(name)
                Return JetSqlite.JetValue(mrdr, mdicColumns(name))
            End Get
        End Property

        ''' <summary>Closes the reader, and its connection when it was opened with CloseConnection.</summary>
        Public Sub Close()

            If mrdr.IsClosed Then Return

            mrdr.Close()
            mcmd.Dispose()
            If mconn.Reader Is Me Then mconn.Reader = Nothing
            If mblnCloseConnection Then mconn.Close()

        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose

            Close()

        End Sub

    End Class

End Namespace
