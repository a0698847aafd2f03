''' <summary>
''' Dowel data service of the calculation: the reinforcement values of a dowel type and its steel
''' resistance. Fetched through ApplicationServices (Services section of the program's config).
''' </summary>
Public Interface IReinforcementDataService
    Inherits SellaVia.Common.IService

    ''' <summary>Reinforcement values of the dowel type (name without "HSD ") for the component height in mm.</summary>
    Function GetReinforcementValues(ByVal thornName As String, ByVal comp_h As Double) As IReinforcementValues

    ''' <summary>All reinforcement value sets (one per stirrup diameter) of the dowel type.</summary>
    Function GetReinforcementValuesList(ByVal thornName As String, ByVal comp_h As Double) As List(Of IReinforcementValues)

    ''' <summary>Design steel resistance V_Rd,s of one dowel in kN for the joint width in mm.</summary>
    Function GetVrds(ByVal thornName As String, ByVal ujWidth As Double) As Double
End Interface

''' <summary>
''' One record of dowel reinforcement: stirrup spacings (ex1, ex2, exn, eyn), stirrup offsets
''' (lc1_2 … lc4_2), diameters of stirrups and bars (ds, dsl) and the counts of the stirrup groups
''' and bars (n_Asx1, n_Asx2, n_Asy). Lengths in mm.
''' </summary>
Public Interface IReinforcementValues
    ReadOnly Property ex1 As Double
    ReadOnly Property ex2 As Double
    ReadOnly Property exn As Double
    ReadOnly Property eyn As Double
    ReadOnly Property lc1_2 As Double
    ReadOnly Property lc2_2 As Double
    ReadOnly Property lc3_2 As Double
    ReadOnly Property lc4_2 As Double
    ReadOnly Property ds As Double
    ReadOnly Property dsl As Double
    ReadOnly Property n_Asx1 As Integer
    ReadOnly Property n_Asx2 As Integer
    ReadOnly Property n_Asy As Integer
End Interface
