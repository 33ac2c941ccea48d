<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DeleteUser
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DeleteUser))
        Me.TT_DeleteUser = New System.Windows.Forms.ToolTip(Me.components)
        Me.panel1 = New System.Windows.Forms.Panel()
        Me.gvUserID = New System.Windows.Forms.DataGridView()
        Me.label1 = New System.Windows.Forms.Label()
        Me.btn_Delete = New System.Windows.Forms.Button()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.panel1.SuspendLayout()
        CType(Me.gvUserID, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panel1
        '
        Me.panel1.BackColor = System.Drawing.SystemColors.Window
        Me.panel1.Controls.Add(Me.gvUserID)
        Me.panel1.Controls.Add(Me.label1)
        Me.panel1.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.panel1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panel1.Location = New System.Drawing.Point(25, 162)
        Me.panel1.Name = "panel1"
        Me.panel1.Size = New System.Drawing.Size(650, 244)
        Me.panel1.TabIndex = 20
        '
        'gvUserID
        '
        Me.gvUserID.AllowUserToAddRows = False
        Me.gvUserID.AllowUserToDeleteRows = False
        Me.gvUserID.AllowUserToResizeColumns = False
        Me.gvUserID.AllowUserToResizeRows = False
        Me.gvUserID.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.gvUserID.BackgroundColor = System.Drawing.Color.White
        Me.gvUserID.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gvUserID.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.gvUserID.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gvUserID.GridColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(193, Byte), Integer), CType(CType(193, Byte), Integer))
        Me.gvUserID.Location = New System.Drawing.Point(56, 40)
        Me.gvUserID.MultiSelect = False
        Me.gvUserID.Name = "gvUserID"
        Me.gvUserID.ReadOnly = True
        Me.gvUserID.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.gvUserID.RowHeadersVisible = False
        Me.gvUserID.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
        Me.gvUserID.RowTemplate.Height = 24
        Me.gvUserID.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.gvUserID.Size = New System.Drawing.Size(468, 196)
        Me.gvUserID.TabIndex = 23
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.label1.Location = New System.Drawing.Point(52, 10)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(42, 16)
        Me.label1.TabIndex = 22
        Me.label1.Text = "label1"
        '
        'btn_Delete
        '
        Me.btn_Delete.BackColor = System.Drawing.Color.Transparent
        Me.btn_Delete.BackgroundImage = Global.Teldalor.My.Resources.Resources.MSG_Button
        Me.btn_Delete.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_Delete.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(56, Byte), Integer))
        Me.btn_Delete.FlatAppearance.BorderSize = 0
        Me.btn_Delete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_Delete.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.btn_Delete.ForeColor = System.Drawing.Color.White
        Me.btn_Delete.Location = New System.Drawing.Point(433, 455)
        Me.btn_Delete.Name = "btn_Delete"
        Me.btn_Delete.Size = New System.Drawing.Size(116, 23)
        Me.btn_Delete.TabIndex = 44
        Me.btn_Delete.Text = "Delete"
        Me.btn_Delete.UseVisualStyleBackColor = False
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
        Me.btn_Cancel.TabIndex = 44
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = False
        '
        'DeleteUser
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackgroundImage = Global.Teldalor.My.Resources.Resources.pop_window
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(700, 525)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_Delete)
        Me.Controls.Add(Me.panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "DeleteUser"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "OBLETEC Diabetes Management System BLE"
        Me.TopMost = True
        Me.TransparencyKey = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(146, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.panel1.ResumeLayout(False)
        Me.panel1.PerformLayout()
        CType(Me.gvUserID, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private TT_DeleteUser As System.Windows.Forms.ToolTip
    Private panel1 As System.Windows.Forms.Panel
    Friend WithEvents gvUserID As System.Windows.Forms.DataGridView
    Private label1 As System.Windows.Forms.Label
    Private WithEvents btn_Delete As System.Windows.Forms.Button
    Private WithEvents btn_Cancel As System.Windows.Forms.Button
End Class
