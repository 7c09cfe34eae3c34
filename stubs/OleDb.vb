' Stand-in for the Jet database (System.Data.OleDb), compiled into 002_part off Windows, where Mono's
' OleDb throws NotImplementedException. Each .mdb file is a SQLite database; the work is handed on to
' Mono.Data.Sqlite. It holds only what Form1 calls.
Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Friend ReadOnly Connection As SqliteConnection
        ' The commands made on it. SQLite keeps the file open past Close while their statements are
        ' prepared, Jet does not: they are finalized whenever the connection closes.
        Friend ReadOnly Commands As New HashSet(Of SqliteCommand)

        ' Takes the Data Source of a Jet connection string; a missing file fails, as with Jet.
        Public Sub New(ByVal connectionString As String)
            Dim jet As New Common.DbConnectionStringBuilder With {.ConnectionString = connectionString}
            Dim sqlite As New SqliteConnectionStringBuilder With {.DataSource = CStr(jet("Data Source")).Replace("\", "/"), .FailIfMissing = True}
            Connection = New SqliteConnection(sqlite.ConnectionString)
            AddHandler Connection.StateChange, Sub(sender, e)
                                                   If e.CurrentState <> ConnectionState.Closed Then Return
                                                   For Each command As SqliteCommand In Commands
                                                       command.Connection = Connection
                                                   Next
                                               End Sub
        End Sub

        Public Sub Open()
            Connection.Open()
        End Sub

        Public Sub Close()
            Connection.Close()
        End Sub
    End Class

    Public Class OleDbCommand
        Friend ReadOnly Command As SqliteCommand

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            ' Jet's "select top N ..." is SQLite's "select ... limit N".
            Me.New(New SqliteCommand(Text.RegularExpressions.Regex.Replace(cmdText, "^\s*select\s+top\s+(\d+)\s+(.*)$", "select $2 limit $1",
                Text.RegularExpressions.RegexOptions.IgnoreCase Or Text.RegularExpressions.RegexOptions.Singleline), connection.Connection))
            connection.Commands.Add(Command)
        End Sub

        Friend Sub New(ByVal command As SqliteCommand)
            Me.Command = command
            Parameters = New OleDbParameterCollection(command)
        End Sub

        Public ReadOnly Property Parameters As OleDbParameterCollection

        Public Function ExecuteNonQuery() As Integer
            Return Command.ExecuteNonQuery()
        End Function

        Public Function ExecuteScalar() As Object
            Return Command.ExecuteScalar()
        End Function

        ' Jet lets an update go through while a reader of the same file is open; SQLite would be locked,
        ' so the rows are read here and the SQLite reader is closed at once.
        Public Function ExecuteReader() As OleDbDataReader
            Dim rowCount As Integer
            Using reader As SqliteDataReader = Command.ExecuteReader()
                Do While reader.Read()
                    rowCount += 1
                Loop
            End Using
            Return New OleDbDataReader(rowCount)
        End Function
    End Class

    Public Class OleDbParameterCollection
        Private ReadOnly command As SqliteCommand

        Friend Sub New(ByVal command As SqliteCommand)
            Me.command = command
        End Sub

        ' Jet's parameters are "?" markers taken in order; Mono.Data.Sqlite refuses one named "?",
        ' so they are bound by position, unnamed.
        Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
            command.Parameters.Add(New SqliteParameter With {.Value = value})
        End Sub
    End Class

    Public Class OleDbDataReader
        Private rowsLeft As Integer

        Friend Sub New(ByVal rowCount As Integer)
            rowsLeft = rowCount
        End Sub

        Public Function Read() As Boolean
            rowsLeft -= 1
            Return rowsLeft >= 0
        End Function

        ' Its SQLite reader is closed already, in ExecuteReader.
        Public Sub Close()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Friend ReadOnly Adapter As SqliteDataAdapter

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDbConnection)
            SelectCommand = New OleDbCommand(selectCommandText, selectConnection)
            Adapter = New SqliteDataAdapter(SelectCommand.Command)
            ' So are the commands that a command builder makes for Update.
            AddHandler Adapter.RowUpdated, Sub(sender, e) selectConnection.Commands.Add(e.Command)
        End Sub

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnectionString As String)
            Me.New(selectCommandText, New OleDbConnection(selectConnectionString))
        End Sub

        Public ReadOnly Property SelectCommand As OleDbCommand

        Public WriteOnly Property InsertCommand As OleDbCommand
            Set(ByVal value As OleDbCommand)
                Adapter.InsertCommand = value.Command
            End Set
        End Property

        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            Return Adapter.Fill(dataSet, srcTable)
        End Function

        Public Function Fill(ByVal dataTable As DataTable) As Integer
            Return Adapter.Fill(dataTable)
        End Function

        Public Function Update(ByVal dataTable As DataTable) As Integer
            Return Adapter.Update(dataTable)
        End Function
    End Class

    Public Class OleDbCommandBuilder
        Private ReadOnly builder As SqliteCommandBuilder

        Public Sub New(ByVal adapter As OleDbDataAdapter)
            builder = New SqliteCommandBuilder(adapter.Adapter)
        End Sub

        Public Function GetInsertCommand() As OleDbCommand
            Return New OleDbCommand(builder.GetInsertCommand())
        End Function
    End Class

End Namespace
