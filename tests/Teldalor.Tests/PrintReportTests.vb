''' <summary>
''' The print reports (BG, BP, thermometer) on a fresh database with a few readings of each kind:
''' the page is shown, its query button clicked, and the report the viewer opens with is read.
''' </summary>
Public Class PrintReportTests
    Implements IDisposable

    ''' <summary>
    ''' The fresh database in a temporary working directory, as the data tests make it.
    ''' </summary>
    Private ReadOnly database As New DatabaseTests()

    ''' <summary>
    ''' The database field's initializer has already run by this point, so the fresh database exists
    ''' in the temporary directory. The unit codes set here are the same ones AddUser stores in the
    ''' profile: glucose 1, BP 32, thermometer 128, height 512, weight 2048.
    ''' </summary>
    Public Sub New()
        With Global.Teldalor.My.MySettings.Default
            .GlucoseUnit = 1
            .SBPUnit = 32
            .SThermoUnit = 128
            .SHeightUnit = 512
            .SWeightUnit = 2048
        End With
        ' The language and software-setting tables are read from the fresh database into the
        ' shared fields before the local resource is chosen.
        PublicFunction.dt_Lang = PublicFunction.getLanguageName_ALL()
        PublicFunction.dt_SoftSetting = PublicFunction.getSoftwareSetting_ALL()
        MainForm.Default.setLocalResource("1")

        ' Targets: glucose 70-180 mg/dL, systolic 90-140, diastolic 60-90, pulse 60-100, 36.0-37.5 °C.
        PublicFunction.dr_Now_UserProfile = DatabaseTests.AddUser("P1")
        ' Meter numbers are looked up by model ID in the seeded meter table. Each kind of reading
        ' is stored under its own model's number.
        Dim bg As String = PublicFunction.getMeterNo("TD4238")
        Dim bp As String = PublicFunction.getMeterNo("TD3128")
        Dim thermo As String = PublicFunction.getMeterNo("TD1261")
        ' Against the 70-180 target, 60 is below, 100 and 150 are inside and 200 is above. That
        ' gives N1 = 4 and AVG1 = 510 / 4 = 127.5. It also gives N2 = 1 above, N3 = 2 inside with
        ' AVG3 = 125, and N4 = 1 below with Min4 = 60.
        For Each v As String In {"60", "100", "150", "200"}
            AddReading(0, bg, v, "0", "0")
        Next
        ' This value-0 reading has status 2. It is listed, making 5 rows in MPDataResult, but it
        ' is left out of the statistics, which count 4.
        AddReading(0, bg, "0", "0", "0", "2")
        ' Systolic 150, 120 and 130 average 133.33, with only 150 above 140. Diastolic 95, 80 and
        ' 55 put one reading above, one inside and one below 60-90. Pulse 70, 110 and 50 average
        ' 76.67, with 110 above and 50 below.
        AddReading(1, bp, "150", "95", "70")
        AddReading(1, bp, "120", "80", "110")
        AddReading(1, bp, "130", "55", "50")
        ' These are tenths of a degree, so the values are 35.5, 36.6, 37.0 and 38.1. Their mean is
        ' 147.2 / 4 = 36.8. Against 36.0-37.5, one is below, two are inside (mean 36.8) and one is
        ' above.
        For Each v As String In {"355", "366", "370", "381"}
            AddReading(2, thermo, v, "0", "0")
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        database.Dispose()
    End Sub

    ''' <summary>
    ''' Stores a reading as the download does, one a day from 2024/03/01 on.
    ''' </summary>
    Private Sub AddReading(ByVal pType As Integer, ByVal meterNo As String, ByVal v1 As String, ByVal v2 As String, ByVal v3 As String, Optional ByVal status As String = "0")
        Dim dt As New DataTable
        For Each c As String In {"MDate", "MTime", "PParasType", "PParasSubType", "PValue1", "PValue2", "PValue3", "PMeterSlotType", "PAPSlot", "SMPType", "SValue1", "Note", "PMeasuredStatus", "SMeasuredStatus"}
            dt.Columns.Add(c)
        Next
        ' The day is the start date plus the number of readings already stored (an empty filter
        ' counts them all). The third reading stored therefore falls two days after the first, and
        ' every reading gets its own day.
        Dim mDate As String = New Date(2024, 3, 1).AddDays(PublicFunction.findData_MResult("").Rows.Count).ToString("yyyy/MM/dd")
        Dim r As DataRow = dt.Rows.Add(mDate, "08:15", pType, "0", v1, v2, v3, "0", "0", "0", "0", "", status, "3")
        ' The store is asserted, so a failed seed stops the constructor instead of showing up as
        ' wrong report numbers.
        Assert.True(PublicFunction.AddRecord2DB(r, PublicFunction.dr_Now_UserProfile("UserNo").ToString, meterNo, "2024/04/01 10:00:00"))
    End Sub

    ''' <summary>
    ''' Shows the page with its filters at their defaults (all dates), clicks its query button and
    ''' returns the report the viewer shows, closing the viewer.
    ''' </summary>
    Private Shared Function RunReport(ByVal page As UserControl) As ReportDocument
        Dim report As ReportDocument = Nothing
        ' Every 100 ms the watch takes the ReportSource of any open ReportViewForm and closes that
        ' form. report is assigned from inside the tick, so it is read only after the Using block
        ' has disposed the host and the timer.
        Using host As New Form, viewerWatch As New System.Windows.Forms.Timer With {.Interval = 100}
            host.Controls.Add(page)
            host.Show()
            AddHandler viewerWatch.Tick,
                Sub()
                    For Each f As ReportViewForm In Application.OpenForms.OfType(Of ReportViewForm)().ToList()
                        report = CType(f.CrystalReportViewer1.ReportSource, ReportDocument)
                        f.Close()
                    Next
                End Sub
            viewerWatch.Start()
            ' The query button is looked up by its control name, btnOK, which each report page
            ' must have.
            CType(page.Controls("btnOK"), Button).PerformClick()
        End Using
        Assert.NotNull(report)
        ' The report's data must carry an Images table whose first row holds the img column as a
        ' byte array.
        Assert.IsType(Of Byte())(report.DataSource.Tables("Images").Rows(0)("img"))
        Return report
    End Function

    Private Shared Sub AssertParameters(ByVal report As ReportDocument, ByVal expected As String)
        ' expected holds name=value pairs separated by spaces, so no name or value may contain a
        ' space or an equals sign. Each value is compared as invariant-culture text, so 127.5 must
        ' use a dot.
        For Each pair As String In expected.Split(" "c)
            Dim kv() As String = pair.Split("="c)
            Assert.Equal(kv(1), Convert.ToString(report.ParameterValues(kv(0)), CultureInfo.InvariantCulture))
        Next
    End Sub

    <Fact>
    Public Sub BGReportCountsMeasuredGlucoseAgainstTheTarget()
        Dim report As ReportDocument = RunReport(New BGPrintReport)
        Assert.IsType(Of Report.BGReport)(report)
        Assert.Equal(5, report.DataSource.Tables("MPDataResult").Rows.Count)
        AssertParameters(report, "UserID=P1 UTraget=180 LTraget=70 N1=4 AVG1=127.5 Max1=200 Min1=60 SD1=60.76 " &
                         "N2=1 P2=25% N3=2 AVG3=125 SD3=35.36 P3=50% N4=1 Min4=60 P4=25%")
    End Sub

    <Fact>
    Public Sub BPReportCountsSystolicDiastolicAndPulseEachAgainstItsTarget()
        Dim report As ReportDocument = RunReport(New BPPrintReport)
        Assert.IsType(Of Report.BPReport)(report)
        ' The rows run newest first, so index 2 is the oldest BP reading, the 150/95/70 one stored
        ' first. Its three values are taken after the first two columns.
        Assert.Equal({"150", "95", "70"}, report.DataSource.Tables("MPDataResult").Rows(2).ItemArray.Skip(2).Take(3).Select(Function(o) o.ToString))
        AssertParameters(report, "SysUTraget=140 SysLTraget=90 SysN1=3 SysAVG1=133.33 SysMax1=150 SysMin1=120 SysSD1=15.28 " &
                         "SysN2=1 SysP2=33.3% SysN3=2 SysN4=0 SysP4=0% DiaN2=1 DiaN3=1 DiaN4=1 DiaMin4=55 " &
                         "PulseN1=3 PulseAVG1=76.67 PulseN2=1 PulseMax2=110 PulseN4=1")
    End Sub

    <Fact>
    Public Sub ThermoReportCountsTemperaturesInDegreesAgainstTheTarget()
        Dim report As ReportDocument = RunReport(New ThermoPrintReport)
        Assert.IsType(Of Report.ThermoReport)(report)
        Assert.Equal(4, report.DataSource.Tables("MPDataResult").Rows.Count)
        AssertParameters(report, "UTraget=37.5 LTraget=36.0 N1=4 AVG1=36.8 Max1=38.1 Min1=35.5 " &
                         "N2=1 N3=2 AVG3=36.8 P3=50% N4=1 Min4=35.5")
    End Sub

End Class
