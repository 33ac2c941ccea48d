' Shows one measurement row taken from a grid and lets the user edit only its note. The
' constructor copies the row's cells into fields. The Load handler then puts those fields and the
' localized captions into the labels and shapes the window's outline. Save sends the row's Tag key
' and the note text to PublicFunction.UpdateMResult, shows whether it succeeded, and closes the
' form. The mouse handlers let the user drag the window by its body, and the button handlers swap
' button images.
Imports System.IO.Ports
Imports System.Text
Imports System.Runtime.InteropServices.Marshal
Imports Teldalor.MainForm

Public Class BGResultEditForm
    Dim sDataTime As String
    Dim iTimeInterval As Integer
    Dim ValueTitle1 As String
    Dim Value1 As String
    Dim ValueTitle2 As String
    Dim Value2 As String
    Dim AC_PC As String
    Dim note As String

    Dim AutoNo As String = String.Empty

    Sub New(ByVal GridData As DataGridViewRow)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        AutoNo = GridData.Tag.ToString()
        sDataTime = GridData.Cells("MR_Date").Value.ToString() + " " + GridData.Cells("MR_Time").Value.ToString()
        ' The cell must convert to a 16-bit integer, so a value above 32767 raises an
        ' OverflowException here.
        iTimeInterval = Convert.ToInt16(GridData.Cells("slotVlue").Value)

        ValueTitle1 = GridData.Cells("MR_ParameterType").Value.ToString()
        Value1 = GridData.Cells("MR_Value1").Value.ToString()
        ValueTitle2 = [Default].rm.GetString("MPShow_HCT")
        Value2 = GridData.Cells("MR_Value2").Value.ToString()
        AC_PC = GridData.Cells("slot").Value.ToString()
        note = GridData.Cells("MR_Note").Value.ToString()

        TB_Note.Focus()
    End Sub

    ''' <summary>
    ''' 窗体加载
    ''' </summary>
    Private Sub BGResultEditForm_Load(sender As Object, e As EventArgs)
        ' The fields are only pushed into controls here, so they must be filled by the constructor
        ' first.
        Me.Text = APP_Title

        lb_DateTime.Text = [Default].rm.GetString("Date") & "/" & [Default].rm.GetString("Time")
        lb_DateTime_value.Text = sDataTime
        lb_P1.Text = ValueTitle1
        lb_Slot.Text = [Default].rm.GetString("measure_mode")

        lb_P1_value.Text = Value1
        lb_Slot_value.Text = AC_PC
        TB_Note.Text = note

        setToolTip()
        adjustForm()
    End Sub

    ''' <summary>
    ''' 设置窗体圆角外形
    ''' </summary>
    Private Sub adjustForm()
        Dim gp As New System.Drawing.Drawing2D.GraphicsPath()
        Dim arcWidth As Single = 0, arcHeight As Single = 0
        Dim x, y, w, h, r As Single
        x = arcWidth : y = arcHeight
        w = Me.Size.Width : h = Me.Size.Height
        ' The top-left arc uses a 10-pixel box (r - 7) and the other corners use 17. On a 300x200
        ' form, the top-right box starts at (283,-1) and the bottom-right box at (283,183).
        r = 17
        gp.AddArc(x, y, r - 7, r - 7, 180, 90) '左上角
        gp.AddArc(w - r, y - 1, r, r, 270, 90) '右上角
        gp.AddArc(w - r, h - r, r, r, 0, 90) '右下角
        gp.AddArc(x, h - (r - 1), r, r, 90, 90) '左下角
        gp.CloseAllFigures()
        Dim formRegion As New Region(gp)
        ' The outline is computed from the size at load time, so a later resize keeps the old
        ' shape.
        Me.Region = formRegion
        gp.Dispose()
        formRegion = Nothing
    End Sub

    ''' <summary>
    ''' 设置按钮显示的文字
    ''' </summary>
    Private Sub setToolTip()
        btn__Cancel.Text = [Default].rm.GetString("Button_Cancel")
        btn_Save.Text = [Default].rm.GetString("Save")
    End Sub

    ''' <summary>
    ''' 取消（关闭窗体）
    ''' </summary>
    Private Sub BGResultFormCancel_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    Private Sub PB_Cancel_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    Dim mouse_offset As Point

    ''' <summary>
    ''' 记录当前鼠标的位置
    ''' </summary>
    Private Sub BGResultEditForm_MouseDown(sender As Object, e As MouseEventArgs)
        ' Storing the negated click point means that adding it to the screen cursor position keeps
        ' the grabbed spot under the cursor. A click at (40,10) with the cursor at screen
        ' (500,300) puts the form at (460,290).
        mouse_offset = New Point(-e.X, -e.Y)
    End Sub

    ''' <summary>
    ''' 计算鼠标移动计算的位置
    ''' </summary>
    Private Sub BGResultEditForm_MouseMove(sender As Object, e As MouseEventArgs)

        If (e.Button = MouseButtons.Left) Then

            Dim mousePos As Point = Control.MousePosition
            mousePos.Offset(mouse_offset.X, mouse_offset.Y)
            Me.Location = mousePos
        End If
    End Sub

    Private Sub PB_Save_Click(sender As Object, e As EventArgs)
        Dim result As Boolean = False
        ' Only the note is written. AutoNo selects the record.
        result = PublicFunction.UpdateMResult(AutoNo, TB_Note.Text)

        If result = True Then
            MessageBox.Show([Default].rm.GetString("SoftwareSet_SaveOK"), APP_Title)
        Else
            MessageBox.Show([Default].rm.GetString("SoftwareSet_SaveFail"), APP_Title)
        End If
        ' The form closes after both success and failure.
        Me.Close()
    End Sub

    Private Sub btn_MouseDown(sender As Object, e As MouseEventArgs)
        ' The pressed image shows while the button is held. Enter, Leave and MouseUp restore the
        ' normal image.
        CType(sender, Button).BackgroundImage = My.Resources.MSG_Button_Select
    End Sub

    Private Sub btn_MouseEnter(sender As Object, e As EventArgs)
        CType(sender, Button).BackgroundImage = My.Resources.MSG_Button
    End Sub

    Private Sub btn_MouseLeave(sender As Object, e As EventArgs)
        CType(sender, Button).BackgroundImage = My.Resources.MSG_Button
    End Sub

    Private Sub btn_MouseUp(sender As Object, e As MouseEventArgs)
        CType(sender, Button).BackgroundImage = My.Resources.MSG_Button
    End Sub
End Class
