''' <summary>
''' A ListView that takes keyboard focus whenever it receives a horizontal or vertical scroll
''' message, then scrolls normally.
''' </summary>
Public Class Unit_UserControl
    Inherits ListView
    Const WM_HSCROLL As Integer = &H114
    Const WM_VSCROLL As Integer = &H115

    Public Sub New()
        ' 設計工具需要此呼叫。
        InitializeComponent()

        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。
    End Sub

    Protected Overrides Sub WndProc(ByRef msg As Message)
        If msg.Msg = WM_VSCROLL OrElse msg.Msg = WM_HSCROLL Then
            Me.Focus()
        End If
        MyBase.WndProc(msg)
    End Sub

End Class
