''' <summary>
''' Shows a splash form that clips itself to a rounded outline when it loads and closes itself on
''' the first timer tick. adjustForm joins four 15 px corner arcs with straight edges into a path
''' and sets it as the form's Region, so the areas outside the arcs are neither drawn nor clickable.
''' </summary>
Public NotInheritable Class SplashScreen1

    Public Sub New()

        ' 此為設計工具所需的呼叫。
        InitializeComponent()

    End Sub

    Private Sub timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()

    End Sub

    Private Sub SplashScreen1_Load_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        adjustForm()
    End Sub

    Private Sub adjustForm()

        Dim gp As Drawing2D.GraphicsPath = New Drawing2D.GraphicsPath
        Dim left As Single = 0
        Dim top As Single = 0
        Dim sngRadius As Single
        Dim width, height As Single
        Dim rgn As Region

        width = Me.Size.Width
        height = Me.Size.Height
        sngRadius = 15

        gp.AddArc(left, top, sngRadius, sngRadius, 180, 90)
        gp.AddArc(width - sngRadius, top, sngRadius, sngRadius, 270, 90)
        gp.AddArc(width - sngRadius, height - sngRadius, sngRadius, sngRadius, 0, 90)
        gp.AddArc(left, height - sngRadius, sngRadius, sngRadius, 90, 90)
        gp.CloseAllFigures()

        rgn = New Region(gp)
        Me.Region = rgn
        gp.Dispose()

    End Sub

End Class
