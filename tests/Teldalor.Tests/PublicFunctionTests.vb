<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Data jobs through PublicFunction on a fresh database made from the shipped SQL, in a temporary
''' working directory (the program opens TeldalorData\Result.teldalor there).
''' </summary>
Public Class DatabaseTests
    Implements IDisposable

    ''' <summary>
    ''' The old directory is captured when the instance is built, before the constructor moves the
    ''' working directory. tempDir is unique for each instance.
    ''' </summary>
    Private ReadOnly oldDir As String = Directory.GetCurrentDirectory()
    Private ReadOnly tempDir As String = Path.Combine(Path.GetTempPath(), "teldalor-" & Guid.NewGuid().ToString("N"))

    ''' <summary>
    ''' The working directory is process-wide. The assembly attribute that turns off parallel test
    ''' runs keeps two fixtures from moving it at the same time.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(tempDir)
        Directory.SetCurrentDirectory(tempDir)
        ' The database path is relative, so it resolves inside this instance's temporary
        ' directory. Every test therefore works on its own file.
        Call New DBAccess_OleDB(Path.Combine("TeldalorData", "Result.teldalor")).ClearConnect()
        ' With the invariant culture, number and date text compared in the asserts does not depend
        ' on the machine's culture.
        Threading.Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
        Global.Teldalor.My.MySettings.Default.GlucoseUnit = 1
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The old directory is restored before the delete, because the process cannot delete the
        ' directory it is still working in.
        Directory.SetCurrentDirectory(oldDir)
        Directory.Delete(tempDir, True)
        ' Reload drops any setting a test changed without saving, back to the persisted values.
        Global.Teldalor.My.MySettings.Default.Reload()
    End Sub

    ''' <summary>
    ''' A complete profile row, as the add-user dialog will store one.
    ''' </summary>
    Friend Shared Function AddUser(ByVal userID As String) As DataRow
        ' The VALUES list pairs positionally with the column list. It stores language 1, the unit
        ' codes the report tests also set, seven slot times and targets such as glucose 70-180,
        ' systolic 90-140, diastolic 60-90 and pulse 60-100.
        Call New DBAccess_OleDB(Path.Combine("TeldalorData", "Result.teldalor")).ExecuteCmd(
            "INSERT INTO UserProfile (UserID, UserName, Birthday, Gender, Height, Weight, LanguageNo, HeightUnit, WeightUnit, GlucoseUnit, KetoneUnit, CHOLUnit, UAUnit, LactateUnit, HbUnit, HCTUnit, BPUnit, IRTUnit, MeterNo, MeterUserNo, ConWay, MeterComPort, MeterBLEMAC, SlotTime1, SlotTime2, SlotTime3, SlotTime4, SlotTime5, SlotTime6, SlotTime7, " &
            "GlucoseLower, GlucoseUpper, KetoneLower, KetoneUpper, CHOLLower, CHOLUpper, UALower, UAUpper, LactateLower, LactateUpper, HbLower, HbUpper, HCTLower, HCTUpper, IRTLower, IRTUpper, SysLower, SysUpper, DiaLower, DiaUpper, PulseLower, PulseUpper) " &
            "VALUES ('" & userID & "', 'Ann', '1970/01/31', '1', 170, 65, 1, 512, 2048, 1, 2, 1, 1, 2, 8, 16, 32, 128, 1, '0', '1', 0, '000000000000', '06:00', '08:00', '10:00', '12:00', '14:00', '18:00', '20:00', " &
            "70, 180, 0, 0.6, 0, 200, 0, 7, 0, 2, 12, 16, 35, 50, 36, 37.5, 90, 140, 60, 90, 60, 100)")
        ' The row comes from a fresh read of every profile, so it carries the UserNo the database
        ' assigned. Indexing (0) throws if no row has that ID.
        Return PublicFunction.getUserProfile_ALL().Select("UserID = '" & userID & "'")(0)
    End Function

    ''' <summary>
    ''' A reading as the download hands it over: every column text.
    ''' </summary>
    Private Shared Function Downloaded(ByVal mDate As String, ByVal value As String) As DataRow
        Dim dt As New DataTable
        ' The columns are added without a type, so every field holds text, as the summary says.
        For Each c As String In {"MDate", "MTime", "PParasType", "PParasSubType", "PValue1", "PValue2", "PValue3", "PMeterSlotType", "PAPSlot", "SMPType", "SValue1", "Note", "PMeasuredStatus", "SMeasuredStatus"}
            dt.Columns.Add(c)
        Next
        ' The reading is fixed at 07:30, PParasType 0, PMeterSlotType 1, PAPSlot 2 and
        ' SMeasuredStatus 3. Only the date and PValue1 vary.
        Return dt.Rows.Add(mDate, "07:30", "0", "0", value, "0", "0", "1", "2", "0", "0", "", "0", "3")
    End Function

    <Fact>
    Public Sub SeedOffersEveryPageDefaultUnitsAndTheMeters()
        ' The shared software-setting table is refreshed from this test's database.
        PublicFunction.dt_SoftSetting = PublicFunction.getSoftwareSetting_ALL()
        Dim s As DataRow = PublicFunction.dt_SoftSetting.Rows(0)
        Assert.True(Convert.ToInt32(s("MPShow")) > 0 AndAlso Convert.ToInt32(s("BPShow")) > 0 AndAlso Convert.ToInt32(s("IRTShow")) > 0)
        Dim units() As String = {"Glucose", "Ketone", "CHOL", "UA", "Lactate", "Hb", "HCT", "BP", "IRT"}
        ' Index m walks the units array in step with the number passed to
        ' getSoftwareSettingSupportUnit. Each page's default unit must be among the values that
        ' number supports.
        For m As Integer = 0 To 8
            Dim supported = PublicFunction.getSoftwareSettingSupportUnit(m).Rows.Cast(Of DataRow)().Select(Function(r) r("Value").ToString)
            Assert.Contains(s("Default_" & units(m) & "Unit").ToString, supported)
        Next
        Assert.Equal("en-US", PublicFunction.getLanguageName_ALL().Rows(0)("LangResName"))
        ' In the seeded meter table, model TD4243 has meter number 2, TD1261 rounds IRT to one
        ' digit and TD3128 offers the clock update.
        Assert.Equal("2", PublicFunction.getMeterNo("TD4243"))
        Assert.Equal(1, PublicFunction.getMeterRound(PublicFunction.getMeterNo("TD1261"), PublicFunction.ParasType.IRT))
        Assert.True(PublicFunction.IfOfferUpdateTime("TD3128"))
        ' A fresh database has no users.
        Assert.Equal(0, PublicFunction.getUserCount())
    End Sub

    <Fact>
    Public Sub UsersAreListedCountedCheckedAndSaved()
        AddUser("A1")
        PublicFunction.dr_Now_UserProfile = AddUser("B2")
        Assert.Equal(2, PublicFunction.getUserCount())
        Assert.Equal({"A1", "B2"}, PublicFunction.getUserProfile_ALL().Rows.Cast(Of DataRow)().Select(Function(r) r("UserID").ToString))

        ' A1 followed by a space still counts as taken.
        Assert.True(PublicFunction.checkUserIDExist("A1 ", False))
        ' B2 is the current profile. With False its own ID is not reported as taken, and with True
        ' it is.
        Assert.False(PublicFunction.checkUserIDExist("B2", False))
        Assert.True(PublicFunction.checkUserIDExist("B2", True))

        ' SaveUserProfile takes Name/Value rows, with the UserNo row choosing the profile. Text
        ' values arrive already as SQL literals, quoted with the inner quote doubled, while
        ' numbers such as Height are bare.
        Dim dt As New DataTable
        dt.Columns.Add("Name") : dt.Columns.Add("Value")
        dt.Rows.Add("UserNo", PublicFunction.dr_Now_UserProfile("UserNo").ToString)
        dt.Rows.Add("UserName", "'O''Brien'")
        dt.Rows.Add("Height", "180.50")
        dt.Rows.Add("MeterUserNo", "'2'")
        Assert.True(PublicFunction.SaveUserProfile(dt))
        ' The current-profile row is refreshed after the save: the name reads back with a single
        ' apostrophe and Height as the number 180.5.
        Assert.Equal("O'Brien", PublicFunction.dr_Now_UserProfile("UserName"))
        Assert.Equal(180.5, PublicFunction.dr_Now_UserProfile("Height"))
        ' The other profile, row 0, keeps its name, so the save changes only the chosen UserNo.
        Assert.Equal("Ann", PublicFunction.getUserProfile_ALL().Rows(0)("UserName"))
    End Sub

    <Fact>
    Public Sub DownloadedReadingIsStoredOnceFoundAndNoted()
        Dim user As DataRow = AddUser("A1")
        Dim no As String = user("UserNo").ToString
        Dim reading As DataRow = Downloaded("2024/03/05", "126")
        ' A reading is matched by user and meter number. The same row under meter 2 is not found
        ' after it was stored under meter 1.
        Assert.False(PublicFunction.ifDataExist(reading, no, "1"))
        Assert.True(PublicFunction.AddRecord2DB(reading, no, "1", "2024/03/06 10:00:00"))
        Assert.True(PublicFunction.ifDataExist(reading, no, "1"))
        Assert.False(PublicFunction.ifDataExist(reading, no, "2"))

        ' This filter follows a list query: parameter type 3 or 0, a converted subtype, a date
        ' range, slot 1 but never slot 3, and newest first.
        Dim where As String = " where UserNo = " & no & " and (PParasType = 3 or PParasType = " & 0 & ")" &
            " and PParasSubType = " & PublicFunction.DB_MP_Convert2_DLL(0) &
            " and MDate >= '" & PublicFunction.DateTime2String_Date(New Date(2024, 3, 1)) & "' and MDate <= '" & PublicFunction.DateTime2String_Date(New Date(2024, 3, 5)) & "'" &
            " and PMeterSlotType = 1 and PMeterSlotType != " & 3 & " Order by MDate Desc,MTime Desc"
        Dim found As DataTable = PublicFunction.findData_MResult(where)
        Assert.Equal(1, found.Rows.Count)
        ' With GlucoseUnit 1, the stored 126 formats as "126".
        Assert.Equal("126", PublicFunction.MP_Value(found.Rows(0)("MeterNo").ToString, found.Rows(0)("PParasSubType").ToString, found.Rows(0)("PValue1"), 0))
        ' Moving the end bound one day earlier drops the reading, so the end date is inclusive.
        Assert.Equal(0, PublicFunction.findData_MResult(where.Replace("2024/03/05", "2024/03/04")).Rows.Count)

        ' A note containing single quotes is stored and read back unchanged.
        Assert.True(PublicFunction.UpdateMResult(found.Rows(0)("AutoNo").ToString, "after 'lunch'"))
        Assert.Equal("after 'lunch'", PublicFunction.findData_MResult(where).Rows(0)("Note"))
    End Sub

    <Fact>
    Public Sub DeletingAUserRemovesOnlyTheirReadings()
        Dim a As String = AddUser("A1")("UserNo").ToString
        Dim b As String = AddUser("B2")("UserNo").ToString
        ' Both users' readings share the date, meter and upload time, so only UserNo tells them
        ' apart.
        PublicFunction.AddRecord2DB(Downloaded("2024/03/05", "126"), a, "1", "2024/03/06 10:00:00")
        PublicFunction.AddRecord2DB(Downloaded("2024/03/05", "99"), b, "1", "2024/03/06 10:00:00")

        PublicFunction.delMResultbyUserNo(a)
        PublicFunction.delUserProfile(a)

        Assert.Equal(1, PublicFunction.getUserCount())
        Assert.Equal(0, PublicFunction.findData_MResult(" where UserNo = " & a).Rows.Count)
        Assert.Equal(1, PublicFunction.findData_MResult(" where UserNo = " & b).Rows.Count)
    End Sub

End Class

''' <summary>
''' Conversions, slot rule and report statistics, in the user's units from My.Settings.
''' </summary>
Public Class ConversionTests
    Implements IDisposable

    ''' <summary>
    ''' PublicFunction reads the same Default settings instance, so a change made here through
    ''' settings takes effect at once. Dispose reloads to drop these changes.
    ''' </summary>
    Private ReadOnly settings As Global.Teldalor.My.MySettings = Global.Teldalor.My.MySettings.Default

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
        settings.GlucoseUnit = 1
        settings.SHeightUnit = &H200
        settings.SWeightUnit = &H800
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        settings.Reload()
    End Sub

    <Fact>
    Public Sub TimeSlotEndsAtEachSlotTimeInclusive()
        Dim times() As String = {"06:00", "08:00", "10:00", "12:00", "14:00", "18:00", "20:00"}
        For i As Integer = 0 To 6
            ' The settings are addressed by name, from SlotTime1 to SlotTime7.
            settings("SlotTime" & (i + 1)) = times(i)
        Next
        ' A time up to and including SlotTime n is in slot n, and anything after the seventh time
        ' is slot 8. For example, 06:01 is past SlotTime1 (06:00), so it falls in slot 2.
        Assert.Equal(1, PublicFunction.findTimeSlot("00:00"))
        Assert.Equal(1, PublicFunction.findTimeSlot("06:00"))
        Assert.Equal(2, PublicFunction.findTimeSlot("06:01"))
        Assert.Equal(7, PublicFunction.findTimeSlot("20:00"))
        Assert.Equal(8, PublicFunction.findTimeSlot("20:01"))
        Assert.Equal(8, PublicFunction.findTimeSlot("23:59"))
    End Sub

    <Fact>
    Public Sub ValuesConvertBetweenUnits()
        ' 182.88 is 72 inches, so 6 feet and 0 inches. 180 is 70.87 inches, which leaves 10.87 and
        ' comes back as 10.9.
        Assert.Equal(6.0F, PublicFunction.chFormValue_Height_Feet(182.88F))
        Assert.Equal(0.0F, PublicFunction.chFormValue_Height_Inch(182.88F))
        Assert.Equal(10.9F, PublicFunction.chFormValue_Height_Inch(180.0F), 3)
        ' Under height unit &H200, chDBValue_Height returns the first value unchanged.
        Assert.Equal(172.5, PublicFunction.chDBValue_Height(172.5F, 0))
        settings.SHeightUnit = &H400
        ' Under &H400, 5 feet 7 inches is 67 × 2.54 = 170.18.
        Assert.Equal(170.18, PublicFunction.chDBValue_Height(5, 7), 6)
        ' Under weight unit &H800, 100 becomes 220.5. Under &H1000, 220.462 converts back to 100.
        Assert.Equal(220.5, PublicFunction.chFormValue_Weight(100.0F), 1)
        settings.SWeightUnit = &H1000
        Assert.Equal(100.0, PublicFunction.chDBValue_Weight(220.462F), 2)

        settings.GlucoseUnit = 2
        ' Under GlucoseUnit 2, a stored 126 shows as 7.0, and 7.0 converts back to 126. A decimal
        ' entry such as 5.5 is accepted only in that unit.
        Assert.Equal("7.0", PublicFunction.MP_Value("1", "0", 126.0, 0))
        Assert.Equal("126", PublicFunction.ValueChangeByUnit(0, "7.0"))
        Assert.True(PublicFunction.checkUnit_Decimal("5.5", 0))
        settings.GlucoseUnit = 1
        Assert.False(PublicFunction.checkUnit_Decimal("5.5", 0))
        settings.KetoneUnit = 2
        ' Under KetoneUnit 2, subtype 7 stored as 6 shows as 0.6.
        Assert.Equal("0.6", PublicFunction.MP_Value("1", "7", 6, 0))

        settings.SThermoUnit = 256
        ' Under SThermoUnit 256, 370 tenths (37.0 °C) shows as 98.6, and 98.6 converts back to 37.
        Assert.Equal("98.6", PublicFunction.ThermoValueTransfer(370, 1))
        Assert.Equal("37", PublicFunction.ValueChangeByUnit(8, "98.6"))
        ' 172.45 rounds up to 172.5.
        Assert.Equal(172.5F, PublicFunction.Round4To5(172.45F))
        ' The upper bound 999 is itself accepted, and 999.1 is refused.
        Assert.True(PublicFunction.CheckTypeAndRange2("999", 0, 999))
        Assert.False(PublicFunction.CheckTypeAndRange2("999.1", 0, 999))
    End Sub

    <Fact>
    Public Sub ReportStatisticsSplitReadingsByTarget()
        Dim dt As New DataTable
        For Each c As String In {"MeterNo", "PParasType", "PParasSubType", "PValue1", "PMeasuredStatus"}
            dt.Columns.Add(c)
        Next
        For Each v As String In {"60", "100", "140", "200"}
            dt.Rows.Add("1", "0", "0", v, "0")
        Next
        dt.Rows.Add("1", "0", "0", "20", "1")
        Dim s(19) As String
        ' The 20 outputs are four groups of count, mean, max, min and sample SD: all readings,
        ' above target, inside target and below target. For 60, 100, 140 and 200, the squared
        ' deviations sum to 10700, so the SD is √(10700/3) = 59.72. The in-target pair 100 and 140
        ' gives √800 = 28.28, a single value has SD 0, and the status-1 reading of 20 is not
        ' counted.
        PublicFunction.MPreportValue(dt, 180, 70, s(0), s(1), s(2), s(3), s(4), s(5), s(6), s(7), s(8), s(9), s(10), s(11), s(12), s(13), s(14), s(15), s(16), s(17), s(18), s(19))
        Assert.Equal({"4", "125", "200", "60", "59.72", "1", "200", "200", "200", "0", "2", "120", "140", "100", "28.28", "1", "60", "60", "60", "0"}, s)
        Assert.Equal("25%", PublicFunction.PercentValue(4, 1))
        Assert.Equal("33.3%", PublicFunction.PercentValue(3, 1))
        ' A total of 0 gives "0%" and no division error.
        Assert.Equal("0%", PublicFunction.PercentValue(0, 0))
    End Sub

End Class
