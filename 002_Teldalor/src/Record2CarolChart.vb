Imports System.Globalization
Imports PCLinkMSChart
Imports TeldaLor.BLE_PcLink.Meter.Record

Namespace MeterRecord

    ''' <summary>
    ''' What a chart page hands to the chart: one reading per entry of retList, and the most readings
    ''' of one parameter on any one day (the date chart spaces each day's readings by it).
    ''' </summary>
    Public Structure stTOchart
        Public retList As List(Of ChartRecord)
        Public i1DayMaxCount As Integer
    End Structure

    ''' <summary>
    ''' Turns MResult rows, as findData_MResult returns them, into chart readings in the base unit of
    ''' each parameter. Rows keep their order; the chart sorts by time itself.
    ''' </summary>
    Public Class Record2CarolChart

        ''' <summary>
        ''' Glucose-meter rows (PParasType 0 and 3): one reading of the analyte PParasSubType names, in
        ''' slot PMeterSlotType with status PMeasuredStatus, plus a hematocrit reading when one was merged
        ''' into the row (SMPType 6, SMeasuredStatus not 3). Rows of an unknown analyte are left out.
        ''' </summary>
        Public Function setSource2MP(ByVal dt As DataTable) As stTOchart
            Dim list As New List(Of ChartRecord)
            For Each dr As DataRow In dt.Rows
                Dim para As LTParaEnum
                If Not Para2Chart(Convert.ToInt32(dr("PParasSubType")), para) Then Continue For
                list.Add(New ChartRecord(MeasureTime(dr), para, Convert.ToDouble(dr("PValue1")), Convert.ToInt32(dr("PMeterSlotType")), Convert.ToInt32(dr("PMeasuredStatus"))))
                If Convert.ToInt32(dr("SMPType")) = BloodParameter2.HCT AndAlso Convert.ToInt32(dr("SMeasuredStatus")) <> 3 Then
                    list.Add(New ChartRecord(MeasureTime(dr), LTParaEnum.Hematocrit, Convert.ToDouble(dr("SValue1")), Convert.ToInt32(dr("PMeterSlotType")), Convert.ToInt32(dr("SMeasuredStatus"))))
                End If
            Next
            Return toChart(list)
        End Function

        ''' <summary>
        ''' Blood pressure rows (PParasType 1): three Para_BP readings each, systolic (PValue1), diastolic
        ''' (PValue2) and pulse (PValue3) in slots 0, 1 and 2.
        ''' </summary>
        Public Function setSource2BP(ByVal dt As DataTable) As stTOchart
            Dim list As New List(Of ChartRecord)
            For Each dr As DataRow In dt.Rows
                For slot As Integer = 0 To 2
                    list.Add(New ChartRecord(MeasureTime(dr), LTParaEnum.Para_BP, Convert.ToDouble(dr("PValue" & (slot + 1))), slot, Convert.ToInt32(dr("PMeasuredStatus"))))
                Next
            Next
            Return toChart(list)
        End Function

        ''' <summary>
        ''' Thermometer rows (PParasType 2): the object temperature, stored in tenths of a degree Celsius.
        ''' </summary>
        Public Function setSource2IRT(ByVal dt As DataTable) As stTOchart
            Dim list As New List(Of ChartRecord)
            For Each dr As DataRow In dt.Rows
                list.Add(New ChartRecord(MeasureTime(dr), LTParaEnum.Para_Thermo, Convert.ToDouble(dr("PValue1")) / 10, Convert.ToInt32(dr("PMeterSlotType")), Convert.ToInt32(dr("PMeasuredStatus"))))
            Next
            Return toChart(list)
        End Function

        ''' <summary>
        ''' The chart parameter of a meter analyte code (BloodParameter2); False for a code no chart shows.
        ''' </summary>
        Private Function Para2Chart(ByVal subType As Integer, ByRef para As LTParaEnum) As Boolean
            Select Case subType
                Case BloodParameter2.Glucose : para = LTParaEnum.Glucose
                Case BloodParameter2.HCT : para = LTParaEnum.Hematocrit
                Case BloodParameter2.Ketone : para = LTParaEnum.Ketone
                Case BloodParameter2.UA : para = LTParaEnum.UricAcid
                Case BloodParameter2.CHOL : para = LTParaEnum.Cholesterol
                Case BloodParameter2.HB : para = LTParaEnum.Hemoglobin
                Case BloodParameter2.Lactate : para = LTParaEnum.Lactate
                Case Else : Return False
            End Select
            Return True
        End Function

        Private Function MeasureTime(ByVal dr As DataRow) As DateTime
            Return string2DateTime_Date(dr("MDate").ToString).Add(TimeSpan.Parse(dr("MTime").ToString, CultureInfo.InvariantCulture))
        End Function

        Private Function toChart(ByVal list As List(Of ChartRecord)) As stTOchart
            Dim st As stTOchart
            st.retList = list
            st.i1DayMaxCount = 0
            ' Readings taken at the same time (a blood pressure's three values) count once.
            For Each g In list.GroupBy(Function(r) New With {Key r.MeasureTime.Date, Key r.Para})
                st.i1DayMaxCount = Math.Max(st.i1DayMaxCount, g.Select(Function(r) r.MeasureTime).Distinct().Count)
            Next
            Return st
        End Function

    End Class

End Namespace
