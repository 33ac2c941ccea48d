<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.c = New System.Windows.Forms.Panel()
        Me.PA1 = New System.Windows.Forms.Panel()
        Me.lb_A1 = New System.Windows.Forms.Label()
        Me.PB_Min = New System.Windows.Forms.PictureBox()
        Me.PB_Close = New System.Windows.Forms.PictureBox()
        Me.PB2 = New System.Windows.Forms.Panel()
        Me.btn_MI2_3 = New System.Windows.Forms.Label()
        Me.btn_MI2_2 = New System.Windows.Forms.Label()
        Me.btn_MI2_1 = New System.Windows.Forms.Label()
        Me.MI2_0 = New System.Windows.Forms.Label()
        Me.PB1 = New System.Windows.Forms.Panel()
        Me.l_MI1_1 = New System.Windows.Forms.Label()
        Me.PB5 = New System.Windows.Forms.Panel()
        Me.btn_MI5_3 = New System.Windows.Forms.Label()
        Me.btn_MI5_2 = New System.Windows.Forms.Label()
        Me.btn_MI5_1 = New System.Windows.Forms.Label()
        Me.PA5 = New System.Windows.Forms.Panel()
        Me.lb_A5 = New System.Windows.Forms.Label()
        Me.PB4 = New System.Windows.Forms.Panel()
        Me.btn_MI4_3 = New System.Windows.Forms.Button()
        Me.btn_MI4_2 = New System.Windows.Forms.Button()
        Me.btn_MI4_1 = New System.Windows.Forms.Label()
        Me.MI4_0 = New System.Windows.Forms.Label()
        Me.PA4 = New System.Windows.Forms.Panel()
        Me.lb_A4 = New System.Windows.Forms.Label()
        Me.PB3 = New System.Windows.Forms.Panel()
        Me.btn_MI3_3 = New System.Windows.Forms.Button()
        Me.btn_MI3_2 = New System.Windows.Forms.Button()
        Me.btn_MI3_1 = New System.Windows.Forms.Label()
        Me.MI3_0 = New System.Windows.Forms.Label()
        Me.PA3 = New System.Windows.Forms.Panel()
        Me.lb_A3 = New System.Windows.Forms.Label()
        Me.PA2 = New System.Windows.Forms.Panel()
        Me.lb_A2 = New System.Windows.Forms.Label()
        Me.LabelPresentUserName = New System.Windows.Forms.Label()
        Me.CBox_UserName = New System.Windows.Forms.ComboBox()
        Me.Label_Version = New System.Windows.Forms.Label()
        Me.btn_AddUser = New System.Windows.Forms.Button()
        Me.btn_DelUser = New System.Windows.Forms.Button()
        Me.PB_Help = New System.Windows.Forms.PictureBox()
        Me.PA1.SuspendLayout()
        CType(Me.PB_Min, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Close, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PB2.SuspendLayout()
        Me.PB1.SuspendLayout()
        Me.PB5.SuspendLayout()
        Me.PA5.SuspendLayout()
        Me.PB4.SuspendLayout()
        Me.PA4.SuspendLayout()
        Me.PB3.SuspendLayout()
        Me.PA3.SuspendLayout()
        Me.PA2.SuspendLayout()
        CType(Me.PB_Help, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'c
        '
        Me.c.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.c.AutoScroll = True
        Me.c.BackColor = System.Drawing.Color.Transparent
        Me.c.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c.Location = New System.Drawing.Point(241, 138)
        Me.c.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.c.Name = "c"
        Me.c.Size = New System.Drawing.Size(740, 561)
        Me.c.TabIndex = 2
        '
        'PA1
        '
        Me.PA1.BackgroundImage = Global.Teldalor.My.Resources.Resources.A1
        Me.PA1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PA1.Controls.Add(Me.lb_A1)
        Me.PA1.Location = New System.Drawing.Point(43, 138)
        Me.PA1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PA1.Name = "PA1"
        Me.PA1.Size = New System.Drawing.Size(191, 109)
        Me.PA1.TabIndex = 5
        '
        'lb_A1
        '
        Me.lb_A1.AutoSize = True
        Me.lb_A1.BackColor = System.Drawing.Color.Transparent
        Me.lb_A1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_A1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.lb_A1.Location = New System.Drawing.Point(52, 72)
        Me.lb_A1.Name = "lb_A1"
        Me.lb_A1.Size = New System.Drawing.Size(78, 18)
        Me.lb_A1.TabIndex = 0
        Me.lb_A1.Text = "Download"
        '
        'PB_Min
        '
        Me.PB_Min.BackColor = System.Drawing.Color.Transparent
        Me.PB_Min.Image = Global.Teldalor.My.Resources.Resources.Button_Min
        Me.PB_Min.Location = New System.Drawing.Point(970, 13)
        Me.PB_Min.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PB_Min.Name = "PB_Min"
        Me.PB_Min.Size = New System.Drawing.Size(20, 20)
        Me.PB_Min.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Min.TabIndex = 36
        Me.PB_Min.TabStop = False
        '
        'PB_Close
        '
        Me.PB_Close.BackColor = System.Drawing.Color.Transparent
        Me.PB_Close.Image = Global.Teldalor.My.Resources.Resources.Button_Close
        Me.PB_Close.Location = New System.Drawing.Point(996, 13)
        Me.PB_Close.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PB_Close.Name = "PB_Close"
        Me.PB_Close.Size = New System.Drawing.Size(20, 20)
        Me.PB_Close.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Close.TabIndex = 35
        Me.PB_Close.TabStop = False
        '
        'PB2
        '
        Me.PB2.BackgroundImage = Global.Teldalor.My.Resources.Resources.B2
        Me.PB2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PB2.Controls.Add(Me.btn_MI2_3)
        Me.PB2.Controls.Add(Me.btn_MI2_2)
        Me.PB2.Controls.Add(Me.btn_MI2_1)
        Me.PB2.Controls.Add(Me.MI2_0)
        Me.PB2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PB2.Location = New System.Drawing.Point(43, 251)
        Me.PB2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PB2.Name = "PB2"
        Me.PB2.Size = New System.Drawing.Size(191, 109)
        Me.PB2.TabIndex = 8
        Me.PB2.Visible = False
        '
        'btn_MI2_3
        '
        Me.btn_MI2_3.BackColor = System.Drawing.Color.Transparent
        Me.btn_MI2_3.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.btn_MI2_3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.btn_MI2_3.Location = New System.Drawing.Point(43, 84)
        Me.btn_MI2_3.Name = "btn_MI2_3"
        Me.btn_MI2_3.Size = New System.Drawing.Size(136, 20)
        Me.btn_MI2_3.TabIndex = 45
        Me.btn_MI2_3.Text = "label"
        Me.btn_MI2_3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_MI2_2
        '
        Me.btn_MI2_2.BackColor = System.Drawing.Color.Transparent
        Me.btn_MI2_2.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.btn_MI2_2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.btn_MI2_2.Location = New System.Drawing.Point(44, 58)
        Me.btn_MI2_2.Name = "btn_MI2_2"
        Me.btn_MI2_2.Size = New System.Drawing.Size(136, 20)
        Me.btn_MI2_2.TabIndex = 45
        Me.btn_MI2_2.Text = "label"
        Me.btn_MI2_2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_MI2_1
        '
        Me.btn_MI2_1.BackColor = System.Drawing.Color.Transparent
        Me.btn_MI2_1.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.btn_MI2_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.btn_MI2_1.Location = New System.Drawing.Point(43, 18)
        Me.btn_MI2_1.Name = "btn_MI2_1"
        Me.btn_MI2_1.Size = New System.Drawing.Size(136, 20)
        Me.btn_MI2_1.TabIndex = 45
        Me.btn_MI2_1.Text = "label"
        Me.btn_MI2_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MI2_0
        '
        Me.MI2_0.BackColor = System.Drawing.Color.Transparent
        Me.MI2_0.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.MI2_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.MI2_0.Location = New System.Drawing.Point(44, 6)
        Me.MI2_0.Name = "MI2_0"
        Me.MI2_0.Size = New System.Drawing.Size(136, 20)
        Me.MI2_0.TabIndex = 3
        Me.MI2_0.Text = "label1"
        Me.MI2_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MI2_0.Visible = False
        '
        'PB1
        '
        Me.PB1.BackgroundImage = Global.Teldalor.My.Resources.Resources.B1
        Me.PB1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PB1.Controls.Add(Me.l_MI1_1)
        Me.PB1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PB1.Location = New System.Drawing.Point(43, 138)
        Me.PB1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PB1.Name = "PB1"
        Me.PB1.Size = New System.Drawing.Size(191, 109)
        Me.PB1.TabIndex = 6
        Me.PB1.Visible = False
        '
        'l_MI1_1
        '
        Me.l_MI1_1.BackColor = System.Drawing.Color.Transparent
        Me.l_MI1_1.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.l_MI1_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.l_MI1_1.Location = New System.Drawing.Point(43, 18)
        Me.l_MI1_1.Name = "l_MI1_1"
        Me.l_MI1_1.Size = New System.Drawing.Size(136, 25)
        Me.l_MI1_1.TabIndex = 46
        Me.l_MI1_1.Text = "label1"
        Me.l_MI1_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PB5
        '
        Me.PB5.BackgroundImage = Global.Teldalor.My.Resources.Resources.B5
        Me.PB5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PB5.Controls.Add(Me.btn_MI5_3)
        Me.PB5.Controls.Add(Me.btn_MI5_2)
        Me.PB5.Controls.Add(Me.btn_MI5_1)
        Me.PB5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PB5.Location = New System.Drawing.Point(43, 590)
        Me.PB5.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PB5.Name = "PB5"
        Me.PB5.Size = New System.Drawing.Size(191, 109)
        Me.PB5.TabIndex = 14
        Me.PB5.Visible = False
        '
        'btn_MI5_3
        '
        Me.btn_MI5_3.BackColor = System.Drawing.Color.Transparent
        Me.btn_MI5_3.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.btn_MI5_3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.btn_MI5_3.Location = New System.Drawing.Point(36, 74)
        Me.btn_MI5_3.Name = "btn_MI5_3"
        Me.btn_MI5_3.Size = New System.Drawing.Size(150, 33)
        Me.btn_MI5_3.TabIndex = 50
        Me.btn_MI5_3.Text = "label"
        Me.btn_MI5_3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_MI5_2
        '
        Me.btn_MI5_2.BackColor = System.Drawing.Color.Transparent
        Me.btn_MI5_2.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.btn_MI5_2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.btn_MI5_2.Location = New System.Drawing.Point(36, 39)
        Me.btn_MI5_2.Name = "btn_MI5_2"
        Me.btn_MI5_2.Size = New System.Drawing.Size(150, 33)
        Me.btn_MI5_2.TabIndex = 50
        Me.btn_MI5_2.Text = "label"
        Me.btn_MI5_2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_MI5_1
        '
        Me.btn_MI5_1.BackColor = System.Drawing.Color.Transparent
        Me.btn_MI5_1.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.btn_MI5_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.btn_MI5_1.Location = New System.Drawing.Point(36, 4)
        Me.btn_MI5_1.Name = "btn_MI5_1"
        Me.btn_MI5_1.Size = New System.Drawing.Size(150, 33)
        Me.btn_MI5_1.TabIndex = 50
        Me.btn_MI5_1.Text = "label"
        Me.btn_MI5_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PA5
        '
        Me.PA5.BackgroundImage = Global.Teldalor.My.Resources.Resources.A5
        Me.PA5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PA5.Controls.Add(Me.lb_A5)
        Me.PA5.Location = New System.Drawing.Point(43, 590)
        Me.PA5.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PA5.Name = "PA5"
        Me.PA5.Size = New System.Drawing.Size(191, 109)
        Me.PA5.TabIndex = 13
        '
        'lb_A5
        '
        Me.lb_A5.AutoSize = True
        Me.lb_A5.BackColor = System.Drawing.Color.Transparent
        Me.lb_A5.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_A5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.lb_A5.Location = New System.Drawing.Point(39, 67)
        Me.lb_A5.Name = "lb_A5"
        Me.lb_A5.Size = New System.Drawing.Size(49, 18)
        Me.lb_A5.TabIndex = 0
        Me.lb_A5.Text = "Setup"
        '
        'PB4
        '
        Me.PB4.BackgroundImage = Global.Teldalor.My.Resources.Resources.B4
        Me.PB4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PB4.Controls.Add(Me.btn_MI4_3)
        Me.PB4.Controls.Add(Me.btn_MI4_2)
        Me.PB4.Controls.Add(Me.btn_MI4_1)
        Me.PB4.Controls.Add(Me.MI4_0)
        Me.PB4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PB4.Location = New System.Drawing.Point(43, 477)
        Me.PB4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PB4.Name = "PB4"
        Me.PB4.Size = New System.Drawing.Size(191, 109)
        Me.PB4.TabIndex = 12
        Me.PB4.Visible = False
        '
        'btn_MI4_3
        '
        Me.btn_MI4_3.BackgroundImage = Global.Teldalor.My.Resources.Resources.MSG_Button
        Me.btn_MI4_3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_MI4_3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btn_MI4_3.ForeColor = System.Drawing.Color.White
        Me.btn_MI4_3.Location = New System.Drawing.Point(43, 84)
        Me.btn_MI4_3.Name = "btn_MI4_3"
        Me.btn_MI4_3.Size = New System.Drawing.Size(136, 20)
        Me.btn_MI4_3.TabIndex = 49
        Me.btn_MI4_3.UseVisualStyleBackColor = True
        '
        'btn_MI4_2
        '
        Me.btn_MI4_2.BackgroundImage = Global.Teldalor.My.Resources.Resources.MSG_Button
        Me.btn_MI4_2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_MI4_2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btn_MI4_2.ForeColor = System.Drawing.Color.White
        Me.btn_MI4_2.Location = New System.Drawing.Point(43, 58)
        Me.btn_MI4_2.Name = "btn_MI4_2"
        Me.btn_MI4_2.Size = New System.Drawing.Size(136, 20)
        Me.btn_MI4_2.TabIndex = 49
        Me.btn_MI4_2.UseVisualStyleBackColor = True
        '
        'btn_MI4_1
        '
        Me.btn_MI4_1.BackColor = System.Drawing.Color.Transparent
        Me.btn_MI4_1.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.btn_MI4_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.btn_MI4_1.Location = New System.Drawing.Point(43, 18)
        Me.btn_MI4_1.Name = "btn_MI4_1"
        Me.btn_MI4_1.Size = New System.Drawing.Size(136, 20)
        Me.btn_MI4_1.TabIndex = 49
        Me.btn_MI4_1.Text = "label"
        Me.btn_MI4_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MI4_0
        '
        Me.MI4_0.BackColor = System.Drawing.Color.Transparent
        Me.MI4_0.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.MI4_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.MI4_0.Location = New System.Drawing.Point(44, 6)
        Me.MI4_0.Name = "MI4_0"
        Me.MI4_0.Size = New System.Drawing.Size(136, 20)
        Me.MI4_0.TabIndex = 3
        Me.MI4_0.Text = "label1"
        Me.MI4_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MI4_0.Visible = False
        '
        'PA4
        '
        Me.PA4.BackgroundImage = Global.Teldalor.My.Resources.Resources.A4
        Me.PA4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PA4.Controls.Add(Me.lb_A4)
        Me.PA4.Location = New System.Drawing.Point(43, 477)
        Me.PA4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PA4.Name = "PA4"
        Me.PA4.Size = New System.Drawing.Size(191, 109)
        Me.PA4.TabIndex = 11
        '
        'lb_A4
        '
        Me.lb_A4.AutoSize = True
        Me.lb_A4.BackColor = System.Drawing.Color.Transparent
        Me.lb_A4.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_A4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.lb_A4.Location = New System.Drawing.Point(43, 77)
        Me.lb_A4.Name = "lb_A4"
        Me.lb_A4.Size = New System.Drawing.Size(58, 18)
        Me.lb_A4.TabIndex = 0
        Me.lb_A4.Text = "Search"
        '
        'PB3
        '
        Me.PB3.BackgroundImage = Global.Teldalor.My.Resources.Resources.B3
        Me.PB3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PB3.Controls.Add(Me.btn_MI3_3)
        Me.PB3.Controls.Add(Me.btn_MI3_2)
        Me.PB3.Controls.Add(Me.btn_MI3_1)
        Me.PB3.Controls.Add(Me.MI3_0)
        Me.PB3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PB3.Location = New System.Drawing.Point(43, 364)
        Me.PB3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PB3.Name = "PB3"
        Me.PB3.Size = New System.Drawing.Size(191, 109)
        Me.PB3.TabIndex = 10
        Me.PB3.Visible = False
        '
        'btn_MI3_3
        '
        Me.btn_MI3_3.BackgroundImage = Global.Teldalor.My.Resources.Resources.MSG_Button
        Me.btn_MI3_3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_MI3_3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btn_MI3_3.ForeColor = System.Drawing.Color.White
        Me.btn_MI3_3.Location = New System.Drawing.Point(44, 84)
        Me.btn_MI3_3.Name = "btn_MI3_3"
        Me.btn_MI3_3.Size = New System.Drawing.Size(136, 20)
        Me.btn_MI3_3.TabIndex = 48
        Me.btn_MI3_3.UseVisualStyleBackColor = True
        '
        'btn_MI3_2
        '
        Me.btn_MI3_2.BackgroundImage = Global.Teldalor.My.Resources.Resources.MSG_Button
        Me.btn_MI3_2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_MI3_2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btn_MI3_2.ForeColor = System.Drawing.Color.White
        Me.btn_MI3_2.Location = New System.Drawing.Point(44, 58)
        Me.btn_MI3_2.Name = "btn_MI3_2"
        Me.btn_MI3_2.Size = New System.Drawing.Size(136, 20)
        Me.btn_MI3_2.TabIndex = 47
        Me.btn_MI3_2.UseVisualStyleBackColor = True
        '
        'btn_MI3_1
        '
        Me.btn_MI3_1.BackColor = System.Drawing.Color.Transparent
        Me.btn_MI3_1.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.btn_MI3_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.btn_MI3_1.Location = New System.Drawing.Point(43, 18)
        Me.btn_MI3_1.Name = "btn_MI3_1"
        Me.btn_MI3_1.Size = New System.Drawing.Size(136, 20)
        Me.btn_MI3_1.TabIndex = 46
        Me.btn_MI3_1.Text = "label"
        Me.btn_MI3_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MI3_0
        '
        Me.MI3_0.BackColor = System.Drawing.Color.Transparent
        Me.MI3_0.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.MI3_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.MI3_0.Location = New System.Drawing.Point(44, 6)
        Me.MI3_0.Name = "MI3_0"
        Me.MI3_0.Size = New System.Drawing.Size(136, 20)
        Me.MI3_0.TabIndex = 3
        Me.MI3_0.Text = "label1"
        Me.MI3_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MI3_0.Visible = False
        '
        'PA3
        '
        Me.PA3.BackgroundImage = Global.Teldalor.My.Resources.Resources.A3
        Me.PA3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PA3.Controls.Add(Me.lb_A3)
        Me.PA3.Location = New System.Drawing.Point(43, 364)
        Me.PA3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PA3.Name = "PA3"
        Me.PA3.Size = New System.Drawing.Size(191, 109)
        Me.PA3.TabIndex = 9
        '
        'lb_A3
        '
        Me.lb_A3.AutoSize = True
        Me.lb_A3.BackColor = System.Drawing.Color.Transparent
        Me.lb_A3.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_A3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.lb_A3.Location = New System.Drawing.Point(52, 73)
        Me.lb_A3.Name = "lb_A3"
        Me.lb_A3.Size = New System.Drawing.Size(58, 18)
        Me.lb_A3.TabIndex = 0
        Me.lb_A3.Text = "Search"
        '
        'PA2
        '
        Me.PA2.BackgroundImage = Global.Teldalor.My.Resources.Resources.A2
        Me.PA2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PA2.Controls.Add(Me.lb_A2)
        Me.PA2.Location = New System.Drawing.Point(43, 251)
        Me.PA2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PA2.Name = "PA2"
        Me.PA2.Size = New System.Drawing.Size(191, 109)
        Me.PA2.TabIndex = 7
        '
        'lb_A2
        '
        Me.lb_A2.AutoSize = True
        Me.lb_A2.BackColor = System.Drawing.Color.Transparent
        Me.lb_A2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_A2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.lb_A2.Location = New System.Drawing.Point(52, 71)
        Me.lb_A2.Name = "lb_A2"
        Me.lb_A2.Size = New System.Drawing.Size(42, 18)
        Me.lb_A2.TabIndex = 0
        Me.lb_A2.Text = "Date"
        '
        'LabelPresentUserName
        '
        Me.LabelPresentUserName.AutoSize = True
        Me.LabelPresentUserName.BackColor = System.Drawing.Color.Transparent
        Me.LabelPresentUserName.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelPresentUserName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.LabelPresentUserName.Location = New System.Drawing.Point(392, 39)
        Me.LabelPresentUserName.Name = "LabelPresentUserName"
        Me.LabelPresentUserName.Size = New System.Drawing.Size(78, 24)
        Me.LabelPresentUserName.TabIndex = 38
        Me.LabelPresentUserName.Text = "user ID"
        '
        'CBox_UserName
        '
        Me.CBox_UserName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBox_UserName.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBox_UserName.FormattingEnabled = True
        Me.CBox_UserName.Location = New System.Drawing.Point(571, 37)
        Me.CBox_UserName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CBox_UserName.Name = "CBox_UserName"
        Me.CBox_UserName.Size = New System.Drawing.Size(216, 30)
        Me.CBox_UserName.TabIndex = 39
        '
        'Label_Version
        '
        Me.Label_Version.BackColor = System.Drawing.Color.Transparent
        Me.Label_Version.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Version.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label_Version.Location = New System.Drawing.Point(145, 104)
        Me.Label_Version.Name = "Label_Version"
        Me.Label_Version.Size = New System.Drawing.Size(60, 28)
        Me.Label_Version.TabIndex = 40
        Me.Label_Version.Text = "VER : 3.16"
        Me.Label_Version.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label_Version.Visible = False
        '
        'btn_AddUser
        '
        Me.btn_AddUser.BackColor = System.Drawing.Color.Transparent
        Me.btn_AddUser.BackgroundImage = Global.Teldalor.My.Resources.Resources.MSG_Button
        Me.btn_AddUser.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_AddUser.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(56, Byte), Integer))
        Me.btn_AddUser.FlatAppearance.BorderSize = 0
        Me.btn_AddUser.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_AddUser.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.btn_AddUser.ForeColor = System.Drawing.Color.White
        Me.btn_AddUser.Location = New System.Drawing.Point(492, 75)
        Me.btn_AddUser.Name = "btn_AddUser"
        Me.btn_AddUser.Size = New System.Drawing.Size(160, 23)
        Me.btn_AddUser.TabIndex = 43
        Me.btn_AddUser.Text = "Add user"
        Me.btn_AddUser.UseVisualStyleBackColor = False
        '
        'btn_DelUser
        '
        Me.btn_DelUser.BackColor = System.Drawing.Color.Transparent
        Me.btn_DelUser.BackgroundImage = Global.Teldalor.My.Resources.Resources.MSG_Button
        Me.btn_DelUser.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_DelUser.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(56, Byte), Integer))
        Me.btn_DelUser.FlatAppearance.BorderSize = 0
        Me.btn_DelUser.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_DelUser.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.btn_DelUser.ForeColor = System.Drawing.Color.White
        Me.btn_DelUser.Location = New System.Drawing.Point(662, 75)
        Me.btn_DelUser.Name = "btn_DelUser"
        Me.btn_DelUser.Size = New System.Drawing.Size(160, 23)
        Me.btn_DelUser.TabIndex = 43
        Me.btn_DelUser.Text = "Delete user"
        Me.btn_DelUser.UseVisualStyleBackColor = False
        '
        'PB_Help
        '
        Me.PB_Help.BackColor = System.Drawing.Color.Transparent
        Me.PB_Help.Image = Global.Teldalor.My.Resources.Resources.Button_faq
        Me.PB_Help.Location = New System.Drawing.Point(944, 13)
        Me.PB_Help.Name = "PB_Help"
        Me.PB_Help.Size = New System.Drawing.Size(20, 20)
        Me.PB_Help.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Help.TabIndex = 44
        Me.PB_Help.TabStop = False
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.Teldalor.My.Resources.Resources.MainForm
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1024, 730)
        Me.Controls.Add(Me.PB_Help)
        Me.Controls.Add(Me.btn_DelUser)
        Me.Controls.Add(Me.btn_AddUser)
        Me.Controls.Add(Me.Label_Version)
        Me.Controls.Add(Me.CBox_UserName)
        Me.Controls.Add(Me.LabelPresentUserName)
        Me.Controls.Add(Me.PB_Min)
        Me.Controls.Add(Me.PB_Close)
        Me.Controls.Add(Me.c)
        Me.Controls.Add(Me.PB1)
        Me.Controls.Add(Me.PB2)
        Me.Controls.Add(Me.PB3)
        Me.Controls.Add(Me.PB4)
        Me.Controls.Add(Me.PB5)
        Me.Controls.Add(Me.PA1)
        Me.Controls.Add(Me.PA2)
        Me.Controls.Add(Me.PA3)
        Me.Controls.Add(Me.PA4)
        Me.Controls.Add(Me.PA5)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.White
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "OBLETEC Diabetes Management System BLE"
        Me.TransparencyKey = System.Drawing.Color.Yellow
        Me.PA1.ResumeLayout(False)
        Me.PA1.PerformLayout()
        CType(Me.PB_Min, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Close, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PB2.ResumeLayout(False)
        Me.PB1.ResumeLayout(False)
        Me.PB5.ResumeLayout(False)
        Me.PA5.ResumeLayout(False)
        Me.PA5.PerformLayout()
        Me.PB4.ResumeLayout(False)
        Me.PA4.ResumeLayout(False)
        Me.PA4.PerformLayout()
        Me.PB3.ResumeLayout(False)
        Me.PA3.ResumeLayout(False)
        Me.PA3.PerformLayout()
        Me.PA2.ResumeLayout(False)
        Me.PA2.PerformLayout()
        CType(Me.PB_Help, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents c As System.Windows.Forms.Panel
    Friend WithEvents PA1 As System.Windows.Forms.Panel
    Friend WithEvents PB1 As System.Windows.Forms.Panel
    Friend WithEvents PA2 As System.Windows.Forms.Panel
    Friend WithEvents PB2 As System.Windows.Forms.Panel
    Friend WithEvents PA3 As System.Windows.Forms.Panel
    Friend WithEvents PB3 As System.Windows.Forms.Panel
    Friend WithEvents PA4 As System.Windows.Forms.Panel
    Friend WithEvents PB4 As System.Windows.Forms.Panel
    Friend WithEvents PA5 As System.Windows.Forms.Panel
    Friend WithEvents PB5 As System.Windows.Forms.Panel
    Friend WithEvents PB_Close As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Min As System.Windows.Forms.PictureBox
    Friend WithEvents LabelPresentUserName As System.Windows.Forms.Label
    Friend WithEvents CBox_UserName As System.Windows.Forms.ComboBox
    Friend WithEvents Label_Version As System.Windows.Forms.Label
    Private WithEvents MI2_0 As System.Windows.Forms.Label
    Private WithEvents MI3_0 As System.Windows.Forms.Label
    Private WithEvents MI4_0 As System.Windows.Forms.Label
    Private WithEvents btn_AddUser As System.Windows.Forms.Button
    Private WithEvents btn_DelUser As System.Windows.Forms.Button
    Private WithEvents btn_MI2_3 As System.Windows.Forms.Label
    Private WithEvents btn_MI2_2 As System.Windows.Forms.Label
    Private WithEvents btn_MI2_1 As System.Windows.Forms.Label
    Private WithEvents btn_MI4_3 As System.Windows.Forms.Button
    Private WithEvents btn_MI4_2 As System.Windows.Forms.Button
    Private WithEvents btn_MI4_1 As System.Windows.Forms.Label
    Private WithEvents btn_MI3_3 As System.Windows.Forms.Button
    Private WithEvents btn_MI3_2 As System.Windows.Forms.Button
    Private WithEvents btn_MI3_1 As System.Windows.Forms.Label
    Private WithEvents btn_MI5_3 As System.Windows.Forms.Label
    Private WithEvents btn_MI5_2 As System.Windows.Forms.Label
    Private WithEvents btn_MI5_1 As System.Windows.Forms.Label
    Private WithEvents lb_A1 As System.Windows.Forms.Label
    Private WithEvents lb_A2 As System.Windows.Forms.Label
    Private WithEvents lb_A5 As System.Windows.Forms.Label
    Private WithEvents lb_A4 As System.Windows.Forms.Label
    Private WithEvents lb_A3 As System.Windows.Forms.Label
    Private WithEvents l_MI1_1 As System.Windows.Forms.Label
    Private WithEvents PB_Help As System.Windows.Forms.PictureBox

End Class
