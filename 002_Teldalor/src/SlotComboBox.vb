''' <summary>
''' Hosts one combo box that fills the control and lists meter slot types as localized names paired
''' with integer values; addSlotData rebuilds that list, adding the All entry only in Query mode,
''' and preselects Gen.
''' </summary>
Public Class SlotComboBox

    Private Sub SlotComboBox_Invalidated(ByVal sender As Object, ByVal e As System.Windows.Forms.InvalidateEventArgs)
        ComboBox1.Top = 0
        ComboBox1.Left = 0
        ComboBox1.Width = Me.Width
        ComboBox1.Height = Me.Height
    End Sub

    ''' <summary>
    ''' Stretches the inner combo box to the control's size once the control loads.
    ''' </summary>
    Private Sub SlotComboBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ComboBox1.Top = 0
        ComboBox1.Left = 0
        ComboBox1.Width = Me.Width
        ComboBox1.Height = Me.Height
    End Sub

    Public Enum ComboBoxType

        Query = 0
        Edit = 1

    End Enum

    Public Sub addSlotData(ByVal CBType As ComboBoxType)
        ' The binding is dropped first because WinForms throws if Items is changed while a
        ' DataSource is set.
        ComboBox1.DataSource = Nothing
        ComboBox1.Items.Clear()
        Dim dt As New DataTable

        dt.Columns.Add("name", GetType(System.String))
        ' An Int32 column lets SelectedValue carry the slot type's numeric value.
        dt.Columns.Add("value", GetType(System.Int32))

        dt.Rows.Add(MeterSlotType2Lang(MeterSlotType.Gen), MeterSlotType.Gen)
        dt.Rows.Add(MeterSlotType2Lang(MeterSlotType.AC), MeterSlotType.AC)
        dt.Rows.Add(MeterSlotType2Lang(MeterSlotType.PC), MeterSlotType.PC)
        ' Edit mode lists three rows (Gen, AC, PC); Query mode adds All as a fourth.
        If CBType = ComboBoxType.Query Then
            dt.Rows.Add(MeterSlotType2Lang(MeterSlotType.All), MeterSlotType.All)
        End If
        ComboBox1.DataSource = dt
        ComboBox1.DisplayMember = "name"
        ComboBox1.ValueMember = "value"
        ' Set after ValueMember so the match finds the Gen row.
        ComboBox1.SelectedValue = MeterSlotType.Gen
    End Sub

End Class
