' Wraps one OLE DB connection to a database file, shared by every instance through a Shared field,
' and offers query, command, reader and scalar helpers over it. The first constructor call builds
' the connection and later instances reuse it until ClearConnect drops it. GetDataTable leaves
' opening and closing to the data adapter, while the other helpers open the connection when needed
' and leave it open. Each helper catches its own exceptions, shows a message box and returns a
' fallback value instead of throwing.
Imports System
Imports System.Data.OleDb
Public Class DBAccess_OleDB
    Private conn As OleDbConnection
    Private connStr As String
	Public Sub New(ByVal OleDbExpressDbName As String)
		' When a shared connection already exists, the file name is ignored and connStr stays
		' unset, so every instance points at the database opened first.
		If (sharedConn Is Nothing) = False Then
			Me.conn = sharedConn
			Return
		End If
        Try
            connStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + OleDbExpressDbName + ";Persist Security Info=True;Jet OLEDB:Database Password=<DB_PASSWORD>"
            conn = New OleDbConnection(connStr)
			sharedConn=Me.conn
			' The count goes up only when a new connection is built, not when one is reused.
			iConnCount=iConnCount+1
        Catch ex As Exception
            MsgBox("OleDB:" + ex.Message, MsgBoxStyle.Critical, MainForm.APP_Title)
        End Try
    End Sub

    Public Function GetDataTable(ByVal SQL As String) As DataTable
        Try
            Dim dt As New DataTable
            Dim da As OleDbDataAdapter = New OleDbDataAdapter(SQL, conn)
			
            dt.Clear()
            ' Fill opens a closed connection and closes it again afterwards, but leaves an already
            ' open one open.
            da.Fill(dt)
            Return dt
        Catch ex As Exception
            MsgBox("OleDB:" + ex.Message, MsgBoxStyle.Critical, MainForm.APP_Title)
            Return Nothing
        End Try
    End Function

    Public Function GetDataTable(ByVal SQL As String, parameters As OleDbParameterCollection) As DataTable
        Try
            Dim dt As New DataTable
            Dim cmd As OleDbCommand = New OleDbCommand(SQL, conn)
            ' Only each parameter's name and value are copied into a new command; OLE DB binds
            ' them by position, so their order must match the ? placeholders in SQL.
            For Each parameter As OleDbParameter In parameters
                cmd.Parameters.AddWithValue(parameter.ParameterName, parameter.Value)
            Next
            Dim da As OleDbDataAdapter = New OleDbDataAdapter(cmd)
            da.Fill(dt)
            Return dt
        Catch ex As Exception
            MsgBox("OleDB:" + ex.Message, MsgBoxStyle.Critical, MainForm.APP_Title)
            Return Nothing
        End Try
    End Function
	
	
    Public Function ExecuteCmd(ByVal SQL As String) As Object
        Return ExecuteCmd(SQL, Nothing)
    End Function
	
	
    ''' <summary>
    ''' Returns the number of rows affected; a failure also returns 0, so callers cannot tell it
    ''' apart from a statement that touched no rows.
    ''' </summary>
    Public Function ExecuteCmd(ByVal SQL As String, parameters As OleDbParameterCollection) As Integer
        Try
            ' The connection is opened on first use and left open. Only ClearConnect closes it.
            If conn.State <> ConnectionState.Open Then conn.Open()
						
            Dim cmd As OleDbCommand = New OleDbCommand(SQL, conn)
            If parameters IsNot Nothing Then
                cmd.Parameters.Clear()
                For Each parameter As OleDbParameter In parameters
					cmd.Parameters.AddWithValue(parameter.ParameterName, parameter.Value)
                Next
			End If
            Return cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("OleDB" + ex.Message, MsgBoxStyle.Critical, MainForm.APP_Title)
            Return 0
        End Try
    End Function
	
    Public Function ExecuteCmdPar(ByVal SQL As String) As Object
        Return ExecuteCmdPar(SQL, Nothing)
    End Function
	''' <summary>
	''' Held across all instances; it is set by the first constructor call and cleared only by
	''' ClearConnect.
	''' </summary>
	Private Shared sharedConn As OleDbConnection
	Private Shared iConnCount As Integer=0
    ''' <summary>
    ''' The reader comes back with the connection still open; until the caller closes it, the shared
    ''' connection cannot run another command.
    ''' </summary>
    Public Function ExecuteCmdPar(ByVal SQL As String, parameters As OleDbParameterCollection) As OleDbDataReader
        Try
            If conn.State <> ConnectionState.Open Then conn.Open()
			
            Dim cmd As OleDbCommand = New OleDbCommand(SQL, conn)
            If parameters IsNot Nothing Then
                cmd.Parameters.Clear()
                For Each parameter As OleDbParameter In parameters
					cmd.Parameters.AddWithValue(parameter.ParameterName, parameter.Value)
                Next
			End If
			
			Return cmd.ExecuteReader()
			
        Catch ex As Exception
            MsgBox("OleDB:" + ex.Message, MsgBoxStyle.Critical, MainForm.APP_Title)
            Return Nothing
        End Try
    End Function

    Public Function ExecuteScalar(ByVal SQL As String) As String
        Try
            If conn.State <> ConnectionState.Open Then conn.Open()

            Dim cmd As OleDbCommand = New OleDbCommand(SQL, conn)
            ' A query that returns no row gives an empty string.
            Return Convert.ToString(cmd.ExecuteScalar())
        Catch ex As Exception
            MsgBox("OleDB:" + ex.Message, MsgBoxStyle.Critical, MainForm.APP_Title)
            ' Failure gives Nothing, which callers can tell apart from the empty string of a query
            ' with no result.
            Return Nothing
        End Try
    End Function
	
    ''' <summary>
    ''' The shared connection is closed and its reference dropped. The next constructor builds a
    ''' fresh one.
    ''' </summary>
    Public Sub ClearConnect()
		If sharedConn IsNot Nothing Then sharedConn.Close()
		' Existing instances keep the old object in conn; because the command helpers check State
		' first, their next call reopens it.
		sharedConn=Nothing
    End Sub

End Class
