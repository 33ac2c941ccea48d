''' <summary>
''' Print report of the current profile's thermometer readings, on the page of BPPrintReport: the
''' chart, the readings and the statistics of the temperature against the user's target.
''' </summary>
Public Class ThermoPrintReport
    Inherits BPPrintReport

    Public Sub New()
        MyBase.New()
        iParasType = ParasType.IRT
        sParaKey = "Thermo"
        iChartType = GetDBData.MeasureType.IRT
        sValueNames = New String() {"Value1"}
        sValueCaptions = New String() {"DownLoad_DataGridView_Value"}
        iValueTypes = New Integer() {GetDBData.MeasureType.IRT}
    End Sub

    Protected Overrides Function newReport() As ReportDocument
        Return New Report.ThermoReport
    End Function

    ''' <summary>
    ''' The temperature, as ThermoChartScatter charts it: Celsius when the setting is 128, else
    ''' Fahrenheit.
    ''' </summary>
    Protected Overrides Function getChartData(ByVal dt As DataTable, ByRef para As LTParaEnum, ByRef unit As MPUnitEnum) As stTOchart
        para = LTParaEnum.Para_Thermo
        unit = If(My.Settings.SThermoUnit = 128, MPUnitEnum.Celsius, MPUnitEnum.Fahrenheit)
        Return R2CC.setSource2IRT(dt)
    End Function

    ''' <summary>
    ''' PValue1 is stored in tenths of a degree; ThermoValueTransfer rounds it per meter model.
    ''' </summary>
    Protected Overrides Function getValues(ByVal r As DataRow) As String()
        Return New String() {ThermoValueTransfer(Convert.ToSingle(r("PValue1")), getMeterRound(r("MeterNo").ToString, iParasType))}
    End Function

End Class
