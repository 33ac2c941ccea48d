''' <summary>
''' Second wizard page for a meter download: it offers how many records to fetch, turns the chosen
''' text into a count, and lists the downloaded table while saving each new record. UpdateCombox has
''' to run before the other members. It fills the list and stores the meter ID and the derived meter
''' number, which ShowData uses for formatting values and saving records. ShowData formats each row
''' by measurement type, checks for an existing record before adding one, and lists the rows with
''' their save state.
''' </summary>
Public Class UC_Download_Step3


    Private sMeterID As String = ""
    ''' <summary>
    ''' Derived from sMeterID by UpdateCombox; the value formatters and database calls take this
    ''' number, not the ID.
    ''' </summary>
    Private sMeterNo As String = ""

    Private Sub UC_Download_Step3_Load(sender As Object, e As EventArgs) Handles Me.Load
        Label8.Text = MainForm.rm.GetString("Step") & " 2"
        lb_DownloadCount.Text = MainForm.rm.GetString("DownLoad_Step3_Label")
        ' The list's X position is the label's width plus 25, measured from this control's left
        ' edge rather than from the label's.
        Me.CBox1.Location = New Point(lb_DownloadCount.Size.Width + 25, lb_DownloadCount.Location.Y)
    End Sub


    '-- Fill the list of how many data the user can download------------------------
    Friend Sub UpdateCombox(ByVal MeterID As String)
        ' Stored for ShowData, which runs later on the same instance.
        sMeterID = MeterID
        sMeterNo = PublicFunction.getMeterNo(sMeterID)
        CBox1.Items.Clear()
        CBox1.Items.Add("1")
        CBox1.Items.Add("5")
        CBox1.Items.Add("10")
        ' Meters with IDs TD1261 and TD1119 only offer 1, 5 or 10 records; every other ID also
        ' gets 20 to 100 and the all option.
        If MeterID <> "TD1261" AndAlso MeterID <> "TD1119" Then
            CBox1.Items.Add("20")
            CBox1.Items.Add("30")
            CBox1.Items.Add("50")
            CBox1.Items.Add("100")
            CBox1.Items.Add(MainForm.rm.GetString("RAll"))
        End If
        ' Hides any earlier download's rows until ShowData shows the grid again.
        DGView1.Visible = False
        DGView1.ForeColor = Color.Black

    End Sub

    '-- Check how many data that the user want to download------------------------
    Friend Function DownloadCount() As Integer
        Dim iCount As Integer = 0
        If Me.CBox1.Text = MainForm.rm.GetString("RAll") Then
            ' The all option asks for 2000 records. Otherwise "10" gives 10, while "" or "ab"
            ' gives 0.
            iCount = 2000
        ElseIf Me.CBox1.Text.Trim <> "" Then
            ' The designer limits typed text to 3 characters, so the value fits in Int16. Text
            ' that is not a number leaves 0, like empty text, which the caller treats as no
            ' selection.
            Int32.TryParse(Me.CBox1.Text, iCount)
        End If
        Return iCount
    End Function

    '--- Show and save the data got from meter ---------------------------------------------------------
    Friend Sub ShowData(ByVal DT As DataTable)

        ' Old rows are cleared even when DT is Nothing or empty, so such a download leaves no
        ' rows.
        DGView1.Rows.Clear()

        If Not DT Is Nothing AndAlso DT.Rows.Count > 0 Then

            DGView1.ReadOnly = True
            DGView1.AllowUserToAddRows = False
            DGView1.AllowUserToDeleteRows = False
            DGView1.RowHeadersVisible = False


            ' Setting six columns on each call rebuilds the headers. Column 4 holds the second
            ' glucose value; it is hidden, but rows still carry it.
            DGView1.ColumnCount = 6
            DGView1.Columns(0).Name = MainForm.rm.GetString("DownLoad_DataGridView_NO")
            DGView1.Columns(1).Name = MainForm.rm.GetString("Date")
            DGView1.Columns(2).Name = MainForm.rm.GetString("Time")
            DGView1.Columns(3).Name = MainForm.rm.GetString("DownLoad_DataGridView_Value")
            DGView1.Columns(4).Name = MainForm.rm.GetString("MPShow_HCT")
            DGView1.Columns(4).Visible = False

            DGView1.Columns(5).Name = MainForm.rm.GetString("DownLoad_DataGridView_State")

            DGView1.Columns(0).Width = 40
            DGView1.Columns(1).Width = 100
            DGView1.Columns(2).Width = 100

            DGView1.Visible = True

            For c = 0 To DGView1.ColumnCount - 1
                DGView1.Columns(c).Resizable = DataGridViewTriState.[False]
            Next

            DGView1.EnableHeadersVisualStyles = False
            DGView1.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            DGView1.ColumnHeadersHeight = 23
            DGView1.ColumnHeadersDefaultCellStyle.BackColor = System.Drawing.Color.FromArgb(0, 60, 166)
            DGView1.ColumnHeadersDefaultCellStyle.ForeColor = Color.White

            ' Rows that take a number but have no displayable value are not listed, so the numbers
            ' shown can skip. For example, with three rows where the second has an unknown status,
            ' the grid shows 1 and 3.
            Dim iRowNo As Integer = 0
            For Each dr As DataRow In DT.Rows
                ' A fresh timestamp is made per row, formatted year/month/day hour:minute:second,
                ' and passed as the save time, so rows in one download can differ by a second.
                Dim dtNow As Date = Date.Now
                Dim sTDate As String = dtNow.Year & "/" & dtNow.Month.ToString("00") & "/" & dtNow.Day.ToString("00") & " " & dtNow.Hour.ToString("00") & ":" & dtNow.Minute.ToString("00") & ":" & dtNow.Second.ToString("00")

                Dim Rno As String
                ' Date and time are reformatted for display only; the raw MDate and MTime stay in
                ' dr for the existence check and the save.
                Dim sDDate As String = PublicFunction.DateFormat(dr("MDate").ToString(), MainForm.sDateFormat)
                Dim sTTime As String = PublicFunction.TimeFormat(dr("MTime").ToString(), MainForm.sTimeFormat)
                Dim sMeasuredValue As String = ""
                Dim sSecondValue As String = ""
                Dim StateStr As String = ""
                ' The four listed types each build a value string. Any other type leaves it empty,
                ' so such rows are still checked and saved but not listed.
                Select Case Convert.ToInt16(dr("PParasType").ToString()) '類別:血壓/血糖/體溫
                    Case ParasType.BG '--- Glucose ------------------------------
                        ' In the Case Else branch below, the type name prefix is replaced rather
                        ' than kept. An unknown status therefore empties the whole value, and the
                        ' row is saved but not listed.
                        sMeasuredValue = PublicFunction.getParasTypeName(Convert.ToInt16(dr("PParasType")), Convert.ToInt16(dr("PParasSubType"))) & ":"
                        Select Case Convert.ToInt16(dr("PMeasuredStatus").ToString()) '前測類型
                            ' Status 1 shows the low text, 2 the high text, and 0 the numeric
                            ' value that MP_Value formats for this meter number.
                            Case 1
                                sMeasuredValue += MainForm.rm.GetString("Meter_display_low")
                            Case 2
                                sMeasuredValue += MainForm.rm.GetString("Meter_display_Hi")
                            Case 0
                                sMeasuredValue += PublicFunction.MP_Value(sMeterNo, dr("PParasSubType").ToString(), dr("PValue1"), Convert.ToInt16(dr("PParasType").ToString()))
                            Case Else
                                sMeasuredValue = ""
                        End Select

                        ' The second value starts empty, so an unknown second status shows
                        ' nothing. The time slot is then written into dr from MTime before the row
                        ' is checked and saved below.
                        sSecondValue = ""

                        Select Case Convert.ToInt16(dr("SMeasuredStatus").ToString()) '後測類型
                            Case 1
                                sSecondValue += MainForm.rm.GetString("Meter_display_low")
                            Case 2
                                sSecondValue += MainForm.rm.GetString("Meter_display_Hi")
                            Case 0
                                ' The second value uses SMPType as its sub-type, not
                                ' PParasSubType.
                                sSecondValue += PublicFunction.MP_Value(sMeterNo, dr("SMPType").ToString(), dr("SValue1"), Convert.ToInt16(dr("PParasType").ToString()))
                            Case Else
                                sSecondValue = ""
                        End Select

                        '儲存時依據所選(前中後測)時段儲存於 目前SQL定義為P:PM:S所對應之編號
                        dr("PAPSlot") = PublicFunction.findTimeSlot(dr("MTime").ToString()).ToString()

                    Case ParasType.BP '--- Blood Pressure -----------------------
                        ' Systolic and diastolic are converted with the meter's rounding rule;
                        ' pulse is shown as stored.
                        sMeasuredValue = MainForm.rm.GetString("DataGridView_Sys") & "：" & PublicFunction.BPValueTransfer(Convert.ToSingle(dr("PValue1")), PublicFunction.getMeterRound(sMeterNo, Convert.ToInt16(dr("PParasType").ToString()))) & " " &
                                         MainForm.rm.GetString("DataGridView_Dia") & "：" & PublicFunction.BPValueTransfer(Convert.ToSingle(dr("PValue2")), PublicFunction.getMeterRound(sMeterNo, Convert.ToInt16(dr("PParasType").ToString()))) & " " &
                                         MainForm.rm.GetString("Pulse") & "：" & dr("PValue3")
                    Case ParasType.IRT '--- Thermomether ---------------------------
                        ' A single temperature, converted with the meter's rounding rule.
                        sMeasuredValue = PublicFunction.ThermoValueTransfer(Convert.ToSingle(dr("PValue1")), PublicFunction.getMeterRound(sMeterNo, Convert.ToInt16(dr("PParasType").ToString()))).ToString
                    Case ParasType.BG2in1 '--- Uric Acid ----------------------------
                        ' Same status handling as glucose, but with no second value and no time
                        ' slot written.
                        sMeasuredValue = PublicFunction.getParasTypeName(Convert.ToInt16(dr("PParasType")), Convert.ToInt16(dr("PParasSubType"))) & ":"
                        Select Case Convert.ToInt16(dr("PMeasuredStatus").ToString())
                            Case 1
                                sMeasuredValue += MainForm.rm.GetString("Meter_display_low")
                            Case 2
                                sMeasuredValue += MainForm.rm.GetString("Meter_display_Hi")
                            Case 0
                                sMeasuredValue += PublicFunction.MP_Value(sMeterNo, dr("PParasSubType").ToString(), dr("PValue1"), Convert.ToInt16(dr("PParasType").ToString()))
                            Case Else
                                sMeasuredValue = ""
                        End Select
                End Select

                ' A record already stored for this user and meter is not added again. If
                ' AddRecord2DB fails, StateStr stays empty and the row is listed with no state.
                If PublicFunction.ifDataExist(dr, PublicFunction.dr_Now_UserProfile("UserNo").ToString(), sMeterNo) = True Then
                    StateStr = MainForm.rm.GetString("SExist")
                ElseIf PublicFunction.AddRecord2DB(dr, PublicFunction.dr_Now_UserProfile("UserNo").ToString(), sMeterNo, sTDate) Then

                    StateStr = MainForm.rm.GetString("SSaved")
                End If

                ' Slot type 3 rows are saved but neither numbered nor listed.
                If Convert.ToInt32(dr("PMeterSlotType").ToString()) <> 3 Then
                    iRowNo += 1
                    Rno = iRowNo.ToString()
                    If sMeasuredValue <> "" Then
                        DGView1.Rows.Add(Rno, sDDate, sTTime, sMeasuredValue, sSecondValue, StateStr)
                        ' Row heights are fixed, like the column widths above.
                        DGView1.Rows(DGView1.Rows.Count - 1).Resizable = DataGridViewTriState.False
                    End If
                End If


                ' Repaints after every record so rows appear as each one is handled.
                DGView1.Refresh()
            Next

        End If

    End Sub

End Class
