' Chooses a dowel layout along a joint by placing a starting set of dowels, then repeatedly
' running a static calculation and proof and inserting one more dowel per pass until spacing and
' utilisation limits are met. CalcList is the entry point: on its first successful call it clones
' the two components and sums the joint load from a two-dowel layout. Unless the boundary
' conditions fix the dowel count, minThornCount bisects the capacity of one central dowel and
' divides the summed load by it. The CreateCalculationList overloads all end in the three-argument
' version, which runs the insertion loop. That loop calls OnlyCalculation and solutioncheck on
' each pass, and they share _StaticCal, _Thornindex and _minLoadDegreeSolution.
Imports BELNONIA.Interfaces
Imports BELNONIA.DetCalcValue
Imports BELNONIA.Project
Imports SellaVia.Measurement
Imports SellaVia.Math
Imports System.Math

Public Class Str4_max_wTotOptimum
    Inherits Str4_Optimize


    ''' <summary>
    ''' Step that _dist_int is truncated to when more than one dowel is used; with 50, a _dist_int
    ''' of 237 becomes Truncate(4.74) * 50 = 200.
    ''' </summary>
    Private _dist_int_Rounding As Double = 50
    Private _CanMoveLeft As Boolean = False
    Private _CanMoveRight As Boolean = False
    Private _CanMoveEnabled As Boolean = True
    ''' <summary>
    ''' Total joint load, filled once by SumLoadsFirstStatic and read by minThornCount to size the
    ''' starting dowel count.
    ''' </summary>
    Private _SumLoads As Pointload = Pointload.Create()


    Private _StaticCal As New StaticCal
    ''' <summary>
    ''' Stays True until both components exist, so the cloning and load summation run once and later
    ''' calls reuse them.
    ''' </summary>
    Private _FirstHere As Boolean = True


    Private _StartThornCount As Integer = 1
    Private _actThornCount As Integer = 0
    ''' <summary>
    ''' Written by both det_dist_int_max and solutioncheck, so it holds whichever of them ran last.
    ''' </summary>
    Private _Thornindex As Integer
    Private _IntervalCount As Integer = 5
    Private _LimitIntervalLength As Double = 2

    Private _NextCalculationList As ICalculationList
    Private _maxVrd As Double

    ''' <summary>
    ''' 1. Componente für Rückrechnung des Trag-V
    ''' </summary>
    ''' <remarks></remarks>
    Private _cloneComp1 As Component
    ''' <summary>
    ''' 2. Componente für Rückrechnung des Trag-V
    ''' </summary>
    ''' <remarks></remarks>
    Private _cloneComp2 As Component

    Private _StartCalculationList As ICalculationList = Nothing
    Private _BestSolution As ICalculationList = Nothing
    ''' <summary>
    ''' Smallest utilisation reported by solutioncheck over the passes of one CalcList call; reset
    ''' to Double.MaxValue at the start of each call.
    ''' </summary>
    Private _minLoadDegreeSolution As Double = Double.MaxValue

    Protected Overrides Function CalcList() As ICalculationList
        ' Once _locResult is set, no new layout is computed and Nothing is returned.
        If Not _locResult Is Nothing Then
            Return Nothing
        End If

        _minLoadDegreeSolution = Double.MaxValue
        If _FirstHere Then
            ' Returning here leaves _FirstHere True, so a later call retries the cloning.
            If _Comp1 Is Nothing Or _Comp2 Is Nothing Then Return Nothing
            _cloneComp1 = _Comp1.Clone
            _cloneComp2 = _Comp2.Clone

            SumLoadsFirstStatic()
            _FirstHere = False
        End If

        If _locPos.Geometry.BounderyConditions.NumberOfThornsChecked Then
            _StartThornCount = _locPos.Geometry.BounderyConditions.NumberOfThorns
        Else
            minThornCount()
        End If

        If _StartThornCount > 1 Then
            ' Example: _dist_int 237 with rounding 50 gives 200; if _dist_int_max is 150, the cap
            ' below lowers it to 150.
            _dist_int = Truncate(_dist_int / _dist_int_Rounding) * _dist_int_Rounding
            If _dist_int > _dist_int_max Then
                _dist_int = _dist_int_max
            End If

            ' The one-argument overload passes Integer.MaxValue as the count, so the insertion
            ' loop ends through its spacing and utilisation test or an early exit, not by reaching
            ' a count.
            _BestSolution = CreateCalculationList(_dist_int)

        Else
            _dist_int = 0
            ' The arguments (Integer, Double) select the overload that centres a single dowel on
            ' the joint.
            _BestSolution = CreateCalculationList(1, _dist_int)
        End If
        Return _BestSolution

    End Function

    ''' <summary>
    ''' Loads the layout and the position's loads into _StaticCal; the insertion loop later reads
    ''' its ContinousBeam.
    ''' </summary>
    Private Sub StaticCalulation(ByVal currentResult As ICalculationList)
        If Not _locPos Is Nothing Then
            _StaticCal.init(currentResult, _locPos.Loads)
            currentResult = _StaticCal.GetResult(currentResult)
        End If
    End Sub

    Private Sub SumLoadsFirstStatic()
        ' Edge distance 0 with two dowels places them at both ends of the joint, so their summed
        ' V_existing is the total joint load.
        _StartCalculationList = CreateStartCalculationList(0, 2)
        Dim FirstValue As Double = _StartCalculationList.CalcList(0).V_existing.Value(Pointload.kN)
        Dim SecondValue As Double = _StartCalculationList.CalcList(1).V_existing.Value(Pointload.kN)


        _SumLoads.Value(Pointload.kN) = 0
        For i As Integer = 0 To _StartCalculationList.CalcList.Count - 1
            _SumLoads += _StartCalculationList.CalcList(i).V_existing
        Next
        ' Loads within 0.1 kN count as equal.
        If Abs(FirstValue - SecondValue) < 0.1 Then
            _CanMoveLeft = False
            _CanMoveRight = False
        ElseIf FirstValue > SecondValue Then
            _CanMoveLeft = True

        Else
            _CanMoveRight = True
        End If
        ' Both flags end False here whatever the comparison found, so CreateCalculationList takes
        ' its symmetric branch.
        _CanMoveLeft = False
        _CanMoveRight = False


    End Sub

    ''' <summary>
    ''' Bisects the load on one central dowel between 0 and 1.05 times det_vrd_s. A load above
    ''' Vrd_trag lowers the upper bound; otherwise the lower bound rises. The loop stops once the
    ''' bounds are within 0.001 kN and returns the lower bound, the largest load that passed.
    ''' Example: det_vrd_s 100 gives maxV 105, and the first midpoint is 52.5.
    ''' </summary>
    Private Function GetMaxVrdThorn() As Double
        Dim locTh As New BELNONIADet_Vrd_s_DB(_UJ.Width(Linear.mm), _th_name)
        Dim minV As Double = 0
        Dim maxV As Double = 1.05 * locTh.det_vrd_s
        Dim actValue As Double = (minV + maxV) / 2
        Dim CompList As ICalculationList = CreateMaxVrdTragCalculationList()

        Dim compData As IComponentData
        Do
            compData = New ComponentData(_Comp1, _Comp2, _UJ, CompList)
            Dim locProof As New Proof
            locProof.init(_locPos.GeneralStatements.DesignCode, CompList, compData)
            CompList = locProof.CalcList
            If CompList.CalcList(0).V_existing > CompList.CalcList(0).Vrd_trag Then 'Red
                maxV = CompList.CalcList(0).V_existing.Value(Pointload.kN)
            Else
                minV = CompList.CalcList(0).V_existing.Value(Pointload.kN)
            End If

            actValue = (minV + maxV) / 2
            ' The midpoint written back is the load the next proof checks.
            CompList.CalcList(0).V_existing.Value(Pointload.kN) = actValue
        Loop Until Abs(minV - maxV) < 0.001


        ' Copies the stirrup and bar diameters and counts from the last proof into the cloned
        ' components, which OnlyCalculation then passes to ComponentData.
        For i As Integer = 0 To 1
            Dim locComp As Component = _cloneComp1
            Dim compResult As IComponentResult = CompList.CalcList(0).CompValues1
            If i = 1 Then
                locComp = _cloneComp2
                compResult = CompList.CalcList(0).CompValues2
            End If
            locComp.Armouring.UserReinforcementchecked = True
            Dim locAr As ReinforcementPosition = locComp.Armouring(0) 'Stirrup
            locAr.Diameter(Linear.mm) = CType(compResult.stirrupList(0).Diameter(Linear.mm), Double)
            locAr.NumberOfItems = CType(compResult.stirrupList.Count, Integer)
            locAr = locComp.Armouring(1) 'Bar
            locAr.Diameter(Linear.mm) = CType(compResult.barList(0).Diameter(Linear.mm), Double)
            locAr.NumberOfItems = CType(compResult.barList.Count, Integer)
            locAr = locComp.Armouring(2) ' Curve
            ' The third reinforcement position takes the stirrup diameter with zero items.
            locAr.Diameter(Linear.mm) = CType(compResult.stirrupList(0).Diameter(Linear.mm), Double)
            locAr.NumberOfItems = 0
        Next

        Return minV
    End Function


    ''' <summary>
    ''' Example: a load of 230 kN over maxVrd 100 rounds up to 3; _l_int 2000 over _dist_int_max 500
    ''' gives 4; the larger value, 4, is the starting count.
    ''' </summary>
    Private Sub minThornCount()

        _maxVrd = GetMaxVrdThorn()
        ' A zero capacity, or a maximum spacing of 0.1 or less, falls back to one dowel.
        If _maxVrd > 0 And _dist_int_max > 0.1 Then
            _StartThornCount = CInt(BELNONIA.DetCalcValue.MathPlus.RoundUp(_SumLoads.Value(Pointload.kN) / _maxVrd, 0))
        Else
            _StartThornCount = 1
        End If
        Dim check As Integer = 1
        If _dist_int_max > 0 Then
            check = SellaVia.Math.MathPlus.RoundUp(Of Integer)(_l_int / _dist_int_max, 0)
        End If

        _StartThornCount = Max(_StartThornCount, check)
        Return

    End Sub


    Private Function CreateCalculationList(ByVal thornDistance As Double) As ICalculationList
        Dim thornCount As Integer = Integer.MaxValue
        Return CreateCalculationList(thornCount, thornDistance)
    End Function

    ''' <summary>
    ''' With one dowel, it sits at the joint centre. Otherwise the incoming thornDistance is
    ''' replaced in every branch. In the symmetric branch, the first dowel sits _dist_int_0pt/2 from
    ''' _UJ_StartX and the second one the remaining length further on. Example: start 0, length
    ''' 3000, _dist_int_0pt 200 gives X = 100 and 2900.
    ''' </summary>
    Private Function CreateCalculationList(ByVal thornCount As Integer, ByVal thornDistance As Double) As ICalculationList
        Dim edgeDistanceLeft As Double

        If thornCount = 1 Then
            edgeDistanceLeft = (_UJ_length / 2) + _UJ_StartX
        Else

            If _CanMoveLeft Then 'also SumLoad(linksseitig) > SumLoads(rechtsseitig)
                edgeDistanceLeft = _dist_int_0pt / 2
                thornDistance = _UJ_length - _dist_edge_min - _dist_int_0pt / 2 - _dist_int_max / 2
            ElseIf _CanMoveRight Then 'SumLoad(linksseitig) < SumLoads(rechtsseitig)
                edgeDistanceLeft = (_dist_edge_min) + _dist_int_max / 2
                thornDistance = _UJ_length - _dist_edge_min - _dist_int_0pt / 2 - _dist_int_max / 2
            Else
                edgeDistanceLeft = _UJ_StartX + _dist_int_0pt / 2

                thornDistance = (_UJ_length - _dist_int_0pt) / (Min(thornCount, 2) - 1)
            End If
        End If
        Return CreateCalculationList(thornCount, edgeDistanceLeft, thornDistance)
    End Function

    Private Function CreateStartCalculationList(ByVal edgeDistanceLeft As Double, ByVal thornCount As Integer) As ICalculationList
        ' Called from SumLoadsFirstStatic with (0, 2): divisor Min(2, 3) - 1 = 1, so the spacing
        ' is the full length and the dowels sit at both ends.
        Dim newThornDistance As Double = (_UJ_length - 2 * edgeDistanceLeft) / (Min(thornCount, 3) - 1)
        Dim newCalcList As ICalculationList = New CalculationList
        Dim CountThorn As Integer = 0
        For i As Integer = 0 To thornCount - 1

            Dim newCalcObj As ICalculationObject = New CalculationObject

            ' Here _UJ_StartX is added to the offset, whereas the three-argument overload uses
            ' edgeDistanceLeft as an absolute X.
            newCalcObj.th_pl_X_dir = _UJ_StartX + edgeDistanceLeft + i * newThornDistance
            newCalcObj.th_pl_Y_dir = _UJ_StartY + _UJ_hight / 2
            newCalcObj.th_name = _th_name
            newCalcList.CalcList.Add(newCalcObj)
            CountThorn = CountThorn + 1
        Next
        OnlyCalculation(newCalcList)

        Return newCalcList
    End Function


    Private Function CreateCalculationList(ByVal edgeDistanceLeft As Double, ByVal thornCount As Integer) As ICalculationList
        Dim newThornDistance As Double = (_UJ_length - 2 * edgeDistanceLeft) / (Min(thornCount, 2) - 1)
        Return CreateCalculationList(thornCount, edgeDistanceLeft, newThornDistance)
    End Function

    ''' <summary>
    ''' Builds the single dowel at the joint centre that GetMaxVrdThorn bisects; getComp_iw runs on
    ''' each object before the calculation.
    ''' </summary>
    Private Function CreateMaxVrdTragCalculationList() As ICalculationList
        Dim newCalcList As ICalculationList = New CalculationList
        Dim newCalcObj As ICalculationObject = New CalculationObject
        newCalcObj.th_pl_X_dir = _UJ_StartX + _UJ_length / 2
        newCalcObj.th_pl_Y_dir = _UJ_StartY + _UJ_hight / 2
        newCalcObj.th_name = _th_name

        newCalcList.CalcList.Add(newCalcObj)

        For i As Integer = 0 To newCalcList.CalcList.Count - 1
            getComp_iw(newCalcList, i)
        Next


        OnlyCalculation(newCalcList)
        Return newCalcList
    End Function

    Private Function CreateCalculationList(ByVal thornCount As Integer, ByVal edgeDistanceLeft As Double, ByVal thornDistance As Double) As ICalculationList

        Dim newCalcList As ICalculationList = New CalculationList
        Dim CountThorn As Integer = 0
        Dim dist_int_min As Double
        Dim dist_int_max As Double = 0
        Dim TragV As Double
        ' Each pass adds dowels, sorts, measures the smallest and largest gaps, calculates and
        ' records utilisation. The loop repeats until the largest gap is within _dist_int_max and
        ' either utilisation is below 1 or CountThorn exceeds thornCount.
        Do
            ' The first pass places Min(thornCount, 2) dowels at the base positions; later passes
            ' insert spaced dowels.
            If newCalcList.CalcList.Count = 0 Then ' Not max possible
                For i As Integer = 0 To Min(thornCount, 2) - 1

                    Dim newCalcObj As ICalculationObject = New CalculationObject

                    newCalcObj.th_pl_X_dir = edgeDistanceLeft + i * thornDistance
                    newCalcObj.th_pl_Y_dir = _UJ_StartY + _UJ_hight / 2
                    newCalcObj.th_name = _th_name
                    newCalcList.CalcList.Add(newCalcObj)
                    CountThorn = CountThorn + 1
                Next
            Else
                ' A single dowel has no deflection line to place a further dowel by.
                If newCalcList.CalcList.Count < 2 Then Exit Do
                Dim thornPosition As Integer
                Dim loadPosition As Double

                Dim Pl_new_Thorn As Double = CDbl(_StaticCal.ContinousBeam.GetAbsMax_w(thornPosition, loadPosition))


                ' loadPosition is scaled by 1000 to the scale of th_pl_X_dir; an offset shorter
                ' than _dist_int_min ends the loop.
                If loadPosition * 1000 < _dist_int_min Then
                    Exit Do

                End If

                If dist_int_max < 3 * _dist_int_max Then
                    ' Example: the dowel at thornPosition is at X 100 and loadPosition is 1.4, so
                    ' the new dowel goes to 1500.
                    Pl_new_Thorn = newCalcList.CalcList(thornPosition).th_pl_X_dir + loadPosition * 1000
                    InsertNewDowel(Pl_new_Thorn, newCalcList, CountThorn)
                Else

                    Pl_new_Thorn = newCalcList.CalcList(thornPosition).th_pl_X_dir + loadPosition * 1000
                    InsertNewDowel(Pl_new_Thorn, newCalcList, CountThorn)
                End If

            End If

            ' The new dowel is appended at the end, and det_dist_int_min and det_dist_int_max
            ' compare list neighbours, so the list must be in X order.
            newCalcList.CalcList.Sort()
            For i As Integer = 0 To newCalcList.CalcList.Count - 1
                getComp_iw(newCalcList, i)
            Next
            dist_int_min = det_dist_int_min(newCalcList)
            dist_int_max = det_dist_int_max(newCalcList)
            ' Example: _dist_int_0pt 200 against a smallest gap of 150 exits before this pass is
            ' calculated, returning the layout as it stands.
            If _dist_int_0pt > dist_int_min + 0.01 Then
                Exit Do
            End If
            OnlyCalculation(newCalcList)
            TragV = solutioncheck(newCalcList)
            If TragV < _minLoadDegreeSolution Then
                _minLoadDegreeSolution = TragV
            End If
        Loop Until dist_int_max <= _dist_int_max AndAlso (1 > TragV OrElse CountThorn > thornCount)


        Return newCalcList

    End Function

    Private Sub InsertNewDowel(ByVal Pl_new_Thorn As Double, ByVal newCalcList As ICalculationList, ByVal actThornCount As Integer)
        Dim newCalcObj As ICalculationObject = New CalculationObject
        newCalcObj.th_pl_X_dir = Pl_new_Thorn
        newCalcObj.th_pl_Y_dir = _UJ_StartY + _UJ_hight / 2
        newCalcObj.th_name = _th_name
        newCalcList.CalcList.Add(newCalcObj)
        actThornCount = actThornCount + 1


    End Sub

    ''' <summary>
    ''' Splits dist in proportion to the two loads and returns dist * Load2 / (Load1 + Load2).
    ''' Example: dist 1000, loads 30 and 10 give a ratio of 3, so 1000 - 3000/4 = 250.
    ''' </summary>
    Private Function det_Difference(ByVal actTh As CalculationObject, ByVal actComparisionTh As CalculationObject) As Double
        Dim dist As Double = Abs(actTh.th_pl_X_dir - actComparisionTh.th_pl_X_dir)
        Dim Load1 As Double = actTh.V_existing.Value(Pointload.kN)
        Dim Load2 As Double = actComparisionTh.V_existing.Value(Pointload.kN)
        Return dist - (Load1 / Load2 * dist / (Load1 / Load2 + 1))
    End Function

    ''' <summary>
    ''' Largest gap between neighbouring dowels, with 0 for fewer than two. When a new largest gap
    ''' also exceeds _dist_int_max, _Thornindex points at the more loaded dowel of that pair.
    ''' </summary>
    Private Function det_dist_int_max(ByVal newCalcList As ICalculationList) As Double
        Dim dist_int_max As Double = 0
        For i As Integer = 0 To newCalcList.CalcList.Count - 2
            Dim actTh As CalculationObject = newCalcList.CalcList(i)
            Dim actComparisionTh As CalculationObject = newCalcList.CalcList(i + 1)

            Dim dist As Double = actComparisionTh.th_pl_X_dir - actTh.th_pl_X_dir
            If dist > dist_int_max Then
                dist_int_max = dist
                If dist > _dist_int_max Then
                    Dim Load2 As Double = actComparisionTh.V_existing.Value(Pointload.kN)
                    If actTh.V_existing.Value(Pointload.kN) > Load2 Then
                        _Thornindex = i
                    Else
                        _Thornindex = i + 1
                    End If
                End If
            End If
        Next
        Return dist_int_max
    End Function

    ''' <summary>
    ''' With fewer than two dowels this returns Double.MaxValue, so the _dist_int_0pt exit in the
    ''' insertion loop cannot fire.
    ''' </summary>
    Private Function det_dist_int_min(ByVal newCalcList As ICalculationList) As Double
        Dim dist_int_min As Double = Double.MaxValue
        For i As Integer = 0 To newCalcList.CalcList.Count - 2
            Dim actTh As CalculationObject = newCalcList.CalcList(i)
            Dim actComparisionTh As CalculationObject = newCalcList.CalcList(i + 1)

            Dim dist As Double = actComparisionTh.th_pl_X_dir - actTh.th_pl_X_dir
            If dist < dist_int_min Then
                dist_int_min = dist
            End If
        Next
        Return dist_int_min
    End Function


    ''' <summary>
    ''' Runs the static calculation and then a Proof that uses the cloned components, not _Comp1 and
    ''' _Comp2.
    ''' </summary>
    Private Sub OnlyCalculation(ByVal newCalcList As ICalculationList)


        StaticCalulation(newCalcList)

        Dim ComponentData As IComponentData = New ComponentData(_cloneComp1, _cloneComp2, _UJ, newCalcList)
        Dim locProof As New Proof
        locProof.init(_locPos.GeneralStatements.DesignCode, newCalcList, ComponentData)
        newCalcList = locProof.CalcList
    End Sub

    ''' <summary>
    ''' Returns the highest ratio of V_existing to Vrd_trag, despite the variable name, and sets
    ''' _Thornindex to that dowel. A zero capacity scores 100000, and an empty list returns 0.
    ''' Example: ratios 0.8 and 1.2 give 1.2 with index 1.
    ''' </summary>
    Private Function solutioncheck(ByVal result As ICalculationList) As Double
        Dim mindegreeSolution As Double = 0
        For i As Integer = 0 To result.CalcList.Count - 1
            Dim Vrd_trag As Double = result.CalcList(i).Vrd_trag.Value(Pointload.kN)
            Dim V_vorh As Double = result.CalcList(i).V_existing.Value(Pointload.kN)
            Dim DegreeSolution As Double
            If Vrd_trag > 0 Then
                DegreeSolution = V_vorh / Vrd_trag
            Else
                DegreeSolution = 100000
            End If


            If i = 0 Then
                mindegreeSolution = DegreeSolution
                _Thornindex = 0
            ElseIf mindegreeSolution < DegreeSolution Then
                mindegreeSolution = DegreeSolution
                _Thornindex = i
            End If
        Next
        Return mindegreeSolution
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
        Set(ByVal value As Boolean)
            _CanMoveEnabled = value
        End Set
        Get
            Return _CanMoveEnabled
        End Get
    End Property


    Public ReadOnly Property SumLoads As Pointload
        Get
            Return _SumLoads
        End Get

    End Property

    Public ReadOnly Property maxVrd As Double
        Get
            Return _maxVrd
        End Get
    End Property
    ''' <summary>
    ''' Holds the value from the most recent CalcList call, or Double.MaxValue if that call returned
    ''' before building a layout.
    ''' </summary>
    Public ReadOnly Property minLoadDegreeSolution As Double
        Get
            Return _minLoadDegreeSolution
        End Get
    End Property

    ''' <summary>
    ''' Divisor and multiplier for the truncation of _dist_int in CalcList, so a positive value is
    ''' expected.
    ''' </summary>
    Public Property Dist_int_Rounding As Double
        Set(ByVal value As Double)
            _dist_int_Rounding = value
        End Set
        Get
            Return _dist_int_Rounding
        End Get
    End Property

End Class
