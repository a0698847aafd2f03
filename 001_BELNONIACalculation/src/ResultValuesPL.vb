' Checks a point-load connection design and collects its results: init validates the component,
' thorn and calculation object, then reads edge distances and bar and stirrup data for component 1
' or 2. It works out anchorage geometry and the four resistances F_Rd_1, F_Rd_2, F_Rd_c and
' F_Rd_s, and takes their minimum as the governing resistance. For Slab and Support components it
' also finds the minimum distance a_D_min and may scale F_Rd_c down when an edge distance is
' smaller than the thorn's minimum height. Failures are written to the shared CalculationStatus
' and init returns at once. The read-only properties then expose the stored values, so they are
' only meaningful after init has run without error.
Imports BELNONIA.DetCalcValuePL
Imports BELNONIA.Interfaces
Imports BELNONIA.DetCalcValue
Imports SellaVia.Measurement


<Serializable()> _
Public Class ResultValuesPL
    Implements IResultValuesPL

#Region "Private Members"
    '-----------------------------------------------------------
    ' Anmerkung: Bei den Nachweisen erfolgen die Berechnungen
    ' nach EuroLoad
    '-----------------------------------------------------------
    Private _F_Rd_1 As IF_Rd_1
    Private _F_Rd_2 As IF_Rd_2
    Private _F_Rd_c As IF_Rd_c
    Private _F_Rd_s As IF_Rd_s
    Private _a_D_min As I_a_D_min
    ''' <summary>
    ''' Every Pointload getter writes its value into this one field, in kN, before returning it.
    ''' </summary>
    Private _PL As Pointload = Pointload.Create()
    ''' <summary>
    ''' Governing resistance: the smallest of the resistances that apply to the component kind,
    ''' possibly lowered by the a_D_min factor.
    ''' </summary>
    Private _Vrd_Trag As Double
    Private _V_V_Rd_c As Double
    Private _V_F_Rd_1 As Double
    Private _V_F_Rd_2 As Double
    Private _V_F_Rd_c As Double
    Private _V_F_Rd_s As Double
    Private _V_a_D_min As Double
    Private _stirrupList As IStirrupList
    Private _B1_barList As IBarList
    Private _B1_e1 As Double
    Private _b_max As Double
    Private _l_max As Double
    Private _bw As Double
    Private _bw_left As Double
    Private _bw_right As Double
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
    Private _iw_left As Double
    Private _iw_right As Double
    Private _d_b As Double
    Private _ds As Double
    Private _As As Double
    ''' <summary>
    ''' Starts at 1.0, so the first det_a_D_min call on a new instance gets the unreduced
    ''' resistance.
    ''' </summary>
    Private _Factor_a_D_min As Double = 1.0#

    Private _roh_l As Double
    Private _ErrStr As String

    Private _ResValErrorList As List(Of CalcException)
    Private _ResValInfoList As List(Of CalcMessage)
    ''' <summary>
    ''' Begins as OK; onForeSeeableError and readOutError are the only places here that set it to
    ''' failed.
    ''' </summary>
    Private _ResValStatus As New CalculationStatus(True)
    Private _ViewController As SellaVia.Common.IViewController
    Private _Component As Project.Component
    Private m_Reporting As SellaVia.TestWriter.Contracts.IReportingService


    ''' <summary>
    ''' True when half of a_D_min is larger than either the left or the right edge distance.
    ''' </summary>
    Private _Is_aDminUndercut As Boolean = False
    Private _minHeight As Double

#End Region

#Region "Constructors"
    Public Sub New()
        ' Keeps direct references to the status lists, so errors and messages added through them
        ' appear in status.
        _ResValErrorList = _ResValStatus.ErrorList
        _ResValInfoList = _ResValStatus.InformationList
        ' Both services are fetched once here; init reads the view controller's Model and writes
        ' report lines through the reporting service.
        _ViewController = CType(Project.ApplicationServices.GetInstance.GetService(GetType(SellaVia.Common.IViewController)), SellaVia.Common.IViewController)
        m_Reporting = CType(Project.ApplicationServices.GetInstance().GetService(GetType(SellaVia.TestWriter.Contracts.IReportingService)), SellaVia.TestWriter.Contracts.IReportingService)
    End Sub
#End Region

#Region "Public Sub's & Functions"

    ''' <summary>
    ''' Each guard records an error and leaves init early, so later fields keep their default zeros
    ''' and status reports the failure.
    ''' </summary>
    Public Sub init(ByVal CountryID As String, ByVal comp As IComponentData, ByVal compValues As IComponentValues, ByVal thorn As IThornData, ByVal CalcObj As ICalculationObject, ByVal CompNo As Integer)

        If comp Is Nothing Then
            onForeSeeableError(143120, My.Resources.BelnoniaCalculationRessources.ComponentDataIsNothing)
            Return
        End If

        If Not comp.status.IsOK Then
            ' The component's own errors are copied into this status instead of a new message
            ' being made.
            readOutError(comp.status.ErrorList)
            Exit Sub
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
            Exit Sub
        End If

        _thorn = thorn
        _C1 = compValues.C1(CalcObj.V_existing)
        _th_name = thorn.Th_name
        _th_h_platte = thorn.Th_h_platte
        _cnom_d = compValues.cnom_d
        ' The model must be a BELNONIAPosition; it supplies the geometry for the selected
        ' component.
        Dim position As Project.BELNONIAPosition = CType(_ViewController.Model, Project.BELNONIAPosition)
        ' CompNo 1 selects the first component's values and geometry; any other number selects the
        ' second.
        Select Case CompNo
            Case 1
                _B1_barList = CalcObj.CompValues1.barList
                _stirrupList = CalcObj.CompValues1.stirrupList
                _iw_left = CalcObj.CompValues1.iw_l
                ' Snaps the left edge distance to the thorn position when they differ by less than
                ' 0.1, e.g. iw_l 500, cnom_f 30 and th_pl_X_dir 530.05 give 0.05, so iw_left
                ' becomes 530.05.
                Dim EdgeDifferenceLeft As Double = Math.Abs(_iw_left + compValues.cnom_f - CalcObj.th_pl_X_dir)
                Reporting.WriteLine($"{"EdgeDifferenceLeft ="} = {EdgeDifferenceLeft}")
                If EdgeDifferenceLeft < 0.1 Then _iw_left = CalcObj.th_pl_X_dir
                _iw_right = CalcObj.CompValues1.iw_r
                ' Same check for the right edge, e.g. UJ_length 2000, th_pl_X_dir 530, iw_r 1440
                ' and cnom_f 30 give 0, so iw_right becomes 1470.
                Dim EdgeDifferenceRight As Double = Math.Abs(comp.UJ_length - CalcObj.th_pl_X_dir - _iw_right - compValues.cnom_f)
                Reporting.WriteLine($"{"EdgeDifferenceRight ="} = {EdgeDifferenceRight}")
                If EdgeDifferenceRight < 0.1 Then _iw_right = comp.UJ_length - CalcObj.th_pl_X_dir
                _Component = position.Geometry.Component1
            Case Else
                _B1_barList = CalcObj.CompValues2.barList
                _stirrupList = CalcObj.CompValues2.stirrupList
                _iw_left = CalcObj.CompValues2.iw_l
                Dim EdgeDifferenceLeft As Double = Math.Abs(_iw_left + compValues.cnom_f - CalcObj.th_pl_X_dir)
                Reporting.WriteLine($"{"EdgeDifferenceLeft ="} = {EdgeDifferenceLeft}")
                If EdgeDifferenceLeft < 0.1 Then _iw_left = CalcObj.th_pl_X_dir
                _iw_right = CalcObj.CompValues2.iw_r
                Dim EdgeDifferenceRight As Double = Math.Abs(comp.UJ_length - CalcObj.th_pl_X_dir - _iw_right - compValues.cnom_f)
                Reporting.WriteLine($"{"EdgeDifferenceRight ="} = {EdgeDifferenceRight}")
                If EdgeDifferenceRight < 0.1 Then _iw_right = comp.UJ_length - CalcObj.th_pl_X_dir
                _Component = position.Geometry.Component2
        End Select

        If _B1_barList Is Nothing Then
            onForeSeeableError(143120, My.Resources.BelnoniaCalculationRessources.BarListIsNothing)
            Return
        End If

        If _B1_barList.Count < 1 Then
            onForeSeeableError(143120, My.Resources.BelnoniaCalculationRessources.BarListIsEmpty)
            Return
        End If

        If _stirrupList.Count < 1 Then
            onForeSeeableError(143120, My.Resources.BelnoniaCalculationRessources.StirrupListIsEmpty)
            Return
        End If

        _UJ_width = comp.UJ_width
        _UJ_dy = comp.UJ_dy
        _Th_d_dorn = thorn.Th_d_dorn
        _th_hef = thorn.Th_hef

        ' Only the first stirrup sets the spacing and the diameter used for d_b, As and F_Rd_c.
        _B1_e1 = _stirrupList(0).AxleBase(unit:=Linear.mm)
        _ds = _stirrupList(0).Diameter(unit:=Linear.mm)

        ' Order matters: d_b needs _ds, l_max needs d_b, and b_max needs l_max.
        int_det_As()
        int_det_d_b()
        int_det_l_max()
        int_det_b_max()


        _F_Rd_1 = New F_Rd_1(CountryID)
        _V_F_Rd_1 = _F_Rd_1.detF_Rd_1(compValues:=compValues, thorn:=thorn)

        _F_Rd_2 = New F_Rd_2(CountryID)
        _V_F_Rd_2 = _F_Rd_2.detF_Rd_2(compValues:=compValues, thorn:=thorn)

        _F_Rd_c = New F_Rd_c(d_s_Asx:=_stirrupList(0).Diameter(unit:=Linear.mm), countryID:=CountryID)
        _V_F_Rd_c = _F_Rd_c.detF_Rd_c(thorn:=thorn, compValues:=compValues)

        _F_Rd_s = New F_Rd_s(CountryID)
        _V_F_Rd_s = _F_Rd_s.detF_Rd_s(compValues:=compValues, thorn:=thorn, StirrupList:=_stirrupList)

        _a_D_min = New a_D_min(countryID:=CountryID, comp:=comp, calcObj:=CalcObj)
        ' Governing resistance starts from the two resistances that apply to every component kind.
        _Vrd_Trag = Math.Min(_V_F_Rd_1, _V_F_Rd_2)

        ' For WallSide, WallFace, JoistSide and Free, the concrete and stirrup resistances are set to 1E+10 so
        ' they never govern. Only the other kinds include them in the minimum.
        Select Case _Component.ConstrUnitKind
            Case UnitKind.WallSide, UnitKind.WallFace, UnitKind.JoistSide, UnitKind.Free
                _V_F_Rd_c = 1.0E+10
                _V_F_Rd_s = 1.0E+10
            Case Else
                _Vrd_Trag = Math.Min(_Vrd_Trag, _V_F_Rd_c)
                _Vrd_Trag = Math.Min(_Vrd_Trag, _V_F_Rd_s)
        End Select

        ' Computed for every component kind. Only Slab and Support use it below.
        _minHeight = getMinHight(thorn)

        Select Case _Component.ConstrUnitKind
            Case UnitKind.Slab, UnitKind.Support
                ' On later calls the factor left by the previous run divides the resistance here
                ' before it is reset below.
                _V_a_D_min = _a_D_min.det_a_D_min(_thorn, _Vrd_Trag / _Factor_a_D_min, compValues, _stirrupList)
                Reporting.WriteLine($"{"a</bot/D,min/>"} = {_V_a_D_min}")
                Reporting.WriteLine($"{"Einflussbreite Rechts"} = {_iw_right}")
                Reporting.WriteLine($"{"Einflussbreite links"} = {_iw_left}")
                Reporting.WriteLine($"{"a</bot/D,min/>/2"} = {_V_a_D_min / 2}")


                ' These values are read from _a_D_min after det_a_D_min has run, so they belong to
                ' this calculation.
                _d_m = _a_D_min.d_m
                _roh_l = _a_D_min.roh_L
                _bw = _a_D_min.bw
                _bw_left = _a_D_min.bw_left
                _bw_right = _a_D_min.bw_right
                _V_V_Rd_c = _a_D_min.V_Rd_c

                'Check factor D min works at pointload
                '--------------------------------------
                _Factor_a_D_min = 1.0#
                ' Removes all earlier information messages, so the list holds at most one message
                ' 815 afterwards.
                _ResValInfoList.Clear()
                _Is_aDminUndercut = False
                If _V_a_D_min / 2.0 > _iw_left Then
                    _Is_aDminUndercut = True
                End If
                If _V_a_D_min / 2.0 > _iw_right Then
                    _Is_aDminUndercut = True
                End If
                ' For example, with a minimum height of 200, iw_left 150 and iw_right 120, the
                ' left check gives 0.75 and adds message "left".
                If _minHeight > _iw_left Then
                    _Factor_a_D_min = _iw_left / _minHeight
                    _ResValInfoList.Add(New CalcMessage(815, "left"))
                End If
                If _minHeight > _iw_right Then
                    ' Continuing the example, 120 / 200 = 0.6 is lower than 0.75, so the factor
                    ' becomes 0.6 and only the "right" message remains.
                    Dim newFactor As Double = _iw_right / _minHeight
                    If newFactor < _Factor_a_D_min Then
                        _Factor_a_D_min = newFactor
                        _ResValInfoList.Clear()
                        _ResValInfoList.Add(New CalcMessage(815, "right"))
                    End If
                End If
                Reporting.WriteLine($"{"Factor_a_D_min"} = {_Factor_a_D_min}")
                Reporting.WriteLine("")

                ' With the factor of 0.6 from the example, F_Rd_c falls to 60 percent of its
                ' value.
                If _Factor_a_D_min < 1.0 Then
                    _V_F_Rd_c *= _Factor_a_D_min
                End If


                ' F_Rd_c was already included in the minimum for these kinds, so this step only
                ' matters when the reduction made it the smallest value.
                _Vrd_Trag = Math.Min(_Vrd_Trag, _V_F_Rd_c)
        End Select
    End Sub

    ''' <summary>
    ''' Drops the "HSD " prefix so that names with and without it match the same case; names not
    ''' listed fall back to 180.
    ''' </summary>
    Private Function getMinHight(ByVal thorn As IThornData) As Double

        ' Die einbetonierte Aussparung gibt die Höhe des kleinsten Horizontalabstand an von der Bewehrung 
        ' bis zur Oberkante des Bauteils an, die noch keine Bewehrung aufweist, damit die Kraftübergabe 
        ' im Beton erfolgen kann.

        Dim name As String = thorn.Th_name.Replace("HSD ", "")

        Select Case name
            Case "BELNONIA 122", "BELNONIA 122 V"  '"Gewindestange M16"
                Return 180
            Case "BELNONIA 124", "BELNONIA 124 V" '"Gewindestange M20"
                Return 200
            Case "BELNONIA 126", "BELNONIA 126 V" '"Gewindestange M24"
                Return 200
            Case "BELNONIA 128", "BELNONIA 128 V" '"Gewindestange M27"
                Return 240
            Case "BELNONIA 130", "BELNONIA 130 V" '"Gewindestange M30"
                Return 240
            Case "BELNONIA 132", "BELNONIA 132 V" '"Gewindestange M33"
                Return 240
            Case "BELNONIA 134", "BELNONIA 134 V" '"Gewindestange M36"
                Return 300
            Case "BELNONIA 136", "BELNONIA 136 V" '"Gewindestange M39"
                Return 300
            Case "BELNONIA 138", "BELNONIA 138 V" '"Gewindestange M42"
                Return 300
            Case "BELNONIA 140", "BELNONIA 140 V" '"Gewindestange M48"
                Return 350
            Case Else
                Return 180
        End Select

    End Function

    Private Sub int_det_l_max()
        ' For example, C1 200, plate height 20, d_b 36 and cnom_d 30 give 200 + 10 - 36 - 30 =
        ' 144.
        _l_max = _C1 + _th_h_platte / 2.0 - _d_b - _cnom_d
    End Sub

    ''' <summary>
    ''' For diameters above 28 neither branch runs, so _d_b keeps its previous value, which is zero
    ''' on a new instance.
    ''' </summary>
    Private Sub int_det_d_b()
        ' vergleiche: det -> bw
        ' Wenn Stabdurchmesser kleiner 20 mm, i_db = 3 * i_ds
        ' Wenn Stabdurchmesser größer gleich 20 mm kleiner gleich 28 mm, i_db = 4.5 * i_ds

        If _ds < 20 Then
            ' For example, a 12 mm stirrup gives 36, and a 25 mm stirrup takes the second branch
            ' and gives 112.5.
            _d_b = 3 * _ds
        ElseIf _ds >= 20 And _ds <= 28 Then
            _d_b = 4.5 * _ds
        End If
    End Sub

    Private Sub int_det_b_max()
        ' Scales l_max by the fixed constant, e.g. 144 gives about 221.7.
        _b_max = _l_max / 0.6494075
    End Sub

    Private Sub int_det_As()
        ' Cross-section area of one stirrup bar from its diameter, e.g. 12 mm gives about 113.1.
        _As = Math.PI * Math.Pow(_ds, 2) / 4
    End Sub

    ''' <summary>
    ''' Inserts Kind into the resource format string, adds the message under the given number and
    ''' marks the status as failed.
    ''' </summary>
    Private Sub onForeSeeableError(ByVal errNo As Integer, ByVal Kind As String)
        Dim readError As New CalcException(errNo, String.Format(My.Resources.BelnoniaCalculationRessources.ErrorInResultValues0, Kind))
        _ResValErrorList.Add(readError)
        _ResValStatus.SetOk = False
        Return
    End Sub

    ''' <summary>
    ''' Copies every error from the given list into this status in its original order and marks the
    ''' status as failed, even when the list is empty.
    ''' </summary>
    Private Sub readOutError(ByVal ErrorList As List(Of CalcException))
        Dim i As Integer
        For i = 0 To ErrorList.Count - 1
            _ResValStatus.ErrorList.Add(ErrorList(i))
        Next
        _ResValStatus.SetOk = False
        Return
    End Sub

    Protected ReadOnly Property Reporting As SellaVia.TestWriter.Contracts.IReportingService
        Get
            Return m_Reporting
        End Get
    End Property

#End Region

#Region "public Functions & Sub's (Members of Interface ICalculationStatus)"
    Public ReadOnly Property b_max As Linear Implements IResultValuesPL.b_max
        Get
            ' Lengths are stored as plain millimetre numbers and wrapped in Linear objects only
            ' when they are read.
            Return Linear.Create(_b_max, Linear.mm)

        End Get
    End Property

    Public ReadOnly Property comp_d_m As Linear Implements IResultValuesPL.comp_d_m
        Get
            Return Linear.Create(_d_m, Linear.mm)
        End Get
    End Property

    Public Property F_Rd_1 As Pointload Implements IResultValuesPL.F_Rd_1
        Get
            ' Writes the value into the shared _PL; the empty setter means the value can only come
            ' from init.
            _PL.Value(Pointload.kN) = _V_F_Rd_1
            Return _PL
        End Get
        Set(value As Pointload)
        End Set
    End Property

    Public Property F_Rd_2 As Pointload Implements IResultValuesPL.F_Rd_2
        Get
            _PL.Value(Pointload.kN) = _V_F_Rd_2
            Return _PL
        End Get
        Set(value As Pointload)
        End Set
    End Property

    Public Property F_Rd_c As Pointload Implements IResultValuesPL.F_Rd_c
        Get
            ' Gives 1E+10 for the kinds that exclude this check, and the possibly reduced value
            ' for Slab and Support.
            _PL.Value(Pointload.kN) = _V_F_Rd_c
            Return _PL
        End Get
        Set(value As Pointload)
        End Set
    End Property

    Public Property F_Rd_s As Pointload Implements IResultValuesPL.F_Rd_s
        Get
            ' Gives 1E+10 for the kinds that exclude the stirrup check.
            _PL.Value(Pointload.kN) = _V_F_Rd_s
            Return _PL
        End Get
        Set(value As Pointload)
        End Set
    End Property

    Public ReadOnly Property Factor_a_D_min As Double Implements IResultValuesPL.Factor_a_D_min
        Get
            ' Stays 1.0 unless a Slab or Support edge distance is below the minimum height, in
            ' which case it is the smallest ratio found.
            Return _Factor_a_D_min
        End Get
    End Property

    Public Property Resul_F_Rd As Pointload Implements IResultValuesPL.Resul_F_Rd
        Get
            ' Setting this property has no effect; only init changes the governing resistance.
            _PL.Value(Pointload.kN) = _Vrd_Trag
            Return _PL
        End Get
        Set(value As Pointload)
            Return
        End Set
    End Property


    Public Property a_d_min As Linear Implements IResultValuesPL.a_d_min
        Get
            ' Divides the stored value by 1000 and uses Linear.Create's default unit, while the
            ' other lengths pass Linear.mm.
            Return Linear.Create(_V_a_D_min / 1000)
        End Get
        Set(value As Linear)
            Return
        End Set
    End Property


    ''' <summary>
    ''' init overwrites this for Slab components.
    ''' </summary>
    Public Property roh_l As Double Implements IResultValuesPL.roh_l
        Get
            Return _roh_l
        End Get
        Set(value As Double)
            ' A value set here lasts only until init runs for a Slab or Support component and
            ' replaces it with the a_D_min value.
            _roh_l = value
            Return
        End Set
    End Property

    Public ReadOnly Property V_Rd_c As Pointload Implements IResultValuesPL.V_Rd_c
        Get
            ' Only set on the Slab and Support path; for other kinds it stays at its default
            ' value.
            _PL.Value(Pointload.kN) = _V_V_Rd_c
            Return _PL
        End Get
    End Property

    Public ReadOnly Property status As ICalculationStatus Implements IResultValuesPL.status
        Get
            ' Callers should check this before using any other value, because a failed init leaves
            ' most of them at zero.
            Return _ResValStatus
        End Get
    End Property
    Public ReadOnly Property bw As Linear Implements IResultValuesPL.bw
        Get
            ' This and the two side widths come from the a_D_min calculation and are set only for
            ' Slab and Support.
            Return Linear.Create(_bw, Linear.mm)
        End Get
    End Property
    Public ReadOnly Property bw_left As Linear Implements IResultValuesPL.bw_left
        Get
            Return Linear.Create(_bw_left, Linear.mm)
        End Get
    End Property
    Public ReadOnly Property bw_right As Linear Implements IResultValuesPL.bw_right
        Get
            Return Linear.Create(_bw_right, Linear.mm)
        End Get
    End Property

    Public ReadOnly Property Is_aDminUndercut As Boolean Implements IResultValuesPL.Is_aDminUndercut
        Get
            ' Set only on the Slab and Support path and reset to False at the start of each check
            ' there.
            Return _Is_aDminUndercut
        End Get
    End Property

    Public ReadOnly Property comp_minHeight As Linear Implements IResultValuesPL.comp_minHeight
        Get
            ' Set on every successful init, whatever the component kind, from the thorn name
            ' lookup.
            Return Linear.Create(_minHeight, Linear.mm)
        End Get
    End Property

#End Region

End Class
