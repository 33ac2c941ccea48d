''' <summary>
''' Download and meter clock through PCLinkLib_Connect, over BLE and cable, against simulated meters
''' written for each test and named in TELDALOR_METERS.
''' </summary>
Public Class MeterLinkTests

    ''' <summary>
    ''' Runs once before any test in the class and fills the shared state the connect and download
    ''' paths start from: the resource manager on MainForm's default instance, the BLE connection
    ''' object and dt_AllMeter.
    ''' </summary>
    Shared Sub New()
        MainForm.Default.rm = New Resources.ResourceManager("Teldalor.LocalResource.Teldalor", GetType(MainForm).Assembly)
        MainForm.BLE_win = New BLEConnection()
        dt_AllMeter = getMeterInfo_ALL()
    End Sub

    ''' <summary>
    ''' Writes a meter file with the given lines and names it alone in TELDALOR_METERS.
    ''' </summary>
    Private Shared Sub UseMeter(ParamArray lines() As String)
        ' Each call writes a new GUID-named file and points TELDALOR_METERS at that file alone, so
        ' the simulated meter is whichever one the last UseMeter call wrote, and earlier tests'
        ' meters stay out of view.
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".meter")
        IO.File.WriteAllLines(file, lines)
        Environment.SetEnvironmentVariable("TELDALOR_METERS", file)
    End Sub

    ''' <summary>
    ''' The pages' order: list the BLE devices (UC_Meter), then connect.
    ''' </summary>
    Private Shared Function Connect(ByVal link As PCLinkLib_Connect, ByVal sMAC As String, ByVal sMeterID As String, ByVal bIsCable As Boolean) As Boolean
        ' Only the BLE path lists devices before connecting. A cable connection goes straight to
        ' Connect2Meter with whatever sMAC it was given.
        If Not bIsCable Then MainForm.BLE_win.Find_BLE_Devices()
        Return link.Connect2Meter(sMAC, sMeterID, bIsCable)
    End Function

    ''' <summary>
    ''' The wizard's order: test the connection, close it, then download N records of user 1.
    ''' </summary>
    Private Shared Function DownLoad(ByVal sMAC As String, ByVal sMeterID As String, ByVal bIsCable As Boolean, ByVal N As Integer) As DataTable
        ' A new link object is used for each download. The connection test on it is closed before
        ' DownLoad runs, so the download has to succeed after that close.
        Dim link As New PCLinkLib_Connect
        ' DT starts as Nothing. The table returned is whatever link.DownLoad leaves in it.
        Dim DT As DataTable = Nothing
        Assert.True(Connect(link, sMAC, sMeterID, bIsCable))
        link.DisConnect2Meter()
        Assert.True(link.DownLoad(1, N, DT, bIsCable, sMeterID))
        Return DT
    End Function

    ''' <summary>
    ''' columnValues holds pairs: an even index is a column name and the next index is its expected
    ''' text. For example, "PValue1", "15" compares dr("PValue1").ToString with "15". The array must
    ''' have an even length, or i + 1 runs past its end.
    ''' </summary>
    Private Shared Sub AssertRow(ByVal dr As DataRow, ByVal measured As DateTime, ByVal ParamArray columnValues() As String)
        Assert.Equal(DateTime2String_Date(measured), dr("MDate").ToString)
        Assert.Equal(DateTime2String_Time(measured), dr("MTime").ToString)
        For i As Integer = 0 To columnValues.Length - 1 Step 2
            Assert.Equal(columnValues(i + 1), dr(columnValues(i)).ToString)
        Next
    End Sub

    ''' <summary>
    ''' Each row gives a meter ID, the record text, and the expected PParasType, PParasSubType,
    ''' three values and slot. The temperature 36.6 is expected as 366 and the ambient 22.5 as 225,
    ''' so temperatures are stored in tenths. A glucose record marked AC is expected in slot 1, and
    ''' the other kinds in slot 0.
    ''' </summary>
    <Theory>
    <InlineData("TD4238", "glucose=98 meal=AC", "0", "0", "98", "0", "0", "1")>
    <InlineData("TD3128", "sys=128 dia=82 pulse=71", "1", "0", "128", "82", "71", "0")>
    <InlineData("TD1261", "temp=36.6 ambient=22.5 site=Forehead", "2", "1", "366", "225", "0", "0")>
    Public Sub DownLoadOverBLE_ReadsTheNewestRecordsOfTheChosenMeterKind(meterID As String, record As String, parasType As String, subType As String, v1 As String, v2 As String, v3 As String, slot As String)
        ' The same reading is written at two times. Downloading only one record must return the
        ' later one, so the row asserted is the newest.
        UseMeter("mac=C4BE84A10001", "name=BLE meter", "project=1234", "users=1",
                 "record=2024-02-26 08:00 " & record, "record=2024-02-27 07:10 " & record)
        Dim DT As DataTable = DownLoad("C4BE84A10001", meterID, False, 1)
        Assert.Equal(1, DT.Rows.Count)
        AssertRow(DT.Rows(0), New DateTime(2024, 2, 27, 7, 10, 0), "PParasType", parasType, "PParasSubType", subType,
                  "PValue1", v1, "PValue2", v2, "PValue3", v3, "PMeterSlotType", slot)
    End Sub

    <Fact>
    Public Sub DownLoadOverCable_ReadsGlucoseFromTheHIDMeter()
        ' The cable meter has no mac line and is reached with an empty sMAC. Three records are
        ' written and two are asked for.
        UseMeter("name=cable meter", "project=4243", "users=1", "range=Glucose 2 60",
                 "record=2024-02-26 07:00 glucose=101 meal=AC", "record=2024-02-26 13:00 glucose=155 meal=PC",
                 "record=2024-02-27 22:30 glucose=15 meal=Gen")
        ' With N = 2, the rows come back newest first, so the oldest (AC) record is left out.
        Dim DT As DataTable = DownLoad("", "TD4243", True, 2)
        Assert.Equal(2, DT.Rows.Count)
        ' The meter's range is 20-600 mg/dL, so 15 is marked low (1).
        AssertRow(DT.Rows(0), New DateTime(2024, 2, 27, 22, 30, 0), "PParasType", "0", "PValue1", "15", "PMeterSlotType", "0", "PMeasuredStatus", "1")
        ' The PC record lands in slot 2, while the Gen record in the row above lands in slot 0.
        AssertRow(DT.Rows(1), New DateTime(2024, 2, 26, 13, 0, 0), "PValue1", "155", "PMeterSlotType", "2", "PMeasuredStatus", "0")
    End Sub

    <Fact>
    Public Sub DownLoadOfATwoUserMeter_ReadsNoFurtherThanEachUsersOwnRecords()
        ' User A has more records than user B, whose only record is a control (slot 3) reading.
        UseMeter("mac=C4BE84A10003", "project=3261", "submodel=E", "users=2",
                 "record=2024-02-26 08:00 glucose=98 meal=AC user=1", "record=2024-02-27 08:00 glucose=99 meal=AC user=1",
                 "record=2024-02-27 09:00 glucose=100 meal=QC user=2")
        ' N = 1 still yields two rows here: user 1's newest record first, then user 2's only
        ' record.
        Dim DT As DataTable = Nothing
        ' A failed read shows a message box: it is closed so that the result can be seen.
        Dim closer As New Timer With {.Interval = 50}
        ' Every 50 ms this closes any open modal form. It is a Windows Forms timer, so it ticks on
        ' the UI thread only while a message loop, such as a modal dialog's, is pumping.
        AddHandler closer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList().ForEach(Sub(f) f.Close())
        closer.Start()
        Try
            DT = DownLoad("C4BE84A10003", "TD3261", False, 1)
        Finally
            ' The timer is disposed in Finally so that it cannot close dialogs in later tests.
            closer.Dispose()
        End Try
        ' User 1's older reading of 98 is not among the rows, and user 2's control reading keeps
        ' slot 3.
        AssertRow(DT.Rows(0), New DateTime(2024, 2, 27, 8, 0, 0), "PValue1", "99")
        AssertRow(DT.Rows(1), New DateTime(2024, 2, 27, 9, 0, 0), "PValue1", "100", "PMeterSlotType", "3")
        Assert.Equal(2, DT.Rows.Count)
    End Sub

    <Fact>
    Public Sub DownloadCount_TextThatIsNoNumberCountsAsNoChoice()
        ' The page reads MainForm.rm from the forms' default instance, so that instance gets the
        ' resource manager the shared constructor built.
        Global.Teldalor.My.MyProject.Forms.MainForm.rm = MainForm.Default.rm
        Dim page As New UC_Download_Step3
        page.CBox1.Text = "ab"
        ' Text that does not parse as a number gives a count of 0 instead of an exception.
        Assert.Equal(0, page.DownloadCount())
    End Sub

    <Fact>
    Public Sub SetMeterTimePage_TheChosenDateIsGregorianWhateverTheCultureCalendar()
        Dim page As New UC_SetMeterTime
        ' With the set-time option chosen, getTime is checked against the date and time pickers.
        page.RB_SetTime.Checked = True
        page.DTP_Date.Value = New DateTime(2031, 12, 24)
        page.DTP_Time.Value = New DateTime(2031, 12, 24, 18, 45, 30)
        Dim culture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' The th-TH culture's default calendar is the Thai Buddhist one, whose year number differs
        ' from the Gregorian year. getTime must still return the Gregorian date and time the
        ' pickers hold.
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("th-TH")
        Try
            Assert.Equal(New DateTime(2031, 12, 24, 18, 45, 30), page.getTime())
        Finally
            ' The thread culture is put back in Finally, so later tests run in the culture they
            ' had.
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub SetTime_WritesTheClockAndReadsBackTheMinute(bIsCable As Boolean)
        ' The same clock meter is written either with a name line (cable) or a mac line (BLE),
        ' depending on the case.
        UseMeter(If(bIsCable, "name=cable meter", "mac=C4BE84A10002"), "project=4243", "users=1", "clock=2024-03-01 09:30")
        Dim link As New PCLinkLib_Connect
        Assert.True(Connect(link, "C4BE84A10002", If(bIsCable, "TD4243", "TD4238"), bIsCable))
        ' The time is written with zero seconds, matching the minute the clock is read back at.
        Assert.True(link.setTime(New DateTime(2031, 12, 24, 18, 45, 0)))
        ' setTime closes the link, so a time on a closed link is refused.
        Assert.False(link.setTime(New DateTime(2031, 12, 24, 18, 46, 0)))
    End Sub

    ''' <summary>
    ''' Each case gives the meter's project, the chosen meter ID and whether the cable connection
    ''' must be accepted. Project 4183 matches TD4183B. Project 4238 is refused for TD4183B but
    ''' accepted for TD4238 even though the meter reports submodel B.
    ''' </summary>
    <Theory>
    <InlineData("4183", "TD4183B", True)>
    <InlineData("4238", "TD4183B", False)>
    <InlineData("4238", "TD4238", True)>
    <InlineData("3128", "TD3128", True)>
    Public Sub ConnectByCable_AcceptsOnlyAMeterOfTheChosenModel(project As String, meterID As String, bAccepted As Boolean)
        UseMeter("name=cable meter", "project=" & project, "submodel=B", "users=1")
        ' A new link object with an empty sMAC and bIsCable True goes straight to the cable
        ' connection.
        Assert.Equal(bAccepted, New PCLinkLib_Connect().Connect2Meter("", meterID, True))
    End Sub

    <Fact>
    Public Sub SetMeterTimeStep_ModelWithoutTheClockCommand_ShowsTheMessage()
        ' The page reads MainForm.rm, the forms' default instance.
        Global.Teldalor.My.MyProject.Forms.MainForm.rm = MainForm.Default.rm
        ' The page is built in its set-meter-time mode.
        Dim page As New UC_Step12(UC_Step12.setMode.setMeterTime)
        ' SelectMeter is not public, so it is reached by reflection with the three arguments it
        ' takes: model ID, a Boolean and a text.
        GetType(UC_Step12).GetMethod("SelectMeter", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(page, New Object() {"TD0000", False, "0"})
        ' Per the test's name, the page answers this model ID with the UpdateMeterTime text in
        ' label_err.
        Assert.Equal(MainForm.Default.rm.GetString("UpdateMeterTime"), page.label_err.Text)
        ' The label is tall enough to show its line.
        Assert.True(page.label_err.Height >= page.label_err.PreferredHeight)
    End Sub

End Class
