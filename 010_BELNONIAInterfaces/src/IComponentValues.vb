Imports SellaVia.Measurement

''' <summary>
''' Input values of one component around the unit joint.
''' </summary>
Public Interface IComponentValues
    ''' <summary>
    ''' cnom,d ist die Nennmaß der Betondeckung, die am linken Rand des UJ liegt.
    ''' </summary>
    ReadOnly Property cnom_d As Double

    ''' <summary>
    ''' cnom,f ist die Nennmaß der Betondeckung, die am rechten Rand des UJ liegt.
    ''' </summary>
    ReadOnly Property cnom_f As Double

    ''' <summary>
    ''' id: ist die vorhandene Bauteildicke im Bereich der Lasteinleitung.
    ''' </summary>
    ReadOnly Property id As Double

    ''' <summary>
    ''' h: Höhe des Bauteils.
    ''' </summary>
    ReadOnly Property h As Double
    ReadOnly Property Concrete As String
    ''' <summary>
    ''' Depends on the acting load; see IComponentData for how NaN for C1 changes the measured
    ''' height.
    ''' </summary>
    Function C1(V_ex As Pointload) As Double

    ''' <summary>
    ''' Selects the component kind, which controls the geometry used in the check.
    ''' </summary>
    ReadOnly Property UnitKind As UnitKind
End Interface

''' <summary>
''' Descriptions are resource keys, not display text; values are fixed for persistence.
''' </summary>
Public Enum UnitKind
    <SellaVia.Description("SlabEnum")> Slab = 0
    <SellaVia.Description("WallSideEnum")> WallSide = 1
    <SellaVia.Description("WallFaceEnum")> WallFace = 2
    <SellaVia.Description("JoistSideEnum")> JoistSide = 3
    <SellaVia.Description("SupportEnum")> Support = 4
    <SellaVia.Description("FreeEnum")> Free = 5
End Enum
