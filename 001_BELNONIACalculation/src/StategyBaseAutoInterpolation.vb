''' <summary>
''' Abstract layer over Str2_EvenDist that adds no members of its own.
''' </summary>
Public MustInherit Class StategyBaseAutoInterpolation
    Inherits Str2_EvenDist
End Class
