' Builds a settings page where the user picks a language, height and weight units, and a unit for
' each measurement item enabled in the software settings, next to a meter control that supplies
' further parameters. On load the meter control is rebuilt and two grids are filled: DGV_personal
' with three fixed combo rows, and dataGridView1 with one row per enabled measure that has
' supported units, each row's first cell Tag holding the measure ID. On save the meter control
' validates its input first. The grid choices and the meter control's parameters are then gathered
' into one Name/Value table, stored through PublicFunction.SaveUserProfile and copied into
' My.Settings. After a successful save the resource language is reapplied and the meter control
' and both grids are rebuilt, so the page shows the saved values.
Imports System.ComponentModel

Partial Public Class SoftwareSet


    ''' <summary>
    ''' Filled by getComboData with the supported height and weight units; the combo cells in
    ''' DGV_personal are bound to tables fetched by their own separate calls.
    ''' </summary>
    Private DT_Height As DataTable
    Private DT_Weight As DataTable
    ''' <summary>
    ''' Replaced as a whole by reload_UCMeter; PB_Save_Click asks it to validate, and
    ''' getUserProfileParameters asks it for the parameters that have no grid row.
    ''' </summary>
    Private uc_Meter As UC_Meter
    Private Sub reload_UCMeter()
        ' The old meter control is taken off the page and disposed before a new one is built in its
        ' place.
        Me.Controls.Remove(uc_Meter)
        If uc_Meter IsNot Nothing Then uc_Meter.Dispose()
        uc_Meter = New UC_Meter(True, Color.FromArgb(66, 66, 66), UC_Step12.setMode.download)
        uc_Meter.Location = New Point(14, 4)
        uc_Meter.Size = New Size(358, 555)
        Me.Controls.Add(uc_Meter)

        ' Called here so that after a save that changes the language, the rebuilt page also gets
        ' the Save button text from the new resource manager.
        setToolTip()
    End Sub

    'Name:SoftwareSet_Load 
    'Function:將驅動程式帶到UI
    Private Sub SoftwareSet_Load(sender As Object, e As EventArgs)
        ' The meter control is rebuilt before the grids are filled, so both reflect the same
        ' current settings.
        reload_UCMeter()
        getComboData() '載入Combo選單的資料

        Dim s_ver As String = Application.ProductVersion
        Dim Out_ver As String() = s_ver.Split("."c)
        lb_Ver.Text = String.Format("VER : {0}.{1}", Out_ver(0), Out_ver(1))
    End Sub

    Private Sub setToolTip()

        ' Text comes from MainForm.rm, so it follows whatever language resource is active when
        ' this runs.
        btn_save.Text = MainForm.rm.GetString("Save")
    End Sub

    ''' <summary>
    ''' Adds one dataGridView1 row per row of DT_tmp, whose "Display" column is the measure name and
    ''' "Value" the measure type ID; each row gets a combo bound to that measure's supported units
    ''' and preselected from My.Settings, and the grid is then sized to fit all rows.
    ''' </summary>
    Private Sub AddItems(ByVal DT_tmp As DataTable)

        Dim h As Integer = 0

        For Each dr As DataRow In DT_tmp.Rows

            ' The measure ID is parsed from the Value column as an integer; the same text is kept
            ' in the row's Tag below.
            Dim DT As DataTable = PublicFunction.getSoftwareSettingSupportUnit(Convert.ToInt32(dr("Value").ToString()))
            '此量測項目下的單位為0的話，就不往下執行

            If DT.Rows.Count = 0 Then
                ' A measure with no supported units gets no row; findNowUnit then returns "-1" for
                ' it and it is left out of the save. Later measures still get their rows.
                Continue For
            Else


                dataGridView1.Rows.Add(dr("Display").ToString())
                ' findNowUnit finds a measure's row by comparing this Tag with the measure type
                ' number as a string.
                dataGridView1.Rows(dataGridView1.Rows.Count - 1).Cells(0).Tag = dr("Value").ToString() '紀錄對應的ID

                Dim c2 As New DataGridViewComboBoxCell
                c2.DataSource = Nothing
                c2.Items.Clear()
                c2.MaxDropDownItems = 4

                ' Stays empty when the measure type matches no case below, or when reading the
                ' setting throws, since that exception is swallowed.
                Dim NowSelectUnit As String = String.Empty
                Try
                    Select Case Convert.ToInt32(dr("Value").ToString())
                        Case GetDBData.MeasureType.Glucose  'GU
                            NowSelectUnit = My.Settings.GlucoseUnit.ToString()
                        Case GetDBData.MeasureType.Ketone 'KU
                            NowSelectUnit = My.Settings.KetoneUnit.ToString()
                        Case GetDBData.MeasureType.CHOL  'cholU
                            NowSelectUnit = My.Settings.CHOLUnit.ToString()
                        Case GetDBData.MeasureType.UA 'uaU
                            NowSelectUnit = My.Settings.UAUnit.ToString()
                        Case GetDBData.MeasureType.Lactate 'lacu
                            NowSelectUnit = My.Settings.LactateUnit.ToString()
                        Case GetDBData.MeasureType.Hb 'HbU
                            NowSelectUnit = My.Settings.HbUnit.ToString()
                        Case GetDBData.MeasureType.HCT 'HctU
                            NowSelectUnit = My.Settings.HCTUnit.ToString()
                        Case GetDBData.MeasureType.BP 'Bp
                            NowSelectUnit = My.Settings.SBPUnit.ToString()
                        Case GetDBData.MeasureType.IRT 'Irt
                            NowSelectUnit = My.Settings.SThermoUnit.ToString()
                    End Select
                Catch

                End Try

                ' The list shows "Display" while the cell's underlying value is "Value", the unit
                ' ID.
                c2.DataSource = DT
                c2.DisplayMember = "Display"
                c2.ValueMember = "Value"
                c2.DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox
                c2.DropDownWidth = 2

                ' The column was created as a text box column, so this combo cell replaces the
                ' default cell; it is assigned before Value so the stored unit lands in the combo.
                dataGridView1.Rows(dataGridView1.Rows.Count - 1).Cells(1) = c2
                ' The stored unit ID, as text, should equal one of the "Value" entries of DT for
                ' it to appear as the selection.
                dataGridView1.Rows(dataGridView1.Rows.Count - 1).Cells(1).Value = NowSelectUnit

                ' Heights of the rows actually added are summed; skipped measures add nothing.
                h += dataGridView1.Rows(dataGridView1.Rows.Count - 1).Height
            End If
        Next

        ' Sizes the grid to show every row without scrolling; e.g. a 23-pixel header and three
        ' rows of 22 pixels give 23 + 66 + 2 = 91.
        dataGridView1.Height = dataGridView1.ColumnHeadersHeight + h + 2
        dataGridView1.AutoResizeColumns()
    End Sub

    'Name:getComboData
    'Function:產生ComBox  & textbox 
    Private Sub getComboData()
        '==================================
        '抓取個人資料下拉式選單
        DT_Height = PublicFunction.getSoftwareSettingSupportUnit(GetDBData.MeasureType.HeightUnit)
        DT_Weight = PublicFunction.getSoftwareSettingSupportUnit(GetDBData.MeasureType.WeightUnit)

        DGV_personal.ForeColor = Color.Black

        ' Columns and rows are cleared first because getComboData runs again after each save;
        ' without this, columns and rows would pile up.
        DGV_personal.Columns.Clear()
        DGV_personal.Rows.Clear()
        ' EditOnEnter lets a combo open as soon as its cell is entered, without a second click.
        DGV_personal.EditMode = DataGridViewEditMode.EditOnEnter

        Dim col0 As DataGridViewColumn = New DataGridViewTextBoxColumn()
        col0.HeaderText = "Unit_item"
        col0.ReadOnly = True
        col0.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        DGV_personal.Columns.Add(col0)
        Dim col1 As DataGridViewColumn = New DataGridViewComboBoxColumn
        col1.HeaderText = MainForm.rm.GetString("UserProfile_Unit")
        col1.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DGV_personal.Columns.Add(col1)
        DGV_personal.AutoResizeRows()

        ' Headers are hidden, so the column header texts set above are never shown in this grid.
        DGV_personal.ColumnHeadersVisible = False
        DGV_personal.RowHeadersVisible = False
        DGV_personal.AllowUserToAddRows = False


        DGV_personal.DataSource = Nothing
        DGV_personal.Rows.Clear()

        '新增語系
        DGV_personal.Rows.Add(MainForm.rm.GetString("SoftwareSet_Lang"))
        ' These Tags label the three rows, but getUserProfileParameters reads language, height and
        ' weight by row position 0, 1 and 2, so this row order must be kept.
        DGV_personal.Rows(DGV_personal.Rows.Count - 1).Cells(0).Tag = "Lang"

        Dim c1 As New DataGridViewComboBoxCell
        c1.DataSource = Nothing
        c1.Items.Clear()
        c1.MaxDropDownItems = 4

        ' Display names are localized through resource keys built as "LanguageName_" plus each
        ' language's LangResName; the value is the language's AutoNo, which the save writes to
        ' My.Settings.SLang.
        Dim DT_Lang As New DataTable
        DT_Lang.Columns.Add("Name", GetType(String))
        DT_Lang.Columns.Add("Value", GetType(String))
        For Each drLang As DataRow In PublicFunction.dt_Lang.Rows
            DT_Lang.Rows.Add(New Object() {MainForm.rm.GetString("LanguageName_" & drLang("LangResName").ToString()), drLang("AutoNo").ToString()})
        Next

        c1.DataSource = DT_Lang
        c1.DisplayMember = "Name"
        c1.ValueMember = "Value"
        c1.DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox
        c1.DropDownWidth = 2

        DGV_personal.Rows(DGV_personal.Rows.Count - 1).Cells(1) = c1
        ' Preselects the saved language, which has to match one of the AutoNo values.
        DGV_personal.Rows(DGV_personal.Rows.Count - 1).Cells(1).Value = My.Settings.SLang.ToString()

        DGV_personal.Rows.Add(MainForm.rm.GetString("HeightUnit"))
        DGV_personal.Rows(DGV_personal.Rows.Count - 1).Cells(0).Tag = "Height"

        Dim c4 As New DataGridViewComboBoxCell
        c4.DataSource = Nothing
        c4.Items.Clear()
        c4.MaxDropDownItems = 4

        ' Bound to a newly fetched unit table, not to DT_Height.
        c4.DataSource = PublicFunction.getSoftwareSettingSupportUnit(GetDBData.MeasureType.HeightUnit)
        c4.DisplayMember = "Display"
        c4.ValueMember = "Value"
        c4.DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox
        c4.DropDownWidth = 2

        DGV_personal.Rows(DGV_personal.Rows.Count - 1).Cells(1) = c4
        DGV_personal.Rows(DGV_personal.Rows.Count - 1).Cells(1).Value = My.Settings.SHeightUnit.ToString()


        DGV_personal.Rows.Add(MainForm.rm.GetString("WeightUnit"))
        DGV_personal.Rows(DGV_personal.Rows.Count - 1).Cells(0).Tag = "Weight"

        Dim c5 As New DataGridViewComboBoxCell
        c5.DataSource = Nothing
        c5.Items.Clear()
        c5.MaxDropDownItems = 4
        c5.DataSource = PublicFunction.getSoftwareSettingSupportUnit(GetDBData.MeasureType.WeightUnit)
        c5.DisplayMember = "Display"
        c5.ValueMember = "Value"
        c5.DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox
        c5.DropDownWidth = 2

        DGV_personal.Rows(DGV_personal.Rows.Count - 1).Cells(1) = c5
        DGV_personal.Rows(DGV_personal.Rows.Count - 1).Cells(1).Value = My.Settings.SWeightUnit.ToString()

        ' Fixed height for the three rows of this grid, unlike dataGridView1, which AddItems sizes
        ' from its rows.
        DGV_personal.Height = 75
        DGV_personal.AutoResizeColumns()
        DGV_personal.ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("Arial", 9.75!)
        DGV_personal.DefaultCellStyle.Font = New System.Drawing.Font("Arial", 9.75!)


        '==================================
        '抓取量測項目選單
        dataGridView1.ForeColor = Color.Black

        ' The measure grid is rebuilt the same way, so repeated calls start from an empty grid.
        dataGridView1.Columns.Clear()
        dataGridView1.DataSource = Nothing
        dataGridView1.Rows.Clear()

        Dim col As DataGridViewColumn = New DataGridViewTextBoxColumn()
        col.HeaderText = MainForm.rm.GetString("Parameter")
        col.ReadOnly = True
        col.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        col.SortMode = DataGridViewColumnSortMode.NotSortable
        dataGridView1.Columns.Add(col)

        Dim col2 As DataGridViewColumn = New DataGridViewTextBoxColumn()
        col2.HeaderText = MainForm.rm.GetString("UserProfile_Unit")
        col2.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        col2.SortMode = DataGridViewColumnSortMode.NotSortable
        dataGridView1.Columns.Add(col2)

        dataGridView1.AutoResizeColumns()
        dataGridView1.RowHeadersVisible = False
        dataGridView1.AllowUserToAddRows = False
        dataGridView1.EnableHeadersVisualStyles = False
        dataGridView1.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        dataGridView1.ColumnHeadersHeight = 23
        dataGridView1.ColumnHeadersDefaultCellStyle.BackColor = Color.FromArgb(0, 60, 166)
        dataGridView1.ColumnHeadersDefaultCellStyle.ForeColor = Color.White
        dataGridView1.ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("Arial", 9.75!)
        dataGridView1.DefaultCellStyle.Font = New System.Drawing.Font("Arial", 9.75!)

        Dim DT_soft As DataTable = Nothing
        Dim tmpstring As String = String.Empty
        ' Each pass reads one software-setting column, MPShow, BPShow or IRTShow, whose integer
        ' value is a bit mask of the measures to show.
        For i As Integer = 0 To 2
            ''根據number的不同來選取取得資料庫所對定的欄位值
            Select Case i
                Case 0
                    tmpstring = "MPShow"
                Case 1
                    tmpstring = "BPShow"
                Case 2
                    tmpstring = "IRTShow"
            End Select

            Select Case i
                Case 0
                    tmpstring = "MPShow"
                Case 1
                    tmpstring = "BPShow"
                Case 2
                    tmpstring = "IRTShow"
            End Select

            Dim Dt_M As New DataTable 'measure
            Dim index As Integer = 0

            ' Needs at least one row in dt_SoftSetting; the value is turned into a binary string,
            ' e.g. 13 becomes "1101".
            Dim strBit As String = Convert.ToString(Convert.ToInt32(PublicFunction.dt_SoftSetting.Rows(0)(tmpstring).ToString()), 2)
            Dt_M.Columns.Add("Display", GetType(String))
            Dt_M.Columns.Add("Value", GetType(String))
            ' Bits are read from the rightmost (least significant) end, with index counting from
            ' 0; for "1101" indexes 0, 2 and 3 are set and index 1 is skipped.
            While strBit.Length > 0
                Dim indexValue As String = strBit.Substring(strBit.Length - 1, 1)
                If indexValue = "1" Then
                    Dim drtemp As DataRow = Dt_M.NewRow()

                    ' The column name and bit index are mapped to a measure; a measure with no
                    ' name is left out even when its bit is set.
                    Dim m As GetDBData.Meter_Measure = PublicFunction.DB2LocalResource(tmpstring, index)
                    If Not m.Name Is Nothing AndAlso Not m.Name = String.Empty Then

                        drtemp.Item("Display") = m.Name
                        ' The measure type is stored as its number in a string column, which
                        ' AddItems parses back to an integer.
                        drtemp.Item("Value") = CInt(m.measureType)
                        Dt_M.Rows.Add(drtemp)
                    End If
                End If
                strBit = strBit.Substring(0, strBit.Length - 1)
                index += 1
            End While


            ' The first pass's table becomes DT_soft and the later ones are merged into it; with
            ' no primary key their rows are appended, so the order is MPShow, then BPShow, then
            ' IRTShow measures.
            If i = 0 Then
                DT_soft = Dt_M
            Else
                DT_soft.Merge(Dt_M)
            End If
        Next

        AddItems(DT_soft)

    End Sub

    'Name:getMeterUnit
    'Function:根據不同的驅動程式，與單位換算表抓不同的量測項目單位
    Private Sub getMeterUnit(ByVal sSeleMeterID As String, ByVal bMultiUser As Boolean)
        ' Rebuilds dataGridView1 for one meter ID, with the measure list from
        ' PublicFunction.getMeterUnitShow instead of the software-setting bit masks; AddItems then
        ' fills and sizes the rows.
        dataGridView1.Columns.Clear()
        dataGridView1.DataSource = Nothing
        dataGridView1.Rows.Clear()

        Dim col As DataGridViewColumn = New DataGridViewTextBoxColumn()
        col.HeaderText = "Unit_item"
        col.ReadOnly = True
        col.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        dataGridView1.Columns.Add(col)
        Dim col2 As DataGridViewColumn = New DataGridViewTextBoxColumn()
        col2.HeaderText = MainForm.rm.GetString("UserProfile_Unit")
        col2.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        dataGridView1.Columns.Add(col2)

        dataGridView1.AutoResizeColumns()
        dataGridView1.RowHeadersVisible = False
        dataGridView1.AllowUserToAddRows = False

        Dim DT_soft As DataTable = PublicFunction.getMeterUnitShow(sSeleMeterID)

        '===================================================================================
        AddItems(DT_soft)

    End Sub

    ''' <summary>
    ''' Two connection options with localized names, valued "1" and "2".
    ''' </summary>
    Private Function getConway() As DataTable

        Dim DT_conway As New DataTable
        DT_conway.Columns.Add("Display", GetType(String))
        DT_conway.Columns.Add("Value", GetType(String))
        DT_conway.Rows.Add(MainForm.rm.GetString("Conway_Wired"), "1")
        DT_conway.Rows.Add(MainForm.rm.GetString("Conway_Wireless"), "2")

        Return DT_conway
    End Function

    ''' <summary>
    ''' Builds the Name/Value table that PB_Save_Click saves and copies into My.Settings; it returns
    ''' Nothing when the meter control gives no parameters, which stops the save.
    ''' </summary>
    Private Function getUserProfileParameters() As DataTable

        Dim DT_Out As New DataTable
        DT_Out.Columns.Add("Name", GetType(String))
        DT_Out.Columns.Add("Value", GetType(String))

        ' The user number comes from the current profile row, not from the page.
        DT_Out.Rows.Add(New Object() {"UserNo", PublicFunction.dr_Now_UserProfile("UserNo")})
        ' CellValue turns each combo's selection into its stored ID; rows 0, 1 and 2 are language,
        ' height and weight as built in getComboData.
        DT_Out.Rows.Add(New Object() {"LanguageNo", CellValue(DGV_personal.Rows(0).Cells(1))}) 'UI Lang
        DT_Out.Rows.Add(New Object() {"HeightUnit", CellValue(DGV_personal.Rows(1).Cells(1))}) 'UI Height
        DT_Out.Rows.Add(New Object() {"WeightUnit", CellValue(DGV_personal.Rows(2).Cells(1))}) 'UI Weight

        ' i is compared with the MeasureType values, so only measure types numbered 0 to 8 can be
        ' collected here.
        For i As Integer = 0 To 8
            'UI單位
            Dim sTmpNo As String = String.Empty
            Select Case i
                Case GetDBData.MeasureType.Glucose 'GU
                    sTmpNo = "GlucoseUnit"
                Case GetDBData.MeasureType.Ketone 'KU
                    sTmpNo = "KetoneUnit"
                Case GetDBData.MeasureType.CHOL 'cholU
                    sTmpNo = "CHOLUnit"
                Case GetDBData.MeasureType.UA 'uaU
                    sTmpNo = "UAUnit"
                Case GetDBData.MeasureType.Lactate 'lacu
                    sTmpNo = "LactateUnit"
                Case GetDBData.MeasureType.Hb 'HbU
                    sTmpNo = "HbUnit"
                Case GetDBData.MeasureType.HCT 'HctU
                    sTmpNo = "HCTUnit"
                Case GetDBData.MeasureType.BP 'Bp
                    sTmpNo = "BPUnit"
                Case GetDBData.MeasureType.IRT 'Irt
                    sTmpNo = "IrtUnit"
            End Select

            ' "-1" means the measure has no grid row; it is left out of the table, so its setting
            ' keeps its old value.
            Dim sUnit As String = findNowUnit(i)

            If Not sUnit = "-1" Then
                DT_Out.Rows.Add(New Object() {sTmpNo, sUnit})
            End If

        Next

        '  無選單(目前為計量量測值)，請搜尋[UserSoftwareSetting]
        Dim DT_other As DataTable = uc_Meter.getParameter()

        ' A Nothing from the meter control abandons the whole table, so nothing from the grids is
        ' saved either.
        If DT_other Is Nothing Then Return Nothing

        ' The meter control's rows are appended; names such as MeterNo, ConWay or MeterBLEMAC are
        ' applied in PB_Save_Click only if a row carries them.
        DT_Out.Merge(DT_other)

        '============================================
        Return DT_Out
    End Function

    ''' <summary>
    ''' The cell's ValueMember entry. Mono's combo cell keeps the chosen DisplayMember text as its
    ''' value, so that text is turned back into the entry it stands for.
    ''' </summary>
    Private Function CellValue(ByVal cell As DataGridViewComboBoxCell) As String
        ' Every combo on this page is bound to a DataTable, so the cast holds; e.g. for a row
        ' Display "mg/dL", Value "1", a cell value "mg/dL" returns "1".
        For Each dr As DataRow In CType(cell.DataSource, DataTable).Rows
            If dr(cell.DisplayMember).ToString() = cell.Value.ToString() Then Return dr(cell.ValueMember).ToString()
        Next
        ' When no Display text matches, the value is taken to be the ID already and returned as it
        ' is.
        Return cell.Value.ToString()
    End Function

    ''' <summary>
    ''' Returns the chosen unit ID for measure type p from the first row whose Tag equals p's text,
    ''' e.g. p = 3 looks for Tag "3"; otherwise returns "-1".
    ''' </summary>
    Private Function findNowUnit(ByVal p As Integer) As String
        Dim sOut As String = "-1"
        For i As Integer = 0 To dataGridView1.Rows.Count - 1
            If dataGridView1.Rows(i).Cells(0).Tag.ToString() = p.ToString() Then
                sOut = CellValue(dataGridView1.Rows(i).Cells(1))
                Exit For
            End If
        Next

        Return sOut
    End Function

    Private Sub PB_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Moving focus and the current cell to the top-left ends any combo still being edited, so
        ' its choice is in the cell before the values are read; the grid needs at least one row
        ' here.
        dataGridView1.Focus()
        dataGridView1.CurrentCell = dataGridView1.Rows(0).Cells(0) 'Select Top
        ' A result of 1 or 2 shows its message and stops; any other value lets the save go on.
        Dim sCheck As Integer = uc_Meter.checkUIbySave()
        If sCheck = 1 Then
            MsgBox(MainForm.rm.GetString("Msg_NotEmpty"), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, MainForm.APP_Title)
            Exit Sub
        ElseIf sCheck = 2 Then
            MsgBox(MainForm.rm.GetString("Msg_ComError"), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, MainForm.APP_Title)
            Exit Sub
        End If

        Dim DT_parameter As DataTable = getUserProfileParameters()
        If DT_parameter Is Nothing Then Exit Sub

        '==========更新資料庫========================
        '先更新資料庫資料，再更新My.setting
        If PublicFunction.SaveUserProfile(DT_parameter) Then
            MsgBox(MainForm.rm.GetString("SoftwareSet_SaveOK"), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, MainForm.APP_Title)


            ' Each row is matched by Name; names not listed, and UserName, change nothing.
            For i As Integer = 0 To DT_parameter.Rows.Count - 1
                Dim DR_UserProfile As DataRow = DT_parameter.Rows(i)

                Select Case DR_UserProfile("Name").ToString()
                    Case "UserName"
                    Case "LanguageNo"
                        My.Settings.SLang = CInt(DR_UserProfile("Value").ToString())
                    Case "MeterNo"
                        My.Settings.SMeter = CInt(DR_UserProfile("Value").ToString())
                    Case "MeterUserNo"
                        ' Non-digit characters are removed before conversion, e.g. "U-03" becomes
                        ' "03" and then 3.
                        My.Settings.SUserNo = CInt(System.Text.RegularExpressions.Regex.Replace(DR_UserProfile("Value").ToString(), "[^0-9]", ""))
                    Case "ConWay"
                        My.Settings.SConWay = DR_UserProfile("Value").ToString()
                    Case "MeterBLEMAC"
                        My.Settings.SMeterMAC = DR_UserProfile("Value").ToString()
                    Case "GlucoseUnit"
                        My.Settings.GlucoseUnit = CInt(DR_UserProfile("Value").ToString())
                    Case "KetoneUnit"
                        My.Settings.KetoneUnit = CInt(DR_UserProfile("Value").ToString())
                    Case "CHOLUnit"
                        My.Settings.CHOLUnit = CInt(DR_UserProfile("Value").ToString())
                    Case "UAUnit"
                        My.Settings.UAUnit = CInt(DR_UserProfile("Value").ToString())
                    Case "LactateUnit"
                        My.Settings.LactateUnit = CInt(DR_UserProfile("Value").ToString())
                    Case "HbUnit"
                        My.Settings.HbUnit = CInt(DR_UserProfile("Value").ToString())
                    Case "HCTUnit"
                        My.Settings.HCTUnit = CInt(DR_UserProfile("Value").ToString())
                    Case "BPUnit"
                        ' The table's "BPUnit" and "IrtUnit" names are stored in SBPUnit and
                        ' SThermoUnit, the same settings AddItems reads for preselection.
                        My.Settings.SBPUnit = CInt(DR_UserProfile("Value").ToString())
                    Case "IrtUnit"
                        My.Settings.SThermoUnit = CInt(DR_UserProfile("Value").ToString())
                    Case "HeightUnit"
                        My.Settings.SHeightUnit = CInt(DR_UserProfile("Value").ToString())
                    Case "WeightUnit"
                        My.Settings.SWeightUnit = CInt(DR_UserProfile("Value").ToString())
                End Select

            Next
            ' Persists the settings before the page is rebuilt from them.
            My.Settings.Save()
            ' The language is reapplied before the rebuild so the new controls take their texts
            ' from the saved language.
            MainForm.setLocalResource(My.Settings.SLang.ToString())

            '強迫更新
            reload_UCMeter()
            getComboData()
        Else
            MsgBox(MainForm.rm.GetString("SoftwareSet_SaveFail"), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, MainForm.APP_Title)
        End If
    End Sub

    ''' <summary>
    ''' Shows the pressed image while the mouse button is down; entering, leaving and releasing
    ''' restore the normal image.
    ''' </summary>
    Private Sub btn_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim thiscontrol As Control = CType(sender, Control)
        thiscontrol.BackgroundImage = My.Resources.MSG_Button_Select
    End Sub
    Private Sub btn_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim thiscontrol As Control = CType(sender, Control)
        thiscontrol.BackgroundImage = My.Resources.MSG_Button
    End Sub

    Private Sub btn_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim thiscontrol As Control = CType(sender, Control)
        thiscontrol.BackgroundImage = My.Resources.MSG_Button
    End Sub

    Private Sub btn_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim thiscontrol As Control = CType(sender, Control)
        thiscontrol.BackgroundImage = My.Resources.MSG_Button
    End Sub
End Class
