' Holds the parts list as two lists: single positions and summed positions.
Imports System.Collections.Generic

Public Interface IPartsListy
    ReadOnly Property PartsListSinglePositionsList As List(Of IPartsListSinglePositions)
    ReadOnly Property PartsListSumOfPositionsList As List(Of IPartsListSumOfPositions)
End Interface
