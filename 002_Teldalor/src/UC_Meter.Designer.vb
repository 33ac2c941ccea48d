<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_Meter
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
    Friend WithEvents GroupBox1 As System.Windows.Forms.Panel
    Friend WithEvents cb_comport As ComboBox
    Friend WithEvents lb_comport As Label
    Friend WithEvents cb_Conway As ComboBox
    Friend WithEvents lbConway As Label
    Friend WithEvents cb_UserNo As ComboBox
    Friend WithEvents l_UserNo As Label
    Friend WithEvents PB_MeterPicture As PictureBox
    Friend WithEvents CB_Meter As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents lb_BLE_MAC As Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.Panel()
        Me.lb_BLE_MAC = New System.Windows.Forms.Label()
        Me.cb_comport = New System.Windows.Forms.ComboBox()
        Me.lb_comport = New System.Windows.Forms.Label()
        Me.cb_Conway = New System.Windows.Forms.ComboBox()
        Me.lbConway = New System.Windows.Forms.Label()
        Me.cb_UserNo = New System.Windows.Forms.ComboBox()
        Me.l_UserNo = New System.Windows.Forms.Label()
        Me.PB_MeterPicture = New System.Windows.Forms.PictureBox()
        Me.CB_Meter = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PB_MeterPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lb_BLE_MAC)
        Me.GroupBox1.Controls.Add(Me.cb_comport)
        Me.GroupBox1.Controls.Add(Me.lb_comport)
        Me.GroupBox1.Controls.Add(Me.cb_Conway)
        Me.GroupBox1.Controls.Add(Me.lbConway)
        Me.GroupBox1.Controls.Add(Me.cb_UserNo)
        Me.GroupBox1.Controls.Add(Me.l_UserNo)
        Me.GroupBox1.Controls.Add(Me.PB_MeterPicture)
        Me.GroupBox1.Controls.Add(Me.CB_Meter)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Location = New System.Drawing.Point(2, 0)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.GroupBox1.Size = New System.Drawing.Size(390, 560)
        Me.GroupBox1.TabIndex = 18
        '
        'lb_BLE_MAC
        '
        Me.lb_BLE_MAC.AutoSize = True
        Me.lb_BLE_MAC.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_BLE_MAC.ForeColor = System.Drawing.Color.White
        Me.lb_BLE_MAC.Location = New System.Drawing.Point(194, 527)
        Me.lb_BLE_MAC.Name = "lb_BLE_MAC"
        Me.lb_BLE_MAC.Size = New System.Drawing.Size(42, 16)
        Me.lb_BLE_MAC.TabIndex = 15
        Me.lb_BLE_MAC.Text = "label8"
        '
        'cb_comport
        '
        Me.cb_comport.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_comport.FormattingEnabled = True
        Me.cb_comport.Location = New System.Drawing.Point(192, 492)
        Me.cb_comport.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.cb_comport.Name = "cb_comport"
        Me.cb_comport.Size = New System.Drawing.Size(172, 24)
        Me.cb_comport.TabIndex = 14
        '
        'lb_comport
        '
        Me.lb_comport.AutoSize = True
        Me.lb_comport.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_comport.ForeColor = System.Drawing.Color.White
        Me.lb_comport.Location = New System.Drawing.Point(12, 496)
        Me.lb_comport.Name = "lb_comport"
        Me.lb_comport.Size = New System.Drawing.Size(42, 16)
        Me.lb_comport.TabIndex = 13
        Me.lb_comport.Text = "label8"
        '
        'cb_Conway
        '
        Me.cb_Conway.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_Conway.FormattingEnabled = True
        Me.cb_Conway.Location = New System.Drawing.Point(192, 457)
        Me.cb_Conway.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.cb_Conway.Name = "cb_Conway"
        Me.cb_Conway.Size = New System.Drawing.Size(172, 24)
        Me.cb_Conway.TabIndex = 14
        '
        'lbConway
        '
        Me.lbConway.AutoSize = True
        Me.lbConway.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbConway.ForeColor = System.Drawing.Color.White
        Me.lbConway.Location = New System.Drawing.Point(12, 461)
        Me.lbConway.Name = "lbConway"
        Me.lbConway.Size = New System.Drawing.Size(49, 16)
        Me.lbConway.TabIndex = 13
        Me.lbConway.Text = "label8_"
        '
        'cb_UserNo
        '
        Me.cb_UserNo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_UserNo.FormattingEnabled = True
        Me.cb_UserNo.Location = New System.Drawing.Point(192, 422)
        Me.cb_UserNo.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.cb_UserNo.Name = "cb_UserNo"
        Me.cb_UserNo.Size = New System.Drawing.Size(172, 24)
        Me.cb_UserNo.TabIndex = 14
        '
        'l_UserNo
        '
        Me.l_UserNo.AutoSize = True
        Me.l_UserNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.l_UserNo.ForeColor = System.Drawing.Color.White
        Me.l_UserNo.Location = New System.Drawing.Point(12, 426)
        Me.l_UserNo.Name = "l_UserNo"
        Me.l_UserNo.Size = New System.Drawing.Size(42, 16)
        Me.l_UserNo.TabIndex = 13
        Me.l_UserNo.Text = "label8"
        '
        'PB_MeterPicture
        '
        Me.PB_MeterPicture.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PB_MeterPicture.Location = New System.Drawing.Point(15, 23)
        Me.PB_MeterPicture.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.PB_MeterPicture.Name = "PB_MeterPicture"
        Me.PB_MeterPicture.Size = New System.Drawing.Size(350, 350)
        Me.PB_MeterPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_MeterPicture.TabIndex = 5
        Me.PB_MeterPicture.TabStop = False
        '
        'CB_Meter
        '
        Me.CB_Meter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Meter.FormattingEnabled = True
        Me.CB_Meter.Location = New System.Drawing.Point(192, 387)
        Me.CB_Meter.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.CB_Meter.Name = "CB_Meter"
        Me.CB_Meter.Size = New System.Drawing.Size(172, 24)
        Me.CB_Meter.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(12, 391)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 16)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Label3"
        '
        'UC_Meter
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "UC_Meter"
        Me.Size = New System.Drawing.Size(394, 566)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PB_MeterPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
