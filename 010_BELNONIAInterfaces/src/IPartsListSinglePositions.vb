''' <summary>
''' A single parts-list position; only its element count can be set.
''' </summary>
Public Interface IPartsListSinglePositions
    ReadOnly Property Position As String
    ReadOnly Property Description As String
    ReadOnly Property StockNo As String

    ReadOnly Property NumberOfUnitJoints As Integer

    Property ElementsCount As Integer
End Interface
