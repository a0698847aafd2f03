' Holds one parts-list line: position, description, stock number, unit-joint count and a
' changeable element count. The three constructors build a line from raw values, copy an existing
' line, or derive a fire-protection line from a base line.
Imports BELNONIA.Interfaces

''' <summary>
''' Ein/Eine Stückisteneinzelposition
''' </summary>
Public Class PartsListSinglePositions
	Implements BELNONIA.Interfaces.IPartsListSinglePositions
	Private _Description As String
	''' <summary>
	''' The unit-joint count comes before the element count, and PartsListSumOfPositions multiplies
	''' the two into the line's quantity.
	''' </summary>
	Public Sub New(ByVal pos As String, ByVal description As String, ByVal stockNo As String, ByVal numberOfUnitJoints As Int32, ByVal ElementCount As Int32)
		_Position = pos
		_Description = description
		_StockNo = stockNo
		_NumberOfUnitJoints = numberOfUnitJoints
		_ElementCount = ElementCount
	End Sub

	''' <summary>
	''' Copies values field by field, so raising ElementsCount on the copy leaves the source
	''' untouched.
	''' </summary>
	Public Sub New(ByVal pos As PartsListSinglePositions)
		_Position = pos.Position
		_Description = pos.Description
		_StockNo = pos.StockNo
		_NumberOfUnitJoints = pos.NumberOfUnitJoints
		_ElementCount = pos.ElementsCount
	End Sub

	Public Sub New(ByVal pos As PartsListSinglePositions, ByVal description As String, ByVal stockNo As String, ByVal ElementCount As Int32)
		_Position = pos.Position
		' "HSD BELNONIA 124" becomes "HSD-F - BELNONIA 124", and with description "20" the line reads
		' "HSD-F - BELNONIA 124 - 20". The stock number is passed in, not looked up from this text.
		Dim locDesc = pos.Description.Replace("D B", "D-F - B")
		_Description = String.Format("{0} - {1}", locDesc, description)
		_StockNo = stockNo
		_NumberOfUnitJoints = pos.NumberOfUnitJoints
		' ElementCount acts as a multiplier: a base line with 3 elements and a multiplier of 2
		' gives 6.
		_ElementCount = ElementCount * pos.ElementsCount
	End Sub

	Private _NumberOfUnitJoints As Int32
	Public ReadOnly Property NumberOfUnitJoints() As Int32 Implements IPartsListSinglePositions.NumberOfUnitJoints
		Get
			Return _NumberOfUnitJoints
		End Get
	End Property

	Private _ElementCount As Int32
	''' <summary>
	''' The only settable value, so an existing line can take on more elements after construction.
	''' </summary>
	Public Property ElementsCount As Int32 Implements IPartsListSinglePositions.ElementsCount
		Get
			Return _ElementCount
		End Get
		Set(ByVal value As Int32)
			_ElementCount = value
		End Set
	End Property

	Public ReadOnly Property Description() As String Implements IPartsListSinglePositions.Description
		Get
			Return _Description
		End Get
	End Property

	Private _Position As String
	Public ReadOnly Property Position() As String Implements IPartsListSinglePositions.Position
		Get
			Return _Position
		End Get
	End Property

	Private _StockNo As String
	Public ReadOnly Property StockNo() As String Implements IPartsListSinglePositions.StockNo
		Get
			Return _StockNo
		End Get
	End Property

End Class
