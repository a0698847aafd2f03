' Holds one reinforcement layer as a count, a bar diameter and a name, and notifies listeners
' through PropertyChanged when any of them changes through its properties. GetXMLValues writes all
' three as attributes of a single Position entry. SetXMLValues reads them back from the attributes
' of the node it is given.
Option Strict On
Option Explicit On

Imports SellaVia.Measurement

''' <summary>
''' Beschreibt eine Bewehrungslage. Das kann eine Bügelposition sein, oder eine einfache Längsstablage
''' </summary>
<Serializable> _
Public Class ReinforcementPosition
  Implements SellaVia.Data.IDataXMLValues, SellaVia.Common.IModel

#Region "Storage"

  ''' <summary>
  ''' A new layer starts as 2 bars of 6 mm named ASX1 until XML is loaded.
  ''' </summary>
  Dim _NumberOfItems As Integer = 2
  Dim _diameter As SellaVia.Measurement.Linear = SellaVia.Measurement.Linear.Create(6, SellaVia.Measurement.Linear.mm)
  Dim _PositionName As String = "ASX1"

  Public Property NumberOfItems As Integer
    Get
      Return _NumberOfItems
    End Get
    Set(value As Integer)
      If _NumberOfItems <> value Then
        _NumberOfItems = value
        OnPropertyChanged("NumberOfItems")
      End If
    End Set
  End Property

  Default Public Property Diameter(ByVal unit As SellaVia.Measurement.MeasurementUnit(Of SellaVia.Measurement.Linear)) As Double
    Get
      Return _diameter.Value(unit)
    End Get
    Set(ByVal value As Double)
      ' Changes of 0.001 or less, measured in the caller's unit, are ignored and raise no event;
      ' e.g. with 6 mm stored, setting 6.0005 in mm leaves 6.
      If Math.Abs(_diameter.Value(unit) - value) > 0.001 Then
        _diameter.Value(unit) = value
        OnPropertyChanged("Diameter")
      End If
    End Set
  End Property

  Public Property PositionName As String
    Get
      Return _PositionName
    End Get
    Set(value As String)
      If _PositionName <> value Then
        _PositionName = value
        OnPropertyChanged("PositionName")
      End If
    End Set
  End Property

#End Region

#Region "DataXMLValues"

  Public Function GetXMLValues() As String Implements SellaVia.Data.IDataXMLValues.GetXMLValues
    Dim lString As New System.Text.StringBuilder

    ' Count and diameter use the format 0.##, so at most two decimals are written; a 6 mm diameter
    ' appears as 6 and 6.5 mm as 6.5.
    lString.Append(SellaVia.XML.ValueString("Position", {"name", _PositionName.ToString, "value", _NumberOfItems.ToString("0.##"), "diameter", _diameter.Value(SellaVia.Measurement.Linear.mm).ToString("0.##")}))

    Return lString.ToString
  End Function

  Public Sub SetXMLValues(xmlNode As Xml.XmlNode) Implements SellaVia.Data.IDataXMLValues.SetXMLValues
    If xmlNode Is Nothing Then Return
    If xmlNode Is Nothing Then Return

    ' Attributes are read from the node itself, so the caller must pass the Position element;
    ' missing ones fall back to 0, 0 and keiner, and fields are set directly, so loading raises no
    ' PropertyChanged.
    _diameter.Value(SellaVia.Measurement.Linear.mm) = SellaVia.XML.GetAttributes(Of Double)(xmlNode, "diameter", 0)
    _NumberOfItems = SellaVia.XML.GetAttributes(Of Integer)(xmlNode, "value", 0)
    _PositionName = SellaVia.XML.GetAttributes(Of String)(xmlNode, "name", "keiner")

  End Sub


#End Region

#Region "IMODEL"

  Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged


  Protected Sub OnPropertyChanged(info As String)
    ' The name is prefixed with the runtime type name, so changing NumberOfItems reports
    ' ReinforcementPosition.NumberOfItems.
    RaiseEvent PropertyChanged(Me, New ComponentModel.PropertyChangedEventArgs(String.Format("{0}.{1}", Me.GetType().Name, info)))
  End Sub

  ''' <summary>
  ''' Re-raises an event unchanged, keeping its original sender and property name.
  ''' </summary>
  Protected Sub OnPropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
    RaiseEvent PropertyChanged(sender, e)
  End Sub

#End Region

End Class
