' Holds a start and an end length measurement plus a text string, and raises PropertyChanged when
' a setter changes one of them. It also writes these three values to a ThornPassage XML element
' and reads them back. Callers read and write the lengths in any unit they choose, but the XML
' always holds millimetres.
Imports System.Text
Imports System.Xml
Imports SellaVia
Imports SellaVia.Common
Imports SellaVia.Data
Imports SellaVia.Measurement

<Serializable>
Public Class ThornPassages
    Implements SellaVia.Common.IModel
    Implements IDataXMLValues

    Private _StartPoint As Measurement.Linear = MeasurementBase(Of Linear, MeasurementUnit(Of Linear)).Create()
    Private _EndPoint As Measurement.Linear = MeasurementBase(Of Linear, MeasurementUnit(Of Linear)).Create()
    Private _th_string As String = ""

    Public Event PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    Protected Sub OnPropertyChanged(ByVal info As String)
        ' The event name is qualified with the runtime type, e.g. "ThornPassages.StartPoint", so
        ' listeners must match that form.
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(String.Format("{0}.{1}", Me.GetType.Name, info)))
    End Sub
    Public Sub New()

    End Sub
    ''' <summary>
    ''' The given measurements replace the defaults created by the field initializers.
    ''' </summary>
    Public Sub New(startPoint As Measurement.Linear, endPoint As Measurement.Linear)
        _StartPoint = startPoint
        _EndPoint = endPoint
    End Sub

    Default Public Property StartPoint(ByVal unit As MeasurementUnit(Of Linear)) As Double
        Get
            Return _StartPoint(unit)

        End Get
        Set(value As Double)
            ' The comparison is made in the caller's unit, so assigning the current value raises
            ' no event.
            If _StartPoint(unit) <> value Then
                _StartPoint(unit) = value
                OnPropertyChanged("StartPoint")
            End If
        End Set
    End Property

    Public Property EndPoint(ByVal unit As MeasurementUnit(Of Linear)) As Double
        Get
            Return _EndPoint(unit)

        End Get
        Set(value As Double)
            If _EndPoint(unit) <> value Then
                _EndPoint(unit) = value
                OnPropertyChanged("EndPoint")
            End If
        End Set
    End Property
    Public Property th_string As String
        Get
            Return _th_string
        End Get
        Set(value As String)
            If _th_string <> value Then
                _th_string = value
                OnPropertyChanged("th_string")
            End If
        End Set
    End Property
    Public Function GetXMLValues() As String Implements IDataXMLValues.GetXMLValues
        Dim sb As New StringBuilder
        sb.Append("<ThornPassage>")
        ' "0.##" keeps at most two decimals, so 12.3456 mm is written as 12.35.
        sb.Append(XML.ValueString("_EndPoint", _EndPoint(Linear.mm).ToString("0.##")))
        sb.Append(XML.ValueString("_StartPoint", _StartPoint(Linear.mm).ToString("0.##")))
        sb.Append(XML.ValueString("_th_string", _th_string.ToString))
        sb.Append("</ThornPassage>")
        Return sb.ToString

    End Function


    Public Sub SetXMLValues(xmlNode As XmlNode) Implements IDataXMLValues.SetXMLValues
        ' Expects the parent of the ThornPassage element, not the element itself. If either is
        ' absent, nothing changes.
        Dim node As XmlNode = If(xmlNode IsNot Nothing, xmlNode.SelectSingleNode("ThornPassage"), Nothing)
        If xmlNode IsNot Nothing AndAlso node IsNot Nothing Then
            ' Assigns the fields directly, bypassing the setters, so loading raises no
            ' PropertyChanged. The defaults passed are 0 for the end point and 100 for the start
            ' point.
            _EndPoint(Linear.mm) = XML.GetAttributes(Of Double)(node.SelectSingleNode("_EndPoint"), "value", 0)
            _StartPoint(Linear.mm) = XML.GetAttributes(Of Double)(node.SelectSingleNode("_StartPoint"), "value", 100)
            _th_string = XML.GetAttributes(Of String)(node.SelectSingleNode("_th_string"), "value", "")
        End If
    End Sub
End Class
