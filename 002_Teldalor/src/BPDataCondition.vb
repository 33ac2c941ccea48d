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


    ''' <summary>
    ''' The current user's readings of one type under this bar's date and time range, slot 3 left
    ''' out, in the given order. Time index 0 is the whole day; otherwise both whole-minute bounds
    ''' are inclusive.
    ''' </summary>
    Friend Function findData(ByVal iParasType As Integer, ByVal sOrder As String) As DataTable
        Dim sWhere As String = " where UserNo = ? and PParasType = ?"
        Dim values As New List(Of Object) From {Convert.ToInt32(dr_Now_UserProfile.Item("UserNo")), iParasType}
        If Convert.ToInt16(CB_DataRange.SelectedValue) <> 99 Then
            sWhere &= " and MDate >= ? and MDate <= ?"
            values.Add(DateTime2String_Date(DTP_BGFrom.Value.Date))
            values.Add(DateTime2String_Date(DTP_BGTo.Value.Date))
        End If
        If CB_TimeRange.SelectedIndex <> 0 Then
            sWhere &= " and MTime >= ? and MTime <= ?"
            values.Add(DateTime2String_Time(DateTimePicker1.Value))
            values.Add(DateTime2String_Time(DateTimePicker2.Value))
        End If
        Return findData_MResult(sWhere & " and PMeterSlotType <> 3 Order by " & sOrder, values.ToArray)
    End Function
End Class
