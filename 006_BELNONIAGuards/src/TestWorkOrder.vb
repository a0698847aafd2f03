' Stores an order name, an error message and a numeric error ID, set only by the constructor and
' read through read-only properties. The converter attribute lets a property grid expand those
' values beneath the object.
Imports System.ComponentModel

<TypeConverter(GetType(ExpandableObjectConverter))> _
<Serializable()> _
Public Class TestWorkOrder
    Private mErrorID As Integer
    Private mOrderName As String
    Private mErrorMessage As String

    ReadOnly Property ErrorID() As Integer
        Get
            Return mErrorID
        End Get
    End Property

    ReadOnly Property OrderName() As String
        Get
            Return mOrderName
        End Get
    End Property

    ReadOnly Property ErrorMessage() As String
        Get
            Return mErrorMessage
        End Get
    End Property

    Public Sub New(ByVal OrderName As String, ByVal ErrorMessage As String, ByVal ErrorID As Integer)
        mErrorID = ErrorID
        mOrderName = OrderName
        mErrorMessage = ErrorMessage
    End Sub

    Public Overrides Function ToString() As String
        ' Makes lists and property grids label the object by its order name alone.
        Return mOrderName
    End Function
End Class
