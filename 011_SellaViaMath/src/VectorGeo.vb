''' <summary>
''' Shared geometry helpers. All angles are in degrees. Vector2D is compared with Is Nothing here,
''' so it is a reference type: a Sub that assigns X or Y on a parameter changes the caller's object.
''' Functions that return a point use Nothing for "no result". Tolerances are absolute, not relative
''' to size, and differ per method (0.00001, 0.0001, 0.001).
''' </summary>
Public Class VectorGeo
#Region "Shared Methods"
    ''' <summary>
    ''' Mirror a point on a mirror axis
    ''' </summary>
    ''' <param name="V">Point</param>
    ''' <param name="P_Basis">Base point of the mirroring axis</param>
    ''' <param name="Angle">Angle of the mirror axis in degrees (0 = horizontal, 90 = vertical)</param>
    Public Shared Sub Mirror(ByVal v As Vector2D, ByVal P_Basis As PointD, ByVal Angle As Double)
        ' An Angle within 0.001 degree of 0 or 90 is mirrored directly in Double; every other
        ' angle, including 180 and 270, goes through the transformation path. Example for a
        ' horizontal axis through Y = 2: a point at Y = 5 goes to -3 + 2 = -1. v is changed in
        ' place.
        Select Case Angle
            Case -0.001 To 0.001
                Dim Y As Double = v.Y - P_Basis.Y
                Y = -1 * Y + P_Basis.Y
                v.Y = Y

            Case 89.999 To 90.001
                Dim X As Double = v.X - P_Basis.X
                X = -1 * X + P_Basis.X
                v.X = X

            Case Else
                Dim t As New Zoom.Transformation
                Dim p As System.Drawing.PointF
                t.Move(P_Basis.X, P_Basis.Y)
                t.RotZ(Angle)
                t.Mirror(1, -1, 1)
                t.RotZ(-Angle)
                t.Move(-P_Basis.X, -P_Basis.Y)
                ' The general case passes the coordinates through Single, keeping only about 7
                ' significant digits.
                t.SetPoint(New System.Drawing.PointF(CSng(v.X), CSng(v.Y)), p)
                v.X = p.X
                v.Y = p.Y
        End Select
    End Sub

    ''' <summary>
    ''' Returns the Vector2D pointing to the bisectors of an angle defined by two vectors
    ''' </summary>
    ''' <param name="vec1">First vector</param>
    ''' <param name="vec2">Second vector</param>
    ''' <returns></returns>
    Public Shared Function BisectorsOfAnAngle(ByVal vec1 As Vector2D, ByVal vec2 As Vector2D) As Vector2D

        Dim l1 As Double = vec1.Length
        Dim l2 As Double = vec2.Length

        ' A zero-length input has no direction, so the result is Nothing.
        If l1 = 0 Or l2 = 0 Then Return Nothing

        ' Opposite vectors would sum to zero, so a perpendicular is returned instead: vec1 turned
        ' by 90 through Rotate, which keeps vec1's length rather than length 1.
        If System.Math.Abs(System.Math.Abs(vec2.Angle - vec1.Angle) - 180) < 0.0001 Then
            'vector with angle 0 :
            Dim v As New Vector2D(vec1)
            v.Rotate(90)
            Return v
        Else
            ' The sum of unit vectors lies on the bisector but is not normalized. Its length is
            ' 2*cos(theta/2), e.g. sqrt(2) for perpendicular inputs.
            Return vec1 / l1 + vec2 / l2
        End If

    End Function

    ''' <summary>
    ''' Gets the plumb Point2D on a Line defined by 2 Point2Ds (lP1,lP2)
    ''' and a Point (P)
    ''' </summary>
    ''' <param name="lP1">First Point of the Line</param>
    ''' <param name="lP2">Second Point of the Line</param>
    ''' <param name="P">Point that's height is needed</param>
    ''' <returns>
    ''' </returns>
    Public Shared Function GetPlumbPointOnLine(ByVal lP1 As Vector2D, ByVal lP2 As Vector2D, ByVal P As Vector2D) As Vector2D

        ' NegativAbsValue is the signed distance from lP1 to the foot along the line, and factor
        ' is that distance divided by the line length, so the result is lP1 + factor*(lP2 - lP1).
        ' The line is unbounded, so factor may fall below 0 or above 1. Example: lP1 (0,0), lP2
        ' (4,0), P (1,3) give 1 and 0.25, so the foot is (1,0).
        Dim NegativAbsValue As Double
        Dim factor As Double

        'Verhältnis:

        ' NegativAbsValue / AbsoluteValue(lp1-lp2) = factor / lP2.X-lP1.X

        'Länge der Strecke lp1 bis lp2:
        Dim denominator As Double = System.Math.Sqrt(System.Math.Pow(lP2.X - lP1.X, 2) + System.Math.Pow(lP2.Y - lP1.Y, 2))

        'Bei Toleranzunterschreitung -> Abbruch:

        If denominator < 0.0001 Then

            ' Points closer together than 0.0001 define no direction.
            Return Nothing

        End If

        'Länge des Faktors:
        NegativAbsValue = ((lP2.X - lP1.X) * (P.X - lP1.X) + (lP2.Y - lP1.Y) * (P.Y - lP1.Y)) / denominator

        'Faktor (vorweg den Vektor auf 1 verkürzen):
        factor = System.Math.Sqrt(System.Math.Pow(NegativAbsValue, 2) / (System.Math.Pow(lP2.X - lP1.X, 2) + System.Math.Pow(lP2.Y - lP1.Y, 2)))

        'Bei negativem Wert negativierten:
        If NegativAbsValue < 0 Then factor = -factor

        Return New Vector2D((lP2.X - lP1.X) * factor + lP1.X, (lP2.Y - lP1.Y) * factor + lP1.Y)

    End Function

    ''' <summary>
    ''' Gets the plumb Vector2D on a section defined by 2 Vector2Ds (lP1,lP2).
    ''' Returns nothing if the plumb Vector2D is not on the section.
    ''' </summary>
    ''' <param name="lP1">First Point of the section</param>
    ''' <param name="lP2">Second Point of the section</param>
    ''' <param name="P">Point that's height is needed</param>
    ''' <returns>The plumb point to the point P or nothing if the plumb point is not on the section.
    ''' </returns>
    Public Shared Function GetPlumbPointOnSection(ByVal lP1 As Vector2D, ByVal lP2 As Vector2D, ByVal P As Vector2D) As Vector2D

        Dim NegativAbsValue As Double
        Dim factor As Double

        'Verhältnis:

        ' NegativAbsValue / AbsoluteValue(lp1-lp2) = factor / lP2.X-lP1.X

        'Länge der Strecke lp1 bis lp2:
        Dim denominator As Double = System.Math.Sqrt(System.Math.Pow(lP2.X - lP1.X, 2) + System.Math.Pow(lP2.Y - lP1.Y, 2))

        'Bei Toleranzunterschreitung -> Abbruch:

        If denominator < 0.0001 Then

            Return Nothing

        End If

        'Länge des Faktors:
        NegativAbsValue = ((lP2.X - lP1.X) * (P.X - lP1.X) + (lP2.Y - lP1.Y) * (P.Y - lP1.Y)) / denominator

        'Faktor (vorweg den Vektor auf 1 verkürzen):
        factor = System.Math.Sqrt(System.Math.Pow(NegativAbsValue, 2) / (System.Math.Pow(lP2.X - lP1.X, 2) + System.Math.Pow(lP2.Y - lP1.Y, 2)))

        'Bei negativem Wert negativierten:
        If NegativAbsValue < 0 Then factor = -factor

        ' The endpoints are included: the signed distance must lie in [0, length]. Example:
        ' section (0,0)-(4,0) and P (5,1) give 5 > 4, so the result is Nothing. Nothing therefore
        ' means either off the section or a section shorter than 0.0001.
        Select Case NegativAbsValue
            Case Is < 0
                Return Nothing

            Case Is > denominator
                Return Nothing

            Case Else
                Return New Vector2D((lP2.X - lP1.X) * factor + lP1.X, (lP2.Y - lP1.Y) * factor + lP1.Y)

        End Select

    End Function

    ''' <summary>
    ''' Returns the Distance between two Vector2Ds
    ''' </summary>
    ''' <param name="v1">First Vector2D</param>
    ''' <param name="v2">Second Vector2D</param>
    ''' <returns>Distance</returns>
    Public Shared Function Distance(ByVal v1 As Vector2D, ByVal v2 As Vector2D) As Double
        Return (v2 - v1).Length
    End Function

    ''' <summary>
    ''' Returns a Vector2D on a line through V1 in direction of v2 with the given distance between V1 and the new Vector2D.
    ''' </summary>
    ''' <param name="v1">First Vector2D of the line.</param>
    ''' <param name="v2">Second Vector2D of the line.</param>
    ''' <param name="distanceOfP1">New distance between the first Vector2D anf the returned point.</param>
    ''' <returns>The distance must be smaller then the orginal distance.</returns>
    Public Shared Function GetPointOnLineWithDistance(ByVal v1 As Vector2D, ByVal v2 As Vector2D, ByVal distanceOfP1 As Double) As Vector2D

        ' Only an exact zero length is rejected.
        Dim currentDistance As Double = (v2 - v1).Length

        'Circumvents by rounding errors with very little else
        If currentDistance = 0 Then Return Nothing

        ' factor is the fraction of v1->v2 to travel. Above 1 the point lands beyond v2, below 0
        ' behind v1. Example: v1 (0,0), v2 (3,4), distance 10 give factor 2 and the point (6,8).
        Dim factor As Double = distanceOfP1 / Distance(v1, v2)

        Dim result As New Vector2D(v1.X + factor * (v2.X - v1.X), v1.Y + factor * (v2.Y - v1.Y))

        Return result

    End Function

    ''' <summary>
    ''' Returns the Point2D of intersection between two Lines
    ''' </summary>
    ''' <param name="startPoint1">Start-Point of the first line</param>
    ''' <param name="directtion1">Direction-Vector2D of the first line</param>
    ''' <param name="startPoint2">Start-Point of the second line</param>
    ''' <param name="directtion2">Direction-Vector2D of the second line</param>
    ''' <returns>The point of intersection</returns>
    ''' <remarks>If the two lines run parallel then the function returns "Nothing"</remarks>
    Public Shared Function GetPointOfIntersectionOfTwoLines(ByVal startPoint1 As Vector2D, ByVal directtion1 As Vector2D, ByVal startPoint2 As Vector2D, ByVal directtion2 As Vector2D) As Vector2D

        ' The arguments are the two rows of startPoint1 + x*directtion1 = startPoint2 +
        ' y*directtion2.
        Dim equ As New EquationSolver2D(directtion1.X, -directtion2.X, startPoint2.X - startPoint1.X, directtion1.Y, -directtion2.Y, startPoint2.Y - startPoint1.Y)

        ' Parallel lines are not solvable and give Nothing.
        If equ.SolutionStatus = EquationSolver2D.Status.solvable Then

            Dim x As Double = equ.X
            Dim y As Double = equ.Y

            'Intersection point:
            Return startPoint1 + x * directtion1

        Else

            Return Nothing

        End If

    End Function

    ''' <summary>
    ''' Gets the Angle between two Vector2Ds.
    ''' </summary>
    ''' <param name="a">Vector2D a</param>
    ''' <param name="b">Vector2D b</param>
    ''' <returns>Angle in degrees</returns>
    Public Shared Function GetAngleBetweenTwoVectors(ByVal a As Vector2D, ByVal b As Vector2D) As Double

        'The two Lengths of the vectors:
        Dim Length1 As Double = a.Abs * b.Abs

        If Not Length1 = 0 Then

            ' a*b is the dot product. Rounding to 10 decimals keeps the cosine within [-1, 1] when
            ' rounding produces values such as 1.0000000000000002, for which Acos returns NaN. The
            ' result is unsigned, 0 to 180, and says nothing about the side.
            Return System.Math.Acos(System.Math.Round(a * b / (a.Abs * b.Abs), 10)) * 180 / System.Math.PI

        Else

            ' A zero vector gives 0 degrees, the same as parallel vectors.
            Return 0

        End If

    End Function

    ''' <summary>
    ''' Returns if a Vector2D is on the right side of a line
    ''' </summary>
    ''' <param name="lP1">First point of the line</param>
    ''' <param name="lP2">Second point of the line</param>
    ''' <param name="P"></param>
    ''' <returns>Boolean</returns>
    ''' <remarks>If lp1 and lp2 are equal then the function returns false</remarks>
    Public Shared Function IsPointOnRightSide(ByVal lP1 As Vector2D, ByVal lP2 As Vector2D, ByVal P As Vector2D) As Boolean

        'Attention: If lp1 = lp2 then the direction vector is nothing:
        If (lP2 - lP1).Length = 0 Then Return False

        'If the Point2D P lies directly on the Line it is also true
        'In this case the angle of the Point and the direction vector should be 0 but due to rounding errors this is only approximately reached.
        'This is why the 2nd condition (angle = 0) is a little bit relaxed

        'The point of intersection of the straight line with the parallel
        'to the straight line through point P:

        Dim Ips As Vector2D = GetPlumbPointOnLine(lP1, lP2, P)

        'Normal vector:
        Dim NV As Vector2D = P - Ips

        'Direction vector of the Line
        Dim RV As Vector2D = (lP2 - lP1).Normal

        ' NV is perpendicular to the line, so it either points along RV or against it. The result
        ' is True when it points along RV (within 0.0001 degree) or when P lies on the line. Which
        ' geometric side this is depends on how Normal is oriented. Swapping lP1 and lP2 flips the
        ' answer for points off the line.
        Return (NV.Length = 0 Or GetAngleBetweenTwoVectors(NV, RV) < 0.0001)

    End Function

    '''<overloads>
    ''' <summary>
    ''' Gibt den Schnittpunkt der geometrischen Figuren zurück (nur Gerade).
    ''' </summary>
    ''' <param name="g11">Erster Geradenpunkt der ersten Geraden.</param>
    ''' <param name="g12">Zwieter Geradenpunkt der ersten Geraden.</param>
    ''' <param name="g21">Erster Geradenpunkt der zweiten Geraden.</param>
    ''' <param name="g22">Zwieter Geradenpunkt der zweiten Geraden.</param>
    ''' <returns>Schnittpunkt wenn existent, ansonsten Nothing.</returns>
    '''</overloads>
    Public Shared Function IntersectionLineLine(ByVal g11 As Vector2D,
                                           ByVal g12 As Vector2D,
                                           ByVal g21 As Vector2D,
                                           ByVal g22 As Vector2D) As Vector2D
        Return VectorGeo.IntersectionLineLine(g11, g12, g21, g22, False, False)
    End Function

    '''<overloads>
    ''' <summary>
    ''' Gets the intersection point of the geometric figures (nur Gerade).
    ''' </summary>
    ''' <param name="g11">First point of the first straight line.</param>
    ''' <param name="g12">Second point of the first straight line.</param>
    ''' <param name="g21">First point of the second straight line.</param>
    ''' <param name="g22">Second point of the second straight line.</param>
    ''' <param name="isOnG1">Boolean: True, if the intersection point lies on the first straight line.</param>
    ''' <param name="isOnG2">Boolean: True, if the intersection point lies on the second straight line.</param>
    ''' <returns>Intersection point if it exists, otherwise Nothing.</returns>
    ''' <remarks>When at least one end is on the section is returned.</remarks>
    '''</overloads>
    Public Shared Function IntersectionLineLine(ByVal g11 As Vector2D,
                                           ByVal g12 As Vector2D,
                                           ByVal g21 As Vector2D,
                                           ByVal g22 As Vector2D,
                                           ByVal isOnG1 As Boolean,
                                           ByVal isOnG2 As Boolean) As Vector2D
        ' The unbounded lines are intersected first; the segment flags are applied afterwards.
        Dim ipv As Vector2D = IntersectionLineLine(New SellaVia.Math.StraightLine(g11, g12 - g11),
                                               New SellaVia.Math.StraightLine(g21, g22 - g21))

        If ipv Is Nothing Then Return Nothing

        Dim f1, f2 As Double
        ' -1 remains for a segment shorter than 0.00001 in both axes, and it counts as off that
        ' segment.
        f1 = -1
        ' f is ipv's parameter on the segment: 0 at the first point and 1 at the second. It comes
        ' from X unless |dx| <= 0.00001, then from Y. Rounding to 5 decimals keeps an endpoint hit
        ' inside [0, 1]. Example: g11 (0,0), g12 (4,0), ipv (4.0000001, 0) give 1.000000025, which
        ' rounds to 1.
        If System.Math.Abs(g12.X - g11.X) > 0.00001 Then
            f1 = System.Math.Round((ipv.X - g11.X) / (g12.X - g11.X), 5)
        ElseIf System.Math.Abs(g12.Y - g11.Y) > 0.00001 Then
            f1 = System.Math.Round((ipv.Y - g11.Y) / (g12.Y - g11.Y), 5)
        End If

        f2 = -1
        If System.Math.Abs(g22.X - g21.X) > 0.00001 Then
            f2 = System.Math.Round((ipv.X - g21.X) / (g22.X - g21.X), 5)
        ElseIf System.Math.Abs(g22.Y - g21.Y) > 0.00001 Then
            f2 = System.Math.Round((ipv.Y - g21.Y) / (g22.Y - g21.Y), 5)
        End If

        ' The endpoints are included, so touching at a vertex counts as an intersection.
        If (isOnG1 And (f1 < 0 Or f1 > 1)) Then Return Nothing
        If (isOnG2 And (f2 < 0 Or f2 > 1)) Then Return Nothing

        Return ipv
    End Function

    ''' <summary>
    ''' Gets the Intersection-Point2D of 2 Lines
    ''' </summary>
    ''' <param name="G1">The first Line</param>
    ''' <param name="G2">The second Line</param>
    ''' <returns>Vector2D if intersection-point exists</returns>
    Private Shared Function IntersectionLineLine(ByVal G1 As SellaVia.Math.StraightLine, ByVal G2 As SellaVia.Math.StraightLine) As Vector2D
        Dim eq As New EquationSolver2D(G1.Direction.X, _
                                                -G2.Direction.X, _
                                                G2.Anchor.X - G1.Anchor.X, _
                                                G1.Direction.Y, _
                                                -G2.Direction.Y, _
                                                G2.Anchor.Y - G1.Anchor.Y)

        If eq.SolutionStatus = EquationSolver2D.Status.solvable Then
            Dim a As Double = eq.X
            Dim b As Double = eq.Y
            ' a is the parameter along G1.
            Return G1.VPoint(a)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Checks if the angle of the insert is between the angle of the startpoint and the endpoint
    ''' </summary>
    ''' <param name="angle">Angle to check in degree</param>
    ''' <param name="angleStart">Angle of the start in degree</param>
    ''' <param name="angleEnd">Angle of the end in degree</param>
    ''' <returns>Boolean</returns>
    Public Shared Function CheckAngleBetweenStartAngleEndAngleDEG(ByVal angle As Double, _
                                                                  ByVal angleStart As Double, _
                                                                  ByVal angleEnd As Double) As Boolean

        ' VB Mod keeps the sign of the dividend (-30 Mod 360 = -30), hence the +360 corrections
        ' below, which bring all three values into [0, 360).
        angle = angle Mod 360
        angleStart = angleStart Mod 360
        angleEnd = angleEnd Mod 360
        If angle < 0 Then angle = angle + 360
        If angleStart < 0 Then angleStart = angleStart + 360
        If angleEnd < 0 Then angleEnd = angleEnd + 360

        ' A range whose start is above its end wraps through 0: start 300 and end 60 accept 10 and
        ' reject 180. An end of 360 becomes 0, so a range 0 to 360 accepts only 0.
        If angleStart <= angleEnd Then
            Return (angle >= angleStart And angle <= angleEnd)
        ElseIf angle >= angleStart And angle <= 360 Then
            Return True
        ElseIf angle >= 0 And angle <= angleEnd Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Returns the Intersection-Point2D(s) of a Circle with a straigt Line
    ''' </summary>
    ''' <param name="center">Center-Point2D of the circle</param>
    ''' <param name="radius">Radius of the circle</param>
    ''' <param name="startPoint">Start-Point2D of the line</param>
    ''' <param name="endPoint">End-Point2D of the line</param>
    ''' <param name="startAngleDEG">Start-Angle of the circle</param>
    ''' <param name="endAngleDEG">End-Angle of the circle</param>
    ''' <param name="onlyVectorDirection">Boolean true if the cut-point is allowed in opposite direction of the vector else false</param>
    ''' <returns>Nearest cut Point2D is returned</returns>
    Public Shared Function IntersectionLineCircle(ByVal center As Vector2D, _
                                                  ByVal radius As Double, _
                                                  ByVal startPoint As Vector2D, _
                                                  ByVal endPoint As Vector2D, _
                                                  ByVal startAngleDEG As Double, _
                                                  ByVal endAngleDEG As Double, _
                                                  ByVal onlyVectorDirection As Boolean) As Vector2D


        Dim cut1, cut2 As Vector2D
        cut1 = Nothing
        cut2 = Nothing

        ' The direction is endPoint - startPoint, so the parameter f below is 0 at startPoint and
        ' 1 at endPoint. Points beyond endPoint are not excluded.
        If VectorGeo.IntersectionLineCircle(center, radius, startPoint, endPoint - startPoint, cut1, cut2) Then
            If Not cut1 Is Nothing Then
                Dim f As Double = 0
                ' f comes from X unless the segment is nearly vertical, then from Y, and is
                ' rounded to 5 decimals. A segment shorter than 0.00001 in both axes leaves f = 0,
                ' which onlyVectorDirection rejects.
                If System.Math.Abs(endPoint.X - startPoint.X) > 0.00001 Then
                    f = System.Math.Round((cut1.X - startPoint.X) / (endPoint.X - startPoint.X), 5)
                ElseIf System.Math.Abs(endPoint.Y - startPoint.Y) > 0.00001 Then
                    f = System.Math.Round((cut1.Y - startPoint.Y) / (endPoint.Y - startPoint.Y), 5)
                End If
                ' Atan2 returns -180 to 180 degrees; CheckAngleBetweenStartAngleEndAngleDEG maps
                ' it to [0, 360).
                Dim angleDEG As Double = System.Math.Atan2(cut1.Y - center.Y, cut1.X - center.X) * 180 / System.Math.PI
                ' cut1 is tested first and, for a secant, is the crossing farther along the
                ' direction. The first cut that passes is returned, so this is not necessarily the
                ' nearer one. f > 0 is strict, so a cut exactly at startPoint is rejected when
                ' onlyVectorDirection is set.
                If CheckAngleBetweenStartAngleEndAngleDEG(angleDEG, startAngleDEG, endAngleDEG) And (Not onlyVectorDirection Or f > 0) Then Return cut1
            End If

            If Not cut2 Is Nothing Then
                Dim f As Double = 0
                If System.Math.Abs(endPoint.X - startPoint.X) > 0.00001 Then
                    f = System.Math.Round((cut2.X - startPoint.X) / (endPoint.X - startPoint.X), 5)
                ElseIf System.Math.Abs(endPoint.Y - startPoint.Y) > 0.00001 Then
                    f = System.Math.Round((cut2.Y - startPoint.Y) / (endPoint.Y - startPoint.Y), 5)
                End If
                Dim angleDEG As Double = System.Math.Atan2(cut2.Y - center.Y, cut2.X - center.X) * 180 / System.Math.PI
                If CheckAngleBetweenStartAngleEndAngleDEG(angleDEG, startAngleDEG, endAngleDEG) And (Not onlyVectorDirection Or f > 0) Then Return cut2
            End If

        End If

        'No point available
        Return Nothing

    End Function

    ''' <summary>
    ''' Gets the intersection Vector2D(s) of a cicle with a straigt line.
    ''' </summary>
    ''' <param name="center">Center Vector2D of the circle.</param>
    ''' <param name="radius">Radius of the circle.</param>
    ''' <param name="achorPoint">Anchor Vector2D of the straight line.</param>
    ''' <param name="direction">Direction Vector2D of the straight line.</param>
    ''' <param name="cut1">First point of intersection or Nothing.</param>
    ''' <param name="cut2">Second point of intersection or Nothing.</param>
    ''' <returns>One or two points of intersection. Zero intersection points 
    ''' give a boolean value of false.</returns>
    ''' <remarks></remarks>
    Public Shared Function IntersectionLineCircle(ByVal center As Vector2D, _
                                                 ByVal radius As Double, _
                                                 ByVal achorPoint As Vector2D, _
                                                 ByVal direction As Vector2D, _
                                                 ByRef cut1 As Vector2D, _
                                                 ByRef cut2 As Vector2D) As Boolean
        ' For a tangent line cut2 stays Nothing, so callers check both cuts for Nothing.
        cut1 = Nothing
        cut2 = Nothing

        Dim c As New Circle(center, radius)
        Dim s As New StraightLine(achorPoint, direction)

        'Projection of center to straight line:
        Dim distanceProjectionToCenter As Double = _
                            System.Math.Abs(direction.Normal * (c.Center - achorPoint))
        Dim eps As Double = 0.00001

        ' An eps band of 0.00001 around the radius counts as tangency and yields a single point.
        If distanceProjectionToCenter - eps > c.Radius Then
            Return False
        ElseIf System.Math.Abs(distanceProjectionToCenter - c.Radius) <= eps Then
            'The staight line is tangent to the circle:
            Dim h As New StraightLine(c.Center, s.Direction.Normal)
            cut1 = IntersectionLineLine(s, h)

            If cut1 Is Nothing Then Return False

        Else
            '--> http://www.delphi-treff.de/tipps-tricks/grafik/amp-plotten/direkte-formel-zur-berechnung-des-schnittpunktes-zweier-linien/
            Dim a As Double = s.Direction.X * s.Direction.X + s.Direction.Y * s.Direction.Y
            Dim b1 As Double = s.Anchor.X - c.Center.X
            Dim b2 As Double = s.Anchor.Y - c.Center.Y
            Dim lC As Double = (2 * s.Direction.X * b1 + 2 * s.Direction.Y * b2) / a
            Dim lb As Double = (b1 * b1 + b2 * b2 - c.Radius * c.Radius) / a
            Dim u As Double = -lC / 2 + System.Math.Sqrt(lC * lC / 4 - lb)
            Dim v As Double = -lC / 2 - System.Math.Sqrt(lC * lC / 4 - lb)

            ' cut1 always has the larger parameter, so it lies farther along the direction than
            ' cut2.
            cut1 = s.VPoint(u)
            cut2 = s.VPoint(v)

        End If

        Return True

    End Function

    ''' <summary>
    ''' Returns if a Point2D is on a plane
    ''' </summary>
    ''' <param name="p">Point</param>
    ''' <param name="s">First Vector2D defining the plane</param>
    ''' <param name="p1E">Second Vector2D defining the plane</param>
    ''' <param name="p2E">Third Vector2D defining the plane</param>
    ''' <returns>Boolean - true, if the point is on the plane</returns>
    Public Shared Function PointOnPlane2D(ByVal p As PointD, ByVal s As PointD, ByVal p1E As PointD, ByVal p2E As PointD) As Boolean

        Dim eq As New EquationSolver2D(p1E.X - s.X, _
                                                p2E.X - s.X, _
                                                p.X - s.X, _
                                                p1E.Y - s.Y, _
                                                p2E.Y - s.Y, _
                                                p.Y - s.Y)

        ' This solves p - s = x*(p1E - s) + y*(p2E - s) and requires only x >= 0 and y >= 0, with
        ' no x + y <= 1. The region is therefore the unbounded wedge at s between the two rays.
        ' Example: s (0,0), p1E (1,0), p2E (0,1), p (5,5) give x = y = 5, so True. Collinear
        ' points are not solvable and give False.
        Return (eq.SolutionStatus = EquationSolver2D.Status.solvable AndAlso (eq.X >= 0 And eq.Y >= 0))

    End Function

    ''' <summary>
    ''' Returns if a Point2D is on a plane
    ''' </summary>
    ''' <param name="p">Point</param>
    ''' <param name="s">First Vector2D defining the plane</param>
    ''' <param name="p1E">Second Vector2D defining the plane</param>
    ''' <param name="p2E">Third Vector2D defining the plane</param>
    ''' <returns>Boolean - true, if the point is on the plane</returns>
    Public Shared Function PointOnPlane2D(ByVal p As Vector2D, ByVal s As Vector2D, ByVal p1E As Vector2D, ByVal p2E As Vector2D) As Boolean

        Dim eq As New EquationSolver2D(p1E.X - s.X, _
                                                p2E.X - s.X, _
                                                p.X - s.X, _
                                                p1E.Y - s.Y, _
                                                p2E.Y - s.Y, _
                                                p.Y - s.Y)

        Return (eq.SolutionStatus = EquationSolver2D.Status.solvable AndAlso (eq.X >= 0 And eq.Y >= 0))
    End Function

    ''' <summary>
    ''' Check if the point lays in the section defined by the start- and the end-point on a circular arc around the center.
    ''' </summary>
    ''' <param name="centerPoint">Center-Point2D.</param>
    ''' <param name="startPoint">Start-Point2D.</param>
    ''' <param name="betweenPoint">Point2D between start- and end-point.</param>
    ''' <param name="endPoint">End-Point2D.</param>
    ''' <param name="testPoint">Point2D to check.</param>
    ''' <returns>True if point is in the defined section, else false.</returns>
    Public Shared Function IsPointInArc(ByVal centerPoint As Vector2D, ByVal startPoint As Vector2D, _
                                         ByVal betweenPoint As Vector2D, ByVal endPoint As Vector2D, _
                                         ByVal testPoint As Vector2D) As Boolean
        Dim pt_cnt As Vector2D = testPoint - centerPoint
        Dim p0_cnt As Vector2D = startPoint - centerPoint
        Dim p1_cnt As Vector2D = betweenPoint - centerPoint
        Dim p2_cnt As Vector2D = endPoint - centerPoint
        'p1_cnt should have shorter length than the radius is!
        If p1_cnt.Abs < pt_cnt.Abs - 0.00001 Then Return False

        ' Unsigned angles add up to the angle between two radii only when the test radius lies
        ' between them. Example: start 0, between 45, end 90: a test at 30 gives 15 + 30 = 45, so
        ' True. A test at 120 gives 195 against 45, and 105 against 45 on the end side, so False.
        ' Each half, start-between and between-end, must be at most 180 degrees.
        Dim angle_a As Double = VectorGeo.GetAngleBetweenTwoVectors(p1_cnt, pt_cnt) + VectorGeo.GetAngleBetweenTwoVectors(p0_cnt, pt_cnt)
        ' The 0.00001 degree tolerance only absorbs rounding; a point just outside the wedge
        ' fails.
        If System.Math.Abs(VectorGeo.GetAngleBetweenTwoVectors(p1_cnt, p0_cnt) - angle_a) < 0.00001 Then Return True
        Dim angle_b As Double = VectorGeo.GetAngleBetweenTwoVectors(p1_cnt, pt_cnt) + VectorGeo.GetAngleBetweenTwoVectors(p2_cnt, pt_cnt)
        If System.Math.Abs(VectorGeo.GetAngleBetweenTwoVectors(p1_cnt, p2_cnt) - angle_b) < 0.00001 Then Return True

        Return False

    End Function

    ''' <summary>
    ''' Check if the point lays in the section defined by the start- and end-point on a circular arc around the center.
    ''' This function can calculate arcs 360 degrees or more.
    ''' </summary>
    ''' <param name="centerPoint">Center-Point2D.</param>
    ''' <param name="startPoint">Start-Point2D.</param>
    ''' <param name="endPoint">End-Point2D.</param>
    ''' <param name="testPoint">Point2D to check.</param>
    ''' <param name="tolerance">Tolerance of the arc end positions.</param>
    ''' <returns>True if point is in the defined section, else false.</returns>
    Public Shared Function IsPointOnArc(ByVal centerPoint As Vector2D, ByVal startPoint As Vector2D, _
                                        ByVal endPoint As Vector2D, ByVal testPoint As Vector2D, _
                                        Optional ByVal tolerance As Double = 0.001) As Boolean
        Dim pt_cnt As Vector2D = testPoint - centerPoint
        Dim p0_cnt As Vector2D = startPoint - centerPoint
        Dim p1_cnt As Vector2D = endPoint - centerPoint

        ' Start and end must share a radius within tolerance, otherwise this throws rather than
        ' returning False.
        If System.Math.Abs(p0_cnt.Length - p1_cnt.Length) > tolerance Then Throw New Exception("Start and end point does not lie on a common circular arc.")

        If System.Math.Abs(p0_cnt.Length - pt_cnt.Length) > tolerance Then Return False

        ' This is the sweep from start to end in increasing Angle, in [0, 360). Example: a start
        ' at 350 and an end at 20 give (20 - 350 + 360) Mod 360 = 30. When start equals end the
        ' sweep is 0, so only points at the start match.
        Dim deltaEnd As Double = ((p1_cnt.Angle - p0_cnt.Angle) + 360) Mod 360
        Dim delta As Double = ((pt_cnt.Angle - p0_cnt.Angle) + 360) Mod 360

        ' delta is never negative, so tolerance widens only the end side. A point 0.0005 degree
        ' before the start gives delta 359.9995 and fails. tolerance serves as a length in the
        ' radius check above and as degrees here.
        Return (delta >= -tolerance And delta <= deltaEnd + tolerance)

    End Function

    ''' <summary>
    ''' Check if the point lays on a given straight line.
    ''' </summary>
    ''' <param name="lineStartVector">Start-Vector2D of the straight line.</param>
    ''' <param name="lineDirection">Direction-Vector2D.</param>
    ''' <param name="pointOfLine">Vector2D to check.</param>
    ''' <returns>True if point is on the defined straight line, else false.</returns>
    Public Shared Function IsPointOnLine(ByVal lineStartVector As Vector2D, _
                                         ByVal lineDirection As Vector2D, _
                                         ByVal pointOfLine As Vector2D) As Boolean

        ' A length of -1 means unbounded, so there is no direction or length check.
        Return IsPointOnLine(lineStartVector, lineDirection, -1, pointOfLine, 0.0001)

    End Function

    ''' <summary>
    ''' Check if the point lays on a given straight line.
    ''' </summary>
    ''' <param name="lineStartVector">Start-Vector2D of the straight line.</param>
    ''' <param name="lineDirection">Direction-Vector2D.</param>
    ''' <param name="lineLength">Length of the straight line.</param>
    ''' <param name="pointOfLine">Vector2D to check.</param>
    ''' <returns>True if point is on the defined straight line, else false.</returns>
    Public Shared Function IsPointOnLine(ByVal lineStartVector As Vector2D, _
                                         ByVal lineDirection As Vector2D, _
                                         ByVal lineLength As Double, _
                                         ByVal pointOfLine As Vector2D) As Boolean

        Return IsPointOnLine(lineStartVector, lineDirection, lineLength, pointOfLine, 0.0001)

    End Function

    ''' <summary>
    ''' Check if the point lays on a given straight line.
    ''' </summary>
    ''' <param name="lineStartVector">Start-Vector2D of the straight line.</param>
    ''' <param name="lineDirection">Direction-Vector2D.</param>
    ''' <param name="pointOfLine">Vector2D to check.</param>
    ''' <param name="eps">Tolerance.</param>
    ''' <returns>True if point is on the defined straight line, else false.</returns>
    Public Shared Function IsPointOnLine(ByVal lineStartVector As Vector2D, _
                                         ByVal lineDirection As Vector2D, _
                                         ByVal pointOfLine As Vector2D, _
                                         ByVal eps As Double) As Boolean

        Return IsPointOnLine(lineStartVector, lineDirection, -1, pointOfLine, eps)

    End Function

    ''' <summary>
    ''' Check if the point lays on a given straight line.
    ''' </summary>
    ''' <param name="lineStartVector">Start-Vector2D of the straight line.</param>
    ''' <param name="lineDirection">Direction-Vector2D.</param>
    ''' <param name="lineLength">Length of the straight line.</param>
    ''' <param name="pointOfLine">Vector2D to check.</param>
    ''' <param name="eps">Tolerance.</param>
    ''' <returns>True if point is on the defined straight line, else false.</returns>
    Public Shared Function IsPointOnLine(ByVal lineStartVector As Vector2D, _
                                        ByVal lineDirection As Vector2D, _
                                        ByVal lineLength As Double, _
                                        ByVal pointOfLine As Vector2D, _
                                        ByVal eps As Double) As Boolean

        ' With a zero direction, only the distance to the start point counts.
        If lineDirection.Length = 0 Then
            Return ((lineStartVector - pointOfLine).Length < eps)

        Else
            Dim f As Double = 0

            ' f comes from X unless |direction.X| <= 0.0001, then from Y. When both components are
            ' that small but not zero, f stays 0 and only points near the start pass.
            If System.Math.Abs(lineDirection.X) > 0.0001 Then
                f = (pointOfLine.X - lineStartVector.X) / lineDirection.X

            ElseIf System.Math.Abs(lineDirection.Y) > 0.0001 Then
                f = (pointOfLine.Y - lineStartVector.Y) / lineDirection.Y

            End If

            ' Both axes of the rebuilt point must be within eps. With lineLength >= 0 the point
            ' must also lie ahead of the start (same Angle within eps, in degrees) and be at most
            ' lineLength + eps away, in absolute units whatever the direction's length. Example:
            ' start (0,0), direction (2,1), point (4,2) give f = 2, so the point is on the line;
            ' with lineLength 2.236 it is 4.472 away and fails.
            Return ((System.Math.Abs(pointOfLine.X - (lineStartVector.X + (f * lineDirection.X))) < eps) AndAlso _
                    (System.Math.Abs(pointOfLine.Y - (lineStartVector.Y + (f * lineDirection.Y))) < eps) AndAlso _
                    (lineLength < 0 OrElse _
                     ((System.Math.Abs((pointOfLine - lineStartVector).Angle Mod 360 - lineDirection.Angle Mod 360) < eps) AndAlso _
                      ((pointOfLine - lineStartVector).Length < lineLength + eps))))

        End If

    End Function

    ''' <summary>
    ''' Check if the point is in same direction of given vector.
    ''' </summary>
    ''' <param name="basePoint">Base-Point2D of the straight line.</param>
    ''' <param name="directionPoint">Direction-Point2D.</param>
    ''' <param name="p">Point2D to check.</param>
    ''' <returns>True if point is in straight line direction, else false.</returns>
    Public Shared Function IsPointInSameDirection(ByVal basePoint As Vector2D, ByVal directionPoint As Vector2D, ByVal p As Vector2D) As Boolean

        Dim fX As Double = 0
        Dim fY As Double = 0
        Dim f As Double = 0
        Dim eps As Double = 0.00001

        ' eps 0.00001 only decides whether an axis can be divided by; the on-line tolerance
        ' further down is 0.0001.
        If System.Math.Abs(directionPoint.X - basePoint.X) > eps Then fX = (p.X - basePoint.X) / (directionPoint.X - basePoint.X)
        If System.Math.Abs(directionPoint.Y - basePoint.Y) > eps Then fY = (p.Y - basePoint.Y) / (directionPoint.Y - basePoint.Y)

        ' An fX of exactly 0 falls back to fY, which covers a p level with basePoint in X and an
        ' unusable X axis.
        If Not fX = 0 Then
            f = fX
        ElseIf Not fY = 0 Then
            f = fY
        End If

        eps = 0.0001
        If System.Math.Abs(basePoint.X + f * (directionPoint.X - basePoint.X) - p.X) < eps And _
           System.Math.Abs(basePoint.Y + f * (directionPoint.Y - basePoint.Y) - p.Y) < eps Then
            ' The test is strictly positive, so p at basePoint gives False. Example: base (0,0),
            ' direction point (2,0): p (5,0) gives 2.5 and True, p (-1,0) gives False.
            Return (f > 0)
        Else : Return False
        End If

    End Function

    ''' <summary>
    ''' Gets the distance between a point and a section
    ''' </summary>
    ''' <param name="p">Vector2D of which the distance should be calculated</param>
    ''' <param name="lA">Start point of the section</param>
    ''' <param name="lE">End point of the section</param>
    ''' <returns>Distance to the plumb point on the section, else to the nearer end point</returns>
    Public Shared Function GetDistancePointFromLine(ByVal p As Vector2D, ByVal lA As Vector2D, ByVal lE As Vector2D) As Double

        Dim sP As Vector2D = VectorGeo.GetPlumbPointOnSection(lA, lE, p)

        ' When the plumb point is off the section, or the section is shorter than 0.0001, the
        ' nearer endpoint is used.
        If Not sP Is Nothing Then
            Return (p - sP).Length
        Else
            Return System.Math.Min((p - lA).Length, (p - lE).Length)
        End If

    End Function

#Region "Collision detection"

    ''' <summary>
    ''' Check if two rectangles are collision.
    ''' </summary>
    ''' <param name="position1">Start position of rectangle 1.</param>
    ''' <param name="width1">Width of rectangle 1.</param>
    ''' <param name="height1">Height of rectangle 1.</param>
    ''' <param name="position2">Start position of rectangle 2.</param>
    ''' <param name="width2">Width of rectangle 2.</param>
    ''' <param name="height2">Height of rectangle 2.</param>
    ''' <returns>true if rectangles are in collision.</returns>
    Public Shared Function RectangleCollision(ByVal position1 As Vector2D, ByVal width1 As Double, ByVal height1 As Double, ByVal position2 As Vector2D, ByVal width2 As Double, ByVal height2 As Double) As Boolean

        ' Each rectangle spans X from position.X to position.X + width and Y from position.Y -
        ' height to position.Y, so position is its corner with the smallest X and the largest Y.
        ' The comparisons are strict, so shared edges count as a collision. Example: (0,10) 5x10
        ' and (5,3) touch at X = 5, giving True.
        Return Not ( _
                     (position2.Y - height2 > position1.Y) OrElse _
                     (position2.Y < position1.Y - height1) OrElse _
                     (position2.X + width2 < position1.X) OrElse _
                     (position2.X > position1.X + width1) _
                   )

    End Function

    ''' <summary>
    ''' Check if two contours are collision.
    ''' </summary>
    ''' <param name="contour1">All points of contour 1.</param>
    ''' <param name="contour2">All points of contour 2.</param>
    ''' <returns>true if contours are in collision.</returns>
    Public Shared Function ContourCollision(ByVal contour1 As Vector2D(), ByVal contour2 As Vector2D()) As Boolean

        ' Both contours need at least one point: the containment test indexes element 0 of each
        ' and throws IndexOutOfRangeException on an empty array.
        Dim nc1 As Integer = contour1.Count 'Number of vertex of contour 1.
        Dim nc2 As Integer = contour2.Count 'Number of vertex of contour 2.

        For i As Integer = 0 To nc1 - 1
            Dim i1 As Integer = i Mod nc1
            ' The index wraps, so the last point joins the first and the contour is closed.
            Dim i2 As Integer = (i + 1) Mod nc1

            For j As Integer = 0 To nc2 - 1
                Dim j1 As Integer = j Mod nc2
                Dim j2 As Integer = (j + 1) Mod nc2

                ' The segment flags make crossing or touching edges both count.
                If VectorGeo.IntersectionLineLine(contour1(i1), contour1(i2), contour2(j1), contour2(j2), True, True) IsNot Nothing Then
                    'Point of intersection available.
                    Return True
                End If
            Next

        Next

        'If one point of a contour lays inside the other contour:
        If PointInPolygon(contour1(0), contour2) Or PointInPolygon(contour2(0), contour1) Then
            ' With no edge crossing, one vertex inside the other contour means one contour
            ' contains the other.
            Return True
        End If

        Return False

    End Function

    ''' <summary>
    ''' Check if a circel and a contour are collision.
    ''' </summary>
    ''' <param name="center">Center of the circel.</param>
    ''' <param name="radius">Radius of the circel.</param>
    ''' <param name="contour">All points of the contour.</param>
    ''' <returns>true if contour and circel are in collision.</returns>
    Public Shared Function CircleContourCollision(ByVal center As Vector2D, ByVal radius As Double, ByVal contour As Vector2D()) As Boolean

        ' An empty contour skips the loop, and PointInPolygon returns False for it, so the result
        ' is False.
        Dim n As Integer = contour.Count 'Number of vertex of contour 1.
        Dim cut1, cut2 As Vector2D

        For i As Integer = 0 To n - 1
            Dim i1 As Integer = i Mod n
            Dim i2 As Integer = (i + 1) Mod n

            cut1 = Nothing
            cut2 = Nothing

            Dim dir As Vector2D = contour(i2) - contour(i1)  'Direction between start and endpoint.

            'Search point of intersection between straight or circle:
            If Not VectorGeo.IntersectionLineCircle(center, radius, contour(i1), dir, cut1, cut2) Then
                'If there are no point and the distance between the center <- startpoint is less then the radius then one point of the perimeter lies within the circle.
                If (center - contour(i1)).Length < radius Then
                    'The point of the contour lies in the circel.
                    Return True
                End If
            Else
                'If there is a runaway of the circle then look whether it lies on the straight line:
                If cut1 IsNot Nothing Then
                    ' The cut must lie on the edge itself, within dir.Length of its start.
                    If VectorGeo.IsPointOnLine(contour(i1), dir, dir.Length, cut1) Then Return True
                End If
                If cut2 IsNot Nothing Then
                    If VectorGeo.IsPointOnLine(contour(i1), dir, dir.Length, cut2) Then Return True
                End If
            End If
        Next

        'If the center lays inside the other contour:
        If PointInPolygon(center, contour) Then Return True

        Return False

    End Function

    ''' <summary>
    ''' Check if the given point lays in the polygon.
    ''' </summary>
    ''' <param name="point">Point to check.</param>
    ''' <param name="polygon">All points of the polygon.</param>
    ''' <returns>true if point lays inside a polygon.</returns>
    Public Shared Function PointInPolygon(ByVal point As Vector2D, ByVal polygon As Vector2D()) As Boolean

        Dim p = polygon
        Dim j, pointCount As Integer
        pointCount = p.Count
        PointInPolygon = False
        ' j starts at the last vertex so the closing edge is included. An empty polygon gives
        ' False.
        j = pointCount - 1
        For I = 0 To pointCount - 1
            ' This is an even-odd ray cast toward +X. An edge counts only when its ends straddle
            ' point.Y (one above, the other not), so horizontal edges never count and the division
            ' never sees equal Ys. Points on the border can land either way. Example: square
            ' (0,0), (4,0), (4,4), (0,4) and point (1,1): only the edge at X = 4 lies to the
            ' right, giving one toggle, so inside.
            If (((p(I).Y > point.Y) <> (p(j).Y > point.Y)) AndAlso _
            (point.X < (p(j).X - p(I).X) * (point.Y - p(I).Y) / (p(j).Y - p(I).Y) + p(I).X)) Then
                PointInPolygon = Not PointInPolygon
            End If
            j = I
        Next I

    End Function
#End Region '"Collision detection"

    ''' <summary>
    ''' This returns count points strictly between the two vectors, evenly spaced, without the
    ''' endpoints. Point i weights the start by count - i + 1 and the end by i, over count + 1.
    ''' Example: X from 0 to 10 with count 4 gives 2, 4, 6, 8. A count of 0 or less gives an empty
    ''' list.
    ''' </summary>
    Public Shared Function EvenDistributionBetWeenVectors(ByVal startVector As Vector2D, ByVal endVector As Vector2D, ByVal count As Integer) As List(Of Vector2D)

        Dim result As New List(Of Vector2D)

        For i As Integer = 1 To count
            Dim s As Integer = i
            Dim e As Integer = count - i + 1
            result.Add(1 / (s + e) * (CDbl(e) * startVector + CDbl(s) * endVector))
        Next

        Return result

    End Function

    ''' <summary>
    ''' Returns if this Vector2D is collinear to a given one e.g. both lie on a line with the same direction.
    ''' </summary>
    ''' <param name="vector1">First Vector2D.</param>
    ''' <param name="vector2">Second Vector2D.</param>
    ''' <returns></returns>
    ''' <remarks>Collinearity means that both vector lay on parallel lines that are not necessarily intersect
    ''' or are distinct or coinciding.</remarks>
    Public Shared Function IsCollinearTo(ByVal vector1 As Vector2D, ByVal vector2 As Vector2D) As Boolean

        ' The threshold is absolute on the cross product, which grows with both lengths. (1000,0)
        ' and (1000,0.001) give 1 and fail, very short vectors always pass, and a zero vector is
        ' collinear with anything.
        Return System.Math.Abs(vector1.X * vector2.Y - vector2.X * vector1.Y) < 0.001

    End Function

    ''' <summary>
    ''' Returns if this Vector2D is parallel to a given one e.g. both lie on a line with the same direction.
    ''' </summary>
    ''' <param name="vector1">First Vector2D.</param>
    ''' <param name="vector2">Second Vector2D.</param>
    ''' <returns></returns>
    ''' <remarks>Parallel vectors represent lines that do not each other not intersect but have the same
    ''' direction. Collinear vectors represent parallel lines that are not necessarily distinct (may be the
    ''' same line). Antoher word for collinearity is codirectionality (or same-directedness).
    ''' </remarks>
    Public Shared Function IsParallelTo(ByVal vector1 As Vector2D, ByVal vector2 As Vector2D) As Boolean

        If Not VectorGeo.IsCollinearTo(vector1, vector2) Then Return False

        'When vectors are parallel then the crossproduct === multiplication of length(both vectors).
        Dim crossProduct1 As Double = vector1 * vector2
        Dim crossProduct2 As Double = vector1.Length * vector2.Length 'Length vector == vector1.Abs()

        Return (System.Math.Abs(crossProduct1 - crossProduct2) < 0.001)

    End Function

    ''' <summary>
    ''' Gets or sets whether this two-dimensional vector is antiparallel
    ''' to a given one.
    ''' </summary>
    ''' <param name="vector1">First Vector2D.</param>
    ''' <param name="vector2">Second Vector2D.</param>
    ''' <value></value>
    ''' <returns></returns>
    ''' 
    ''' <remarks>Vektoren die auf antiparallelen Geraden liegen. Ein weiteres Wort für Antiparallelität ist Gegenrichtigkeit
    ''' (oder auch "opposite-directedness").
    ''' </remarks>
    Public Shared Function IsAntiParallelTo(ByVal vector1 As Vector2D, ByVal vector2 As Vector2D) As Boolean

        If Not VectorGeo.IsCollinearTo(vector1, vector2) Then Return False

        'When vectors are antiparallel then the crossproduct == negation of multiplication of length(both vectors).
        Dim crossProduct1 As Double = vector1 * vector2
        Dim crossProduct2 As Double = vector1.Length * vector2.Length 'Length vector == vector1.Abs()

        ' Antiparallel means the dot product equals minus the length product, with the same
        ' absolute 0.001.
        Return (System.Math.Abs(-crossProduct1 - crossProduct2) < 0.001)

    End Function

    ''' <summary>
    ''' Only the first crossing ahead of startPointLine is considered. The radius is taken from
    ''' startPointArc, and endPointArc must lie on the same circle within 0.001, or IsPointOnArc
    ''' throws.
    ''' </summary>
    Public Shared Function IntersectionLineArc(ByVal startPointLine As Vector2D, ByVal endPointLine As Vector2D, _
                                               ByVal centerPointArc As Vector2D, _
                                               ByVal startPointArc As Vector2D, ByVal endPointArc As Vector2D, _
                                               Optional ByVal isOnLine As Boolean = False) As Vector2D

        Dim cut1, cut2 As Vector2D
        cut1 = Nothing
        cut2 = Nothing

        'Search for the first intersection point on circle:
        Dim dirLine As Vector2D = endPointLine - startPointLine
        If VectorGeo.IntersectionLineCircle(centerPointArc, (startPointArc - centerPointArc).Length, startPointLine, dirLine, cut1, cut2) Then
            Dim cut As Vector2D = Nothing
            'Check if the intersection is parallel to the line:
            If cut1 IsNot Nothing AndAlso VectorGeo.IsParallelTo(dirLine, cut1 - startPointLine) Then
                cut = cut1
            ElseIf cut2 IsNot Nothing AndAlso VectorGeo.IsParallelTo(dirLine, cut2 - startPointLine) Then
                cut = cut2
            End If
            'Point of intersection alailable.
            If cut IsNot Nothing Then
                'Check if the point lay on the arc and maybe also on the line:
                If VectorGeo.IsPointOnArc(centerPointArc, startPointArc, endPointArc, cut) Then
                    ' With isOnLine the cut must also lie between the two line points, within
                    ' 0.0001.
                    If Not isOnLine Or VectorGeo.IsPointOnLine(startPointLine, dirLine, (endPointLine - startPointLine).Length, cut) Then
                        Return cut
                    End If
                End If
            End If
        End If

        Return Nothing
    End Function

    Public Shared Function TangentToCircle(ByVal p0 As Vector2D, ByVal m As Vector2D, ByVal r As Double, ByRef b1 As Vector2D, ByRef b2 As Vector2D) As Boolean
        'p0 ... tangent point
        'm ... center of the circle
        'r ... radius of circle
        'b1 ... first touch point on the circle
        'b2 ... second touch point on the circle
        'Rückgabewert = False    --> es konnte keine Berührungspunkte berechnet werden, da r größer ist, als der Abstand
        '                            vom Tangentenpunkt zum Kreismittelpunkt oder die Ergebnisse außerhalb der Datentyp-
        '                            Grenzen von STRAIGHTLINE_PTR liegen 
        '                            oder die Länge der Tangente zum berührungspunkt die Datentypgrenze von Double überschreiten
        'Rückgabewert = True

        b1 = Nothing
        b2 = Nothing

        ' p0 must lie strictly outside the circle. On or inside the circle the result is False,
        ' with both points Nothing.
        If Distance(p0, m) <= r Then
            'r ist größer, als der Abstand vom Tangentenpunkt zum Kreismittelpunkt
            Return False
        End If

        Dim P0X As Double = p0.X
        Dim P0Y As Double = p0.Y
        Dim P0MX As Double = m.X
        Dim P0MY As Double = m.Y

        Dim RadiusQ As Double = r ^ 2   'Quadrat des Radius
        Dim X0_XM As Double = P0X - P0MX
        Dim Y0_YM As Double = P0Y - P0MY

        ' The touch points lie on the polar line of p0: (x0-xm)(x-xm) + (y0-ym)(y-ym) = r^2. It is
        ' solved as y = l*x + C unless it is almost vertical, i.e. |y0-ym| <= 0.0001.
        If (System.Math.Abs(Y0_YM) > 0.0001) Then

            Dim l As Double = -1 * X0_XM / Y0_YM
            Dim C As Double = 1 / Y0_YM * (X0_XM * P0MX + Y0_YM * P0MY + RadiusQ)
            ' Putting y = l*x + C into the circle gives x^2 + D*x + E = 0. Example: center (0,0),
            ' r 5, p0 (0,10) give l = 0, C = 2.5, D = 0 and E = -18.75, so b1 = (4.330, 2.5) and
            ' b2 = (-4.330, 2.5).
            Dim D As Double = 2 * (l * C - l * P0MY - P0MX) / (1 + l ^ 2)
            Dim E As Double = (P0MX ^ 2 + (C - P0MY) ^ 2 - RadiusQ) / (1 + l ^ 2)
            Dim discriminant As Double = (D / 2) ^ 2 - E

            If System.Math.Round(discriminant, 8) < 0 Then
                Return False
            Else
                b1 = New Vector2D
                b2 = New Vector2D
                b1.X = (-1 * (D / 2)) + System.Math.Sqrt(discriminant)
                b1.Y = (l * b1.X) + C
                b2.X = (-1 * (D / 2)) - System.Math.Sqrt(discriminant)
                b2.Y = l * b2.X + C
            End If
        Else
            ' This guards the division by x0-xm in H.
            If X0_XM = 0 Then Return False  'Keine Lösung
            Dim G As Double = -2 * P0MY
            ' For a vertical polar line x = H = xm + r^2/(x0-xm), and the circle gives y^2 + G*y +
            ' K = 0. Example: center (0,0), r 5, p0 (10,0) give H = 2.5 and K = -18.75, so the
            ' touch points are (2.5, +4.330) and (2.5, -4.330).
            Dim H As Double = (RadiusQ / X0_XM) + P0MX
            Dim K As Double = (H ^ 2) - (2 * H * P0MX) + (P0MX ^ 2) + (P0MY ^ 2) - RadiusQ
            Dim L1 As Double = (G / 2) ^ 2 - K
            If System.Math.Round(L1, 8) < 0 Then
                Return False
            Else
                b1 = New Vector2D
                b2 = New Vector2D
                b1.X = H
                b1.Y = (-1 * (G / 2)) + System.Math.Sqrt(L1)
                b2.X = H
                b2.Y = (-1 * (G / 2)) - System.Math.Sqrt(L1)
            End If
        End If

        Return True

    End Function

    Public Shared Function TangentToCircle(ByVal p0 As Vector2D, ByVal m As Vector2D, ByVal r As Double, ByVal protrusion As Double, ByRef b1 As Vector2D, ByRef b2 As Vector2D) As Boolean
        'p0 ... tangent point
        'm ... center of the circle
        'r ... radius of circle
        'protrusion ... length from the point of contact to the two tangent point
        'b1 ... first touch point on the circle
        'b2 ... second touch point on the circle
        'Rückgabewert = False    --> es konnte keine Berührungspunkte berechnet werden, da r größer ist, als der Abstand
        '                            vom Tangentenpunkt zum Kreismittelpunkt oder die Ergebnisse außerhalb der Datentyp-
        '                            Grenzen von STRAIGHTLINE_PTR liegen 
        '                            oder die Länge der Tangente zum berührungspunkt die Datentypgrenze von Double überschreiten
        '                            oder es keine Tangente mit dem Abstand protrusion vom punkt p0 gibt.
        'Rückgabewert = True

        If VectorGeo.TangentToCircle(p0, m, r, b1, b2) Then

            ' Both tangents from an outside point have the same length, so b1's distance serves
            ' for both. Example: p0 is 10 from the center and r is 5, so the tangent length is
            ' sqrt(100 - 25) = 8.660; a protrusion of 2 places both points 10.660 from p0. A
            ' negative protrusion shortens the tangents, and a total of 0 or less returns False
            ' with both points Nothing.
            Dim newDistance As Double = VectorGeo.Distance(p0, b1) + protrusion
            If newDistance <= 0 Then
                b1 = Nothing
                b2 = Nothing
                Return False
            End If
            ' When the factor exceeds 1, GetPointOnLineWithDistance goes past b1, so the points
            ' lie beyond the touch points on the tangent lines.
            b1 = VectorGeo.GetPointOnLineWithDistance(p0, b1, newDistance)
            b2 = VectorGeo.GetPointOnLineWithDistance(p0, b2, newDistance)

            Return True

        Else

            Return False

        End If

    End Function

    Public Shared Function TangentToRectangle(ByVal p0 As Vector2D, ByVal x As Double, ByVal y As Double, ByVal width As Double, ByVal height As Double, ByRef b1 As Vector2D, ByRef b2 As Vector2D) As Boolean

        'p0 ... Tangentenpunkt
        'x ... X-Wert des Rechtecks
        'y ... Y-Wert des Rechtecks
        'width ... Breite des Rechtecks
        'height ... Höhe des Rechtecks
        'b1 ... 1. Berührungspunkt auf dem Rechteck
        'b2 ... 2. Berührungspunkt auf dem Rechteck

        b1 = Nothing
        b2 = Nothing

        Dim P(3) As Vector2D
        Dim Winkel1 As Double
        Dim I As Integer, J As Integer

        ' The corners are in the order (x,y), (x+w,y), (x+w,y+h), (x,y+h).
        P(0) = New Vector2D(x, y)
        P(1) = New Vector2D(x + width, y)
        P(2) = New Vector2D(P(1).X, y + height)
        P(3) = New Vector2D(x, P(2).Y)

        Winkel1 = 0

        'Wenn der Punkt innerhalb des Rechtecks liegt:
        If (p0.X >= x And (p0.X - x <= width) And _
                            (p0.Y >= y And (p0.Y - y <= height))) Then
            Return False
        End If

        ' The two corners that enclose the widest angle seen from p0 are the silhouette corners,
        ' where the tangents from p0 touch.
        For I = 0 To 3          'Alle Eckpunkte des Rechtecks
            For J = I + 1 To 3  'Die zweiten Eckpunkte der Winkel des Rechtecks
                Dim NeuerWinkel As Double
                NeuerWinkel = VectorGeo.GetAngleBetweenTwoVectors(P(I) - p0, P(J) - p0)
                If NeuerWinkel > Winkel1 Then
                    'Wenn der aktuelle Winkel größer als der bisher größte ist:
                    Winkel1 = NeuerWinkel
                    b1 = P(I)
                    b2 = P(J)
                ElseIf System.Math.Abs(NeuerWinkel - Winkel1) < 0.0001 Then
                    'Wenn dieser Winkle gleich zur maximalen Winkellänge ist, 
                    'dann wird geprüft welche Kombination von Punkten den länster Tangentialabstand hat.
                    If (b1 IsNot Nothing And b2 IsNot Nothing) AndAlso _
                        ((b1 - p0).Length + (b2 - p0).Length > (P(I) - p0).Length + (P(J) - p0).Length) Then
                        b1 = P(I)
                        b2 = P(J)
                    End If

                End If
            Next
        Next

        ' Always True once p0 is outside the rectangle.
        Return True

    End Function

    Public Shared Function TangentToRectangle(ByVal p0 As Vector2D, ByVal x As Double, ByVal y As Double, ByVal width As Double, ByVal height As Double, ByVal protrusion As Double, ByRef b1 As Vector2D, ByRef b2 As Vector2D) As Boolean

        'p0 ... Tangentenpunkt
        'x ... X-Wert des Rechtecks
        'y ... Y-Wert des Rechtecks
        'width ... Breite des Rechtecks
        'height ... Höhe des Rechtecks
        'protrusion ... length from the point of contact to the two tangent point
        'b1 ... 1. Berührungspunkt auf dem Rechteck
        'b2 ... 2. Berührungspunkt auf dem Rechteck

        If VectorGeo.TangentToRectangle(p0, x, y, width, height, b1, b2) Then

            ' Both points go to the same distance from p0: the farther corner's distance plus
            ' protrusion. The nearer corner is therefore overshot by more than protrusion.
            ' Example: corner distances 2 and 2.828 with protrusion 1 put both points 3.828 from
            ' p0.
            Dim newDistance As Double = System.Math.Max(VectorGeo.Distance(p0, b1), VectorGeo.Distance(p0, b2)) + protrusion

            If newDistance <= 0 Then

                b1 = Nothing
                b2 = Nothing

                Return False

            Else

                b1 = VectorGeo.GetPointOnLineWithDistance(p0, b1, newDistance)
                b2 = VectorGeo.GetPointOnLineWithDistance(p0, b2, newDistance)

                Return True

            End If

        Else

            Return False

        End If

    End Function

    ''' <summary>
    ''' Trim arc left of this line.
    ''' </summary>
    ''' <param name="centerVector">Center-Vector2D of the arc.</param>
    ''' <param name="startVector">Start-Vector2D of the arc.</param>
    ''' <param name="endVector">End-Vector2D of the arc.</param>
    ''' <param name="trimLineStartVector">Start-Vector2D of the line.</param>
    ''' <param name="trimLineDirection">Direction-Vector2D of the line.</param>
    ''' <param name="newArcVectors">2 or 4 vectors of 2 arcs, else empty or one arc.</param>
    ''' <returns>True if success, else false.</returns>
    Public Shared Function ArcTrimLeft(ByVal centerVector As Vector2D, _
                              ByVal startVector As Vector2D, _
                              ByVal endVector As Vector2D, _
                              ByVal trimLineStartVector As Vector2D, _
                              ByVal trimLineDirection As Vector2D, _
                              ByRef newArcVectors() As Vector2D) As Boolean

        ' A length of -1 makes the trim line unbounded. With isDelete False, an arc wholly on the
        ' removed side returns False instead of True.
        Return ArcTrim(centerVector, _
                       startVector, _
                       endVector, _
                       trimLineStartVector, _
                       trimLineDirection, _
                       -1, _
                       newArcVectors, _
                       True, _
                       False)

    End Function

    ''' <summary>
    ''' Trim arc left of this line.
    ''' </summary>
    ''' <param name="centerVector">Center-Vector2D of the arc.</param>
    ''' <param name="startVector">Start-Vector2D of the arc.</param>
    ''' <param name="endVector">End-Vector2D of the arc.</param>
    ''' <param name="trimLineStartVector">Start-Vector2D of the line.</param>
    ''' <param name="trimLineDirection">Direction-Vector2D of the line.</param>
    ''' <param name="trimLineLength">Length of the line.</param>
    ''' <param name="newArcVectors">2 or 4 vectors of 2 arcs, else empty or one arc.</param>
    ''' <returns>True if success, else false.</returns>
    Public Shared Function ArcTrimLeft(ByVal centerVector As Vector2D, _
                              ByVal startVector As Vector2D, _
                              ByVal endVector As Vector2D, _
                              ByVal trimLineStartVector As Vector2D, _
                              ByVal trimLineDirection As Vector2D, _
                              ByVal trimLineLength As Double, _
                              ByRef newArcVectors() As Vector2D) As Boolean

        Return ArcTrim(centerVector, _
                       startVector, _
                       endVector, _
                       trimLineStartVector, _
                       trimLineDirection, _
                       trimLineLength, _
                       newArcVectors, _
                       True, _
                       False)

    End Function

    ''' <summary>
    ''' Trim arc left of the line.
    ''' </summary>
    ''' <param name="centerVector">Center-Vector2D of the arc.</param>
    ''' <param name="startVector">Start-Vector2D of the arc.</param>
    ''' <param name="endVector">End-Vector2D of the arc.</param>
    ''' <param name="trimLineStartVector">Start-Vector2D of the line.</param>
    ''' <param name="trimLineDirection">Direction-Vector2D of the line.</param>
    ''' <param name="newArcVectors">2 or 4 vectors of 2 arcs, else empty or one arc.</param>
    ''' <returns>True if success, false if arc right or on line.</returns>
    Public Shared Function ArcTrimLeftOrDelete(ByVal centerVector As Vector2D, _
                                      ByVal startVector As Vector2D, _
                                      ByVal endVector As Vector2D, _
                                      ByVal trimLineStartVector As Vector2D, _
                                      ByVal trimLineDirection As Vector2D, _
                                      ByRef newArcVectors() As Vector2D) As Boolean

        ' With isDelete True, an arc wholly on the removed side returns True with newArcVectors
        ' all Nothing, meaning delete.
        Return ArcTrim(centerVector, _
                       startVector, _
                       endVector, _
                       trimLineStartVector, _
                       trimLineDirection, _
                       -1, _
                       newArcVectors, _
                       True, _
                       True)

    End Function

    ''' <summary>
    ''' Trim arc left of the line.
    ''' </summary>
    ''' <param name="centerVector">Center-Vector2D of the arc.</param>
    ''' <param name="startVector">Start-Vector2D of the arc.</param>
    ''' <param name="endVector">End-Vector2D of the arc.</param>
    ''' <param name="trimLineStartVector">Start-Vector2D of the line.</param>
    ''' <param name="trimLineDirection">Direction-Vector2D of the line.</param>
    ''' <param name="trimLineLength">Length of the line.</param>
    ''' <param name="newArcVectors">2 or 4 vectors of 2 arcs, else empty or one arc.</param>
    ''' <returns>True if success, false if arc right or on line.</returns>
    Public Shared Function ArcTrimLeftOrDelete(ByVal centerVector As Vector2D, _
                                      ByVal startVector As Vector2D, _
                                      ByVal endVector As Vector2D, _
                                      ByVal trimLineStartVector As Vector2D, _
                                      ByVal trimLineDirection As Vector2D, _
                                      ByVal trimLineLength As Double, _
                                      ByRef newArcVectors() As Vector2D) As Boolean

        Return ArcTrim(centerVector, _
                       startVector, _
                       endVector, _
                       trimLineStartVector, _
                       trimLineDirection, _
                       trimLineLength, _
                       newArcVectors, _
                       True, _
                       True)

    End Function

    ''' <summary>
    ''' Trim arc right of the line.
    ''' </summary>
    ''' <param name="centerVector">Center-Vector2D of the arc.</param>
    ''' <param name="startVector">Start-Vector2D of the arc.</param>
    ''' <param name="endVector">End-Vector2D of the arc.</param>
    ''' <param name="trimLineStartVector">Start-Vector2D of the line.</param>
    ''' <param name="trimLineDirection">Direction-Vector2D of the line.</param>
    ''' <param name="newArcVectors">2 or 4 vectors of 2 arcs, else empty or one arc.</param>
    ''' <returns>True if success, else false.</returns>
    Public Shared Function ArcTrimRight(ByVal centerVector As Vector2D, _
                               ByVal startVector As Vector2D, _
                               ByVal endVector As Vector2D, _
                               ByVal trimLineStartVector As Vector2D, _
                               ByVal trimLineDirection As Vector2D, _
                               ByRef newArcVectors() As Vector2D) As Boolean

        Return ArcTrim(centerVector, _
                       startVector, _
                       endVector, _
                       trimLineStartVector, _
                       trimLineDirection, _
                       -1, _
                       newArcVectors, _
                       False, _
                       False)

    End Function

    ''' <summary>
    ''' Trim arc right of this line.
    ''' </summary>
    ''' <param name="centerVector">Center-Vector2D of the arc.</param>
    ''' <param name="startVector">Start-Vector2D of the arc.</param>
    ''' <param name="endVector">End-Vector2D of the arc.</param>
    ''' <param name="trimLineStartVector">Start-Vector2D of the line.</param>
    ''' <param name="trimLineDirection">Direction-Vector2D of the line.</param>
    ''' <param name="trimLineLength">Length of the line.</param>
    ''' <param name="newArcVectors">2 or 4 vectors of 2 arcs, else empty or one arc.</param>
    ''' <returns>True if success, else false.</returns>
    Public Shared Function ArcTrimRight(ByVal centerVector As Vector2D, _
                               ByVal startVector As Vector2D, _
                               ByVal endVector As Vector2D, _
                               ByVal trimLineStartVector As Vector2D, _
                               ByVal trimLineDirection As Vector2D, _
                               ByVal trimLineLength As Double, _
                               ByRef newArcVectors() As Vector2D) As Boolean

        Return ArcTrim(centerVector, _
                       startVector, _
                       endVector, _
                       trimLineStartVector, _
                       trimLineDirection, _
                       trimLineLength, _
                       newArcVectors, _
                       False, _
                       False)

    End Function

    ''' <summary>
    ''' Trim arc right of the line.
    ''' </summary>
    ''' <param name="centerVector">Center-Vector2D of the arc.</param>
    ''' <param name="startVector">Start-Vector2D of the arc.</param>
    ''' <param name="endVector">End-Vector2D of the arc.</param>
    ''' <param name="trimLineStartVector">Start-Vector2D of the line.</param>
    ''' <param name="trimLineDirection">Direction-Vector2D of the line.</param>
    ''' <param name="newArcVectors">2 or 4 vectors of 2 arcs, else empty or one arc.</param>
    ''' <returns>True if success, false if arc left or on line.</returns>
    Public Shared Function ArcTrimRightOrDelete(ByVal centerVector As Vector2D, _
                                       ByVal startVector As Vector2D, _
                                       ByVal endVector As Vector2D, _
                                       ByVal trimLineStartVector As Vector2D, _
                                       ByVal trimLineDirection As Vector2D, _
                                       ByRef newArcVectors() As Vector2D) As Boolean

        Return ArcTrim(centerVector, _
                       startVector, _
                       endVector, _
                       trimLineStartVector, _
                       trimLineDirection, _
                       -1, _
                       newArcVectors, _
                       False, _
                       True)

    End Function

    ''' <summary>
    ''' Trim arc right of the line.
    ''' </summary>
    ''' <param name="centerVector">Center-Vector2D of the arc.</param>
    ''' <param name="startVector">Start-Vector2D of the arc.</param>
    ''' <param name="endVector">End-Vector2D of the arc.</param>
    ''' <param name="trimLineStartVector">Start-Vector2D of the line.</param>
    ''' <param name="trimLineDirection">Direction-Vector2D of the line.</param>
    ''' <param name="trimLineLength">Length of the line.</param>
    ''' <param name="newArcVectors">2 or 4 vectors of 2 arcs, else empty or one arc.</param>
    ''' <returns>True if success, false if arc left or on line.</returns>
    Public Shared Function ArcTrimRightOrDelete(ByVal centerVector As Vector2D, _
                                       ByVal startVector As Vector2D, _
                                       ByVal endVector As Vector2D, _
                                       ByVal trimLineStartVector As Vector2D, _
                                       ByVal trimLineDirection As Vector2D, _
                                       ByVal trimLineLength As Double, _
                                       ByRef newArcVectors() As Vector2D) As Boolean

        Return ArcTrim(centerVector, _
                       startVector, _
                       endVector, _
                       trimLineStartVector, _
                       trimLineDirection, _
                       trimLineLength, _
                       newArcVectors, _
                       False, _
                       True)

    End Function

    ''' <summary>
    ''' Trim arc midst of the line.
    ''' </summary>
    ''' <param name="centerVector">Center-Vector2D of the arc.</param>
    ''' <param name="startVector">Start-Vector2D of the arc.</param>
    ''' <param name="endVector">End-Vector2D of the arc.</param>
    ''' <param name="trimLine1StartVector">Start-Vector2D of the line 1.</param>
    ''' <param name="trimLine1Direction">Direction-Vector2D of the line 1.</param>
    ''' <param name="trimLine2StartVector">Start-Vector2D of the line 2.</param>
    ''' <param name="trimLine2Direction">Direction-Vector2D of the line 2.</param>
    ''' <param name="newArcVectors">2 or 4 vectors of 2 arcs, else empty or one arc.</param>
    ''' <returns>True if success, else false.</returns>
    Public Shared Function ArcTrimMid(ByVal centerVector As Vector2D, _
                              ByVal startVector As Vector2D, _
                              ByVal endVector As Vector2D, _
                              ByVal trimLine1StartVector As Vector2D, _
                              ByVal trimLine1Direction As Vector2D, _
                              ByVal trimLine2StartVector As Vector2D, _
                              ByVal trimLine2Direction As Vector2D, _
                              ByRef newArcVectors() As Vector2D) As Boolean

        ' -1 makes both trim lines unbounded; newArcVectors needs six elements.
        Return ArcTrimMid(centerVector, _
                          startVector, _
                          endVector, _
                          trimLine1StartVector, _
                          trimLine1Direction, _
                          -1, _
                          trimLine2StartVector, _
                          trimLine2Direction, _
                          -1, _
                          newArcVectors, _
                          False)

    End Function

    ''' <summary>
    ''' Trim arc midst of the line.
    ''' </summary>
    ''' <param name="centerVector">Center-Vector2D of the arc.</param>
    ''' <param name="startVector">Start-Vector2D of the arc.</param>
    ''' <param name="endVector">End-Vector2D of the arc.</param>
    ''' <param name="trimLine1StartVector">Start-Vector2D of the line 1.</param>
    ''' <param name="trimLine1Direction">Direction-Vector2D of the line 1.</param>
    ''' <param name="trimLine1Length">Length of the line 1.</param>
    ''' <param name="trimLine2StartVector">Start-Vector2D of the line 2.</param>
    ''' <param name="trimLine2Direction">Direction-Vector2D of the line 2.</param>
    ''' <param name="trimLine2Length">Length of the line 2.</param>
    ''' <param name="newArcVectors">2 or 4 vectors of 2 arcs, else empty or one arc.</param>
    ''' <returns>True if success, else false.</returns>
    Public Shared Function ArcTrimMid(ByVal centerVector As Vector2D, _
                              ByVal startVector As Vector2D, _
                              ByVal endVector As Vector2D, _
                              ByVal trimLine1StartVector As Vector2D, _
                              ByVal trimLine1Direction As Vector2D, _
                              ByVal trimLine1Length As Double, _
                              ByVal trimLine2StartVector As Vector2D, _
                              ByVal trimLine2Direction As Vector2D, _
                              ByVal trimLine2Length As Double, _
                              ByRef newArcVectors() As Vector2D) As Boolean

        Return ArcTrimMid(centerVector, _
                  startVector, _
                  endVector, _
                  trimLine1StartVector, _
                  trimLine1Direction, _
                  trimLine1Length, _
                  trimLine2StartVector, _
                  trimLine2Direction, _
                  trimLine2Length, _
                  newArcVectors, _
                  False)

    End Function

    ''' <summary>
    ''' Trim arc middle of the line.
    ''' </summary>
    ''' <param name="centerVector">Center-Vector2D of the arc.</param>
    ''' <param name="startVector">Start-Vector2D of the arc.</param>
    ''' <param name="endVector">End-Vector2D of the arc.</param>
    ''' <param name="trimLine1StartVector">Start-Vector2D of the line 1.</param>
    ''' <param name="trimLine1Direction">Direction-Vector2D of the line 1.</param>
    ''' <param name="trimLine2StartVector">Start-Vector2D of the line 2.</param>
    ''' <param name="trimLine2Direction">Direction-Vector2D of the line 2.</param>
    ''' <param name="newArcVectors">2 or 4 vectors of 2 arcs, else empty or one arc.</param>
    ''' <returns>True if success, false if arc left or line only tangent.</returns>
    Public Shared Function ArcTrimMidOrDelete(ByVal centerVector As Vector2D, _
                    ByVal startVector As Vector2D, _
                    ByVal endVector As Vector2D, _
                    ByVal trimLine1StartVector As Vector2D, _
                    ByVal trimLine1Direction As Vector2D, _
                    ByVal trimLine2StartVector As Vector2D, _
                    ByVal trimLine2Direction As Vector2D, _
                    ByRef newArcVectors() As Vector2D) As Boolean

        Return ArcTrimMid(centerVector, _
                          startVector, _
                          endVector, _
                          trimLine1StartVector, _
                          trimLine1Direction, _
                          -1, _
                          trimLine2StartVector, _
                          trimLine2Direction, _
                          -1, _
                          newArcVectors, _
                          True)

    End Function


    ''' <summary>
    ''' Trim arc middle of the line.
    ''' </summary>
    ''' <param name="centerVector">Center-Vector2D of the arc.</param>
    ''' <param name="startVector">Start-Vector2D of the arc.</param>
    ''' <param name="endVector">End-Vector2D of the arc.</param>
    ''' <param name="trimLine1StartVector">Start-Vector2D of the line 1.</param>
    ''' <param name="trimLine1Direction">Direction-Vector2D of the line 1.</param>
    ''' <param name="trimLine1Length">Length of the line 1.</param>
    ''' <param name="trimLine2StartVector">Start-Vector2D of the line 2.</param>
    ''' <param name="trimLine2Direction">Direction-Vector2D of the line 2.</param>
    ''' <param name="trimLine2Length">Length of the line 2.</param>
    ''' <param name="newArcVectors">2 or 4 vectors of 2 arcs, else empty or one arc.</param>
    ''' <returns>True if success, false if arc left or line only tangent.</returns>
    Public Shared Function ArcTrimMidOrDelete(ByVal centerVector As Vector2D, _
                                ByVal startVector As Vector2D, _
                                ByVal endVector As Vector2D, _
                                ByVal trimLine1StartVector As Vector2D, _
                                ByVal trimLine1Direction As Vector2D, _
                                ByVal trimLine1Length As Double, _
                                ByVal trimLine2StartVector As Vector2D, _
                                ByVal trimLine2Direction As Vector2D, _
                                ByVal trimLine2Length As Double, _
                                ByRef newArcVectors() As Vector2D) As Boolean

        Return ArcTrimMid(centerVector, _
                  startVector, _
                  endVector, _
                  trimLine1StartVector, _
                  trimLine1Direction, _
                  trimLine1Length, _
                  trimLine2StartVector, _
                  trimLine2Direction, _
                  trimLine2Length, _
                  newArcVectors, _
                  True)

    End Function

    ''' <summary>
    ''' Trim arc left, right or middle of this line.
    ''' </summary>
    ''' <param name="centerVector">Center-Vector2D of the arc.</param>
    ''' <param name="startVector">Start-Vector2D of the arc.</param>
    ''' <param name="endVector">End-Vector2D of the arc.</param>
    ''' <param name="trimLineStartVector">Start-Vector2D of the line.</param>
    ''' <param name="newArcVectors">2 or 4 vectors of 2 arcs, else empty or one arc.</param>
    ''' <param name="isDelete">Deletes the arc if this center is equal to the start or</param>
    ''' the end vector or the arc is only tangent to the line or only touches the line.
    ''' <param name="isLeftElseRight">True is arc is left of this line.</param>
    ''' <returns>True if success, else false.</returns>
    Private Shared Function ArcTrim(ByVal centerVector As Vector2D, _
                              ByVal startVector As Vector2D, _
                              ByVal endVector As Vector2D, _
                              ByVal trimLineStartVector As Vector2D, _
                              ByVal trimLineDirection As Vector2D, _
                              ByVal trimLineLength As Double, _
                              ByRef newArcVectors() As Vector2D, _
                              ByVal isLeftElseRight As Boolean, _
                              ByVal isDelete As Boolean) As Boolean

        'max 4 points on arc.
        newArcVectors(0) = Nothing
        ' newArcVectors must already hold at least four elements. Indices 0 to 3 are cleared here
        ' and later written, never resized.
        newArcVectors(1) = Nothing
        newArcVectors(2) = Nothing
        newArcVectors(3) = Nothing

        'Get the radius of the arc:
        Dim radius As Double = (startVector - centerVector).Length

        'Get a second Point2D p2 on the line p1 defined by input parameter trimLineStartVector, trimLineDirection.
        Dim p2 As Vector2D
        ' Every side test below uses the unbounded line through trimLineStartVector and p2,
        ' whatever trimLineLength is.
        p2 = trimLineStartVector + trimLineDirection

        'Get the base vector2D of the radius on the line p1 (== p0) with direction trimLineDirection.
        Dim p0 As Vector2D
        ' p0 is the foot of the perpendicular from the center onto the unbounded trim line. A
        ' direction shorter than 0.0001 makes it Nothing, so the next step needs a real direction.
        p0 = VectorGeo.GetPlumbPointOnLine(trimLineStartVector, p2, centerVector)

        'if the square from the center point to line is longer than the radius then the circle doesn't intersects the line.
        'This causes right return parameters.
        If (centerVector - p0).Length >= radius - 0.0001 Then

            ' Throughout this method the removed side is where IsPointOnRightSide is False for a
            ' left trim, and where it is True for a right trim. Points lying on the line report
            ' True.
            If VectorGeo.IsPointOnRightSide(trimLineStartVector, p2, centerVector) And Not isLeftElseRight Or _
               Not VectorGeo.IsPointOnRightSide(trimLineStartVector, p2, centerVector) And isLeftElseRight Then

                'Arc is on the trimmed side of the line. This Arc will be deleted or not touched.
                Return isDelete

            Else

                'Arc is on the other side of the line. Nothing happens.
                Return False  '...no result

            End If

        End If

        'There are intersections with circle and arc.
        'Get the tow intersection vectors with circle.
        Dim cut1, cut2 As Vector2D
        cut1 = Nothing
        cut2 = Nothing

        ' Reached only when IntersectionLineCircle's own distance test disagrees with the
        ' plumb-point test above.
        If Not VectorGeo.IntersectionLineCircle(centerVector, radius, trimLineStartVector, trimLineDirection, cut1, cut2) Then

            'No intersections with circle found.
            'In theory not used.
            Throw New Exception("No intersections with the circle found!")

        End If

        'Get angle bisector between startVector (minus centerVector) and endVector (minus centerVector) from the arc.
        'To get the correct (smaler) angle bisector, we damask the angle bisector as interutions
        'of the angle bisector with the intersection with circle.
        '
        'NOTE: The start- and end-vectors are also on the intersection vector.
        '
        Dim ap As Vector2D
        ' ap becomes the "between" point for IsPointInArc. That test only works when each half of
        ' the arc spans at most 180 degrees, and the bisector of the travelled arc guarantees this
        ' for any arc up to 360 degrees.
        ap = VectorGeo.BisectorsOfAnAngle(startVector - centerVector, endVector - centerVector)

        ' The bisector length is 2*sin(d/2) when the radii fall d degrees short of opposite.
        ' Exactly opposite radii (within 0.0001 degree) get a full-length rotated radius instead.
        ' A d up to about 0.057 degree gives a length below 0.001 and throws here.
        If ap.Length < 0.001 Then Throw New Exception("No angle bisector found!")

        'Set the length of the intersection with circle:
        ap.Normalize()
        ' Scaling to the radius puts centerVector + ap on the circle, as IsPointInArc expects of
        ' its between point.
        ap *= radius

        'Get the start angle of the angle of the intersection point with the intersection angle:
        Dim baseAngle As Double = (startVector - centerVector).Angle Mod 360
        'Get the mid angle of the angle of the intersection point with the intersection angle:
        Dim intersectionAngle As Double = (endVector - centerVector).Angle Mod 360

        'Correct intersection angle if parameter is over 0/360 degree.
        If intersectionAngle < baseAngle Then intersectionAngle += 360

        ' The sum of two unit radii always points into the smaller opening, which is at most 180
        ' degrees. When the sweep from start to end in increasing Angle exceeds 180, negating
        ' moves ap onto the arc actually travelled. Example: start at 0 and end at 270 give a
        ' bisector at 315; the sweep is 270, so ap flips to 135, the middle of the arc. A sweep
        ' that rounds to exactly 180 keeps the direction BisectorsOfAnAngle picked with
        ' Rotate(90). Arcs therefore run from start to end in the direction of increasing Angle.
        If System.Math.Round(System.Math.Abs(intersectionAngle - baseAngle), 3) > 180 Then
            'The opening angle of the intersections is greater than 180 degree.
            'Mirror the intersection vector to get smaler intersection angle.
            ap.Negate()
        End If

        'Create correct interseption Point2D via adding centerVector to intersection vector.
        ap = centerVector + ap

        'Is the first intersection with circle on the arc.
        'Is the first intersection with circle greater zero (shorter zero will be placed left and 
        'we analyze the right side).
        Dim p2_1 As Boolean
        ' A cut counts only when it lies strictly inside the arc. A cut within 0.0001 of the start
        ' or end means the arc merely ends on the line and is not split there.
        p2_1 = VectorGeo.IsPointInArc(centerVector, startVector, ap, endVector, cut1) AndAlso _
            (startVector - cut1).Length > 0.0001 And _
            (endVector - cut1).Length > 0.0001

        'Is the second intersection with circle on the arc.
        'Is the first intersection with circle greater zero (shorter zero will be placed left and 
        'we analyze the right side).
        Dim p2_2 As Boolean
        p2_2 = VectorGeo.IsPointInArc(centerVector, startVector, ap, endVector, cut2) AndAlso _
            (startVector - cut2).Length > 0.0001 And _
            (endVector - cut2).Length > 0.0001

        'Are the start- and end-points of the arc on the right side of the line:
        Dim startPointLeft As Boolean
        ' Also True when the start lies exactly on the trim line, because IsPointOnRightSide
        ' returns True for points on the line.
        startPointLeft = VectorGeo.IsPointOnRightSide(trimLineStartVector, p2, startVector)

        Dim endPointLeft As Boolean
        endPointLeft = VectorGeo.IsPointOnRightSide(trimLineStartVector, p2, endVector)

        ' Neither cut is interior, so the arc lies wholly on one side and can at most end on the
        ' line. Only the start point decides which side that is.
        If Not p2_1 AndAlso Not p2_2 Then
            'The arc doesn't intersects the line (but the square to the line is longer the radius.).
            'In some theory not used.
            If Not startPointLeft And isLeftElseRight Then
                Return isDelete 'Delete or Nothing - arc left
            Else
                ' For a right trim the arc is removed (isDelete) only when its start differs from
                ' both cuts by more than 0.0001. An arc that starts on the line returns False and
                ' stays as it is.
                If startPointLeft And Not isLeftElseRight Then
                    '
                    'The arc touch the line or both point of intersection are at the start- and end-points of the arc.
                    '
                    If (startVector - cut1).Length > 0.0001 And (startVector - cut2).Length > 0.0001 Then
                        'The arc end-points are the only intersection point2D of the line and circle.
                        Return isDelete 'Delete the arc to the right if both intersections with the circle are the start- and end-points.
                        '
                        'Else the arc only touches the line (one point of intersection).
                        'This is very weird! (radius: 60 degree; center:(0,0), start: (60,0), end: (200*sqrt(3)/2,100), trimLine: P1(60, 60), direction: (-1,sqrt(3)) => p2 = P1 + direction =(60-1,60+sqrt(3)).
                        '
                    End If
                End If
                'Arc is right of both points.
                Return False 'No result.
            End If

        ElseIf p2_1 = p2_2 Then
            'One point of intersection on one side of the line.
            If trimLineLength > 0 Then
                'Length of line defined. Look if the arc touches the range of the line segment.
                p2_1 = IsPointOnLine(trimLineStartVector, trimLineDirection, trimLineLength, cut1)
                p2_2 = IsPointOnLine(trimLineStartVector, trimLineDirection, trimLineLength, cut2)
                If Not p2_1 And Not p2_2 Then
                    'The arc does not touches the range of the line. NO TRIM!
                    Return False 'No result.  ...no arc trim.
                End If
            End If

            'The arc translates into 2 arcs.
            'Calculate the start angles for later sort.

            Dim startAngle2_1 As Double = ((cut1 - centerVector).Angle Mod 360 - baseAngle + 360) Mod 360
            Dim startAngle2_2 As Double = ((cut2 - centerVector).Angle Mod 360 - baseAngle + 360) Mod 360

            ' When the start is on the removed side, only the piece between the two cuts survives,
            ' as one arc in indices 0 and 1. A cut off the trim segment is replaced by the arc
            ' start or end.
            If startPointLeft And Not isLeftElseRight Or _
               Not startPointLeft And isLeftElseRight Then

                'Start point by the beginning of the arc:
                If startAngle2_1 < startAngle2_2 Then
                    If p2_1 Then
                        newArcVectors(0) = cut1
                    Else
                        newArcVectors(0) = startVector
                    End If

                    If p2_2 Then
                        newArcVectors(1) = cut2
                    Else
                        newArcVectors(1) = endVector
                    End If
                Else
                    If p2_2 Then
                        newArcVectors(0) = cut2
                    Else
                        newArcVectors(0) = startVector
                    End If

                    If p2_1 Then
                        newArcVectors(1) = cut1
                    Else
                        newArcVectors(1) = endVector
                    End If
                End If

            Else
                'Start point at the end of the arc:
                If p2_1 And p2_2 Then
                    If startAngle2_1 < startAngle2_2 Then
                        newArcVectors(0) = startVector
                        newArcVectors(1) = cut1
                        newArcVectors(2) = cut2
                        newArcVectors(3) = endVector
                    Else
                        newArcVectors(0) = startVector
                        newArcVectors(1) = cut2
                        newArcVectors(2) = cut1
                        newArcVectors(3) = endVector
                    End If
                Else
                    ' Only one cut lies on the trim segment, so one arc remains: from the start to
                    ' that cut, or from that cut to the end.
                    If startAngle2_1 < startAngle2_2 Then
                        If p2_1 Then
                            newArcVectors(0) = startVector
                            newArcVectors(1) = cut1
                        Else
                            newArcVectors(0) = cut2
                            newArcVectors(1) = endVector
                        End If
                    Else
                        If p2_2 Then
                            newArcVectors(0) = startVector
                            newArcVectors(1) = cut2
                        Else
                            newArcVectors(0) = cut1
                            newArcVectors(1) = endVector
                        End If
                    End If
                End If

            End If

            ' Every two-crossing case returns True, even when a bounded segment leaves the arc
            ' shape unchanged.
            Return True  '... 2 arcs.

        End If

        'One point of intersection on the left and the other point of intersection on the right side of the line.
        'Select the point of intersection on the side of the line of this arc to reduce the line length for the check.

        'Select the point of intersection at the side of the arc start- and end-points:
        Dim cut As Vector2D
        ' Exactly one cut is interior, so start and end lie on opposite sides and that interior
        ' cut is the split point.
        cut = cut1
        If p2_2 Then cut = cut2 'if p2_2 True then cut must be cut2.

        ' A bounded trim line that misses this cut leaves the arc untouched and returns False,
        ' even when isDelete is set.
        If trimLineLength > 0 AndAlso Not IsPointOnLine(trimLineStartVector, trimLineDirection, trimLineLength, cut) Then
            'Length of line defined. Look if the line intersection touches the range of the line segment.
            'The line is longer the length of the line!
            Return False  '...no result of arc trim.
        End If

        'The new arc placed at the beginning or end depends on the start- and end-points of this arc:
        If isLeftElseRight Then
            'The arc is left of this line.
            If startPointLeft Then
                ' The kept arc keeps the original running direction: start to cut when the start
                ' is on the kept side, otherwise cut to end.
                newArcVectors(0) = startVector
                newArcVectors(1) = cut
            Else
                newArcVectors(0) = cut
                newArcVectors(1) = endVector
            End If
            Return True 'Only one new arc vector.
        Else
            'The arc is right of this line.
            If Not startPointLeft Then
                newArcVectors(0) = startVector
                newArcVectors(1) = cut
            Else
                newArcVectors(0) = cut
                newArcVectors(1) = endVector
            End If
            Return True 'Only one new arc vector.
        End If

    End Function

    ''' <summary>
    ''' Trim arc midst of the line.
    ''' </summary>
    ''' <param name="centerVector">Center-Vector2D of the arc.</param>
    ''' <param name="startVector">Start-Vector2D of the arc.</param>
    ''' <param name="endVector">End-Vector2D of the arc.</param>
    ''' <param name="trimLine1StartVector">Start-Vector2D of the line 1.</param>
    ''' <param name="trimLine1Direction">Direction-Vector2D of the line 1.</param>
    ''' <param name="trimLine1Length">Length of the line 1.</param>
    ''' <param name="trimLine2StartVector">Start-Vector2D of the line 2.</param>
    ''' <param name="trimLine2Direction">Direction-Vector2D of the line 2.</param>
    ''' <param name="trimLine2Length">Length of the line 2.</param>
    ''' <param name="newArcVectors">2 or 4 vectors of 2 arcs, else empty or one arc.</param>
    ''' <param name="isDelete">Deletes the arc if the center is equal to the start or
    ''' the end vector or the arc is only tangent to the line.</param>
    ''' <returns></returns>
    Private Shared Function ArcTrimMid(ByVal centerVector As Vector2D, _
                              ByVal startVector As Vector2D, _
                              ByVal endVector As Vector2D, _
                              ByVal trimLine1StartVector As Vector2D, _
                              ByVal trimLine1Direction As Vector2D, _
                              ByVal trimLine1Length As Double, _
                              ByVal trimLine2StartVector As Vector2D, _
                              ByVal trimLine2Direction As Vector2D, _
                              ByVal trimLine2Length As Double, _
                              ByRef newArcVectors() As Vector2D, _
                              ByVal isDelete As Boolean) As Boolean

        ' n1 and n2 have five slots, of which ArcTrim fills 0 to 3. newArcVectors must hold at
        ' least six elements.
        Dim n1(4) As Vector2D
        Dim n2(4) As Vector2D
        newArcVectors(0) = Nothing
        newArcVectors(1) = Nothing
        newArcVectors(2) = Nothing
        newArcVectors(3) = Nothing
        newArcVectors(4) = Nothing
        newArcVectors(5) = Nothing

        'Trim arcs with both lines.
        Dim r1 As Boolean = ArcTrimRightOrDelete(centerVector, _
                                        startVector, _
                                        endVector, _
                                        trimLine1StartVector, _
                                        trimLine1Direction, _
                                        trimLine1Length, _
                                        n1)

        Dim r2 As Boolean = ArcTrimLeftOrDelete(centerVector, _
                                      startVector, _
                                      endVector, _
                                      trimLine2StartVector, _
                                      trimLine2Direction, _
                                      trimLine2Length, _
                                      n2)

        If r1 OrElse r2 Then
            If n1(0) IsNot Nothing AndAlso n2(0) IsNot Nothing Then
                newArcVectors(0) = n2(0)
                newArcVectors(1) = n2(1)
                If n2(2) IsNot Nothing Then
                    'Arc is not full delete.
                    newArcVectors(2) = n2(2)
                    newArcVectors(3) = n2(3)
                    newArcVectors(4) = n1(0)
                    newArcVectors(5) = n1(1)
                Else
                    'Arc is full delete:
                    newArcVectors(2) = n1(0)
                    newArcVectors(3) = n1(1)
                    newArcVectors(4) = n1(2)
                    newArcVectors(5) = n1(3)
                End If
            ElseIf n1(0) IsNot Nothing Then
                newArcVectors(0) = n1(0)
                newArcVectors(1) = n1(1)
                newArcVectors(2) = n1(2)
                newArcVectors(3) = n1(3)
            ElseIf n2(0) IsNot Nothing Then
                newArcVectors(0) = n2(0)
                newArcVectors(1) = n2(1)
                newArcVectors(2) = n2(2)
                newArcVectors(3) = n2(3)
            Else
                ' Neither trim left a piece. The result is True only when isDelete is set and both
                ' trims deleted the arc.
                Return isDelete And r2 And r1
            End If

            Return True

        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Trim line left of this line.
    ''' </summary>
    ''' <param name="startVector">Start-Vector2D of the line.</param>
    ''' <param name="endVector">End-Vector2D of the line.</param>
    ''' <param name="trimLineStartVector">Start-Vector2D of the trim line.</param>
    ''' <param name="trimLineDirection">Direction-Vector2D of the trim line.</param>
    ''' <param name="newLineVectors">1 or 2 vectors of 1 line, else empty.</param>
    ''' <returns>True if success, else false.</returns>
    Public Shared Function LineTrimLeft(ByVal startVector As Vector2D, _
                              ByVal endVector As Vector2D, _
                              ByVal trimLineStartVector As Vector2D, _
                              ByVal trimLineDirection As Vector2D, _
                              ByRef newLineVectors() As Vector2D) As Boolean

        ' A length of -1 makes the trim line unbounded; newLineVectors needs two elements.
        Return LineTrim(startVector, _
                        endVector, _
                        trimLineStartVector, _
                        trimLineDirection, _
                        -1, _
                        newLineVectors, _
                        True, _
                        False)

    End Function

    ''' <summary>
    ''' Trim line left of this trim line.
    ''' </summary>
    ''' <param name="startVector">Start-Vector2D of the line.</param>
    ''' <param name="endVector">End-Vector2D of the line.</param>
    ''' <param name="trimLineStartVector">Start-Vector2D of the trim line.</param>
    ''' <param name="trimLineDirection">Direction-Vector2D of the trim line.</param>
    ''' <param name="trimLineLength">Length of the trim line (line went until this length).</param>
    ''' <param name="newLineVectors">1 or 2 vectors of 1 line, else empty.</param>
    ''' <returns>True if success, else false.</returns>
    Public Shared Function LineTrimLeft(ByVal startVector As Vector2D, _
                              ByVal endVector As Vector2D, _
                              ByVal trimLineStartVector As Vector2D, _
                              ByVal trimLineDirection As Vector2D, _
                              ByVal trimLineLength As Double, _
                              ByRef newLineVectors() As Vector2D) As Boolean

        Return LineTrim(startVector, _
                        endVector, _
                        trimLineStartVector, _
                        trimLineDirection, _
                        trimLineLength, _
                        newLineVectors, _
                        True, _
                        False)

    End Function

    ''' <summary>
    ''' Trim line left of the trim line.
    ''' </summary>
    ''' <param name="startVector">Start-Vector2D of the line.</param>
    ''' <param name="endVector">End-Vector2D of the line.</param>
    ''' <param name="trimLineStartVector">Start-Vector2D of the trim line.</param>
    ''' <param name="trimLineDirection">Direction-Vector2D of the trim line.</param>
    ''' <param name="newLineVectors">1 or 2 vectors of 1 line, else empty.</param>
    ''' <returns>True if success, false if line right or on trim line.</returns>
    Public Shared Function LineTrimLeftOrDelete(ByVal startVector As Vector2D, _
                                      ByVal endVector As Vector2D, _
                                      ByVal trimLineStartVector As Vector2D, _
                                      ByVal trimLineDirection As Vector2D, _
                                      ByRef newLineVectors() As Vector2D) As Boolean

        Return LineTrim(startVector, _
                        endVector, _
                        trimLineStartVector, _
                        trimLineDirection, _
                        -1, _
                        newLineVectors, _
                        True, _
                        True)

    End Function

    ''' <summary>
    ''' Trim line left of the trim line.
    ''' </summary>
    ''' <param name="startVector">Start-Vector2D of the line.</param>
    ''' <param name="endVector">End-Vector2D of the line.</param>
    ''' <param name="trimLineStartVector">Start-Vector2D of the trim line.</param>
    ''' <param name="trimLineDirection">Direction-Vector2D of the trim line.</param>
    ''' <param name="trimLineLength">Length of the trim line (line went until this length).</param>
    ''' <param name="newLineVectors">1 or 2 vectors of 1 line, else empty.</param>
    ''' <returns>True if success, false if line right or on trim line.</returns>
    Public Shared Function LineTrimLeftOrDelete(ByVal startVector As Vector2D, _
                                      ByVal endVector As Vector2D, _
                                      ByVal trimLineStartVector As Vector2D, _
                                      ByVal trimLineDirection As Vector2D, _
                                      ByVal trimLineLength As Double, _
                                      ByRef newLineVectors() As Vector2D) As Boolean

        Return LineTrim(startVector, _
                        endVector, _
                        trimLineStartVector, _
                        trimLineDirection, _
                        trimLineLength, _
                        newLineVectors, _
                        True, _
                        True)

    End Function

    ''' <summary>
    ''' Trim line right of the trim line.
    ''' </summary>
    ''' <param name="startVector">Start-Vector2D of the line.</param>
    ''' <param name="endVector">End-Vector2D of the line.</param>
    ''' <param name="trimLineStartVector">Start-Vector2D of the trim line.</param>
    ''' <param name="trimLineDirection">Direction-Vector2D of the trim line.</param>
    ''' <param name="newLineVectors">1 or 2 vectors of 1 line, else empty.</param>
    ''' <returns>True if success, else false.</returns>
    Public Shared Function LineTrimRight(ByVal startVector As Vector2D, _
                               ByVal endVector As Vector2D, _
                               ByVal trimLineStartVector As Vector2D, _
                               ByVal trimLineDirection As Vector2D, _
                               ByRef newLineVectors() As Vector2D) As Boolean
        Return LineTrim(startVector, _
                        endVector, _
                        trimLineStartVector, _
                        trimLineDirection, _
                        -1, _
                        newLineVectors, _
                        False, _
                        False)

    End Function

    ''' <summary>
    ''' Trim line right of this trim line.
    ''' </summary>
    ''' <param name="startVector">Start-Vector2D of the line.</param>
    ''' <param name="endVector">End-Vector2D of the line.</param>
    ''' <param name="trimLineStartVector">Start-Vector2D of the trim line.</param>
    ''' <param name="trimLineDirection">Direction-Vector2D of the trim line.</param>
    ''' <param name="trimLineLength">Length of the trim line (line went until this length).</param>
    ''' <param name="newLineVectors">1 or 2 vectors of 1 line, else empty.</param>
    ''' <returns>True if success, else false.</returns>
    Public Shared Function LineTrimRight(ByVal startVector As Vector2D, _
                               ByVal endVector As Vector2D, _
                               ByVal trimLineStartVector As Vector2D, _
                               ByVal trimLineDirection As Vector2D, _
                               ByVal trimLineLength As Double, _
                               ByRef newLineVectors() As Vector2D) As Boolean

        Return LineTrim(startVector, _
                        endVector, _
                        trimLineStartVector, _
                        trimLineDirection, _
                        trimLineLength, _
                        newLineVectors, _
                        False, _
                        False)

    End Function

    ''' <summary>
    ''' Trim line right of trim line.
    ''' </summary>
    ''' <param name="startVector">Start-Vector2D of the line.</param>
    ''' <param name="endVector">End-Vector2D of the line.</param>
    ''' <param name="trimLineStartVector">Start-Vector2D of the trim line.</param>
    ''' <param name="trimLineDirection">Direction-Vector2D of the trim line.</param>
    ''' <param name="newLineVectors">1 or 2 vectors of 1 line, else empty.</param>
    ''' <returns>True if success, false if line right or on trim line.</returns>
    Public Shared Function LineTrimRightOrDelete(ByVal startVector As Vector2D, _
                                       ByVal endVector As Vector2D, _
                                       ByVal trimLineStartVector As Vector2D, _
                                       ByVal trimLineDirection As Vector2D, _
                                       ByRef newLineVectors() As Vector2D) As Boolean

        Return LineTrim(startVector, _
                        endVector, _
                        trimLineStartVector, _
                        trimLineDirection, _
                        -1, _
                        newLineVectors, _
                        False, _
                        True)

    End Function

    ''' <summary>
    ''' Trim line right of this trim line.
    ''' </summary>
    ''' <param name="startVector">Start-Vector2D of the line.</param>
    ''' <param name="endVector">End-Vector2D of the line.</param>
    ''' <param name="trimLineStartVector">Start-Vector2D of the trim line.</param>
    ''' <param name="trimLineDirection">Direction-Vector2D of the trim line.</param>
    ''' <param name="newLineVectors">1 or 2 vectors of 1 line, else empty.</param>
    ''' <param name="trimLineLength">Length of the trim line (line went until this length).</param>
    ''' <returns>True if success, false if line right or on trim line.</returns>
    Public Shared Function LineTrimRightOrDelete(ByVal startVector As Vector2D, _
                                       ByVal endVector As Vector2D, _
                                       ByVal trimLineStartVector As Vector2D, _
                                       ByVal trimLineDirection As Vector2D, _
                                       ByVal trimLineLength As Double, _
                                       ByRef newLineVectors() As Vector2D) As Boolean

        Return LineTrim(startVector, _
                        endVector, _
                        trimLineStartVector, _
                        trimLineDirection, _
                        trimLineLength, _
                        newLineVectors, _
                        False, _
                        True)

    End Function

    ''' <summary>
    ''' Cut the midst part of two lines.
    ''' </summary>
    ''' <param name="startVector">Start-Vector2D of the line.</param>
    ''' <param name="endVector">End-Vector2D of the line.</param>
    ''' <param name="trimLine1StartVector">Start-Vector2D of the trim line 1.</param>
    ''' <param name="trimLine1Direction">Direction-Vector2D of the trim line 1.</param>
    ''' <param name="trimLine2StartVector">Start-Vector2D of the trim line 2.</param>
    ''' <param name="trimLine2Direction">Direction-Vector2D of the trim line 2.</param>
    ''' <param name="newLineVectors">2 or 4 vectors of 2 lines, else empty or one line.</param>
    ''' <returns>True if success, else false.</returns>
    Public Shared Function LineTrimMid(ByVal startVector As Vector2D, _
                              ByVal endVector As Vector2D, _
                              ByVal trimLine1StartVector As Vector2D, _
                              ByVal trimLine1Direction As Vector2D, _
                              ByVal trimLine2StartVector As Vector2D, _
                              ByVal trimLine2Direction As Vector2D, _
                              ByRef newLineVectors() As Vector2D) As Boolean

        ' -1 makes both trim lines unbounded; newLineVectors needs four elements.
        Return LineTrimMid(startVector, _
                           endVector, _
                           trimLine1StartVector, _
                           trimLine1Direction, _
                           -1, _
                           trimLine2StartVector, _
                           trimLine2Direction, _
                           -1, _
                           newLineVectors, _
                           False)

    End Function

    ''' <summary>
    ''' Cut the midst part of two lines.
    ''' </summary>
    ''' <param name="startVector">Start-Vector2D of the line.</param>
    ''' <param name="endVector">End-Vector2D of the line.</param>
    ''' <param name="trimLine1StartVector">Start-Vector2D of the trim line 1.</param>
    ''' <param name="trimLine1Direction">Direction-Vector2D of the trim line 1.</param>
    ''' <param name="trimLine1Length">Length</param>
    ''' <param name="trimLine2StartVector">Start-Vector2D of the trim line 2.</param>
    ''' <param name="trimLine2Direction">Direction-Vector2D of the trim line 2.</param>
    ''' <param name="trimLine2Length">Length</param>
    ''' <param name="newLineVectors">2 vectors of 1 line, else 1 or empty.</param>
    ''' <returns>True if success, else false.</returns>
    Public Shared Function LineTrimMid(ByVal startVector As Vector2D, _
                              ByVal endVector As Vector2D, _
                              ByVal trimLine1StartVector As Vector2D, _
                              ByVal trimLine1Direction As Vector2D, _
                              ByVal trimLine1Length As Double, _
                              ByVal trimLine2StartVector As Vector2D, _
                              ByVal trimLine2Direction As Vector2D, _
                              ByVal trimLine2Length As Double, _
                              ByRef newLineVectors() As Vector2D) As Boolean

        Return LineTrimMid(startVector, _
                           endVector, _
                           trimLine1StartVector, _
                           trimLine1Direction, _
                           trimLine1Length, _
                           trimLine2StartVector, _
                           trimLine2Direction, _
                           trimLine2Length, _
                           newLineVectors, _
                           False)

    End Function

    ''' <summary>
    ''' Cut the midst part of two lines.
    ''' </summary>
    ''' <param name="startVector">Start-Vector2D of the line.</param>
    ''' <param name="endVector">End-Vector2D of the line.</param>
    ''' <param name="trimLine1StartVector">Start-Vector2D of the trim line 1.</param>
    ''' <param name="trimLine1Direction">Direction-Vector2D of the trim line 1.</param>
    ''' <param name="trimLine2StartVector">Start-Vector2D of the trim line 2.</param>
    ''' <param name="trimLine2Direction">Direction-Vector2D of the trim line 2.</param>
    ''' <param name="newLineVectors">2 or 4 vectors of 2 lines, else empty or one line.</param>
    ''' <returns>True if success, false if line left or trim line only tangent.</returns>
    Public Shared Function LineTrimMidOrDelete(ByVal startVector As Vector2D, _
                                      ByVal endVector As Vector2D, _
                                      ByVal trimLine1StartVector As Vector2D, _
                                      ByVal trimLine1Direction As Vector2D, _
                                      ByVal trimLine2StartVector As Vector2D, _
                                      ByVal trimLine2Direction As Vector2D, _
                                      ByRef newLineVectors() As Vector2D) As Boolean

        Return LineTrimMid(startVector, _
                           endVector, _
                           trimLine1StartVector, _
                           trimLine1Direction, _
                           -1, _
                           trimLine2StartVector, _
                           trimLine2Direction, _
                           -1, _
                           newLineVectors, _
                           True)

    End Function

    ''' <summary>
    ''' Cut the midst part of two lines.
    ''' </summary>
    ''' <param name="startVector">Start-Vector2D of the line.</param>
    ''' <param name="endVector">End-Vector2D of the line.</param>
    ''' <param name="trimLine1StartVector">Start-Vector2D of the trim line 1.</param>
    ''' <param name="trimLine1Direction">Direction-Vector2D of the trim line 1.</param>
    ''' <param name="trimLine1Length">Length</param>
    ''' <param name="trimLine2StartVector">Start-Vector2D of the trim line 2.</param>
    ''' <param name="trimLine2Direction">Direction-Vector2D of the trim line 2.</param>
    ''' <param name="trimLine2Length">Length</param>
    ''' <param name="newLineVectors">2 vectors of 1 line, else 1 or empty.</param>
    ''' <returns>True if success, false if line left or trim line only tangent.</returns>
    Public Shared Function LineTrimMidOrDelete(ByVal startVector As Vector2D, _
                                      ByVal endVector As Vector2D, _
                                      ByVal trimLine1StartVector As Vector2D, _
                                      ByVal trimLine1Direction As Vector2D, _
                                      ByVal trimLine1Length As Double, _
                                      ByVal trimLine2StartVector As Vector2D, _
                                      ByVal trimLine2Direction As Vector2D, _
                                      ByVal trimLine2Length As Double, _
                                      ByRef newLineVectors() As Vector2D) As Boolean

        Return LineTrimMid(startVector, _
                           endVector, _
                           trimLine1StartVector, _
                           trimLine1Direction, _
                           trimLine1Length, _
                           trimLine2StartVector, _
                           trimLine2Direction, _
                           trimLine2Length, _
                           newLineVectors, _
                           True)

    End Function

    ''' <summary>
    ''' Cut left part of line 1 and right part of line 2.
    ''' </summary>
    ''' <param name="startVector">Start-Vector2D of the line.</param>
    ''' <param name="endVector">End-Vector2D of the line.</param>
    ''' <param name="trimLine1StartVector">Start-Vector2D of the trim line 1.</param>
    ''' <param name="trimLine1Direction">Direction-Vector2D of the trim line 1.</param>
    ''' <param name="trimLine2StartVector">Start-Vector2D of the trim line 2.</param>
    ''' <param name="trimLine2Direction">Direction-Vector2D of the trim line 2.</param>
    ''' <param name="newLineVectors">2 or 4 vectors of 2 lines, else empty or one line.</param>
    ''' <returns>True if success, else false.</returns>
    Public Shared Function LineTrimLeftAndRight(ByVal startVector As Vector2D, _
                              ByVal endVector As Vector2D, _
                              ByVal trimLine1StartVector As Vector2D, _
                              ByVal trimLine1Direction As Vector2D, _
                              ByVal trimLine2StartVector As Vector2D, _
                              ByVal trimLine2Direction As Vector2D, _
                              ByRef newLineVectors() As Vector2D) As Boolean

        ' -1 makes both trim lines unbounded; newLineVectors needs two elements.
        Return LineTrimLeftAndRight(startVector, _
                                    endVector, _
                                    trimLine1StartVector, _
                                    trimLine1Direction, _
                                    -1, _
                                    trimLine2StartVector, _
                                    trimLine2Direction, _
                                    -1, _
                                    newLineVectors, _
                                    False)

    End Function

    ''' <summary>
    ''' Cut left part of line 1 and right part of line 2.
    ''' </summary>
    ''' <param name="startVector">Start-Vector2D of the line.</param>
    ''' <param name="endVector">End-Vector2D of the line.</param>
    ''' <param name="trimLine1StartVector">Start-Vector2D of the trim line 1.</param>
    ''' <param name="trimLine1Direction">Direction-Vector2D of the trim line 1.</param>
    ''' <param name="trimLine1Length">Length</param>
    ''' <param name="trimLine2StartVector">Start-Vector2D of the trim line 2.</param>
    ''' <param name="trimLine2Direction">Direction-Vector2D of the trim line 2.</param>
    ''' <param name="trimLine2Length">Length</param>
    ''' <param name="newLineVectors">2 vectors of 1 line, else 1 or empty.</param>
    ''' <returns>True if success, else false.</returns>
    Public Shared Function LineTrimLeftAndRight(ByVal startVector As Vector2D, _
                              ByVal endVector As Vector2D, _
                              ByVal trimLine1StartVector As Vector2D, _
                              ByVal trimLine1Direction As Vector2D, _
                              ByVal trimLine1Length As Double, _
                              ByVal trimLine2StartVector As Vector2D, _
                              ByVal trimLine2Direction As Vector2D, _
                              ByVal trimLine2Length As Double, _
                              ByRef newLineVectors() As Vector2D) As Boolean

        Return LineTrimLeftAndRight(startVector, _
                                    endVector, _
                                    trimLine1StartVector, _
                                    trimLine1Direction, _
                                    trimLine1Length, _
                                    trimLine2StartVector, _
                                    trimLine2Direction, _
                                    trimLine2Length, _
                                    newLineVectors, _
                                    False)

    End Function

    ''' <summary>
    ''' Cut the part left of line 1 and right of line 2.
    ''' This function returns a boolean false if the line is left or right of the trim lines 
    ''' or the start or end point lays on one of the trim lines.
    ''' </summary>
    ''' <param name="startVector">Start-Vector2D of the line.</param>
    ''' <param name="endVector">End-Vector2D of the line.</param>
    ''' <param name="trimLine1StartVector">Start-Vector2D of the trim line 1.</param>
    ''' <param name="trimLine1Direction">Direction-Vector2D of the trim line 1.</param>
    ''' <param name="trimLine2StartVector">Start-Vector2D of the trim line 2.</param>
    ''' <param name="trimLine2Direction">Direction-Vector2D of the trim line 2.</param>
    ''' <param name="newLineVectors">2 or 4 vectors of 2 lines, else empty or one line.</param>
    ''' <returns>True if success, else false.</returns>
    Public Shared Function LineTrimLeftAndRightOrDelete(ByVal startVector As Vector2D, _
                                      ByVal endVector As Vector2D, _
                                      ByVal trimLine1StartVector As Vector2D, _
                                      ByVal trimLine1Direction As Vector2D, _
                                      ByVal trimLine2StartVector As Vector2D, _
                                      ByVal trimLine2Direction As Vector2D, _
                                      ByRef newLineVectors() As Vector2D) As Boolean

        Return LineTrimLeftAndRight(startVector, _
                                    endVector, _
                                    trimLine1StartVector, _
                                    trimLine1Direction, _
                                    -1, _
                                    trimLine2StartVector, _
                                    trimLine2Direction, _
                                    -1, _
                                    newLineVectors, _
                                    True)

    End Function

    ''' <summary>
    ''' Cut the part left of line 1 and right of line 2.
    ''' This function returns a boolean false if the line is left or right of the trim lines 
    ''' or the start or end point lays on one of the trim lines.
    ''' </summary>
    ''' <param name="startVector">Start-Vector2D of the line.</param>
    ''' <param name="endVector">End-Vector2D of the line.</param>
    ''' <param name="trimLine1StartVector">Start-Vector2D of the trim line 1.</param>
    ''' <param name="trimLine1Direction">Direction-Vector2D of the trim line 1.</param>
    ''' <param name="trimLine1Length">Length</param>
    ''' <param name="trimLine2StartVector">Start-Vector2D of the trim line 2.</param>
    ''' <param name="trimLine2Direction">Direction-Vector2D of the trim line 2.</param>
    ''' <param name="trimLine2Length">Length</param>
    ''' <param name="newLineVectors">2 or 4 vectors of 2 lines, else empty or one line.</param>
    ''' <returns>True if success, else false.</returns>
    Public Shared Function LineTrimLeftAndRightOrDelete(ByVal startVector As Vector2D, _
                          ByVal endVector As Vector2D, _
                          ByVal trimLine1StartVector As Vector2D, _
                          ByVal trimLine1Direction As Vector2D, _
                          ByVal trimLine1Length As Double, _
                          ByVal trimLine2StartVector As Vector2D, _
                          ByVal trimLine2Direction As Vector2D, _
                          ByVal trimLine2Length As Double, _
                          ByRef newLineVectors() As Vector2D) As Boolean

        Return LineTrimLeftAndRight(startVector, _
                                    endVector, _
                                    trimLine1StartVector, _
                                    trimLine1Direction, _
                                    trimLine1Length, _
                                    trimLine2StartVector, _
                                    trimLine2Direction, _
                                    trimLine2Length, _
                                    newLineVectors, _
                                    True)

    End Function
    ''' <summary>
    ''' Trim line left, right or mid of this trim line.
    ''' </summary>
    ''' <param name="startVector">Start-Vector2D of the line.</param>
    ''' <param name="endVector">End-Vector2D of the line.</param>
    ''' <param name="trimLineStartVector">Start-Vector2D of the trim line.</param>
    ''' <param name="trimLineDirection">Direction-Vector2D of the trim line.</param>
    ''' <param name="trimLineLength">Length of the trim line (line went until this length).</param>
    ''' <param name="newLineVectors">1 or 2 vectors of 1 line, else empty.</param>
    ''' <param name="isDelete">True is line is delete (is on the same point or is only tangent or line is right or left).</param>
    ''' <param name="isLeftElseRight">True is line is left of this trim.</param>
    ''' <returns>True if success, else false.</returns>
    Private Shared Function LineTrim(ByVal startVector As Vector2D, _
                                ByVal endVector As Vector2D, _
                                ByVal trimLineStartVector As Vector2D, _
                                ByVal trimLineDirection As Vector2D, _
                                ByVal trimLineLength As Double, _
                                ByRef newLineVectors() As Vector2D, _
                                ByVal isLeftElseRight As Boolean, _
                                ByVal isDelete As Boolean) As Boolean

        ' newLineVectors must hold at least two elements.
        newLineVectors(0) = Nothing
        newLineVectors(1) = Nothing

        'Check if the trim line meats the start- or/and endVector.
        Dim isLine1OnTrimLine As Boolean = VectorGeo.IsPointOnLine(trimLineStartVector, trimLineDirection, trimLineLength, startVector)
        ' These endpoint tests use the bounded length when it is not negative. IsPointOnLine
        ' treats a length below 0 as unbounded and 0 as a zero-length segment.
        Dim isLine2OnTrimLine As Boolean = VectorGeo.IsPointOnLine(trimLineStartVector, trimLineDirection, trimLineLength, endVector)

        ' A line lying along the trim line keeps nothing, and isDelete decides the result. With
        ' only one endpoint on the trim line, the other endpoint decides the side and nothing is
        ' split.
        If isLine1OnTrimLine AndAlso isLine2OnTrimLine Then
            'The complete line is on the trim line.
            Return isDelete

        ElseIf isLine1OnTrimLine Then
            'Begin of the line is tangent to the trim line or lies on the trim line.
            If VectorGeo.IsPointOnRightSide(trimLineStartVector, trimLineStartVector + trimLineDirection, endVector) And Not isLeftElseRight Or _
               Not VectorGeo.IsPointOnRightSide(trimLineStartVector, trimLineStartVector + trimLineDirection, endVector) And isLeftElseRight Then
                'Line is on the other side as the trim line. No trim.
                Return isDelete 'Delete or Nothing - line side
            Else
                'Line is on this side as the trim line or line is only tangent to the trim line. No trim!
                Return False 'No result.
            End If

        ElseIf isLine2OnTrimLine Then
            'End of the line is tangent to the trim line or lies on the trim line.
            If VectorGeo.IsPointOnRightSide(trimLineStartVector, trimLineStartVector + trimLineDirection, startVector) And Not isLeftElseRight Or _
               Not VectorGeo.IsPointOnRightSide(trimLineStartVector, trimLineStartVector + trimLineDirection, startVector) And isLeftElseRight Then
                'Line is on the other side as the trim line. No trim.
                Return isDelete 'Delete or Nothing - line side
            Else
                'Line is on this side as the trim line or line is only tangent to the trim line. No trim!
                Return False 'No result.
            End If

        End If

        'Search for trim with the line and the trimline.
        Dim p2 As Vector2D
        p2 = trimLineStartVector + trimLineDirection

        ' This is also True for points on the line; the removed side maps the same way as in
        ' ArcTrim.
        Dim isLine1LeftOfTrimline = VectorGeo.IsPointOnRightSide(trimLineStartVector, p2, startVector)
        Dim isLine2LeftOfTrimline = VectorGeo.IsPointOnRightSide(trimLineStartVector, p2, endVector)

        ' Both ends on one side means the whole line is removed (isDelete) or kept (False); it is
        ' never split.
        If isLine1LeftOfTrimline = isLine2LeftOfTrimline Then
            'Start- and end-Vector2D of the line is on the same side of the line.
            'The line lays complete left or right of the trim line.
            If isLine1LeftOfTrimline And Not isLeftElseRight Or _
               Not isLine1LeftOfTrimline And isLeftElseRight Then
                'Line is on the other side as the trim line. No trim.
                Return isDelete 'Delete or Nothing - line side
            Else
                'Line is on this side as the trim line.
                Return False 'No result.
            End If
        End If

        'Start- and end-Vector2D of the line is on the other side of the line.
        'The start- and end-Vector2Ds must be left and right of the trim line.
        Dim tp As Vector2D
        ' The ends lie on opposite sides, so the unbounded lines cross and tp is their crossing.
        tp = IntersectionLineLine(startVector, endVector, trimLineStartVector, p2)

        ' A bounded trim line crossed outside its segment returns False even with isDelete. Here a
        ' length of 0 counts as unbounded, unlike in the endpoint tests above.
        If (trimLineLength > 0) AndAlso Not IsPointOnLine(trimLineStartVector, trimLineDirection, trimLineLength, tp) Then
            'Length of line defined. Look if the line intersection touches the range of the line segment.
            'The trim line is longer the length of the trim line!
            Return False  '...no result. No trimming!
        ElseIf isLine1LeftOfTrimline And Not isLeftElseRight Or _
           Not isLine1LeftOfTrimline And isLeftElseRight Then
            'Line is left of trim line.
            newLineVectors(0) = tp
            ' The result keeps the start-to-end orientation. Example: (0,-2)->(0,2) cut at (0,0)
            ' gives (0,0)->(0,2) when the start is on the removed side, otherwise (0,-2)->(0,0).
            newLineVectors(1) = endVector
        Else
            'Line is right of trim line:
            newLineVectors(0) = startVector
            newLineVectors(1) = tp
        End If

        Return True

    End Function

    ''' <summary>
    ''' Trim line left, right or mid of this trim line.
    ''' </summary>
    ''' <param name="startVector">Start-Vector2D of the line.</param>
    ''' <param name="endVector">End-Vector2D of the line.</param>
    ''' <param name="trimLine1StartVector">Start-Vector2D of the trim line.</param>
    ''' <param name="trimLine1Direction">Direction-Vector2D of the trim line.</param>
    ''' <param name="trimLine1Length">Length of the trim line (line went until this length).</param>
    ''' <param name="trimLine2StartVector">Start-Vector2D of the trim line.</param>
    ''' <param name="trimLine2Direction">Direction-Vector2D of the trim line.</param>
    ''' <param name="trimLine2Length">Length of the trim line (line went until this length).</param>
    ''' <param name="newLineVectors">2 or 4 vectors of 2 lines, else empty or one line.</param>
    ''' <param name="isDelete">True is line is delete (is on the same point or is only tangent or line is right or left).</param>
    Private Shared Function LineTrimMid(ByVal startVector As Vector2D, _
                              ByVal endVector As Vector2D, _
                              ByVal trimLine1StartVector As Vector2D, _
                              ByVal trimLine1Direction As Vector2D, _
                              ByVal trimLine1Length As Double, _
                              ByVal trimLine2StartVector As Vector2D, _
                              ByVal trimLine2Direction As Vector2D, _
                              ByVal trimLine2Length As Double, _
                              ByRef newLineVectors() As Vector2D, _
                              ByVal isDelete As Boolean) As Boolean

        'Trim line with both lines.
        Dim n1(1) As Vector2D
        ' newLineVectors must hold at least four elements.
        Dim n2(1) As Vector2D
        newLineVectors(0) = Nothing
        newLineVectors(1) = Nothing
        newLineVectors(2) = Nothing
        newLineVectors(3) = Nothing

        Dim f As Boolean
        'Parameter with range:
        f = LineTrimRightOrDelete(startVector, endVector, trimLine1StartVector, trimLine1Direction, trimLine1Length, n1)

        Dim d As Boolean
        'Parameter with range:
        d = LineTrimLeftOrDelete(startVector, endVector, trimLine2StartVector, trimLine2Direction, trimLine2Length, n2)

        If f OrElse d Then
            ' When n2 continues n1 in the same direction (Angle within 0.0001), n1 comes first;
            ' otherwise n2 comes first.
            If n1(0) IsNot Nothing AndAlso n2(0) IsNot Nothing Then
                'Line left and right trimmed:
                If System.Math.Abs((n1(1) - n1(0)).Angle - (n2(0) - n1(1)).Angle) < 0.0001 Then
                    'Arc is not full delete.
                    newLineVectors(0) = n1(0)
                    newLineVectors(1) = n1(1)
                    newLineVectors(2) = n2(0)
                    newLineVectors(3) = n2(1)
                Else
                    'Lines is full delete:
                    newLineVectors(0) = n2(0)
                    newLineVectors(1) = n2(1)
                    newLineVectors(2) = n1(0)
                    newLineVectors(3) = n1(1)
                End If
            ElseIf n1(0) IsNot Nothing Then
                'Only left part left. Right part deleted.
                newLineVectors(0) = n1(0)
                newLineVectors(1) = n1(1)
            ElseIf n2(0) IsNot Nothing Then
                'Only right part left. Left part deleted.
                newLineVectors(0) = n2(0)
                newLineVectors(1) = n2(1)
            Else
                ' Neither trim left a piece. The result is True only when isDelete is set and both
                ' trims deleted the line.
                Return isDelete And d And f
            End If
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Trim line left and right of the trim lines.
    ''' </summary>
    ''' <param name="startVector">Start-Vector2D of the line.</param>
    ''' <param name="endVector">End-Vector2D of the line.</param>
    ''' <param name="trimLine1StartVector">Start-Vector2D of the trim line.</param>
    ''' <param name="trimLine1Direction">Direction-Vector2D of the trim line.</param>
    ''' <param name="trimLine1Length">Length of the trim line (line went until this length).</param>
    ''' <param name="trimLine2StartVector">Start-Vector2D of the trim line.</param>
    ''' <param name="trimLine2Direction">Direction-Vector2D of the trim line.</param>
    ''' <param name="trimLine2Length">Length of the trim line (line went until this length).</param>
    ''' <param name="newLineVectors">2 or 4 vectors of 2 lines, else empty or one line.</param>
    ''' <param name="isDelete">True is line is delete (is on the same point or is only tangent or line is right or left).</param>
    ''' <returns></returns>
    Private Shared Function LineTrimLeftAndRight(ByVal startVector As Vector2D, _
                          ByVal endVector As Vector2D, _
                          ByVal trimLine1StartVector As Vector2D, _
                          ByVal trimLine1Direction As Vector2D, _
                          ByVal trimLine1Length As Double, _
                          ByVal trimLine2StartVector As Vector2D, _
                          ByVal trimLine2Direction As Vector2D, _
                          ByVal trimLine2Length As Double, _
                          ByRef newLineVectors() As Vector2D, _
                          ByVal isDelete As Boolean) As Boolean

        'Trim line with both lines.
        Dim n1(1) As Vector2D
        ' newLineVectors must hold at least two elements.
        Dim n2(1) As Vector2D
        newLineVectors(0) = Nothing
        newLineVectors(1) = Nothing
        Dim f As Boolean = LineTrimLeftOrDelete(startVector, endVector, trimLine1StartVector, trimLine1Direction, trimLine1Length, n1)
        Dim d As Boolean = LineTrimRightOrDelete(startVector, endVector, trimLine2StartVector, trimLine2Direction, trimLine2Length, n2)

        If d OrElse f Then
            If n1(0) IsNot Nothing AndAlso n2(0) IsNot Nothing Then
                If VectorGeo.IsPointOnLine(trimLine1StartVector, trimLine1Direction, n1(0)) Then
                    'Start point of line1 lies on the first trimline or is the first trimline parallel to the line:
                    newLineVectors(0) = n1(0)
                    newLineVectors(1) = n2(1)
                Else
                    'End point of line1 lies on the second trimline.
                    newLineVectors(0) = n2(0)
                    newLineVectors(1) = n1(1)
                End If
            ElseIf n1(0) IsNot Nothing Then
                'Only right part left. Left part deleted.
                newLineVectors(0) = n1(0)
                newLineVectors(1) = n1(1)
            ElseIf n2(0) IsNot Nothing Then
                'Only left part left. Right part deleted.
                newLineVectors(0) = n2(0)
                newLineVectors(1) = n2(1)
            Else
                ' Neither trim left a piece. The result is True only when isDelete is set and
                ' exactly one of the two trims returned True; the enclosing test ensures at least
                ' one did.
                Return isDelete And Not (d And f)
            End If
            Return True
        Else
            Return False
        End If

    End Function

#End Region 'Shared Methods

End Class
