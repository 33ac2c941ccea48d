<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_Download_Step3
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
    Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
    Me.panel1 = New System.Windows.Forms.Panel
    Me.CBox1 = New System.Windows.Forms.ComboBox
    Me.Label8 = New System.Windows.Forms.Label
    Me.DGView1 = New System.Windows.Forms.DataGridView
    Me.lb_DownloadCount = New System.Windows.Forms.Label
    Me.panel1.SuspendLayout()
    CType(Me.DGView1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'panel1
    '
    Me.panel1.BackColor = System.Drawing.Color.Transparent
    Me.panel1.Controls.Add(Me.CBox1)
    Me.panel1.Controls.Add(Me.Label8)
    Me.panel1.Controls.Add(Me.DGView1)
    Me.panel1.Controls.Add(Me.lb_DownloadCount)
    Me.panel1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.panel1.Location = New System.Drawing.Point(0, 0)
    Me.panel1.Name = "panel1"
    Me.panel1.Size = New System.Drawing.Size(718, 584)
    Me.panel1.TabIndex = 0
    '
    'CBox1
    '
    Me.CBox1.FormattingEnabled = True
    Me.CBox1.Items.AddRange(New Object() {"1", "5", "10", "20", "30", "50", "100", "All"})
    Me.CBox1.Location = New System.Drawing.Point(295, 66)
    Me.CBox1.MaxLength = 3
    Me.CBox1.Name = "CBox1"
    Me.CBox1.Size = New System.Drawing.Size(83, 24)
    Me.CBox1.TabIndex = 17
    Me.CBox1.Text = "1"
    '
    'Label8
    '
    Me.Label8.AutoSize = True
    Me.Label8.Font = New System.Drawing.Font("Arial", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(56, Byte), Integer))
    Me.Label8.Location = New System.Drawing.Point(14, 15)
    Me.Label8.Name = "Label8"
    Me.Label8.Size = New System.Drawing.Size(113, 37)
    Me.Label8.TabIndex = 16
    Me.Label8.Text = "Step 2"
    '
    'DGView1
    '
    Me.DGView1.AllowUserToAddRows = False
    Me.DGView1.AllowUserToDeleteRows = False
    Me.DGView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
    Me.DGView1.BackgroundColor = System.Drawing.Color.White
    Me.DGView1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.DGView1.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
    DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
    DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
    DataGridViewCellStyle8.Font = New System.Drawing.Font("Arial", 9.75!)
    DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
    DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.DGView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
    Me.DGView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.DGView1.GridColor = System.Drawing.Color.LightGray
    Me.DGView1.Location = New System.Drawing.Point(21, 107)
    Me.DGView1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.DGView1.MultiSelect = False
    Me.DGView1.Name = "DGView1"
    Me.DGView1.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
    Me.DGView1.RowHeadersVisible = False
    Me.DGView1.RowTemplate.Height = 24
    Me.DGView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.DGView1.Size = New System.Drawing.Size(666, 345)
    Me.DGView1.TabIndex = 15
    Me.DGView1.Visible = False
    '
    'lb_DownloadCount
    '
    Me.lb_DownloadCount.AutoSize = True
    Me.lb_DownloadCount.ForeColor = System.Drawing.Color.Black
    Me.lb_DownloadCount.Location = New System.Drawing.Point(18, 62)
    Me.lb_DownloadCount.Name = "lb_DownloadCount"
    Me.lb_DownloadCount.Size = New System.Drawing.Size(46, 16)
    Me.lb_DownloadCount.TabIndex = 14
    Me.lb_DownloadCount.Text = "Label2"
    Me.lb_DownloadCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'UC_Download_Step3
    '
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
    Me.BackColor = System.Drawing.Color.Transparent
    Me.Controls.Add(Me.panel1)
    Me.Font = New System.Drawing.Font("Arial", 9.75!)
    Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.Name = "UC_Download_Step3"
    Me.Size = New System.Drawing.Size(718, 584)
    Me.panel1.ResumeLayout(False)
    Me.panel1.PerformLayout()
    CType(Me.DGView1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Private WithEvents panel1 As System.Windows.Forms.Panel
  Friend WithEvents CBox1 As System.Windows.Forms.ComboBox
  Friend WithEvents Label8 As System.Windows.Forms.Label
  Friend WithEvents DGView1 As System.Windows.Forms.DataGridView
  Friend WithEvents lb_DownloadCount As System.Windows.Forms.Label

End Class
