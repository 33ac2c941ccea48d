''' <summary>
''' Types the settings pages share with the data functions in PublicFunction.
''' </summary>
Public Class GetDBData

    ''' <summary>
    ''' Measure IDs, as the show masks, unit settings and target columns number them; HeightUnit and
    ''' WeightUnit are the two personal units.
    ''' </summary>
    Public Enum MeasureType
        Glucose = 0
        Ketone = 1
        CHOL = 2
        UA = 3
        Lactate = 4
        Hb = 5
        HCT = 6
        BP = 7
        IRT = 8
        HeightUnit = 9
        WeightUnit = 10
    End Enum

    ''' <summary>
    ''' A measure and its name in the current language. Name is Nothing for a bit that names no
    ''' measure.
    ''' </summary>
    Public Structure Meter_Measure
        Public Name As String
        Public measureType As MeasureType
    End Structure

End Class
