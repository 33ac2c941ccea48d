<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserProfile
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
        Me.TB_UserID = New System.Windows.Forms.TextBox()
        Me.TB_UserName = New System.Windows.Forms.TextBox()
        Me.TB_Height = New System.Windows.Forms.TextBox()
        Me.DTP_Birthday = New System.Windows.Forms.DateTimePicker()
        Me.RB_Male = New System.Windows.Forms.RadioButton()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.tableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.lb_2_0 = New System.Windows.Forms.Label()
        Me.lb_3_0 = New System.Windows.Forms.Label()
        Me.lb_2_1 = New System.Windows.Forms.Label()
        Me.lb_3_1 = New System.Windows.Forms.Label()
        Me.lb_2_2 = New System.Windows.Forms.Label()
        Me.splitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.label7 = New System.Windows.Forms.Label()
        Me.tb_3_2 = New System.Windows.Forms.TextBox()
        Me.lb_2_3 = New System.Windows.Forms.Label()
        Me.lb_3_3 = New System.Windows.Forms.Label()
        Me.tableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lb_0_1 = New System.Windows.Forms.Label()
        Me.lb_0_0 = New System.Windows.Forms.Label()
        Me.lb_0_2 = New System.Windows.Forms.Label()
        Me.lb_1_0 = New System.Windows.Forms.Label()
        Me.lb_1_3 = New System.Windows.Forms.Label()
        Me.tb1_2 = New System.Windows.Forms.TextBox()
        Me.lb_0_3 = New System.Windows.Forms.Label()
        Me.tb1_1 = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TB_Weight = New System.Windows.Forms.TextBox()
        Me.TB_Height1 = New System.Windows.Forms.TextBox()
        Me.RB_Female = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TT_UserProfile = New System.Windows.Forms.ToolTip(Me.components)
        Me.btn_save = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.tableLayoutPanel2.SuspendLayout()
        CType(Me.splitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitContainer1.Panel1.SuspendLayout()
        Me.splitContainer1.Panel2.SuspendLayout()
        Me.splitContainer1.SuspendLayout()
        Me.tableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TB_UserID
        '
        Me.TB_UserID.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_UserID.Location = New System.Drawing.Point(312, 27)
        Me.TB_UserID.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TB_UserID.MaxLength = 20
        Me.TB_UserID.Name = "TB_UserID"
        Me.TB_UserID.Size = New System.Drawing.Size(212, 26)
        Me.TB_UserID.TabIndex = 0
        '
        'TB_UserName
        '
        Me.TB_UserName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_UserName.Location = New System.Drawing.Point(312, 71)
        Me.TB_UserName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TB_UserName.MaxLength = 50
        Me.TB_UserName.Name = "TB_UserName"
        Me.TB_UserName.Size = New System.Drawing.Size(212, 26)
        Me.TB_UserName.TabIndex = 1
        '
        'TB_Height
        '
        Me.TB_Height.BackColor = System.Drawing.SystemColors.Window
        Me.TB_Height.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_Height.ForeColor = System.Drawing.Color.Black
        Me.TB_Height.Location = New System.Drawing.Point(312, 203)
        Me.TB_Height.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TB_Height.MaxLength = 6
        Me.TB_Height.Name = "TB_Height"
        Me.TB_Height.Size = New System.Drawing.Size(75, 26)
        Me.TB_Height.TabIndex = 4
        '
        'DTP_Birthday
        '
        Me.DTP_Birthday.CalendarFont = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DTP_Birthday.CustomFormat = "d"
        Me.DTP_Birthday.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DTP_Birthday.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTP_Birthday.Location = New System.Drawing.Point(312, 115)
        Me.DTP_Birthday.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DTP_Birthday.Name = "DTP_Birthday"
        Me.DTP_Birthday.Size = New System.Drawing.Size(212, 26)
        Me.DTP_Birthday.TabIndex = 1
        '
        'RB_Male
        '
        Me.RB_Male.AutoSize = True
        Me.RB_Male.Checked = True
        Me.RB_Male.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_Male.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.RB_Male.Location = New System.Drawing.Point(312, 160)
        Me.RB_Male.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RB_Male.Name = "RB_Male"
        Me.RB_Male.Size = New System.Drawing.Size(43, 23)
        Me.RB_Male.TabIndex = 2
        Me.RB_Male.TabStop = True
        Me.RB_Male.Text = "M"
        Me.RB_Male.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(3, 4)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(712, 483)
        Me.TabControl1.TabIndex = 3
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.tableLayoutPanel2)
        Me.TabPage1.Controls.Add(Me.tableLayoutPanel1)
        Me.TabPage1.Controls.Add(Me.Label23)
        Me.TabPage1.Controls.Add(Me.Label22)
        Me.TabPage1.Controls.Add(Me.Label21)
        Me.TabPage1.Controls.Add(Me.TB_Weight)
        Me.TabPage1.Controls.Add(Me.TB_Height)
        Me.TabPage1.Controls.Add(Me.TB_Height1)
        Me.TabPage1.Controls.Add(Me.RB_Male)
        Me.TabPage1.Controls.Add(Me.RB_Female)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.DTP_Birthday)
        Me.TabPage1.Controls.Add(Me.TB_UserName)
        Me.TabPage1.Controls.Add(Me.TB_UserID)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.ForeColor = System.Drawing.Color.Black
        Me.TabPage1.Location = New System.Drawing.Point(4, 27)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabPage1.Size = New System.Drawing.Size(704, 452)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Data"
        Me.TabPage1.UseVisualStyleBackColor = True
        AddHandler Me.TabPage1.Paint, AddressOf Me.TabPage1_Paint
        '
        'tableLayoutPanel2
        '
        Me.tableLayoutPanel2.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tableLayoutPanel2.ColumnCount = 4
        Me.tableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tableLayoutPanel2.Controls.Add(Me.lb_2_0, 0, 0)
        Me.tableLayoutPanel2.Controls.Add(Me.lb_3_0, 0, 1)
        Me.tableLayoutPanel2.Controls.Add(Me.lb_2_1, 1, 0)
        Me.tableLayoutPanel2.Controls.Add(Me.lb_3_1, 1, 1)
        Me.tableLayoutPanel2.Controls.Add(Me.lb_2_2, 2, 0)
        Me.tableLayoutPanel2.Controls.Add(Me.splitContainer1, 2, 1)
        Me.tableLayoutPanel2.Controls.Add(Me.lb_2_3, 3, 0)
        Me.tableLayoutPanel2.Controls.Add(Me.lb_3_3, 3, 1)
        Me.tableLayoutPanel2.Location = New System.Drawing.Point(19, 378)
        Me.tableLayoutPanel2.Name = "tableLayoutPanel2"
        Me.tableLayoutPanel2.RowCount = 2
        Me.tableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tableLayoutPanel2.Size = New System.Drawing.Size(608, 56)
        Me.tableLayoutPanel2.TabIndex = 34
        '
        'lb_2_0
        '
        Me.lb_2_0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lb_2_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.lb_2_0.Location = New System.Drawing.Point(4, 1)
        Me.lb_2_0.Name = "lb_2_0"
        Me.lb_2_0.Size = New System.Drawing.Size(144, 26)
        Me.lb_2_0.TabIndex = 0
        Me.lb_2_0.Text = "label7"
        Me.lb_2_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lb_3_0
        '
        Me.lb_3_0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lb_3_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.lb_3_0.Location = New System.Drawing.Point(4, 28)
        Me.lb_3_0.Name = "lb_3_0"
        Me.lb_3_0.Size = New System.Drawing.Size(144, 27)
        Me.lb_3_0.TabIndex = 0
        Me.lb_3_0.Text = "label7"
        Me.lb_3_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lb_2_1
        '
        Me.lb_2_1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lb_2_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.lb_2_1.Location = New System.Drawing.Point(155, 1)
        Me.lb_2_1.Name = "lb_2_1"
        Me.lb_2_1.Size = New System.Drawing.Size(144, 26)
        Me.lb_2_1.TabIndex = 0
        Me.lb_2_1.Text = "label7"
        Me.lb_2_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lb_3_1
        '
        Me.lb_3_1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lb_3_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.lb_3_1.Location = New System.Drawing.Point(155, 28)
        Me.lb_3_1.Name = "lb_3_1"
        Me.lb_3_1.Size = New System.Drawing.Size(144, 27)
        Me.lb_3_1.TabIndex = 0
        Me.lb_3_1.Text = "label7"
        Me.lb_3_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lb_2_2
        '
        Me.lb_2_2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lb_2_2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.lb_2_2.Location = New System.Drawing.Point(306, 1)
        Me.lb_2_2.Name = "lb_2_2"
        Me.lb_2_2.Size = New System.Drawing.Size(144, 26)
        Me.lb_2_2.TabIndex = 0
        Me.lb_2_2.Text = "label7"
        Me.lb_2_2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'splitContainer1
        '
        Me.splitContainer1.Location = New System.Drawing.Point(306, 31)
        Me.splitContainer1.Name = "splitContainer1"
        '
        'splitContainer1.Panel1
        '
        Me.splitContainer1.Panel1.Controls.Add(Me.label7)
        '
        'splitContainer1.Panel2
        '
        Me.splitContainer1.Panel2.Controls.Add(Me.tb_3_2)
        Me.splitContainer1.Size = New System.Drawing.Size(141, 20)
        Me.splitContainer1.SplitterDistance = 28
        Me.splitContainer1.TabIndex = 3
        '
        'label7
        '
        Me.label7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.label7.Location = New System.Drawing.Point(0, 0)
        Me.label7.Name = "label7"
        Me.label7.Size = New System.Drawing.Size(28, 20)
        Me.label7.TabIndex = 0
        Me.label7.Text = "≥"
        Me.label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tb_3_2
        '
        Me.tb_3_2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tb_3_2.Location = New System.Drawing.Point(0, 0)
        Me.tb_3_2.Multiline = True
        Me.tb_3_2.Name = "tb_3_2"
        Me.tb_3_2.Size = New System.Drawing.Size(109, 20)
        Me.tb_3_2.TabIndex = 0
        AddHandler Me.tb_3_2.TextChanged, AddressOf Me.tb_3_2_TextChanged
        AddHandler Me.tb_3_2.KeyDown, AddressOf Me.tb1_1_KeyDown
        AddHandler Me.tb_3_2.KeyUp, AddressOf Me.tb1_1_KeyUp
        AddHandler Me.tb_3_2.Leave, AddressOf Me.tb1_1_Leave
        '
        'lb_2_3
        '
        Me.lb_2_3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lb_2_3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.lb_2_3.Location = New System.Drawing.Point(457, 1)
        Me.lb_2_3.Name = "lb_2_3"
        Me.lb_2_3.Size = New System.Drawing.Size(147, 26)
        Me.lb_2_3.TabIndex = 4
        Me.lb_2_3.Text = "label8"
        Me.lb_2_3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lb_3_3
        '
        Me.lb_3_3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lb_3_3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.lb_3_3.Location = New System.Drawing.Point(457, 28)
        Me.lb_3_3.Name = "lb_3_3"
        Me.lb_3_3.Size = New System.Drawing.Size(147, 27)
        Me.lb_3_3.TabIndex = 5
        Me.lb_3_3.Text = "label9"
        Me.lb_3_3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tableLayoutPanel1
        '
        Me.tableLayoutPanel1.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tableLayoutPanel1.ColumnCount = 4
        Me.tableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tableLayoutPanel1.Controls.Add(Me.lb_0_1, 1, 0)
        Me.tableLayoutPanel1.Controls.Add(Me.lb_0_0, 0, 0)
        Me.tableLayoutPanel1.Controls.Add(Me.lb_0_2, 2, 0)
        Me.tableLayoutPanel1.Controls.Add(Me.lb_1_0, 0, 1)
        Me.tableLayoutPanel1.Controls.Add(Me.lb_1_3, 3, 1)
        Me.tableLayoutPanel1.Controls.Add(Me.tb1_2, 2, 1)
        Me.tableLayoutPanel1.Controls.Add(Me.lb_0_3, 3, 0)
        Me.tableLayoutPanel1.Controls.Add(Me.tb1_1, 1, 1)
        Me.tableLayoutPanel1.Location = New System.Drawing.Point(19, 294)
        Me.tableLayoutPanel1.Name = "tableLayoutPanel1"
        Me.tableLayoutPanel1.RowCount = 2
        Me.tableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tableLayoutPanel1.Size = New System.Drawing.Size(608, 56)
        Me.tableLayoutPanel1.TabIndex = 33
        '
        'lb_0_1
        '
        Me.lb_0_1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lb_0_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.lb_0_1.Location = New System.Drawing.Point(155, 1)
        Me.lb_0_1.Name = "lb_0_1"
        Me.lb_0_1.Size = New System.Drawing.Size(144, 26)
        Me.lb_0_1.TabIndex = 0
        Me.lb_0_1.Text = "label7"
        Me.lb_0_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lb_0_0
        '
        Me.lb_0_0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lb_0_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.lb_0_0.Location = New System.Drawing.Point(4, 1)
        Me.lb_0_0.Name = "lb_0_0"
        Me.lb_0_0.Size = New System.Drawing.Size(144, 26)
        Me.lb_0_0.TabIndex = 0
        Me.lb_0_0.Text = "label7"
        Me.lb_0_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lb_0_2
        '
        Me.lb_0_2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lb_0_2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.lb_0_2.Location = New System.Drawing.Point(306, 1)
        Me.lb_0_2.Name = "lb_0_2"
        Me.lb_0_2.Size = New System.Drawing.Size(144, 26)
        Me.lb_0_2.TabIndex = 0
        Me.lb_0_2.Text = "label7"
        Me.lb_0_2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lb_1_0
        '
        Me.lb_1_0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lb_1_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.lb_1_0.Location = New System.Drawing.Point(4, 28)
        Me.lb_1_0.Name = "lb_1_0"
        Me.lb_1_0.Size = New System.Drawing.Size(144, 27)
        Me.lb_1_0.TabIndex = 0
        Me.lb_1_0.Text = "label7"
        Me.lb_1_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lb_1_3
        '
        Me.lb_1_3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lb_1_3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.lb_1_3.Location = New System.Drawing.Point(457, 28)
        Me.lb_1_3.Name = "lb_1_3"
        Me.lb_1_3.Size = New System.Drawing.Size(147, 27)
        Me.lb_1_3.TabIndex = 0
        Me.lb_1_3.Text = "label7"
        Me.lb_1_3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tb1_2
        '
        Me.tb1_2.Location = New System.Drawing.Point(306, 31)
        Me.tb1_2.Multiline = True
        Me.tb1_2.Name = "tb1_2"
        Me.tb1_2.Size = New System.Drawing.Size(143, 21)
        Me.tb1_2.TabIndex = 2
        AddHandler Me.tb1_2.KeyDown, AddressOf Me.tb1_1_KeyDown
        AddHandler Me.tb1_2.KeyUp, AddressOf Me.tb1_1_KeyUp
        AddHandler Me.tb1_2.Leave, AddressOf Me.tb1_1_Leave
        '
        'lb_0_3
        '
        Me.lb_0_3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lb_0_3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.lb_0_3.Location = New System.Drawing.Point(457, 1)
        Me.lb_0_3.Name = "lb_0_3"
        Me.lb_0_3.Size = New System.Drawing.Size(147, 26)
        Me.lb_0_3.TabIndex = 0
        Me.lb_0_3.Text = "label7"
        Me.lb_0_3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tb1_1
        '
        Me.tb1_1.Location = New System.Drawing.Point(155, 31)
        Me.tb1_1.Multiline = True
        Me.tb1_1.Name = "tb1_1"
        Me.tb1_1.Size = New System.Drawing.Size(144, 21)
        Me.tb1_1.TabIndex = 4
        AddHandler Me.tb1_1.KeyDown, AddressOf Me.tb1_1_KeyDown
        AddHandler Me.tb1_1.KeyUp, AddressOf Me.tb1_1_KeyUp
        AddHandler Me.tb1_1.Leave, AddressOf Me.tb1_1_Leave
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.Label23.Location = New System.Drawing.Point(393, 250)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(66, 19)
        Me.Label23.TabIndex = 23
        Me.Label23.Text = "Label23"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.Label22.Location = New System.Drawing.Point(576, 206)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(66, 19)
        Me.Label22.TabIndex = 22
        Me.Label22.Text = "Label22"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.Label21.Location = New System.Drawing.Point(393, 206)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(66, 19)
        Me.Label21.TabIndex = 21
        Me.Label21.Text = "Label21"
        '
        'TB_Weight
        '
        Me.TB_Weight.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_Weight.ForeColor = System.Drawing.Color.Black
        Me.TB_Weight.Location = New System.Drawing.Point(312, 247)
        Me.TB_Weight.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TB_Weight.MaxLength = 6
        Me.TB_Weight.Name = "TB_Weight"
        Me.TB_Weight.Size = New System.Drawing.Size(75, 26)
        Me.TB_Weight.TabIndex = 6
        '
        'TB_Height1
        '
        Me.TB_Height1.BackColor = System.Drawing.SystemColors.Window
        Me.TB_Height1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_Height1.ForeColor = System.Drawing.Color.Black
        Me.TB_Height1.Location = New System.Drawing.Point(495, 203)
        Me.TB_Height1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TB_Height1.MaxLength = 6
        Me.TB_Height1.Name = "TB_Height1"
        Me.TB_Height1.Size = New System.Drawing.Size(75, 26)
        Me.TB_Height1.TabIndex = 5
        '
        'RB_Female
        '
        Me.RB_Female.AutoSize = True
        Me.RB_Female.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_Female.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.RB_Female.Location = New System.Drawing.Point(495, 160)
        Me.RB_Female.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RB_Female.Name = "RB_Female"
        Me.RB_Female.Size = New System.Drawing.Size(40, 23)
        Me.RB_Female.TabIndex = 3
        Me.RB_Female.Text = "F"
        Me.RB_Female.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(17, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 19)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Label1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(17, 74)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 19)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Label2"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(17, 118)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 19)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Label3"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(17, 250)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(57, 19)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "Label6"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(17, 162)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 19)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Label4"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(17, 206)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 19)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Label5"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_save
        '
        Me.btn_save.BackColor = System.Drawing.Color.Transparent
        Me.btn_save.BackgroundImage = Global.Teldalor.My.Resources.Resources.MSG_Button
        Me.btn_save.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_save.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(56, Byte), Integer))
        Me.btn_save.FlatAppearance.BorderSize = 0
        Me.btn_save.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_save.ForeColor = System.Drawing.Color.White
        Me.btn_save.Location = New System.Drawing.Point(572, 501)
        Me.btn_save.Name = "btn_save"
        Me.btn_save.Size = New System.Drawing.Size(116, 23)
        Me.btn_save.TabIndex = 44
        Me.btn_save.Text = "Add user"
        Me.btn_save.UseVisualStyleBackColor = False
        AddHandler Me.btn_save.Click, AddressOf Me.PB_Save_Click
        AddHandler Me.btn_save.MouseDown, AddressOf Me.btn_MouseDown
        AddHandler Me.btn_save.MouseEnter, AddressOf Me.btn_MouseEnter
        AddHandler Me.btn_save.MouseLeave, AddressOf Me.btn_MouseLeave
        AddHandler Me.btn_save.MouseUp, AddressOf Me.btn_MouseUp
        '
        'UserProfile
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.btn_save)
        Me.Controls.Add(Me.TabControl1)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "UserProfile"
        Me.Size = New System.Drawing.Size(718, 570)
        AddHandler Me.Load, AddressOf Me.UserProfile_Load
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.tableLayoutPanel2.ResumeLayout(False)
        Me.splitContainer1.Panel1.ResumeLayout(False)
        Me.splitContainer1.Panel2.ResumeLayout(False)
        Me.splitContainer1.Panel2.PerformLayout()
        CType(Me.splitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitContainer1.ResumeLayout(False)
        Me.tableLayoutPanel1.ResumeLayout(False)
        Me.tableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend TB_UserID As TextBox
    Friend TB_UserName As TextBox
    Friend TB_Height As TextBox
    Friend DTP_Birthday As DateTimePicker
    Friend RB_Male As RadioButton
    Friend TabControl1 As TabControl
    Friend TabPage1 As TabPage
    Friend RB_Female As RadioButton
    Friend TB_Weight As TextBox
    Friend Label1 As Label
    Friend Label2 As Label
    Friend Label3 As Label
    Friend Label4 As Label
    Friend Label5 As Label
    Friend Label6 As Label
    Friend TB_Height1 As TextBox
    Friend Label23 As Label
    Friend Label22 As Label
    Friend Label21 As Label
    Friend TT_UserProfile As ToolTip
    Private btn_save As Button
    Private tableLayoutPanel1 As TableLayoutPanel
    Private lb_0_1 As Label
    Private lb_0_0 As Label
    Private lb_0_2 As Label
    Private lb_2_0 As Label
    Private lb_1_0 As Label
    Private lb_2_1 As Label
    Private lb_2_2 As Label
    Private lb_3_0 As Label
    Private lb_3_1 As Label
    Private lb_1_3 As Label
    Private tb1_2 As TextBox
    Private splitContainer1 As SplitContainer
    Private label7 As Label
    Private tb_3_2 As TextBox
    Private lb_0_3 As Label
    Private tb1_1 As TextBox
    Private tableLayoutPanel2 As TableLayoutPanel
    Private lb_2_3 As Label
    Private lb_3_3 As Label
End Class
