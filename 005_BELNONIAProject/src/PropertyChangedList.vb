' A list of models that also acts as a single model: it re-raises every element's change event and
' raises its own event for each structural change. It reads and writes all its elements as one XML
' element. Handlers are attached whenever an element enters and removed before it leaves, so
' removed elements stop reporting. The New constraint on T lets SetXMLValues create one element
' per child node.
Imports System.ComponentModel
Imports System.Xml
Imports SellaVia
Imports SellaVia.Common
Imports SellaVia.Data

<Serializable()>
Public Class PropertyChangedList(Of T As {IModel, IDataXMLValues, New})
    Implements IModel, IDataXMLValues

#Region "Member variables"
    Private _List As New List(Of T)
    ''' <summary>
    ''' Serves both as the wrapper name when writing and as the child looked up when reading, so
    ''' both sides must use the same tag.
    ''' </summary>
    Private _XmlTag As String = "List"
#End Region

#Region "Public Events due to INotifyPropertyChanged Support"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements IModel.PropertyChanged
#End Region

#Region "Public Properties"
    Default Public ReadOnly Property Item(ByVal index As Integer) As T
        Get
            Return _List(index)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return _List.Count
        End Get
    End Property
#End Region

#Region "Public Constructors"
    Protected Sub New()
    End Sub

    ''' <summary>
    ''' An empty tag falls back to "List". The argument must not be Nothing, because its Length is
    ''' read.
    ''' </summary>
    Public Sub New(xmlTag As String)
        If xmlTag.Length > 0 Then
            _XmlTag = xmlTag
        Else
            _XmlTag = "List"
        End If
    End Sub
#End Region

#Region "Public Methods"
    Public Sub Clear()
        For i As Integer = 0 To _List.Count - 1
            RemoveHandler _List.Item(i).PropertyChanged, AddressOf ListElement_PropertyChanged
        Next
        _List.Clear()
        OnPropertyChanged("Clear")
    End Sub

    Public Sub Add(newElement As T)
        _List.Add(newElement)
        AddHandler newElement.PropertyChanged, AddressOf ListElement_PropertyChanged
        OnPropertyChanged("Add")
    End Sub

    Public Sub Insert(index As Integer, newElement As T)
        _List.Insert(index, newElement)
        AddHandler newElement.PropertyChanged, AddressOf ListElement_PropertyChanged
        OnPropertyChanged("Insert")
    End Sub

    Public Sub RemoveAt(index As Integer)
        ' Unhooked before removal, because afterwards the same index would address the next
        ' element.
        RemoveHandler _List.Item(index).PropertyChanged, AddressOf ListElement_PropertyChanged
        _List.RemoveAt(index)
        OnPropertyChanged("RemoveAt")
    End Sub
#End Region

#Region "Protected Methods"
    ''' <summary>
    ''' The runtime name of a generic type carries an arity suffix, so Add raises, for example,
    ''' "PropertyChangedList`1.Add".
    ''' </summary>
    Protected Sub OnPropertyChanged(info As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(String.Format("{0}.{1}", MyBase.GetType().Name, info)))
    End Sub

    Protected Sub OnPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(sender, e)
    End Sub

    Protected Sub ListElement_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        OnPropertyChanged(sender, e)
    End Sub
#End Region

#Region "Public Method IDataXMLValues"
    ''' <summary>
    ''' With tag "Spans" and two elements, the result is "&lt;Spans&gt;", then each element's output
    ''' in list order, then "&lt;/Spans&gt;". An empty list gives just the pair of tags.
    ''' </summary>
    Public Overridable Function GetXMLValues() As String Implements IDataXMLValues.GetXMLValues
        Dim locEl As T
        Dim strXML As String = String.Empty

        strXML &= String.Format("<{0}>", _XmlTag)
        For i As Integer = 0 To _List.Count - 1
            locEl = _List.Item(i)
            strXML &= locEl.GetXMLValues
        Next
        strXML &= String.Format("</{0}>", _XmlTag)
        Return strXML
    End Function

    Public Overridable Sub SetXMLValues(ByVal xmlNode As XmlNode) Implements IDataXMLValues.SetXMLValues
        ' Clear always runs first, raising a "Clear" event and unhooking old elements, even when
        ' the node is Nothing or lacks the tag. Elements loaded afterwards raise no Add events.
        Clear()
        If xmlNode Is Nothing Then Return
        Dim nodeList As XmlNode = xmlNode.SelectSingleNode(_XmlTag)
        If nodeList Is Nothing Then Return

        ' Every child node, of whatever kind, becomes a new element that reads itself from that
        ' child.
        For i As Integer = 0 To nodeList.ChildNodes.Count - 1
            Dim el As New T
            el.SetXMLValues(nodeList.ChildNodes.Item(i))
            _List.Add(el)
            AddHandler el.PropertyChanged, AddressOf ListElement_PropertyChanged
        Next
    End Sub
#End Region
End Class
