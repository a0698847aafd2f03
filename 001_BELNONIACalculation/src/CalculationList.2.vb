' Holds a list of calculation objects and deep-copies the whole list by binary-serializing it into
' a memory stream and reading it back.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports BELNONIA.Interfaces
<Serializable()> _
Public Class CalculationList
	Implements ICalculationList
	
	Private _CalcList As New List(Of ICalculationObject)
	Public Sub New()
	End Sub

	Function CalcList() As List(Of ICalculationObject) Implements ICalculationList.CalcList
		Return _CalcList
	End Function

	Public Function Clone() As Object Implements ICalculationList.Clone
		Dim m = New MemoryStream()
		Dim b = New BinaryFormatter()
		b.Serialize(m, Me) 'Pass the object
		' Rewinds the stream so deserialization starts at the first byte written.
		m.Seek(0, SeekOrigin.Begin)
		'Retrieve the object
		Clone = b.Deserialize(m)
		m.Close()
	End Function
End Class
