' Draws a joint between two components and the unit joint between them in a viewport picture, kept
' in step with the project model and the calculation results. The constructor gets the view
' controller and calculation service from ApplicationServices, attaches this view and subscribes
' to calculation events. Model property changes and calculation events all end in Refresh. Refresh
' re-checks the component data, picks the text mode from the design code, recomputes coordinates
' through the overridable SetComponentCoordinates and redraws the viewport. Selection-change
' handlers are attached in IsCalculated and removed in Cleared. GraphicBaseCutAA adds a bounding
' rectangle and scale factors for a cross-section.
Imports System.ComponentModel
Imports SellaVia
Imports SellaVia.Common
Imports SellaVia.ViewGraphic
Imports BELNONIA.Project
Imports BELNONIA.Interfaces


Public MustInherit Class GraphicBase
    Implements IView
#Region "Mitgliedsvariablen"
    ''' <summary>
    ''' Refresh sets this from the design code: False for PL, ITA, A and NL, True for any other
    ''' code; True also holds before the first successful Refresh.
    ''' </summary>
    Protected _isAsyText As Boolean = True
    Protected _locViewController As IViewController
    Protected _locPosition As BELNONIAPosition = Nothing
    Protected _locViewport As New vp_Viewport
    ''' <summary>
    ''' The picture is built on _locViewport, so the constructor sets units through
    ''' _locPicture.Viewport.
    ''' </summary>
    Protected _locPicture As New vp_Picture(_locViewport)
    Protected _locPrinter As New Print_PHYSICAL

    'Anzeigeobjekte
    Protected _Comp1 As New vp_Rectangle
    Protected _Comp2 As New vp_Rectangle
    Protected _V_AreaLeft As New vp_Rectangle
    Protected _V_AreaRight As New vp_Rectangle
    ''' <summary>
    ''' Component 1 and 2 dimensions in mm, filled by SetComponentCoordinates.
    ''' </summary>
    Protected _hight1 As Double
    Protected _width1 As Double
    Protected _length1 As Double
    Protected _hight2 As Double
    Protected _width2 As Double
    Protected _length2 As Double
    Protected _UnitJoint As New vp_Rectangle
    Protected _UJ_width As Double
    Protected _UJ_length As Double
    Protected _UJ_Hight As Double
    ''' <summary>
    ''' Joint disalignments in mm; DY shifts component 2 vertically against component 1 in the
    ''' coordinate formulas.
    ''' </summary>
    Protected _UJ_DX As Double
    Protected _UJ_DY As Double
    ''' <summary>
    ''' When VTypOverallChecked is set, the left area covers the whole unit joint length and the
    ''' right area is 0.
    ''' </summary>
    Protected _UJ_V_AreaLeft As Double
    Protected _UJ_V_AreaRight As Double
    ''' <summary>
    ''' SetComponentCoordinates sets only the Y values of these two points.
    ''' </summary>
    Protected _UJpRightDown As New vp_Point
    Protected _UJpLeftAbove As New vp_Point
    Protected _DatComp1 As Project.Component
    Protected _DatComp2 As Project.Component
    Protected _DatUnitJ1 As UnitJoint

    ''' <summary>
    ''' GraphicBaseCutAA adds this rectangle to the picture and sets its corners.
    ''' </summary>
    Protected _Bounds As New vp_Rectangle
    Protected _detLength As Double
    Protected _FactComp As Double
    Protected _FactDimLine As Double

    'Calculation-------------------------
    Protected _Calculation As ICalculation
    Protected _actCalcList As ICalculationList
    ''' <summary>
    ''' CreateGraphic appends the selected result list here each time it finds a valid selection.
    ''' </summary>
    Protected _actCalcListList As New List(Of ICalculationList)
    Protected _WorkPlaceManage As IWorkPlace = Nothing
    Protected _dowelData As IThornData
    Protected _slidingSocketData As IThornData
    ''' <summary>
    ''' Shared, so one mutex serves every instance of every derived view.
    ''' </summary>
    Protected Shared _locMutex As New System.Threading.Mutex()
    Protected _ZeroPoint As SpecialPoint
    ''' <summary>
    ''' IsCalculated switches this to ThornWithHighestLoad, and a thorn selection change sets it
    ''' back to selectedThorn.
    ''' </summary>
    Protected _ThornselectionCase As ThornselectionCases = ThornselectionCases.selectedThorn

#End Region
    Public Enum ThornselectionCases
        <SellaVia.Description("ausgewählter Dorn")> selectedThorn
        <SellaVia.Description("Dorn mit der meisten Bewehrung im Bauteil 1")> mostReinfThorn_Bt1
        <SellaVia.Description("Dorn mit der meisten Bewehrung im Bauteil 2")> mostReinfThorn_Bt2
        <SellaVia.Description("ausgelastetster Dorn")> ThornWithHighestLoadDegree
        <SellaVia.Description("meist belasteter Dorn")> ThornWithHighestLoad
    End Enum

#Region "Kontruktor"

    ''' <summary>
    ''' Order matters: Attach registers the view so ModelPropertyChanged gets notifications, and the
    ''' model is cast to BELNONIAPosition before checkCompData caches its component data. The
    ''' Boolean result is ignored here; Refresh checks it again later.
    ''' </summary>
    Public Sub New()
        _locPicture.Viewport.PrinterMeasure = vp_Viewport.eLongMeasure.mm
        _locPicture.Viewport.TextPortrayal = vp_Viewport.eTextPortrayal.Horizontal
        _locPicture.Viewport.SecondaryLMeasure = vp_Viewport.eLongMeasure.dm

        _locViewController = CType(BELNONIA.Project.ApplicationServices.GetInstance.GetService(GetType(IViewController)), IViewController)
        _locViewController.Attach(Me)
        _locPosition = CType(_locViewController.Model, BELNONIAPosition)
        _WorkPlaceManage = _locViewController

        'Calculation-------------------------
        _Calculation = CType(BELNONIA.Project.ApplicationServices.GetInstance.GetService(GetType(ICalculation)), ICalculation)
        ' Selection-change events are not wired here; Calculation_IsCalculated wires them once
        ' results exist.
        AddHandler _Calculation.IsCalculated, AddressOf Calculation_IsCalculated
        AddHandler _Calculation.Cleared, AddressOf Calculation_OnCleared

        checkCompData()

        AddHandler _locPicture.MeasureDistance.Stoped, AddressOf MeasureDistance_Stoped

    End Sub
#End Region

#Region "Overloads"
    ''' <summary>
    ''' Runs the default constructor first, then sets the thorn case; a later IsCalculated or thorn
    ''' change overwrites it.
    ''' </summary>
    Public Sub New(ThornselectionCase As ThornselectionCases)
        Me.New()
        _ThornselectionCase = ThornselectionCase
    End Sub

#End Region

#Region "Methods"
    ''' <summary>
    ''' If there is no ResultList, an empty CalculationList is used. If the list has entries and
    ''' selectedIndex is not negative, the selected list is taken. Otherwise _actCalcList keeps its
    ''' previous value.
    ''' </summary>
    Protected Sub CreateGraphic()

        _locPicture.Clear()

        If _Calculation.ResultList Is Nothing Then
            _actCalcList = New BELNONIA.Calculation.CalculationList
        ElseIf _Calculation.ResultList.Count > 0 AndAlso _Calculation.selectedIndex >= 0 Then
            _actCalcList = _Calculation.ResultList(_Calculation.selectedIndex)
            _actCalcListList.Add(_actCalcList)
        End If

        _locPicture.Viewport.ZoomAll()
    End Sub

    ''' <summary>
    ''' Precondition: _DatUnitJ1 must be set, which Refresh ensures by calling this only after
    ''' checkCompData returns True.
    ''' </summary>
    Protected Overridable Sub SetComponentCoordinates()
        _UJ_width = _locPosition.Geometry.UnitJoint.Width(Measurement.Linear.mm)
        _UJ_Hight = _locPosition.Geometry.UnitJoint.Hight(Measurement.Linear.mm)
        _UJ_length = _locPosition.Geometry.UnitJoint.Length(Measurement.Linear.mm)
        _UJ_DX = _DatUnitJ1.JointDisalignmentX(Measurement.Linear.mm)
        _UJ_DY = _DatUnitJ1.JointDisalignmentY(Measurement.Linear.mm)

        ' Example: overall checked with length 1000 gives left 1000 and right 0.
        If _DatUnitJ1.VTypOverallChecked Then
            _UJ_V_AreaLeft = _UJ_length
            _UJ_V_AreaRight = 0
        Else
            _UJ_V_AreaLeft = _DatUnitJ1.VTypLeftLength(Measurement.Linear.mm)
            _UJ_V_AreaRight = _DatUnitJ1.VTypRightLength(Measurement.Linear.mm)
        End If

        _DatComp1 = _locPosition.Geometry.Component1
        _DatComp2 = _locPosition.Geometry.Component2
        _hight1 = _DatComp1.Hight(Measurement.Linear.mm)
        _hight2 = _DatComp2.Hight(Measurement.Linear.mm)
        _length1 = _DatComp1.len(Measurement.Linear.mm)
        _width1 = _DatComp1.Width(Measurement.Linear.mm)
        _length2 = _DatComp2.len(Measurement.Linear.mm)
        _width2 = _DatComp2.Width(Measurement.Linear.mm)

        'DowelData
        If _Calculation.ResultList IsNot Nothing AndAlso _Calculation.ResultList.Count > _Calculation.selectedIndex And _Calculation.selectedIndex >= 0 Then
            _actCalcList = _Calculation.ResultList(_Calculation.selectedIndex)

            ' Leaving here also skips the Y updates below, so the two points keep their earlier
            ' values.
            If _actCalcList.CalcList Is Nothing Then Exit Sub

            ' When selectedThorn is out of range, the previous thorn data stays in place.
            If _actCalcList.CalcList.Count > _Calculation.selectedThorn Then
                _dowelData = New BELNONIA.DetCalcValue.ThornData(True, _hight2, _actCalcList.CalcList(_Calculation.selectedThorn))
                _slidingSocketData = New BELNONIA.DetCalcValue.ThornData(False, _hight1, _actCalcList.CalcList(_Calculation.selectedThorn))
            End If

        End If

        ' These are the top and bottom of the vertical overlap of both components, with component
        ' 2 shifted by DY. Example: h1=300, h2=250, DY=80 gives bottom min(300,330)=300 and top
        ' max(0,80)=80.
        _UJpRightDown.Y = Math.Min(_hight1, _hight2 + _UJ_DY)
        _UJpLeftAbove.Y = Math.Max(0, _UJ_DY)
    End Sub

    ''' <summary>
    ''' The model is read again from the controller so a replaced position is picked up. Nothing is
    ''' redrawn while any geometry part is missing.
    ''' </summary>
    Public Overridable Sub Refresh()
        'Refresh when Localisations or Units changed
        _locPosition = CType(_locViewController.Model, BELNONIAPosition)

        If checkCompData() Then
            Select Case _locPosition.GeneralStatements.DesignCode
                Case "PL", "ITA", "A", "NL"
                    _isAsyText = False
                Case Else
                    _isAsyText = True
            End Select

            SetComponentCoordinates()
            _locPicture.Viewport.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' With no valid result selection, _actCalcList is cleared before the redraw.
    ''' </summary>
    Private Sub Calculation_selectedIndexChanged(sender As Object, e As EventArgs)
        If _Calculation IsNot Nothing AndAlso _Calculation.ResultList IsNot Nothing AndAlso _Calculation.ResultList.Count > 0 AndAlso _Calculation.selectedIndex >= 0 Then
            _actCalcList = _Calculation.ResultList(_Calculation.selectedIndex)
        Else
            _actCalcList = Nothing
        End If
        Refresh()
    End Sub

    Private Sub Calculation_selectedThornChanged(sender As Object, e As EventArgs)
        _ThornselectionCase = ThornselectionCases.selectedThorn
        Refresh()
    End Sub
    ''' <summary>
    ''' Attaching the selection handlers here and removing them in OnCleared means selection changes
    ''' redraw only while results exist. With an empty ResultList, _actCalcList is left as it was.
    ''' </summary>
    Private Sub Calculation_IsCalculated(sender As Object, e As EventArgs)
        AddHandler _Calculation.selectedIndexChanged, AddressOf Calculation_selectedIndexChanged
        AddHandler _Calculation.selectedThornChanged, AddressOf Calculation_selectedThornChanged
        If _Calculation IsNot Nothing AndAlso _Calculation.ResultList IsNot Nothing AndAlso _Calculation.ResultList.Count > 0 Then
            If _Calculation.selectedIndex > -1 Then
                _actCalcList = _Calculation.ResultList(_Calculation.selectedIndex)
            Else
                _actCalcList = Nothing
            End If
        End If

        _ThornselectionCase = ThornselectionCases.ThornWithHighestLoad
        Refresh()
    End Sub

    Private Sub Calculation_OnCleared(sender As Object, e As EventArgs)
        _actCalcList = Nothing
        RemoveHandler _Calculation.selectedIndexChanged, AddressOf Calculation_selectedIndexChanged
        RemoveHandler _Calculation.selectedThornChanged, AddressOf Calculation_selectedThornChanged
        Refresh()
    End Sub

    ''' <summary>
    ''' Stops at the first missing link. As it goes, it caches component 1, component 2 and the unit
    ''' joint in the fields that SetComponentCoordinates reads.
    ''' </summary>
    Private Function checkCompData() As Boolean

        If _locPosition Is Nothing Then Return False
        If _locPosition.Geometry Is Nothing Then Return False
        _DatComp1 = _locPosition.Geometry.Component1
        If _DatComp1 Is Nothing Then Return False
        _DatComp2 = _locPosition.Geometry.Component2
        If _DatComp2 Is Nothing Then Return False
        _DatUnitJ1 = _locPosition.Geometry.UnitJoint
        If _DatUnitJ1 Is Nothing Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Returns _Bounds typed as Object, so callers must cast it to vp_Rectangle.
    ''' </summary>
    Protected ReadOnly Property getBounds As Object
        Get
            Return _Bounds
        End Get
    End Property
    ''' <summary>
    ''' LConv turns the raw deltas into the secondary length unit, dm as set in the constructor, and
    ''' the angles are Atan2 in degrees. Example: dX=3, dY=4 gives 5 and 53.13°. In a 3D viewport,
    ''' XZ and YZ angles are also reported. Format item {0} is the line break.
    ''' </summary>
    Private Sub MeasureDistance_Stoped(sender As Object, e As EventArgs)
        If _locPicture.MeasureDistance.StartPoint IsNot Nothing Then
            Dim dX As Double = _locPicture.Viewport.LConv(_locPicture.MeasureDistance.EndPoint.X - _locPicture.MeasureDistance.StartPoint.X)
            Dim dY As Double = _locPicture.Viewport.LConv(_locPicture.MeasureDistance.EndPoint.Y - _locPicture.MeasureDistance.StartPoint.Y)
            Dim dA As Double = Math.Atan2(dY, dX) * 180 / Math.PI
            Dim LMeasStr = _locPicture.Viewport.SecondaryLMeasure_Str

            If TypeOf _locPicture.Viewport Is vp_Viewport3D Then
                Dim dZ As Double = _locPicture.Viewport.LConv(_locPicture.MeasureDistance.EndPoint.Z - _locPicture.MeasureDistance.StartPoint.Z)
                Dim dAZ As Double = Math.Atan2(dZ, dX) * 180 / Math.PI
                Dim dAT As Double = Math.Atan2(dZ, dY) * 180 / Math.PI
                MessageBox.Show(String.Format("The distance is {1:0.0####} {8}.{0}{0}dx = {2:0.0####} {8}; dy = {3:0.0####} {8}; dz = {4:0.0####} {8}{0}angleXY = {5:0.0####}°; angleXZ = {6:0.0####}°; angleYZ = {7:0.0####}°", vbCrLf, _locPicture.Viewport.LConv(_locPicture.MeasureDistance.Distance), dX, dY, dZ, dA, dAZ, dAT, LMeasStr), "Distance", MessageBoxButtons.OK)
            Else
                MessageBox.Show(String.Format("The distance is {1:0.0####} {5}.{0}{0}dx = {2:0.0####} {5}; dy = {3:0.0####} {5}; angle = {4:0.0####}°", vbCrLf, _locPicture.Viewport.LConv(_locPicture.MeasureDistance.Distance), dX, dY, dA, LMeasStr), "Distance", MessageBoxButtons.OK)
            End If
        End If
    End Sub

    ''' <summary>
    ''' PropertyName can hold several names joined by "|", and each part is handled in turn. Every
    ''' match redraws first and then switches the workplace to Geometry, Loads or Results.
    ''' </summary>
    Public Sub ModelPropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements IView.ModelPropertyChanged

        Dim sAstr() As String = e.PropertyName.Split("|")

        For i = 0 To sAstr.Length - 1
            Select Case sAstr(i)
                Case ""
                    'Funktion erwünscht bei UserInput (Aenderung an IController-Schnittstelle)
                    'Funktion unerwünscht bei Loescheintrag (Model-Objekt vorhanden)
                Case "IModel"
                    Me.Refresh()

                Case "Component.Width", "Component.Hight", "Component.len", "Component.ConstrUnitKind"
                    Me.Refresh()
                    _WorkPlaceManage.WorkPlace = "Geometry"
                Case "UnitJoint.Length", "UnitJoint.Width", "UnitJoint.JointDisalignmentX", "UnitJoint.JointDisalignmentY"
                    Me.Refresh()
                    _WorkPlaceManage.WorkPlace = "Geometry"

                Case "LinearLoadList.Add", "LinearLoadList.RemoveAt", "LinearLoad.LoadStart", "LinearLoad.LoadEnd"
                    Me.Refresh()
                    _WorkPlaceManage.WorkPlace = "Loads"
                Case "LinearLoad.LoadAtStart", "LinearLoad.LoadAtEnd"
                    Me.Refresh()
                    _WorkPlaceManage.WorkPlace = "Loads"

                Case "PointLoadList.Add", "PointLoadList.RemoveAt"
                    Me.Refresh()
                    _WorkPlaceManage.WorkPlace = "Loads"

                Case "BELNONIAPointLoad.LoadPoint", "BELNONIAPointLoad.LoadAtPoint"
                    Me.Refresh()
                    _WorkPlaceManage.WorkPlace = "Loads"

                Case Else
                    ' Any V-type change of the unit joint switches to the Results workplace.
                    If sAstr(i).Equals("UnitJoint.VTypLeftChecked") _
                            OrElse sAstr(i).Equals("UnitJoint.VTypRightChecked") _
                            OrElse sAstr(i).Equals("UnitJoint.VTypOverallChecked") _
                            OrElse sAstr(i).Equals("UnitJoint.VTypLeftLength") _
                            OrElse sAstr(i).Equals("UnitJoint.VTypRightLength") Then

                        Me.Refresh()
                        _WorkPlaceManage.WorkPlace = "Results"

                    End If
            End Select
        Next
    End Sub

#End Region
End Class

''' <summary>
''' Cross-section view whose coordinate step also sets the bounding rectangle and size-based scale
''' factors.
''' </summary>
Public MustInherit Class GraphicBaseCutAA
    Inherits GraphicBase

#Region "Methods"

    ''' <summary>
    ''' The base runs first, including the thorn data. Width and height are then read again, with
    ''' the unit joint taken from the cached _DatUnitJ1.
    ''' </summary>
    Protected Overrides Sub SetComponentCoordinates()
        MyBase.SetComponentCoordinates()
        'Vektoren der pic-Objekte zuweisen
        _hight1 = _DatComp1.Hight(Measurement.Linear.mm)
        _width1 = _DatComp1.Width(Measurement.Linear.mm)

        _hight2 = _DatComp2.Hight(Measurement.Linear.mm)
        _width2 = _DatComp2.Width(Measurement.Linear.mm)

        _UJ_DY = _DatUnitJ1.JointDisalignmentY(Measurement.Linear.mm)
        _UJ_width = _DatUnitJ1.Width(Measurement.Linear.mm)
        _UJ_Hight = _DatUnitJ1.Hight(Measurement.Linear.mm)

        ' Example: w1=400, UJ width 20, w2=400, h1=300, h2=250, DY=80 gives corners (-400,-330)
        ' and (420,0).
        Dim LeftDown As New Point
        LeftDown.X = -_width1
        LeftDown.Y = -Math.Max(_hight1, (_hight2 + _UJ_DY))
        Dim RightAbove As New Point
        RightAbove.X = _UJ_width + _width2
        RightAbove.Y = Math.Max(0, -_UJ_DY)

        'Extreme Höhe der Betonteile
        Dim costHight As Double
        ' Takes the highest concrete edge with the DY shift applied. DY=80 gives max(330,300)=330,
        ' and DY=-50 gives max(350,250)=350.
        If _UJ_DY < 0 Then
            costHight = Math.Max(_hight1 - _UJ_DY, _hight2)
        Else
            costHight = Math.Max(_hight2 + _UJ_DY, _hight1)
        End If
        Dim costLength As Double = _width1 + _UJ_width + _width2


        _locPicture.Add(_Bounds)
        _Bounds.SetValue(LeftDown.X, LeftDown.Y, RightAbove.X, RightAbove.Y)


        ' The larger extent scales dimension lines and components. With the example, 820 gives
        ' FactDimLine 0.364 and FactComp 0.41.
        _detLength = Math.Max(costLength, costHight)
        _FactDimLine = _detLength * 0.0002 + 0.2
        _FactComp = _detLength * 0.0005

    End Sub
#End Region

#Region "Konstruktor"
    Public Sub New()
        MyBase.New()
    End Sub
#End Region

End Class
