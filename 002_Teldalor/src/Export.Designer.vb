<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Export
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

    Friend l_Path As System.Windows.Forms.Label
    Private tt_Export As System.Windows.Forms.ToolTip
    Public tb_Path As System.Windows.Forms.TextBox
    Private sfd_FileName As System.Windows.Forms.SaveFileDialog
    Private btnNext As System.Windows.Forms.Button

    Private btnCancel As System.Windows.Forms.Button
    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Export))
        Me.l_Path = New System.Windows.Forms.Label()
        Me.tb_Path = New System.Windows.Forms.TextBox()
        Me.tt_Export = New System.Windows.Forms.ToolTip(Me.components)
        Me.sfd_FileName = New System.Windows.Forms.SaveFileDialog()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'l_Path
        '
        Me.l_Path.AutoSize = True
        Me.l_Path.BackColor = System.Drawing.Color.Transparent
        Me.l_Path.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.l_Path.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.l_Path.Location = New System.Drawing.Point(28, 93)
        Me.l_Path.Name = "l_Path"
        Me.l_Path.Size = New System.Drawing.Size(42, 16)
        Me.l_Path.TabIndex = 0
        Me.l_Path.Text = "label1"
        '
        'tb_Path
        '
        Me.tb_Path.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_Path.Location = New System.Drawing.Point(25, 115)
        Me.tb_Path.Multiline = True
        Me.tb_Path.Name = "tb_Path"
        Me.tb_Path.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tb_Path.Size = New System.Drawing.Size(382, 99)
        Me.tb_Path.TabIndex = 3
        AddHandler Me.tb_Path.Click, AddressOf Me.tb_Path_Click
        '
        'btnNext
        '
        Me.btnNext.BackColor = System.Drawing.Color.Transparent
        Me.btnNext.BackgroundImage = Global.Teldalor.My.Resources.Resources.MSG_Button
        Me.btnNext.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnNext.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(56, Byte), Integer))
        Me.btnNext.FlatAppearance.BorderSize = 0
        Me.btnNext.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNext.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.btnNext.ForeColor = System.Drawing.Color.White
        Me.btnNext.Location = New System.Drawing.Point(170, 238)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(116, 23)
        Me.btnNext.TabIndex = 18
        Me.btnNext.Text = "Next"
        Me.btnNext.UseVisualStyleBackColor = False
        AddHandler Me.btnNext.Click, AddressOf Me.PB_Next_Click
        AddHandler Me.btnNext.MouseDown, AddressOf Me.btn_MouseDown
        AddHandler Me.btnNext.MouseEnter, AddressOf Me.btn_MouseEnter
        AddHandler Me.btnNext.MouseLeave, AddressOf Me.btn_MouseLeave
        AddHandler Me.btnNext.MouseUp, AddressOf Me.btn_MouseUp
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.Transparent
        Me.btnCancel.BackgroundImage = Global.Teldalor.My.Resources.Resources.MSG_Button
        Me.btnCancel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCancel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(56, Byte), Integer))
        Me.btnCancel.FlatAppearance.BorderSize = 0
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(292, 238)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(116, 23)
        Me.btnCancel.TabIndex = 18
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        AddHandler Me.btnCancel.Click, AddressOf Me.PB_Cancel_Click
        AddHandler Me.btnCancel.MouseDown, AddressOf Me.btn_MouseDown
        AddHandler Me.btnCancel.MouseEnter, AddressOf Me.btn_MouseEnter
        AddHandler Me.btnCancel.MouseLeave, AddressOf Me.btn_MouseLeave
        AddHandler Me.btnCancel.MouseUp, AddressOf Me.btn_MouseUp
        '
        'Export
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackgroundImage = Global.Teldalor.My.Resources.Resources.pop_window
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(432, 302)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.tb_Path)
        Me.Controls.Add(Me.l_Path)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Export"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "OBLETEC Diabetes Management System BLE"
        AddHandler Load, AddressOf Me.Export_Load
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
