' Opens a link to a health meter over a HID cable, a serial port or BLE, then uses that link to
' clear stored records, set the meter clock and download readings into a DataTable. Connect2Meter
' records the transport in bIsCable and routes to ConnectByHID, to ConnectByRS232 when HID gives
' False, or to the BLE path. The connection and meter objects it chooses are kept in fields, some
' of them Shared, and every later call reads them. ClearRecord and setTime always end with
' disConnect, and getLastNRecord does so after reading, so a fresh connect is needed before the
' next operation; DownLoad bundles the connect, the read and the close.
Imports System.Collections.Generic
Imports System.Text
Imports TeldaLor.PcLink
Imports TeldaLor.PcLink.Connection
Imports TeldaLor.PcLink.Meter
Imports TeldaLor.PcLink.Meter.Record
Imports System.Text.RegularExpressions
Imports System.IO.Ports

Partial Public Class PCLinkLib_Connect
    ''' <summary>
    ''' Passed as the first two arguments of every SiliconLabHIDConnection built here; the _ST pair
    ''' below is used only by the ST_HIDConnection opened for model "4261".
    ''' </summary>
    Private Const MeterVID As UShort = &H10C4
    Private Const MeterPID As UShort = &HEA80
    Private Const MeterVID_ST As UShort = &H255A
    Private Const MeterPID_ST As UShort = &H4FFF
    ''' <summary>
    ''' Model code that ConnectMeter takes from the caller's ID minus its first two characters, e.g.
    ''' "XX4243" gives "4243"; both cable paths switch on it and compare it with the project number
    ''' the meter reports.
    ''' </summary>
    Private MeterID As String
    ''' <summary>
    ''' ble mac
    ''' </summary>
    ''' <remarks></remarks>
    Dim sMeterMAC As String
#Region "BLE_Parameters"
    ''' <summary>
    ''' ble meter com obj
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared myConn_BLE As BLE_PcLink.Connection.AbstractConnection
    ''' <summary>
    ''' ble meter obj
    ''' </summary>
    ''' <remarks></remarks>
    Private myMeter_BLE As BLE_PcLink.Meter.AbstractMeter
#End Region
    ''' <summary>
    ''' Serial port number for ConnectByRS232; Connect2Meter resets it to 0, and a value of 0 or
    ''' less makes ConnectByRS232 try every port the system lists.
    ''' </summary>
    Private iComPort As Integer

    ''' <summary>
    ''' Shared HID connection for the cable path, so it is the same object for every instance of
    ''' this class; disConnect closes it when bIsCable is True.
    ''' </summary>
    Private Shared myConn As PcLink.Connection.SiliconLabHIDConnection
    ''' <summary>
    ''' Shared serial connection; connectRS232 uses it only for probing and sets it back to Nothing,
    ''' after which ConnectByRS232 reopens it for the meter.
    ''' </summary>
    Private Shared myRSConn As RS232Connection
    ''' <summary>
    ''' Meter object for both cable paths; the HID and serial connects store their meter here, and
    ''' the record, clock and clear methods use it whenever bIsCable is True.
    ''' </summary>
    Private myMeter As PcLink.Meter.AbstractMeter
    ''' <summary>
    ''' Shared baud rate remembered between calls: connectRS232 stores the rate that answered when
    ''' probing in Auto mode and returns to Auto when a fixed rate fails, and ConnectByRS232 reuses
    ''' it for "4243" and for autodetected models.
    ''' </summary>
    Private Shared connectBaudRateType As BaudRateType
    ''' <summary>
    ''' Chooses between the cable pair (myMeter, myConn) and the BLE pair (myMeter_BLE, myConn_BLE)
    ''' in disConnect, clearMemory, setTime and getLastNRecord; set by Connect2Meter before any
    ''' connect attempt.
    ''' </summary>
    Private bIsCable As Boolean = True
    ''' <summary>
    ''' Passed as the last constructor argument of the serial-path meter classes that take five
    ''' arguments, where the HID path writes literal numbers instead.
    ''' </summary>
    Dim iretry As Integer = 3


    ''' <summary>
    ''' Entry point for cable and BLE links. iComPort is reset to 0 before each attempt, so a serial
    ''' fallback always scans the ports, and bIsCable is stored before ConnectMeter runs because
    ''' every later method branches on it.
    ''' </summary>
    Friend Function Connect2Meter(ByVal sMAC As String, ByVal Meter_ID As String, ByVal IsCable As Boolean) As Boolean
        iComPort = 0
        bIsCable = IsCable
        Return ConnectMeter(sMAC, Meter_ID)
    End Function

    ''' <summary>
    ''' Trims the model ID and picks the transport. For a cable, HID is tried first and the serial
    ''' port only when HID gives False; for BLE, any earlier BLE connection is dropped from the
    ''' field and the untrimmed ID goes to BLEMeterType.
    ''' </summary>
    Private Function ConnectMeter(ByVal sMAC As String, ByVal Meter_ID As String) As Boolean
        ' IDs of six or more characters lose their first two, e.g. "XX4183B" gives "4183B";
        ' shorter IDs leave MeterID as an earlier call set it.
        If Meter_ID.Length >= 6 Then
            MeterID = Meter_ID.Substring(2, Meter_ID.Length - 2)
        End If
        'meter id 2 project

        If bIsCable Then
            If ConnectByHID() = True Then
                Return True
            Else
                ' Reached only when HID gives False; iComPort is 0 here, so every listed serial
                ' port is tried.
                Return ConnectByRS232(iComPort)
            End If
        Else
            myConn_BLE = Nothing
            sMeterMAC = sMAC
            Return ConnectByBLE(BLEMeterType(Meter_ID), sMeterMAC)
        End If
    End Function
    ''' <summary>
    ''' Asks the main form's BLE window to connect to the given address and, only when it reports
    ''' success, keeps that window as myConn_BLE. An exception from ConnectMeter leaves myConn_BLE
    ''' as Nothing and the result False.
    ''' </summary>
    Private Function connectBLE(sMAC As String) As Boolean
        Dim bConRes As Boolean = False
        Try
            myConn_BLE = Nothing
            If MainForm.BLE_win.ConnectMeter(sMAC) = False Then Return bConRes
            myConn_BLE = MainForm.BLE_win
            bConRes = True
        Catch
        End Try
        Return bConRes
    End Function
    ''' <summary>
    ''' Opens the HID link for the model in MeterID and builds the meter class that model needs,
    ''' trying a second baud rate or a second class for some models. A meter that is not a
    ''' Td3018_527, Td4222 or Td4243 is then checked against its reported project number, and a
    ''' mismatch closes the link. Any exception during the process returns False after disConnect.
    ''' </summary>
    Private Function ConnectByHID() As Boolean
        Dim bConRes As Boolean = False

        Try
            ' Each case sets myMeter and, except for "4261", myConn; bConRes holds the result of
            ' the last attempt the case made.
            Select Case MeterID
                Case "4243"
                    myConn = New Connection.SiliconLabHIDConnection(MeterVID, MeterPID, Connection.BaudRateType.baudrate9600)
                    myMeter = New Meter.Td4243(myConn, 7, 50, 500, 3)
                    bConRes = myMeter.Connect()
                ' Three attempts in order: MeterManager at 9600 followed by a fixed command whose
                ' 8-byte reply is awaited; MeterManager at 19200 only if the first
                ' GetConnectedMeter threw; and finally Td4243 at 9600. For example, if
                ' GetConnectedMeter succeeds at 9600 but the command throws, the 19200 attempt is
                ' skipped because bIsCreate is True, and Td4243 is tried next.
                Case "4231"
                    Dim bIsCreate As Boolean = False
                    myConn = ConnectionManager.CreateSiliconLabHIDConnection(MeterVID, MeterPID, Connection.BaudRateType.baudrate9600)
                    Try
                        myMeter = MeterManager.GetConnectedMeter(myConn)
                        bIsCreate = True
                    Catch
                        bConRes = False
                        myConn.DisconnectMeter()
                    End Try
                    If bIsCreate Then
                        Try
                            Dim bCmd As Byte() = {&H51, &H24, 0, 0, 0, 0, &HA3}
                            ' The reply is not inspected; success here only means SendAndReceive
                            ' returned without throwing.
                            myConn.SendAndReceive(bCmd, 8)
                            bConRes = True
                        Catch
                            bConRes = False
                            myConn.DisconnectMeter()
                        End Try
                    End If
                    If Not bConRes AndAlso Not bIsCreate Then
                        myConn = ConnectionManager.CreateSiliconLabHIDConnection(MeterVID, MeterPID, Connection.BaudRateType.baudrate19200)
                        Try
                            myMeter = MeterManager.GetConnectedMeter(myConn)
                            bConRes = True
                        Catch
                            bConRes = False
                            myConn.DisconnectMeter()
                        End Try
                    End If
                    ' Reached whenever both earlier attempts left bConRes False.
                    If Not bConRes Then
                        myConn = New Connection.SiliconLabHIDConnection(MeterVID, MeterPID, Connection.BaudRateType.baudrate9600)
                        Try
                            myMeter = New Meter.Td4243(myConn, 7, 50, 500, 3)
                            bConRes = myMeter.Connect()
                        Catch
                            bConRes = False
                            myConn.DisconnectMeter()
                        End Try
                    End If
                Case "4223" 'gluco meter
                    myConn = New Connection.SiliconLabHIDConnection(MeterVID, MeterPID, Connection.BaudRateType.baudrate9600)
                    myMeter = New Meter.Td4243(myConn, 7, 50, 500, 3)
                    bConRes = myMeter.Connect()
                ' Tries GenBgmMeter at 19200 first; if that fails or throws, the HID link is
                ' closed and reopened at 9600 with Td4222.
                Case "4225" 'gluco meter
                    myConn = New Connection.SiliconLabHIDConnection(MeterVID, MeterPID, Connection.BaudRateType.baudrate19200)
                    Try
                        myMeter = New Meter.GenBgmMeter(myConn)
                        bConRes = myMeter.Connect()
                    Catch
                        myMeter.Disconnect()
                        bConRes = False
                    End Try
                    If Not bConRes Then
                        myConn.DisconnectMeter()
                        myConn = New Connection.SiliconLabHIDConnection(MeterVID, MeterPID, Connection.BaudRateType.baudrate9600)
                        myMeter = New Meter.Td4222(myConn, 1, 50, 1000, 1)
                        Try
                            bConRes = myMeter.Connect()
                            bConRes = True
                        Catch
                            bConRes = False
                            myConn.DisconnectMeter()
                        End Try
                    End If
                Case "4227" 'gluco meter
                    myConn = New Connection.SiliconLabHIDConnection(MeterVID, MeterPID, Connection.BaudRateType.baudrate9600)
                    myMeter = New Meter.Td4227(myConn, 7, 50, 500, 3)
                    bConRes = myMeter.Connect()
                Case "4222", "4209", "4207"
                    myConn = New Connection.SiliconLabHIDConnection(MeterVID, MeterPID, Connection.BaudRateType.baudrate9600)
                    myMeter = New Meter.Td4222(myConn, 1, 50, 1000, 1)
                    bConRes = myMeter.Connect()
                Case "4238", "4253", "4255" 'gluco meter
                    myConn = New Connection.SiliconLabHIDConnection(MeterVID, MeterPID, Connection.BaudRateType.baudrate19200)
                    myMeter = New Meter.GenBgmMeter(myConn, 1, 50, 500, 2)
                    bConRes = myMeter.Connect()
                ' This model uses a separate HID connection with its own identifier pair and no
                ' baud rate; it is held only by the meter, not by myConn, so disConnect reaches
                ' this link only through myMeter.Disconnect.
                Case "4261" 'gluco meter
                    Dim st_myConn As Connection.ST_HIDConnection = New Connection.ST_HIDConnection(MeterVID_ST, MeterPID_ST)
                    myMeter = New Meter.GenBgmMeter(st_myConn, 1, 50, 500, 3)
                    bConRes = myMeter.Connect()
                ' Same class at two rates: 19200 first, then 9600 after the first link is closed.
                Case "3213", "3215" 'gluco glycohb meter
                    myConn = New Connection.SiliconLabHIDConnection(MeterVID, MeterPID, Connection.BaudRateType.baudrate19200)
                    Try
                        myMeter = New Meter.Record.Td3213(myConn, 7, 50, 500, 3)
                        bConRes = myMeter.Connect()
                    Catch
                        bConRes = False
                        myConn.DisconnectMeter()
                    End Try
                    If Not bConRes Then
                        myConn.DisconnectMeter()
                        myConn = New Connection.SiliconLabHIDConnection(MeterVID, MeterPID, Connection.BaudRateType.baudrate9600)
                        Try
                            myMeter = New Meter.Record.Td3213(myConn, 7, 50, 500, 3)
                            bConRes = myMeter.Connect()
                        Catch
                            bConRes = False
                            myConn.DisconnectMeter()
                        End Try
                    End If

                ' GenBpmMeter at 19200 with no fallback rate or class.
                Case "3128" 'bp meter
                    myConn = New Connection.SiliconLabHIDConnection(MeterVID, MeterPID, Connection.BaudRateType.baudrate19200)
                    myMeter = New Meter.GenBpmMeter(myConn)
                    bConRes = myMeter.Connect()
                ' GenBpmMeter at 19200 first; on failure Td3018_527 at 9600, where a
                ' GetMemoryData(0, 0) read serves as a probe and an exception from it or from
                ' Connect closes the link.
                Case "3022", "3018", "3026" 'bp meter
                    myConn = ConnectionManager.CreateSiliconLabHIDConnection(MeterVID, MeterPID, Connection.BaudRateType.baudrate19200)
                    Try
                        myMeter = New Meter.GenBpmMeter(myConn)
                        bConRes = myMeter.Connect()
                    Catch
                        myMeter.Disconnect()
                        bConRes = False
                    End Try
                    If Not bConRes Then
                        myConn.DisconnectMeter()
                        myConn = New Connection.SiliconLabHIDConnection(MeterVID, MeterPID, Connection.BaudRateType.baudrate9600)
                        myMeter = New Meter.Td3018_527(myConn, 10, 50, 500, 1)
                        Try
                            bConRes = myMeter.Connect()
                            myMeter.GetMemoryData(0, 0)
                            bConRes = True
                        Catch
                            bConRes = False
                            myConn.DisconnectMeter()
                        End Try
                    End If
                ' Unlisted models go to MeterManager.GetConnectedMeter at 19200, which chooses the
                ' meter object; a Nothing connection leaves bConRes False.
                Case Else
                    myConn = ConnectionManager.CreateSiliconLabHIDConnection(MeterVID, MeterPID, Connection.BaudRateType.baudrate19200)
                    If Not myConn Is Nothing Then
                        myMeter = PcLink.Meter.MeterManager.GetConnectedMeter(myConn)
                        bConRes = True
                    End If
            End Select


            ' Select Case True runs the first case whose test holds, so the three empty cases
            ' exempt those meter classes from the project-number check and keep bConRes as the
            ' connect step left it.
            Select Case True
                Case TypeOf (myMeter) Is PcLink.Meter.Td3018_527
                Case TypeOf (myMeter) Is PcLink.Meter.Td4222
                Case TypeOf (myMeter) Is PcLink.Meter.Td4243
                Case Else

                    If bConRes Then

                        ' The project number is cut to four characters: from index 2 when it is
                        ' six or longer ("XX4225" gives "4225"), otherwise its first four ("4183B"
                        ' gives "4183"). A value shorter than four characters throws, and the
                        ' outer Catch returns False.
                        Dim MeterInfo As BLE_PcLink.Meter.Record.MeterInfo = myMeter.GetMeterInfo()
                        Dim sProjectNo As String
                        If MeterInfo.ProjectNo.Length >= 6 Then
                            sProjectNo = MeterInfo.ProjectNo.Substring(2, 4)
                        Else
                            sProjectNo = MeterInfo.ProjectNo.Substring(0, 4)
                        End If

                        ' A meter whose project number equals MeterID is accepted, as on the serial
                        ' path; otherwise only the "4183B", "4183D_" and "4183D" checks below can
                        ' accept it, and any other ID ends with False and the link closed.
                        bConRes = sProjectNo.ToLower() = MeterID.ToLower()
                        ' "4183B" is accepted only when project number plus sub-model spell the
                        ' ID, e.g. "4183" and "B"; the plain comparison above can never match it
                        ' because sProjectNo has only four characters.
                        If MeterID = "4183B" Then
                            If sProjectNo.ToLower() & MeterInfo.SubModel.ToLower() = MeterID.ToLower() Then
                                bConRes = True
                            End If
                        ElseIf Not bConRes Then
                            ' The cast below throws when myMeter is not a GenBgmMeter, which the
                            ' outer Catch turns into False.
                            Dim ibtParaMin As Integer = 0
                            Dim ibtParaMax As Integer = 0
                            ' When reading measure range 7 succeeds, "4183D_" needs a non-zero
                            ' maximum; when it fails, "4183D" is matched by project number plus
                            ' sub-model as for "4183B".
                            If CType(myMeter, PcLink.Meter.GenBgmMeter).readMeasureRange(7, ibtParaMin, ibtParaMax) Then
                                If MeterID = "4183D_" AndAlso ibtParaMax <> 0 Then
                                    bConRes = True
                                End If
                            Else

                                If MeterID = "4183D" Then
                                    If sProjectNo.ToLower() & MeterInfo.SubModel.ToLower() = MeterID.ToLower() Then
                                        bConRes = True
                                    End If
                                End If
                            End If
                        End If
                        ' Both values are written to the console so a failed comparison can be
                        ' diagnosed.
                        Console.WriteLine(sProjectNo.ToLower())
                        Console.WriteLine(MeterID.ToLower())
                        If bConRes = False Then
                            disConnect()
                        End If
                    End If

            End Select

        Catch
            bConRes = False
            disConnect()
        End Try
        Return bConRes
    End Function

    ''' <summary>
    ''' Finds a serial port whose meter answers, using connectRS232 as a probe, then opens that port
    ''' again for the model in MeterID as ConnectByHID does, and checks the project number of meters
    ''' outside the three exempt classes. Unlike the HID path, the check is a plain match with no
    ''' 4183 variants.
    ''' </summary>
    Private Function ConnectByRS232(ByVal ComPort As Integer) As Boolean
        Dim bConRes As Boolean = False
        Dim icompValue As Integer = 0
        Dim sPortName As String = "COM" & ComPort
        ' With no port given, each listed port name is reduced to its digits, parsed and sorted
        ' numerically, so "COM10" and "COM3" are tried as 3 then 10 rather than in name order;
        ' names without digits, or whose digits give 0, are skipped.
        If ComPort <= 0 Then
            Dim sPort As String() = SerialPort.GetPortNames()
            'com port set to list
            Dim liCom As List(Of Int16) = New List(Of Int16)
            liCom.Clear()
            For i As Integer = 0 To sPort.Length - 1
                Dim sNumb As String = Regex.Replace(sPort(i), "[^0-9]", "")
                Int32.TryParse(sNumb, icompValue)
                If icompValue > 0 Then
                    liCom.Add(CType(icompValue, Int16))
                End If
            Next
            'sort
            liCom.Sort()
            For i As Integer = 0 To liCom.Count - 1
                sPortName = "COM" & liCom(i)
                ' The probe leaves the port closed, so the name that answered is kept in sPortName
                ' for the reopen below; if no port answers, bConRes stays False and nothing is
                ' reopened.
                If connectRS232(sPortName, MeterID) Then
                    bConRes = True
                    Exit For
                End If
            Next
        Else
            bConRes = connectRS232(sPortName, MeterID)
        End If

        If bConRes Then

            Try
                ' Each case mirrors the matching case in ConnectByHID, with RS232 connections on
                ' sPortName and iretry as the final argument where the HID path uses a literal.
                Select Case MeterID
                    Case "4243"
                        ' Only "4243" and the models left to autodetection (Case Else) reuse the
                        ' rate found by the probe; the other models open the port at their own
                        ' fixed rates.
                        myRSConn = New RS232Connection(sPortName, connectBaudRateType)
                        myMeter = New Td4243(myRSConn, 7, 50, 500, iretry)
                        bConRes = myMeter.Connect()
                    ' Same three-step sequence as in ConnectByHID: MeterManager at 9600 plus the
                    ' fixed command, MeterManager at 19200 only if the first creation threw, then
                    ' Td4243 at 9600.
                    Case "4231"
                        Dim bIsCreate As Boolean = False
                        myRSConn = ConnectionManager.CreateRS232Connection(sPortName, BaudRateType.baudrate9600)
                        Try
                            myMeter = MeterManager.GetConnectedMeter(myRSConn)
                            bIsCreate = True
                        Catch
                            bConRes = False
                            myRSConn.DisconnectMeter()
                        End Try
                        If bIsCreate Then
                            Try
                                Dim bCmd As Byte() = {&H51, &H24, 0, 0, 0, 0, &HA3}
                                myRSConn.SendAndReceive(bCmd, 8)
                                bConRes = True
                            Catch
                                bConRes = False
                                myRSConn.DisconnectMeter()
                            End Try
                        End If
                        If Not bConRes AndAlso Not bIsCreate Then
                            myRSConn = ConnectionManager.CreateRS232Connection(sPortName, BaudRateType.baudrate19200)
                            Try
                                myMeter = MeterManager.GetConnectedMeter(myRSConn)
                                bConRes = True
                            Catch
                                bConRes = False
                                myRSConn.DisconnectMeter()
                            End Try
                        End If
                        If Not bConRes Then
                            myRSConn = New RS232Connection(sPortName, Connection.BaudRateType.baudrate9600)
                            Try
                                myMeter = New Td4243(myRSConn, 7, 50, 500, iretry)
                                bConRes = myMeter.Connect()
                            Catch
                                bConRes = False
                                myRSConn.DisconnectMeter()
                            End Try
                        End If
                    Case "4223" 'gluco meter
                        myRSConn = New RS232Connection(sPortName, Connection.BaudRateType.baudrate9600)
                        myMeter = New Td4243(myRSConn, 7, 50, 500, iretry)
                        bConRes = myMeter.Connect()
                    Case "4225" 'gluco meter
                        myRSConn = New RS232Connection(sPortName, Connection.BaudRateType.baudrate19200)
                        Try
                            myMeter = New GenBgmMeter(myRSConn)
                            bConRes = myMeter.Connect()
                        Catch
                            myMeter.Disconnect()
                            bConRes = False
                        End Try
                        If Not bConRes Then
                            myRSConn.DisconnectMeter()
                            myRSConn = New RS232Connection(sPortName, Connection.BaudRateType.baudrate9600)
                            myMeter = New Meter.Td4222(myRSConn, 1, 50, 1000, iretry)
                            Try
                                bConRes = myMeter.Connect()
                                bConRes = True
                            Catch
                                bConRes = False
                                myRSConn.DisconnectMeter()
                            End Try
                        End If
                    Case "4227" 'gluco meter
                        myRSConn = New RS232Connection(sPortName, Connection.BaudRateType.baudrate9600)
                        myMeter = New Meter.Td4227(myRSConn, 7, 50, 500, iretry)
                        bConRes = myMeter.Connect()
                    Case "4222", "4209", "4207"
                        myRSConn = New RS232Connection(sPortName, Connection.BaudRateType.baudrate9600)
                        myMeter = New Meter.Td4222(myRSConn, 1, 50, 1000, iretry)
                        bConRes = myMeter.Connect()
                    Case "4238", "4253", "4255" 'gluco meter
                        myRSConn = New RS232Connection(sPortName, Connection.BaudRateType.baudrate19200)
                        myMeter = New GenBgmMeter(myRSConn, 1, 50, 500, iretry)
                        bConRes = myMeter.Connect()
                    ' This model does not use the port found by the probe; it opens the ST HID
                    ' connection as in ConnectByHID.
                    Case "4261" 'gluco meter
                        Dim st_myConn As Connection.ST_HIDConnection = New Connection.ST_HIDConnection(MeterVID_ST, MeterPID_ST)
                        myMeter = New GenBgmMeter(st_myConn, 1, 50, 500, iretry)
                        bConRes = myMeter.Connect()
                    Case "3213", "3215" 'gluco glycohb meter
                        myRSConn = New RS232Connection(sPortName, Connection.BaudRateType.baudrate19200)
                        Try
                            myMeter = New Td3213(myRSConn, 7, 50, 500, iretry)
                            bConRes = myMeter.Connect()
                        Catch
                            bConRes = False
                            myRSConn.DisconnectMeter()
                        End Try
                        If Not bConRes Then
                            myRSConn.DisconnectMeter()
                            myRSConn = New RS232Connection(sPortName, Connection.BaudRateType.baudrate9600)
                            Try
                                myMeter = New Td3213(myRSConn, 7, 50, 500, iretry)
                                bConRes = myMeter.Connect()
                            Catch
                                bConRes = False
                                myRSConn.DisconnectMeter()
                            End Try
                        End If
                    Case "3128" 'bp meter
                        myRSConn = New RS232Connection(sPortName, Connection.BaudRateType.baudrate19200)
                        myMeter = New GenBpmMeter(myRSConn)
                        bConRes = myMeter.Connect()
                    ' GenBpmMeter at 19200 first, then Td3018_527 at 9600 with the
                    ' GetMemoryData(0, 0) read as a probe; an exception from either step closes
                    ' the port.
                    Case "3022", "3018", "3026" 'bp meter
                        myRSConn = ConnectionManager.CreateRS232Connection(sPortName, BaudRateType.baudrate19200)
                        Try
                            myMeter = New GenBpmMeter(myRSConn)
                            bConRes = myMeter.Connect()
                        Catch
                            myMeter.Disconnect()
                            bConRes = False
                        End Try
                        If Not bConRes Then
                            myRSConn.DisconnectMeter()
                            myRSConn = New RS232Connection(sPortName, Connection.BaudRateType.baudrate9600)
                            myMeter = New Td3018_527(myRSConn, 10, 50, 500, iretry)
                            Try
                                bConRes = myMeter.Connect()
                                myMeter.GetMemoryData(0, 0)
                            Catch
                                bConRes = False
                                myRSConn.DisconnectMeter()
                            End Try
                        End If
                    ' Autodetected models reuse the probed rate and let MeterManager pick the
                    ' meter object; a Nothing connection leaves bConRes False.
                    Case Else
                        myRSConn = ConnectionManager.CreateRS232Connection(sPortName, connectBaudRateType)
                        If Not myRSConn Is Nothing Then
                            myMeter = PcLink.Meter.MeterManager.GetConnectedMeter(myRSConn)
                            bConRes = True
                        End If
                End Select

                ' Only the three listed classes skip verification; any other meter must report a
                ' project number whose four extracted characters equal MeterID, ignoring case, or
                ' the link is closed.
                Select Case True
                    Case TypeOf (myMeter) Is PcLink.Meter.Td3018_527
                    Case TypeOf (myMeter) Is PcLink.Meter.Td4222
                    Case TypeOf (myMeter) Is PcLink.Meter.Td4243
                    Case Else

                        If bConRes Then

                            Dim MeterInfo As BLE_PcLink.Meter.Record.MeterInfo = myMeter.GetMeterInfo()
                            Dim sProjectNo As String
                            If MeterInfo.ProjectNo.Length >= 6 Then
                                sProjectNo = MeterInfo.ProjectNo.Substring(2, 4)
                            Else
                                sProjectNo = MeterInfo.ProjectNo.Substring(0, 4)
                            End If

                            If sProjectNo.ToLower() = MeterID.ToLower() Then
                                bConRes = True
                            Else
                                bConRes = False
                                disConnect()
                            End If
                        End If

                End Select

            Catch
                bConRes = False
                disConnect()
            End Try

        End If
        Return bConRes
    End Function

    ''' <summary>
    ''' Probes one port: opens it, asks ConnectMeter whether a meter answers, and closes it again in
    ''' every case, so the caller must reopen the port to use it. In Auto mode it tries a short list
    ''' of rates and remembers the first that answers; with a fixed rate it tries only that one.
    ''' </summary>
    Private Function connectRS232(ByVal portName As String, ByVal sMeterID As String) As Boolean
        Dim bConRes As Boolean = False
        Try

            If connectBaudRateType = BaudRateType.Auto Then
                Dim bauRate As BaudRateType = BaudRateType.Auto
                Dim bauRateList As BaudRateType() = [Enum].GetValues(GetType(BaudRateType))
                Dim st_for As Integer = 0
                Dim end_for As Integer = 0
                Select Case sMeterID.ToUpper()
                    Case "3261"
                        st_for = 2
                        end_for = 2
                    Case Else
                        st_for = 0
                        end_for = 1
                End Select
                ' With the bounds set above, only indexes 0 to 2 are reached: 19200 then 9600 by
                ' default, and 115200 alone for "3261".
                For bauRatei As Integer = st_for To end_for
                    If bauRatei = 0 Then
                        bauRate = BaudRateType.baudrate19200
                    ElseIf bauRatei = 1 Then
                        bauRate = BaudRateType.baudrate9600
                    ElseIf bauRatei = 2 Then
                        bauRate = BaudRateType.baudrate115200
                    ElseIf bauRatei = 3 Then
                        bauRate = BaudRateType.baudrate38400
                    ElseIf bauRatei = 4 Then
                        bauRate = BaudRateType.baudrate57600
                    ElseIf bauRatei = 5 Then
                        bauRate = BaudRateType.Auto
                    End If


                    myRSConn = ConnectionManager.CreateRS232Connection(portName, bauRate)

                    ' A Nothing connection counts as no answer, and the loop moves on to the next
                    ' rate.
                    If myRSConn Is Nothing Then
                        bConRes = False
                    Else
                        bConRes = myRSConn.ConnectMeter()
                        If bConRes = True Then
                            ' The rate that answered is remembered, whatever the order of the
                            ' members in Enum.GetValues.
                            connectBaudRateType = bauRate
                            Exit For
                        End If
                    End If
                Next
            Else

                myRSConn = ConnectionManager.CreateRS232Connection(portName, connectBaudRateType)
                If myRSConn Is Nothing Then
                    bConRes = False
                Else
                    bConRes = myRSConn.ConnectMeter()
                    ' Forgetting the rate makes the next probe of any port start over in Auto
                    ' mode.
                    If bConRes = False Then
                        connectBaudRateType = BaudRateType.Auto
                    End If
                End If

            End If


        Catch
            ' An exception closes whatever connection was opened and reports False;
            ' connectBaudRateType keeps the value it had.
            bConRes = False
            If Not myRSConn Is Nothing Then
                myRSConn.DisconnectMeter()
            End If
            myRSConn = Nothing
        End Try

        ' Runs on success as well: the probe connection is always closed and dropped, so only the
        ' return value and connectBaudRateType carry the result out.
        If Not myRSConn Is Nothing Then
            myRSConn.DisconnectMeter()
        End If

        myRSConn = Nothing


        Return bConRes
    End Function


    ''' <summary>
    ''' Public wrapper so other classes can close whichever link is active.
    ''' </summary>
    Public Sub DisConnect2Meter()
        disConnect()
    End Sub

    ''' <summary>
    ''' Closes the meter before its connection, using the cable or BLE pair chosen by bIsCable.
    ''' Fields that are Nothing are skipped and every exception is swallowed, so it can be called on
    ''' a link that is already closed; the fields are not cleared, so later calls still see the old
    ''' objects.
    ''' </summary>
    Private Sub disConnect()
        Try
            If bIsCable Then
                If Not myMeter Is Nothing Then
                    myMeter.Disconnect()
                End If

                If Not myConn Is Nothing Then
                    myConn.DisconnectMeter()
                End If
            Else
                If Not myMeter_BLE Is Nothing Then
                    myMeter_BLE.Disconnect()
                End If

                If Not myConn_BLE Is Nothing Then
                    myConn_BLE.DisconnectMeter()
                End If
            End If

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Clears stored records on the connected meter and then disconnects whatever the outcome. In
    ''' multi-user mode the saved user number is first set to 1 and saved, so user 1 is cleared;
    ''' otherwise user number 0 is passed.
    ''' </summary>
    Friend Function ClearRecord(ByVal bMultiUser As Boolean) As Boolean
        Dim bClearRes As Boolean = True

        If bMultiUser Then
            My.Settings.SUserNo = 1
            My.Settings.Save()

            bClearRes = clearMemory(Convert.ToByte(My.Settings.SUserNo))
            disConnect()
        Else
            bClearRes = clearMemory(0)
            disConnect()
        End If

        Return bClearRes
    End Function

    ''' <summary>
    ''' Reads the meter info first because the "3261" meter with sub-model "E" is cleared for User1
    ''' and User2 in two calls, while any other meter clears only the user cast from UserNo. Returns
    ''' True when no call threw; on an exception it disconnects and returns False.
    ''' </summary>
    Private Function clearMemory(ByVal UserNo As Byte) As Boolean
        Dim bConRes As Boolean = True
        Try
            If bIsCable Then
                Dim userNumb As BLE_PcLink.Meter.Record.MeterUserNo = CType(UserNo, BLE_PcLink.Meter.Record.MeterUserNo)
                Dim MeterInfo As BLE_PcLink.Meter.Record.MeterInfo = myMeter.GetMeterInfo()
                If MeterInfo.ProjectNo = "3261" AndAlso MeterInfo.SubModel.ToUpper = "E" Then
                    myMeter.ClearAllRecords(BLE_PcLink.Meter.Record.MeterUserNo.User1)
                    myMeter.ClearAllRecords(BLE_PcLink.Meter.Record.MeterUserNo.User2)
                Else
                    myMeter.ClearAllRecords(userNumb)
                End If
            Else
                Dim userNumb As BLE_PcLink.Meter.Record.MeterUserNo = CType(UserNo, BLE_PcLink.Meter.Record.MeterUserNo)
                Dim MeterInfo As BLE_PcLink.Meter.Record.MeterInfo = myMeter_BLE.GetMeterInfo()
                If MeterInfo.ProjectNo = "3261" AndAlso MeterInfo.SubModel.ToUpper() = "E" Then
                    myMeter_BLE.ClearAllRecords(BLE_PcLink.Meter.Record.MeterUserNo.User1)
                    myMeter_BLE.ClearAllRecords(BLE_PcLink.Meter.Record.MeterUserNo.User2)
                Else
                    myMeter_BLE.ClearAllRecords(userNumb)
                End If
            End If


            Return True
        Catch
            disConnect()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the clock, reads it back and reports success when year, month, day, hour and minute
    ''' agree; seconds are ignored, so setting 10:15:42 and reading back 10:15:00 still gives True.
    ''' The link is closed afterwards in every case, and an exception gives False.
    ''' </summary>
    Friend Function setTime(ByVal dateTime As DateTime) As Boolean
        Dim bConRes As Boolean = True
        If bConRes Then
            Try
                If bIsCable Then
                    myMeter.SetDateTime(dateTime)
                    Dim sTime As DateTime = myMeter.GetDateTime
                    If dateTime.Year = sTime.Year AndAlso dateTime.Month = sTime.Month AndAlso dateTime.Day = sTime.Day AndAlso dateTime.Hour = sTime.Hour AndAlso dateTime.Minute = sTime.Minute Then
                        bConRes = True
                    Else
                        bConRes = False
                    End If
                Else
                    myMeter_BLE.SetDateTime(dateTime)
                    Dim sTime As DateTime = myMeter_BLE.GetDateTime
                    If dateTime.Year = sTime.Year AndAlso dateTime.Month = sTime.Month AndAlso dateTime.Day = sTime.Day AndAlso dateTime.Hour = sTime.Hour AndAlso dateTime.Minute = sTime.Minute Then
                        bConRes = True
                    Else
                        bConRes = False
                    End If
                End If
            Catch
                bConRes = False
            End Try

        End If
        disConnect()
        Return bConRes
    End Function

    ''' <summary>
    ''' Connects with the stored BLE address sMeterMAC, which is ignored on cable links, reads up to
    ''' DataNum records of UserNo into DT and disconnects. A failed connect shows the communication
    ''' error and leaves DT untouched; a Nothing table from the read makes the result False.
    ''' </summary>
    Friend Function DownLoad(ByVal UserNo As Byte, ByVal DataNum As Integer, ByRef DT As DataTable, ByVal isCable As Boolean, ByVal MeterID As String) As Boolean
        Dim bConRes As Boolean = True
        bConRes = Connect2Meter(sMeterMAC, MeterID, isCable)
        If bConRes Then
            DT = getLastNRecord(DataNum, UserNo)
            If DT Is Nothing Then
                bConRes = False
            End If
        Else
            MessageBox.Show(MainForm.Default.rm.GetString("Msg_ComError"), MainForm.APP_Title)
        End If
        disConnect()

        Return bConRes
    End Function

    ''' <summary>
    ''' Reads at most N records per user from the connected meter into a new DataTable, shows a
    ''' progress window meanwhile, and closes the link when done. Returns Nothing with a message
    ''' when the count is 0, 65535 or negative, or when anything throws; a Nothing or unrecognised
    ''' record shows a message and ends reading, keeping the rows gathered so far.
    ''' </summary>
    Public Function getLastNRecord(ByVal N As Short, ByVal userNo As Short) As DataTable
        Dim i As Integer

        Dim CurDT As Date

        Dim bGoodToGo As Boolean = True
        Dim DL_state As New DownLoadState
        Dim bIsFor4241E As Boolean = False
        Dim RecvDT As DataTable = New DataTable
        Dim source_end As Integer = 0
        ' Columns.Add with a name only creates String columns, so the numbers written below are
        ' stored as text, and the merge test later compares "3" and "6" as strings.
        RecvDT.Columns.Add("UserNo")
        RecvDT.Columns.Add("MDate")
        RecvDT.Columns.Add("MTime")

        RecvDT.Columns.Add("PParasType")
        RecvDT.Columns.Add("PParasSubType")
        RecvDT.Columns.Add("PValue1")
        RecvDT.Columns.Add("PValue2")
        RecvDT.Columns.Add("PValue3")
        RecvDT.Columns.Add("PMeterSlotType")
        RecvDT.Columns.Add("PAPSlot")
        RecvDT.Columns.Add("SMPType")
        RecvDT.Columns.Add("SValue1")
        RecvDT.Columns.Add("Note")
        RecvDT.Columns.Add("MeterNo")
        RecvDT.Columns.Add("SaveDTime")
        RecvDT.Columns.Add("PMeasuredStatus")
        RecvDT.Columns.Add("SMeasuredStatus")
        Dim source_start As Integer = 0
        Try


            Dim MeterInfo As BLE_PcLink.Meter.Record.MeterInfo
            If bIsCable Then
                MeterInfo = myMeter.GetMeterInfo()
            Else
                MeterInfo = myMeter_BLE.GetMeterInfo()
            End If

            Dim dataCountA As Integer = 0
            Dim dataCountB As Integer = 0
            Dim dataCount As Integer = 0
            ' Both transports flag the same case: project "3261" with sub-model "E" holds two
            ' users and is read for both, ignoring userNo.
            If bIsCable Then
                If MeterInfo.ProjectNo = "3261" AndAlso MeterInfo.SubModel.ToUpper = "E" Then
                    bIsFor4241E = True
                End If

            Else
                If MeterInfo.ProjectNo = "3261" AndAlso MeterInfo.SubModel.ToUpper = "E" Then
                    bIsFor4241E = True
                End If

            End If


            ' Two-user read: counts are fetched for User1 and User2, and a total of 0 or 65535 is
            ' reported as no data in the meter.
            If bIsFor4241E = True Then
                If bIsCable Then
                    dataCountA = myMeter.GetRecordAmount(BLE_PcLink.Meter.Record.MeterUserNo.User1)
                    dataCountB = myMeter.GetRecordAmount(BLE_PcLink.Meter.Record.MeterUserNo.User2)
                Else
                    dataCountA = myMeter_BLE.GetRecordAmount(BLE_PcLink.Meter.Record.MeterUserNo.User1)
                    dataCountB = myMeter_BLE.GetRecordAmount(BLE_PcLink.Meter.Record.MeterUserNo.User2)
                End If

                dataCount = dataCountA + dataCountB
                If dataCount = 0 OrElse dataCount = 65535 Then
                    System.Windows.Forms.MessageBox.Show(MainForm.Default.rm.GetString("Msg_NoDataInMeter"), MainForm.APP_Title)
                    Return Nothing
                ElseIf dataCount < 0 Then
                    System.Windows.Forms.MessageBox.Show(MainForm.Default.rm.GetString("Msg_DllError"), MainForm.APP_Title)
                    Return Nothing
                End If
                ' source_end is the last index of user A's full count, taken before the N cap; it
                ' is set to user B's before B is read. Example: 10 records for A with N = 5 gives
                ' source_end 9 and a first limit of 5.
                source_end = dataCountA - 1
                dataCountA = Math.Min(dataCountA, N)
                dataCountB = Math.Min(dataCountB, N)

                ' The progress window is owned by the active form and shown before reading; the
                ' Application.DoEvents calls let the message loop run between blocking meter
                ' calls.
                DL_state.Owner = Windows.Forms.Form.ActiveForm
                DL_state.Label1.Text = "abc"
                ' The progress bar's maximum is the total of both users before the N cap.
                DL_state.ProgressBar1.Maximum = dataCount
                DL_state.setContent(MainForm.Default.rm.GetString("Download") & "...")
                DL_state.Show()
                Application.DoEvents()

                Dim iReadCount As Integer = 0
                ' i is both the pass number and the user number handed to GetRecord, so pass 1
                ' reads user 1 and pass 2 reads user 2; dataCountA is reused as the per-pass
                ' limit.
                For i = 1 To 2
                    ' Example: user A with 10 records and user B with 7 give a total of 17, and
                    ' pass 2 runs with source_end 17 - 9 - 2 = 6 and a limit of min(7, N).
                    If i = 2 Then
                        dataCountA = dataCountB
                        ' User B's last stored index: the total less user A's full count
                        ' (source_end + 1), less one.
                        source_end = dataCount - source_end - 2
                    End If
                    source_start = 0
                    While source_start < dataCountA
                        Application.DoEvents()
                        iReadCount += 1
                        ' Every row starts with these defaults; the 3 in both measured-status
                        ' columns is what the merge test below looks for in the secondary status.
                        Dim NewR As DataRow = RecvDT.NewRow()
                        NewR("UserNo") = 0
                        NewR("SMPType") = 0
                        NewR("SValue1") = 0
                        NewR("PAPSlot") = 0
                        NewR("Note") = String.Empty
                        NewR("MeterNo") = 0
                        NewR("SaveDTime") = " "
                        NewR("PMeasuredStatus") = 3
                        NewR("SMeasuredStatus") = 3

                        Dim record As Object
                        If bIsCable Then
                            record = myMeter.GetRecord(source_start, i)
                        Else
                            record = myMeter_BLE.GetRecord(source_start, i)
                        End If
                        If Not record Is Nothing Then

                            ' BloodGlucose2in1 is tested before BloodGlucose because the first
                            ' type name contains the second, and String.Contains would otherwise
                            ' send it down the plain glucose branch.
                            If record.GetType().ToString().Contains("BloodGlucose2in1") Then
                                Dim bgRecord As BLE_PcLink.Meter.Record.BloodGlucose2in1 = record
                                CurDT = bgRecord.MeasureDateTime
                                NewR("MDate") = DateTime2String_Date(CurDT)
                                NewR("MTime") = DateTime2String_Time(CurDT)
                                ' PParasType records the kind of reading: 0 for glucose, 1 for
                                ' blood pressure, 2 for temperature and 3 for the 2in1 glucose
                                ' record, the same codes in all three read loops.
                                NewR("PParasType") = 3
                                NewR("PParasSubType") = CInt(bgRecord.BloodPara2).ToString
                                NewR("PMeasuredStatus") = CInt(bgRecord.MeasuredStatus)
                                NewR("PValue1") = bgRecord.Glucose.ToString
                                NewR("PValue2") = "0"
                                NewR("PValue3") = "0"
                                NewR("PMeterSlotType") = CInt(bgRecord.BloodPara1).ToString 'Parameter slot bp AP
                            ElseIf record.GetType().ToString().Contains("BloodGlucose") Then
                                Dim bgRecord As BLE_PcLink.Meter.Record.BloodGlucose = record
                                CurDT = bgRecord.MeasureDateTime
                                NewR("MDate") = DateTime2String_Date(CurDT)
                                NewR("MTime") = DateTime2String_Time(CurDT)
                                NewR("PParasType") = 0
                                NewR("PParasSubType") = CInt(bgRecord.BloodPara2).ToString
                                NewR("PMeasuredStatus") = CInt(bgRecord.MeasuredStatus)
                                NewR("PValue1") = bgRecord.Value.ToString
                                NewR("PValue2") = "0"
                                NewR("PValue3") = "0"
                                NewR("PMeterSlotType") = CInt(bgRecord.BloodPara1).ToString ' Parameter slot bp AP
                            ElseIf record.GetType().ToString().Contains("BloodPressure") Then
                                Dim bpRecord As BLE_PcLink.Meter.Record.BloodPressure = record
                                CurDT = bpRecord.MeasureDateTime
                                NewR("MDate") = DateTime2String_Date(CurDT)
                                NewR("MTime") = DateTime2String_Time(CurDT)
                                NewR("PParasType") = 1
                                NewR("PParasSubType") = "0"
                                NewR("PValue1") = bpRecord.Systolic.ToString
                                NewR("PValue2") = bpRecord.Diastolic.ToString
                                NewR("PValue3") = bpRecord.Pulse.ToString
                                NewR("PMeterSlotType") = "0" ' Parameter slot bp AP
                            ElseIf record.GetType().ToString().Contains("Temperature") Then
                                Dim thermoRecord As BLE_PcLink.Meter.Record.Temperature = record
                                CurDT = thermoRecord.MeasureDateTime
                                NewR("MDate") = DateTime2String_Date(CurDT)
                                NewR("MTime") = DateTime2String_Time(CurDT)
                                NewR("PParasType") = 2
                                NewR("PParasSubType") = CInt(thermoRecord.ObjectType).ToString
                                ' Temperatures are stored as integer tenths, e.g. 36.6 becomes
                                ' 366.
                                NewR("PValue1") = Convert.ToInt32(thermoRecord.ObjectTemperature * 10).ToString
                                NewR("PValue2") = Convert.ToInt32(thermoRecord.AmbientTemperature * 10).ToString
                                NewR("PValue3") = "0"
                                NewR("PMeterSlotType") = "0" ' Parameter slot bp AP
                            Else
                                ' An unrecognised record type stops this user's loop after a
                                ' message; Exit While leaves only the While, so the For still
                                ' starts the next user's pass.
                                bGoodToGo = False
                            End If

                            If bGoodToGo Then
                                RecvDT.Rows.Add(NewR)
                            Else
                                MessageBox.Show(MainForm.Default.rm.GetString("Msg_ReadMeterData"), MainForm.APP_Title)
                                Exit While
                            End If

                            ' Folds a secondary reading into the row before it: when the two
                            ' newest rows share date and time, the older row has no secondary
                            ' status yet (still "3"), MPShow is at least 128, and the newest row's
                            ' sub-type is "6", its sub-type, first value and status move into the
                            ' older row's SMPType, SValue1 and SMeasuredStatus, and the newest row
                            ' is removed.
                            If RecvDT.Rows.Count >= 2 Then
                                If RecvDT.Rows(RecvDT.Rows.Count - 2)("MDate").ToString = RecvDT.Rows(RecvDT.Rows.Count - 1)("MDate").ToString _
                            AndAlso RecvDT.Rows(RecvDT.Rows.Count - 2)("MTime").ToString = RecvDT.Rows(RecvDT.Rows.Count - 1)("MTime").ToString _
                AndAlso RecvDT.Rows(RecvDT.Rows.Count - 2)("SMeasuredStatus").ToString = "3" AndAlso My.Settings.MPShow - 128 >= 0 AndAlso RecvDT.Rows(RecvDT.Rows.Count - 1)("PParasSubType").ToString = "6" Then
                                    RecvDT.Rows(RecvDT.Rows.Count - 2)("SMPType") = RecvDT.Rows(RecvDT.Rows.Count - 1)("PParasSubType").ToString
                                    RecvDT.Rows(RecvDT.Rows.Count - 2)("SValue1") = RecvDT.Rows(RecvDT.Rows.Count - 1)("PValue1").ToString
                                    RecvDT.Rows(RecvDT.Rows.Count - 2)("SMeasuredStatus") = RecvDT.Rows(RecvDT.Rows.Count - 1)("PMeasuredStatus").ToString
                                    RecvDT.Rows.RemoveAt(RecvDT.Rows.Count - 1)
                                End If
                            End If

                            ' A record with slot type 3 does not use up the N limit: while the
                            ' limit has not passed source_end, it is raised by one. With N 5 and
                            ' source_end 9, one such record among the first five makes the loop
                            ' read six records.
                            If dataCountA <= source_end Then
                                If NewR("PMeterSlotType").ToString = (3).ToString Then
                                    dataCountA += 1
                                End If
                            End If
                        Else

                            ' A Nothing record ends this pass with a message; rows already added
                            ' are kept.
                            MessageBox.Show(MainForm.Default.rm.GetString("Msg_ReadMeterData"), MainForm.APP_Title)
                            Exit While
                        End If
                        source_start += 1
                    End While
                    Application.DoEvents()
                Next

            Else 'for others
                ' Single-user read: the count and every record use the caller's userNo.
                If bIsCable Then
                    dataCountA = myMeter.GetRecordAmount(userNo) ' use for others

                Else
                    dataCountA = myMeter_BLE.GetRecordAmount(userNo) ' use for others

                End If
                Application.DoEvents()
                If dataCountA = 0 OrElse dataCountA = 65535 Then
                    System.Windows.Forms.MessageBox.Show(MainForm.Default.rm.GetString("Msg_NoDataInMeter"), MainForm.APP_Title)
                    Return Nothing
                ElseIf dataCountA < 0 Then
                    System.Windows.Forms.MessageBox.Show(MainForm.Default.rm.GetString("Msg_DllError"), MainForm.APP_Title)
                    Return Nothing
                End If
                source_end = dataCountA - 1
                dataCountA = Math.Min(dataCountA, N)

                DL_state.Owner = Windows.Forms.Form.ActiveForm
                DL_state.Label1.Text = "abc"
                DL_state.ProgressBar1.Maximum = dataCountA
                DL_state.setContent(MainForm.Default.rm.GetString("Download") & "...")
                DL_state.Show()
                Application.DoEvents()

                source_start = 0
                While source_start < dataCountA
                    Dim NewR As DataRow = RecvDT.NewRow()
                    NewR("UserNo") = 0
                    NewR("SMPType") = 0
                    NewR("SValue1") = 0
                    NewR("PAPSlot") = 0
                    NewR("Note") = String.Empty
                    NewR("MeterNo") = 0
                    NewR("SaveDTime") = " "
                    NewR("PMeasuredStatus") = 3
                    NewR("SMeasuredStatus") = 3
                    Application.DoEvents()


                    ' The cable and BLE branches below read from different meter fields but build
                    ' rows, merge and extend the limit the same way.
                    If bIsCable Then
                        Dim record As BLE_PcLink.Meter.Record.AbstractRecord
                        record = myMeter.GetRecord(source_start, userNo)
                        Application.DoEvents()
                        If Not record Is Nothing Then

                            ' Same type order as in the two-user loop: the 2in1 name is tested
                            ' before the plain glucose name.
                            If record.GetType().ToString().Contains("BloodGlucose2in1") Then
                                Dim bgRecord As BLE_PcLink.Meter.Record.BloodGlucose2in1 = record
                                CurDT = bgRecord.MeasureDateTime
                                NewR("MDate") = DateTime2String_Date(CurDT)
                                NewR("MTime") = DateTime2String_Time(CurDT)
                                NewR("PParasType") = 3
                                NewR("PParasSubType") = CInt(bgRecord.BloodPara2).ToString
                                NewR("PMeasuredStatus") = CInt(bgRecord.MeasuredStatus)
                                NewR("PValue1") = bgRecord.Glucose.ToString
                                NewR("PValue2") = "0"
                                NewR("PValue3") = "0"
                                NewR("PMeterSlotType") = CInt(bgRecord.BloodPara1).ToString 'Parameter slot bp AP
                            ElseIf record.GetType().ToString().Contains("BloodGlucose") Then
                                Dim bgRecord As BLE_PcLink.Meter.Record.BloodGlucose = record
                                CurDT = bgRecord.MeasureDateTime
                                NewR("MDate") = DateTime2String_Date(CurDT)
                                NewR("MTime") = DateTime2String_Time(CurDT)
                                NewR("PParasType") = 0
                                NewR("PParasSubType") = CInt(bgRecord.BloodPara2).ToString
                                NewR("PMeasuredStatus") = CInt(bgRecord.MeasuredStatus)
                                NewR("PValue1") = bgRecord.Value.ToString
                                NewR("PValue2") = "0"
                                NewR("PValue3") = "0"
                                NewR("PMeterSlotType") = CInt(bgRecord.BloodPara1).ToString ' Parameter slot bp AP
                            ElseIf record.GetType().ToString().Contains("BloodPressure") Then
                                Dim bpRecord As BLE_PcLink.Meter.Record.BloodPressure = record
                                CurDT = bpRecord.MeasureDateTime
                                NewR("MDate") = DateTime2String_Date(CurDT)
                                NewR("MTime") = DateTime2String_Time(CurDT)
                                NewR("PParasType") = 1
                                NewR("PParasSubType") = "0"
                                NewR("PValue1") = bpRecord.Systolic.ToString
                                NewR("PValue2") = bpRecord.Diastolic.ToString
                                NewR("PValue3") = bpRecord.Pulse.ToString
                                NewR("PMeterSlotType") = "0" ' Parameter slot bp AP
                            ElseIf record.GetType().ToString().Contains("Temperature") Then
                                Dim thermoRecord As BLE_PcLink.Meter.Record.Temperature = record
                                CurDT = thermoRecord.MeasureDateTime
                                NewR("MDate") = DateTime2String_Date(CurDT)
                                NewR("MTime") = DateTime2String_Time(CurDT)
                                NewR("PParasType") = 2
                                NewR("PParasSubType") = CInt(thermoRecord.ObjectType).ToString
                                NewR("PMeasuredStatus") = 0
                                NewR("PValue1") = Convert.ToInt32(thermoRecord.ObjectTemperature * 10).ToString
                                NewR("PValue2") = Convert.ToInt32(thermoRecord.AmbientTemperature * 10).ToString
                                NewR("PValue3") = "0"
                                NewR("PMeterSlotType") = "0" ' Parameter slot bp AP
                            Else
                                bGoodToGo = False
                            End If

                            Application.DoEvents()
                            If bGoodToGo Then
                                RecvDT.Rows.Add(NewR)
                            Else
                                MessageBox.Show(MainForm.Default.rm.GetString("Msg_ReadMeterData"), MainForm.APP_Title)
                                Exit While
                            End If

                            ' Same secondary-reading merge as in the two-user loop.
                            If RecvDT.Rows.Count >= 2 Then
                                If RecvDT.Rows(RecvDT.Rows.Count - 2)("MDate").ToString = RecvDT.Rows(RecvDT.Rows.Count - 1)("MDate").ToString _
                                AndAlso RecvDT.Rows(RecvDT.Rows.Count - 2)("MTime").ToString = RecvDT.Rows(RecvDT.Rows.Count - 1)("MTime").ToString _
                    AndAlso RecvDT.Rows(RecvDT.Rows.Count - 2)("SMeasuredStatus").ToString = "3" AndAlso My.Settings.MPShow - 128 >= 0 AndAlso RecvDT.Rows(RecvDT.Rows.Count - 1)("PParasSubType").ToString = "6" Then
                                    RecvDT.Rows(RecvDT.Rows.Count - 2)("SMPType") = RecvDT.Rows(RecvDT.Rows.Count - 1)("PParasSubType").ToString
                                    RecvDT.Rows(RecvDT.Rows.Count - 2)("SValue1") = RecvDT.Rows(RecvDT.Rows.Count - 1)("PValue1").ToString
                                    RecvDT.Rows(RecvDT.Rows.Count - 2)("SMeasuredStatus") = RecvDT.Rows(RecvDT.Rows.Count - 1)("PMeasuredStatus").ToString
                                    RecvDT.Rows.RemoveAt(RecvDT.Rows.Count - 1)
                                End If
                            End If
                            Application.DoEvents()
                            ' Same slot-type-3 allowance as in the two-user loop, bounded by
                            ' source_end.
                            If dataCountA <= source_end Then
                                If NewR("PMeterSlotType").ToString = (3).ToString Then
                                    dataCountA += 1
                                End If
                            End If

                            Application.DoEvents()
                            ' source_start advances only after a record was read, so a Nothing
                            ' record ends the loop instead of being skipped.
                            source_start += 1
                        Else

                            MessageBox.Show(MainForm.Default.rm.GetString("Msg_ReadMeterData"), MainForm.APP_Title)
                            Exit While
                        End If
                    Else

                        Dim record As BLE_PcLink.Meter.Record.AbstractRecord
                        record = myMeter_BLE.GetRecord(source_start, userNo)
                        If Not record Is Nothing Then

                            If record.GetType().ToString().Contains("BloodGlucose2in1") Then
                                Dim bgRecord As BLE_PcLink.Meter.Record.BloodGlucose2in1 = record
                                CurDT = bgRecord.MeasureDateTime
                                NewR("MDate") = DateTime2String_Date(CurDT)
                                NewR("MTime") = DateTime2String_Time(CurDT)
                                NewR("PParasType") = 3
                                NewR("PParasSubType") = CInt(bgRecord.BloodPara2).ToString
                                NewR("PMeasuredStatus") = CInt(bgRecord.MeasuredStatus)
                                NewR("PValue1") = bgRecord.Glucose.ToString
                                NewR("PValue2") = "0"
                                NewR("PValue3") = "0"
                                NewR("PMeterSlotType") = CInt(bgRecord.BloodPara1).ToString 'Parameter slot bp AP
                            ElseIf record.GetType().ToString().Contains("BloodGlucose") Then
                                Dim bgRecord As BLE_PcLink.Meter.Record.BloodGlucose = record
                                CurDT = bgRecord.MeasureDateTime
                                NewR("MDate") = DateTime2String_Date(CurDT)
                                NewR("MTime") = DateTime2String_Time(CurDT)
                                NewR("PParasType") = 0
                                NewR("PParasSubType") = CInt(bgRecord.BloodPara2).ToString
                                NewR("PMeasuredStatus") = CInt(bgRecord.MeasuredStatus)
                                NewR("PValue1") = bgRecord.Value.ToString
                                NewR("PValue2") = "0"
                                NewR("PValue3") = "0"
                                NewR("PMeterSlotType") = CInt(bgRecord.BloodPara1).ToString ' Parameter slot bp AP
                            ElseIf record.GetType().ToString().Contains("BloodPressure") Then
                                Dim bpRecord As BLE_PcLink.Meter.Record.BloodPressure = record
                                CurDT = bpRecord.MeasureDateTime
                                NewR("MDate") = DateTime2String_Date(CurDT)
                                NewR("MTime") = DateTime2String_Time(CurDT)
                                NewR("PParasType") = 1
                                NewR("PParasSubType") = "0"
                                NewR("PValue1") = bpRecord.Systolic.ToString
                                NewR("PValue2") = bpRecord.Diastolic.ToString
                                NewR("PValue3") = bpRecord.Pulse.ToString
                                NewR("PMeterSlotType") = "0" ' Parameter slot bp AP
                            ElseIf record.GetType().ToString().Contains("Temperature") Then
                                Dim thermoRecord As BLE_PcLink.Meter.Record.Temperature = record
                                CurDT = thermoRecord.MeasureDateTime
                                NewR("MDate") = DateTime2String_Date(CurDT)
                                NewR("MTime") = DateTime2String_Time(CurDT)
                                NewR("PParasType") = 2
                                NewR("PParasSubType") = CInt(thermoRecord.ObjectType).ToString
                                NewR("PMeasuredStatus") = 0
                                NewR("PValue1") = Convert.ToInt32(thermoRecord.ObjectTemperature * 10).ToString
                                NewR("PValue2") = Convert.ToInt32(thermoRecord.AmbientTemperature * 10).ToString
                                NewR("PValue3") = "0"
                                NewR("PMeterSlotType") = "0" ' Parameter slot bp AP
                            Else
                                bGoodToGo = False
                            End If

                            If bGoodToGo Then
                                RecvDT.Rows.Add(NewR)
                            Else
                                MessageBox.Show(MainForm.Default.rm.GetString("Msg_ReadMeterData"), MainForm.APP_Title)
                                Exit While
                            End If

                            If RecvDT.Rows.Count >= 2 Then
                                If RecvDT.Rows(RecvDT.Rows.Count - 2)("MDate").ToString = RecvDT.Rows(RecvDT.Rows.Count - 1)("MDate").ToString _
                                    AndAlso RecvDT.Rows(RecvDT.Rows.Count - 2)("MTime").ToString = RecvDT.Rows(RecvDT.Rows.Count - 1)("MTime").ToString _
                        AndAlso RecvDT.Rows(RecvDT.Rows.Count - 2)("SMeasuredStatus").ToString = "3" AndAlso My.Settings.MPShow - 128 >= 0 AndAlso RecvDT.Rows(RecvDT.Rows.Count - 1)("PParasSubType").ToString = "6" Then
                                    RecvDT.Rows(RecvDT.Rows.Count - 2)("SMPType") = RecvDT.Rows(RecvDT.Rows.Count - 1)("PParasSubType").ToString
                                    RecvDT.Rows(RecvDT.Rows.Count - 2)("SValue1") = RecvDT.Rows(RecvDT.Rows.Count - 1)("PValue1").ToString
                                    RecvDT.Rows(RecvDT.Rows.Count - 2)("SMeasuredStatus") = RecvDT.Rows(RecvDT.Rows.Count - 1)("PMeasuredStatus").ToString
                                    RecvDT.Rows.RemoveAt(RecvDT.Rows.Count - 1)
                                End If
                            End If
                            Application.DoEvents()
                            If dataCountA <= source_end Then
                                If NewR("PMeterSlotType").ToString = (3).ToString Then
                                    dataCountA += 1
                                End If
                            End If

                            Application.DoEvents()
                            source_start += 1
                        Else

                            MessageBox.Show(MainForm.Default.rm.GetString("Msg_ReadMeterData"), MainForm.APP_Title)
                            Exit While
                        End If
                    End If

                End While
            End If
            ' Normal end: the link is closed and the progress window dismissed before the table
            ' goes back to the caller.
            disConnect()
            DL_state.Close()
            Return RecvDT

        Catch
            ' Any exception gives Nothing after a message, with the link and the progress window
            ' closed.
            MessageBox.Show(MainForm.Default.rm.GetString("Msg_ReadMeterData"), MainForm.APP_Title)
            disConnect()
            DL_state.Close()
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Packs two blood parameters into one two-digit hex string: the first fills the high four bits
    ''' and the second is added below. For example, parameters 1 and 2 give 16 + 2 = 18, returned as
    ''' "12"; results under 16 get a leading zero.
    ''' </summary>
    Private Function jBGType(ByVal bloodParameter1 As BLE_PcLink.Meter.Record.BloodParameter1, ByVal bloodParameter2 As BLE_PcLink.Meter.Record.BloodParameter2) As String
        Dim val As Integer
        Dim sReturn As String = ""
        val = CType(bloodParameter1, Integer) << 4
        val = CType(val, Byte) + CType(bloodParameter2, Integer)
        sReturn = Convert.ToString(val, 16)
        sReturn = sReturn.PadLeft(2, "0")

        Return sReturn
    End Function

    ''' <summary>
    ''' Maps a pair of parameter names, compared in lower case, to a localized label from the main
    ''' form's resources. Only "gen" with "glucose" or "ketone", "ac" and "pc" produce text; every
    ''' other pair, including all "qc" pairs, returns an empty string.
    ''' </summary>
    Private Function findBGType_lenght(ByVal BloodParameter_1 As String, ByVal BloodParameter_2 As String) As String
        Dim sReturn As String = String.Empty
        Select Case BloodParameter_1.ToLower
            Case "gen"
                Select Case BloodParameter_2.ToLower
                    Case "glucose"
                        sReturn = MainForm.Default.rm.GetString("Gen")
                    Case "ketone"
                        sReturn = MainForm.Default.rm.GetString("Ketone")
                    Case "ua"
                    Case "chol"
                    Case "hb"
                    Case "lactate"
                End Select
            Case "ac"
                sReturn = MainForm.Default.rm.GetString("AC")
            Case "pc"
                sReturn = MainForm.Default.rm.GetString("PC")
            Case "qc"
                Select Case BloodParameter_2.ToLower
                    Case "glucose"
                    Case "hct"
                    Case "ketone"
                    Case "ua"
                    Case "chol"
                    Case "hb"
                    Case "lactate"
                End Select

        End Select
        Return sReturn
    End Function
End Class
