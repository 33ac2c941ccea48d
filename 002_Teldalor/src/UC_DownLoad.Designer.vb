<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_DownLoad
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
    Me.Panel1 = New System.Windows.Forms.Panel()
    Me.btn_Back = New System.Windows.Forms.Button()
    Me.btn_Next = New System.Windows.Forms.Button()
    Me.toolTip1 = New System.Windows.Forms.ToolTip(Me.components)
    Me.Panel1.SuspendLayout()
    Me.SuspendLayout()
    '
    'Panel1
    '
    Me.Panel1.Controls.Add(Me.btn_Back)
    Me.Panel1.Controls.Add(Me.btn_Next)
    Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.Panel1.Location = New System.Drawing.Point(0, 0)
    Me.Panel1.Name = "panel1"
    Me.Panel1.Size = New System.Drawing.Size(718, 555)
    Me.Panel1.TabIndex = 0
    '
    'btn_Back
    '
    Me.btn_Back.BackgroundImage = Global.Teldalor.My.Resources.Resources.MSG_Button
    Me.btn_Back.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
    Me.btn_Back.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(56, Byte), Integer))
    Me.btn_Back.FlatAppearance.BorderSize = 0
    Me.btn_Back.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btn_Back.ForeColor = System.Drawing.Color.White
    Me.btn_Back.Location = New System.Drawing.Point(438, 500)
    Me.btn_Back.Name = "btn_Back"
    Me.btn_Back.Size = New System.Drawing.Size(110, 25)
    Me.btn_Back.TabIndex = 52
    Me.btn_Back.Text = "Back"
    Me.btn_Back.UseVisualStyleBackColor = True
    Me.btn_Back.Visible = False
    '
    'btn_Next
    '
    Me.btn_Next.BackgroundImage = Global.Teldalor.My.Resources.Resources.MSG_Button
    Me.btn_Next.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
    Me.btn_Next.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(56, Byte), Integer))
    Me.btn_Next.FlatAppearance.BorderSize = 0
    Me.btn_Next.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btn_Next.ForeColor = System.Drawing.Color.White
    Me.btn_Next.Location = New System.Drawing.Point(580, 500)
    Me.btn_Next.Name = "btn_Next"
    Me.btn_Next.Size = New System.Drawing.Size(110, 25)
    Me.btn_Next.TabIndex = 52
    Me.btn_Next.Text = "Next"
    Me.btn_Next.UseVisualStyleBackColor = True
    '
    'UC_DownLoad
    '
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
    Me.Controls.Add(Me.Panel1)
    Me.Font = New System.Drawing.Font("Arial", 9.75!)
    Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.Name = "UC_DownLoad"
    Me.Size = New System.Drawing.Size(718, 555)
    Me.Panel1.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub

  Private WithEvents Panel1 As System.Windows.Forms.Panel
  Private WithEvents toolTip1 As System.Windows.Forms.ToolTip
  Private WithEvents btn_Next As System.Windows.Forms.Button
  Private WithEvents btn_Back As System.Windows.Forms.Button

End Class
