''' <summary>
''' This page charts the current user's blood pressure readings: systolic, diastolic and pulse as
''' three series of one chart, by date, by time of day or by weekday.
''' </summary>
Public Class BPChartScatter

    ''' <summary>
    ''' The combo boxes must be filled before ApplyChart, which reads their SelectedValue and
    ''' SelectedIndex.
    ''' </summary>
    Private Sub BPChart_Load(sender As Object, e As EventArgs)
        BPDataCondition1.addComboBoxData()
        ApplyChart()
        setToolTip()
    End Sub

    Private Sub ApplyChart()
        ' A range value of 99 skips both the date check and the date filter; the chart span is
        ' then taken from the rows found.
        If Convert.ToInt16(BPDataCondition1.CB_DataRange.SelectedValue) <> 99 Then
            If Not checkTimeRange(BPDataCondition1.DTP_BGFrom.Value.Date, BPDataCondition1.DTP_BGTo.Value.Date) Then
                MessageBox.Show(MainForm.rm.GetString("DateRangeWrong"), MainForm.APP_Title)
                Exit Sub
            End If
        End If
        Cursor = Cursors.WaitCursor

        Dim Chart As TrendChart = getChart(BPDataCondition1.findData(ParasType.BP, "MDate Asc,MTime Asc"), BPDataCondition1)
        ' Each query replaces the previous chart.
        For Each oldChart As Control In panel1.Controls.Cast(Of Control).ToArray() : oldChart.Dispose() : Next
        panel1.Controls.Clear()
        If Chart IsNot Nothing Then
            panel1.Controls.Add(Chart)
            Chart.showChart()
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Builds the chart of the rows found (sorted oldest first) in the kind the condition bar
    ''' chooses: index 0 by date, 1 by time of day, 2 by weekday; any other index gives Nothing.
    ''' The caller shows it, or draws it with showChart and takes getImage.
    ''' </summary>
    Friend Shared Function getChart(ByVal MResultData As DataTable, ByVal Condition As BPDataCondition) As TrendChart
        Dim bpOutput As stTOchart = New Record2CarolChart().setSource2BP(MResultData)
        Dim BP_Unit As String = getUserSetting_Unit_Name(GetDBData.MeasureType.BP)
        Dim BP_Para As String = MainForm.rm.GetString("BP")
        Dim Chart As TrendChart

        Select Case Condition.BpChartGroupComboBox1.ComboBox1.SelectedIndex
            Case 0
                ' With the All range the span runs from the first to the last row, or over the
                ' last month when there are none.
                Dim SDate As DateTime = Condition.DTP_BGFrom.Value.Date
                Dim EDate As DateTime = Condition.DTP_BGTo.Value.Date
                If Convert.ToInt16(Condition.CB_DataRange.SelectedValue) = 99 Then
                    If MResultData.Rows.Count > 0 Then
                        SDate = string2DateTime_Date(MResultData.Rows(0).Item("MDate").ToString)
                        EDate = string2DateTime_Date(MResultData.Rows(MResultData.Rows.Count - 1).Item("MDate").ToString)
                    Else
                        SDate = DateTime.Now.AddMonths(-1)
                        EDate = DateTime.Now
                    End If
                End If
                Dim BPAll As New LinearTrend(MainForm.sDateFormat, MainForm.sTimeFormat, MainForm.MSChart_color)
                BPAll.Para1MaxRecordCountByDate = bpOutput.i1DayMaxCount
                BPAll.ExeQuery(LTParaEnum.Para_BP, SDate, EDate, MPUnitEnum.mmHg, BP_Unit, True)
                Chart = BPAll
            Case 1
                ' No average line: it would mix systolic, diastolic and pulse.
                Dim BPByTime As New LinearTrendByTime(MainForm.sDateFormat, MainForm.sTimeFormat, MainForm.MSChart_color)
                BPByTime.ExeQuery(LTParaEnum.Para_BP, MPUnitEnum.mmHg, BP_Unit, True, False)
                Chart = BPByTime
            Case 2
                ' WeekDay_2 through WeekDay_7, then WeekDay_1: Monday first.
                Dim BPByWeek As New LinearTrendByWeek(MainForm.sDateFormat, MainForm.sTimeFormat, MainForm.MSChart_color)
                BPByWeek.setWeekList = {2, 3, 4, 5, 6, 7, 1}.Select(Function(d) MainForm.rm.GetString("WeekDay_" & d)).ToList()
                BPByWeek.ExeQuery(LTParaEnum.Para_BP, MPUnitEnum.mmHg, BP_Unit, True, False)
                Chart = BPByWeek
            Case Else
                Return Nothing
        End Select

        Chart.Location = New Point(3, 3)
        Chart.Para1DataList = bpOutput.retList
        ' 99 draws every slot: systolic, diastolic and pulse each as its own series.
        Chart.setSlotisAll(99)
        Chart.setSlotName(MainForm.rm.GetString("DataGridView_Sys"), MainForm.rm.GetString("DataGridView_Dia"), MainForm.rm.GetString("Pulse"))
        Chart.setHiLoName(MainForm.rm.GetString("Meter_display_low"), MainForm.rm.GetString("Meter_display_Hi"))
        Chart.setAxisTitle(Condition.BpChartGroupComboBox1.ComboBox1.Text.ToString, 0, 0, 0, 0, BP_Para & " (" & BP_Unit & ")", 0, 0, 0, 0)
        Chart.setShowP1Para = BP_Para
        Return Chart
    End Function

    Private Sub setToolTip()
        TT_BPChartScatter.SetToolTip(PB_OK, MainForm.rm.GetString("Button_Query"))
    End Sub

    Private Sub PB_OK_Click(sender As Object, e As EventArgs)
        ' Focus leaves the input controls first, so an edit still in progress in a picker is taken
        ' in before ApplyChart reads the values.
        BPDataCondition1.Label4.Focus()
        ApplyChart()
        PB_OK.Focus()
    End Sub

    Private Sub PB_OK_MouseEnter(sender As Object, e As EventArgs)
        PB_OK.Image = My.Resources.Button_OK_Select
    End Sub

    Private Sub PB_OK_MouseDown(sender As Object, e As MouseEventArgs)
        PB_OK.Image = My.Resources.Button_OK_Enter
    End Sub

    Private Sub PB_OK_MouseUp(sender As Object, e As MouseEventArgs)
        PB_OK.Image = My.Resources.Button_OK_Select
    End Sub

    Private Sub PB_OK_MouseLeave(sender As Object, e As EventArgs)
        PB_OK.Image = My.Resources.Button_OK
    End Sub
End Class
