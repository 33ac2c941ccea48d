' Main window: it keeps a list of user profiles and hosts one page at a time, covering download,
' list, chart, report and settings pages. On Load it reads the meter, language and
' software-setting tables. With no users, it seeds My.Settings from the first software-setting row
' and opens the first-user dialog. Otherwise it fills the user combo, whose selected profile is
' copied into My.Settings before the localized texts are reapplied. Menu clicks go through
' OpenPanel, which disposes the page in container c and hosts a new one. Hover highlighting is
' split between PA_MouseEnter and a polling thread, which marshals back to the UI thread to
' restore the selected look.
Imports System.Resources
Imports TeldaLor.BLE_PcLink.Connection
Imports System.Threading
Imports System.ComponentModel
Imports System.Globalization
Partial Public Class MainForm
    ''' <summary>
    ''' Started in the constructor as a foreground thread, so the process cannot exit until bRUN is
    ''' cleared in MainForm_FormClosed and the loop ends.
    ''' </summary>
    Dim Tdetection_Mouse As Thread
    Public Shared sDateFormat As String = "dd/MM/yyyy"
    Public Shared sTimeFormat As String = "HH:mm"
    ''' <summary>
    ''' Shared chart colours set in the constructor: transparent border, white background, dark grey
    ''' axes, and one colour for both target ranges.
    ''' </summary>
    Public Shared MSChart_color As New PCLinkMSChart.Chart_Color
    Public Shared APP_Title As String = String.Empty
    ''20170717 
    Public Shared APPLang As String = "en-US"
    ''' <summary>
    ''' Menu area (1-5) of the page OpenPanel last hosted, or 0 after OpenPanel(0). Pages 5-7 and
    ''' 11-13 do not set it, so it keeps its previous value.
    ''' </summary>
    Dim iMenuSeleIndex As Integer
    ''' <summary>
    ''' Menu area currently under the pointer, written by PA_MouseEnter (0 means none) and read by
    ''' the watcher thread to pick which PB panel to test.
    ''' </summary>
    Dim iMenuSeleIndex_temp As Integer

    ''' <summary>
    ''' The two connection objects are created in MainForm_Load, not the constructor, so they are
    ''' Nothing until the form loads.
    ''' </summary>
    Public Shared BLE_win As BLEConnection
    Public Shared PCL_Connect As PCLinkLib_Connect
    ''' <summary>
    ''' Negated client position of the last mouse press; MouseMove adds it to the screen pointer so
    ''' the grabbed point stays under the cursor.
    ''' </summary>
    Private mouse_offset As Point
    ''' <summary>
    ''' Built by setLocalResource; every GetString call here needs it, and both Load branches set it
    ''' before any user can click.
    ''' </summary>
    Public rm As ResourceManager
    Public ifAddComboxData As Boolean

    ''' <summary>
    ''' Page number (1-13) that OpenPanel last hosted. Case 0 leaves it unchanged, so REflashCombo
    ''' reopens the last real page.
    ''' </summary>
    Public P_Panel As Short

    Dim myDT As New DataTable
    ''' <summary>
    ''' Snapshot of the startup culture, taken before setLocalResource replaces the thread culture.
    ''' </summary>
    Public Shared OriginalCulture As CultureInfo = Nothing


    Public Sub New()

        ' 此為設計工具所需的呼叫。
        InitializeComponent()

        ' 在 InitializeComponent() 呼叫之後加入任何初始設定項目。

        ''displayVersion
        Dim strVer As String
        strVer = Application.ProductVersion
        Dim aryData() As String
        aryData = strVer.Split("."c)
        Me.Label_Version.Text = String.Format("VER : {0}.{1}", aryData(0), aryData(1))
        Me.Label_Version.ForeColor = Color.FromArgb(0, 61, 165)

        'Set the single instance for this window. 
        If (defaultInstance Is Nothing) Then
            ' A form built with New directly still becomes the shared instance, so the [Default]
            ' getter later finds it and does not build a second one.
            defaultInstance = Me
        End If

        '20170717
        OriginalCulture = New CultureInfo(CultureInfo.CurrentCulture.CompareInfo.Name, True)
        APPLang = CultureInfo.CurrentCulture.CompareInfo.Name

        ''setpcchartcolor
        MSChart_color.Border_line = Color.Transparent
        MSChart_color.BorderSkinPage_Color = Color.Transparent
        MSChart_color.Border_Skin_Style_3D = False

        MSChart_color.Background = Color.White

        MSChart_color.Y_axis_Title = Color.FromArgb(66, 66, 66)
        MSChart_color.Y_axis_Line = Color.FromArgb(66, 66, 66)
        MSChart_color.Y_axis_Fore = Color.FromArgb(66, 66, 66)
        MSChart_color.X_axis_Title = Color.FromArgb(66, 66, 66)
        MSChart_color.X_axis_Line = Color.FromArgb(66, 66, 66)
        MSChart_color.X_axis_Fore = Color.FromArgb(66, 66, 66)
        MSChart_color.Border_Color = Color.FromArgb(66, 66, 66)

        MSChart_color.TargetRange_2 = Color.FromArgb(190, 200, 130)
        MSChart_color.TargetRange_1 = Color.FromArgb(190, 200, 130)

        ' Until PA_MouseEnter sets iMenuSeleIndex_temp, the loop matches no case and only sleeps,
        ' so starting before Load has no visible effect.
        Tdetection_Mouse = New Thread(AddressOf detection_Mouse)
        Tdetection_Mouse.IsBackground = False
        Tdetection_Mouse.Start()

    End Sub
    Private bRUN As Boolean = True
    ''' <summary>
    ''' Polls every 100 ms. The hovered area number picks the matching PB panel, and inPB decides
    ''' whether the pointer has left it. Index 0 or anything outside 1-5 does nothing that tick.
    ''' </summary>
    Private Sub detection_Mouse()

        While bRUN
            Select Case iMenuSeleIndex_temp
                Case 1
                    Me.inPB(Me.PB1)
                Case 2
                    Me.inPB(Me.PB2)
                Case 3
                    Me.inPB(Me.PB3)
                Case 4
                    Me.inPB(Me.PB4)
                Case 5
                    Me.inPB(Me.PB5)
            End Select

            Thread.Sleep(100)
        End While

    End Sub

    Private Delegate Sub delegate_inPB(ByVal pb As Panel)
    ''' <summary>
    ''' On the watcher thread it re-enters itself on the UI thread through a blocking Invoke;
    ''' control access happens only on the UI thread. There it compares the screen pointer with the
    ''' panel's screen rectangle, bounds exclusive. For example, with the panel at (100,200) and
    ''' width 50, X from 101 to 149 is inside and X = 100 counts as outside.
    ''' </summary>
    Private Sub inPB(ByVal pb As Panel)
        If Me.InvokeRequired Then
            Dim d As New delegate_inPB(AddressOf inPB)
            ' Once the form has closed (bRUN False), an Invoke that races the handle's destruction
            ' throws; the watcher then just ends.
            Try
                Me.Invoke(d, pb)
            Catch ex As InvalidOperationException When Not bRUN
            End Try

        Else


            ' Only the left X test uses this snapshot; the other three bounds re-read
            ' Control.MousePosition.
            Dim mP As New Point(System.Windows.Forms.Control.MousePosition.X, System.Windows.Forms.Control.MousePosition.Y)
            Dim pbP As Point = pb.PointToScreen(New Point(0, 0))

            If mP.X > pbP.X AndAlso Control.MousePosition.X < pbP.X + pb.Width Then
                If Control.MousePosition.Y > pbP.Y AndAlso Control.MousePosition.Y < pbP.Y + pb.Height Then

                Else
                    ' iMenuSeleIndex_temp is not cleared here, so while the pointer stays outside,
                    ' this restore repeats on every tick with the same result.
                    Me.resetMenuUI(Me.iMenuSeleIndex)

                End If
            Else
                Me.resetMenuUI(Me.iMenuSeleIndex)

            End If

        End If

    End Sub

    Private Shared defaultInstance As MainForm
    ''' <summary>
    ''' Lazily created shared instance. The FormClosed handler added here clears it, so the next
    ''' access after a close builds a fresh form. The menu click handler opens pages through this
    ''' property.
    ''' </summary>
    Public Shared ReadOnly Property [Default]() As MainForm
        Get

            If defaultInstance Is Nothing Then
                defaultInstance = New MainForm()

                AddHandler defaultInstance.FormClosed, AddressOf defaultInstance_FormClosed
            End If

            Return defaultInstance
        End Get

    End Property
    Private Shared Sub defaultInstance_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        defaultInstance = Nothing

    End Sub


    ''' <summary>
    ''' Needs dt_SoftSetting to have at least one row: the first-run branch and the three Show flags
    ''' at the end read Rows(0) without checking.
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        BLE_win = New BLEConnection
        PCL_Connect = New PCLinkLib_Connect
        Try


            ' If the assembly has no title attribute, attributes(0) throws and the empty Catch
            ' leaves APP_Title empty.
            Dim attributes As Object() = GetType(MainForm).Assembly.GetCustomAttributes(GetType(System.Reflection.AssemblyTitleAttribute), False)
            Dim titleAttribute As System.Reflection.AssemblyTitleAttribute = CType(attributes(0), System.Reflection.AssemblyTitleAttribute)

            APP_Title = titleAttribute.Title

        Catch

        End Try


        ' Makes relative paths resolve against the program folder; a failure here is ignored.
        Try
            'To set default directory       
            System.IO.Directory.SetCurrentDirectory(Application.StartupPath)
        Catch
            'To ignore common dialog error
        End Try

        dt_AllMeter = getMeterInfo_ALL()
        dt_Lang = getLanguageName_ALL()
        dt_SoftSetting = getSoftwareSetting_ALL()

        ' First run (no users): Reset returns My.Settings to its defaults, then the language and
        ' units are seeded from the software-setting row. The language is applied before
        ' AddNewUser opens, so that dialog runs under the chosen culture.
        If getUserCount() <= 0 Then

            My.Settings.Reset()
            '20170717
            My.Settings.SLang = Convert.ToInt32(dt_SoftSetting.Rows(0)("InitialLang"))
            My.Settings.SHeightUnit = Convert.ToInt32(dt_SoftSetting.Rows(0)("Default_HeightUnit"))
            My.Settings.SWeightUnit = Convert.ToInt32(dt_SoftSetting.Rows(0)("Default_WeightUnit"))
            My.Settings.GlucoseUnit = Convert.ToInt32(dt_SoftSetting.Rows(0)("Default_GlucoseUnit"))
            My.Settings.KetoneUnit = Convert.ToInt32(dt_SoftSetting.Rows(0)("Default_KetoneUnit"))
            My.Settings.CHOLUnit = Convert.ToInt32(dt_SoftSetting.Rows(0)("Default_CHOLUnit"))
            My.Settings.UAUnit = Convert.ToInt32(dt_SoftSetting.Rows(0)("Default_UAUnit"))
            My.Settings.LactateUnit = Convert.ToInt32(dt_SoftSetting.Rows(0)("Default_LactateUnit"))
            My.Settings.HbUnit = Convert.ToInt32(dt_SoftSetting.Rows(0)("Default_HbUnit"))
            My.Settings.HCTUnit = Convert.ToInt32(dt_SoftSetting.Rows(0)("Default_HCTUnit"))
            My.Settings.SBPUnit = Convert.ToInt32(dt_SoftSetting.Rows(0)("Default_BPUnit"))
            My.Settings.SThermoUnit = Convert.ToInt32(dt_SoftSetting.Rows(0)("Default_IRTUnit"))

            Me.setLocalResource(My.Settings.SLang.ToString)

            Dim f As New AddNewUser(AddNewUser.FType.InitialApp)
            f.ShowDialog()


        Else

            ' Existing users: fills the combo, loads the selected user's settings and reopens
            ' P_Panel, which is 0 at startup and so shows the cleared home view.
            REflashCombo()
        End If

        ' AdjustObj reads the Show flags straight from the table. adjustForm clips to the size the
        ' form has now; a later resize does not recompute the region.
        AdjustObj()
        adjustForm()


        ' The Show flags are copied into My.Settings only after the menu has been adjusted from
        ' the same row.
        My.Settings.MPShow = Convert.ToInt32(dt_SoftSetting.Rows(0)("MPShow"))
        My.Settings.BPShow = Convert.ToInt32(dt_SoftSetting.Rows(0)("BPShow"))
        My.Settings.IRTShow = Convert.ToInt32(dt_SoftSetting.Rows(0)("IRTShow"))

    End Sub
    Private Sub SoftwareSetting_2_UserTargetRange()

    End Sub
    ''' <summary>
    ''' Lang is the AutoNo of a language row as text. With no match, "en-US" is kept. The method
    ''' sets both UI and formatting culture, builds rm over the embedded resource, relabels the
    ''' menu, and then re-centres the area labels whose text just changed.
    ''' </summary>
    Public Sub setLocalResource(ByVal Lang As String)
        Dim assign_System_language As String = String.Empty

        assign_System_language = "en-US"
        For Each dr As DataRow In dt_Lang.Rows
            If dr("AutoNo").ToString.Equals(Lang) Then
                assign_System_language = dr("LangResName").ToString
                Exit For
            End If
        Next

        'Default Language "en-US"
        Dim ci As New System.Globalization.CultureInfo(assign_System_language, True)
        Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(assign_System_language)

        ci = New CultureInfo(assign_System_language, True)
        Threading.Thread.CurrentThread.CurrentCulture = ci
        ' Keeps APPLang in step with the culture just applied, so HelpForm receives the current
        ' language.
        APPLang = CultureInfo.CurrentCulture.CompareInfo.Name

        Me.rm = New Resources.ResourceManager("Teldalor.LocalResource.Teldalor", System.Reflection.Assembly.GetExecutingAssembly())
        Me.Text = APP_Title

        Me.l_MI1_1.Text = Me.rm.GetString("Download")
        Me.btn_MI2_1.Text = Me.rm.GetString("MainForm_MI2_0")
        Me.btn_MI2_2.Text = Me.rm.GetString("BP")
        Me.btn_MI2_3.Text = Me.rm.GetString("Thermo")

        Me.btn_MI3_1.Text = Me.rm.GetString("MainForm_MI3_0")
        Me.btn_MI3_2.Text = Me.rm.GetString("BP")
        Me.btn_MI3_3.Text = Me.rm.GetString("Thermo")

        Me.btn_MI4_1.Text = Me.rm.GetString("MainForm_MI4_0")
        Me.btn_MI4_2.Text = Me.rm.GetString("BP")
        Me.btn_MI4_3.Text = Me.rm.GetString("Thermo")

        Me.btn_MI5_1.Text = Me.rm.GetString("MainForm_MI5_1")
        Me.btn_MI5_2.Text = Me.rm.GetString("MainForm_MI5_2")
        Me.btn_MI5_3.Text = Me.rm.GetString("MainForm_MI5_3")

        Me.MI2_0.Text = Me.rm.GetString("MainForm_MI2_0")
        Me.MI3_0.Text = Me.rm.GetString("MainForm_MI3_0")
        Me.MI4_0.Text = Me.rm.GetString("MainForm_MI4_0")

        ' Area captions reuse the menu item texts just set; area 5 has its own key.
        Me.lb_A1.Text = Me.l_MI1_1.Text
        Me.lb_A2.Text = Me.MI2_0.Text
        Me.lb_A3.Text = Me.MI3_0.Text
        Me.lb_A4.Text = Me.MI4_0.Text
        Me.lb_A5.Text = Me.rm.GetString("MainForm_MI5_0")


        ' Centring must follow the text change, because it uses each label's current width.
        Me.lb_A1.Location = New System.Drawing.Point(setLocation(PA1, Me.lb_A1), Me.lb_A1.Location.Y)
        Me.lb_A2.Location = New System.Drawing.Point(setLocation(PA2, Me.lb_A2), Me.lb_A2.Location.Y)
        Me.lb_A3.Location = New System.Drawing.Point(setLocation(PA3, Me.lb_A3), Me.lb_A3.Location.Y)
        Me.lb_A4.Location = New System.Drawing.Point(setLocation(PA4, Me.lb_A4), Me.lb_A4.Location.Y)
        Me.lb_A5.Location = New System.Drawing.Point(setLocation(PA5, Me.lb_A5), Me.lb_A5.Location.Y)

        Me.LabelPresentUserName.Text = Me.rm.GetString("UserProfile_UserID")

        Me.btn_AddUser.Text = Me.rm.GetString("AddNewUser")
        Me.btn_DelUser.Text = Me.rm.GetString("DeleteUser")
        ' Combo is placed 20 px right of the relabelled user label and 2 px higher, so it follows
        ' that label's new width.
        Me.CBox_UserName.Location = New Point(Me.LabelPresentUserName.Location.X + Me.LabelPresentUserName.Width + 20, Me.LabelPresentUserName.Location.Y - 2)

    End Sub
    ''' <summary>
    ''' Left offset that centres the label in its panel, using integer division. For example, a 120
    ''' px panel and a 47 px label give 60 - 23 = 37.
    ''' </summary>
    Private Function setLocation(ByVal PA As Panel, ByVal lb_A As Label) As Integer
        Return PA.Size.Width \ 2 - (lb_A.Size.Width \ 2)
    End Function
    ''' <summary>
    ''' Reloads all profiles and lists their UserIDs in table order. Tag holds a parallel array that
    ''' LoadUserSetting indexes by position. The entry matching the saved SUserID is selected, else
    ''' index 0; with duplicate IDs the last match wins. Needs at least one profile row, since
    ''' SelectedIndex = 0 on an empty combo throws.
    ''' </summary>
    Public Sub REflashUserName()

        dt_ALL_UserProfile = getUserProfile_ALL()

        Me.CBox_UserName.Items.Clear()
        Dim i As Integer = 0
        Dim ii As Integer = 0
        Dim UserID_All(dt_ALL_UserProfile.Rows.Count - 1) As String
        For Each dr As DataRow In dt_ALL_UserProfile.Rows
            UserID_All(ii) = dr("UserID").ToString
            Me.CBox_UserName.Items.Add(dr("UserID").ToString)

            If dr("UserID").ToString.Equals(My.Settings.SUserID) Then
                i = ii
            End If
            ii = ii + 1
        Next
        Me.CBox_UserName.Tag = UserID_All

        setComboboxWidth()
        ' Setting SelectedIndex in code does not raise SelectionChangeCommitted, so callers must
        ' run LoadUserSetting themselves, as REflashCombo does.
        Me.CBox_UserName.SelectedIndex = i

    End Sub
    ''' <summary>
    ''' Linear lookup by UserNo; returns an empty string when no row matches.
    ''' </summary>
    Private Function FindUserNamebyNo(ByVal No As String) As String
        Dim userName As String = String.Empty

        For Each dr As DataRow In dt_ALL_UserProfile.Rows

            If dr("UserNo").ToString.Equals(No) Then
                userName = dr("UserName").ToString
                Exit For
            End If
        Next

        Return userName
    End Function
    ''' <summary>
    ''' Order matters: rebuild the list, load that user's settings (which also reapplies the
    ''' language), then rebuild the current page so it is created under the new user and culture.
    ''' </summary>
    Public Sub REflashCombo()
        REflashUserName()
        Me.LoadUserSetting(Me.CBox_UserName.SelectedIndex)

        ' Controls.Clear only detaches children, so pages are disposed first. The ToArray copy is
        ' needed because disposing a child removes it from the collection being walked.
        For Each oldPage As Control In Me.c.Controls.Cast(Of Control).ToArray() : oldPage.Dispose() : Next
        Me.c.Controls.Clear()

        Me.OpenPanel(Me.P_Panel)
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Left-button drag moves the window. For example, a press at client (40,10) gives an offset of
    ''' (-40,-10), so a pointer at screen (500,300) puts the form at (460,290).
    ''' </summary>
    Private Sub MainForm_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove

        If (e.Button = Windows.Forms.MouseButtons.Left) Then


            Dim mousePos As Point = System.Windows.Forms.Control.MousePosition
            mousePos.Offset(mouse_offset.X, mouse_offset.Y)
            Me.Location = mousePos

        End If

        Me.lb_A1.Visible = True
        Me.lb_A2.Visible = True
        Me.lb_A3.Visible = True
        Me.lb_A4.Visible = True
        Me.lb_A5.Visible = True
    End Sub

    ''' <summary>
    ''' Each flag is on only when the first row's value parses to more than 0; text that fails to
    ''' parse leaves tmp at 0, so that flag is off. With no rows, or any combination not matched
    ''' below, every menu button stays visible.
    ''' </summary>
    Private Sub AdjustObj()
        Dim MPShow As Boolean = False
        Dim BPShow As Boolean = False
        Dim IRTShow As Boolean = False
        Dim tmp As Integer = -1

        If dt_SoftSetting.Rows.Count > 0 Then
            Integer.TryParse(dt_SoftSetting.Rows(0)("MPSHow").ToString, tmp)

            If tmp > 0 Then
                MPShow = True
            Else
                MPShow = False

            End If

            Integer.TryParse(dt_SoftSetting.Rows(0)("BPShow").ToString, tmp)

            If tmp > 0 Then
                BPShow = True
            Else
                BPShow = False

            End If

            Integer.TryParse(dt_SoftSetting.Rows(0)("IRTShow").ToString, tmp)

            If tmp > 0 Then
                IRTShow = True
            Else
                IRTShow = False

            End If

        End If

        ' Only the MP flag on: hide the _2 and _3 buttons in areas 2-4.
        If MPShow = True AndAlso BPShow = False AndAlso IRTShow = False Then
            Me.btn_MI2_2.Visible = False
            Me.btn_MI3_2.Visible = False
            Me.btn_MI4_2.Visible = False

            Me.btn_MI2_3.Visible = False
            Me.btn_MI3_3.Visible = False
            Me.btn_MI4_3.Visible = False

            Return
        End If


        ' Only the BP flag on: hide the area 2 header, the _1 buttons and the _3 buttons.
        If MPShow = False AndAlso BPShow = True AndAlso IRTShow = False Then
            Me.MI2_0.Visible = False
            Me.btn_MI2_1.Visible = False
            Me.btn_MI3_1.Visible = False
            Me.btn_MI4_1.Visible = False

            Me.btn_MI2_3.Visible = False
            Me.btn_MI3_3.Visible = False
            Me.btn_MI4_3.Visible = False

            Return

        End If
        ' MP and BP flags on, IRT off: hide only the _3 buttons. This is the last case, so it
        ' needs no Return.
        If MPShow = True AndAlso BPShow = True AndAlso IRTShow = False Then
            Me.btn_MI2_3.Visible = False
            Me.btn_MI3_3.Visible = False
            Me.btn_MI4_3.Visible = False

        End If

    End Sub
    ''' <summary>
    ''' The parameter shadows the field of the same name. It applies the selected image and red
    ''' caption to one area only; other areas keep whatever look they have, and index 0 only hides
    ''' the PB panels.
    ''' </summary>
    Private Sub resetMenuUI(ByVal iMenuSeleIndex As Integer)

        Select Case iMenuSeleIndex
            Case 1
                Me.PA1.BackgroundImage = My.Resources.Resources.A1_sele
                Me.lb_A1.ForeColor = Color.FromArgb(250, 66, 56)
            Case 2
                Me.PA2.BackgroundImage = My.Resources.Resources.A2_sele
                Me.lb_A2.ForeColor = Color.FromArgb(250, 66, 56)
            Case 3
                Me.PA3.BackgroundImage = My.Resources.Resources.A3_sele
                Me.lb_A3.ForeColor = Color.FromArgb(250, 66, 56)
            Case 4
                Me.PA4.BackgroundImage = My.Resources.Resources.A4_sele
                Me.lb_A4.ForeColor = Color.FromArgb(250, 66, 56)
            Case 5
                Me.PA5.BackgroundImage = My.Resources.Resources.A5_sele
                Me.lb_A5.ForeColor = Color.FromArgb(250, 66, 56)

        End Select
        Me.PB1.Visible = False
        Me.PB2.Visible = False
        Me.PB3.Visible = False
        Me.PB4.Visible = False
        Me.PB5.Visible = False
    End Sub
    ''' <summary>
    ''' Resets all five areas to the normal look and hides every PB panel. It then shows the hovered
    ''' area's PB panel and records its number so the watcher can restore the selected look once the
    ''' pointer leaves that panel.
    ''' </summary>
    Private Sub PA_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles PA1.MouseEnter, PA2.MouseEnter, PA3.MouseEnter, PA4.MouseEnter, PA5.MouseEnter

        Me.iMenuSeleIndex_temp = 0
        Me.PA1.BackgroundImage = My.Resources.Resources.A1
        Me.PA2.BackgroundImage = My.Resources.Resources.A2
        Me.PA3.BackgroundImage = My.Resources.Resources.A3
        Me.PA4.BackgroundImage = My.Resources.Resources.A4
        Me.PA5.BackgroundImage = My.Resources.Resources.A5
        Me.lb_A1.ForeColor = Color.FromArgb(90, 90, 90)
        Me.lb_A2.ForeColor = Color.FromArgb(90, 90, 90)
        Me.lb_A3.ForeColor = Color.FromArgb(90, 90, 90)
        Me.lb_A4.ForeColor = Color.FromArgb(90, 90, 90)
        Me.lb_A5.ForeColor = Color.FromArgb(90, 90, 90)
        Me.PB1.Visible = False
        Me.PB2.Visible = False
        Me.PB3.Visible = False
        Me.PB4.Visible = False
        Me.PB5.Visible = False
        ' Chooses by control Name; a sender not named PA1-PA5 leaves iMenuSeleIndex_temp at 0, so
        ' the watcher stays idle.
        If DirectCast(sender, Panel).Name = "PA1" Then
            Me.PB1.Visible = True
            Me.iMenuSeleIndex_temp = 1

        ElseIf DirectCast(sender, Panel).Name = "PA2" Then
            Me.PB2.Visible = True
            Me.iMenuSeleIndex_temp = 2
        ElseIf DirectCast(sender, Panel).Name = "PA3" Then
            Me.PB3.Visible = True
            Me.iMenuSeleIndex_temp = 3
        ElseIf DirectCast(sender, Panel).Name = "PA4" Then
            Me.PB4.Visible = True
            Me.iMenuSeleIndex_temp = 4
        ElseIf DirectCast(sender, Panel).Name = "PA5" Then
            Me.PB5.Visible = True
            Me.iMenuSeleIndex_temp = 5
        End If

    End Sub

    ''' <summary>
    ''' The sender must be a PictureBox, or DirectCast throws.
    ''' </summary>
    Private Sub PBB_MouseLeave(ByVal sender As Object, ByVal e As EventArgs)

        DirectCast(sender, PictureBox).Visible = False

    End Sub


    ''' <summary>
    ''' Page numbers: 1 download, 2-4 BG list/chart/report, 5-7 BP list/chart/report, 8-10 meter
    ''' set, software set and user profile, 11-13 Thermo list/chart/report. Each page is sized to c
    ''' once, when created. An unknown number leaves the host empty.
    ''' </summary>
    Public Sub OpenPanel(ByVal IType As Short)
        For Each oldPage As Control In Me.c.Controls.Cast(Of Control).ToArray() : oldPage.Dispose() : Next
        Me.c.Controls.Clear()
        Select Case IType

            ' Home view: clears both menu indices and every highlight so nothing stays marked as
            ' selected; P_Panel keeps its value.
            Case 0


                Me.iMenuSeleIndex = 0
                Me.iMenuSeleIndex_temp = 0

                Me.PA1.BackgroundImage = My.Resources.Resources.A1
                Me.PA2.BackgroundImage = My.Resources.Resources.A2
                Me.PA3.BackgroundImage = My.Resources.Resources.A3
                Me.PA4.BackgroundImage = My.Resources.Resources.A4
                Me.PA5.BackgroundImage = My.Resources.Resources.A5
                Me.lb_A1.ForeColor = Color.FromArgb(90, 90, 90)
                Me.lb_A2.ForeColor = Color.FromArgb(90, 90, 90)
                Me.lb_A3.ForeColor = Color.FromArgb(90, 90, 90)
                Me.lb_A4.ForeColor = Color.FromArgb(90, 90, 90)
                Me.lb_A5.ForeColor = Color.FromArgb(90, 90, 90)
                Me.PB1.Visible = False
                Me.PB2.Visible = False
                Me.PB3.Visible = False
                Me.PB4.Visible = False
                Me.PB5.Visible = False

            Case 1
                Me.iMenuSeleIndex = 1

                ' The download page is built for the current SUserID, so LoadUserSetting must
                ' already have run.
                Dim m_UC_DownLoad_BP As New UC_DownLoad(My.Settings.SUserID)
                m_UC_DownLoad_BP.Width = c.Width
                m_UC_DownLoad_BP.Height = c.Height
                Me.c.Controls.Add(m_UC_DownLoad_BP)
                P_Panel = 1
            Case 2
                Me.iMenuSeleIndex = 2
                Dim m_BGDataList As New BGDataList()
                m_BGDataList.Width = c.Width
                m_BGDataList.Height = c.Height
                Me.c.Controls.Add(m_BGDataList)

                P_Panel = 2

            Case 3
                Me.iMenuSeleIndex = 3
                Dim m_BGChartScatter As New BGChartScatter()
                m_BGChartScatter.Width = c.Width
                m_BGChartScatter.Height = c.Height
                Me.c.Controls.Add(m_BGChartScatter)

                P_Panel = 3

            Case 4
                Me.iMenuSeleIndex = 4
                Dim m_BGPrintReport As New BGPrintReport()
                m_BGPrintReport.Width = c.Width
                m_BGPrintReport.Height = c.Height
                Me.c.Controls.Add(m_BGPrintReport)

                P_Panel = 4
            Case 5
                Dim m_BPDataList As New BPDataList()
                m_BPDataList.Width = c.Width
                m_BPDataList.Height = c.Height
                Me.c.Controls.Add(m_BPDataList)

                P_Panel = 5
            Case 6
                Dim m_BPChartScatter As New BPChartScatter()

                m_BPChartScatter.Width = c.Width
                m_BPChartScatter.Height = c.Height
                Me.c.Controls.Add(m_BPChartScatter)


                P_Panel = 6
            Case 7
                Dim m_BPPrintReport As New BPPrintReport()
                m_BPPrintReport.Width = c.Width
                m_BPPrintReport.Height = c.Height
                Me.c.Controls.Add(m_BPPrintReport)


                P_Panel = 7
            Case 8
                Me.iMenuSeleIndex = 5
                ' Takes the current SUserID at construction, like the download page.
                Dim UCts As New UC_MeterSet(My.Settings.SUserID)
                UCts.Width = c.Width
                UCts.Height = c.Height
                Me.c.Controls.Add(UCts)

                P_Panel = 8
            Case 9
                Me.iMenuSeleIndex = 5
                Dim m_SoftwareSet As New SoftwareSet()
                m_SoftwareSet.Width = c.Width
                m_SoftwareSet.Height = c.Height
                Me.c.Controls.Add(m_SoftwareSet)

                P_Panel = 9
            Case 10
                Me.iMenuSeleIndex = 5
                Dim UserPf As New UserProfile()
                UserPf.Width = c.Width
                UserPf.Height = c.Height
                Me.c.Controls.Add(UserPf)

                P_Panel = 10
            Case 11


                Dim m_ThermoDataList As New ThermoDataList()
                m_ThermoDataList.Width = c.Width
                m_ThermoDataList.Height = c.Height
                Me.c.Controls.Add(m_ThermoDataList)

                P_Panel = 11
            Case 12
                Dim m_ThermoChartScatter As New ThermoChartScatter()
                m_ThermoChartScatter.Width = c.Width
                m_ThermoChartScatter.Height = c.Height
                Me.c.Controls.Add(m_ThermoChartScatter)


                P_Panel = 12
            Case 13
                Dim m_ThermoPrintReport As New ThermoPrintReport()
                m_ThermoPrintReport.Width = c.Width
                m_ThermoPrintReport.Height = c.Height
                Me.c.Controls.Add(m_ThermoPrintReport)
                P_Panel = 13
        End Select
        ' Moves focus into the page host so keyboard input goes to the new page.
        Me.c.Focus()
    End Sub


    ''' <summary>
    ''' Fixed client rectangles: X from 31 to 241 inclusive, and five Y bands stacked from 158 to
    ''' 655, each upper bound exclusive. For example, ("PB3", 100, 400) is True, while ("PB3", 100,
    ''' 456) is False because 456 starts the PB4 band. Unknown names return False.
    ''' </summary>
    Private Function ifInPB(ByVal conName As String, ByVal x As Integer, ByVal y As Integer) As Boolean
        If x >= 31 AndAlso x <= 241 Then

            Select Case conName
                Case "PB1"
                    If y >= 158 AndAlso y < 257 Then
                        Return True
                    End If
                Case "PB2"
                    If y >= 257 AndAlso y < 356 Then
                        Return True
                    End If
                Case "PB3"
                    If y >= 356 AndAlso y < 456 Then
                        Return True
                    End If
                Case "PB4"
                    If y >= 456 AndAlso y < 555 Then
                        Return True
                    End If
                Case "PB5"
                    If y >= 555 AndAlso y < 655 Then
                        Return True
                    End If
                Case Else
                    Return False
            End Select
            Return False
        End If

        Return False

    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub MainForm_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
        Me.Location = New Point(0, 0)
    End Sub

    Private Sub PB_Min_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PB_Min.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    ''' <summary>
    ''' Close button images cycle: hover shows Select, press shows Enter, release returns to Select,
    ''' leaving restores the plain image.
    ''' </summary>
    Private Sub PB_Close_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles PB_Close.MouseEnter
        Me.PB_Close.Image = My.Resources.Resources.Button_Close_Select
    End Sub

    Private Sub PB_Close_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PB_Close.MouseDown
        Me.PB_Close.Image = My.Resources.Resources.Button_Close_Enter
    End Sub

    Private Sub PB_Close_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PB_Close.MouseUp
        Me.PB_Close.Image = My.Resources.Resources.Button_Close_Select
    End Sub

    Private Sub PB_Close_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles PB_Close.MouseLeave
        Me.PB_Close.Image = My.Resources.Resources.Button_Close
    End Sub

    ''' <summary>
    ''' Closing raises FormClosed, which stops the watcher loop and clears the shared instance.
    ''' </summary>
    Private Sub PB_Close_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PB_Close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Minimize button images follow the same hover, press, release and leave cycle as the close
    ''' button.
    ''' </summary>
    Private Sub PB_Min_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles PB_Min.MouseEnter
        Me.PB_Min.Image = My.Resources.Resources.Button_Min_Select
    End Sub

    Private Sub PB_Min_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PB_Min.MouseDown
        Me.PB_Min.Image = My.Resources.Resources.Button_Min_Enter
    End Sub

    Private Sub PB_Min_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PB_Min.MouseUp
        Me.PB_Min.Image = My.Resources.Resources.Button_Min_Select
    End Sub

    Private Sub PB_Min_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles PB_Min.MouseLeave
        Me.PB_Min.Image = My.Resources.Resources.Button_Min
    End Sub

    Private Sub PB_Min_Click_1(ByVal sender As Object, ByVal e As EventArgs)
        Me.WindowState = FormWindowState.Minimized
    End Sub

    ''' <summary>
    ''' Limit is strict: with MAX_User at 5 and 5 users stored, the message is shown instead of the
    ''' dialog.
    ''' </summary>
    Private Sub Label2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_AddUser.Click

        If getUserCount() < MAX_User Then
            Dim f As New AddNewUser(AddNewUser.FType.AddNewUser)
            f.ShowDialog()
        Else
            MsgBox(Me.rm.GetString("Msg_CantAddNew"), , APP_Title)

        End If

    End Sub

    Private Sub Label3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_DelUser.Click

        Dim f As New DeleteUser
        f.ShowDialog()

    End Sub
    ''' <summary>
    ''' isele is a position in the Tag array, so it must be in range; -1 would throw. The matching
    ''' row's language, units, meter user number and seven slot times are copied into My.Settings
    ''' and saved. The language is applied last; if no row matches, the previous SLang is reapplied.
    ''' </summary>
    Private Sub LoadUserSetting(ByVal isele As Integer)
        Dim AryUserID() As String = CType(Me.CBox_UserName.Tag, String())

        My.Settings.SUserID = AryUserID(isele)


        For Each dr As DataRow In dt_ALL_UserProfile.Rows
            If dr("UserID").ToString = My.Settings.SUserID Then
                ' Keeps the whole selected row for code that reads the current profile directly.
                dr_Now_UserProfile = dr
                My.Settings.SLang = Convert.ToInt32(dr("LanguageNo").ToString)
                My.Settings.SHeightUnit = Convert.ToInt32(dr("HeightUnit").ToString)
                My.Settings.SWeightUnit = Convert.ToInt32(dr("WeightUnit").ToString)
                My.Settings.GlucoseUnit = Convert.ToInt32(dr("GlucoseUnit").ToString)
                My.Settings.KetoneUnit = Convert.ToInt32(dr("KetoneUnit").ToString)
                My.Settings.CHOLUnit = Convert.ToInt32(dr("CHOLUnit").ToString)
                My.Settings.UAUnit = Convert.ToInt32(dr("UAUnit").ToString)
                My.Settings.LactateUnit = Convert.ToInt32(dr("LactateUnit").ToString)
                My.Settings.HbUnit = Convert.ToInt32(dr("HbUnit").ToString)
                My.Settings.HCTUnit = Convert.ToInt32(dr("HCTUnit").ToString)
                My.Settings.SBPUnit = Convert.ToInt32(dr("BPUnit").ToString)
                My.Settings.SThermoUnit = Convert.ToInt32(dr("IRTUnit").ToString)

                My.Settings.SUserNo = Convert.ToInt32(dr("MeterUserNo").ToString)

                My.Settings.SlotTime1 = dr("SlotTime1").ToString
                My.Settings.SlotTime2 = dr("SlotTime2").ToString
                My.Settings.SlotTime3 = dr("SlotTime3").ToString
                My.Settings.SlotTime4 = dr("SlotTime4").ToString
                My.Settings.SlotTime5 = dr("SlotTime5").ToString
                My.Settings.SlotTime6 = dr("SlotTime6").ToString
                My.Settings.SlotTime7 = dr("SlotTime7").ToString

                ' Persists the copied values so they are in place at the next start.
                My.Settings.Save()

                Exit For
            End If
        Next
        Me.setLocalResource(My.Settings.SLang.ToString)
    End Sub
    ''' <summary>
    ''' Clips the window to a rounded rectangle. Each corner arc fits a 37 x 37 box, so on an 800 x
    ''' 600 form the right-hand arcs start at x = 763 and the bottom ones at y = 563.
    ''' </summary>
    Private Sub adjustForm()

        Dim path As New System.Drawing.Drawing2D.GraphicsPath
        Dim x, y, width, height As Single

        x = 0.0!
        y = 0.0!
        width = MyBase.Size.Width
        height = MyBase.Size.Height

        Dim radiusX As Single = 37
        Dim radiusY As Single = 37

        path.AddArc(x, y, radiusX, radiusY, 180, 90)
        path.AddArc(width - radiusX, y, radiusX, radiusY, 270, 90)
        path.AddArc(width - radiusX, height - radiusY, radiusX, radiusY, 0, 90)
        path.AddArc(x, height - radiusY, radiusX, radiusY, 90, 90)
        path.CloseAllFigures()

        Dim FormReg As New Region(path)
        Me.Region = FormReg
        path.Dispose()
    End Sub
    ''' <summary>
    ''' Stored negated so MouseMove can add it directly to the screen position.
    ''' </summary>
    Private Sub MainForm_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles MyBase.MouseDown
        mouse_offset = New Point(-e.X, -e.Y)
    End Sub
    ''' <summary>
    ''' The drop-down is at least as wide as the combo, widened to the widest UserID in the combo's
    ''' font, plus 5 px. For example, a 120 px combo with a widest name of 143.7 px gives Fix 143,
    ''' plus 5 = 148.
    ''' </summary>
    Private Sub setComboboxWidth()

        Dim maxLength As Integer = 0
        Dim objg As System.Drawing.Graphics
        objg = Me.CreateGraphics()
        Dim stringSize As New SizeF

        For Each dr As DataRow In dt_ALL_UserProfile.Rows

            stringSize = objg.MeasureString(dr("UserID").ToString, Me.CBox_UserName.Font)
            If maxLength < CInt(Fix(stringSize.Width)) Then
                maxLength = CInt(Fix(stringSize.Width))

            End If

        Next
        objg.Dispose()

        Me.CBox_UserName.DropDownWidth = Me.CBox_UserName.Width

        If Me.CBox_UserName.DropDownWidth < maxLength Then
            Me.CBox_UserName.DropDownWidth = maxLength

        End If
        Me.CBox_UserName.DropDownWidth += 5
    End Sub
    ''' <summary>
    ''' A user switch loads that user's settings and language, then goes to the home view instead of
    ''' reopening P_Panel, so no page stays open with the previous user's data.
    ''' </summary>
    Private Sub CBox_UserName_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles CBox_UserName.SelectionChangeCommitted
        Me.LoadUserSetting(Me.CBox_UserName.SelectedIndex)

        '20170803
        For Each oldPage As Control In Me.c.Controls.Cast(Of Control).ToArray() : oldPage.Dispose() : Next
        Me.c.Controls.Clear()

        Me.OpenPanel(0)

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Pressed look for every menu item; MouseEnter, MouseLeave and MouseUp below set the other
    ''' states for the same controls.
    ''' </summary>
    Private Sub lab_AddUser_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btn_MI2_1.MouseDown, btn_MI2_2.MouseDown, btn_MI2_3.MouseDown, btn_MI3_1.MouseDown, btn_MI3_2.MouseDown, btn_MI3_3.MouseDown, btn_MI4_1.MouseDown, btn_MI4_2.MouseDown, btn_MI4_3.MouseDown, btn_MI5_1.MouseDown, btn_MI5_2.MouseDown, btn_MI5_3.MouseDown, l_MI1_1.MouseDown
        Dim l As Control = DirectCast(sender, Control)
        l.BackgroundImage = My.Resources.MSG_Button_Select

    End Sub

    Private Sub lab_AddUser_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles btn_MI2_1.MouseEnter, btn_MI2_2.MouseEnter, btn_MI2_3.MouseEnter, btn_MI3_1.MouseEnter, btn_MI3_2.MouseEnter, btn_MI3_3.MouseEnter, btn_MI4_1.MouseEnter, btn_MI4_2.MouseEnter, btn_MI4_3.MouseEnter, btn_MI5_1.MouseEnter, btn_MI5_2.MouseEnter, btn_MI5_3.MouseEnter, l_MI1_1.MouseEnter
        Dim l As Control = DirectCast(sender, Control)
        l.ForeColor = Color.White
        l.BackgroundImage = My.Resources.MSG_Button
    End Sub
    Private Sub lab_AddUser_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles btn_MI2_1.MouseLeave, btn_MI2_2.MouseLeave, btn_MI2_3.MouseLeave, btn_MI3_1.MouseLeave, btn_MI3_2.MouseLeave, btn_MI3_3.MouseLeave, btn_MI4_1.MouseLeave, btn_MI4_2.MouseLeave, btn_MI4_3.MouseLeave, btn_MI5_1.MouseLeave, btn_MI5_2.MouseLeave, btn_MI5_3.MouseLeave, l_MI1_1.MouseLeave
        Dim l As Control = DirectCast(sender, Control)
        l.ForeColor = Color.FromArgb(66, 66, 66)
        l.BackgroundImage = Nothing

    End Sub
    ''' <summary>
    ''' Releasing on a menu item also hides all PB panels, closing the hover band once a page is
    ''' chosen.
    ''' </summary>
    Private Sub lab_AddUser_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btn_MI2_1.MouseUp, btn_MI2_2.MouseUp, btn_MI2_3.MouseUp, btn_MI3_1.MouseUp, btn_MI3_2.MouseUp, btn_MI3_3.MouseUp, btn_MI4_1.MouseUp, btn_MI4_2.MouseUp, btn_MI4_3.MouseUp, btn_MI5_1.MouseUp, btn_MI5_2.MouseUp, btn_MI5_3.MouseUp, l_MI1_1.MouseUp
        Dim l As Control = DirectCast(sender, Control)
        l.BackgroundImage = My.Resources.MSG_Button
        PB1.Visible = False
        PB2.Visible = False
        PB3.Visible = False
        PB4.Visible = False
        PB5.Visible = False

    End Sub

    ''' <summary>
    ''' For Add and Delete, only the press image differs; hover, leave and release all show the
    ''' normal button image.
    ''' </summary>
    Private Sub btn_AddUser_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btn_AddUser.MouseDown, btn_DelUser.MouseDown
        Dim l As Button = DirectCast(sender, Button)
        l.BackgroundImage = My.Resources.MSG_Button_Select

    End Sub

    Private Sub btn_AddUser_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles btn_AddUser.MouseEnter, btn_DelUser.MouseEnter
        Dim l As Button = DirectCast(sender, Button)

        l.BackgroundImage = My.Resources.MSG_Button
    End Sub

    Private Sub btn_AddUser_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles btn_AddUser.MouseLeave, btn_DelUser.MouseLeave
        Dim l As Button = DirectCast(sender, Button)

        l.BackgroundImage = My.Resources.MSG_Button

    End Sub

    Private Sub btn_AddUser_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btn_AddUser.MouseUp, btn_DelUser.MouseUp
        Dim l As Button = DirectCast(sender, Button)

        l.BackgroundImage = My.Resources.MSG_Button

    End Sub

    ''' <summary>
    ''' Chooses by control Name. Row 2 items open lists, row 3 charts and row 4 reports, with _1, _2
    ''' and _3 giving the BG, BP and Thermo pages. Row 5 maps 1, 2 and 3 to pages 10, 8 and 9. Calls
    ''' go through [Default], which is this form when it is the shared instance.
    ''' </summary>
    Private Sub btn_MI2_1_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btn_MI2_1.MouseClick, btn_MI2_2.MouseClick, btn_MI2_3.MouseClick, btn_MI3_1.MouseClick, btn_MI3_2.MouseClick, btn_MI3_3.MouseClick, btn_MI4_1.MouseClick, btn_MI4_2.MouseClick, btn_MI4_3.MouseClick, btn_MI5_1.MouseClick, btn_MI5_2.MouseClick, btn_MI5_3.MouseClick, l_MI1_1.MouseClick
        Dim l As Control = DirectCast(sender, Control)
        Select Case l.Name
            Case "l_MI1_1"
                [Default].OpenPanel(1)
            Case "btn_MI2_1"
                [Default].OpenPanel(2)
            Case "btn_MI2_2"
                [Default].OpenPanel(5)
            Case "btn_MI2_3"
                [Default].OpenPanel(11)
            Case "btn_MI3_1"
                [Default].OpenPanel(3)
            Case "btn_MI3_2"
                [Default].OpenPanel(6)
            Case "btn_MI3_3"
                [Default].OpenPanel(12)

            Case "btn_MI4_1"
                [Default].OpenPanel(4)
            Case "btn_MI4_2"
                [Default].OpenPanel(7)
            Case "btn_MI4_3"
                [Default].OpenPanel(13)

            Case "btn_MI5_1"
                [Default].OpenPanel(10)
            Case "btn_MI5_2"
                [Default].OpenPanel(8)
            Case "btn_MI5_3"
                [Default].OpenPanel(9)
        End Select

    End Sub

    ''' <summary>
    ''' Clearing the flag ends the watcher loop within one 100 ms tick, which lets the foreground
    ''' thread finish.
    ''' </summary>
    Private Sub MainForm_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Me.bRUN = False
    End Sub

    ''' <summary>
    ''' Help button images follow the same hover, press, release and leave cycle as the close and
    ''' minimize buttons.
    ''' </summary>
    Private Sub PB_Help_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PB_Help.MouseDown
        PB_Help.Image = My.Resources.Resources.Button_faq_Enter


    End Sub


    Private Sub PB_Help_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles PB_Help.MouseEnter
        PB_Help.Image = My.Resources.Resources.Button_faq_Select

    End Sub

    Private Sub PB_Help_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles PB_Help.MouseLeave
        PB_Help.Image = My.Resources.Resources.Button_faq

    End Sub

    Private Sub PB_Help_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PB_Help.MouseUp
        PB_Help.Image = My.Resources.Resources.Button_faq_Select

    End Sub

    ''' <summary>
    ''' Help opens modeless while this form is disabled; nothing here re-enables it, and HelpForm
    ''' receives Me along with the culture name.
    ''' </summary>
    Private Sub PB_Help_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PB_Help.Click
        Dim help_form As New HelpForm(APPLang, Me)
        Me.Enabled = False
        help_form.Show()
    End Sub

End Class
