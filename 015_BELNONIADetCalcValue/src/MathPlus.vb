Imports System.Math

''' <summary> Klasse für Mathematische Zusatz funktionen und Methoden </summary>
Public Class MathPlus

    ''' <summary> Rundet einen Wert von der Nachkommastelle =digits nach oben</summary>
    ''' <param name="value">Wert</param>
    ''' <param name="digits">Nachkommastelle</param>
    Public Shared Function RoundUp(value As Double, digits As Integer) As Double
        Dim a As Double = value
        a *= 10 ^ digits
        ' Scaled fractions up to 0.0001 count as zero, so 2.30000001 with 2 digits stays 2.3.
        ' 2.301 becomes 2.31.
        If a - Truncate(a) > 0.0001 Then
            a = Truncate(a) + 1
        End If
        Return Round(a / 10 ^ digits, Max(0, digits))
    End Function 'RoundUp

    Public Shared Function Interpolation(ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal X As Double) As Double

        ' If X1 equals X2, 0 is returned instead of dividing by zero. Example: (1,10),(3,30) at
        ' X=2 gives 20.
        If Not X2 - X1 = 0 Then
            Interpolation = (Y2 - Y1) * (X - X1) / (X2 - X1) + Y1
        Else
            Interpolation = 0
        End If

    End Function

End Class
