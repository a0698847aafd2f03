Imports System.Drawing

''' <summary>
''' Geometric math link
''' </summary>
Public Class Geo
	Const eps As Double = 0.0000001

#Region "Distance"
	''' <summary>
	''' Provides the actual distance between two points in the 3Dimensional Space. This works in the X, Y and Z Axis.
	''' </summary>
	''' <param name="P1">Point 1</param>
	''' <param name="P2">Point 2</param>
	''' <returns>Double</returns>
	Public Shared Function Distance(ByVal P1 As PointD, ByVal P2 As PointD) As Double
		Return System.Math.Sqrt((P2.X - P1.X) ^ 2 + (P2.Y - P1.Y) ^ 2 + (P2.Z - P1.Z) ^ 2)
	End Function
	''' <summary>
	''' Provides the actual distance between two points in the 2Dimensional Space. This works in the X and Y Axis. 
	''' </summary>
	''' <param name="P1">Point 1</param>
	''' <param name="P2">Point 2</param>
	''' <returns>Double</returns>
	Public Shared Function Distance(ByVal P1 As PointF, ByVal P2 As PointF) As Double
		Return System.Math.Sqrt((P2.X - P1.X) ^ 2 + (P2.Y - P1.Y) ^ 2)
	End Function
	''' <summary>
	''' Returns Distance between two points
	''' </summary>
	''' <param name="X1">X-Coordinate from point one</param>
	''' <param name="Y1">Y-Coordinate from point one</param>
	''' <param name="X2">X-Coordinate from point two</param>
	''' <param name="Y2">Y-Coordinate from point two</param>
	''' <returns>Double</returns>
	Public Shared Function Distance(ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double) As Double
		Return System.Math.Sqrt((X2 - X1) ^ 2 + (Y2 - Y1) ^ 2)
	End Function
	''' <summary>
	''' Returns Distance between two points
	''' </summary>
	''' <param name="X1">X-Coordinate from Point One</param>
	''' <param name="Y1">Y-Coordinate from Point One</param>
	''' <param name="Z1">Z-Coordinate from Point One</param>
	''' <param name="X2">X-Coordinate from Point Two</param>
	''' <param name="Y2">Y-Coordinate from Point Two</param>
	''' <param name="Z2">Z-Coordinate from Point Two</param>
	''' <returns>Double</returns>
	Public Shared Function Distance(ByVal X1 As Double, ByVal Y1 As Double, ByVal Z1 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal Z2 As Double) As Double
		Return System.Math.Sqrt((X2 - X1) ^ 2 + (Y2 - Y1) ^ 2 + (Z2 - Z1) ^ 2)
	End Function
#End Region

#Region "Winkel"
	''' <summary>
	''' Gibt den Winkel in Grad zwischen drei Punkten zurück.
	''' </summary>
	''' <param name="P0">Der Punkt, der als Basis bzw. Winkelscheitelpunkt dient.</param>
	''' <param name="P1">Erster Punkt</param>
	''' <param name="P2">Zweiter Punkt</param>
	''' <returns>Double - Winkel in Grad</returns>
	Public Shared Function AngleBetweenThreePoints_DEG(P0 As PointD, P1 As PointD, P2 As PointD) As Double
		'Richtungsvektoren ermitteln
		Dim V1 = New PointD(P1.X - P0.X, P1.Y - P0.Y)
		Dim V2 = New PointD(P2.X - P0.X, P2.Y - P0.Y)
		Dim nn = System.Math.Sqrt(V1.X ^ 2 + V1.Y ^ 2) * System.Math.Sqrt(V2.X ^ 2 + V2.Y ^ 2)
		' A point that coincides with P0 gives 0.
		If nn = 0 Then Return 0
		' Rounding can push the cosine just past ±1, where Acos returns NaN. The result lies
		' between 0 and 180 degrees, and Z is ignored.
		Return System.Math.Acos(System.Math.Max(-1, System.Math.Min(1, (V1.X * V2.X + V1.Y * V2.Y) / nn))) / System.Math.PI * 180
	End Function
	''' <summary>
	'''   Gibt den Winkel in Grad zwischen zwei Linien zurück - berücksichtigt nur die
	'''   Orientierung im Raum, keine Verlängerung.
	''' </summary>
	''' <param name="P11x">Punkt 1 auf Linie 1</param>
	''' <param name="P11y">Punkt 1 auf Linie 1</param>
	''' <param name="P12x">Punkt 2 auf Linie 1</param>
	''' <param name="P12y">Punkt 2 auf Linie 1</param>
	''' <param name="P21x">Punkt 1 auf Linie 2</param>
	''' <param name="P21y">Punkt 1 auf Linie 2</param>
	''' <param name="P22x">Punkt 2 auf Linie 2</param>
	''' <param name="P22y">Punkt 2 auf Linie 2</param>
	''' <returns>Double - Winkel in Grad</returns>
	Public Shared Function AngleBetweenTwoLines_DEG(P11x As Double, P11y As Double, P12x As Double, P12y As Double,
													P21x As Double, P21y As Double, P22x As Double, P22y As Double) As Double
		'Schnittpunkt ermitteln
		Dim SP = CutLines(P11x, P11y, P12x, P12y, P21x, P21y, P22x, P22y)
		' Parallel or collinear lines give 0.
		If SP Is Nothing Then Return 0
		'Näheren Punkt auf Linie 1 ermitteln
		Dim P1 As PointD = Nothing
		' Takes the end point farther from the intersection, so the direction vector is not
		' zero when a line ends at the intersection. The result lies between 0 and 180 and
		' depends on which side of the intersection each line lies.
		If Distance(SP.X, SP.Y, P11x, P11y) > Distance(SP.X, SP.Y, P12x, P12y) Then
			P1 = New PointD(P11x, P11y)
		Else
			P1 = New PointD(P12x, P12y)
		End If
		'Näheren Punkt auf Linie 2 ermitteln
		Dim p2 As PointD = Nothing
		If Distance(SP.X, SP.Y, P21x, P21y) > Distance(SP.X, SP.Y, P22x, P22y) Then
			p2 = New PointD(P21x, P21y)
		Else
			p2 = New PointD(P22x, P22y)
		End If
		'Winkel berechnen und Rückgabe
		Return AngleBetweenThreePoints_DEG(SP, P1, p2)
	End Function
#End Region
#Region "Transformationsfunktionen"
	''' <summary>
	'''   Bewegt den übergebenen Punkt um die deklarierte x- und y-Achse. (Bewegt den Punkt
	'''   im 3-Dimensionalen Raum)
	''' </summary>
	''' <param name="P">3D-Punkt</param>
	''' <param name="dx">Die Entfernung, um die der Punkt in X-Richtung verschoben werden
	'''   soll.</param>
	''' <param name="dy">Die Entfernung, um die der Punkt in Y-Richtung verschoben werden
	'''   soll.</param>
	Public Shared Sub Move(ByRef P As PointD, ByVal dx As Double, ByVal dy As Double)
		' This overload leaves Z unchanged.
		P.X += dx
		P.Y += dy
	End Sub
	''' <summary>
	'''   Bewegt den übergebenen Punkt um die deklarierte x-, y-, und z-Achse. (Bewegt den
	'''   Punkt im 3-Dimensionalen Raum)
	''' </summary>
	''' <param name="P">3D-Punkt</param>
	''' <param name="dx">Die Entfernung, um die der Punkt in X-Richtung verschoben werden
	'''   soll.</param>
	''' <param name="dy">Die Entfernung, um die der Punkt in Y-Richtung verschoben werden
	'''   soll.</param>
	''' <param name="dz">Die Entfernung, um die der Punkt in Z-Richtung verschoben werden
	'''   soll.</param>
	Public Shared Sub Move(ByRef P As PointD, ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
		P.X += dx
		P.Y += dy
		P.Z += dz
	End Sub
	''' <summary>
	'''   Dreht den vorgegebenen Punkt um den Winkel Angle (in Radiant) um den
	'''   Drehmittelpunkt P_Basis. Alle Punkte werden in der XY-Ebene gedreht!
	''' </summary>
	''' <param name="P">Zu drehender Punkt</param>
	''' <param name="P_Basis">Drehmittelpunkt</param>
	''' <param name="Angle">Drehwinkel (in Radiant)</param>
	Public Shared Sub DrivePoint_RAD(ByRef P As PointF, P_Basis As PointF, Angle As Double)
		Dim dpx = P.X
		' dpx keeps the old X because P.X is overwritten before P.Y is computed. Positive
		' angles turn counter-clockwise in a y-up system: (1,0) rotated about the origin by
		' π/2 gives (0,1). The results are stored back as Single.
		P.X = (P_Basis.X + (P.X - P_Basis.X) * System.Math.Cos(Angle) - (P.Y - P_Basis.Y) * System.Math.Sin(Angle))
		P.Y = (P_Basis.Y + (dpx - P_Basis.X) * System.Math.Sin(Angle) + (P.Y - P_Basis.Y) * System.Math.Cos(Angle))
	End Sub
	''' <summary>
	'''   Dreht den vorgegebenen Punkt um den Winkel Angle (in Radiant) um den
	'''   Drehmittelpunkt P_Basis. Alle Punkte werden in der XY-Ebene gedreht!
	''' </summary>
	''' <param name="P">Zu drehender Punkt</param>
	''' <param name="P_Basis">Drehmittelpunkt</param>
	''' <param name="Angle">Drehwinkel (in Radiant)</param>
	Public Shared Sub DrivePoint_RAD(P As PointD, P_Basis As PointD, Angle As Double)
		' PointD is compared with Nothing elsewhere, so it is a reference type, and changes
		' made through this ByVal parameter reach the caller's point.
		Dim dpx = P.X
		P.X = P_Basis.X + (P.X - P_Basis.X) * System.Math.Cos(Angle) - (P.Y - P_Basis.Y) * System.Math.Sin(Angle)
		P.Y = P_Basis.Y + (dpx - P_Basis.X) * System.Math.Sin(Angle) + (P.Y - P_Basis.Y) * System.Math.Cos(Angle)
	End Sub
	''' <summary>
	'''   Dreht den vorgegebenen Punkt in alle Dimensionen um den Drehmittelpunkt P_Basis.
	''' </summary>
	''' <param name="P">Zu drehender Punkt</param>
	''' <param name="P_Basis">Drehmittelpunkt</param>
	''' <param name="angleX">Drehwinkel im Raum auf der X-Achse in Grad (Roll)</param>
	''' <param name="angleY">Drehwinkel im Raum auf der Y-Achse in Grad (Pitch)</param>
	''' <param name="angleZ">Drehwinkel im Raum auf der Z-Achse in Grad (Yaw)</param>
	Public Shared Sub DrivePointXYZ_DEG(P As PointD, P_Basis As PointD, angleX As Double, angleY As Double, angleZ As Double)
		Dim zoomet = New Zoom.Transformation()
		zoomet.Move(P_Basis.X, P_Basis.Y, P_Basis.Z)
		zoomet.RotX(angleX)
		zoomet.RotY(angleY)
		zoomet.RotZ(angleZ)
		zoomet.Move(-P_Basis.X, -P_Basis.Y, -P_Basis.Z)
		zoomet.SetPoint(P.X, P.Y, P.Z)
	End Sub
	''' <summary>
	'''   Dreht den vorgegebenen Punkt in alle Dimensionen um den Drehmittelpunkt P_Basis.
	''' </summary>
	''' <param name="P">Zu drehender Punkt</param>
	''' <param name="P_Basis">Drehmittelpunkt</param>
	''' <param name="angleX">Drehwinkel im Raum auf der X-Achse in Radiant (Roll)</param>
	''' <param name="angleY">Drehwinkel im Raum auf der Y-Achse in Radiant (Pitch)</param>
	''' <param name="angleZ">Drehwinkel im Raum auf der Z-Achse in Radiant (Yaw)</param>
	Public Shared Sub DrivePointXYZ_RAD(P As PointD, P_Basis As PointD, angleX As Double, angleY As Double, angleZ As Double)
		' Converts each angle from radians to degrees with 180/π.
		Call DrivePointXYZ_DEG(P, P_Basis, angleX / System.Math.PI * 180, angleY / System.Math.PI * 180, angleZ / System.Math.PI * 180)
	End Sub
	''' <summary>
	'''   Dreht den vorgegebenen Punkt um den Winkel Angle um den Drehmittelpunkt P_Basis.
	'''   Alle Punkte werden in der XY-Ebene gedreht!
	''' </summary>
	''' <param name="P">Zu drehender Punkt</param>
	''' <param name="P_Basis">Drehmittelpunkt</param>
	''' <param name="Angle">Drehwinkel in Grad</param>
	Public Shared Sub DrivePoint_DEG(ByRef P As PointF, P_Basis As PointF, Angle As Double)
		DrivePoint_RAD(P, P_Basis, Angle * System.Math.PI / 180)
	End Sub
	''' <summary>
	'''   Dreht den vorgegebenen Punkt um den Winkel Angle um den Drehmittelpunkt P_Basis.
	'''   Alle Punkte werden in der XY-Ebene gedreht!
	''' </summary>
	''' <param name="P">Zu drehender Punkt</param>
	''' <param name="P_Basis">Drehmittelpunkt</param>
	''' <param name="Angle">Drehwinkel in Grad</param>
	Public Shared Sub DrivePoint_DEG(P As PointD, P_Basis As PointD, Angle As Double)
		DrivePoint_RAD(P, P_Basis, Angle * System.Math.PI / 180)
	End Sub
	''' <summary>
	'''   Spiegelt den übergebenen Punkt an der Achse, die durch den Punkt P_Basis im Winkel
	'''   Angle verläuft.
	''' </summary>
	''' <param name="P">Zu spiegelnder Punkt</param>
	''' <param name="P_Basis">Basispunkt, um den der Punkt P gespiegelt werden soll</param>
	''' <param name="Angle">Winkel (in Grad) der Achse, um den gespiegelt werden soll</param>
	Public Shared Sub Mirror(ByRef P As PointD, ByVal P_Basis As PointD, ByVal Angle As Double)
		' Only angles within 0.001 of 0 or 90 degrees use the exact branches. 180, 270 and
		' every other angle go through Zoom.Transformation with Single coordinates.
		Select Case Angle
			Case -0.001 To 0.001 'Winkel = 0°
				Dim dpy As Double = P.Y - P_Basis.Y
				' Reflects across the horizontal line through P_Basis. Example: base Y 2 and
				' point Y 5 give −1.
				dpy = -dpy + P_Basis.Y
				P.Y = dpy
			Case 89.999 To 90.001 'Winkel = 90°
				Dim dpx As Double = P.X - P_Basis.X
				dpx = -dpx + P_Basis.X
				P.X = dpx
			Case Else
				Dim zoomet As New Zoom.Transformation()
				zoomet.Move(P_Basis.X, P_Basis.Y)
				zoomet.RotZ(Angle)
				zoomet.Mirror(1, -1, 1)
				zoomet.RotZ(-Angle)
				zoomet.Move(-P_Basis.X, -P_Basis.Y)
				Dim P2 As New PointF()
				zoomet.SetPoint(New PointF(CSng(P.X), CSng(P.Y)), P2)
				P.X = P2.X
				P.Y = P2.Y
		End Select
	End Sub
#End Region
	''' <summary>
	'''   Mirror2 bedarf GDI+
	''' </summary>
	Public Shared Sub Mirror2(ByRef P As PointD, P_Basis As PointD, Angle As Double)
		' GDI+ Matrix methods prepend by default. So the point is first moved by −P_Basis,
		' rotated by −Angle, flipped in Y, rotated back and moved back. Angle is in degrees
		' and all the work is done in Single.
		Dim locTransform As New Drawing2D.Matrix
		locTransform.Translate(CSng(P_Basis.X), CSng(P_Basis.Y))
		locTransform.Rotate(CSng(Angle))
		locTransform.Multiply(New Drawing2D.Matrix(1, 0, 0, -1, 0, 0))
		locTransform.Rotate(-CSng(Angle))
		locTransform.Translate(-CSng(P_Basis.X), -CSng(P_Basis.Y))
		Dim locPoints() As PointF = {New PointF(CSng(P.X), CSng(P.Y))}
		locTransform.TransformPoints(locPoints)
		P.X = locPoints(0).X
		P.Y = locPoints(0).Y
	End Sub
	''' <summary>
	'''   Returns the Centroid of a List of PointD
	''' </summary>
	''' <param name="p">List of PointD ccw coordinates</param>
	''' <param name="xs">x-coordinate of centroid</param>
	''' <param name="ys">y-coordinate of centroid</param>
	''' <remarks>
	'''   http://stackoverflow.com/questions/2792443/finding-the-centroid-of-a-polygon and
	'''   http://en.wikipedia.org/wiki/Centroid#Centroid_of_polygon
	''' </remarks>
	Public Shared Sub CentroidXY(p As List(Of PointD), ByRef xs As Double, ByRef ys As Double)
		' Starts with the closing edge from the last point back to the first, so the list need
		' not repeat the first point; a repeated one adds a zero term. Example: the square
		' (0,0),(1,0),(1,1),(0,1) gives area 1 and centroid (0.5,0.5). Clockwise input flips
		' the sign of both sums and of the area, so the result is the same.
		Try
			Dim i As Integer
			Dim count As Integer = p.Count - 1
			Dim ai As Double = p(count).X * p(0).Y - p(0).X * p(count).Y
			Dim area As Double = ai / 2
			Dim ysum As Double = ai * (p(count).Y + p(0).Y) / 6
			Dim xsum As Double = ai * (p(count).X + p(0).X) / 6
			For i = 1 To count
				ai = p(i - 1).X * p(i).Y - p(i).X * p(i - 1).Y
				area += ai / 2
				ysum += ai * (p(i - 1).Y + p(i).Y) / 6
				xsum += ai * (p(i - 1).X + p(i).X) / 6
			Next
			xs = xsum / area
			ys = ysum / area
		Catch ex As Exception
			' An empty list throws on p(-1) and ends here with (0,0).
			xs = 0
			ys = 0
		End Try
	End Sub

	''' <summary>
	'''   Returns the Centroid of a List of PointF
	''' </summary>
	''' <param name="p">List of PointF ccw coordinates</param>
	''' <param name="xs">x-coordinate of centroid</param>
	''' <param name="ys">y-coordinate of centroid</param>
	''' <remarks>
	'''   http://stackoverflow.com/questions/2792443/finding-the-centroid-of-a-polygon and
	'''   http://en.wikipedia.org/wiki/Centroid#Centroid_of_polygon
	''' </remarks>
	Public Shared Sub CentroidXY(p As List(Of PointF), ByRef xs As Double, ByRef ys As Double)
		Try
			Dim i As Integer
			Dim count As Integer = p.Count - 1
			Dim ai As Double = p(count).X * p(0).Y - p(0).X * p(count).Y
			Dim area As Double = ai / 2
			Dim ysum As Double = ai * (p(count).Y + p(0).Y) / 6
			Dim xsum As Double = ai * (p(count).X + p(0).X) / 6
			For i = 1 To count
				ai = p(i - 1).X * p(i).Y - p(i).X * p(i - 1).Y
				area += ai / 2
				ysum += ai * (p(i - 1).Y + p(i).Y) / 6
				xsum += ai * (p(i - 1).X + p(i).X) / 6
			Next
			xs = xsum / area
			ys = ysum / area
		Catch ex As Exception
			xs = 0
			ys = 0
		End Try
	End Sub
#Region "CutLines"
	''' <summary>
	''' Returns the CutPoint from two Lines
	''' </summary>
	''' <param name="PA1">Point A1 coordinates of the first Line</param>
	''' <param name="PE1">Point E1 coordinates of the first Line</param>
	''' <param name="PA2">Point A2 coordinates of the second Line</param>
	''' <param name="PE2">Point E2 coordinates of the second Line</param>
	Public Shared Function CutLines(ByVal PA1 As PointD, PE1 As PointD, PA2 As PointD, PE2 As PointD) As PointD
		Return CutLines(PA1.X, PA1.Y, PE1.X, PE1.Y, PA2.X, PA2.Y, PE2.X, PE2.Y, False, False)
	End Function

	''' <summary>
	''' Returns the CutPoint from two Lines
	''' </summary>
	''' <param name="PA1">Point A1 coordinates of the first Line</param>
	''' <param name="PE1">Point E1 coordinates of the first Line</param>
	''' <param name="PA2">Point A2 coordinates of the second Line</param>
	''' <param name="PE2">Point E2 coordinates of the second Line</param>
	''' <param name="CutPointOnLine1">Check Cutpoint on Line 1</param>
	''' <param name="CutPointOnLine2">Check Cutpoint on Line 2</param>
	Public Shared Function CutLines(ByVal PA1 As PointD, PE1 As PointD, PA2 As PointD, PE2 As PointD, CutPointOnLine1 As Boolean, CutPointOnLine2 As Boolean) As PointD
		Return CutLines(PA1.X, PA1.Y, PE1.X, PE1.Y, PA2.X, PA2.Y, PE2.X, PE2.Y, CutPointOnLine1, CutPointOnLine2)
	End Function

	''' <summary>
	''' Returns the CutPoint from two Lines
	''' </summary>
	''' <param name="X11">X-Coordinate from first Point of the first Line</param>
	''' <param name="Y11">Y-Coordinate from first Point of the first Line</param>
	''' <param name="X12">X-Coordinate from second Point of the first Line</param>
	''' <param name="Y12">Y-Coordinate from second Point of the first Line</param>
	''' <param name="X21">X-Coordinate from first Point of the second Line</param>
	''' <param name="Y21">Y-Coordinate from first Point of the second Line</param>
	''' <param name="X22">X-Coordinate from second Point of the second Line</param>
	''' <param name="Y22">Y-Coordinate from second Point of the second Line</param>
	Public Shared Function CutLines(ByVal X11 As Double, Y11 As Double, X12 As Double, Y12 As Double, X21 As Double, Y21 As Double, X22 As Double, Y22 As Double) As PointD
		Return CutLines(X11, Y11, X12, Y12, X21, Y21, X22, Y22, False, False)
	End Function

	''' <summary>
	''' Returns the CutPoint from two Lines
	''' </summary>
	''' <param name="X11">X-Coordinate from first Point of the first Line</param>
	''' <param name="Y11">Y-Coordinate from first Point of the first Line</param>
	''' <param name="X12">X-Coordinate from second Point of the first Line</param>
	''' <param name="Y12">Y-Coordinate from second Point of the first Line</param>
	''' <param name="X21">X-Coordinate from first Point of the second Line</param>
	''' <param name="Y21">Y-Coordinate from first Point of the second Line</param>
	''' <param name="X22">X-Coordinate from second Point of the second Line</param>
	''' <param name="Y22">Y-Coordinate from second Point of the second Line</param>
	''' <param name="CutPointOnLine1">Check Cutpoint on Line 1</param>
	''' <param name="CutPointOnLine2">Check Cutpoint on Line 2</param>
	Public Shared Function CutLines(ByVal X11 As Double, Y11 As Double, X12 As Double, Y12 As Double, X21 As Double, Y21 As Double, X22 As Double, Y22 As Double, CutPointOnLine1 As Boolean, CutPointOnLine2 As Boolean) As PointD
		Dim bx1 As Double 'Temporärer X-Wert
		Dim by1 As Double 'Temporärer Y-Wert
		' The bounds let ft run from -1e-11 to 1 + 1e-11, so a crossing exactly at an endpoint
		' is not lost to rounding.
		Dim returnvalid As Double = 1 + 0.00000000001 'Grenzwert um KreisenInKreis zu vermeiden
		Dim returninvalid As Double = -0.00000000001 'Grenzwert um KreisenInKreis zu vermeiden
		Try
			Dim x21m As Double = X22 - X21
			Dim y21m As Double = Y22 - Y21
			' This is the cross product of the two direction vectors, near zero for parallel
			' or collinear lines. The 0.0001 limit is absolute, so very short segments also
			' count as parallel.
			If System.Math.Abs(x21m * (Y12 - Y11) - y21m * (X12 - X11)) > 0.0001 Then
				Dim ft As Double = (y21m * (X11 - X21) - x21m * (Y11 - Y21)) / (x21m * (Y12 - Y11) - y21m * (X12 - X11))
				bx1 = X11 + ft * (X12 - X11)
				by1 = Y11 + ft * (Y12 - Y11)
				If CutPointOnLine1 And (ft < returninvalid Or ft > returnvalid) Then Return Nothing
				If CutPointOnLine2 Then
					Dim ft2 As Double
					If System.Math.Abs(X22 - X21) > 0.0001 Then
						ft2 = (bx1 - X21) / (X22 - X21)
					ElseIf System.Math.Abs(Y22 - Y21) > 0.0001 Then
						ft2 = (by1 - Y21) / (Y22 - Y21)
					Else
						Return Nothing
					End If
					If ft2 < returninvalid Or ft2 > returnvalid Then Return Nothing
				End If
			Else
				Return Nothing
			End If
		Catch e As Exception
			Return Nothing
		End Try
		Return New PointD(bx1, by1)
	End Function

	''' <summary>
	''' Returns the Point of section of 2 Lines, if exists. Only analytic, check cutpoint on lines not possible.
	''' </summary>
	''' <param name="X11">X-Coordinate from first Point of the first Line</param>
	''' <param name="Y11">Y-Coordinate from first Point of the first Line</param>
	''' <param name="X12">X-Coordinate from second Point of the first Line</param>
	''' <param name="Y12">Y-Coordinate from second Point of the first Line</param>
	''' <param name="X21">X-Coordinate from first Point of the second Line</param>
	''' <param name="Y21">Y-Coordinate from first Point of the second Line</param>
	''' <param name="X22">X-Coordinate from second Point of the second Line</param>
	''' <param name="Y22">Y-Coordinate from second Point of the second Line</param>
	''' <param name="xs">X-Coordinate of the cut point</param>
	''' <param name="ys">Y-Coordinate of the cut point</param>
	Public Shared Function IsCutLines_Vector(ByVal X11 As Double, Y11 As Double, X12 As Double, Y12 As Double, X21 As Double, Y21 As Double, X22 As Double, Y22 As Double, ByRef xs As Double, ByRef ys As Double) As Boolean
		' Uses the same formula as CutLines, with only an exact parallel test and no range
		' check. xs and ys are always set when True is returned.
		Try
			Dim x21m As Double = X22 - X21
			Dim y21m As Double = Y22 - Y21
			Dim fa As Double
			If x21m * (Y12 - Y11) - y21m * (X12 - X11) = 0 Then Return False
			fa = (y21m * (X11 - X21) - x21m * (Y11 - Y21)) / (x21m * (Y12 - Y11) - y21m * (X12 - X11))
			xs = X11 + fa * (X12 - X11)
			ys = Y11 + fa * (Y12 - Y11)
		Catch ex As Exception
			Return False
		End Try
		Return True
	End Function

	''' <summary>
	''' Berechnet die Schnittpunkte zweier Kreise - Wenn keiner, dann True, wenn nur einer, dann nur cutpoint1 gesetzt
	''' </summary>
	''' <param name="m1">Mittelpunkt von Kreis 1</param>
	''' <param name="m2">Mittelpunkt von Kreis 2</param>
	''' <param name="r1">Radius von Kreis 1</param>
	''' <param name="r2">Radius von Kreis 2</param>
	''' <param name="cutPoint1">Schnittpunkt 1</param>
	''' <param name="cutPoint2">Schnittpunkt 2</param>
	''' <returns>Boolean - True, wenn Kreise schneiden</returns>
	Public Shared Function CutTwoCircles(m1 As PointD, m2 As PointD, r1 As Double, r2 As Double, ByRef cutPoint1 As PointD, ByRef cutPoint2 As PointD) As Boolean
		cutPoint1 = Nothing
		cutPoint2 = Nothing
		' Concentric circles, identical ones included, give False.
		Dim ab As Double = Distance(m1, m2)
		If ab = 0 Then Return False
		' p is the distance from m1 along the centre line to the common chord, and q is the
		' squared half-chord. Example: m1 (0,0), m2 (6,0) and r1 = r2 = 5 give p = 3 and q =
		' 16, so the points are (3,4) and (3,−4).
		Dim p As Double = (r1 ^ 2 - r2 ^ 2 + ab ^ 2) / (2 * ab)
		Dim q As Double = r1 ^ 2 - p ^ 2
		Select Case q
			Case Is < 0
				Return False
			' Only an exact zero counts as touching. In that case only cutPoint1 is set and
			' cutPoint2 stays Nothing.
			Case 0
				cutPoint1 = New PointD(m1.X + p / ab * (m2.X - m1.X), m1.Y + p / ab * (m2.Y - m1.Y))
			Case Else
				Dim pq As Double = System.Math.Sqrt(r1 ^ 2 - p ^ 2)
				cutPoint1 = New PointD(m1.X + p / ab * (m2.X - m1.X) + pq / ab * (-m2.Y + m1.Y), m1.Y + p / ab * (m2.Y - m1.Y) + pq / ab * (m2.X - m1.X))
				cutPoint2 = New PointD(m1.X + p / ab * (m2.X - m1.X) - pq / ab * (-m2.Y + m1.Y), m1.Y + p / ab * (m2.Y - m1.Y) - pq / ab * (m2.X - m1.X))
		End Select
		Return True
	End Function
#End Region
	''' <summary>
	''' Ermittelung ob ein Punkt auf einer Linie liegt.
	''' </summary>
	''' <param name="lX1">X-Coordinate from first Point of Line</param>
	''' <param name="lY1">Y-Coordinate from first Point of Line</param>
	''' <param name="lX2">X-Coordinate from Second Point of Line</param>
	''' <param name="lY2">Y-Coordinate from Second Point of Line</param>
	''' <param name="Px">X-Coordinate from Point</param>
	''' <param name="Py">Y-Coordinate from Point</param>
	''' <returns>Boolean Value</returns>
	Public Shared Function IsPointOfLine(ByVal lX1 As Double, lY1 As Double, lX2 As Double, lY2 As Double, Px As Double, Py As Double) As Boolean
		Return IsPointOfLine(lX1, lY1, lX2, lY2, Px, Py, 0.01)
	End Function
	''' <summary>
	''' Ermittelung ob ein Punkt auf einer Linie liegt.
	''' </summary>
	''' <param name="lX1">X-Coordinate from first Point of Line</param>
	''' <param name="lY1">Y-Coordinate from first Point of Line</param>
	''' <param name="lX2">X-Coordinate from Second Point of Line</param>
	''' <param name="lY2">Y-Coordinate from Second Point of Line</param>
	''' <param name="Px">X-Coordinate from Point</param>
	''' <param name="Py">Y-Coordinate from Point</param>
	''' <param name="Distancetolerance">DistanceToleranz von Linie zu Punkt</param>
	''' <returns>Boolean Value</returns>
	Public Shared Function IsPointOfLine(ByVal lX1 As Double, lY1 As Double, lX2 As Double, lY2 As Double, Px As Double, Py As Double, Distancetolerance As Double) As Boolean
		Try
			Dim epsilon As Double = Distancetolerance
			Dim r As Double = Distance(lX1, lY1, lX2, lY2)
			Dim rp1 As Double = Distance(lX1, lY1, Px, Py)
			Dim rp2 As Double = Distance(lX2, lY2, Px, Py)
			' px2 is the projection of the point onto the line, measured from the first point
			' and obtained from the law of cosines. Example: line (0,0)-(10,0) and point (3,
			' 0.005) give px2 = 3 and a perpendicular distance of 0.005, under the default
			' 0.01, so the result is True.
			Dim px2 As Double = (rp1 ^ 2 - rp2 ^ 2 + r ^ 2) / (2 * r)
			' Points up to Distancetolerance beyond either end still pass.
			If px2 + Distancetolerance < 0 Or px2 > r + Distancetolerance Then
				Return False
			Else
				' A slightly negative square from rounding is taken as distance zero.
				If rp1 ^ 2 - px2 ^ 2 < 0 Then Return True
				Dim sin As Double = System.Math.Sqrt(rp1 ^ 2 - px2 ^ 2)
				If sin < epsilon Then Return True
				Return False
			End If
		Catch e As Exception
			Return False
		End Try
	End Function

	''' <summary>
	''' Mindestabstand(Senkrecht) von Punkt zur Linie
	''' </summary>
	''' <param name="P">Punkt</param>
	''' <param name="P1">Linienpunkt 1</param>
	''' <param name="P2">Linienpunkt 2</param>
	Public Shared Function MinDistancePointfromLine(P As PointF, P1 As PointF, P2 As PointF) As Double
		Try
			Dim laenge As Double = System.Math.Sqrt((P2.X - P1.X) ^ 2 + (P2.Y - P1.Y) ^ 2)
			If laenge = 0 Then Return 0
			Dim htWurzel As Double
			' Measures the distance to the infinite line, not the segment: |P−P1|² minus the
			' squared projection. A small negative value from rounding gives 0, as does a
			' zero-length line.
			htWurzel = (P.X - P1.X) ^ 2 + (P.Y - P1.Y) ^ 2 - (((P2.X - P1.X) * (P.X - P1.X) + (P2.Y - P1.Y) * (P.Y - P1.Y)) / laenge) ^ 2
			If htWurzel < 0 Then Return 0
			Return System.Math.Sqrt(htWurzel)
		Catch e As Exception
			Return 0
		End Try
	End Function
	''' <summary>
	''' Mindestabstand(Senkrecht) von Punkt zur Linie
	''' </summary>
	''' <param name="P">Punkt</param>
	''' <param name="P1">Linienpunkt 1</param>
	''' <param name="P2">Linienpunkt 2</param>
	Public Shared Function MinDistancePointfromLine(P As PointD, P1 As PointD, P2 As PointD) As Double
		Try
			Dim laenge As Double = System.Math.Sqrt((P2.X - P1.X) ^ 2 + (P2.Y - P1.Y) ^ 2)
			If laenge = 0 Then Return 0
			Dim htWurzel As Double
			htWurzel = (P.X - P1.X) ^ 2 + (P.Y - P1.Y) ^ 2 - (((P2.X - P1.X) * (P.X - P1.X) + (P2.Y - P1.Y) * (P.Y - P1.Y)) / laenge) ^ 2
			If htWurzel < 0 Then Return 0
			Return System.Math.Sqrt(htWurzel)
		Catch e As Exception
			Return 0
		End Try
	End Function

	''' <summary>
	''' Returns a boolean if the point is in the rang of the base directionpoint
	''' </summary>
	''' <param name="basePoint">Baspunkt</param>
	''' <param name="directionPoint">Von Baspunkt weg zeigender Punkt</param>
	''' <param name="p">Zu untersuchender Punkt</param>
	''' <returns>Boolean</returns>
	Public Shared Function IsPointInSameDirection(basePoint As PointD, directionPoint As PointD, p As PointD) As Boolean
		Dim a As Double = 0
		Dim b As Double = 0
		Dim c As Double = 0
		Dim d As Double = 0
		Dim epsilon As Double = 0.00001

		' The ratio is taken from the first axis whose extent exceeds 0.00001.
		If System.Math.Abs(directionPoint.X - basePoint.X) > epsilon Then a = (p.X - basePoint.X) / (directionPoint.X - basePoint.X)
		If System.Math.Abs(directionPoint.Y - basePoint.Y) > epsilon Then b = (p.Y - basePoint.Y) / (directionPoint.Y - basePoint.Y)
		If System.Math.Abs(directionPoint.Z - basePoint.Z) > epsilon Then c = (p.Z - basePoint.Z) / (directionPoint.Z - basePoint.Z)

		If a <> 0 Then
			d = a
		ElseIf b <> 0 Then
			d = b
		ElseIf c <> 0 Then
			d = c
		End If

		'Probe,ob die RichtungsVektoren wirklich linear zueinander sind
		epsilon = 0.0001
		' Checks that p = base + d·(dir − base) holds within 0.0001 on every axis. Example:
		' base (0,0,0), dir (2,0,0) and p (5,0,0) give d = 2.5 and True.
		If System.Math.Abs(basePoint.X + d * (directionPoint.X - basePoint.X) - p.X) < epsilon And
				System.Math.Abs(basePoint.Y + d * (directionPoint.Y - basePoint.Y) - p.Y) < epsilon And
				System.Math.Abs(basePoint.Z + d * (directionPoint.Z - basePoint.Z) - p.Z) < epsilon Then
			' Only a positive d passes, so a p equal to basePoint gives False.
			Return d > 0
		End If

		Return False
	End Function
	''' <summary>
	''' Returns the MidPoint between two Points
	''' </summary>
	''' <param name="p1">Point 1</param>
	''' <param name="p2">Point 2</param>
	Public Shared Function MidPoint(p1 As PointF, p2 As PointF) As PointF
		Dim mp As New PointF(p1.X + 0.5 * (p2.X - p1.X), p1.Y + 0.5 * (p2.Y - p1.Y))
		Return mp
	End Function
	''' <summary>
	''' Returns the MidPoint between two Points
	''' </summary>
	''' <param name="p1">Point 1</param>
	''' <param name="p2">Point 2</param>
	Public Shared Function MidPoint(p1 As PointD, p2 As PointD) As PointD
		Return New PointD(p1.X + 0.5 * (p2.X - p1.X), p1.Y + 0.5 * (p2.Y - p1.Y), p1.Z + 0.5 * (p2.Z - p1.Z))
	End Function
	''' <summary>
	''' Interpolation von zwei Werten
	''' </summary>
	''' <param name="X1">X-Value from Point one</param>
	''' <param name="Y1">Y-Value from Point one</param>
	''' <param name="X2">X-Value from Point two</param>
	''' <param name="Y2">Y-Value from Point two</param>
	''' <param name="X">X-Value needed</param>
	''' <returns>Double</returns>
	Public Shared Function Interpolation(X1 As Double, Y1 As Double, X2 As Double, Y2 As Double, X As Double) As Double
		' Linear, and extrapolates outside X1..X2. Equal X values give 0.
		If Not X2 - X1 = 0 Then
			Dim Y = (Y2 - Y1) * (X - X1) / (X2 - X1) + Y1
			Return Y
		End If
		Return 0
	End Function
	''' <summary>
	''' Konvertiert eine Farbe in ihren Schwarz-Weiß Originaltyp
	''' </summary>
	''' <param name="CurrentColor">Zu konvertierende Farbe</param>
	Public Shared Function ConvertColorToBlackWhite(CurrentColor As Color) As Color
		' The weights sum to 1, so the grey value stays within 0..255. The conversion to
		' Integer rounds half to even, and alpha is always 255. Example: pure red (255,0,0)
		' gives 76.5, stored as 76.
		Dim unu As Integer = CurrentColor.R * 0.3 + CurrentColor.G * 0.59 + CurrentColor.B * 0.11
		Return Color.FromArgb(255, unu, unu, unu)
	End Function

	''' <summary>
	''' Vertauscht die angegebenen Werte eines Double-Paares
	''' </summary>
	''' <param name="Value1">Wert eins</param>
	''' <param name="Value2">Wert zwei</param>
	Public Shared Sub SwapValues(ByRef Value1 As Double, ByRef Value2 As Double)
		Dim tmp As Double = Value1
		Value1 = Value2
		Value2 = tmp
	End Sub
	''' <summary>
	'''   Prüft ob ein Punkt innerhalb eines Polygons liegt! (http://www.eecs.umich.edu/courses/eecs380/HANDOUTS/PROJ2/InsidePoly.html)
	''' </summary>
	Public Shared Function PointInPolygon(points() As PointD, point As PointD) As Boolean
		Return PointInPolygon(points, point, True)
	End Function
	''' <summary>
	'''   Prüft ob ein Punkt innerhalb eines Polygons liegt! (http://www.eecs.umich.edu/courses/eecs380/HANDOUTS/PROJ2/InsidePoly.html)
	''' </summary>
	Public Shared Function PointInPolygon(points() As PointD, point As PointD, inclusiveMargin As Boolean) As Boolean
		' Edges are tested first with IsPointOfLine's 0.01 tolerance. A point on the boundary
		' returns inclusiveMargin without running the crossing test.
		Dim upper As Integer = points.Length - 1
		If points.Length < 3 Then Return False
		For i As Integer = 0 To upper - 1

			If IsPointOfLine(points(i).X, points(i).Y, points(i + 1).X, points(i + 1).Y, point.X, point.Y) Then
				Return inclusiveMargin
			End If
		Next
		If IsPointOfLine(points(upper).X, points(upper).Y, points(0).X, points(0).Y, point.X, point.Y) Then Return inclusiveMargin

		Dim count As Integer = points.Count
		Dim result As Boolean = False
		Dim j As Integer = count - 1

		For i As Integer = 0 To count - 1

			' Even-odd ray test towards +X. The edge must straddle the point's Y, which also
			' keeps the denominator nonzero. j trails i, so the closing edge from the last
			' point to the first is included.
			If ((points(i).Y) > point.Y) <> (points(j).Y > point.Y) Then
				If point.X < (points(j).X - points(i).X) * (point.Y - points(i).Y) / (points(j).Y - points(i).Y) + points(i).X Then result = Not result
			End If
			j = i
		Next

		Return result
	End Function
	''' <summary>
	'''   Prüft ob ein Punkt innerhalb eines Polygons liegt! (http://www.eecs.umich.edu/courses/eecs380/HANDOUTS/PROJ2/InsidePoly.html)
	''' </summary>
	Public Shared Function PointInPolygon(points As List(Of PointD), point As PointD) As Boolean
		Return PointInPolygon(points, point, True)
	End Function

	''' <summary>
	'''   Prüft ob ein Punkt innerhalb eines Polygons liegt! (http://www.eecs.umich.edu/courses/eecs380/HANDOUTS/PROJ2/InsidePoly.html)
	''' </summary>
	Public Shared Function PointInPolygon(points As List(Of PointD), point As PointD, inclusiveMargin As Boolean) As Boolean
		Dim upper As Integer = points.Count - 1
		If points.Count < 3 Then Return False
		For i As Integer = 0 To upper - 1

			If IsPointOfLine(points(i).X, points(i).Y, points(i + 1).X, points(i + 1).Y, point.X, point.Y) Then
				Return inclusiveMargin
			End If
		Next
		If IsPointOfLine(points(upper).X, points(upper).Y, points(0).X, points(0).Y, point.X, point.Y) Then Return inclusiveMargin

		Dim count As Integer = points.Count
		Dim result As Boolean = False
		Dim j As Integer = count - 1

		For i As Integer = 0 To count - 1

			If ((points(i).Y) > point.Y) <> (points(j).Y > point.Y) Then
				If point.X < (points(j).X - points(i).X) * (point.Y - points(i).Y) / (points(j).Y - points(i).Y) + points(i).X Then result = Not result
			End If
			j = i
		Next

		Return result
	End Function

	''' <summary>
	'''   Prüft ob ein Punkt innerhalb eines Polygons liegt! (http://www.eecs.umich.edu/courses/eecs380/HANDOUTS/PROJ2/InsidePoly.html)
	''' </summary>
	Public Shared Function PointInPolygon(points() As PointF, point As PointF) As Boolean
		' This PointF version always treats the boundary as inside.
		Dim upper As Integer = points.Length - 1
		If points.Length < 3 Then Return False
		For i As Integer = 0 To upper - 1
			If IsPointOfLine(points(i).X, points(i).Y, points(i + 1).X, points(i + 1).Y, point.X, point.Y) Then
				Return True
			End If
		Next
		If IsPointOfLine(points(upper).X, points(upper).Y, points(0).X, points(0).Y, point.X, point.Y) Then Return True

		Dim count As Integer = points.Count

		Dim result As Boolean = False
		Dim j As Integer = count - 1

		For i As Integer = 0 To count - 1

			If ((points(i).Y) > point.Y) <> (points(j).Y > point.Y) Then
				If point.X < (points(j).X - points(i).X) * (point.Y - points(i).Y) / (points(j).Y - points(i).Y) + points(i).X Then result = Not result
			End If
			j = i
		Next

		Return result
	End Function
	''' <summary>
	'''   Prüft ob ein Punkt innerhalb eines Polygons liegt!
	''' </summary>
	Public Shared Function PointInPolygon2(points() As PointD, point As PointD) As Boolean
		Dim tx As Double = point.X
		Dim ty As Double = point.Y
		Dim thisX As Double
		Dim nextX As Double
		Dim counter As Integer = 0
		Dim numberOfPoints As Integer = points.Length
		Dim k As Integer = numberOfPoints - 1
		For i As Integer = 0 To k

			' The half-open X range (thisX, nextX] counts a vertex shared by two edges only
			' once and never selects a vertical edge.
			If points(i).X < points((i + 1) Mod numberOfPoints).X Then
				thisX = points(i).X
				nextX = points((i + 1) Mod numberOfPoints).X
			Else
				thisX = points((i + 1) Mod numberOfPoints).X
				nextX = points(i).X
			End If

			If tx > thisX AndAlso tx <= nextX AndAlso (ty < points(i).Y OrElse ty <= points((i + 1) Mod numberOfPoints).Y) Then
				Dim eps As Single = 0.000001F
				Dim dx As Double = points((i + 1) Mod numberOfPoints).X - points(i).X
				Dim dy As Double = points((i + 1) Mod numberOfPoints).Y - points(i).Y

				Dim m As Double
				If System.Math.Abs(dx) < eps Then
					m = Double.MaxValue
				Else
					m = dy / dx
				End If
				Dim constant As Double = points(i).Y - (m * points(i).X)

				Dim yPrime As Double = (m * tx) + constant

				If ty <= yPrime Then
					counter += 1
				End If
			End If
		Next

		Return counter Mod 2 = 1
	End Function

	''' <summary>
	'''   Gibt den Punkt auf der Linie zwischen zwei Punkten zurück, der den angegebenen Abstand von P1 hat.
	''' </summary>
	''' <param name="p1">Punkt 1</param>
	''' <param name="p2">Punkt 2</param>
	''' <param name="distanceOfP1">Abstand</param>
	Public Shared Function GetPointOnLineWithDistance(p1 As PointD, p2 As PointD, distanceOfP1 As Double) As PointD
		Dim dist = Distance(p1, p2)
		If dist <> 0 Then
			' distanceOfP1 can exceed the segment or be negative, giving a point beyond p2 or
			' behind p1. Z is interpolated as well. Coincident points give Nothing.
			Dim faktor = distanceOfP1 / Distance(p1, p2)

			Return New PointD(p1.X + faktor * (p2.X - p1.X), p1.Y + faktor * (p2.Y - p1.Y), p1.Z + faktor * (p2.Z - p1.Z))
		End If


		Return Nothing
	End Function
	''' <summary>
	'''   Gibt den Punkt auf der Linie zwischen zwei Punkten zurück, der den angegebenen Abstand von P1 hat.
	''' </summary>
	''' <param name="p1">Punkt 1</param>
	''' <param name="p2">Punkt 2</param>
	''' <param name="distanceOfP1">Abstand</param>
	Public Shared Function GetPointOnLineWithDistance(p1 As PointF, p2 As PointF, distanceOfP1 As Double) As PointF
		Dim dist = Distance(p1, p2)
		If dist <> 0 Then
			Dim faktor = distanceOfP1 / Distance(p1, p2)

			Return New PointF(p1.X + faktor * (p2.X - p1.X), p1.Y + faktor * (p2.Y - p1.Y))
		End If

		' For PointF, Nothing is the default structure, the point (0,0), not a missing value.
		Return Nothing
	End Function


	''' <summary>
	'''   Gibt die Fläche des Polygons mit den angegebenen Punkten zurück.
	''' </summary>
	Public Shared Function GetPolygonArea(points() As PointD) As Double

		' Shoelace sum over consecutive pairs with no wrap-around, so the array must repeat
		' the first point at the end. Shifting all points by points(0) keeps the products
		' small. The result is positive for counter-clockwise order in a y-up system. Example:
		' (0,0),(1,0),(1,1),(0,1),(0,0) gives 1.
		Dim TempArea As Double
		Dim Area As Double = 0
		' ToArray works on a copy, so the caller's array is not changed.
		Dim TempPoints() As PointD = points.ToArray
		For i As Integer = 0 To points.Length - 1
			TempPoints(i) = New PointD(points(i).X - points(0).X, points(i).Y - points(0).Y)
		Next

		For CurrentPoint As Integer = 1 To TempPoints.Length - 1

			TempArea = TempPoints(CurrentPoint - 1).X * TempPoints(CurrentPoint).Y - TempPoints(CurrentPoint).X * TempPoints(CurrentPoint - 1).Y
			Area += TempArea / 2

		Next
		Return Area
	End Function
	''' <summary>
	'''   Gibt die Fläche des Polygons mit den angegebenen Punkten zurück.
	''' </summary>
	Public Shared Function GetPolygonArea(points() As PointF) As Double

		Dim TempArea As Double
		Dim Area As Double = 0
		Dim TempPoints() As PointF = points.ToArray
		For i As Integer = 0 To points.Length - 1
			TempPoints(i).X = points(i).X - points(0).X
			TempPoints(i).Y = points(i).Y - points(0).Y
		Next

		For CurrentPoint As Integer = 1 To TempPoints.Length - 1

			TempArea = TempPoints(CurrentPoint - 1).X * TempPoints(CurrentPoint).Y - TempPoints(CurrentPoint).X * TempPoints(CurrentPoint - 1).Y
			Area += TempArea / 2

		Next
		Return Area
	End Function

	''' <summary>
	'''   Gibt eine Liste von Punkten für eine Linie zurück, die parallele Linien um den
	'''   angegebenen up-down distanz entfernt beinhaltet. Mit dieser Funktion kann ebenfalls
	'''   berechnet werden, ob bei einem Punkt ein Winkel zwischen zwei Winkel ist -> Oder
	'''   auch ein Clipping eines bestimmten Punktes.
	''' </summary>
	''' <returns>Liste von Punkten um die Linie herum mit der angegebenen up-down distanz</returns>
	Public Shared Function GetPointsLineAround(p1 As PointD, p2 As PointD, startEndDistance As Double, upDownDistance As Double) As List(Of PointD)
		Dim liste = New List(Of PointD)
		'' 1. Zunächst sollte der Endpunkt der einen Seite korrigiert werden um den Abstand. z.B. Wenn der angegebene
		'Abstand 30 ist, dann sollte die Linie 230 gezeichnet werden.

		Dim bildLine1 = GetPointOnLineWithDistance(p1, p2, startEndDistance)
		' Both ends are pulled in by startEndDistance. When p1 and p2 coincide, the list comes
		' back empty.
		Dim bildLine2 = GetPointOnLineWithDistance(p2, p1, startEndDistance)
		If bildLine1 Is Nothing Or bildLine2 Is Nothing Then Return liste

		Dim bildLineVector1 = New Vector2D(bildLine1)
		Dim bildLineVector2 = New Vector2D(bildLine2)

		Dim bildVectorLine = bildLineVector2 - bildLineVector1

		' Calculate the perpendicular vector from the original
		Dim bildNormalVector = bildVectorLine.Normal
		' Adjust the vector length to select the size of the
		' perpendicular line.
		bildNormalVector *= upDownDistance

		' Calculate the top and bottom points of the line using the
		' original line and the vector perpendicular to it.

		Dim topStart = bildLineVector1 + bildNormalVector
		Dim topEnd = bildLineVector2 + bildNormalVector
		Dim bottomStart = bildLineVector2 + (bildNormalVector * -1)
		Dim bottomEnd = bildLineVector1 + (bildNormalVector * -1)


		' The four points form a ring: the shifted side runs from the p1 end to the p2 end,
		' and the opposite side runs back.
		liste.Add(New PointD(topStart.X, topStart.Y))
		liste.Add(New PointD(topEnd.X, topEnd.Y))
		liste.Add(New PointD(bottomStart.X, bottomStart.Y))
		liste.Add(New PointD(bottomEnd.X, bottomEnd.Y))
		Return liste
	End Function
	''' <summary>
	''' Gives the distance to the segment in 3D. Margin_Point receives the closest point and
	''' must be an existing object, because only its fields are written. For a line shorter than
	''' 0.0001 the function returns 0 and leaves Margin_Point unchanged. On Error Resume Next
	''' continues past any runtime error.
	''' </summary>
	Public Shared Function Get_MinL_PointLine(LP1 As PointD, LP2 As PointD, P0 As PointD, ByRef Margin_Point As PointD) As Double
		Dim htSkalar As Double
		On Error Resume Next
		Dim laenge As Double = System.Math.Sqrt((LP2.X - LP1.X) ^ 2 + (LP2.Y - LP1.Y) ^ 2 + (LP2.Z - LP1.Z) ^ 2)
		If laenge < 0.0001 Then Exit Function
		' htSkalar is the projection length along the line from LP1. Below 0 or beyond the
		' length, the nearer end point is used.
		htSkalar = ((LP2.X - LP1.X) * (P0.X - LP1.X) + (LP2.Y - LP1.Y) * (P0.Y - LP1.Y) + (LP2.Z - LP1.Z) * (P0.Z - LP1.Z)) / laenge
		Select Case htSkalar
			Case Is < 0
				Get_MinL_PointLine = System.Math.Sqrt((P0.X - LP1.X) ^ 2 + (P0.Y - LP1.Y) ^ 2 + (P0.Z - LP1.Z) ^ 2)
				Margin_Point.X = LP1.X
				Margin_Point.Y = LP1.Y
				Margin_Point.Z = LP1.Z
			Case Is > laenge
				Get_MinL_PointLine = System.Math.Sqrt((P0.X - LP2.X) ^ 2 + (P0.Y - LP2.Y) ^ 2 + (P0.Z - LP2.Z) ^ 2)
				Margin_Point.X = LP2.X
				Margin_Point.Y = LP2.Y
				Margin_Point.Z = LP2.Z
			Case Else
				Dim htWurzel As Double = (P0.X - LP1.X) ^ 2 + (P0.Y - LP1.Y) ^ 2 + (P0.Z - LP1.Z) ^ 2 - htSkalar ^ 2
				If htWurzel >= 0 Then Get_MinL_PointLine = System.Math.Sqrt(htWurzel) Else Get_MinL_PointLine = 0
				' Here htWurzel is reused as the fraction htSkalar / length, which is
				' non-negative in this branch. Example: length 10 and projection 4 give 0.4 of
				' the way from LP1.
				htWurzel = System.Math.Sqrt(htSkalar ^ 2 / ((LP2.X - LP1.X) ^ 2 + (LP2.Y - LP1.Y) ^ 2 + (LP2.Z - LP1.Z) ^ 2))
				Margin_Point.X = (LP2.X - LP1.X) * htWurzel + LP1.X
				Margin_Point.Y = (LP2.Y - LP1.Y) * htWurzel + LP1.Y
				Margin_Point.Z = (LP2.Z - LP1.Z) * htWurzel + LP1.Z
		End Select

	End Function

	''' <summary>
	'''   Gibt den Lotfußpunkt auf der angegebenen Linie zurück. Ist bereits der Lotfußpunkt
	'''   selbst auf der Linie, wird der Lotfußpunkt zurückgegeben. Ist der Punkt auf keinen
	'''   Fall oder Verlängerungen der Linie wird NULL zurückgegben (Bei Lotfußpunkt auf
	'''   Linie (NICHT AUF VERLÄNGERUNG!).
	''' </summary>
	''' <param name="lP1">Punkt 1 der Linie</param>
	''' <param name="lP2">Punkt 2 der Linie</param>
	''' <param name="P">Der zu überprüfende Punkt</param>
	''' <returns>Gibt den Lotfußpunkt auf der Linie zurück, wenn dieser sich auf der Linie</returns>
	Public Shared Function GetPlumbPointOnSection(lP1 As PointD, lP2 As PointD, P As PointD) As PointD

		' Ignores Z. Returns Nothing for a line shorter than 0.0001 or when the foot lies
		' outside the segment. The end points themselves count as on the segment.
		Dim linienLaenge As Double = System.Math.Sqrt((lP2.X - lP1.X) ^ 2 + (lP2.Y - lP1.Y) ^ 2)
		If linienLaenge < 0.0001 Then
			Return Nothing
		End If
		Dim htSkalar = ((lP2.X - lP1.X) * (P.X - lP1.X) + (lP2.Y - lP1.Y) * (P.Y - lP1.Y)) / linienLaenge
		Dim htWurzel As Double = System.Math.Sqrt(htSkalar ^ 2 / ((lP2.X - lP1.X) ^ 2 + (lP2.Y - lP1.Y) ^ 2))
		If htSkalar < 0 Then htWurzel = -htWurzel
		Select Case htSkalar
			Case Is < 0
				Return Nothing
			Case Is > linienLaenge
				Return Nothing
			Case Else
				Return New PointD((lP2.X - lP1.X) * htWurzel + lP1.X, (lP2.Y - lP1.Y) * htWurzel + lP1.Y)
		End Select
	End Function

#Region "ArcStuff"
	''' <summary>
	'''   Prüft ob der gegebene Punkt auf dem Halbkreis ist. Liegt nur auf dem Kreisbogen! Liegt nicht im Kreis!
	''' </summary>
	Public Shared Function IsPointOnArc(ArcM_X As Double, ArcM_Y As Double, ArcP1_X As Double, ArcP1_Y As Double, ArcPM_X As Double, ArcPM_Y As Double, ArcP2_X As Double, ArcP2_Y As Double, P_X As Double, P_Y As Double) As Boolean
		Return IsPointOnArc(New PointD(ArcM_X, ArcM_Y), New PointD(ArcP1_X, ArcP1_Y), New PointD(ArcPM_X, ArcPM_Y),
							 New PointD(ArcP2_X, ArcP2_Y), New PointD(P_X, P_Y))
	End Function
	''' <summary>
	'''   Prüft ob der gegebene Punkt auf dem Halbkreis ist. Liegt nur auf dem Kreisbogen! Liegt nicht im Kreis!
	''' </summary>
	Public Shared Function IsPointOnArc(ArcM As PointD, ArcP1 As PointD, ArcPM As PointD, ArcP2 As PointD, P As PointD) As Boolean
		'Vektoren bereitmachen (Punktekoordinaten um den Kreismittelpunkt ergänzen)
		Dim P2V As Vector2D = New Vector2D(P)
		Dim bgMV As Vector2D = New Vector2D(ArcM)
		Dim bgP1V As Vector2D = New Vector2D(ArcP1)
		Dim bgPMV As Vector2D = New Vector2D(ArcPM)
		Dim bgP2V As Vector2D = New Vector2D(ArcP2)
		P2V -= bgMV
		bgP1V -= bgMV
		bgPMV -= bgMV
		bgP2V -= bgMV

		'PM muss zur gleichen Entfernung sein wie P
		If System.Math.Abs(bgPMV.Abs - P2V.Abs) > 0.0001 Then Return False
		'Winkelsemme muss dem Winkel von ArcP1 zu ArcP2 sein
		'Arc gegen den Uhrzeigersinn gezeichnet -> von ArcP1 mit Winkel max. zu ArcP2 an
		Dim ang As Double = VectorGeo.GetAngleBetweenTwoVectors(bgPMV, P2V) + VectorGeo.GetAngleBetweenTwoVectors(bgP1V, P2V)
		If System.Math.Abs(VectorGeo.GetAngleBetweenTwoVectors(bgPMV, bgP1V) - ang) < 0.00001 Then Return True
		ang = VectorGeo.GetAngleBetweenTwoVectors(bgPMV, P2V) + VectorGeo.GetAngleBetweenTwoVectors(bgP2V, P2V)
		If System.Math.Abs(VectorGeo.GetAngleBetweenTwoVectors(bgPMV, bgP2V) - ang) < 0.00001 Then Return True
		Return False
	End Function
	''' <summary>
	'''   Prüft ob der gegebene Punkt im Kreisbogen liegt.
	''' </summary>
	Public Shared Function IsPointInArc(ArcM_X As Double, ArcM_Y As Double, ArcP1_X As Double, ArcP1_Y As Double, ArcPM_X As Double, ArcPM_Y As Double, ArcP2_X As Double, ArcP2_Y As Double, P_X As Double, P_Y As Double) As Boolean
		Return IsPointInArc(New PointD(ArcM_X, ArcM_Y), New PointD(ArcP1_X, ArcP1_Y), New PointD(ArcPM_X, ArcPM_Y),
							 New PointD(ArcP2_X, ArcP2_Y), New PointD(P_X, P_Y))
	End Function
	''' <summary>
	'''   Prüft ob der gegebene Punkt im Kreisbogen liegt.
	''' </summary>
	Public Shared Function IsPointInArc(ArcM As PointD, ArcP1 As PointD, ArcPM As PointD, ArcP2 As PointD, P As PointD) As Boolean
		'Vektoren bereitmachen (Punktekoordinaten um den Kreismittelpunkt ergänzen)
		Dim P2V As Vector2D = New Vector2D(P)
		Dim bgMV As Vector2D = New Vector2D(ArcM)
		Dim bgP1V As Vector2D = New Vector2D(ArcP1)
		Dim bgPMV As Vector2D = New Vector2D(ArcPM)
		Dim bgP2V As Vector2D = New Vector2D(ArcP2)
		P2V -= bgMV
		bgP1V -= bgMV
		bgPMV -= bgMV
		bgP2V -= bgMV

		'max. so gross wie Punktevektor
		If bgPMV.Abs < P2V.Abs Then Return False
		'Winkelsemme muss dem Winkel von ArcP1 zu ArcP2 sein
		'Arc gegen den Uhrzeigersinn gezeichnet -> von ArcP1 mit Winkel max. zu ArcP2 an
		Dim ang As Double = VectorGeo.GetAngleBetweenTwoVectors(bgPMV, P2V) + VectorGeo.GetAngleBetweenTwoVectors(bgP1V, P2V)
		If System.Math.Abs(VectorGeo.GetAngleBetweenTwoVectors(bgPMV, bgP1V) - ang) < 0.00001 Then Return True
		ang = VectorGeo.GetAngleBetweenTwoVectors(bgPMV, P2V) + VectorGeo.GetAngleBetweenTwoVectors(bgP2V, P2V)
		If System.Math.Abs(VectorGeo.GetAngleBetweenTwoVectors(bgPMV, bgP2V) - ang) < 0.00001 Then Return True
		Return False
	End Function

#End Region
	''' <summary>
	'''   Prüft ob der Punkt P innerhalb des Polygons liegt. Berührt der Punkt das Polygon
	'''   auf eine Kante oder einem Eckpunkt wird TRUE zurückgegeben!
	''' </summary>
	''' <param name="points">Punkte des Polygons</param>
	''' <param name="point">Zu prüfender Punkt</param>
	''' <returns>Boolean - True oder False für innerhalb des Polygons</returns>
	Public Shared Function PunktInnerhalbPolygon(points As List(Of PointD), point As PointD) As Boolean
		Const minAngle = 0.000000000001
		Dim angle As Double
		' A point within 0.00001 of the boundary counts as inside. An empty list throws.
		For i As Integer = 0 To points.Count - 1
			Dim nextIdx As Integer = ((i + 1) Mod points.Count)
			If IsPointOfLine(points(i).X, points(i).Y, points(nextIdx).X, points(nextIdx).Y, point.X, point.Y, 0.00001) Then Return True
		Next

		' Sums the signed angle at the point between successive vertices, starting with the
		' closing edge. The total is about ±2π inside and about 0 outside, and any magnitude
		' above 1e-12 counts as inside.
		angle = GetAngle(points(points.Count - 1).X, points(points.Count - 1).Y, point.X, point.Y, points(0).X, points(0).Y)
		For i As Integer = 0 To points.Count - 2
			angle = angle + GetAngle(points(i).X, points(i).Y, point.X, point.Y, points(i + 1).X, points(i + 1).Y)
		Next

		Return System.Math.Abs(angle) > minAngle
	End Function
	''' <summary>
	'''   Prüft ob der Punkt P innerhalb des Polygons liegt. Berührt der Punkt das Polygon
	'''   auf eine Kante oder einem Eckpunkt wird TRUE zurückgegeben!
	''' </summary>
	''' <param name="points">Punkte des Polygons</param>
	''' <param name="point">Zu prüfender Punkt</param>
	''' <returns>Boolean - True oder False für innerhalb des Polygons</returns>
	Public Shared Function PunktInnerhalbPolygon(points As List(Of PointF), point As PointF) As Boolean
		Const minAngle = 0.000000000001
		Dim angle As Double
		For i As Integer = 0 To points.Count - 1
			Dim nextIdx As Integer = (i + 1) Mod points.Count
			If IsPointOfLine(points(i).X, points(i).Y, points(nextIdx).X, points(nextIdx).Y, point.X, point.Y, 0.00001) Then Return True
		Next

		angle = GetAngle(points(points.Count - 1).X, points(points.Count - 1).Y, point.X, point.Y, points(0).X, points(0).Y)
		For i As Integer = 0 To points.Count - 2
			angle = angle + GetAngle(points(i).X, points(i).Y, point.X, point.Y, points(i + 1).X, points(i + 1).Y)
		Next

		Return System.Math.Abs(angle) > minAngle
	End Function

	''' <summary>
	''' Gives the signed angle at B from BA to BC through Atan2, in (−π, π]. It is positive for
	''' a counter-clockwise turn in a y-up system.
	''' </summary>
	Private Shared Function GetAngle(Ax As Double, Ay As Double, Bx As Double, By As Double, Cx As Double, Cy As Double) As Double
		Dim dotProduct As Double = Skalarprodukt(Ax, Ay, Bx, By, Cx, Cy)
		Dim crossProduct As Double = KreuzProduktLaenge(Ax, Ay, Bx, By, Cx, Cy)
		Return System.Math.Atan2(crossProduct, dotProduct)
	End Function


	Private Shared Function Skalarprodukt(Ax As Double, Ay As Double, Bx As Double, By As Double, Cx As Double, Cy As Double) As Double
		Dim fix As Double = 0
		Dim fiy As Double = 0
		Dim fjx As Double = 0
		Dim fjy As Double = 0
		fix = Ax - Bx
		fiy = Ay - By
		fjx = Cx - Bx
		fjy = Cy - By
		Return (fix * fjx + fiy * fjy)
	End Function

	Private Shared Function KreuzProduktLaenge(Ax As Double, Ay As Double, Bx As Double, By As Double, Cx As Double, Cy As Double) As Double
		Dim fix As Double = Ax - Bx
		Dim fiy As Double = Ay - By
		Dim fjx As Double = Cx - Bx
		Dim fjy As Double = Cy - By
		Return (fix * fjy - fiy * fjx)
	End Function
#Region "PolygonStuff"
	''' <summary>
	'''   Gibt ein Rectangle zurück, welches die Größe der umschließenden Rechtecks des
	'''   Polygons entspricht.
	''' </summary>
	''' <param name="polygon">Polygon das Geprüft werden soll</param>
	''' <returns>Rectangle, welches das Polygon umschließt.</returns>
	Public Shared Function PolygonBounds(polygon As List(Of PointD)) As RectangleF?
		' Returns Nothing for a Nothing or empty list. Coordinates are narrowed to Single, and
		' topLeft holds the minimum X and Y.
		If polygon Is Nothing OrElse polygon.Count = 0 Then Return Nothing

		Dim topLeft = New PointF()
		Dim bottomRight = New PointF()
		topLeft.X = CSng(polygon(0).X)
		topLeft.Y = CSng(polygon(0).Y)

		bottomRight.X = CSng(polygon(0).X)
		bottomRight.Y = CSng(polygon(0).Y)

		For i As Integer = 1 To polygon.Count - 1
			topLeft.X = CSng(System.Math.Min(topLeft.X, polygon(i).X))
			bottomRight.X = CSng(System.Math.Max(bottomRight.X, polygon(i).X))
			topLeft.Y = CSng(System.Math.Min(topLeft.Y, polygon(i).Y))
			bottomRight.Y = CSng(System.Math.Max(bottomRight.Y, polygon(i).Y))
		Next

		Return New RectangleF() With {
		.X = topLeft.X,
		.Y = topLeft.Y,
		.Width = bottomRight.X - topLeft.X,
		.Height = bottomRight.Y - topLeft.Y
		}
	End Function

	''' <summary>
	'''   Deletes the identic points in the polygon
	''' </summary>
	''' <param name="polygon">Polygon</param>
	Public Shared Sub PolygonClearIdenticalPoints(polygon As List(Of PointD))
		PolygonClearIdenticalPoints(polygon, 0.001)
	End Sub
	''' <summary>
	'''   Deletes the identic points in the polygon
	''' </summary>
	''' <param name="polygon">Polygon</param>
	Public Shared Sub PolygonClearIdenticalPoints(polygon As List(Of PointF))
		PolygonClearIdenticalPoints(polygon, 0.001)
	End Sub
	''' <summary>
	'''   Deletes the identic points in the polygon with epsilon 0.001 => deletes only the
	'''   same coordinates
	''' </summary>
	''' <param name="polygon">Polygon</param>
	''' <param name="eps">Tolerance</param>
	Public Shared Sub PolygonClearIdenticalPoints(polygon As List(Of PointD), eps As Double)
		' Walks backwards so RemoveAt does not shift points not yet visited. A point is
		' dropped if any earlier point lies within eps, so non-adjacent repeats go too and the
		' first occurrence stays. The cost is quadratic in the point count.
		For i As Integer = polygon.Count - 1 To 0 Step -1
			For j As Integer = 0 To i - 1
				If Distance(polygon(i), polygon(j)) < eps Then
					polygon.RemoveAt(i)
					Exit For
				End If
			Next
		Next
	End Sub
	''' <summary>
	'''   Deletes the identic points in the polygon with epsilon 0.001 => deletes only the
	'''   same coordinates
	''' </summary>
	''' <param name="polygon">Polygon</param>
	''' <param name="eps">Tolerance</param>
	Public Shared Sub PolygonClearIdenticalPoints(polygon As List(Of PointF), eps As Double)
		For i As Integer = polygon.Count - 1 To 0 Step -1
			For j As Integer = 0 To i - 1
				If Distance(polygon(i), polygon(j)) < eps Then
					polygon.RemoveAt(i)
					Exit For
				End If
			Next
		Next
	End Sub
	''' <summary>
	'''   Gibt die Fläche des geschlossenen Polygons zurück.
	''' </summary>
	Public Shared Function GetPolygonArea(polygon As List(Of PointD)) As Double
		' Closes the ring by appending the first point. An empty list throws on polygon(0).
		Dim tmp_ps = New PointD(polygon.Count) {}
		For i As Integer = 0 To polygon.Count - 1
			tmp_ps(i) = polygon(i)
		Next
		'Polygon schliessen
		tmp_ps(polygon.Count) = polygon(0)
		Return GetPolygonArea(tmp_ps)
	End Function
	''' <summary>
	'''   Gibt die Fläche des geschlossenen Polygons zurück.
	''' </summary>
	Public Shared Function GetPolygonArea(polygon As List(Of PointF)) As Double
		Dim tmp_ps = New PointF(polygon.Count) {}
		For i As Integer = 0 To polygon.Count - 1
			tmp_ps(i) = polygon(i)
		Next
		'Polygon schliessen
		tmp_ps(polygon.Count) = polygon(0)
		Return GetPolygonArea(tmp_ps)
	End Function
	''' <summary>
	'''   Prüft, ob sich die Kanten der beiden Polygone schneiden.
	''' </summary>
	''' <param name="poly1">Polygon 1</param>
	''' <param name="poly2">Polygon 2</param>
	''' <returns>True, wenn sich die Polygone durchdringen.</returns>
	Public Shared Function PolygonInterpenetration(poly1 As List(Of PointF), poly2 As List(Of PointF)) As Boolean
		Dim pd1 As List(Of PointD) = New List(Of PointD)()
		Dim pd2 As List(Of PointD) = New List(Of PointD)()
		For Each p As PointF In poly1
			pd1.Add(New PointD(p.X, p.Y))
		Next
		For Each p As PointF In poly2
			pd2.Add(New PointD(p.X, p.Y))
		Next
		Return PolygonInterpenetration(pd1, pd2)
	End Function
	''' <summary>
	'''   Prüft, ob sich die Kanten der beiden Polygone schneiden.
	''' </summary>
	''' <param name="poly1">Polygon 1</param>
	''' <param name="poly2">Polygon 2</param>
	''' <returns>True, wenn sich die Polygone durchdringen.</returns>
	Public Shared Function PolygonInterpenetration(poly1 As List(Of PointD), poly2 As List(Of PointD)) As Boolean
		Dim poly1Bounds = PolygonBounds(poly1)
		Dim poly2Bounds = PolygonBounds(poly2)

		If poly1Bounds Is Nothing Or poly2Bounds Is Nothing Then Return False

		Dim boundsDistance = Distance(New PointD(poly1Bounds.Value.X + poly1Bounds.Value.Width / 2, poly1Bounds.Value.Y + poly1Bounds.Value.Height / 2), New PointD(poly2Bounds.Value.X + poly2Bounds.Value.Width / 2, poly2Bounds.Value.Y + poly2Bounds.Value.Height / 2))
		If boundsDistance > (System.Math.Sqrt(poly1Bounds.Value.Width ^ 2 + poly1Bounds.Value.Height ^ 2) + System.Math.Sqrt(poly2Bounds.Value.Width ^ 2 + poly2Bounds.Value.Height ^ 2)) / 2 Then Return False

		'Pruefe, ob eine Kante durch ein anderes Polygon hindurchgeht.
		Dim resultListe = New List(Of PointD)()
		' True as soon as any edge pair crosses, or touches within CutLines' endpoint
		' tolerance. A polygon lying wholly inside the other has no crossing and gives False.
		For i As Integer = 0 To poly1.Count - 1
			Dim l1P1 = poly1(i)
			Dim l1P2 = poly1((i + 1) Mod poly1.Count)

			For j As Integer = 0 To poly2.Count - 1
				Dim l2P1 As PointD = poly2(j)
				Dim l2P2 As PointD = poly2((j + 1) Mod poly2.Count)

				Dim schnittPunkt = CutLines(l1P1, l1P2, l2P1, l2P2, True, True)

				If schnittPunkt IsNot Nothing Then
					Return True
				End If
			Next
		Next
		Return False
	End Function

	''' <summary>
	'''   Gibt das Polygon zurück, das vollständig im Rechteck des anderen Polygons liegt.
	'''   Liefert NULL, wenn keines der Polygone das andere umschließt.
	''' </summary>
	''' <param name="poly1">Polygon 1</param>
	''' <param name="poly2">Polygon 2</param>
	''' <returns>Das eingeschlossene Polygon.</returns>
	Public Shared Function PolygonInPolygon(poly1 As List(Of PointD), poly2 As List(Of PointD)) As List(Of PointD)
		Dim poly1Bounds = PolygonBounds(poly1)
		Dim poly2Bounds = PolygonBounds(poly2)

		If poly1Bounds Is Nothing Or poly2Bounds Is Nothing Then Return Nothing

		' Compares bounding boxes only, with strict comparisons, so equal or touching boxes
		' give Nothing. The list returned is the argument itself.
		If poly1Bounds.Value.X < poly2Bounds.Value.X And poly1Bounds.Value.Y < poly2Bounds.Value.Y And
					poly1Bounds.Value.X + poly1Bounds.Value.Width > poly2Bounds.Value.X + poly2Bounds.Value.Width And poly1Bounds.Value.Y + poly1Bounds.Value.Height > poly2Bounds.Value.Y + poly2Bounds.Value.Height Then
			Return poly2
		End If

		If poly2Bounds.Value.X < poly1Bounds.Value.X And poly2Bounds.Value.Y < poly1Bounds.Value.Y And
		   poly2Bounds.Value.X + poly2Bounds.Value.Width > poly1Bounds.Value.X + poly1Bounds.Value.Width And poly2Bounds.Value.Y + poly2Bounds.Value.Height > poly1Bounds.Value.Y + poly1Bounds.Value.Height Then
			Return poly1
		End If

		Return Nothing
	End Function
	''' <summary>
	'''   Gibt eine Liste von Punkten zurück, die einen Schnitt der beiden Polygone, abzüglich
	'''   der Schnittflächen, darstellt.
	''' </summary>
	''' <param name="poly1">Polygon 1</param>
	''' <param name="poly2">Polygon 2</param>
	''' <returns>Liste von PointD, dieDurchschnitt darstellt.</returns>
	Public Shared Function PolygonUnitedSub(poly1 As List(Of PointD), poly2 As List(Of PointD)) As List(Of PointD)
		Return PolygonUnited(poly1, poly2, False)
	End Function
	''' <summary>
	'''   Gibt eine Liste von Punkten zurück, die eine Vereinigung der beiden Polygone
	'''   darstellt. Sofern Schnittflächen bestehn, werden alle in diesem Polygon enthaltenen
	'''   Flächen zusammen gezählt.
	''' </summary>
	''' <param name="poly1">Polygon 1</param>
	''' <param name="poly2">Polygon 2</param>
	''' <returns>Liste von PointD, dieDurchschnitt darstellt.</returns>
	Public Shared Function PolygonUnited(poly1 As List(Of PointD), poly2 As List(Of PointD)) As List(Of PointD)
		Return PolygonUnited(poly1, poly2, True)
	End Function
	''' <summary>
	''' Dreht die Punkteliste um (Koordinatenänderung) - Ändert die Rotationsrichtung (CW <-> CCW)
	''' </summary>
	''' <param name="points">Punkteliste</param>
	Public Shared Sub PointListReversing(points As List(Of PointD))
		' Reverses in place by moving the last element to the front, then to index 1, and so
		' on. Example: A,B,C becomes C,A,B, then C,B,A, then stays C,B,A. An empty list is
		' left as is. The cost is quadratic in the count.
		Dim last As Integer = 0
		Dim first As Integer = points.Count - 1
		Dim k As Integer = points.Count - 1
		For i As Integer = 0 To k
			points.Insert(last, points(first))
			points.RemoveAt(first + 1)
			last += 1
		Next
	End Sub
	''' <summary>
	'''   Gibt eine Liste von Punkten zurück, die eine Vereinigung der beiden Polygone
	'''   darstellt.
	''' </summary>
	''' <param name="poly1">Polygon 1 - Polygon 1</param>
	''' <param name="poly2">Polygon 2 - Polygon 2, diese Fläche wirdvon Polygon 1 Hinzugefügt.</param>
	''' <param name="add">Flächen zusammen rechnen oder voneinander abziehen. TRUE - die Flächen werden addiert.</param>
	''' <returns>Liste von PointD, dieDurchschnitt darstellt.</returns>
	Private Shared Function PolygonUnited(poly1 As List(Of PointD), poly2 As List(Of PointD), add As Boolean) As List(Of PointD)
		' Works in place. Cut points are inserted into poly1 and poly2, vertices that coincide
		' with a cut point are removed, and poly2 may be reversed, so callers see both lists
		' changed unless one polygon contains the other. Returns Nothing for an empty polygon,
		' for polygons far apart, and when no edges cross.
		Dim poly1Bounds = PolygonBounds(poly1)
		Dim poly2Bounds = PolygonBounds(poly2)
		If poly1Bounds Is Nothing Or poly2Bounds Is Nothing Then Return Nothing
		'Standardergebnismenge 
		Dim resultPoints As List(Of PointD) = Nothing

		'Pruefe ob Polygon grob uebereinader liegen.
		Dim boundsDistance = Distance(New PointD(poly1Bounds.Value.X + poly1Bounds.Value.Width / 2, poly1Bounds.Value.Y + poly1Bounds.Value.Height / 2), New PointD(poly2Bounds.Value.X + poly2Bounds.Value.Width / 2, poly2Bounds.Value.Y + poly2Bounds.Value.Height / 2))
		' Quick reject: if the bounding box centres are farther apart than the sum of the
		' half-diagonals, the circles around the boxes cannot overlap. Example: two 6 by 8
		' boxes have half-diagonals of 5 each, so centres more than 10 apart are rejected.
		If boundsDistance > (System.Math.Sqrt(poly1Bounds.Value.Width ^ 2 + poly1Bounds.Value.Height ^ 2) + System.Math.Sqrt(poly2Bounds.Value.Width ^ 2 + poly2Bounds.Value.Height ^ 2)) / 2 Then Return Nothing

		' Containment shortcut. When every vertex of poly2 lies inside or on poly1, a copy of
		' poly1 is returned, for add and subtract alike. Only the vertices are tested.
		If poly1Bounds.Value.X <= poly2Bounds.Value.X And poly1Bounds.Value.Y <= poly2Bounds.Value.Y And
					poly1Bounds.Value.X + poly1Bounds.Value.Width >= poly2Bounds.Value.X + poly2Bounds.Value.Width And poly1Bounds.Value.Y + poly1Bounds.Value.Height >= poly2Bounds.Value.Y + poly2Bounds.Value.Height Then
			'poly2 könngte komplett in poly1
			Dim result = True
			For i As Integer = 0 To poly2.Count - 1
				If Not PunktInnerhalbPolygon(poly1, poly2(i)) Then
					result = False
					Exit For
				End If
			Next

			If result = True Then
				resultPoints = New List(Of PointD)
				For i As Integer = 0 To poly1.Count - 1
					resultPoints.Add(poly1(i))
				Next
				PolygonClearIdenticalPoints(resultPoints)
				Return resultPoints
			End If
		End If

		If poly2Bounds.Value.X <= poly1Bounds.Value.X And poly2Bounds.Value.Y <= poly1Bounds.Value.Y And
					poly2Bounds.Value.X + poly2Bounds.Value.Width >= poly1Bounds.Value.X + poly1Bounds.Value.Width And poly2Bounds.Value.Y + poly2Bounds.Value.Height >= poly1Bounds.Value.Y + poly1Bounds.Value.Height Then
			'poly1 könngte komplett in poly2
			Dim result = True
			For i As Integer = 0 To poly1.Count - 1
				If Not PunktInnerhalbPolygon(poly2, poly1(i)) Then
					result = False
					Exit For
				End If
			Next

			If result = True Then
				resultPoints = New List(Of PointD)
				For i As Integer = 0 To poly2.Count - 1
					resultPoints.Add(poly2(i))
				Next
				PolygonClearIdenticalPoints(resultPoints)
				Return resultPoints
			End If
		End If

		'Pruefe, ob einzelne Schnittpunkte der Polygone im Polygon liegt.
		Dim pound1Area = GetPolygonArea(poly1)
		Dim pound2Area = GetPolygonArea(poly2)
		' Winding is read from the sign of the shoelace area. For add, poly2 is reversed when
		' its winding differs from poly1; for subtract, it is reversed when the winding
		' matches. Zero-area polygons are left as they are.
		If Math.Sign(pound1Area) <> 0 And System.Math.Sign(pound2Area) <> 0 AndAlso ((add And Not System.Math.Sign(pound1Area) = System.Math.Sign(pound2Area)) Or (Not add And System.Math.Sign(pound1Area) = System.Math.Sign(pound2Area))) Then
			PointListReversing(poly2)
			pound2Area = GetPolygonArea(poly2)
		End If
		' Every edge pair is tested as two segments. A crossing at a shared vertex is found
		' from several edge pairs and collapses into one point in the clearing step below,
		' with tolerance 0.001.
		Dim cutPoints As List(Of PointD) = New List(Of PointD)()
		For i As Integer = 0 To poly1.Count - 1
			Dim l1P1 = poly1(i)
			Dim l1P2 = poly1((i + 1) Mod poly1.Count)

			For j As Integer = 0 To poly2.Count - 1
				Dim l2P1 As PointD = poly2(j)
				Dim l2P2 As PointD = poly2((j + 1) Mod poly2.Count)

				Dim schnittPunkt = CutLines(l1P1, l1P2, l2P1, l2P2, True, True)

				If schnittPunkt IsNot Nothing Then cutPoints.Add(schnittPunkt)
			Next
		Next

		'Doppele Einträge entfernen
		PolygonClearIdenticalPoints(cutPoints)

		'Keine eindeutigen Linien
		If cutPoints.Count = 0 Then Return Nothing

		'Liste der schnittpunkte
		Dim currentPoints = New List(Of PointD)
		For i As Integer = 0 To cutPoints.Count - 1
			currentPoints.Add(cutPoints(i))
		Next

		'schnittpunkte in liste der punkte einfügen.
		Dim u As Integer = 0
		Dim lp1, lp2 As PointD
		Dim cp As PointD
		Dim curPointIdx As Integer
		' Inserts each cut point after the start of the poly1 edge it lies on, with tolerance
		' 0.0001. The same cut point objects go into poly1, poly2 and cutPoints, and the later
		' IndexOf and Is lookups rely on that.
		Do
			lp1 = poly1(u)
			lp2 = poly1((u + 1) Mod poly1.Count)
			curPointIdx = 0
			cp = currentPoints(curPointIdx)
			Do

				'Eingeschobene Punkte müssen wegen Einfüge logic dynamisch bleiben -> immer wieder ermitteln.
				If IsPointOfLine(lp1.X, lp1.Y, lp2.X, lp2.Y, cp.X, cp.Y, 0.0001) Then
					'Punkt auf der Linie

					Dim idx As Integer = (u + 1) Mod poly1.Count
					poly1.Insert(idx, cp)
					currentPoints.Remove(cp)

					' A vertex within 0.0001 of the cut point is dropped, so the crossing
					' appears only once, as the shared cut point.
					If Distance(cp, lp1) < 0.0001 Then poly1.Remove(lp1)
					If Distance(cp, lp2) < 0.0001 Then poly1.Remove(lp2)

					' The insertion shifts every later index, so the edge scan restarts. The
					' increment below turns -1 into 0.
					u = -1
					Exit Do
				End If

				'Achtung dynamische Prüfung, da Punkte dynamisch hinzugefügt werden.
				'Array Grenzen neu setzen
				curPointIdx += 1
				If currentPoints.Count > curPointIdx Then
					cp = currentPoints(curPointIdx)
				End If
			Loop Until curPointIdx > currentPoints.Count - 1 Or currentPoints.Count = 0
			u += 1
		Loop Until u > poly1.Count - 1 Or currentPoints.Count = 0

		' The poly1 pass emptied currentPoints, so it is refilled for the same insertion on
		' poly2.
		currentPoints.Clear()
		For i As Integer = 0 To cutPoints.Count - 1
			currentPoints.Add(cutPoints(i))
		Next

		u = 0
		Do
			lp1 = poly2(u)
			lp2 = poly2((u + 1) Mod poly2.Count)
			curPointIdx = 0
			cp = currentPoints(curPointIdx)
			Do

				'Eingeschobene Punkte müssen wegen Einfüge logic dynamisch bleiben -> immer wieder ermitteln.
				If IsPointOfLine(lp1.X, lp1.Y, lp2.X, lp2.Y, cp.X, cp.Y, 0.0001) Then
					'Punkt auf der Linie

					Dim idx As Integer = (u + 1) Mod poly2.Count
					poly2.Insert(idx, cp)
					currentPoints.Remove(cp)

					If Distance(cp, lp1) < 0.0001 Then poly2.Remove(lp1)
					If Distance(cp, lp2) < 0.0001 Then poly2.Remove(lp2)

					u = -1
					Exit Do
				End If

				'Achtung dynamische Prüfung, da Punkte dynamisch hinzugefügt werden.
				'Array Grenzen neu setzen
				curPointIdx += 1
				If currentPoints.Count > curPointIdx Then
					cp = currentPoints(curPointIdx)
				End If
			Loop Until curPointIdx > currentPoints.Count - 1 Or currentPoints.Count = 0
			u += 1
		Loop Until u > poly2.Count - 1 Or currentPoints.Count = 0

		'Liste entsprechend sortieren und zu beginnender Punkt entsprechend setzen

		Dim cutPointsArea = GetPolygonArea(cutPoints)
		'Prüfung und Anpassung an PolygonsArea
		If System.Math.Sign(cutPointsArea) <> 0 AndAlso System.Math.Sign(cutPointsArea) = System.Math.Sign(pound1Area) Then PointListReversing(cutPoints)

		' cutPoints was reversed above if its winding matched poly1. This loop drops a cut
		' point when every vertex of each polygon between its two ring neighbours lies inside
		' the other polygon. i2 advances only when a point is kept.
		Dim i2 As Integer = 0
		Do
			Dim pPoint As PointD = cutPoints((i2 + cutPoints.Count - 1) Mod cutPoints.Count)
			Dim cPoint As PointD = cutPoints(i2)
			Dim nPoint As PointD = cutPoints((i2 + 1) Mod cutPoints.Count)


			'Geschlossenes Polygon
			If pPoint Is nPoint Then
				' With two cut points left, the previous and next neighbour are the same
				' object; with one, all three are. Pruning stops here, so at least two points
				' remain whenever there were two or more at the start.
				Exit Do
			End If

			'-Fälle:
			' - pPoint Anfang poly2, cPoint 2. Punkt von cutPolygon und nPoint Endpunkt von poly1
			' - pPoint Anfang poly1, cPoint 2. Punkt von cutPolygon und nPoint Endpunkt von poly2
			Dim pp1Idx = poly1.IndexOf(pPoint)
			Dim pp2Idx = poly2.IndexOf(nPoint)
			Dim np1Idx = poly1.IndexOf(nPoint)
			Dim np2Idx = poly2.IndexOf(pPoint)
			' Unwraps the ring so the forward walk from pPoint to nPoint is an increasing
			' range. Example: in a ring of 9, indices 7 and 2 become 7 and 11, and the walk
			' covers 8, 0 and 1 through Mod.
			If np1Idx < pp1Idx Then np1Idx += poly1.Count
			If np2Idx < pp2Idx Then np2Idx += poly2.Count


			'' Kurze Wege überprüfen -> nachbarn
			If System.Math.Abs(pp1Idx - np1Idx) = 1 Then
				' If the neighbours are adjacent in poly1, no poly1 vertex lies between them,
				' and the current cut point is kept.
				i2 += 1
				Continue Do
			End If

			' Keeps the cut point as soon as one poly1 vertex between the neighbours lies
			' outside poly2.
			For k As Integer = pp1Idx + 1 To np1Idx - 1
				If Not PunktInnerhalbPolygon(poly2, poly1(k Mod poly1.Count)) Then
					'Polygon 2 liegt zumindest ein Punkt ausserhalb von poly1, d.H. Der punkt kann weiter hinten wieder hinzugefügt werden. 
					i2 += 1
					Continue Do
				End If
			Next

			If System.Math.Abs(pp2Idx - np2Idx) = 1 Then
				i2 += 1
				Continue Do
			End If

			' Same test, with the poly2 vertices checked against poly1.
			For k As Integer = pp2Idx + 1 To np2Idx - 1
				If Not PunktInnerhalbPolygon(poly1, poly2(k Mod poly2.Count)) Then
					'Polygon 2 liegt zumindest ein Punkt ausserhalb von poly1, d.H. Der punkt kann weiter hinten wieder hinzugefügt werden.
					i2 += 1
					Continue Do
				End If
			Next

			' Reached only when all the in-between vertices tested lie inside the other
			' polygon. i2 stays put because the removal moves the next point into this index.
			cutPoints.Remove(cPoint)
		Loop Until i2 >= cutPoints.Count


		'' Polygon erzeugen 
		resultPoints = New List(Of PointD)
		' Builds the outline. From each cut point it walks forward on poly1 to the next vertex
		' that is also a cut point, appends the in-between vertices of poly1 or poly2, and
		' repeats until it returns to cutPoints(0) by reference.
		Dim firstPoint As PointD = cutPoints(0)
		Dim p As Integer
		Dim endIdxPoly1 As Integer
		Dim endIdxPoly2 As Integer
		Do
			'Punkt Markieren
			resultPoints.Add(firstPoint)
			Dim pIdxPoly1 = poly1.IndexOf(firstPoint)
			Dim pIdxpoly2 = poly2.IndexOf(firstPoint)
			' The end indices are unwrapped as in the pruning loop, so the ranges below can
			' run past the end of the ring and are read through Mod.
			If cutPoints.Count > 1 Then
				'' Alle Punkte die zwischen pIdx und dem nächsten cutPoint liegen brücksichtigen -> ist auf anderes Polylines
				For ip As Integer = 1 To poly1.Count - 1

					p = (pIdxPoly1 + ip) Mod poly1.Count
					Dim nextIdx As Integer = cutPoints.IndexOf(poly1(p))

					If nextIdx > -1 Then
						'Nächster Punkt ist cutPoint
						firstPoint = cutPoints(nextIdx)
						endIdxPoly1 = p
						endIdxPoly2 = poly2.IndexOf(firstPoint)
						If endIdxPoly1 < pIdxPoly1 Then endIdxPoly1 += poly1.Count
						If endIdxPoly2 < pIdxpoly2 Then endIdxPoly2 += poly2.Count
						Exit For
					End If
				Next
			Else
				' With a single cut point, the walk covers the whole of both rings, each
				' stopping one step before the cut point itself.
				endIdxPoly1 = pIdxPoly1 + poly1.Count
				endIdxPoly2 = pIdxpoly2 + poly2.Count
			End If
			If add Then
				'Teile der ZeichenFläche hinzufügen.
				If cutPoints.Count > 1 Then
					' Union takes poly1's stretch when its first vertex after the cut point
					' lies outside poly2. Otherwise it takes poly2's stretch when that
					' stretch's first vertex lies outside poly1. A stretch of length one adds
					' nothing.
					If endIdxPoly1 - pIdxPoly1 > 1 AndAlso Not PunktInnerhalbPolygon(poly2, poly1((pIdxPoly1 + 1) Mod poly1.Count)) Then
						'' Punkte sind von poly1
						For j As Integer = pIdxPoly1 + 1 To endIdxPoly1 - 1
							resultPoints.Add(poly1(j Mod poly1.Count))
						Next
					ElseIf endIdxPoly2 - pIdxpoly2 > 1 AndAlso Not PunktInnerhalbPolygon(poly1, poly2((pIdxpoly2 + 1) Mod poly2.Count)) Then
						' Das gleiche nochmal mit poly2
						For j As Integer = pIdxpoly2 + 1 To endIdxPoly2 - 1
							resultPoints.Add(poly2(j Mod poly2.Count))
						Next
					End If
				Else
					For j As Integer = pIdxPoly1 + 1 To endIdxPoly1 - 1
						resultPoints.Add(poly1(j Mod poly1.Count))
					Next
					For j As Integer = pIdxpoly2 + 1 To endIdxPoly2 - 1
						resultPoints.Add(poly2(j Mod poly2.Count))
					Next
				End If
			Else
				' Subtract keeps poly1's stretch when it lies outside poly2. Otherwise it
				' keeps poly2's stretch when it lies inside poly1, so the result follows poly2
				' around the part that is removed.
				If endIdxPoly1 - pIdxPoly1 > 1 AndAlso Not PunktInnerhalbPolygon(poly2, poly1((pIdxPoly1 + 1) Mod poly1.Count)) Then
					''Überschneidungsfrage allgemein gestellt, damit der schritt auch erkannt wird, wenn die Punkte identisch sind.
					'' Das heißt es wird umlaufen ist es keine Überschneidung, ist der Punkt aber innerhalb des anderen Polygons, 
					'' dann werden die Punkte hinzugefügt.
					' Punkte von Polygon 1 Selbst hinzufügn und Polygon 2 unerücksichtigt lassen bzw. Raus nehmen!
					' Polygon 1
					For j As Integer = pIdxPoly1 + 1 To endIdxPoly1 - 1
						resultPoints.Add(poly1(j Mod poly1.Count))
					Next
				ElseIf endIdxPoly2 - pIdxpoly2 > 1 AndAlso PunktInnerhalbPolygon(poly1, poly2((pIdxpoly2 + 1) Mod poly2.Count)) Then
					' Punkte von Polygon  Selbst hinzufügn und Polygon 1 unerücksichtigt lassen bzw. Raus nehmen!
					' Polygon 2
					For j As Integer = pIdxpoly2 + 1 To endIdxPoly2 - 1
						resultPoints.Add(poly2(j Mod poly2.Count))
					Next
				End If
			End If

		Loop Until firstPoint Is cutPoints(0)
		' Removes every vertex within 0.001 of an earlier one.
		PolygonClearIdenticalPoints(resultPoints)
		Return resultPoints
	End Function
#End Region
#Region "Tangenten"
	''' <summary>
	'''   Gibt die Tangentenpunkten B1 und B2 des Kreises um den Punkt M mit dem Radius R.
	''' </summary>
	''' <param name="p0">Ausgangspunkt</param>
	''' <param name="m">Kreismittelpunkt</param>
	''' <param name="r">Radius</param>
	''' <param name="b1">Tangentenpunkt 1</param>
	''' <param name="b2">Tangentenpunkt 2</param>
	Public Shared Function TangentToCircle(p0 As PointD, m As PointD, r As Double,
										   ByRef b1 As PointD, ByRef b2 As PointD) As Boolean

		b1 = Nothing
		b2 = Nothing
		' A start point inside or on the circle has no tangent.
		If Distance(p0, m) <= r Then Return False

		'Einsetzen, Umformen von Y und Ableiten nach X liefert die Polynomkoeffizienten
		Dim a1 As Double, a2 As Double, a0 As Double
		Dim px As Double = p0.X, py As Double = p0.Y
		Dim mx As Double = m.X, my As Double = m.Y
		Dim r2 As Double = r ^ 2, dx As Double = px - mx, dy As Double = py - my
		If System.Math.Abs(dy) > 0.0001 Then 'dy ist 0: dann ist der Nenner 0
			' The touch points lie on the polar line (B − M)·(P0 − M) = r². Solving that for Y
			' and substituting into the circle gives x² + a12·x + a02 = 0.
			a2 = -dx / dy : a1 = 1 / dy * (dx * mx + dy * my + r2)
			Dim a12 As Double = 2 * (a2 * a1 - a2 * my - mx) / (1 + a2 ^ 2)
			Dim a02 As Double = (mx ^ 2 + (a1 - my) ^ 2 - r2) / (1 + a2 ^ 2)
			Dim achtung = (a12 / 2) ^ 2 - a02
			If System.Math.Round(achtung, 8) < 0 Then Return False
			b1 = New PointD
			b2 = New PointD
			b1.X = (-(a12 / 2)) + System.Math.Sqrt(achtung)
			b1.Y = a2 * b1.X + a1
			b2.X = (-(a12 / 2)) - System.Math.Sqrt(achtung)
			b2.Y = a2 * b2.X + a1
		Else
			If dx = 0 Then Return False
			' With dy near zero the polar line is vertical, at x = mx + r²/dx. Example: p0
			' (2,0), m (0,0) and r 1 give x = 0.5 and y = ±0.866.
			a1 = -2 * my : a0 = r2 / dx + mx
			Dim a02 As Double = a0 ^ 2 - 2 * a0 * mx + mx ^ 2 + my ^ 2 - r2
			Dim achtung = (a1 / 2) ^ 2 - a02
			If System.Math.Round(achtung, 8) < 0 Then Return False
			b1 = New PointD
			b2 = New PointD
			b1.X = a0
			b1.Y = (-(a1 / 2)) + System.Math.Sqrt(achtung)
			b2.X = a0
			b2.Y = (-(a1 / 2)) - System.Math.Sqrt(achtung)
		End If
		Return True
	End Function
	Public Shared Function TangentToCircle(p0 As PointD, m As PointD, r As Double, protrusion As Double,
										   ByRef b1 As PointD, ByRef b2 As PointD) As Boolean
		If TangentToCircle(p0, m, r, b1, b2) = True Then
			' Both tangent lengths from p0 are equal, so b1's distance serves for both. A
			' positive protrusion lengthens the rays and a negative one shortens them.
			Dim dist = Geo.Distance(p0, b1) + protrusion
			If dist <= 0 Then
				b1 = Nothing
				b2 = Nothing
				Return False
			End If
			b1 = GetPointOnLineWithDistance(p0, b1, dist)
			b2 = GetPointOnLineWithDistance(p0, b2, dist)
			Return True
		Else
			Return False
		End If
	End Function
	''' <summary>
	'''   Retrun beide tangenten Punkte an ein Viereck, welches durch den Startpunkt am
	'''   weitesten von einander geht.
	''' </summary>
	''' <param name="p0">Basispunkt - Startpunkt</param>
	''' <param name="x">X-Koordinate des Rechtecks.</param>
	''' <param name="y">Y-Koordinate des Rechtecks.</param>
	''' <param name="width">Breite des Rechtecks.</param>
	''' <param name="height">Höhe des Rechtecks.</param>
	''' <param name="b1">Berührungspunkt mit größtem Winkel.</param>
	''' <param name="b2">Berührungspunkt mit größtem Winkel</param>
	''' <returns> TRUE - es exist ein Winkel größer 180°, False - Alle Winkel kleiner als 180°</returns>
	Public Shared Function TangentToRectangle(p0 As PointD, x As Double, y As Double, width As Double, height As Double,
											  ByRef b1 As PointD, ByRef b2 As PointD) As Boolean

		b1 = Nothing
		b2 = Nothing


		'Punkteliste 
		Dim elementPoints = New PointD(3) {}
		elementPoints(0) = New PointD(x, y)
		elementPoints(1) = New PointD(x + width, y)
		elementPoints(2) = New PointD(elementPoints(1).X, y + height)
		elementPoints(3) = New PointD(x, elementPoints(2).Y)


		Dim max_Angle = 0.0
		'Prüfen an welchem Eckpunkt der Tangentenwinkel max. ist.

		'Prüfung ob Startpunkt irgendwo auf dem Eigentlichen Polygoneck  liegt.
		If p0.X >= x And p0.X - x <= width And p0.Y >= y And p0.Y - y <= height Then Return False

		' The corner pair seen under the largest angle from p0 bounds the rectangle's
		' silhouette. AngleBetweenThreePoints_DEG caps that angle at 180.
		For i As Int32 = 0 To 3
			For j As Int32 = i + 1 To 3
				Dim a = AngleBetweenThreePoints_DEG(p0, elementPoints(i), elementPoints(j))
				If a > max_Angle Then
					max_Angle = a
					b1 = elementPoints(i)
					b2 = elementPoints(j)
				End If
			Next
		Next

		Return True
	End Function
	Public Shared Function TangentToRectangle(p0 As PointD, x As Double, y As Double, width As Double, height As Double,
											  protrusion As Double, ByRef b1 As PointD, ByRef b2 As PointD) As Boolean
		If TangentToRectangle(p0, x, y, width, height, b1, b2) = True Then
			' Both rays are cut at the same distance, the farther corner plus protrusion, so
			' the end points lie on one circle around p0.
			Dim dist As Double = System.Math.Max(Geo.Distance(p0, b1), Geo.Distance(p0, b2)) + protrusion
			If dist <= 0 Then
				b1 = Nothing
				b2 = Nothing
				Return False
			End If

			b1 = GetPointOnLineWithDistance(p0, b1, dist)
			b2 = GetPointOnLineWithDistance(p0, b2, dist)
			Return True
		Else
			Return False
		End If
	End Function

#End Region
End Class
