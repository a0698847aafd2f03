' Drives one strategy's search for a thorn layout that carries the loads. Start keeps asking the
' current strategy for the next layout, then runs the static calculation, builds component data,
' runs the proof and checks the degree of overloading. The first layout whose every entry is at
' most 1 is appended to the shared result list, and that ends the search. When the strategy
' returns Nothing instead, the least overloaded layout seen so far is appended. GeoStrategie must
' be set before Start.
Imports BELNONIA.Interfaces
Imports BELNONIA.DetCalcValue
Imports SellaVia.Measurement
Public Class CalcManager
    Private _locResult As ICalculationList = Nothing
    Private _bestResult As ICalculationList = Nothing
    Private _currentStrategy As IStrategy
    Private _currentStatic As IStatic
    Private _currentProof As IProof
    Private _CurVrd_s As ICRETDet_Vrd_s
    Private _comp As IComponentData
    Private _resultList As List(Of ICalculationList)
    ''' <summary>
    ''' Lowest maximum load-to-capacity ratio seen in the current Start; it decides which result is
    ''' kept in _bestResult.
    ''' </summary>
    Private _smallestDegreeOfOverloading As Double
    Private _CountryID As String
    Private _UJ_Length As Double
    Private _UJ_Width As Double
    Private _locLoads As BELNONIA.Project.Loads
    Private _geometry As BELNONIA.Project.Geometry
    Private _TTList As BELNONIA.Project.ThrustThornList
    ''' <summary>
    ''' The same list object as _CMStatus.ErrorList, so anything added here is what Status reports.
    ''' </summary>
    Private _CMErrorList As List(Of CalcException)
    Private _CMStatus As New DetCalcValue.CalculationStatus(True)

    Protected Sub New(ByVal CountryID As String)
        _CMErrorList = _CMStatus.ErrorList
        _CountryID = CountryID
    End Sub
    ''' <summary>
    ''' Each missing input adds an exception, sets the status false and stops construction, leaving
    ''' the later fields unset, so callers check Status.IsOK before Start. Exceptions while reading
    ''' the geometry are caught and reported under 14310.
    ''' </summary>
    Public Sub New(locLoads As BELNONIA.Project.Loads, resultList As List(Of ICalculationList), geometry As BELNONIA.Project.Geometry)
        Try
            _CMErrorList = _CMStatus.ErrorList
            If resultList Is Nothing Then
                _CMErrorList.Add(New CalcException(141000, "Object as List(Of ICalculationList) is nothing"))
                _CMStatus.SetOk() = False
                Exit Sub
            Else
                _resultList = resultList
            End If
            If locLoads Is Nothing Then
                _CMErrorList.Add(New CalcException(14200, "Object as Loads is nothing"))
                _CMStatus.SetOk() = False
                Exit Sub
            End If
            If geometry Is Nothing Then
                _CMErrorList.Add(New CalcException(14300, "Object as Geometry is nothing"))
                _CMStatus.SetOk() = False
                Exit Sub
            Else
                _geometry = geometry
                If _geometry.UnitJoint Is Nothing Then
                    _CMErrorList.Add(New CalcException(14310, "Object as UnitJoint is nothing"))
                    _CMStatus.SetOk() = False
                    Exit Sub
                End If
                _UJ_Length = geometry.UnitJoint.Length(Linear.mm)
                _UJ_Width = geometry.UnitJoint.Width(Linear.mm)
            End If
            _locLoads = locLoads
            _TTList = geometry.BounderyConditions.ThrustThornList
        Catch ex As Exception
            Dim errstr = String.Format("Error while Constructing CalcManager: {0}", ex.Message)
            _CMErrorList.Add(New CalcException(14310, errstr, ex))
            _CMStatus.SetOk() = False
        End Try
    End Sub
    Public ReadOnly Property Status As DetCalcValue.CalculationStatus
        Get
            Return _CMStatus
        End Get
    End Property
    Public Property GeoStrategie As IStrategy
        Get
            Return _currentStrategy
        End Get
        Set(ByVal value As IStrategy)
            _currentStrategy = value
        End Set
    End Property
    Public Property StaticCalc As IStatic
        Get
            Return _currentStatic
        End Get
        Set(ByVal value As IStatic)
            _currentStatic = value
        End Set
    End Property

    Public Property Proof As IProof
        Get
            Return _currentProof
        End Get
        Set(ByVal value As IProof)
            _currentProof = value
        End Set
    End Property
    Public Sub Start()
        Try
            ' The very large starting value means the first result that reaches solutioncheck
            ' always becomes the best one.
            _smallestDegreeOfOverloading = 100000000.0
            _locResult = Nothing
            _bestResult = Nothing
            Do
                ' Clearing on every step means the errors of earlier, discarded layouts are not
                ' reported, and the status starts over as OK; after Start only the last step's
                ' errors remain.
                _CMErrorList.Clear()
                _CMStatus.SetOk() = True
                'hier wird Str1 nach Str2 geholt, die Anzahl der Thorns hochgesetzt und dann weitergegeben. 
                Try
                    ' The previous result is passed back so the strategy can derive the next
                    ' layout, and Nothing ends the search. Continue Do jumps to the Loop While
                    ' test, so a failed step keeps searching while _locResult is set. An exception
                    ' here ends the search.
                    _locResult = _currentStrategy.GetResult(_locResult)
                    If _currentStrategy.StrategyErrorList.Count > 0 Then
                        readOutError(_currentStrategy.StrategyErrorList)
                        Continue Do
                    End If
                Catch ex As Exception
                    onError("Strategy", ex)
                    _locResult = Nothing
                    Continue Do
                End Try
                'In statischer Berechnung ist noch ein Error geschossen worden der nicht erfasst wird. Nothing als result muss er=beendet werden.
                If _locResult IsNot Nothing Then
                    If _locResult.CalcList.Count > 0 Then
                        'dabei wird jetzt für einen UT alle Bemessungkriterien (KSC und Überlappung) ausgeführt.
                        Try
                            ' Each stage replaces _locResult, so the list passed back to the
                            ' strategy on the next step comes from the last stage reached. A new
                            ' StaticCal is created on every step and replaces whatever the caller
                            ' put into StaticCalc.
                            Dim locStatic As StaticCal = New StaticCal
                            _currentStatic = locStatic
                            locStatic.init(_locResult, _locLoads)
                            _locResult = _currentStatic.GetResult(_locResult)
                            If locStatic.status.IsOK = False Then
                                readOutError(locStatic.status.ErrorList)
                                Continue Do
                            End If
                        Catch ex As Exception
                            onError("Static", ex)
                            Continue Do
                        End Try

                        'Hier wird das Komponenten Objecz erstellt und dann geprüft ob die CAlculationlist schon den ultimativen UT hat. 
                        Try
                            ' Combines both components, the unit joint and the current result into
                            ' the object the proof is initialized with.
                            _comp = New ComponentData(_geometry.Component1, _geometry.Component2, _geometry.UnitJoint, _locResult)
                            If _comp.status.IsOK = False Then
                                readOutError(_comp.status.ErrorList)
                                Continue Do
                            End If
                        Catch ex As Exception
                            onError("ComponentData", ex)
                            Continue Do
                        End Try
                        Try
                            ' The proof's CalcList replaces the current result even when the
                            ' proof's status is not OK.
                            Dim locProof As Proof = New Proof
                            _currentProof = locProof
                            locProof.init(_CountryID, _locResult, _comp)
                            _locResult = locProof.CalcList
                            If locProof.status.IsOK = False Then
                                readOutError(locProof.status.ErrorList)
                                Continue Do
                            End If
                        Catch ex As Exception
                            onError("Proof", ex)
                            Continue Do
                        End Try
                        Try
                            Dim SolutioncheckErrlist As List(Of CalcException) = New List(Of CalcException)
                            ' An accepted layout is appended and Start returns at once, so
                            ' _bestResult is not appended in this case.
                            If solutioncheck(_locResult) Then
                                'wenn everything is OK wird Calculationobjekt der CalculationComponent zugewiesen
                                _resultList.Add(_locResult)
                                Exit Sub
                            Else
                                Continue Do
                            End If
                        Catch ex As Exception
                            onError("solutioncheck", ex)
                            Continue Do
                        End Try

                    Else
                        ' The empty list is reported, but _locResult is still set, so the loop
                        ' asks the strategy again with that empty list.
                        _CMErrorList.Add(New CalcException(114400, "No Thorn in Calculation List(calcManager)"))
                        _CMStatus.SetOk() = False
                    End If
                End If
            Loop While _locResult IsNot Nothing
            ' When the strategy ran out of layouts, the least overloaded one is still appended
            ' even if it is above 1; if no step reached solutioncheck, nothing is added.
            If _bestResult IsNot Nothing Then
                _resultList.Add(_bestResult)
            End If
        Catch ex As Exception
            onError("Start", ex)
        End Try
    End Sub


    ''' <summary>
    ''' Computes each entry's ratio V_existing / Vrd_trag in kN, keeps the largest and accepts the
    ''' layout when that maximum is at most 1. Example: an entry with capacity 50 kN and load 40 kN
    ''' gives 0.8, and one with capacity 20 kN and load 25 kN gives 1.25, so the maximum of 1.25
    ''' rejects the layout and one error is logged for the second entry.
    ''' </summary>
    Private Function solutioncheck(ByVal result As ICalculationList) As Boolean
        'Das dimensionierende Kriterium ist der maximale DecOD(von KSC und dann Komparator oder KSC und dann Verbund). Die DecOD soll bei allen Lastfällen kleiner als 1 sein. 
        'ErrorListe wird nicht übergeben, da dies in der Unterordnung Bemessung durchgeführt worden ist.
        Dim errstr As String
        Dim DegreeOfOverloading As Double = 0

        For j = 0 To result.CalcList.Count - 1
            Dim Vrd_trag = result.CalcList()(j).Vrd_trag.Value(Pointload.kN)
            Dim V_existing = result.CalcList()(j).V_existing.Value(Pointload.kN)
            Dim existing_th_name = result.CalcList()(j).th_name
            Dim existing_th_pl_X_dir = result.CalcList()(j).th_pl_X_dir
            If Vrd_trag < V_existing Then
                errstr = String.Format(My.Resources.BelnoniaCalculationRessources.At10VrdTrag20MustBe30, existing_th_name, existing_th_pl_X_dir, Vrd_trag, V_existing)
                _CMErrorList.Add(New CalcException(114400, errstr))
            End If
            Dim tmpDegreeOfOverloading As Double
            ' A capacity of 0.1 kN or less gives a ratio of 1000 instead of a division, so such an
            ' entry always rejects the layout.
            If Vrd_trag > 0.1 Then
                tmpDegreeOfOverloading = V_existing / Vrd_trag
            Else
                tmpDegreeOfOverloading = 1000.0
            End If
            ' The first entry seeds the maximum; with an empty CalcList the maximum stays 0 and
            ' the layout would pass.
            If j = 0 Then
                DegreeOfOverloading = tmpDegreeOfOverloading
            ElseIf DegreeOfOverloading < tmpDegreeOfOverloading Then
                DegreeOfOverloading = tmpDegreeOfOverloading
            End If

        Next j
        ' The comparison is strictly smaller, so on a tie the earlier result stays best. The kept
        ' object is whatever Clone returns, and the cast throws if the result lacks ICloneable,
        ' which Start reports as a solutioncheck error.
        If _smallestDegreeOfOverloading > DegreeOfOverloading Then
            _smallestDegreeOfOverloading = DegreeOfOverloading
            _bestResult = DirectCast(result, ICloneable).Clone()
        End If
        ' A maximum of exactly 1 is accepted.
        If DegreeOfOverloading > 1 Then
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Appends a stage's errors and marks the manager not OK; Start then moves to the next step.
    ''' </summary>
    Private Sub readOutError(ErrorList As List(Of CalcException))
        For i = 0 To ErrorList.Count - 1
            _CMErrorList.Add(ErrorList.Item(i))
        Next
        _CMStatus.SetOk() = False
    End Sub
    ''' <summary>
    ''' Reports an unexpected exception from the stage named in errStr under 114400 and marks the
    ''' manager not OK.
    ''' </summary>
    Private Sub onError(errStr As String, ex As Exception)
        Dim str As String = String.Format(My.Resources.BelnoniaCalculationRessources.UnexpectedErrorInCalcManager, ex.Message, errStr)
        _CMErrorList.Add(New CalcException(114400, str, ex))
        _CMStatus.SetOk() = False
    End Sub
End Class
