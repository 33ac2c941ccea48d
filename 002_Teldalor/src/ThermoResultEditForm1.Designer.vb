<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ThermoResultEditForm1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ThermoResultEditForm1))
        Me.lb_hDateTime = New System.Windows.Forms.Label()
        Me.PB_Cancel = New System.Windows.Forms.PictureBox()
        Me.TT_BGResultEditForm = New System.Windows.Forms.ToolTip(Me.components)
        Me.PB_Save = New System.Windows.Forms.PictureBox()
        Me.tableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lb_DateTime = New System.Windows.Forms.Label()
        Me.lb_hVlue = New System.Windows.Forms.Label()
        Me.lb_Vlue = New System.Windows.Forms.Label()
        Me.TB_Note = New System.Windows.Forms.TextBox()
        CType(Me.PB_Cancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Save, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lb_hDateTime
        '
        Me.lb_hDateTime.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lb_hDateTime.AutoSize = True
        Me.lb_hDateTime.BackColor = System.Drawing.Color.Transparent
        Me.lb_hDateTime.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_hDateTime.Location = New System.Drawing.Point(3, 16)
        Me.lb_hDateTime.Name = "lb_hDateTime"
        Me.lb_hDateTime.Size = New System.Drawing.Size(61, 15)
        Me.lb_hDateTime.TabIndex = 16
        Me.lb_hDateTime.Text = "DateTime"
        '
        'PB_Cancel
        '
        Me.PB_Cancel.BackColor = System.Drawing.Color.Transparent
        Me.PB_Cancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Cancel.Image = Global.Teldalor.My.Resources.Resources.Button_Cancel
        Me.PB_Cancel.Location = New System.Drawing.Point(402, 331)
        Me.PB_Cancel.Name = "PB_Cancel"
        Me.PB_Cancel.Size = New System.Drawing.Size(77, 40)
        Me.PB_Cancel.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Cancel.TabIndex = 21
        Me.PB_Cancel.TabStop = False
        '
        'PB_Save
        '
        Me.PB_Save.BackColor = System.Drawing.Color.Transparent
        Me.PB_Save.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Save.Image = Global.Teldalor.My.Resources.Resources.Button_Save
        Me.PB_Save.Location = New System.Drawing.Point(319, 331)
        Me.PB_Save.Name = "PB_Save"
        Me.PB_Save.Size = New System.Drawing.Size(77, 40)
        Me.PB_Save.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Save.TabIndex = 22
        Me.PB_Save.TabStop = False
        '
        'tableLayoutPanel1
        '
        Me.tableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.tableLayoutPanel1.ColumnCount = 2
        Me.tableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 31.60083!))
        Me.tableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 68.39917!))
        Me.tableLayoutPanel1.Controls.Add(Me.lb_hDateTime, 0, 0)
        Me.tableLayoutPanel1.Controls.Add(Me.lb_DateTime, 1, 0)
        Me.tableLayoutPanel1.Controls.Add(Me.lb_hVlue, 0, 1)
        Me.tableLayoutPanel1.Controls.Add(Me.lb_Vlue, 1, 1)
        Me.tableLayoutPanel1.Location = New System.Drawing.Point(26, 159)
        Me.tableLayoutPanel1.Name = "tableLayoutPanel1"
        Me.tableLayoutPanel1.RowCount = 2
        Me.tableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tableLayoutPanel1.Size = New System.Drawing.Size(481, 95)
        Me.tableLayoutPanel1.TabIndex = 23
        '
        'lb_DateTime
        '
        Me.lb_DateTime.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lb_DateTime.AutoSize = True
        Me.lb_DateTime.BackColor = System.Drawing.Color.Transparent
        Me.lb_DateTime.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_DateTime.Location = New System.Drawing.Point(154, 16)
        Me.lb_DateTime.Name = "lb_DateTime"
        Me.lb_DateTime.Size = New System.Drawing.Size(45, 15)
        Me.lb_DateTime.TabIndex = 16
        Me.lb_DateTime.Text = "Label1"
        '
        'lb_hVlue
        '
        Me.lb_hVlue.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lb_hVlue.AutoSize = True
        Me.lb_hVlue.BackColor = System.Drawing.Color.Transparent
        Me.lb_hVlue.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_hVlue.Location = New System.Drawing.Point(3, 63)
        Me.lb_hVlue.Name = "lb_hVlue"
        Me.lb_hVlue.Size = New System.Drawing.Size(45, 15)
        Me.lb_hVlue.TabIndex = 16
        Me.lb_hVlue.Text = "Label1"
        '
        'lb_Vlue
        '
        Me.lb_Vlue.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lb_Vlue.AutoSize = True
        Me.lb_Vlue.BackColor = System.Drawing.Color.Transparent
        Me.lb_Vlue.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_Vlue.Location = New System.Drawing.Point(154, 63)
        Me.lb_Vlue.Name = "lb_Vlue"
        Me.lb_Vlue.Size = New System.Drawing.Size(45, 15)
        Me.lb_Vlue.TabIndex = 16
        Me.lb_Vlue.Text = "Label1"
        '
        'TB_Note
        '
        Me.TB_Note.Location = New System.Drawing.Point(26, 261)
        Me.TB_Note.MaxLength = 30
        Me.TB_Note.Multiline = True
        Me.TB_Note.Name = "TB_Note"
        Me.TB_Note.Size = New System.Drawing.Size(481, 53)
        Me.TB_Note.TabIndex = 24
        '
        'ThermoResultEditForm1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.Teldalor.My.Resources.Resources.pop_window
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(533, 400)
        Me.Controls.Add(Me.TB_Note)
        Me.Controls.Add(Me.tableLayoutPanel1)
        Me.Controls.Add(Me.PB_Save)
        Me.Controls.Add(Me.PB_Cancel)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "ThermoResultEditForm1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "OBLETEC Diabetes Management System"
        Me.TransparencyKey = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        CType(Me.PB_Cancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Save, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tableLayoutPanel1.ResumeLayout(False)
        Me.tableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lb_hDateTime As System.Windows.Forms.Label
    Friend WithEvents PB_Cancel As System.Windows.Forms.PictureBox
    Friend WithEvents TT_BGResultEditForm As System.Windows.Forms.ToolTip
    Friend WithEvents PB_Save As System.Windows.Forms.PictureBox
    Private WithEvents tableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lb_DateTime As System.Windows.Forms.Label
    Friend WithEvents lb_hVlue As System.Windows.Forms.Label
    Friend WithEvents lb_Vlue As System.Windows.Forms.Label
    Private WithEvents TB_Note As System.Windows.Forms.TextBox
End Class
