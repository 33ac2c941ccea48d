''' <summary>
''' The user jobs through the program's own windows. The main window starts as Sub Main starts it, on
''' a fresh database in a temporary working directory; each modal window (dialog or message box) is
''' answered from the message loop it runs in.
''' </summary>
Public Class UserJobTests
    Implements IDisposable

    ''' <summary>
    ''' These flags let Member, Press and Answer reach private handlers and fields of the forms
    ''' through reflection.
    ''' </summary>
    Private Const Flags As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance
    ''' <summary>
    ''' The old directory is captured as a field initializer, before the constructor switches
    ''' folders, so Dispose can go back to it.
    ''' </summary>
    Private ReadOnly oldDir As String = Directory.GetCurrentDirectory()
    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own uniquely named folder
    ''' and an empty database.
    ''' </summary>
    Private ReadOnly tempDir As String = Path.Combine(Path.GetTempPath(), "teldalor-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Answer appends the text of each message box it closes, in the order the boxes appeared; the
    ''' tests compare this list to resource strings.
    ''' </summary>
    Private ReadOnly said As New List(Of String)
    ''' <summary>
    ''' Start sets this field. Text and Users read it, so a test must call Start before either of
    ''' them.
    ''' </summary>
    Private main As MainForm

    Public Sub New()
        Directory.CreateDirectory(tempDir)
        ' The relative "TeldalorData" paths below resolve against this folder.
        Directory.SetCurrentDirectory(tempDir)
        ' The shared connection is made here, so it stays on this folder's database after MainForm_Load
        ' moves to the program folder.
        Dim db As New DBAccess_OleDB(Path.Combine("TeldalorData", "Result.teldalor"))
        ' ClearConnect runs before the second construction, so the connection left in place is the
        ' one opened on this test's folder.
        db.ClearConnect()
        db = New DBAccess_OleDB(Path.Combine("TeldalorData", "Result.teldalor"))
        PublicFunction.getUserCount()
        ' Clearing MainForm's private static defaultInstance keeps a window from an earlier test
        ' in the same process from being handed back to Start.
        GetType(MainForm).GetField("defaultInstance", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, Nothing)
        ' A main window another test class made but never showed is not reused.
        Global.Teldalor.My.MyProject.Forms.MainForm = Nothing
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The forms are copied to a list first, because closing a form removes it from
        ' Application.OpenForms during the loop.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Close()
        Next
        ' Answers still posted to the closed windows run now, not in the next test.
        Application.DoEvents()
        ' The process leaves the folder before the recursive delete removes it together with the
        ' test's database.
        Directory.SetCurrentDirectory(oldDir)
        Directory.Delete(tempDir, True)
    End Sub

    Private Shared Function Member(ByVal o As Object, ByVal name As String) As Object
        Dim f As FieldInfo = o.GetType().GetField(name, Flags)
        ' A field is tried before a property. If neither exists, GetProperty returns Nothing and
        ' the call throws.
        Return If(f IsNot Nothing, f.GetValue(o), o.GetType().GetProperty(name, Flags).GetValue(o))
    End Function

    ''' <summary>
    ''' Calls an event handler of o as its control does.
    ''' </summary>
    Private Shared Sub Press(ByVal o As Object, ByVal handler As String, Optional ByVal e As EventArgs = Nothing)
        ' The control object itself is passed as sender. For example, Press(d, "PB_Save_Click")
        ' calls d.PB_Save_Click(d, EventArgs.Empty).
        o.GetType().GetMethod(handler, Flags).Invoke(o, New Object() {o, If(e, EventArgs.Empty)})
    End Sub

    Private Function Text(ByVal key As String) As String
        ' The resource lookup goes through the main window's rm, so the expected texts follow the
        ' language it has loaded.
        Return main.rm.GetString(key)
    End Function

    ''' <summary>
    ''' Runs act. Message boxes opened meanwhile are closed and their texts kept in said; another modal
    ''' window is handed to reply, and closed afterwards if it is still open.
    ''' </summary>
    Private Sub Answer(ByVal act As Action, Optional ByVal reply As Action(Of Form) = Nothing)
        ' The timer fires every 30 ms while a dialog stays open; seen makes sure each modal window
        ' is handled only once.
        Dim seen As New HashSet(Of Form)
        Dim failed As Exception = Nothing
        ' A Windows Forms timer ticks on the UI thread. Its ticks also run inside the nested
        ' message loop of a ShowDialog or MessageBox call that act is blocked in.
        Dim t As New Timer With {.Interval = 30}
        AddHandler t.Tick, Sub()
                               ' Only modal windows are picked, so the main window and modeless
                               ' forms are left alone.
                               For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal AndAlso seen.Add(x)).ToList()
                                   Dim w As Form = f
                                   If w.GetType().Name = "MessageBoxForm" Then
                                       said.Add(CStr(w.GetType().GetField("msgbox_text", Flags).GetValue(w)))
                                       ' The close is posted, not called, so it runs from the
                                       ' dialog's own loop after this tick returns.
                                       w.BeginInvoke(New Action(AddressOf w.Close))
                                   Else
                                       w.BeginInvoke(New Action(Sub()
                                                                    Try
                                                                        ' An exception thrown inside the modal loop would
                                                                        ' not reach the test, so it is kept in failed and
                                                                        ' thrown after act returns.
                                                                        If reply IsNot Nothing Then reply(w)
                                                                    Catch ex As Exception
                                                                        failed = ex
                                                                    Finally
                                                                        ' If reply left the window open, it is closed here
                                                                        ' so ShowDialog returns and act can finish.
                                                                        If Not w.IsDisposed Then w.Close()
                                                                    End Try
                                                                End Sub))
                                   End If
                               Next
                           End Sub
        ' The timer must be running before act, because act does not return until its dialog
        ' closes.
        t.Start()
        Try
            act()
        Finally
            ' Disposing the timer stops ticks from touching windows opened by a later Answer.
            t.Dispose()
        End Try
        If failed IsNot Nothing Then Throw New Exception("reply failed", failed)
    End Sub

    ''' <summary>
    ''' Fills AddNewUser and presses its Save button.
    ''' </summary>
    Private Shared Sub Enter(ByVal d As AddNewUser, ByVal id As String, Optional ByVal height As String = "170", Optional ByVal weight As String = "65")
        ' Each call presses Save once. On invalid input a message box appears and the dialog stays
        ' open, so several calls can run on one dialog.
        d.TB_UserID.Text = id
        ' The user name is the id in upper case, e.g. "anna" is stored as "ANNA".
        d.TB_UserName.Text = id.ToUpper()
        d.TB_Height.Text = height
        d.TB_Weight.Text = weight
        Press(d, "PB_Save_Click")
    End Sub

    Private Sub Start()
        main = Global.Teldalor.My.MyProject.Forms.MainForm
        ' On an empty database, showing the main window opens AddNewUser, which is answered with
        ' the first user, "anna".
        Answer(AddressOf main.Show, Sub(d) Enter(DirectCast(d, AddNewUser), "anna"))
    End Sub

    Private Sub AddUser(ByVal id As String)
        ' Label2_Click opens the add-user dialog.
        Answer(Sub() Press(main, "Label2_Click"), Sub(d) Enter(DirectCast(d, AddNewUser), id))
    End Sub

    Private Shared Function Row(ByVal id As String) As DataRow
        ' Single throws unless exactly one row matches, so Row also checks that the id exists
        ' once.
        Return PublicFunction.getUserProfile_ALL().Select("UserID = '" & id & "'").Single()
    End Function

    Private Function Users() As String()
        Return main.CBox_UserName.Items.Cast(Of String)().ToArray()
    End Function

    <Fact>
    Public Sub FirstRunStoresTheFirstUserWithTheDefaultsAndMakesItCurrent()
        Start()
        ' The first settings row supplies the defaults a new user is expected to inherit.
        Dim defaults As DataRow = PublicFunction.getSoftwareSetting_ALL().Rows(0)
        Dim r As DataRow = Row("anna")
        Assert.Equal(1, PublicFunction.getUserCount())
        Assert.Equal({"ANNA", "0", "170", "65"}, {r("UserName"), r("Gender"), r("Height").ToString, r("Weight").ToString})
        Assert.Equal(defaults("InitialLang"), r("LanguageNo"))
        For Each unit As String In {"HeightUnit", "WeightUnit", "GlucoseUnit", "BPUnit", "IRTUnit"}
            Assert.Equal(defaults("Default_" & unit), r(unit))
        Next
        Assert.Equal({"06:00", "20:00", "000000000000"}, {r("SlotTime1"), r("SlotTime7"), r("MeterBLEMAC")})
        Assert.Equal(70.0, r("GlucoseLower"))
        Assert.Equal("anna", Global.Teldalor.My.MySettings.Default.SUserID)
        Assert.Equal("anna", PublicFunction.dr_Now_UserProfile("UserID"))
        Assert.Equal({"anna"}, Users())
        Assert.True(main.Visible)
    End Sub

    <Fact>
    Public Sub AddUserChecksTheFieldsAndStopsAtTheLimit()
        Start()
        Answer(Sub() Press(main, "Label2_Click"),
               Sub(f)
                   Dim d As AddNewUser = DirectCast(f, AddNewUser)
                   ' A blank id, a duplicate id, a non-numeric height and a weight of 1000 each
                   ' give one message, in that order. "ben" then saves and closes the dialog.
                   Enter(d, " ")
                   Enter(d, "anna")
                   Enter(d, "ben", "abc")
                   Enter(d, "ben", "170", "1000")
                   Enter(d, "ben")
               End Sub)
        Assert.Equal({Text("Msg_NotEmpty"), Text("Msg_UserIDExist"), Text("MSG_Numeric"), Text("MSG_Value_0To999")}, said)
        Assert.Equal({"anna", "ben"}, Users())
        Assert.Equal("ben", main.CBox_UserName.Text)
        Assert.Equal("ben", PublicFunction.dr_Now_UserProfile("UserID"))

        ' anna and ben already exist, so numbering starts at 3. For example, if MAX_User were 5,
        ' this adds u3, u4 and u5.
        For i As Integer = 3 To PublicFunction.MAX_User
            AddUser("u" & i)
        Next
        ' said is cleared so that only the message from the attempt at the limit is compared.
        said.Clear()
        Answer(Sub() Press(main, "Label2_Click"), Sub(d) Enter(DirectCast(d, AddNewUser), "over"))
        Assert.Equal({Text("Msg_CantAddNew")}, said)
        Assert.Equal(PublicFunction.MAX_User, PublicFunction.getUserCount())
    End Sub

    <Fact>
    Public Sub SwitchingUserLoadsTheirUnitsSlotsAndLanguage()
        Start()
        AddUser("ben")
        Dim dt As New DataTable
        ' SaveUserProfile takes Name/Value pairs. Numbers are given bare, while the time carries
        ' its own quotes.
        dt.Columns.Add("Name") : dt.Columns.Add("Value")
        dt.Rows.Add("UserNo", Row("ben")("UserNo").ToString)
        dt.Rows.Add("WeightUnit", "4096")
        dt.Rows.Add("SlotTime1", "'07:00'")
        PublicFunction.SaveUserProfile(dt)

        ' Setting SelectedIndex in code does not raise SelectionChangeCommitted, so the handler is
        ' pressed directly.
        main.CBox_UserName.SelectedIndex = 0
        Press(main, "CBox_UserName_SelectionChangeCommitted")
        Assert.Equal("anna", Global.Teldalor.My.MySettings.Default.SUserID)
        ' anna still has the weight unit she was created with, not the 4096 that was just stored
        ' for ben.
        Assert.Equal(2048, Global.Teldalor.My.MySettings.Default.SWeightUnit)
        Assert.Equal("06:00", Global.Teldalor.My.MySettings.Default.SlotTime1)

        main.CBox_UserName.SelectedIndex = 1
        Press(main, "CBox_UserName_SelectionChangeCommitted")
        Assert.Equal("ben", PublicFunction.dr_Now_UserProfile("UserID"))
        Assert.Equal(4096, Global.Teldalor.My.MySettings.Default.SWeightUnit)
        Assert.Equal("07:00", Global.Teldalor.My.MySettings.Default.SlotTime1)
        Assert.Equal(Convert.ToInt32(Row("ben")("LanguageNo")), Global.Teldalor.My.MySettings.Default.SLang)
        Assert.Equal(Text("UserProfile_UserID"), main.LabelPresentUserName.Text)
    End Sub

    <Fact>
    Public Sub ProfileEditChecksAndSavesTheCurrentUser()
        Start()
        main.OpenPanel(10)
        ' OpenPanel(10) puts a UserProfile into the main window's c container.
        Dim p As UserProfile = main.c.Controls.OfType(Of UserProfile)().Single()
        Dim lower As TextBox = DirectCast(Member(p, "tb1_1"), TextBox)
        Dim save As Action = Sub() Answer(Sub() Press(p, "PB_Save_Click"))
        p.TB_UserID.Text = ""
        save()
        p.TB_UserID.Text = "anna2"
        p.TB_Weight.Text = "1000"
        save()
        p.TB_Weight.Text = "70"
        ' Setting the lower bound one above the upper one, e.g. 181 against 180, must give
        ' MSG_Upper_Lower.
        lower.Text = (Convert.ToDouble(DirectCast(Member(p, "tb1_2"), TextBox).Text) + 1).ToString()
        save()
        lower.Text = "1"
        save()
        Assert.Equal({Text("Msg_NotEmpty"), Text("MSG_Value_0To999"), Text("MSG_Upper_Lower"), Text("SoftwareSet_SaveOK")}, said)
        Dim r As DataRow = Row("anna2")
        Assert.Equal(70.0, r("Weight"))
        ' The lower box's Tag, passed with False, chooses the profile column this limit is saved
        ' to.
        Assert.Equal(1.0, r(PublicFunction.getUserProfileLoAndUp(Convert.ToInt32(lower.Tag), False)))
        ' The combo box shows the renamed id, so the rename reached the main window.
        Assert.Equal("anna2", main.CBox_UserName.Text)
    End Sub

    <Fact>
    Public Sub SoftwareSettingsAreSavedAndApplied()
        Start()
        main.OpenPanel(9)
        Dim s As SoftwareSet = main.c.Controls.OfType(Of SoftwareSet)().Single()
        ' A pick in Mono's combo cell leaves the shown text, not the code, in the cell.
        DirectCast(Member(s, "DGV_personal"), DataGridView).Rows(2).Cells(1).Value = PublicFunction.getUnitString(4096)
        Answer(Sub() Press(s, "PB_Save_Click"))
        Assert.Equal({Text("SoftwareSet_SaveOK")}, said)
        Assert.Equal(4096, Global.Teldalor.My.MySettings.Default.SWeightUnit)
        Assert.Equal(4096L, Row("anna")("WeightUnit"))
        main.OpenPanel(10)
        ' Reopening the profile panel must show the pound text for the newly saved unit.
        Assert.Equal(Text("WeightUnit_pound"), main.c.Controls.OfType(Of UserProfile)().Single().Label23.Text)
    End Sub

    <Fact>
    Public Sub SoftwareSettingsKeepTheMeasuresAfterOneWithNoUnits()
        Start()
        ' This changes the in-memory settings row before the panel opens, so the glucose row is
        ' left out of the units grid.
        PublicFunction.dt_SoftSetting.Rows(0)("Support_GlucoseUnit") = 0
        main.OpenPanel(9)
        Dim s As SoftwareSet = main.c.Controls.OfType(Of SoftwareSet)().Single()
        Dim units As DataGridView = DirectCast(Member(s, "dataGridView1"), DataGridView)
        Assert.Equal(3, units.Rows.Count) ' ketone, blood pressure, temperature
        ' Row 2 of the three remaining rows is temperature, and its value is saved to IRTUnit.
        units.Rows(2).Cells(1).Value = PublicFunction.getUnitString(256)
        Answer(Sub() Press(s, "PB_Save_Click"))
        Assert.Equal({Text("SoftwareSet_SaveOK")}, said)
        Assert.Equal(256L, Row("anna")("IRTUnit"))
    End Sub

    <Fact>
    Public Sub SettingsOfATwoUserMeterSaveItsFirstUserWhenTheSavedOneIsNotOnIt()
        Start()
        ' Slot 0, as a single-user meter leaves it.
        Global.Teldalor.My.MySettings.Default.SUserNo = 0
        main.OpenPanel(9)
        Dim s As SoftwareSet = main.c.Controls.OfType(Of SoftwareSet)().Single()
        Dim meter As UC_Meter = s.Controls.OfType(Of UC_Meter)().Single()
        ' The meter is found by its position in getMeterInfo_ALL, which the combo box is expected
        ' to list in the same order.
        meter.CB_Meter.SelectedIndex = PublicFunction.getMeterInfo_ALL().Rows.Cast(Of DataRow)().ToList().FindIndex(Function(r) r("MeterID").ToString = "TD3261")
        ' Slot 0 is not a choice on this meter, so the user combo box falls back to its first
        ' entry.
        Assert.Equal(0, meter.cb_UserNo.SelectedIndex)
        Answer(Sub() Press(s, "PB_Save_Click"))
        Assert.Equal({Text("SoftwareSet_SaveOK")}, said)
        Assert.Equal("1", Row("anna")("MeterUserNo").ToString)
        Assert.Equal(1, Global.Teldalor.My.MySettings.Default.SUserNo)
    End Sub

    <Fact>
    Public Sub DeletingUsersRemovesTheirReadingsAndTheLastOneStartsOver()
        Start()
        AddUser("ben")
        Dim anna As String = Row("anna")("UserNo").ToString
        Dim reading As New DataTable
        For Each c As String In {"MDate", "MTime", "PParasType", "PParasSubType", "PValue1", "PValue2", "PValue3", "PMeterSlotType", "PAPSlot", "SMPType", "SValue1", "Note", "PMeasuredStatus", "SMeasuredStatus"}
            reading.Columns.Add(c)
        Next
        ' Only the row's columns matter here. It is stored under anna's UserNo so the test can
        ' check that deleting her removes it.
        reading.Rows.Add("2024/03/05", "07:30", "0", "0", "126", "0", "0", "1", "2", "0", "0", "", "0", "3")
        PublicFunction.AddRecord2DB(reading.Rows(0), anna, "1", "2024/03/06 10:00:00")
        ' This mimics a click on the check cell in column 0 of row i of the delete dialog's grid.
        Dim tick As Action(Of Form, Integer) = Sub(d, i) Press(d, "gvUserID_CellContentClick", New DataGridViewCellEventArgs(0, i))

        Answer(Sub() Press(main, "Label3_Click"),
               Sub(d)
                   tick(d, 0)
                   Press(d, "PB_Delete_Click")
               End Sub)
        Assert.Equal({"ben"}, Users())
        ' anna's readings are expected to be gone along with her profile.
        Assert.Equal(0, PublicFunction.findData_MResult(" where UserNo = " & anna).Rows.Count)

        Answer(Sub() Press(main, "Label3_Click"),
               Sub(d)
                   ' Deleting the last user opens AddNewUser from within this Answer. Both dialogs
                   ' reach the same reply, so it branches on the window's type.
                   If TypeOf d Is AddNewUser Then
                       Enter(DirectCast(d, AddNewUser), "carl")
                   Else
                       tick(d, 0)
                       Press(d, "PB_Delete_Click")
                   End If
               End Sub)
        Assert.Equal({"carl"}, Users())
        Assert.Equal("carl", PublicFunction.dr_Now_UserProfile("UserID"))
    End Sub

    <Fact>
    Public Sub HelpWindowKeepsTheMainWindowDisabledUntilClosed()
        Start()
        ' The help window is not modal. Answer is not used, and the main window is disabled until
        ' the help window closes.
        Press(main, "PB_Help_Click")
        Dim help As HelpForm = Application.OpenForms.OfType(Of HelpForm)().Single()
        Assert.False(main.Enabled)
        Assert.Equal("Example Health Services", DirectCast(Member(help, "lb_1"), Label).Text)
        Press(help, "PB_Close_Click")
        Assert.True(main.Enabled)
        Assert.True(help.IsDisposed)
    End Sub

    <Fact>
    Public Sub MainWindowMovesShowsPopupsAndCloses()
        Start()
        ' The handler is invoked directly because its sender must be the PA5 panel, not the main
        ' window.
        main.GetType().GetMethod("PA_MouseEnter", Flags).Invoke(main, {Member(main, "PA5"), EventArgs.Empty})
        Assert.True(DirectCast(Member(main, "PB5"), Panel).Visible)

        ' The press at (100, 20) and the move after it keep that point under the cursor. With the
        ' cursor at (500, 300), the window goes to (400, 280).
        Press(main, "MainForm_MouseDown", New MouseEventArgs(MouseButtons.Left, 1, 100, 20, 0))
        Press(main, "MainForm_MouseMove", New MouseEventArgs(MouseButtons.Left, 0, 100, 20, 0))
        Assert.Equal(New Drawing.Point(Control.MousePosition.X - 100, Control.MousePosition.Y - 20), main.Location)

        Dim watcher As Threading.Thread = DirectCast(Member(main, "Tdetection_Mouse"), Threading.Thread)
        Press(main, "PB_Close_Click")
        ' Messages are pumped for up to three seconds, so anything the watcher thread posts to the
        ' UI thread can run while it ends.
        Dim until As Date = Now.AddSeconds(3)
        While watcher.IsAlive AndAlso Now < until
            Application.DoEvents()
        End While
        Assert.False(watcher.IsAlive)
    End Sub

End Class
