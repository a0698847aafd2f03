' Holds the user's own reinforcement positions, looked up by name, and a flag telling whether that
' input is switched on. A new list starts with three positions named ASX1, ASY and ASX2. Add,
' RemoveAt, Clear and SetXMLValues attach or detach the handler on each position. Position events
' are re-raised from this list unchanged, while the list's own changes are reported as
' UserReinforcementPosList followed by the change name.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports SellaVia
Imports SellaVia.Common
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Text


<Serializable()>
Public Class UserReinforcementPosList
    Implements Data.IDataXMLValues
    Implements Common.IModel


    Private _List As New List(Of ReinforcementPosition)
    Private _UserReinforcementchecked As Boolean = False

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged


    Public Sub New()

        ' Loop index 1 to 3 maps to cases 0 to 2, which gives the order ASX1, ASY, ASX2;
        ' GetReinforcementPosition finds them by these exact names.
        For i As Integer = 1 To 3
            Dim newReinforementPosition As New ReinforcementPosition()
            Select Case i - 1
                Case 0
                    newReinforementPosition.PositionName = "ASX1"
                Case 1
                    newReinforementPosition.PositionName = "ASY"
                Case 2
                    newReinforementPosition.PositionName = "ASX2"
            End Select

            _List.Add(newReinforementPosition)
            AddHandler newReinforementPosition.PropertyChanged, AddressOf ReinforcementPosition_PropertyChanged

        Next

    End Sub

    Default Public ReadOnly Property Item(index As Integer) As ReinforcementPosition
        Get
            Return _List(index)
        End Get
    End Property

    Public ReadOnly Property Count As Integer
        Get
            Return _List.Count
        End Get
    End Property

    ''' <summary>
    ''' Raises an event only on an actual change, reported as
    ''' UserReinforcementPosList.UserReinforcementchecked.
    ''' </summary>
    Public Property UserReinforcementchecked As Boolean
        Get
            Return _UserReinforcementchecked
        End Get
        Set(value As Boolean)
            If _UserReinforcementchecked <> value Then
                _UserReinforcementchecked = value
                OnPropertyChanged("UserReinforcementchecked")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Detaches every handler first so removed positions stop reporting here; afterwards the list
    ''' is empty, without even the three default positions.
    ''' </summary>
    Public Sub Clear()

        For i As Integer = 0 To _List.Count - 1
            RemoveHandler _List(i).PropertyChanged, AddressOf ReinforcementPosition_PropertyChanged
        Next

        _List.Clear()
        OnPropertyChanged("Clear")
    End Sub

    Public Sub Add(newReinforementPosition As ReinforcementPosition)
        _List.Add(newReinforementPosition)
        AddHandler newReinforementPosition.PropertyChanged, AddressOf ReinforcementPosition_PropertyChanged

        OnPropertyChanged("Add")
    End Sub

    Public Sub RemoveAt(index As Integer)

        RemoveHandler _List(index).PropertyChanged, AddressOf ReinforcementPosition_PropertyChanged

        _List.RemoveAt(index)

        OnPropertyChanged("RemoveAt")
    End Sub

    ''' <summary>
    ''' Linear search that returns the first position whose name equals the key exactly and
    ''' case-sensitively, or Nothing when none matches, so asy does not find ASY.
    ''' </summary>
    Public Function GetReinforcementPosition(keyString As String) As ReinforcementPosition
        For i As Integer = 0 To _List.Count - 1
            If _List(i).PositionName.Equals(keyString) Then
                Return _List(i)
            End If
        Next
        Return Nothing
    End Function


#Region "Data load/save"

    Public Function GetXMLValues() As String Implements Data.IDataXMLValues.GetXMLValues
        Dim output As New Text.StringBuilder()

        output.Append("<ReinforcementPositions>")
        For i As Integer = 0 To _List.Count - 1
            output.Append(_List(i).GetXMLValues())
        Next
        output.Append("</ReinforcementPositions>")

        ' The flag is written as a sibling element after ReinforcementPositions rather than inside
        ' it, which is why SetXMLValues reads it from the node it receives.
        output.Append(SellaVia.XML.ValueString("UserReinforcementchecked",
                     New String() {"value", _UserReinforcementchecked.ToString()}))

        Return output.ToString()
    End Function

    Public Sub SetXMLValues(xmlNode As System.Xml.XmlNode) Implements Data.IDataXMLValues.SetXMLValues
        If xmlNode Is Nothing Then Exit Sub
        Dim parent As System.Xml.XmlNode = xmlNode.SelectSingleNode("ReinforcementPositions")
        ' Without a ReinforcementPositions element nothing changes: the current positions and the
        ' flag stay as they are.
        If parent Is Nothing Then Exit Sub
        ' Otherwise the current positions, including the three defaults, are replaced by one
        ' position per child element in document order, and no Clear or Add event is raised.
        For i As Integer = 0 To _List.Count - 1
            RemoveHandler _List(i).PropertyChanged, AddressOf ReinforcementPosition_PropertyChanged
        Next
        _List.Clear()
        For i As Integer = 0 To parent.ChildNodes.Count - 1
            Dim newReinforcementPosition As New ReinforcementPosition
            newReinforcementPosition.SetXMLValues(parent.ChildNodes(i))
            AddHandler newReinforcementPosition.PropertyChanged, AddressOf ReinforcementPosition_PropertyChanged
            _List.Add(newReinforcementPosition)
        Next
        _UserReinforcementchecked = (SellaVia.XML.GetAttributes(xmlNode.SelectSingleNode("UserReinforcementchecked"), "value", False))

    End Sub

#End Region

#Region "..Property changed."

    Protected Sub OnPropertyChanged(info As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(String.Format("{0}.{1}", [GetType]().Name, info)))
    End Sub

    Protected Sub OnPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Forwards a position's event with the position as sender and its name string untouched.
    ''' </summary>
    Protected Sub ReinforcementPosition_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)

        OnPropertyChanged(sender, e)

    End Sub

#End Region

End Class
