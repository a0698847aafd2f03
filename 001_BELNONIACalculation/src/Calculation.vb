' Runs a structural calculation for the current position model and holds its results, selection
' and status for the views. start() checks the guard service for blocking entries, clears old
' results and calls Init() to build a CalcKernel1 from the view controller's model. It then
' enables one kernel strategy according to the calculation and optimisation mode, runs the kernel
' and wraps each result in a DataComposition. Next it selects a result, either the preselected
' thrust thorn or the best one, and derives the highest-loaded and most-reinforced thorn indices
' from it. Errors are caught and collected in the shared _CalculationStatus rather than thrown. A
' model property change after a calculation clears the results.
Imports BELNONIA.Interfaces

Imports BELNONIA.DetCalcValue

Imports DCV = BELNONIA.DetCalcValue
Imports ContinuousBeam = SellaVia.ContinuousBeam
Imports SellaVia.Measurement
Imports BELNONIA.Project
Imports BELNONIA.Calculation.My.Resources
Imports System.ComponentModel

''' <summary>
''' Implementing IView lets the constructor attach this object to the view controller, so model
''' changes reach ModelPropertyChanged.
''' </summary>
Public Class Calculation
    Implements ICalculation
    Implements SellaVia.Common.IView


#Region "calculation"
    'Property members
    Private _Kernel As ICalcKernel

    Dim _locProof As IProof
    Private _ResultList As List(Of BELNONIA.Interfaces.ICalculationList)
    ''' <summary>
    ''' Index into _ResultList of the selected result; setChoosedSolution uses -1 to mean that no
    ''' result matched.
    ''' </summary>
    Private _selected_index As Integer
    ''' <summary>
    ''' Index into the current result's CalcList; changing it through selectedThorn raises
    ''' selectedThornChanged.
    ''' </summary>
    Private _selected_Thorn As Integer
    Private _ThornWihtHighestLoadDegree As Integer
    Private _ThornWihtHighestLoad As Integer
    ''' <summary>
    ''' Indices into the current result's CalcList of the entries with the most stirrups plus bars
    ''' on side 1 and side 2; -1 if they could not be determined.
    ''' </summary>
    Private _mostReinforcedThorn_Bt1 As Integer
    Private _mostReinforcedThorn_Bt2 As Integer

    ''' <summary>
    ''' One DataComposition per result, in the same order as _ResultList, so an index chosen here by
    ''' setBestSolution is used directly as selectedIndex.
    ''' </summary>
    Private _evaluationList As List(Of IDataComposition)

    Private _locDataComp As IDataComposition
    Private _locCurrentResult As ICalculationList

    Private _locPos As BELNONIAPosition
    Private _actGeometry As Geometry
    Private _comp As IComponentData

    'local vars for length checks
    Private _UJ_Length As Double

    Private locViewController As SellaVia.Common.IViewController
    Private mDesignCode As SellaVia.Common.IDesignCodeService

    ''' <summary>
    ''' Starts True; OnIsCalculated sets it False, so clear() discards results only once after each
    ''' calculation.
    ''' </summary>
    Dim _isCleared As Boolean = True

    'Status member
    Private _CalculationStatus As New CalculationStatus(True)

    Private _CalculationException As CalcException
    Private _calcMessage As CalcMessage

    Private _BelnoniaGuard As BELNONIA.Interfaces.IGuardService
    ''' <summary>
    ''' Measures the time between OnStarted and OnIsCalculated.
    ''' </summary>
    Private _sw As New Stopwatch
    ''' <summary>
    ''' Set by setHighestDegreeOfLoad from the maximum load degree; IsSuccessful also requires an OK
    ''' status.
    ''' </summary>
    Private _IsSuccessful As Boolean = False

#End Region

#Region "constructor, initizliation"
    'Constructors. Modul is always initiaulized with constructor
    Public Sub New()
        ' Any failure resolving the services, such as a missing view controller, is recorded
        ' through onError, so construction itself does not throw.
        Try
            mDesignCode = CType(Project.ApplicationServices.GetInstance().GetService(GetType(SellaVia.Common.IDesignCodeService)), SellaVia.Common.IDesignCodeService)

            locViewController = CType(Project.ApplicationServices.GetInstance().GetService(GetType(SellaVia.Common.IViewController)), SellaVia.Common.IViewController)
            locViewController.Attach(Me)

            _BelnoniaGuard = CType(Project.ApplicationServices.GetInstance().GetService(GetType(IGuardService)), IGuardService)


        Catch ex As Exception
            onError("New", ex)
        End Try
    End Sub

    'Initialization for each calculation random
    Public Sub Init() Implements ICalculation.Init
        Try
            _IsSuccessful = False
            _CalculationStatus.SetOK = True
            _CalculationStatus.ErrorList.Clear()

            ' Reads the model from the view controller again; a model that is not a
            ' BELNONIAPosition throws here and is recorded by onError.
            _locPos = CType(CType(Project.ApplicationServices.GetInstance().GetService(GetType(SellaVia.Common.IViewController)), SellaVia.Common.IViewController).Model, BELNONIAPosition)

            _Kernel = New CalcKernel1
            ' The kernel is initialised only when its own status is OK; otherwise its errors are
            ' copied and this status is marked not OK, so start() skips the kernel run.
            If _Kernel.status.IsOK = True Then
                CType(_Kernel, CalcKernel1).init(_locPos, _CalculationStatus.ErrorList)
                _evaluationList = New List(Of IDataComposition)
                _locCurrentResult = New CalculationList

                _actGeometry = _locPos.Geometry
                _UJ_Length = _actGeometry.UnitJoint.Length(SellaVia.Measurement.Linear.mm)
            Else
                readOutError(_Kernel.status.ErrorList)
            End If

        Catch ex As Exception
            onError("Init", ex)
        End Try
    End Sub

    'Init velues for each every Calculation-Result
    Public Sub initResultValues() Implements ICalculation.initResultValues
        Try

            ' Throws if _ResultList is Nothing or the index is out of range; the exception is
            ' recorded rather than rethrown.
            _locCurrentResult = _ResultList(_selected_index)
            setHighestDegreeOfLoad()
            setMostReinforcedThorn()
        Catch ex As Exception
            onError("initResultValues", ex)
        End Try
    End Sub

#End Region

#Region "Events"


    Public Event Started(ByVal sender As Object, ByVal e As System.EventArgs) Implements ICalculation.Started
    Protected Sub OnStarted()
        ' The stopwatch is restarted before listeners are told the run has begun.
        _sw.Reset() : _sw.Start()
        RaiseEvent Started(Me, EventArgs.Empty)
    End Sub

    Public Event IsCalculated(ByVal sender As Object, ByVal e As System.EventArgs) Implements ICalculation.IsCalculated
    Protected Sub OnIsCalculated()
        _sw.Stop()
        RaiseEvent IsCalculated(Me, EventArgs.Empty)
        ' Reset after the event is raised, so the next model change triggers clear().
        _isCleared = False
    End Sub

    Public Sub ModelPropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements SellaVia.Common.IView.ModelPropertyChanged
        If _isCleared = False Then
            clear()
        End If
    End Sub



    ''' <summary>
    ''' Empties the result and evaluation lists in place and replaces the status object, so a status
    ''' reference obtained earlier no longer reflects this object.
    ''' </summary>
    Private Sub clear() Implements ICalculation.clear
        If _isCleared = False Then
            If Not _ResultList Is Nothing Then _ResultList.Clear()
            If Not _evaluationList Is Nothing Then _evaluationList.Clear()

            _CalculationStatus = New CalculationStatus(False)

            _isCleared = True
            OnCleared()
        End If
    End Sub

    Public Event Cleared(ByVal sender As Object, ByVal e As System.EventArgs) Implements ICalculation.Cleared
    Protected Sub OnCleared()
        RaiseEvent Cleared(Me, EventArgs.Empty)
    End Sub

    Public Event selectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Implements ICalculation.selectedIndexChanged
    Protected Sub OnselectedIndexChanged()
        RaiseEvent selectedIndexChanged(Me, EventArgs.Empty)
    End Sub



    Public Event selectedThornChanged(ByVal sender As Object, ByVal e As System.EventArgs) Implements ICalculation.selectedThornChanged
    Protected Sub OnselectedThornChanged()
        RaiseEvent selectedThornChanged(Me, EventArgs.Empty)
    End Sub


#End Region

#Region "properties"


#Region "IView implementation"
    Public ReadOnly Property Name As String Implements ICalculation.Name
        Get
            ' Returns the runtime type name, so a subclass reports its own name.
            Return Me.GetType.Name
        End Get
    End Property

#End Region

    Public ReadOnly Property EvaluationList() As System.Collections.Generic.List(Of IDataComposition) Implements ICalculation.EvaluationList
        Get
            Return _evaluationList
        End Get
    End Property

    Public ReadOnly Property ResultList() As List(Of BELNONIA.Interfaces.ICalculationList) Implements ICalculation.ResultList
        Get
            Return _ResultList
        End Get
    End Property

    Public Property selectedIndex() As Integer Implements ICalculation.selectedIndex
        Get
            Return _selected_index
        End Get


        Set(ByVal value As Integer)
            If Not _ResultList Is Nothing Then
                If _ResultList.Count > value Then
                    _selected_index = value
                    _locCurrentResult = _ResultList(value)
                    initResultValues()

                    ' The second argument is True only when the selected result has exactly one
                    ' CalcList entry, and False otherwise.
                    _calcMessage = New CalcMessage
                    _calcMessage.ID = 1001
                    _calcMessage.Message = BelnoniaCalculationRessources.Only1DowelTwistingMomentsFromOtherComponentsMustBeIncluded
                    If _locCurrentResult.CalcList().Count = 1 Then
                        _CalculationStatus.StatusWarningListManager(_calcMessage, True)
                    Else
                        _CalculationStatus.StatusWarningListManager(_calcMessage, False)
                    End If

                    ' Warning 1038 is first passed with False, then with True only if the
                    ' highest-load entry's capacities are IResultValuesPL and report
                    ' Is_aDminUndercut.
                    _calcMessage = New CalcMessage
                    _calcMessage.ID = 1038
                    _calcMessage.Message = BelnoniaCalculationRessources.TheShearResistanceOfTheSlabWithoutShearReinforcement
                    _CalculationStatus.StatusWarningListManager(_calcMessage, False)
                    ' ThornWihtHighestLoad was just recomputed by initResultValues, so it indexes
                    ' the newly selected result.
                    With _locCurrentResult.CalcList.Item(ThornWihtHighestLoad)
                        If TypeOf (.detLoadCarryingCapacities) Is BELNONIA.Interfaces.IResultValuesPL Then
                            If CType(.detLoadCarryingCapacities, BELNONIA.Interfaces.IResultValuesPL).Is_aDminUndercut Then


                                _calcMessage = New CalcMessage
                                _calcMessage.ID = 1038
                                _calcMessage.Message = BelnoniaCalculationRessources.TheShearResistanceOfTheSlabWithoutShearReinforcement
                                _CalculationStatus.StatusWarningListManager(_calcMessage, True)
                            End If
                        End If

                    End With
                    OnselectedIndexChanged()
                Else
                    _CalculationException = New CalcException(141300, BelnoniaCalculationRessources.SelectedIndexHigherThenResultListCount)
                    _CalculationStatus.ErrorList.Add(_CalculationException)
                End If

            Else
                _CalculationException = New CalcException(141100, BelnoniaCalculationRessources.ResultListIsNothingCalculationSelectedIndex)
                _CalculationStatus.ErrorList.Add(_CalculationException)
            End If

        End Set
    End Property

    Public Property selectedThorn() As Integer Implements ICalculation.selectedThorn
        Get
            Return _selected_Thorn
        End Get
        Set(ByVal value As Integer)
            ' No range check; the event is raised on every assignment, even when the value is
            ' unchanged.
            _selected_Thorn = value
            OnselectedThornChanged()
        End Set
    End Property

    Public ReadOnly Property status() As ICalculationStatus Implements ICalculation.status
        Get
            Return _CalculationStatus
        End Get
    End Property

    Public ReadOnly Property ThornWihtHighestLoadDegree() As Integer Implements ICalculation.ThornWihtHighestLoadDegree
        Get
            Return _ThornWihtHighestLoadDegree

        End Get
    End Property




    Public ReadOnly Property ThornWihtHighestLoad() As Integer Implements ICalculation.ThornWihtHighestLoad
        Get
            Return _ThornWihtHighestLoad

        End Get
    End Property

    Public ReadOnly Property mostReinforcedThorn_Bt1() As Integer Implements ICalculation.mostReinforcedThorn_Bt1
        Get
            Return _mostReinforcedThorn_Bt1

        End Get
    End Property


    Public ReadOnly Property mostReinforcedThorn_Bt2() As Integer Implements ICalculation.mostReinforcedThorn_Bt2
        Get
            Return _mostReinforcedThorn_Bt2

        End Get
    End Property




#End Region


#Region "control methods"


    'Start-methode. 
    Public Sub start() Implements ICalculation.start

        ' Clears the lists of the current status object; clear() later swaps that object, and Init
        ' resets it again.
        _CalculationStatus.ErrorList.Clear()
        _CalculationStatus.InformationList.Clear()
        _CalculationStatus.WarningsList.Clear()

        ' Set to Nothing before the guard check, so a blocked run leaves no results.
        _ResultList = Nothing
        If Not _evaluationList Is Nothing Then
            _evaluationList.Clear()
        End If

        ' Guard entries with an ID below 2000 block the run; each one becomes an error with code
        ' 07. Entries with an ID of 2000 or more are ignored here.
        If _BelnoniaGuard.GuardInfoList.Count > 0 Then 'is any data uncomplete
            Dim any_Errors As Boolean = False
            For i = 0 To _BelnoniaGuard.GuardInfoList.Count - 1
                If _BelnoniaGuard.GuardInfoList(i).ID < 2000 Then
                    any_Errors = True
                    _CalculationStatus.ErrorList.Add(New CalcException(07, _BelnoniaGuard.GuardInfoList(i).Message))
                End If
            Next
            If any_Errors Then
                onExpError("Calculation", (New CalcException(07, BelnoniaCalculationRessources.EntriesAreNotSuitableForACalculation)))
                ' IsCalculated is still raised so listeners finish even though nothing was
                ' calculated.
                OnIsCalculated()
                Exit Sub ' do nothing
            End If
        End If
        ' clear() must run before Init(), because it replaces the status with a not-OK one that
        ' Init then resets to OK.
        clear()


        OnStarted()
        Try
            Init()
            'Start calculation if status is ok 
            If _CalculationStatus.IsOK = True Then

                ' All strategies are disabled, then one is enabled by mode. Half-automatic uses 3
                ' for optimal utilisation and 0 for even distribution. Automatic uses 3 and 1.
                ' Manual uses 2. Other mode values enable none.
                For i = 0 To _Kernel.StrategyList.Count - 1
                    _Kernel.StrategyList.Item(i).useable = False

                Next
                'Start calculation switch CalculationMode
                Select Case _locPos.GeneralStatements.CalculatinMode
                    Case GeneralStatements.CalculationModeType.halfautomatic


                        Select Case _locPos.GeneralStatements.OptimationMode
                            Case GeneralStatements.OptimationType.optimalExtentOfUtilization
                                _Kernel.StrategyList.Item(3).useable = True
                            Case GeneralStatements.OptimationType.distributeEvenly

                                _Kernel.StrategyList.Item(0).useable = True
                        End Select


                    Case GeneralStatements.CalculationModeType.automatic
                        Select Case _locPos.GeneralStatements.OptimationMode
                            Case GeneralStatements.OptimationType.optimalExtentOfUtilization

                                _Kernel.StrategyList.Item(3).useable = True
                            Case GeneralStatements.OptimationType.distributeEvenly
                                _Kernel.StrategyList.Item(1).useable = True

                        End Select

                    Case GeneralStatements.CalculationModeType.manual

                        _Kernel.StrategyList.Item(2).useable = True

                End Select
                _Kernel.Start()
                ' Taken before the kernel status check, so the results are kept even when the
                ' kernel reports errors.
                _ResultList = _Kernel.ResultList

                If Not _Kernel.status.IsOK Then
                    readOutError(_Kernel.status.ErrorList)
                    OnIsCalculated()
                    Exit Sub
                End If
            End If

            ' Also reached when Init left the status not OK; the kernel was not run, so
            ' _ResultList is still Nothing.
            If _ResultList Is Nothing OrElse _ResultList.Count < 1 Then
                OnIsCalculated()
                Exit Sub
            End If
            ' A DataComposition with errors is still added, so the evaluation list stays
            ' index-aligned with the result list.
            For i = 0 To _ResultList.Count - 1
                _locDataComp = New DataComposition(_ResultList.Item(i), _UJ_Length)

                _evaluationList.Add(_locDataComp)
                If _locDataComp.DataCompsitionStatus.IsOK = False Then
                    readOutError(_locDataComp.DataCompsitionStatus.ErrorList)
                End If
            Next

            ' The status after evaluation is captured here and written back after selection, which
            ' overrides any SetOK change made while selecting.
            Dim evaluationsOK As Boolean = _CalculationStatus.IsOK
            'entweder beste Lösung wählen, oder vorbelegte Lösung anzeigen
            If _locPos.Results.ThrustThornList.Count = 0 Then
                setBestSolution()
                _locCurrentResult = _ResultList.Item(selectedIndex)

                setHighestDegreeOfLoad()
                setMostReinforcedThorn()


                _CalculationStatus.SetOK = evaluationsOK
            Else
                setChoosedSolution()
                ' -1 remains when no result's first thorn matches the preselected designation, so
                ' the best solution is used instead.
                If _selected_index < 0 Then 'not finding the selected thorn in the _ResultList
                    setBestSolution()
                    _locCurrentResult = _ResultList.Item(selectedIndex)

                    setHighestDegreeOfLoad()
                    setMostReinforcedThorn()

                    _CalculationStatus.SetOK = evaluationsOK
                End If
            End If

            OnIsCalculated()
        Catch ex As Exception
            onError("Start", ex)
            OnIsCalculated()
        End Try

    End Sub

    Private Sub setChoosedSolution()
        ' Reset to -1 so a failed match is detectable by start().
        _selected_index = -1
        _selected_Thorn = -1
        _mostReinforcedThorn_Bt1 = -1
        _ThornWihtHighestLoadDegree = -1
        If Not _evaluationList Is Nothing Then
            If Not _locPos.Results.ThrustThornList Is Nothing Then
                If Not _locPos.Results.ThrustThornList.Count = 0 Then
                    ' With a single evaluation it is selected without comparing names.
                    If _evaluationList.Count = 1 Then
                        selectedIndex = 0
                    Else
                        ' Only the first preselected designation is compared, against the th_name
                        ' of each result's first CalcList entry. The loop does not stop, so the
                        ' last match wins.
                        Dim ThornName As String = _locPos.Results.ThrustThornList.Item(0).Designation

                        For i = 0 To _ResultList.Count - 1
                            If _ResultList.Item(i).CalcList.Item(0).th_name = ThornName Then
                                selectedIndex = i
                            End If
                        Next
                    End If

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Prefers the cheapest result with a load degree of at most 1.0, taking the later one on equal
    ''' cost. If none qualifies, it takes the lowest load degree. Example with (cost, degree) pairs
    ''' 0:(5,1.2), 1:(7,0.9), 2:(6,0.95): i=0 sets low_pos2=0; i=1 sets low_pos1=1 and cost 7; i=2
    ''' has 7&gt;=6, so low_pos1=2 and index 2 is selected.
    ''' </summary>
    Private Sub setBestSolution()
        Try
            Dim low_pos1 As Integer = -1
            Dim low_pos2 As Integer = -1

            Dim low_cost As Double
            Dim low_Load_Degree As Double


            For i = 0 To _evaluationList.Count - 1
                ' Both minima start from item 0, so item 0 always fills one of the two positions
                ' and a non-empty list always yields a selection.
                If i = 0 Then
                    low_cost = _evaluationList.Item(i).cost_index
                    low_Load_Degree = _evaluationList.Item(i).Load_degree_max
                End If
                If _evaluationList.Item(i).Load_degree_max <= 1.0 Then
                    If low_pos1 < 0 OrElse low_cost >= _evaluationList.Item(i).cost_index Then
                        low_pos1 = i
                        low_cost = _evaluationList.Item(i).cost_index
                    End If
                Else
                    If low_Load_Degree >= _evaluationList.Item(i).Load_degree_max Then
                        low_pos2 = i
                        low_Load_Degree = _evaluationList.Item(i).Load_degree_max
                    End If


                End If

            Next
            ' A feasible result wins over any over-utilised one. Assigning through the property
            ' runs the setter's checks and warnings.
            If low_pos1 >= 0 Then
                selectedIndex = low_pos1
            ElseIf low_pos2 >= 0 Then
                selectedIndex = low_pos2
            End If
        Catch ex As Exception
            onError("setBestSolution", ex)
        End Try

    End Sub

    ''' <summary>
    ''' For each side it sums stirrupList and barList counts per CalcList entry and keeps the
    ''' largest, with ties going to the later entry because of &lt;=. Example: side-1 sums 3, 5, 5
    ''' give index 2. An empty CalcList throws at Item(0); the error is recorded and both indices
    ''' stay -1.
    ''' </summary>
    Private Sub setMostReinforcedThorn()

        Try
            Dim max_StirrList_Bt1 As Integer = -1
            Dim max_FreeStirrList_Bt1 As Integer = -1
            Dim max_StirrList_Bt2 As Integer = -1
            Dim max_FreeStirrList_Bt2 As Integer = -1

            Dim max_OblicList_Bt1 As Integer = -1
            Dim max_OblicList_Bt2 As Integer = -1



            _mostReinforcedThorn_Bt1 = -1 : _mostReinforcedThorn_Bt2 = -1
            max_StirrList_Bt1 = 0 : max_StirrList_Bt2 = 0
            max_FreeStirrList_Bt1 = _locCurrentResult.CalcList.Item(max_StirrList_Bt1).CompValues1.stirrupList.Count
            max_FreeStirrList_Bt2 = _locCurrentResult.CalcList.Item(max_StirrList_Bt2).CompValues2.stirrupList.Count
            max_OblicList_Bt1 = _locCurrentResult.CalcList.Item(max_StirrList_Bt1).CompValues1.barList.Count
            max_OblicList_Bt2 = _locCurrentResult.CalcList.Item(max_StirrList_Bt2).CompValues2.barList.Count
            Dim max_comb1 As Integer = max_FreeStirrList_Bt1 + max_OblicList_Bt1
            Dim max_comb2 As Integer = max_FreeStirrList_Bt2 + max_OblicList_Bt2
            For i = 1 To _locCurrentResult.CalcList.Count - 1
                max_FreeStirrList_Bt1 = _locCurrentResult.CalcList.Item(i).CompValues1.stirrupList.Count
                max_OblicList_Bt1 = _locCurrentResult.CalcList.Item(i).CompValues1.barList.Count
                If max_comb1 <= max_FreeStirrList_Bt1 + max_OblicList_Bt1 Then
                    max_comb1 = max_FreeStirrList_Bt1 + max_OblicList_Bt1
                    max_StirrList_Bt1 = i
                End If


                max_FreeStirrList_Bt2 = _locCurrentResult.CalcList.Item(i).CompValues2.stirrupList.Count
                max_OblicList_Bt2 = _locCurrentResult.CalcList.Item(i).CompValues2.barList.Count
                If max_comb2 <= max_FreeStirrList_Bt2 + max_OblicList_Bt2 Then
                    max_comb2 = max_FreeStirrList_Bt2 + max_OblicList_Bt2
                    max_StirrList_Bt2 = i
                End If
            Next
            _mostReinforcedThorn_Bt1 = max_StirrList_Bt1
            _mostReinforcedThorn_Bt2 = max_StirrList_Bt2


            max_FreeStirrList_Bt1 = _locCurrentResult.CalcList.Item(max_StirrList_Bt1).CompValues1.stirrupList.Count
            max_FreeStirrList_Bt2 = _locCurrentResult.CalcList.Item(max_StirrList_Bt2).CompValues2.stirrupList.Count

        Catch ex As Exception
            onError("setMostReinforcedThorn", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Load degree per entry is the absolute ratio V_existing / Vrd_trag. Example: 40 kN over 50
    ''' gives 0.8 and 60 kN over 100 gives 0.6, so the highest degree is at index 0 and the highest
    ''' load at index 1.
    ''' </summary>
    Private Sub setHighestDegreeOfLoad()
        Try


            ' determine the highest Load-Degree of the components 
            Dim temp As Double
            Dim max_Load_Degree As Double
            Dim high_pos As Integer
            Dim high_pos_Load As Integer
            Dim max_Load As Double
            For i = 0 To _locCurrentResult.CalcList.Count - 1
                Dim temp1 As Pointload = _locCurrentResult.CalcList.Item(i).Vrd_trag
                Dim temp2 As Pointload = _locCurrentResult.CalcList.Item(i).V_existing

                temp = Math.Abs(temp2 / temp1)

                If i = 0 Then
                    max_Load_Degree = temp
                    high_pos = i
                    high_pos_Load = i
                    max_Load = temp2.Value(Pointload.kN)
                Else
                    ' Strict comparison, so equal values keep the earlier entry.
                    If temp > max_Load_Degree Then
                        max_Load_Degree = temp
                        high_pos = i
                    End If
                    ' Compares signed kN values, not absolute ones as the degree does.
                    If temp2.Value(Pointload.kN) > max_Load Then
                        max_Load = temp2.Value(Pointload.kN)
                        high_pos_Load = i
                    End If
                End If
            Next

            ' The thorn is assigned only when different, so selectedThornChanged fires only on a
            ' real change.
            If selectedThorn <> high_pos_Load Then
                selectedThorn = high_pos_Load 'else _locPos.Results.List.selIndex will be resetted  to 0 during OnThorIndexchange()
            End If
            If Me._ThornWihtHighestLoadDegree <> high_pos Then
                _ThornWihtHighestLoadDegree = high_pos 'else _locPos.Results.List.selIndex will be resetted  to 0 during OnThorIndexchange()
            End If
            If Me._ThornWihtHighestLoad <> high_pos_Load Then
                _ThornWihtHighestLoad = high_pos_Load 'else _locPos.Results.List.selIndex will be resetted  to 0 during OnThorIndexchange()
            End If
            ' The small tolerance above 1.0 counts a degree of, for example, 1.00005 as
            ' successful.
            _IsSuccessful = max_Load_Degree < 1.0001

        Catch ex As CalcException
            _CalculationException = New CalcException(171600, "Error while setHighestDegreeOfLoad(Calculation)", ex)
            _CalculationStatus.ErrorList.Add(_CalculationException)


        Catch ex As Exception
            _CalculationException = New CalcException(171600, "Error while setHighestDegreeOfLoad(Calculation)", ex)
            _CalculationStatus.ErrorList.Add(_CalculationException)
        End Try

    End Sub


#End Region

#Region "Error handling"

    ''' <summary>
    ''' Formats the resource text with the exception message and the method name, logs it as code
    ''' 114400 and marks the status not OK.
    ''' </summary>
    Private Sub onError(ByVal errStr As String, ByVal ex As Exception)
        Dim temp As String = String.Format(BelnoniaCalculationRessources.UnexpectedErrorInCalculation, ex.Message, errStr)

        _CalculationStatus.ErrorList.Add(New CalcException(114400, temp, ex))
        _CalculationStatus.SetOK = False

    End Sub

    ''' <summary>
    ''' Uses the plain form "message(method)" instead of the resource template.
    ''' </summary>
    Private Sub onExpError(ByVal errStr As String, ByVal ex As Exception)
        Dim temp As String = String.Format("{0}({1})", ex.Message, errStr)

        _CalculationStatus.ErrorList.Add(New CalcException(114400, temp, ex))
        _CalculationStatus.SetOK = False

    End Sub

    ''' <summary>
    ''' Copies each exception into this status and marks it not OK, even when the list is empty.
    ''' </summary>
    Private Sub readOutError(ByVal ErrorList As List(Of CalcException))

        For i = 0 To ErrorList.Count - 1
            _CalculationStatus.ErrorList.Add(ErrorList.Item(i))

        Next

        _CalculationStatus.SetOK = False
    End Sub


    Public ReadOnly Property IsSuccessful() As Boolean Implements ICalculation.IsSuccessful
        Get
            ' True only when the load degree check passed and the status is OK.
            Return _IsSuccessful And _CalculationStatus.IsOK
        End Get

    End Property

#End Region

End Class

Public Class ErrorProviderFactory
    Implements SellaVia.Common.IServiceFactory

    Public Function CreateService() As SellaVia.Common.IService Implements SellaVia.Common.IServiceFactory.CreateService
        ' Each call returns a new ErrorProvider.
        Return New ErrorProvider
    End Function
End Class
