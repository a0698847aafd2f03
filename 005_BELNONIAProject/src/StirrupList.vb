' Keeps an ordered list of stirrups and makes it one observable, serialisable and browsable unit.
' Add, Clear and RemoveAt keep a PropertyChanged subscription on each contained stirrup in step
' with the list. A change inside any stirrup therefore reaches the list's listeners alongside the
' list's own Add, Clear and RemoveAt notifications. GetXMLValues wraps each stirrup's XML in a
' StirrupList element, SetXMLValues rebuilds Stirrup objects from it, and GetProperties lists the
' count plus one entry per stirrup.
Option Strict On
Option Explicit On

Imports SellaVia.Measurement

''' <summary>
''' Eine Liste mit Bügeln in der Bewehrung. 
''' </summary>
<Serializable> _
Public Class StirrupList
  Inherits CustomTypeDescriptor
  Implements SellaVia.Data.IDataXMLValues, SellaVia.Common.IModel, BELNONIA.Interfaces.IStirrupList

#Region "Storage"

  Dim _List As List(Of BELNONIA.Interfaces.IStirrup) = New List(Of BELNONIA.Interfaces.IStirrup)

#End Region

#Region "Events"

  Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

  Protected Sub OnPropertyChanged(info As String)
    RaiseEvent PropertyChanged(Me, New ComponentModel.PropertyChangedEventArgs(String.Format("{0}.{1}", Me.GetType().Name, info)))
  End Sub

  Protected Sub OnPropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
    RaiseEvent PropertyChanged(sender, e)
  End Sub

  ''' <summary>
  ''' Forwards sender and arguments as they are, so listeners see e.g. Stirrup.Diameter with the
  ''' stirrup as sender, not a StirrupList name.
  ''' </summary>
  Protected Sub Stirrup_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
    'Ich schreibe einen neuen Eventhandler weil ich nichts ändern will und ich weiß, 
    'das die Klasse Stirrup das Interface InotifyPropertyChanged kennt. 
    OnPropertyChanged(sender, e)
  End Sub

#End Region

#Region "Interfaces Implementation"

  Public ReadOnly Property Count As Integer Implements Interfaces.IStirrupList.Count
    Get
      Return _List.Count
    End Get
  End Property

  Default Public ReadOnly Property Item(index As Integer) As Interfaces.IStirrup Implements Interfaces.IStirrupList.Item
    Get
      Return _List(index)
    End Get
  End Property

  Public Sub Add(newStirrup As Interfaces.IStirrup) Implements Interfaces.IStirrupList.Add
    _List.Add(newStirrup)
    ' Items must implement INotifyPropertyChanged; otherwise DirectCast throws
    ' InvalidCastException after the item has already been appended.
    AddHandler DirectCast(newStirrup, System.ComponentModel.INotifyPropertyChanged).PropertyChanged, AddressOf Me.Stirrup_PropertyChanged
    OnPropertyChanged("Add")
  End Sub

  Public Sub Clear() Implements Interfaces.IStirrupList.Clear
    ' Handlers are detached before clearing so dropped stirrups no longer notify this list.
    For i As Integer = 0 To _List.Count - 1
      RemoveHandler DirectCast(_List(i), System.ComponentModel.INotifyPropertyChanged).PropertyChanged, AddressOf Me.Stirrup_PropertyChanged
    Next
    _List.Clear()
    OnPropertyChanged("Clear")
  End Sub

  Public Sub RemoveAt(index As Integer) Implements Interfaces.IStirrupList.RemoveAt
    ' The handler is detached while the index still points at the item; an out-of-range index
    ' throws from the List indexer before anything changes.
    RemoveHandler DirectCast(_List(index), System.ComponentModel.INotifyPropertyChanged).PropertyChanged, AddressOf Me.Stirrup_PropertyChanged
    _List.RemoveAt(index)
    OnPropertyChanged("RemoveAt")
  End Sub

  ''' <summary>
  ''' Klont die Bügelliste, indem jeder Bügel kopiert wird.
  ''' </summary>
  Public Function Clone() As BELNONIA.Interfaces.IStirrupList Implements Interfaces.IStirrupList.Clone
    'Initialisieren
    Dim myReturnValue As New StirrupList

    'Kopieren
    For i As Integer = 0 To _List.Count - 1
      Dim mySource As BELNONIA.Interfaces.IStirrup = _List(i)
      ' Each copy is a new Stirrup whatever the source type, with every value passed through
      ' millimetres. Add subscribes the copy, so the clone forwards changes of its own stirrups
      ' and shares no stirrup objects with this list.
      Dim myCopy As New Stirrup
      myCopy.Diameter(Linear.mm) = mySource.Diameter(Linear.mm)
      myCopy.AxleBase(Linear.mm) = mySource.AxleBase(Linear.mm)
      myCopy.OverallLength(Linear.mm) = mySource.OverallLength(Linear.mm)
      myCopy.StirrupForm = mySource.StirrupForm
      myCopy.LengtOfFace(Linear.mm) = mySource.LengtOfFace(Linear.mm)
      myCopy.AnchorageLength(Linear.mm) = mySource.AnchorageLength(Linear.mm)
      myCopy.HookLength(Linear.mm) = mySource.HookLength(Linear.mm)
      myReturnValue.Add(myCopy)
    Next

    Return myReturnValue
  End Function

#End Region

#Region "DataXMLValues"

  ''' <summary>
  '''  Erstellt nen XML String aus den Bügeln. 
  ''' </summary>
  Public Function GetXMLValues() As String Implements SellaVia.Data.IDataXMLValues.GetXMLValues
    Dim lString As New System.Text.StringBuilder

    'Anfang
    lString.Append("<StirrupList>")

    'Mittelteil
    For i As Integer = 0 To _List.Count - 1
      ' Each item must also implement IDataXMLValues and contributes its own Stirrup element in
      ' list order.
      lString.Append(DirectCast(_List(i), SellaVia.Data.IDataXMLValues).GetXMLValues)
    Next

    'Ende
    lString.Append("</StirrupList>")

    'Rückgabe
    Return lString.ToString
  End Function

  ''' <summary>
  ''' Liest die Bügel aus einem XML Knoten 
  ''' </summary>
  Public Sub SetXMLValues(xmlNode As Xml.XmlNode) Implements SellaVia.Data.IDataXMLValues.SetXMLValues
    If xmlNode Is Nothing Then Return
    ' The node passed in must be the parent of the StirrupList element, not the element itself.
    Dim myStirrupListNode As Xml.XmlNode = xmlNode.SelectSingleNode("StirrupList")
    If myStirrupListNode Is Nothing Then Return

    ' Stirrups are appended to any already held, and no list-level PropertyChanged is raised.
    ' Every child node adds one Stirrup; a child that is not a Stirrup element keeps its
    ' constructor values.
    For i As Integer = 0 To myStirrupListNode.ChildNodes.Count - 1
      Dim newStirrup As New Stirrup
      newStirrup.SetXMLValues(myStirrupListNode.ChildNodes(i))
      AddHandler newStirrup.PropertyChanged, AddressOf Me.Stirrup_PropertyChanged
      _List.Add(newStirrup)
    Next

  End Sub


#End Region

#Region "GetProperties"

  Public Overrides Function GetProperties(attributes() As Attribute) As System.ComponentModel.PropertyDescriptorCollection
    Dim myPDC As New System.ComponentModel.PropertyDescriptorCollection(Nothing)

    ' Rebuilt on every call, so after Add or RemoveAt the next query lists one Item descriptor per
    ' index 0 to Count - 1.
    myPDC.Add(New CountStirrupListPropertyDescriptor())
    For i As Integer = 0 To Me.Count - 1
      myPDC.Add(New ItemStirrupListPropertyDescriptor(i))
    Next

    Return myPDC
  End Function

#End Region

End Class
