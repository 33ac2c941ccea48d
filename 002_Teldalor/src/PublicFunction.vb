''' <summary>
''' Data access, conversions and texts shared by the pages. Every query goes through DBAccess_OleDB on
''' TeldalorData\Result.teldalor. Measures are numbered as GetDBData.MeasureType, and 11, 12 and 13 are
''' systolic, diastolic and pulse. Readings keep the meter's numbers; targets are kept in the base
''' units mg/dL (glucose, CHOL, UA), mmol/L (ketone, lactate), g/dL, %, mmHg, bpm and °C.
''' </summary>
Module PublicFunction

    Public dr_Now_UserProfile As DataRow
    Public dt_ALL_UserProfile As DataTable
    Public dt_SoftSetting As DataTable
    Public dt_Lang As DataTable
    Public dt_AllMeter As DataTable

    ''' <summary>
    ''' Most profiles the program keeps.
    ''' </summary>
    Public Const MAX_User As Integer = 10

    ''' <summary>
    ''' PParasType of a reading.
    ''' </summary>
    Public Enum ParasType
        BG = 0
        BP = 1
        IRT = 2
        BG2in1 = 3
    End Enum

    ''' <summary>
    ''' PMeterSlotType of a reading; All (99) is the "no filter" choice and is never stored.
    ''' </summary>
    Public Enum MeterSlotType
        Gen = 0
        AC = 1
        PC = 2
        All = 99
    End Enum

    ''' <summary>
    ''' Column stems of measures 0 to 13: "GlucoseUnit", "Support_GlucoseUnit", "GlucoseLower", ...
    ''' </summary>
    Private ReadOnly MeasureKeys() As String = {"Glucose", "Ketone", "CHOL", "UA", "Lactate", "Hb", "HCT", "BP", "IRT", "Height", "Weight", "Sys", "Dia", "Pulse"}
    Private ReadOnly MeasureNameKeys() As String = {"Glucose", "Ketone", "CHOL", "UA", "Lactate", "Hb", "MPShow_HCT", "BP", "Thermo"}
    ''' <summary>
    ''' The meter's parameter code (PParasSubType) of measures 0 to 6.
    ''' </summary>
    Private ReadOnly DLLCodes() As Integer = {0, 7, 9, 8, 12, 11, 6}

    Private Const CM_PER_INCH As Double = 2.54
    Private Const KG_PER_POUND As Double = 0.45359237

#Region "Database"
    Private Function DB() As DBAccess_OleDB
        Return New DBAccess_OleDB(Path.Combine("TeldalorData", "Result.teldalor"))
    End Function

    Private Function Params(ByVal values() As Object) As OleDbParameterCollection
        Dim cmd As New OleDbCommand()
        For Each v As Object In values
            cmd.Parameters.AddWithValue("?", v)
        Next
        Return cmd.Parameters
    End Function

    Private Function ExecPar(ByVal SQL As String, ByVal ParamArray values() As Object) As Integer
        Return DB().ExecuteCmd(SQL, Params(values))
    End Function

    ''' <summary>
    ''' The first value of the first row, or Nothing when there is no row.
    ''' </summary>
    Private Function ScalarPar(ByVal SQL As String, ByVal ParamArray values() As Object) As Object
        Dim reader As OleDbDataReader = DB().ExecuteCmdPar(SQL, Params(values))
        Dim result As Object = Nothing
        If reader Is Nothing Then Return Nothing
        If reader.Read() Then result = reader(0)
        reader.Close()
        Return result
    End Function

    Public Function getMeterInfo_ALL() As DataTable
        Return DB().GetDataTable("SELECT * FROM MeterInfo ORDER BY AutoNo")
    End Function

    Public Function getLanguageName_ALL() As DataTable
        Return DB().GetDataTable("SELECT * FROM LanguageName ORDER BY AutoNo")
    End Function

    Public Function getSoftwareSetting_ALL() As DataTable
        Return DB().GetDataTable("SELECT * FROM SoftwareSetting")
    End Function

    Public Function getUserProfile_ALL() As DataTable
        Return DB().GetDataTable("SELECT * FROM UserProfile ORDER BY UserNo")
    End Function

    Public Function getUserCount() As Integer
        Return Convert.ToInt32(DB().ExecuteScalar("SELECT COUNT(*) FROM UserProfile"))
    End Function

    ''' <summary>
    ''' bNewUser False leaves the current profile out, so it can keep its own ID.
    ''' </summary>
    Public Function checkUserIDExist(ByVal UserID As String, ByVal bNewUser As Boolean) As Boolean
        If bNewUser Then
            Return Convert.ToInt32(ScalarPar("SELECT COUNT(*) FROM UserProfile WHERE UserID = ?", UserID.Trim)) > 0
        End If
        Return Convert.ToInt32(ScalarPar("SELECT COUNT(*) FROM UserProfile WHERE UserID = ? AND UserNo <> ?", UserID.Trim, dr_Now_UserProfile("UserNo"))) > 0
    End Function

    ''' <summary>
    ''' Rows are Name/Value pairs whose values are SQL literals already; the UserNo row names the
    ''' profile. The current profile row is reloaded afterwards.
    ''' </summary>
    Public Function SaveUserProfile(ByVal parameters As DataTable) As Boolean
        Dim sets As New List(Of String)
        Dim UserNo As String = String.Empty
        For Each dr As DataRow In parameters.Rows
            If dr("Name").ToString = "UserNo" Then
                UserNo = dr("Value").ToString
            Else
                sets.Add(dr("Name").ToString & " = " & dr("Value").ToString)
            End If
        Next
        Dim bOK As Boolean = Convert.ToInt32(DB().ExecuteCmd("UPDATE UserProfile SET " & String.Join(", ", sets) & " WHERE UserNo = " & UserNo)) = 1
        RefreshNowUserProfile(UserNo)
        Return bOK
    End Function

    ''' <summary>
    ''' Stores a new profile from Name/Value rows of plain values; columns not named keep their
    ''' defaults.
    ''' </summary>
    Public Function AddUserProfile(ByVal parameters As DataTable) As Boolean
        Dim names() As String = parameters.Rows.Cast(Of DataRow)().Select(Function(r) r("Name").ToString).ToArray
        Dim marks() As String = names.Select(Function(n) "?").ToArray
        Return ExecPar("INSERT INTO UserProfile (" & String.Join(", ", names) & ") VALUES (" & String.Join(", ", marks) & ")",
                       parameters.Rows.Cast(Of DataRow)().Select(Function(r) r("Value")).ToArray) = 1
    End Function

    ''' <summary>
    ''' Stores the meter, meter user and connection chosen for the current profile: the port for a
    ''' cable, the MAC address for Bluetooth.
    ''' </summary>
    Public Sub update_Now_UserProfile_MeterConnectInfo(ByVal Minfo As UC_Step12.SelectMeterConnectInfo)
        Dim UserNo As String = dr_Now_UserProfile("UserNo").ToString
        Dim sMeterUserNo As String = If(Minfo.bMultiUser, Minfo.iMeterUserNo.ToString, "0")
        If Minfo.bisCable Then
            ExecPar("UPDATE UserProfile SET MeterNo = ?, MeterUserNo = ?, ConWay = ?, MeterComPort = ? WHERE UserNo = ?",
                    Minfo.sMeter_AutoNo, sMeterUserNo, "0", Minfo.iCOM_Port, UserNo)
        Else
            ExecPar("UPDATE UserProfile SET MeterNo = ?, MeterUserNo = ?, ConWay = ?, MeterBLEMAC = ? WHERE UserNo = ?",
                    Minfo.sMeter_AutoNo, sMeterUserNo, "1", Minfo.BLE_MAC, UserNo)
        End If
        RefreshNowUserProfile(UserNo)
    End Sub

    Private Sub RefreshNowUserProfile(ByVal UserNo As String)
        dt_ALL_UserProfile = getUserProfile_ALL()
        For Each dr As DataRow In dt_ALL_UserProfile.Rows
            If dr("UserNo").ToString = UserNo Then dr_Now_UserProfile = dr
        Next
    End Sub

    Public Sub delUserProfile(ByVal UserNo As String)
        ExecPar("DELETE FROM UserProfile WHERE UserNo = ?", Convert.ToInt32(UserNo))
    End Sub

    Public Sub delMResultbyUserNo(ByVal UserNo As String)
        ExecPar("DELETE FROM MResult WHERE UserNo = ?", Convert.ToInt32(UserNo))
    End Sub

    ''' <summary>
    ''' wherePhrase is the caller's " where ... Order by ..." text; values, when given, fill its ?
    ''' marks in order.
    ''' </summary>
    Public Function findData_MResult(ByVal wherePhrase As String, ByVal ParamArray values() As Object) As DataTable
        If values.Length = 0 Then Return DB().GetDataTable("SELECT * FROM MResult" & wherePhrase)
        Return DB().GetDataTable("SELECT * FROM MResult" & wherePhrase, Params(values))
    End Function

    ''' <summary>
    ''' A downloaded row counts as stored when the user already has a reading from the same meter at
    ''' the same minute with the same type, parameter and value. Numbers in dr are text in the current
    ''' culture, as the download wrote them.
    ''' </summary>
    Public Function ifDataExist(ByVal dr As DataRow, ByVal UserNo As String, ByVal MeterNo As String) As Boolean
        Return Convert.ToInt32(ScalarPar("SELECT COUNT(*) FROM MResult WHERE UserNo = ? AND MeterNo = ? AND MDate = ? AND MTime = ? AND PParasType = ? AND PParasSubType = ? AND PValue1 = ?",
                                         Convert.ToInt32(UserNo), Convert.ToInt32(MeterNo), dr("MDate").ToString, dr("MTime").ToString,
                                         Convert.ToInt32(dr("PParasType")), Convert.ToInt32(dr("PParasSubType")), Convert.ToDouble(dr("PValue1")))) > 0
    End Function

    Public Function AddRecord2DB(ByVal dr As DataRow, ByVal UserNo As String, ByVal MeterNo As String, ByVal tDate As String) As Boolean
        Return ExecPar("INSERT INTO MResult (UserNo, MeterNo, MDate, MTime, PParasType, PParasSubType, PValue1, PValue2, PValue3, PMeterSlotType, PAPSlot, SMPType, SValue1, PMeasuredStatus, SMeasuredStatus, [Note], SaveDTime) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)",
                       Convert.ToInt32(UserNo), Convert.ToInt32(MeterNo), dr("MDate").ToString, dr("MTime").ToString,
                       Convert.ToInt32(dr("PParasType")), Convert.ToInt32(dr("PParasSubType")),
                       Convert.ToDouble(dr("PValue1")), Convert.ToDouble(dr("PValue2")), Convert.ToDouble(dr("PValue3")),
                       Convert.ToInt32(dr("PMeterSlotType")), Convert.ToInt32(dr("PAPSlot")), Convert.ToInt32(dr("SMPType")), Convert.ToDouble(dr("SValue1")),
                       Convert.ToInt32(dr("PMeasuredStatus")), Convert.ToInt32(dr("SMeasuredStatus")), dr("Note").ToString, tDate) = 1
    End Function

    Public Function UpdateMResult(ByVal AutoNo As String, ByVal Note As String) As Boolean
        Return ExecPar("UPDATE MResult SET [Note] = ? WHERE AutoNo = ?", Note, Convert.ToInt32(AutoNo)) = 1
    End Function

    ''' <summary>
    ''' MeterInfo.AutoNo of the meter, or "" for an unknown ID.
    ''' </summary>
    Public Function getMeterNo(ByVal MeterID As String) As String
        Return Convert.ToString(ScalarPar("SELECT AutoNo FROM MeterInfo WHERE MeterID = ?", MeterID))
    End Function

    ''' <summary>
    ''' Decimals shown for the meter's blood pressure (pType 1) or temperature (pType 2) readings.
    ''' </summary>
    Public Function getMeterRound(ByVal MeterNo As String, ByVal pType As Integer) As Integer
        Dim column As String = If(pType = ParasType.IRT, "IRTRound", "BPRound")
        Return Convert.ToInt32(ScalarPar("SELECT " & column & " FROM MeterInfo WHERE AutoNo = ?", MeterNo))
    End Function

    Public Function IfOfferUpdateTime(ByVal MeterID As String) As Boolean
        Return Convert.ToInt32(ScalarPar("SELECT UpdateTime FROM MeterInfo WHERE MeterID = ?", MeterID)) = 1
    End Function

    Public Function IfOfferClearData(ByVal MeterID As String) As Boolean
        Return Convert.ToInt32(ScalarPar("SELECT ClearData FROM MeterInfo WHERE MeterID = ?", MeterID)) = 1
    End Function

    ''' <summary>
    ''' The measures the meter takes, as Display/Value rows like getSoftwareSetting.
    ''' </summary>
    Public Function getMeterUnitShow(ByVal MeterID As String) As DataTable
        Dim dt As DataTable = Nothing
        For Each column As String In New String() {"MPShow", "BPShow", "IRTShow"}
            Dim part As DataTable = ShowTable(column, Convert.ToInt32(ScalarPar("SELECT " & column & " FROM MeterInfo WHERE MeterID = ?", MeterID)))
            If dt Is Nothing Then dt = part Else dt.Merge(part)
        Next
        Return dt
    End Function
#End Region

#Region "Settings and texts"
    Private Function LocalText(ByVal key As String) As String
        Return MainForm.Default.rm.GetString(key)
    End Function

    ''' <summary>
    ''' The measures a show mask of the software settings ("MPShow", "BPShow", "IRTShow") turns on, as
    ''' Display/Value rows.
    ''' </summary>
    Public Function getSoftwareSetting(ByVal column As String) As DataTable
        Return ShowTable(column, Convert.ToInt32(dt_SoftSetting.Rows(0)(column)))
    End Function

    Private Function ShowTable(ByVal column As String, ByVal mask As Integer) As DataTable
        Dim dt As New DataTable
        dt.Columns.Add("Display", GetType(String))
        dt.Columns.Add("Value", GetType(String))
        For bit As Integer = 0 To 30
            If ((mask >> bit) And 1) = 1 Then
                Dim m As GetDBData.Meter_Measure = DB2LocalResource(column, bit)
                If Not String.IsNullOrEmpty(m.Name) Then dt.Rows.Add(m.Name, CInt(m.measureType).ToString)
            End If
        Next
        Return dt
    End Function

    ''' <summary>
    ''' The measure of one bit of a show mask: MPShow bit n is measure n (0 to 6), bit 0 of BPShow and
    ''' IRTShow is blood pressure and temperature. Other bits (MPShow 128 turns on the HCT merge) have
    ''' no name.
    ''' </summary>
    Public Function DB2LocalResource(ByVal column As String, ByVal bitIndex As Integer) As GetDBData.Meter_Measure
        Dim m As New GetDBData.Meter_Measure
        Dim measure As Integer = -1
        Select Case column.ToUpper
            Case "MPSHOW"
                If bitIndex <= MeasureType.HCT Then measure = bitIndex
            Case "BPSHOW"
                If bitIndex = 0 Then measure = MeasureType.BP
            Case "IRTSHOW"
                If bitIndex = 0 Then measure = MeasureType.IRT
        End Select
        If measure >= 0 Then
            m.Name = MeasureName(measure)
            m.measureType = CType(measure, MeasureType)
        End If
        Return m
    End Function

    ''' <summary>
    ''' Name of measure 0 to 8, or "All" for 99.
    ''' </summary>
    Private Function MeasureName(ByVal measure As Integer) As String
        If measure >= 0 AndAlso measure < MeasureNameKeys.Length Then Return LocalText(MeasureNameKeys(measure))
        If measure = MeterSlotType.All Then Return LocalText("RAll")
        Return String.Empty
    End Function

    ''' <summary>
    ''' Name of a reading by its PParasType and measure ID.
    ''' </summary>
    Public Function getParasTypeName2(ByVal pType As Integer, ByVal measure As Integer) As String
        Select Case pType
            Case ParasType.BP
                Return MeasureName(MeasureType.BP)
            Case ParasType.IRT
                Return MeasureName(MeasureType.IRT)
        End Select
        Return MeasureName(measure)
    End Function

    ''' <summary>
    ''' Name of a reading by its PParasType and PParasSubType.
    ''' </summary>
    Public Function getParasTypeName(ByVal pType As Integer, ByVal parasSubType As Integer) As String
        Return getParasTypeName2(pType, Array.IndexOf(DLLCodes, parasSubType))
    End Function

    Public Function DB_MP_Convert2_DLL(ByVal measure As Integer) As Integer
        Return DLLCodes(measure)
    End Function

    Public Function MeterSlotType2Lang(ByVal slot As Integer) As String
        Select Case slot
            Case MeterSlotType.Gen
                Return LocalText("Gen")
            Case MeterSlotType.AC
                Return LocalText("AC")
            Case MeterSlotType.PC
                Return LocalText("PC")
            Case MeterSlotType.All
                Return LocalText("RAll")
        End Select
        Return String.Empty
    End Function

    Public Function getUnitString(ByVal unit As Integer) As String
        Select Case unit
            Case 1
                Return "mg/dL"
            Case 2
                Return "mmol/L"
            Case 4
                Return "µmol/L"
            Case 8
                Return "g/dL"
            Case 16
                Return "%"
            Case 32
                Return "mmHg"
            Case 128
                Return "°C"
            Case 256
                Return "°F"
            Case &H200
                Return LocalText("HeightUnit_cm")
            Case &H400
                Return LocalText("UserProfile_feet") & "/" & LocalText("UserProfile_inch")
            Case &H800
                Return LocalText("WeightUnit_kg")
            Case &H1000
                Return LocalText("WeightUnit_pound")
        End Select
        Return String.Empty
    End Function

    ''' <summary>
    ''' The units the software offers for a measure (0 to 10), from its Support_ mask, as Display/Value
    ''' rows with the unit code as text.
    ''' </summary>
    Public Function getSoftwareSettingSupportUnit(ByVal measure As Integer) As DataTable
        Dim dt As New DataTable
        dt.Columns.Add("Display", GetType(String))
        dt.Columns.Add("Value", GetType(String))
        Dim mask As Integer = Convert.ToInt32(dt_SoftSetting.Rows(0)("Support_" & MeasureKeys(measure) & "Unit"))
        For bit As Integer = 0 To 12
            If ((mask >> bit) And 1) = 1 Then dt.Rows.Add(getUnitString(1 << bit), (1 << bit).ToString)
        Next
        Return dt
    End Function

    ''' <summary>
    ''' The user's unit code for measure 0 to 13; systolic, diastolic and pulse follow blood pressure.
    ''' </summary>
    Private Function UserUnit(ByVal measure As Integer) As Integer
        Select Case measure
            Case MeasureType.Glucose
                Return My.Settings.GlucoseUnit
            Case MeasureType.Ketone
                Return My.Settings.KetoneUnit
            Case MeasureType.CHOL
                Return My.Settings.CHOLUnit
            Case MeasureType.UA
                Return My.Settings.UAUnit
            Case MeasureType.Lactate
                Return My.Settings.LactateUnit
            Case MeasureType.Hb
                Return My.Settings.HbUnit
            Case MeasureType.HCT
                Return My.Settings.HCTUnit
            Case MeasureType.BP, 11, 12, 13
                Return My.Settings.SBPUnit
            Case MeasureType.IRT
                Return My.Settings.SThermoUnit
            Case MeasureType.HeightUnit
                Return My.Settings.SHeightUnit
            Case MeasureType.WeightUnit
                Return My.Settings.SWeightUnit
        End Select
        Return 0
    End Function

    Public Function getUserSetting_Unit_Name(ByVal measure As Integer) As String
        If measure = 13 Then Return "bpm"
        Return getUnitString(UserUnit(measure))
    End Function
#End Region

#Region "Values and units"
    ''' <summary>
    ''' Base unit of a measure to the user's unit: glucose 18 and CHOL 38.67 mg/dL per mmol/L, UA
    ''' 59.48 µmol/L per mg/dL, °F from °C.
    ''' </summary>
    Private Function ToUnit(ByVal measure As Integer, ByVal value As Double) As Double
        Dim unit As Integer = UserUnit(measure)
        If measure = MeasureType.IRT AndAlso unit = 256 Then Return value * 9 / 5 + 32
        Return value * UnitFactor(measure, unit)
    End Function

    Private Function FromUnit(ByVal measure As Integer, ByVal value As Double) As Double
        Dim unit As Integer = UserUnit(measure)
        If measure = MeasureType.IRT AndAlso unit = 256 Then Return (value - 32) * 5 / 9
        Return value / UnitFactor(measure, unit)
    End Function

    Private Function UnitFactor(ByVal measure As Integer, ByVal unit As Integer) As Double
        If unit = 2 AndAlso measure = MeasureType.Glucose Then Return 1 / 18
        If unit = 2 AndAlso measure = MeasureType.CHOL Then Return 1 / 38.67
        If unit = 4 AndAlso measure = MeasureType.UA Then Return 59.48
        Return 1
    End Function

    ''' <summary>
    ''' Decimals a value of the measure shows in the user's unit.
    ''' </summary>
    Private Function UnitDecimals(ByVal measure As Integer) As Integer
        Select Case UserUnit(measure)
            Case 2, 8, 128, 256
                Return 1
            Case 1
                If measure = MeasureType.UA Then Return 1
        End Select
        Return 0
    End Function

    Private Function FormatMeasure(ByVal measure As Integer, ByVal value As Double) As String
        Return value.ToString("F" & UnitDecimals(measure))
    End Function

    ''' <summary>
    ''' A reading's value as shown, in the user's unit. Meters send glucose and CHOL in mg/dL, HCT in %,
    ''' and UA, ketone, lactate and Hb in tenths of their base unit; blood pressure and temperature
    ''' readings are rounded as their meter says.
    ''' </summary>
    Public Function MP_Value(ByVal MeterNo As String, ByVal parasSubType As String, ByVal value As Object, ByVal pType As Integer) As String
        Select Case pType
            Case ParasType.BP
                Return BPValueTransfer(Convert.ToSingle(value), getMeterRound(MeterNo, pType))
            Case ParasType.IRT
                Return ThermoValueTransfer(Convert.ToSingle(value), getMeterRound(MeterNo, pType))
        End Select
        Dim measure As Integer = Array.IndexOf(DLLCodes, Convert.ToInt32(parasSubType))
        Dim v As Double = Convert.ToDouble(value)
        If measure = MeasureType.UA OrElse measure = MeasureType.Ketone OrElse measure = MeasureType.Lactate OrElse measure = MeasureType.Hb Then v = v / 10
        Return FormatMeasure(measure, ToUnit(measure, v))
    End Function

    Public Function BPValueTransfer(ByVal value As Single, ByVal round As Integer) As String
        Return Math.Round(CDbl(value), round, MidpointRounding.AwayFromZero).ToString("F" & round)
    End Function

    ''' <summary>
    ''' Temperatures are stored in tenths of a degree Celsius and shown in the user's unit.
    ''' </summary>
    Public Function ThermoValueTransfer(ByVal value As Single, ByVal round As Integer) As String
        Return Math.Round(ToUnit(MeasureType.IRT, CDbl(value) / 10), round, MidpointRounding.AwayFromZero).ToString("F" & round)
    End Function

    ''' <summary>
    ''' Turns a target typed in the user's unit into its stored base-unit text.
    ''' </summary>
    Public Function ValueChangeByUnit(ByVal measure As Integer, ByVal text As String) As String
        Return Math.Round(FromUnit(measure, Convert.ToDouble(text)), 2).ToString("0.##")
    End Function

    Public Function getUserProfileLoAndUp(ByVal measure As Integer, ByVal isUpper As Boolean) As String
        Return MeasureKeys(measure) & If(isUpper, "Upper", "Lower")
    End Function

    ''' <summary>
    ''' The current profile's target in the user's unit, or "0" for a measure with no target.
    ''' </summary>
    Public Function getUserProfile_TargetRange(ByVal measure As Integer, ByVal isUpper As Boolean) As String
        If measure < 0 OrElse measure >= MeasureKeys.Length Then Return "0"
        Dim column As String = getUserProfileLoAndUp(measure, isUpper)
        If Not dr_Now_UserProfile.Table.Columns.Contains(column) Then Return "0"
        Return FormatMeasure(measure, ToUnit(measure, Convert.ToDouble(dr_Now_UserProfile(column))))
    End Function

    Public Sub getTarget(ByRef low As Single, ByRef high As Single, ByVal measure As Integer)
        low = Convert.ToSingle(getUserProfile_TargetRange(measure, False))
        high = Convert.ToSingle(getUserProfile_TargetRange(measure, True))
    End Sub

    Public Function chFormValue_Height_Feet(ByVal cm As Single) As Single
        Return CSng(Math.Floor(Math.Round(cm / CM_PER_INCH, 1) / 12))
    End Function

    Public Function chFormValue_Height_Inch(ByVal cm As Single) As Single
        Return CSng(Math.Round(cm / CM_PER_INCH, 1) Mod 12)
    End Function

    Public Function chFormValue_Weight(ByVal kg As Single) As Single
        Return CSng(kg / KG_PER_POUND)
    End Function

    ''' <summary>
    ''' Height in cm from the profile page: centimetres, or feet and inches when the unit is not cm.
    ''' </summary>
    Public Function chDBValue_Height(ByVal feetOrCm As Single, ByVal inch As Single) As Double
        If My.Settings.SHeightUnit = &H200 Then Return feetOrCm
        Return (CDbl(feetOrCm) * 12 + inch) * CM_PER_INCH
    End Function

    Public Function chDBValue_Weight(ByVal value As Single) As Double
        If My.Settings.SWeightUnit = &H800 Then Return value
        Return value * KG_PER_POUND
    End Function
#End Region

#Region "Dates, times and numbers"
    Public Function DateTime2String_Date(ByVal d As DateTime) As String
        Return d.ToString("yyyy/MM/dd", CultureInfo.InvariantCulture)
    End Function

    Public Function DateTime2String_Time(ByVal d As DateTime) As String
        Return d.ToString("HH:mm", CultureInfo.InvariantCulture)
    End Function

    Public Function string2DateTime_Date(ByVal s As String) As DateTime
        Return DateTime.ParseExact(s, "yyyy/MM/dd", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' A stored "yyyy/MM/dd" date in the given display format.
    ''' </summary>
    Public Function DateFormat(ByVal dbDate As String, ByVal format As String) As String
        Return string2DateTime_Date(dbDate).ToString(format)
    End Function

    Public Function TimeFormat(ByVal dbTime As String, ByVal format As String) As String
        Return DateTime.ParseExact(dbTime, "HH:mm", CultureInfo.InvariantCulture).ToString(format)
    End Function

    Public Function checkTimeRange(ByVal dFrom As Date, ByVal dTo As Date) As Boolean
        Return dFrom <= dTo
    End Function

    ''' <summary>
    ''' Slot 1 to 8 of a reading time "HH:mm" between the user's seven ascending slot times; each slot
    ''' ends at its time inclusive, so with SlotTime1 "07:00" 07:00 is slot 1 and 07:01 slot 2, and
    ''' anything after SlotTime7 is slot 8.
    ''' </summary>
    Public Function findTimeSlot(ByVal MTime As String) As Integer
        Dim bounds() As String = {My.Settings.SlotTime1, My.Settings.SlotTime2, My.Settings.SlotTime3, My.Settings.SlotTime4,
                                  My.Settings.SlotTime5, My.Settings.SlotTime6, My.Settings.SlotTime7}
        Dim t As TimeSpan = TimeSpan.Parse(MTime, CultureInfo.InvariantCulture)
        For i As Integer = 0 To bounds.Length - 1
            If t <= TimeSpan.Parse(bounds(i), CultureInfo.InvariantCulture) Then Return i + 1
        Next
        Return 8
    End Function

    Private Function ParseNumber(ByVal s As String, ByRef d As Double) As Boolean
        Return Double.TryParse(s, NumberStyles.AllowLeadingSign Or NumberStyles.AllowDecimalPoint, CultureInfo.CurrentCulture, d)
    End Function

    Public Function IsNumeric(ByVal s As String) As Boolean
        Dim d As Double
        Return ParseNumber(s, d)
    End Function

    ''' <summary>
    ''' True for a number; bInteger then says whether it is whole.
    ''' </summary>
    Public Function IsInteger(ByVal value As String, ByRef bInteger As Boolean) As Boolean
        Dim d As Double
        If Not ParseNumber(value, d) Then Return False
        bInteger = (d = Math.Truncate(d))
        Return True
    End Function

    Public Function CheckTypeAndRange2(ByVal s As String, ByVal min As Integer, ByVal max As Integer) As Boolean
        Dim d As Double
        Return ParseNumber(s, d) AndAlso d >= min AndAlso d <= max
    End Function

    ''' <summary>
    ''' True when value has no more decimals than the measure shows in the user's unit.
    ''' </summary>
    Public Function checkUnit_Decimal(ByVal value As String, ByVal measure As Integer) As Boolean
        Dim sep As String = CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        Dim decimals As Integer = If(value.Contains(sep), value.Length - value.IndexOf(sep) - sep.Length, 0)
        Return decimals <= UnitDecimals(measure)
    End Function

    ''' <summary>
    ''' Rounds to one decimal, halves away from zero (172.45 gives 172.5).
    ''' </summary>
    Public Function Round4To5(ByVal v As Single) As Single
        Return CSng(Math.Round(CDec(v), 1, MidpointRounding.AwayFromZero))
    End Function
#End Region

#Region "Report"
    ''' <summary>
    ''' Count, average, maximum, minimum and standard deviation of the shown values of the measured
    ''' readings (status 0) in dt, as invariant text: group 1 all of them, 2 above upTarget, 3 within the
    ''' targets, 4 below lowTarget. Targets are in the user's unit, as the values are.
    ''' </summary>
    Public Sub MPreportValue(ByVal dt As DataTable, ByVal upTarget As Double, ByVal lowTarget As Double,
                             ByRef sN1 As String, ByRef sAVG1 As String, ByRef sMAX1 As String, ByRef sMIN1 As String, ByRef sSD1 As String,
                             ByRef sN2 As String, ByRef sAVG2 As String, ByRef sMAX2 As String, ByRef sMIN2 As String, ByRef sSD2 As String,
                             ByRef sN3 As String, ByRef sAVG3 As String, ByRef sMAX3 As String, ByRef sMIN3 As String, ByRef sSD3 As String,
                             ByRef sN4 As String, ByRef sAVG4 As String, ByRef sMAX4 As String, ByRef sMIN4 As String, ByRef sSD4 As String)
        Dim all As New List(Of Double), above As New List(Of Double), within As New List(Of Double), below As New List(Of Double)
        If dt IsNot Nothing Then
            For Each r As DataRow In dt.Rows
                If Convert.ToInt32(r("PMeasuredStatus")) = 0 Then
                    Dim v As Double = Convert.ToDouble(MP_Value(r("MeterNo").ToString, r("PParasSubType").ToString, r("PValue1"), Convert.ToInt32(r("PParasType"))))
                    all.Add(v)
                    If v > upTarget Then
                        above.Add(v)
                    ElseIf v < lowTarget Then
                        below.Add(v)
                    Else
                        within.Add(v)
                    End If
                End If
            Next
        End If
        Statistics(all, sN1, sAVG1, sMAX1, sMIN1, sSD1)
        Statistics(above, sN2, sAVG2, sMAX2, sMIN2, sSD2)
        Statistics(within, sN3, sAVG3, sMAX3, sMIN3, sSD3)
        Statistics(below, sN4, sAVG4, sMAX4, sMIN4, sSD4)
    End Sub

    ''' <summary>
    ''' The sample standard deviation is used; it is 0 for fewer than two values, and all are 0 for
    ''' none.
    ''' </summary>
    Private Sub Statistics(ByVal values As List(Of Double), ByRef sN As String, ByRef sAVG As String, ByRef sMAX As String, ByRef sMIN As String, ByRef sSD As String)
        Dim inv As CultureInfo = CultureInfo.InvariantCulture
        Dim avg As Double = If(values.Count > 0, values.Average(), 0)
        Dim sd As Double = 0
        If values.Count > 1 Then sd = Math.Sqrt(values.Sum(Function(x) (x - avg) ^ 2) / (values.Count - 1))
        sN = values.Count.ToString(inv)
        sAVG = Math.Round(avg, 2).ToString(inv)
        sMAX = If(values.Count > 0, values.Max(), 0).ToString(inv)
        sMIN = If(values.Count > 0, values.Min(), 0).ToString(inv)
        sSD = Math.Round(sd, 2).ToString(inv)
    End Sub

    ''' <summary>
    ''' count as a percentage of total with one decimal, e.g. "25%" or "33.3%".
    ''' </summary>
    Public Function PercentValue(ByVal total As Integer, ByVal count As Integer) As String
        If total = 0 Then Return "0%"
        Return Math.Round(count * 100.0 / total, 1).ToString() & "%"
    End Function
#End Region

End Module
