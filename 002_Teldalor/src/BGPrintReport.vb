' Builds a printable measurement report for the signed-in user from the filters on
' BgDataCondition1. When the query button is clicked, PB_OK_Click checks the date range and then
' calls getChart twice. The first call sorts old to new and supplies the chart image. The second
' sorts new to old and supplies the rows for the detail table. The image bytes and the formatted
' rows go into a DataSet that feeds a BGReport, which also gets profile, target, per-group
' statistics and localized caption parameters and is then shown in a modal viewer. getChart reads
' the filter controls afresh on every call, so both calls see the same selection as long as
' nothing changes between them.
Imports System.Math
Imports Teldalor.Report
Imports PCLinkMSChart
Imports PCLinkMSChart.PublicFunction

Partial Public Class BGPrintReport

    ''' <summary>
    ''' On load, the condition control's combo boxes are filled before the button caption is set, so
    ''' the filters have choices before the first query can run.
    ''' </summary>
    Private Sub BGPrintReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        BgDataCondition1.addComboBoxData()

        Call setToolTip()
    End Sub

    ''' <summary>
    ''' Despite the name, only the OK button's text is set here, using the main form's resource
    ''' manager.
    ''' </summary>
    Private Sub setToolTip()
        btnOK.Text = MainForm.Default.rm.GetString("Button_Query")
    End Sub

    ''' <summary>
    ''' Queries the measurement rows that match the current filters and hands them back through the
    ''' ByRef findData. It then renders one of three chart kinds and returns that chart's image
    ''' bytes. old2new sets the sort order and decides which end of the result supplies the chart's
    ''' start and end dates. On any exception it shows the message and returns Nothing, and findData
    ''' keeps whatever it held when the failure happened.
    ''' </summary>
    Function getChart(ByRef findData As DataTable, ByVal old2new As Boolean) As Byte()
        Dim oConvert As New Record2CarolChart

        Dim forData() As Byte = Nothing
        Dim chartFromDate As DateTime
        Dim chartEndDate As DateTime

        Try
            '----------------------------圖表用------------------------------------------
            chartFromDate = BgDataCondition1.DTP_BGFrom.Value.Date
            chartEndDate = BgDataCondition1.DTP_BGTo.Value.Date

            ' qrySlot is the raw slot combo value, later passed to each chart's setSlotisAll.
            Dim qrySlot As Integer = Convert.ToInt32(BgDataCondition1.SlotComboBox1.ComboBox1.SelectedValue)

            ' Every filter below appends " and ..." to this base clause, so it must come first.
            ' The base always limits rows to the current profile's UserNo and to parameter type 3
            ' or the BG type.
            Dim wherePhrase As String = " where UserNo = " & PublicFunction.dr_Now_UserProfile("UserNo").ToString & " and (PParasType = 3 or PParasType = " & PublicFunction.ParasType.BG & ")"

            ' The value 99 means "all" and skips the filter. Otherwise the combo value is passed
            ' through DB_MP_Convert2_DLL before it is compared with PParasSubType, so the combo
            ' numbering and the stored subtype codes are not used interchangeably.
            If Convert.ToInt16(BgDataCondition1.cb_MP_Type.SelectedValue) <> 99 Then '等於99代表選ALL
                wherePhrase &= " and PParasSubType = " & PublicFunction.DB_MP_Convert2_DLL(Convert.ToInt16(BgDataCondition1.cb_MP_Type.SelectedValue))

            End If

            If Convert.ToInt16(BgDataCondition1.CB_Date_Range.SelectedValue) <> 99 Then '等於99代表選ALL
                ' Both bounds are inclusive and are compared as strings in the format
                ' DateTime2String_Date produces. The comparison only works while that format sorts
                ' in date order.
                wherePhrase &= " and MDate >= '" & PublicFunction.DateTime2String_Date(chartFromDate) & "' and MDate <= '" & PublicFunction.DateTime2String_Date(chartEndDate) & "'"
            End If

            ' No slot filter is added when the All slot is chosen.
            If Convert.ToInt32(BgDataCondition1.SlotComboBox1.ComboBox1.SelectedValue) <> PublicFunction.MeterSlotType.All Then
                wherePhrase &= " and PMeterSlotType = " & Convert.ToInt32(BgDataCondition1.SlotComboBox1.ComboBox1.SelectedValue)
            End If

            ' Slot type 3 is excluded whatever slot is chosen. PB_OK_Click also skips slot 3 rows
            ' when it builds the detail table.
            wherePhrase &= " and PMeterSlotType != " & 3

            ' Both date and time are sorted, so readings on the same day stay in time order. The
            ' chart call uses ascending order and the table call uses descending order.
            If old2new Then
                wherePhrase &= " Order by MDate Asc,MTime Asc"
            Else
                wherePhrase &= " Order by MDate Desc,MTime Desc"
            End If


            ' The fully built clause, including its ORDER BY, is passed to findData_MResult, and
            ' the returned table is what the caller receives through findData.
            findData = PublicFunction.findData_MResult(wherePhrase)

            ' With the range set to all there are no picker bounds, so the span is taken from the
            ' data itself. In ascending order the first row gives the start and the last row gives
            ' the end; descending order swaps them. For example, ascending rows dated the 3rd
            ' through the 20th give a span from the 3rd to the 20th. With no rows, the span runs
            ' from one month before now up to now, and these two values keep their time of day.
            If Convert.ToInt16(BgDataCondition1.CB_Date_Range.SelectedValue) = 99 Then '等於99代表選ALL
                If findData.Rows.Count > 0 Then
                    If old2new Then
                        chartFromDate = PublicFunction.string2DateTime_Date(findData.Rows(0)("Mdate").ToString)
                        chartEndDate = PublicFunction.string2DateTime_Date(findData.Rows(findData.Rows.Count - 1)("Mdate").ToString)

                    Else
                        chartFromDate = PublicFunction.string2DateTime_Date(findData.Rows(findData.Rows.Count - 1)("Mdate").ToString)
                        chartEndDate = PublicFunction.string2DateTime_Date(findData.Rows(0)("Mdate").ToString)

                    End If
                Else
                    chartFromDate = DateTime.Now.AddMonths(-1)
                    chartEndDate = DateTime.Now
                End If
            End If

            ' setSource2MP turns the rows into chart input. retList feeds every chart kind, while
            ' i1DayMaxCount is used only by the plain linear trend.
            Dim stChartData As stTOchart = oConvert.setSource2MP(findData)

            ' The unit name, parameter name and target band all depend on the selected measurement
            ' type. getTarget fills Ftarget and Ltarget through its arguments; both start at 0 in
            ' case nothing is written.
            Dim unitName As String = PublicFunction.getUserSetting_Unit_Name(Convert.ToInt16(BgDataCondition1.cb_MP_Type.SelectedValue))
            Dim paraName As String = PublicFunction.getParasTypeName2(PublicFunction.ParasType.BG, Convert.ToInt16(BgDataCondition1.cb_MP_Type.SelectedValue))
            Dim Ftarget As Single = 0
            Dim Ltarget As Single = 0
            PublicFunction.getTarget(Ftarget, Ltarget, Convert.ToInt16(BgDataCondition1.cb_MP_Type.SelectedValue))

            ' The chart kind comes from the chart combo's index: 0 is a trend across the chosen
            ' dates, 1 groups readings by hour of day, and 2 groups them by weekday. Any other
            ' index builds no chart, and forData stays Nothing.
            Select Case BgDataCondition1.ChartGroupComboBox1.ComboBox1.SelectedIndex

                Case 0 '折線圖
                    ' Only this chart kind passes chartFromDate and chartEndDate to ExeQuery, so
                    ' the span worked out above affects this case alone.
                    Dim folChart As New LinearTrend(MainForm.sDateFormat, MainForm.sTimeFormat, MainForm.MSChart_color)
                    folChart.Location = New System.Drawing.Point(3, 3)
                    folChart.Para1DataList = stChartData.retList
                    folChart.setSlotisAll(qrySlot)

                    ' Gives the chart the highest number of readings on any single day, as counted
                    ' by setSource2MP.
                    folChart.Para1MaxRecordCountByDate = stChartData.i1DayMaxCount

                    ' Slot names are passed in the order Gen, AC, PC, and all three chart kinds
                    ' use the same order.
                    folChart.setSlotName(New String() {MainForm.Default.rm.GetString("Gen"), MainForm.Default.rm.GetString("AC"), MainForm.Default.rm.GetString("PC")})
                    folChart.setHiLoName(New String() {MainForm.Default.rm.GetString("Meter_display_low"), MainForm.Default.rm.GetString("Meter_display_Hi")})
                    ' The chart combo's text becomes one axis title and "parameter (unit)" the
                    ' other. The numeric arguments are passed through unchanged, as they are in
                    ' all three cases.
                    folChart.setAxisTitle(BgDataCondition1.ChartGroupComboBox1.ComboBox1.Text.ToString, 0, 3, 0, 0, paraName & " (" & unitName & ")", 0, 0, 0, 0)
                    folChart.setAxisTitle_Orientation(PCLinkMSChart.PublicFunction.ChartOrientation.chartVertic, PCLinkMSChart.PublicFunction.ChartOrientation.chartHorizontal0)
                    folChart.setShowP1Para = paraName  '要畫限範用的線才做
                    folChart.setPara1TargetRange(Ftarget, Ltarget, paraName & " " & MainForm.Default.rm.GetString("TargetRange"))


                    ' The selected type chooses the parameter enum and its unit. For BG, CHOL and
                    ' UA, a settings flag of 1 selects mg/dL, and any other value selects the
                    ' alternative unit shown. This mapping is repeated in all three chart kinds,
                    ' so a change to one case must be made in each.
                    Select Case Convert.ToInt16(BgDataCondition1.cb_MP_Type.SelectedValue)
                        Case 0 'BG
                            If My.Settings.GlucoseUnit = 1 Then
                                folChart.ExeQuery(LTParaEnum.Glucose, chartFromDate, chartEndDate, MPUnitEnum.mg_dL, unitName, True)
                            Else
                                folChart.ExeQuery(LTParaEnum.Glucose, chartFromDate, chartEndDate, MPUnitEnum.mmol_L, unitName, True)
                            End If

                        Case 1 'KET
                            folChart.ExeQuery(LTParaEnum.Ketone, chartFromDate, chartEndDate, MPUnitEnum.mmol_L, unitName, True)
                        Case 2 'CHOL
                            If My.Settings.CHOLUnit = 1 Then
                                folChart.ExeQuery(LTParaEnum.Cholesterol, chartFromDate, chartEndDate, MPUnitEnum.mg_dL, unitName, True)
                            Else
                                folChart.ExeQuery(LTParaEnum.Cholesterol, chartFromDate, chartEndDate, MPUnitEnum.mmol_L, unitName, True)

                            End If

                        Case 3 'UA
                            If My.Settings.UAUnit = 1 Then
                                folChart.ExeQuery(LTParaEnum.UricAcid, chartFromDate, chartEndDate, MPUnitEnum.mg_dL, unitName, True)
                            Else
                                folChart.ExeQuery(LTParaEnum.UricAcid, chartFromDate, chartEndDate, MPUnitEnum.umol_L, unitName, True)
                            End If
                        Case 4 'HGB
                            folChart.ExeQuery(LTParaEnum.Lactate, chartFromDate, chartEndDate, MPUnitEnum.mmol_L, unitName, True)
                        Case 5 'BP
                            '收縮壓/舒張壓 心跳
                            folChart.ExeQuery(LTParaEnum.Hematocrit, chartFromDate, chartEndDate, MPUnitEnum.Percent, unitName, True)
                        Case 6 '血氧
                            '含氧 心跳
                            folChart.ExeQuery(LTParaEnum.Hemoglobin, chartFromDate, chartEndDate, MPUnitEnum.g_dL, unitName, True)

                    End Select

                    '----------------------------最後才轉檔-------------------------------------------------------
                    folChart.showChart()
                    ' The image is read after showChart and before Dispose, because the chart
                    ' control is not used again once it is disposed.
                    forData = folChart.getImage
                    folChart.Dispose()
                    '----------------------------最後才轉檔-------------------------------------------------------

                Case 1  '折線圖(按時間為主)

                    ' Hour-of-day chart: TimeStyle is set to ByHour and an average line captioned
                    ' with the RAVG text is switched on. Its ExeQuery takes no dates and instead
                    ' gets two extra True flags.
                    Dim folChart As New LinearTrendByTime(MainForm.sDateFormat, MainForm.sTimeFormat, MainForm.MSChart_color)
                    folChart.Location = New System.Drawing.Point(3, 3)
                    folChart.Para1DataList = stChartData.retList
                    folChart.setSlotisAll(qrySlot)
                    folChart.setSlotName(New String() {MainForm.Default.rm.GetString("Gen"), MainForm.Default.rm.GetString("AC"), MainForm.Default.rm.GetString("PC")})
                    folChart.setHiLoName(New String() {MainForm.Default.rm.GetString("Meter_display_low"), MainForm.Default.rm.GetString("Meter_display_Hi")})
                    folChart.setAxisTitle(BgDataCondition1.ChartGroupComboBox1.ComboBox1.Text.ToString, 0, 3, 0, 0, paraName & " (" & unitName & ")", 0, 0, 0, 0)
                    folChart.setAxisTitle_Orientation(PCLinkMSChart.PublicFunction.ChartOrientation.chartVertic, PCLinkMSChart.PublicFunction.ChartOrientation.chartHorizontal0)
                    folChart.setShowP1Para = paraName  '要畫限範用的線才做
                    folChart.TimeStyle = PCLinkMSChart.MPTimeTrendEnum.ByHour
                    folChart.setShowAverage = MainForm.Default.rm.GetString("RAVG")
                    folChart.setPara1TargetRange(Ftarget, Ltarget, paraName & " " & MainForm.Default.rm.GetString("TargetRange"))

                    Select Case Convert.ToInt16(BgDataCondition1.cb_MP_Type.SelectedValue)
                        Case 0 'BG
                            If My.Settings.GlucoseUnit = 1 Then
                                folChart.ExeQuery(LTParaEnum.Glucose, MPUnitEnum.mg_dL, unitName, True, True)
                            Else
                                folChart.ExeQuery(LTParaEnum.Glucose, MPUnitEnum.mmol_L, unitName, True, True)
                            End If
                        Case 1 'KET

                            folChart.ExeQuery(LTParaEnum.Ketone, MPUnitEnum.mmol_L, unitName, True, True)
                        Case 2 'CHOL
                            If My.Settings.CHOLUnit = 1 Then
                                folChart.ExeQuery(LTParaEnum.Cholesterol, MPUnitEnum.mg_dL, unitName, True, True)
                            Else
                                folChart.ExeQuery(LTParaEnum.Cholesterol, MPUnitEnum.mmol_L, unitName, True, True)

                            End If
                        Case 3 'UA
                            If My.Settings.UAUnit = 1 Then
                                folChart.ExeQuery(LTParaEnum.UricAcid, MPUnitEnum.mg_dL, unitName, True, True)
                            Else
                                folChart.ExeQuery(LTParaEnum.UricAcid, MPUnitEnum.umol_L, unitName, True, True)
                            End If
                        Case 4 'HGB
                            folChart.ExeQuery(LTParaEnum.Lactate, MPUnitEnum.mmol_L, unitName, True, True)
                        Case 5 'BP
                            '收縮壓/舒張壓 心跳
                            folChart.ExeQuery(LTParaEnum.Hematocrit, MPUnitEnum.Percent, unitName, True, True)
                        Case 6 '血氧
                            '含氧 心跳
                            folChart.ExeQuery(LTParaEnum.Hemoglobin, MPUnitEnum.g_dL, unitName, True, True)
                    End Select

                    folChart.showChart()
                    forData = folChart.getImage
                    folChart.Dispose()

                Case 2
                    ' The weekday labels are added from WeekDay_2 through WeekDay_7 and then
                    ' WeekDay_1, so the key numbered 1 comes last in the list handed to
                    ' setWeekList.
                    Dim oDayOfWeekList As New List(Of String)

                    oDayOfWeekList.Add(MainForm.Default.rm.GetString("WeekDay_2"))
                    oDayOfWeekList.Add(MainForm.Default.rm.GetString("WeekDay_3"))
                    oDayOfWeekList.Add(MainForm.Default.rm.GetString("WeekDay_4"))
                    oDayOfWeekList.Add(MainForm.Default.rm.GetString("WeekDay_5"))
                    oDayOfWeekList.Add(MainForm.Default.rm.GetString("WeekDay_6"))
                    oDayOfWeekList.Add(MainForm.Default.rm.GetString("WeekDay_7"))
                    oDayOfWeekList.Add(MainForm.Default.rm.GetString("WeekDay_1"))

                    ' The weekday chart is set up the same way as the hour chart but without
                    ' TimeStyle. It also receives the weekday caption list before its data.
                    Dim folChart As New LinearTrendByWeek(MainForm.sDateFormat, MainForm.sTimeFormat, MainForm.MSChart_color)
                    folChart.setWeekList = oDayOfWeekList
                    folChart.Location = New System.Drawing.Point(3, 3)
                    folChart.Para1DataList = stChartData.retList
                    folChart.setSlotisAll(qrySlot)
                    folChart.setSlotName(New String() {MainForm.Default.rm.GetString("Gen"), MainForm.Default.rm.GetString("AC"), MainForm.Default.rm.GetString("PC")})
                    folChart.setHiLoName(New String() {MainForm.Default.rm.GetString("Meter_display_low"), MainForm.Default.rm.GetString("Meter_display_Hi")})
                    folChart.setAxisTitle(BgDataCondition1.ChartGroupComboBox1.ComboBox1.Text.ToString, 0, 3, 0, 0, paraName & " (" & unitName & ")", 0, 0, 0, 0)
                    folChart.setAxisTitle_Orientation(PCLinkMSChart.PublicFunction.ChartOrientation.chartVertic, PCLinkMSChart.PublicFunction.ChartOrientation.chartHorizontal0)
                    folChart.setShowP1Para = paraName  '要畫限範用的線才做
                    folChart.setShowAverage = MainForm.Default.rm.GetString("RAVG")
                    folChart.setPara1TargetRange(Ftarget, Ltarget, paraName & " " & MainForm.Default.rm.GetString("TargetRange"))

                    Select Case Convert.ToInt16(BgDataCondition1.cb_MP_Type.SelectedValue)
                        Case 0 'BG
                            If My.Settings.GlucoseUnit = 1 Then
                                folChart.ExeQuery(LTParaEnum.Glucose, MPUnitEnum.mg_dL, unitName, True, True)
                            Else
                                folChart.ExeQuery(LTParaEnum.Glucose, MPUnitEnum.mmol_L, unitName, True, True)
                            End If
                        Case 1 'KET

                            folChart.ExeQuery(LTParaEnum.Ketone, MPUnitEnum.mmol_L, unitName, True, True)
                        Case 2 'CHOL
                            If My.Settings.CHOLUnit = 1 Then
                                folChart.ExeQuery(LTParaEnum.Cholesterol, MPUnitEnum.mg_dL, unitName, True, True)
                            Else
                                folChart.ExeQuery(LTParaEnum.Cholesterol, MPUnitEnum.mmol_L, unitName, True, True)

                            End If
                        Case 3 'UA
                            If My.Settings.UAUnit = 1 Then
                                folChart.ExeQuery(LTParaEnum.UricAcid, MPUnitEnum.mg_dL, unitName, True, True)
                            Else
                                folChart.ExeQuery(LTParaEnum.UricAcid, MPUnitEnum.umol_L, unitName, True, True)
                            End If
                        Case 4 'HGB
                            folChart.ExeQuery(LTParaEnum.Lactate, MPUnitEnum.mmol_L, unitName, True, True)
                        Case 5 'BP
                            '收縮壓/舒張壓 心跳
                            folChart.ExeQuery(LTParaEnum.Hematocrit, MPUnitEnum.Percent, unitName, True, True)
                        Case 6 '血氧
                            '含氧 心跳
                            folChart.ExeQuery(LTParaEnum.Hemoglobin, MPUnitEnum.g_dL, unitName, True, True)
                    End Select

                    folChart.showChart()
                    forData = folChart.getImage
                    folChart.Dispose()

            End Select


            ' This is Nothing if the chart combo index matched none of the three cases.
            Return forData

        Catch ex As Exception
            ' The error is only shown to the user. Callers still get Nothing back and carry on.
            MessageBox.Show(ex.Message)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Handles the query click: checks the date range, builds the DataSet with an image table and a
    ''' detail table, fills every report parameter, and shows the report modally. The whole run is
    ''' synchronous, and the wait cursor stays on until the parameters are set.
    ''' </summary>
    Private Sub PB_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Focus is moved off the entry controls before validation as well, so the range check
        ' reads values that have already been committed.
        BgDataCondition1.Label3.Focus()
        ' The range check is skipped when the range is set to all (99), because the pickers are
        ' not used then.
        If Convert.ToInt16(BgDataCondition1.CB_Date_Range.SelectedValue) <> 99 Then

            ' If checkTimeRange rejects the picked pair, a localized message is shown and nothing
            ' is queried.
            If PublicFunction.checkTimeRange(BgDataCondition1.DTP_BGFrom.Value.Date, BgDataCondition1.DTP_BGTo.Value.Date) = False Then
                MessageBox.Show(MainForm.Default.rm.GetString("DateRangeWrong"), MainForm.APP_Title)
                Exit Sub
            End If
        End If

        Dim userDataTable As DataTable = Nothing
        BgDataCondition1.Label3.Focus() '讓要輸入的TextBox不在有焦點.這樣才可以觸發Change
        Me.Cursor = Cursors.WaitCursor
        Dim ds As New DataSet

        ' The report reads tables by name. "Images" holds one row with one byte-array column that
        ' carries the chart image.
        ds.Tables.Add("Images")


        ds.Tables(0).Columns.Add("img", Type.GetType("System.Byte[]"))
        Dim dr As DataRow = ds.Tables(0).NewRow
        ' The first call sorts old to new for the chart. The rows it returns are dropped, because
        ' userDataTable is reset just below.
        dr(0) = getChart(userDataTable, True)  '第一張圖用舊-->新的


        ds.Tables(0).Rows.Add(dr)
        '----------------------------圖表用------------------------------------------
        userDataTable = Nothing
        ' The second call exists only to fetch rows in newest-first order for the table. Its chart
        ' image is rendered again and then discarded. If this call fails, userDataTable can still
        ' be Nothing, and the row loop is skipped.
        getChart(userDataTable, False)

        ds.Tables.Add("MPDataResult")
        ' Seven string columns are added. Their order must match the index assignments dr_MR(0) to
        ' dr_MR(6) below.
        ds.Tables(1).Columns.Add("MR_Date", Type.GetType("System.String"))
        ds.Tables(1).Columns.Add("MR_Time", Type.GetType("System.String"))
        ds.Tables(1).Columns.Add("MR_ParaType", Type.GetType("System.String"))
        ds.Tables(1).Columns.Add("MR_ParaValue", Type.GetType("System.String"))
        ds.Tables(1).Columns.Add("MR_SecondValue", Type.GetType("System.String"))
        ds.Tables(1).Columns.Add("MR_Slot", Type.GetType("System.String"))
        ds.Tables(1).Columns.Add("MR_Note", Type.GetType("System.String"))

        ' The measurement type combo's display text is used as the report title prefix and the
        ' target caption prefix.
        Dim subTitle As String = BgDataCondition1.cb_MP_Type.Text

        If userDataTable IsNot Nothing Then
            For Each drow As DataRow In userDataTable.Rows
                ' Rows with slot type 3 are left out of the table. This matches the slot filter in
                ' getChart.
                If Convert.ToInt16(drow("PMeterSlotType")) <> 3 Then '未知的不要show出來

                    Dim sMDate As String = String.Empty
                    Dim sMTime As String = String.Empty
                    Dim sParasType As String = String.Empty
                    Dim sParaValue As String = String.Empty
                    Dim s2ndParaValue As String = String.Empty
                    Dim sSlots As String = String.Empty
                    Dim sNote As String = String.Empty

                    sMDate = PublicFunction.DateFormat(drow("MDate").ToString, MainForm.sDateFormat)
                    sMTime = PublicFunction.TimeFormat(drow("MTime").ToString, MainForm.sTimeFormat)
                    sParasType = PublicFunction.getParasTypeName(Convert.ToInt16(drow("PParasType")), Convert.ToInt16(drow("PParasSubType")))


                    ' A status of 0 means a real reading, formatted by MP_Value from the meter
                    ' number, subtype and first value. A status of 1 or 2 shows the localized low
                    ' or high label instead. Any other status leaves the cell empty.
                    If Convert.ToInt16(drow("PMeasuredStatus")) = 0 Then
                        sParaValue = PublicFunction.MP_Value(drow("MeterNo").ToString, drow("PParasSubType").ToString, drow("PValue1"), CType(Convert.ToInt16(drow("PParasType").ToString), PublicFunction.ParasType))
                    ElseIf Convert.ToInt16(drow("PMeasuredStatus")) = 1 Then
                        sParaValue = MainForm.Default.rm.GetString("Meter_display_low")
                    ElseIf Convert.ToInt16(drow("PMeasuredStatus")) = 2 Then
                        sParaValue = MainForm.Default.rm.GetString("Meter_display_Hi")
                    End If

                    ' The second value follows the same status rules using SMPType and SValue1.
                    ' The parameter type passed in is still the primary PParasType.
                    If Convert.ToInt16(drow("SMeasuredStatus")) = 0 Then
                        s2ndParaValue = PublicFunction.MP_Value(drow("MeterNo").ToString, drow("SMPType").ToString, drow("SValue1"), CType(Convert.ToInt16(drow("PParasType").ToString), PublicFunction.ParasType))
                    ElseIf Convert.ToInt16(drow("SMeasuredStatus")) = 1 Then
                        s2ndParaValue = MainForm.Default.rm.GetString("Meter_display_low")
                    ElseIf Convert.ToInt16(drow("SMeasuredStatus")) = 2 Then
                        s2ndParaValue = MainForm.Default.rm.GetString("Meter_display_Hi")
                    End If

                    ' The slot code is turned into its localized name, and the note is copied as
                    ' stored.
                    sSlots = PublicFunction.MeterSlotType2Lang(Convert.ToInt16(drow("PMeterSlotType")))
                    sNote = drow("Note").ToString

                    Dim dr_MR As DataRow = ds.Tables(1).NewRow
                    dr_MR(0) = sMDate
                    dr_MR(1) = sMTime
                    dr_MR(2) = sParasType
                    dr_MR(3) = sParaValue
                    dr_MR(4) = s2ndParaValue
                    dr_MR(5) = sSlots
                    dr_MR(6) = sNote
                    ds.Tables(1).Rows.Add(dr_MR)

                End If
            Next
        End If

        '----------------------------最後才轉檔-------------------------------------------------
        Dim reportCrystal As Report.BGReport

        ' The four groups of count, average, max, min and standard deviation strings receive their
        ' values from the MPreportValue call further down and are only read after it.
        Dim iTotalCount As Integer

        Dim sN1 As String
        Dim sAVG1 As String
        Dim sMAX1 As String
        Dim sMIN1 As String
        Dim sSD1 As String

        Dim sN2 As String
        Dim sAVG2 As String
        Dim sMAX2 As String
        Dim sMIN2 As String
        Dim sSD2 As String

        Dim sN3 As String
        Dim sAVG3 As String
        Dim sMAX3 As String
        Dim sMIN3 As String
        Dim sSD3 As String

        Dim sN4 As String
        Dim sAVG4 As String
        Dim sMAX4 As String
        Dim sMIN4 As String
        Dim sSD4 As String

        reportCrystal = New Report.BGReport

        ' The data source is attached first, and all parameters are set afterwards on the same
        ' report object.
        reportCrystal.SetDataSource(ds)
        reportCrystal.SetParameterValue("ReportTitle", subTitle & " " & MainForm.Default.rm.GetString("Report"))
        reportCrystal.SetParameterValue("UserID", PublicFunction.dr_Now_UserProfile("UserID").ToString)
        reportCrystal.SetParameterValue("UserName", PublicFunction.dr_Now_UserProfile("UserName").ToString)
        reportCrystal.SetParameterValue("Birthday", PublicFunction.DateFormat(PublicFunction.dr_Now_UserProfile("Birthday").ToString, MainForm.sDateFormat))

        ' A stored gender of "0" prints the male label, and any other value prints the female
        ' label.
        If PublicFunction.dr_Now_UserProfile("Gender").ToString = "0" Then
            reportCrystal.SetParameterValue("Sex", MainForm.Default.rm.GetString("Sex_M"))
        Else
            reportCrystal.SetParameterValue("Sex", MainForm.Default.rm.GetString("Sex_F"))
        End If

        ' When SHeightUnit is 512, the stored height is printed as is with the cm caption. Any
        ' other value converts it with chFormValue_Height_Feet and chFormValue_Height_Inch and
        ' prints feet and inch parts, each with one decimal.
        If My.Settings.SHeightUnit = 512 Then
            reportCrystal.SetParameterValue("Height", String.Format("{0:F1}", Convert.ToSingle(PublicFunction.dr_Now_UserProfile("Height"))) & " " & MainForm.Default.rm.GetString("HeightUnit_cm"))
        Else
            reportCrystal.SetParameterValue("Height", String.Format("{0:F1}", PublicFunction.chFormValue_Height_Feet(Convert.ToSingle(PublicFunction.dr_Now_UserProfile("Height")))) & " " & MainForm.Default.rm.GetString("UserProfile_feet") & " " & String.Format("{0:F1}", PublicFunction.chFormValue_Height_Inch(Convert.ToSingle(PublicFunction.dr_Now_UserProfile("Height")))) & " " & MainForm.Default.rm.GetString("UserProfile_inch"))
        End If

        ' When SWeightUnit is 2048, the stored weight is printed with the kg caption. Otherwise it
        ' is converted by chFormValue_Weight and printed with the pound caption, with one decimal.
        If My.Settings.SWeightUnit = 2048 Then
            reportCrystal.SetParameterValue("Weight", String.Format("{0:F1}", Convert.ToSingle(PublicFunction.dr_Now_UserProfile("Weight"))) & " " & MainForm.Default.rm.GetString("WeightUnit_kg"))
        Else
            reportCrystal.SetParameterValue("Weight", String.Format("{0:F1}", PublicFunction.chFormValue_Weight(Convert.ToSingle(PublicFunction.dr_Now_UserProfile("Weight")))) & " " & MainForm.Default.rm.GetString("WeightUnit_pound"))
        End If

        '2014/12/11 Add
        Dim fUTarget As Double = Convert.ToDouble(PublicFunction.getUserProfile_TargetRange(Convert.ToInt16(BgDataCondition1.cb_MP_Type.SelectedValue), True))
        ' The upper and lower targets are read as Double for MPreportValue. The same lookups are
        ' also passed as report parameters just below.
        Dim fLTarget As Double = Convert.ToDouble(PublicFunction.getUserProfile_TargetRange(Convert.ToInt16(BgDataCondition1.cb_MP_Type.SelectedValue), False))

        '起始目標
        reportCrystal.SetParameterValue("UTraget", PublicFunction.getUserProfile_TargetRange(Convert.ToInt16(BgDataCondition1.cb_MP_Type.SelectedValue), True))
        ' The parameter names UTraget and LTraget must match the names defined in the report, so
        ' they are kept spelled exactly this way.
        reportCrystal.SetParameterValue("LTraget", PublicFunction.getUserProfile_TargetRange(Convert.ToInt16(BgDataCondition1.cb_MP_Type.SelectedValue), False))
        reportCrystal.SetParameterValue("BG_Unit", PublicFunction.getUserSetting_Unit_Name(Convert.ToInt16(BgDataCondition1.cb_MP_Type.SelectedValue)))

        Dim iHBP As Integer = 0

        ' MPreportValue computes the four statistic groups from the table rows and the two
        ' targets, and returns each figure as a string through the arguments.
        PublicFunction.MPreportValue(userDataTable, fUTarget, fLTarget, sN1, sAVG1, sMAX1, sMIN1, sSD1, sN2, sAVG2, sMAX2, sMIN2, sSD2, sN3, sAVG3, sMAX3, sMIN3, sSD3, sN4, sAVG4, sMAX4, sMIN4, sSD4)

        ' Group 1's count is the denominator for every percentage, so P1 is PercentValue of N1
        ' over itself. For example, with N1 = 20 and N3 = 5, P3 is PercentValue(20, 5).
        iTotalCount = Convert.ToInt32(sN1)
        iHBP = Convert.ToInt32(sN1)
        'N1
        reportCrystal.SetParameterValue("N1", Single.Parse(sN1, System.Globalization.CultureInfo.InvariantCulture.NumberFormat))
        reportCrystal.SetParameterValue("AVG1", Single.Parse(sAVG1, System.Globalization.CultureInfo.InvariantCulture.NumberFormat))
        reportCrystal.SetParameterValue("Max1", Single.Parse(sMAX1, System.Globalization.CultureInfo.InvariantCulture.NumberFormat))
        reportCrystal.SetParameterValue("Min1", Single.Parse(sMIN1, System.Globalization.CultureInfo.InvariantCulture.NumberFormat))
        reportCrystal.SetParameterValue("SD1", Single.Parse(sSD1, System.Globalization.CultureInfo.InvariantCulture.NumberFormat))
        reportCrystal.SetParameterValue("P1", PublicFunction.PercentValue(iTotalCount, iHBP))

        iHBP = Convert.ToInt32(sN2)
        'N2
        reportCrystal.SetParameterValue("N2", Single.Parse(sN2, System.Globalization.CultureInfo.InvariantCulture.NumberFormat))
        reportCrystal.SetParameterValue("AVG2", Single.Parse(sAVG2, System.Globalization.CultureInfo.InvariantCulture.NumberFormat))
        reportCrystal.SetParameterValue("Max2", Single.Parse(sMAX2, System.Globalization.CultureInfo.InvariantCulture.NumberFormat))
        reportCrystal.SetParameterValue("Min2", Single.Parse(sMIN2, System.Globalization.CultureInfo.InvariantCulture.NumberFormat))
        reportCrystal.SetParameterValue("SD2", Single.Parse(sSD2, System.Globalization.CultureInfo.InvariantCulture.NumberFormat))
        reportCrystal.SetParameterValue("P2", PublicFunction.PercentValue(iTotalCount, iHBP))

        iHBP = Convert.ToInt32(sN3)
        'N3
        reportCrystal.SetParameterValue("N3", Single.Parse(sN3, System.Globalization.CultureInfo.InvariantCulture.NumberFormat))
        reportCrystal.SetParameterValue("AVG3", Single.Parse(sAVG3, System.Globalization.CultureInfo.InvariantCulture.NumberFormat))
        reportCrystal.SetParameterValue("Max3", Single.Parse(sMAX3, System.Globalization.CultureInfo.InvariantCulture.NumberFormat))
        reportCrystal.SetParameterValue("Min3", Single.Parse(sMIN3, System.Globalization.CultureInfo.InvariantCulture.NumberFormat))
        reportCrystal.SetParameterValue("SD3", Single.Parse(sSD3, System.Globalization.CultureInfo.InvariantCulture.NumberFormat))
        reportCrystal.SetParameterValue("P3", PublicFunction.PercentValue(iTotalCount, iHBP))

        iHBP = Convert.ToInt32(sN4)
        'N4
        reportCrystal.SetParameterValue("N4", Single.Parse(sN4, System.Globalization.CultureInfo.InvariantCulture.NumberFormat))
        reportCrystal.SetParameterValue("AVG4", Single.Parse(sAVG4, System.Globalization.CultureInfo.InvariantCulture.NumberFormat))
        reportCrystal.SetParameterValue("Max4", Single.Parse(sMAX4, System.Globalization.CultureInfo.InvariantCulture.NumberFormat))
        reportCrystal.SetParameterValue("Min4", Single.Parse(sMIN4, System.Globalization.CultureInfo.InvariantCulture.NumberFormat))
        reportCrystal.SetParameterValue("SD4", Single.Parse(sSD4, System.Globalization.CultureInfo.InvariantCulture.NumberFormat))
        reportCrystal.SetParameterValue("P4", PublicFunction.PercentValue(iTotalCount, iHBP))


        ' These caption parameters are plain localized labels for the report's fixed headings.
        reportCrystal.SetParameterValue("TID", MainForm.Default.rm.GetString("UserProfile_UserID"))
        reportCrystal.SetParameterValue("TName", MainForm.Default.rm.GetString("UserName"))
        reportCrystal.SetParameterValue("TBirthday", MainForm.Default.rm.GetString("UserProfile_Birthday"))
        reportCrystal.SetParameterValue("TSex", MainForm.Default.rm.GetString("UserProfile_Sex"))
        reportCrystal.SetParameterValue("THeight", MainForm.Default.rm.GetString("UserProfile_Height"))
        reportCrystal.SetParameterValue("TWeight", MainForm.Default.rm.GetString("UserProfile_Weight"))
        reportCrystal.SetParameterValue("TTarget", subTitle & " " & MainForm.Default.rm.GetString("UserProfile_BG_Target"))
        reportCrystal.SetParameterValue("TRange", MainForm.Default.rm.GetString("RRange"))
        reportCrystal.SetParameterValue("TNumber", MainForm.Default.rm.GetString("RNumber"))
        reportCrystal.SetParameterValue("TPercent", MainForm.Default.rm.GetString("RPercent"))
        reportCrystal.SetParameterValue("TMax", MainForm.Default.rm.GetString("RMax"))
        reportCrystal.SetParameterValue("TMin", MainForm.Default.rm.GetString("RMin"))
        reportCrystal.SetParameterValue("TAverage", MainForm.Default.rm.GetString("RAVG"))
        reportCrystal.SetParameterValue("TSD", MainForm.Default.rm.GetString("RSD"))
        reportCrystal.SetParameterValue("TAll", MainForm.Default.rm.GetString("RAll"))
        reportCrystal.SetParameterValue("TAboveTarget", MainForm.Default.rm.GetString("RAbove"))
        reportCrystal.SetParameterValue("TWithinTarget", MainForm.Default.rm.GetString("RWithin"))
        reportCrystal.SetParameterValue("TBelowTarget", MainForm.Default.rm.GetString("RBelow"))
        reportCrystal.SetParameterValue("TDate", MainForm.Default.rm.GetString("Date"))
        reportCrystal.SetParameterValue("TTime", MainForm.Default.rm.GetString("Time"))
        reportCrystal.SetParameterValue("TParameterType", MainForm.Default.rm.GetString("Parameter"))
        reportCrystal.SetParameterValue("TValue1", MainForm.Default.rm.GetString("DownLoad_DataGridView_Value"))
        reportCrystal.SetParameterValue("TValue2", MainForm.Default.rm.GetString("MPShow_HCT"))
        reportCrystal.SetParameterValue("TGENACPC", MainForm.Default.rm.GetString("measure_mode"))
        reportCrystal.SetParameterValue("TNote", MainForm.Default.rm.GetString("Note"))

        ' The print date and time come from the current clock and use the same display formats as
        ' the table rows.
        reportCrystal.SetParameterValue("NowDate", PublicFunction.DateFormat(PublicFunction.DateTime2String_Date(Date.Now), MainForm.sDateFormat))
        reportCrystal.SetParameterValue("NowTime", PublicFunction.TimeFormat(PublicFunction.DateTime2String_Time(Date.Now), MainForm.sTimeFormat))

        ' The cursor is restored before the modal viewer opens, so the user isn't left with a wait
        ' cursor while reading the report.
        Me.Cursor = Cursors.Default
        '顯視圖表--Start-------------------------------------
        Dim showForm As New ReportViewForm(reportCrystal)
        showForm.ShowDialog()
        showForm.Dispose()
        reportCrystal.Dispose()
        btnOK.Focus()
        '顯視圖表--End----------------------------------------------------------------
    End Sub


    ''' <summary>
    ''' Pressing the mouse on the button shows the selected image.
    ''' </summary>
    Private Sub btn_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnOK.MouseDown

        CType(sender, Button).BackgroundImage = Global.Teldalor.My.Resources.MSG_Button_Select
    End Sub

    ''' <summary>
    ''' Entering, leaving and releasing the mouse all restore the normal button image.
    ''' </summary>
    Private Sub btn_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.MouseEnter

        CType(sender, Button).BackgroundImage = Global.Teldalor.My.Resources.MSG_Button
    End Sub

    Private Sub btn_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.MouseLeave
        CType(sender, Button).BackgroundImage = Global.Teldalor.My.Resources.MSG_Button
    End Sub

    Private Sub btn_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnOK.MouseUp

        CType(sender, Button).BackgroundImage = Global.Teldalor.My.Resources.MSG_Button
    End Sub
End Class
