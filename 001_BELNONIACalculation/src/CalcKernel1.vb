' Runs every usable layout strategy against one position and collects each strategy's accepted or
' best result. The constructor builds a fixed list of four strategies and fetches the design code
' service. init binds a position, its geometry and an error list, and builds a CalcManager that
' shares this kernel's result list, so results the manager adds show up in ResultList. Start then
' passes each usable strategy and thorn designation to InitStrategy and, on success, runs
' CalcManager.Start. Errors from every stage go into one list, and the status turns false only
' while no result exists. init must run before Start.
Imports BELNONIA.Interfaces
Imports SellaVia.Common
Imports BELNONIA.DetCalcValue
Imports BELNONIA.Project
Imports SellaVia.Measurement
Public Class CalcKernel1
    Implements ICalcKernel
    Private _MyCalcManager As CalcManager
    Private _locCalcList As ICalculationList = Nothing
    ''' <summary>
    ''' Handed to CalcManager as the same list object, which appends accepted results to it; Start
    ''' clears it at the beginning of each run, so results of earlier runs are dropped.
    ''' </summary>
    Private _ResultList As New List(Of ICalculationList)
    Private _DesignCode As IDesignCodeService
    Private _StrategyList As List(Of IStrategy)
    ''' <summary>
    ''' Nonzero means the manual strategy already failed and was logged, so later manual attempts
    ''' return False without logging again; the other strategies and the end of Start reset it to 0.
    ''' </summary>
    Private _StratCount As Integer = 0
    Private _locPos As BELNONIAPosition
    Private _geometry As Geometry
    Private _TTList As ThrustThorn
    ''' <summary>
    ''' Designation of a user-defined thorn; when not empty, Start uses it instead of walking the
    ''' design code's thorn list.
    ''' </summary>
    Private _th_name As String = ""
    Private _UJ_Length As Double
    Private _CalcKernelException As CalcException
    Private _locErrorList As List(Of CalcException)
    Private _KernelStatus As New DetCalcValue.CalculationStatus(True)
    Public Sub New()
        ' The status object's own error list receives errors raised before init; init replaces it
        ' with the caller's list, and later errors go there instead.
        _locErrorList = _KernelStatus.ErrorList
        Try
            _StrategyList = New List(Of IStrategy)
            fillStrategieList()
            _DesignCode = ApplicationServices.GetInstance().GetService(GetType(IDesignCodeService))
        Catch ex As Exception
            onError("new", ex)
        End Try
    End Sub

    Private Sub fillStrategieList()
        Try
            ' The order of additions is the order Start tries the strategies in; InitStrategy
            ' dispatches on the concrete type, and any type without a branch there is refused with
            ' error 172100.
            Dim locStr As StrategyBaseComp = New Str1_FirmEdge
            _StrategyList.Add(locStr)
            locStr = StrategyEvenDistFactory.GetEvenDistStrategie()
            _StrategyList.Add(locStr)
            locStr = New str3_ThornManual
            _StrategyList.Add(locStr)
            locStr = StrategyOptimizeFactory.GetOptimizeStrategie
            _StrategyList.Add(locStr)
        Catch ex As Exception
            onError("fillStrategyList", ex)
        End Try
    End Sub
    Public Sub init(Position As BELNONIAPosition, ErrorList As List(Of CalcException))
        ' A Nothing position leaves the kernel unchanged, including the error list chosen in the
        ' constructor.
        If Position IsNot Nothing Then
            _locPos = Position
            _locErrorList = ErrorList
            Try
                _geometry = Position.Geometry
                _th_name = _geometry.BounderyConditions.UserDefinedThorn.Designation
                _UJ_Length = _geometry.UnitJoint.Length(Linear.mm)
                ' The manager's constructor reports missing loads, geometry or unit joint through
                ' its status instead of throwing, hence the IsOK check before configuring it.
                _MyCalcManager = New CalcManager(Position.Loads, _ResultList, _geometry)
                If _MyCalcManager.Status.IsOK Then
                    ' The strategy is left empty because Start assigns one per pass; the StaticCal
                    ' and Proof set here are replaced by new instances inside CalcManager.Start on
                    ' every search step.
                    _MyCalcManager.GeoStrategie = Nothing
                    _MyCalcManager.StaticCalc = New StaticCal
                    _MyCalcManager.Proof = New Proof
                Else
                    readoutError()
                End If
            Catch ex As Exception
                onError("init", ex)
            End Try
        End If
    End Sub

    Private Sub Start() Implements ICalcKernel.Start
        Try
            Dim code As DesignCode = _DesignCode.Code
            _ResultList.Clear()
            Dim th_str As String
            For j = 0 To _StrategyList.Count - 1
                If _StrategyList(j).useable Then
                    _MyCalcManager.GeoStrategie = _StrategyList(j)
                    ' Walks the design code's thorn list from index Count-2 down to 0 in steps of
                    ' two; with Count 6 that is indices 4, 2 and 0, so the loop by itself visits
                    ' only even indices.
                    For i = code.ThornList.Count - 2 To 0 Step -2
                        'wird ein Strategy_Manual ausgeführt wird die i-Schleife über alle UTs gemacht und der Dimensionierfaktor i immer =1 gesetzt.
                        ' Es werden also nur Berechnungen eines UT durchgeführt muss über alle UTs durchiteriert werden. 
                        If TypeOf _StrategyList(j) Is str3_ThornManual Then
                            ' Setting i to 1 makes the next Step -2 bring it to -1, so the loop
                            ' ends after this one pass; with no user designation the manual
                            ' strategy then reads ThornList(1).
                            i = (1)
                        End If
                        If _th_name = "" Then
                            th_str = code.ThornList(i)
                        Else
                            th_str = _th_name
                            ' The same trick runs a user-defined designation once per strategy
                            ' instead of once per thorn list entry.
                            i = (1)
                        End If
                        If InitStrategy(_MyCalcManager.GeoStrategie, th_str) Then
                            _MyCalcManager.Start()
                            If _MyCalcManager.Status.IsOK Then
                                ' A later successful pass sets the status back to OK even if
                                ' earlier passes failed.
                                _KernelStatus.SetOk() = True
                            Else
                                readoutError()
                            End If
                        Else
                            ' A refused strategy only affects the status while no strategy has
                            ' produced a result yet.
                            If _ResultList.Count < 1 Then
                                _KernelStatus.SetOk() = False
                            End If
                        End If
                    Next i
                End If
            Next j
            ' Reset so the next Start can report manual strategy problems again.
            _StratCount = 0
            If _ResultList.Count > 0 Then
                Analysis()
            End If
        Catch ex As Exception
            onError("Start", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Initializes a strategy for one thorn designation and returns whether the manager may run it.
    ''' The three designation-based strategies are judged by their StrategyErrorList after init. The
    ''' manual strategy is initialized from the geometry's thrust thorn list, logs its own errors
    ''' under 115000, 113300 or 113100, and returns before the shared check below.
    ''' </summary>
    Private Function InitStrategy(Strategy As IStrategy, th_name As String) As Boolean
        Dim comp1 As Component = _geometry.Component1
        Dim comp2 As Component = _geometry.Component2
        Dim errlist As New List(Of CalcException)
        If TypeOf (Strategy) Is Str1_FirmEdge Then
            Dim str1 As Str1_FirmEdge = Strategy
            str1.init(_locPos, th_name)
            errlist = str1.StrategyErrorList
            _StratCount = 0
        ElseIf TypeOf (Strategy) Is Str2_EvenDist Then
            Dim str2 As Str2_EvenDist = Strategy
            str2.init(_locPos, th_name)
            errlist = str2.StrategyErrorList
            _StratCount = 0
        ElseIf TypeOf (Strategy) Is str3_ThornManual Then
            ' A nonzero count means an earlier manual attempt already failed and was logged, so
            ' this attempt is refused without a new error.
            If _StratCount = 0 Then
                If _geometry.BounderyConditions.ThrustThornList IsNot Nothing Then
                    If _geometry.BounderyConditions.ThrustThornList.Count >= 1 Then
                        Dim str3 As str3_ThornManual = Strategy
                        str3.init(_geometry.BounderyConditions.ThrustThornList, _locPos)
                        errlist = str3.StrategyErrorList
                        If errlist.Count > 0 Then
                            Dim err As String = String.Empty
                            For index = 0 To errlist.Count - 1
                                ' Messages are joined without separators into one 115000
                                ' exception.
                                err += errlist(index).Message
                            Next
                            _CalcKernelException = New CalcException(115000, err)
                            _locErrorList.Add(_CalcKernelException)
                            _StratCount += 1
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        _CalcKernelException = New CalcException(113300, My.Resources.BelnoniaCalculationRessources.ThrustThornListIsEmpty)
                        _locErrorList.Add(_CalcKernelException)
                        _StratCount += 1
                        Return False
                    End If
                Else
                    'Exception Nothing was found
                    _CalcKernelException = New CalcException(113100, My.Resources.BelnoniaCalculationRessources.ThrustThornListIsNothing)
                    _locErrorList.Add(_CalcKernelException)
                    _StratCount += 1
                    Return False
                End If
            Else
                Return False
            End If
        ElseIf TypeOf (Strategy) Is Str4_Optimize Then
            Dim str4 As Str4_Optimize = Strategy
            str4.init(_locPos, th_name)
            errlist = str4.StrategyErrorList
            _StratCount = 0
        Else
            _CalcKernelException = New CalcException(172100, My.Resources.BelnoniaCalculationRessources.NoStrategyUseable)
            _locErrorList.Add(_CalcKernelException)
            Return False
        End If
        _CalcKernelException = Nothing
        Dim strErr As String
        If errlist.Count > 0 Then
            ' The message is the Failed resource filled with the designation, followed by every
            ' strategy error message.
            strErr = String.Format(My.Resources.BelnoniaCalculationRessources.Failed, th_name)
            For i = 0 To errlist.Count - 1
                strErr += errlist(i).Message
            Next
            _CalcKernelException = New CalcException(115000, strErr)
            _locErrorList.Add(_CalcKernelException)
            Return False
        Else
            Return True
        End If
    End Function
    Private Sub Analysis()
    End Sub
    Public ReadOnly Property ResultList As List(Of ICalculationList) Implements ICalcKernel.ResultList
        Get
            Return _ResultList
        End Get
    End Property

    Public ReadOnly Property StrategyList As List(Of IStrategy) Implements ICalcKernel.StrategyList
        Get
            Return _StrategyList
        End Get
    End Property

    Public ReadOnly Property status As ICalculationStatus Implements ICalcKernel.status
        Get
            Return _KernelStatus
        End Get
    End Property
    ''' <summary>
    ''' Wraps an unexpected exception in a 114400 exception naming the stage given in errStr, and
    ''' marks the kernel not OK whatever results already exist.
    ''' </summary>
    Private Sub onError(errStr As String, ex As Exception)
        Dim str As String = String.Format(My.Resources.BelnoniaCalculationRessources.UnexpectedErrorInCalcKernel, ex.Message, errStr)
        _locErrorList.Add(New CalcException(114400, str, ex))
        _KernelStatus.SetOk() = False
    End Sub
    ''' <summary>
    ''' Copies all manager errors into the kernel's error list; the status only turns false when no
    ''' result has been collected yet, so one strategy's failure does not hide another strategy's
    ''' result.
    ''' </summary>
    Private Sub readoutError()
        If _ResultList.Count < 1 Then
            _KernelStatus.SetOk() = False
        End If
        For i = 0 To _MyCalcManager.Status.ErrorList.Count - 1
            _locErrorList.Add(_MyCalcManager.Status.ErrorList(i))
        Next
    End Sub
End Class
