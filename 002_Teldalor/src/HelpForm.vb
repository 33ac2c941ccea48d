''' <summary>
''' A help window that shows one of two sets of contact details, picked by the language string given
''' to the constructor, and hands control back to the main window when closed. The constructor
''' stores the language and main form, Load fills the four labels from the language, and the close
''' picture box swaps images on mouse events to show hover and press states. Clicking it re-enables
''' the stored main form before closing.
''' </summary>
Public Class HelpForm
    ''' <summary>
    ''' 主畫面 Form
    ''' </summary>
    Dim MF As MainForm

    ''' <summary>
    ''' 切換語系用的字串
    ''' </summary>
    Dim APPLang As String = "en-US"


    ''' <summary>
    ''' 說明畫面的建構子，傳入語系與主畫面的 Form
    ''' </summary>
    Public Sub New(ByVal AppLang As String, ByVal frmMain As MainForm)
        InitializeComponent()
        ' Read later by Load, so it must be set before the form is shown.
        APPLang = AppLang
        ' Used only by the close click; if Nothing is passed, that click throws
        ' NullReferenceException.
        MF = frmMain
    End Sub


    ''' <summary>
    ''' 載入此視窗，切換聯絡資訊
    ''' </summary>
    Private Sub HelpForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The comparison is exact and case-sensitive, so "en-us", "de-DE" or an empty string all
        ' fall to the Else block.
        If APPLang = "en-US" Then
            lb_1.Text = "Example Health Services"
            lb_2.Text = "Unit 1, Sample Park - AB1 2CD Sampletown - United Kingdom"
            lb_3.Text = "Customer Care: 0000 00 000 00"
            lb_4.Text = "support-uk@health.example"
        Else
            lb_1.Text = "Example Health Europe"
            lb_2.Text = "Beispielweg 1 - 00000 Musterstadt - Germany"
            lb_3.Text = "Customer Care: 0000/0000000"
            lb_4.Text = "support-de@health.example"
        End If
    End Sub


    ''' <summary>
    ''' 關閉視窗的 PictureBox 的滑鼠事件
    ''' </summary>
    Private Sub PB_Close_MouseDown(sender As Object, e As MouseEventArgs) Handles PB_Close.MouseDown
        PB_Close.Image = My.Resources.Resources.Button_Close_Enter
    End Sub

    ''' <summary>
    ''' 關閉視窗的 PictureBox 的滑鼠事件
    ''' </summary>
    Private Sub PB_Close_MouseEnter(sender As Object, e As EventArgs) Handles PB_Close.MouseEnter
        PB_Close.Image = My.Resources.Resources.Button_Close_Select
    End Sub

    ''' <summary>
    ''' 關閉視窗的 PictureBox 的滑鼠事件
    ''' </summary>
    Private Sub PB_Close_MouseLeave(sender As Object, e As EventArgs) Handles PB_Close.MouseLeave
        PB_Close.Image = My.Resources.Resources.Button_Close
    End Sub

    ''' <summary>
    ''' 關閉視窗的 PictureBox 的滑鼠事件
    ''' </summary>
    Private Sub PB_Close_MouseUp(sender As Object, e As MouseEventArgs) Handles PB_Close.MouseUp
        ' Release returns to the hover image, not the plain one, because the pointer is still over
        ' the button.
        PB_Close.Image = My.Resources.Resources.Button_Close_Select
    End Sub

    ''' <summary>
    ''' 關閉視窗的 PictureBox 的滑鼠事件
    ''' </summary>
    Private Sub PB_Close_Click(sender As Object, e As EventArgs) Handles PB_Close.Click
        ' Re-enabled before Close so the main window accepts input again once this one is gone.
        MF.Enabled = True
        Me.Close()
    End Sub


End Class
