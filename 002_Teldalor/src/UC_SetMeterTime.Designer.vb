<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_SetMeterTime
    Inherits System.Windows.Forms.UserControl

    'UserControl 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.panel1 = New System.Windows.Forms.Panel()
        Me.btn_Back = New System.Windows.Forms.Button()
        Me.btn_Next = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.Panel()
        Me.RB_SysTime = New System.Windows.Forms.RadioButton()
        Me.RB_SetTime = New System.Windows.Forms.RadioButton()
        Me.DTP_Date = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DTP_Time = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tb_MSG = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TT_MeterSet = New System.Windows.Forms.ToolTip(Me.components)
        Me.panel1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'panel1
        '
        Me.panel1.BackColor = System.Drawing.Color.Transparent
        Me.panel1.Controls.Add(Me.btn_Back)
        Me.panel1.Controls.Add(Me.btn_Next)
        Me.panel1.Controls.Add(Me.GroupBox3)
        Me.panel1.Controls.Add(Me.tb_MSG)
        Me.panel1.Controls.Add(Me.Label2)
        Me.panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panel1.Location = New System.Drawing.Point(0, 0)
        Me.panel1.Name = "panel1"
        Me.panel1.Size = New System.Drawing.Size(704, 518)
        Me.panel1.TabIndex = 0
        '
        'btn_Back
        '
        Me.btn_Back.BackgroundImage = Global.Teldalor.My.Resources.Resources.MSG_Button
        Me.btn_Back.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_Back.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(56, Byte), Integer))
        Me.btn_Back.FlatAppearance.BorderSize = 0
        Me.btn_Back.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_Back.ForeColor = System.Drawing.Color.White
        Me.btn_Back.Location = New System.Drawing.Point(453, 468)
        Me.btn_Back.Name = "btn_Back"
        Me.btn_Back.Size = New System.Drawing.Size(116, 23)
        Me.btn_Back.TabIndex = 44
        Me.btn_Back.Text = "Back"
        Me.btn_Back.UseVisualStyleBackColor = True
        '
        'btn_Next
        '
        Me.btn_Next.BackgroundImage = Global.Teldalor.My.Resources.Resources.MSG_Button
        Me.btn_Next.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_Next.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(56, Byte), Integer))
        Me.btn_Next.FlatAppearance.BorderSize = 0
        Me.btn_Next.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_Next.ForeColor = System.Drawing.Color.White
        Me.btn_Next.Location = New System.Drawing.Point(575, 468)
        Me.btn_Next.Name = "btn_Next"
        Me.btn_Next.Size = New System.Drawing.Size(116, 23)
        Me.btn_Next.TabIndex = 44
        Me.btn_Next.Text = "Next"
        Me.btn_Next.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RB_SysTime)
        Me.GroupBox3.Controls.Add(Me.RB_SetTime)
        Me.GroupBox3.Controls.Add(Me.DTP_Date)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.DTP_Time)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Location = New System.Drawing.Point(21, 160)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(643, 190)
        Me.GroupBox3.TabIndex = 14
        '
        'RB_SysTime
        '
        Me.RB_SysTime.AutoSize = True
        Me.RB_SysTime.Checked = True
        Me.RB_SysTime.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_SysTime.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.RB_SysTime.Location = New System.Drawing.Point(25, 26)
        Me.RB_SysTime.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RB_SysTime.Name = "RB_SysTime"
        Me.RB_SysTime.Size = New System.Drawing.Size(69, 20)
        Me.RB_SysTime.TabIndex = 0
        Me.RB_SysTime.TabStop = True
        Me.RB_SysTime.Text = "system"
        Me.RB_SysTime.UseVisualStyleBackColor = True
        '
        'RB_SetTime
        '
        Me.RB_SetTime.AutoSize = True
        Me.RB_SetTime.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_SetTime.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.RB_SetTime.Location = New System.Drawing.Point(25, 61)
        Me.RB_SetTime.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RB_SetTime.Name = "RB_SetTime"
        Me.RB_SetTime.Size = New System.Drawing.Size(65, 20)
        Me.RB_SetTime.TabIndex = 1
        Me.RB_SetTime.Text = "setting"
        Me.RB_SetTime.UseVisualStyleBackColor = True
        '
        'DTP_Date
        '
        Me.DTP_Date.Enabled = False
        Me.DTP_Date.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DTP_Date.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTP_Date.Location = New System.Drawing.Point(128, 98)
        Me.DTP_Date.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DTP_Date.Name = "DTP_Date"
        Me.DTP_Date.ShowUpDown = True
        Me.DTP_Date.Size = New System.Drawing.Size(146, 22)
        Me.DTP_Date.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(41, 142)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 16)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Label4"
        '
        'DTP_Time
        '
        Me.DTP_Time.CustomFormat = "tt HH:mm"
        Me.DTP_Time.Enabled = False
        Me.DTP_Time.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DTP_Time.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTP_Time.Location = New System.Drawing.Point(128, 139)
        Me.DTP_Time.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DTP_Time.Name = "DTP_Time"
        Me.DTP_Time.ShowUpDown = True
        Me.DTP_Time.Size = New System.Drawing.Size(146, 22)
        Me.DTP_Time.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(41, 101)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 16)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Label3"
        '
        'tb_MSG
        '
        Me.tb_MSG.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_MSG.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.tb_MSG.Location = New System.Drawing.Point(26, 88)
        Me.tb_MSG.Name = "tb_MSG"
        Me.tb_MSG.Size = New System.Drawing.Size(638, 55)
        Me.tb_MSG.TabIndex = 7
        Me.tb_MSG.Text = "text4"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(56, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(21, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(113, 37)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Step 2"
        '
        'UC_SetMeterTime
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.panel1)
        Me.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "UC_SetMeterTime"
        Me.Size = New System.Drawing.Size(704, 518)
        Me.panel1.ResumeLayout(False)
        Me.panel1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tb_MSG As System.Windows.Forms.Label
    Friend WithEvents RB_SysTime As System.Windows.Forms.RadioButton
    Friend WithEvents RB_SetTime As System.Windows.Forms.RadioButton
    Friend WithEvents DTP_Date As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DTP_Time As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents TT_MeterSet As System.Windows.Forms.ToolTip
    Private WithEvents btn_Next As System.Windows.Forms.Button
    Private WithEvents btn_Back As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.Panel

End Class
