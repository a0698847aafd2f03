Imports SellaVia.Measurement
Imports BELNONIA.Interfaces
Imports BELNONIA.Project


''' <summary>
''' Results for one of the two joined components of a dowel. The height, cover and d_m are in mm.
''' The bar and stirrup lists and the result values are filled in later by the calculation.
''' </summary>
<Serializable>
Public Class ComponentResult
    Implements IComponentResult

    Private _Comp_h As Double
    Private _ConcreteCover As Double
    Private _iw_l As Double
    Private _iw_r As Double
    Private _C1 As Double
    Private _d_m As Double
    Private _barList As IBarList
    Private _stirrupList As IStirrupList
    Private _resultvalues As IResultValues
    Private _infl_depht As Double

    ''' <summary>
    ''' isBearing picks Component1 with its bottom cover, otherwise Component2 with its top cover.
    ''' d_m starts from an assumed 8 mm stirrup until a stirrup list is set. For example, h 200 and
    ''' cover 30 give d_m = 200 - 30 - 8 = 162.
    ''' </summary>
    Public Sub New(Pos As BELNONIAPosition, isBearing As Boolean)
        If isBearing Then
            _Comp_h = Pos.Geometry.Component1.Hight(Linear.mm)
            _ConcreteCover = Pos.Geometry.Component1.ConcreteCoveringDown(Linear.mm)
        Else
            _Comp_h = Pos.Geometry.Component2.Hight(Linear.mm)
            _ConcreteCover = Pos.Geometry.Component2.ConcreteCoveringUp(Linear.mm)
        End If
        'Default
        det_d_m(8)
        _barList = New BarList
        _stirrupList = New StirrupList
        ' Stays Nothing until Proof stores the result values for this component.
        _resultvalues = Nothing
    End Sub
    ''' <summary>
    ''' d_m = component height - cover - d_s, all in mm.
    ''' </summary>
    Private Sub det_d_m(d_s As Double)
        _d_m = _Comp_h - _ConcreteCover - d_s
    End Sub
    ''' <summary>
    ''' List with rebars
    ''' </summary>
    ''' <returns></returns>
    Public Property barList As IBarList Implements IComponentResult.barList
        Get
            Return _barList
        End Get
        Set(value As IBarList)
            _barList = value
        End Set
    End Property
    ''' <summary>
    ''' List with stirrups
    ''' </summary>
    ''' <returns></returns>
    Public Property stirrupList As IStirrupList Implements IComponentResult.stirrupList
        Get
            Return _stirrupList
        End Get
        Set(value As IStirrupList)
            _stirrupList = value
            ' Setting stirrups recomputes d_m from the first stirrup's diameter. This overwrites
            ' any d_m set directly before. A null or empty list keeps the previous d_m.
            If Not stirrupList Is Nothing Then
                If Not stirrupList.Count <= 0 Then
                    det_d_m(stirrupList(0).Diameter(Linear.mm))
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Result values for the component
    ''' </summary>
    ''' <returns></returns>
    Public Property resultvalues As IResultValues Implements IComponentResult.resultvalues
        Get
            Return _resultvalues
        End Get
        Set(value As IResultValues)
            _resultvalues = value
        End Set
    End Property
    ''' <summary>
    ''' Influence Depth [mm]
    ''' </summary>
    ''' <returns></returns>
    Public Property infl_depht As Double Implements IComponentResult.infl_depht
        Get
            Return _infl_depht
        End Get
        Set(value As Double)
            _infl_depht = value
        End Set
    End Property
    ''' <summary>
    ''' Distance of C1 or C2 to the side [mm]
    ''' </summary>
    ''' <returns></returns>
    Public Property C1 As Double Implements IComponentResult.C1
        Get
            Return _C1
        End Get
        Set(value As Double)
            _C1 = value
        End Set
    End Property
    ''' <summary>
    ''' Height of available tension concrete (free width of component – average diameter of tension rebars/2) [mm]
    ''' </summary>
    ''' <returns></returns>
    Public Property d_m As Double Implements IComponentResult.d_m
        Get
            Return _d_m
        End Get
        Set(value As Double)
            _d_m = value
        End Set
    End Property
    ''' <summary>
    ''' Horizontal spacing of the rebars along width of component left [mm]
    ''' </summary>
    ''' <returns></returns>
    Public Property iw_l As Double Implements IComponentResult.iw_l
        Get
            Return _iw_l
        End Get
        Set(value As Double)
            _iw_l = value
        End Set
    End Property
    ''' <summary>
    ''' Horizontal spacing of the rebars along width of component right [mm]
    ''' </summary>
    ''' <returns></returns>
    Public Property iw_r As Double Implements IComponentResult.iw_r
        Get
            Return _iw_r
        End Get
        Set(value As Double)
            _iw_r = value
        End Set
    End Property
End Class
