' Groups a list of linear loads and a list of point loads and saves and loads both inside one
' Loads element. Every change notification from either list is relayed through this class's own
' PropertyChanged, with the original sender and arguments intact.
Imports System.ComponentModel
Imports SellaVia.Data
Imports System.Xml
Imports System.Text
Imports SellaVia.Common

<Serializable>
Public Class Loads
implements IModel, IDataXMLValues

#Region "Properties"
''' <summary>
''' Both lists are created once with the instance and are not replaced anywhere here, so the
''' subscriptions made in the constructor stay attached.
''' </summary>
Private _LinearLoadList As New LinearLoadList

Private _PointLoadList As New PointLoadList

Public ReadOnly Property IndividualLoadList As PointLoadList
    Get
        Return _PointLoadList
    End Get
End Property

Public ReadOnly Property LinearLoadList As LinearLoadList
    Get
        Return _LinearLoadList
    End Get
End Property
#End Region

#Region "XML"

Public Function GetXMLValues() As String Implements IDataXMLValues.GetXMLValues
    Dim result As New StringBuilder
    result.Append("<Loads>")
    result.Append(_LinearLoadList.GetXMLValues)
    result.Append(_PointLoadList.GetXMLValues)
    result.Append("</Loads>")
    Return result.ToString
End Function

Public Sub SetXMLValues(xmlNode As XmlNode) Implements IDataXMLValues.SetXMLValues
    If xmlNode Is Nothing Then Exit Sub
    Dim nodeLoadList = xmlNode.SelectSingleNode("Loads")
    If nodeLoadList Is Nothing Then Exit Sub

    ' Both lists receive the Loads node itself; a missing Loads child leaves both lists as they
    ' are.
    _LinearLoadList.SetXMLValues(nodeLoadList)
    _PointLoadList.SetXMLValues(nodeLoadList)
End Sub
#End Region

#Region "INotifyPropertyChanged"
Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
#End Region

#Region "Constructor"
Sub New()
    'Übertragen der Datenänderung an die Buttons
    AddHandler CType(Me._LinearLoadList, INotifyPropertyChanged).PropertyChanged, New PropertyChangedEventHandler(AddressOf Loads_PropertyChanged)
    AddHandler CType(Me._PointLoadList, INotifyPropertyChanged).PropertyChanged, New PropertyChangedEventHandler(AddressOf Loads_PropertyChanged)
End Sub
#End Region

#Region "OnProperty"
Private Sub Loads_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
    OnPropertyChanged(sender, e)
End Sub

Protected Sub OnPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
    RaiseEvent PropertyChanged(sender, e)
End Sub
#End Region
End Class
