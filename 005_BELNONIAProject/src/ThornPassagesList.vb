' Keeps an ordered list of ThornPassages, forwards each item's PropertyChanged events as its own,
' and reads and writes the list as XML. Add, RemoveAt and Clear attach or detach the item handler,
' then raise a change named after the operation. SetXMLValues builds items from the child nodes of
' a ThornPassagesList element, and GetXMLValues writes them back inside the same element name.
Imports SellaVia
Imports SellaVia.Common
Imports System.Text

<System.Serializable()>
Public Class ThornPassagesList

    Implements Data.IDataXMLValues

    Implements IModel

    Private _List As New List(Of ThornPassages)

    Protected Sub OnPropertyChanged(ByVal info As String)
        ' The name is prefixed with the runtime type name, for example "ThornPassagesList.Add", so
        ' listeners can tell which list operation happened.
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(String.Format("{0}.{1}", Me.[GetType]().Name, info)))
    End Sub

    Protected Sub OnPropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Re-raises an item's event unchanged, so the sender is the item rather than this list.
    ''' </summary>
    Protected Sub ThornPassage_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)

        OnPropertyChanged(sender, e)

    End Sub

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged


    Default Public ReadOnly Property Item(ByVal index As Integer) As ThornPassages
        Get
            Return _List(index)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return _List.Count()
        End Get
    End Property

    Public Sub Clear()

        ' Handlers are detached before the list is emptied so that removed items no longer raise
        ' events through this list.
        For i = 0 To _List.Count - 1
            RemoveHandler _List(i).PropertyChanged, AddressOf ThornPassage_PropertyChanged
        Next

        _List.Clear()

        OnPropertyChanged("Clear")

    End Sub

    Public Sub Add(ByVal newThornPassage As ThornPassages)
        _List.Add(newThornPassage)

        AddHandler newThornPassage.PropertyChanged, AddressOf ThornPassage_PropertyChanged

        OnPropertyChanged("Add")

    End Sub

    Public Sub RemoveAt(ByVal index As Integer)

        RemoveHandler _List(index).PropertyChanged, AddressOf ThornPassage_PropertyChanged

        _List.RemoveAt(index)

        OnPropertyChanged("RemoveAt")

    End Sub

    Public Function GetXMLValues() As String Implements Data.IDataXMLValues.GetXMLValues
        Dim sb As New StringBuilder

        sb.Append("<ThornPassagesList>")

        For i = 0 To _List.Count - 1

            sb.Append(_List(i).GetXMLValues)

        Next

        sb.Append("</ThornPassagesList>")

        Return sb.ToString
    End Function

    Public Sub SetXMLValues(ByVal xmlNode As System.Xml.XmlNode) Implements Data.IDataXMLValues.SetXMLValues
        If xmlNode IsNot Nothing Then
            ' Items are appended to any already present; the list is not cleared here, and no
            ' change event is raised, unlike Add.
            Dim ThornPassagesListNode = xmlNode.SelectSingleNode("ThornPassagesList")
            If ThornPassagesListNode IsNot Nothing Then
                For i = 0 To ThornPassagesListNode.ChildNodes.Count - 1
                    Dim thornPassage As New ThornPassages
                    ' Each item's SetXMLValues receives a wrapper holding only its own child;
                    ' cloning keeps the source node's children in place while the loop indexes
                    ' them.
                    Dim passageHolder = ThornPassagesListNode.OwnerDocument.CreateElement("ThornPassagesList")
                    passageHolder.AppendChild(ThornPassagesListNode.ChildNodes(i).CloneNode(True))
                    thornPassage.SetXMLValues(passageHolder)

                    AddHandler thornPassage.PropertyChanged, AddressOf ThornPassage_PropertyChanged

                    _List.Add(thornPassage)
                Next
            End If
        End If
    End Sub
End Class
