''' <summary>
''' Interface für das Ergebnis der Berechnung.
''' Wirkungsequivalente Gurtdicke, hw links und rechts vom Einzelkraftpunkt, Abstand des
''' Trägheitsmoments zum Rand.
''' </summary>
Public Interface IComponentResult
    ''' <summary>
    ''' Reinforcement chosen for this component side, stored together with its results.
    ''' </summary>
    Property barList As IBarList
    Property stirrupList As IStirrupList

    ''' <summary>
    ''' Capacity results for this component, one of the design-code specific result types.
    ''' </summary>
    Property resultvalues As IResultValues

    ''' <summary>
    ''' d_mx: ist die wirkungsequivalente Gurtdicke
    ''' </summary>
    Property infl_depht As Double
    ''' <summary>
    ''' hw_left: ist die wirkungsequivalente Gurtdicke inkl. Randschubanteil auf der linken Seite des Einzellastpunktes.
    ''' </summary>
    Property iw_l As Double
    ''' <summary>
    ''' hw_right: ist die wirkungsequivalente Gurtdicke inkl. Randschubanteil auf der rechten Seite des Einzellastpunktes.
    ''' </summary>
    Property iw_r As Double
    ''' <summary>
    ''' C1: ist der Wert für den Abstand der des Trägheitsmoments zum Szeg
    ''' </summary>
    Property C1 As Double
    ''' <summary>
    ''' Undocumented value kept next to infl_depht; its meaning must come from the implementing
    ''' calculation.
    ''' </summary>
    Property d_m As Double
End Interface
