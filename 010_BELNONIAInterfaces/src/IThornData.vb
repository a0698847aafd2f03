''' <summary>
''' Geometry and material values of one dowel type, read-only after loading.
''' </summary>
Public Interface IThornData
    ReadOnly Property Th_name As String

    ''' <summary>
    ''' h: Dicke der Textplatte
    ''' </summary>
    ReadOnly Property Th_h_platte As Double

    ''' <summary>
    ''' ds: Dorndurchmesser oder bei Funktion als Druckkraftsübertrager der Anker
    ''' </summary>
    ReadOnly Property Th_d_dorn As Double

    ''' <summary>
    ''' Ld: Dornlänge bzw bei Funktion als Druckkraftsübertrager der Anker
    ''' </summary>
    ReadOnly Property Th_l_dorn As Double

    ''' <summary>
    ''' hef: Ankereingriff in Beton
    ''' </summary>
    ReadOnly Property Th_hef As Double

    ''' <summary>
    ''' fyk: ist die Streckgrenze beim Dorn bzw. bei Funktion als Druckkraftsübertrager die Streckgrenze beim Anker
    ''' </summary>
    ReadOnly Property Th_pl_Y_dir As Double

    ''' <summary>
    ''' b_plate: Textplatte Breite
    ''' </summary>
    ReadOnly Property Th_b_platte As Double

    ''' <summary>
    ''' d_body: Klemmkörper am Ende des dornes
    ''' </summary>
    ReadOnly Property Th_d_body As Double

    ''' <summary>
    ''' d_sleeve: Klemmenkörper Durchschnitte
    ''' </summary>
    ReadOnly Property Th_d_huelse As Double

    ''' <summary>
    ''' H_all: gesamte höhe der Textplatte einschließlich die Klemmkörper
    ''' </summary>
    ReadOnly Property Th_H_all As Double

    ''' <summary>
    ''' t: die Dicke der Klemmkörper
    ''' </summary>
    ReadOnly Property Th_t As Double

    ''' <summary>
    ''' t1: es ist der Wert des Freiraums zwischen Klemmkörpern
    ''' </summary>
    ReadOnly Property Th_t_l As Double

    ''' <summary>
    ''' As: die Querschnittsfläche des Dornes
    ''' </summary>
    ReadOnly Property Th_A_s As Double

    ''' <summary>
    ''' b: der Abstand zwischen dem vorderen Klemmkörper und dem Ende der Platte
    ''' </summary>
    ReadOnly Property Th_b_L As Double

    ''' <summary>
    ''' c: ist die Mindestbetondeckung für die Textplatte und dem Dorn
    ''' </summary>
    ReadOnly Property Th_L_c As Double
    ''' <summary>
    ''' Status of loading the dowel data; values are only meaningful when IsOK is true.
    ''' </summary>
    ReadOnly Property status As ICalculationStatus
End Interface
