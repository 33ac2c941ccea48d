''' <summary>
''' User control listing the current profile's blood pressure readings, filtered by date and time
''' of day, with export to .csv or .txt. ThermoDataList lists the thermometer readings on the same
''' page with its own value column.
''' </summary>
Public Class BPDataList
    ''' <summary>
    ''' PParasType of the listed readings: 1 blood pressure, 2 thermometer.
    ''' </summary>
    Protected iParasType As Integer = ParasType.BP
    Dim UserID As String = ""
    Dim UserName As String = ""

    ''' <summary>
    ''' As on the BG list, an export writes the profile that was current when the page was made.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        UserID = dr_Now_UserProfile.Item("UserID").ToString
        UserName = dr_Now_UserProfile.Item("UserName").ToString
    End Sub

    Private Sub BPDataList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The combos must be filled before Apply_Data reads them.
        BpDataCondition1.addComboBoxData()
        Apply_Data(True)
        l_ExportStatus.Visible = False
        btnOK.Text = MainForm.Default.rm.GetString("Button_Query")
        btnExport.Text = MainForm.Default.rm.GetString("Button_Export")
    End Sub

    ''' <summary>
    ''' Adds the value columns that stand between Time and Note, in the user's BP unit.
    ''' </summary>
    Protected Overridable Sub addValueColumns()
        Dim sUnit As String = " (" & getUserSetting_Unit_Name(GetDBData.MeasureType.BP) & ")"
        DataGridView1.Columns.Add("MR_Sys", MainForm.Default.rm.GetString("DataGridView_Sys") & sUnit)
        DataGridView1.Columns.Add("MR_Dia", MainForm.Default.rm.GetString("DataGridView_Dia") & sUnit)
        DataGridView1.Columns.Add("MR_Pulse", MainForm.Default.rm.GetString("Pulse"))
    End Sub

    ''' <summary>
    ''' The value cells of one reading, as the download list shows them: systolic and diastolic
    ''' rounded per meter model, the pulse as stored.
    ''' </summary>
    Protected Overridable Function getValues(ByVal r As DataRow) As Object()
        Dim iRound As Integer = getMeterRound(r.Item("MeterNo").ToString, iParasType)
        Return New Object() {BPValueTransfer(Convert.ToSingle(r.Item("PValue1")), iRound),
                             BPValueTransfer(Convert.ToSingle(r.Item("PValue2")), iRound),
                             r.Item("PValue3").ToString}
    End Function

    '載入資料
    ''' <summary>
    ''' Lists the readings the filters give, newest first; each row's Tag is its AutoNo. A wrong
    ''' date range shows DateRangeWrong, leaves the grid empty and returns False.
    ''' </summary>
    Friend Function Apply_Data(ByVal bShow As Boolean) As Boolean
        Me.Focus()
        DataGridView1.Rows.Clear()
        If Convert.ToInt16(BpDataCondition1.CB_DataRange.SelectedValue) <> 99 Then
            If Not checkTimeRange(BpDataCondition1.DTP_BGFrom.Value.Date, BpDataCondition1.DTP_BGTo.Value.Date) Then
                MessageBox.Show(MainForm.Default.rm.GetString("DateRangeWrong"), MainForm.APP_Title)
                Return False
            End If
        End If
        Me.Cursor = Cursors.WaitCursor

        ' Columns are rebuilt on every call so their captions follow the current language.
        DataGridView1.Columns.Clear()
        DataGridView1.Visible = bShow
        DataGridView1.Columns.Add("MR_Date", MainForm.Default.rm.GetString("Date"))
        DataGridView1.Columns.Add("MR_Time", MainForm.Default.rm.GetString("Time"))
        addValueColumns()
        DataGridView1.Columns.Add("MR_Note", MainForm.Default.rm.GetString("Note"))

        Dim dt_tmp As DataTable = BpDataCondition1.findData(iParasType, "MDate Desc,MTime Desc")
        If dt_tmp IsNot Nothing Then
            For Each r As DataRow In dt_tmp.Rows
                Dim cells As New List(Of Object)
                cells.Add(DateFormat(r.Item("MDate").ToString, MainForm.sDateFormat))
                cells.Add(TimeFormat(r.Item("MTime").ToString, MainForm.sTimeFormat))
                cells.AddRange(getValues(r))
                cells.Add(r.Item("Note").ToString)
                DataGridView1.Rows.Add(cells.ToArray())
                ' The Tag keeps the record's AutoNo, which the edit form saves the note under.
                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Tag = r.Item("AutoNo").ToString
            Next
        End If
        Me.Cursor = Cursors.Default
        Return True
    End Function

    Private Sub PB_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        BpDataCondition1.Label4.Focus()
        l_ExportStatus.Visible = False
        Apply_Data(True)
        btnOK.Focus()
    End Sub

    '匯出結果
    ''' <summary>
    ''' Queries again with the current filters and writes the rows as the BG list does: a .txt
    ''' file comma-separated with plain values, a .csv file tab-separated with each value as
    ''' ="..." so a spreadsheet keeps it as text. A cancelled dialog or another extension shows
    ''' Export_Fail.
    ''' </summary>
    Private Sub PB_Export_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        BpDataCondition1.Label4.Focus()
        l_ExportStatus.Text = MainForm.Default.rm.GetString("Export_Fail")
        Try
            If Not Apply_Data(False) Then Exit Sub

            Dim frmEg As New Export()
            If frmEg.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Exit Try
            Dim sExFName As String = frmEg.tb_Path.Text
            Dim bCSV As Boolean = sExFName.EndsWith(".csv")
            If Not bCSV AndAlso Not sExFName.EndsWith(".txt") Then Exit Try

            Dim sDelimiter As String = If(bCSV, ControlChars.Tab, ",")
            Dim sFormat As String = If(bCSV, "=""{0}""", "{0}")
            Dim sb As New StringBuilder(MainForm.Default.rm.GetString("UserProfile_UserID") & sDelimiter & MainForm.Default.rm.GetString("UserName"))
            For Each col As DataGridViewColumn In DataGridView1.Columns
                sb.Append(sDelimiter & col.HeaderText)
            Next
            sb.AppendLine()
            For Each row As DataGridViewRow In DataGridView1.Rows
                sb.AppendFormat(sFormat, UserID).Append(sDelimiter).AppendFormat(sFormat, UserName)
                For Each cell As DataGridViewCell In row.Cells
                    ' CR LF inside a note becomes a space so one reading stays on one line.
                    sb.Append(sDelimiter).AppendFormat(sFormat, cell.Value.ToString.Trim.Replace(vbCrLf, " "))
                Next
                sb.AppendLine()
            Next

            Using MyWriteFile As New StreamWriter(sExFName, False, Encoding.Unicode, 512)
                MyWriteFile.Write(sb.ToString)
            End Using
            l_ExportStatus.Text = MainForm.Default.rm.GetString("Export_OK")
        Catch ex1 As IOException When (Marshal.GetHRForException(ex1) And &HFFFF) = &H20
            ' A sharing violation: the file is open in another program.
            l_ExportStatus.Text = MainForm.Default.rm.GetString("Export_Fail") & "( " & MainForm.Default.rm.GetString("Export_ErrMsg") & " )"
        Catch
        End Try
        l_ExportStatus.Visible = True
        btnExport.Focus()
    End Sub

    '設定按鈕圖檔
    Private Sub btn_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnOK.MouseDown, btnExport.MouseDown
        CType(sender, Button).BackgroundImage = My.Resources.MSG_Button_Select
    End Sub
    Private Sub btn_MouseUp(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.MouseUp, btnExport.MouseUp, btnOK.MouseLeave, btnExport.MouseLeave
        CType(sender, Button).BackgroundImage = My.Resources.MSG_Button
    End Sub

End Class
