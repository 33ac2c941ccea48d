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
        ''' slot PMeterSlotType with status PMeasuredStatus, plus the reading merged into the row as its
        ''' second value (SMPType, SValue1) unless SMeasuredStatus is 3. The parameter's number is the
        ''' analyte's measure ID, as the chart pages cast it; analytes with no measure ID are left out.
        ''' </summary>
        Public Function setSource2MP(ByVal dt As DataTable) As stTOchart
            Dim list As New List(Of ChartRecord)
            For Each dr As DataRow In dt.Rows
                addMP(list, dr, dr("PParasSubType"), dr("PValue1"), dr("PMeasuredStatus"))
                If Convert.ToInt32(dr("SMeasuredStatus")) <> 3 Then addMP(list, dr, dr("SMPType"), dr("SValue1"), dr("SMeasuredStatus"))
            Next
            Return toChart(list)
        End Function

        ''' <summary>
        ''' Meters send glucose and CHOL in mg/dL and HCT in %, but UA, ketone, lactate and Hb in tenths
        ''' of their base unit, as MP_Value reads them.
        ''' </summary>
        Private Sub addMP(ByVal list As List(Of ChartRecord), ByVal dr As DataRow, ByVal subType As Object, ByVal value As Object, ByVal status As Object)
            For measure As Integer = MeasureType.Glucose To MeasureType.HCT
                If DB_MP_Convert2_DLL(measure) = Convert.ToInt32(subType) Then
                    Dim v As Double = Convert.ToDouble(value)
                    If measure = MeasureType.UA OrElse measure = MeasureType.Ketone OrElse measure = MeasureType.Lactate OrElse measure = MeasureType.Hb Then v = v / 10
                    list.Add(New ChartRecord(MeasureTime(dr), CType(measure, LTParaEnum), v, Convert.ToInt32(dr("PMeterSlotType")), Convert.ToInt32(status)))
                End If
            Next
        End Sub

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
