''' <summary>
''' Filter bar of the BG pages: parameter, meal marker (slot), date range and, on the chart pages,
''' the chart kind. A value of 99 in the parameter, slot or date-range combo means no filter.
''' </summary>
Public Class BGDataCondition

    Public Enum DataConditionType
        DataList = 0
        Chart = 1
    End Enum

    ''' <summary>
    ''' Set by the page's designer; the chart kind is offered on the chart pages only.
    ''' </summary>
    Public Property ConditionType As DataConditionType = DataConditionType.DataList

    ''' <summary>
    ''' Fills the combos. The pages call it on load, before they read a SelectedValue.
    ''' </summary>
    Public Sub addComboBoxData()
        Label1.Text = MainForm.Default.rm.GetString("Parameter")
        Label2.Text = MainForm.Default.rm.GetString("measure_mode")
        Label3.Text = MainForm.Default.rm.GetString("Date")
        Label4.Text = MainForm.Default.rm.GetString("MainForm_MI3_0")

        Dim dt As New DataTable
        dt.Columns.Add("name", GetType(System.String))
        dt.Columns.Add("value", GetType(System.Int32))
        If ConditionType = DataConditionType.DataList Then
            dt.Rows.Add(MainForm.Default.rm.GetString("RAll"), 99)
        End If
        ' The parameters offered are the set bits of the MPShow setting, read from the rightmost
        ' bit as SoftwareSet reads them; the value is the measure ID (0 glucose ... 6).
        Dim strBit As String = Convert.ToString(Convert.ToInt32(dt_SoftSetting.Rows(0)("MPShow").ToString()), 2)
        For index As Integer = 0 To strBit.Length - 1
            If strBit.Chars(strBit.Length - 1 - index) = "1"c Then
                Dim m As GetDBData.Meter_Measure = DB2LocalResource("MPShow", index)
                If Not String.IsNullOrEmpty(m.Name) Then dt.Rows.Add(m.Name, CInt(m.measureType))
            End If
        Next
        cb_MP_Type.DisplayMember = "name"
        cb_MP_Type.ValueMember = "value"
        cb_MP_Type.DataSource = dt

        addDateRangeData(CB_Date_Range)
        SlotComboBox1.addSlotData(SlotComboBox.ComboBoxType.Query)
        ' A filter starts with every meal marker rather than the combo's own Gen.
        SlotComboBox1.ComboBox1.SelectedValue = MeterSlotType.All
        Label4.Visible = (ConditionType = DataConditionType.Chart)
        ChartGroupComboBox1.Visible = (ConditionType = DataConditionType.Chart)
        If ConditionType = DataConditionType.Chart Then ChartGroupComboBox1.addBPChartGroupData()
    End Sub

    ''' <summary>
    ''' Fills a date-range combo: all dates (99), the last 7, 30 or 90 days up to today, or a range
    ''' the user picks (0). BPDataCondition fills its combo here too.
    ''' </summary>
    Friend Shared Sub addDateRangeData(ByVal cb As ComboBox)
        Dim dt As New DataTable
        dt.Columns.Add("name", GetType(System.String))
        dt.Columns.Add("value", GetType(System.Int32))
        dt.Rows.Add(MainForm.Default.rm.GetString("RAll"), 99)
        dt.Rows.Add(MainForm.Default.rm.GetString("DateRange_7Days"), 7)
        dt.Rows.Add(MainForm.Default.rm.GetString("DateRange_30Days"), 30)
        dt.Rows.Add(MainForm.Default.rm.GetString("DateRange_90Days"), 90)
        dt.Rows.Add(MainForm.Default.rm.GetString("DateRange_Custom"), 0)
        ' ValueMember is set before the binding, so SelectedValue is a number in every
        ' SelectedIndexChanged the binding raises.
        cb.DisplayMember = "name"
        cb.ValueMember = "value"
        cb.DataSource = dt
        cb.SelectedValue = 99
    End Sub

    ''' <summary>
    ''' A number of days sets the pickers to that many days ending today. The pickers can be
    ''' changed only for a range the user picks (0); for all dates (99) they are not used.
    ''' </summary>
    Friend Shared Sub setDateRange(ByVal iRange As Integer, ByVal dtpFrom As DateTimePicker, ByVal dtpTo As DateTimePicker)
        dtpFrom.Enabled = (iRange = 0)
        dtpTo.Enabled = (iRange = 0)
        If iRange <> 0 AndAlso iRange <> 99 Then
            dtpTo.Value = Date.Today
            dtpFrom.Value = Date.Today.AddDays(1 - iRange)
        End If
    End Sub

    Private Sub CB_Date_Range_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_Date_Range.SelectedIndexChanged
        setDateRange(Convert.ToInt32(CB_Date_Range.SelectedValue), DTP_BGFrom, DTP_BGTo)
    End Sub

End Class
