<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BGDataCondition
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cb_MP_Type = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SlotComboBox1 = New Teldalor.SlotComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CB_Date_Range = New System.Windows.Forms.ComboBox()
        Me.DTP_BGFrom = New System.Windows.Forms.DateTimePicker()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.DTP_BGTo = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ChartGroupComboBox1 = New Teldalor.BPChartGroupComboBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(3, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Parameter"
        '
        'cb_MP_Type
        '
        Me.cb_MP_Type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_MP_Type.FormattingEnabled = True
        Me.cb_MP_Type.Location = New System.Drawing.Point(100, 8)
        Me.cb_MP_Type.Name = "cb_MP_Type"
        Me.cb_MP_Type.Size = New System.Drawing.Size(160, 24)
        Me.cb_MP_Type.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(290, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 18)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Slot"
        '
        'SlotComboBox1
        '
        Me.SlotComboBox1.Location = New System.Drawing.Point(412, 8)
        Me.SlotComboBox1.Name = "SlotComboBox1"
        Me.SlotComboBox1.Size = New System.Drawing.Size(148, 26)
        Me.SlotComboBox1.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(3, 45)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(95, 18)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Date"
        '
        'CB_Date_Range
        '
        Me.CB_Date_Range.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Date_Range.FormattingEnabled = True
        Me.CB_Date_Range.Location = New System.Drawing.Point(100, 42)
        Me.CB_Date_Range.Name = "CB_Date_Range"
        Me.CB_Date_Range.Size = New System.Drawing.Size(160, 24)
        Me.CB_Date_Range.TabIndex = 5
        '
        'DTP_BGFrom
        '
        Me.DTP_BGFrom.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DTP_BGFrom.Location = New System.Drawing.Point(100, 76)
        Me.DTP_BGFrom.Name = "DTP_BGFrom"
        Me.DTP_BGFrom.Size = New System.Drawing.Size(130, 23)
        Me.DTP_BGFrom.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(236, 79)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(18, 18)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "~"
        '
        'DTP_BGTo
        '
        Me.DTP_BGTo.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DTP_BGTo.Location = New System.Drawing.Point(260, 76)
        Me.DTP_BGTo.Name = "DTP_BGTo"
        Me.DTP_BGTo.Size = New System.Drawing.Size(130, 23)
        Me.DTP_BGTo.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(290, 45)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(120, 18)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Chart"
        '
        'ChartGroupComboBox1
        '
        Me.ChartGroupComboBox1.Location = New System.Drawing.Point(412, 39)
        Me.ChartGroupComboBox1.Name = "ChartGroupComboBox1"
        Me.ChartGroupComboBox1.Size = New System.Drawing.Size(150, 30)
        Me.ChartGroupComboBox1.TabIndex = 10
        '
        'BGDataCondition
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cb_MP_Type)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.SlotComboBox1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CB_Date_Range)
        Me.Controls.Add(Me.DTP_BGFrom)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.DTP_BGTo)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ChartGroupComboBox1)
        Me.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.Name = "BGDataCondition"
        Me.Size = New System.Drawing.Size(580, 107)
        Me.ResumeLayout(False)

    End Sub
    Friend Label1 As System.Windows.Forms.Label
    Public cb_MP_Type As System.Windows.Forms.ComboBox
    Friend Label2 As System.Windows.Forms.Label
    Public SlotComboBox1 As Teldalor.SlotComboBox
    Public Label3 As System.Windows.Forms.Label
    Public WithEvents CB_Date_Range As System.Windows.Forms.ComboBox
    Public DTP_BGFrom As System.Windows.Forms.DateTimePicker
    Friend Label5 As System.Windows.Forms.Label
    Public DTP_BGTo As System.Windows.Forms.DateTimePicker
    Friend Label4 As System.Windows.Forms.Label
    Public ChartGroupComboBox1 As Teldalor.BPChartGroupComboBox

End Class
