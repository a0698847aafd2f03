' Sums the quantity of every single line that shares one description into a numbered total line.
' Each line passed to the constructor or to Add contributes NumberOfUnitJoints times
' ElementsCount.
Imports BELNONIA.Interfaces

''' <summary>
''' Eine/Ein Summenposition
''' </summary>
Public Class PartsListSumOfPositions
	Implements IPartsListSumOfPositions

	Private _Description As String
	Public ReadOnly Property Description As String Implements IPartsListSumOfPositions.Description
		Get
			Return _Description
		End Get
	End Property

	Private _No As Int32
	Public ReadOnly Property No As Int32 Implements IPartsListSumOfPositions.No
		Get
			Return _No
		End Get

	End Property

	Private _QuantitySum As Int32
	Public ReadOnly Property QuantitySum As Int32 Implements IPartsListSumOfPositions.QuantitySum
		Get
			Return _QuantitySum
		End Get
	End Property

	Private _StockNo As String
	Public ReadOnly Property StockNo As String Implements IPartsListSumOfPositions.StockNo
		Get
			Return _StockNo
		End Get
	End Property

	Public Sub New(ByVal no As Int32, ByVal singlePosition As BELNONIA.Interfaces.IPartsListSinglePositions)
		_No = no
		_Description = singlePosition.Description
		_StockNo = singlePosition.StockNo
		' For example, 4 unit joints times 3 elements start the sum at 12, and a later Add of 4
		' times 1 makes it 16.
		_QuantitySum = singlePosition.NumberOfUnitJoints * singlePosition.ElementsCount
	End Sub

	Public Sub Add(ByVal singlePosition As IPartsListSinglePositions)
		_QuantitySum += singlePosition.NumberOfUnitJoints * singlePosition.ElementsCount
	End Sub

	''' <summary>
	''' Compares against a single line by description alone, as a case-sensitive exact match; any
	''' other object falls back to the base Equals.
	''' </summary>
	Public Overrides Function Equals(obj As Object) As Boolean
		If TypeOf obj Is IPartsListSinglePositions Then
			Return CType(obj, IPartsListSinglePositions).Description.Equals(_Description)
		Else
			Return MyBase.Equals(obj)
		End If
	End Function
End Class
