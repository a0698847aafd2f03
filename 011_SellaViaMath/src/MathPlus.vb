' Shared helpers for rounding up, down or to nearest at a chosen number of decimal places, where
' negative places round to tens, hundreds and so on. The class also does linear interpolation,
' formatting to a set number of significant digits, and rounding to a multiple of a whole factor.
' The directed rounders scale by 10^digits, cut to a whole number and scale back, then pass the
' result through System.Math.Round to clear floating-point noise. The generic overloads run the
' Double version and box its result before converting it to T.
Imports System.Runtime.CompilerServices

Public Class MathPlus
#Region "  Round  "
    'Аlways Round Up to the Next Value
    Public Shared Function RoundUp(ByVal value As Double) As Double
        Return RoundUp(value, 0)
    End Function
    ''' <summary>
    ''' Scaling turns decimal places into whole units: RoundUp(1.231, 2) scales to 123.1, whose
    ''' fraction 0.1 exceeds the tolerance, so it becomes 124 and then 1.24. A fraction of 0.0001 or
    ''' less after scaling counts as whole, so RoundUp(2.00005) stays 2.
    ''' </summary>
    Public Shared Function RoundUp(ByVal value As Double, ByVal digits As Integer) As Double
        Dim newValue As Double = value

        newValue *= (10 ^ digits)

        ' Truncate goes toward zero and a negative value has a negative fraction, so negatives
        ' are cut back to the truncated value instead: RoundUp(-2.7) gives -2.
        If newValue - System.Math.Truncate(newValue) > 0.0001 Then
            newValue = System.Math.Truncate(newValue) + 1
        ElseIf newValue - System.Math.Truncate(newValue) < -0.0001 Then
            newValue = System.Math.Truncate(newValue)
        End If
        ' Dividing by a power of ten can leave float noise; the final Math.Round clears it, with
        ' places floored at zero because Math.Round rejects negative places.
        Return System.Math.Round(newValue / (10 ^ digits), System.Math.Max(0, digits))
    End Function
    Public Shared Function RoundUp(Of T)(ByVal value As Double) As T
        Return RoundUp(Of T)(value, 0)
    End Function
    Public Shared Function RoundUp(Of T)(ByVal value As Double, ByVal digits As Integer) As T
        Return CType(CObj(RoundUp(value, digits)), T)
    End Function
    'Аlways Round Down to the Next Value
    Public Shared Function RoundDown(ByVal value As Double) As Double
        Return RoundDown(value, 0)
    End Function
    ''' <summary>
    ''' Truncate moves toward zero, so positives go down but negatives go up: RoundDown(1.239, 2)
    ''' gives 1.23 and RoundDown(-2.7) gives -2.
    ''' </summary>
    Public Shared Function RoundDown(ByVal value As Double, ByVal digits As Integer) As Double
        Dim newValue As Double = value

        newValue *= (10 ^ digits)

        Return System.Math.Round(System.Math.Truncate(newValue) / (10 ^ digits), System.Math.Max(0, digits))
    End Function
    Public Shared Function RoundDown(Of T)(ByVal value As Double) As T
        Return RoundDown(Of T)(value, 0)
    End Function
    Public Shared Function RoundDown(Of T)(ByVal value As Double, ByVal digits As Integer) As T
        Return CType(CObj(RoundDown(value, digits)), T)
    End Function
    ' Normales round!
    Public Shared Function Round(ByVal value As Double) As Double
        Return Round(value, 0)
    End Function
    Public Shared Function Round(ByVal value As Double, ByVal digits As Integer) As Double
        ' Math.Round uses its default to-even midpoint rule here, so Round(2.5) gives 2 and
        ' Round(3.5) gives 4.
        If digits >= 0 Then
            Return System.Math.Round(value, digits)
        Else
            ' Negative places work on a scaled copy: Round(1234, -1) scales to 123.4, rounds to
            ' 123 and scales back to 1230.
            Dim newValue As Double = value
            newValue *= (10 ^ digits)
            Return System.Math.Round(System.Math.Round(newValue) / (10 ^ digits), 0)
        End If

    End Function
    ' neue Round() Methode mit MidpointRounding als 3. Parameter
    Public Shared Function Round(ByVal value As Double, ByVal digits As Integer, ByVal mode As MidpointRounding) As Double
        If digits >= 0 Then
            Return System.Math.Round(value, digits, mode)
        Else
            Dim newValue As Double = value
            newValue *= (10 ^ digits)
            Return System.Math.Round(System.Math.Round(newValue, mode) / (10 ^ digits), 0)
        End If
    End Function

    Public Shared Function Round(Of T)(ByVal value As Double) As T
        Return Round(Of T)(value, 0)
    End Function
    Public Shared Function Round(Of T)(ByVal value As Double, ByVal digits As Integer) As T
        Return CType(CObj(Round(value, digits)), T)
    End Function
#End Region

#Region " Interpolation "
    ''' <summary>
    ''' Linear interpolation through (X1,Y1) and (X2,Y2); X outside that range extrapolates along
    ''' the same line, e.g. (0,0),(10,100) at X = 2.5 gives 25 and at X = 20 gives 200. Equal X1 and
    ''' X2 give 0.
    ''' </summary>
    Public Shared Function Interpolation(ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal X As Double) As Double
        If X2 - X1 = 0 Then
            Return 0
        Else
            '      (y2 - y1) * (x - x1)
            ' y = -------------------- + y1
            '          (x2 - x1)

            Return (((Y2 - Y1) * (X - X1)) / (X2 - X1)) + Y1
        End If
    End Function
#End Region

#Region " FormatString "
    Public Shared Function FormatString(ByVal value As Double) As String
        Return FormatString(value, 3)
    End Function
    Public Shared Function FormatString(ByVal value As Double, ByVal mainDigits As Integer) As String
        Return FormatString(value, mainDigits, 0)
    End Function
    Public Shared Function FormatString(ByVal value As Double, ByVal mainDigits As Integer, ByVal decimalDigits As Integer) As String

        If Double.IsNaN(value) Or Double.IsInfinity(value) Then
            Return value.ToString
        ElseIf value = 0 Then
            Return "0"
        End If

        Dim numberOfNonDecimalDigits As Integer = CInt(System.Math.Floor(System.Math.Log10(System.Math.Abs(value))))
        ' Floor of log10 is the power of the leading digit, and the places after the point are
        ' what mainDigits leaves after the leading digits, but at least decimalDigits: with
        ' mainDigits 3, 12.3456 gives 3-1-1 = 1 place, 0.012345 gives 3+2-1 = 4, and 12345 gives
        ' 0, so it prints whole.
        Dim numberOfDigitsAfterPoint As Integer = System.Math.Max(mainDigits - numberOfNonDecimalDigits - 1, decimalDigits)


        Dim formatPattern As String = "0"

        If numberOfDigitsAfterPoint > 0 Then

            formatPattern += "."

            ' The first decimalDigits places are '0' and are shown even when zero, the rest '#':
            ' 0.012345 with mainDigits 3 gets pattern 0.#### and prints 0.0123, and with
            ' decimalDigits 2 the pattern becomes 0.00##.
            For x As Integer = 1 To decimalDigits
                formatPattern += "0"

            Next x

            For x As Integer = decimalDigits + 1 To numberOfDigitsAfterPoint
                formatPattern += "#"
            Next x

        End If

        Return value.ToString(formatPattern)
    End Function
#End Region

    ''' <summary>
    ''' Rounds the value of this instance to a multiple of lastNumberFactor.
    ''' </summary>
    ''' <param name="value">Den zu rundenden Zahlenwert.</param>
    ''' <param name="lastNumberFactor">Ein ganzer positiver Zahlenwert als LastNumberFactor.</param>
    ''' <returns>Ergebnis der Rundung als gerundeter Zahlenwert.</returns>
    Public Shared Function RoundCommonFactor(Of T)(ByVal value As Double, ByVal lastNumberFactor As Integer) As T
        ' Divides by the factor, rounds with the default to-even midpoint rule and multiplies
        ' back: 17 with factor 5 gives 3.4, then 3, then 15, and 12.5 gives 2.5, then 2, then 10.
        Return CType(CObj(System.Math.Round(value / lastNumberFactor) * lastNumberFactor), T)
    End Function

    ' Rounds the value of this instance down to a multiple of lastNumberFactor.
    Public Shared Function RoundDownCommonFactor(Of T)(ByVal value As Double, ByVal lastNumberFactor As Integer) As T
        ' RoundDown truncates toward zero: 17 with factor 5 gives 15, -17 gives -15;
        ' RoundUpCommonFactor below takes 17 to 20.
        Return CType(CObj(RoundDown(value / lastNumberFactor) * lastNumberFactor), T)
    End Function
    Public Shared Function RoundUpCommonFactor(Of T)(ByVal value As Double, ByVal lastNumberFactor As Integer) As T
        Return CType(CObj(RoundUp(value / lastNumberFactor) * lastNumberFactor), T)
    End Function

End Class
