' Turns a labelled control into a clickable menu button that redraws itself on hover and opens a
' panel on the main form when clicked. Each render method paints LabelStr, vertically centred,
' onto a bitmap and makes that bitmap Panel1's background, so Panel1 is the surface the user
' actually sees and clicks. Load draws the plain label; mouse enter paints it over a rounded
' white-to-steel-blue gradient, and mouse leave paints it over the MSG_Button resource image. The
' font size always comes from Cover, which reads the language setting. ItemType decides which
' panel number a click passes to MainForm.Default.OpenPanel.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

Public Class MenuItem

    ''' <summary>
    ''' Declaration order gives the values DownLoadData = 0 through SetSoftware = 12. These differ
    ''' from the panel numbers the click handler sends; for example, BGChar is 4 but opens panel 3.
    ''' </summary>
    Public Enum MenuItemType As Integer
        DownLoadData
        BGDataList
        BPDataList
        ThermoDataList
        BGChar
        BPChar
        ThermoChart
        BGReport
        BPReport
        ThermoReport
        SetUserProfile
        SetMeter
        SetSoftware
    End Enum

    ''' <summary>
    ''' Holds ItemType; an unset field is 0, which is DownLoadData and matches the property's
    ''' DefaultValue.
    ''' </summary>
    Private WType As MenuItemType


    ''' <summary>
    ''' Every render method draws this text, so it must be set before Load fires for the first label
    ''' to show.
    ''' </summary>
    Public LabelStr As String


    Public Sub New()
        ' 這個呼叫是 Windows Form 設計工具所需的。
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' DefaultValue only tells the designer which value it need not serialize; it does not assign
    ''' the field.
    ''' </summary>
    <ComponentModel.DefaultValue(MenuItemType.DownLoadData), ComponentModel.Category("資料")> Public Property ItemType() As MenuItemType
        Get
            Return Me.WType
        End Get
        Set(ByVal value As MenuItemType)
            Me.WType = value
        End Set
    End Property

    ''' <summary>
    ''' Stretches Panel1 over the whole control at (0,0) and gives it the label drawn on a
    ''' transparent 32-bit ARGB bitmap, so Panel1's own background shows behind the text.
    ''' </summary>
    Private Sub MenuItem_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Panel1.Height = Me.Height
        Panel1.Width = Me.Width
        Panel1.Location = New Point(0, 0)
        Panel1.BackgroundImage = Nothing
        ' 建立新的點陣圖檔和繪圖介面。
        Dim MyBitmap2 As New Bitmap(Me.Width, Me.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Dim myGraphics As Graphics = Graphics.FromImage(MyBitmap2)
        myGraphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        myGraphics.Flush()
        Invalidate()
        ' 建立字體物件。
        Dim myFont2 As Font = New Font("Arial", Cover(LabelStr), FontStyle.Regular)
        Dim myBrush2 As SolidBrush = New SolidBrush(Color.Navy)
        Dim stringHeight As Single = myGraphics.MeasureString(LabelStr, myFont2).Height
        ' 在點陣圖檔上繪製字串。
        stringHeight = (Me.Height \ 2) - (stringHeight / 2)
        myGraphics.DrawString(LabelStr, myFont2, myBrush2, 0, stringHeight)
        Panel1.BackgroundImage = MyBitmap2
        Panel1.Refresh()
        Panel1.BringToFront()
    End Sub

    ''' <summary>
    ''' Same label as Load but over the rounded gradient; unlike DrawImage_2 it leaves the previous
    ''' background image and the GDI objects undisposed.
    ''' </summary>
    Public Sub DrawImage()
        ' 建立新的點陣圖檔和繪圖介面。
        Dim MyBitmap2 As New Bitmap(Me.Width, Me.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Dim myGraphics As Graphics = Graphics.FromImage(MyBitmap2)
        myGraphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        myGraphics.Flush()
        Dim cornerRadius As Single = 2.5
        Invalidate()
        ' Define a rectangle.
        Dim rect As Rectangle = New Rectangle(0, 0, Me.Width, Me.Height)
        ' Set up a GraphicsPath object for rounded corners.
        Dim path As GraphicsPath = New GraphicsPath()
        ' Traces the outline clockwise from the top-left: a 90-degree arc in each 5×5 corner
        ' square (radius 2.5), joined by straight edges. With Width 100 the top edge runs from x =
        ' 5 to x = 95.
        path.AddArc(0, 0, cornerRadius * 2, cornerRadius * 2, 180, 90)
        path.AddLine(cornerRadius * 2, 0, Width - cornerRadius * 2, 0)
        path.AddArc(Width - cornerRadius * 2, 0, cornerRadius * 2, _
        cornerRadius * 2, 270, 90)
        path.AddLine(Width, cornerRadius * 2, Width, Height - cornerRadius * 2)
        path.AddArc(Width - cornerRadius * 2, Height - cornerRadius * 2, _
        cornerRadius * 2, cornerRadius * 2, 0, 90)
        path.AddLine(Width - cornerRadius * 2, Height, cornerRadius * 2, Height)
        path.AddArc(0, Height - cornerRadius * 2, cornerRadius * 2, _
        cornerRadius * 2, 90, 90)
        path.AddLine(0, Height - cornerRadius * 2, 0, cornerRadius * 2)
        ' Vertical mode fades from white at the top of rect to steel blue at the bottom; only the
        ' area inside the path is filled.
        Dim LGB As Drawing2D.LinearGradientBrush = New Drawing2D.LinearGradientBrush(rect, Color.White, Color.SteelBlue, Drawing2D.LinearGradientMode.Vertical)
        myGraphics.FillPath(LGB, path)

        Dim myBrush2 As SolidBrush = New SolidBrush(Color.Navy)
        ' 建立字體物件。
        Dim myFont2 As Font = New Font("Arial", Cover(LabelStr), FontStyle.Regular)
        Dim stringHeight As Single = myGraphics.MeasureString(LabelStr, myFont2).Height
        ' 在點陣圖檔上繪製字串。
        stringHeight = (Me.Height \ 2) - (stringHeight / 2)
        myGraphics.DrawString(LabelStr, myFont2, myBrush2, 0, stringHeight)
        Panel1.BackgroundImage = MyBitmap2
        Panel1.Refresh()
        Panel1.BringToFront()
    End Sub

    ''' <summary>
    ''' Creates a Panel if Panel1 is Nothing, so the calls below do not throw, then repaints the
    ''' plain label on a transparent bitmap.
    ''' </summary>
    Public Sub ClearImage()
        If Panel1 Is Nothing Then
            Panel1 = New Panel
        End If
        Panel1.BackgroundImage = Nothing
        ' 建立新的點陣圖檔和繪圖介面。
        Dim MyBitmap2 As New Bitmap(Me.Width, Me.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Dim myGraphics As Graphics = Graphics.FromImage(MyBitmap2)
        myGraphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        myGraphics.Flush()
        Invalidate()
        ' 建立字體物件。
        Dim myFont2 As Font = New Font("Arial", Cover(LabelStr), FontStyle.Regular)
        Dim myBrush2 As SolidBrush = New SolidBrush(Color.Navy)
        Dim stringHeight As Single = myGraphics.MeasureString(LabelStr, myFont2).Height
        ' 在點陣圖檔上繪製字串。
        stringHeight = (Me.Height \ 2) - (stringHeight / 2)
        myGraphics.DrawString(LabelStr, myFont2, myBrush2, 0, stringHeight)
        Panel1.BackgroundImage = MyBitmap2
        Panel1.Refresh()
        Panel1.BringToFront()
    End Sub

    ''' <summary>
    ''' Hover rendering called from MouseEnter: gradient plus label, then it releases its drawing
    ''' objects and the old background.
    ''' </summary>
    Public Sub DrawImage_2()
        ' 建立新的點陣圖檔和繪圖介面。
        Dim MyBitmap2 As New Bitmap(Me.Width, Me.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Dim myGraphics As Graphics = Graphics.FromImage(MyBitmap2)
        myGraphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        myGraphics.Flush()
        Dim cornerRadius As Single = 2.5
        Invalidate()
        ' Define a rectangle.
        Dim rect As Rectangle = New Rectangle(0, 0, Me.Width, Me.Height)
        ' Set up a GraphicsPath object for rounded corners.
        Dim path As GraphicsPath = New GraphicsPath()
        path.AddArc(0, 0, cornerRadius * 2, cornerRadius * 2, 180, 90)
        path.AddLine(cornerRadius * 2, 0, Width - cornerRadius * 2, 0)
        path.AddArc(Width - cornerRadius * 2, 0, cornerRadius * 2, _
        cornerRadius * 2, 270, 90)
        path.AddLine(Width, cornerRadius * 2, Width, Height - cornerRadius * 2)
        path.AddArc(Width - cornerRadius * 2, Height - cornerRadius * 2, _
        cornerRadius * 2, cornerRadius * 2, 0, 90)
        path.AddLine(Width - cornerRadius * 2, Height, cornerRadius * 2, Height)
        path.AddArc(0, Height - cornerRadius * 2, cornerRadius * 2, _
        cornerRadius * 2, 90, 90)
        path.AddLine(0, Height - cornerRadius * 2, 0, cornerRadius * 2)
        Dim LGB As Drawing2D.LinearGradientBrush = New Drawing2D.LinearGradientBrush(rect, Color.White, Color.SteelBlue, Drawing2D.LinearGradientMode.Vertical)
        myGraphics.FillPath(LGB, path)

        Dim myBrush2 As SolidBrush = New SolidBrush(Color.Navy)
        ' 建立字體物件。
        Dim myFont2 As Font = New Font("Arial", Cover(LabelStr), FontStyle.Regular)
        Dim stringHeight As Single = myGraphics.MeasureString(LabelStr, myFont2).Height
        ' 在點陣圖檔上繪製字串。
        stringHeight = (Me.Height \ 2) - (stringHeight / 2)
        myGraphics.DrawString(LabelStr, myFont2, myBrush2, 0, stringHeight)
        myGraphics.Dispose() : path.Dispose() : LGB.Dispose() : myBrush2.Dispose() : myFont2.Dispose()
        ' The old background is disposed before it is replaced, so its pixels are released while
        ' the new bitmap, already complete, takes its place.
        If Panel1.BackgroundImage IsNot Nothing Then Panel1.BackgroundImage.Dispose()
        Panel1.BackgroundImage = MyBitmap2
        Panel1.Refresh()
        Panel1.BringToFront()
    End Sub

    ''' <summary>
    ''' Leave rendering: draws the label on the MSG_Button resource image instead of a blank bitmap,
    ''' after disposing the previous background.
    ''' </summary>
    Public Sub ClearImage_2()
        If Panel1 Is Nothing Then
            Panel1 = New Panel
        End If
        If Panel1.BackgroundImage IsNot Nothing Then Panel1.BackgroundImage.Dispose()
        Panel1.BackgroundImage = Nothing
        ' The text is drawn directly onto the bitmap this resource property returns, and that same
        ' bitmap becomes the background.
        Dim MyBitmap2 As Bitmap = My.Resources.MSG_Button
        Dim myGraphics As Graphics = Graphics.FromImage(MyBitmap2)
        myGraphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        myGraphics.Flush()
        Invalidate()
        ' 建立字體物件。
        Dim myFont2 As Font = New Font("Arial", Cover(LabelStr), FontStyle.Regular)
        Dim myBrush2 As SolidBrush = New SolidBrush(Color.Navy)
        Dim stringHeight As Single = myGraphics.MeasureString(LabelStr, myFont2).Height
        ' 在點陣圖檔上繪製字串。
        stringHeight = (Me.Height \ 2) - (stringHeight / 2)
        myGraphics.DrawString(LabelStr, myFont2, myBrush2, 0, stringHeight)
        myGraphics.Dispose() : myBrush2.Dispose() : myFont2.Dispose()
        Panel1.BackgroundImage = MyBitmap2
        Panel1.Refresh()
        Panel1.BringToFront()
    End Sub

    ''' <summary>
    ''' Hover and leave both handle Panel1's events, because Panel1 covers the whole control and
    ''' receives the mouse input.
    ''' </summary>
    Private Sub Item_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Panel1.MouseEnter
        DrawImage_2()
    End Sub

    Private Sub Item_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Panel1.MouseLeave
        ClearImage_2()
    End Sub

    Private Sub Item_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseDown
        ' Shifts the whole control one pixel down and right for a pressed look; MouseUp moves it
        ' back by the same amount, so a down/up pair leaves the location unchanged.
        Me.Location = New Point(Me.Location.X + 1, Me.Location.Y + 1)
    End Sub

    Private Sub Item_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseUp
        Me.Location = New Point(Me.Location.X - 1, Me.Location.Y - 1)
    End Sub

    ''' <summary>
    ''' Maps each item type to a panel number. All thirteen enum members are covered, and any other
    ''' integer value assigned to ItemType does nothing. For example, BPDataList (2) opens panel 5
    ''' and ThermoReport (9) opens 13.
    ''' </summary>
    Private Sub Panel1_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseClick
        Select Case WType
            Case MenuItemType.DownLoadData
                MainForm.Default.OpenPanel(1)
            Case MenuItemType.BGDataList
                MainForm.Default.OpenPanel(2)
            Case MenuItemType.BGChar
                MainForm.Default.OpenPanel(3)
            Case MenuItemType.BGReport
                MainForm.Default.OpenPanel(4)
            Case MenuItemType.BPDataList
                MainForm.Default.OpenPanel(5)
            Case MenuItemType.BPChar
                MainForm.Default.OpenPanel(6)
            Case MenuItemType.BPReport
                MainForm.Default.OpenPanel(7)
            Case MenuItemType.SetMeter
                MainForm.Default.OpenPanel(8)
            Case MenuItemType.SetSoftware
                MainForm.Default.OpenPanel(9)
            Case MenuItemType.SetUserProfile
                MainForm.Default.OpenPanel(10)
            Case MenuItemType.ThermoDataList
                MainForm.Default.OpenPanel(11)
            Case MenuItemType.ThermoChart
                MainForm.Default.OpenPanel(12)
            Case MenuItemType.ThermoReport
                MainForm.Default.OpenPanel(13)
        End Select
    End Sub

    ''' <summary>
    ''' Returns a point size from the language setting alone; the passed string does not affect the
    ''' result.
    ''' </summary>
    Public Function Cover(ByVal LabelStr As String) As Integer
        Dim FontSize As Integer = 0
        ' For example, SLang 5 gives 6 pt, 9 gives 7 pt, 12 gives 8 pt, 14 gives 9 pt, and any
        ' value not listed, such as 0, falls back to 10 pt.
        Select Case My.Settings.SLang
            Case 5
                FontSize = 6
            Case 4, 6, 8, 9
                FontSize = 7
            Case 15, 16, 17, 18, 19, 20, 12, 13
                FontSize = 8
            Case 11, 14
                FontSize = 9
            Case Else
                FontSize = 10
        End Select

        Return FontSize
    End Function

End Class
