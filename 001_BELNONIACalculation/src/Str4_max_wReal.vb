' Places thorns along a joint and keeps adding them until the spacing and load-ratio limits hold.
' On the first CalcList call the two components are cloned, and a two-thorn static run sums the
' support loads. Unless the user fixes the thorn count, a bisection on one centred thorn finds its
' largest passing load and writes that thorn's reinforcement into the clones. CalcList then either
' places one centred thorn, or starts from two base thorns and repeatedly inserts a thorn offset
' from the one named by GetAbsMax_w, re-running the statics and the proof on each pass. The shared
' _StaticCal must hold the latest list's beam before the next insertion reads it.
Option Strict On
Option Explicit On

Imports BELNONIA.Interfaces
Imports SellaVia.Measurement
Imports SellaVia.Math
Imports BELNONIA.DetCalcValue
Imports BELNONIA.Project

Public Class Str4_max_wReal
	Inherits Str4_Optimize
	
	''' <summary>
	''' Step to which CalcList rounds _dist_int down; with the default 50, a spacing of 437 becomes
	''' 400.
	''' </summary>
	Private _dist_int_Rounding As Double = 50
	
	' defines if there are more loads on the left side of the current load
	Private _CanMoveLeft As Boolean = False
	' defines if there are more loads on the right side of the current load
	Private _CanMoveRight As Boolean = False
	Private _CanMoveEnabled As Boolean = True
	' defines the sum of all loads left and right of the global maximum load
	Private _SumLoads As Pointload = Pointload.Create()
	' the static calculation of the whole beam
	Private _StaticCal As New StaticCal
	' defines if it's the first time calculation, then all the static stuff is created
	Private _FirstHere As Boolean = True
	' shows the number of starting thorns --> defined by calculation
	Private _StartThornCount As Integer = 1
	' shows the number of actual thorns inside the stack
	Private _actThornCount As Integer = 0
	' shows the actual thorn index inside the stack
	Private _Thornindex As Integer
	Private _IntervalCount As Integer = 5
	Private _LimitIntervalLength As Double = 2
	' the next calculation list
	Private _NextCalculationList As ICalculationList
	''' <summary>
	''' Largest passing load of one centred thorn in kN, found by GetMaxVrdThorn; it stays 0 when
	''' the user sets the thorn count.
	''' </summary>
	Private _maxVrd As Double
	''' <summary>
	''' Copies of _Comp1 and _Comp2 made on the first CalcList call; GetMaxVrdThorn writes
	''' reinforcement into them, and every OnlyCalculation proof uses them instead of the originals.
	''' </summary>
	Private _cloneComp1 As Component
	Private _cloneComp2 As Component
	''' <summary>
	''' Two-thorn list with the thorns at both ends of the joint, used once to sum the support
	''' loads.
	''' </summary>
	Private _StartCalculationList As ICalculationList = Nothing
	Private _BestSolution As ICalculationList = Nothing
	''' <summary>
	''' Smallest of the per-pass highest load ratios seen in the latest CalcList call; reset to
	''' Double.MaxValue at its start.
	''' </summary>
	Private _minLoadDegreeSolution As Double = Double.MaxValue
	
	''' <summary>
	''' Runs first-call setup, then the thorn count decision, then list construction. The count only
	''' decides between the one-thorn path and the growing list, which is built with an unbounded
	''' count.
	''' </summary>
	Protected Overrides Function CalcList() As ICalculationList

		' Once _locResult is set, no list is built and Nothing is returned.
		If _locResult IsNot Nothing Then Return Nothing		
		
		_minLoadDegreeSolution = Double.MaxValue

		''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		' sum up all loads
		''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		If _FirstHere Then
			' Leaves _FirstHere True, so setup is retried on the next call once both components
			' exist.
			If _Comp1 Is Nothing Or _Comp2 Is Nothing Then Return Nothing
			' Cloning happens only on the first call; later calls keep these clones and that
			' call's _SumLoads even if _Comp1 or _Comp2 change.
			_cloneComp1 = DirectCast(_Comp1.Clone, Component)
			_cloneComp2 = DirectCast(_Comp2.Clone, Component)
			SumLoadsFirstStatic()
			_FirstHere = False
		End If
		
		'---------------------------------------------
		If _locPos.Geometry.BounderyConditions.NumberOfThornsChecked Then
			'use user defined thorn count
			_StartThornCount = _locPos.Geometry.BounderyConditions.NumberOfThorns
			'---------------------------------------------
		Else
			'calculate the thorn count
			minThornCount()
		End If
		
		''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		' Create thorns onto maximum load V-position
		''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		If _StartThornCount > 1 Then
			' Example: 437 with step 50 gives Truncate(8.74) * 50 = 400, then the value is capped
			' at _dist_int_max. The overload called next replaces the distance it receives, so the
			' rounding shows only in _dist_int.
			_dist_int = Math.Truncate(_dist_int / _dist_int_Rounding) * _dist_int_Rounding
			If _dist_int > _dist_int_max Then _dist_int = _dist_int_max
			
			_BestSolution = CreateCalculationList(_dist_int)

		Else
			_dist_int = 0.0
			' An Integer and a Double argument select the (thornCount, thornDistance) overload,
			' which centres the single thorn on the joint.
			_BestSolution = CreateCalculationList(1, _dist_int)
		End If

		Return _BestSolution

	End Function
	
	''' <summary>
	''' Runs the beam statics for the list under the position's loads; _StaticCal keeps that beam,
	''' which the insertion step of the thorn loop queries on its next pass.
	''' </summary>
	Private Sub StaticCalulation(currentResult As ICalculationList)
		If _locPos IsNot Nothing Then
			_StaticCal.init(currentResult, _locPos.Loads)
			' Rebinds only the ByVal parameter; the caller keeps the list reference it passed.
			currentResult = _StaticCal.GetResult(currentResult)
		End If
	End Sub
	
	''' <summary>
	''' Places two thorns at X = 0 and X = _UJ_length, runs statics and proof, and adds their
	''' V_existing into _SumLoads; entries 0 and 1 give the left and right values.
	''' </summary>
	Private Sub SumLoadsFirstStatic
		'----------------------------------------------------------------------------------
		'first Statically calculation to determine the amount of thorns afterwards
		'----------------------------------------------------------------------------------
		_StartCalculationList = CreateStartCalculationList(0.0, 2)
		Dim VexValueLeft As Double = _StartCalculationList.CalcList()(0).V_existing.Value(Pointload.kN)
		Dim VexValueRight As Double = _StartCalculationList.CalcList()(1).V_existing.Value(Pointload.kN)
		' Reset before summing, so the total holds only this run's values.
		_SumLoads.Value(Pointload.kN) = 0.0
		For i As Integer = 0 To _StartCalculationList.CalcList.Count - 1
			_SumLoads += _StartCalculationList.CalcList()(i).V_existing 
		Next
		'=> thorn count
		If Math.Abs(VexValueLeft - VexValueRight) < 0.1 Then
			_CanMoveLeft = False
			_CanMoveRight = False
		Else
			If VexValueLeft > VexValueRight Then
				_CanMoveLeft = True
			Else
				_CanMoveRight = True
			End If
		End If
		' Whatever the comparison decided, both flags end False, so CreateCalculationList always
		' takes its default branch for more than one thorn.
		_CanMoveLeft = False
		_CanMoveRight = False
	End Sub
	
	''' <summary>
	''' Bisects the load on one centred thorn between 0 and 1.05 times det_vrd_s. A load above
	''' Vrd_trag lowers the upper bound, any other load raises the lower bound, and the midpoint
	''' becomes the next trial. The first comparison uses the V_existing from the static run, not
	''' the midpoint. Example: det_vrd_s 100 gives bounds 0 and 105; a passing first load of 40
	''' makes the next trial 72.5.
	''' </summary>
	Private Function GetMaxVrdThorn() As Double
		Dim Vrd_s As New BELNONIADet_Vrd_s_DB(_UJ.Width(Linear.mm), _th_name)
		
		Dim minVal As Double = 0.0
		Dim maxVal As Double = 1.05 * Vrd_s.det_vrd_s 
		Dim actVal As Double = (minVal + maxVal) / 2
		
		Dim MaxVrdCalcList As ICalculationList = CreateMaxVrdTragCalculationList()

		Dim comp1 As IComponentData
		
		Do
			' This proof is built from the original _Comp1 and _Comp2, not the clones.
			comp1 = New ComponentData(_Comp1, _Comp2, _UJ, MaxVrdCalcList)

			Dim locProof As New Proof
			locProof.init(_locPos.GeneralStatements.DesignCode, MaxVrdCalcList, comp1)
			MaxVrdCalcList = locProof.CalcList
				
			If MaxVrdCalcList.CalcList()(0).V_existing > MaxVrdCalcList.CalcList()(0).Vrd_trag Then
				maxVal = MaxVrdCalcList.CalcList()(0).V_existing.Value(Pointload.kN) 'Minimize maxVal
			Else
				minVal = MaxVrdCalcList.CalcList()(0).V_existing.Value(Pointload.kN) 'Maximize minVal
			End If

			actVal = (minVal + maxVal) / 2

			MaxVrdCalcList.CalcList()(0).V_existing.Value(Pointload.kN) = actVal

		Loop Until Math.Abs(minVal - maxVal) < 0.001       'continue until min and max are closer than 0.001 kN

		'Armouring put at thorn with maximum vrd
		For c As Integer = 0 To 1

			' Copies the proof's reinforcement at the capacity limit into both clones, so every
			' later layout is proven with it. Armouring needs at least three ReinforcementPosition
			' entries, and stirrupList and barList at least one item each, or the index or cast
			' fails.
			Dim targetComponenet As Component = _cloneComp1
			Dim resultComponent As IComponentResult = MaxVrdCalcList.CalcList()(0).CompValues1

			If c = 1 Then
				targetComponenet = _cloneComp2
				resultComponent = MaxVrdCalcList.CalcList()(0).CompValues2
			End If

			targetComponenet.Armouring.UserReinforcementchecked = True                                                                      	'Armouring put at thorn position

			Dim targetArmouring As ReinforcementPosition

			targetArmouring = DirectCast(targetComponenet.Armouring(0), ReinforcementPosition)
			targetArmouring.Diameter(Linear.mm) = resultComponent.stirrupList(0).Diameter(Linear.mm) 							'Set diameter
			targetArmouring.NumberOfItems = resultComponent.stirrupList.Count                                                'number of bars
				  
			targetArmouring = DirectCast(targetComponenet.Armouring(1), ReinforcementPosition)
			targetArmouring.Diameter(Linear.mm) = resultComponent.barList(0).Diameter(Linear.mm) 							'Set diameter
			targetArmouring.NumberOfItems = resultComponent.barList.Count

			targetArmouring = DirectCast(targetComponenet.Armouring(2), ReinforcementPosition)
			targetArmouring.Diameter(Linear.mm) = resultComponent.stirrupList(0).Diameter(Linear.mm) 							'Set diameter
			' The third position takes the stirrup diameter but no bars.
			targetArmouring.NumberOfItems = 0

		Next

		' minVal is the highest load that passed, within 0.001 kN of the upper bound.
		Return minVal

	End Function
	
	''' <summary>
	''' Takes the larger of a load-based and a length-based count. Example: 250 kN over a capacity
	''' of 80 kN gives RoundUp(3.125) = 4; _l_int 1000 with _dist_int_max 300 gives RoundUp(3.33) =
	''' 4; the result is 4.
	''' </summary>
	Private Sub minThornCount()
		'------------------------------------------------------------------------------------------
		'calculate the minimal thorn count
		'------------------------------------------------------------------------------------------
		_maxVrd = GetMaxVrdThorn()
		' A zero capacity or a spacing limit of 0.1 or less falls back to a load count of 1, which
		' avoids dividing by zero.
		If _maxVrd > 0.0 And _dist_int_max > 0.1 Then
			_StartThornCount = CInt(DetCalcValue.MathPlus.RoundUp(_SumLoads.Value(Pointload.kN) / _maxVrd, 0))
		Else
			'---------------------------------------------
			_StartThornCount = 1
		End If		
		
		Dim minLoadLength As Integer = 1
		' The length count stays 1 when _dist_int_max is not positive.
		If _dist_int_max > 0.0 Then
			minLoadLength = SellaVia.Math.MathPlus.RoundUp(Of Integer)(_l_int / _dist_int_max, 0)
		End If

		_StartThornCount = Math.Max(_StartThornCount, minLoadLength)		
		
	End Sub
	
	''' <summary>
	''' Passes Integer.MaxValue as the count, so thornCount never equals 1 here and only the spacing
	''' and load-ratio tests end the thorn loop.
	''' </summary>
	Private Function CreateCalculationList(thornDistance As Double) As ICalculationList
		Dim th_count As Integer = Integer.MaxValue
		Return CreateCalculationList(th_count, thornDistance)		
	End Function
	
	''' <summary>
	''' Chooses where the first thorn sits and the spacing to the second. Except for one thorn, the
	''' incoming thornDistance is replaced.
	''' </summary>
	Private Function CreateCalculationList(thornCount As Integer, thornDistance As Double) As ICalculationList
		
		Dim edgeDistanceLeft As Double
		
		If thornCount = 1 							Then 'ONE DOWEL ONLY
			' The single thorn sits at the joint centre, measured from _UJ_StartX.
			edgeDistanceLeft = _UJ_length / 2 + _UJ_StartX
		
		ElseIf _CanMoveLeft 					Then 'THORNS TO THE LEFT
			edgeDistanceLeft = _dist_int_0pt / 2
			thornDistance = _UJ_length - _dist_edge_min - _dist_int_0pt / 2 - _dist_int_max / 2
		
		ElseIf _CanMoveRight 					Then 'THORNS TO THE RIGHT
			edgeDistanceLeft = _dist_edge_min + _dist_int_max / 2
			thornDistance = _UJ_length - _dist_edge_min - _dist_int_0pt / 2 - _dist_int_max / 2
		
		Else 															'AS MANY THORNS AS NECCESSARY
			edgeDistanceLeft = _dist_int_0pt / 2
			' Places the base thorns at _dist_int_0pt / 2 and _UJ_length - _dist_int_0pt / 2;
			' length 1000 with _dist_int_0pt 100 gives 50 and 950. Min(thornCount, 2) keeps the
			' divisor at 1 for any larger count.
			thornDistance = (_UJ_length - 2 * edgeDistanceLeft) / (Math.Min(thornCount,2) - 1)
		End If	
		
		Return CreateCalculationList(thornCount,edgeDistanceLeft,thornDistance)
		
	End Function

	''' <summary>
	''' The spacing divides the free length by Min(thornCount, 3) - 1, so with 2 thorns and edge 0
	''' they sit at 0 and _UJ_length. Unlike the other builders, it runs no getComp_iw before
	''' calculating.
	''' </summary>
	Private Function CreateStartCalculationList(edgeDistanceLeft As Double, thornCount As Integer) As ICalculationList

		Dim thornDistance As Double = (_UJ_length - 2 * edgeDistanceLeft) / (Math.Min(thornCount, 3) - 1)

		Dim newCalcList As ICalculationList = New CalculationList()
		
		Dim ThornIndex As Integer = 0
		
		For i As Integer = 0 To thornCount - 1
			'Create new thorn structure
			Dim CalcObject As ICalculationObject = New CalculationObject
			CalcObject.th_pl_X_dir = edgeDistanceLeft + i * thornDistance
			CalcObject.th_pl_Y_dir = _UJ_StartY + _UJ_hight / 2
			CalcObject.th_name = _th_name
			newCalcList.CalcList().Add(CalcObject)
			ThornIndex += 1
		Next
		'---------------------------------------------
		OnlyCalculation(newCalcList)
		'---------------------------------------------
		Return newCalcList
	End Function
	
	''' <summary>
	''' Same two-base-thorn spacing as the default branch above, with the edge distance given by the
	''' caller.
	''' </summary>
	Private Function CreateCalculationList(edgeDistanceLeft As Double, thornCount As Integer) As ICalculationList

		Dim thornDistance As Double = (_UJ_length - 2 * edgeDistanceLeft) / (Math.Min(thornCount, 2) - 1)
		Return CreateCalculationList(thornCount,edgeDistanceLeft,thornDistance)
		
	End Function
	
	''' <summary>
	''' One thorn at the joint's centre in both directions, with getComp_iw and the calculation run
	''' once, as the start for GetMaxVrdThorn.
	''' </summary>
	Private Function CreateMaxVrdTragCalculationList() As ICalculationList

		Dim newCalcList As ICalculationList = New CalculationList()
		
		Dim CalcObject As ICalculationObject = New CalculationObject
		CalcObject.th_pl_X_dir = _UJ_StartX + _UJ_length / 2
		CalcObject.th_pl_Y_dir = _UJ_StartY + _UJ_hight / 2
		CalcObject.th_name = _th_name
		newCalcList.CalcList().Add(CalcObject)
		
		For ThornIndex As Integer = 0 To newCalcList.CalcList.Count - 1
			'---------------------------------------------'---------------------------------------------
			getComp_iw(newCalcList, ThornIndex)
			'---------------------------------------------'---------------------------------------------
		Next

		OnlyCalculation(newCalcList)
		Return newCalcList
	End Function
	
	
	''' <summary>
	''' The first pass adds up to two base thorns. Each later pass adds one at the X of the thorn
	''' GetAbsMax_w names plus 1000 times the second value it returns. Every pass sorts, runs
	''' getComp_iw per thorn, measures gaps, recalculates and rates the list. The loop repeats while
	''' a gap exceeds _dist_int_max or, within the count, the highest load ratio is 1 or more. It
	''' also ends once the scaled value is below 10.
	''' </summary>
	Private Function CreateCalculationList(thornCount As Integer, edgeDistanceLeft As Double, thornDistance As Double) As ICalculationList

		Dim newCalcList As ICalculationList = New CalculationList()
		
		Dim ThornIndex As Integer = 0
		
		Dim currentMaxDistance As Double
		Dim minLoadDegree As Double
		
		Do
			If newCalcList.CalcList.Count < 2 Then
				
				For i As Integer = 0 To Math.Min(thornCount, 2) - 1
					'Create new thorn structure
					Dim CalcObject As ICalculationObject = New CalculationObject
					CalcObject.th_pl_X_dir = edgeDistanceLeft + i * thornDistance
					CalcObject.th_pl_Y_dir = _UJ_StartY + _UJ_hight / 2
					CalcObject.th_name = _th_name
					newCalcList.CalcList().Add(CalcObject)
					
					ThornIndex += 1
				Next
			Else
				Dim NewThorn_max_w As Double
				Dim Index_maxw0 As Integer
				' Reads the beam left by the previous pass's OnlyCalculation; Index_maxw0 and
				' NewThorn_max_w are read afterwards, and every branch below replaces the
				' converted return value.
				Dim Pl_new_Thorn As Double = Convert.ToDouble(_StaticCal.ContinousBeam.GetAbsMax_w(Index_maxw0, NewThorn_max_w))
				' A scaled value under 10, i.e. under 0.01, ends the loop with the previous pass's
				' list, which is already sorted and calculated.
				If NewThorn_max_w * 1000 < 10 Then
					Exit Do
				Else
					If currentMaxDistance < 3 * _dist_int_max Then
						' Example: a thorn at X = 50 and a value of 0.45 put the new thorn at 500;
						' all three branches insert at the same position.
						Pl_new_Thorn = newCalcList.CalcList()(Index_maxw0).th_pl_X_dir + NewThorn_max_w * 1000
						ThornIndex += 1
						InsertNewDowel(Pl_new_Thorn, newCalcList, ThornIndex)
					ElseIf Not _CanMoveRight And Not _CanMoveLeft Then
						Pl_new_Thorn = newCalcList.CalcList()(Index_maxw0).th_pl_X_dir + NewThorn_max_w * 1000
						ThornIndex += 1
						InsertNewDowel(Pl_new_Thorn, newCalcList, ThornIndex)
					Else
						Pl_new_Thorn = newCalcList.CalcList()(Index_maxw0).th_pl_X_dir + NewThorn_max_w * 1000
						ThornIndex += 1
						InsertNewDowel(Pl_new_Thorn, newCalcList, ThornIndex)
					End If
				End If
			End If
			
			' The gap measurements below treat consecutive entries as neighbours and depend on
			' this sort.
			newCalcList.CalcList().Sort()
			'Durchdringung bestimmen
			'---------------------------------------------'---------------------------------------------
			For iw As Integer = 0 To newCalcList.CalcList.Count - 1
				'---------------------------------------------'---------------------------------------------
				getComp_iw(newCalcList, iw)
			Next

			det_dist_int_min(newCalcList)
			' Also sets _Thornindex, but solutioncheck overwrites it later in the same pass.
			currentMaxDistance = det_dist_int_max(newCalcList)
			
			OnlyCalculation(newCalcList)
			
			minLoadDegree = solutioncheck(newCalcList)
			
			If minLoadDegree < _minLoadDegreeSolution Then _minLoadDegreeSolution = minLoadDegree
			
		Loop While currentMaxDistance > _dist_int_max OrElse (Not (1.0 > minLoadDegree) AndAlso ThornIndex <= thornCount)
		
		Return newCalcList

	End Function
	
	
	''' <summary>
	''' Appends at the end; the caller's sort moves the thorn into place. Its Y is the joint's
	''' mid-height, like every other thorn's.
	''' </summary>
	Private Sub InsertNewDowel(Pl_new_Thorn As Double, newCalcList As ICalculationList, actThornCount As Integer)
		Dim CalcObject As ICalculationObject = New CalculationObject
		CalcObject.th_pl_X_dir = Pl_new_Thorn
		CalcObject.th_pl_Y_dir = _UJ_StartY + _UJ_hight / 2
		CalcObject.th_name = _th_name
		newCalcList.CalcList().Add(CalcObject)
	End Sub
	
	''' <summary>
	''' With r = actForce / comparisionForce and gap d, returns d - r*d/(r+1) = d/(r+1), which
	''' shrinks as r grows. Example: d 600 with forces 30 and 10 gives r 3 and a result of 150. A
	''' zero comparison force gives NaN.
	''' </summary>
	Private Function det_Difference(actTh As CalculationObject, actComparisionTh As CalculationObject) As Double
		Dim minDistanceX As Double = Math.Abs(actTh.th_pl_X_dir - actComparisionTh.th_pl_X_dir)
		Dim actForce As Double = actTh.V_existing.Value(Pointload.kN)
		Dim comparisionForce As Double = actComparisionTh.V_existing.Value(Pointload.kN)
		Return minDistanceX - actForce / comparisionForce * minDistanceX / (actForce / comparisionForce + 1)
	End Function
	
	''' <summary>
	''' Returns the largest neighbour gap, or 0 with fewer than two thorns. When a new largest gap
	''' exceeds _dist_int_max, _Thornindex goes to the thorn with the higher force, the right one on
	''' ties. Example: X 50, 400, 950 with limit 300 returns 550 and takes the index from the second
	''' gap.
	''' </summary>
	Private Function det_dist_int_max(newCalcList As ICalculationList) As Double
		Dim dist_int_new As Double = 0
		For ith As Integer = 0 To newCalcList.CalcList.Count - 2
			Dim actTh As CalculationObject = DirectCast(newCalcList.CalcList()(ith), CalculationObject)
			Dim actComparisionTh As CalculationObject = DirectCast(newCalcList.CalcList()(ith + 1), CalculationObject)
			Dim currentDistance As Double = actComparisionTh.th_pl_X_dir - actTh.th_pl_X_dir
			If currentDistance > dist_int_new Then
				dist_int_new = currentDistance
				If currentDistance > _dist_int_max Then
					' after the current thorn
					Dim targetForce As Double = actComparisionTh.V_existing.Value(Pointload.kN)
					' before the current thorn
					Dim referenceForce As Double = actTh.V_existing.Value(Pointload.kN)
					' the thorn with the higher force gets the index
					If referenceForce > targetForce Then
						_Thornindex = ith
					Else
						_Thornindex = ith + 1
					End If
				End If
			End If
		Next
		Return dist_int_new
	End Function
	
	''' <summary>
	''' Returns the smallest neighbour gap, or Double.MaxValue with fewer than two thorns.
	''' </summary>
	Private Function det_dist_int_min(newCalcList As ICalculationList) As Double
		Dim dist_int_new As Double = Double.MaxValue
		For ith As Integer = 0 To newCalcList.CalcList.Count - 2
			Dim actTh As CalculationObject = DirectCast(newCalcList.CalcList()(ith), CalculationObject)
			Dim actComparisionTh As CalculationObject = DirectCast(newCalcList.CalcList()(ith + 1), CalculationObject)
			Dim currentDistance As Double = actComparisionTh.th_pl_X_dir - actTh.th_pl_X_dir
			If currentDistance < dist_int_new Then
				dist_int_new = currentDistance
			End If
		Next
		Return dist_int_new
	End Function
	
	''' <summary>
	''' Statics run first, then the proof with the cloned components, so the beam in _StaticCal and
	''' the proof values both describe this list.
	''' </summary>
	Private Sub OnlyCalculation(newCalcList As ICalculationList)
		'---------------------------------------------
		StaticCalulation(newCalcList)
		'---------------------------------------------
		Dim compData As IComponentData = New ComponentData(_cloneComp1, _cloneComp2, _UJ, newCalcList)
		Dim locProof As New Proof
		locProof.init(_locPos.GeneralStatements.DesignCode, newCalcList, compData)
		newCalcList = locProof.CalcList
	End Sub
	
	''' <summary>
	''' Returns the highest V_existing/Vrd_trag ratio and sets _Thornindex to the first thorn
	''' holding it. A thorn without positive capacity counts as 100000, which keeps the thorn loop
	''' going. An empty list returns 0. Example: ratios 0.6, 1.2 and 0.9 return 1.2 with index 1.
	''' </summary>
	Private Function solutioncheck(result As ICalculationList) As Double

		Dim minLoadDegree As Double = 0
		For iw As Integer = 0 To result.CalcList.Count - 1
			Dim Vrd As Double = result.CalcList()(iw).Vrd_trag.Value(Pointload.kN)
			Dim Vex As Double = result.CalcList()(iw).V_existing.Value(Pointload.kN)
			Dim LoadDegree As Double
			If Vrd > 0.0 Then
				LoadDegree = Vex / Vrd
			Else
				LoadDegree = 100000
			End If
			
			If iw = 0 Then 		' first Thorn
				minLoadDegree = LoadDegree
				_Thornindex = 0
			Else 						' all other thorns
				If minLoadDegree < LoadDegree Then
					minLoadDegree = LoadDegree
					_Thornindex = iw
				End If
			End If
		Next
		Return minLoadDegree
	End Function
	
	Public ReadOnly Property CanMoveLeft As Boolean 
		Get
			Return _CanMoveLeft
		End Get
	End Property

	Public ReadOnly Property CanMoveRight As Boolean 
		Get
			Return _CanMoveRight
		End Get
	End Property
	
	Public Property CanMoveEnabled As Boolean 
		Get
			Return _CanMoveEnabled
		End Get 
		Set
			_CanMoveEnabled = value
		End Set 
	End Property

	''' <summary>
	''' Filled once, on the first CalcList call, from the two-thorn start run.
	''' </summary>
	Public ReadOnly Property SumLoads As Pointload 
		Get
			Return _SumLoads
		End Get
	End Property
	
	''' <summary>
	''' Stays 0 until minThornCount has run.
	''' </summary>
	Public ReadOnly Property maxVrd As Double	
		Get
			Return _maxVrd
		End Get	
	End Property

	''' <summary>
	''' A value below 1 means at least one pass of the last CalcList call had every thorn within
	''' capacity.
	''' </summary>
	Public ReadOnly Property minLoadDegreeSolution As Double
		Get
			Return _minLoadDegreeSolution
		End Get
	End Property

	''' <summary>
	''' Rounding step for _dist_int in CalcList; a step of 0 makes the rounded value NaN.
	''' </summary>
	Public Property Dist_int_Rounding As Double
		Get
			Return _dist_int_Rounding
		End Get
		Set(value As Double)
			_dist_int_Rounding = value
		End Set
	End Property
		
End Class
