' Computes the shear resistance values of a thorn connection for one component and exposes them as
' Pointload and Linear measurements. init checks its inputs first. On the first failure it records
' an error in the shared CalculationStatus and stops. Otherwise it reads the geometry and stirrup
' data, derives the helper lengths in a fixed order and hands them to Det_Vrd_c, Det_Vrd_ct and
' BELNONIADet_Vrd_s_DB. It then selects the governing Vrd_Trag by unit kind. The getters only read
' the stored fields, so they return default values unless init has run to its end.
Imports System.Math
Imports SellaVia.Common
Imports BELNONIA.Interfaces
Imports BELNONIA.DetCalcValue
Imports SellaVia.Measurement

Imports SellaVia.TestWriter.Contracts
Imports BELNONIA.Project
Imports BELNONIA.DetCalcValuePL

<Serializable()> Public Class ResultValuesDIN
    Implements IResultValuesDIN

    Private _Vrd_c As IDet_Vrd_c
    Private _Vrd_ct As IDet_Vrd_ct
    Private _Vrd_s As ICRETDet_Vrd_s
    ''' <summary>
    ''' All Pointload getters share this one instance. Each getter writes its own value in kN into
    ''' it just before returning it.
    ''' </summary>
    Private _PL As Pointload = MeasurementBase(Of Pointload, MeasurementUnit(Of Pointload)).Create()
    Private _Vrd_Trag As Double
    Private _V_Rrd_1 As Double
    Private _V_Rrd_2 As Double
    Private _V_Rrd_c As Double
    Private _V_Rrd_c0 As Double
    Private _V_Rrd_ct As Double
    Private _V_Rrd_s As Double
    Private _V_Rrd_s_bügel As Double
    Private _B1_stirrupList As IStirrupList
    Private _B1_barList As IBarList
    Private _B1_e1 As Double
    Private _b_max As Double
    Private _l_max As Double
    Private _UJ_width As Double
    Private _UJ_dy As Double
    Private _thorn As IThornData
    Private _th_name As String
    Private _th_h_platte As Double
    Private _Th_d_dorn As Double
    Private _th_hef As Double
    Private _d_m As Double
    Private _cnom_d As Double
    Private _C1 As Double
    Private _Con_data As IConcreteData
    Private _d_b As Double
    Private _ds As Double
    Private _As As Double
    Private _ErrStr As String
    Private _ResValErrorList As List(Of CalcException)
    ''' <summary>
    ''' The status starts as OK. Only onForeSeeableError and readOutError set it to not OK.
    ''' </summary>
    Private _ResValStatus As CalculationStatus = New CalculationStatus(True)

    Private m_Reporting As IReportingService

    Public Sub New()
        ' onForeSeeableError adds errors through this reference to the status error list.
        _ResValErrorList = _ResValStatus.ErrorList
    End Sub

    ''' <summary>
    ''' Each failed check returns at once, so every field set later keeps its default. A CompNo of 1
    ''' selects CompValues1, and any other number selects CompValues2.
    ''' </summary>
    Public Sub init(comp As IComponentData, compValues As IComponentValues, thorn As IThornData, CalcObj As ICalculationObject, CompNo As Integer)

        m_Reporting = CType(ApplicationServices.GetInstance().GetService(GetType(IReportingService)), IReportingService)

        If comp Is Nothing Then
            onForeSeeableError(143120, My.Resources.BelnoniaCalculationRessources.ComponentDataIsNothing)
            Return
        End If

        ' Errors already held by the component status are copied into this status instead of
        ' raising a new error.
        If Not comp.status.IsOK Then
            readOutError(comp.status.ErrorList)
            Return
        End If

        If CalcObj Is Nothing Then
            onForeSeeableError(143120, My.Resources.BelnoniaCalculationRessources.CalculationObjectIsNothing)
            Return
        End If

        If thorn Is Nothing Then
            onForeSeeableError(143120, My.Resources.BelnoniaCalculationRessources.ThornDataIsNothing)
            Return
        End If

        If Not thorn.status.IsOK Then
            readOutError(thorn.status.ErrorList)
            Return
        End If

        _thorn = thorn
        _C1 = compValues.C1(CalcObj.V_existing)
        _th_name = thorn.Th_name
        _th_h_platte = thorn.Th_h_platte
        _cnom_d = compValues.cnom_d

        If CompNo = 1 Then
            _B1_barList = CalcObj.CompValues1.barList
            _B1_stirrupList = CalcObj.CompValues1.stirrupList
        Else
            _B1_barList = CalcObj.CompValues2.barList
            _B1_stirrupList = CalcObj.CompValues2.stirrupList
        End If

        If _B1_barList Is Nothing Then
            onForeSeeableError(143120, My.Resources.BelnoniaCalculationRessources.BarListIsNothing)
            Return
        End If

        If _B1_barList.Count < 1 Then
            onForeSeeableError(143120, My.Resources.BelnoniaCalculationRessources.BarListIsEmpty)
            Return
        End If

        ' The first stirrup supplies e1 and ds below, so the stirrup list must not be empty.
        If _B1_stirrupList.Count < 1 Then
            onForeSeeableError(143120, My.Resources.BelnoniaCalculationRessources.StirrupListIsEmpty)
            Return
        End If

        _UJ_width = comp.UJ_width
        _UJ_dy = comp.UJ_dy
        _Th_d_dorn = thorn.Th_d_dorn
        _th_hef = thorn.Th_hef
        _Con_data = New Concr_Data(compValues.Concrete)

        ' Only the first stirrup is used, and its values are taken in millimetres.
        _B1_e1 = _B1_stirrupList(0).AxleBase(Linear.mm)
        _ds = _B1_stirrupList(0).Diameter(Linear.mm)

        ' The order matters: l_max uses _d_b, and b_max uses _l_max. int_det_As depends on
        ' neither.
        int_det_As()
        int_det_d_b()
        int_det_l_max()
        int_det_b_max()

        ' The resistance object receives the derived b_max, l_max and C1, so these must already be
        ' computed at this point.
        _Vrd_c = New Det_Vrd_c(_B1_stirrupList, _B1_barList, _thorn, _Con_data, _b_max, _l_max, _C1)
        _V_Rrd_c = _Vrd_c.det_vrd_c
        _V_Rrd_1 = _Vrd_c.det_vrd_1
        _V_Rrd_2 = _Vrd_c.det_vrd_2
        _V_Rrd_c0 = _Vrd_c.det_vrd_c0

        _Vrd_ct = New Det_Vrd_ct(CalcObj, compValues, _Con_data, CompNo, _UJ_dy)
        _V_Rrd_ct = _Vrd_ct.det_vrd_ct()
        ' d_m is read from the Det_Vrd_ct object only after det_vrd_ct has run.
        _d_m = _Vrd_ct.d_m

        _Vrd_s = New BELNONIADet_Vrd_s_DB(_UJ_width, _th_name)
        _V_Rrd_s = _Vrd_s.det_vrd_s()
        ' The stirrup resistance comes from the concrete object _Vrd_c, not from _Vrd_s.
        _V_Rrd_s_bügel = _Vrd_c.det_vrd_cBuegel

        Reporting.WriteLine("----------------------------------")
        Reporting.WriteLine("Zwischenergebnisse für _Vrd_Trag")
        Reporting.WriteLine("----------------------------------")
        Reporting.WriteLine("")
        Reporting.WriteLine(String.Format("{0} = {1}", "V_Rrd_c", _V_Rrd_c))
        Reporting.WriteLine(String.Format("{0} = {1}", "V_Rrd_s", _V_Rrd_s))
        Reporting.WriteLine("")


        ' For Free, the result is min(s, c) and ct is set to 0. For Slab and Support, it is the
        ' minimum of all three: c=50, ct=40, s=60 gives 40. For the wall and joist kinds, a c0
        ' above s gives s: c0=70, s=60 gives 60. Otherwise the result is min(s, c): c0=50, s=60,
        ' c=45 gives 45.
        Select Case compValues.UnitKind
            Case UnitKind.Free
                _Vrd_Trag = Min(_V_Rrd_s, _V_Rrd_c)
                _V_Rrd_ct = 0.0
            Case UnitKind.Slab, UnitKind.Support
                _Vrd_Trag = Min(_V_Rrd_c, _V_Rrd_ct)
                _Vrd_Trag = Min(_V_Rrd_s, _Vrd_Trag)
            Case UnitKind.WallSide, UnitKind.WallFace, UnitKind.JoistSide
                If _V_Rrd_c0 > _V_Rrd_s Then
                    _Vrd_Trag = _V_Rrd_s
                Else
                    _Vrd_Trag = Min(_V_Rrd_s, _V_Rrd_c)
                End If
                _V_Rrd_ct = 0.0
            Case Else
                ' For an unknown kind, the error is recorded and the closing report lines are
                ' skipped.
                onForeSeeableError(143120, My.Resources.BelnoniaCalculationRessources.UnknownUnitKind)
                Return
        End Select

        ' The reported ct is the value after any zeroing in the Select above.
        Reporting.WriteLine(String.Format("{0} = {1}", "V_Rrd_ct", _V_Rrd_ct))
        Reporting.WriteLine("")
        Reporting.WriteLine(String.Format("{0} = {1}", "Vrd_Trag", _Vrd_Trag))
        Reporting.WriteLine("----------------------------------")
        Reporting.WriteLine("")

    End Sub

    Private Sub int_det_l_max()
        ' Example: C1=200, Th_h_platte=20, d_b=30 and cnom_d=25 give 200+10-30-25 = 155.
        _l_max = _C1 + _th_h_platte / 2 - _d_b - _cnom_d

    End Sub

    Protected ReadOnly Property Reporting As IReportingService
        Get
            Return m_Reporting
        End Get
    End Property

    ''' <summary>
    ''' ds=12 gives 36, and ds=25 gives 112.5. For ds above 28, neither branch runs, so _d_b keeps
    ''' its previous value, which is 0 on a fresh object.
    ''' </summary>
    Private Sub int_det_d_b()

        If _ds < 20 Then
            _d_b = 3 * _ds
        ElseIf _ds >= 20 And _ds <= 28 Then
            _d_b = 4.5 * _ds
        End If

    End Sub

    Private Sub int_det_b_max()

        ' Example: l_max=155 gives about 238.68.
        _b_max = _l_max / 0.6494075

    End Sub

    Private Sub int_det_As()

        ' This is the cross-section area of one stirrup bar of diameter ds in mm². For example,
        ' ds=12 gives about 113.1.
        _As = PI * _ds ^ 2 / 4

    End Sub

    ''' <summary>
    ''' The stored kN value is written into the shared _PL before it is returned. The Vrd getters
    ''' that follow work the same way.
    ''' </summary>
    Public ReadOnly Property Vrd_1 As Pointload Implements IResultValuesDIN.Vrd_1
        Get
            _PL.Value(Pointload.kN) = _V_Rrd_1
            Return _PL
        End Get
    End Property

    Public ReadOnly Property Vrd_2 As Pointload Implements IResultValuesDIN.Vrd_2
        Get
            _PL.Value(Pointload.kN) = _V_Rrd_2
            Return _PL
        End Get
    End Property

    Public ReadOnly Property Vrd_c As Pointload Implements IResultValuesDIN.Vrd_c
        Get
            _PL.Value(Pointload.kN) = _V_Rrd_c
            Return _PL
        End Get
    End Property

    Public ReadOnly Property Vrd_c0 As Pointload Implements IResultValuesDIN.Vrd_c0
        Get
            _PL.Value(Pointload.kN) = _V_Rrd_c0
            Return _PL
        End Get
    End Property

    Public ReadOnly Property Vrd_ct As Pointload Implements IResultValuesDIN.Vrd_ct
        Get
            _PL.Value(Pointload.kN) = _V_Rrd_ct
            Return _PL
        End Get
    End Property

    Public ReadOnly Property Vrd_s As Pointload Implements IResultValuesDIN.Vrd_s
        Get
            _PL.Value(Pointload.kN) = _V_Rrd_s
            Return _PL
        End Get
    End Property

    Public ReadOnly Property Vrd_s_bügel As Pointload Implements IResultValuesDIN.Vrd_s_bügel
        Get
            _PL.Value(Pointload.kN) = _V_Rrd_s_bügel
            Return _PL
        End Get
    End Property

    Public ReadOnly Property Vrd_trag As Pointload Implements IResultValuesDIN.Vrd_trag
        Get
            _PL.Value(Pointload.kN) = _Vrd_Trag
            Return _PL
        End Get
    End Property

    ''' <summary>
    ''' Unlike the Pointload getters, this getter creates a new Linear in millimetres on each call.
    ''' </summary>
    Public ReadOnly Property b_max As Linear Implements IResultValuesDIN.b_max
        Get
            Return MeasurementBase(Of Linear, MeasurementUnit(Of Linear)).Create(_b_max, Linear.mm)
        End Get
    End Property

    Public ReadOnly Property comp_d_m As Linear Implements IResultValuesDIN.comp_d_m
        Get
            Return MeasurementBase(Of Linear, MeasurementUnit(Of Linear)).Create(_d_m, Linear.mm)
        End Get
    End Property

    ''' <summary>
    ''' Kind is formatted into the resource message, wrapped with errNo in a CalcException and added
    ''' to the list. The status is then marked not OK.
    ''' </summary>
    Private Sub onForeSeeableError(errNo As Integer, Kind As String)

        Dim _Err As New CalcException(errNo, String.Format(My.Resources.BelnoniaCalculationRessources.ErrorInResultValues0, Kind))

        _ResValErrorList.Add(_Err)
        _ResValStatus.SetOk = False
    End Sub

    ''' <summary>
    ''' Entries are appended in their original order. The status becomes not OK even if the given
    ''' list is empty.
    ''' </summary>
    Private Sub readOutError(ErrorList As List(Of CalcException))

        For i As Integer = 0 To ErrorList.Count - 1
            _ResValStatus.ErrorList.Add(ErrorList(i))
        Next

        _ResValStatus.SetOk = False

    End Sub

End Class
