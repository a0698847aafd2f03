Imports BELNONIA.Interfaces
Imports BELNONIA.DetCalcValue
Imports SellaVia.Measurement
''' <summary>
''' Summary of a calculation list: edge distances, min/max spacing, load degree extremes, extreme
''' dowel names and a summed cost index. Problems go into the status error list instead of being
''' thrown, except for name parsing in the loop.
''' </summary>
Public Class DataComposition
    Implements BELNONIA.Interfaces.IDataComposition
    Private _Cost_Index As Double
    Private _dist_max As Linear
    Private _dist_min As Linear
    Private _edge_left As Linear
    Private _edge_right As Linear
    Private _load_degree_min As Double
    Private _load_degree_max As Double
    Private _th_max As String
    Private _th_act As String
    Private _th_min As String
    Private _th_number As Integer
    Private _Th_index_max As Short
    Private _Th_index_min As Short
    Private _V_ex_max As Pointload
    Private _Vrd_trag_max As Pointload
    Private _DCEx As CalcException
    Private _DCErrorList As List(Of CalcException)
    Private _DCStatus As CalculationStatus
    Public ReadOnly Property cost_index As Double Implements BELNONIA.Interfaces.IDataComposition.cost_index
        Get
            Return _Cost_Index
        End Get
    End Property
    ''' <summary>
    ''' Max Distance of thorns
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property dist_max As Linear Implements BELNONIA.Interfaces.IDataComposition.dist_max
        Get
            Return _dist_max
        End Get
    End Property
    ''' <summary>
    ''' Min Distance of thorns
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property dist_min As Linear Implements BELNONIA.Interfaces.IDataComposition.dist_min
        Get
            Return _dist_min
        End Get
    End Property
    ''' <summary>
    ''' Distance of thorns to outer edge left 
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property Edge_left As Linear Implements BELNONIA.Interfaces.IDataComposition.Edge_left
        Get
            Return _edge_left
        End Get
    End Property
    ''' <summary>
    ''' Distance of thorns to outer edge right 
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property Edge_right As Linear Implements BELNONIA.Interfaces.IDataComposition.Edge_right
        Get
            Return _edge_right
        End Get
    End Property

    ''' <summary>
    ''' max degree of capacity V_ex / Vrd_trag
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property Load_degree_max As Double Implements BELNONIA.Interfaces.IDataComposition.Load_degree_max
        Get
            Return _load_degree_max
        End Get
    End Property
    ''' <summary>
    '''  min degree of capacity V_ex / Vrd_trag
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property load_degree_min As Double Implements BELNONIA.Interfaces.IDataComposition.load_degree_min
        Get
            Return _load_degree_min
        End Get
    End Property
    ''' <summary>
    ''' max thornname for Ex and Vrd_trag_max
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property th_max As String Implements BELNONIA.Interfaces.IDataComposition.th_max
        Get
            Return _th_max
        End Get
    End Property
    ''' <summary>
    ''' next thornname for Ex and Vrd_trag_max
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property th_min As String Implements BELNONIA.Interfaces.IDataComposition.th_min
        Get
            Return _th_min
        End Get
    End Property
    ''' <summary>
    ''' number of thorns measured from right (first = 0)
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property th_number As Integer Implements BELNONIA.Interfaces.IDataComposition.th_number
        Get
            Return _th_number
        End Get
    End Property

    ''' <summary>
    ''' max. massive thrust of the thorns
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property V_ex_max As Pointload Implements BELNONIA.Interfaces.IDataComposition.V_ex_max
        Get
            Return _V_ex_max
        End Get
    End Property
    ''' <summary>
    ''' max Rejection Resistance of concrete to the pulling of a thorn
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property Vrd_trag_max As Pointload Implements BELNONIA.Interfaces.IDataComposition.Vrd_trag_max
        Get
            Return _Vrd_trag_max
        End Get
    End Property
    ''' <summary>
    ''' calculate input data of components 1 and 2 for BELNONIA
    ''' </summary>
    ''' <param name="CalcList"></param>
    Public Sub New(CalcList As ICalculationList, UJ_length As Double)
        _dist_max = Linear.Create()
        _dist_min = Linear.Create()
        _edge_left = Linear.Create()
        _edge_right = Linear.Create()
        _load_degree_max = 0.0
        _Th_index_max = 0
        ' 40 is the highest index CheckThorn prices, so any smaller parsed index replaces it.
        _Th_index_min = 40

        _DCStatus = New CalculationStatus(True)
        _DCErrorList = _DCStatus.ErrorList

        ' These start at the joint length so the first dowel always lowers them. With an empty
        ' list, the edges and dist_min stay at UJ_length and dist_max stays 0.
        Dim Edge_left = UJ_length
        Dim Edge_right = UJ_length
        Dim locDist_min = UJ_length
        Dim locDist_max As Double = 0
        Dim locTh_index_max As Integer = 0
        Dim locTh_index_min As Integer = 40
        Dim locPrev_X As Double = Double.NaN

        ' These returns leave every result at its default and the status not OK.
        If CalcList Is Nothing Then
            onForeSeeableError(173100, My.Resources.BelnoniaCalculationRessources.CalculationListIsNothing)
            Return
        ElseIf CalcList.CalcList Is Nothing Then
            onForeSeeableError(173100, My.Resources.BelnoniaCalculationRessources.CalculationListIsNothing)
            Return
        ElseIf UJ_length < 0.0 Then
            onForeSeeableError(173100, My.Resources.BelnoniaCalculationRessources.UnitJointLengthIsUnder0)
            Return
        End If
        ' The count includes Nothing entries.
        _th_number = CalcList.CalcList.Count
        For i As Integer = 0 To CalcList.CalcList.Count - 1
            Dim V_ex As Pointload
            Dim Vrd_trag As Pointload
            ' A Nothing entry is logged and skipped, so it adds nothing to the extremes or the
            ' cost.
            If CalcList.CalcList.Item(i) Is Nothing Then
                _DCEx = New CalcException(173400, String.Format(My.Resources.BelnoniaCalculationRessources.CalculationObjectAt0IsNothing, i))
                _DCErrorList.Add(_DCEx)
            Else
                ' A missing load or resistance counts as 0 kN.
                If CalcList.CalcList.Item(i).V_existing Is Nothing Then
                    V_ex = Pointload.Create(0)
                Else
                    V_ex = CalcList.CalcList.Item(i).V_existing
                End If
                If CalcList.CalcList.Item(i).Vrd_trag Is Nothing Then
                    Vrd_trag = Pointload.Create(0)
                Else
                    Vrd_trag = CalcList.CalcList.Item(i).Vrd_trag
                End If
                Dim _Th_X As Double = CalcList.CalcList.Item(i).th_pl_X_dir

                ' Max. per capita burden A = Ex / Rejection resistance of the concrete
                Me.check_load_degree(Vrd_trag, V_ex, i)

                'check max outer distance of thorns
                If _Th_X < Edge_left Then
                    Edge_left = _Th_X
                End If
                ' The right edge is measured back from the joint end. For example, length 3000 and
                ' X 2800 give 200.
                If (UJ_length - _Th_X) < Edge_right Then
                    Edge_right = (UJ_length - _Th_X)
                End If


                If Double.IsNaN(locPrev_X) Then ' first value of thorn
                    _th_max = CalcList.CalcList.Item(i).th_name
                End If
                _th_act = CalcList.CalcList.Item(i).th_name

                Dim locThornName As String
                ' Names over 17 characters ("HSD BELNONIA 122 V") are cut to their first 16. The cut
                ' name is used for the " (V)" marker.
                If _th_act.Length > 17 Then
                    locThornName = _th_act.Substring(0, 16) ' shorten it
                Else
                    locThornName = _th_act
                End If
                Dim ThNumberName As Integer
                ' The dowel number is the three characters from position 13 for names over 12
                ' characters, otherwise from position 9. If they are missing or not numeric,
                ' Substring or CInt throws out of the constructor.
                If locThornName.Length > 12 Then
                    ThNumberName = CInt(locThornName.Substring(13, 3))
                Else
                    ThNumberName = CInt(locThornName.Substring(9, 3))
                End If


                If Not Double.IsNaN(locPrev_X) Then 'other value of thorn
                    ' Spacing is taken from the previous entry, so entries are expected in
                    ' ascending X order. Out of order, a negative difference becomes dist_min.
                    Dim _Loc_Th_distance As Double = locPrev_X
                    'check min distance of thorns
                    If (_Th_X - _Loc_Th_distance) < locDist_min Then
                        locDist_min = (_Th_X - _Loc_Th_distance)
                    End If
                    'check max distance of thorns
                    If (_Th_X - _Loc_Th_distance) > locDist_max Then
                        locDist_max = (_Th_X - _Loc_Th_distance)
                    End If

                    ' A higher number takes over th_max. An equal number marks the shortened name
                    ' with " (V)".
                    If _th_max <> CalcList.CalcList.Item(i).th_name Then ' name of thorn is different (should be always different (Str-OK-Str))
                        'max th
                        If locTh_index_max < ThNumberName Then ' still max th
                            locTh_index_max = ThNumberName
                            _th_max = CalcList.CalcList.Item(i).th_name
                        ElseIf locTh_index_max = ThNumberName Then ' same th than in before EP 
                            _th_max = locThornName + " (V)"
                        End If

                    End If
                    'min th
                    If _th_min = CalcList.CalcList.Item(i).th_name Then
                        'Nothing to do
                    ElseIf locTh_index_min > ThNumberName Then ' min detected
                        ' A smaller number than any seen so far takes over th_min.
                        locTh_index_min = ThNumberName
                        _th_min = CalcList.CalcList.Item(i).th_name
                    Else
                        'Nothing to do 
                    End If
                Else
                    ' The first dowel seeds both the max and min name tracking.
                    locTh_index_max = ThNumberName
                    locTh_index_min = ThNumberName
                    _th_min = CalcList.CalcList.Item(i).th_name
                    'first value is min value of thorn
                End If
                ' Every non-null entry adds to the cost index, including entries whose name is
                ' already counted.
                Me.CheckThorn(CalcList.CalcList.Item(i).th_name)
                locPrev_X = _Th_X
            End If
        Next ' loop for all calculationobjects

        ' Any error from the loop or CheckThorn marks the whole composition not OK.
        If _DCErrorList.Count > 0 Then
            _DCStatus.SetOk = False
        End If

        _edge_left.SetValue(Linear.mm, Edge_left)
        _edge_right.SetValue(Linear.mm, Edge_right)
        _dist_min.SetValue(Linear.mm, locDist_min)
        _dist_max.SetValue(Linear.mm, locDist_max)
    End Sub
    ''' <summary>
    ''' Load degree = |V_ex / Vrd_trag|. For example, 30 kN / 40 kN gives 0.75.
    ''' </summary>
    Private Sub check_load_degree(Vrd_trag As Pointload, V_ex As Pointload, i As Integer)
        'load degree = V_ex/Vrd_trag
        Dim this_load_degree As Double
        ' Zero resistance gives 1,000,000, so that dowel always sets the maximum.
        If Vrd_trag.Value(Pointload.kN) <> 0.0 Then
            this_load_degree = Math.Abs(V_ex / Vrd_trag)
        Else
            this_load_degree = 1000000
        End If

        ' Only the first present entry seeds the extremes. Later entries only compare against them.
        If _V_ex_max Is Nothing Then ' first calculationObject
            _V_ex_max = V_ex
            _Vrd_trag_max = Vrd_trag
            _load_degree_max = this_load_degree
            _load_degree_min = this_load_degree

            Return
        End If


        If _load_degree_max < this_load_degree Then ' current load is biggest so far
            _load_degree_max = this_load_degree
        End If

        ' Load and resistance extremes are tracked separately, so they may come from different
        ' dowels.
        If _V_ex_max < V_ex Then ' current load is biggest so far
            _V_ex_max = V_ex
        End If

        ' Vrd_trag_max keeps the smallest resistance seen, not the largest.
        If _Vrd_trag_max > Vrd_trag Then ' current resistance is smallest so far
            _Vrd_trag_max = Vrd_trag
        End If


        If _load_degree_min > this_load_degree Then
            ' current load is smallest so far
            _load_degree_min = this_load_degree
        End If

    End Sub
    ''' <summary>
    ''' Reads the two characters after the first "1" in the name as the type index and adds its cost
    ''' weight. For example, text "124" gives 24.
    ''' </summary>
    Private Sub CheckThorn(Th_name As String)
        Dim eVerfPaar As Short
        Dim iPos As Integer = Th_name.IndexOf("1"c)

        ' With no "1" or an unparsable index, eVerfPaar stays 0. That adds 100 to the cost and
        ' sets the min index to 0.
        If iPos < 0 Then
            _DCEx = New CalcException(143160, String.Format(My.Resources.BelnoniaCalculationRessources.Thrustthorn0CouldNtBeParsed, Th_name))
            _DCErrorList.Add(_DCEx)
        Else
            Try
                eVerfPaar = Convert.ToInt16(Th_name.Substring(iPos + 1, 2).Trim)
            Catch ex As Exception
                _DCEx = New CalcException(143161, My.Resources.BelnoniaCalculationRessources.ThrustthornindexCouldNtBeFound)
                _DCErrorList.Add(_DCEx)
            End Try
        End If
        ' Each recognised type adds its fixed weight. Any other index adds 100, which keeps
        ' unrecognised dowels out of the cheapest layouts.
        Select Case eVerfPaar
            Case 22
                _Cost_Index = _Cost_Index + 1
            Case 24
                _Cost_Index = _Cost_Index + 1.266
            Case 28
                _Cost_Index = _Cost_Index + 1.75
            Case 34
                _Cost_Index = _Cost_Index + 3.719
            Case 40
                _Cost_Index = _Cost_Index + 5.062
            Case Else
                _Cost_Index = _Cost_Index + 100
        End Select

        ' _Th_index_max/_Th_index_min are only set here and are not exposed.
        If eVerfPaar > _Th_index_max Then
            _Th_index_max = eVerfPaar
        End If
        If eVerfPaar < _Th_index_min Then
            _Th_index_min = eVerfPaar
        End If

    End Sub

    Public ReadOnly Property DataCompsitionStatus As ICalculationStatus Implements IDataComposition.DataCompsitionStatus
        Get
            Return _DCStatus
        End Get
    End Property
    ''' <summary>
    ''' Foreseeable errors mark the status not OK at once, because the caller returns right after.
    ''' </summary>
    Private Sub onForeSeeableError(ByVal errNo As Integer, ByVal Kind As String)
        _DCEx = New CalcException(errNo, String.Format(My.Resources.BelnoniaCalculationRessources.ErrorInDataComposition0, Kind))
        _DCErrorList.Add(_DCEx)
        _DCStatus.SetOk = False
    End Sub

End Class
