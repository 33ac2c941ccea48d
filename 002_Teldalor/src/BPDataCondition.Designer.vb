<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BPDataCondition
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
        Me.CB_DataRange = New System.Windows.Forms.ComboBox()
        Me.DTP_BGFrom = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DTP_BGTo = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CB_TimeRange = New System.Windows.Forms.ComboBox()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.BpChartGroupComboBox1 = New Teldalor.BPChartGroupComboBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(3, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Date"
        '
        'CB_DataRange
        '
        Me.CB_DataRange.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_DataRange.FormattingEnabled = True
        Me.CB_DataRange.Location = New System.Drawing.Point(100, 8)
        Me.CB_DataRange.Name = "CB_DataRange"
        Me.CB_DataRange.Size = New System.Drawing.Size(160, 24)
        Me.CB_DataRange.TabIndex = 1
        '
        'DTP_BGFrom
        '
        Me.DTP_BGFrom.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DTP_BGFrom.Location = New System.Drawing.Point(275, 8)
        Me.DTP_BGFrom.Name = "DTP_BGFrom"
        Me.DTP_BGFrom.Size = New System.Drawing.Size(130, 23)
        Me.DTP_BGFrom.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(411, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(18, 18)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "~"
        '
        'DTP_BGTo
        '
        Me.DTP_BGTo.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DTP_BGTo.Location = New System.Drawing.Point(435, 8)
        Me.DTP_BGTo.Name = "DTP_BGTo"
        Me.DTP_BGTo.Size = New System.Drawing.Size(130, 23)
        Me.DTP_BGTo.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(3, 45)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(95, 18)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Time"
        '
        'CB_TimeRange
        '
        Me.CB_TimeRange.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_TimeRange.FormattingEnabled = True
        Me.CB_TimeRange.Location = New System.Drawing.Point(100, 42)
        Me.CB_TimeRange.Name = "CB_TimeRange"
        Me.CB_TimeRange.Size = New System.Drawing.Size(160, 24)
        Me.CB_TimeRange.TabIndex = 6
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.CustomFormat = "HH:mm"
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker1.Location = New System.Drawing.Point(275, 42)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.ShowUpDown = True
        Me.DateTimePicker1.Size = New System.Drawing.Size(130, 23)
        Me.DateTimePicker1.TabIndex = 7
        Me.DateTimePicker1.Value = New Date(2017, 10, 14, 0, 0, 0, 0)
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(411, 45)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(18, 18)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "~"
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.CustomFormat = "HH:mm"
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker2.Location = New System.Drawing.Point(435, 42)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.ShowUpDown = True
        Me.DateTimePicker2.Size = New System.Drawing.Size(130, 23)
        Me.DateTimePicker2.TabIndex = 9
        Me.DateTimePicker2.Value = New Date(2017, 10, 14, 23, 59, 0, 0)
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(3, 79)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(95, 18)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Chart"
        '
        'BpChartGroupComboBox1
        '
        Me.BpChartGroupComboBox1.Location = New System.Drawing.Point(100, 73)
        Me.BpChartGroupComboBox1.Name = "BpChartGroupComboBox1"
        Me.BpChartGroupComboBox1.Size = New System.Drawing.Size(160, 30)
        Me.BpChartGroupComboBox1.TabIndex = 11
        '
        'BPDataCondition
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CB_DataRange)
        Me.Controls.Add(Me.DTP_BGFrom)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.DTP_BGTo)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CB_TimeRange)
        Me.Controls.Add(Me.DateTimePicker1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.DateTimePicker2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.BpChartGroupComboBox1)
        Me.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.Name = "BPDataCondition"
        Me.Size = New System.Drawing.Size(580, 107)
        Me.ResumeLayout(False)

    End Sub
    Friend Label1 As System.Windows.Forms.Label
    Public WithEvents CB_DataRange As System.Windows.Forms.ComboBox
    Public DTP_BGFrom As System.Windows.Forms.DateTimePicker
    Friend Label2 As System.Windows.Forms.Label
    Public DTP_BGTo As System.Windows.Forms.DateTimePicker
    Friend Label3 As System.Windows.Forms.Label
    Public WithEvents CB_TimeRange As System.Windows.Forms.ComboBox
    Public DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Public Label4 As System.Windows.Forms.Label
    Public DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend Label5 As System.Windows.Forms.Label
    Public BpChartGroupComboBox1 As Teldalor.BPChartGroupComboBox

End Class
