''' <summary>
''' Loads the program's string resource with the en-US culture and checks the English texts the
''' start screen uses. It also opens a Graphics on the MSG_Button bitmap, so an image that cannot be
''' drawn on fails the test. The settings test saves a changed SUserNo, overwrites it in memory and
''' reloads. It expects the saved value back, and its Finally restores and saves the old value so
''' the user settings are left as found.
''' </summary>
Public Class ResourceAndSettingTests

    ''' <summary>
    ''' The string resource as MainForm.setLocalResource builds it, read with the texts the start
    ''' screen sets; and the button face MenuItem draws on.
    ''' </summary>
    <Fact>
    Public Sub StartScreenTextsAndButtonFaceLoad()
        Dim rm As New ResourceManager("Teldalor.LocalResource.Teldalor", GetType(Global.Teldalor.My.MySettings).Assembly)
        Dim en As New CultureInfo("en-US")
        Assert.Equal("Download", rm.GetString("Download", en))
        Assert.Equal("Logbook", rm.GetString("MainForm_MI2_0", en))
        Assert.Equal("User ID", rm.GetString("UserProfile_UserID", en))
        Assert.Equal("Add user", rm.GetString("AddNewUser", en))
        Assert.Equal("English", rm.GetString("LanguageName_en-US", en))

        Using face As Bitmap = Global.Teldalor.My.Resources.MSG_Button, g As Graphics = Graphics.FromImage(face)
        End Using
    End Sub

    <Fact>
    Public Sub SavedSettingReadsBackAfterReload()
        Dim s As Global.Teldalor.My.MySettings = Global.Teldalor.My.MySettings.Default
        Dim old As Integer = s.SUserNo
        Try
            s.SUserNo = old + 3
            s.Save()
            s.SUserNo = old
            s.Reload()
            Assert.Equal(old + 3, s.SUserNo)
        Finally
            s.SUserNo = old
            s.Save()
        End Try
    End Sub

End Class
