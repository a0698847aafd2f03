' Stores the dimensions of one stirrup as Linear measurements plus a form type, and exposes them
' to property grids through a fixed set of property descriptors. Each length property takes the
' unit the caller wants and converts through the stored Linear object. Every setter raises
' PropertyChanged, which StirrupList forwards to its own listeners. GetXMLValues writes a Stirrup
' element with one child per value in millimetres, and SetXMLValues reads that layout back,
' filling gaps with fixed defaults.
Option Strict On
Option Explicit On

Imports SellaVia.Measurement
Imports System.ComponentModel
Imports BELNONIA.Interfaces

''' <summary>
''' Klasse mit allen Abmessungen von einem Bügel
''' </summary>
<Serializable()> _
Public Class Stirrup
  Inherits CustomTypeDescriptor
  Implements BELNONIA.Interfaces.IStirrup

  ''' <summary>
  ''' Every Linear field is created here because the setters only change the value inside an
  ''' existing object; without it the first property access would throw NullReferenceException.
  ''' </summary>
  Public Sub New()
    'Initialization
    _diameter = MeasurementBase(Of Linear, MeasurementUnit(Of Linear)).Create
    _AxleBase = MeasurementBase(Of Linear, MeasurementUnit(Of Linear)).Create
    _overallLength = MeasurementBase(Of Linear, MeasurementUnit(Of Linear)).Create

    ' EShape is the starting form and also the fallback when XML lacks a StirrupForm.
    _StirrupForm = StirrupFormType.EShape
    _LengtOfFace = MeasurementBase(Of Linear, MeasurementUnit(Of Linear)).Create
    _anchorageLength = MeasurementBase(Of Linear, MeasurementUnit(Of Linear)).Create
    _HookLength = MeasurementBase(Of Linear, MeasurementUnit(Of Linear)).Create

  End Sub
#Region "Events"

  Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

  Protected Sub OnPropertyChanged(info As String)
    ' Names carry the runtime type name, e.g. setting HookLength reports Stirrup.HookLength;
    ' StirrupList passes that name on unchanged.
    RaiseEvent PropertyChanged(Me, New ComponentModel.PropertyChangedEventArgs(String.Format("{0}.{1}", Me.GetType().Name, info)))
  End Sub

#End Region

#Region "Storage"

  Dim _diameter As Linear
  Dim _AxleBase As Linear
  Dim _overallLength As Linear

  Dim _StirrupForm As StirrupFormType
  Dim _LengtOfFace As Linear
  Dim _anchorageLength As Linear
  Dim _HookLength As Linear

#End Region

#Region "Interfaces Implementation"


  '''<summary> Diameter Summary of Diameter stirrup</summary>
  Public Property Diameter(ByVal unit As MeasurementUnit(Of Linear)) As Double Implements Interfaces.IStirrup.Diameter
    Get
      Return _diameter.Value(unit)
    End Get
    Set(ByVal value As Double)
      ' There is no equality check here, so writing the same value still raises PropertyChanged.
      _diameter.Value(unit) = value
      OnPropertyChanged("Diameter")
    End Set
  End Property

  '''<summary> AxleBase  Summary of AxleBase</summary>
  Public Property AxleBase(ByVal unit As MeasurementUnit(Of Linear)) As Double Implements Interfaces.IStirrup.AxleBase
    Get
      Return _AxleBase.Value(unit)
    End Get
    Set(ByVal value As Double)
      _AxleBase.Value(unit) = value
      OnPropertyChanged("AxleBase")
    End Set
  End Property

  '''<summary> OverallLength Summary of OverallLength</summary>
  Public Property OverallLength(ByVal unit As MeasurementUnit(Of Linear)) As Double Implements Interfaces.IStirrup.OverallLength
    Get
      Return _overallLength.Value(unit)
    End Get
    Set(ByVal value As Double)
      _overallLength.Value(unit) = value
      OnPropertyChanged("OverallLength")
    End Set
  End Property

  '''<summary> StirrupForm Summary of StirrupForm</summary>
  Public Property StirrupForm As StirrupFormType Implements IStirrup.StirrupForm
    Get
      Return _StirrupForm
    End Get
    Set(value As StirrupFormType)
      _StirrupForm = value
      OnPropertyChanged("StirrupForm")
    End Set
  End Property

  '''<summary> LengtOfFace  Summary of LengtOfFace</summary>
  Public Property LengtOfFace(ByVal unit As MeasurementUnit(Of Linear)) As Double Implements Interfaces.IStirrup.LengtOfFace
    Get
      Return _LengtOfFace.Value(unit)
    End Get
    Set(ByVal value As Double)
      _LengtOfFace.Value(unit) = value
      OnPropertyChanged("LengtOfFace")
    End Set
  End Property

  '''<summary> anchorageLength  Summary of anchorageLength</summary>
  Public Property AnchorageLength(ByVal unit As MeasurementUnit(Of Linear)) As Double Implements Interfaces.IStirrup.AnchorageLength
    Get
      Return _anchorageLength.Value(unit)
    End Get
    Set(ByVal value As Double)
      _anchorageLength.Value(unit) = value
      OnPropertyChanged("AnchorageLength")
    End Set
  End Property

  '''<summary> HookLength  Summary of HookLength</summary>
  Public Property HookLength(ByVal unit As MeasurementUnit(Of Linear)) As Double Implements Interfaces.IStirrup.HookLength
    Get
      Return _HookLength.Value(unit)
    End Get
    Set(ByVal value As Double)
      _HookLength.Value(unit) = value
      OnPropertyChanged("HookLength")
    End Set
  End Property

#End Region

#Region "DataXMLValues"

  Public Function GetXMLValues() As String Implements SellaVia.Data.IDataXMLValues.GetXMLValues
    Dim lString As New System.Text.StringBuilder

    ' Every length is written in millimetres, so reading back with Linear.mm restores it whatever
    ' unit was used to set it.
    lString.Append("<Stirrup>")

    lString.Append(SellaVia.XML.ValueString("diameter", _diameter.Value(Linear.mm).ToString))
    lString.Append(SellaVia.XML.ValueString("AxleBase", _AxleBase.Value(Linear.mm).ToString))
    lString.Append(SellaVia.XML.ValueString("overallLength", _overallLength.Value(Linear.mm).ToString))

    ' The form is stored by its enum name, which SetXMLValues parses back.
    lString.Append(SellaVia.XML.ValueString("StirrupForm", _StirrupForm.ToString))

    lString.Append(SellaVia.XML.ValueString("LengtOfFace", _LengtOfFace.Value(Linear.mm).ToString))
    lString.Append(SellaVia.XML.ValueString("anchorageLength", _anchorageLength.Value(Linear.mm).ToString))
    lString.Append(SellaVia.XML.ValueString("HookLength", _HookLength.Value(Linear.mm).ToString))

    lString.Append("</Stirrup>")

    Return lString.ToString
  End Function

  Public Sub SetXMLValues(xmlNode As Xml.XmlNode) Implements SellaVia.Data.IDataXMLValues.SetXMLValues
    If xmlNode Is Nothing Then Return
    ' Accepts either a parent containing a Stirrup element or the Stirrup element itself;
    ' StirrupList.SetXMLValues passes each child element directly, so there the fallback on the
    ' next line applies.
    Dim mystirrupNode = xmlNode.SelectSingleNode("Stirrup")
    If mystirrupNode Is Nothing AndAlso xmlNode.Name = "Stirrup" Then mystirrupNode = xmlNode
    If mystirrupNode Is Nothing Then Return
    ' Each value comes from the value attribute of the same-named child; a missing child or
    ' attribute gives the default in mm: diameter 10, axle base 100, overall 1500, face 200,
    ' anchorage 600, hook 60. Fields are written directly, so loading raises no PropertyChanged.
    _diameter.Value(Linear.mm) = SellaVia.XML.GetAttributes(Of Double)(mystirrupNode.SelectSingleNode("diameter"), "value", 10)
    _AxleBase.Value(Linear.mm) = SellaVia.XML.GetAttributes(Of Double)(mystirrupNode.SelectSingleNode("AxleBase"), "value", 100)
    _overallLength.Value(Linear.mm) = SellaVia.XML.GetAttributes(Of Double)(mystirrupNode.SelectSingleNode("overallLength"), "value", 1500)

    _LengtOfFace.Value(Linear.mm) = SellaVia.XML.GetAttributes(Of Double)(mystirrupNode.SelectSingleNode("LengtOfFace"), "value", 200)
    _anchorageLength.Value(Linear.mm) = SellaVia.XML.GetAttributes(Of Double)(mystirrupNode.SelectSingleNode("anchorageLength"), "value", 600)
    _HookLength.Value(Linear.mm) = SellaVia.XML.GetAttributes(Of Double)(mystirrupNode.SelectSingleNode("HookLength"), "value", 60)

    _StirrupForm = SellaVia.XML.ParseEnum(mystirrupNode, "StirrupForm", "value", StirrupFormType.EShape)

  End Sub


#End Region

#Region "Properties"

  ''' <summary>
  ''' The attributes filter is not consulted; the grid always receives these seven descriptors, one
  ''' per stored value, built fresh on every call.
  ''' </summary>
  Public Overrides Function GetProperties(attributes() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
    Dim myPDC As New System.ComponentModel.PropertyDescriptorCollection(Nothing)

    myPDC.Add(New BELNONIA.Project.DiameterStirrupPropertyDescriptor)
    myPDC.Add(New BELNONIA.Project.AxleBaseStirrupPropertyDescriptor)
    myPDC.Add(New BELNONIA.Project.OverallLengthStirrupPropertyDescriptor)
    myPDC.Add(New BELNONIA.Project.LengtOfFaceStirrupPropertyDescriptor)
    myPDC.Add(New BELNONIA.Project.AnchorageLengthStirrupPropertyDescriptor)
    myPDC.Add(New BELNONIA.Project.HookLengthStirrupPropertyDescriptor)
    myPDC.Add(New BELNONIA.Project.StirrupFormStirrupPropertyDescriptor)

    Return myPDC
  End Function

#End Region

End Class
