Imports Microsoft.VisualBasic
Imports System
Imports System.Data.OleDb

''' <summary>
''' Owns its own connection to the fixed relative path TeldalorData\Result.teldalor. This connection
''' is separate from the one shared by DBAccess_OleDB.
''' </summary>
Friend Class DBobj

    Private objConn As OleDbConnection
    Sub New()
        Try
            Dim strConn As String
            strConn = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=TeldalorData\Result.teldalor;Persist Security Info=True;Jet OLEDB:Database Password=<DB_PASSWORD>"
            objConn = New OleDbConnection(strConn)
        Catch ex As Exception

        End Try


    End Sub


    ''' <summary>
    ''' Reports failure as False instead of throwing, so callers must check the result.
    ''' </summary>
    Public Function ConnectDB() As Boolean
        Try
            objConn.Open()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
	
    Public Function DisConnectDB() As Boolean
        Try
            If (objConn.State <> ConnectionState.Closed) Then objConn.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Fill opens and closes the connection itself when it is closed. Any error returns Nothing.
    ''' </summary>
    Public Function GetDataTable(ByVal SQL As String) As DataTable
        Try
            Dim dt As New DataTable
            Dim da As OleDbDataAdapter = New OleDbDataAdapter(SQL, objConn)
            da.Fill(dt)
            Return dt
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
	
    Public Function getUserDataTable(ByVal UserID As String) As DataTable
        Dim userInfoTable As New DataTable
        Try
            Dim strSQL As String = "select *    from UserProfile  where UP_UserID = ?"
            Dim cmd As New OleDbCommand(strSQL, objConn)
            ' OLE DB binds "?" by position, so the parameter name is ignored. A null UserID is
            ' sent as an empty string.
            cmd.Parameters.AddWithValue("@UP_UserID", If(UserID, ""))
            Dim adapter As New OleDbDataAdapter(cmd)
            adapter.Fill(userInfoTable)
            Return userInfoTable
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Maps a reading time to slot 1 to 8 using the seven boundary times in the patient's profile.
    ''' Each upper bound is inclusive. With Time1 07:00 and Time2 09:00, a reading at 07:00 gives 1
    ''' and one at 08:30 gives 2. Only the time of day counts, not the date. The profile row must
    ''' exist and UP_Time1 to UP_Time7 must be ascending. A missing row throws here.
    ''' </summary>
    Public Function getUserSlot(ByVal UserID As String, ByVal MTime As DateTime) As Int16
        Dim userInfoTable As DataTable = getUserDataTable(UserID)
        Dim TimeArray(8) As DateTime

        ' A time-only string converts to today's date at that time, so the reading is moved to
        ' that day at its own time before it is compared.
        TimeArray(0) = Convert.ToDateTime("00:00")
        MTime = TimeArray(0).Add(MTime.TimeOfDay)
        TimeArray(1) = Convert.ToDateTime(userInfoTable.Rows(0)("UP_Time1").ToString)
        TimeArray(2) = Convert.ToDateTime(userInfoTable.Rows(0)("UP_Time2").ToString)
        TimeArray(3) = Convert.ToDateTime(userInfoTable.Rows(0)("UP_Time3").ToString)
        TimeArray(4) = Convert.ToDateTime(userInfoTable.Rows(0)("UP_Time4").ToString)
        TimeArray(5) = Convert.ToDateTime(userInfoTable.Rows(0)("UP_Time5").ToString)
        TimeArray(6) = Convert.ToDateTime(userInfoTable.Rows(0)("UP_Time6").ToString)
        TimeArray(7) = Convert.ToDateTime(userInfoTable.Rows(0)("UP_Time7").ToString)
        ' The last range runs to the end of the day, so 23:59:30 still gives 8.
        TimeArray(8) = TimeArray(0).AddDays(1)

        If (MTime >= TimeArray(0)) AndAlso (MTime <= TimeArray(1)) Then
            Return 1
        ElseIf (MTime > TimeArray(1)) AndAlso (MTime <= TimeArray(2)) Then
            Return 2
        ElseIf (MTime > TimeArray(2)) AndAlso (MTime <= TimeArray(3)) Then
            Return 3
        ElseIf (MTime > TimeArray(3)) AndAlso (MTime <= TimeArray(4)) Then
            Return 4
        ElseIf (MTime > TimeArray(4)) AndAlso (MTime <= TimeArray(5)) Then
            Return 5
        ElseIf (MTime > TimeArray(5)) AndAlso (MTime <= TimeArray(6)) Then
            Return 6
        ElseIf (MTime > TimeArray(6)) AndAlso (MTime <= TimeArray(7)) Then
            Return 7
        ElseIf (MTime > TimeArray(7)) AndAlso (MTime <= TimeArray(8)) Then
            Return 8
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Like the two-argument version, but slots come in pairs (2,3), (4,5) and (6,7). The BGType
    ''' flag picks the side of a pair before the middle boundary time is consulted.
    ''' </summary>
    Public Function getUserSlot(ByVal UserID As String, ByVal MTime As DateTime, ByVal BGType As String) As Int16
        Dim userInfoTable As DataTable = getUserDataTable(UserID)
        Dim TimeArray(8) As DateTime
        Dim iBGType As Integer

        TimeArray(0) = Convert.ToDateTime("00:00")
        MTime = TimeArray(0).Add(MTime.TimeOfDay)
        TimeArray(1) = Convert.ToDateTime(userInfoTable.Rows(0)("UP_Time1").ToString)
        TimeArray(2) = Convert.ToDateTime(userInfoTable.Rows(0)("UP_Time2").ToString)
        TimeArray(3) = Convert.ToDateTime(userInfoTable.Rows(0)("UP_Time3").ToString)
        TimeArray(4) = Convert.ToDateTime(userInfoTable.Rows(0)("UP_Time4").ToString)
        TimeArray(5) = Convert.ToDateTime(userInfoTable.Rows(0)("UP_Time5").ToString)
        TimeArray(6) = Convert.ToDateTime(userInfoTable.Rows(0)("UP_Time6").ToString)
        TimeArray(7) = Convert.ToDateTime(userInfoTable.Rows(0)("UP_Time7").ToString)
        TimeArray(8) = TimeArray(0).AddDays(1)


        If (MTime >= TimeArray(0)) AndAlso (MTime <= TimeArray(1)) Then
            Return 1
        ElseIf (MTime > TimeArray(1)) AndAlso (MTime <= TimeArray(3)) Then
            ' BGType is parsed as hex and its high nibble kept. For example, "1A" is 26, shifted
            ' right by 4 gives 1, so the first slot of the pair is chosen. A null string converts
            ' to 0, which falls back to the time rule. Non-hex text throws.
            iBGType = Convert.ToInt32(BGType, 16) >> 4
            Select Case iBGType
                Case 1
                    Return 2
                Case 2
                    Return 3
                Case Else
                    ' With no flag set, Time2 splits the pair: a reading exactly at Time2 stays in
                    ' slot 2.
                    If MTime > TimeArray(2) Then
                        Return 3
                    Else
                        Return 2
                    End If
            End Select
        ElseIf (MTime > TimeArray(3)) AndAlso (MTime <= TimeArray(5)) Then
            iBGType = Convert.ToInt32(BGType, 16) >> 4
            Select Case iBGType
                Case 1
                    Return 4
                Case 2
                    Return 5
                Case Else
                    If MTime > TimeArray(4) Then
                        Return 5
                    Else
                        Return 4
                    End If
            End Select

        ElseIf (MTime > TimeArray(5)) AndAlso (MTime <= TimeArray(7)) Then
            iBGType = Convert.ToInt32(BGType, 16) >> 4
            Select Case iBGType
                Case 1
                    Return 6
                Case 2
                    Return 7
                Case Else
                    If MTime > TimeArray(6) Then
                        Return 7
                    Else
                        Return 6
                    End If
            End Select

        ElseIf (MTime > TimeArray(7)) AndAlso (MTime <= TimeArray(8)) Then
            Return 8
        Else
            Return 0
        End If
    End Function

	
    ''' <summary>
    ''' Leaves the connection open so the reader stays usable. The caller closes the reader and then
    ''' calls DisConnectDB. A failed command closes the connection and returns Nothing.
    ''' </summary>
    Public Function ExecuteCmdPar(ByVal SQL As String, ByVal parameters As OleDbParameterCollection) As OleDbDataReader
        Try
            If objConn.State <> ConnectionState.Open Then objConn.Open()

            Dim cmd As OleDbCommand = New OleDbCommand(SQL, objConn)
            If parameters IsNot Nothing Then
                cmd.Parameters.Clear()
                For Each parameter As OleDbParameter In parameters
                    cmd.Parameters.AddWithValue(parameter.ParameterName, parameter.Value)
                Next
            End If

            Return cmd.ExecuteReader()

        Catch ex As Exception
            DisConnectDB()
            Return Nothing
        End Try
    End Function


End Class
