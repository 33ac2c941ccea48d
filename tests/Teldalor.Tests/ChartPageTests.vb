''' <summary>
''' The three chart pages as MainForm opens them, on a fresh database made from the shipped SQL: each
''' draws the current user's readings its filter bar selects, and the chart gives its picture as PNG.
''' </summary>
Public Class ChartPageTests
    Implements IDisposable

    Private ReadOnly database As New DatabaseTests()
    Private ReadOnly other As String

    Public Sub New()
        Global.Teldalor.My.MySettings.Default.SThermoUnit = 128
        PublicFunction.dt_Lang = PublicFunction.getLanguageName_ALL()
        PublicFunction.dt_SoftSetting = PublicFunction.getSoftwareSetting_ALL()
        MainForm.Default.setLocalResource("1")
        ' The chart pages read MainForm.rm, the forms' default instance.
        Global.Teldalor.My.MyProject.Forms.MainForm.rm = MainForm.Default.rm
        other = DatabaseTests.AddUser("C2")("UserNo").ToString
        PublicFunction.dr_Now_UserProfile = DatabaseTests.AddUser("C1")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        database.Dispose()
    End Sub

    ''' <summary>
    ''' Stores a reading as the download does: MDate, MTime, PParasType, PParasSubType, PValue1 to 3,
    ''' PMeterSlotType, PMeasuredStatus, SMPType, SValue1, SMeasuredStatus.
    ''' </summary>
    Private Shared Sub Store(ByVal userNo As String, ByVal ParamArray values() As Object)
        userNo = If(userNo, PublicFunction.dr_Now_UserProfile("UserNo").ToString)
        Dim dt As New DataTable
        For Each c As String In {"MDate", "MTime", "PParasType", "PParasSubType", "PValue1", "PValue2", "PValue3", "PMeterSlotType", "PMeasuredStatus", "SMPType", "SValue1", "SMeasuredStatus", "PAPSlot", "Note"}
            dt.Columns.Add(c)
        Next
        Assert.True(PublicFunction.AddRecord2DB(dt.Rows.Add(values.Concat({"0", ""}).ToArray()), userNo, "1", "2024/03/01 10:00:00"))
    End Sub

    ''' <summary>
    ''' Runs the page's query for a chart kind (0 date, 1 time of day, 2 weekday) and returns the chart
    ''' it put on the page, once its picture is checked to be a PNG.
    ''' </summary>
    Private Shared Function Draw(ByVal page As UserControl, ByVal kinds As ComboBox, ByVal kind As Integer) As TrendChart
        kinds.SelectedIndex = kind
        page.GetType().GetMethod("ApplyChart", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(page, Nothing)
        Dim chart As TrendChart = page.Controls.OfType(Of Panel)().Single().Controls.OfType(Of TrendChart)().Single()
        Assert.Equal({&H89, &H50, &H4E, &H47}, chart.getImage().Take(4).Select(Function(b) CInt(b)))
        Return chart
    End Function

    ''' <summary>
    ''' Creates the page's control, so its Load runs the first query as on MainForm, then draws the
    ''' date, time-of-day and weekday charts.
    ''' </summary>
    Private Function Shown(ByVal page As UserControl, ByVal kinds As ComboBox) As TrendChart()
        page.CreateControl()
        Dim charts() As TrendChart = {Draw(page, kinds, 0), Draw(page, kinds, 1), Draw(page, kinds, 2)}
        Assert.Equal({GetType(LinearTrend), GetType(LinearTrendByTime), GetType(LinearTrendByWeek)}, charts.Select(Function(c) c.GetType()))
        Return charts
    End Function

    Private Shared Function Points(ByVal chart As TrendChart) As String()
        Return chart.Para1DataList.Select(Function(r) String.Format(CultureInfo.InvariantCulture, "{0:yyyy-MM-dd HH:mm} {1:D} {2} {3} {4}", r.MeasureTime, r.Para, r.Value, r.Slot, r.Status)).ToArray()
    End Function

    <Fact>
    Public Sub GlucoseChartDrawsTheUsersReadingsOfTheChosenParameter()
        Store(Nothing, "2024/02/27", "07:10", "0", "0", "98", "0", "0", "0", "0", "6", "42", "0")
        Store(Nothing, "2024/02/27", "12:40", "0", "0", "0", "0", "0", "2", "2", "0", "0", "3")
        Store(Nothing, "2024/02/28", "07:05", "3", "7", "6", "0", "0", "0", "0", "0", "0", "3")
        Store(Nothing, "2024/02/28", "08:00", "0", "0", "120", "0", "0", "1", "0", "0", "0", "3")
        Store(Nothing, "2024/02/28", "09:00", "0", "0", "130", "0", "0", "3", "0", "0", "0", "3")
        Store(other, "2024/02/28", "09:00", "0", "0", "140", "0", "0", "0", "0", "0", "0", "3")
        Dim page As New BGChartScatter()
        Dim kinds As ComboBox = page.BgDataCondition1.ChartGroupComboBox1.ComboBox1
        Dim charts() As TrendChart = Shown(page, kinds)
        ' Glucose (0) with the HCT (6) merged into a row, in mg/dL; a Hi reading has no value. Slot 3
        ' and the other user's readings are left out.
        Assert.Equal({"2024-02-27 07:10 0 98 0 0", "2024-02-27 07:10 6 42 0 0", "2024-02-27 12:40 0 0 2 2", "2024-02-28 08:00 0 120 1 0"}, Points(charts(1)))
        Assert.Equal(2, CType(charts(0), LinearTrend).Para1MaxRecordCountByDate)
        ' Ketone (1) is stored in tenths of a mmol/L.
        page.BgDataCondition1.cb_MP_Type.SelectedValue = 1
        Assert.Equal({"2024-02-28 07:05 1 0.6 0 0"}, Points(Draw(page, kinds, 0)))
    End Sub

    <Fact>
    Public Sub BloodPressureChartDrawsSystolicDiastolicAndPulse()
        Store(Nothing, "2024/02/27", "07:35", "1", "0", "131", "84", "72", "0", "3", "0", "0", "3")
        Store(Nothing, "2024/02/27", "20:15", "1", "0", "118", "76", "64", "0", "3", "0", "0", "3")
        Store(Nothing, "2024/02/28", "07:40", "0", "0", "98", "0", "0", "0", "0", "0", "0", "3")
        Dim page As New BPChartScatter()
        Dim charts() As TrendChart = Shown(page, page.BPDataCondition1.BpChartGroupComboBox1.ComboBox1)
        Assert.Equal({"2024-02-27 07:35 8 131 0 3", "2024-02-27 07:35 8 84 1 3", "2024-02-27 07:35 8 72 2 3",
                      "2024-02-27 20:15 8 118 0 3", "2024-02-27 20:15 8 76 1 3", "2024-02-27 20:15 8 64 2 3"}, Points(charts(2)))
        Assert.Equal(2, CType(charts(0), LinearTrend).Para1MaxRecordCountByDate)
    End Sub

    <Fact>
    Public Sub ThermometerChartDrawsDegreesFromTenths()
        Store(Nothing, "2024/02/27", "07:35", "2", "0", "366", "215", "0", "0", "0", "0", "0", "3")
        Store(Nothing, "2024/02/28", "21:00", "2", "0", "381", "220", "0", "0", "0", "0", "0", "3")
        Dim page As New ThermoChartScatter()
        Dim charts() As TrendChart = Shown(page, page.ThermoDataCondition1.BpChartGroupComboBox1.ComboBox1)
        Assert.Equal({"2024-02-27 07:35 7 36.6 0 0", "2024-02-28 21:00 7 38.1 0 0"}, Points(charts(1)))
    End Sub

End Class
