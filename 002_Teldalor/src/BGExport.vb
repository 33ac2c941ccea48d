''' <summary>
''' A form whose only content is the label set up by the designer.
''' </summary>
Public Class BGExport
    Public Sub New()
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub
End Class
