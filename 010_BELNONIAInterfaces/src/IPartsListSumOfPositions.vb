''' <summary>
''' A summed parts-list line: numbered, with stock number and total quantity.
''' </summary>
Public Interface IPartsListSumOfPositions
    ReadOnly Property No As Integer
    ReadOnly Property Description As String
    ReadOnly Property StockNo As String

    ReadOnly Property QuantitySum As Integer
End Interface
