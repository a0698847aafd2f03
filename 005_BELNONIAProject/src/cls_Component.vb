' Holds the data for two structural members joined together: each member's length, width, height,
' concrete grade, cover values and reinforcement list, plus the joint and boundary conditions.
' `Component` stores each length as a `Linear` measurement and exposes it in whatever unit the
' caller asks for. `Geometry` owns two `Component`s, a `UnitJoint` and a `BonderyConditions`, and
' re-raises their `PropertyChanged` events with the original sender, so one listener on `Geometry`
' sees every change. Both classes write XML fragments with `GetXMLValues` and read them back with
' `SetXMLValues`; the reader assigns most fields directly, so loading raises no change events for
' them.
Imports System.CodeDom
Imports System.ComponentModel
Imports SellaVia
Imports SellaVia.Common
Imports SellaVia.Measurement

<Serializable()>
Public Class Component
    Implements System.ICloneable, System.ComponentModel.INotifyPropertyChanged, SellaVia.Data.iDataXMLValues, SellaVia.Common.IModel


    ''' <summary>
    ''' Each dimension is stored as a `Linear` object and read or written through its unit indexer,
    ''' so `Component(Linear.mm)` and other units reach the same stored length.
    ''' </summary>
    Private _len As New Measurement.Linear()
    Private _Width As New Measurement.Linear()
    Private _hight As New Measurement.Linear()


    ''' <summary>
    ''' Starting grade until the `ConcreteClass` setter or `SetXMLValues` replaces it;
    ''' `GetXMLValues` writes the second constructor argument as the EModul attribute.
    ''' </summary>
    Private _ConcreteClass As New Concrete("C20/25", 28800)
    Private _ConcreteCovering As New Measurement.Linear()
    Private _ConcreteCoveringUp As New Measurement.Linear()
    Private _ConcreteCoveringDown As New Measurement.Linear()

    ''' <summary>
    ''' Starts at the enum's zero value, and the constructor applies that kind's defaults.
    ''' </summary>
    Private _ConstrUnitKind As Interfaces.UnitKind

    Private _Armouring As New UserReinforcementPosList


    ''' <summary>
    ''' Writes fields directly, so no `PropertyChanged` is raised for the new sizes. Every kind gets
    ''' 25 mm on all three covers; for example, `Slab` gives length 2000, height 200 and width 2000
    ''' mm, and any kind not listed gets a 500 mm cube.
    ''' </summary>
    Public Sub SetComponentDefaultValues()

        _ConcreteCovering(Linear.mm) = 25
        _ConcreteCoveringDown(Linear.mm) = 25
        _ConcreteCoveringUp(Linear.mm) = (25)
        Select Case _ConstrUnitKind
            Case Interfaces.UnitKind.JoistSide
                _len(Linear.mm) = 2000
                _hight(Linear.mm) = 300
                _Width(Linear.mm) = 300
            Case Interfaces.UnitKind.Slab
                _len(Linear.mm) = 2000
                _hight(Linear.mm) = 200
                _Width(Linear.mm) = 2000

            Case Interfaces.UnitKind.Support
                _len(Linear.mm) = 300
                _hight(Linear.mm) = 2000
                _Width(Linear.mm) = 300

            Case Interfaces.UnitKind.WallSide
                _len(Linear.mm) = 200
                _hight(Linear.mm) = 2000
                _Width(Linear.mm) = 2000

            Case Interfaces.UnitKind.WallFace
                _len(Linear.mm) = 2000
                _hight(Linear.mm) = 2000
                _Width(Linear.mm) = 200
            Case Else
                _len(Linear.mm) = (500)
                _hight(Linear.mm) = (500)
                _Width(Linear.mm) = (500)
        End Select
    End Sub

    ''' <summary>
    ''' Read-only reference, so callers edit the list in place; its change events reach this class
    ''' through the handler attached in `New`.
    ''' </summary>
    Public ReadOnly Property Armouring() As UserReinforcementPosList
        Get
            Return _Armouring
        End Get
    End Property
    ''' <summary>
    ''' Default property, so `comp(Linear.mm)` returns the length. The setter compares in the
    ''' requested unit and raises "Component.len" only when the value differs.
    ''' </summary>
    Default Public Property len(ByVal unit As Measurement.MeasurementUnit(Of Measurement.Linear)) As Double
        Get
            Return _len.Value(unit)
        End Get
        Set(ByVal value As Double)
            If _len(unit) <> value Then
                _len(unit) = value
                OnPropertyChanged("len")
            End If

        End Set
    End Property

    Public Property Width(ByVal unit As Measurement.MeasurementUnit(Of Measurement.Linear)) As Double
        Get
            Return _Width.Value(unit)
        End Get
        Set(ByVal value As Double)
            If _Width(unit) <> value Then
                _Width(unit) = value
                OnPropertyChanged("Width")
            End If

        End Set
    End Property

    ''' <summary>
    ''' When a grade is already set, an incoming grade that `ValueEquals` reports as equal is
    ''' ignored, so the existing instance is kept and no event fires.
    ''' </summary>
    Public Property ConcreteClass As Concrete
        Get
            Return _ConcreteClass
        End Get
        Set(value As Concrete)
            If _ConcreteClass Is Nothing Then
                _ConcreteClass = value
                OnPropertyChanged("ConcreteClass")
            Else
                If Not _ConcreteClass.ValueEquals(value) Then
                    _ConcreteClass = value
                    OnPropertyChanged("ConcreteClass")

                End If
            End If
        End Set
    End Property

    Public Property ConcreteCovering(unit As MeasurementUnit(Of Linear)) As Double
        Get
            Return _ConcreteCovering.Value(unit)
        End Get
        Set(value As Double)
            If _ConcreteCovering(unit) <> value Then
                _ConcreteCovering(unit) = value
                OnPropertyChanged("ConcreteCovering")
            End If
        End Set
    End Property
    Public Property Hight(ByVal unit As MeasurementUnit(Of Linear)) As Double
        Get
            Return _hight.Value(unit)
        End Get
        Set(ByVal value As Double)
            If _hight(unit) <> value Then
                _hight(unit) = value
                OnPropertyChanged("Hight")
            End If
        End Set
    End Property
    Public Property ConcreteCoveringUp(ByVal unit As MeasurementUnit(Of Linear)) As Double
        Get
            Return _ConcreteCoveringUp.Value(unit)
        End Get
        Set(ByVal value As Double)
            If _ConcreteCoveringUp(unit) <> value Then
                _ConcreteCoveringUp(unit) = value
                OnPropertyChanged("ConcreteCoveringUp")
            End If
        End Set
    End Property
    Public Property ConcreteCoveringDown(unit As MeasurementUnit(Of Linear)) As Double
        Get
            Return _ConcreteCoveringDown.Value(unit)
        End Get
        Set(value As Double)
            If _ConcreteCoveringDown(unit) <> value Then
                _ConcreteCoveringDown(unit) = value
                OnPropertyChanged("ConcreteCoveringDown")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A real change overwrites all dimensions and covers with the new kind's defaults before the
    ''' event, so earlier user edits are lost and only the "ConstrUnitKind" event is raised.
    ''' </summary>
    Public Property ConstrUnitKind As Interfaces.UnitKind
        Get
            Return _ConstrUnitKind
        End Get
        Set(value As Interfaces.UnitKind)
            If _ConstrUnitKind <> value Then
                _ConstrUnitKind = value
                SetComponentDefaultValues()
                OnPropertyChanged("ConstrUnitKind")


            End If
        End Set
    End Property

    ''' <summary>
    ''' Writes sibling elements with no wrapper; `Geometry` supplies the enclosing tag. All lengths
    ''' are written in mm with format "0.##", so 2000.456 becomes "2000.46" and 300 becomes "300".
    ''' </summary>
    Public Function GetXMLValues() As String Implements Data.IDataXMLValues.GetXMLValues
        Dim sb As New System.Text.StringBuilder()
        sb.Append(XML.ValueString("Length", _len.Value(Linear.mm).ToString("0.##")))
        sb.Append(XML.ValueString("Width", _Width.Value(Linear.mm).ToString("0.##")))
        sb.Append(XML.ValueString("Hight", _hight.Value(Linear.mm).ToString("0.##")))
        sb.Append(XML.ValueString("ConstrUnitKind", _ConstrUnitKind.ToString))
        sb.Append(XML.ValueString("Concrete", New String() {"value", _ConcreteClass.Name, "EModul", _ConcreteClass.EModul.ToString}))


        sb.Append(XML.ValueString("ConcreteCovering", _ConcreteCovering.Value(Linear.mm).ToString("0.##")))
        sb.Append(XML.ValueString("ConcreteCoveringUp", _ConcreteCoveringUp.Value(Linear.mm).ToString("0.##")))
        sb.Append(XML.ValueString("ConcreteCoveringDown", _ConcreteCoveringDown.Value(Linear.mm).ToString("0.##")))


        sb.Append("<Armouring>")
        sb.Append(_Armouring.GetXMLValues())
        sb.Append("</Armouring>")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Does nothing on a null node. Missing elements fall back to 1000/1000/200 mm for length,
    ''' width and height, which differ from the `SetComponentDefaultValues` sizes.
    ''' </summary>
    Public Sub SetXMLValues(xmlNode As System.Xml.XmlNode) Implements Data.IDataXMLValues.SetXMLValues
        If Not xmlNode Is Nothing Then
            _len(Linear.mm) = XML.GetAttributes(Of Double)(xmlNode.SelectSingleNode("Length"), "value", 1000)
            _Width(Linear.mm) = XML.GetAttributes(Of Double)(xmlNode.SelectSingleNode("Width"), "value", 1000)
            _hight(Linear.mm) = XML.GetAttributes(Of Double)(xmlNode.SelectSingleNode("Hight"), "value", 200)

            _ConcreteCovering(Linear.mm) = XML.GetAttributes(Of Double)(xmlNode.SelectSingleNode("ConcreteCovering"), "value", 25)
            ' Each cover is raised to at least 25 mm after loading; a stored 20 becomes 25, and 30
            ' stays 30.
            If _ConcreteCovering(Linear.mm) < 25 Then _ConcreteCovering(Linear.mm) = 25
            _ConcreteCoveringUp(Linear.mm) = XML.GetAttributes(Of Double)(xmlNode.SelectSingleNode("ConcreteCoveringUp"), "value", 25)
            If _ConcreteCoveringUp(Linear.mm) < 25 Then _ConcreteCoveringUp(Linear.mm) = 25
            _ConcreteCoveringDown(Linear.mm) = XML.GetAttributes(Of Double)(xmlNode.SelectSingleNode("ConcreteCoveringDown"), "value", 25)
            If _ConcreteCoveringDown(Linear.mm) < 25 Then _ConcreteCoveringDown(Linear.mm) = 25


            ' A missing `Concrete` element produces a grade with an empty name and EModul 0.
            _ConcreteClass = New Concrete(XML.GetAttributes(Of String)(xmlNode.SelectSingleNode("Concrete"), "value", ""), XML.GetAttributes(Of Double)(xmlNode.SelectSingleNode("Concrete"), "EModul", 0))
            ' Assigned to the field directly, so loading a kind does not trigger the default reset
            ' that the `ConstrUnitKind` setter performs.
            _ConstrUnitKind = XML.ParseEnum(Of Interfaces.UnitKind)(xmlNode.SelectSingleNode("ConstrUnitKind"), "value", Interfaces.UnitKind.Slab)

            ' Reuses the parameter variable; when no `Armouring` element exists, the reinforcement
            ' list keeps its current contents.
            xmlNode = xmlNode.SelectSingleNode("Armouring")
            If Not xmlNode Is Nothing Then
                _Armouring.SetXMLValues(xmlNode)
            End If
        End If
    End Sub

    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Applies the defaults for the initial kind, then subscribes to the reinforcement list so its
    ''' changes bubble up through this object's event.
    ''' </summary>
    Public Sub New()
        Call SetComponentDefaultValues()
        AddHandler _Armouring.PropertyChanged, AddressOf Component_PropertyChanged

    End Sub

    Private Sub Component_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        Call OnPropertyChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Prefixes the runtime type name, giving names such as "Component.Width"; a derived class
    ''' would put its own name in front.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal info As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(String.Format("{0}.{1}", Me.GetType.Name, info)))
    End Sub
    ''' <summary>
    ''' Re-raises a child's event unchanged, keeping the child as sender and its original property
    ''' name.
    ''' </summary>
    Protected Sub OnPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Makes a deep copy by binary serialization and deserialization, so the reinforcement list and
    ''' concrete grade are copied along with the scalars. Every object reachable from this instance
    ''' must be serializable, and the result is an `Object` that callers must cast.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Dim ms As New System.IO.MemoryStream
        Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        bf.Serialize(ms, Me)
        ms.Seek(0, System.IO.SeekOrigin.Begin)
        Clone = bf.Deserialize(ms)
        ms.Close()

    End Function


End Class

<Serializable()>
Public Class Geometry
    Implements Data.iDataXMLValues, System.ComponentModel.INotifyPropertyChanged, SellaVia.Common.IModel


    ''' <summary>
    ''' Each child is created here and subscribed in the constructor, and the read-only properties
    ''' hand out these same instances.
    ''' </summary>
    Private _Component1 As New Component
    Private _Component2 As New Component
    Private _UnitJoint As New UnitJoint
    Private _BounderyConditions As New BonderyConditions

    ''' <summary>
    ''' `True` after construction and also when the XML element is missing.
    ''' </summary>
    Private _isConcreteCoveringEqual As Boolean

    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub OnPropertyChanged(ByVal info As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(String.Format("{0}.{1}", Me.GetType.Name, info)))
    End Sub
    ''' <summary>
    ''' Shared by all four children, so listeners must use the sender or the prefixed name to tell
    ''' the sources apart.
    ''' </summary>
    Private Sub Geometry_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        OnPropertyChanged(sender, e)
    End Sub
    Protected Sub OnPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(sender, e)
    End Sub
    Public Sub New()

        AddHandler _Component1.PropertyChanged, AddressOf Geometry_PropertyChanged
        AddHandler _Component2.PropertyChanged, AddressOf Geometry_PropertyChanged
        AddHandler _BounderyConditions.PropertyChanged, AddressOf Geometry_PropertyChanged
        AddHandler _UnitJoint.PropertyChanged, AddressOf Geometry_PropertyChanged
        _isConcreteCoveringEqual = True
    End Sub

    Public ReadOnly Property BounderyConditions() As BonderyConditions
        Get
            Return _BounderyConditions
        End Get
    End Property

    Public ReadOnly Property Component1() As Component
        Get
            Return (_Component1)
        End Get
    End Property

    Public ReadOnly Property Component2() As Component
        Get
            Return (_Component2)
        End Get
    End Property
    Public ReadOnly Property UnitJoint() As UnitJoint
        Get
            Return (_UnitJoint)
        End Get
    End Property


    ''' <summary>
    ''' Ergibt wahr, wenn die Betonüberdeckung der zwei Komponenten gleich sind.
    ''' </summary>
    Public Property IsConcreteCoveringEqual() As Boolean
        Get
            Return _isConcreteCoveringEqual
        End Get
        Set(ByVal value As Boolean)
            ' The event name uses a lowercase "isConcreteCoveringEqual", giving
            ' "Geometry.isConcreteCoveringEqual", which listeners must match exactly.
            If _isConcreteCoveringEqual <> value Then
                _isConcreteCoveringEqual = value
                OnPropertyChanged("isConcreteCoveringEqual")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Produces one `Geometry` element that wraps each component's fragment in `Component1` and
    ''' `Component2` tags, followed by whatever the joint and boundary conditions write. The flag is
    ''' written with `Boolean.ToString`, so it is stored as "True" or "False".
    ''' </summary>
    Public Function GetXMLValues() As String Implements Data.IDataXMLValues.GetXMLValues
        Dim sb As New System.Text.StringBuilder()
        sb.Append("<Geometry>")
        sb.Append("<Component1>")
        sb.Append(_Component1.GetXMLValues)
        sb.Append("</Component1>")
        sb.Append("<Component2>")
        sb.Append(_Component2.GetXMLValues)
        sb.Append("</Component2>")

        sb.Append(_UnitJoint.GetXMLValues())

        sb.Append(Me._BounderyConditions.GetXMLValues())

        sb.Append(XML.ValueString("isConcreteCoveringEqual", Me.IsConcreteCoveringEqual.ToString))

        sb.Append("</Geometry>")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Expects the parent of the `Geometry` element, and passes the `Geometry` node itself to the
    ''' joint and boundary conditions so they can find their own children. The flag goes through the
    ''' property, so unlike the component fields it raises an event when the loaded value differs.
    ''' </summary>
    Public Sub SetXMLValues(xmlNode As System.Xml.XmlNode) Implements Data.IDataXMLValues.SetXMLValues
        If Not xmlNode Is Nothing Then
            Dim nd As System.Xml.XmlNode = xmlNode.SelectSingleNode("Geometry")
            _Component1.SetXMLValues(nd.SelectSingleNode("Component1"))
            _Component2.SetXMLValues(nd.SelectSingleNode("Component2"))
            _UnitJoint.SetXMLValues(nd)
            _BounderyConditions.SetXMLValues(nd)
            Me.IsConcreteCoveringEqual = XML.GetAttributes(Of Boolean)(nd.SelectSingleNode("isConcreteCoveringEqual"), "value", True)
        End If
    End Sub
End Class
