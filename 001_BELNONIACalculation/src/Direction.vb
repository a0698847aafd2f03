''' <summary>
''' Direction of a component's reinforcement, passed as the component index of
''' ReinfFactBase.init: lx for component 1, ly for component 2.
''' </summary>
Public Enum Direction
    lx = 1
    ly = 2
End Enum
