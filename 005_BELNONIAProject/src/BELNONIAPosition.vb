' Holds one design position: a count, a comment and a status, plus four owned parts (general
' statements, geometry, loads, results), and moves it to and from XML. Change events from the
' general statements, geometry and loads are re-raised unchanged through this object's
' PropertyChanged. A listener on the position, such as a view controller, therefore hears edits
' made deep inside it. The Count and Comment setters raise their own type-prefixed names instead.
' SetXMLValues hands the same node to every part, which matches GetXMLValues writing all values as
' siblings at one level.
Imports System.ComponentModel
Imports System.Xml
Imports SellaVia.Common
Imports SellaVia.Data
<Serializable()>
Public Class BELNONIAPosition
    Inherits StructurePosition
    Implements IModel
    Private _Count As Integer = 1
    ''' <summary>
    ''' Starts at the enum's zero value. It changes only through setStatus or XML, and neither
    ''' raises PropertyChanged.
    ''' </summary>
    Private _PositionOK As PositionStatus = 0
    Private _Comment As String = String.Empty

    Private _GeneralStatements As GeneralStatements
    Private _Geometry As New Geometry
    Private _Loads As New Loads
    Private _Results As New BelnoniaResults

#Region "Public Events due to INotifyPropertyChanged Support"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements IModel.PropertyChanged

    Protected Sub OnPropertyChanged(info As String)
        ' The name is prefixed with the runtime type name, e.g. "BELNONIAPosition.Count".
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(String.Format("{0}.{1}", MyBase.GetType().Name, info)))
    End Sub

    ''' <summary>
    ''' Forwards a part's event with the part's own sender and name, so listeners see, for example,
    ''' the geometry as sender, not this position.
    ''' </summary>
    Protected Sub OnPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(sender, e)
    End Sub
#End Region

    ''' <summary>
    ''' Field initializers build geometry, loads and results before this body runs, so handlers can
    ''' be attached here. Only the general statements depend on the design code, which this
    ''' constructor fixes to "DIN 1045-1".
    ''' </summary>
    Public Sub New()
        _GeneralStatements = New GeneralStatements("DIN 1045-1")
        AddHandler CType(_GeneralStatements, INotifyPropertyChanged).PropertyChanged, AddressOf BELNONIAPosition_PropertyChanged
        AddHandler CType(_Geometry, INotifyPropertyChanged).PropertyChanged, AddressOf BELNONIAPosition_PropertyChanged
        AddHandler CType(_Loads, INotifyPropertyChanged).PropertyChanged, AddressOf BELNONIAPosition_PropertyChanged
    End Sub

    Public Sub New(DesignCode As String)
        _GeneralStatements = New GeneralStatements(DesignCode)
        AddHandler CType(_GeneralStatements, INotifyPropertyChanged).PropertyChanged, AddressOf BELNONIAPosition_PropertyChanged
        AddHandler CType(_Geometry, INotifyPropertyChanged).PropertyChanged, AddressOf BELNONIAPosition_PropertyChanged
        AddHandler CType(_Loads, INotifyPropertyChanged).PropertyChanged, AddressOf BELNONIAPosition_PropertyChanged
    End Sub

    Public ReadOnly Property Results() As BelnoniaResults
        Get
            Return _Results
        End Get
    End Property

    Public ReadOnly Property Loads() As Loads
        Get
            Return _Loads
        End Get
    End Property

    Public ReadOnly Property Geometry() As Geometry
        Get
            Return _Geometry
        End Get
    End Property

    Public ReadOnly Property GeneralStatements() As GeneralStatements
        Get
            Return _GeneralStatements
        End Get
    End Property

    ''' <summary>
    ''' Write-only counterpart of Status. Assigning it raises no PropertyChanged, so views learn of
    ''' it only through a later event or a refresh.
    ''' </summary>
    Public WriteOnly Property setStatus As PositionStatus
        Set(value As PositionStatus)
            _PositionOK = value
        End Set
    End Property

    Public Overrides ReadOnly Property Status() As PositionStatus
        Get
            Return _PositionOK
        End Get
    End Property

    Public Property Count() As Integer
        Get
            Return _Count
        End Get
        Set(value As Integer)
            ' The equality check suppresses the event when the value is unchanged, so setting 1 on
            ' a new position raises nothing.
            If _Count = value Then Return
            _Count = value
            OnPropertyChanged("Count")
        End Set
    End Property

    Public Property Comment() As String
        Get
            Return _Comment
        End Get
        Set(value As String)
            If _Comment = value Then Return
            _Comment = value
            OnPropertyChanged("Comment")
        End Set
    End Property

    ''' <summary>
    ''' Values are written as sibling elements, followed by each part's own output. SetXMLValues
    ''' reads them back by name from that same node.
    ''' </summary>
    Public Overrides Function GetXMLValues() As String
        Dim strReturn As String = String.Empty
        strReturn &= SellaVia.XML.ValueString("Position", MyBase.Position)
        strReturn &= SellaVia.XML.ValueString("Comment", _Comment)
        strReturn &= SellaVia.XML.ValueString("Count", _Count.ToString)
        strReturn &= SellaVia.XML.ValueString("IsOk", _PositionOK.ToString)
        strReturn &= _GeneralStatements.GetXMLValues
        strReturn &= _Geometry.GetXMLValues
        strReturn &= _Loads.GetXMLValues
        strReturn &= _Results.GetXMLValues
        Return strReturn
    End Function

    Public Overrides Sub SetXMLValues(ByVal xmlNode As XmlNode)
        ' Fields are set directly rather than through the properties, so loading raises no
        ' PropertyChanged for Count or Comment. A Nothing node leaves everything as it was.
        If xmlNode Is Nothing Then Return
        MyBase.Position = SellaVia.XML.GetAttributes(Of String)(xmlNode.SelectSingleNode("Position"), "value", "Pos")
        _Comment = SellaVia.XML.GetAttributes(Of String)(xmlNode.SelectSingleNode("Comment"), "value", "-/-")
        _Count = SellaVia.XML.GetAttributes(Of Integer)(xmlNode.SelectSingleNode("Count"), "value", 1)
        _PositionOK = SellaVia.XML.ParseEnum(Of PositionStatus)(xmlNode.SelectSingleNode("IsOk"), "value", 0)
        _GeneralStatements.SetXMLValues(xmlNode)
        _Geometry.SetXMLValues(xmlNode)
        _Loads.SetXMLValues(xmlNode)
        _Results.SetXMLValues(xmlNode)
    End Sub

#Region "EventsEvans"
    Private Sub BELNONIAPosition_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        OnPropertyChanged(sender, e)
    End Sub
#End Region
End Class
