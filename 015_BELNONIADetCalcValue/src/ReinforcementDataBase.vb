Imports SellaVia.Measurement
Imports BELNONIA.Interfaces
Imports BELNONIA.Data
Imports BELNONIA.DetCalcValuePL
Imports BELNONIA.Project

''' <remarks>Reinforcement Data base class</remarks>
Public MustInherit Class ReinforcementDataBase
    Implements IReinforcementData


    Private _CountryID As String
    Protected _CalcObj As ICalculationObject
    Protected _th_name As String
    Protected _th_b_Platte As Double
    Protected _th_h_platte As Double
    Protected _thorn As IThornData

    ''' <summary>
    ''' Existing load action
    ''' </summary>
    ''' <remarks></remarks>
    Protected _V_ex As Double


    Protected _Vrd_c_List As New List(Of Double)
    ''' <summary>
    ''' comp value, contains detail about concrete strength, cover thickness,
    ''' height, inflstion values etc.
    ''' </summary>
    ''' <remarks></remarks>
    Protected _comp As [Component]
    Protected _compVal As IComponentValues

    ''' <summary>
    ''' Component height from bottom to top
    ''' </summary>
    ''' <remarks></remarks>
    Protected _comp_h As Double

    ''' <summary>
    ''' Component web depth from bottom to top
    ''' </summary>
    ''' <remarks></remarks>
    Protected _comp_iw_l As Double
    Protected _comp_iw_r As Double

    ''' <summary>
    ''' Width of component
    ''' </summary>
    ''' <remarks></remarks>
    Protected _comp_id As Double

    ''' <summary>
    ''' Nominal axis distance top
    ''' </summary>
    ''' <remarks></remarks>
    Protected _infl_depth As Double

    ''' <summary>
    ''' Nominal concrete covering from steel surface to outer concrete surface in mm
    ''' at the top of the beam
    ''' </summary>
    ''' <remarks></remarks>
    Protected _comp_cnom_f As Double

    ''' <summary>
    ''' Nominal concrete covering from steel surface to outer concrete surface at the bottom
    ''' </summary>
    ''' <remarks></remarks>
    Protected _comp_cnom_d As Double

    ''' <summary>
    ''' X-coordinate relating to middle of the component.
    ''' </summary>
    ''' <remarks></remarks>
    Protected _comp_d_m As Double = -1


    Protected _Kappa As Double

    ''' <summary>
    ''' Eccentric distance given by the inflictionpoint of the component
    ''' </summary>
    ''' <remarks></remarks>
    Protected _e1 As Double

    ''' <summary>
    ''' Holds data of actual regarded steel bars.
    ''' </summary>
    ''' <remarks></remarks>
    Protected _barList As New BarList

    ''' <summary>
    ''' Holds data of actual regarded stirrups and tendons.
    ''' </summary>
    ''' <remarks></remarks>
    Protected _stirrupList As New StirrupList
    Protected _barListList As New List(Of BarList)
    Protected _stirrupListList As New List(Of StirrupList)

    ''' <summary>
    ''' List of steeldiameter for stirrups
    ''' </summary>
    ''' <remarks></remarks>
    Protected _reinf_dsList As New List(Of Double)
    Protected _n_bar As Integer
    Protected _n_stirrup As Integer
    Protected _reinfFact As IReinforcementListFactory1

    Protected _c1 As Double
    Protected _Con_data As IConcreteData
    Protected _NewOK As Boolean
    Protected _ErrStr As String
    Protected _ReinforcementDataException As CalcException
    Protected _ReinfDataErrorList As List(Of CalcException)
    Protected _ReinfDataStatus As New CalculationStatus(True)
    Protected _ReinfFactorySwitch As New ReinfFactorySwitch


    ''' <summary>
    ''' ReinforcementDataBase constructor. Checks whether parameter value  comp 
    ''' is not Nothing and not to small.
    ''' </summary>
    ''' <param name="CountryID"></param>
    ''' <param name="comp"></param>
    ''' <remarks></remarks>
    Sub New(CountryID As String, comp As [Component])
        ' This shares the status's own error list, so anything added here shows up in status.
        ' Clear it in place and never assign a new list, or status stops seeing the errors.
        _ReinfDataErrorList = _ReinfDataStatus.ErrorList
        _CountryID = CountryID
        Try
            ' Every failed check sets _NewOK to False and leaves, so each init overload stops in
            ' prepaire without calculating anything. The checks run in this order: component,
            ' height at least 100 mm, both covers at least 10 mm, width at least 200 mm, then
            ' concrete class.
            If comp Is Nothing Then
                onExpectedError(143140, My.Resources.BELNONIADetCalcValueResx.ComponentIsNothing)
                _NewOK = False
                Exit Sub
            Else
                _comp = comp
            End If

            _comp_h = comp.Hight(SellaVia.Measurement.Linear.mm)

            If _comp_h < 100 Then
                onExpectedError(143140, My.Resources.BELNONIADetCalcValueResx.ComponentHightIsTooSmall)
                _NewOK = False
                Exit Sub
            End If


            _comp_cnom_f = comp.ConcreteCovering(Linear.mm)
            _comp_cnom_d = comp.ConcreteCoveringDown(Linear.mm)

            If _comp_cnom_d < 10 Or _comp_cnom_f < 10 Then
                onExpectedError(143140, My.Resources.BELNONIADetCalcValueResx.ConcreteCoveringIsTooSmall)
                _NewOK = False
                Exit Sub
            End If

            _comp_id = comp.Width(Linear.mm)
            If _comp_id < 200 Then
                onExpectedError(143140, My.Resources.BELNONIADetCalcValueResx.ComponentDepthIsTooSmall)
                _NewOK = False
                Exit Sub
            End If

            ' The concrete data is looked up by class name. Its errors are copied into this status
            ' rather than raised.
            _Con_data = New Concr_Data(_comp.ConcreteClass.Name)
            If _Con_data.ConcrDataStatus.IsOK = False Then
                readOutError(_Con_data.ConcrDataStatus.ErrorList)
                _NewOK = False
                Exit Sub
            End If


            _reinf_dsList = New List(Of Double)()
            _NewOK = True

        Catch ex As Exception
            onError("New", ex)
            _NewOK = False
        End Try
    End Sub

    ''' <summary>
    ''' Initialization method for object. Must be called with result calculation
    ''' methods will work properly. It checks whether creating a new object was successful
    ''' start the calculation of values and saves them as properties. This
    ''' method uses all kind of steel deaminstions for stirrups.
    ''' </summary>
    ''' <remarks></remarks>
    Overloads Sub init(CompIndex As Integer, compval As IComponentValues, CalcObj As ICalculationObject)
        _compVal = compval
        ' This call sits outside any Try, so an exception from C1 reaches the caller instead of
        ' being recorded in the status.
        Dim c1 As Double = compval.C1(CalcObj.V_existing)
        init(CompIndex, c1, CalcObj)
    End Sub

    Overloads Sub init(CompIndex As Integer, c1 As Double, CalcObj As ICalculationObject)

        Try

            ' The base det_reinf_dsList only empties the list and returns True. A derived class
            ' must fill it, or detResults gets no diameters.
            If Not prepaire(CompIndex, c1, CalcObj) Then Exit Sub

            If det_reinf_dsList() = False Then
                onExpectedError(999999, My.Resources.BELNONIADetCalcValueResx.CouldnTDetemineReinforcementDiameterList)
                Exit Sub
            End If

            detResults(c1, _CountryID, _comp, CompIndex)

        Catch ex As Exception
            onError(My.Resources.BELNONIADetCalcValueResx.InitForAllReinforcementDiameters, ex)
        End Try

    End Sub

    Overloads Sub init(CompIndex As Integer,
                       compVal As IComponentValues,
                       CalcObj As ICalculationObject,
                       ds As Double)

        Dim c1 As Double = compVal.C1(CalcObj.V_existing)
        _compVal = compVal

        Try
            If prepaire(CompIndex, c1, CalcObj) = False Then Exit Sub


            ' Diameters below 6 mm are rejected. Otherwise the list is replaced by this single
            ' diameter, so detResults works on just that one.
            If ds < 6 Then
                onExpectedError(123456, My.Resources.BELNONIADetCalcValueResx.DiameterOfSteelIsTooSmall)
                Exit Sub
            End If

            _reinf_dsList.Clear()
            _reinf_dsList.Add(ds)


            detResults(c1, _CountryID, _comp, CompIndex)

        Catch ex As Exception
            onError(My.Resources.BELNONIADetCalcValueResx.InitWithDeterminedReinforcement, ex)
        End Try

    End Sub

    Overloads Sub init(CompIndex As Integer,
                       c1 As Double,
                       CalcObj As ICalculationObject,
                       ds As Double)

        Try

            If prepaire(CompIndex, c1, CalcObj) = False Then Exit Sub


            If ds < 6 Then
                onExpectedError(123456, My.Resources.BELNONIADetCalcValueResx.DiameterOfSteelIsTooSmall)
                Exit Sub
            End If

            _reinf_dsList.Clear()
            _reinf_dsList.Add(ds)


            detResults(c1, _CountryID, _comp, CompIndex)


        Catch ex As Exception
            onError(My.Resources.BELNONIADetCalcValueResx.InitWithDeterminedReinforcement, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Method is called by other init methods to uniform tasks. Returns true for no errors
    ''' occurred.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Function prepaire(CompIndex As Integer, c1 As Double,
                      CalcObj As ICalculationObject) As Boolean

        If _NewOK = False Then Return False
        ' Each init starts from an OK status with no errors and no result lists from an earlier
        ' run, so repeated calls do not pile up.
        _ReinfDataStatus.SetOk = True

        _ReinfDataErrorList.Clear()
        _stirrupListList.Clear()
        _barListList.Clear()


        ' A distance to the free edge below 1 mm is rejected before the calculation object is even
        ' checked.
        If c1 < 1 Then
            onExpectedError(123456, My.Resources.BELNONIADetCalcValueResx.DistanceToFreeEdgeIsTooSmall)
            Return False
        End If


        _CalcObj = CalcObj

        If _CalcObj Is Nothing Then
            onExpectedError(123456, My.Resources.BELNONIADetCalcValueResx.CalculationObjektIsNothing)
            Return False
        End If

        _c1 = c1


        _CalcObj = CalcObj

        Dim ispl As Boolean
        ' Only index 1 counts as the first component. Any other index is treated as the second one
        ' and reads CompValues2.
        If CompIndex = 1 Then ispl = False Else ispl = True

        If CompIndex = 1 Then
            _comp_iw_l = CalcObj.CompValues1.iw_l
            _comp_iw_r = CalcObj.CompValues1.iw_r
        Else
            _comp_iw_l = CalcObj.CompValues2.iw_l
            _comp_iw_r = CalcObj.CompValues2.iw_r
        End If


        If CalcObj.V_existing Is Nothing Then
            onExpectedError(123457, My.Resources.BELNONIADetCalcValueResx.VExValueIsNothing)
            Return False
        Else
            _V_ex = CalcObj.V_existing.Value(Pointload.kN)
            _th_name = CalcObj.th_name
            ' The thorn data is built from the component height read in the constructor. Its
            ' errors are copied into this status.
            _thorn = New ThornData(ispl, _comp_h, CalcObj)
            If _thorn.status.IsOK = False Then
                readOutError(_thorn.status.ErrorList)
                Return False
            Else
                _th_b_Platte = _thorn.Th_b_platte
                _th_h_platte = _thorn.Th_h_platte

            End If

        End If

        Return True

    End Function



    Protected MustOverride Function detResults(c_1 As Double, _
    CountryID As String, comp As [Component], CompIndex As Integer) As Boolean


    Protected Overridable Function det_reinf_dsList() As Boolean
        _reinf_dsList.Clear()
        Return True

    End Function

    ''' <summary>
    ''' Returns False until _comp_d_m has been set to at least 1, since it starts at -1. The check
    ''' also keeps the division below away from zero.
    ''' </summary>
    Protected Function detKappa() As Boolean

        If _comp_d_m < 1 Then Return False

        ' For example, 800 gives 1 + sqrt(0.25) = 1.5, and 200 gives exactly 2. Any value under
        ' 200 would go above 2 and is capped there.
        _Kappa = 1 + Math.Sqrt(200 / _comp_d_m)
        If _Kappa > 2 Then _Kappa = 2

        Return True
    End Function

    ''' <summary>
    ''' Sets all properties, needed for the result of the calculation to nothing.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub SetEmpty()
        _stirrupList.Clear()
        _barList.Clear()
        _stirrupListList.Clear()
        _barListList.Clear()
        _Vrd_c_List.Clear()
        _ReinfDataStatus.SetOk = False
    End Sub

    ''' <summary>
    ''' ReadOut error when CalcException occurred.
    ''' </summary>
    ''' <param name="errStr"></param>
    ''' <param name="ex"></param>
    ''' <remarks></remarks>
    Protected Sub onError(errStr As String, ex As Exception)

        ' The resource text is formatted with the exception message first and the context text
        ' second.
        Dim exStr As String = String.Format(My.Resources.BELNONIADetCalcValueResx.UnexpectedErrorInReinforcementData,
                                           ex.Message, errStr)

        ' Unexpected errors always carry code 114400 and keep the original exception.
        _ReinfDataErrorList.Add(New CalcException(114400, exStr, ex))
        SetEmpty()

    End Sub

    ''' <summary>
    ''' Records the error under the passed ErrCode.
    ''' </summary>
    Protected Sub onExpectedError(ErrCode As Integer, errStr As String)
        _ReinfDataErrorList.Add(New CalcException(ErrCode, errStr))
        SetEmpty()
    End Sub

    Protected Sub readOutError(ErrorList As List(Of CalcException))
        For i As Integer = 0 To ErrorList.Count - 1
            _ReinfDataErrorList.Add(ErrorList.Item(i))
        Next
        SetEmpty()
    End Sub

    ''' <summary>
    ''' Each note becomes a warning with the same ID and text. Afterwards SetEmpty runs, so the
    ''' results are cleared and the status is marked not OK.
    ''' </summary>
    Protected Sub readOutNotes(NotesList As List(Of CalcException))
        Dim Message As New CalcMessage
        For i As Integer = 0 To NotesList.Count - 1
            Message = New CalcMessage
            Message.ID = NotesList.Item(i).ID
            Message.Message = NotesList.Item(i).Message
            _ReinfDataStatus.WarningsList.Add(Message)

        Next
        SetEmpty()
    End Sub

#Region "Allgemeine properties"

    ''' <summary>
    ''' Returns the live list held by this object, so it changes with the next init or error.
    ''' </summary>
    Public ReadOnly Property barList As IBarList Implements IReinforcementData.barList
        Get
            Return _barList
        End Get
    End Property

    ''' <summary>
    ''' Returns the live list held by this object, so it changes with the next init or error.
    ''' </summary>
    Public ReadOnly Property stirrupList As IStirrupList Implements IReinforcementData.stirrupList
        Get
            Return _stirrupList
        End Get
    End Property

    ''' <summary>
    ''' Contains all between class communicated exceptions with error code and error description.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property status As ICalculationStatus Implements IReinforcementData.status
        Get
            Return _ReinfDataStatus
        End Get
    End Property

    ''' <summary>
    ''' Eccentric distance given by the inflictionpoint of the component
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property infl_depht As Double Implements IReinforcementData.infl_depht
        Get
            Return _infl_depth
        End Get
    End Property

#End Region

End Class
