''' <summary>
''' Hosts a UC_Meter picker as one step of a wizard and remembers which meter and which connection
''' the user chose. UC_Meter reports back through three events: one stores the meter ID, auto number
''' and multi-user flag, and two store the cable flag together with either a COM port or a BLE MAC.
''' In setMeterTime and clearMeterRecord modes, choosing a meter decides whether Next is shown or an
''' error message appears. The host reads getConnectInfo after the selection and listens to
''' rtEvent_Button, which is raised with True when Next is clicked. Fields keep their values from
''' earlier events, so a snapshot holds whatever the latest events left.
''' </summary>
Public Class UC_Step12
    ''' <summary>
    ''' Set only by SelectMeter, so it stays Nothing until UC_Meter raises rtEvent_MeterID.
    ''' </summary>
    Dim Meter_AutoNo As String
    Dim MeterID As String
    Dim MultiUser As Boolean
    Dim iCOM_Port As Integer
    Dim uc_Meter As UC_Meter
    Private mode As setMode
    ''' <summary>
    ''' Tells which of iCOM_Port or sMeter_MAC matters, and both connect handlers set it.
    ''' </summary>
    Dim bisCable As Boolean
    Dim sMeter_MAC As String = ""

    Enum setMode
        setMeterTime
        clearMeterRecord
        download
    End Enum

    Public Sub New(ByVal MODE As setMode)

        ' 設計工具需要此呼叫。
        InitializeComponent()

        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。
        Me.mode = MODE
        If MODE = setMode.setMeterTime OrElse MODE = setMode.clearMeterRecord Then
            uc_Meter = New UC_Meter(False, Color.FromArgb(66, 66, 66), MODE)
        Else
            uc_Meter = New UC_Meter(False, Color.FromArgb(66, 66, 66), MODE)
        End If

        ' These handlers are the only way this step learns the user's choice, so without them
        ' getConnectInfo returns default fields.
        AddHandler uc_Meter.rtEvent_MeterID, New UC_Meter.returnEvent(AddressOf SelectMeter)
        AddHandler uc_Meter.rtEvent_CONNECT, New UC_Meter.returnEvent2(AddressOf SelectMeterConnect)
        AddHandler uc_Meter.rtEvent_CONNECT_BLE, New UC_Meter.returnEvent_BLE(AddressOf SelectMeterConnect_BLE)

        uc_Meter.Location = New Point(Me.Lab_Step2.Location.X - 5, Me.Lab_Step2.Location.Y + Me.Lab_Step2.Size.Height + 2)
        uc_Meter.Size = New Size(360, 200)
        Me.panel1.Controls.Add(uc_Meter)
        ' Location is set before Size because the height below reads the new Y. With Y = 197+200+5
        ' = 402, the height is 518 - 402 - 10 = 106.
        Me.label_err.Location = New Point(Me.Lab_Step2.Location.X, uc_Meter.Location.Y + uc_Meter.Size.Height + 5)
        Me.label_err.Size = New Size(uc_Meter.Size.Width - 20, Me.panel1.Size.Height - Me.label_err.Location.Y - 10)
        ' Download mode hides and disables Next for good, because SelectMeter never changes it in
        ' that mode; in the other modes Next starts visible and SelectMeter may hide it.
        If Me.mode = setMode.download Then
            Me.btn_Next.Visible = False
            Me.btn_Next.Enabled = False
        Else
            Me.btn_Next.Visible = True
            Me.btn_Next.Enabled = True
        End If
    End Sub

    Private Sub UC_Step12_Load(ByVal sender As Object, ByVal e As EventArgs)
        Me.Lab_Step2.Text = MainForm.rm.GetString("DownLoad_Step2_Text")
        Me.Label_Step1.Text = MainForm.rm.GetString("Step") & " 1"
        setToolTip()
    End Sub

    Private Sub setToolTip()
        btn_Next.Text = MainForm.rm.GetString("Button_Next")
    End Sub

    ''' <summary>
    ''' Handles a cable connection: the step-one text follows the transport, and the port is kept
    ''' for getConnectInfo while sMeter_MAC keeps any earlier value.
    ''' </summary>
    Private Sub SelectMeterConnect(ByVal isCable As Boolean, ByVal iComPort As Integer)
        If isCable Then
            Me.Lab_Step1.Text = MainForm.rm.GetString("DownLoad_Step1_Text")
        Else
            Me.Lab_Step1.Text = MainForm.rm.GetString("DownLoad_Step1_Text_BLE")
        End If

        Me.bisCable = isCable
        iCOM_Port = iComPort
    End Sub

    ''' <summary>
    ''' Handles a BLE connection: it stores the MAC instead of a port, and iCOM_Port keeps any
    ''' earlier value.
    ''' </summary>
    Private Sub SelectMeterConnect_BLE(ByVal isCable As Boolean, ByVal sMAC As String)
        If isCable Then
            Me.Lab_Step1.Text = MainForm.rm.GetString("DownLoad_Step1_Text")
        Else
            Me.Lab_Step1.Text = MainForm.rm.GetString("DownLoad_Step1_Text_BLE")
        End If
        Me.bisCable = isCable
        sMeter_MAC = sMAC
    End Sub

    Private Sub SelectMeter(ByVal Meter_ID As String, ByVal Multi_User As Boolean, ByVal Meter_Auto_No As String)
        Meter_AutoNo = Meter_Auto_No
        MeterID = Meter_ID
        MultiUser = Multi_User

        ' The selection is saved first, so getConnectInfo reports it even when the meter fails the
        ' check below.
        If mode = setMode.setMeterTime Then

            ' On a pass, the error label is cleared and Next is shown; on a fail, the resource
            ' message appears and Next is hidden, so the host cannot move on.
            If IfOfferUpdateTime(MeterID) = True Then
                Me.label_err.Text = ""
                Me.label_err.Visible = False
                Me.btn_Next.Visible = True
            Else
                Me.label_err.Text = MainForm.rm.GetString("UpdateMeterTime")
                Me.label_err.Visible = True
                Me.btn_Next.Visible = False
            End If
        ElseIf mode = setMode.clearMeterRecord Then
            If IfOfferClearData(MeterID) = True Then
                Me.label_err.Text = ""
                Me.label_err.Visible = False
                Me.btn_Next.Visible = True
            Else
                Me.label_err.Text = MainForm.rm.GetString("UpdateMeterTime")
                Me.label_err.Visible = True
                Me.btn_Next.Visible = False
            End If
        ElseIf mode = setMode.download Then

        End If

    End Sub

    Public Structure SelectMeterConnectInfo
        Dim sMeter_AutoNo As String
        Dim sMeterID As String
        Dim bisCable As Boolean
        Dim iCOM_Port As Integer
        Dim bMultiUser As Boolean
        Dim iMeterUserNo As Integer
        Dim BLE_MAC As String
    End Structure

    ''' <summary>
    ''' Copies the stored selection into a new structure and also refreshes the step-one label text
    ''' as a side effect.
    ''' </summary>
    Friend Function getConnectInfo() As SelectMeterConnectInfo
        Dim Minfo As SelectMeterConnectInfo
        Minfo.sMeter_AutoNo = Meter_AutoNo
        Minfo.sMeterID = MeterID
        Minfo.bisCable = bisCable

        If bisCable Then
            Me.Lab_Step1.Text = MainForm.rm.GetString("DownLoad_Step1_Text")
        Else
            Me.Lab_Step1.Text = MainForm.rm.GetString("DownLoad_Step1_Text_BLE")
        End If

        Minfo.BLE_MAC = sMeter_MAC
        Minfo.iCOM_Port = iCOM_Port
        Minfo.bMultiUser = MultiUser
        ' Convert.ToInt32 throws FormatException if the SUserNo setting does not hold an integer
        ' string.
        Minfo.iMeterUserNo = Convert.ToInt32(My.Settings.SUserNo.ToString)

        Return Minfo
    End Function

#Region "Return the command forward ANDBACK"
    ''' <summary>
    ''' Raised only from PB_Next_Click, and always with True.
    ''' </summary>
    Friend Event rtEvent_Button As returnEvent
    Friend Delegate Sub returnEvent(ByVal bIsNext As Boolean)

#End Region

    Private Sub PB_Next_Click(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent rtEvent_Button(True)
    End Sub

    ''' <summary>
    ''' Pressing the button shows the selected image, and entering, leaving or releasing it restores
    ''' the normal image.
    ''' </summary>
    Private Sub btn_Next_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        btn_Next.BackgroundImage = My.Resources.MSG_Button_Select
    End Sub

    Private Sub btn_Next_MouseEnter(ByVal sender As Object, ByVal e As EventArgs)
        btn_Next.BackgroundImage = My.Resources.MSG_Button
    End Sub

    Private Sub btn_Next_MouseLeave(ByVal sender As Object, ByVal e As EventArgs)
        btn_Next.BackgroundImage = My.Resources.MSG_Button
    End Sub

    Private Sub btn_Next_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        btn_Next.BackgroundImage = My.Resources.MSG_Button
    End Sub
End Class
