''' <summary>
''' Shows one print report in the report viewer.
''' </summary>
Public Class ReportViewForm

    ''' <summary>
    ''' The report is handed to the viewer at once, so it is shown as the dialog opens.
    ''' </summary>
    Public Sub New(ByVal report As ReportDocument)
        InitializeComponent()
        Me.Text = MainForm.APP_Title
        CrystalReportViewer1.ReportSource = report
    End Sub

End Class
