' Draws a chart of the current user's stored meter readings inside panel1, using the filters
' picked in BgDataCondition1. On load the filter lists are filled first and then ApplyChart runs;
' the query button runs ApplyChart again. ApplyChart checks the date range and builds a where
' clause from the selections. It fetches rows with findData_MResult and converts them with R2CC.
' It then builds one of three chart controls, chosen by ChartGroupComboBox1, sets it up with
' names, titles, target range and unit, adds it to panel1 and shows it. panel1 is emptied on each
' run, so it holds at most the latest chart.
Imports Teldalor.MeterRecord
Public Class BGChartScatter
    ''' <summary>
    ''' One converter instance serves every ApplyChart call; it turns the fetched DataTable into the
    ''' stTOchart whose retList and i1DayMaxCount feed the charts.
    ''' </summary>
    Dim R2CC As New Record2CarolChart
    ''' <summary>
    ''' Captured once in the constructor, so it reflects the profile that was current when the form
    ''' was created.
    ''' </summary>
    Dim UserName As String = ""
    Public Sub New()
        ' 此為設計工具所需的呼叫。
        InitializeComponent()
        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。
        UserName = dr_Now_UserProfile("UserName").ToString
    End Sub
    ''' <summary>
    ''' The combo boxes must be filled before ApplyChart, because ApplyChart reads their
    ''' SelectedValue and SelectedIndex right away.
    ''' </summary>
    Private Sub BGChart_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BgDataCondition1.addComboBoxData()
        ApplyChart()
        setToolTip()
    End Sub
    ''' <summary>
    ''' Rebuilds the chart from scratch on every call: it validates, queries, converts, then creates
    ''' and shows a new chart control.
    ''' </summary>
    Private Sub ApplyChart()
        Me.Focus()
        ' Iterates over an array copy because disposing a child control removes it from
        ' panel1.Controls, and looping over the live collection would skip items.
        For Each oldChart As Control In panel1.Controls.Cast(Of Control).ToArray() : oldChart.Dispose() : Next
        panel1.Controls.Clear()

        Dim DateFrom As Date
        Dim DateTo As Date
        Dim MeterSlot As Integer
        Dim sCommand As String
        Dim fTargetLow As Single
        Dim fTargetHigh As Single

        ' A CB_Date_Range value of 99 means no date bound; only a bounded choice is validated. On
        ' failure the method returns after the panel has already been cleared, so no chart is
        ' shown.
        If Convert.ToInt16(BgDataCondition1.CB_Date_Range.SelectedValue) <> 99 Then
            If checkTimeRange(BgDataCondition1.DTP_BGFrom.Value().Date, BgDataCondition1.DTP_BGTo.Value().Date) = False Then
                MessageBox.Show(MainForm.rm.GetString("DateRangeWrong"), MainForm.APP_Title)
                Exit Sub
            End If
        End If

        Me.Cursor = Cursors.WaitCursor

        ' .Date drops the time of day, so both bounds are whole days.
        DateFrom = BgDataCondition1.DTP_BGFrom.Value().Date
        DateTo = BgDataCondition1.DTP_BGTo.Value().Date
        MeterSlot = Convert.ToInt32(BgDataCondition1.SlotComboBox1.ComboBox1.SelectedValue())

        ' The clause is built by string concatenation and passed whole to findData_MResult, so
        ' every added piece must start with a space and keep valid syntax.
        sCommand = " where UserNo = " & dr_Now_UserProfile("UserNo").ToString()
        sCommand = sCommand & " and (PParasType = 3 or PParasType = " & ParasType.BG & ")"

        ' A cb_MP_Type value of 99 adds no subtype filter; otherwise the list value is converted
        ' by DB_MP_Convert2_DLL before it is compared with PParasSubType.
        If (Convert.ToInt16(BgDataCondition1.cb_MP_Type.SelectedValue) <> 99) Then
            sCommand = sCommand & " and PParasSubType = " & DB_MP_Convert2_DLL(Convert.ToInt16(BgDataCondition1.cb_MP_Type.SelectedValue))
        End If
        If Convert.ToInt16(BgDataCondition1.CB_Date_Range.SelectedValue) <> 99 Then
            ' Both bounds are inclusive (>= and <=) and use the string form from
            ' DateTime2String_Date.
            sCommand = sCommand & " and MDate >= '" & DateTime2String_Date(DateFrom) & "' and MDate <= '" & DateTime2String_Date(DateTo) & "'"
        End If

        ' A subtype filter on slot is added only when a single slot is picked rather than
        ' MeterSlotType.All.
        If (Convert.ToInt32(BgDataCondition1.SlotComboBox1.ComboBox1.SelectedValue()) <> MeterSlotType.All) Then
            sCommand = sCommand & " and PMeterSlotType = " & Convert.ToInt32(BgDataCondition1.SlotComboBox1.ComboBox1.SelectedValue())
        End If

        ' Rows with PMeterSlotType 3 are always excluded, whatever slot is selected.
        sCommand = sCommand & " and PMeterSlotType != " & 3
        ' Ascending date and time order is needed below, where the first and last rows give the
        ' date span.
        sCommand = sCommand & " Order by MDate Asc,MTime Asc"

        Dim dt As DataTable = findData_MResult(sCommand)

        ' With no date bound, the span comes from the data: for example, rows sorted from an
        ' earliest to a latest MDate give DateFrom = earliest and DateTo = latest. With no rows it
        ' falls back to one month before now through now, and these values keep the time of day.
        If Convert.ToInt16(BgDataCondition1.CB_Date_Range.SelectedValue) = 99 Then
            If (dt.Rows.Count > 0) Then
                DateFrom = string2DateTime_Date(dt.Rows(0)("Mdate").ToString)
                DateTo = string2DateTime_Date(dt.Rows(dt.Rows.Count - 1)("Mdate").ToString)
            Else
                DateFrom = Now.AddMonths(-1)
                DateTo = Now
            End If
        End If

        Dim BG_Record As stTOchart = R2CC.setSource2MP(dt)

        ' The unit name and the parameter name below both depend only on the cb_MP_Type value.
        Dim sUnit As String = getUserSetting_Unit_Name(Convert.ToInt16(BgDataCondition1.cb_MP_Type.SelectedValue))

        ' The panel is emptied again just before a new chart is created, so at most one chart
        ' control is added per run.
        For Each oldChart As Control In panel1.Controls.Cast(Of Control).ToArray() : oldChart.Dispose() : Next
        panel1.Controls.Clear()

        Dim sP1Para As String = getParasTypeName2(ParasType.BG, Convert.ToInt16(BgDataCondition1.cb_MP_Type.SelectedValue))

        ' Both limits start at 0 so they have defined values when passed to getTarget.
        fTargetLow = 0
        fTargetHigh = 0
        getTarget(fTargetLow, fTargetHigh, Convert.ToInt16(BgDataCondition1.cb_MP_Type.SelectedValue))

        ' Index 0 builds the chart over dates, 1 the one by time of day, and 2 the one by weekday;
        ' any other index adds no chart.
        Select Case BgDataCondition1.ChartGroupComboBox1.ComboBox1.SelectedIndex
            Case 0
                Dim SC As New PCLinkMSChart.LinearTrend(MainForm.sDateFormat, MainForm.sTimeFormat, MainForm.MSChart_color)

                SC.Location = New Point(3, 3)
                SC.Para1DataList = BG_Record.retList
                SC.setSlotisAll(MeterSlot)
                ' Only the date-based chart receives the per-day maximum record count from the
                ' converter.
                SC.Para1MaxRecordCountByDate = BG_Record.i1DayMaxCount
                ' Slot names go in the order Gen, AC, PC, and the hi/lo names in the order low,
                ' high.
                SC.setSlotName(New String() {MainForm.rm.GetString("Gen"), MainForm.rm.GetString("AC"), MainForm.rm.GetString("PC")})
                SC.setHiLoName(New String() {MainForm.rm.GetString("Meter_display_low"), MainForm.rm.GetString("Meter_display_Hi")})

                ' One axis is titled with the chart-type text and the other with "name (unit)";
                ' for example, a parameter name P and unit U give "P (U)".
                SC.setAxisTitle(BgDataCondition1.ChartGroupComboBox1.ComboBox1.Text.ToString, 0, 3, 0, 0, sP1Para & " (" & sUnit & ")", 0, 0, 0, 0)
                SC.setAxisTitle_Orientation(PCLinkMSChart.PublicFunction.ChartOrientation.chartVertic, PCLinkMSChart.PublicFunction.ChartOrientation.chartHorizontal0)

                SC.setShowP1Para = sP1Para

                ' Type value 1 labels its range as the normal range; every other type labels it as
                ' the target range.
                If Convert.ToInt16(BgDataCondition1.cb_MP_Type.SelectedValue) = 1 Then
                    SC.setPara1TargetRange(fTargetLow, fTargetHigh, sP1Para & " " & MainForm.rm.GetString("UserProfile_NormalRange"))
                Else
                    SC.setPara1TargetRange(fTargetLow, fTargetHigh, sP1Para & " " & MainForm.rm.GetString("TargetRange"))
                End If

                ' Maps type values 0 to 6 to the chart's parameter and unit. A setting equal to 1
                ' selects mg_dL; any other value selects mmol_L, or umol_L for uric acid. Values
                ' outside 0 to 6, such as 99, run no ExeQuery, yet the chart is still added and
                ' shown.
                Select Case Convert.ToInt16(BgDataCondition1.cb_MP_Type.SelectedValue)
                    Case 0
                        If My.Settings.GlucoseUnit = 1 Then
                            ' Only the date-based chart's ExeQuery takes DateFrom and DateTo, so
                            ' the span worked out above affects only this chart type.
                            SC.ExeQuery(PCLinkMSChart.LTParaEnum.Glucose, DateFrom, DateTo, PCLinkMSChart.MPUnitEnum.mg_dL, sUnit, True)
                        Else
                            SC.ExeQuery(PCLinkMSChart.LTParaEnum.Glucose, DateFrom, DateTo, PCLinkMSChart.MPUnitEnum.mmol_L, sUnit, True)
                        End If
                    Case 1
                        SC.ExeQuery(PCLinkMSChart.LTParaEnum.Ketone, DateFrom, DateTo, PCLinkMSChart.MPUnitEnum.mmol_L, sUnit, True)
                    Case 2
                        If My.Settings.CHOLUnit = 1 Then
                            SC.ExeQuery(PCLinkMSChart.LTParaEnum.Cholesterol, DateFrom, DateTo, PCLinkMSChart.MPUnitEnum.mg_dL, sUnit, True)
                        Else
                            SC.ExeQuery(PCLinkMSChart.LTParaEnum.Cholesterol, DateFrom, DateTo, PCLinkMSChart.MPUnitEnum.mmol_L, sUnit, True)
                        End If
                    Case 3
                        If My.Settings.UAUnit = 1 Then
                            SC.ExeQuery(PCLinkMSChart.LTParaEnum.UricAcid, DateFrom, DateTo, PCLinkMSChart.MPUnitEnum.mg_dL, sUnit, True)
                        Else
                            SC.ExeQuery(PCLinkMSChart.LTParaEnum.UricAcid, DateFrom, DateTo, PCLinkMSChart.MPUnitEnum.umol_L, sUnit, True)
                        End If
                    Case 4
                        SC.ExeQuery(PCLinkMSChart.LTParaEnum.Lactate, DateFrom, DateTo, PCLinkMSChart.MPUnitEnum.mmol_L, sUnit, True)
                    Case 5
                        SC.ExeQuery(PCLinkMSChart.LTParaEnum.Hematocrit, DateFrom, DateTo, PCLinkMSChart.MPUnitEnum.Percent, sUnit, True)
                    Case 6
                        SC.ExeQuery(PCLinkMSChart.LTParaEnum.Hemoglobin, DateFrom, DateTo, PCLinkMSChart.MPUnitEnum.g_dL, sUnit, True)
                End Select

                ' The control is added to panel1 before showChart is called on it.
                panel1.Controls.Add(SC)
                SC.showChart()
            Case 1
                ' The chart by time of day receives no date span in ExeQuery, so it works only
                ' from the retList it was given.
                Dim SCTime As New PCLinkMSChart.LinearTrendByTime(MainForm.sDateFormat, MainForm.sTimeFormat, MainForm.MSChart_color)

                SCTime.Location = New Point(3, 3)
                SCTime.Para1DataList = BG_Record.retList
                SCTime.setSlotisAll(MeterSlot)
                SCTime.setSlotName(New String() {MainForm.rm.GetString("Gen"), MainForm.rm.GetString("AC"), MainForm.rm.GetString("PC")})
                SCTime.setHiLoName(New String() {MainForm.rm.GetString("Meter_display_low"), MainForm.rm.GetString("Meter_display_Hi")})

                SCTime.setAxisTitle(BgDataCondition1.ChartGroupComboBox1.ComboBox1.Text.ToString, 0, 3, 0, 0, sP1Para & " (" & sUnit & ")", 0, 0, 0, 0)
                SCTime.setAxisTitle_Orientation(PCLinkMSChart.PublicFunction.ChartOrientation.chartVertic, PCLinkMSChart.PublicFunction.ChartOrientation.chartHorizontal0)

                SCTime.setShowP1Para = sP1Para
                ' Readings are grouped by hour of the day, with an average line labelled from the
                ' RAVG resource.
                SCTime.TimeStyle = PCLinkMSChart.MPTimeTrendEnum.ByHour
                SCTime.setShowAverage = MainForm.rm.GetString("RAVG")

                If Convert.ToInt16(BgDataCondition1.cb_MP_Type.SelectedValue) = 1 Then
                    SCTime.setPara1TargetRange(fTargetLow, fTargetHigh, sP1Para & " " & MainForm.rm.GetString("UserProfile_NormalRange"))
                Else
                    SCTime.setPara1TargetRange(fTargetLow, fTargetHigh, sP1Para & " " & MainForm.rm.GetString("TargetRange"))
                End If

                Select Case Convert.ToInt16(BgDataCondition1.cb_MP_Type.SelectedValue)
                    Case 0
                        If My.Settings.GlucoseUnit = 1 Then
                            SCTime.ExeQuery(PCLinkMSChart.LTParaEnum.Glucose, PCLinkMSChart.MPUnitEnum.mg_dL, sUnit, True, True)
                        Else
                            SCTime.ExeQuery(PCLinkMSChart.LTParaEnum.Glucose, PCLinkMSChart.MPUnitEnum.mmol_L, sUnit, True, True)
                        End If
                    Case 1
                        SCTime.ExeQuery(PCLinkMSChart.LTParaEnum.Ketone, PCLinkMSChart.MPUnitEnum.mmol_L, sUnit, True, True)
                    Case 2
                        If My.Settings.CHOLUnit = 1 Then
                            SCTime.ExeQuery(PCLinkMSChart.LTParaEnum.Cholesterol, PCLinkMSChart.MPUnitEnum.mg_dL, sUnit, True, True)
                        Else
                            SCTime.ExeQuery(PCLinkMSChart.LTParaEnum.Cholesterol, PCLinkMSChart.MPUnitEnum.mmol_L, sUnit, True, True)
                        End If
                    Case 3
                        If My.Settings.UAUnit = 1 Then
                            SCTime.ExeQuery(PCLinkMSChart.LTParaEnum.UricAcid, PCLinkMSChart.MPUnitEnum.mg_dL, sUnit, True, True)
                        Else
                            SCTime.ExeQuery(PCLinkMSChart.LTParaEnum.UricAcid, PCLinkMSChart.MPUnitEnum.umol_L, sUnit, True, True)
                        End If
                    Case 4
                        SCTime.ExeQuery(PCLinkMSChart.LTParaEnum.Lactate, PCLinkMSChart.MPUnitEnum.mmol_L, sUnit, True, True)
                    Case 5
                        SCTime.ExeQuery(PCLinkMSChart.LTParaEnum.Hematocrit, PCLinkMSChart.MPUnitEnum.Percent, sUnit, True, True)
                    Case 6
                        SCTime.ExeQuery(PCLinkMSChart.LTParaEnum.Hemoglobin, PCLinkMSChart.MPUnitEnum.g_dL, sUnit, True, True)
                End Select

                panel1.Controls.Add(SCTime)
                SCTime.showChart()
            Case 2
                ' The weekday names run from WeekDay_2 through WeekDay_7 and end with WeekDay_1,
                ' so WeekDay_1 is always the last entry.
                Dim WeekList As New List(Of String)
                WeekList.Add(MainForm.rm.GetString("WeekDay_2"))
                WeekList.Add(MainForm.rm.GetString("WeekDay_3"))
                WeekList.Add(MainForm.rm.GetString("WeekDay_4"))
                WeekList.Add(MainForm.rm.GetString("WeekDay_5"))
                WeekList.Add(MainForm.rm.GetString("WeekDay_6"))
                WeekList.Add(MainForm.rm.GetString("WeekDay_7"))
                WeekList.Add(MainForm.rm.GetString("WeekDay_1"))

                Dim SCWeek As New PCLinkMSChart.LinearTrendByWeek(MainForm.sDateFormat, MainForm.sTimeFormat, MainForm.MSChart_color)
                ' The week list is set right after construction, before the data and query calls.
                SCWeek.setWeekList = WeekList

                SCWeek.Location = New Point(3, 3)
                SCWeek.Para1DataList = BG_Record.retList
                SCWeek.setSlotisAll(MeterSlot)
                SCWeek.setSlotName(New String() {MainForm.rm.GetString("Gen"), MainForm.rm.GetString("AC"), MainForm.rm.GetString("PC")})
                SCWeek.setHiLoName(New String() {MainForm.rm.GetString("Meter_display_low"), MainForm.rm.GetString("Meter_display_Hi")})

                SCWeek.setAxisTitle(BgDataCondition1.ChartGroupComboBox1.ComboBox1.Text.ToString, 0, 3, 0, 0, sP1Para & " (" & sUnit & ")", 0, 0, 0, 0)
                SCWeek.setAxisTitle_Orientation(PCLinkMSChart.PublicFunction.ChartOrientation.chartVertic, PCLinkMSChart.PublicFunction.ChartOrientation.chartHorizontal0)

                SCWeek.setShowP1Para = sP1Para
                SCWeek.setShowAverage = MainForm.rm.GetString("RAVG")

                If Convert.ToInt16(BgDataCondition1.cb_MP_Type.SelectedValue) = 1 Then
                    SCWeek.setPara1TargetRange(fTargetLow, fTargetHigh, sP1Para & " " & MainForm.rm.GetString("UserProfile_NormalRange"))
                Else
                    SCWeek.setPara1TargetRange(fTargetLow, fTargetHigh, sP1Para & " " & MainForm.rm.GetString("TargetRange"))
                End If

                Select Case Convert.ToInt16(BgDataCondition1.cb_MP_Type.SelectedValue)
                    Case 0
                        If My.Settings.GlucoseUnit = 1 Then
                            SCWeek.ExeQuery(PCLinkMSChart.LTParaEnum.Glucose, PCLinkMSChart.MPUnitEnum.mg_dL, sUnit, True, True)
                        Else
                            SCWeek.ExeQuery(PCLinkMSChart.LTParaEnum.Glucose, PCLinkMSChart.MPUnitEnum.mmol_L, sUnit, True, True)
                        End If
                    Case 1
                        SCWeek.ExeQuery(PCLinkMSChart.LTParaEnum.Ketone, PCLinkMSChart.MPUnitEnum.mmol_L, sUnit, True, True)
                    Case 2
                        If My.Settings.CHOLUnit = 1 Then
                            SCWeek.ExeQuery(PCLinkMSChart.LTParaEnum.Cholesterol, PCLinkMSChart.MPUnitEnum.mg_dL, sUnit, True, True)
                        Else
                            SCWeek.ExeQuery(PCLinkMSChart.LTParaEnum.Cholesterol, PCLinkMSChart.MPUnitEnum.mmol_L, sUnit, True, True)
                        End If
                    Case 3
                        If My.Settings.UAUnit = 1 Then
                            SCWeek.ExeQuery(PCLinkMSChart.LTParaEnum.UricAcid, PCLinkMSChart.MPUnitEnum.mg_dL, sUnit, True, True)
                        Else
                            SCWeek.ExeQuery(PCLinkMSChart.LTParaEnum.UricAcid, PCLinkMSChart.MPUnitEnum.umol_L, sUnit, True, True)
                        End If
                    Case 4
                        SCWeek.ExeQuery(PCLinkMSChart.LTParaEnum.Lactate, PCLinkMSChart.MPUnitEnum.mmol_L, sUnit, True, True)
                    Case 5
                        SCWeek.ExeQuery(PCLinkMSChart.LTParaEnum.Hematocrit, PCLinkMSChart.MPUnitEnum.Percent, sUnit, True, True)
                    Case 6
                        SCWeek.ExeQuery(PCLinkMSChart.LTParaEnum.Hemoglobin, PCLinkMSChart.MPUnitEnum.g_dL, sUnit, True, True)
                End Select

                panel1.Controls.Add(SCWeek)
                SCWeek.showChart()
        End Select

        ' The cursor is reset only on this normal path; the early return for a bad range happens
        ' before the wait cursor is set.
        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Sets only the query button's caption from the resource manager.
    ''' </summary>
    Private Sub setToolTip()
        btnOK.Text = MainForm.rm.GetString("Button_Query")
    End Sub

    Private Sub PB_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Focus moves to Label3 before ApplyChart reads the filters and returns to btnOK
        ' afterwards.
        BgDataCondition1.Label3.Focus()
        ApplyChart()
        btnOK.Focus()
    End Sub
    ''' <summary>
    ''' Mouse down shows the selected image; enter, leave and up all restore the normal image.
    ''' </summary>
    Private Sub btn_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnOK.MouseDown
        DirectCast(sender, Button).BackgroundImage = My.Resources.MSG_Button_Select
    End Sub
    Private Sub btn_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.MouseEnter
        DirectCast(sender, Button).BackgroundImage = My.Resources.MSG_Button
    End Sub
    Private Sub btn_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.MouseLeave
        DirectCast(sender, Button).BackgroundImage = My.Resources.MSG_Button
    End Sub
    Private Sub btn_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnOK.MouseUp
        DirectCast(sender, Button).BackgroundImage = My.Resources.MSG_Button
    End Sub
End Class
