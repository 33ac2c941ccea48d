' Stands in for System.Data.OleDb.OleDbConnection (Jet OLE DB is not implemented under Mono): the
' database named by the connection string's Data Source is an SQLite file, created on first use from
' the SQL file of the same name and relative folder shipped next to the program.

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Private ReadOnly dataSource As String
        Private ReadOnly conn As SqliteConnection

        ''' <summary>
        ''' Only Data Source is used; provider and password entries are left as they are.
        ''' </summary>
        Public Sub New(ByVal connectionString As String)
            For Each part As String In connectionString.Split(";"c)
                Dim kv() As String = part.Split(New Char() {"="c}, 2)
                If kv.Length = 2 AndAlso kv(0).Trim().Equals("Data Source", StringComparison.OrdinalIgnoreCase) Then
                    dataSource = kv(1).Trim().Replace("\"c, Path.DirectorySeparatorChar)
                End If
            Next
            conn = New SqliteConnection("Data Source=" & Path.GetFullPath(dataSource) & ";Version=3;")
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                Return conn.State
            End Get
        End Property

        Public Sub Open()
            Sqlite.Open()
        End Sub

        Public Sub Close()
            conn.Close()
        End Sub

        ''' <summary>
        ''' The SQLite connection, after the database file has been made if it was missing.
        ''' </summary>
        Friend ReadOnly Property Sqlite As SqliteConnection
            Get
                Dim file As String = Path.GetFullPath(dataSource)
                If Not IO.File.Exists(file) Then
                    Dim script As String = Path.ChangeExtension(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, dataSource), ".sql")
                    Directory.CreateDirectory(Path.GetDirectoryName(file))
                    Using c As New SqliteConnection("Data Source=" & file & ";Version=3;")
                        c.Open()
                        Using cmd As New SqliteCommand(IO.File.ReadAllText(script), c)
                            cmd.ExecuteNonQuery()
                        End Using
                    End Using
                End If
                Return conn
            End Get
        End Property
    End Class

End Namespace
