' Runs the proof for the calculation objects of a list. Each init overload first validates the
' list and component data through initMain. It then either walks every object or handles one
' index, and for each object builds thorn data for both components. ResultValuesFactory computes
' result values from that data, and the values are stored back into each object's component
' results. Failures are added to _ProofErrorList and mark status as not OK instead of leaving the
' class.
Imports SellaVia.Measurement
Imports BELNONIA.Interfaces
Imports BELNONIA.DetCalcValue
Imports BELNONIA.Project

Imports SellaVia.TestWriter.Contracts
Public Class Proof
    Implements IProof

    Private _combinationData As IComponentData
    Private _Result1 As ResultValuesDIN
    Private _Result2 As ResultValuesDIN
    Private _locCalcList As BELNONIA.Interfaces.ICalculationList
    Private _UJ_length As Double
    Private _errstr As String
    Private _ProofException As CalcException
    Private _ProofErrorList As List(Of CalcException)
    Private _ProofStatus As New CalculationStatus(True)
    Private _ResultValuesFactory As New ResultValuesFactory
    Private m_Reporting As IReportingService

    Public Sub New()
        _ProofStatus = New CalculationStatus(True)
        ' _ProofErrorList is the status object's own list, so every error added later can be read
        ' through status.
        _ProofErrorList = _ProofStatus.ErrorList
        m_Reporting = CType(ApplicationServices.GetInstance.GetService(GetType(IReportingService)), IReportingService)
    End Sub
    ''' <summary>
    ''' Clears errors from a previous run and resets _combinationData, so a reused Proof does not
    ''' carry over old component data.
    ''' </summary>
    Private Sub initMain(calcList As ICalculationList, comp As IComponentData)
        _ProofErrorList.Clear()
        _combinationData = Nothing
        If calcList Is Nothing Then
            _ProofErrorList.Add(New CalcException(999999, My.Resources.BelnoniaCalculationRessources.CalculationListIsEmptyProofInit))
            _ProofStatus.SetOk = False
            Return
        End If
        ' Stored before the component checks, so CalcList exposes the list even when the component
        ' data is rejected.
        _locCalcList = calcList

        If comp Is Nothing Then
            _ProofErrorList.Add(New CalcException(999999, My.Resources.BelnoniaCalculationRessources.Component1IsEmptyProofInit))
            _ProofStatus.SetOk = False
            Return
        End If
        ' Component errors are copied with code 143120. _combinationData is then left cleared.
        If comp.status.IsOK = False Then
            For i = 0 To comp.status.ErrorList.Count - 1
                _errstr = String.Format(My.Resources.BelnoniaCalculationRessources.ErrorInComponentData0, comp.status.ErrorList(i).Message)
                _ProofErrorList.Add(New CalcException(143120, _errstr))
            Next
            _ProofStatus.SetOk = False
            Return
        End If
        _combinationData = comp
    End Sub

    ''' <summary>
    ''' Proves every calculation object in the list.
    ''' </summary>
    Public Sub init(CountryID As String, calcList As BELNONIA.Interfaces.ICalculationList, comp As BELNONIA.Interfaces.IComponentData)
        initMain(calcList, comp)
        GetResult(CountryID)
    End Sub

    ''' <summary>
    ''' Proves only the object at proofThornIndex. With 3 objects the valid indices are 0 to 2, and
    ''' an index of 3 marks status as not OK without adding an error entry.
    ''' </summary>
    Public Sub init(CountryID As String, calcList As ICalculationList, comp As IComponentData, proofThornIndex As Integer)
        initMain(calcList, comp)
        ' initMain has already recorded the missing list, and returning here avoids reading
        ' _locCalcList.
        If calcList Is Nothing Then Return
        If proofThornIndex < 0 Or proofThornIndex > _locCalcList.CalcList.Count - 1 Then
            _ProofStatus.SetOk = False
            Return
        End If
        detResultsAtThorn(CountryID, _locCalcList.CalcList.Item(proofThornIndex), proofThornIndex)
    End Sub

#Region "Get Result Values"
    ''' <summary>
    ''' detResultsAtThorn handles its own failures, so one bad object does not stop the loop. This
    ''' handler covers failures in the loop itself, such as writing the report header, and then
    ''' skips the remaining objects.
    ''' </summary>
    Private Sub GetResult(CountryID As String)
        Try
            For i1 = 0 To _locCalcList.CalcList.Count - 1
                Reporting.WriteLine("-----------------------------------------")
                Reporting.WriteLine($"Dorn{i1}:{_locCalcList.CalcList.Item(i1).th_name}")
                Reporting.WriteLine("-----------------------------------------")
                Reporting.WriteLine("")
                detResultsAtThorn(CountryID, _locCalcList.CalcList.Item(i1), i1)
            Next
        Catch Ex As Exception
            _errstr = String.Format(My.Resources.BelnoniaCalculationRessources.ErrorInProofGetResult0, Ex.Message)
            _ProofErrorList.Add(New CalcException(999999, _errstr, Ex))
            _ProofStatus.SetOk = False
        End Try
    End Sub

    Private Sub detResultsAtThorn(CountryID As String, CalcObj As ICalculationObject, i As Integer)
        Try
            Dim Res1 As IResultValues
            Dim Res2 As IResultValues

            ' The data are crossed: the thorn data flagged True gets component 2's height and
            ' feeds component 2's results, while the False one gets component 1's height and feeds
            ' component 1's.
            Dim locThorn1Values As IThornData = New ThornData(True, _combinationData.CompValues2.h, CalcObj)
            Dim locThorn2Values As IThornData = New ThornData(False, _combinationData.CompValues1.h, CalcObj)

            ' If either thorn data fails, this object stops before either component gets result
            ' values.
            If locThorn1Values.status.IsOK = False Then
                Me._errstr = "Proof: " & CalcObj.th_name & " failed in Component 1: No thornData"
                _ProofErrorList.Add(New CalcException(115000, _errstr))
                _ProofStatus.SetOk = False
                Return
            End If
            If locThorn2Values.status.IsOK = False Then
                Me._errstr = "Proof: " & CalcObj.th_name & " failed in Component 2: No thornData"
                _ProofErrorList.Add(New CalcException(115000, _errstr))
                _ProofStatus.SetOk = False
                Return
            End If

            ' CompValues1 must hold a ComponentResult; any other type makes the cast throw, and
            ' the handler below records it.
            Dim lResult1 As ComponentResult = CType(CalcObj.CompValues1, ComponentResult)
            Reporting.WriteLine("Resulte im Bauteil 1")
            ' The final argument is the component number, 1 here and 2 for the second call.
            Res1 = Me._ResultValuesFactory.GetResultValues(CountryID, _combinationData, _combinationData.CompValues1, locThorn2Values, CalcObj, 1)
            lResult1.resultvalues = Res1
            CalcObj.CompValues1 = lResult1

            Dim lResult2 As ComponentResult = CType(CalcObj.CompValues2, ComponentResult)
            Reporting.WriteLine("Resulte im Bauteil 2")
            Res2 = Me._ResultValuesFactory.GetResultValues(CountryID, _combinationData, _combinationData.CompValues2, locThorn1Values, CalcObj, 2)
            lResult2.resultvalues = Res2
            CalcObj.CompValues2 = lResult2

        Catch ex As Exception
            ' Any failure for this object is recorded with code 115000, its thorn name and its X
            ' position, and GetResult then goes on with the next object.
            _ProofException = New CalcException(115000, $"Error While getMinVrdtrag for {CalcObj.th_name} at {CalcObj.th_pl_X_dir}: {ex.Message}")
            _ProofErrorList.Add(_ProofException)

            _ProofStatus.SetOk = False
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' List of Calculation Objects
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property CalcList As ICalculationList Implements IProof.CalcList
        Get
            Return _locCalcList
        End Get
    End Property
    Public ReadOnly Property status As ICalculationStatus Implements IProof.status
        Get
            Return _ProofStatus
        End Get
    End Property

    Protected ReadOnly Property Reporting As IReportingService
        Get
            Return m_Reporting
        End Get
    End Property

End Class
