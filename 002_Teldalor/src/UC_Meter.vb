''' <summary>
''' A user control for choosing a meter model, a user slot on multi-user meters, and a connection
''' way (wired serial or wireless BLE) with its port or device. On load it fills the meter list from
''' the meter table and selects the meter saved in the current user profile. It then builds the
''' two-row connection-way list and restores the saved way and BLE device. Selection changes go out
''' through three events: meter ID with multi-user flag, wired connection with a COM number, and BLE
''' connection with a MAC. The host then calls checkUIbySave and getParameter to validate and
''' collect the choices as name/value rows.
''' </summary>
Public Class UC_Meter
#Region "Variable"
    ''' <summary>
    ''' Set by the meter handler when the selected meter's UserNo is above 1; getParameter then
    ''' writes the chosen slot instead of '0'.
    ''' </summary>
    Dim bMultiUser As Boolean
    Dim ShowPicture As Boolean
    ''' <summary>
    ''' True only in download mode; otherwise the user-slot row stays hidden even for a multi-user
    ''' meter.
    ''' </summary>
    Dim bShowUserNo As Boolean
    ''' <summary>
    ''' Loaded once in Load; CB_Meter items are added in this table's row order, and the meter
    ''' handler looks rows up again by name.
    ''' </summary>
    Dim DT_MeterInfo As DataTable

    ''' <summary>
    ''' Wired events carry bIsCable True only from cb_Conway_select_Event when the wired way is
    ''' chosen; the port handler always passes False.
    ''' </summary>
    Friend Delegate Sub returnEvent(MeterID As String, bMultiUser As Boolean, Meter_AutoNo As String)
    Friend Delegate Sub returnEvent2(bIsCable As Boolean, iCOM As Integer)
    Friend Delegate Sub returnEvent_BLE(bIsCable As Boolean, MAC As String)

    Friend Event rtEvent_MeterID As returnEvent
    Friend Event rtEvent_CONNECT As returnEvent2
    Friend Event rtEvent_CONNECT_BLE As returnEvent_BLE

    Dim bConnectWayReady As Boolean ' 確認 CB_ConnectWay 事件是否能被催發(程式一開始初始化時不能被催發)
#End Region

#Region "New"
    ''' <summary>
    ''' Only stores settings and colours; layout waits for Load because UI_setup sizes everything
    ''' from the control's final size.
    ''' </summary>
    Public Sub New(bShowPicture As Boolean, textColor As Color, ByVal MODE As UC_Step12.setMode)
        InitializeComponent()
        ShowPicture = bShowPicture

        If MODE = UC_Step12.setMode.download Then
            bShowUserNo = True
        Else
            bShowUserNo = False
        End If

        lb_BLE_MAC.ForeColor = textColor
        lb_comport.ForeColor = textColor
        lbConway.ForeColor = textColor
        l_UserNo.ForeColor = textColor
        Label3.ForeColor = textColor
    End Sub

#End Region

#Region "Load Form"
    ''' <summary>
    ''' Stacks label rows 33 pixels apart under the model label, and places each combo 155 pixels
    ''' right and 4 up so its text lines up. The picture is a square whose side is the group box
    ''' width minus 10. For example, a control 300 wide gives a 296 box, a 286x286 picture, and the
    ''' model label at Y 12+286+10 = 308.
    ''' </summary>
    Private Sub UI_setup(ShowPicture As Boolean)
        GroupBox1.Location = New Point(2, 2)
        GroupBox1.Size = New Size(Me.Size.Width - 4, Me.Size.Height - 4)

        PB_MeterPicture.Location = New Point(5, 12)
        PB_MeterPicture.Size = New Size(GroupBox1.Size.Width - 10, GroupBox1.Size.Width - 10)
        PB_MeterPicture.Visible = ShowPicture

        If ShowPicture = False Then
            '機型標籤高度放在圖片Y適中位置
            Label3.Location = New Point(PB_MeterPicture.Location.X, PB_MeterPicture.Location.Y + 5)
        Else
            '機型標籤高度放在圖片下方
            Label3.Location = New Point(PB_MeterPicture.Location.X - 2, PB_MeterPicture.Location.Y + PB_MeterPicture.Size.Height + 10)
        End If

        l_UserNo.Location = New Point(Label3.Location.X, Label3.Location.Y + 33)
        lbConway.Location = New Point(l_UserNo.Location.X, l_UserNo.Location.Y + 33)
        lb_comport.Location = New Point(lbConway.Location.X, lbConway.Location.Y + 33)

        CB_Meter.Location = New Point(Label3.Location.X + 155, Label3.Location.Y - 4)
        cb_UserNo.Location = New Point(l_UserNo.Location.X + 155, l_UserNo.Location.Y - 4)
        cb_Conway.Location = New Point(lbConway.Location.X + 155, lbConway.Location.Y - 4)
        cb_comport.Location = New Point(lb_comport.Location.X + 155, lb_comport.Location.Y - 4)

        lb_BLE_MAC.Location = New Point(cb_comport.Location.X, cb_comport.Location.Y + 30)

    End Sub

    ''' <summary>
    ''' When hidden, the connection-way and port rows move up one row into the user-slot position so
    ''' no gap is left. The group box height is recomputed to end 32 pixels below the port label.
    ''' </summary>
    Private Sub showUserNo(bShow As Boolean)

        l_UserNo.Visible = bShow
        cb_UserNo.Visible = bShow
        cb_UserNo.Enabled = bShow

        If Not bShow Then
            cb_Conway.Location = New Point(CB_Meter.Location.X, CB_Meter.Location.Y + 33)
            cb_comport.Location = New Point(cb_Conway.Location.X, cb_Conway.Location.Y + 33)
            lb_BLE_MAC.Location = New Point(cb_comport.Location.X, cb_comport.Location.Y + 30)

            lbConway.Location = New Point(Label3.Location.X, Label3.Location.Y + 33)
            lb_comport.Location = New Point(lbConway.Location.X, lbConway.Location.Y + 33)
        Else
            cb_Conway.Location = New Point(cb_UserNo.Location.X, cb_UserNo.Location.Y + 33)
            cb_comport.Location = New Point(cb_Conway.Location.X, cb_Conway.Location.Y + 33)
            lb_BLE_MAC.Location = New Point(cb_comport.Location.X, cb_comport.Location.Y + 30)

            lbConway.Location = New Point(l_UserNo.Location.X, l_UserNo.Location.Y + 33)
            lb_comport.Location = New Point(lbConway.Location.X, lbConway.Location.Y + 33)

        End If
        GroupBox1.Size = New Size(GroupBox1.Size.Width, lb_comport.Location.Y + lb_comport.Size.Height + 32)
    End Sub

    Private Sub UC_Meter_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        UI_setup(ShowPicture)

        '### 語系化開始 ###
        Label3.Text = MainForm.rm.GetString("DownLoad_Step2_Meter")
        l_UserNo.Text = MainForm.rm.GetString("UserNo")
        '### 語系化結束 ###

        DT_MeterInfo = PublicFunction.getMeterInfo_ALL()
        Dim MeterIndex As Integer = 0
        Dim iRowIndex As Integer = 0
        ' Holds each row's AutoNo at the same index as its CB_Meter item, so getParameter can turn
        ' the selected index back into the key.
        Dim aryMeterNo(DT_MeterInfo.Rows.Count - 1) As String

        For Each row As DataRow In DT_MeterInfo.Rows
            aryMeterNo(iRowIndex) = row.Item("AutoNo").ToString

            CB_Meter.Items.Add(row.Item("MeterName").ToString)

            ' If no row matches the profile's MeterNo, MeterIndex stays 0 and the first meter is
            ' selected.
            If row.Item("AutoNo").ToString.Equals(PublicFunction.dr_Now_UserProfile("MeterNo").ToString) Then
                MeterIndex = iRowIndex
            End If

            iRowIndex += 1
        Next

        CB_Meter.Tag = aryMeterNo
        ' Changing the index from -1 fires CB_Meter_SelectedIndexChanged, which sets up the
        ' user-slot row and raises rtEvent_MeterID.
        CB_Meter.SelectedIndex = MeterIndex

        '----- 連線方式開始 -----
        Dim dtConnectWay As New DataTable
        dtConnectWay.Columns.Add("Display", GetType(String))
        dtConnectWay.Columns.Add("Value", GetType(Integer))

        cb_Conway.DataSource = Nothing
        cb_Conway.Items.Clear()

        lb_comport.Text = MainForm.rm.GetString("DownLoad_Step2_Comport")
        lbConway.Text = MainForm.rm.GetString("Conway")
        lbConway.Visible = True
        cb_Conway.Visible = True


        Dim rr As DataRow = dtConnectWay.NewRow
        rr("Display") = MainForm.rm.GetString("Conway_Wired") 'MeterComPort
        rr("Value") = 1
        dtConnectWay.Rows.Add(rr)


        Dim rr2 As DataRow = dtConnectWay.NewRow
        rr2("Display") = MainForm.rm.GetString("Conway_Wireless") 'MeterBLEMAC
        rr2("Value") = 2
        dtConnectWay.Rows.Add(rr2)

        ' Binding the data source selects the first row and fires SelectedValueChanged; with the
        ' flag False that call returns at once, before DisplayMember and ValueMember are set.
        bConnectWayReady = False
        cb_Conway.DataSource = dtConnectWay
        cb_Conway.DisplayMember = "Display"
        cb_Conway.ValueMember = "Value"
        bConnectWayReady = True

        ' The profile stores the way as the combo index written by getParameter (0 wired, 1
        ' wireless), while the combo values are 1 and 2, so "1" maps to value 2.
        If PublicFunction.dr_Now_UserProfile("ConWay").ToString = "1" Then
            cb_Conway.SelectedValue = 2

            '--- 從DB抓BLE連線資料-----
            LoadLocalComPoer_BLE(PublicFunction.dr_Now_UserProfile("MeterBLEMAC").ToString)
            cb_Conway_select_Event()
        Else
            cb_Conway.SelectedValue = 1
            ' Called directly because binding already selected the wired row, so setting value 1
            ' again raises no change event.
            cb_Conway_select_Event()
        End If


        '----- 連線方式結束 -----

        PB_MeterPicture.BackgroundImageLayout = ImageLayout.Stretch
    End Sub
#End Region

#Region "Linkway"
    ''' <summary>
    ''' Rebuilds the port list from a new BLE device scan, with the upper-cased MAC as value. With
    ''' no devices, a single twelve-zero placeholder row is added and the port row is hidden; other
    ''' methods treat that value as "no device". The saved MAC is preselected if it was found,
    ''' otherwise the first listed row.
    ''' </summary>
    Private Sub LoadLocalComPoer_BLE(BLE_MAC As String)
        cb_comport.DataSource = Nothing
        cb_comport.Items.Clear()

        Dim dt As New DataTable
        dt.Columns.Add("Display", GetType(String))
        dt.Columns.Add("Value", GetType(String))

        Dim bHaveCom = False


        Dim aryBLE_COM = MainForm.BLE_win.Find_BLE_Devices()
        If aryBLE_COM.Count = 0 Then
            Dim Rr As DataRow = dt.NewRow
            Rr("Display") = MainForm.rm.GetString("ComPort_Non")
            Rr("Value") = "000000000000"
            dt.Rows.Add(Rr)
            lb_comport.Visible = False
            cb_comport.Visible = False
        Else
            For k As Integer = 0 To aryBLE_COM.Count - 1
                Dim device As TeldaLor.BLE_PcLink.Connection.BLEConnection.BLE_devices
                device = aryBLE_COM(k)

                Dim Rr As DataRow = dt.NewRow
                Rr("Display") = device.deviceName
                Rr("Value") = device.MAC.ToUpper
                dt.Rows.Add(Rr)

                ' Both sides are upper-cased, so the saved MAC matches regardless of letter case.
                If BLE_MAC.ToUpper = device.MAC.ToUpper Then
                    bHaveCom = True
                End If

                lb_comport.Visible = True
                cb_comport.Visible = True

            Next
        End If


        ' The combo binds through DefaultView, so devices appear sorted by MAC, and index 0 is the
        ' lowest MAC rather than the first one found.
        dt.DefaultView.Sort = "Value ASC"
        cb_comport.DataSource = dt
        cb_comport.DisplayMember = "Display"
        cb_comport.ValueMember = "Value"

        If bHaveCom Then
            cb_comport.SelectedValue = BLE_MAC.ToString
        Else
            cb_comport.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Lists serial ports with only the digits of each name as value, e.g. "COM3" becomes value "3"
    ''' shown as "COM3". With no ports, one placeholder row with value -1 is added.
    ''' </summary>
    Private Sub LoadLocalComPoer(iComPort As Integer)
        cb_comport.DataSource = Nothing
        cb_comport.Items.Clear()

        Dim dt As New DataTable
        Dim ports As String() = IO.Ports.SerialPort.GetPortNames()
        dt.Columns.Add("Display", GetType(String))
        dt.Columns.Add("Value", GetType(String))

        Dim ComPort As Integer = 0

        For Each port As String In ports
            Dim sPortNo As String = System.Text.RegularExpressions.Regex.Replace(port, "[^0-9]", "")
            If sPortNo = iComPort.ToString Then
                ComPort = iComPort
            End If

            Dim Rr As DataRow = dt.NewRow
            Rr("Display") = "COM" + sPortNo
            Rr("Value") = sPortNo
            dt.Rows.Add(Rr)
        Next

        ' Value is a string column, so the sort is textual: "10" lists before "2".
        dt.DefaultView.Sort = "Value ASC"

        If ports.Length <= 0 Then
            Dim Rr As DataRow = dt.NewRow
            Rr("Display") = MainForm.rm.GetString("ComPort_Non")
            Rr("Value") = -1
            dt.Rows.Add(Rr)
        End If


        cb_comport.DataSource = dt
        cb_comport.DisplayMember = "Display"
        cb_comport.ValueMember = "Value"

        ' ComPort stays 0 unless a port matches iComPort. In that case the first row is selected.
        If ComPort <> 0 Then
            cb_comport.SelectedValue = ComPort.ToString
        Else
            If dt.Rows.Count >= 1 Then
                cb_comport.SelectedValue = dt.Rows(0).Item("Value").ToString
            End If
        End If

    End Sub

    ''' <summary>
    ''' Index 1 of cb_Conway is the wireless way. A placeholder value, or any value longer than
    ''' twelve characters, counts as no device: the row is hidden and the MAC label cleared, but the
    ''' BLE event is still raised with that value. The wired branch parses the value as an integer;
    ''' a parse failure is swallowed and no event is raised.
    ''' </summary>
    Private Sub cb_comport_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cb_comport.SelectedIndexChanged
        If cb_Conway.SelectedIndex = 1 Then
            Try

                Dim strMAC = cb_comport.SelectedValue.ToString
                ' For example "000000000000" hides the row, while a twelve-character MAC is shown
                ' in lb_BLE_MAC.
                If strMAC.Length > "000000000000".Length OrElse strMAC = "000000000000" Then
                    lb_BLE_MAC.Text = ""
                    lb_comport.Visible = False
                    cb_comport.Visible = False
                Else
                    lb_comport.Visible = True
                    cb_comport.Visible = True
                    lb_BLE_MAC.Text = strMAC
                End If

                RaiseEvent rtEvent_CONNECT_BLE(False, cb_comport.SelectedValue.ToString)
            Catch ex As Exception

            End Try
        Else
            Try
                RaiseEvent rtEvent_CONNECT(False, Integer.Parse(cb_comport.SelectedValue.ToString))
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub cb_Conway_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cb_Conway.SelectedIndexChanged
        '沒用 用cb_Conway_SelectedValueChanged
    End Sub

    Private Sub cb_Conway_SelectedValueChanged(sender As Object, e As EventArgs) Handles cb_Conway.SelectedValueChanged
        cb_Conway_select_Event()
    End Sub

    ''' <summary>
    ''' Choosing wireless rescans for devices each time and raises the BLE event when something is
    ''' selected. Choosing wired raises the wired event with port 0 and hides the MAC label and port
    ''' row.
    ''' </summary>
    Private Sub cb_Conway_select_Event()

        If Not bConnectWayReady Then
            Return
        End If

        If cb_Conway.SelectedIndex = 1 Then
            LoadLocalComPoer_BLE(PublicFunction.dr_Now_UserProfile("MeterBLEMAC").ToString)

            If cb_comport.SelectedValue IsNot Nothing Then RaiseEvent rtEvent_CONNECT_BLE(False, cb_comport.SelectedValue.ToString)
            showComPort(True, cb_comport.SelectedValue.ToString)
        Else
            RaiseEvent rtEvent_CONNECT(True, 0)
            showComPort(False, String.Empty)
        End If
    End Sub

    ''' <summary>
    ''' The placeholder MAC is shown as empty text. The port row becomes visible only when bShow is
    ''' True and a real MAC is present.
    ''' </summary>
    Private Sub showComPort(bShow As Boolean, MAC As String)

        If MAC = "000000000000" Then
            MAC = String.Empty
        End If

        lb_BLE_MAC.Text = MAC
        lb_BLE_MAC.Visible = bShow

        If MAC = String.Empty Then
            lb_comport.Visible = False
            cb_comport.Visible = False
        Else
            lb_comport.Visible = bShow
            cb_comport.Visible = bShow
        End If

    End Sub
#End Region

#Region "Other Event"
    ''' <summary>
    ''' Looks up the meter row by its displayed name; the first match wins. For more than one user,
    ''' it builds slots "User 1" to "User n" with values 1 to n.
    ''' </summary>
    Private Sub CB_Meter_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CB_Meter.SelectedIndexChanged
        Dim dr As DataRow = Nothing

        For Each row As DataRow In DT_MeterInfo.Rows
            If row.Item("MeterName").ToString.Equals(CB_Meter.Text) Then
                dr = row
                Exit For
            End If
        Next

        Dim UserCount As Integer = 0
        ' UserNo must parse as a 16-bit integer.
        UserCount = Convert.ToInt16(dr.Item("UserNo").ToString)

        bMultiUser = False
        If UserCount > 1 Then
            bMultiUser = True

            If bShowUserNo Then
                showUserNo(True)
            Else
                showUserNo(False)
            End If

            cb_UserNo.DataSource = Nothing
            Dim dtUser As New DataTable
            dtUser.Columns.Add("Name", GetType(String))
            dtUser.Columns.Add("Value", GetType(Integer))
            For i = 1 To UserCount
                Dim Rr = dtUser.NewRow
                Rr("Name") = MainForm.rm.GetString("User") & " " & i.ToString
                Rr("Value") = i
                dtUser.Rows.Add(Rr)
            Next

            cb_UserNo.DataSource = dtUser
            cb_UserNo.DisplayMember = "Name"
            cb_UserNo.ValueMember = "Value"
            ' This restores the last slot the user picked. SelectionChangeCommitted does not fire
            ' for this programmatic change, so the setting is not rewritten here, unless this
            ' meter lacks the saved slot (0 after a single-user meter): then its first slot is
            ' selected and saved.
            cb_UserNo.SelectedValue = My.Settings.SUserNo
            If cb_UserNo.SelectedIndex = -1 Then
                cb_UserNo.SelectedIndex = 0
                My.Settings.SUserNo = 1
            End If
        Else
            showUserNo(False)
        End If


        Try
            ' The previous meter's picture is released first.
            If PB_MeterPicture.Image IsNot Nothing Then PB_MeterPicture.Image.Dispose()
            ' An en-US interface loads the "_mmol" image variant. The path is relative to the
            ' working directory, and a missing file leaves the picture empty on a LightSteelBlue
            ' background.
            If MainForm.APPLang = "en-US" Then
                PB_MeterPicture.Image = Image.FromFile("image\" & dr.Item("MeterName").ToString & "_mmol.jpg")
            Else
                PB_MeterPicture.Image = Image.FromFile("image\" & dr.Item("MeterName").ToString & ".jpg")
            End If
        Catch ex As Exception
            PB_MeterPicture.Image = Nothing
            PB_MeterPicture.BackColor = Color.LightSteelBlue
        End Try
        ' Raised after the user-slot row and picture are set up, so the host gets the meter's
        ' MeterID, multi-user flag and AutoNo key.
        RaiseEvent rtEvent_MeterID(dr.Item("MeterID").ToString, bMultiUser, dr.Item("AutoNo").ToString)
    End Sub
#End Region

#Region "Function"
    ''' <summary>
    ''' 確認是否有漏的選項
    ''' </summary>
    ''' <returns>0:正常 1:沒有選連線方式 2:沒有選埠口</returns>
    ''' <remarks></remarks>
    Friend Function checkUIbySave() As Integer
        If cb_Conway.SelectedIndex = -1 Then Return 1
        ' A hidden port combo is not checked, so the wired way, whose port row is hidden, passes.
        If cb_comport.Visible AndAlso cb_comport.SelectedValue Is Nothing Then
            Return 2
        End If
        Return 0
    End Function

    ''' <summary>
    ''' MeterUserNo, ConWay and MeterBLEMAC values are wrapped in single quotes; MeterNo and
    ''' MeterComPort are not. Only one of MeterComPort or MeterBLEMAC is added, depending on the
    ''' way.
    ''' </summary>
    Friend Function getParameter() As DataTable
        Dim dt As New DataTable
        dt.Columns.Add("Name", GetType(String))
        dt.Columns.Add("Value", GetType(String))
        Dim tag() As String = CType(CB_Meter.Tag, String())
        dt.Rows.Add("MeterNo", tag(CB_Meter.SelectedIndex))

        If bMultiUser = True Then
            ' The slot is the 1-based position, e.g. index 0 gives '1'.
            dt.Rows.Add("MeterUserNo", "'" + (cb_UserNo.SelectedIndex + 1).ToString + "'")
        Else
            dt.Rows.Add("MeterUserNo", "'0'")
        End If

        ' Stores the combo index (0 or 1), which is the value Load compares with "1" to restore
        ' wireless.
        dt.Rows.Add("ConWay", "'" + cb_Conway.SelectedIndex.ToString + "'")

        'Conway 0:USB轉RS232,1:無線
        If cb_Conway.SelectedIndex = 0 Then
            ' The wired way always stores 0 here, not the port chosen in the combo.
            dt.Rows.Add("MeterComPort", "0")
        Else
            If cb_comport.SelectedValue Is Nothing Then
                dt.Rows.Add("MeterBLEMAC", "'000000000000'")
            Else
                dt.Rows.Add("MeterBLEMAC", "'" & cb_comport.SelectedValue.ToString & "'")
            End If
        End If

        Return dt
    End Function
#End Region

    Private Sub cb_UserNo_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cb_UserNo.SelectionChangeCommitted
        ' Saves the 1-based slot that the meter handler restores on the next meter change; only
        ' user-committed picks reach this handler.
        My.Settings.SUserNo = Convert.ToInt32(cb_UserNo.SelectedValue.ToString)
    End Sub

End Class
