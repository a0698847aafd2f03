' Keeps ordered collections of point loads and linear loads that relay change notifications and
' save to XML. Each list subscribes to the PropertyChanged event of every item it takes in,
' through Add, the list constructor or SetXMLValues, and unsubscribes in RemoveAt and Clear, so an
' edit to an item reaches the list's listeners with that item as sender. Add, RemoveAt and Clear
' raise their own event, named like "PointLoadList.Add", while Sort and SetXMLValues raise none.
' GetXMLValues wraps each item's XML in a list element, and SetXMLValues reads that element back,
' appending one new item per child node.
Imports System.Text


<Serializable>
Public Class PointLoadList
    Implements SellaVia.Data.IDataXMLValues
    Implements SellaVia.Common.IModel
    Implements ICloneable

#Region " Private Variables "
    Private _List As List(Of BELNONIAPointLoad) = New List(Of BELNONIAPointLoad)
#End Region
#Region " Public Properties "
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements SellaVia.Common.IModel.PropertyChanged

    ''' <summary>
    ''' Throws when the index is outside 0 to Count - 1, as the underlying List does.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal index As Integer) As BELNONIAPointLoad
        Get
            Return _List(index)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return _List.Count
        End Get
    End Property

    Public Sub Clear()
        ' Each item is unhooked before the list drops it, so removed loads stop forwarding their
        ' edits here; a fresh delegate still removes the handler because delegates to the same
        ' method on the same instance compare equal.
        For i = 0 To _List.Count - 1
            RemoveHandler _List(i).PropertyChanged, New System.ComponentModel.PropertyChangedEventHandler(AddressOf PointLoads_PropertyChanged)
        Next

        _List.Clear()

        OnPropertyChanged("Clear")
    End Sub

    Public Sub Add(ByVal newBearingPart As BELNONIAPointLoad)
        _List.Add(newBearingPart)
        AddHandler newBearingPart.PropertyChanged, New System.ComponentModel.PropertyChangedEventHandler(AddressOf PointLoads_PropertyChanged)

        OnPropertyChanged("Add")
    End Sub

    Public Sub RemoveAt(ByVal index As Integer)
        RemoveHandler _List(index).PropertyChanged, New System.ComponentModel.PropertyChangedEventHandler(AddressOf PointLoads_PropertyChanged)

        _List.RemoveAt(index)

        OnPropertyChanged("RemoveAt")
    End Sub

    Public Sub Sort()
        ' Orders by LoadPoint in mm through BELNONIAPointLoad.CompareTo. No change event is raised,
        ' and List.Sort does not keep the order of loads at equal positions.
        _List.Sort()
    End Sub

    Public Function GetXMLValues() As String Implements SellaVia.Data.IDataXMLValues.GetXMLValues
        Dim result As New StringBuilder

        ' This tag must be spelled exactly as the name SetXMLValues selects, or saved lists will
        ' not reload.
        result.Append("<PointlLoadList>")
        For i = 0 To _List.Count - 1
            result.Append(_List(i).GetXMLValues)
        Next
        result.Append("</PointlLoadList>")

        Return result.ToString
    End Function

    Public Sub SetXMLValues(ByVal xmlNode As System.Xml.XmlNode) Implements SellaVia.Data.IDataXMLValues.SetXMLValues
        ' The given node must contain a PointlLoadList child; without one, xmlParent is Nothing
        ' and the loop throws. Existing items are kept, the loaded ones are appended after them,
        ' and no Add event is raised.
        Dim xmlParent As System.Xml.XmlNode = xmlNode.SelectSingleNode("PointlLoadList")

        For i = 0 To xmlParent.ChildNodes.Count - 1
            Dim newBearingPart As New BELNONIAPointLoad

            newBearingPart.SetXMLValues(xmlParent.ChildNodes(i))
            AddHandler newBearingPart.PropertyChanged, New System.ComponentModel.PropertyChangedEventHandler(AddressOf PointLoads_PropertyChanged)

            _List.Add(newBearingPart)
        Next

    End Sub

    Protected Sub OnPropertyChanged(ByVal info As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(String.Format("{0}.{1}", Me.GetType().Name, info)))
    End Sub

    Protected Sub OnPropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' Forwards an item's event unchanged, so the sender is the load itself and the name reads
        ' like "BELNONIAPointLoad.LoadPoint".
        RaiseEvent PropertyChanged(sender, e)
    End Sub

    Protected Sub PointLoads_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        OnPropertyChanged(sender, e)
    End Sub

#End Region

    Public Function Clone() As Object Implements ICloneable.Clone
        ' Builds new loads by copying the position in mm and the load in N at full precision. Each
        ' new load has no subscribers while its setters run, and the Add events go to the new
        ' list, which has no listeners yet.
        Dim returnList As New PointLoadList

        For i = 0 To _List.Count - 1
            Dim newPointLoad As New BELNONIAPointLoad

            newPointLoad.LoadPoint(SellaVia.Measurement.Linear.mm) = _List(i).LoadPoint(SellaVia.Measurement.Linear.mm)
            newPointLoad.LoadAtPoint(SellaVia.Measurement.Pointload.N) = _List(i).LoadAtPoint(SellaVia.Measurement.Pointload.N)

            returnList.Add(newPointLoad)
        Next

        Return returnList
    End Function

#Region " Constructor "
    Public Sub New(ByVal list As List(Of BELNONIAPointLoad))
        ' The items themselves are shared with the caller's list, so an edit made through either
        ' list reaches both; only the list object is new. A Nothing argument makes AddRange throw.
        _List.AddRange(list)
        For i = 0 To _List.Count - 1
            AddHandler _List(i).PropertyChanged, New System.ComponentModel.PropertyChangedEventHandler(AddressOf PointLoads_PropertyChanged)
        Next
    End Sub
    Public Sub New()

    End Sub
#End Region

End Class

<Serializable>
Public Class LinearLoadList
    Implements SellaVia.Data.IDataXMLValues
    Implements SellaVia.Common.IModel
    Implements ICloneable

#Region " Private Variables "
    Private _List As List(Of LinearLoad) = New List(Of LinearLoad)
#End Region
#Region " Public Properties "
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements SellaVia.Common.IModel.PropertyChanged

    Default Public ReadOnly Property Item(ByVal index As Integer) As LinearLoad
        Get
            ' Returns Nothing for an index at or past Count, but a negative index still throws.
            ' With Count 3, index 3 gives Nothing, while index -1 passes the test and then fails
            ' in the List.
            If _List.Count > index Then
                Return _List(index)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return _List.Count
        End Get
    End Property

    Public Sub Clear()
        For i = 0 To _List.Count - 1
            RemoveHandler _List(i).PropertyChanged, New System.ComponentModel.PropertyChangedEventHandler(AddressOf LineLoads_PropertyChanged)
        Next

        _List.Clear()

        OnPropertyChanged("Clear")
    End Sub

    Public Sub Add(ByVal newBearingPart As LinearLoad)
        _List.Add(newBearingPart)
        AddHandler newBearingPart.PropertyChanged, New System.ComponentModel.PropertyChangedEventHandler(AddressOf LineLoads_PropertyChanged)

        OnPropertyChanged("Add")
    End Sub

    Public Sub RemoveAt(ByVal index As Integer)
        RemoveHandler _List(index).PropertyChanged, New System.ComponentModel.PropertyChangedEventHandler(AddressOf LineLoads_PropertyChanged)

        _List.RemoveAt(index)

        OnPropertyChanged("RemoveAt")
    End Sub

    Public Function GetXMLValues() As String Implements SellaVia.Data.IDataXMLValues.GetXMLValues
        Dim result As New StringBuilder

        result.Append("<LinearLoadList>")
        For i = 0 To _List.Count - 1
            result.Append(_List(i).GetXMLValues)
        Next
        result.Append("</LinearLoadList>")

        Return result.ToString
    End Function

    Public Sub SetXMLValues(ByVal xmlNode As System.Xml.XmlNode) Implements SellaVia.Data.IDataXMLValues.SetXMLValues
        ' The same rules apply as in PointLoadList.SetXMLValues: a LinearLoadList child is
        ' required, and the loaded items are appended without an Add event.
        Dim xmlParent As System.Xml.XmlNode = xmlNode.SelectSingleNode("LinearLoadList")

        For i = 0 To xmlParent.ChildNodes.Count - 1
            Dim newBearingPart As New LinearLoad

            newBearingPart.SetXMLValues(xmlParent.ChildNodes(i))
            AddHandler newBearingPart.PropertyChanged, New System.ComponentModel.PropertyChangedEventHandler(AddressOf LineLoads_PropertyChanged)

            _List.Add(newBearingPart)
        Next

    End Sub

    Protected Sub OnPropertyChanged(ByVal info As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(String.Format("{0}.{1}", Me.GetType().Name, info)))
    End Sub

    Protected Sub OnPropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(sender, e)
    End Sub

    Protected Sub LineLoads_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        OnPropertyChanged(sender, e)
    End Sub

#End Region

    Public Sub Sort()
        ' Orders the loads by LoadStart in mm through LinearLoad.CompareTo and raises no change
        ' event.
        _List.Sort()
    End Sub

    Public Function Clone() As Object Implements ICloneable.Clone
        ' Rebuilds the loads from this list's XML, so the clone holds separate, hooked items.
        Dim xmlDoc As New System.Xml.XmlDocument
        ' The XML root is the LinearLoadList element, which SetXMLValues finds as the document's
        ' child. Because the loads pass through the saved format, a start intensity of 1.23456
        ' kN/m comes back as 1.2346.
        xmlDoc.LoadXml(GetXMLValues())

        Dim returnList As New LinearLoadList
        returnList.SetXMLValues(xmlDoc)

        Return returnList
    End Function

#Region " Constructor "
    Public Sub New(ByVal list As List(Of LinearLoad))
        _List.AddRange(list)
        For i = 0 To _List.Count - 1
            AddHandler _List(i).PropertyChanged, New System.ComponentModel.PropertyChangedEventHandler(AddressOf LineLoads_PropertyChanged)
        Next
    End Sub
    Public Sub New()

    End Sub
#End Region

End Class
