' Orders vp_Point values for sorting by X, by Y, or by distance from the origin (the default). A
' false SortAceding negates the result so the order becomes descending. If either argument is
' Nothing, the two compare as equal.
Imports BELNONIA.Interfaces
Imports SellaVia.ViewGraphic

Public Class vp_pointComparer
    Implements IComparer(Of vp_Point)

    Public Enum Criteria
        X
        Y
        WurzelXundYQuadrat
    End Enum
    Private _sortAceding As Boolean = True
    Private _sortBy As Criteria = Criteria.WurzelXundYQuadrat
    Public Property SortAceding() As Boolean
        Get
            Return _sortAceding
        End Get
        Set(ByVal value As Boolean)
            _sortAceding = value
        End Set
    End Property
    Public Property SortBy() As Criteria
        Get
            Return _sortBy
        End Get
        Set(ByVal value As Criteria)
            _sortBy = value
        End Set
    End Property


    Public Function Compare(x As vp_Point, y As vp_Point) As Integer Implements IComparer(Of vp_Point).Compare
        Dim vp1 As vp_Point = CType(x, vp_Point)
        Dim vp2 As vp_Point = CType(y, vp_Point)

        ' Or evaluates both tests, which is harmless here because neither test has side effects.
        If vp1 Is Nothing Or vp2 Is Nothing Then
            Return 0
        Else
            Dim retval As Integer

            Select Case _sortBy
                Case Criteria.WurzelXundYQuadrat
                    ' Euclidean distance: (3,4) gives 5 and (6,0) gives 6, so (3,4) sorts first
                    ' when ascending.
                    Dim m_R1 As Double = Math.Sqrt(Math.Pow(vp1.X, 2) + Math.Pow(vp1.Y, 2))
                    Dim m_R2 As Double = Math.Sqrt(Math.Pow(vp2.X, 2) + Math.Pow(vp2.Y, 2))
                    retval = m_R1.CompareTo(m_R2)
                Case Criteria.X
                    retval = vp1.X.CompareTo(vp2.X)
                Case Criteria.Y
                    retval = vp1.Y.CompareTo(vp2.Y)
            End Select

            If Not _sortAceding Then
                retval = retval * -1
            End If

            Return retval
        End If
    End Function
End Class
''' <summary>
''' Derives from vp_Point without adding members.
''' </summary>
Public Class vp_point_comparable
    Inherits vp_Point
End Class
