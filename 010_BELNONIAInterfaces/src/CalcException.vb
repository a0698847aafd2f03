''' <summary>
''' An error of the calculation with its numeric ID (e.g. a generalException value).
''' </summary>
<Serializable>
Public Class CalcException
    Inherits Exception

    Private ReadOnly _ID As Integer

    Public Sub New(id As Integer, msg As String)
        MyBase.New(msg)
        _ID = id
    End Sub

    Public Sub New(id As Integer, msg As String, inner As Exception)
        MyBase.New(msg, inner)
        _ID = id
    End Sub

    Public ReadOnly Property ID As Integer
        Get
            Return _ID
        End Get
    End Property
End Class

''' <summary>
''' A warning or information of the calculation with its numeric ID.
''' </summary>
<Serializable>
Public Class CalcMessage

    Private _ID As Integer
    Private _Message As String

    Public Sub New()
    End Sub

    Public Sub New(id As Integer, msg As String)
        _ID = id
        _Message = msg
    End Sub

    Public Property ID As Integer
        Get
            Return _ID
        End Get
        Set(value As Integer)
            _ID = value
        End Set
    End Property

    Public Property Message As String
        Get
            Return _Message
        End Get
        Set(value As String)
            _Message = value
        End Set
    End Property
End Class
