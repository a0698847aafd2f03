' Keeps a shared parts list made of single lines and summed lines. AddPosition turns one project
' position into a base line plus, for the F120 fire rating, extra fire-protection lines.
' CreateSumOfPositions then folds lines with equal descriptions into numbered totals, and Clear
' empties both lists before a rebuild. The mutex is held only while GetInstance creates or reads
' the shared instance, not while the lists change.
Imports System.Threading
Imports BELNONIA.Interfaces
Imports BELNONIA.Project
Public Class PartsListy
	Implements IPartsListy

	Private Shared LocPartsListy As PartsListy
	Private Shared locMutex As New Mutex
	Public Sub New()

	End Sub


	Private _PartsListSinglePositions As New List(Of IPartsListSinglePositions)
	''' <summary>
	''' Hands out the live list itself, so changes made by callers appear here directly.
	''' </summary>
	Public ReadOnly Property PartsListSinglePositionsList() As System.Collections.Generic.List(Of IPartsListSinglePositions) Implements IPartsListy.PartsListSinglePositionsList
		Get
			Return _PartsListSinglePositions
		End Get
	End Property

	Private _PartsListSumOfPositionsList As New List(Of IPartsListSumOfPositions)
	Public ReadOnly Property PartsListSumOfPositionsList() As System.Collections.Generic.List(Of IPartsListSumOfPositions) Implements IPartsListy.PartsListSumOfPositionsList
		Get
			Return _PartsListSumOfPositionsList
		End Get
	End Property

	''' <summary>
	''' Creates the instance on the first call; the Finally releases the mutex even if construction
	''' throws.
	''' </summary>
	Public Shared Function GetInstance() As PartsListy
		locMutex.WaitOne()
		Try
			If LocPartsListy Is Nothing Then
				LocPartsListy = New PartsListy
			End If
		Finally
			locMutex.ReleaseMutex()
		End Try
		Return LocPartsListy
	End Function
      

	''' <summary>
	''' Without this, a second CreateSumOfPositions would add the same lines again into the totals
	''' already built.
	''' </summary>
	Public Sub Clear()
		_PartsListSinglePositions.Clear()
		_PartsListSumOfPositionsList.Clear()
	End Sub

	Public Sub AddPosition(ByVal pos As BELNONIAPosition)
		Dim locStockNo As String = New String("xyz")
		Dim locSinglePositionsList As New List(Of IPartsListSinglePositions)
		Dim locSinglePositions1, locSinglePositions2, locSinglePositions3 As IPartsListSinglePositions

		Dim locWith As Int32
		Dim locPos As String
		Dim locCount As Int32
		Dim locThrustThornCount As Int32
		Dim ArticelNumber As IArticelNumber
		Dim locMatch As Boolean = False

		'Position
		locWith = CInt(pos.Geometry.UnitJoint.Width(SellaVia.Measurement.Linear.cm))
		locPos = New String(pos.Position)
		locCount = pos.Count
		locThrustThornCount = pos.Results.ThrustThornList.Count
		ArticelNumber = New BELNONIA.PartsList.ArticelNumber

		' A position with no thrust thorn adds no lines at all.
		If pos.Results.ThrustThornList.Count >= 1 Then
			'Immer die erste Zugstange auslesen
			'Dies deckt sich warscheinlich nicht mit der Realität, 
			'jedoch ist dies nur auf dem Papier, d.h. das Stecksystem gibt es nicht nur 
			'DC120 DC-60 DC60
			'Hier wird nur DC95 DC120  DC95 angezeigt 
			Dim tTP As BELNONIA.Project.ThrustThorn = pos.Results.ThrustThornList(0)
			'Articel ID
			Dim Key = New String(tTP.Designation)
			locStockNo = ArticelNumber.getArticelNumber(Key)
			For locI = 0 To locSinglePositionsList.Count - 1
				If Key = locSinglePositionsList(locI).Description Then
					'Element (Typ), Status vorhanden, Anzahl hinzufügen, Zugstange vorhanden
					locSinglePositionsList(locI).ElementsCount = locSinglePositionsList(locI).ElementsCount + locCount
					locMatch = True
				End If
			Next

			'Element (Typ) nicht vorhanden in liste
			If Not locMatch Then
				' Unit joints come from the position count and elements from the thrust thorn
				' count, so a count of 5 with 2 thorns later sums to 10.
				locSinglePositions1 = New PartsListSinglePositions(locPos, Key, locStockNo, locCount, locThrustThornCount)
				locSinglePositionsList.Add(locSinglePositions1)
			End If
			'Position neu ohne Zusatz
			locSinglePositions1 = New PartsListSinglePositions(CType(locSinglePositionsList(0), PartsListSinglePositions))
			_PartsListSinglePositions.Add(locSinglePositions1)

			' Fire-protection lines are added only for the F120 rating.
			If pos.Geometry.UnitJoint.FireResistance = UnitJoint.FireResistanceType.F120 Then
				' A width of 3 or less adds one '-20' line, 4 adds one '-30' line, 5 adds a '-20'
				' line with doubled elements, and 6 or more adds both a '-20' and a '-30' line.
				' Each stock number is looked up from the designation plus its suffix.
				Select Case locWith
					Case Is <= 2, 3 '120 140
						locStockNo = ArticelNumber.getArticelNumber(String.Format("{0}-20", Key))
						locSinglePositions2 = New PartsListSinglePositions(CType(locSinglePositionsList(0), PartsListSinglePositions), "20", locStockNo, 1)
						_PartsListSinglePositions.Add(locSinglePositions2)
					Case 4 ' Fire 30
						locStockNo = ArticelNumber.getArticelNumber(String.Format("{0}-30", Key))
						locSinglePositions3 = New PartsListSinglePositions(CType(locSinglePositionsList(0), PartsListSinglePositions), "30", locStockNo, 1)
						_PartsListSinglePositions.Add(locSinglePositions3)
					Case 5 ' Double F30
						locStockNo = ArticelNumber.getArticelNumber(String.Format("{0}-20", Key))
						' Multiplier 2: if the base line has 2 thorns, this line lists 4 elements.
						locSinglePositions2 = New PartsListSinglePositions(CType(locSinglePositionsList(0), PartsListSinglePositions), "20", locStockNo, 2)
						_PartsListSinglePositions.Add(locSinglePositions2)
					Case Else ' 90
						locStockNo = ArticelNumber.getArticelNumber(String.Format("{0}-20", Key))
						locSinglePositions3 = New PartsListSinglePositions(CType(locSinglePositionsList(0), PartsListSinglePositions), "20", locStockNo, 1)
						_PartsListSinglePositions.Add(locSinglePositions3)

						locStockNo = ArticelNumber.getArticelNumber(String.Format("{0}-30", Key))
						locSinglePositions2 = New PartsListSinglePositions(CType(locSinglePositionsList(0), PartsListSinglePositions), "30", locStockNo, 1)
						_PartsListSinglePositions.Add(locSinglePositions2)
				End Select

			End If                      'if with 
		End If                      'if thrust thorn count

	End Sub

	Public Sub CreateSumOfPositions()
		Dim mathFound As Boolean
		' Each single line joins the first total with an equal description, or else starts a new
		' total numbered Count + 1, so totals are numbered 1, 2, 3 in order of first appearance.
		For locI = 0 To _PartsListSinglePositions.Count - 1
			mathFound = True
			For locK As Integer = 0 To _PartsListSumOfPositionsList.Count - 1
				' Equals is called on the total with the single line as its argument, so the
				' description comparison in PartsListSumOfPositions applies.
				If _PartsListSumOfPositionsList(locK).Equals(_PartsListSinglePositions(locI)) Then
					CType(_PartsListSumOfPositionsList(locK), PartsListSumOfPositions).Add(_PartsListSinglePositions(locI))
					mathFound = False
					Exit For
				End If
			Next

			If mathFound Then
				_PartsListSumOfPositionsList.Add(New PartsListSumOfPositions(_PartsListSumOfPositionsList.Count + 1, _PartsListSinglePositions(locI)))
			End If
		Next
	End Sub
End Class
