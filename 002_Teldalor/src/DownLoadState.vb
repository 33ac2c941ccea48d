''' <summary>
''' Modeless window shown while getLastNRecord reads the meter; the caller closes it when the read
''' ends.
''' </summary>
Public Class DownLoadState

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Shows what is being done, e.g. "Download...".
    ''' </summary>
    Friend Sub setContent(ByVal sContent As String)
        Label1.Text = sContent
    End Sub

End Class
