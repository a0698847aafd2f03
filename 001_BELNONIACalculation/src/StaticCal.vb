' Turns the loads entered on a construction into the share carried by each thorn. init builds a
' continuous beam whose supports are the thorn X positions from the calculation list, converted
' from mm to m. It spreads the linear and point loads onto the beam's fields and sums every
' applied load into _inputLoad. Load beyond the first or last thorn becomes a point load plus a
' moment at the field end. With fewer than two thorns no beam is built. GetResult needs init to
' have run first; it writes the support forces into V_existing, checks their sum against
' _inputLoad, and reports failures through onError.
Imports BELNONIA.DetCalcValue
Imports BELNONIA.DetCalcValuePL
Imports BELNONIA.Interfaces
Imports BELNONIA.Project
Imports SellaVia.Common
Imports SellaVia.Math
Imports SellaVia.Measurement
Public Class StaticCal
    Implements IStatic

    ''' <summary>
    ''' List whose objects give the support positions in init and receive the forces in GetResult.
    ''' onError sets it to Nothing, so an error raised inside GetResult makes that call return
    ''' Nothing.
    ''' </summary>
    Private _locCurrResult As BELNONIA.Interfaces.ICalculationList
    ''' <summary>
    ''' Beam with one field per gap between neighbouring calc objects. It is Nothing when the list
    ''' holds fewer than two objects, and ContinousBeam exposes it.
    ''' </summary>
    Private _DLT As SellaVia.ContinuousBeam.ContinuousBeam
    Private _aktLoads As Loads
    ''' <summary>
    ''' Sum of all applied loads in kN, built by init and its helpers and compared with the sum of
    ''' forces in GetResult.
    ''' </summary>
    Private _inputLoad As Double
#Region "Properties"
    Private _IndLoadList As PointLoadList
    ''' <summary>
    ''' Created once in the OK state; errors only accumulate, and nothing in this class resets it.
    ''' </summary>
    Private _StaticStatus As New CalculationStatus(True)
#End Region


#Region "Methods"
    ''' <summary>
    ''' 'Wird aufgerufen, bevor die statische Berechnung beginnt
    ''' </summary>
    ''' <param name="currentResult">Das Berechnungsliste, worauf die statische Berechnung ausgeführt wird</param>
    ''' <param name="aktLoads">Die aktuellen Belastungen, die auf die Konstruktionspunkte eingegeben worden sind</param>
    Public Sub init(ByVal currentResult As ICalculationList, ByVal aktLoads As BELNONIA.Project.Loads)
        ' Reset on every call because the helpers only ever add to it.
        _inputLoad = 0
        _aktLoads = aktLoads
        _locCurrResult = currentResult
        If Not _aktLoads Is Nothing Then
            _IndLoadList = _aktLoads.IndividualLoadList
            Dim _LinLoadList As LinearLoadList = _aktLoads.LinearLoadList
            Try
                ' With two or more thorns, each neighbouring pair bounds one beam field. Example:
                ' thorns at 300 and 800 mm give one field of 0.5 m.
                If _locCurrResult.CalcList.Count > 1 Then
                    _DLT = New SellaVia.ContinuousBeam.ContinuousBeam(currentResult.CalcList.Count - 1)
                    Dim i As Integer
                    Dim calcObj1 As ICalculationObject
                    Dim calcObj2 As ICalculationObject
                    For i = 0 To _locCurrResult.CalcList.Count - 2
                        calcObj1 = _locCurrResult.CalcList(i)
                        calcObj2 = _locCurrResult.CalcList(i + 1)
                        _DLT.SetL(i, ((calcObj2.th_pl_X_dir - calcObj1.th_pl_X_dir) / 1000))
                        ' Field edges are passed as absolute positions in metres so the helper can
                        ' cut each linear load to this field.
                        DistLineLoadsOnField(i, _LinLoadList, calcObj1.th_pl_X_dir / 1000, calcObj2.th_pl_X_dir / 1000)
                    Next

                    ' Point loads need every field length set, so they are placed only after the
                    ' loop; Calculation runs last, once all loads have been added.
                    DistPointLoadsOnField()
                    _DLT.Calculation()
                Else
                    ' With zero or one thorn there is no beam; the whole load is summed directly,
                    ' and GetResult assigns it to the first object.
                    _DLT = Nothing
                    Dim i As Integer

                    For i = 0 To _IndLoadList.Count - 1
                        _inputLoad += _IndLoadList.Item(i).LoadAtPoint(Pointload.kN)
                    Next
                    Dim j As Integer
                    For j = 0 To _LinLoadList.Count - 1
                        Dim LoadStart As Double
                        Dim loadEnd As Double
                        LoadStart = _LinLoadList(j).LoadAtStart(Lineload.kN_m)
                        loadEnd = _LinLoadList(j).LoadAtEnd(Lineload.kN_m)
                        ' The resultant of a trapezoid is its mean magnitude times its length.
                        ' Example: 2 to 4 kN/m from 1 m to 3 m gives 3 × 2 = 6 kN.
                        _inputLoad += ((LoadStart + loadEnd) / 2) * (_LinLoadList(j).LoadEnd(Linear.m) - _LinLoadList(j).LoadStart(Linear.m))
                    Next
                End If
            Catch ex As Exception
                ' Any exception while building or solving the beam becomes a status error instead
                ' of propagating.
                Dim Msg As String
                Msg = String.Format(My.Resources.BelnoniaCalculationRessources.ErrorWhileInitStaticCalculation0, ex.Message)

                onError(Msg)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Cuts each linear load to field i, which runs from fStart to fEnd in metres, and adds the
    ''' inner part as a partial trapezoid positioned relative to the field start. On field 0 the
    ''' part left of the first thorn is replaced by a point load plus a moment at the field start;
    ''' on the last field the part right of the last thorn gets the same treatment at the field end.
    ''' </summary>
    Private Sub DistLineLoadsOnField(ByVal i As Integer, ByVal LinLoadList As LinearLoadList, fStart As Double, fEnd As Double)
        For idx As Integer = 0 To LinLoadList.Count - 1
            Dim LinLoad As LinearLoad = LinLoadList.Item(idx)
            Dim loadStart As Double = LinLoad.LoadStart(Linear.m)
            Dim loadEnd As Double = LinLoad.LoadEnd(Linear.m)
            Dim loadMagStart As Double = LinLoad.LoadAtStart(Lineload.kN_m)
            Dim loadMagEnd As Double = LinLoad.LoadAtEnd(Lineload.kN_m)
            If i = 0 Then
                ' Counted only on the first field, so each load enters _inputLoad once even though
                ' this method runs for every field.
                _inputLoad += ((loadMagEnd + loadMagStart) / 2) * (loadEnd - loadStart)
            End If

            'Die Varibalen als Eingang für den jeweiligen Durchlauf in DLT,also zwischen den Solitären Lasten in Länge L(InputLoad)
            Dim dltLoadStart As Double = -1
            Dim dltLoadEnd As Double = -1
            Dim dltLoadMagStart As Double
            Dim dltLoadMagEnd As Double
            Dim bL As Boolean = True
            ' The load begins after the field start, so it keeps its own start magnitude, offset
            ' from fStart.
            If loadStart > fStart Then
                dltLoadStart = (loadStart - fStart)
                dltLoadMagStart = loadMagStart
            Else
                dltLoadStart = 0
                ' The load begins at or before the field start. If it reaches past fStart, the
                ' magnitude at fStart is interpolated; otherwise nothing of it lies on this field,
                ' and bL blocks the trapezoid.
                If loadEnd > fStart Then
                    dltLoadMagStart = SellaVia.Math.MathPlus.Interpolation(loadStart, loadMagStart, loadEnd, loadMagEnd, fStart)
                Else
                    bL = False
                End If

                If i = 0 Then
                    If bL Then
                        ' The load crosses the first thorn, so the overhang from loadStart to
                        ' fStart becomes its resultant at the field start.
                        Dim load As Double = ((loadMagStart + dltLoadMagStart) / 2) * (fStart - loadStart)
                        Dim loadSolitaer As New SellaVia.ContinuousBeam.PointLoad(i, load, 0)
                        _DLT.AddLoad(loadSolitaer)

                        ' The moment of the overhang is a uniform part min·a²/2 plus a triangular
                        ' part (max−min)·a²/6, or (max−min)·a²/3 when the outer end is larger,
                        ' negative on the left side. For 3 kN/m over 0.4 m
                        ' this gives −0.24 kNm.
                        Dim lastMoment As Double = -(Math.Min(loadMagStart, dltLoadMagStart) * ((loadStart - fStart) ^ 2)) / 2
                        lastMoment -= (Math.Max(loadMagStart, dltLoadMagStart) - Math.Min(loadMagStart, dltLoadMagStart)) * (((loadStart - fStart) ^ 2) / If(loadMagStart > dltLoadMagStart, 3, 6))
                        Dim MomentSolitaer As New SellaVia.ContinuousBeam.MomentLoad(i, lastMoment, 0)
                        _DLT.AddLoad(MomentSolitaer)
                    Else
                        ' The whole load lies left of the first thorn. Its resultant goes to the
                        ' field start, and its moment is the resultant times the distance from
                        ' fStart to the centroid: the uniform part acts at its middle, the
                        ' triangular part one third from its larger end. Example: 2 kN/m from 0 to
                        ' 0.2 m with fStart 0.5 gives 0.4 kN and −0.16 kNm.
                        Dim load As Double = ((loadMagStart + loadMagEnd) / 2) * (loadEnd - loadStart)
                        Dim loadSolitaer As New SellaVia.ContinuousBeam.PointLoad(i, load, 0)
                        _DLT.AddLoad(loadSolitaer)

                        Dim lastMoment As Double = -(Math.Min(loadMagStart, loadMagEnd) * (loadEnd - loadStart) * (fStart - loadStart - (loadEnd - loadStart) / 2))
                        If loadMagStart > loadMagEnd Then
                            lastMoment -= (Math.Max(loadMagStart, loadMagEnd) - Math.Min(loadMagStart, loadMagEnd)) * (loadEnd - loadStart) / 2 * (fStart - loadStart - (loadEnd - loadStart) / 3)
                        Else
                            lastMoment -= (Math.Max(loadMagStart, loadMagEnd) - Math.Min(loadMagStart, loadMagEnd)) * (loadEnd - loadStart) / 2 * (fStart - loadStart - 2 * (loadEnd - loadStart) / 3)
                        End If
                        Dim MomentSolitaer As New SellaVia.ContinuousBeam.MomentLoad(i, lastMoment, 0)
                        _DLT.AddLoad(MomentSolitaer)
                    End If

                End If
            End If

            ' The offset lies inside the field, so work out how far the load runs here. dltLoadEnd
            ' holds a length measured from dltLoadStart, not a position.
            If dltLoadStart < _DLT.GetL(i) Then
                If loadEnd < fEnd Then
                    ' The load ends inside the field. For a load lying wholly left of fStart this
                    ' value is negative, and the trapezoid is skipped.
                    dltLoadEnd = loadEnd - (fStart + dltLoadStart)
                    dltLoadMagEnd = loadMagEnd
                Else
                    ' The load reaches fEnd, so the magnitude at fEnd is interpolated and the
                    ' length is cut at the field end.
                    dltLoadMagEnd = SellaVia.Math.MathPlus.Interpolation(loadStart, loadMagStart, loadEnd, loadMagEnd, fEnd)
                    dltLoadEnd = Math.Min(fEnd - fStart - dltLoadStart, _DLT.GetL(i) - dltLoadStart)
                    If i = (_DLT.N - 1) Then
                        'Die Solitäre Last von der Linearlast in der Letzte Lastfekd addieren
                        Dim load As Double = ((loadMagEnd + dltLoadMagEnd) / 2) * (loadEnd - fEnd)
                        Dim loadSolitaer As New SellaVia.ContinuousBeam.PointLoad(i, load, _DLT.GetL(i))
                        _DLT.AddLoad(loadSolitaer)

                        ' The right-hand overhang moment mirrors the left side with a positive
                        ' sign, using a = loadEnd − fEnd. Its triangular part takes a²/3 when the
                        ' outer end is larger and a²/6 otherwise.
                        Dim lastMoment As Double = (Math.Min(loadMagEnd, dltLoadMagEnd) * ((loadEnd - fEnd) ^ 2)) / 2
                        lastMoment += (Math.Max(loadMagEnd, dltLoadMagEnd) - Math.Min(loadMagEnd, dltLoadMagEnd)) * (((loadEnd - fEnd) ^ 2) / If(loadMagEnd > dltLoadMagEnd, 3, 6))
                        Dim MomentSolitaer As New SellaVia.ContinuousBeam.MomentLoad(i, lastMoment, _DLT.GetL(i))
                        _DLT.AddLoad(MomentSolitaer)

                    End If
                End If
            Else
                ' The load starts beyond this field, so no trapezoid goes here; only on the last
                ' field does it become a point load at the field end.
                bL = False
                'End unter _dist_int_max
                If i = (_DLT.N - 1) Then
                    'Die Solitäre Last von der Linearlast in der Letzte Lastfekd addieren
                    Dim load As Double = ((loadMagStart + loadMagEnd) / 2) * (loadEnd - loadStart)
                    Dim loadSolitaer As New SellaVia.ContinuousBeam.PointLoad(i, load, _DLT.GetL(i))
                    _DLT.AddLoad(loadSolitaer)

                    ' The moment is the resultant times the distance from fEnd to the centroid.
                    ' Example: 2 kN/m from fEnd+0.1 to fEnd+0.3 m gives 0.4 kN and +0.08 kNm.
                    Dim lastMoment As Double = (Math.Min(loadMagStart, loadMagEnd) * (loadEnd - loadStart) * (loadStart - fEnd + (loadEnd - loadStart) / 2))
                    If loadMagStart > loadMagEnd Then
                        lastMoment += (Math.Max(loadMagStart, loadMagEnd) - Math.Min(loadMagStart, loadMagEnd)) * (loadEnd - loadStart) / 2 * (loadStart - fEnd + (loadEnd - loadStart) / 3)
                    Else
                        lastMoment += (Math.Max(loadMagStart, loadMagEnd) - Math.Min(loadMagStart, loadMagEnd)) * (loadEnd - loadStart) / 2 * (loadStart - fEnd + 2 * (loadEnd - loadStart) / 3)
                    End If
                    Dim MomentSolitaer As New SellaVia.ContinuousBeam.MomentLoad(i, lastMoment, _DLT.GetL(i))
                    _DLT.AddLoad(MomentSolitaer)
                End If
            End If

            ' The trapezoid values are handed to the beam as Decimal.
            If bL AndAlso dltLoadEnd > 0 Then
                Dim PartTrLoad1 As New SellaVia.ContinuousBeam.PartTrapezoidalLoad(i, New Decimal(dltLoadMagStart), New Decimal(dltLoadMagEnd), New Decimal(dltLoadStart), New Decimal(dltLoadEnd))
                _DLT.AddLoad(PartTrLoad1)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Places each point load on the beam and adds it to _inputLoad. Loads at or left of the first
    ''' thorn go to field 0 at its start with a negative moment. Loads past the last thorn go to the
    ''' end of the last field with a positive moment.
    ''' </summary>
    Private Sub DistPointLoadsOnField()
        For idx As Integer = 0 To _IndLoadList.Count - 1
            Dim pl_dist As Double = _IndLoadList.Item(idx).LoadPoint(Linear.m)
            Dim pl_magn As Double = _IndLoadList.Item(idx).LoadAtPoint(Pointload.kN)
            _inputLoad += pl_magn

            If pl_dist <= _locCurrResult.CalcList(0).th_pl_X_dir / 1000 Then
                'Punktlast im ersten Stab als Punktlast hinzufügen
                Dim beamPointLoad As New SellaVia.ContinuousBeam.PointLoad(0, pl_magn, 0)
                _DLT.AddLoad(beamPointLoad)
                ' Example: 5 kN at 0.1 m with the first thorn at 0.3 m gives −1.0 kNm.
                Dim pointMoment As Double = -pl_magn * (_locCurrResult.CalcList(0).th_pl_X_dir / 1000 - pl_dist)
                Dim MomentToLoad As New SellaVia.ContinuousBeam.MomentLoad(0, pointMoment, 0)
                _DLT.AddLoad(MomentToLoad)
            Else

                'Punktlast irgendwo liegen lassen
                Dim plPos As Double = _locCurrResult.CalcList(0).th_pl_X_dir / 1000
                Dim bAdded As Boolean = False
                For j As Integer = 0 To _DLT.N - 1
                    plPos += _DLT.GetL(j)
                    If pl_dist <= plPos Then
                        Dim pl_calc As Double = Math.Max(0, _DLT.GetL(j) - (plPos - _IndLoadList.Item(idx).LoadPoint(Linear.m)))

                        Dim beamPointLoad As New SellaVia.ContinuousBeam.PointLoad(j, _IndLoadList.Item(idx).LoadAtPoint(Pointload.kN), Math.Min(pl_calc, _DLT.GetL(j)))
                        _DLT.AddLoad(beamPointLoad)
                        bAdded = True
                        Exit For
                    End If
                Next
                If Not bAdded Then
                    'Punktlast in letzes Stab 
                    Dim beamPointLoad As New SellaVia.ContinuousBeam.PointLoad(_DLT.N - 1, _IndLoadList.Item(idx).LoadAtPoint(Pointload.kN), _DLT.GetL(_DLT.N - 1))
                    _DLT.AddLoad(beamPointLoad)

                    ' The lever arm is the distance from the last thorn to the load, so the moment
                    ' is positive.
                    Dim pointMoment As Double = _IndLoadList.Item(idx).LoadAtPoint(Pointload.kN) * (_IndLoadList.Item(idx).LoadPoint(Linear.m) - _locCurrResult.CalcList(_locCurrResult.CalcList.Count - 1).th_pl_X_dir / 1000)
                    Dim MomentToLoad As New SellaVia.ContinuousBeam.MomentLoad(_DLT.N - 1, pointMoment, _DLT.GetL(_DLT.N - 1))
                    _DLT.AddLoad(MomentToLoad)
                End If
            End If
        Next
    End Sub


    ''' <summary>
    ''' Copies the solved forces into V_existing in kN and totals them. It needs init to have run on
    ''' the same list, since _DLT and _inputLoad come from there.
    ''' </summary>
    Public Function GetResult(ByVal currentResult As ICalculationList) As BELNONIA.Interfaces.ICalculationList Implements IStatic.GetResult
        Dim resultat As Double = 0
        _locCurrResult = currentResult
        If Not _DLT Is Nothing Then
            If _DLT.N > 0 Then
                ' The loop runs to N inclusive: with N fields as built in init, the list holds N+1
                ' calc objects.
                For i As Integer = 0 To _DLT.N
                    _locCurrResult.CalcList(i).V_existing.Value(Pointload.kN) = _DLT.Vz(i)
                    resultat += _DLT.Vz(i)
                Next

            End If
        Else
            ' Without a beam, the first object, if there is one, carries the whole input load.
            If _locCurrResult.CalcList.Count > 0 Then
                _locCurrResult.CalcList(0).V_existing.Value(Pointload.kN) = _inputLoad
                resultat = _inputLoad
            Else
                onError(My.Resources.BelnoniaCalculationRessources.StaticSystemCannotBeComputed)
            End If
        End If
        ' Equilibrium check: the forces must match the applied loads within 0.1 kN. On a mismatch
        ' onError clears _locCurrResult, so Nothing is returned.
        If Math.Abs(_inputLoad - resultat) > 0.1 Then

            onError(My.Resources.BelnoniaCalculationRessources.LoadOfTheSystemDoesNotAgreeWithSumOfTheLoadsOfTheThorns)
        End If
        Return _locCurrResult

    End Function

    ''' <summary>
    ''' Records the message as an error in status, marks status as not OK and clears _locCurrResult.
    ''' </summary>
    Private Sub onError(ByVal ErrString As String)
        Dim e As BELNONIA.Interfaces.CalcException
        e = New BELNONIA.Interfaces.CalcException(generalException.GeneralUnknownRunTimeError, ErrString)
        _StaticStatus.ErrorList.Add(e)
        _StaticStatus.SetOk = False
        _locCurrResult = Nothing
    End Sub

#End Region

#Region "ReadOnly Properties"

    ReadOnly Property status As BELNONIA.Interfaces.ICalculationStatus Implements IStatic.status
        Get
            Return Me._StaticStatus
        End Get
    End Property

    ''' <summary>
    ''' Nothing when init found fewer than two thorns.
    ''' </summary>
    ReadOnly Property ContinousBeam As SellaVia.ContinuousBeam.ContinuousBeam Implements IStatic.ContinousBeam
        Get
            Return _DLT
        End Get
    End Property


#End Region

End Class
