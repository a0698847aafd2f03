' Keeps an ordered list of bars, relays their change notifications, and saves and loads them as a
' BarList XML element. It also exposes them to a PropertyGrid as a count row plus one expandable
' row per bar. Add, RemoveAt and Clear keep the subscriptions to each bar's PropertyChanged in
' step with the list, so bar edits surface through the list's own event. The descriptor classes
' after BarList serve both bars and stirrups: each casts the grid's component to the type it
' expects and reads lengths in millimetres. LinearPropertyDescriptor supplies the shared Double
' plumbing for the length rows.
Imports System.ComponentModel
Imports SellaVia.Data
Imports System.Xml
Imports System.Text
Imports SellaVia.Common
Imports SellaVia.Measurement

<Serializable>
Public Class BarList
    Inherits CustomTypeDescriptor
implements IDataXMLValues, IModel, BELNONIA.Interfaces.IBarList

#Region "Properties"
''' <summary>
''' Holds the bars in insertion order. These indices are the same ones the grid descriptors capture,
''' so positions shift after RemoveAt.
''' </summary>
Private _List As New List(Of BELNONIA.Interfaces.IBar)
Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

''' <summary>
''' An out-of-range index surfaces as the List's ArgumentOutOfRangeException.
''' </summary>
Default Public ReadOnly Property Item(index As Integer) As BELNONIA.Interfaces.IBar Implements BELNONIA.Interfaces.IBarList.Item
    Get
        Return _List(index)
    End Get
End Property
Public ReadOnly Property Count As Integer Implements BELNONIA.Interfaces.IBarList.Count
    Get
        Return _List.Count
    End Get
End Property

Public Sub Clear() Implements BELNONIA.Interfaces.IBarList.Clear
    ' Each handler is detached before the list empties, so removed bars no longer forward their
    ' changes. A fresh delegate still removes the earlier subscription, because delegates to the
    ' same method on the same instance compare equal.
    For i As Integer = 0 To _List.Count - 1
        RemoveHandler CType(_List(i), INotifyPropertyChanged).PropertyChanged, New PropertyChangedEventHandler(AddressOf BarList_PropertyChanged)
    Next
    _List.Clear()
    ' Raised once for the whole list with the name "BarList.Clear", even when the list was already
    ' empty.
    OnPropertyChanged("Clear")
End Sub

Public Sub Add(newBar As BELNONIA.Interfaces.IBar) Implements BELNONIA.Interfaces.IBarList.Add
    _List.Add(newBar)
    ' The cast requires each added bar to expose INotifyPropertyChanged; if it does not, CType
    ' throws after the bar is already in the list.
    AddHandler CType(newBar, INotifyPropertyChanged).PropertyChanged, New PropertyChangedEventHandler(AddressOf BarList_PropertyChanged)
    OnPropertyChanged("Add")
End Sub

Public Sub RemoveAt(index As Integer) Implements BELNONIA.Interfaces.IBarList.RemoveAt
    ' The handler is detached while the index still points at the bar; an out-of-range index
    ' throws before anything changes.
    RemoveHandler CType(_List(index), INotifyPropertyChanged).PropertyChanged, New PropertyChangedEventHandler(AddressOf BarList_PropertyChanged)
    _List.RemoveAt(index)
    OnPropertyChanged("RemoveAt")
End Sub

''' <summary>
''' Builds a deep copy: each entry becomes a new Bar filled from the source through its millimetre
''' getters. The copy therefore shares no bar objects with the original and holds Bar instances
''' whatever IBar type the source held. Values are set before Add attaches the handler, so building
''' the copy relays no bar events, and the new list starts without subscribers.
''' </summary>
Public Function Clone() As BELNONIA.Interfaces.IBarList Implements BELNONIA.Interfaces.IBarList.Clone
    Dim newList As New BarList
    For i As Integer = 0 To _List.Count - 1
        Dim newBar As New Bar
        newBar.Diameter(Linear.mm) = _List(i).Diameter(Linear.mm)
        newBar.OverallLength(Linear.mm) = _List(i).OverallLength(Linear.mm)
        newBar.StirrupCornerDistance(Linear.mm) = _List(i).StirrupCornerDistance(Linear.mm)
        newBar.SituationOfBar = _List(i).SituationOfBar
        newList.Add(newBar)
    Next
    ' Assigning to the function name sets the return value; nothing follows, so the copy is
    ' returned here.
    Clone = newList
End Function

Protected Sub OnPropertyChanged(ByVal info As String)
    ' List-level changes are named after the list type, such as "BarList.Add" or
    ' "BarList.RemoveAt", and carry the list as sender.
    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(String.Format("{0}.{1}", Me.GetType().Name, info)))
End Sub
 
Protected Sub OnPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
    ' Forwards a bar's event unchanged. Listeners receive the bar as sender and names such as
    ' "Bar.Diameter", which tells bar edits apart from list changes.
    RaiseEvent PropertyChanged([sender], e)
End Sub

''' <summary>
''' One shared handler: Add and SetXMLValues attach it to each bar, and Clear and RemoveAt detach
''' it.
''' </summary>
Protected Sub BarList_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
    OnPropertyChanged(sender, e)
End Sub
#End Region

#Region "XML"
Public Function GetXMLValues() As String Implements IDataXMLValues.GetXMLValues
    Dim result As New StringBuilder
    result.Append("<BarList>")
    For i As Integer = 0 To _List.Count - 1
        ' Each bar must also implement IDataXMLValues; an empty list yields only the opening and
        ' closing BarList tags.
        result.Append(CType(_List(i), IDataXMLValues).GetXMLValues())
    Next
    result.Append("</BarList>")
    Return result.ToString
End Function

Public Sub SetXMLValues(xmlNode As XmlNode) Implements IDataXMLValues.SetXMLValues
    If xmlNode Is Nothing Then Exit Sub
    ' Expects the node passed in to contain a BarList child, not to be that element itself.
    Dim nodeBarList = xmlNode.SelectSingleNode("BarList")
    If nodeBarList Is Nothing Then Exit Sub
    ' Bars are appended to whatever the list already holds; nothing is cleared first and no
    ' list-level event is raised. Every child node becomes a Bar. A child that is not a Bar
    ' element still adds an entry, which keeps its initial field values because Bar.SetXMLValues
    ' finds nothing to read.
    For i As Integer = 0 To nodeBarList.ChildNodes.Count - 1
        Dim newBar As New Bar
        ' The child itself is passed, which Bar.SetXMLValues accepts because its name is Bar.
        newBar.SetXMLValues(nodeBarList.ChildNodes(i))
        AddHandler newBar.PropertyChanged, AddressOf BarList_PropertyChanged
        _List.Add(newBar)
    Next
End Sub
#End Region

#Region "Eigenschaften in PropertyGrid"

    ''' <summary>
    ''' Rebuilt on every call, so the rows follow the current count: three bars give the rows
    ''' Stabanzahl, Stab 1, Stab 2 and Stab 3. The attributes filter is ignored.
    ''' </summary>
    Public Overrides Function GetProperties(ByVal attributes() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
        Dim l = New PropertyDescriptorCollection(Nothing)


        l.Add(New CountBarListPropertyDescriptor)
        For i = 0 To Count - 1
            ' Each row's ExpandableObjectConverter lets the grid open the bar and list its fields
            ' through Bar.GetProperties.
            l.Add(New ItemBarListPropertyDescriptor(i))
        Next

        Return l
    End Function

#End Region

End Class

''' <summary>
''' Shared base for the length rows: it fixes the value type to Double, disables Reset and marks
''' nothing for serialization, so subclasses only supply a name, attributes and GetValue. A subclass
''' that does not override GetValue shows 0.
''' </summary>
Friend MustInherit Class LinearPropertyDescriptor
    Inherits PropertyDescriptor

    Public Sub New(name As String, attr() As Attribute)
        MyBase.New(name, attr)
    End Sub

    Public Overrides Function CanResetValue(component As Object) As Boolean
        Return False
    End Function

    Public Overrides ReadOnly Property ComponentType As System.Type
        Get
            Return GetType(Double)
        End Get
    End Property

    Public Overrides Function GetValue(component As Object) As Object
        Return 0
    End Function

    Public Overrides ReadOnly Property IsReadOnly As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property PropertyType As System.Type
        Get
            Return GetType(Double)
        End Get
    End Property

    Public Overrides Sub ResetValue(component As Object)

    End Sub

    Public Overrides Sub SetValue(component As Object, value As Object)

    End Sub

    ''' <summary>
    ''' Returning False makes the grid draw every value in normal weight, as if unchanged from a
    ''' default.
    ''' </summary>
    Public Overrides Function ShouldSerializeValue(component As Object) As Boolean
        Return False
    End Function
End Class

''' <summary>
''' Read-only grid row showing how many stirrups a StirrupList holds; the component must be a
''' StirrupList or the cast in GetValue throws.
''' </summary>
Friend Class CountStirrupListPropertyDescriptor
    Inherits PropertyDescriptor

    Public Sub New()
        MyBase.New("Bügelanzahl",
                    New Attribute() {CategoryAttribute.Data,
                                     RefreshPropertiesAttribute.All,
                                     New DescriptionAttribute("Anzahl der Bügel in der Liste"),
                                     New CategoryAttribute("Verwaltung")
                                    }
                  )
    End Sub

    Public Overrides Function CanResetValue(component As Object) As Boolean
        Return False
    End Function

    Public Overrides ReadOnly Property ComponentType As System.Type
        Get
            Return GetType(Integer)
        End Get
    End Property

    Public Overrides Function GetValue(component As Object) As Object
        Return CType(component, StirrupList).Count
    End Function

    Public Overrides ReadOnly Property IsReadOnly As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property PropertyType As System.Type
        Get
            Return GetType(Integer)
        End Get
    End Property

    Public Overrides Sub ResetValue(component As Object)

    End Sub

    Public Overrides Sub SetValue(component As Object, value As Object)

    End Sub

    Public Overrides Function ShouldSerializeValue(component As Object) As Boolean
        Return False
    End Function
End Class

''' <summary>
''' One row per stirrup, captioned with a one-based number, so index 0 shows as Bügel 1; the
''' expandable converter lets the grid open the stirrup's own fields.
''' </summary>
Friend Class ItemStirrupListPropertyDescriptor
    Inherits PropertyDescriptor

    Dim _index As Integer

    Public Sub New(index As Integer)
        MyBase.New("Bügel " & (index + 1).ToString,
                    New Attribute() {CategoryAttribute.Data,
                                     RefreshPropertiesAttribute.All,
                                     New TypeConverterAttribute(GetType(System.ComponentModel.ExpandableObjectConverter)),
                                     New DescriptionAttribute("Bügelbewehrung"),
                                     New CategoryAttribute("Verwaltung")
                                    }
                  )
        ' Only the index is kept and the stirrup is looked up on each GetValue, so the row shows
        ' whatever item sits at that position when the grid reads it.
        _index = index
    End Sub

    Public Overrides Function CanResetValue(component As Object) As Boolean
        Return False
    End Function

    Public Overrides ReadOnly Property ComponentType As System.Type
        Get
            Return GetType(Stirrup)
        End Get
    End Property

    Public Overrides Function GetValue(component As Object) As Object
        Return CType(component, StirrupList).Item(_index)
    End Function

    Public Overrides ReadOnly Property IsReadOnly As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property PropertyType As System.Type
        Get
            Return GetType(Stirrup)
        End Get
    End Property

    Public Overrides Sub ResetValue(component As Object)

    End Sub

    Public Overrides Sub SetValue(component As Object, value As Object)

    End Sub

    Public Overrides Function ShouldSerializeValue(component As Object) As Boolean
        Return False
    End Function
End Class

''' <summary>
''' Each stirrup length row below reads one Stirrup property in millimetres, matching the [mm] in
''' its caption, and inherits its other behaviour from LinearPropertyDescriptor.
''' </summary>
Friend Class DiameterStirrupPropertyDescriptor
    Inherits LinearPropertyDescriptor

    Public Sub New()
        MyBase.New("Bügeldurchmesser [mm]",
                    New Attribute() {CategoryAttribute.Data,
                                     RefreshPropertiesAttribute.All,
                                     New DescriptionAttribute("Bügeldurchmesser"),
                                     New CategoryAttribute("Verwaltung")
                                    }
                  )

    End Sub

    Public Overrides Function GetValue(component As Object) As Object
        Return CType(component, Stirrup).Diameter(Linear.mm)
    End Function

End Class

Friend Class AxleBaseStirrupPropertyDescriptor
    Inherits LinearPropertyDescriptor

    Public Sub New()
        MyBase.New("Dornachsabstand [mm]",
                    New Attribute() {CategoryAttribute.Data,
                                     RefreshPropertiesAttribute.All,
                                     New DescriptionAttribute("Abstand von der Dornachse"),
                                     New CategoryAttribute("Verwaltung")
                                    }
                  )

    End Sub

    Public Overrides Function GetValue(component As Object) As Object
        Return CType(component, Stirrup).AxleBase(Linear.mm)
    End Function

End Class

Friend Class OverallLengthStirrupPropertyDescriptor
    Inherits LinearPropertyDescriptor

    Public Sub New()
        MyBase.New("Bügelgesamtlänge [mm]",
                    New Attribute() {CategoryAttribute.Data,
                                     RefreshPropertiesAttribute.All,
                                     New DescriptionAttribute("Gesamtlänge des Bügels"),
                                     New CategoryAttribute("Verwaltung")
                                    }
                  )
    End Sub

    Public Overrides Function GetValue(component As Object) As Object
        Return CType(component, Stirrup).OverallLength(Linear.mm)
    End Function

End Class

Friend Class LengtOfFaceStirrupPropertyDescriptor
    Inherits LinearPropertyDescriptor

    Public Sub New()
        MyBase.New("Fugenbügellänge [mm]",
                    New Attribute() {CategoryAttribute.Data,
                                     RefreshPropertiesAttribute.All,
                                     New DescriptionAttribute("Länge des Bügels an der Fuge (Stirnlänge)"),
                                     New CategoryAttribute("Verwaltung")}
                  )
    End Sub

    Public Overrides Function GetValue(component As Object) As Object
        Return CType(component, Stirrup).LengtOfFace(Linear.mm)
    End Function
End Class

Friend Class AnchorageLengthStirrupPropertyDescriptor
    Inherits LinearPropertyDescriptor

    Public Sub New()
        MyBase.New("Verankerungslänge [mm]",
                    New Attribute() {CategoryAttribute.Data,
                                     RefreshPropertiesAttribute.All,
                                     New DescriptionAttribute("Verankerungslänge"),
                                     New CategoryAttribute("Verwaltung")}
                  )
    End Sub

    Public Overrides Function GetValue(component As Object) As Object
        Return CType(component, Stirrup).AnchorageLength(Linear.mm)
    End Function

End Class

Friend Class HookLengthStirrupPropertyDescriptor
    Inherits LinearPropertyDescriptor

    Public Sub New()
        MyBase.New("Hakenlänge [mm]",
                    New Attribute() {CategoryAttribute.Data,
                                     RefreshPropertiesAttribute.All,
                                     New DescriptionAttribute("Hakenlänge"),
                                     New CategoryAttribute("Verwaltung")
                                    }
                  )
    End Sub

    Public Overrides Function GetValue(component As Object) As Object
        Return CType(component, Stirrup).HookLength(Linear.mm)
    End Function

End Class

''' <summary>
''' Of the descriptors shown, only this one writes back in SetValue: the grid's value is cast to
''' StirrupFormType and assigned to the stirrup.
''' </summary>
Friend Class StirrupFormStirrupPropertyDescriptor
    Inherits PropertyDescriptor

    Public Sub New()
        MyBase.New("Bügelform",
                    New Attribute() {CategoryAttribute.Data,
                                     RefreshPropertiesAttribute.All,
                                     New DescriptionAttribute("Form des Bügels"),
                                     New CategoryAttribute("Verwaltung")
                                    }
                  )
    End Sub

    Public Overrides Function CanResetValue(component As Object) As Boolean
        Return False
    End Function

    Public Overrides ReadOnly Property ComponentType As System.Type
        Get
            Return GetType(BELNONIA.Interfaces.StirrupFormType)
        End Get
    End Property

    Public Overrides Function GetValue(component As Object) As Object
        Return CType(component, Stirrup).StirrupForm
    End Function

    Public Overrides ReadOnly Property IsReadOnly As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property PropertyType As System.Type
        Get
            Return GetType(BELNONIA.Interfaces.StirrupFormType)
        End Get
    End Property

    Public Overrides Sub ResetValue(component As Object)

    End Sub

    Public Overrides Sub SetValue(component As Object, value As Object)
        CType(component, Stirrup).StirrupForm = CType(value, BELNONIA.Interfaces.StirrupFormType)
    End Sub

    Public Overrides Function ShouldSerializeValue(component As Object) As Boolean
        Return False
    End Function
End Class

''' <summary>
''' Read-only row giving BarList.Count; it is the first row BarList.GetProperties returns.
''' </summary>
Friend Class CountBarListPropertyDescriptor
    Inherits PropertyDescriptor

    Public Sub New()
        MyBase.New("Stabanzahl",
                    New Attribute() {CategoryAttribute.Data,
                                     RefreshPropertiesAttribute.All,
                                     New DescriptionAttribute("Anzahl der Längsstäbe in der Liste"),
                                     New CategoryAttribute("Verwaltung")}
                  )
    End Sub

    Public Overrides Function CanResetValue(component As Object) As Boolean
        Return False
    End Function

    Public Overrides ReadOnly Property ComponentType As System.Type
        Get
            Return GetType(Integer)
        End Get
    End Property

    Public Overrides Function GetValue(component As Object) As Object
        Return CType(component, BarList).Count
    End Function

    Public Overrides ReadOnly Property IsReadOnly As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property PropertyType As System.Type
        Get
            Return GetType(Integer)
        End Get
    End Property

    Public Overrides Sub ResetValue(component As Object)

    End Sub

    Public Overrides Sub SetValue(component As Object, value As Object)

    End Sub

    ''' <summary>
    ''' As in the other descriptors, ShouldSerializeValue and CanResetValue both return False, so
    ''' the grid offers no reset for the count.
    ''' </summary>
    Public Overrides Function ShouldSerializeValue(component As Object) As Boolean
        Return False
    End Function
End Class

''' <summary>
''' One expandable row per bar, numbered from one. GetValue looks the bar up by index on each read,
''' so the value follows the list position rather than a fixed bar.
''' </summary>
Friend Class ItemBarListPropertyDescriptor
    Inherits PropertyDescriptor

    Dim _index As Integer

    Public Sub New(index As Integer)
        MyBase.New("Stab " & (index + 1).ToString,
                    New Attribute() {CategoryAttribute.Data,
                                     RefreshPropertiesAttribute.All,
                                     New TypeConverterAttribute(GetType(System.ComponentModel.ExpandableObjectConverter)),
                                     New DescriptionAttribute("Längsbewehrung"),
                                     New CategoryAttribute("Verwaltung")
                                    }
                )
        _index = index
    End Sub

    Public Overrides Function CanResetValue(component As Object) As Boolean
        Return False
    End Function

    Public Overrides ReadOnly Property ComponentType As System.Type
        Get
            Return GetType(Bar)
        End Get
    End Property

    Public Overrides Function GetValue(component As Object) As Object
        Return CType(component, BarList).Item(_index)
    End Function

    Public Overrides ReadOnly Property IsReadOnly As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property PropertyType As System.Type
        Get
            Return GetType(Bar)
        End Get
    End Property

    Public Overrides Sub ResetValue(component As Object)

    End Sub

    Public Overrides Sub SetValue(component As Object, value As Object)

    End Sub

    Public Overrides Function ShouldSerializeValue(component As Object) As Boolean
        Return False
    End Function
End Class

''' <summary>
''' Bar length rows read through Linear.mm, the same unit Bar uses for XML, so the grid and the
''' saved file show the same figures apart from the two-decimal rounding on save.
''' </summary>
Friend Class DiameterBarPropertyDescriptor
    Inherits LinearPropertyDescriptor

    Public Sub New()
        MyBase.New("Stabdurchmesser [mm]",
                    New Attribute() {CategoryAttribute.Data,
                                     RefreshPropertiesAttribute.All,
                                     New DescriptionAttribute("Stabdurchmesser"),
                                     New CategoryAttribute("Verwaltung")
                                    }
                  )
    End Sub

    Public Overrides Function GetValue(component As Object) As Object
        Return CType(component, Bar).Diameter(Linear.mm)
    End Function
End Class

Friend Class OverallLengthBarPropertyDescriptor
    Inherits LinearPropertyDescriptor

    Public Sub New()
        MyBase.New("Stablänge [mm]",
                    New Attribute() {CategoryAttribute.Data,
                                     RefreshPropertiesAttribute.All,
                                     New DescriptionAttribute("Gesamtlänge des Stabes"),
                                     New CategoryAttribute("Verwaltung")
                                    }
                  )
    End Sub

    Public Overrides Function GetValue(component As Object) As Object
        Return CType(component, Bar).OverallLength(Linear.mm)
    End Function
End Class

Friend Class StirrupCornerDistanceBarPropertyDescriptor
    Inherits LinearPropertyDescriptor

    Public Sub New()
        MyBase.New("Abstand zur Bügelecke [mm]",
                    New Attribute() {CategoryAttribute.Data,
                                     RefreshPropertiesAttribute.All,
                                     New DescriptionAttribute("Abstand des Stabs von der Bügelecke"),
                                     New CategoryAttribute("Verwaltung")
                                    }
                  )
    End Sub

    Public Overrides Function GetValue(component As Object) As Object
        Return CType(component, Bar).StirrupCornerDistance(Linear.mm)
    End Function
End Class
