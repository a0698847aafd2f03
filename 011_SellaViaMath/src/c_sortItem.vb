' Plain record pairing a single-precision distance with a point, both zeroed by the constructor,
' so a point can travel together with a distance value.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports Microsoft.VisualBasic
Imports System.Drawing.Printing

Friend Class c_sortItem
    Private _Dist As Single
    Private _Punkt As PointF
    Sub New()
        _Dist = 0
        _Punkt = PointF.Empty
    End Sub
    Public Property Dist As Single
        Get
            Return _Dist
        End Get
        Set(value As Single)
            _Dist = value
        End Set
    End Property
    Public Property Punkt As PointF
        Get
            Return _Punkt
        End Get
        Set(value As PointF)
            _Punkt = value
        End Set
    End Property
End Class
