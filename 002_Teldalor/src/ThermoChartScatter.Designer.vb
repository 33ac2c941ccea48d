<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ThermoChartScatter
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
        Me.TT_BGChartScatter = New System.Windows.Forms.ToolTip(Me.components)
        Me.PB_OK = New System.Windows.Forms.PictureBox()
        Me.ThermoDataCondition1 = New Teldalor.BPDataCondition()
        Me.panel1 = New System.Windows.Forms.Panel()
        CType(Me.PB_OK, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PB_OK
        '
        Me.PB_OK.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PB_OK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_OK.Image = Global.Teldalor.My.Resources.Resources.Button_OK
        Me.PB_OK.Location = New System.Drawing.Point(599, 15)
        Me.PB_OK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PB_OK.Name = "PB_OK"
        Me.PB_OK.Size = New System.Drawing.Size(100, 50)
        Me.PB_OK.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PB_OK.TabIndex = 11
        Me.PB_OK.TabStop = False
        AddHandler Me.PB_OK.Click, AddressOf Me.PB_OK_Click
        AddHandler Me.PB_OK.MouseDown, AddressOf Me.PB_OK_MouseDown
        AddHandler Me.PB_OK.MouseEnter, AddressOf Me.PB_OK_MouseEnter
        AddHandler Me.PB_OK.MouseLeave, AddressOf Me.PB_OK_MouseLeave
        AddHandler Me.PB_OK.MouseUp, AddressOf Me.PB_OK_MouseUp
        '
        'ThermoDataCondition1
        '
        Me.ThermoDataCondition1.BackColor = System.Drawing.Color.Transparent
        Me.ThermoDataCondition1.ConditionType = Teldalor.BPDataCondition.DataConditionType.Chart
        Me.ThermoDataCondition1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ThermoDataCondition1.Location = New System.Drawing.Point(15, 4)
        Me.ThermoDataCondition1.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.ThermoDataCondition1.Name = "ThermoDataCondition1"
        Me.ThermoDataCondition1.Size = New System.Drawing.Size(690, 151)
        Me.ThermoDataCondition1.TabIndex = 10
        '
        'panel1
        '
        Me.panel1.Location = New System.Drawing.Point(15, 164)
        Me.panel1.Name = "panel1"
        Me.panel1.Size = New System.Drawing.Size(690, 404)
        Me.panel1.TabIndex = 12
        '
        'ThermoChartScatter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.Controls.Add(Me.panel1)
        Me.Controls.Add(Me.PB_OK)
        Me.Controls.Add(Me.ThermoDataCondition1)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "ThermoChartScatter"
        Me.Size = New System.Drawing.Size(718, 584)
        AddHandler MyBase.Load, AddressOf Me.ThermoChart_Load
        CType(Me.PB_OK, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend TT_BGChartScatter As System.Windows.Forms.ToolTip
    Friend PB_OK As System.Windows.Forms.PictureBox
    Friend ThermoDataCondition1 As Teldalor.BPDataCondition
    Private panel1 As System.Windows.Forms.Panel

End Class
