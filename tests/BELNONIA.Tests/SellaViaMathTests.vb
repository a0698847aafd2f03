Imports SellaVia.Math

Public Class SellaViaMathTests

    <Test>
    Public Sub EquationSolverSolvesAndRefusesParallelLines()
        ' 2x + y = 5, x - y = 1  →  x = 2, y = 1
        Dim eq As New EquationSolver2D(2, 1, 5, 1, -1, 1)
        Assert.That(eq.SolutionStatus, Iz.EqualTo(EquationSolver2D.Status.solvable))
        Assert.That(eq.X, Iz.EqualTo(2).Within(0.000000001))
        Assert.That(eq.Y, Iz.EqualTo(1).Within(0.000000001))

        ' parallel: x + 2y = 1, 2x + 4y = 5
        Dim parallel As New EquationSolver2D(1, 2, 1, 2, 4, 5)
        Assert.That(parallel.SolutionStatus, Iz.Not.EqualTo(EquationSolver2D.Status.solvable))
        Assert.That(VectorGeo.GetPointOfIntersectionOfTwoLines(New Vector2D(0, 0), New Vector2D(1, 1), New Vector2D(0, 1), New Vector2D(2, 2)), Iz.Null)
    End Sub

    <Test>
    Public Sub TransformationMirrorsAPointAboutAnAxisThroughAnotherPoint()
        ' Axis through (1, 1) at 45°: (3, 1) mirrors to (1, 3).
        Dim p As New PointD(3, 1, 0)
        Geo.Mirror(p, New PointD(1, 1, 0), 45)
        Assert.That(p.X, Iz.EqualTo(1).Within(0.0001))
        Assert.That(p.Y, Iz.EqualTo(3).Within(0.0001))

        ' The operation called last acts first: move by (10, 0), then rotate 90° about the origin.
        Dim t As New Zoom.Transformation()
        t.RotZ(90)
        t.Move(10, 0)
        Dim x As Double = 0, y As Double = 0, z As Double = 0
        t.SetPoint(x, y, z)
        Assert.That(x, Iz.EqualTo(0).Within(0.000000001))
        Assert.That(y, Iz.EqualTo(10).Within(0.000000001))
    End Sub

End Class
