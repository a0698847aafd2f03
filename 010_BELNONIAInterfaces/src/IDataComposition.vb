' Read-only summary of one dowel arrangement: count, min and max entries, load-degree range, edge
' and spacing lengths as Linear, cost index, peak loads as Pointload, and its own status.
Imports SellaVia.Measurement

Public Interface IDataComposition
    ReadOnly Property th_number As Integer
    ReadOnly Property th_min As String
    ReadOnly Property th_max As String
    ReadOnly Property Load_degree_max As Double
    ReadOnly Property load_degree_min As Double
    ReadOnly Property Edge_left As Linear
    ReadOnly Property Edge_right As Linear
    ReadOnly Property dist_min As Linear
    ReadOnly Property dist_max As Linear
    ReadOnly Property cost_index As Double
    ReadOnly Property Vrd_trag_max As Pointload
    ReadOnly Property V_ex_max As Pointload
    ReadOnly Property DataCompsitionStatus As ICalculationStatus
End Interface
