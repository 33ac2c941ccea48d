<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BGChartScatter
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TT_BGChartScatter = New System.Windows.Forms.ToolTip(Me.components)
        Me.panel1 = New System.Windows.Forms.Panel()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.BgDataCondition1 = New Teldalor.BGDataCondition()
        Me.SuspendLayout()
        '
        'panel1
        '
        Me.panel1.Location = New System.Drawing.Point(15, 148)
        Me.panel1.Name = "panel1"
        Me.panel1.Size = New System.Drawing.Size(690, 404)
        Me.panel1.TabIndex = 4
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.Transparent
        Me.btnOK.BackgroundImage = My.Resources.MSG_Button
        Me.btnOK.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnOK.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(250, 66, 56)
        Me.btnOK.FlatAppearance.BorderSize = 0
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.btnOK.ForeColor = System.Drawing.Color.White
        Me.btnOK.Location = New System.Drawing.Point(590, 25)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(116, 23)
        Me.btnOK.TabIndex = 19
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'BgDataCondition1
        '
        Me.BgDataCondition1.ConditionType = Teldalor.BGDataCondition.DataConditionType.Chart
        Me.BgDataCondition1.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.BgDataCondition1.Location = New System.Drawing.Point(3, 8)
        Me.BgDataCondition1.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.BgDataCondition1.Name = "BgDataCondition1"
        Me.BgDataCondition1.Size = New System.Drawing.Size(581, 130)
        Me.BgDataCondition1.TabIndex = 0
        '
        'BGChartScatter
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.Controls.Add(Me.BgDataCondition1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.panel1)
        Me.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "BGChartScatter"
        Me.Size = New System.Drawing.Size(718, 561)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BgDataCondition1 As Teldalor.BGDataCondition
    Private WithEvents panel1 As System.Windows.Forms.Panel
    Friend WithEvents TT_BGChartScatter As System.Windows.Forms.ToolTip
    Private WithEvents btnOK As System.Windows.Forms.Button
End Class
