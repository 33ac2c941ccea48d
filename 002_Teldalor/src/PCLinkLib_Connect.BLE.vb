Partial Public Class PCLinkLib_Connect
    ''' <summary>
    ''' Opens the BLE link to sMAC and makes the library's meter object of the given kind on it, so that
    ''' myMeter_BLE serves the chosen meter. The meter ID is not checked over BLE. Any failure leaves
    ''' myMeter_BLE Nothing, closes the link and returns False.
    ''' </summary>
    Private Function ConnectByBLE(ByVal meterType As BLE_PcLink.Meter.MeterType, ByVal sMAC As String) As Boolean
        Dim bConRes As Boolean = False
        myMeter_BLE = Nothing
        Try
            If connectBLE(sMAC) Then
                myMeter_BLE = BLE_PcLink.Meter.MeterManager.GetConnectedMeter(myConn_BLE, meterType, sMAC)
                bConRes = Not myMeter_BLE Is Nothing
            End If
        Catch
            bConRes = False
        End Try
        If Not bConRes Then
            disConnect()
        End If
        Return bConRes
    End Function

    ''' <summary>
    ''' The BLE library's kind of the meter listed under Meter_ID, from the MeterType column of the
    ''' meter list.
    ''' </summary>
    Private Function BLEMeterType(ByVal Meter_ID As String) As BLE_PcLink.Meter.MeterType
        For Each row As DataRow In dt_AllMeter.Rows
            If row("MeterID").ToString = Meter_ID Then
                Return [Enum].Parse(GetType(BLE_PcLink.Meter.MeterType), row("MeterType").ToString)
            End If
        Next
        Throw New ArgumentException(Meter_ID)
    End Function
End Class
