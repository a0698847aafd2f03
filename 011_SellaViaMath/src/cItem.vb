' Serializable record pairing a point with a flag that marks whether it lies inside a polygon; the
' constructor starts them at the empty point and False, and the properties just read and write
' them.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Printing

<Serializable()>
Class cItem

    Private _Punkt As PointF
    Private _IsInPolygon As Boolean


    Sub New()
        _Punkt = PointF.Empty
        _IsInPolygon = False
    End Sub
    Public Property Punkt As PointF
        Get
            Return _Punkt
        End Get
        Set(value As PointF)
            _Punkt = value
        End Set
    End Property
    Public Property IsInPoly As Boolean
        Get
            Return _IsInPolygon
        End Get
        Set(value As Boolean)
            _IsInPolygon = value
        End Set
    End Property

End Class
