' Holds one thrust thorn: its designation, a determining and an existing point load, its X and Y
' place, the counts of 20 and 30 fire-protection cuffs, and two reinforcement sets. Each property
' setter raises PropertyChanged only when the value actually changes, and ThrustThornList forwards
' these events to its own listeners. GetXMLValues and SetXMLValues use the same element names,
' with loads in N and places in mm, so a saved thorn can be read back. CompareTo orders thorns by
' their X place.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports SellaVia
Imports SellaVia.Data
Imports SellaVia.Common
Imports SellaVia.Measurement
Imports System.Text

<Serializable()>
Public Class ThrustThorn
    Implements Common.IModel
    Implements Data.IDataXMLValues
    Implements IComparable

    Private _Designation As String = String.Empty
    Private _ArticelNumber As String = String.Empty
    Private _DeterminingLoad As Pointload = Pointload.Create()
    Private _ExistingLoad As Pointload = Pointload.Create()
    Private _placeXDirection As Linear = Linear.Create()
    Private _placeYDirection As Linear = Linear.Create()
    Private _FireProtectionCuff20 As Integer
    Private _FireProtectionCuff30 As Integer
    Private _ArmCarrying As New UnitReinforcement_Thorn
    Private _ArmLoadBearing As New UnitReinforcement_Thorn

    ''' <summary>
    ''' Maps the joint width to cuff counts. Both counts are reset first, so a false flag leaves
    ''' zero of each. Widths up to 3 give one 20 cuff, 4 gives one 30 cuff, 5 gives two 20 cuffs,
    ''' and 6 or more give one of each. For example, width 5 yields FireProtectionCuff20 = 2 and
    ''' FireProtectionCuff30 = 0. Setting these counts raises no PropertyChanged.
    ''' </summary>
    Public Sub set_FireProtectionCuff(UJ_width As Integer, is_FireProtectionCuff As Boolean)
        _FireProtectionCuff30 = 0
        _FireProtectionCuff20 = 0
        If is_FireProtectionCuff = True Then
            Select Case UJ_width
                ' Is <= 2 also catches zero and negative widths, and 3 is listed separately so it
                ' shares this branch.
                Case Is <= 2, 3
                    _FireProtectionCuff20 = 1
                Case 4
                    _FireProtectionCuff30 = 1
                Case 5
                    _FireProtectionCuff20 = 2
                Case Else
                    _FireProtectionCuff30 = 1
                    _FireProtectionCuff20 = 1
            End Select

        End If

    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub OnPropertyChanged(info As String)
        ' The property name is prefixed with the runtime type name, so a Designation change is
        ' reported as ThrustThorn.Designation to whoever listens through the list.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(String.Format("{0}.{1}", [GetType]().Name, info)))
    End Sub

    Public ReadOnly Property FireProtectionCuff20 As Integer
        Get
            Return _FireProtectionCuff20
        End Get
    End Property

    Public ReadOnly Property FireProtectionCuff30 As Integer
        Get
            Return _FireProtectionCuff30
        End Get
    End Property

    Public ReadOnly Property ArmLoadBearing As UnitReinforcement_Thorn
        Get
            Return _ArmLoadBearing
        End Get
    End Property

    Public ReadOnly Property ArmCarrying As UnitReinforcement_Thorn
        Get
            Return _ArmCarrying
        End Get
    End Property

    Public Property Designation As String
        Get
            Return _Designation
        End Get
        Set(value As String)
            If _Designation <> value Then
                _Designation = value
                OnPropertyChanged("Designation")
            End If

        End Set
    End Property

    ''' <summary>
    ''' Default indexed property: the unit argument picks the scale of the number read or written,
    ''' so thorn(Pointload.kN) and DeterminingLoad(Pointload.N) address the same stored load. The
    ''' setter compares in the requested unit, so writing an equal value raises no event.
    ''' </summary>
    Default Public Property DeterminingLoad(unit As MeasurementUnit(Of Pointload)) As Double
        Get
            Return _DeterminingLoad.Value(unit)
        End Get
        Set(value As Double)
            If _DeterminingLoad.Value(unit) <> value Then
                _DeterminingLoad.Value(unit) = value
                OnPropertyChanged("DeterminingLoad")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Load actually acting on the thorn; ThrustThornList divides it by DeterminingLoad to get the
    ''' load degree.
    ''' </summary>
    Public Property ExistingLoad(unit As MeasurementUnit(Of Pointload)) As Double
        Get
            Return _ExistingLoad.Value(unit)
        End Get
        Set(value As Double)
            If _ExistingLoad.Value(unit) <> value Then
                _ExistingLoad.Value(unit) = value
                OnPropertyChanged("ExistingLoad")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Place along X, which is also the sort key used by CompareTo.
    ''' </summary>
    Public Property PlaceXDirection(unit As MeasurementUnit(Of Linear)) As Double
        Get
            Return _placeXDirection.Value(unit)
        End Get
        Set(value As Double)
            If _placeXDirection.Value(unit) <> value Then
                _placeXDirection.Value(unit) = value
                OnPropertyChanged("PlaceXDirection")
            End If
        End Set
    End Property

    Public Property PlaceYDirection(unit As MeasurementUnit(Of Linear)) As Double
        Get
            Return _placeYDirection.Value(unit)
        End Get
        Set(value As Double)
            If _placeYDirection.Value(unit) <> value Then
                _placeYDirection.Value(unit) = value
                OnPropertyChanged("PlaceYDirection")
            End If
        End Set
    End Property

#Region "Data load/save"

    ''' <summary>
    ''' Loads are written in N with at most two decimals by the 0.## format, so 12345.678 N becomes
    ''' 12345.68, while places keep the default Double text. The element is named TrustThorn;
    ''' ThrustThornList.SetXMLValues reads every child of its list node whatever its name.
    ''' </summary>
    Public Function GetXMLValues() As String Implements IDataXMLValues.GetXMLValues
        Dim output As New Text.StringBuilder()
        output.Append("<TrustThorn>")

        output.Append(SellaVia.XML.ValueString("Designation", _Designation.ToString()))

        output.Append(SellaVia.XML.ValueString("DeterminingLoad", _DeterminingLoad.Value(Pointload.N).ToString("0.##")))
        output.Append(SellaVia.XML.ValueString("ExistingLoad", _ExistingLoad.Value(Pointload.N).ToString("0.##")))
        output.Append(SellaVia.XML.ValueString("placeXDirection", _placeXDirection.Value(Linear.mm).ToString()))
        output.Append(SellaVia.XML.ValueString("placeYDirection", _placeYDirection.Value(Linear.mm).ToString()))
        output.Append(SellaVia.XML.ValueString("FireProtectionCuff20", _FireProtectionCuff20.ToString()))
        output.Append(SellaVia.XML.ValueString("FireProtectionCuff30", _FireProtectionCuff30.ToString()))

        ' Each reinforcement set gets its own wrapper element because
        ' UnitReinforcement_Thorn.SetXMLValues looks for its Reinforcement element under the node
        ' it is given.
        output.Append("<ArmCarrying>")
        output.Append(_ArmCarrying.GetXMLValues())
        output.Append("</ArmCarrying>")

        output.Append("<ArmLoadBearing>")
        output.Append(_ArmLoadBearing.GetXMLValues())
        output.Append("</ArmLoadBearing>")

        output.Append("</TrustThorn>")

        Return output.ToString
    End Function

    ''' <summary>
    ''' Expects the thorn element itself and reads each value from its named child. The fallback is
    ''' 1000 mm for places, and zero or empty text for the rest. Fields are written directly, so
    ''' loading raises no PropertyChanged.
    ''' </summary>
    Public Sub SetXMLValues(xmlNode As System.Xml.XmlNode) Implements Data.IDataXMLValues.SetXMLValues
        Dim ArmCarryingNode As System.Xml.XmlNode
        Dim ArmLoadBcearingNode As System.Xml.XmlNode

        If xmlNode Is Nothing Then Exit Sub

        _placeXDirection.Value(Linear.mm) = XML.GetAttributes(xmlNode.SelectSingleNode("placeXDirection"), "value", 1000.0R)
        _placeYDirection.Value(Linear.mm) = XML.GetAttributes(xmlNode.SelectSingleNode("placeYDirection"), "value", 1000.0R)
        _DeterminingLoad.Value(Pointload.N) = XML.GetAttributes(xmlNode.SelectSingleNode("DeterminingLoad"), "value", 0.0R)
        _ExistingLoad.Value(Pointload.N) = XML.GetAttributes(xmlNode.SelectSingleNode("ExistingLoad"), "value", 0.0R)
        _Designation = XML.GetAttributes(xmlNode.SelectSingleNode("Designation"), "value", "")
        _FireProtectionCuff20 = XML.GetAttributes(xmlNode.SelectSingleNode("FireProtectionCuff20"), "value", 0)
        _FireProtectionCuff30 = XML.GetAttributes(xmlNode.SelectSingleNode("FireProtectionCuff30"), "value", 0)

        ' Designations starting with BELNONIA get the HSD prefix. Once prefixed they no longer
        ' start with BELNONIA, so saving and reloading adds it only once.
        If _Designation.IndexOf("BELNONIA") = 0 Then
            _Designation = "HSD " + _Designation
        End If

        ' A missing arm node leaves that reinforcement set as it was constructed.
        ArmCarryingNode = xmlNode.SelectSingleNode("ArmCarrying")
        If (ArmCarryingNode IsNot Nothing) Then
            _ArmCarrying.SetXMLValues(ArmCarryingNode)
        End If

        ArmLoadBcearingNode = xmlNode.SelectSingleNode("ArmLoadBearing")
        If (ArmLoadBcearingNode IsNot Nothing) Then
            _ArmLoadBearing.SetXMLValues(ArmLoadBcearingNode)
        End If


    End Sub

#End Region
    ''' <summary>
    ''' Sorting a List(Of ThrustThorn) with this puts thorns in ascending X place in mm. Y is
    ''' ignored, so thorns with equal X compare as equal. Any other type makes CType throw, and this
    ''' is reported as InvalidCastException.
    ''' </summary>
    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        ' Cast the object to thrust thorn
        ' If the cast not possible, throw invalid cast exception
        Dim casted As ThrustThorn
        Try
            casted = CType(obj, ThrustThorn)
        Catch ex As Exception
            Throw New InvalidCastException("CompareTo functiont cannot compare objects of other kind")
        End Try

        ' Compare by place in mm, sign.
        Return Me._placeXDirection.Value(Linear.mm).CompareTo(CType(obj, ThrustThorn).PlaceXDirection(Linear.mm))
    End Function

End Class
