''' <summary>
''' Group ComboBox Control
''' </summary>
Public Class BPChartGroupComboBox

    ''' <summary>
    ''' 构造函数
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The combo box is stretched to fill the control on every invalidation, so it follows resizes
    ''' after the initial layout done in Load.
    ''' </summary>
    Private Sub BPChartGroupComboBox_Invalidated(sender As Object, e As System.Windows.Forms.InvalidateEventArgs)
        ComboBox1.Top = 0
        ComboBox1.Left = 0
        ComboBox1.Width = Width
        ComboBox1.Height = Height
    End Sub

    ''' <summary>
    ''' 加载
    ''' </summary>
    Private Sub BPChartGroupComboBox_Load(sender As Object, e As System.EventArgs)

        ComboBox1.Top = 0
        ComboBox1.Left = 0
        ComboBox1.Width = Width
        ComboBox1.Height = Height
    End Sub

    ''' <summary>
    ''' 添加ComboBox中的Items
    ''' </summary>
    Public Sub addBPChartGroupData()
        ' The items are added in the order Date, Time, Week. Each call appends them again, so
        ' calling twice gives duplicates.
        ComboBox1.Items.Add(MainForm.[Default].rm.GetString("Date"))
        ComboBox1.Items.Add(MainForm.[Default].rm.GetString("Time"))
        ComboBox1.Items.Add(MainForm.[Default].rm.GetString("Week"))

        ' Index 0 selects the Date entry.
        ComboBox1.SelectedIndex = 0
    End Sub

    Friend Sub addChartGroupData()
        Throw New Exception("The method or operation is not implemented.")
    End Sub
End Class
