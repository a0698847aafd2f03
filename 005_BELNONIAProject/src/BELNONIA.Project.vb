' Provides the design-code service and three project settings types. BELNONIADesignCode builds a
' list of design code objects when it is constructed, ordered by their attribute Range. Selecting
' a code through Code or SetCodeAsString raises DesignCodeChanged and copies the code's main
' linear unit into the measure-unit service. GeneralStatements and BonderyConditions hold
' calculation and boundary settings and raise PropertyChanged with names prefixed by their type
' name; BonderyConditions also forwards its children's events. Both write their state to an XML
' string in GetXMLValues and read it back from an XmlNode in SetXMLValues. UnitKindFilter is a
' lazily created shared filter whose unit kinds are rebuilt from the current position's first
' component on each GetList call.
Imports System.ComponentModel
Imports SellaVia
Imports SellaVia.ComponentModel
Imports System.Runtime.CompilerServices
Imports SellaVia.Common
Imports SellaVia.Data
Imports SellaVia.Interfaces
Imports SellaVia.Measurement
Imports SellaVia.Measurement.Units
Imports BELNONIA.Interfaces



''' <summary>
'''    Entwurfsnormen für BELNONIA Verfahren
''' </summary>
''' <remarks></remarks>
Public Class BELNONIADesignCode
    Implements BELNONIA.Interfaces.Service.IBelnoniaDesignCodeService

    ''' <summary>
    ''' Holds the discovered codes in ascending attribute Range order. Only the constructor fills
    ''' it, and its first entry is the fallback used by SetCodeAsString.
    ''' </summary>
    Private mAvailableCodes As New List(Of IDesignCode)
    ''' <summary>
    ''' Starts as Nothing, so Code returns Nothing until a code is assigned.
    ''' </summary>
    Private mCode As IDesignCode = Nothing

    Public Event DesignCodeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Implements IDesignCodeService.DesignCodeChanged

    Public ReadOnly Property Name As String Implements IService.Name
        Get
            ' Uses the runtime type, so a derived class reports its own name.
            Return Me.GetType.Name
        End Get
    End Property

    ''' <summary>
    ''' Hands out the live list rather than a copy, so changes made by callers affect
    ''' SetCodeAsString and Item lookups.
    ''' </summary>
    Public ReadOnly Property AvailableCodes As System.Collections.Generic.List(Of IDesignCode) Implements IDesignCodeService.AvailableCodes
        Get
           Return mAvailableCodes
        End Get
    End Property

    Public Property Code() As IDesignCode Implements IDesignCodeService.Code
        Get
            Return mCode
        End Get
        Set(ByVal value As IDesignCode)
            ' Reference comparison, so assigning the code already selected does nothing: no event
            ' and no unit update.
            If Me.mCode IsNot value Then
                mCode = value
                ' The event is raised before the main linear unit is copied below, so handlers
                ' still see the previous unit in the measure-unit service.
                OnDesignCodeChanged()

                Dim _lu As AppMeasureUnit = ApplicationServices.GetInstance.GetService(GetType(IMeasureUnitService))

                Dim dc As DesignCode
                ' Narrowing conversion from the interface to the concrete DesignCode class; a code
                ' of any other class throws here, after the field and the event have already
                ' changed.
                dc = mCode

                ' Keeps the application's main length unit in step with the selected code; the
                ' service object must be an AppMeasureUnit for the assignment above to work.
                _lu.MainLinearUnit = dc.MainLinearUnit

            End If
        End Set
    End Property

    ''' <summary>
    ''' Compares newCode with each code's ID in list order and selects the first match. If none
    ''' matches, the first code, the one with the lowest Range, is selected instead. For example,
    ''' with codes A and B and newCode "X", A becomes the code. Only an empty list throws.
    ''' </summary>
    Public Sub SetCodeAsString(ByVal newCode As String) Implements IDesignCodeService.SetCodeAsString
        '' Strings = DesignCode.ID
        For i As Integer = 0 To mAvailableCodes.Count - 1
            If mAvailableCodes(i).ID = newCode Then
                Code = mAvailableCodes(i)
                Exit Sub
            End If
        Next

        If mAvailableCodes.Count > 0 Then
            Code = mAvailableCodes(0)
        Else
            Throw New Exception(String.Format("Code ""{0}"" not in List", newCode))
        End If

    End Sub


    ''' <summary>
    ''' von Base_Service übernehmem
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' Builds the code list once by reflection: only types in this assembly that implement
        ' an interface named like IDesignCode and carry a BELNONIADesignCodeAttribute with
        ' Indicate set are created. Each needs a public parameterless constructor, or
        ' Activator.CreateInstance throws.
        For Each t As Type In GetType(BELNONIADesignCode).Assembly.GetTypes()
            If t.GetInterface(GetType(IDesignCode).Name) IsNot Nothing Then
                Dim oa() As Object
                oa = t.GetCustomAttributes(GetType(BELNONIADesignCodeAttribute), False)

                If oa.Length > 0 Then
                    Dim da As BELNONIADesignCodeAttribute = oa(0)
                    If da.Indicate Then
                        Dim dc As IDesignCode = Activator.CreateInstance(t)

                        If mAvailableCodes.Count = 0 Then
                            mAvailableCodes.Add(dc)
                        Else
                            ' Inserts the new code before the first listed code whose Range is not
                            ' smaller, keeping ascending order; with equal Range the newer code
                            ' goes in front. Types found with Range 3, 1, 2 give [3], then [1,3],
                            ' then 2 passes 1 and lands before 3: [1,2,3].
                            For i As Integer = 0 To mAvailableCodes.Count - 1
                                ' Each listed type was added only after its attribute was found,
                                ' so attr is set before the Range comparison below.
                                oa = DirectCast(mAvailableCodes(i), SellaVia.Common.IDesignCode).GetType.GetCustomAttributes(False)
                                Dim attr As BELNONIADesignCodeAttribute = Nothing
                                For j As Integer = 0 To oa.Length - 1
                                    If TypeOf oa(j) Is BELNONIADesignCodeAttribute Then
                                        attr = oa(j)
                                        Exit For
                                    End If
                                Next

                                If da.Range <= attr.Range Then
                                    mAvailableCodes.Insert(i, dc)
                                    Exit For
                                End If
                            Next
                            ' Reached when no listed code had a Range at least as large, so the
                            ' new code has the highest Range so far and goes to the end.
                            If Not mAvailableCodes.Contains(dc) Then
                                mAvailableCodes.Add(dc)
                            End If
                        End If
                    End If
                End If

            End If
        Next

    End Sub

    ''' <summary>
    ''' Raised with empty event args, so handlers must read the new value from Code.
    ''' </summary>
    Protected Sub OnDesignCodeChanged()
        RaiseEvent DesignCodeChanged(Me, System.EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Linear search by exact ID. Unlike SetCodeAsString, an unknown ID returns Nothing and changes
    ''' nothing.
    ''' </summary>
    Public ReadOnly Property Item(ByVal designCode As String) As SellaVia.Common.IDesignCode Implements IDesignCodeService.Item, BELNONIA.Interfaces.Service.IBelnoniaDesignCodeService.Item
        Get
            For i As Integer = 0 To mAvailableCodes.Count - 1
                If mAvailableCodes(i).ID = designCode Then
                    Return mAvailableCodes(i)
                End If
            Next
            Return Nothing
        End Get
    End Property

End Class
''' <summary>
''' Marks a design code class for the BELNONIADesignCode constructor: Indicate decides whether the
''' class is listed, and Range decides its sort position.
''' </summary>
Public Class BELNONIADesignCodeAttribute
    Inherits System.Attribute

    Private mIndicate As Boolean
    ''' <summary>
    ''' As a Byte, Range lies from 0 to 255; lower values come earlier in the list.
    ''' </summary>
    Private mRange As Byte

    Public ReadOnly Property Indicate As Boolean
        Get
            Return mIndicate
        End Get
    End Property

    Public ReadOnly Property Range As Byte
        Get
            Return mRange
        End Get
    End Property

    Public Sub New(ByVal indicate As Boolean, ByVal range As Byte)
        mIndicate = indicate
        mRange = range
    End Sub

End Class

''' <summary>
''' Geometrie Recheneinstellungen
''' </summary>
''' <remarks></remarks>
<Serializable()>
Public Class GeneralStatements
    Implements IModel
    Implements IDataXMLValues
    Public Enum OptimationType
        <SellaVia.Description("OptimizeThornLoadEnum")>
        optimalExtentOfUtilization
        <SellaVia.Description("ContinuousEnum")>
        distributeEvenly
    End Enum
    Public Enum UnitJointCalcType
        manual
        automatic
    End Enum
    Public Enum CalculationModeType
        automatic
        halfautomatic
        manual
    End Enum
    ''' <summary>
    ''' Set by the constructor and by SetXMLValues; nothing here checks it against the available
    ''' design codes.
    ''' </summary>
    Private _DesignCode As String = String.Empty     ' wird aus Project gelesen  -- nur textfeld
    Private _CalculationMode As CalculationModeType = CalculationModeType.automatic
    Private _OptimationMode As OptimationType = OptimationType.distributeEvenly
    Private _UnitJointCalcMode As UnitJointCalcType = UnitJointCalcType.manual

    Public Sub New(ByVal DesignCode As String)
        Me._DesignCode = DesignCode
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Property DesignCode() As String
        Get
            Return _DesignCode
        End Get
        Set(ByVal value As String)
            If _DesignCode <> value Then
                _DesignCode = value
                OnPropertyChanged("DesignCode")
            End If
        End Set
    End Property

    Public Property OptimationMode() As OptimationType
        Get
            Return _OptimationMode
        End Get
        Set(ByVal value As OptimationType)
            If _OptimationMode <> value Then
                _OptimationMode = value
                OnPropertyChanged("OptimationMode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The property and its event use the spelling CalculatinMode, while the XML element is
    ''' CalculationMode; bindings must use the property spelling.
    ''' </summary>
    Public Property CalculatinMode() As CalculationModeType
        Get
            Return _CalculationMode
        End Get
        Set(ByVal value As CalculationModeType)
            If _CalculationMode <> value Then
                _CalculationMode = value
                OnPropertyChanged("CalculatinMode")
            End If
        End Set
    End Property

    Public Property UnitJointCalcMode() As UnitJointCalcType
        Get
            Return _UnitJointCalcMode
        End Get
        Set(ByVal value As UnitJointCalcType)
            If _UnitJointCalcMode <> value Then
                _UnitJointCalcMode = value
                OnPropertyChanged("UnitJointCalcMode")
            End If
        End Set
    End Property

    Protected Sub OnPropertyChanged(ByVal info As String)
        ' Prefixes the runtime type name, so changing DesignCode raises
        ' "GeneralStatements.DesignCode".
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(String.Format("{0}.{1}",Me.GetType.Name, info)))
    End Sub

    ''' <summary>
    ''' Writes one Parameter element with four children. Enums are written by member name, so
    ''' renaming a member changes what gets saved.
    ''' </summary>
    Public Function GetXMLValues() As String Implements SellaVia.Data.IDataXMLValues.GetXMLValues

        Dim b As New System.Text.StringBuilder

        b.Append(String.Empty)
        b.Append("<Parameter>")
        b.Append(SellaVia.XML.ValueString("DesignCode", Me._DesignCode))
        b.Append(SellaVia.XML.ValueString("CalculationMode", Me._CalculationMode.ToString))
        b.Append(SellaVia.XML.ValueString("OptimationMode", Me._OptimationMode.ToString))
        b.Append(SellaVia.XML.ValueString("UnitJointCalcMode", Me._UnitJointCalcMode.ToString))
        b.Append("</Parameter>")
        Return b.ToString

    End Function

    ''' <summary>
    ''' Expects the parent of the Parameter element, because the lookup is a child path. Fields are
    ''' set directly, so loading raises no PropertyChanged. When Parameter is missing, every field
    ''' keeps its current value.
    ''' </summary>
    Public Sub SetXMLValues(ByVal xmlNode As System.Xml.XmlNode) Implements SellaVia.Data.IDataXMLValues.SetXMLValues

        If xmlNode IsNot Nothing Then
            Dim mainNode As System.Xml.XmlNode

            mainNode = xmlNode.SelectSingleNode("Parameter")

            If mainNode IsNot Nothing Then

                ' Each field is read in its own Try, so a bad value in one falls back without
                ' stopping the others.
                Try
                    _DesignCode = SellaVia.XML.GetAttributes(Of String)(mainNode.SelectSingleNode("DesignCode"), "value", "DIN 1045-1 (2006)")
                Catch ex As Exception
                    _DesignCode = "DIN 1045-1"
                End Try

                Try
                    _CalculationMode = SellaVia.XML.ParseEnum(Of CalculationModeType)(mainNode.SelectSingleNode("CalculationMode"), "value", CalculationModeType.automatic)
                Catch ex As Exception 'eventuelle Fehler in der alten Version kompensieren
                    _CalculationMode = CalculationModeType.automatic
                End Try

                Try
                    _OptimationMode = SellaVia.XML.ParseEnum(Of OptimationType)(mainNode.SelectSingleNode("OptimationMode"), "value", OptimationType.distributeEvenly)
                Catch ex As Exception 'eventuelle Fehler in der alten Version kompensieren
                    _OptimationMode = OptimationType.distributeEvenly
                End Try

                Try
                    _UnitJointCalcMode = SellaVia.XML.ParseEnum(Of UnitJointCalcType)(mainNode.SelectSingleNode("UnitJointCalcMode"), "value", UnitJointCalcType.manual)
                Catch ex As Exception 'eventuelle Fehler in der alten Version kompensieren
                    _UnitJointCalcMode = UnitJointCalcType.automatic
                End Try
            End If
        End If

    End Sub


End Class

''' <summary>
''' Klasse zur Erstellung der Randbedingungen
''' </summary>
''' <remarks></remarks>
<Serializable()>
Public Class BonderyConditions
    Implements IModel
    Implements IDataXMLValues

    Private _NumberOfThorns As Integer
    Private _EdgeDistance As Linear = Linear.Create
    Private _IntermediateDistance As Linear = Linear.Create
    Private _UserDefinedThorn As ThrustThorn
    Private _NumberOfThornsChecked As Boolean = False
    Private _EdgeDistanceChecked As Boolean = False
    Private _InterDistChecked As Boolean = False
    ''' <summary>
    ''' The constructor subscribes once to this list and to the user thorn. Neither field is
    ''' reassigned anywhere, so the forwarding stays attached.
    ''' </summary>
    Private _ThrustThornList As New ThrustThornList
    ''' <summary>
    ''' Stays 0 until set or loaded; SetXMLValues uses 5 when the element is missing.
    ''' </summary>
    Private _DistanceFactor As Integer = 0
    ''' <summary>
    ''' Choices offered for DistanceFactor; nothing here requires DistanceFactor to be one of them.
    ''' </summary>
    Private _DistFactList As New List(Of Integer)

    Public Sub New()

        _UserDefinedThorn = New ThrustThorn

        ' Child change events are passed on unchanged, with the child as sender and the child's
        ' own property name, so listeners on this object also hear them.
        AddHandler CType(_ThrustThornList, INotifyPropertyChanged).PropertyChanged, AddressOf BonderyConditions_PropertyChanged
        AddHandler CType(_UserDefinedThorn, INotifyPropertyChanged).PropertyChanged, AddressOf BonderyConditions_PropertyChanged

        _DistFactList.Add(5)
        _DistFactList.Add(10)

    End Sub
    Public Property NumberOfThorns() As Integer
        Get
            Return _NumberOfThorns
        End Get
        Set(ByVal value As Integer)
            If _NumberOfThorns <> value Then
                _NumberOfThorns = value
                OnPropertyChanged("NumberOfThorns")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Default indexed property. The distance is stored once as a Linear and read or written in
    ''' whatever unit is passed. The comparison happens in that unit, so writing an equal value
    ''' raises nothing.
    ''' </summary>
    Default Public Property EdgeDistance(ByVal unit As MeasurementUnit(Of Linear)) As Double
        Get
            Return _EdgeDistance.Value(unit)
        End Get
        Set(ByVal value As Double)
            If _EdgeDistance.Value(unit) <> value Then
                _EdgeDistance.Value(unit) = value
                OnPropertyChanged("EdgeDistance")
            End If
        End Set
    End Property

    Public Property IntermediateDistance(ByVal unit As MeasurementUnit(Of Linear)) As Double
        Get
            Return _IntermediateDistance.Value(unit)
        End Get
        Set(ByVal value As Double)
            If _IntermediateDistance.Value(unit) <> value Then
                _IntermediateDistance.Value(unit) = value
                OnPropertyChanged("IntermediateDistance")
            End If
        End Set
    End Property

    Public ReadOnly Property UserDefinedThorn As ThrustThorn
        Get
            Return _UserDefinedThorn
        End Get
    End Property

    Public Property NumberOfThornsChecked As Boolean
        Get
            Return _NumberOfThornsChecked
        End Get
        Set(ByVal value As Boolean)
            If _NumberOfThornsChecked <> value Then
                _NumberOfThornsChecked = value
                OnPropertyChanged("NumberOfThornsChecked")
            End If
        End Set
    End Property

    Public Property EdgeDistanceChecked As Boolean
        Get
            Return _EdgeDistanceChecked
        End Get
        Set(ByVal value As Boolean)
            If _EdgeDistanceChecked <> value Then
                _EdgeDistanceChecked = value
                OnPropertyChanged("EdgeDistanceChecked")
            End If
        End Set
    End Property

    Public Property InterDistChecked As Boolean
        Get
            Return _InterDistChecked
        End Get
        Set(ByVal value As Boolean)
            If _InterDistChecked <> value Then
                _InterDistChecked = value
                OnPropertyChanged("InterDistChecked")
            End If
        End Set
    End Property

    Public ReadOnly Property ThrustThornList As ThrustThornList
        Get
            Return _ThrustThornList
        End Get
    End Property

    Public ReadOnly Property DistFactList() As List(Of Integer)
        Get
            Return _DistFactList
        End Get
    End Property

    Public Property DistanceFactor As Integer
        Get
            Return _DistanceFactor
        End Get
        Set(ByVal value As Integer)
            ' Unlike the other setters, this raises PropertyChanged on every assignment, even when
            ' the value is unchanged.
            _DistanceFactor = value
            OnPropertyChanged("DistanceFactor")
        End Set
    End Property

    ''' <summary>
    ''' Lengths are written in millimetres with format 0.##, so 12.346 mm is saved as 12.35 and only
    ''' two decimals survive. The check flags are written as the Boolean's string form.
    ''' </summary>
    Public Function GetXMLValues() As String Implements IDataXMLValues.GetXMLValues

        Dim b As New System.Text.StringBuilder

        b.Append("<BonderyConditions>")
        b.Append(SellaVia.XML.ValueString("DistanceFactor", New String() {"value", Me._DistanceFactor.ToString("0.##")}))
        b.Append(SellaVia.XML.ValueString("EdgeDistance", New String() {"value", Me._EdgeDistance.Value(Linear.mm).ToString("0.##"), "checked", CType(Me._EdgeDistanceChecked, String)}))
        b.Append(SellaVia.XML.ValueString("IntermediateDistance", New String() {"value", Me._IntermediateDistance.Value(Linear.mm).ToString("0.##"), "checked", CType(Me._InterDistChecked, String)}))
        b.Append(SellaVia.XML.ValueString("NumberOfThorns", New String() {"value", Me._NumberOfThorns.ToString("0.##"), "checked", CType(Me._NumberOfThornsChecked, String)}))

        b.Append(_UserDefinedThorn.GetXMLValues)
        b.Append(Me._ThrustThornList.GetXMLValues)
        b.Append("</BonderyConditions>")

        Return b.ToString

    End Function

    ''' <summary>
    ''' Expects the parent of the BonderyConditions element. The object's own fields are set
    ''' directly, without events; missing elements give 5 for DistanceFactor and 0 or False for the
    ''' rest.
    ''' </summary>
    Public Sub SetXMLValues(ByVal xmlNode As System.Xml.XmlNode) Implements IDataXMLValues.SetXMLValues

        If xmlNode IsNot Nothing Then
            Dim mainNode As System.Xml.XmlNode = xmlNode.SelectSingleNode("BonderyConditions")
            If mainNode IsNot Nothing Then
                Me._DistanceFactor = SellaVia.XML.GetAttributes(Of Integer)(mainNode.SelectSingleNode("DistanceFactor"), "value", 5)
                Me._EdgeDistance.Value(Linear.mm) = SellaVia.XML.GetAttributes(Of Double)(mainNode.SelectSingleNode("EdgeDistance"), "value", 0)
                Me._IntermediateDistance.Value(Linear.mm) = SellaVia.XML.GetAttributes(Of Double)(mainNode.SelectSingleNode("IntermediateDistance"), "value", 0)
                Me._NumberOfThorns = SellaVia.XML.GetAttributes(Of Integer)(mainNode.SelectSingleNode("NumberOfThorns"), "value", 0)
                Me._EdgeDistanceChecked = SellaVia.XML.GetAttributes(Of Boolean)(mainNode.SelectSingleNode("EdgeDistance"), "checked", False)
                Me._InterDistChecked = SellaVia.XML.GetAttributes(Of Boolean)(mainNode.SelectSingleNode("IntermediateDistance"), "checked", False)
                Me._NumberOfThornsChecked = SellaVia.XML.GetAttributes(Of Boolean)(mainNode.SelectSingleNode("NumberOfThorns"), "checked", False)

                ' The user thorn gets the TrustThorn child element, while the thorn list is handed
                ' the BonderyConditions node itself.
                Me._UserDefinedThorn.SetXMLValues(mainNode.SelectSingleNode("TrustThorn"))
                Me._ThrustThornList.SetXMLValues(mainNode)
            End If
        End If

    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub OnPropertyChanged(ByVal info As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(String.Format("{0}.{1}", Me.GetType.Name, info)))
    End Sub
    ''' <summary>
    ''' Re-raises with the original sender and arguments, so forwarded names keep the child's
    ''' prefix, not this type's.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        ' Einfach weiterleiten an Aufrufer
        RaiseEvent PropertyChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Handles both child subscriptions made in the constructor.
    ''' </summary>
    Private Sub BonderyConditions_PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        OnPropertyChanged(sender, e)
    End Sub
End Class

Public Class UnitKindFilter
    Inherits EnumFilter(Of UnitKind)

    ''' <summary>
    ''' Only GetInstance creates the filter. The starting list holds every UnitKind value, with
    ''' Slab as the default.
    ''' </summary>
    Protected Sub New()
        For Each v As Integer In System.Enum.GetValues(GetType(UnitKind))
            _List.Add(v)
        Next

        _defaultValue = UnitKind.Slab
    End Sub

    ''' <summary>
    ''' Shadows the base method, so calls made through EnumFilter do not reach this one. The mutex
    ''' makes only one caller create the instance, and later calls return that same instance.
    ''' </summary>
    Public Shared Shadows Function GetInstance() As UnitKindFilter
        locMutex.WaitOne()
        Try
            If locEnumFilter Is Nothing Then
                locEnumFilter = New UnitKindFilter
            End If
        Finally
            locMutex.ReleaseMutex()
        End Try
        Return CType(locEnumFilter, UnitKindFilter)
    End Function

    Public Overrides Function GetList() As System.Collections.Generic.List(Of UnitKind)
        ' Requires a view controller whose Model is a BELNONIAPosition; any other model makes this
        ' cast throw.
        Dim pos As BELNONIAPosition = DirectCast(DirectCast(_ViewController, SellaVia.Common.IController).Model, BELNONIAPosition)

        ' The list is rebuilt on every call, replacing the full set filled in by the constructor.
        _List.Clear()
        ' The offered kinds depend on the first component's construction unit kind. Slab
        ' and WallFace are always offered; JoistSide is left out when the component is a
        ' JoistSide or a Slab; Support is added only for a WallFace.
        Select Case pos.Geometry.Component1.ConstrUnitKind
            Case UnitKind.JoistSide
                _List.Add(UnitKind.Slab)
                _List.Add(UnitKind.WallFace)
            Case UnitKind.Slab
                _List.Add(UnitKind.Slab)
                _List.Add(UnitKind.WallFace)
            Case UnitKind.Support
                _List.Add(UnitKind.JoistSide)
                _List.Add(UnitKind.Slab)
                _List.Add(UnitKind.WallFace)
            Case UnitKind.WallSide
                _List.Add(UnitKind.JoistSide)
                _List.Add(UnitKind.Slab)
                _List.Add(UnitKind.WallFace)
            Case UnitKind.Free
                _List.Add(UnitKind.JoistSide)
                _List.Add(UnitKind.Slab)
                _List.Add(UnitKind.WallFace)
            Case UnitKind.WallFace
                _List.Add(UnitKind.JoistSide)
                _List.Add(UnitKind.Slab)
                _List.Add(UnitKind.WallFace)
                _List.Add(UnitKind.Support)
            Case Else
                _List.Add(UnitKind.JoistSide)
                _List.Add(UnitKind.Slab)
                _List.Add(UnitKind.WallFace)
        End Select

        ' Returns the same list instance each time, so a list obtained earlier changes on the next
        ' call.
        Return _List
    End Function

    ''' <summary>
    ''' Adds nothing to the base ToString.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return MyBase.ToString
    End Function
End Class
