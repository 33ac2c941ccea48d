''' <summary>
''' Shows one measurement row from a grid in a round-cornered dialog and lets the user edit only its
''' note. The constructor copies the row's Tag and its date, time, value and note cells into fields.
''' Load writes those fields into the labels and the note box. Save passes the Tag and the edited
''' note to PublicFunction.UpdateMResult, reports the outcome and closes the form. Dragging on the
''' form's own surface moves the window, and the two picture buttons swap images on hover and press.
''' </summary>
Public Class ThermoResultEditForm1
    ''' <summary>
    ''' Key taken from the row's Tag; it is the only identifier passed to the update, so the edit
    ''' goes to whichever record that Tag names.
    ''' </summary>
    Dim AutoNo As String = String.Empty
    Dim sDataTime As String
    Dim sValue1 As String
    Dim sNote As String
    Dim mouse_offset As Point
    Public Sub New(ByVal GridData As DataGridViewRow)
        InitializeComponent()
        ' The row must carry a Tag and the four named cells with non-Nothing values, otherwise
        ' ToString throws here, before the form is shown.
        AutoNo = GridData.Tag.ToString
        ' Date and time are joined with a single space so they fit in one label.
        sDataTime = GridData.Cells("MR_Date").Value.ToString + " " + GridData.Cells("MR_Time").Value.ToString
        sValue1 = GridData.Cells("MR_Value1").Value.ToString
        sNote = GridData.Cells("MR_Note").Value.ToString
    End Sub

    Private Sub ThermoResultEditForm1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = MainForm.APP_Title
        lb_hDateTime.Text = MainForm.Default.rm.GetString("Date") + "/" + MainForm.Default.rm.GetString("Time")
        ' The value header ends with the current thermo unit in parentheses, so it follows the
        ' setting at the moment the form loads.
        lb_hVlue.Text = MainForm.Default.rm.GetString("DownLoad_DataGridView_Value") + "(" + PublicFunction.getUnitString(My.Settings.Default.SThermoUnit) + ")"
        lb_DateTime.Text = sDataTime
        lb_Vlue.Text = sValue1
        TB_Note.Text = sNote
        setToolTip()
        ' The clip shape is built from the size at load time; a later resize does not rebuild it.
        adjustForm()
        ' Focus goes to the note box because the note is the only field that Save sends.
        TB_Note.Focus()
    End Sub

    ''' <summary>
    ''' Clips the form to a rounded rectangle: one 90-degree arc in a 20x20 box at each corner, with
    ''' CloseAllFigures supplying the straight edges. For a 300x200 form, the top-right box starts
    ''' at x=280 and the bottom-left box at y=180.
    ''' </summary>
    Private Sub adjustForm()
        Dim gp As New System.Drawing.Drawing2D.GraphicsPath()
        Dim x As Single = 0
        Dim y As Single = 0
        Dim maxX, maxY, deltaX, deltaY As Single
        Dim pth As Region

        maxX = Me.Size.Width
        maxY = Me.Size.Height
        deltaX = 20
        deltaY = 20
        gp.AddArc(x, y, deltaX, deltaY, 180, 90)
        gp.AddArc(maxX - deltaX, y, deltaX, deltaY, 270, 90)
        gp.AddArc(maxX - deltaX, maxY - deltaY, deltaX, deltaY, 0, 90)
        gp.AddArc(x, maxY - deltaY, deltaX, deltaY, 90, 90)
        gp.CloseAllFigures()

        pth = New Region(gp)
        Me.Region = pth

        gp.Dispose()
    End Sub

    Private Sub setToolTip()
        Me.TT_BGResultEditForm.SetToolTip(Me.PB_Cancel, MainForm.Default.rm.GetString("Button_Cancel"))
        Me.TT_BGResultEditForm.SetToolTip(Me.PB_Save, MainForm.Default.rm.GetString("Save"))
    End Sub

    Private Sub BGResultFormCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub


    Private Sub PB_Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PB_Cancel.Click
        Me.Close()
    End Sub

    Private Sub PB_Cancel_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PB_Cancel.MouseEnter
        PB_Cancel.Image = Global.Teldalor.My.Resources.Resources.Button_Cancel_Select
    End Sub

    Private Sub PB_Cancel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PB_Cancel.MouseDown
        PB_Cancel.Image = Global.Teldalor.My.Resources.Resources.Button_Cancel_Enter
    End Sub

    Private Sub PB_Cancel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PB_Cancel.MouseUp
        PB_Cancel.Image = Global.Teldalor.My.Resources.Resources.Button_Cancel_Select
    End Sub

    Private Sub PB_Cancel_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PB_Cancel.MouseLeave
        PB_Cancel.Image = Global.Teldalor.My.Resources.Resources.Button_Cancel
    End Sub

    Private Sub ThermoResultEditForm1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        ' Stores the negated client position of the press, so MouseMove keeps the cursor at that
        ' same point of the form. For example, a press at (30,10) with the cursor at screen
        ' (500,400) gives Location (470,390).
        mouse_offset = New Point(-e.X, -e.Y)
    End Sub

    Private Sub ThermoResultEditForm1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        ' Only a left-button drag moves the form; before any press, mouse_offset is (0,0).
        If e.Button = Windows.Forms.MouseButtons.Left Then

            Dim mousePos As Point
            mousePos = Control.MousePosition
            mousePos.Offset(mouse_offset.X, mouse_offset.Y)
            Location = mousePos

        End If

    End Sub

    Private Sub PB_Save_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PB_Save.MouseEnter
        PB_Save.Image = Global.Teldalor.My.Resources.Resources.Button_Save_Select
    End Sub

    Private Sub PB_Save_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PB_Save.MouseDown
        PB_Save.Image = Global.Teldalor.My.Resources.Resources.Button_Save_Enter
    End Sub

    Private Sub PB_Save_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PB_Save.MouseUp
        PB_Save.Image = Global.Teldalor.My.Resources.Resources.Button_Save_Select
    End Sub

    Private Sub PB_Save_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PB_Save.MouseLeave
        PB_Save.Image = Global.Teldalor.My.Resources.Resources.Button_Save
    End Sub

    ''' <summary>
    ''' The form closes whether or not the update succeeded, so after the error message the typed
    ''' note is lost.
    ''' </summary>
    Private Sub PB_Save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PB_Save.Click
        Dim bResult As Boolean = False
        bResult = PublicFunction.UpdateMResult(AutoNo, TB_Note.Text)
        If bResult = True Then
            MsgBox("OK!", MsgBoxStyle.OkOnly, MainForm.APP_Title)
        Else
            MsgBox("Something Error!", MsgBoxStyle.OkOnly, MainForm.APP_Title)
        End If
        Me.Close()
    End Sub
End Class
