''' <summary>
''' Filter bar of the blood pressure and thermometer pages: date range, time-of-day range and, on
''' the chart pages, the chart kind. A date range of 99 and a time range at index 0 mean no filter.
''' </summary>
Public Class BPDataCondition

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
        Label1.Text = MainForm.Default.rm.GetString("Date")
        Label3.Text = MainForm.Default.rm.GetString("Time")
        Label5.Text = MainForm.Default.rm.GetString("MainForm_MI3_0")

        BGDataCondition.addDateRangeData(CB_DataRange)
        ' Index 0 is the whole day; index 1 is the span between the two time pickers.
        CB_TimeRange.Items.Clear()
        CB_TimeRange.Items.Add(MainForm.Default.rm.GetString("RAll"))
        CB_TimeRange.Items.Add(MainForm.Default.rm.GetString("DateRange_Custom"))
        CB_TimeRange.SelectedIndex = 0
        Label5.Visible = (ConditionType = DataConditionType.Chart)
        BpChartGroupComboBox1.Visible = (ConditionType = DataConditionType.Chart)
        If ConditionType = DataConditionType.Chart Then BpChartGroupComboBox1.addBPChartGroupData()
    End Sub

    Private Sub CB_DataRange_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_DataRange.SelectedIndexChanged
        BGDataCondition.setDateRange(Convert.ToInt32(CB_DataRange.SelectedValue), DTP_BGFrom, DTP_BGTo)
    End Sub

    Private Sub CB_TimeRange_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_TimeRange.SelectedIndexChanged
        DateTimePicker1.Enabled = (CB_TimeRange.SelectedIndex <> 0)
        DateTimePicker2.Enabled = (CB_TimeRange.SelectedIndex <> 0)
    End Sub

End Class
