' Holds a mutable 2D vector of doubles, with arithmetic operators that return new instances and
' in-place transforms (scale, translate, rotate, rotate about a point, normalize, negate) that
' overwrite the receiver's two components. Length, angle and direction properties are computed
' from the two fields on each read, so they reflect the latest mutation. Equality compares
' components within a 1e-10 tolerance, and conversions produce Point, PointF and PointD values.
' Because of this split, a + b leaves both operands untouched, while Rotate changes the instance
' it is called on.
Imports System.Drawing
Imports System.ComponentModel
Imports System.Diagnostics

''' <summary>
''' ExpandableObjectConverter lets a property grid show X and Y as expandable sub-properties, and
''' DebuggerDisplay renders the instance as "(x, y)" in the debugger.
''' </summary>
<Serializable(),
TypeConverter(GetType(ExpandableObjectConverter)),
DebuggerDisplay("({X}, {Y})")>
Public Class Vector2D

    ''' <summary>
    ''' Backing fields for X and Y; the operators and transforms read and write these directly
    ''' instead of going through the properties.
    ''' </summary>
    Private vx As Double
    Private vy As Double

    ''' <summary>
    ''' 回傳或設定x軸分量值。
    ''' </summary>
    Public Property X() As Double
        Get
            Return vx
        End Get
        Set(ByVal Value As Double)
            vx = Value
        End Set
    End Property

    ''' <summary>
    ''' 回傳或設定y軸分量值。
    ''' </summary>
    Public Property Y() As Double
        Get
            Return vy
        End Get
        Set(ByVal Value As Double)
            vy = Value
        End Set
    End Property

    ''' <summary>
    ''' 取得向量長度。
    ''' </summary>
    Public ReadOnly Property Abs() As Double
        Get
            ' Euclidean norm, for example (3, 4) gives 5; the zero vector gives 0.
            Return System.Math.Sqrt(vx * vx + vy * vy)
        End Get
    End Property

    ''' <summary>
    ''' 取得向量長度。
    ''' </summary>
    Public ReadOnly Property Length() As Double
        Get
            Return Abs
        End Get
    End Property

    ''' <summary>
    ''' 取得與向量v垂直的單位向量N。
    ''' </summary>
    Public ReadOnly Property Normal() As UnitVector2D
        Get
            ' (vy, -vx) is the vector rotated 90 degrees clockwise, so (1, 0) passes (0, -1) to
            ' UnitVector2D.
            Return New UnitVector2D(vy, -vx)
        End Get
    End Property

    ''' <summary>
    ''' 取得與向量v平行的單位向量D。 
    ''' </summary>
    Public ReadOnly Property Direction() As UnitVector2D
        Get
            Return New UnitVector2D(vx, vy)
        End Get
    End Property

    ''' <summary>
    ''' 取得向量與X軸的夾角。
    ''' </summary>
    Public ReadOnly Property Angle() As Double
        Get
            ' Atan2 returns radians in the range -π to π; negative degrees get 360 added to land
            ' in 0 to 360, so (0, -1) gives -90 + 360 = 270.
            Dim degree As Double = System.Math.Atan2(vy, vx) * 180.0 / System.Math.PI
            If degree < 0 Then
                degree += 360D
            End If
            Return degree
        End Get
    End Property

    ''' <summary>
    ''' 取得與 <seealso cref="Vector2D.Angle">Angle Property</seealso> 相同，但會將角度範圍控制在0到360度之間。
    ''' </summary>
    Public ReadOnly Property AngleMod360() As Double
        Get
            ' The final Mod catches a tiny negative angle that rounds to exactly 360 after the
            ' addition and turns it into 0.
            Dim degree As Double = (System.Math.Atan2(vy, vx) * 180.0 / System.Math.PI) Mod 360D
            If degree < 0 Then
                degree += 360D
            End If
            Return degree Mod 360D
        End Get
    End Property

#Region " 建構函數（Constructors） "

    ''' <summary>
    ''' 建立新的一個 Vector2D 實例。
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' 建立新的一個 Vector2D 實例，並指定 x 與 y 軸的值。
    ''' </summary>
    ''' <param name="x">水平方向分量</param>
    ''' <param name="y">垂直方向分量</param>
    Public Sub New(ByVal x As Double, ByVal y As Double)
        vx = x
        vy = y
    End Sub

    ''' <summary>
    ''' Integer Point components widen to Double exactly.
    ''' </summary>
    Public Sub New(ByVal point As System.Drawing.Point)
        vx = point.X
        vy = point.Y
    End Sub

    Public Sub New(ByVal point As System.Drawing.PointF)
        vx = point.X
        vy = point.Y
    End Sub

    Public Sub New(ByVal point As PointD)
        vx = point.X
        vy = point.Y
    End Sub

    ''' <summary>
    ''' Copies the component values, so later changes to the source vector do not affect the new
    ''' instance.
    ''' </summary>
    Public Sub New(ByVal vector As Vector2D)
        vx = vector.X
        vy = vector.Y
    End Sub

#End Region

#Region " 靜態方法（Shared Methods） "

    ''' <summary>
    ''' 兩個向量相加。
    ''' </summary>
    ''' <param name="v1">第一個向量。</param>
    ''' <param name="v2">第二個向量。</param>
    ''' <returns>相加後的結果。</returns>
    Public Overloads Shared Operator +(ByVal v1 As Vector2D, ByVal v2 As Vector2D) As Vector2D
        Return New Vector2D(v1.vx + v2.vx, v1.vy + v2.vy)
    End Operator

    ''' <summary>兩個向量相減。</summary>
    ''' <param name="v1">第一個向量。</param>
    ''' <param name="v2">第二個向量。</param>
    ''' <returns>相減後的結果。</returns>
    Public Overloads Shared Operator -(ByVal v1 As Vector2D, ByVal v2 As Vector2D) As Vector2D
        Return New Vector2D(v1.vx - v2.vx, v1.vy - v2.vy)
    End Operator

    ''' <summary>計算v1與v2兩個向量的內積。</summary>
    ''' <param name="v1">第一個向量。</param>
    ''' <param name="v2">第二個向量。</param>
    ''' <returns>內積。</returns>
    Public Overloads Shared Operator *(ByVal v1 As Vector2D, ByVal v2 As Vector2D) As Double
        ' Dot product, for example (1, 2) * (3, 4) = 3 + 8 = 11.
        Return v1.vx * v2.vx + v1.vy * v2.vy
    End Operator

    ''' <summary>
    ''' 向量v乘上一常數c，為常數倍放大。
    ''' </summary>
    ''' <param name="v">向量值。</param>
    ''' <param name="c">常數值。</param>
    Public Overloads Shared Operator *(ByVal v As Vector2D, ByVal c As Double) As Vector2D
        Return New Vector2D(v.vx * c, v.vy * c)
    End Operator

    ''' <summary>
    ''' Mirrors the operator above so that both c * v and v * c compile.
    ''' </summary>
    Public Overloads Shared Operator *(ByVal c As Double, ByVal v As Vector2D) As Vector2D
        Return New Vector2D(c * v.vx, c * v.vy)
    End Operator

    ''' <summary>
    ''' 向量v除上一常數c。
    ''' </summary>
    ''' <param name="v">向量值。</param>
    ''' <param name="c">常數值。</param>
    Public Overloads Shared Operator /(ByVal v As Vector2D, ByVal c As Double) As Vector2D
        ' Double division does not throw, so c = 0 yields Infinity or NaN components.
        Return New Vector2D(v.vx / c, v.vy / c)
    End Operator

#End Region

#Region " 方法（Methods） "

    ''' <summary>
    ''' 對向量值從原點延伸至 (scaleX, scaleY) 的縮放。
    ''' </summary>
    ''' <param name="scaleX">X軸的縮放比例。</param>
    ''' <param name="scaleY">Y軸的縮放比例。</param>
    Public Sub ScaleTransform(ByVal scaleX As Double, ByVal scaleY As Double)
        ' Changes this instance in place, unlike the operators, which return new vectors.
        vx *= scaleX
        vy *= scaleY
    End Sub

    ''' <summary>
    ''' 將向量值平移 (x, y)。
    ''' </summary>
    ''' <param name="x">水平方向分量。</param>
    ''' <param name="y">垂直方向分量。</param>
    Public Sub Translate(ByVal x As Double, ByVal y As Double)
        vx += x
        vy += y
    End Sub

    ''' <summary>
    ''' 從原點開始，將向量值旋轉指定的角度。
    ''' </summary>
    ''' <param name="rotationangle">旋轉角度</param>
    Public Sub Rotate(ByVal rotationangle As Double)
        ' The input is in degrees and is converted to radians; the rotation is counterclockwise
        ' when the y axis points up.
        rotationangle *= (System.Math.PI / 180)
        Dim sinValue As Double = System.Math.Sin(rotationangle), cosValue As Double = System.Math.Cos(rotationangle)
        ' Saves the old x, because vx is overwritten before the y formula needs it; (1, 0) rotated
        ' 90 becomes about (0, 1).
        Dim v0 As Double = vx

        vx = (vx * cosValue) - (vy * sinValue)
        vy = (vy * cosValue) + (v0 * sinValue)
    End Sub

    ''' <summary>
    ''' 向量值從(0, 0)開始移轉到指定的(rotationPoint.X, rotationPoint.Y)，將向量值旋轉指定的角度並再移轉回來。
    ''' </summary>
    ''' <param name="rotationangle">旋轉角度。</param>
    ''' <param name="rotationPoint">旋轉點的向量值。</param>
    Public Sub RotateAt(ByVal rotationangle As Double, ByVal rotationPoint As Vector2D)
        rotationangle *= (System.Math.PI / 180)
        Dim sinValue As Double = System.Math.Sin(rotationangle), cosValue As Double = System.Math.Cos(rotationangle)
        Dim v0 As Double

        ' The vector is shifted so the pivot sits at the origin, rotated, then shifted back; (2,
        ' 1) about (1, 1) by 90 degrees goes (1, 0) → (0, 1) → (1, 2).
        vx -= rotationPoint.X
        vy -= rotationPoint.Y
        v0 = vx

        vx = vx * cosValue - vy * sinValue
        vy = vy * cosValue + v0 * sinValue

        vx += rotationPoint.X
        vy += rotationPoint.Y
    End Sub

    Public Function ToPoint() As System.Drawing.Point
        Dim p As System.Drawing.Point
        ' CInt rounds half to even, so 2.5 becomes 2, and it throws OverflowException outside the
        ' Integer range.
        p = New System.Drawing.Point(CInt(vx), CInt(vy))
        Return p
    End Function

    Public Function ToPointF() As System.Drawing.PointF
        Dim p As System.Drawing.PointF
        ' Narrowing to Single can drop digits of large or very precise values.
        p = New System.Drawing.PointF(CSng(vx), CSng(vy))
        Return p
    End Function

    Public Function ToPointD() As PointD
        Dim p As PointD
        p = New PointD(vx, vy)
        Return p
    End Function

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If Not TypeOf obj Is Vector2D Then
            Return False
        Else
            Dim v As Vector2D = CType(obj, Vector2D)
            ' Each component must differ by less than 1e-10, so (1, 1) equals (1 + 1e-11, 1); a
            ' non-vector or Nothing argument yields False.
            Dim e As Double = 1.0E-10
            Return ((System.Math.Abs((Me.X - v.X)) < e) And (System.Math.Abs((Me.Y - v.Y)) < e))
        End If
    End Function

    Public Shared Operator =(ByVal v1 As Vector2D, ByVal v2 As Vector2D) As Boolean
        ' Two Nothing operands compare equal; only the left side needs a null check, because
        ' Equals already returns False for a Nothing argument.
        If v1 Is Nothing Then
            Return (v2 Is Nothing)
        Else
            Return v1.Equals(v2)
        End If
    End Operator

    Public Shared Operator <>(ByVal v1 As Vector2D, ByVal v2 As Vector2D) As Boolean
        If v1 Is Nothing Then
            Return (Not v2 Is Nothing)
        Else
            Return Not v1.Equals(v2)
        End If
    End Operator

    ''' <summary>
    ''' 將向量值單位化。
    ''' </summary>
    Public Sub Normalize()
        ' Dividing by the length maps (3, 4) to (0.6, 0.8); for the zero vector 0/0 makes both
        ' components NaN.
        Dim value As Double = Abs

        vx /= value
        vy /= value
    End Sub

    ''' <summary>
    ''' 將向量值反轉，做幅度和方向為180度相反的轉變。
    ''' </summary>
    Public Sub Negate()
        vx *= -1
        vy *= -1
    End Sub

#End Region

#Region " 顯示及輸出（Overriding） "

    Public Overrides Function ToString() As String
        ' Uses String.Format without a provider, so the current culture decides the decimal
        ' separator.
        Return String.Format("({0}, {1})", Me.X, Me.Y)
    End Function

    Public Overloads Function ToString(ByVal format As String) As String
        ' The format string is spliced into both placeholders, so "F2" turns (1, 2.5) into "(1.00,
        ' 2.50)".
        Return String.Format("({0:" & format & "}, {1:" & format & "})", Me.X, Me.Y)
    End Function

#End Region

End Class
