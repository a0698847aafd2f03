''' <summary>
''' Models one point load as a position and a load magnitude, each held in a SellaVia measurement
''' object so callers read and write them in whatever unit they pass. Setters raise PropertyChanged
''' only when the value actually changes, with names such as "BELNONIAPointLoad.LoadPoint".
''' GetXMLValues and SetXMLValues save and restore both values in N and mm, and CompareTo orders
''' loads by position so lists of them can be sorted.
''' </summary>
<Serializable>
Public Class BELNONIAPointLoad
    Implements IComparable(Of BELNONIAPointLoad)
    Implements SellaVia.Common.IModel
    Implements SellaVia.Data.IDataXMLValues

#Region " Private Variables "
    Private _LoadPoint As SellaVia.Measurement.Linear = SellaVia.Measurement.Linear.Create
    Private _LoadAtPoint As SellaVia.Measurement.Pointload = SellaVia.Measurement.Pointload.Create
#End Region
#Region " Public Properties "

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements SellaVia.Common.IModel.PropertyChanged

    '   Load
    Default Public Property LoadAtPoint(ByVal unit As SellaVia.Measurement.MeasurementUnit(Of SellaVia.Measurement.Pointload)) As Double
        Get
            Return _LoadAtPoint.Value(unit)
        End Get
        Set(ByVal value As Double)
            If _LoadAtPoint.Value(unit) <> value Then
                _LoadAtPoint.Value(unit) = value
                OnPropertyChanged("LoadAtPoint")
            End If
        End Set
    End Property
    '   Linear
    Public Property LoadPoint(ByVal unit As SellaVia.Measurement.MeasurementUnit(Of SellaVia.Measurement.Linear)) As Double
        Get
            Return _LoadPoint.Value(unit)
        End Get
        Set(ByVal value As Double)
            If _LoadPoint.Value(unit) <> value Then
                _LoadPoint.Value(unit) = value
                OnPropertyChanged("LoadPoint")
            End If
        End Set
    End Property

#End Region

#Region " Save and Load structure values "
    Public Function GetXMLValues() As String Implements SellaVia.Data.IDataXMLValues.GetXMLValues
        Dim result As New Text.StringBuilder

        result.Append("<PointLoad>")

        ' The load is written in N with at most two decimals, so 12.3456 N is saved as 12.35 and
        ' the dropped digits do not come back on reload; the position is written in mm with
        ' default formatting.
        result.Append(SellaVia.XML.ValueString("LoadAtPoint", _LoadAtPoint.Value(SellaVia.Measurement.Pointload.N).ToString("0.##")))
        result.Append(SellaVia.XML.ValueString("LoadPoint", _LoadPoint.Value(SellaVia.Measurement.Linear.mm).ToString))

        result.Append("</PointLoad>")

        Return result.ToString
    End Function

    Public Sub SetXMLValues(ByVal xmlNode As System.Xml.XmlNode) Implements SellaVia.Data.IDataXMLValues.SetXMLValues
        If Not (xmlNode Is Nothing) Then
            ' Each value is read back from its child element in the same unit it was written in.
            ' The fields are set directly, so loading raises no PropertyChanged, and a Nothing
            ' node leaves both values unchanged.
            _LoadPoint.Value(SellaVia.Measurement.Linear.mm) = SellaVia.XML.GetAttributes(of Double)(xmlNode.SelectSingleNode("LoadPoint"), "value", 1000)
            _LoadAtPoint.Value(SellaVia.Measurement.Pointload.N) = SellaVia.XML.GetAttributes(of Double)(xmlNode.SelectSingleNode("LoadAtPoint"), "value", 10)
        End If
    End Sub

#End Region

#Region " Construction "
    Public Sub New()
        ' Both values start at zero and are set on the fields, so construction raises no event.
        _LoadPoint.Value(SellaVia.Measurement.Linear.mm) = 0.0
        _LoadAtPoint.Value(SellaVia.Measurement.Pointload.kN) = 0.0
    End Sub
#End Region

#Region " Event functional "

    Protected Sub OnPropertyChanged(ByVal info As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(String.Format("{0}.{1}", Me.GetType().Name, info)))
    End Sub
#End Region

#Region " Sortable "

    Public Function CompareTo(ByVal other As BELNONIAPointLoad) As Integer Implements System.IComparable(Of BELNONIAPointLoad).CompareTo
        ' Only positions in mm are compared, so two loads at the same point compare as 0 whatever
        ' their magnitudes; other must not be Nothing, since its property is read.
        Return _LoadPoint.Value(SellaVia.Measurement.Linear.mm).CompareTo(other.LoadPoint(SellaVia.Measurement.Linear.mm))
    End Function
#End Region

End Class
