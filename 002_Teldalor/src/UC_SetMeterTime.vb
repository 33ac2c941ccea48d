''' <summary>
''' Provides the time-choice panel of the meter wizard. The user picks either the computer's current
''' time or a date and time from two pickers. Back and Next are reported to the host through
''' rtEvent_Button as False or True. The host reads the choice with getTime and reports the outcome
''' with setMSG, which hides the step controls. It calls reLoadUI to restore them before showing the
''' panel again.
''' </summary>
Public Class UC_SetMeterTime
    Friend Delegate Sub returnEvent(ByVal bIsNext As Boolean)
    Friend Event rtEvent_Button As returnEvent

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub UC_SetMeterTime_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        tb_MSG.Text = MainForm.rm.GetString("UpdateMeterTime_Setting")
        RB_SysTime.Text = MainForm.rm.GetString("Time")
        RB_SetTime.Text = MainForm.rm.GetString("UpdateMeterTime_MySetting")
        Label3.Text = MainForm.rm.GetString("Date")
        Label4.Text = MainForm.rm.GetString("Time")
        setToolTip()
        DTP_Date.Format = DateTimePickerFormat.Custom
        DTP_Date.CustomFormat = MainForm.sDateFormat
        DTP_Time.Format = DateTimePickerFormat.Custom
        DTP_Time.CustomFormat = MainForm.sTimeFormat
    End Sub

    Private Sub setToolTip()
        btn_Back.Text = MainForm.rm.GetString("Button_Back")
        btn_Next.Text = MainForm.rm.GetString("Button_Next")
    End Sub

    Friend Function getTime() As DateTime
        Dim dtTime As DateTime
        ' DateTime.Now is read when getTime is called, which is when the host handles Next, not
        ' when the option was checked.
        If RB_SysTime.Checked Then
            dtTime = DateTime.Now
        Else
            ' The parts are taken as Gregorian date and time, whatever the culture's calendar and
            ' date pattern. Milliseconds are dropped.
            dtTime = New DateTime(DTP_Date.Value.Year, DTP_Date.Value.Month, DTP_Date.Value.Day, DTP_Time.Value.Hour, DTP_Time.Value.Minute, DTP_Time.Value.Second)
        End If
        Return dtTime
    End Function

    ''' <summary>
    ''' Both radio buttons use this handler, so the pickers are enabled exactly while the
    ''' custom-time option is checked.
    ''' </summary>
    Private Sub RB_SetTime_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RB_SysTime.CheckedChanged, RB_SetTime.CheckedChanged
        DTP_Date.Enabled = RB_SetTime.Checked
        DTP_Time.Enabled = RB_SetTime.Checked
    End Sub

    Friend Sub setMSG(ByVal sMessage As String, ByVal OK As Boolean)
        tb_MSG.Text = sMessage
        If OK Then
            ' Success text is shown in dark grey and failure text in red. The controls hidden
            ' below stop any further step from being raised from this panel.
            tb_MSG.ForeColor = Color.FromArgb(66, 66, 66)
        Else
            tb_MSG.ForeColor = Color.Red
        End If
        GroupBox3.Visible = False
        Label2.Visible = False
        btn_Back.Visible = False
        btn_Next.Visible = False
    End Sub

    Private Sub PB_Next_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Next.Click
        Me.Focus()
        RaiseEvent rtEvent_Button(True)
    End Sub

    Private Sub PB_Back_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Back.Click
        RaiseEvent rtEvent_Button(False)
    End Sub

    Friend Sub reLoadUI()
        ' This undoes setMSG by resetting the message, its colour and the step label and showing
        ' the controls again.
        Label2.Text = MainForm.rm.GetString("Step") & " 2"
        tb_MSG.Text = MainForm.rm.GetString("UpdateMeterTime_Setting")
        tb_MSG.ForeColor = Color.FromArgb(66, 66, 66)
        GroupBox3.Visible = True
        Label2.Visible = True
        btn_Back.Visible = True
        btn_Next.Visible = True
    End Sub

    ''' <summary>
    ''' The pressed image lasts only from MouseDown to MouseUp. Entering or leaving a button also
    ''' restores the normal image.
    ''' </summary>
    Private Sub btn_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btn_Back.MouseDown, btn_Next.MouseDown
        DirectCast(sender, Button).BackgroundImage = My.Resources.MSG_Button_Select
    End Sub

    Private Sub btn_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Back.MouseEnter, btn_Next.MouseEnter
        DirectCast(sender, Button).BackgroundImage = My.Resources.MSG_Button
    End Sub

    Private Sub btn_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Back.MouseLeave, btn_Next.MouseLeave
        DirectCast(sender, Button).BackgroundImage = My.Resources.MSG_Button
    End Sub

    Private Sub btn_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btn_Back.MouseUp, btn_Next.MouseUp
        DirectCast(sender, Button).BackgroundImage = My.Resources.MSG_Button
    End Sub
End Class
