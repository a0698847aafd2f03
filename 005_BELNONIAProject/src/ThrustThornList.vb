' Keeps the ordered thorns of a solution together with the highest load degree among them. Adds,
' removes and clears made through this class attach or detach its handler on each thorn, recompute
' maxLoadDegree and raise the list's own PropertyChanged. Thorn events are forwarded unchanged
' with the thorn as sender. The XML methods write and read a ThrustThornList element holding one
' element per thorn, and Clone copies the whole object graph by binary serialization.
Imports System.Text
Imports System.IO
Imports SellaVia.Data
Imports System.ComponentModel
Imports SellaVia.Measurement
Imports System.Runtime.Serialization.Formatters.Binary
Imports SellaVia

<Serializable()>
Public Class ThrustThornList
    Implements Data.IDataXMLValues
    Implements Common.IModel
    Implements ICloneable

    ''' <summary>
    ''' Owned list; each thorn gets the PropertyChanged handler when added and loses it when
    ''' removed.
    ''' </summary>
    Private _List As New List(Of ThrustThorn)
    ''' <summary>
    ''' Largest ratio of existing to determining load over all thorns; zero for an empty list.
    ''' </summary>
    Private _maxLoadDegree As Double = 0


    Public Sub New()

    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Protected Sub OnPropertyChanged(info As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(String.Format("{0}.{1}", [GetType]().Name, info)))
    End Sub
    ''' <summary>
    ''' Re-raises a thorn's event with the thorn as sender and its already prefixed property name,
    ''' such as ThrustThorn.Designation.
    ''' </summary>
    Protected Sub OnPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(sender, e)
    End Sub
    Protected Sub ThrustThorn_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        OnPropertyChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Exposes the underlying list; adding or removing through it skips the handler wiring and the
    ''' maxLoadDegree update that Add, RemoveAt and Clear perform.
    ''' </summary>
    Public ReadOnly Property List As List(Of ThrustThorn)
        Get
            Return _List
        End Get
    End Property

    Default Public ReadOnly Property Item(index As Integer) As ThrustThorn
        Get
            Return _List(index)
        End Get
    End Property

    Public ReadOnly Property Count As Integer
        Get
            Return _List.Count
        End Get
    End Property

    Public ReadOnly Property maxLoadDegree As Double
        Get
            Return _maxLoadDegree

        End Get
    End Property

    ''' <summary>
    ''' Handlers are detached before the list is emptied so dropped thorns no longer forward events
    ''' here; the load degree then falls to zero.
    ''' </summary>
    Public Sub Clear()
        For i As Integer = 0 To _List.Count - 1
            RemoveHandler _List(i).PropertyChanged, AddressOf ThrustThorn_PropertyChanged
        Next
        _List.Clear()
        CheckLoadDegree()
        OnPropertyChanged("Clear")
    End Sub

    Public Sub Add(newThrustThorn As ThrustThorn)
        _List.Add(newThrustThorn)
        'add event
        AddHandler newThrustThorn.PropertyChanged, AddressOf ThrustThorn_PropertyChanged
        CheckLoadDegree()
        OnPropertyChanged("Add")
    End Sub

    ''' <summary>
    ''' Adds the dowel of a calculated solution: its designation, its resistance as the determining
    ''' load, the load on it, its place (mm) and the fire-protection cuffs for the joint width (cm).
    ''' </summary>
    Public Sub Add(calcObject As BELNONIA.Interfaces.ICalculationObject, UJ_width As Integer, is_FireProtectionCuff As Boolean)
        Dim newThrustThorn As New ThrustThorn
        newThrustThorn.Designation = calcObject.th_name
        ' The calculated resistance becomes the determining load, which is the divisor of the load
        ' degree.
        newThrustThorn.DeterminingLoad(Pointload.kN) = calcObject.Vrd_trag.Value(Pointload.kN)
        newThrustThorn.ExistingLoad(Pointload.kN) = calcObject.V_existing.Value(Pointload.kN)
        newThrustThorn.PlaceXDirection(Linear.mm) = calcObject.th_pl_X_dir
        newThrustThorn.PlaceYDirection(Linear.mm) = calcObject.th_pl_Y_dir
        newThrustThorn.set_FireProtectionCuff(UJ_width, is_FireProtectionCuff)
        ' Added last, so CheckLoadDegree already sees both loads and the setter events raised
        ' while filling the thorn reach no listener.
        Add(newThrustThorn)
    End Sub

    ''' <summary>
    ''' The handler is removed while the index still points at the thorn; an out-of-range index
    ''' throws before anything changes.
    ''' </summary>
    Public Sub RemoveAt(index As Integer)
        ' Remove event.
        RemoveHandler _List(index).PropertyChanged, AddressOf ThrustThorn_PropertyChanged
        _List.RemoveAt(index)
        CheckLoadDegree()
        OnPropertyChanged("RemoveAt")
    End Sub


    ''' <summary>
    ''' Recomputes maxLoadDegree as the largest existing/determining ratio in kN and counts a thorn
    ''' with zero determining load as 0. For example, thorns with 30/60 kN and 45/50 kN give 0.5 and
    ''' 0.9, so the result is 0.9. It runs only from Clear, Add, RemoveAt and SetXMLValues. A load
    ''' changed on a thorn already in the list is forwarded as an event but not recomputed here.
    ''' </summary>
    Private Sub CheckLoadDegree()
        _maxLoadDegree = 0
        For i As Integer = 0 To _List.Count - 1
            Dim curLoadDegree As Double
            If _List.Item(i).DeterminingLoad(Pointload.kN) = 0 Then
                curLoadDegree = 0
            Else
                curLoadDegree = _List.Item(i).ExistingLoad(Pointload.kN) / _List.Item(i).DeterminingLoad(Pointload.kN)
            End If
            ' The first thorn seeds the maximum, so the result is the true largest ratio even when
            ' every ratio is below the initial zero.
            If i = 0 Then
                _maxLoadDegree = curLoadDegree
            Else
                If _maxLoadDegree < curLoadDegree Then
                    _maxLoadDegree = curLoadDegree
                End If
            End If
        Next
    End Sub

#Region "Data load/save"

    Public Function GetXMLValues() As String Implements Data.IDataXMLValues.GetXMLValues
        Dim output As New Text.StringBuilder()

        output.Append("<ThrustThornList>")

        For i As Integer = 0 To _List.Count - 1
            output.Append(_List(i).GetXMLValues())
        Next

        output.Append("</ThrustThornList>")

        Return output.ToString

    End Function

    ''' <summary>
    ''' Expects the node that contains ThrustThornList and builds one thorn from each child element
    ''' in document order, appending them after any thorns already held. Unlike Add, this raises no
    ''' Add event; handlers are still attached, and the load degree is recomputed once at the end.
    ''' </summary>
    Public Sub SetXMLValues(xmlNode As System.Xml.XmlNode) Implements Data.IDataXMLValues.SetXMLValues
        Dim ThrustThornListNode As System.Xml.XmlNode

        If xmlNode Is Nothing Then Exit Sub

        ThrustThornListNode = xmlNode.SelectSingleNode("ThrustThornList")

        If ThrustThornListNode IsNot Nothing Then
            For i As Integer = 0 To ThrustThornListNode.ChildNodes.Count - 1
                Dim newThrustThorn As New ThrustThorn
                newThrustThorn.SetXMLValues(ThrustThornListNode.ChildNodes(i))
                AddHandler newThrustThorn.PropertyChanged, AddressOf ThrustThorn_PropertyChanged
                _List.Add(newThrustThorn)
            Next

        End If
        CheckLoadDegree()

    End Sub

    ''' <summary>
    ''' Serializing and deserializing through a memory stream gives a deep copy with new thorns and
    ''' reinforcement objects, so every type reachable from this list must be Serializable. Callers
    ''' cast the returned Object back to ThrustThornList.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Dim cloneThrustThornList As Object
        Dim memStream As New MemoryStream
        Dim binForm As New BinaryFormatter
        binForm.Serialize(memStream, Me)
        memStream.Seek(0, SeekOrigin.Begin)
        cloneThrustThornList = binForm.Deserialize(memStream)
        memStream.Close()
        Return cloneThrustThornList
    End Function

#End Region

End Class

''' <summary>
''' Reinforcement of one thorn arm, made of a stirrup list and a bar list, saved inside a
''' Reinforcement element.
''' </summary>
<Serializable()>
Public Class UnitReinforcement_Thorn
    Implements Common.IModel
    Implements Data.IDataXMLValues

    Private _StirrupList As New StirrupList
    Private _BarList As New BarList

    Public Property StirrupList As StirrupList
        Get
            Return _StirrupList
        End Get
        Set(value As StirrupList)
            _StirrupList = value
        End Set
    End Property

    Public Property BarList As BarList
        Get
            Return _BarList
        End Get
        Set(value As BarList)
            _BarList = value
        End Set
    End Property


    Public Function GetXMLValues() As String Implements Data.IDataXMLValues.GetXMLValues
        Dim output As New Text.StringBuilder()

        output.Append("<Reinforcement>")
        output.Append(_StirrupList.GetXMLValues())
        output.Append(_BarList.GetXMLValues())
        output.Append("</Reinforcement>")

        Return output.ToString

    End Function

    ''' <summary>
    ''' Both lists are handed the same Reinforcement node that GetXMLValues writes around them; a
    ''' missing node leaves both unchanged.
    ''' </summary>
    Public Sub SetXMLValues(xmlNode As System.Xml.XmlNode) Implements Data.IDataXMLValues.SetXMLValues
        Dim ReinforcementNode As System.Xml.XmlNode

        If xmlNode IsNot Nothing Then
            ReinforcementNode = xmlNode.SelectSingleNode("Reinforcement")
            If ReinforcementNode IsNot Nothing Then
                _StirrupList.SetXMLValues(ReinforcementNode)
                _BarList.SetXMLValues(ReinforcementNode)
            End If
        End If
    End Sub

    Public Sub MakeLists()

    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

End Class
