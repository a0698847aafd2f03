Imports System.ComponentModel
Imports System.Runtime.CompilerServices


#Region " PointD "

#Region " Definition "
''' <summary>
''' Mutable three-dimensional point of Double coordinates; its attributes show the coordinates
''' inline in the debugger, mark it serializable and let property grids expand it into X, Y and Z.
''' </summary>
<DebuggerDisplay("x = {X} y = {Y} z = {Z}"), Serializable(), _
TypeConverter(GetType(ExpandableObjectConverter))> _
Public Class PointD

#Region " property "
    ''' <summary>
    ''' Each field starts at zero, so any coordinate that no constructor or setter assigns reads as
    ''' 0.
    ''' </summary>
    Private m_X As Double = 0
    Private m_Y As Double = 0
    Private m_Z As Double = 0

    ''' <summary>
    ''' The setters accept any Double, including NaN and infinities, without validation.
    ''' </summary>
    Public Property X As Double
        Get
            Return m_X
        End Get
        Set(ByVal value As Double)
            m_X = value
        End Set
    End Property

    Public Property Y As Double
        Get
            Return m_Y
        End Get
        Set(ByVal value As Double)
            m_Y = value
        End Set
    End Property

    Public Property Z As Double
        Get
            Return m_Z
        End Get
        Set(ByVal value As Double)
            m_Z = value
        End Set
    End Property

#End Region


#Region " Constructor "
    Public Sub New()
        MyBase.New()

        ' Produces the origin, the same state the field initializers already give.
        m_X = 0
        m_Y = 0
        m_Z = 0
    End Sub
    ''' <summary>
    ''' Two-coordinate points get Z = 0.
    ''' </summary>
    Public Sub New(ByVal X As Double, ByVal Y As Double)
        MyBase.New()

        m_X = X
        m_Y = Y
        m_Z = 0
    End Sub
    ''' <summary>
    ''' Inside the constructors the parameters shadow the properties of the same name, so the fields
    ''' are written directly from the arguments.
    ''' </summary>
    Public Sub New(ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
        MyBase.New()

        m_X = X
        m_Y = Y
        m_Z = Z
    End Sub
#End Region

#Region " Method "
    Public Overrides Function toString() As String
        ' "0.00#" shows two or three decimals in the current culture, so 1.23456 reads 1.235.
        Return String.Format("x = {0:0.00#}; y = {1:0.00#}; z = {2:0.00#}", _
                                    m_X, m_Y, m_Z)

    End Function

    ''' <summary>
    ''' The copy is typed as PointD, so callers need no cast, and later changes to its coordinates
    ''' leave the source point unchanged.
    ''' </summary>
    Public Overloads Function Clone() As PointD
        ' All fields are Doubles, so the memberwise copy shares nothing with the original.
        Return DirectCast(MemberwiseClone(), PointD)
    End Function
#End Region

End Class

#End Region

#End Region
