Imports System.Text.RegularExpressions

Public Class Export
    ''' <summary>
    ''' Base file name without extension, built once in Export_Load and reused as the default name
    ''' in the save dialog, so the typed-in path and the dialog suggest the same name.
    ''' </summary>
    Private sFileName As String

    Public Sub New()
        InitializeComponent()
        ' Label caption comes from the resource manager held on MainForm.Default, so the text
        ' follows whatever resource set that manager loads.
        l_Path.Text = MainForm.Default.rm.GetString("Export_FileName")
    End Sub

    Private Sub Export_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

        setToolTip()

        ' The current time is formatted with MainForm.sDateFormat and every non-digit character is
        ' stripped, so slashes, spaces and colons never reach the file name and only digits follow
        ' the "ExportFile_" prefix.
        sFileName = "ExportFile_" + Regex.Replace(DateTime.Now.ToString(MainForm.sDateFormat), "[^0-9]", "")

        ' The default target is a .csv file in the user's My Documents folder, so pressing OK
        ' without browsing still yields a full path.
        tb_Path.Text = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\" + sFileName + ".csv"
        adjustForm()
    End Sub

    ''' <summary>
    ''' Clips the window to a rounded outline; it reads Me.Size, so it must run after the form has
    ''' its final size, which is why it is called at the end of Load.
    ''' </summary>
    Private Sub adjustForm()

        Dim gp As Drawing2D.GraphicsPath = New Drawing2D.GraphicsPath
        Dim left As Single = 0
        Dim top As Single = 0
        Dim sngRadius As Single
        Dim width, height As Single
        Dim rgn As Region

        width = Me.Size.Width
        height = Me.Size.Height
        sngRadius = 10.0#
        ' Corner boxes differ: top-left is sngRadius-6 = 4 px, top-right is 11 px starting at
        ' width-10 (so it reaches one pixel past the right edge), and both bottom corners are 10
        ' px.
        gp.AddArc(left, top, sngRadius - 6, sngRadius - 6, 180, 90)
        gp.AddArc(width - sngRadius, top, sngRadius + 1, sngRadius + 1, 270, 90)
        gp.AddArc(width - sngRadius, height - sngRadius, sngRadius, sngRadius, 0, 90)
        gp.AddArc(left, height - sngRadius, sngRadius, sngRadius, 90, 90)
        ' Joins the four arcs with straight edges so the path is one closed shape the Region can
        ' fill.
        gp.CloseAllFigures()

        rgn = New Region(gp)
        Me.Region = rgn
        gp.Dispose()

    End Sub

    Private Sub setToolTip()
        btnNext.Text = MainForm.Default.rm.GetString("Button_OK")
        btnCancel.Text = MainForm.Default.rm.GetString("Button_Cancel")
    End Sub

    ''' <summary>
    ''' The path box is cleared before the dialog closes, so a caller reading tb_Path after Cancel
    ''' sees an empty string.
    ''' </summary>
    Private Sub PB_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        tb_Path.Text = String.Empty
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub tb_Path_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' FilterIndex is 1-based, so 2 preselects the csv filter; with AddExtension and
        ' DefaultExt, a name typed without an extension gets ".csv" appended.
        sfd_FileName.Filter = "text file (*.txt)|*.txt|csv file (*.csv)|*.csv"
        sfd_FileName.FilterIndex = 2
        sfd_FileName.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        sfd_FileName.DefaultExt = "csv"
        sfd_FileName.AddExtension = True
        sfd_FileName.RestoreDirectory = True
        sfd_FileName.FileName = sFileName
        sfd_FileName.SupportMultiDottedExtensions = False
        Dim result As DialogResult = sfd_FileName.ShowDialog()
        ' The path is only replaced on OK; cancelling the save dialog keeps the previous path.
        If result = System.Windows.Forms.DialogResult.OK Then
            tb_Path.Text = sfd_FileName.FileName
        End If
    End Sub

    Private Sub PB_Next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

#Region "Button Image Setting"
    ''' <summary>
    ''' Each handler casts sender to Button, so they may only be attached to buttons; the pressed
    ''' image shows only between MouseDown and the next MouseUp or MouseLeave.
    ''' </summary>
    Private Sub btn_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        CType(sender, Button).BackgroundImage = My.Resources.MSG_Button_Select
    End Sub

    Private Sub btn_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CType(sender, Button).BackgroundImage = My.Resources.MSG_Button
    End Sub

    Private Sub btn_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CType(sender, Button).BackgroundImage = My.Resources.MSG_Button
    End Sub

    Private Sub btn_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        CType(sender, Button).BackgroundImage = My.Resources.MSG_Button
    End Sub
#End Region

End Class
