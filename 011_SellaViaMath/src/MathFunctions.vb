''' <summary>
''' Where a file imports SellaVia (or lies in SellaVia.Math), "Math." names this namespace; these
''' forward the members the callers use to System.Math.
''' </summary>
Public Module MathFunctions

    ''' <summary>
    ''' PI is a constant, not a function. Callers that write Math.PI therefore compile unchanged
    ''' against this module.
    ''' </summary>
    Public Const PI As Double = System.Math.PI

    ''' <summary>
    ''' For the Integer and Long overloads, System.Math.Abs throws an OverflowException on the
    ''' type's MinValue, because its positive value does not fit in the type.
    ''' </summary>
    Public Function Abs(value As Double) As Double
        Return System.Math.Abs(value)
    End Function
    Public Function Abs(value As Single) As Single
        Return System.Math.Abs(value)
    End Function
    Public Function Abs(value As Integer) As Integer
        Return System.Math.Abs(value)
    End Function
    Public Function Abs(value As Long) As Long
        Return System.Math.Abs(value)
    End Function
    Public Function Abs(value As Decimal) As Decimal
        Return System.Math.Abs(value)
    End Function

    ''' <summary>
    ''' For Double and Single, System.Math.Max and Min return NaN when either argument is NaN.
    ''' </summary>
    Public Function Max(val1 As Double, val2 As Double) As Double
        Return System.Math.Max(val1, val2)
    End Function
    Public Function Max(val1 As Single, val2 As Single) As Single
        Return System.Math.Max(val1, val2)
    End Function
    Public Function Max(val1 As Integer, val2 As Integer) As Integer
        Return System.Math.Max(val1, val2)
    End Function
    Public Function Max(val1 As Long, val2 As Long) As Long
        Return System.Math.Max(val1, val2)
    End Function
    Public Function Max(val1 As Decimal, val2 As Decimal) As Decimal
        Return System.Math.Max(val1, val2)
    End Function

    Public Function Min(val1 As Double, val2 As Double) As Double
        Return System.Math.Min(val1, val2)
    End Function
    Public Function Min(val1 As Single, val2 As Single) As Single
        Return System.Math.Min(val1, val2)
    End Function
    Public Function Min(val1 As Integer, val2 As Integer) As Integer
        Return System.Math.Min(val1, val2)
    End Function
    Public Function Min(val1 As Long, val2 As Long) As Long
        Return System.Math.Min(val1, val2)
    End Function
    Public Function Min(val1 As Decimal, val2 As Decimal) As Decimal
        Return System.Math.Min(val1, val2)
    End Function

    ''' <summary>
    ''' System.Math.Round rounds halves to the even neighbour: Round(2.5) gives 2 and Round(3.5)
    ''' gives 4. It does not round half up.
    ''' </summary>
    Public Function Round(value As Double) As Double
        Return System.Math.Round(value)
    End Function
    ''' <summary>
    ''' Digits must lie in 0 to 15 for Double and 0 to 28 for Decimal. Values outside that range
    ''' throw ArgumentOutOfRangeException.
    ''' </summary>
    Public Function Round(value As Double, digits As Integer) As Double
        Return System.Math.Round(value, digits)
    End Function
    Public Function Round(value As Decimal) As Decimal
        Return System.Math.Round(value)
    End Function
    Public Function Round(value As Decimal, decimals As Integer) As Decimal
        Return System.Math.Round(value, decimals)
    End Function

    ''' <summary>
    ''' Truncate cuts toward zero, so -2.7 becomes -2 where Floor would give -3.
    ''' </summary>
    Public Function Truncate(value As Double) As Double
        Return System.Math.Truncate(value)
    End Function
    Public Function Truncate(value As Decimal) As Decimal
        Return System.Math.Truncate(value)
    End Function

    ''' <summary>
    ''' The result is -1, 0 or 1. For a Double or Single NaN, System.Math.Sign throws an
    ''' ArithmeticException.
    ''' </summary>
    Public Function Sign(value As Double) As Integer
        Return System.Math.Sign(value)
    End Function
    Public Function Sign(value As Single) As Integer
        Return System.Math.Sign(value)
    End Function
    Public Function Sign(value As Integer) As Integer
        Return System.Math.Sign(value)
    End Function
    Public Function Sign(value As Decimal) As Integer
        Return System.Math.Sign(value)
    End Function

    ''' <summary>
    ''' A negative argument gives NaN rather than an exception.
    ''' </summary>
    Public Function Sqrt(d As Double) As Double
        Return System.Math.Sqrt(d)
    End Function

    Public Function Pow(x As Double, y As Double) As Double
        Return System.Math.Pow(x, y)
    End Function

    ''' <summary>
    ''' The arguments are in the order y, x. The result is in radians from -PI to PI, so Atan2(1,
    ''' -1) is 3·PI/4, about 2.356.
    ''' </summary>
    Public Function Atan2(y As Double, x As Double) As Double
        Return System.Math.Atan2(y, x)
    End Function

End Module
