<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SoftwareSet
    Inherits System.Windows.Forms.UserControl

    'UserControl 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend TT_SoftwareSet As System.Windows.Forms.ToolTip

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意:  以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TT_SoftwareSet = New System.Windows.Forms.ToolTip(Me.components)
        Me.dataGridView1 = New System.Windows.Forms.DataGridView()
        Me.lb_personalUnit = New System.Windows.Forms.Label()
        Me.lb_ParameterUnit = New System.Windows.Forms.Label()
        Me.DGV_personal = New System.Windows.Forms.DataGridView()
        Me.btn_save = New System.Windows.Forms.Button()
        Me.lb_Ver = New System.Windows.Forms.Label()
        CType(Me.dataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_personal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dataGridView1
        '
        Me.dataGridView1.AllowUserToAddRows = False
        Me.dataGridView1.AllowUserToDeleteRows = False
        Me.dataGridView1.AllowUserToResizeColumns = False
        Me.dataGridView1.AllowUserToResizeRows = False
        Me.dataGridView1.BackgroundColor = System.Drawing.Color.White
        Me.dataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dataGridView1.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dataGridView1.GridColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(193, Byte), Integer), CType(CType(193, Byte), Integer))
        Me.dataGridView1.Location = New System.Drawing.Point(395, 177)
        Me.dataGridView1.Name = "dataGridView1"
        Me.dataGridView1.RowTemplate.Height = 24
        Me.dataGridView1.Size = New System.Drawing.Size(302, 292)
        Me.dataGridView1.TabIndex = 29
        '
        'lb_personalUnit
        '
        Me.lb_personalUnit.AutoSize = True
        Me.lb_personalUnit.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_personalUnit.ForeColor = System.Drawing.Color.Navy
        Me.lb_personalUnit.Location = New System.Drawing.Point(392, 15)
        Me.lb_personalUnit.Name = "lb_personalUnit"
        Me.lb_personalUnit.Size = New System.Drawing.Size(46, 16)
        Me.lb_personalUnit.TabIndex = 27
        Me.lb_personalUnit.Text = "Label1"
        Me.lb_personalUnit.Visible = False
        '
        'lb_ParameterUnit
        '
        Me.lb_ParameterUnit.AutoSize = True
        Me.lb_ParameterUnit.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_ParameterUnit.ForeColor = System.Drawing.Color.Navy
        Me.lb_ParameterUnit.Location = New System.Drawing.Point(392, 152)
        Me.lb_ParameterUnit.Name = "lb_ParameterUnit"
        Me.lb_ParameterUnit.Size = New System.Drawing.Size(46, 16)
        Me.lb_ParameterUnit.TabIndex = 27
        Me.lb_ParameterUnit.Text = "Label1"
        Me.lb_ParameterUnit.Visible = False
        '
        'DGV_personal
        '
        Me.DGV_personal.AllowUserToAddRows = False
        Me.DGV_personal.AllowUserToResizeColumns = False
        Me.DGV_personal.AllowUserToResizeRows = False
        Me.DGV_personal.BackgroundColor = System.Drawing.Color.White
        Me.DGV_personal.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DGV_personal.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_personal.GridColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(193, Byte), Integer), CType(CType(193, Byte), Integer))
        Me.DGV_personal.Location = New System.Drawing.Point(395, 40)
        Me.DGV_personal.Name = "DGV_personal"
        Me.DGV_personal.RowTemplate.Height = 24
        Me.DGV_personal.Size = New System.Drawing.Size(302, 99)
        Me.DGV_personal.TabIndex = 30
        '
        'btn_save
        '
        Me.btn_save.BackColor = System.Drawing.Color.Transparent
        Me.btn_save.BackgroundImage = Global.Teldalor.My.Resources.Resources.MSG_Button
        Me.btn_save.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_save.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(56, Byte), Integer))
        Me.btn_save.FlatAppearance.BorderSize = 0
        Me.btn_save.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_save.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.btn_save.ForeColor = System.Drawing.Color.White
        Me.btn_save.Location = New System.Drawing.Point(572, 501)
        Me.btn_save.Name = "btn_save"
        Me.btn_save.Size = New System.Drawing.Size(116, 23)
        Me.btn_save.TabIndex = 44
        Me.btn_save.Text = "Save"
        Me.btn_save.UseVisualStyleBackColor = False
        AddHandler Me.btn_save.Click, AddressOf Me.PB_Save_Click
        AddHandler Me.btn_save.MouseDown, AddressOf Me.btn_MouseDown
        AddHandler Me.btn_save.MouseEnter, AddressOf Me.btn_MouseEnter
        AddHandler Me.btn_save.MouseLeave, AddressOf Me.btn_MouseLeave
        AddHandler Me.btn_save.MouseUp, AddressOf Me.btn_MouseUp
        '
        'lb_Ver
        '
        Me.lb_Ver.AutoSize = True
        Me.lb_Ver.BackColor = System.Drawing.Color.Transparent
        Me.lb_Ver.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_Ver.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.lb_Ver.Location = New System.Drawing.Point(635, 15)
        Me.lb_Ver.Name = "lb_Ver"
        Me.lb_Ver.Size = New System.Drawing.Size(46, 16)
        Me.lb_Ver.TabIndex = 27
        Me.lb_Ver.Text = "Label1"
        '
        'SoftwareSet
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.btn_save)
        Me.Controls.Add(Me.DGV_personal)
        Me.Controls.Add(Me.dataGridView1)
        Me.Controls.Add(Me.lb_ParameterUnit)
        Me.Controls.Add(Me.lb_Ver)
        Me.Controls.Add(Me.lb_personalUnit)
        Me.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "SoftwareSet"
        Me.Size = New System.Drawing.Size(718, 555)
        AddHandler Me.Load, AddressOf Me.SoftwareSet_Load
        CType(Me.dataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_personal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private dataGridView1 As DataGridView
    Friend lb_personalUnit As Label
    Friend lb_ParameterUnit As Label
    Private DGV_personal As DataGridView
    Private btn_save As Button
    Friend lb_Ver As Label
End Class
