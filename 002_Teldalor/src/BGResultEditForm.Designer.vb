<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BGResultEditForm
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BGResultEditForm))
        Me.TT_BGResultEditForm = New System.Windows.Forms.ToolTip(Me.components)
        Me.tableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lb_Slot = New System.Windows.Forms.Label()
        Me.lb_P1 = New System.Windows.Forms.Label()
        Me.lb_DateTime = New System.Windows.Forms.Label()
        Me.lb_DateTime_value = New System.Windows.Forms.Label()
        Me.lb_Slot_value = New System.Windows.Forms.Label()
        Me.lb_P1_value = New System.Windows.Forms.Label()
        Me.TB_Note = New System.Windows.Forms.TextBox()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.btn__Cancel = New System.Windows.Forms.Button()
        Me.tableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tableLayoutPanel1
        '
        Me.tableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.tableLayoutPanel1.ColumnCount = 2
        Me.tableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 27.91667!))
        Me.tableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 72.08334!))
        Me.tableLayoutPanel1.Controls.Add(Me.lb_Slot, 0, 2)
        Me.tableLayoutPanel1.Controls.Add(Me.lb_P1, 0, 1)
        Me.tableLayoutPanel1.Controls.Add(Me.lb_DateTime, 0, 0)
        Me.tableLayoutPanel1.Controls.Add(Me.lb_DateTime_value, 1, 0)
        Me.tableLayoutPanel1.Controls.Add(Me.lb_Slot_value, 1, 2)
        Me.tableLayoutPanel1.Controls.Add(Me.lb_P1_value, 1, 1)
        Me.tableLayoutPanel1.Location = New System.Drawing.Point(34, 129)
        Me.tableLayoutPanel1.Name = "tableLayoutPanel1"
        Me.tableLayoutPanel1.RowCount = 3
        Me.tableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33332!))
        Me.tableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.tableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.tableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tableLayoutPanel1.Size = New System.Drawing.Size(460, 136)
        Me.tableLayoutPanel1.TabIndex = 23
        '
        'lb_Slot
        '
        Me.lb_Slot.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lb_Slot.AutoSize = True
        Me.lb_Slot.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.lb_Slot.Location = New System.Drawing.Point(3, 105)
        Me.lb_Slot.Name = "lb_Slot"
        Me.lb_Slot.Size = New System.Drawing.Size(31, 16)
        Me.lb_Slot.TabIndex = 24
        Me.lb_Slot.Text = "Slot"
        '
        'lb_P1
        '
        Me.lb_P1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lb_P1.AutoSize = True
        Me.lb_P1.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.lb_P1.Location = New System.Drawing.Point(3, 59)
        Me.lb_P1.Name = "lb_P1"
        Me.lb_P1.Size = New System.Drawing.Size(79, 16)
        Me.lb_P1.TabIndex = 24
        Me.lb_P1.Text = "Parameter 1"
        '
        'lb_DateTime
        '
        Me.lb_DateTime.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lb_DateTime.AutoSize = True
        Me.lb_DateTime.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.lb_DateTime.Location = New System.Drawing.Point(3, 14)
        Me.lb_DateTime.Name = "lb_DateTime"
        Me.lb_DateTime.Size = New System.Drawing.Size(63, 16)
        Me.lb_DateTime.TabIndex = 24
        Me.lb_DateTime.Text = "DateTime"
        '
        'lb_DateTime_value
        '
        Me.lb_DateTime_value.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lb_DateTime_value.AutoSize = True
        Me.lb_DateTime_value.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.lb_DateTime_value.Location = New System.Drawing.Point(131, 14)
        Me.lb_DateTime_value.Name = "lb_DateTime_value"
        Me.lb_DateTime_value.Size = New System.Drawing.Size(29, 16)
        Me.lb_DateTime_value.TabIndex = 24
        Me.lb_DateTime_value.Text = "XXX"
        '
        'lb_Slot_value
        '
        Me.lb_Slot_value.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lb_Slot_value.AutoSize = True
        Me.lb_Slot_value.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.lb_Slot_value.Location = New System.Drawing.Point(131, 105)
        Me.lb_Slot_value.Name = "lb_Slot_value"
        Me.lb_Slot_value.Size = New System.Drawing.Size(31, 16)
        Me.lb_Slot_value.TabIndex = 24
        Me.lb_Slot_value.Text = "Slot"
        '
        'lb_P1_value
        '
        Me.lb_P1_value.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lb_P1_value.AutoSize = True
        Me.lb_P1_value.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.lb_P1_value.Location = New System.Drawing.Point(131, 59)
        Me.lb_P1_value.Name = "lb_P1_value"
        Me.lb_P1_value.Size = New System.Drawing.Size(79, 16)
        Me.lb_P1_value.TabIndex = 24
        Me.lb_P1_value.Text = "Parameter 1"
        '
        'TB_Note
        '
        Me.TB_Note.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.TB_Note.Location = New System.Drawing.Point(34, 272)
        Me.TB_Note.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TB_Note.MaxLength = 30
        Me.TB_Note.Multiline = True
        Me.TB_Note.Name = "TB_Note"
        Me.TB_Note.Size = New System.Drawing.Size(460, 52)
        Me.TB_Note.TabIndex = 24
        '
        'btn_Save
        '
        Me.btn_Save.BackColor = System.Drawing.Color.Transparent
        Me.btn_Save.BackgroundImage = Global.Teldalor.My.Resources.Resources.MSG_Button
        Me.btn_Save.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_Save.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(56, Byte), Integer))
        Me.btn_Save.FlatAppearance.BorderSize = 0
        Me.btn_Save.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_Save.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.btn_Save.ForeColor = System.Drawing.Color.White
        Me.btn_Save.Location = New System.Drawing.Point(304, 341)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(89, 23)
        Me.btn_Save.TabIndex = 25
        Me.btn_Save.Text = "Save"
        Me.btn_Save.UseVisualStyleBackColor = False
        AddHandler Me.btn_Save.Click, New System.EventHandler(AddressOf Me.PB_Save_Click)
        AddHandler Me.btn_Save.MouseDown, New System.Windows.Forms.MouseEventHandler(AddressOf Me.btn_MouseDown)
        AddHandler Me.btn_Save.MouseEnter, New System.EventHandler(AddressOf Me.btn_MouseEnter)
        AddHandler Me.btn_Save.MouseLeave, New System.EventHandler(AddressOf Me.btn_MouseLeave)
        AddHandler Me.btn_Save.MouseUp, New System.Windows.Forms.MouseEventHandler(AddressOf Me.btn_MouseUp)
        '
        'btn__Cancel
        '
        Me.btn__Cancel.BackColor = System.Drawing.Color.Transparent
        Me.btn__Cancel.BackgroundImage = Global.Teldalor.My.Resources.Resources.MSG_Button
        Me.btn__Cancel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn__Cancel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(56, Byte), Integer))
        Me.btn__Cancel.FlatAppearance.BorderSize = 0
        Me.btn__Cancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn__Cancel.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.btn__Cancel.ForeColor = System.Drawing.Color.White
        Me.btn__Cancel.Location = New System.Drawing.Point(407, 341)
        Me.btn__Cancel.Name = "btn__Cancel"
        Me.btn__Cancel.Size = New System.Drawing.Size(89, 23)
        Me.btn__Cancel.TabIndex = 25
        Me.btn__Cancel.Text = "Cancel"
        Me.btn__Cancel.UseVisualStyleBackColor = False
        AddHandler Me.btn__Cancel.Click, New System.EventHandler(AddressOf Me.PB_Cancel_Click)
        AddHandler Me.btn__Cancel.MouseDown, New System.Windows.Forms.MouseEventHandler(AddressOf Me.btn_MouseDown)
        AddHandler Me.btn__Cancel.MouseEnter, New System.EventHandler(AddressOf Me.btn_MouseEnter)
        AddHandler Me.btn__Cancel.MouseLeave, New System.EventHandler(AddressOf Me.btn_MouseLeave)
        AddHandler Me.btn__Cancel.MouseUp, New System.Windows.Forms.MouseEventHandler(AddressOf Me.btn_MouseUp)
        '
        'BGResultEditForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.Teldalor.My.Resources.Resources.pop_window
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(533, 400)
        Me.Controls.Add(Me.btn__Cancel)
        Me.Controls.Add(Me.btn_Save)
        Me.Controls.Add(Me.TB_Note)
        Me.Controls.Add(Me.tableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "BGResultEditForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "OBLETEC Diabetes Management System BLE"
        Me.TransparencyKey = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        AddHandler Me.Load, New System.EventHandler(AddressOf Me.BGResultEditForm_Load)
        AddHandler Me.MouseDown, New System.Windows.Forms.MouseEventHandler(AddressOf Me.BGResultEditForm_MouseDown)
        AddHandler Me.MouseMove, New System.Windows.Forms.MouseEventHandler(AddressOf Me.BGResultEditForm_MouseMove)
        Me.tableLayoutPanel1.ResumeLayout(False)
        Me.tableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend TT_BGResultEditForm As System.Windows.Forms.ToolTip
    Private tableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private lb_Slot As System.Windows.Forms.Label
    Private lb_P1 As System.Windows.Forms.Label
    Private lb_DateTime As System.Windows.Forms.Label
    Private lb_DateTime_value As System.Windows.Forms.Label
    Private lb_P1_value As System.Windows.Forms.Label
    Private lb_Slot_value As System.Windows.Forms.Label
    Friend TB_Note As System.Windows.Forms.TextBox
    Private btn_Save As System.Windows.Forms.Button
    Private btn__Cancel As System.Windows.Forms.Button

End Class
