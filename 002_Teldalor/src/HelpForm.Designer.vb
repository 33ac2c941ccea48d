<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class HelpForm
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HelpForm))
        Me.PB_Close = New System.Windows.Forms.PictureBox()
        Me.tableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lb_1 = New System.Windows.Forms.Label()
        Me.lb_2 = New System.Windows.Forms.Label()
        Me.lb_3 = New System.Windows.Forms.Label()
        Me.lb_4 = New System.Windows.Forms.Label()
        CType(Me.PB_Close, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PB_Close
        '
        Me.PB_Close.BackColor = System.Drawing.Color.Transparent
        Me.PB_Close.Image = Global.Teldalor.My.Resources.Resources.Button_Close
        Me.PB_Close.Location = New System.Drawing.Point(371, 4)
        Me.PB_Close.Name = "PB_Close"
        Me.PB_Close.Size = New System.Drawing.Size(20, 20)
        Me.PB_Close.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Close.TabIndex = 0
        Me.PB_Close.TabStop = False
        '
        'tableLayoutPanel1
        '
        Me.tableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.tableLayoutPanel1.ColumnCount = 1
        Me.tableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tableLayoutPanel1.Controls.Add(Me.lb_1, 0, 0)
        Me.tableLayoutPanel1.Controls.Add(Me.lb_2, 0, 1)
        Me.tableLayoutPanel1.Controls.Add(Me.lb_3, 0, 2)
        Me.tableLayoutPanel1.Controls.Add(Me.lb_4, 0, 3)
        Me.tableLayoutPanel1.Location = New System.Drawing.Point(12, 89)
        Me.tableLayoutPanel1.Name = "tableLayoutPanel1"
        Me.tableLayoutPanel1.RowCount = 4
        Me.tableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tableLayoutPanel1.Size = New System.Drawing.Size(371, 97)
        Me.tableLayoutPanel1.TabIndex = 1
        '
        'lb_1
        '
        Me.lb_1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lb_1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(73, Byte), Integer), CType(CType(125, Byte), Integer))
        Me.lb_1.Location = New System.Drawing.Point(3, 0)
        Me.lb_1.Name = "lb_1"
        Me.lb_1.Size = New System.Drawing.Size(365, 24)
        Me.lb_1.TabIndex = 0
        Me.lb_1.Text = "label1"
        Me.lb_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lb_2
        '
        Me.lb_2.AutoSize = True
        Me.lb_2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lb_2.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_2.ForeColor = System.Drawing.Color.Gray
        Me.lb_2.Location = New System.Drawing.Point(3, 24)
        Me.lb_2.Name = "lb_2"
        Me.lb_2.Size = New System.Drawing.Size(365, 24)
        Me.lb_2.TabIndex = 1
        Me.lb_2.Text = "label1"
        Me.lb_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lb_3
        '
        Me.lb_3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lb_3.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_3.ForeColor = System.Drawing.Color.Black
        Me.lb_3.Location = New System.Drawing.Point(3, 48)
        Me.lb_3.Name = "lb_3"
        Me.lb_3.Size = New System.Drawing.Size(365, 24)
        Me.lb_3.TabIndex = 2
        Me.lb_3.Text = "label2"
        Me.lb_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lb_4
        '
        Me.lb_4.AutoSize = True
        Me.lb_4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lb_4.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(5, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(193, Byte), Integer))
        Me.lb_4.Location = New System.Drawing.Point(3, 72)
        Me.lb_4.Name = "lb_4"
        Me.lb_4.Size = New System.Drawing.Size(365, 25)
        Me.lb_4.TabIndex = 3
        Me.lb_4.Text = "label3"
        Me.lb_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'HelpForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackgroundImage = Global.Teldalor.My.Resources.Resources.faq
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(395, 239)
        Me.ControlBox = False
        Me.Controls.Add(Me.tableLayoutPanel1)
        Me.Controls.Add(Me.PB_Close)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "HelpForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "OBLETEC Diabetes Management System BLE"
        Me.TransparencyKey = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(31, Byte), Integer))
        CType(Me.PB_Close, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tableLayoutPanel1.ResumeLayout(False)
        Me.tableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PB_Close As PictureBox
    Friend WithEvents tableLayoutPanel1 As TableLayoutPanel
    Private lb_1 As Label
    Private lb_2 As Label
    Private lb_3 As Label
    Private lb_4 As Label
End Class
