' Shows the current user's thermometer readings as a chart on a Windows Forms screen. ApplyChart
' reads the filters on ThermoDataCondition1, builds a SQL where clause and fetches rows with
' findData_MResult. It turns those rows into chart data with Record2CarolChart.setSource2IRT. It
' then replaces whatever control sits in panel1 with one of three chart types, chosen by the
' chart-group combo box. ThermoChart_Load and PB_OK_Click both call ApplyChart, and the mouse
' handlers only swap the OK button's image.
Imports System.Globalization
Imports PCLinkMSChart

Public Class ThermoChartScatter
    ''' <summary>
    ''' One converter is kept for the form's lifetime and reused on every ApplyChart call.
    ''' </summary>
    Dim R2CC As New Record2CarolChart
    Dim UserName As String = ""
    Sub New()
        InitializeComponent()
        ' The constructor reads dr_Now_UserProfile, so that profile row must already be loaded
        ' before the form is created.
        UserName = dr_Now_UserProfile.Item("UserName").ToString
    End Sub

    Private Sub ThermoChart_Load(sender As Object, e As EventArgs)
        ' The combo boxes are filled first because ApplyChart reads their SelectedValue and
        ' SelectedIndex.
        ThermoDataCondition1.addComboBoxData()
        ApplyChart()
        setToolTip()
    End Sub
    Private Sub ApplyChart()
        ' A data-range value of 99 skips the date check and the MDate filter, and the displayed
        ' span is then taken from the rows returned. An invalid range exits before the wait cursor
        ' is set, so the cursor is left unchanged.
        If Convert.ToInt16(ThermoDataCondition1.CB_DataRange.SelectedValue) <> 99 Then
            If Not checkTimeRange(ThermoDataCondition1.DTP_BGFrom.Value.Date, ThermoDataCondition1.DTP_BGTo.Value.Date) Then
                MessageBox.Show(MainForm.rm.GetString("DateRangeWrong"), MainForm.APP_Title)
                Exit Sub
            End If
        End If
        Cursor = Cursors.WaitCursor
        Dim SDate As DateTime = ThermoDataCondition1.DTP_BGFrom.Value.Date
        Dim EDate As DateTime = ThermoDataCondition1.DTP_BGTo.Value.Date
        Dim STime As DateTime = ThermoDataCondition1.DateTimePicker1.Value
        Dim ETime As DateTime = ThermoDataCondition1.DateTimePicker2.Value

        Dim QueryString As String
        ' The filter is built by string concatenation and always limits rows to the profile's
        ' UserNo and to ParasType.IRT.
        QueryString = " where UserNo = " &
                    dr_Now_UserProfile.Item("UserNo").ToString &
                    " and PParasType = " & ParasType.IRT
        If Convert.ToInt16(ThermoDataCondition1.CB_DataRange.SelectedValue()) <> 99 Then
            ' Formatting with en-US makes "/" a literal slash whatever the machine culture, so a
            ' start date of 14 Oct 2017 is sent as '2017/10/14'.
            QueryString = QueryString _
            & " and MDate >= '" & SDate.ToString("yyyy/MM/dd", CultureInfo.CreateSpecificCulture("en-US")) & "'" _
            & " and MDate <= '" & EDate.ToString("yyyy/MM/dd", CultureInfo.CreateSpecificCulture("en-US")) & "'"
        End If
        ' Time-range index 0 means the whole day. Any other index compares MTime as zero-padded
        ' 24-hour text, so '08:00' to '12:30' sorts correctly as strings.
        If ThermoDataCondition1.CB_TimeRange.SelectedIndex <> 0 Then
            QueryString = QueryString _
            & " and MTime >= '" & STime.ToString("HH:mm") _
            & "' and MTime <= '" & ETime.ToString("HH:mm") & "'"
        End If
        ' Slot type 3 is excluded on every query, whatever the filters.
        QueryString = QueryString & " and PMeterSlotType != " & 3
        ' The ascending sort lets the "all data" branch below treat the first row as the earliest
        ' date and the last row as the latest.
        QueryString = QueryString & " Order by MDate Asc,MTime Asc"

        Dim MResultData As DataTable
        MResultData = findData_MResult(QueryString)
        If Convert.ToInt16(ThermoDataCondition1.CB_DataRange.SelectedValue()) = 99 Then
            If MResultData.Rows.Count > 0 Then
                SDate = Convert.ToDateTime(MResultData.Rows(0).Item("Mdate").ToString)
                EDate = Convert.ToDateTime(MResultData.Rows(MResultData.Rows.Count - 1).Item("Mdate").ToString)
            Else
                ' With no matching rows, the "all data" span falls back to the month ending now.
                SDate = DateTime.Now.AddMonths(-1)
                EDate = DateTime.Now
            End If
        End If
        If ThermoDataCondition1.CB_TimeRange.SelectedIndex = 0 Then
            STime = Convert.ToDateTime("2017/10/14 00:00:00")
            ETime = Convert.ToDateTime("2017/10/14 23:59:59")
        End If

        ' The result carries retList, used by every chart type, and i1DayMaxCount, which only the
        ' linear chart uses.
        Dim thermoOutput As stTOchart = R2CC.setSource2IRT(MResultData)

        Dim T_Unit As String = getUserSetting_Unit_Name(GetDBData.MeasureType.IRT)
        ' The controls are copied to an array before disposing, because disposing a control
        ' removes it from panel1.Controls during the loop. Clear alone would detach the old charts
        ' without disposing them.
        For Each oldChart As Control In panel1.Controls.Cast(Of Control).ToArray() : oldChart.Dispose() : Next
        panel1.Controls.Clear()

        Dim T_Para As String = MainForm.rm.GetString("Thermo")
        Dim Low As Single = 0
        Dim High As Single = 0

        ' Low and High start at 0 and go through getTarget before becoming the target band of the
        ' chart built below.
        getTarget(Low, High, GetDBData.MeasureType.IRT)
        ' Index 0 plots readings against dates, index 1 averages them by time of day, and index 2
        ' groups them by weekday. Any other index adds no chart, so panel1 stays empty.
        Select Case ThermoDataCondition1.BpChartGroupComboBox1.ComboBox1.SelectedIndex
            Case 0
                ''Linear Trend
                Dim ThermoAll As LinearTrend
                ThermoAll = New LinearTrend(MainForm.sDateFormat, MainForm.sTimeFormat, MainForm.MSChart_color)
                ThermoAll.Location = New Point(3, 3)

                ThermoAll.Para1DataList = thermoOutput.retList
                ThermoAll.setSlotisAll(0)
                ThermoAll.Para1MaxRecordCountByDate = thermoOutput.i1DayMaxCount
                ThermoAll.setSlotName(MainForm.rm.GetString("Thermo"), MainForm.rm.GetString("Thermo"), MainForm.rm.GetString("Thermo"))
                ThermoAll.setHiLoName(MainForm.rm.GetString("Meter_display_low"), MainForm.rm.GetString("Meter_display_Hi"))
                ThermoAll.setAxisTitle(ThermoDataCondition1.BpChartGroupComboBox1.ComboBox1.Text.ToString, 0, 0, 0, 0, T_Para & " (" & T_Unit & ")", 0, 0, 0, 0)
                ThermoAll.setShowP1Para = T_Para
                ThermoAll.setPara1TargetRange(Low, High, T_Para & " " & MainForm.rm.GetString("TargetRange"))
                ' A setting of 128 selects Celsius and any other value selects Fahrenheit. Only
                ' this chart type receives SDate and EDate, so only it uses the span resolved
                ' above.
                If My.Settings.SThermoUnit = 128 Then
                    ThermoAll.ExeQuery(LTParaEnum.Para_Thermo, SDate, EDate, MPUnitEnum.Celsius, T_Unit, True)
                Else
                    ThermoAll.ExeQuery(LTParaEnum.Para_Thermo, SDate, EDate, MPUnitEnum.Fahrenheit, T_Unit, True)
                End If

                ' The chart is added to panel1 before showChart is called on it.
                panel1.Controls.Add(ThermoAll)
                ThermoAll.showChart()
            Case 1
                Dim ThermoByTime As LinearTrendByTime
                ThermoByTime = New LinearTrendByTime(MainForm.sDateFormat, MainForm.sTimeFormat, MainForm.MSChart_color)
                ThermoByTime.Location = New Point(3, 3)

                ThermoByTime.Para1DataList = thermoOutput.retList
                ThermoByTime.setSlotisAll(0)
                ThermoByTime.setSlotName(MainForm.rm.GetString("Thermo"), MainForm.rm.GetString("Thermo"), MainForm.rm.GetString("Thermo"))
                ThermoByTime.setHiLoName(MainForm.rm.GetString("Meter_display_low"), MainForm.rm.GetString("Meter_display_Hi"))
                ThermoByTime.setAxisTitle(ThermoDataCondition1.BpChartGroupComboBox1.ComboBox1.Text.ToString, 0, 0, 0, 0, T_Para & " (" & T_Unit & ")", 0, 0, 0, 0)
                ThermoByTime.setShowP1Para = T_Para
                ' MPTimeTrendEnum.Avg makes the time-of-day view plot averages, labelled with the
                ' RAVG text.
                ThermoByTime.TimeStyle = MPTimeTrendEnum.Avg
                ThermoByTime.setShowAverage = MainForm.rm.GetString("RAVG")

                ThermoByTime.setPara1TargetRange(Low, High, T_Para & " " & MainForm.rm.GetString("TargetRange"))
                ' The same 128 test picks the unit here as in the linear chart.
                If My.Settings.SThermoUnit = 128 Then
                    ThermoByTime.ExeQuery(LTParaEnum.Para_Thermo, MPUnitEnum.Celsius, T_Unit, True, True)
                Else
                    ThermoByTime.ExeQuery(LTParaEnum.Para_Thermo, MPUnitEnum.Fahrenheit, T_Unit, True, True)
                End If

                panel1.Controls.Add(ThermoByTime)
                ThermoByTime.showChart()

            Case 2
                ' The labels run from WeekDay_2 through WeekDay_7 and end with WeekDay_1, and
                ' LinearTrendByWeek receives them in that order.
                Dim pWeekDayStrList As New List(Of String)
                pWeekDayStrList.Add(MainForm.rm.GetString("WeekDay_2"))
                pWeekDayStrList.Add(MainForm.rm.GetString("WeekDay_3"))
                pWeekDayStrList.Add(MainForm.rm.GetString("WeekDay_4"))
                pWeekDayStrList.Add(MainForm.rm.GetString("WeekDay_5"))
                pWeekDayStrList.Add(MainForm.rm.GetString("WeekDay_6"))
                pWeekDayStrList.Add(MainForm.rm.GetString("WeekDay_7"))
                pWeekDayStrList.Add(MainForm.rm.GetString("WeekDay_1"))

                Dim ByWeekDay As LinearTrendByWeek
                ByWeekDay = New LinearTrendByWeek(MainForm.sDateFormat, MainForm.sTimeFormat, MainForm.MSChart_color)

                ByWeekDay.setWeekList = pWeekDayStrList
                ByWeekDay.Location = New Point(3, 3)

                ByWeekDay.Para1DataList = thermoOutput.retList
                ByWeekDay.setSlotisAll(0)
                ByWeekDay.setSlotName(MainForm.rm.GetString("Thermo"), MainForm.rm.GetString("Thermo"), MainForm.rm.GetString("Thermo"))
                ByWeekDay.setHiLoName(MainForm.rm.GetString("Meter_display_low"), MainForm.rm.GetString("Meter_display_Hi"))
                ByWeekDay.setAxisTitle(ThermoDataCondition1.BpChartGroupComboBox1.ComboBox1.Text.ToString, 0, 0, 0, 0, T_Para & " (" & T_Unit & ")", 0, 0, 0, 0)
                ByWeekDay.setShowP1Para = T_Para
                ByWeekDay.setShowAverage = MainForm.rm.GetString("RAVG")

                ByWeekDay.setPara1TargetRange(Low, High, T_Para & " " & MainForm.rm.GetString("TargetRange"))
                ' The unit choice repeats the 128 test used for the other two chart types.
                If My.Settings.SThermoUnit = 128 Then
                    ByWeekDay.ExeQuery(LTParaEnum.Para_Thermo, MPUnitEnum.Celsius, T_Unit, True, True)
                Else
                    ByWeekDay.ExeQuery(LTParaEnum.Para_Thermo, MPUnitEnum.Fahrenheit, T_Unit, True, True)
                End If

                panel1.Controls.Add(ByWeekDay)
                ByWeekDay.showChart()
        End Select
        ' The normal cursor is restored after whichever chart branch ran, or after none.
        Cursor = Cursors.Default
    End Sub
    Private Sub setToolTip()
        TT_BGChartScatter.SetToolTip(PB_OK, MainForm.rm.GetString("Button_Query"))
    End Sub
    Private Sub PB_OK_Click(sender As Object, e As EventArgs)
        ' Focus leaves the filter inputs before ApplyChart reads them and returns to the button
        ' afterwards.
        ThermoDataCondition1.Label4.Focus()
        ApplyChart()
        PB_OK.Focus()
    End Sub

    Private Sub PB_OK_MouseEnter(sender As Object, e As EventArgs)
        ' Hovering shows the Select image, and MouseUp restores that same image because the
        ' pointer is still over the button.
        PB_OK.Image = My.Resources.Button_OK_Select
    End Sub

    Private Sub PB_OK_MouseDown(sender As Object, e As MouseEventArgs)
        ' While pressed, the button shows the Enter image.
        PB_OK.Image = My.Resources.Button_OK_Enter
    End Sub

    Private Sub PB_OK_MouseUp(sender As Object, e As MouseEventArgs)
        PB_OK.Image = My.Resources.Button_OK_Select
    End Sub

    Private Sub PB_OK_MouseLeave(sender As Object, e As EventArgs)
        ' Leaving the button restores the plain image.
        PB_OK.Image = My.Resources.Button_OK
    End Sub
End Class
