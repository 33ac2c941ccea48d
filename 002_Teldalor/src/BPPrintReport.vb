''' <summary>
''' Print report of the current profile's blood pressure readings: the chart, the readings, and the
''' statistics of systolic, diastolic and pulse against the user's targets, shown in
''' ReportViewForm. ThermoPrintReport reports the thermometer readings on the same page.
''' </summary>
Public Class BPPrintReport
    ''' <summary>
    ''' PParasType of the reported readings: 1 blood pressure, 2 thermometer.
    ''' </summary>
    Protected iParasType As Integer = ParasType.BP
    ''' <summary>
    ''' The resource key of the reported parameter, and its type for the chart's unit and band.
    ''' </summary>
    Protected sParaKey As String = "BP"
    Protected iChartType As Integer = GetDBData.MeasureType.BP
    ''' <summary>
    ''' Per value of a reading, in the order getValues gives them: its name (column MR_name of the
    ''' readings table, prefix of its parameters), its caption key, and its type for the targets
    ''' and unit.
    ''' </summary>
    Protected sValueNames() As String = {"Sys", "Dia", "Pulse"}
    Protected sValueCaptions() As String = {"DataGridView_Sys", "DataGridView_Dia", "Pulse"}
    Protected iValueTypes() As Integer = {11, 12, 13}
    Protected R2CC As New Record2CarolChart

    ''' <summary>
    ''' The combos must be filled before the first query reads them.
    ''' </summary>
    Private Sub BPPrintReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BpDataCondition1.addComboBoxData()
        btnOK.Text = MainForm.Default.rm.GetString("Button_Query")
    End Sub

    ''' <summary>
    ''' The report this page fills.
    ''' </summary>
    Protected Overridable Function newReport() As ReportDocument
        Return New Report.BPReport
    End Function

    ''' <summary>
    ''' The chart's readings, parameter and unit: blood pressure (systolic, diastolic and pulse) in
    ''' mmHg, as BPChartScatter charts it.
    ''' </summary>
    Protected Overridable Function getChartData(ByVal dt As DataTable, ByRef para As LTParaEnum, ByRef unit As MPUnitEnum) As stTOchart
        para = LTParaEnum.Para_BP
        unit = MPUnitEnum.mmHg
        Return R2CC.setSource2BP(dt)
    End Function

    ''' <summary>
    ''' The value cells of one reading as the lists show them: systolic and diastolic rounded per
    ''' meter model, the pulse as stored.
    ''' </summary>
    Protected Overridable Function getValues(ByVal r As DataRow) As String()
        Dim iRound As Integer = getMeterRound(r("MeterNo").ToString, iParasType)
        Return New String() {BPValueTransfer(Convert.ToSingle(r("PValue1")), iRound), BPValueTransfer(Convert.ToSingle(r("PValue2")), iRound), r("PValue3").ToString}
    End Function

    ''' <summary>
    ''' The current user's readings of this page's type under the filter's date and time range,
    ''' oldest first.
    ''' </summary>
    Private Function findReportData() As DataTable
        Return BpDataCondition1.findData(iParasType, "MDate Asc,MTime Asc")
    End Function

    ''' <summary>
    ''' Draws the readings, oldest first, as the chart kind chosen in the filter bar and returns the
    ''' image. Each value of a reading is one series; on any error a message is shown and Nothing
    ''' is returned.
    ''' </summary>
    Private Function getChart(ByVal dt As DataTable) As Byte()
        Try
            Dim SDate As DateTime = BpDataCondition1.DTP_BGFrom.Value.Date
            Dim EDate As DateTime = BpDataCondition1.DTP_BGTo.Value.Date
            ' With range ALL the span runs from the first to the last reading, or over the last
            ' month when there is none.
            If Convert.ToInt16(BpDataCondition1.CB_DataRange.SelectedValue) = 99 Then
                If dt.Rows.Count > 0 Then
                    SDate = string2DateTime_Date(dt.Rows(0)("MDate").ToString)
                    EDate = string2DateTime_Date(dt.Rows(dt.Rows.Count - 1)("MDate").ToString)
                Else
                    SDate = DateTime.Now.AddMonths(-1)
                    EDate = DateTime.Now
                End If
            End If

            Dim para As LTParaEnum
            Dim unit As MPUnitEnum
            Dim stChartData As stTOchart = getChartData(dt, para, unit)
            Dim sPara As String = MainForm.Default.rm.GetString(sParaKey)
            Dim sUnit As String = getUserSetting_Unit_Name(iChartType)
            Dim Low As Single = 0
            Dim High As Single = 0
            getTarget(Low, High, iChartType)

            ' The three chart kinds take the same settings; only the date trend takes the span.
            Dim iKind As Integer = BpDataCondition1.BpChartGroupComboBox1.ComboBox1.SelectedIndex
            Dim folChart As Object
            Select Case iKind
                Case 0
                    folChart = New LinearTrend(MainForm.sDateFormat, MainForm.sTimeFormat, MainForm.MSChart_color)
                    folChart.Para1MaxRecordCountByDate = stChartData.i1DayMaxCount
                Case 1
                    folChart = New LinearTrendByTime(MainForm.sDateFormat, MainForm.sTimeFormat, MainForm.MSChart_color)
                    folChart.TimeStyle = MPTimeTrendEnum.Avg
                Case 2
                    ' WeekDay_2 to WeekDay_7 first and WeekDay_1 last, as the chart pages order them.
                    Dim oDayOfWeekList As New List(Of String)
                    For Each i As Integer In New Integer() {2, 3, 4, 5, 6, 7, 1}
                        oDayOfWeekList.Add(MainForm.Default.rm.GetString("WeekDay_" & i))
                    Next
                    folChart = New LinearTrendByWeek(MainForm.sDateFormat, MainForm.sTimeFormat, MainForm.MSChart_color)
                    folChart.setWeekList = oDayOfWeekList
                Case Else
                    Return Nothing
            End Select
            folChart.Para1DataList = stChartData.retList
            folChart.setSlotisAll(99)
            folChart.setSlotName(Array.ConvertAll(sValueCaptions, Function(k) MainForm.Default.rm.GetString(k)))
            folChart.setHiLoName(MainForm.Default.rm.GetString("Meter_display_low"), MainForm.Default.rm.GetString("Meter_display_Hi"))
            folChart.setAxisTitle(BpDataCondition1.BpChartGroupComboBox1.ComboBox1.Text, 0, 0, 0, 0, sPara & " (" & sUnit & ")", 0, 0, 0, 0)
            folChart.setShowP1Para = sPara
            folChart.setPara1TargetRange(Low, High, sPara & " " & MainForm.Default.rm.GetString("TargetRange"))
            If iKind = 0 Then
                folChart.ExeQuery(para, SDate, EDate, unit, sUnit, True)
            Else
                folChart.setShowAverage = MainForm.Default.rm.GetString("RAVG")
                ' No average of blood pressure: it would mix systolic, diastolic and pulse.
                folChart.ExeQuery(para, unit, sUnit, True, para <> LTParaEnum.Para_BP)
            End If
            folChart.showChart()
            getChart = folChart.getImage
            folChart.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Sets one value's targets and unit and, for all its readings (1), those above the upper
    ''' target (2), those within the targets (3) and those below the lower target (4), the count,
    ''' average, maximum, minimum, standard deviation and share of all readings, as MPreportValue
    ''' and PercentValue give them for glucose.
    ''' </summary>
    Private Sub setReportValue(ByVal report As ReportDocument, ByVal sPrefix As String, ByVal iType As Integer, ByVal values As List(Of Double))
        Dim fUTarget As Double = Convert.ToDouble(getUserProfile_TargetRange(iType, True))
        Dim fLTarget As Double = Convert.ToDouble(getUserProfile_TargetRange(iType, False))
        report.SetParameterValue(sPrefix & "UTraget", getUserProfile_TargetRange(iType, True))
        report.SetParameterValue(sPrefix & "LTraget", getUserProfile_TargetRange(iType, False))
        report.SetParameterValue(sPrefix & "Unit", getUserSetting_Unit_Name(iType))

        Dim groups As New List(Of List(Of Double)) From {values,
            values.FindAll(Function(f) f > fUTarget),
            values.FindAll(Function(f) f >= fLTarget AndAlso f <= fUTarget),
            values.FindAll(Function(f) f < fLTarget)}
        For i As Integer = 1 To 4
            Dim g As List(Of Double) = groups(i - 1)
            Dim fAVG As Double = If(g.Count > 0, g.Average(), 0)
            report.SetParameterValue(sPrefix & "N" & i, g.Count)
            report.SetParameterValue(sPrefix & "AVG" & i, Math.Round(fAVG, 2))
            report.SetParameterValue(sPrefix & "Max" & i, If(g.Count > 0, g.Max(), 0))
            report.SetParameterValue(sPrefix & "Min" & i, If(g.Count > 0, g.Min(), 0))
            report.SetParameterValue(sPrefix & "SD" & i, Math.Round(If(g.Count > 1, Math.Sqrt(g.Sum(Function(f) (f - fAVG) ^ 2) / (g.Count - 1)), 0), 2))
            report.SetParameterValue(sPrefix & "P" & i, PercentValue(values.Count, g.Count))
        Next
    End Sub

    ''' <summary>
    ''' Runs the whole report as BGPrintReport does: checks the range, draws the chart, lists the
    ''' readings newest first, sets the profile, statistics and caption parameters, then shows the
    ''' report modally.
    ''' </summary>
    Private Sub PB_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        BpDataCondition1.Label4.Focus()
        If Convert.ToInt16(BpDataCondition1.CB_DataRange.SelectedValue) <> 99 Then
            If Not checkTimeRange(BpDataCondition1.DTP_BGFrom.Value.Date, BpDataCondition1.DTP_BGTo.Value.Date) Then
                MessageBox.Show(MainForm.Default.rm.GetString("DateRangeWrong"), MainForm.APP_Title)
                Exit Sub
            End If
        End If
        Me.Cursor = Cursors.WaitCursor

        Dim dt As DataTable = findReportData()
        Dim ds As New DataSet
        ds.Tables.Add("Images")
        ds.Tables(0).Columns.Add("img", GetType(Byte()))
        ds.Tables(0).Rows.Add(New Object() {getChart(dt)})

        ds.Tables.Add("MPDataResult")
        ds.Tables(1).Columns.Add("MR_Date", GetType(String))
        ds.Tables(1).Columns.Add("MR_Time", GetType(String))
        Dim values(sValueNames.Length - 1) As List(Of Double)
        For v As Integer = 0 To sValueNames.Length - 1
            ds.Tables(1).Columns.Add("MR_" & sValueNames(v), GetType(String))
            values(v) = New List(Of Double)
        Next
        ds.Tables(1).Columns.Add("MR_Note", GetType(String))
        If dt IsNot Nothing Then
            For i As Integer = dt.Rows.Count - 1 To 0 Step -1
                Dim r As DataRow = dt.Rows(i)
                Dim sValues() As String = getValues(r)
                Dim cells As New List(Of Object)
                cells.Add(DateFormat(r("MDate").ToString, MainForm.sDateFormat))
                cells.Add(TimeFormat(r("MTime").ToString, MainForm.sTimeFormat))
                cells.AddRange(sValues)
                cells.Add(r("Note").ToString)
                ds.Tables(1).Rows.Add(cells.ToArray())
                For v As Integer = 0 To sValues.Length - 1
                    values(v).Add(Convert.ToDouble(sValues(v)))
                Next
            Next
        End If

        Dim reportCrystal As ReportDocument = newReport()
        Dim subTitle As String = MainForm.Default.rm.GetString(sParaKey)
        reportCrystal.SetDataSource(ds)
        reportCrystal.SetParameterValue("ReportTitle", subTitle & " " & MainForm.Default.rm.GetString("Report"))
        reportCrystal.SetParameterValue("UserID", dr_Now_UserProfile("UserID").ToString)
        reportCrystal.SetParameterValue("UserName", dr_Now_UserProfile("UserName").ToString)
        reportCrystal.SetParameterValue("Birthday", DateFormat(dr_Now_UserProfile("Birthday").ToString, MainForm.sDateFormat))
        reportCrystal.SetParameterValue("Sex", MainForm.Default.rm.GetString(If(dr_Now_UserProfile("Gender").ToString = "0", "Sex_M", "Sex_F")))
        Dim fHeight As Single = Convert.ToSingle(dr_Now_UserProfile("Height"))
        If My.Settings.SHeightUnit = 512 Then
            reportCrystal.SetParameterValue("Height", String.Format("{0:F1}", fHeight) & " " & MainForm.Default.rm.GetString("HeightUnit_cm"))
        Else
            reportCrystal.SetParameterValue("Height", String.Format("{0:F1}", chFormValue_Height_Feet(fHeight)) & " " & MainForm.Default.rm.GetString("UserProfile_feet") & " " & String.Format("{0:F1}", chFormValue_Height_Inch(fHeight)) & " " & MainForm.Default.rm.GetString("UserProfile_inch"))
        End If
        Dim fWeight As Single = Convert.ToSingle(dr_Now_UserProfile("Weight"))
        If My.Settings.SWeightUnit = 2048 Then
            reportCrystal.SetParameterValue("Weight", String.Format("{0:F1}", fWeight) & " " & MainForm.Default.rm.GetString("WeightUnit_kg"))
        Else
            reportCrystal.SetParameterValue("Weight", String.Format("{0:F1}", chFormValue_Weight(fWeight)) & " " & MainForm.Default.rm.GetString("WeightUnit_pound"))
        End If

        ' A single value (the thermometer's) takes the parameter names of the BG report.
        For v As Integer = 0 To sValueNames.Length - 1
            setReportValue(reportCrystal, If(sValueNames.Length = 1, "", sValueNames(v)), iValueTypes(v), values(v))
        Next

        ' Each caption parameter, before the resource key of its text.
        For Each pair As String In ("TID=UserProfile_UserID TName=UserName TBirthday=UserProfile_Birthday TSex=UserProfile_Sex " &
                "THeight=UserProfile_Height TWeight=UserProfile_Weight TRange=RRange TNumber=RNumber TPercent=RPercent TMax=RMax " &
                "TMin=RMin TAverage=RAVG TSD=RSD TAll=RAll TAboveTarget=RAbove TWithinTarget=RWithin TBelowTarget=RBelow " &
                "TDate=Date TTime=Time TNote=Note").Split(" "c)
            reportCrystal.SetParameterValue(pair.Split("="c)(0), MainForm.Default.rm.GetString(pair.Split("="c)(1)))
        Next
        reportCrystal.SetParameterValue("TTarget", subTitle & " " & MainForm.Default.rm.GetString("UserProfile_BG_Target"))
        For v As Integer = 0 To sValueNames.Length - 1
            reportCrystal.SetParameterValue("T" & sValueNames(v), MainForm.Default.rm.GetString(sValueCaptions(v)))
        Next
        reportCrystal.SetParameterValue("NowDate", DateFormat(DateTime2String_Date(Date.Now), MainForm.sDateFormat))
        reportCrystal.SetParameterValue("NowTime", TimeFormat(DateTime2String_Time(Date.Now), MainForm.sTimeFormat))

        Me.Cursor = Cursors.Default
        Dim showForm As New ReportViewForm(reportCrystal)
        showForm.ShowDialog()
        showForm.Dispose()
        reportCrystal.Dispose()
        btnOK.Focus()
    End Sub

    Private Sub btn_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnOK.MouseDown
        CType(sender, Button).BackgroundImage = My.Resources.MSG_Button_Select
    End Sub

    Private Sub btn_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.MouseUp, btnOK.MouseEnter, btnOK.MouseLeave
        CType(sender, Button).BackgroundImage = My.Resources.MSG_Button
    End Sub
End Class
