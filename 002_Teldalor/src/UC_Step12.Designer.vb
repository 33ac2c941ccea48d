<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_Step12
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
        Me.btn_Next = New System.Windows.Forms.Button()
        Me.label_err = New System.Windows.Forms.Label()
        Me.panel2 = New System.Windows.Forms.Panel()
        Me.Lab_Step2 = New System.Windows.Forms.Label()
        Me.Lab_Step1 = New System.Windows.Forms.Label()
        Me.Label_Step1 = New System.Windows.Forms.Label()
        Me.toolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'panel1
        '
        Me.panel1.BackColor = System.Drawing.Color.Transparent
        Me.panel1.Controls.Add(Me.btn_Next)
        Me.panel1.Controls.Add(Me.label_err)
        Me.panel1.Controls.Add(Me.panel2)
        Me.panel1.Controls.Add(Me.Lab_Step2)
        Me.panel1.Controls.Add(Me.Lab_Step1)
        Me.panel1.Controls.Add(Me.Label_Step1)
        Me.panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panel1.Location = New System.Drawing.Point(0, 0)
        Me.panel1.Name = "panel1"
        Me.panel1.Size = New System.Drawing.Size(704, 518)
        Me.panel1.TabIndex = 0
        '
        'btn_Next
        '
        Me.btn_Next.BackgroundImage = Global.Teldalor.My.Resources.Resources.MSG_Button
        Me.btn_Next.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_Next.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(56, Byte), Integer))
        Me.btn_Next.FlatAppearance.BorderSize = 0
        Me.btn_Next.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_Next.ForeColor = System.Drawing.Color.White
        Me.btn_Next.Location = New System.Drawing.Point(548, 462)
        Me.btn_Next.Name = "btn_Next"
        Me.btn_Next.Size = New System.Drawing.Size(136, 25)
        Me.btn_Next.TabIndex = 51
        Me.btn_Next.Text = "Next"
        Me.btn_Next.UseVisualStyleBackColor = True
        AddHandler Me.btn_Next.Click, AddressOf Me.PB_Next_Click
        AddHandler Me.btn_Next.MouseDown, AddressOf Me.btn_Next_MouseDown
        AddHandler Me.btn_Next.MouseEnter, AddressOf Me.btn_Next_MouseEnter
        AddHandler Me.btn_Next.MouseLeave, AddressOf Me.btn_Next_MouseLeave
        AddHandler Me.btn_Next.MouseUp, AddressOf Me.btn_Next_MouseUp
        '
        'label_err
        '
        Me.label_err.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_err.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.label_err.Location = New System.Drawing.Point(71, 345)
        Me.label_err.Name = "label_err"
        Me.label_err.Size = New System.Drawing.Size(316, 101)
        Me.label_err.TabIndex = 12
        Me.label_err.Text = "label8"
        Me.label_err.Visible = False
        '
        'panel2
        '
        Me.panel2.BackColor = System.Drawing.Color.Chartreuse
        Me.panel2.Location = New System.Drawing.Point(92, 198)
        Me.panel2.Name = "panel2"
        Me.panel2.Size = New System.Drawing.Size(419, 144)
        Me.panel2.TabIndex = 8
        Me.panel2.Visible = False
        '
        'Lab_Step2
        '
        Me.Lab_Step2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lab_Step2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.Lab_Step2.Location = New System.Drawing.Point(71, 158)
        Me.Lab_Step2.Name = "Lab_Step2"
        Me.Lab_Step2.Size = New System.Drawing.Size(558, 37)
        Me.Lab_Step2.TabIndex = 7
        Me.Lab_Step2.Text = "Label5"
        '
        'Lab_Step1
        '
        Me.Lab_Step1.BackColor = System.Drawing.Color.Transparent
        Me.Lab_Step1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lab_Step1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.Lab_Step1.Location = New System.Drawing.Point(71, 80)
        Me.Lab_Step1.Name = "Lab_Step1"
        Me.Lab_Step1.Size = New System.Drawing.Size(558, 49)
        Me.Lab_Step1.TabIndex = 5
        Me.Lab_Step1.Text = "text4"
        '
        'Label_Step1
        '
        Me.Label_Step1.AutoSize = True
        Me.Label_Step1.BackColor = System.Drawing.Color.Transparent
        Me.Label_Step1.Font = New System.Drawing.Font("Arial", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Step1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(56, Byte), Integer))
        Me.Label_Step1.Location = New System.Drawing.Point(14, 15)
        Me.Label_Step1.Name = "Label_Step1"
        Me.Label_Step1.Size = New System.Drawing.Size(113, 37)
        Me.Label_Step1.TabIndex = 1
        Me.Label_Step1.Text = "Step 1"
        '
        'UC_Step12
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.panel1)
        Me.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.Name = "UC_Step12"
        Me.Size = New System.Drawing.Size(704, 518)
        AddHandler Load, AddressOf Me.UC_Step12_Load
        Me.panel1.ResumeLayout(False)
        Me.panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Private panel1 As System.Windows.Forms.Panel

    Private panel2 As System.Windows.Forms.Panel
    Friend Lab_Step2 As System.Windows.Forms.Label
    Friend Lab_Step1 As System.Windows.Forms.Label
    Friend label_err As System.Windows.Forms.Label
    Friend Label_Step1 As System.Windows.Forms.Label
    Friend toolTip1 As System.Windows.Forms.ToolTip
    Private btn_Next As System.Windows.Forms.Button
End Class
