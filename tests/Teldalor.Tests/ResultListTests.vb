''' <summary>
''' The result lists through their own query paths, on a fresh database made from the shipped SQL in
''' a temporary working directory. The dialogs and message boxes a page opens are answered by a
''' timer, as a user would answer them.
''' </summary>
Public Class ResultListTests
    Implements IDisposable

    ''' <summary>
    ''' These flags reach both private and public instance members, which the reflection helpers
    ''' below need for designer controls and event handlers.
    ''' </summary>
    Private Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    ''' <summary>
    ''' The database field is initialized before the constructor body runs, so the fresh database
    ''' exists in the temporary directory when the seed readings are stored.
    ''' </summary>
    Private ReadOnly database As New DatabaseTests()
    Private ReadOnly host As New Form
    ''' <summary>
    ''' Texts of the message boxes the pages showed.
    ''' </summary>
    Private ReadOnly shown As New List(Of String)

    Public Sub New()
        ' Thermometer unit 128 makes a stored 372 show as 37.2.
        Global.Teldalor.My.MySettings.Default.SThermoUnit = 128
        PublicFunction.dt_Lang = PublicFunction.getLanguageName_ALL()
        PublicFunction.dt_SoftSetting = PublicFunction.getSoftwareSetting_ALL()
        MainForm.Default.setLocalResource("1")
        ' BGDataList reads MainForm.rm, the forms' default instance.
        Global.Teldalor.My.MyProject.Forms.MainForm.rm = MainForm.Default.rm
        ' Another user is added first. Its reading must never show in the current user's lists.
        Dim other As String = DatabaseTests.AddUser("B2")("UserNo").ToString
        PublicFunction.dr_Now_UserProfile = DatabaseTests.AddUser("A1")
        ' Type 0/3 glucose family (subtype 7 is ketone), 1 blood pressure, 2 temperature in tenths.
        Store("2024/03/01", "07:30", 0, 0, "126", "0", "0", 1)
        Store("2024/03/05", "12:00", 0, 7, "1.2", "0", "0", 0)
        Store("2024/03/09", "18:00", 3, 0, "99", "0", "0", 2)
        ' This reading is in slot 3 and is kept out of the BG list.
        Store("2024/03/09", "19:00", 0, 0, "140", "0", "0", 3)
        ' This reading belongs to the other user and is kept out of every list the tests check.
        Store("2024/03/09", "08:00", 0, 0, "101", "0", "0", 0, other)
        Store("2024/03/02", "08:00", 1, 0, "120", "80", "70", 0)
        Store("2024/03/06", "22:00", 1, 0, "135", "85", "77", 0)
        Store("2024/03/03", "09:00", 2, 1, "365", "0", "0", 0)
        Store("2024/03/07", "21:00", 2, 1, "372", "0", "0", 0)
        ' The host is shown once. OnHost swaps each test's page in and out of it.
        host.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        host.Dispose()
        database.Dispose()
    End Sub

    ''' <summary>
    ''' A reading stored as the download stores it, by default for the current user.
    ''' </summary>
    Private Shared Sub Store(mDate As String, mTime As String, type As Integer, subType As Integer, v1 As String, v2 As String, v3 As String, slot As Integer, Optional userNo As String = Nothing)
        Dim dt As New DataTable
        For Each c As String In {"MDate", "MTime", "PParasType", "PParasSubType", "PValue1", "PValue2", "PValue3", "PMeterSlotType", "PAPSlot", "SMPType", "SValue1", "Note", "PMeasuredStatus", "SMeasuredStatus"}
            dt.Columns.Add(c)
        Next
        ' Every reading is stored under the TD1261 meter number with the same upload time. When
        ' userNo is Nothing, If uses the current profile's UserNo.
        Assert.True(PublicFunction.AddRecord2DB(dt.Rows.Add(mDate, mTime, type, subType, v1, v2, v3, slot, "0", "0", "0", "", "0", "3"),
                    If(userNo, PublicFunction.dr_Now_UserProfile("UserNo").ToString), PublicFunction.getMeterNo("TD1261"), "2024/03/10 10:00:00"))
    End Sub

    Private Function OnHost(Of T As Control)(page As T) As T
        ' Each page replaces whatever the host held before.
        host.Controls.Clear()
        host.Controls.Add(page)
        Return page
    End Function

    Private Shared Function Cells(grid As DataGridView, ParamArray columns() As String) As String()
        ' Each grid row becomes its chosen cells joined by spaces, in grid order. A Nothing cell
        ' becomes an empty string.
        Return grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) String.Join(" ", columns.Select(Function(c) r.Cells(c).Value))).ToArray()
    End Function

    Private Shared Function Member(o As Object, name As String) As Object
        Dim p As PropertyInfo = o.GetType().GetProperty(name, Flags)
        ' A property of that name is tried first, then a field. If neither exists, GetField
        ' returns Nothing and the call throws.
        Return If(p IsNot Nothing, p.GetValue(o), o.GetType().GetField(name, Flags).GetValue(o))
    End Function

    Private Shared Function Invoke(Of T)(o As Object, name As String, ParamArray args() As Object) As Object
        ' The method is looked up on T, not on the object's runtime type, so a non-public method
        ' declared on T is found. args must match its parameters.
        Return GetType(T).GetMethod(name, Flags).Invoke(o, args)
    End Function

    ''' <summary>
    ''' Runs act while a timer answers each modal window once: message boxes are read and closed,
    ''' any other window goes to answer.
    ''' </summary>
    Private Sub Answering(answer As Action(Of Form), act As Action)
        Dim answered As New HashSet(Of Form)
        Dim tm As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                ' HashSet.Add returns False for a form already in the set, so each
                                ' modal window is handled on one tick only, even while it stays
                                ' open.
                                For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(w) w.Modal AndAlso answered.Add(w)).ToList()
                                    ' A form is treated as a message box only if it has a
                                    ' msgbox_text field.
                                    Dim text As FieldInfo = f.GetType().GetField("msgbox_text", Flags)
                                    If text Is Nothing Then
                                        ' Posted, so the timer ticks again while the answer shows a message.
                                        f.BeginInvoke(answer, f)
                                    Else
                                        ' The message text is recorded before the box is closed,
                                        ' so the test can compare shown afterwards.
                                        shown.Add(CStr(text.GetValue(f)))
                                        f.Close()
                                    End If
                                Next
                            End Sub
        tm.Start()
        Try
            act()
        Finally
            ' The timer is stopped in Finally, so no later act is answered by it.
            tm.Stop()
        End Try
    End Sub

    ''' <summary>
    ''' Exports the page's list through the Export dialog into file; Nothing cancels the dialog.
    ''' Returns the status the page shows.
    ''' </summary>
    Private Function Exported(Of T)(page As Object, file As String) As String
        Answering(Sub(f)
                      If file Is Nothing Then
                          ' With no file, the Export dialog's Cancel handler is run directly with
                          ' the dialog as sender.
                          Invoke(Of Export)(f, "PB_Cancel_Click", f, EventArgs.Empty)
                      Else
                          CType(f, Export).tb_Path.Text = file
                          ' The path is typed into the dialog before Next is run.
                          Invoke(Of Export)(f, "PB_Next_Click", f, EventArgs.Empty)
                      End If
                  End Sub,
                  Sub() Invoke(Of T)(page, "PB_Export_Click", page, EventArgs.Empty))
        ' The status is read after act returns, once the dialog has closed.
        Return CType(Member(page, "l_ExportStatus"), Label).Text
    End Function

    <Fact>
    Public Sub BGListFiltersByParameterSlotAndDateNewestFirst()
        Dim page As BGDataList = OnHost(New BGDataList())
        Dim c As BGDataCondition = page.BgDataCondition1
        ' All dates, parameters and meal markers; slot 3, other users and other families never.
        Assert.Equal({"09/03/2024 18:00 Glucose", "05/03/2024 12:00 Ketone", "01/03/2024 07:30 Glucose"}, Cells(page.BGDataGridView1, "MR_Date", "MR_Time", "MR_ParameterType"))
        ' A parameter value of 1 keeps only the ketone reading. 99 is the value that lets every
        ' parameter through again.
        c.cb_MP_Type.SelectedValue = 1
        Invoke(Of BGDataList)(page, "Apply_Data", True)
        Assert.Equal({"05/03/2024"}, Cells(page.BGDataGridView1, "MR_Date"))
        c.cb_MP_Type.SelectedValue = 99
        ' Slot 1 keeps only the first glucose reading, the only one in slot 1.
        c.SlotComboBox1.ComboBox1.SelectedValue = 1
        Invoke(Of BGDataList)(page, "Apply_Data", True)
        Assert.Equal({"01/03/2024"}, Cells(page.BGDataGridView1, "MR_Date"))
        c.SlotComboBox1.ComboBox1.SelectedValue = 99
        ' Range choice 0 uses the pickers. From the 2nd to the 9th keeps the 9th and the 5th and
        ' drops the earliest reading.
        c.CB_Date_Range.SelectedValue = 0
        c.DTP_BGFrom.Value = New Date(2024, 3, 2)
        c.DTP_BGTo.Value = New Date(2024, 3, 9)
        Invoke(Of BGDataList)(page, "Apply_Data", True)
        Assert.Equal({"09/03/2024", "05/03/2024"}, Cells(page.BGDataGridView1, "MR_Date"))

        c.DTP_BGFrom.Value = New Date(2024, 3, 10)
        ' Only a message box is expected here, so no answer action is given. Apply_Data reports
        ' failure with False and leaves the grid empty.
        Answering(Nothing, Sub() Assert.False(CBool(Invoke(Of BGDataList)(page, "Apply_Data", True))))
        Assert.Equal({"The start date must not be later than the end date."}, shown)
        Assert.Equal(0, page.BGDataGridView1.RowCount)
    End Sub

    <Fact>
    Public Sub BGNoteEditedInTheDialogIsStoredAndListed()
        Dim page As BGDataList = OnHost(New BGDataList())
        Answering(Sub(f)
                      CType(f, BGResultEditForm).TB_Note.Text = "after run"
                      Invoke(Of BGResultEditForm)(f, "PB_Save_Click", f, EventArgs.Empty)
                  End Sub,
                  Sub() Invoke(Of BGDataList)(page, "BGDataGridView1_CellDoubleClick", page, New DataGridViewCellEventArgs(0, 1)))
        Assert.Equal({"Saved successfully."}, shown)
        ' The list is reloaded after the save, with the note on the middle row only.
        Assert.Equal({"", "after run", ""}, Cells(page.BGDataGridView1, "MR_Note"))
    End Sub

    <Fact>
    Public Sub BGExportWritesTheListedRowsAndACancelledDialogFails()
        Dim page As BGDataList = OnHost(New BGDataList())
        Dim csv As String = Path.Combine(Directory.GetCurrentDirectory(), "bg.csv")
        Assert.Equal("Export completed.", Exported(Of BGDataList)(page, csv))
        ' The CSV is written in UTF-16, tab-separated, with each text cell written as an ="..."
        ' formula. It has a header plus the three listed rows.
        Dim lines() As String = File.ReadAllLines(csv, Encoding.Unicode)
        Assert.Equal("User ID" & vbTab & "Name" & vbTab & "Date", lines(0).Substring(0, 17))
        Assert.Equal("=""A1""" & vbTab & "=""Ann""" & vbTab & "=""09/03/2024""" & vbTab & "=""18:00""" & vbTab & "Glucose", lines(1).Substring(0, 43))
        Assert.Equal(4, lines.Length)
        Dim txt As String = Path.Combine(Directory.GetCurrentDirectory(), "bg.txt")
        Exported(Of BGDataList)(page, txt)
        Assert.Equal("A1,Ann,01/03/2024,07:30,Glucose,126,Before meal,", File.ReadAllLines(txt, Encoding.Unicode)(3))
        ' A cancelled dialog leaves the status "Export failed".
        Assert.Equal("Export failed", Exported(Of BGDataList)(page, Nothing))
    End Sub

    <Fact>
    Public Sub BPListShowsTheUnitAndFiltersByTimeOfDay()
        Dim page As BPDataList = OnHost(New BPDataList())
        Assert.Equal({"06/03/2024 22:00 135 85 77", "02/03/2024 08:00 120 80 70"}, Cells(page.DataGridView1, "MR_Date", "MR_Time", "MR_Sys", "MR_Dia", "MR_Pulse"))
        Assert.Equal("SYS (mmHg)", page.DataGridView1.Columns("MR_Sys").HeaderText)
        ' Index 1 of the time-range choice filters by time of day. The pickers' date part (a
        ' January day) plays no part, since a March reading at 08:00 passes the 07:00-12:00
        ' window.
        page.BpDataCondition1.CB_TimeRange.SelectedIndex = 1
        page.BpDataCondition1.DateTimePicker1.Value = New Date(2024, 1, 1, 7, 0, 0)
        page.BpDataCondition1.DateTimePicker2.Value = New Date(2024, 1, 1, 12, 0, 0)
        page.Apply_Data(True)
        Assert.Equal({"02/03/2024"}, Cells(page.DataGridView1, "MR_Date"))
        Dim txt As String = Path.Combine(Directory.GetCurrentDirectory(), "bp.txt")
        ' Only the filtered row is exported.
        Assert.Equal("Export completed.", Exported(Of BPDataList)(page, txt))
        Assert.Equal({"User ID,Name,Date,Time,SYS (mmHg),DIA (mmHg),Pulse,Note", "A1,Ann,02/03/2024,08:00,120,80,70,"}, File.ReadAllLines(txt, Encoding.Unicode))
    End Sub

    <Fact>
    Public Sub ThermoListShowsDegreesFiltersByDateAndEditsTheNote()
        Dim page As ThermoDataList = OnHost(New ThermoDataList())
        Assert.Equal({"07/03/2024 37.2", "03/03/2024 36.5"}, Cells(page.DataGridView1, "MR_Date", "MR_Value1"))
        ' Choice 0 turns on the date pickers. The range from the 1st to the 4th leaves only the
        ' 36.5 reading, which the double-click below then opens as row 0.
        page.BpDataCondition1.CB_DataRange.SelectedValue = 0
        page.BpDataCondition1.DTP_BGFrom.Value = New Date(2024, 3, 1)
        page.BpDataCondition1.DTP_BGTo.Value = New Date(2024, 3, 4)
        page.Apply_Data(True)
        Answering(Sub(f)
                      CType(Member(f, "TB_Note"), TextBox).Text = "fever"
                      Invoke(Of ThermoResultEditForm1)(f, "PB_Save_Click", f, EventArgs.Empty)
                  End Sub,
                  Sub() Invoke(Of ThermoDataList)(page, "DataGridView1_CellDoubleClick", page, New DataGridViewCellEventArgs(0, 0)))
        ' The thermometer edit form confirms with a different text than the BG one.
        Assert.Equal({"OK!"}, shown)
        Assert.Equal({"03/03/2024 36.5 fever"}, Cells(page.DataGridView1, "MR_Date", "MR_Value1", "MR_Note"))
    End Sub

    <Fact>
    Public Sub DateRangeChoicesSetThePickers()
        Dim page As BPDataList = OnHost(New BPDataList())
        Dim c As BPDataCondition = page.BpDataCondition1
        ' Choice 99 means all dates and keeps the pickers disabled.
        Assert.Equal(99, c.CB_DataRange.SelectedValue)
        Assert.False(c.DTP_BGFrom.Enabled)
        c.CB_DataRange.SelectedValue = 7
        ' Choice 7 sets the last seven days counting today, from six days ago to today, and keeps
        ' the pickers disabled.
        Assert.Equal({Date.Today.AddDays(-6), Date.Today}, {c.DTP_BGFrom.Value.Date, c.DTP_BGTo.Value.Date})
        Assert.False(c.DTP_BGTo.Enabled)
        c.CB_DataRange.SelectedValue = 0
        ' Choice 0 enables both pickers.
        Assert.True(c.DTP_BGFrom.Enabled AndAlso c.DTP_BGTo.Enabled)
    End Sub

End Class
