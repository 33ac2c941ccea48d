' Stands in for System.Data.OleDb.OleDbCommand, OleDbParameter and OleDbParameterCollection (Jet OLE
' DB is not implemented under Mono): the command runs on the SQLite connection, with its "?"
' parameters bound by position as OLE DB does.

Namespace Global.System.Data.OleDb

    Public Class OleDbCommand
        Private ReadOnly sql As String
        Private ReadOnly conn As OleDbConnection

        Public ReadOnly Property Parameters As New OleDbParameterCollection

        ''' <summary>
        ''' Unlike OleDb's command, this stub has no CommandText or Connection property, so a
        ''' command made by this constructor keeps no SQL text and no connection.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            sql = cmdText
            conn = connection
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Using cmd As SqliteCommand = ToSqlite()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteScalar() As Object
            Using cmd As SqliteCommand = ToSqlite()
                Return cmd.ExecuteScalar()
            End Using
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(ToSqlite().ExecuteReader())
        End Function

        Friend Function ToSqlite() As SqliteCommand
            Dim cmd As New SqliteCommand(sql, conn.Sqlite)
            For Each p As OleDbParameter In Parameters
                cmd.Parameters.Add(New SqliteParameter() With {.Value = If(p.Value, DBNull.Value)})
            Next
            Return cmd
        End Function
    End Class

    Public Class OleDbParameter
        Public Property ParameterName As String
        Public Property Value As Object
    End Class

    Public Class OleDbParameterCollection
        Inherits Collections.Generic.List(Of OleDbParameter)

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
            Dim p As New OleDbParameter With {.ParameterName = parameterName, .Value = value}
            Add(p)
            Return p
        End Function
    End Class

End Namespace
