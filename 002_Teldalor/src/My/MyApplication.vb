Namespace My
    Partial Class MyApplication


        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs)

        End Sub

        <System.STAThread()> _
        Shared Sub Main()
            System.Windows.Forms.Application.EnableVisualStyles()
            ' Run returns only when the splash form closes, so MainForm is created only after
            ' that.
            System.Windows.Forms.Application.Run(New Global.Teldalor.SplashScreen1())
            ' The forms' default instance (MainForm.rm in the pages) is the window that runs.
            System.Windows.Forms.Application.Run(My.Forms.MainForm)
            ' SaveMySettingsOnExit is not wired with a custom Sub Main, so settings are saved here.
            My.Settings.Save()
        End Sub
    End Class
End Namespace
