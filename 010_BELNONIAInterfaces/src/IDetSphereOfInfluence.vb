''' <summary>
''' Settable inputs for one dowel's detail check: its name and Y place, the component widths,
''' thicknesses, covers and concrete class.
''' </summary>
Public Interface IDetSphereOfInfluence
    Property TrusthThorn As String
    Property pl_Y_dir As Double
    Property comp_iw_l As Double
    Property comp_iw_r As Double
    Property comp_id As Double
    Property comp_h As Double
    Property comp_cnom_f As Double
    Property comp_cnom_d As Double
    Property comp_conCl As String
    Property UJ_width As Double
End Interface
