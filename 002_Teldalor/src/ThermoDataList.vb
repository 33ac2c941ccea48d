''' <summary>
''' User control listing the current profile's thermometer readings in the user's temperature unit,
''' with the filters and export of BPDataList. A double-click edits a reading's note.
''' </summary>
Public Class ThermoDataList
    Inherits BPDataList

    Public Sub New()
        MyBase.New()
        iParasType = ParasType.IRT
    End Sub

    ''' <summary>
    ''' One value column, MR_Value1, which ThermoResultEditForm1 reads.
    ''' </summary>
    Protected Overrides Sub addValueColumns()
        DataGridView1.Columns.Add("MR_Value1", MainForm.Default.rm.GetString("DownLoad_DataGridView_Value") & " (" & getUserSetting_Unit_Name(GetDBData.MeasureType.IRT) & ")")
    End Sub

    ''' <summary>
    ''' PValue1 is stored in tenths of a degree; ThermoValueTransfer rounds it per meter model.
    ''' </summary>
    Protected Overrides Function getValues(ByVal r As DataRow) As Object()
        Return New Object() {ThermoValueTransfer(Convert.ToSingle(r.Item("PValue1")), getMeterRound(r.Item("MeterNo").ToString, iParasType))}
    End Function

    '雙擊該筆資料
    Private Sub DataGridView1_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If e.RowIndex >= 0 Then
            Dim ed As New ThermoResultEditForm1(DataGridView1.Rows.Item(e.RowIndex))
            ed.ShowDialog()
            ed.Dispose()
            Apply_Data(True)
        End If
    End Sub

End Class
