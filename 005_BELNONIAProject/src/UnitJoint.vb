' UnitJoint holds the settings of one joint: size, start point and offsets as unit-aware lengths,
' a fire resistance class, left, right and overall V-type flags with their lengths, and a general
' reinforcement flag and diameter. Each public property reads and writes its length in whatever
' unit the caller passes, and changed setters raise PropertyChanged. GetXMLValues writes every
' value, with lengths in millimetres, inside one UnitJoint element. SetXMLValues reads them back
' from that element into the fields directly, so loading raises no change events. Missing entries
' fall back to fixed defaults.
Imports SellaVia
Imports SellaVia.Common
Imports SellaVia.Data
Imports SellaVia.Measurement

<Serializable>
Public Class UnitJoint
Implements IModel
Implements IDataXMLValues

#Region "Properties"

''' <summary>
''' The stored value of these Linear.Create() fields is never set here. SetXMLValues overwrites it
''' with its own fallbacks, such as 2000 mm length, 200 mm hight and 30 mm width.
''' </summary>
Private _JointDisalignmentX As Linear = Linear.Create()
Private _JointDisalignmentY As Linear = Linear.Create()

Private _width As Linear = Linear.Create()
Private _length As Linear = Linear.Create()
Private _hight As Linear = Linear.Create()
Private _startPointX As Linear = Linear.Create()
Private _startPointY As Linear = Linear.Create()
Private _FireResistance As FireResistanceType = FireResistanceType.F120

Private _VTypRightChecked As Boolean
Private _VTypLeftChecked As Boolean
Private _VTypOverallChecked As Boolean
''' <summary>
''' The V-type lengths start at 0, which matches their load fallback of 0.0.
''' </summary>
Private _VTypLeftLength As Linear = Linear.Create(0)
Private _VTypRightLength As Linear = Linear.Create(0)
Private _generalReinfChecked As Boolean
''' <summary>
''' This 8 mm default matches the 8.0 fallback used when loading, so a new joint and a loaded joint
''' without this entry agree.
''' </summary>
Private _generalReinfDiameter As Linear = Linear.Create(8, Linear.mm)

#End Region 'Properties


#Region "IModel.PropertyChanged"

Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements IModel.PropertyChanged

Protected Sub OnPropertyChanged(info As String)
  ' The event name is prefixed with the runtime type name, for example "UnitJoint.Width".
  ' Listeners must match this prefixed form, and the prefix changes for a derived class.
  RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(String.Format("{0}.{1}", Me.GetType().Name, info)))
End Sub

''' <summary>
''' This overload passes the sender and arguments on unchanged, so no second type-name prefix is
''' added.
''' </summary>
Protected Sub OnPropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
  RaiseEvent PropertyChanged(sender, e)
End Sub

''' <summary>
''' This forwards to the overload above with the original sender and arguments.
''' </summary>
Private Sub UnitJoint_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
  OnPropertyChanged(sender, e)
End Sub


#End Region 'IModel.PropertyChanged

''' <summary>
''' Serialization stores the member names from ToString ("F120", "ohne"), not the Description texts.
''' </summary>
Enum FireResistanceType
  <SellaVia.Description("F120")> F120
  <SellaVia.Description("None")> ohne
End Enum

#Region "Public Interface"

''' <summary>
''' As the Default property, obj(unit) reads StartPointY. The comparison is exact, so any difference
''' in the given unit raises the event.
''' </summary>
Default Public Property StartPointY(unit As MeasurementUnit(Of Linear)) As Double
  Get
    Return _startPointY.Value(unit)
  End Get
  Set(ByVal value As Double)
    If _startPointY.Value(unit) <> value Then
      _startPointY.Value(unit) = value
      OnPropertyChanged("StartPointY")
    End If
  End Set
End Property

Public Property StartPointX(unit As MeasurementUnit(Of Linear)) As Double
  Get
    Return _startPointX.Value(unit)
  End Get
  Set(ByVal value As Double)
    If _startPointX.Value(unit) <> value Then
      _startPointX.Value(unit) = value
      OnPropertyChanged("StartPointX")
    End If
  End Set
End Property

Public Property Length(unit As MeasurementUnit(Of Linear)) As Double
  Get
    Return _length.Value(unit)
  End Get
  Set(ByVal value As Double)
    ' The 0.0001 tolerance applies in the caller's unit. In metres it is 0.1 mm, and in
    ' millimetres it is 0.0001 mm, so setting 2000.00005 mm on a stored 2000 mm changes nothing
    ' and raises no event.
    If Math.Abs(_length.Value(unit) - value) > 0.0001 Then
      _length.Value(unit) = value
      OnPropertyChanged("Length")
    End If
  End Set
End Property

Public Property Hight(unit As MeasurementUnit(Of Linear)) As Double
  Get
    Return _hight.Value(unit)
  End Get
  Set(ByVal value As Double)
    If Math.Abs(_hight.Value(unit) - value) > 0.0001 Then
      _hight.Value(unit) = value
      ' The event name is lowercase, "UnitJoint.hight", unlike the property name, so listeners
      ' must use that exact spelling.
      OnPropertyChanged("hight")
    End If
  End Set
End Property

Public Property Width(unit As MeasurementUnit(Of Linear)) As Double
  Get
    Return _width.Value(unit)
  End Get
  Set(ByVal value As Double)
    If Math.Abs(_width.Value(unit) - value) > 0.0001 Then
      _width.Value(unit) = value
      OnPropertyChanged("Width")
    End If
  End Set
End Property

Public Property JointDisalignmentY(unit As MeasurementUnit(Of Linear)) As Double
  Get
    Return _JointDisalignmentY.Value(unit)
  End Get
  Set(ByVal value As Double)
    If _JointDisalignmentY.Value(unit) <> value Then

      _JointDisalignmentY.Value(unit) = value
      OnPropertyChanged("JointDisalignmentY")
    End If
  End Set
End Property

Public Property JointDisalignmentX(unit As MeasurementUnit(Of Linear)) As Double
  Get
    Return _JointDisalignmentX.Value(unit)
  End Get
  Set(ByVal value As Double)
    If _JointDisalignmentX.Value(unit) <> value Then

      _JointDisalignmentX.Value(unit) = value
      OnPropertyChanged("JointDisalignmentX")
    End If
  End Set
End Property

Public Property FireResistance As FireResistanceType
  Get
    Return _FireResistance
  End Get
  Set(ByVal value As FireResistanceType)
    ' This reads through the property getter, which returns the same field, so the check matches a
    ' direct field comparison.
    If FireResistance <> value Then
      _FireResistance = value
      OnPropertyChanged("FireResistance")
    End If
  End Set
End Property

Public Property VTypLeftLength(unit As MeasurementUnit(Of Linear)) As Double
  Get
    Return _VTypLeftLength.Value(unit)
  End Get
  Set(ByVal value As Double)
    ' The comparison goes through this property's getter in the same unit, so it equals comparing
    ' the field value.
    If Me.VTypLeftLength(unit) <> value Then
      _VTypLeftLength.Value(unit) = value
      OnPropertyChanged("VTypLeftLength")
    End If
  End Set
End Property

Public Property VTypLeftChecked As Boolean
  Get
    Return _VTypLeftChecked
  End Get
  Set(ByVal value As Boolean)
    If _VTypLeftChecked <> value Then
      _VTypLeftChecked = value
      OnPropertyChanged("VTypLeftChecked")
    End If
  End Set
End Property

Public Property VTypRightChecked As Boolean
  Get
    Return _VTypRightChecked
  End Get
  Set(ByVal value As Boolean)
    If VTypRightChecked <> value Then
      _VTypRightChecked = value
      OnPropertyChanged("VTypRightChecked")
    End If
  End Set
End Property

Public Property VTypRightLength(unit As MeasurementUnit(Of Linear)) As Double
  Get
    Return _VTypRightLength.Value(unit)
  End Get
  Set(ByVal value As Double)
    If _VTypRightLength.Value(unit) <> value Then
      _VTypRightLength.Value(unit) = value
      OnPropertyChanged("VTypRightLength")
    End If
  End Set
End Property

Public Property VTypOverallChecked As Boolean
  Get
    Return _VTypOverallChecked
  End Get
  Set(ByVal value As Boolean)
    If _VTypOverallChecked <> value Then
      _VTypOverallChecked = value
      OnPropertyChanged("VTypOverallChecked")
    End If
  End Set
End Property

''' <summary>
''' Gets or sets whether there is a general reinforcement.
''' </summary>
Public Property GeneralReinfChecked As Boolean
  Get
    Return _generalReinfChecked
  End Get
  Set(value As Boolean)
    ' There is no equality check, so every assignment raises PropertyChanged, even when the value
    ' is the same.
    _generalReinfChecked = value
    OnPropertyChanged("GeneralReinfChecked")
  End Set
End Property

''' <summary>
''' Gets or sets the diameter of the general reinforcement.
''' </summary>
Public Property GeneralReinfDiameter(unit As MeasurementUnit(Of Linear)) As Double
  Get
    Return _generalReinfDiameter.Value(unit)
  End Get
  Set(value As Double)
    ' An equal value leaves the property early, so no event is raised. This is the same rule as
    ' the If-blocks above, written as a guard.
    If _generalReinfDiameter.Value(unit) = value Then Exit Property
    _generalReinfDiameter.Value(unit) = value
    OnPropertyChanged("GeneralReinfDiameter")
  End Set
End Property

#End Region 'Public Interface


#Region "IDataXMLValues Implementation"

Function GetXMLValues() As String Implements IDataXMLValues.GetXMLValues
  Dim strb As New System.Text.StringBuilder
  strb.Append("<UnitJoint>")

  ' Every length is written in millimetres with format "0.##", which keeps at most two decimals
  ' and drops trailing zeros. For example, 30 becomes "30" and 12.5 becomes "12.5". SetXMLValues
  ' reads the same values back as millimetres.
  strb.Append(XML.ValueString("JointDisalignmentX", _JointDisalignmentX.Value(Linear.mm).ToString("0.##")))
  strb.Append(XML.ValueString("JointDisalignmentY", _JointDisalignmentY.Value(Linear.mm).ToString("0.##")))
  strb.Append(XML.ValueString("width", _width.Value(Linear.mm).ToString("0.##")))
  strb.Append(XML.ValueString("length", _length.Value(Linear.mm).ToString("0.##")))
  strb.Append(XML.ValueString("hight", _hight.Value(Linear.mm).ToString("0.##")))
  ' The enum member name is written as text. The loop in SetXMLValues matches it back against
  ' ToString of each member.
  strb.Append(XML.ValueString("FireResistanceType", _FireResistance.ToString))

  ' Each passage becomes one element with two attributes, "Length" and "checked". SetXMLValues
  ' reads these same attribute names from VTypLeftPassage and VTypRightPassage.
  strb.Append(XML.ValueString("VTypLeftPassage", {"Length", _VTypLeftLength.Value(Linear.mm).ToString("0.##"), "checked", _VTypLeftChecked.ToString}))
  strb.Append(XML.ValueString("VTypRightPassage", {"Length", _VTypRightLength.Value(Linear.mm).ToString("0.##"), "checked", _VTypRightChecked.ToString}))

  strb.Append(XML.ValueString("VTypOverallChecked", _VTypOverallChecked.ToString))

  strb.Append(XML.ValueString("StartPointY", _startPointY.Value(Linear.mm).ToString("0.##")))
  strb.Append(XML.ValueString("StartPointX", _startPointX.Value(Linear.mm).ToString("0.##")))

  strb.Append(XML.ValueString("generalReinfDiameter", _generalReinfDiameter.Value(Linear.mm).ToString("0.##")))
  ' Booleans are written with Boolean.ToString, giving "True" or "False".
  strb.Append(XML.ValueString("generalReinfChecked", _generalReinfChecked.ToString()))

  strb.Append("</UnitJoint>")
  Return strb.ToString()
End Function

Sub SetXMLValues(xmlNode As System.Xml.XmlNode) Implements IDataXMLValues.SetXMLValues
  ' The method expects the parent node and looks for a UnitJoint child, not the UnitJoint element
  ' itself. If the argument is Nothing or has no such child, every field keeps its current value.
  Dim node As System.Xml.XmlNode = If(xmlNode IsNot Nothing, xmlNode.SelectSingleNode("UnitJoint"), Nothing)
  If xmlNode IsNot Nothing AndAlso node IsNot Nothing Then

    ' The fields are assigned directly rather than through the properties. This skips the change
    ' checks and raises no PropertyChanged while loading. The third argument is the value used
    ' when the entry is absent.
    _length.Value(Linear.mm) = XML.GetAttributes(node.SelectSingleNode("length"), "value", 2000.0)
    _hight.Value(Linear.mm) = XML.GetAttributes(node.SelectSingleNode("hight"), "value", 200.0)
    _width.Value(Linear.mm) = XML.GetAttributes(node.SelectSingleNode("width"), "value", 30.0)
    _JointDisalignmentX.Value(Linear.mm) = XML.GetAttributes(node.SelectSingleNode("JointDisalignmentX"), "value", 0.0)
    _JointDisalignmentY.Value(Linear.mm) = XML.GetAttributes(node.SelectSingleNode("JointDisalignmentY"), "value", 0.0)


    ' A missing element reads as F120. Otherwise only an exact, case-sensitive match on the member
    ' name changes the value; any other text keeps the value set before loading.
    Dim ft As String = XML.GetAttributes(Of String)(node.SelectSingleNode("FireResistanceType"), "value", FireResistanceType.F120.ToString())
    For Each fth As FireResistanceType In [Enum].GetValues(GetType(FireResistanceType))
      If ft = fth.ToString Then
        _FireResistance = fth
      End If
    Next

    ' These booleans fall back to False, so both passages load as unchecked when no passage
    ' element exists.
    _VTypLeftChecked = XML.GetAttributes(node.SelectSingleNode("VTypLeftPassage"), "checked", False)
    _VTypLeftLength.Value(Linear.mm) = XML.GetAttributes(node.SelectSingleNode("VTypLeftPassage"), "Length", 0.0)

    _VTypRightChecked = XML.GetAttributes(node.SelectSingleNode("VTypRightPassage"), "checked", False)
    _VTypRightLength.Value(Linear.mm) = XML.GetAttributes(node.SelectSingleNode("VTypRightPassage"), "Length", 0.0)

    _VTypOverallChecked = XML.GetAttributes(node.SelectSingleNode("VTypOverallChecked"), "value", False)

    ' Start point coordinates fall back to 0 mm. They are read in the reverse order of writing,
    ' which is harmless because each lookup is by element name.
    _startPointY.Value(Linear.mm) = XML.GetAttributes(node.SelectSingleNode("StartPointY"), "value", 0.0)
    _startPointX.Value(Linear.mm) = XML.GetAttributes(node.SelectSingleNode("StartPointX"), "value", 0.0)

    _generalReinfChecked = XML.GetAttributes(node.SelectSingleNode("generalReinfChecked"), "value", False)
    ' The diameter falls back to 8.0 mm, the same value as the field initializer.
    _generalReinfDiameter.Value(Linear.mm) = XML.GetAttributes(node.SelectSingleNode("generalReinfDiameter"), "value", 8.0)
  End If
End Sub

#End Region

End Class
