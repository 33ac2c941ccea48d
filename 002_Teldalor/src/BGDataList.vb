' Shows the current user's measurement records in a grid, filtered by the options in
' BgDataCondition1, and can export the listed rows to a text file. Apply_Data is the centre of the
' form. It validates the filter, builds a query, rebuilds the grid columns, and fills one row per
' result. The Load, query, double-click and export handlers all call it. Apply_Data also stores
' the localized column captions in the h* fields, and the export uses them for its header line, so
' the export reloads the grid before it writes anything. The user identity is read once at
' construction and written into every exported row.
Imports System.IO
Imports System.Text
Imports System.Runtime.InteropServices

Public Class BGDataList
    ''' <summary>
    ''' Localized column captions. Apply_Data refreshes them on every call, and the export reuses
    ''' them for the header line.
    ''' </summary>
    Dim hUserID As String
    Dim hUserName As String
    Dim hDate As String
    Dim hTime As String
    Dim hParasType As String
    Dim hValue As String
    Dim hValue2 As String
    Dim hSlot As String
    Dim hNote As String

    ''' <summary>
    ''' sExFName holds the last path chosen in the Export dialog. sDelimiter starts as a tab, but
    ''' each export resets it according to the file type.
    ''' </summary>
    Dim sExFName As String = ""
    Dim sDelimiter As String = ControlChars.Tab
    ''' <summary>
    ''' These are captured only once, from dr_Now_UserProfile, when the form is constructed. Every
    ''' exported row uses them as its first two columns.
    ''' </summary>
    Dim UserID As String = ""
    Dim UserName As String = ""
    Public Sub New()
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.
        UserID = dr_Now_UserProfile.Item("UserID").ToString
        UserName = dr_Now_UserProfile.Item("UserName").ToString
    End Sub

    '載入充血資料清單
    Private Sub BGDataList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        BgDataCondition1.addComboBoxData()
        Apply_Data(True)
        l_ExportStatus.Visible = False
        setToolTip()
    End Sub

    ''' <summary>
    ''' Despite its name, this sets the two button captions from the resource manager so they follow
    ''' the current language.
    ''' </summary>
    Private Sub setToolTip()
        btnOK.Text = MainForm.rm.GetString("Button_Query")
        btnExport.Text = MainForm.rm.GetString("Button_Export")
    End Sub

    '載入資料
    Private Function Apply_Data(ByVal bShow As Boolean) As Boolean
        Me.Focus()

        BGDataGridView1.Rows.Clear()
        ' A range value of 99 skips both this check and the MDate clause below, so all dates are
        ' listed.
        If Convert.ToInt16(BgDataCondition1.CB_Date_Range.SelectedValue) <> 99 Then
            If Not checkTimeRange(BgDataCondition1.DTP_BGFrom.Value.Date, BgDataCondition1.DTP_BGTo.Value.Date) Then
                MessageBox.Show(MainForm.rm.GetString("DateRangeWrong"), MainForm.APP_Title)
                BGDataGridView1.Rows.Clear()
                Return False
            End If
        End If
        ' The wait cursor is set only after validation, so the early return above never changes
        ' the cursor.
        Me.Cursor = Cursors.WaitCursor

        Dim sSqlQueryString As String
        Dim dt_tmp As DataTable = Nothing
        Dim sDate As String = String.Empty
        Dim sTime As String = String.Empty
        Dim sParasType As String = String.Empty
        Dim sValue As String = String.Empty
        Dim sValue2 As String = String.Empty
        Dim sSlot As String = String.Empty
        Dim sSlotValue1 As String = String.Empty
        Dim sSlotValue2 As String = String.Empty
        Dim sNote1 As String = String.Empty

        Dim BDat As Date
        Dim EDat As Date
        Dim nMeterSlotFlag As Integer

        BGDataGridView1.ForeColor = Color.Black
        BGDataGridView1.Rows.Clear()
        ' Columns are dropped and re-added on each load so their captions pick up the current
        ' language strings.
        BGDataGridView1.Columns.Clear()
        BGDataGridView1.Visible = bShow

        BDat = BgDataCondition1.DTP_BGFrom.Value.Date
        EDat = BgDataCondition1.DTP_BGTo.Value.Date
        nMeterSlotFlag = Convert.ToInt32(BgDataCondition1.SlotComboBox1.ComboBox1.SelectedValue)

        hUserID = MainForm.rm.GetString("UserProfile_UserID")
        hUserName = MainForm.rm.GetString("UserName")

        hDate = MainForm.rm.GetString("Date")
        hTime = MainForm.rm.GetString("Time")
        hParasType = MainForm.rm.GetString("Parameter")
        hValue = MainForm.rm.GetString("DownLoad_DataGridView_Value")
        hValue2 = MainForm.rm.GetString("MPShow_HCT")
        hSlot = MainForm.rm.GetString("measure_mode")
        hNote = MainForm.rm.GetString("Note")

        BGDataGridView1.Columns.Add("MR_Date", hDate)
        BGDataGridView1.Columns.Add("MR_Time", hTime)
        BGDataGridView1.Columns.Add("MR_ParameterType", hParasType)
        BGDataGridView1.Columns.Add("MR_Value1", hValue)
        BGDataGridView1.Columns.Add("MR_Value2", hValue2)
        ' The secondary value column is kept but hidden. The rows still fill it from SValue1 and
        ' SMeasuredStatus.
        BGDataGridView1.Columns("MR_Value2").Visible = False
        BGDataGridView1.Columns.Add("slot", hSlot)
        ' This hidden column carries the raw PMeterSlotType number for each row, while "slot"
        ' shows the translated name.
        BGDataGridView1.Columns.Add("slotVlue", "")
        BGDataGridView1.Columns("slotVlue").Visible = False
        BGDataGridView1.Columns.Add("MR_Note", hNote)

        For iChk As Integer = 0 To BGDataGridView1.ColumnCount - 1
            BGDataGridView1.Columns(iChk).Resizable = DataGridViewTriState.False
        Next

        BGDataGridView1.EnableHeadersVisualStyles = False 'set false to change header style.
        BGDataGridView1.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        BGDataGridView1.ColumnHeadersHeight = 23
        BGDataGridView1.ColumnHeadersDefaultCellStyle.BackColor = Color.FromArgb(0, 60, 166)
        BGDataGridView1.ColumnHeadersDefaultCellStyle.ForeColor = Color.White
        BGDataGridView1.ColumnHeadersDefaultCellStyle.Font = New Font("Arial", 9.75)
        BGDataGridView1.DefaultCellStyle.Font = New Font("Arial", 9.75)

        BGDataGridView1.Columns.Item("MR_Date").Width = 90
        BGDataGridView1.Columns.Item("MR_Time").Width = 80
        BGDataGridView1.Columns.Item("MR_ParameterType").Width = 114
        BGDataGridView1.Columns.Item("MR_Value1").Width = 150
        BGDataGridView1.Columns.Item("slot").Width = 160
        BGDataGridView1.Columns.Item("MR_Note").Width = 114

        BGDataGridView1.Columns.Item("MR_Date").DefaultCellStyle.Format = MainForm.sDateFormat
        BGDataGridView1.Columns.Item("MR_Time").DefaultCellStyle.Format = MainForm.sTimeFormat

        ' Builds the WHERE clause piece by piece. Take UserNo 5, a type of 99, a range of 99 and
        ' slot All. The result is " where UserNo = 5 and (PParasType = 3 or PParasType =
        ' <ParasType.BG>) and PMeterSlotType != 3 Order by MDate Desc,MTime Desc".
        sSqlQueryString = " where UserNo = " & dr_Now_UserProfile.Item("UserNo").ToString & " and (PParasType = 3 or PParasType = " & ParasType.BG & ")"
        If Convert.ToInt16(BgDataCondition1.cb_MP_Type.SelectedValue) <> 99 Then
            ' A type value other than 99 is mapped through DB_MP_Convert2_DLL before it is
            ' compared with PParasSubType.
            sSqlQueryString &= " and PParasSubType = " & DB_MP_Convert2_DLL(Convert.ToInt16(BgDataCondition1.cb_MP_Type.SelectedValue))
        End If
        If Convert.ToInt16(BgDataCondition1.CB_Date_Range.SelectedValue) <> 99 Then
            sSqlQueryString = sSqlQueryString & " and MDate >= '" &
                DateTime2String_Date(BDat) & "' and MDate <= '" &
                DateTime2String_Date(EDat) & "'"

        End If
        ' MeterSlotType.All adds no slot clause. Any other choice restricts the query to that one
        ' slot type.
        If nMeterSlotFlag <> MeterSlotType.All Then
            sSqlQueryString = sSqlQueryString & " and PMeterSlotType = " & Convert.ToInt32(BgDataCondition1.SlotComboBox1.ComboBox1.SelectedValue)
        End If
        ' Slot type 3 is always excluded here, and the row loop checks for it again before adding
        ' a row.
        sSqlQueryString = sSqlQueryString & " and PMeterSlotType != " & 3

        sSqlQueryString &= " Order by MDate Desc,MTime Desc" 'retrieve all data
        dt_tmp = findData_MResult(sSqlQueryString)
        ' If findData_MResult returns Nothing, the grid keeps its columns but has no rows, and the
        ' function still returns True.
        If dt_tmp IsNot Nothing Then
            Dim r As DataRow
            For Each r In dt_tmp.Rows
                ' Each row's strings are reset first, so a status outside 0 to 2 yields an empty
                ' cell rather than the previous row's text.
                sDate = String.Empty
                sTime = String.Empty
                sParasType = String.Empty
                sValue = String.Empty
                sValue2 = String.Empty
                sSlot = String.Empty
                sSlotValue1 = String.Empty
                sSlotValue2 = String.Empty
                sNote1 = String.Empty

                sDate = DateFormat(r.Item("MDate").ToString, MainForm.sDateFormat)
                sTime = TimeFormat(r.Item("MTime").ToString, MainForm.sTimeFormat)
                sParasType = getParasTypeName(Convert.ToInt16(r.Item("PParasType")), Convert.ToInt16(r.Item("PParasSubType")))
                ' A PMeasuredStatus of 0 shows the formatted PValue1. A status of 1 or 2 shows the
                ' localized low or high message instead of a number. Any other status leaves the
                ' cell empty.
                If Convert.ToInt16(r.Item("PMeasuredStatus")) = 0 Then
                    sValue = MP_Value(r.Item("MeterNo").ToString, r.Item("PParasSubType").ToString, r.Item("PValue1"), Convert.ToInt16(r.Item("PParasType").ToString))
                ElseIf Convert.ToInt16(r.Item("PMeasuredStatus")) = 1 Then
                    sValue = MainForm.rm.GetString("Meter_display_low")
                ElseIf Convert.ToInt16(r.Item("PMeasuredStatus")) = 2 Then
                    sValue = MainForm.rm.GetString("Meter_display_Hi")
                End If

                ' The secondary value follows the same status rule, but it uses SMPType as the sub
                ' type and SValue1 as the value.
                If Convert.ToInt16(r.Item("SMeasuredStatus")) = 0 Then
                    sValue2 = MP_Value(r.Item("MeterNo").ToString, r.Item("SMPType").ToString, r.Item("SValue1"), Convert.ToInt16(r.Item("PParasType").ToString))
                ElseIf Convert.ToInt16(r.Item("SMeasuredStatus")) = 1 Then
                    sValue2 = MainForm.rm.GetString("Meter_display_low")
                ElseIf Convert.ToInt16(r.Item("SMeasuredStatus")) = 2 Then
                    sValue2 = MainForm.rm.GetString("Meter_display_Hi")
                Else
                    sValue2 = String.Empty
                End If

                sSlot = MeterSlotType2Lang(Convert.ToInt16(r.Item("PMeterSlotType")))
                sNote1 = r.Item("Note").ToString

                If Convert.ToInt16(r.Item("PMeterSlotType")) <> 3 Then
                    BGDataGridView1.Rows.Add(sDate, sTime, sParasType, sValue, sValue2, sSlot, r.Item("PMeterSlotType").ToString, sNote1)
                    ' The row Tag keeps the record's AutoNo, so the row handed to BGResultEditForm
                    ' identifies its database record.
                    BGDataGridView1.Rows(BGDataGridView1.Rows.Count - 1).Tag = r.Item("AutoNo").ToString
                    BGDataGridView1.Rows(BGDataGridView1.Rows.Count - 1).Resizable = DataGridViewTriState.False
                End If
            Next
        End If
        Me.Cursor = Cursors.Default
        Return True
    End Function

    '雙擊該筆資料
    Private Sub BGDataGridView1_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles BGDataGridView1.CellDoubleClick
        ' A row index of -1 means the header was double-clicked. No editor opens then, but the
        ' grid is still reloaded below.
        If e.RowIndex >= 0 Then
            ' The editor is modal and is disposed right after it closes. The reload that follows
            ' shows any change it saved.
            Dim ed As New BGResultEditForm(BGDataGridView1.Rows.Item(e.RowIndex))
            ed.ShowDialog()
            ed.Dispose()
        End If
        Call Apply_Data(True)
    End Sub

    Private Sub PB_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Focus moves away from the condition inputs before the query runs.
        BgDataCondition1.Label3.Focus()
        l_ExportStatus.Visible = False
        Apply_Data(True)
        btnOK.Focus()
    End Sub
    '匯出結果
    Private Sub PB_Export_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        BgDataCondition1.Label3.Focus()

        Dim iSBGDL As String = String.Empty '全部資料

        Dim iBuf_Tmp As String = String.Empty '暫存資料
        Dim iR As Short


        Try
            If Not Apply_Data(False) Then Exit Sub

            Dim frmEg As New Export()
            If frmEg.ShowDialog = Windows.Forms.DialogResult.OK Then
                sExFName = frmEg.tb_Path.Text

                ' bCSV looks for ".csv" anywhere in the path, while the next test needs the path
                ' to end in ".csv" or ".txt". AndAlso binds tighter than OrElse. For example,
                ' "a.txt" goes to the comma branch, and "a.csv" goes to the tab branch. A
                ' non-empty path shorter than four characters makes Substring throw, and the outer
                ' Catch reports that.
                Dim bCSV As Boolean = sExFName.Contains(".csv")
                If sExFName <> String.Empty AndAlso sExFName.Substring(sExFName.Length - 4, 4) = ".csv" OrElse sExFName <> String.Empty AndAlso sExFName.Substring(sExFName.Length - 4, 4) = ".txt" Then

                    If Not bCSV Then
                        sDelimiter = ","
                        ' The header has eight captions and leaves out hValue2. That matches the
                        ' eight fields written per row, where the hidden value columns are not
                        ' exported.
                        iBuf_Tmp = hUserID & sDelimiter _
                            & hUserName & sDelimiter _
                            & hDate & sDelimiter _
                            & hTime & sDelimiter _
                            & hParasType & sDelimiter _
                            & hValue & sDelimiter _
                            & hSlot & sDelimiter _
                            & hNote
                        iSBGDL &= iBuf_Tmp & Environment.NewLine

                        For iR = 0 To BGDataGridView1.RowCount - 1
                            iBuf_Tmp = String.Empty
                            iBuf_Tmp &= UserID & sDelimiter
                            iBuf_Tmp &= UserName & sDelimiter
                            iBuf_Tmp &= BGDataGridView1.Rows(iR).Cells("MR_Date").Value.ToString & sDelimiter
                            iBuf_Tmp &= BGDataGridView1.Rows(iR).Cells("MR_Time").Value.ToString & sDelimiter
                            iBuf_Tmp &= BGDataGridView1.Rows(iR).Cells("MR_ParameterType").Value.ToString.Trim & sDelimiter
                            iBuf_Tmp &= BGDataGridView1.Rows(iR).Cells("MR_Value1").Value.ToString.Trim & sDelimiter
                            iBuf_Tmp &= BGDataGridView1.Rows(iR).Cells("slot").Value.ToString.Trim & sDelimiter
                            ' Line breaks in the note become spaces, so each record stays on a
                            ' single line of the file.
                            iBuf_Tmp &= BGDataGridView1.Rows(iR).Cells("MR_Note").Value.ToString.Trim.Replace(vbCrLf, " ")

                            iSBGDL &= iBuf_Tmp & Environment.NewLine
                        Next
                    Else
                        sDelimiter = ControlChars.Tab
                        iBuf_Tmp = hUserID & sDelimiter _
                            & hUserName & sDelimiter _
                            & hDate & sDelimiter _
                            & hTime & sDelimiter _
                            & hParasType & sDelimiter _
                            & hValue & sDelimiter _
                            & hSlot & sDelimiter _
                            & hNote
                        iSBGDL &= iBuf_Tmp & Environment.NewLine

                        For iR = 0 To BGDataGridView1.RowCount - 1
                            iBuf_Tmp = String.Empty
                            ' In this branch each field except the parameter type is wrapped as
                            ' ="value", so a spreadsheet keeps dates and numbers as literal text.
                            ' Each line also ends with an extra tab after the note.
                            iBuf_Tmp += "=""" & UserID & """" & sDelimiter
                            iBuf_Tmp += "=""" & UserName & """" & sDelimiter
                            iBuf_Tmp += "=""" & BGDataGridView1.Rows(iR).Cells("MR_Date").Value.ToString & """" & sDelimiter
                            iBuf_Tmp += "=""" & BGDataGridView1.Rows(iR).Cells("MR_Time").Value.ToString & """" & sDelimiter
                            iBuf_Tmp += BGDataGridView1.Rows(iR).Cells("MR_ParameterType").Value.ToString.Trim & sDelimiter
                            iBuf_Tmp += "=""" & BGDataGridView1.Rows(iR).Cells("MR_Value1").Value.ToString.Trim & """" & sDelimiter
                            iBuf_Tmp += "=""" & BGDataGridView1.Rows(iR).Cells("slot").Value.ToString.Trim & """" & sDelimiter
                            iBuf_Tmp += "=""" & BGDataGridView1.Rows(iR).Cells("MR_Note").Value.ToString.Trim.Replace(vbCrLf, " ") & """" & sDelimiter

                            iSBGDL &= iBuf_Tmp & Environment.NewLine
                        Next
                    End If

                    Try
                        ' Append is False, so an existing file is overwritten. The text is written
                        ' as UTF-16 (Encoding.Unicode) with a 512-character buffer.
                        Using MyWriteFile As New System.IO.StreamWriter(sExFName, False, Encoding.Unicode, 512) '宣告寫入檔案

                            '寫入檔案
                            MyWriteFile.Write(iSBGDL)
                        End Using
                        l_ExportStatus.Visible = True
                        l_ExportStatus.Text = MainForm.rm.GetString("Export_OK")
                    Catch ex1 As IOException
                        ' The low 16 bits of the HRESULT hold the Win32 error code. Code 0x20, a
                        ' sharing violation, adds the Export_ErrMsg hint to the failure text.
                        If (Marshal.GetHRForException(ex1) And &HFFFF) = &H20 Then
                            l_ExportStatus.Visible = True
                            l_ExportStatus.Text = MainForm.rm.GetString("Export_Fail") & "( " & MainForm.rm.GetString("Export_ErrMsg") & " )"
                        Else
                            l_ExportStatus.Visible = True
                            l_ExportStatus.Text = MainForm.rm.GetString("Export_Fail")
                        End If
                    Catch
                        l_ExportStatus.Visible = True
                        l_ExportStatus.Text = MainForm.rm.GetString("Export_Fail")
                    End Try
                Else
                    l_ExportStatus.Visible = True
                    l_ExportStatus.Text = MainForm.rm.GetString("Export_Fail")
                End If
            Else
                ' This is reached when the Export dialog is closed without OK.
                l_ExportStatus.Visible = True
                l_ExportStatus.Text = MainForm.rm.GetString("Export_Fail")
            End If


        Catch
            l_ExportStatus.Visible = True
            l_ExportStatus.Text = MainForm.rm.GetString("Export_Fail")
        End Try
        btnExport.Focus()
    End Sub

    '設定按鈕圖檔
    Private Sub btn_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnOK.MouseDown, btnExport.MouseDown
        ' The pressed image shows only while the mouse button is down. Entering, leaving and
        ' releasing all restore the normal MSG_Button image.
        CType(sender, Button).BackgroundImage = My.Resources.MSG_Button_Select
    End Sub
    Private Sub btn_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.MouseEnter, btnExport.MouseEnter
        CType(sender, Button).BackgroundImage = My.Resources.MSG_Button
    End Sub
    Private Sub btn_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.MouseLeave, btnExport.MouseLeave
        CType(sender, Button).BackgroundImage = My.Resources.MSG_Button
    End Sub
    Private Sub btn_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnOK.MouseUp, btnExport.MouseUp
        CType(sender, Button).BackgroundImage = My.Resources.MSG_Button
    End Sub

End Class
