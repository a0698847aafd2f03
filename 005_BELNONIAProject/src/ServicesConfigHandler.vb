' Reads a configuration section that lists services. The section handler walks the section's child
' nodes and turns each into a ServiceReference, returning the collected list as the section
' object. Each reference records a type name, an assembly name and an implementation type name,
' plus an optional id and description, for code elsewhere to resolve. CreateServiceReference
' decides by node name whether a node yields a reference, and FromConfigSection then copies its
' attributes.
Imports System.Collections.Generic
Imports System.Configuration
Imports System.Xml
Public Class ServicesConfigHandler
    Implements IConfigurationSectionHandler
    ''' <summary>
    ''' The section node must not be Nothing. A section without child elements gives an empty list.
    ''' </summary>
    Public Function Create(parent As Object, configContext As Object, section As XmlNode) As Object _
        Implements System.Configuration.IConfigurationSectionHandler.Create
        Dim service As ServiceReference
        ' The result holds one entry per service element, because comment and whitespace nodes
        ' give Nothing and are skipped.
        Dim sect = New List(Of ServiceReference)
        For Each n As XmlNode In section.ChildNodes
            service = ServiceReference.CreateServiceReference(n)
            If service IsNot Nothing Then sect.Add(service)
        Next
        Return sect
    End Function
End Class

Public Class ServiceReference
#Region " Member variables "
    Protected _id As String
    Protected _description As String
    Protected _keyTypename As String
    Protected _assemblyName As String
    Protected _implementationTypename As String
#End Region

#Region " Public properties "
    Public ReadOnly Property description() As String
        Get
            Return _description
        End Get
    End Property

    Public ReadOnly Property keyTypename() As String
        Get
            Return _keyTypename
        End Get
    End Property

    Public ReadOnly Property assemblyName() As String
        Get
            Return _assemblyName
        End Get
    End Property

    Public ReadOnly Property implementationTypename() As String
        Get
            Return _implementationTypename
        End Get
    End Property
#End Region

#Region " Constructors "
    Public Sub New()
    End Sub
#End Region

#Region " Methods "
    ''' <summary>
    ''' The name check ignores case, so "Service" is accepted too. A comment or whitespace gives
    ''' Nothing, and any other node name throws with the name appended to the message.
    ''' </summary>
    Friend Shared Function CreateServiceReference(node As XmlNode) As ServiceReference

        Dim serviceRef As ServiceReference = Nothing
        Select Case node.Name.ToLower()
            Case "service" : serviceRef = New ServiceReference()
            Case "#comment", "#whitespace", "#significant-whitespace" : 'Just do nothing.

            Case Else : Throw New System.ApplicationException(My.Resources.BelnoniaProjectResx.InvalidReferenceTypeReference & node.Name)
        End Select

        ' Attributes are read only for a service element. Skipped node kinds return Nothing to the
        ' handler.
        If serviceRef IsNot Nothing Then serviceRef.FromConfigSection(node)
        Return serviceRef
    End Function
    ''' <summary>
    ''' Id and description are optional and stay Nothing when absent. Type, assembly and
    ''' implementationType are required: the Attributes indexer yields Nothing for a missing
    ''' attribute, and reading its Value then throws a NullReferenceException. The method is
    ''' overridable, so a subclass can read further attributes.
    ''' </summary>
    Friend Overridable Sub FromConfigSection(node As XmlNode)
        Dim attr As XmlAttribute = node.Attributes("id")
        If attr IsNot Nothing Then _id = attr.Value

        attr = node.Attributes("description")
        If attr IsNot Nothing Then _description = attr.Value

        _keyTypename = node.Attributes("type").Value
        _assemblyName = node.Attributes("assembly").Value
        _implementationTypename = node.Attributes("implementationType").Value
    End Sub

#End Region

End Class
