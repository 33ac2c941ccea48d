' Stands in for System.Data.OleDb.OleDbDataAdapter and OleDbDataReader (Jet OLE DB is not implemented
' under Mono): they read through SQLite's adapter and reader.

Namespace Global.System.Data.OleDb

    Public Class OleDbDataAdapter
        Private ReadOnly command As OleDbCommand

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDbConnection)
            command = New OleDbCommand(selectCommandText, selectConnection)
        End Sub

        Public Sub New(ByVal selectCommand As OleDbCommand)
            command = selectCommand
        End Sub

        ''' <summary>
        ''' Opens and closes the connection itself when it is closed, as the OLE DB adapter does.
        ''' </summary>
        Public Function Fill(ByVal dataTable As DataTable) As Integer
            Using cmd As SqliteCommand = command.ToSqlite(), adapter As New SqliteDataAdapter(cmd)
                Return adapter.Fill(dataTable)
            End Using
        End Function
    End Class

    Public Class OleDbDataReader
        Private ReadOnly reader As SqliteDataReader

        Friend Sub New(ByVal sqliteReader As SqliteDataReader)
            reader = sqliteReader
        End Sub

        Public Function Read() As Boolean
            Return reader.Read()
        End Function

        Default Public ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Return reader(ordinal)
            End Get
        End Property

        Public Sub Close()
            reader.Close()
        End Sub
    End Class

End Namespace
