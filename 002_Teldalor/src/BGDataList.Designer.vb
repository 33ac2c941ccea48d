Partial Class BGDataList
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents BGDataGridView1 As System.Windows.Forms.DataGridView
    Public WithEvents BgDataCondition1 As Teldalor.BGDataCondition
    Friend WithEvents TT_BGDataList As System.Windows.Forms.ToolTip
    Private WithEvents l_ExportStatus As System.Windows.Forms.Label
    Private WithEvents btnExport As System.Windows.Forms.Button
    Private WithEvents btnOK As System.Windows.Forms.Button
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.BGDataGridView1 = New System.Windows.Forms.DataGridView()
        Me.TT_BGDataList = New System.Windows.Forms.ToolTip(Me.components)
        Me.l_ExportStatus = New System.Windows.Forms.Label()
        Me.btnExport = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()

        Me.BgDataCondition1 = New Teldalor.BGDataCondition()
        CType(Me.BGDataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BGDataGridView1
        '
        Me.BGDataGridView1.AllowUserToAddRows = False
        Me.BGDataGridView1.AllowUserToDeleteRows = False
        Me.BGDataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.BGDataGridView1.BackgroundColor = System.Drawing.Color.White
        Me.BGDataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.BGDataGridView1.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Fuchsia
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 9.75!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.BGDataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.BGDataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.BGDataGridView1.GridColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(193, Byte), Integer), CType(CType(193, Byte), Integer))
        Me.BGDataGridView1.Location = New System.Drawing.Point(19, 129)
        Me.BGDataGridView1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BGDataGridView1.MultiSelect = False
        Me.BGDataGridView1.Name = "BGDataGridView1"
        Me.BGDataGridView1.ReadOnly = True
        Me.BGDataGridView1.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 9.75!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.BGDataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.BGDataGridView1.RowHeadersVisible = False
        Me.BGDataGridView1.RowTemplate.Height = 24
        Me.BGDataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.BGDataGridView1.Size = New System.Drawing.Size(687, 407)
        Me.BGDataGridView1.TabIndex = 0
        '
        'l_ExportStatus
        '
        Me.l_ExportStatus.AutoSize = True
        Me.l_ExportStatus.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.l_ExportStatus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.l_ExportStatus.Location = New System.Drawing.Point(22, 141)
        Me.l_ExportStatus.Name = "l_ExportStatus"
        Me.l_ExportStatus.Size = New System.Drawing.Size(50, 18)
        Me.l_ExportStatus.TabIndex = 10
        Me.l_ExportStatus.Text = "label1"
        '
        'btnExport
        '
        Me.btnExport.BackColor = System.Drawing.Color.Transparent
        Me.btnExport.BackgroundImage = Global.Teldalor.My.Resources.Resources.MSG_Button
        Me.btnExport.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnExport.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(56, Byte), Integer))
        Me.btnExport.FlatAppearance.BorderSize = 0
        Me.btnExport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExport.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.btnExport.ForeColor = System.Drawing.Color.White
        Me.btnExport.Location = New System.Drawing.Point(607, 72)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(104, 23)
        Me.btnExport.TabIndex = 9
        Me.btnExport.Text = "button1"
        Me.btnExport.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.Transparent
        Me.btnOK.BackgroundImage = Global.Teldalor.My.Resources.Resources.MSG_Button
        Me.btnOK.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnOK.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(56, Byte), Integer))
        Me.btnOK.FlatAppearance.BorderSize = 0
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.ForeColor = System.Drawing.Color.White
        Me.btnOK.Location = New System.Drawing.Point(607, 29)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(104, 23)
        Me.btnOK.TabIndex = 9
        Me.btnOK.Text = "button1"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'BgDataCondition1
        '
        Me.BgDataCondition1.ConditionType = Teldalor.BGDataCondition.DataConditionType.DataList
        Me.BgDataCondition1.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.BgDataCondition1.Location = New System.Drawing.Point(13, 15)
        Me.BgDataCondition1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BgDataCondition1.Name = "BgDataCondition1"
        Me.BgDataCondition1.Size = New System.Drawing.Size(580, 107)
        Me.BgDataCondition1.TabIndex = 7
        '
        'BGDataList
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.BgDataCondition1)
        Me.Controls.Add(Me.btnExport)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.l_ExportStatus)
        Me.Controls.Add(Me.BGDataGridView1)
        Me.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "BGDataList"
        Me.Size = New System.Drawing.Size(740, 561)
        AddHandler Me.Load, AddressOf Me.BGDataList_Load
        CType(Me.BGDataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
