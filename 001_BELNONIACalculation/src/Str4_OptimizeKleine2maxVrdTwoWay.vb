' Finds an arrangement of thorns (point shear connectors) along a joint, starting from a dense
' grid and then removing thorns while the most loaded one stays within its shear resistance. On
' the first call, CalcList clones both components and sums the joint load from a two-thorn static
' run. GetMaxVrdThorn then finds the largest load one mid-joint thorn can carry by bisection and
' writes the matching reinforcement into the clones. Each candidate list is computed by StaticCal,
' rated by solutioncheck, and given reinforcement from the clones.
Imports BELNONIA.DetCalcValue
Imports BELNONIA.Interfaces
Imports BELNONIA.Project
Imports SellaVia.Measurement

''' <summary>
''' Relies on base-class state (_Comp1, _Comp2, _UJ, _locPos, joint geometry and distance limits)
''' being set before CalcList is called.
''' </summary>
Public Class Str4_OptimizeKleine2maxVrdTwoWay
	Inherits Str4_Optimize

	''' <summary>
	''' Grid step used to round the edge distance up and as the target spacing of the initial dense
	''' grid.
	''' </summary>
	Private _dist_int_Rounding As Double = 100.0
	''' <summary>
	''' Keeps the cloning and load summation to the first CalcList call.
	''' </summary>
	Private _FirstHere As Boolean = True
	Private _StartThornCount As Integer = 1
	Private _CalculationLists As New List(Of ICalculationList)
	Private _cloneComp1 As Component
	Private _cloneComp2 As Component
	''' <summary>
	''' Total V_existing of both end thorns from the first static run, in kN.
	''' </summary>
	Private _SumLoads As Pointload = Pointload.Create()
	Private _StaticCal As New StaticCal
	''' <summary>
	''' Resistance of a single thorn found by bisection; every load degree is divided by it.
	''' </summary>
	Private _maxVrd As Double
	Private _StartDistance As Double = 0.0
	''' <summary>
	''' Lowest load degree seen over all calls; only ever lowered.
	''' </summary>
	Private _minLoadDegreeSolution As Double = Double.MaxValue
	Private _StartWith_dist_int_min As Boolean = False
	Private _MaxDistance_Ignoring As Boolean = False

	''' <summary>
	''' Not read by the shown code.
	''' </summary>
	Public Property StartWith_dist_int_min As Boolean
		Get
			Return _StartWith_dist_int_min
		End Get
		Set(value As Boolean)
			_StartWith_dist_int_min = value
		End Set
	End Property

	''' <summary>
	''' When True, every thorn may be tried for removal regardless of _dist_int_max.
	''' </summary>
	Public Property MaxDistance_Ignoring As Boolean
		Get
			Return _MaxDistance_Ignoring
		End Get
		Set(value As Boolean)
			_MaxDistance_Ignoring = value
		End Set
	End Property

	''' <summary>
	''' Returns Nothing when _locResult is already set or a component is missing, otherwise a
	''' reinforced thorn list.
	''' </summary>
	Protected Overrides Function CalcList() As ICalculationList
		If _locResult Is Nothing Then
			'Falls es die erste Berechnung ist, dann machen wir die Prüfung ob wir die Last aufnehmen können.
			If _FirstHere Then
				If _Comp1 Is Nothing Or _Comp2 Is Nothing Then
					Return Nothing
				End If
				' Clones take the reinforcement written by GetMaxVrdThorn, so the original
				' components stay unchanged.
				_cloneComp1 = CType(_Comp1.Clone, Component)
				_cloneComp2 = CType(_Comp2.Clone, Component)
				SumLoadsAndCheckMoveAble()
				_FirstHere = False
			End If

			minThornCount()

			' Example: edge 130 with step 100 gives RoundUp(1.3)=2, so edge 200; length 1000 gives
			' _l_int 600, 6 sections of 100, and 7 thorns from StartX+200 to StartX+800.
			_dist_edge_min = SellaVia.Math.MathPlus.RoundUp(Of Integer)(_dist_edge_min / _dist_int_Rounding) * _dist_int_Rounding
			_l_int = _UJ_length - 2 * _dist_edge_min
			_startDistance = _dist_int_rounding
			_Numb_OfSections = SellaVia.Math.MathPlus.RoundUp(Of Integer)(_l_int / _startDistance)
			_dist_int = _l_int / _Numb_OfSections
			_CalculationLists.Clear()
			NewCalculation(_Numb_OfSections + 1, _UJ_StartX + _dist_edge_min, _dist_int)
			Dim sol As Double = solutioncheck(_CalculationLists(0))
			If sol < _minLoadDegreeSolution Then _minLoadDegreeSolution = sol
			Dim CurrentID As Integer = 0

			' If even the dense grid exceeds 1.0, thinning cannot help, so that grid is returned
			' as is.
			If sol > 1.0 Then
				SetReinforcement(_CalculationLists(0))
				Return _CalculationLists(0)
			Else
				Dim poped As ICalculationObject = Nothing
				Dim Calculation As ICalculationList = _CalculationLists(0)

				Dim MinID As Integer = 0
				Dim MaxID As Integer = Calculation.CalcList.Count - 1
				Dim ToggleMinMax As Boolean = True
				' Alternates between the lowest and highest untested index, so thorns are thinned
				' from both ends inward.
				Do
					If ToggleMinMax Then
						CurrentID = MinID
					Else
						CurrentID = MaxID
					End If

					' With the distance limit active, a thorn that may not be removed only moves
					' that side's pointer and flips the side.
					If _MaxDistance_Ignoring AndAlso Calculation.CalcList.Count > 1 Then
						poped = Calculation.CalcList(CurrentID)
						Calculation.CalcList.RemoveAt(CurrentID)
					Else
						If Calculation.CalcList.Count > 1 Then
							Select Case (CurrentID)
								Case 0
									' The first thorn may go only if the second lies within edge
									' distance plus half the maximum spacing from the joint start.
									If Calculation.CalcList(1).th_pl_X_dir - _UJ_StartX <= _dist_edge_min + (_dist_int_max / 2) Then
										poped = Calculation.CalcList(CurrentID)
										Calculation.CalcList.RemoveAt(CurrentID)
									Else
										If ToggleMinMax Then
											MinID = MinID + 1
										Else
											MaxID = MaxID - 1
										End If
										ToggleMinMax = Not ToggleMinMax
										Continue Do
									End If
								' Mirror of the first-thorn rule, measured from the joint end to
								' the second-to-last thorn.
								Case Calculation.CalcList.Count - 1
									If _UJ_length - (Calculation.CalcList(Calculation.CalcList.Count - 2).th_pl_X_dir - _UJ_StartX) <= _dist_edge_min + (_dist_int_max / 2) Then

										poped = Calculation.CalcList(CurrentID)
										Calculation.CalcList.RemoveAt(CurrentID)
									Else
										If ToggleMinMax Then
											MinID = MinID + 1
										Else
											MaxID = MaxID - 1
										End If
										ToggleMinMax = Not ToggleMinMax
										Continue Do
									End If

								Case Else
									' An inner thorn may go only if the gap it leaves between its
									' neighbours is at most _dist_int_max.
									If Calculation.CalcList(CurrentID + 1).th_pl_X_dir - Calculation.CalcList(CurrentID - 1).th_pl_X_dir <= _dist_int_max Then
										poped = Calculation.CalcList(CurrentID)
										Calculation.CalcList.RemoveAt(CurrentID)
									Else
										If ToggleMinMax Then
											MinID = MinID + 1
										Else
											MaxID = MaxID - 1
										End If
										ToggleMinMax = Not ToggleMinMax
										Continue Do
									End If
							End Select
						End If
					End If

					' Statics are recomputed for the shortened list because the remaining thorns
					' share the load differently.
					Me.Calculation(Calculation)
					sol = solutioncheck(Calculation)
					If sol > 1.0 Then
						' Overload puts the thorn back at its old index and marks that position as
						' required.
						Calculation.calclist.Insert(CurrentID, poped)
						If ToggleMinMax Then
							MinID = MinID + 1
						Else
							MaxID = MaxID - 1
						End If
					Else
						' A successful removal shortens the list by one, so MaxID drops whichever
						' side was tried; on the min side the next thorn slides into MinID and is
						' tested next.
						MaxID = MaxID - 1
					End If
					ToggleMinMax = Not ToggleMinMax
				Loop While MinID <= MaxID
				SetReinforcement(Calculation)
				Return Calculation
			End If
		End If

		Return Nothing
	End Function

	''' <summary>
	''' Every thorn gets stirrup and bar lists built from the clones' first two reinforcement
	''' positions, ID 1 for component 1 and ID 2 for component 2.
	''' </summary>
	Private Sub SetReinforcement(CalList As ICalculationList)
		Dim reinfStd As IReinforcementListFactory1 = New ReinforcementFactoryStandard

		For i As Integer = 0 To CalList.CalcList.Count - 1
			CType(reinfStd, ReinforcementFactoryStandard).init(1, _cloneComp1.Armouring(0).Diameter(Linear.mm), CalList.CalcList(i), _cloneComp1, _cloneComp1.Armouring(0).NumberOfItems, _cloneComp1.Armouring(1).NumberOfItems)
			CalList.CalcList(i).CompValues1.stirrupList = reinfStd.getStiorrupList()
			CalList.CalcList(i).CompValues1.barList = reinfStd.getBarlist()


			CType(reinfStd, ReinforcementFactoryStandard).init(2, _cloneComp2.Armouring(0).Diameter(Linear.mm), CalList.CalcList(i), _cloneComp2, _cloneComp2.Armouring(0).NumberOfItems, _cloneComp2.Armouring(1).NumberOfItems)
			CalList.CalcList(i).CompValues2.stirrupList = reinfStd.getStiorrupList
			CalList.CalcList(i).CompValues2.barList = reinfStd.getBarlist()

		Next
	End Sub

	''' <summary>
	''' Without _locPos the list is left unchanged.
	''' </summary>
	Private Sub StaticCalulation(currentResult As ICalculationList)
		If Not _locPos Is Nothing Then
			_StaticCal.init(currentResult, _locPos.Loads)
			' Reassigning the ByVal parameter has no effect for the caller, which sees only
			' changes made to the list object itself.
			currentResult = _StaticCal.GetResult(currentResult)
		End If
	End Sub

	''' <summary>
	''' Places thornCount thorns at edgeDistanceLeft + i*thornDistance, all at mid-height of the
	''' joint.
	''' </summary>
	Private Function CreateCalculationList(thornCount As Integer, edgeDistanceLeft As Double, thornDistance As Double) As ICalculationList
		Dim NewCalcList As ICalculationList = New CalculationList

		For i As Integer = 0 To thornCount - 1
			Dim calcObj As ICalculationObject = New CalculationObject
			calcObj.th_pl_X_dir = edgeDistanceLeft + i * thornDistance
			calcObj.th_pl_Y_dir = _UJ_StartY + (_UJ_hight / 2)
			calcObj.th_name = _th_name
			NewCalcList.CalcList.Add(calcObj)

		Next
		Return NewCalcList
	End Function

	Private Sub minThornCount()
		_maxVrd = GetMaxVrdThorn()
		If _maxVrd > 0.0 Then
			' Example: 250 kN over 80 kN gives 3.125, rounded up to 4 thorns.
			_StartThornCount = CInt(MathPlus.RoundUp(_SumLoads.Value(Pointload.kN) / _maxVrd, 0))
		Else
			_StartThornCount = 1
		End If

		Dim minThornCountDistInt As Integer = 1
		' Spacing limit gives another lower bound, e.g. 600/250 = 2.4 rounds to 3; the larger
		' count wins.
		If _dist_int_max > 0.0 Then minThornCountDistInt = SellaVia.Math.MathPlus.RoundUp(Of Integer)((_l_int / _dist_int_max), 0)
		_StartThornCount = Math.Max(_StartThornCount, minThornCountDistInt)
	End Sub

	Private Sub SumLoadsAndCheckMoveAble()

		' Distance equal to the joint length places the two thorns exactly at its start and end.
		Dim calcList As ICalculationList = CreateCalculationList(2, _UJ_StartX, _UJ_length)
		StaticCalulation(calcList)
		_SumLoads.Value(Pointload.kN) = 0.0
		For i As Integer = 0 To calcList.CalcList.Count - 1
			_SumLoads += calcList.CalcList(i).V_existing

		Next
	End Sub

	''' <summary>
	''' Bisects the load on one mid-joint thorn between 0 and 1.05 times the database resistance.
	''' </summary>
	Private Function GetMaxVrdThorn() As Double
		Dim vrdDb As New BELNONIADet_Vrd_s_DB(_UJ.Width(Linear.mm), _th_name)
		Dim minVrd As Double = 0.0
		Dim maxVrd As Double = 1.05 * vrdDb.det_vrd_s
		Dim Vrd As Double = (minVrd + maxVrd) / 2

		Dim calcList As ICalculationList = CreateCalculationList(1, _UJ_length / 2 + _UJ_StartX, 0.0)
		Dim compData As IComponentData
		Do
			compData = New ComponentData(_Comp1, _Comp2, _UJ, calcList)
			Dim P As New Proof
			P.init(_locPos.GeneralStatements.DesignCode, calcList, compData)

			calcList = P.CalcList

			' Failure lowers the upper bound and success raises the lower bound; the midpoint
			' becomes the next trial load.
			If calcList.CalcList(0).V_existing > calcList.CalcList(0).Vrd_trag Then

				maxVrd = calcList.CalcList(0).V_existing.Value(Pointload.kN)
			Else

				minVrd = calcList.CalcList(0).V_existing.Value(Pointload.kN)
			End If
			Vrd = (minVrd + maxVrd) / 2
			calcList.CalcList(0).V_existing.Value(Pointload.kN) = Vrd
		Loop Until Math.Abs(minVrd - maxVrd) < 0.001

		' Loop runs twice, ID 0 for the first clone and ID 1 for the second, copying the proof's
		' stirrups and coupling bars.
		Dim ID As Integer = 0
		Do
			Dim compite As Component = _cloneComp1
			Dim compRes As IComponentResult = calcList.CalcList(0).CompValues1
			If ID = 1 Then
				compite = _cloneComp2
				compRes = calcList.CalcList(0).CompValues2
			End If
			Dim stirrup As ReinforcementPosition = compite.Armouring(0)
			compite.Armouring.UserReinforcementchecked = True
			stirrup.Diameter(Linear.mm) = compRes.stirrupList(0).Diameter(Linear.mm)
			stirrup.NumberOfItems = compRes.stirrupList.Count
			Dim couplingBar As ReinforcementPosition = compite.Armouring(1)
			couplingBar.Diameter(Linear.mm) = compRes.barList(0).Diameter(Linear.mm)
			couplingBar.NumberOfItems = compRes.barList.Count
			Dim AdditionalBar As ReinforcementPosition = compite.Armouring(2)
			' Additional bar takes the stirrup diameter but zero items.
			AdditionalBar.Diameter(Linear.mm) = compRes.stirrupList(0).Diameter(Linear.mm)
			AdditionalBar.NumberOfItems = 0
			ID += 1
		Loop Until ID > 1

		' Distance is twice 1.5·d_m plus the stirrup axle base, taking the larger of the two
		' components.
		_StartDistance = 2 * (1.5 * CType(calcList.CalcList(0).CompValues1.resultvalues, IResultValuesDIN).comp_d_m.Value(Linear.mm) + calcList.CalcList(0).CompValues1.stirrupList(0).AxleBase(Linear.mm))
		_StartDistance = Math.Max(_StartDistance, 2 * (1.5 * CType(calcList.CalcList(0).CompValues2.resultvalues, IResultValuesDIN).comp_d_m.Value(Linear.mm) + calcList.CalcList(0).CompValues2.stirrupList(0).AxleBase(Linear.mm)))
		' Lower bound is returned because it is the largest tested load that passed the proof.
		Return minVrd

	End Function

	Private Sub NewCalculation(thornCount As Integer, edgeDistanceLeft As Double, thornDistance As Double)
		Dim calcList As ICalculationList = CreateCalculationList(thornCount, edgeDistanceLeft, thornDistance)


		StaticCalulation(calcList)
		_CalculationLists.Add(calcList)
	End Sub

	Private Sub Calculation(calList As ICalculationList)
		StaticCalulation(calList)
	End Sub

	''' <summary>
	''' Result is the highest V_existing/_maxVrd over all thorns; an empty list yields 0.
	''' </summary>
	Private Function solutioncheck(result As ICalculationList) As Double
		Dim LoadDegreeSolution As Double = 0.0
		For i As Integer = 0 To result.CalcList.Count - 1
			Dim VRd As Double = _maxVrd
			Dim V_existing As Double = result.CalcList(i).V_existing.Value(Pointload.kN)
			Dim LoadDegree As Double
			If VRd > 0.0 Then
				LoadDegree = V_existing / VRd
			Else
				' Without a positive resistance every list counts as overloaded.
				LoadDegree = 100000
			End If
			If i = 0 Then
				LoadDegreeSolution = LoadDegree
			ElseIf LoadDegreeSolution < LoadDegree Then
				LoadDegreeSolution = LoadDegree
			End If

		Next
		Return LoadDegreeSolution
	End Function
	End Class
