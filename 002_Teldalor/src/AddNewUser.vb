''' <summary>
''' Creates a user profile from ID, name, birthday, gender, height and weight. InitialApp is the
''' first profile (first run, or after the last one was deleted) and offers no Cancel, because the
''' program needs a current user. The new profile gets the program's default language and units,
''' the settings' meter and slot times, and becomes the current user.
''' </summary>
Public Class AddNewUser

    Public Enum FType
        InitialApp
        AddNewUser
    End Enum

    Dim iType As FType

    Public Sub New(ByVal type As FType)
        InitializeComponent()
        iType = type
    End Sub

    Private Sub AddNewUser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = MainForm.APP_Title
        label0.Text = MainForm.Default.rm.GetString("AddNewUser")
        Label1.Text = MainForm.Default.rm.GetString("UserProfile_UserID")
        Label2.Text = MainForm.Default.rm.GetString("UserName")
        Label3.Text = MainForm.Default.rm.GetString("UserProfile_Birthday")
        Label4.Text = MainForm.Default.rm.GetString("UserProfile_Sex")
        Label5.Text = MainForm.Default.rm.GetString("UserProfile_Height")
        Label6.Text = MainForm.Default.rm.GetString("UserProfile_Weight")
        RB_Male.Text = MainForm.Default.rm.GetString("Sex_M")
        RB_Female.Text = MainForm.Default.rm.GetString("Sex_F")
        btn_Save.Text = MainForm.Default.rm.GetString("Save")
        btn_Cancel.Text = MainForm.Default.rm.GetString("Button_Cancel")
        btn_Cancel.Visible = (iType = FType.AddNewUser)
        DTP_Birthday.CustomFormat = MainForm.sDateFormat

        ' Height and weight are typed in the units now set, as on the profile page.
        Dim bFeet As Boolean = (My.Settings.SHeightUnit = &H400)
        TB_Height1.Visible = bFeet : Label22.Visible = bFeet
        TB_Height1.Text = "0"
        If bFeet Then
            Label21.Text = MainForm.Default.rm.GetString("UserProfile_feet")
            Label22.Text = MainForm.Default.rm.GetString("UserProfile_inch")
        Else
            Label21.Text = MainForm.Default.rm.GetString("HeightUnit_cm")
        End If
        Label23.Text = MainForm.Default.rm.GetString(If(My.Settings.SWeightUnit = &H800, "WeightUnit_kg", "WeightUnit_pound"))
        adjustForm()
    End Sub

    Private Sub adjustForm()
        ' Rounded corners as on the other borderless dialogs.
        Dim gp As New System.Drawing.Drawing2D.GraphicsPath()
        Dim W As Single = Me.Size.Width, H As Single = Me.Size.Height
        gp.AddArc(0, 0, 14, 14, 180, 90)
        gp.AddArc(W - 20, 0, 20, 20, 270, 90)
        gp.AddArc(W - 20, H - 20, 20, 20, 0, 90)
        gp.AddArc(0, H - 20, 20, 20, 90, 90)
        gp.CloseAllFigures()
        Me.Region = New Region(gp)
        gp.Dispose()
    End Sub

    ''' <summary>
    ''' Name/Value rows of the new profile. Height and weight are stored in cm and kg with a dot.
    ''' </summary>
    Private Function getUserProfileParameters() As DataTable
        Dim dtResult As New DataTable
        dtResult.Columns.Add("Name", GetType(String))
        dtResult.Columns.Add("Value", GetType(String))
        Dim en As Globalization.CultureInfo = Globalization.CultureInfo.CreateSpecificCulture("en-US")
        Dim drSet As DataRow = PublicFunction.dt_SoftSetting.Rows(0)

        With dtResult.Rows
            .Add("UserID", TB_UserID.Text.Trim)
            .Add("UserName", TB_UserName.Text.Trim)
            .Add("Birthday", PublicFunction.DateTime2String_Date(DTP_Birthday.Value))
            .Add("Gender", If(RB_Male.Checked = True, "0", "1"))
            .Add("Height", PublicFunction.chDBValue_Height(Convert.ToSingle(TB_Height.Text), Convert.ToSingle(TB_Height1.Text)).ToString("F", en))
            .Add("Weight", PublicFunction.chDBValue_Weight(Convert.ToSingle(TB_Weight.Text)).ToString("F", en))

            ' The program defaults that MainForm_Load seeds the settings with on a first run.
            .Add("LanguageNo", drSet("InitialLang").ToString)
            For Each sUnit As String In {"HeightUnit", "WeightUnit", "GlucoseUnit", "KetoneUnit", "CHOLUnit", "UAUnit", "LactateUnit", "HbUnit", "HCTUnit", "BPUnit", "IRTUnit"}
                .Add(sUnit, drSet("Default_" & sUnit).ToString)
            Next

            ' No connection chosen yet: cable, single user, no BLE device.
            .Add("MeterNo", My.Settings.SMeter.ToString)
            .Add("MeterUserNo", "0")
            .Add("ConWay", "0")
            .Add("MeterComPort", "0")
            .Add("MeterBLEMAC", "000000000000")
            For i As Integer = 1 To 7
                .Add("SlotTime" & i, My.Settings("SlotTime" & i).ToString)
            Next
        End With

        Return dtResult
    End Function

    Private Sub PB_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.Click
        If TB_UserID.Text.Trim = "" Then
            MessageBox.Show(MainForm.Default.rm.GetString("Msg_NotEmpty"), MainForm.APP_Title) : Return
        End If
        If PublicFunction.checkUserIDExist(TB_UserID.Text, True) = True Then
            MessageBox.Show(MainForm.Default.rm.GetString("Msg_UserIDExist"), MainForm.APP_Title) : Return
        End If
        If Check_Value(TB_Height) = False Then TB_Height.Focus() : Return
        If My.Settings.SHeightUnit = &H400 AndAlso Check_Value(TB_Height1) = False Then TB_Height1.Focus() : Return
        If Check_Value(TB_Weight) = False Then TB_Weight.Focus() : Return

        If PublicFunction.AddUserProfile(getUserProfileParameters()) Then
            My.Settings.SUserID = TB_UserID.Text.Trim
            MainForm.Default.REflashCombo()
            Me.Close()
        Else
            MsgBox(MainForm.Default.rm.GetString("SoftwareSet_SaveFail"), MsgBoxStyle.OkOnly, MainForm.APP_Title)
        End If
    End Sub

    ''' <summary>
    ''' The profile page's height and weight check: numeric, rounded in place, within 0 to 999.
    ''' </summary>
    Private Function Check_Value(ByVal tb As TextBox) As Boolean
        tb.Text = tb.Text.Trim
        If Not PublicFunction.IsNumeric(tb.Text) Then
            MsgBox(MainForm.Default.rm.GetString("MSG_Numeric"), MsgBoxStyle.OkOnly, MainForm.APP_Title) : Return False
        End If
        tb.Text = Convert.ToString(PublicFunction.Round4To5(Convert.ToSingle(tb.Text)))
        Dim d As Double
        If Double.TryParse(tb.Text, Globalization.NumberStyles.Any, Globalization.NumberFormatInfo.InvariantInfo, d) = False Then
            MsgBox(MainForm.Default.rm.GetString("MSG_Numeric"), MsgBoxStyle.OkOnly, MainForm.APP_Title) : Return False
        End If
        If Not PublicFunction.CheckTypeAndRange2(tb.Text, 0, 999) Then
            MsgBox(MainForm.Default.rm.GetString("MSG_Value_0To999"), MsgBoxStyle.OkOnly, MainForm.APP_Title) : Return False
        End If
        Return True
    End Function

    Private Sub PB_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.Close()
    End Sub

    Private Sub btn_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btn_Save.MouseDown, btn_Cancel.MouseDown
        DirectCast(sender, Button).BackgroundImage = My.Resources.Resources.MSG_Button_Select
    End Sub

    Private Sub btn_MouseUp(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.MouseUp, btn_Cancel.MouseUp, btn_Save.MouseLeave, btn_Cancel.MouseLeave
        DirectCast(sender, Button).BackgroundImage = My.Resources.Resources.MSG_Button
    End Sub
End Class
