''' <summary>
''' Runs a two-page wizard for downloading readings from a meter. The UC_Step12 page picks the meter
''' and connection, then a UC_Download_Step3 page picks a count and shows the results. IStep holds
''' the current step: the Next and Back handlers adjust it, and Step_function lays out the page and
''' does that step's work. Step 2 tests the connection, swaps the pages and leaves IStep at 3. Each
''' Download click then moves it to 4, which downloads and returns it to 3, so downloads can repeat.
''' Minfo is filled at step 2 and carries the cable choice into the download at step 4.
''' </summary>
Public Class UC_DownLoad

    ''' <summary>
    ''' Current wizard step. After a successful step 2 it rests at 3 while the download page is
    ''' shown; 4 and 5 exist only inside a Step_function call.
    ''' </summary>
    Private IStep As Integer = 1
    Private sMeterID As String = ""
    Private sMeterMAC As String = ""
    ''' <summary>
    ''' Created anew on each successful connection test. It is only taken off the panel at step 1,
    ''' so step 2 disposes the previous one.
    ''' </summary>
    Private download_step3 As UC_Download_Step3
    ''' <summary>
    ''' Set at step 2; chooses which user number is sent with the download.
    ''' </summary>
    Private bMultiUser As Boolean
    Private Tab1_uc_Step12 As UC_Step12

    Public Sub New(ByVal userID As String)
        InitializeComponent()
        ' The meter-selection page is built once and reused; step 1 shows it and step 2 reads the
        ' chosen connection from it.
        Tab1_uc_Step12 = New UC_Step12(UC_Step12.setMode.download)
        Tab1_uc_Step12.Dock = DockStyle.Fill
        Panel1.Controls.Add(Tab1_uc_Step12)
        IStep = 1
    End Sub

#Region "Step0 Init+Step1 Get BLE Meter ID"

    Private Sub UC_DownLoad_Load(sender As Object, e As EventArgs) Handles Me.Load
        Call setToolTip()
    End Sub

    Private Sub setToolTip()
        btn_Back.Text = MainForm.rm.GetString("Button_Back")
        btn_Next.Text = MainForm.rm.GetString("Button_Next")
    End Sub

#End Region

#Region "Button Control"


    ''' <summary>
    ''' Filled at step 2 and read again at step 4, so a download uses the connection from the last
    ''' successful test.
    ''' </summary>
    Dim Minfo As UC_Step12.SelectMeterConnectInfo
    ''' <summary>
    ''' From the selection page this moves 1 to 2, the connection test; from the download page it
    ''' moves 3 to 4, the download.
    ''' </summary>
    Private Sub PB_Next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Next.Click

        '-- When Click Next button------------------------------------
        IStep += 1
        Step_function(IStep)
    End Sub

    ''' <summary>
    ''' From the download page IStep is 3, so 3-1 = 2 is turned into 1, which brings back meter
    ''' selection. A value of 4 after the decrement is also mapped to 1.
    ''' </summary>
    Private Sub PB_Back_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Back.Click
        '-- When Click Back Button------------------------------------
        IStep -= 1
        If IStep = 4 Then
            IStep = 1
        ElseIf IStep = 2 Then
            IStep -= 1
        End If
        Step_function(IStep)
    End Sub

    '-- when press Next or Back Button, the UI will change by this procedure
    Private Sub Step_function(ByVal [Step] As Integer)
        ' Keeps the field in step with the requested step, since the recursive calls to 1 and 5
        ' change steps without a click.
        iStep = [Step]

        If [Step] = 1 Then
            btn_Next.Visible = True
            btn_Next.Enabled = True
            btn_Back.Visible = False
            btn_Next.Text = MainForm.rm.GetString("Button_Next")
        ElseIf [Step] = 2 Then

        ElseIf [Step] = 3 Then
        ElseIf [Step] = 4 Then
            btn_Back.Visible = True
        End If

        Select Case [Step]
            Case 1
                Panel1.Controls.Remove(download_step3)
                Panel1.Controls.Add(Tab1_uc_Step12)
            Case 2
                Minfo = Tab1_uc_Step12.getConnectInfo()
                sMeterID = Minfo.sMeterID
                sMeterMAC = Minfo.BLE_MAC

                ' An iCOM_Port of -1 means no usable port. The recursive call resets the buttons
                ' and IStep to 1 before leaving.
                If Minfo.iCOM_Port = -1 Then
                    MessageBox.Show(MainForm.rm.GetString("Msg_ComError"), MainForm.APP_Title)
                    Step_function(1)
                    Exit Sub
                End If

                bMultiUser = Minfo.bMultiUser

                ' Only a connection test: TestConnectMeter disconnects again before returning.
                Dim bTest As Boolean = TestConnectMeter(Minfo.bisCable)
                If bTest = True Then
                    ' The connection info is written to the current user profile only after the
                    ' test succeeds.
                    Call PublicFunction.update_Now_UserProfile_MeterConnectInfo(Minfo)
                    MessageBox.Show(MainForm.rm.GetString("Msg_ComOK"), MainForm.APP_Title)
                    ' The page of an earlier round was only taken off the panel at step 1.
                    If download_step3 IsNot Nothing Then download_step3.Dispose()
                    download_step3 = New UC_Download_Step3()
                    Panel1.Controls.Remove(Tab1_uc_Step12)
                    Panel1.Controls.Add(download_step3)
                    download_step3.Dock = DockStyle.Fill
                    download_step3.UpdateCombox(sMeterID)
                    btn_Back.visible = True
                    Me.btn_Next.Enabled = True
                    Me.btn_Next.Text = MainForm.rm.GetString("Download")
                    ' IStep is 2 here, so this leaves it at 3; the next Next click makes it 4, the
                    ' download.
                    IStep = IStep + 1
                Else
                    MessageBox.Show(MainForm.rm.GetString("Msg_ComError"), MainForm.APP_Title)
                    Step_function(1)
                End If


            Case 4
                Dim DataNum As Integer = download_step3.DownloadCount()
                ' Zero means the count box was left empty or holds no number.
                If DataNum = 0 Then
                    MessageBox.Show(MainForm.rm.GetString("Msg_NotEmpty"), MainForm.APP_Title)
                    ' Back to 3, so that the next Download click runs step 4 again.
                    IStep = 3
                Else
                    ' On success, downloadfromMeter has already shown the table, and step 5 puts
                    ' IStep back to 3. On failure, the count list is refilled, which hides the
                    ' grid, and 4-1 also leaves IStep at 3.
                    If downloadfromMeter(DataNum, Minfo.bisCable) Then

                        Step_function(5)
                    Else
                        download_step3.UpdateCombox(sMeterID)
                        IStep = IStep - 1
                    End If
                End If


            Case 5
                IStep = 3

        End Select
    End Sub

#End Region

    ''' <summary>
    ''' Multi-user meters get the user number saved in settings; other meters get user 1. DT starts
    ''' as Nothing, and ShowData, which also saves the rows, runs only when the download reports
    ''' success.
    ''' </summary>
    Private Function downloadfromMeter(ByVal DataNum As Integer, ByVal isCable As Boolean) As Boolean
        '-- Step 3: Download Data from BLE meter ------------------------
        Dim bResult As Boolean = False
        Dim DT As DataTable = Nothing
        If bMultiUser Then
            bResult = MainForm.PCL_Connect.DownLoad(My.Settings.SUserNo, DataNum, DT, isCable, sMeterID)
        Else
            bResult = MainForm.PCL_Connect.DownLoad(1, DataNum, DT, isCable, sMeterID)
        End If

        If bResult = True Then download_step3.ShowData(DT)

        Return bResult
    End Function

    ''' <summary>
    ''' Opens and at once closes the meter link. The result shows whether the meter could be
    ''' reached, and no connection stays open for step 4.
    ''' </summary>
    Private Function TestConnectMeter(ByVal bIsCable As Boolean) As Boolean
        '-- Try to connect to BLE Meter and Show the status------------------------
        Me.Cursor = Cursors.WaitCursor
        Dim bResult As Boolean = False
        bResult = MainForm.PCL_Connect.Connect2Meter(sMeterMAC, sMeterID, bIsCable)
        MainForm.PCL_Connect.DisConnect2Meter()
        Me.Cursor = Cursors.Default

        Return bResult
    End Function

#Region "button decorate"

    ''' <summary>
    ''' Shared by both buttons. Pressing shows the selected image; entering, leaving and releasing
    ''' restore the normal one.
    ''' </summary>
    Private Sub btn_Next_MouseDown(sender As Object, e As MouseEventArgs) Handles btn_Back.MouseDown, btn_Next.MouseDown
        CType(sender, Button).BackgroundImage = My.Resources.MSG_Button_Select
    End Sub


    Private Sub btn_Next_MouseEnter(sender As Object, e As EventArgs) Handles btn_Back.MouseEnter, btn_Next.MouseEnter
        CType(sender, Button).BackgroundImage = My.Resources.MSG_Button
    End Sub

    Private Sub btn_Next_MouseLeave(sender As Object, e As EventArgs) Handles btn_Back.MouseLeave, btn_Next.MouseLeave
        CType(sender, Button).BackgroundImage = My.Resources.MSG_Button
    End Sub

    Private Sub btn_Next_MouseUp(sender As Object, e As MouseEventArgs) Handles btn_Back.MouseUp, btn_Next.MouseUp
        CType(sender, Button).BackgroundImage = My.Resources.MSG_Button
    End Sub

#End Region

End Class
