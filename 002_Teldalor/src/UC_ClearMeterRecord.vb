''' <summary>
''' A wizard-step control that shows a message with Back and Next buttons and reports clicks to its
''' host through rtEvent_Button, passing True for Next and False for Back. setMessage replaces the
''' text, turns it red when OK is False, and hides the buttons and the title, leaving a result-only
''' view. reLoadUI is the only member here that shows them again, and it also restores the step
''' title, the default message and its colour.
''' </summary>
Public Class UC_ClearMeterRecord
    Friend Event rtEvent_Button As returnEvent

    Friend Delegate Sub returnEvent(ByVal bIsNext As Boolean)

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub UC_ClearMeterRecord_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lb_MSG.ForeColor = System.Drawing.Color.FromArgb(66, 66, 66)
        ' Load sets the message but not the title; lb_Title keeps its designer text until reLoadUI
        ' sets it to the "Step" resource plus " 2".
        lb_MSG.Text = MainForm.Default.rm.GetString("ClearData_Step3")
        setToolTip()
    End Sub

    Private Sub setToolTip()
        btn_Back.Text = MainForm.Default.rm.GetString("Button_Back")
        btn_Next.Text = MainForm.Default.rm.GetString("Button_Next")

    End Sub

    ''' <summary>
    ''' OK only chooses the colour: success uses the same colour as the default message, and failure
    ''' uses red.
    ''' </summary>
    Friend Sub setMessage(ByVal sMessage As String, ByVal OK As Boolean)
        lb_MSG.Text = sMessage
        If (OK) Then
            lb_MSG.ForeColor = System.Drawing.Color.FromArgb(66, 66, 66)
        Else
            lb_MSG.ForeColor = Drawing.Color.Red
        End If

        btn_Back.Visible = False
        btn_Next.Visible = False
        lb_Title.Visible = False
    End Sub

    Private Sub PB_Next_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Next.Click
        RaiseEvent rtEvent_Button(True)
    End Sub

    Private Sub PB_Back_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Back.Click
        RaiseEvent rtEvent_Button(False)
    End Sub

    Friend Sub reLoadUI()
        lb_Title.Text = MainForm.Default.rm.GetString("Step") + " 2"
        lb_MSG.Text = MainForm.Default.rm.GetString("ClearData_Step3")
        lb_MSG.ForeColor = System.Drawing.Color.FromArgb(66, 66, 66)


        btn_Back.Visible = True
        btn_Next.Visible = True
        lb_Title.Visible = True
    End Sub

    ''' <summary>
    ''' A press shows the select image; enter, leave and release all reset to the normal image, so
    ''' hovering alone looks the same as idle.
    ''' </summary>
    Private Sub btn_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btn_Back.MouseDown, btn_Next.MouseDown
        CType(sender, Button).BackgroundImage = Global.Teldalor.My.Resources.Resources.MSG_Button_Select
    End Sub

    Private Sub btn_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Back.MouseEnter, btn_Next.MouseEnter

        CType(sender, Button).BackgroundImage = Global.Teldalor.My.Resources.Resources.MSG_Button
    End Sub

    Private Sub btn_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Back.MouseLeave, btn_Next.MouseLeave
        CType(sender, Button).BackgroundImage = Global.Teldalor.My.Resources.Resources.MSG_Button
    End Sub

    Private Sub btn_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btn_Back.MouseUp, btn_Next.MouseUp
        CType(sender, Button).BackgroundImage = Global.Teldalor.My.Resources.Resources.MSG_Button
    End Sub

End Class
