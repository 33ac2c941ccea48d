''' <summary>
''' Declares five shared string-to-integer lookup tables, each with one copy for the whole process,
''' and a structure that pairs a UI index with a database value and a measure type.
''' </summary>
Friend Class GlobalIndexMaps
    Friend Shared FirstIndexMap As Dictionary(Of String, Integer)
    Friend Shared SecondIndexMap As Dictionary(Of String, Integer)
    Friend Shared ThirdIndexMap As Dictionary(Of String, Integer)
    Friend Shared FourthIndexMap As Dictionary(Of String, Integer)
    Friend Shared FifthIndexMap As Dictionary(Of String, Integer)
End Class

''' <summary>
''' This is a value type, so assigning or passing a pair copies all four fields.
''' </summary>
Public Structure UI_DB_Pair
    Public [type] As GetDBData.MeasureType
    Public UI_index As Integer
    Public DB_Value As String
    Public index_String As String
End Structure
