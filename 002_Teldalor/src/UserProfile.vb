''' <summary>
''' A form for viewing and editing the current user's profile row, held in
''' PublicFunction.dr_Now_UserProfile, along with the user's measurement target ranges. On load,
''' captions come from MainForm.rm, and the My.Settings height and weight unit codes pick which
''' input boxes show and how stored values are converted for display. AdjustObj merges three
''' software-setting tables, and AddItems uses them to fill two target rows, tagging each control
''' with a measure code that later selects the unit conversion, the decimal rule and the column
''' name. Saving validates the inputs in a fixed order and builds Name/Value rows in
''' getUserProfileParameters for PublicFunction.SaveUserProfile; on success it rebuilds the target
''' rows. The KeyDown, KeyUp and Leave handlers share oldData so that rejected typing can be
''' reverted.
''' </summary>
Public Class UserProfile
    Private Sub UserProfile_Load(sender As Object, e As EventArgs)

        ' A custom format is needed because the picker only uses CustomFormat when Format is
        ' Custom; the pattern comes from MainForm.sDateFormat.
        DTP_Birthday.Format = DateTimePickerFormat.Custom
        DTP_Birthday.CustomFormat = MainForm.sDateFormat
        AdjustObj()
        'initial language
        Label1.Text = MainForm.rm.GetString("UserProfile_UserID")
        Label2.Text = MainForm.rm.GetString("UserName")
        Label3.Text = MainForm.rm.GetString("UserProfile_Birthday")
        Label4.Text = MainForm.rm.GetString("UserProfile_Sex")
        Label5.Text = MainForm.rm.GetString("UserProfile_Height")
        Label6.Text = MainForm.rm.GetString("UserProfile_Weight")
        RB_Male.Text = MainForm.rm.GetString("Sex_M")
        RB_Female.Text = MainForm.rm.GetString("Sex_F")

        TabPage1.Text = MainForm.rm.GetString("UserData")

        'Depend on system setting
        'height 
        If My.Settings.SHeightUnit = &H200 Then
            TB_Height1.Visible = False : Label22.Visible = False
            Label21.Text = MainForm.rm.GetString("HeightUnit_cm")
        ElseIf My.Settings.SHeightUnit = &H400 Then
            TB_Height1.Visible = True : Label22.Visible = True
            Label21.Text = MainForm.rm.GetString("UserProfile_feet")
            Label22.Text = MainForm.rm.GetString("UserProfile_inch")
        End If

        'Weight
        If My.Settings.SWeightUnit = &H1000 Then
            Label23.Text = MainForm.rm.GetString("WeightUnit_pound")
        ElseIf My.Settings.SWeightUnit = &H800 Then
            Label23.Text = MainForm.rm.GetString("WeightUnit_kg")
        End If

        TB_UserID.Text = PublicFunction.dr_Now_UserProfile.Item("UserID").ToString
        TB_UserName.Text = PublicFunction.dr_Now_UserProfile.Item("UserName").ToString
        ' Birthday is stored as text and parsed by string2DateTime_Date before it goes into the
        ' picker.
        DTP_Birthday.Value = PublicFunction.string2DateTime_Date(PublicFunction.dr_Now_UserProfile.Item("Birthday").ToString)

        ' Only "0" selects male; any other stored value, including an empty one, selects female.
        If PublicFunction.dr_Now_UserProfile.Item("Gender").ToString = "0" Then '0:male ; 1:female
            RB_Male.Checked = True
            RB_Female.Checked = False
        Else
            RB_Male.Checked = False
            RB_Female.Checked = True
        End If

        'height
        If My.Settings.SHeightUnit = &H200 Then
            TB_Height.Text = String.Format("{0:F1}", Convert.ToSingle(PublicFunction.dr_Now_UserProfile.Item("Height")))
            TB_Height1.Text = "0"
        Else
            TB_Height.Text = String.Format("{0:F1}", PublicFunction.chFormValue_Height_Feet(Convert.ToSingle(PublicFunction.dr_Now_UserProfile.Item("Height"))))
            TB_Height1.Text = String.Format("{0:F1}", PublicFunction.chFormValue_Height_Inch(Convert.ToSingle(PublicFunction.dr_Now_UserProfile.Item("Height"))))
        End If

        'Weight
        If My.Settings.SWeightUnit = &H800 Then
            TB_Weight.Text = String.Format("{0:F1}", Convert.ToSingle(PublicFunction.dr_Now_UserProfile.Item("Weight")))
        Else
            TB_Weight.Text = String.Format("{0:F1}", PublicFunction.chFormValue_Weight(Convert.ToSingle(PublicFunction.dr_Now_UserProfile.Item("Weight"))))
        End If

        'save
        setToolTip()
    End Sub
    ''' <summary>
    ''' Only the save button caption is set here.
    ''' </summary>
    Private Sub setToolTip()
        btn_save.Text = MainForm.rm.GetString("Save")
    End Sub
    Public Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Runs on load and again after a successful save. The header captions are copied to the second
    ''' grid, and the three setting tables are merged so AddItems reads them in one pass.
    ''' </summary>
    Private Sub AdjustObj()
        lb_2_0.Text = MainForm.rm.GetString("UserProfile_TargetSetting")
        lb_0_0.Text = lb_2_0.Text
        lb_0_1.Text = MainForm.rm.GetString("UserProfile_Lower")
        lb_0_2.Text = MainForm.rm.GetString("UserProfile_Upper")
        lb_2_3.Text = MainForm.rm.GetString("UserProfile_Unit")
        lb_0_3.Text = lb_2_3.Text

        lb_2_1.Text = MainForm.rm.GetString("UserProfile_NormalRange")
        lb_2_2.Text = MainForm.rm.GetString("UserProfile_HighRange")

        Dim dtBG As DataTable = PublicFunction.getSoftwareSetting("MPShow")
        Dim dtBP As DataTable = PublicFunction.getSoftwareSetting("BPShow")
        Dim dtIRT As DataTable = PublicFunction.getSoftwareSetting("IRTShow")

        ' Merge appends the BP rows, then the IRT rows, to dtBG, so their order decides which row
        ' AddItems writes last.
        dtBG.Merge(dtBP)   '合併
        dtBG.Merge(dtIRT)   '合併

        'start add obj
        AddItems(dtBG)
    End Sub

    ''' <summary>
    ''' Each row's Value is a measure code. Code 7 becomes three passes with codes 11, 12 and 13.
    ''' Code 1 fills row 3, which has only an upper limit shown as "&lt; x"; every other code
    ''' overwrites row 1. For example, with rows valued 1 and 7, row 3 gets code 1, and row 1 ends
    ''' up holding code 13 and its ranges. Each control's Tag stores the code for later use.
    ''' </summary>
    Private Sub AddItems(ByVal dtMeasure As DataTable)
        Dim v, v1, m As Integer '1 or more
        For Each dr As DataRow In dtMeasure.Rows
            v = Convert.ToInt32(dr("Value").ToString)
            v1 = 1
            If v = 7 Then v1 = 3 'TG 3

            ' v1 is reset to 1 for each row, so only a row valued 7 loops more than once.
            For m = 0 To v1 - 1

                If v1 = 3 Then v = m + 11
                If v = 1 Then
                    lb_3_0.Text = dr("Display").ToString
                    lb_3_0.Tag = v.ToString

                    tb_3_2.Text = PublicFunction.getUserProfile_TargetRange(v, True)
                    tb_3_2.Tag = v.ToString
                    lb_3_1.Text = "< " & tb_3_2.Text
                    lb_3_1.Tag = v.ToString

                    lb_3_3.Text = PublicFunction.getUserSetting_Unit_Name(v)
                Else
                    lb_1_0.Text = dr("Display").ToString
                    lb_1_0.Tag = v.ToString

                    tb1_1.Text = PublicFunction.getUserProfile_TargetRange(v, False)
                    tb1_1.Tag = v.ToString
                    tb1_2.Text = PublicFunction.getUserProfile_TargetRange(v, True)
                    tb1_2.Tag = v.ToString
                    lb_1_3.Text = PublicFunction.getUserSetting_Unit_Name(v)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Builds the Name/Value pairs passed to SaveUserProfile. Text values are wrapped in single
    ''' quotes with embedded quotes doubled, while UserNo, the numbers and the target limits stay
    ''' unquoted.
    ''' </summary>
    Private Function getUserProfileParameters() As DataTable

        Dim dtResult As New DataTable
        dtResult.Columns.Add("Name", GetType(String))
        dtResult.Columns.Add("Value", GetType(String))

        With dtResult.Rows
            .Add("UserNo", PublicFunction.dr_Now_UserProfile.Item("UserNo").ToString)

            .Add("UserID", "'" & TB_UserID.Text.Trim.Replace("'", "''") & "'")
            .Add("UserName", "'" & TB_UserName.Text.Trim.Replace("'", "''") & "'")
            .Add("Birthday", "'" & PublicFunction.DateTime2String_Date(DTP_Birthday.Value) & "'")
            .Add("Gender", If(RB_Male.Checked = True, "'0'", "'1'"))

            'height & weight 
            Dim value As Double
            ' chDBValue_Height turns the display boxes back into the stored unit. Formatting "F"
            ' with en-US gives two decimals with a period whatever the UI culture, e.g. 172.5
            ' becomes "172.50".
            value = PublicFunction.chDBValue_Height(Convert.ToSingle(TB_Height.Text), Convert.ToSingle(TB_Height1.Text))
            .Add("Height", value.ToString("F", Globalization.CultureInfo.CreateSpecificCulture("en-US")))

            value = PublicFunction.chDBValue_Weight(Convert.ToSingle(TB_Weight.Text))
            .Add("Weight", value.ToString("F", Globalization.CultureInfo.CreateSpecificCulture("en-US")))

            Dim strValue As String
            '1.BG up/down
            strValue = "0.0"
            ' The Tag set by AddItems picks both the unit conversion and, through
            ' getUserProfileLoAndUp, the column name for the lower (False) or upper (True) limit.
            ' Commas are turned into periods so the value matches the en-US style used above.
            strValue = PublicFunction.ValueChangeByUnit(Convert.ToInt32(tb1_1.Tag.ToString), tb1_1.Text.ToString)
            strValue = strValue.Replace(","c, "."c)
            .Add(PublicFunction.getUserProfileLoAndUp(Convert.ToInt32(tb1_1.Tag.ToString), False), strValue)
            strValue = PublicFunction.ValueChangeByUnit(Convert.ToInt32(tb1_2.Tag.ToString), tb1_2.Text.ToString)
            strValue = strValue.Replace(","c, "."c)
            .Add(PublicFunction.getUserProfileLoAndUp(Convert.ToInt32(tb1_2.Tag.ToString), True), strValue)

            '7.TG high
            strValue = "0.0"
            .Add(PublicFunction.getUserProfileLoAndUp(Convert.ToInt32(lb_3_1.Tag.ToString), False), strValue)
            strValue = PublicFunction.ValueChangeByUnit(Convert.ToInt32(tb_3_2.Tag.ToString), tb_3_2.Text.ToString)
            strValue = strValue.Replace(","c, "."c)
            .Add(PublicFunction.getUserProfileLoAndUp(Convert.ToInt32(tb_3_2.Tag.ToString), True), strValue)
        End With

        Return dtResult
    End Function
    ''' <summary>
    ''' Each check returns before saving on failure, in this order: empty user ID, a True result
    ''' from checkUserIDExist, height, inches (only with &amp;H400), weight, target ranges, then the
    ''' decimal rule for both row-1 limits. Check_Height runs first because it rewrites TB_Height
    ''' with a rounded value, and that value is what gets saved.
    ''' </summary>
    Private Sub PB_Save_Click(sender As Object, e As EventArgs)
        If TB_UserID.Text.Trim = "" Then '基本資料不能為空白
            MessageBox.Show(MainForm.rm.GetString("Msg_NotEmpty"), MainForm.APP_Title)
            Return
        End If
        If PublicFunction.checkUserIDExist(TB_UserID.Text, False) = True Then  'user ID exist
            MessageBox.Show(MainForm.rm.GetString("Msg_UserIDExist"), MainForm.APP_Title) : Return
        End If
        If Check_Height() = False Then TB_Height.Focus() : Return
        If My.Settings.SHeightUnit = &H400 Then
            If Check_Inch() = False Then TB_Height1.Focus() : Return
        End If

        If Check_Weight() = False Then TB_Weight.Focus() : Return
        If Check_TargetSetting() = False Then Return   'msg 

        If check_intFloat(tb1_1.Text.ToString, Convert.ToInt32(tb1_1.Tag.ToString)) = False Then tb1_1.Focus() : Return
        If check_intFloat(tb1_2.Text.ToString, Convert.ToInt32(tb1_2.Tag.ToString)) = False Then tb1_2.Focus() : Return

        Dim bFlag As Boolean = False
        Dim dt As DataTable = getUserProfileParameters()
        bFlag = PublicFunction.SaveUserProfile(dt)

        ' On success the saved ID becomes My.Settings.SUserID, the target rows are rebuilt from
        ' current settings, and MainForm refreshes its displayed user name.
        If bFlag = True Then
            My.Settings.SUserID = TB_UserID.Text.Trim
            MsgBox(MainForm.rm.GetString("SoftwareSet_SaveOK"), MsgBoxStyle.OkOnly, MainForm.APP_Title)

            AdjustObj() 'Reload to re-arrange obj 
            MainForm.REflashUserName()
        Else
            MsgBox(MainForm.rm.GetString("SoftwareSet_SaveFail"), MsgBoxStyle.OkOnly, MainForm.APP_Title)
        End If
    End Sub

    ''' <summary>
    ''' Passes when IsInteger accepts strValue and either checkUnit_Decimal accepts it for measure
    ''' iMeasure or it is integral. Fails silently when IsInteger rejects strValue. MSG_Integer is
    ''' shown only for a non-integral value that the unit does not allow.
    ''' </summary>
    Private Function check_intFloat(strValue As String, iMeasure As Integer) As Boolean
        Dim bDecimalsOK As Boolean
        ' checkUnit_Decimal runs before IsInteger, so it receives the raw text whatever it
        ' contains.
        bDecimalsOK = PublicFunction.checkUnit_Decimal(strValue, iMeasure)

        Dim bNumeric As Boolean = False
        Dim bInteger As Boolean = False
        bNumeric = PublicFunction.IsInteger(strValue, bInteger)
        If bNumeric = True Then
            If bDecimalsOK = True Then Return True
            If Not bInteger Then
                MessageBox.Show(MainForm.rm.GetString("MSG_Integer"), MainForm.APP_Title) : Return False
            Else
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Checks for empty text come before each Convert.ToSingle, so those conversions never see an
    ''' empty box. The row-3 upper limit must not be negative. The row-1 limits must not be
    ''' reversed: lower 180 with upper 70 is rejected and focus goes to the lower box, while equal
    ''' limits pass.
    ''' </summary>
    Private Function Check_TargetSetting() As Boolean
        If tb1_1.Text = String.Empty Then
            MsgBox(MainForm.rm.GetString("MSG_Upper_Lower"), MsgBoxStyle.OkOnly, MainForm.APP_Title) : tb1_1.Focus() : Return False
        End If
        If tb1_2.Text = String.Empty Then
            MsgBox(MainForm.rm.GetString("MSG_Upper_Lower"), MsgBoxStyle.OkOnly, MainForm.APP_Title) : tb1_2.Focus() : Return False
        End If

        If tb_3_2.Text = String.Empty Then
            MsgBox(MainForm.rm.GetString("MSG_Upper_Lower"), MsgBoxStyle.OkOnly, MainForm.APP_Title) : tb_3_2.Focus() : Return False

        End If
        If 0 > Convert.ToSingle(tb_3_2.Text.ToString) Then
            MsgBox(MainForm.rm.GetString("MSG_Upper_Lower"), MsgBoxStyle.OkOnly, MainForm.APP_Title) : tb_3_2.Focus() : Return False
        End If

        If Convert.ToSingle(tb1_1.Text.ToString) > Convert.ToSingle(tb1_2.Text.ToString) Then
            MsgBox(MainForm.rm.GetString("MSG_Upper_Lower"), MsgBoxStyle.OkOnly, MainForm.APP_Title) : tb1_1.Focus() : Return False
        End If

        Return True
    End Function

    Private Sub TabPage1_Paint(sender As Object, e As PaintEventArgs)

    End Sub
    ''' <summary>
    ''' Returns the reversed-limits message when low is greater than high; an empty string means the
    ''' pair is in order.
    ''' </summary>
    Private Function Compare2Num(low As String, high As String) As String
        If Convert.ToSingle(low) > Convert.ToSingle(high) Then
            Return MainForm.rm.GetString("MSG_Upper_Lower")
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' The trimmed and Round4To5-rounded text is written back into the box, so the saved value is
    ''' the one the user sees. It is then parsed again with the invariant culture and must fall in 0
    ''' to 999.
    ''' </summary>
    Private Function Check_Height() As Boolean

        TB_Height.Text = TB_Height.Text.Trim
        If PublicFunction.IsNumeric(TB_Height.Text) Then
            TB_Height.Text = Convert.ToString(PublicFunction.Round4To5(Convert.ToSingle(TB_Height.Text.ToString)))
            Dim i As Double
            If Double.TryParse(TB_Height.Text, Globalization.NumberStyles.Any, System.Globalization.NumberFormatInfo.InvariantInfo, i) = False Then
                MsgBox(MainForm.rm.GetString("MSG_Numeric"), MsgBoxStyle.OkOnly, MainForm.APP_Title) : Return False
            End If
            If Not PublicFunction.CheckTypeAndRange2(TB_Height.Text, 0, 999) Then
                MsgBox(MainForm.rm.GetString("MSG_Value_0To999"), MsgBoxStyle.OkOnly, MainForm.APP_Title) : Return False
            End If
            Return True
        Else
            MsgBox(MainForm.rm.GetString("MSG_Numeric"), MsgBoxStyle.OkOnly, MainForm.APP_Title) : Return False
        End If
    End Function
    ''' <summary>
    ''' Same steps as Check_Height, applied to the inch box; the save handler only calls it under
    ''' the &amp;H400 height unit.
    ''' </summary>
    Private Function Check_Inch() As Boolean
        TB_Height1.Text = TB_Height1.Text.Trim
        If PublicFunction.IsNumeric(TB_Height1.Text) Then
            TB_Height1.Text = Convert.ToString(PublicFunction.Round4To5(Convert.ToSingle(TB_Height1.Text.ToString)))
            Dim i As Double
            If Double.TryParse(TB_Height1.Text, Globalization.NumberStyles.Any, System.Globalization.NumberFormatInfo.InvariantInfo, i) = False Then
                MsgBox(MainForm.rm.GetString("MSG_Numeric"), MsgBoxStyle.OkOnly, MainForm.APP_Title) : Return False
            End If
            If Not PublicFunction.CheckTypeAndRange2(TB_Height1.Text, 0, 999) Then '检查范围:
                MsgBox(MainForm.rm.GetString("MSG_Value_0To999"), MsgBoxStyle.OkOnly, MainForm.APP_Title) : Return False
            End If
            Return True
        Else
            MsgBox(MainForm.rm.GetString("MSG_Numeric"), MsgBoxStyle.OkOnly, MainForm.APP_Title) : Return False
        End If
    End Function
    ''' <summary>
    ''' Same steps as Check_Height, applied to the weight box in whatever unit the setting selects.
    ''' </summary>
    Private Function Check_Weight() As Boolean
        TB_Weight.Text = TB_Weight.Text.Trim
        If PublicFunction.IsNumeric(TB_Weight.Text) Then
            TB_Weight.Text = Convert.ToString(PublicFunction.Round4To5(Convert.ToSingle(TB_Weight.Text.ToString)))
            Dim i As Double
            If Double.TryParse(TB_Weight.Text, Globalization.NumberStyles.Any, System.Globalization.NumberFormatInfo.InvariantInfo, i) = False Then
                MsgBox(MainForm.rm.GetString("MSG_Numeric"), MsgBoxStyle.OkOnly, MainForm.APP_Title) : Return False
            End If
            If Not PublicFunction.CheckTypeAndRange2(TB_Weight.Text, 0, 999) Then '检查范围:
                MsgBox(MainForm.rm.GetString("MSG_Value_0To999"), MsgBoxStyle.OkOnly, MainForm.APP_Title) : Return False
            End If
            Return True
        Else
            MsgBox(MainForm.rm.GetString("MSG_Numeric"), MsgBoxStyle.OkOnly, MainForm.APP_Title) : Return False
        End If
    End Function

    ''' <summary>
    ''' Holds the text a target box had before the last key press; every box wired to these handlers
    ''' shares it.
    ''' </summary>
    Dim oldData As String = String.Empty
    ''' <summary>
    ''' Runs after each key. Empty text returns early so the user can clear and retype, and Leave
    ''' restores the old value if the box is left empty. Text that fails the numeric, 0 to 999 or
    ''' decimal check is replaced by oldData.
    ''' </summary>
    Private Sub tb1_1_KeyUp(sender As Object, e As KeyEventArgs)
        Dim bFlag As Boolean = True
        Dim strV As String = DirectCast(sender, TextBox).Text
        If strV = String.Empty Then Return

        If PublicFunction.IsNumeric(strV) Then
            Dim i As Double
            If Double.TryParse(strV, Globalization.NumberStyles.Any, Globalization.NumberFormatInfo.InvariantInfo, i) = False Then
                MessageBox.Show(MainForm.rm.GetString("MSG_Numeric"), MainForm.APP_Title) : bFlag = False
            End If

            If bFlag = True Then
                If Not PublicFunction.CheckTypeAndRange2(strV, 0, 999) Then '检查范围:
                    MessageBox.Show(MainForm.rm.GetString("MSG_Value_0To999"), MainForm.APP_Title) : bFlag = False
                End If
            End If

            If bFlag = True Then
                If check_intFloat(strV, Convert.ToInt32(DirectCast(sender, TextBox).Tag.ToString)) = False Then bFlag = False
            End If
        Else
            MessageBox.Show(MainForm.rm.GetString("MSG_Numeric"), MainForm.APP_Title) : bFlag = False
        End If

        If bFlag = False Then DirectCast(sender, TextBox).Text = oldData
    End Sub

    ''' <summary>
    ''' Captures the text before the key changes it, so KeyUp has a value to revert to.
    ''' </summary>
    Private Sub tb1_1_KeyDown(sender As Object, e As KeyEventArgs)
        oldData = DirectCast(sender, TextBox).Text
    End Sub

    ''' <summary>
    ''' The selected image shows only while the button is pressed; entering, leaving and releasing
    ''' all restore the normal image.
    ''' </summary>
    Private Sub btn_MouseDown(sender As Object, e As MouseEventArgs)
        DirectCast(sender, Button).BackgroundImage = My.Resources.MSG_Button_Select
    End Sub

    Private Sub tb1_1_Leave(sender As Object, e As EventArgs)
        If DirectCast(sender, TextBox).Text = String.Empty Then DirectCast(sender, TextBox).Text = oldData
    End Sub

    Private Sub btn_MouseEnter(sender As Object, e As EventArgs)
        DirectCast(sender, Button).BackgroundImage = My.Resources.MSG_Button
    End Sub

    Private Sub btn_MouseLeave(sender As Object, e As EventArgs)
        DirectCast(sender, Button).BackgroundImage = My.Resources.MSG_Button
    End Sub

    Private Sub btn_MouseUp(sender As Object, e As MouseEventArgs)
        DirectCast(sender, Button).BackgroundImage = My.Resources.MSG_Button
    End Sub

    ''' <summary>
    ''' Keeps the row-3 caption showing "&lt; " followed by the current upper limit as it is typed.
    ''' </summary>
    Private Sub tb_3_2_TextChanged(sender As Object, e As EventArgs)
        lb_3_1.Text = "< " & tb_3_2.Text
    End Sub

End Class
