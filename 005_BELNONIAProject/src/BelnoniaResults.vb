' Wraps the thorn list of a calculation result in a Results element for saving and loading.
' GetXMLValues nests the list's XML inside <Results>. SetXMLValues expects the node that contains
' <Results> and hands that element to the list, which then looks for its own ThrustThornList
' child.
Imports SellaVia.Data
Imports System.Text

<Serializable()>
Public Class BelnoniaResults
    Implements IDataXMLValues


    Private _ThrustThornList As New ThrustThornList
    Public ReadOnly Property ThrustThornList As ThrustThornList
        Get
            Return _ThrustThornList
        End Get
    End Property


    Public Function GetXMLValues() As String Implements IDataXMLValues.GetXMLValues
        Dim output As New Text.StringBuilder()


        output.Append("<Results>")
        output.Append(_ThrustThornList.GetXMLValues())
        output.Append("</Results>")
        Return output.ToString

    End Function

    Public Sub SetXMLValues(xmlNode As Xml.XmlNode) Implements IDataXMLValues.SetXMLValues
        Dim ResultsList As Xml.XmlNode

        If xmlNode Is Nothing Then Exit Sub

        ResultsList = xmlNode.SelectSingleNode("Results")

        If Not (ResultsList Is Nothing) Then
            _ThrustThornList.SetXMLValues(ResultsList)
        End If

    End Sub

End Class
