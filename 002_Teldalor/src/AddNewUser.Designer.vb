<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddNewUser
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序。
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.panel1 = New System.Windows.Forms.Panel()
        Me.label0 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TB_UserID = New System.Windows.Forms.TextBox()
        Me.TB_UserName = New System.Windows.Forms.TextBox()
        Me.DTP_Birthday = New System.Windows.Forms.DateTimePicker()
        Me.RB_Male = New System.Windows.Forms.RadioButton()
        Me.RB_Female = New System.Windows.Forms.RadioButton()
        Me.TB_Height = New System.Windows.Forms.TextBox()
        Me.TB_Height1 = New System.Windows.Forms.TextBox()
        Me.TB_Weight = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'panel1
        '
        Me.panel1.BackColor = System.Drawing.SystemColors.Window
        Me.panel1.Controls.Add(Me.label0)
        Me.panel1.Controls.Add(Me.Label1)
        Me.panel1.Controls.Add(Me.TB_UserID)
        Me.panel1.Controls.Add(Me.Label2)
        Me.panel1.Controls.Add(Me.TB_UserName)
        Me.panel1.Controls.Add(Me.Label3)
        Me.panel1.Controls.Add(Me.DTP_Birthday)
        Me.panel1.Controls.Add(Me.Label4)
        Me.panel1.Controls.Add(Me.RB_Male)
        Me.panel1.Controls.Add(Me.RB_Female)
        Me.panel1.Controls.Add(Me.Label5)
        Me.panel1.Controls.Add(Me.TB_Height)
        Me.panel1.Controls.Add(Me.Label21)
        Me.panel1.Controls.Add(Me.TB_Height1)
        Me.panel1.Controls.Add(Me.Label22)
        Me.panel1.Controls.Add(Me.Label6)
        Me.panel1.Controls.Add(Me.TB_Weight)
        Me.panel1.Controls.Add(Me.Label23)
        Me.panel1.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.panel1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.panel1.Location = New System.Drawing.Point(25, 130)
        Me.panel1.Name = "panel1"
        Me.panel1.Size = New System.Drawing.Size(650, 300)
        Me.panel1.TabIndex = 20
        '
        'label0
        '
        Me.label0.AutoSize = True
        Me.label0.Location = New System.Drawing.Point(52, 10)
        Me.label0.Name = "label0"
        Me.label0.Size = New System.Drawing.Size(42, 16)
        Me.label0.TabIndex = 22
        Me.label0.Text = "label0"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(52, 53)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 19)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Label1"
        '
        'TB_UserID
        '
        Me.TB_UserID.Location = New System.Drawing.Point(260, 50)
        Me.TB_UserID.MaxLength = 20
        Me.TB_UserID.Name = "TB_UserID"
        Me.TB_UserID.Size = New System.Drawing.Size(212, 26)
        Me.TB_UserID.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(52, 93)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 19)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Label2"
        '
        'TB_UserName
        '
        Me.TB_UserName.Location = New System.Drawing.Point(260, 90)
        Me.TB_UserName.MaxLength = 50
        Me.TB_UserName.Name = "TB_UserName"
        Me.TB_UserName.Size = New System.Drawing.Size(212, 26)
        Me.TB_UserName.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(52, 133)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 19)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Label3"
        '
        'DTP_Birthday
        '
        Me.DTP_Birthday.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTP_Birthday.Location = New System.Drawing.Point(260, 130)
        Me.DTP_Birthday.Name = "DTP_Birthday"
        Me.DTP_Birthday.Size = New System.Drawing.Size(212, 26)
        Me.DTP_Birthday.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(52, 173)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 19)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Label4"
        '
        'RB_Male
        '
        Me.RB_Male.AutoSize = True
        Me.RB_Male.Checked = True
        Me.RB_Male.Location = New System.Drawing.Point(260, 171)
        Me.RB_Male.Name = "RB_Male"
        Me.RB_Male.Size = New System.Drawing.Size(43, 23)
        Me.RB_Male.TabIndex = 3
        Me.RB_Male.TabStop = True
        Me.RB_Male.Text = "M"
        Me.RB_Male.UseVisualStyleBackColor = True
        '
        'RB_Female
        '
        Me.RB_Female.AutoSize = True
        Me.RB_Female.Location = New System.Drawing.Point(400, 171)
        Me.RB_Female.Name = "RB_Female"
        Me.RB_Female.Size = New System.Drawing.Size(40, 23)
        Me.RB_Female.TabIndex = 4
        Me.RB_Female.Text = "F"
        Me.RB_Female.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(52, 213)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 19)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Label5"
        '
        'TB_Height
        '
        Me.TB_Height.Location = New System.Drawing.Point(260, 210)
        Me.TB_Height.MaxLength = 6
        Me.TB_Height.Name = "TB_Height"
        Me.TB_Height.Size = New System.Drawing.Size(75, 26)
        Me.TB_Height.TabIndex = 5
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(341, 213)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(66, 19)
        Me.Label21.TabIndex = 21
        Me.Label21.Text = "Label21"
        '
        'TB_Height1
        '
        Me.TB_Height1.Location = New System.Drawing.Point(430, 210)
        Me.TB_Height1.MaxLength = 6
        Me.TB_Height1.Name = "TB_Height1"
        Me.TB_Height1.Size = New System.Drawing.Size(75, 26)
        Me.TB_Height1.TabIndex = 6
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(511, 213)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(66, 19)
        Me.Label22.TabIndex = 22
        Me.Label22.Text = "Label22"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(52, 253)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(57, 19)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "Label6"
        '
        'TB_Weight
        '
        Me.TB_Weight.Location = New System.Drawing.Point(260, 250)
        Me.TB_Weight.MaxLength = 6
        Me.TB_Weight.Name = "TB_Weight"
        Me.TB_Weight.Size = New System.Drawing.Size(75, 26)
        Me.TB_Weight.TabIndex = 7
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(341, 253)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(66, 19)
        Me.Label23.TabIndex = 23
        Me.Label23.Text = "Label23"
        '
        'btn_Save
        '
        Me.btn_Save.BackColor = System.Drawing.Color.Transparent
        Me.btn_Save.BackgroundImage = Global.Teldalor.My.Resources.Resources.MSG_Button
        Me.btn_Save.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_Save.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(56, Byte), Integer))
        Me.btn_Save.FlatAppearance.BorderSize = 0
        Me.btn_Save.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_Save.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.btn_Save.ForeColor = System.Drawing.Color.White
        Me.btn_Save.Location = New System.Drawing.Point(433, 455)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(116, 23)
        Me.btn_Save.TabIndex = 8
        Me.btn_Save.Text = "Save"
        Me.btn_Save.UseVisualStyleBackColor = False
        '
        'btn_Cancel
        '
        Me.btn_Cancel.BackColor = System.Drawing.Color.Transparent
        Me.btn_Cancel.BackgroundImage = Global.Teldalor.My.Resources.Resources.MSG_Button
        Me.btn_Cancel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_Cancel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(56, Byte), Integer))
        Me.btn_Cancel.FlatAppearance.BorderSize = 0
        Me.btn_Cancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_Cancel.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.btn_Cancel.ForeColor = System.Drawing.Color.White
        Me.btn_Cancel.Location = New System.Drawing.Point(555, 455)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(116, 23)
        Me.btn_Cancel.TabIndex = 9
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = False
        '
        'AddNewUser
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackgroundImage = Global.Teldalor.My.Resources.Resources.pop_window
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(700, 525)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_Save)
        Me.Controls.Add(Me.panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "AddNewUser"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.TransparencyKey = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(146, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.panel1.ResumeLayout(False)
        Me.panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private panel1 As System.Windows.Forms.Panel
    Private label0 As System.Windows.Forms.Label
    Friend Label1 As System.Windows.Forms.Label
    Friend Label2 As System.Windows.Forms.Label
    Friend Label3 As System.Windows.Forms.Label
    Friend Label4 As System.Windows.Forms.Label
    Friend Label5 As System.Windows.Forms.Label
    Friend Label6 As System.Windows.Forms.Label
    Friend TB_UserID As System.Windows.Forms.TextBox
    Friend TB_UserName As System.Windows.Forms.TextBox
    Friend DTP_Birthday As System.Windows.Forms.DateTimePicker
    Friend RB_Male As System.Windows.Forms.RadioButton
    Friend RB_Female As System.Windows.Forms.RadioButton
    Friend TB_Height As System.Windows.Forms.TextBox
    Friend TB_Height1 As System.Windows.Forms.TextBox
    Friend TB_Weight As System.Windows.Forms.TextBox
    Friend Label21 As System.Windows.Forms.Label
    Friend Label22 As System.Windows.Forms.Label
    Friend Label23 As System.Windows.Forms.Label
    Private WithEvents btn_Save As System.Windows.Forms.Button
    Private WithEvents btn_Cancel As System.Windows.Forms.Button
End Class
