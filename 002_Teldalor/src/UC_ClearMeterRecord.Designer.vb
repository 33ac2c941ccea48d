Partial Class UC_ClearMeterRecord
    Inherits System.Windows.Forms.UserControl

    'UserControl 覆寫 Dispose 以清除元件清單。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 下列為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.panel1 = New System.Windows.Forms.Panel()
        Me.btn_Back = New System.Windows.Forms.Button()
        Me.btn_Next = New System.Windows.Forms.Button()
        Me.lb_MSG = New System.Windows.Forms.Label()
        Me.lb_Title = New System.Windows.Forms.Label()
        Me.TT_MeterSet = New System.Windows.Forms.ToolTip(Me.components)
        Me.panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'panel1
        '
        Me.panel1.BackColor = System.Drawing.Color.Transparent
        Me.panel1.Controls.Add(Me.btn_Back)
        Me.panel1.Controls.Add(Me.btn_Next)
        Me.panel1.Controls.Add(Me.lb_MSG)
        Me.panel1.Controls.Add(Me.lb_Title)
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
        Me.btn_Back.Location = New System.Drawing.Point(439, 468)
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
        Me.btn_Next.Location = New System.Drawing.Point(570, 468)
        Me.btn_Next.Name = "btn_Next"
        Me.btn_Next.Size = New System.Drawing.Size(116, 23)
        Me.btn_Next.TabIndex = 44
        Me.btn_Next.Text = "Next"
        Me.btn_Next.UseVisualStyleBackColor = True
        '
        'lb_MSG
        '
        Me.lb_MSG.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_MSG.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.lb_MSG.Location = New System.Drawing.Point(21, 88)
        Me.lb_MSG.Name = "lb_MSG"
        Me.lb_MSG.Size = New System.Drawing.Size(638, 127)
        Me.lb_MSG.TabIndex = 8
        Me.lb_MSG.Text = "text4"
        '
        'lb_Title
        '
        Me.lb_Title.AutoSize = True
        Me.lb_Title.Font = New System.Drawing.Font("Arial", 24.0!, System.Drawing.FontStyle.Bold)
        Me.lb_Title.ForeColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(56, Byte), Integer))
        Me.lb_Title.Location = New System.Drawing.Point(17, 30)
        Me.lb_Title.Name = "lb_Title"
        Me.lb_Title.Size = New System.Drawing.Size(104, 37)
        Me.lb_Title.TabIndex = 6
        Me.lb_Title.Text = "Step2"
        '
        'UC_ClearMeterRecord
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.panel1)
        Me.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "UC_ClearMeterRecord"
        Me.Size = New System.Drawing.Size(704, 518)
        Me.panel1.ResumeLayout(False)
        Me.panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents panel1 As System.Windows.Forms.Panel
    Friend WithEvents lb_Title As System.Windows.Forms.Label
    Friend WithEvents lb_MSG As System.Windows.Forms.Label
    Private WithEvents TT_MeterSet As System.Windows.Forms.ToolTip
    Private WithEvents btn_Back As System.Windows.Forms.Button
    Private WithEvents btn_Next As System.Windows.Forms.Button

End Class
