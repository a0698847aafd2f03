' Holds the id, display name, type and icon of one plug-in, and creates its IPlugIn instance from
' the type through Activator. The instance is created in the constructor when autoInstance is set.
' Otherwise it is created on the first read of PlugIn, and later reads return that same instance.
Imports SellaVia.Common
Imports System.Drawing

''' <summary>
''' Proxy-Informationen zu einem PlugIn einer SellaVia-Anwendung
''' </summary>
Public Class PlugInProxy

    Private _id As String
    Private _name As String
    Private _plugIn As IPlugIn = Nothing
    Private _PlugInType As Type
    Private _Image As Image

    Friend Sub New(ByVal id As String,
                   ByVal name As String,
                   ByVal plugInType As Type,
                   ByVal autoInstance As Boolean,
                   ByVal image As Image)
        _id = id
        _name = name
        _PlugInType = plugInType
        _Image = image
        ' Eager creation means that a failing plug-in constructor fails while the proxy itself is
        ' being constructed.
        If autoInstance Then
            CreateInstance()
        End If
    End Sub

    Public ReadOnly Property PlugIn() As IPlugIn
        Get
            If _plugIn Is Nothing Then
                CreateInstance()
            End If
            Return _plugIn
        End Get
    End Property

    Public ReadOnly Property Id() As String
        Get
            Return _id
        End Get
    End Property

    Public ReadOnly Property Name() As String
        Get
            Return _name
        End Get
    End Property

    Public ReadOnly Property Image() As Image
        Get
            Return _Image
        End Get
    End Property

    Private Sub CreateInstance()
        ' Activator.CreateInstance(Type) requires a public parameterless constructor, and the cast
        ' fails if the type does not implement IPlugIn.
        _plugIn = CType(Activator.CreateInstance(_PlugInType), IPlugIn)
    End Sub

End Class
