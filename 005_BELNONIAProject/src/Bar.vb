' Holds one reinforcing bar's diameter, overall length and distance to the stirrup corner as
' Linear values, plus its Situation, and converts each length to the unit the caller asks for.
' Property setters raise PropertyChanged, which BarList relays to its own listeners. GetXMLValues
' and SetXMLValues save and load the four values in millimetres. GetProperties supplies the
' descriptors a PropertyGrid shows in place of the reflected members.
Imports SellaVia.XML
Imports System.Text
Imports System.Xml
Imports System.ComponentModel
Imports SellaVia.Common
Imports SellaVia.Measurement

<Serializable>
Public Class Bar
    Inherits CustomTypeDescriptor
implements IModel, SellaVia.Data.IDataXMLValues

#Disable Warning BC40006
Implements BELNONIA.Interfaces.IBar

#Disable Warning BC42353

#Region "Events"
Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

Protected Sub OnPropertyChanged(ByVal info As String)
    ' The event name is prefixed with the runtime type name, so setting Diameter raises
    ' "Bar.Diameter", not "Diameter"; listeners that match on the plain name will not see it.
    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(String.Format("{0}.{1}", Me.GetType().Name, info)))
End Sub
#End Region

#Region "Properties"

Private _diameter As Linear = Linear.Create()
''' <summary>
''' The value is read and written through the Linear field in whatever unit the caller passes;
''' BarList.Clone and the grid descriptors always pass Linear.mm.
''' </summary>
Public Property Diameter(unit As MeasurementUnit(Of Linear)) As Double Implements BELNONIA.Interfaces.IBar.Diameter
    Get
        Return _diameter.Value(unit)
    End Get
    Set(value As Double)
        _diameter.Value(unit) = value
        OnPropertyChanged("Diameter")
    End Set
End Property

Private _overallLength As Linear = Linear.Create()
Public Property OverallLength(unit As MeasurementUnit(Of Linear)) As Double Implements BELNONIA.Interfaces.IBar.OverallLength
    Get
        Return _overallLength.Value(unit)
    End Get
    Set(value As Double)
        _overallLength.Value(unit) = value
        OnPropertyChanged("OverallLength")
    End Set
End Property

Private _StirrupCornerDistance As Linear = Linear.Create()
Public Property StirrupCornerDistance(unit As MeasurementUnit(Of Linear)) As Double Implements BELNONIA.Interfaces.IBar.StirrupCornerDistance
    Get
        Return _StirrupCornerDistance.Value(unit)
    End Get
    Set(value As Double)
        _StirrupCornerDistance.Value(unit) = value
        OnPropertyChanged("StirrupCornerDistance")
    End Set
End Property

Private _Situation As BELNONIA.Interfaces.Situation = BELNONIA.Interfaces.Situation.Normal

Public Property SituationOfBar() As BELNONIA.Interfaces.Situation Implements BELNONIA.Interfaces.IBar.SituationOfBar
    Get
        Return _Situation
    End Get
    Set(ByVal value As BELNONIA.Interfaces.Situation)
        _Situation = value
        OnPropertyChanged("SituationOfBar")
    End Set
End Property

#End Region

#Region "XML"
Public Function GetXMLValues() As String Implements SellaVia.Data.IDataXMLValues.GetXMLValues
    Dim sb As New StringBuilder
    sb.Append("<Bar>")
    ' Lengths are written in millimetres with at most two decimals, so 12.5 mm is written as 12.5
    ' and 10 mm as 10; finer fractions are rounded away on save.
    sb.Append(XML.ValueString("diameter", _diameter.Value(Linear.mm).ToString("0.##")))
    sb.Append(XML.ValueString("overallLength", _overallLength.Value(Linear.mm).ToString("0.##")))
    ' The Situation is stored by its enum name. The element order here differs from SetXMLValues,
    ' which does not matter because that method looks each value up by element name.
    sb.Append(XML.ValueString("Situation", _Situation.ToString))
    sb.Append(XML.ValueString("StirrupCornerDistance", _StirrupCornerDistance.Value(Linear.mm).ToString("0.##")))
    sb.Append("</Bar>")
    Return sb.ToString
End Function

Public Sub SetXMLValues(xmlNode As XmlNode) Implements SellaVia.Data.IDataXMLValues.SetXMLValues
    If xmlNode Is Nothing Then Exit Sub
    ' Accepts either a node that contains a Bar element or the Bar element itself, which is what
    ' BarList passes for each child.
    Dim nodeBar = xmlNode.SelectSingleNode("Bar")
    If nodeBar Is Nothing AndAlso xmlNode.Name = "Bar" Then nodeBar = xmlNode
    If nodeBar Is Nothing Then Exit Sub
    ' Fields are assigned directly, so loading raises no PropertyChanged events; 10, 1500 and 200
    ' mm and Normal are handed to the lookups as fallbacks.
    _diameter.Value(Linear.mm) = XML.GetAttributes(Of Double)(nodeBar.SelectSingleNode("diameter"), "value", 10)
    _overallLength.Value(Linear.mm) = XML.GetAttributes(Of Double)(nodeBar.SelectSingleNode("overallLength"), "value", 1500)
    _StirrupCornerDistance.Value(Linear.mm) = XML.GetAttributes(Of Double)(nodeBar.SelectSingleNode("StirrupCornerDistance"), "value", 200)
    _Situation = XML.ParseEnum(Of BELNONIA.Interfaces.Situation)(nodeBar.SelectSingleNode("Situation"), "value", BELNONIA.Interfaces.Situation.Normal)
End Sub

#End Region

#Region "Eigenschaften in PropertyGrid"

    ''' <summary>
    ''' The attributes filter is ignored and the grid always gets these four descriptors; the three
    ''' length descriptors read their values in millimetres.
    ''' </summary>
    Public Overrides Function GetProperties(attributes() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
        Return New PropertyDescriptorCollection(Nothing) _
        From {
            New DiameterBarPropertyDescriptor(),
            New OverallLengthBarPropertyDescriptor(),
            New StirrupCornerDistanceBarPropertyDescriptor(),
            New SituationBarPropertyDescriptor()
        }

    End Function

#End Region

End Class
