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
    ''' The BLE library's kind of the meter listed under Meter_ID, from what the meter list says it
    ''' measures: glucose (MPShow), blood pressure (BPShow) or temperature (IRTShow).
    ''' </summary>
    Private Function BLEMeterType(ByVal Meter_ID As String) As BLE_PcLink.Meter.MeterType
        For Each row As DataRow In dt_AllMeter.Rows
            If row("MeterID").ToString = Meter_ID Then
                If row("BPShow") > 0 Then
                    Return If(row("MPShow") > 0, BLE_PcLink.Meter.MeterType.BGandBP, BLE_PcLink.Meter.MeterType.BP)
                End If
                Return If(row("IRTShow") > 0, BLE_PcLink.Meter.MeterType.IRT, BLE_PcLink.Meter.MeterType.BG)
            End If
        Next
        Throw New ArgumentException(Meter_ID)
    End Function
End Class
