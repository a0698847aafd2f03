''' <summary>
''' Describes a load spread between a start and an end position, with its own intensity at each end,
''' stored as SellaVia measurements so callers can use any unit. Each setter raises PropertyChanged
''' only on a real change, with names such as "LinearLoad.LoadStart", and LinearLoadList forwards
''' these to its own listeners. GetXMLValues and SetXMLValues save and restore all four values in mm
''' and kN/m, and CompareTo orders loads by start position.
''' </summary>
<Serializable>
Public Class LinearLoad
    Implements IComparable(Of LinearLoad)
    Implements SellaVia.Common.IModel
    Implements SellaVia.Data.IDataXMLValues

#Region " Private Variables "
    Private _LoadStart As SellaVia.Measurement.Linear = SellaVia.Measurement.Linear.Create
    Private _LoadEnd As SellaVia.Measurement.Linear = SellaVia.Measurement.Linear.Create
    Private _LoadAtStart As SellaVia.Measurement.Lineload = SellaVia.Measurement.Lineload.Create
    Private _LoadAtEnd As SellaVia.Measurement.Lineload = SellaVia.Measurement.Lineload.Create
#End Region
#Region " Public Properties "

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements SellaVia.Common.IModel.PropertyChanged

    '   Lineload
    Public Property LoadAtStart(ByVal unit As SellaVia.Measurement.MeasurementUnit(Of SellaVia.Measurement.Lineload)) As Double
        Get
            Return _LoadAtStart.Value(unit)
        End Get
        Set(ByVal value As Double)
            ' The check runs on the value in the unit the caller passed, so writing back the value
            ' just read raises nothing.
            If _LoadAtStart.Value(unit) <> value Then
                _LoadAtStart.Value(unit) = value
                OnPropertyChanged("LoadAtStart")
            End If
        End Set
    End Property
    ''' <summary>
    ''' LoadAtEnd is the default property, so load(unit) reads or writes the end intensity, not the
    ''' start one.
    ''' </summary>
    Default Public Property LoadAtEnd(ByVal unit As SellaVia.Measurement.MeasurementUnit(Of SellaVia.Measurement.Lineload)) As Double
        Get
            Return _LoadAtEnd.Value(unit)
        End Get
        Set(ByVal value As Double)
            If _LoadAtEnd.Value(unit) <> value Then
                _LoadAtEnd.Value(unit) = value
                OnPropertyChanged("LoadAtEnd")
            End If
        End Set
    End Property
    '   Linear
    Public Property LoadStart(ByVal unit As SellaVia.Measurement.MeasurementUnit(Of SellaVia.Measurement.Linear)) As Double
        Get
            Return _LoadStart.Value(unit)
        End Get
        Set(ByVal value As Double)
            If _LoadStart.Value(unit) <> value Then
                _LoadStart.Value(unit) = value
                OnPropertyChanged("LoadStart")
            End If
        End Set
    End Property
    Public Property LoadEnd(ByVal unit As SellaVia.Measurement.MeasurementUnit(Of SellaVia.Measurement.Linear)) As Double
        Get
            Return _LoadEnd.Value(unit)
        End Get
        Set(ByVal value As Double)
            If _LoadEnd.Value(unit) <> value Then
                _LoadEnd.Value(unit) = value
                OnPropertyChanged("LoadEnd")
            End If
        End Set
    End Property

#End Region

#Region " Save and Load structure values "
    Public Function GetXMLValues() As String Implements SellaVia.Data.IDataXMLValues.GetXMLValues
        Dim result As New Text.StringBuilder

        result.Append("<LinearLoad>")

        ' Intensities are written in kN/m with at most four decimals, so 2.34567 is saved as
        ' 2.3457; positions are written in mm with default formatting.
        result.Append(SellaVia.XML.ValueString("LoadAtStart", _LoadAtStart.Value(SellaVia.Measurement.Lineload.kN_m).ToString("0.####")))
        result.Append(SellaVia.XML.ValueString("LoadStart", _LoadStart.Value(SellaVia.Measurement.Linear.mm).ToString))
        result.Append(SellaVia.XML.ValueString("LoadAtEnd", _LoadAtEnd.Value(SellaVia.Measurement.Lineload.kN_m).ToString("0.####")))
        result.Append(SellaVia.XML.ValueString("LoadEnd", _LoadEnd.Value(SellaVia.Measurement.Linear.mm).ToString))

        result.Append("</LinearLoad>")

        Return result.ToString
    End Function

    Public Sub SetXMLValues(ByVal xmlNode As System.Xml.XmlNode) Implements SellaVia.Data.IDataXMLValues.SetXMLValues
        If Not (xmlNode Is Nothing) Then
            ' Values are found by element name, so the order of reading need not match the order
            ' GetXMLValues writes them in. The fields are set directly, so loading raises no
            ' PropertyChanged, and a Nothing node leaves all four values unchanged.
            _LoadStart.Value(SellaVia.Measurement.Linear.mm) = SellaVia.XML.GetAttributes(of Double)(xmlNode.SelectSingleNode("LoadStart"), "value", 1000)
            _LoadAtStart.Value(SellaVia.Measurement.Lineload.kN_m) = SellaVia.XML.GetAttributes(of Double)(xmlNode.SelectSingleNode("LoadAtStart"), "value", 10)
            _LoadEnd.Value(SellaVia.Measurement.Linear.mm) = SellaVia.XML.GetAttributes(of Double)(xmlNode.SelectSingleNode("LoadEnd"), "value", 1000)
            _LoadAtEnd.Value(SellaVia.Measurement.Lineload.kN_m) = SellaVia.XML.GetAttributes(of Double)(xmlNode.SelectSingleNode("LoadAtEnd"), "value", 10)
        End If
    End Sub

#End Region

#Region " Construction "
    Public Sub New()
        ' All four values start at zero and are set on the fields, so construction raises no
        ' event.
        _LoadStart.Value(SellaVia.Measurement.Linear.mm) = 0.0
        _LoadAtStart.Value(SellaVia.Measurement.Lineload.kN_m) = 0.0
        _LoadEnd.Value(SellaVia.Measurement.Linear.mm) = 0.0
        _LoadAtEnd.Value(SellaVia.Measurement.Lineload.kN_m) = 0.0
    End Sub
#End Region

#Region " Event functional "

    Protected Sub OnPropertyChanged(ByVal info As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(String.Format("{0}.{1}", Me.GetType().Name, info)))
    End Sub
#End Region

#Region " Sortable "
    Public Function CompareTo(ByVal other As LinearLoad) As Integer Implements System.IComparable(Of LinearLoad).CompareTo
        ' Only start positions in mm are compared, so two loads starting at the same point compare
        ' as 0 even if their ends or intensities differ; other must not be Nothing, since its
        ' property is read.
        Return _LoadStart.Value(SellaVia.Measurement.Linear.mm).CompareTo(other.LoadStart(SellaVia.Measurement.Linear.mm))
    End Function
#End Region

End Class
