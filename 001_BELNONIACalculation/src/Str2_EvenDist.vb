''' <summary>
''' Base Strategy for calculation thorns with
''' auto calculation with adaptation of moving 
'''   start position
''' </summary>
''' <remarks></remarks>
Public MustInherit Class Str2_EvenDist
    Inherits StrategyBaseAuto

    ''' <summary>State of the moving phase of Str2_OptimizeSchei.</summary>
    Protected MoveDone As Boolean = False
    Protected No_Error As Boolean = False

    ''' <summary>
    ''' Passes straight through to the StrategyBaseAuto calculation without changing its result.
    ''' </summary>
    Protected Overrides Function CalcList() As BELNONIA.Interfaces.ICalculationList
        Return MyBase.CalcList
    End Function
End Class
