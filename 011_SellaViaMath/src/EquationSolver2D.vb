''' <summary>
''' Solves the linear system a11·x + a12·y = b1, a21·x + a22·y = b2 by Cramer's rule.
''' A vanishing determinant (parallel lines) leaves the system not solvable.
''' </summary>
Public Class EquationSolver2D

    Public Enum Status
        solvable
        noSolution
        infiniteSolutions
    End Enum

    Private Const Epsilon As Double = 0.000000001

    Private _X As Double
    Private _Y As Double
    Private _SolutionStatus As Status

    Public Sub New(a11 As Double, a12 As Double, b1 As Double, a21 As Double, a22 As Double, b2 As Double)
        Dim det As Double = a11 * a22 - a12 * a21
        If System.Math.Abs(det) < Epsilon Then
            ' Same line when both right-hand determinants vanish as well.
            Dim detX As Double = b1 * a22 - a12 * b2
            Dim detY As Double = a11 * b2 - b1 * a21
            If System.Math.Abs(detX) < Epsilon AndAlso System.Math.Abs(detY) < Epsilon Then
                _SolutionStatus = Status.infiniteSolutions
            Else
                _SolutionStatus = Status.noSolution
            End If
            Return
        End If
        _X = (b1 * a22 - a12 * b2) / det
        _Y = (a11 * b2 - b1 * a21) / det
        _SolutionStatus = Status.solvable
    End Sub

    Public ReadOnly Property X As Double
        Get
            Return _X
        End Get
    End Property

    Public ReadOnly Property Y As Double
        Get
            Return _Y
        End Get
    End Property

    Public ReadOnly Property SolutionStatus As Status
        Get
            Return _SolutionStatus
        End Get
    End Property

End Class
