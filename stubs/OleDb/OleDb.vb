' Stand-in for the Jet OLE DB provider (Microsoft.Jet.OLEDB.4.0), a Windows component that cannot
' be had here. It holds only the members DataBaseTable.vb calls and hands the work to SQLite
' through Mono.Data.Sqlite. It is compiled into DataBaseTable.dll, where these Friend classes take
' the place of System.Data's OleDb classes, so DataBaseTable.vb compiles against them unchanged.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend Class OleDbConnection
        Friend ReadOnly Sqlite As SqliteConnection

        Public Sub New()
        End Sub

        ''' <summary>
        ''' The file is the Data Source of the connection string; its backslashes are path
        ''' separators. A missing file is an error at Open, as with Jet, never a new database.
        ''' </summary>
        Public Sub New(ByVal connectionString As String)
            Dim file As String = ""
            For Each part As String In connectionString.Split(";"c)
                Dim pair() As String = part.Split(New Char() {"="c}, 2)
                If pair.Length = 2 AndAlso pair(0).Trim().Equals("Data Source", StringComparison.OrdinalIgnoreCase) Then
                    file = pair(1).Trim().Replace("\"c, "/"c)
                End If
            Next
            Sqlite = New SqliteConnection("Data Source=" & file & ";FailIfMissing=True")
        End Sub

        Public Sub Open()
            Sqlite.Open()
        End Sub

        Public Sub Close()
            Sqlite.Close()
        End Sub

        Public Function BeginTransaction() As OleDbTransaction
            Return New OleDbTransaction(Sqlite.BeginTransaction())
        End Function
    End Class

    Friend Class OleDbTransaction
        Friend ReadOnly Sqlite As SqliteTransaction

        Friend Sub New(ByVal transaction As SqliteTransaction)
            Sqlite = transaction
        End Sub

        Public Sub Commit()
            Sqlite.Commit()
        End Sub

        Public Sub Rollback()
            Sqlite.Rollback()
        End Sub
    End Class

    Friend Class OleDbParameterCollection
        Inherits Collections.Generic.List(Of Object)

        ''' <summary>
        ''' Parameters bind to the "?" marks by position, so the name is not kept.
        ''' </summary>
        Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
            Add(value)
        End Sub
    End Class

    Friend Class OleDbCommand
        Implements IDisposable

        Public CommandText As String
        Public Connection As OleDbConnection
        Public Transaction As OleDbTransaction
        Public ReadOnly Parameters As New OleDbParameterCollection

        Public Function ExecuteReader() As OleDbDataReader
            Dim command As New SqliteCommand(CommandText, Connection.Sqlite)
            If Transaction IsNot Nothing Then command.Transaction = Transaction.Sqlite
            For Each value As Object In Parameters
                command.Parameters.AddWithValue(Nothing, value)
            Next
            Return New OleDbDataReader(command)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Friend Class OleDbDataReader
        Private ReadOnly command As SqliteCommand
        Private ReadOnly reader As SqliteDataReader

        Friend Sub New(ByVal command As SqliteCommand)
            Me.command = command
            reader = command.ExecuteReader()
        End Sub

        Public Function Read() As Boolean
            Return reader.Read()
        End Function

        Default Public ReadOnly Property Item(ByVal index As Integer) As Object
            Get
                Return reader.GetValue(index)
            End Get
        End Property

        Public Sub Close()
            reader.Close()
            command.Dispose()
        End Sub
    End Class

End Namespace
