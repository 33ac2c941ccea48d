''' <summary>
''' Runs a wizard that connects to a meter and sets its clock, swapping panels on the tab pages as a
''' step counter moves. Button events from the hosted panels raise or lower iStep, and Step_function
''' shows what belongs to that step. Step 1 shows the connection picker. Step 2 tests the connection
''' and moves to the time panel only on success. Step 3 writes the chosen time. The meter ID, MAC,
''' cable flag and multi-user flag read at step 2 are kept in fields and reused by later meter
''' calls, so step 3 depends on a successful step 2. Each meter call goes through
''' MainForm.PCL_Connect with a wait cursor shown.
''' </summary>
Public Class UC_MeterSet
    Private bMultiUser As Boolean
    Private Tab1_uc_Step12 As UC_Step12
    Private Tab2_uc_Step12 As UC_Step12

    Private Tab2_setMeterTime As UC_SetMeterTime
    Private Tab1_clearMeter As UC_ClearMeterRecord

    Private Minfo As UC_Step12.SelectMeterConnectInfo
    Private iStep As Integer = 1
    Private sMeterID As String = ""
    Private sMeterMAC As String = ""

    Public Sub New(ByVal userID As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Tab1_uc_Step12 = New UC_Step12(UC_Step12.setMode.clearMeterRecord)
        Tab1_uc_Step12.Dock = DockStyle.Fill
        AddHandler Tab1_uc_Step12.rtEvent_Button, AddressOf ButtonEvent
        TabPage1.Controls.Add(Tab1_uc_Step12)

        Tab2_uc_Step12 = New UC_Step12(UC_Step12.setMode.setMeterTime)
        Tab2_uc_Step12.Dock = DockStyle.Fill
        AddHandler Tab2_uc_Step12.rtEvent_Button, AddressOf ButtonEvent
        TabPage2.Controls.Add(Tab2_uc_Step12)


        Tab2_setMeterTime = New UC_SetMeterTime
        AddHandler Tab2_setMeterTime.rtEvent_Button, AddressOf ButtonEvent

        Tab1_clearMeter = New UC_ClearMeterRecord
        AddHandler Tab1_clearMeter.rtEvent_Button, AddressOf ButtonEvent

        iStep = 1
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub UC_MeterSet_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        TabPage1.Text = MainForm.rm.GetString("MeterSet_ClearData")
        TabPage2.Text = MainForm.rm.GetString("MeterSet_SetTime")
        ' The second page is selected before the page at index 0 is removed, leaving the
        ' time-setting page as the one shown.
        tabControl1.SelectedTab = TabPage2
        tabControl1.TabPages.RemoveAt(0)
    End Sub

    ''' <summary>
    ''' All hosted panels share this handler: True moves one step forward and False one step back.
    ''' For example, Back on the time panel at step 2 gives 1, which shows the connection picker
    ''' again.
    ''' </summary>
    Private Sub ButtonEvent(ByVal bAdd As Boolean)
        If bAdd Then
            iStep += 1
        Else
            iStep -= 1
        End If
        Step_function(iStep)
    End Sub

    Private Sub TabPage1_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles TabPage1.Paint, TabPage2.Paint

    End Sub

    ''' <summary>
    ''' Changing tab always restarts the wizard at step 1.
    ''' </summary>
    Private Sub tabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tabControl1.SelectedIndexChanged
        iStep = 1
        Step_function(iStep)
    End Sub

    Private Sub Step_function(ByVal [Step] As Integer)
        ' The counter is stored first so that the fallback calls to step 1 below also reset it to
        ' 1, and a later Next counts from there.
        iStep = [Step]
        Dim bResult As Boolean
        Select Case [Step]
            Case 1
                TabPage2.Controls.Clear()
                TabPage2.Controls.Add(Tab2_uc_Step12)
            Case 2
                Minfo = Tab2_uc_Step12.getConnectInfo()
                sMeterID = Minfo.sMeterID
                sMeterMAC = Minfo.BLE_MAC
                ' A COM port of -1 is rejected before any connection attempt, and the wizard
                ' returns to step 1.
                If Minfo.iCOM_Port = -1 Then
                    MessageBox.Show(MainForm.rm.GetString("Msg_ComError"), MainForm.APP_Title)
                    Step_function(1)
                    Exit Sub
                End If
                bMultiUser = Minfo.bMultiUser
                bResult = TestConnectMeter(Minfo.bisCable)
                If bResult Then
                    ' The connection details are saved to the current user profile only after a
                    ' successful test. reLoadUI then restores the step controls that an earlier
                    ' finished step 3 may have hidden.
                    PublicFunction.update_Now_UserProfile_MeterConnectInfo(Minfo)
                    MessageBox.Show(MainForm.rm.GetString("Msg_ComOK"), MainForm.APP_Title)
                    TabPage2.Controls.Remove(Tab2_uc_Step12)
                    Tab2_setMeterTime.reLoadUI()
                    TabPage2.Controls.Add(Tab2_setMeterTime)
                    Tab2_setMeterTime.Dock = DockStyle.Fill
                Else
                    MessageBox.Show(MainForm.rm.GetString("Msg_ComError"), MainForm.APP_Title)
                    Step_function(1)
                End If
            Case 3
                ' This uses the Minfo and sMeterID kept from step 2. Both outcomes go through
                ' setMSG, which hides Back and Next, so the run ends here.
                If setMeterTime(Tab2_setMeterTime.getTime(), Minfo.bisCable, sMeterID) Then
                    Tab2_setMeterTime.setMSG(MainForm.rm.GetString("UpdateMeterTime_Finish"), True)
                Else
                    Tab2_setMeterTime.setMSG(MainForm.rm.GetString("Msg_SetMeterDate"), False)
                End If
        End Select
    End Sub

    Private Function TestConnectMeter(ByVal bIsCable As Boolean) As Boolean
        Me.Cursor = Cursors.WaitCursor
        ' The meter is disconnected right after the test, whatever the result. The later time
        ' write opens its own connection.
        Dim bResult As Boolean = MainForm.PCL_Connect.Connect2Meter(sMeterMAC, sMeterID, bIsCable)
        MainForm.PCL_Connect.DisConnect2Meter()
        Me.Cursor = Cursors.Default
        Return bResult
    End Function

    Private Function MeterClear(ByVal bIsCable As Boolean) As Boolean
        Dim bResult As Boolean = False
        Me.Cursor = Cursors.WaitCursor
        bResult = MainForm.PCL_Connect.Connect2Meter(sMeterMAC, sMeterID, bIsCable) AndAlso MainForm.PCL_Connect.ClearRecord(bMultiUser)
        Me.Cursor = Cursors.Default
        Return bResult
    End Function

    Private Function setMeterTime(ByVal dateTime As DateTime, ByVal bIsCable As Boolean, ByVal sMeterID As String) As Boolean
        Dim bResult As Boolean = False
        Me.Cursor = Cursors.WaitCursor
        ' AndAlso skips setTime when Connect2Meter fails. The sMeterID parameter shadows the
        ' field, while the MAC still comes from the field.
        bResult = MainForm.PCL_Connect.Connect2Meter(sMeterMAC, sMeterID, bIsCable) AndAlso MainForm.PCL_Connect.setTime(dateTime)
        Me.Cursor = Cursors.Default
        Return bResult
    End Function
End Class
