' Draws the shared result overlays for a two-component joint: dimensioned offcut areas, thorns
' with numbered position labels, and chained thorn spacing dimensions. SetComponentCoordinates
' extends the base coordinates with the overlap span of both components, millimetre sizes, a zoom
' factor, a hatch brush, picture bounds and scale factors. VTypeLeftpaint, VTypeRightpaint and
' Thornpaint read those fields and add elements to the shared _locPicture, so
' SetComponentCoordinates has to run before them. Thornpaint starts its spacing chain at
' _XBase/_YBase and leaves _XBase at the last thorn.
Imports System.Drawing
Imports BELNONIA.Interfaces
Imports BELNONIA.DetCalcValue
Imports SellaVia.Measurement
Imports SellaVia.ViewGraphic

Public MustInherit Class ResultGraphicBase
    Inherits GraphicBase

    '-----------------------------------------
    '--- Bemassungselemente
    '-----------------------------------------
    Protected _Bhight As Double
    Protected _Chight As Double
    Protected _Blength As Double
    Protected _Clength As Double
    Protected _U_JDY As Double          ' vertikaler Versatz der zu verbindenden Bauteile
    Protected _U_JDX As Double          ' horizontaler Versatz der zu verbindenden Bauteile
    Protected _U_W As Double
    Protected _HatchBrush As Drawing2D.HatchBrush       ' Schraffurfüllung für Verschnitt graphik
    Protected _DL As vp_Dimensional_Line
    Protected _XBase As Double      ' start X-Punkte der Bemaßung
    Protected _YBase As Double      ' start Y-Punkte der Bemaßung
    Protected _UJ_startX As Double
    Protected _UJ_endX As Double
    Protected _UJ_startY As Double
    Protected _UJ_endY As Double
    Protected _zoomFactor As Double

    ''' <summary>
    ''' Festlegung der Koordinaten der Schnittgrafik A-A, der Komponenten und der Einbundtiefen
    ''' </summary>
    ''' <remarks>die Einbundtiefen der einzelnen Ringe werden noch API-Aufrufen ermittelt</remarks>
    Protected Overrides Sub SetComponentCoordinates()
        Dim m_pos_x As Double
        Dim m_pos_y As Double

        MyBase.SetComponentCoordinates()
        ' The overlap span is where both components exist. With _length1=1000, _length2=800 and
        ' _UJ_DX=300, it runs from 300 to min(1000, 1100)=1000. Y grows negative downward:
        ' _hight1=500, _hight2=400 and _UJ_DY=200 give _UJ_endY=max(-500,-600)=-500 and
        ' _UJ_startY=-200.
        _UJ_endX = Math.Min(_length1, _length2 + _UJ_DX)
        _UJ_startX = Math.Max(0, _UJ_DX)
        _UJ_endY = Math.Max(-_hight1, -(_hight2 + _UJ_DY))
        _UJ_startY = Math.Min(0, -_UJ_DY)

        _Bhight = _DatComp1.Hight(Linear.mm)
        _Blength = _DatComp1.len(Linear.mm)
        ' Takes the largest of the four component dimensions divided by 3000. A largest dimension
        ' of 6000 mm gives 2, which Thornpaint passes to the position labels.
        _zoomFactor = Math.Max(_Bhight / 3000, _Blength / 3000)
        _Chight = _DatComp2.Hight(Linear.mm)
        _zoomFactor = Math.Max(_Chight / 3000, _zoomFactor)
        _Clength = _DatComp2.len(Linear.mm)
        _zoomFactor = Math.Max(_Clength / 3000, _zoomFactor)
        _U_JDY = _DatUnitJ1.JointDisalignmentY(Linear.mm)    ' vertikaler Versatz der zu verbindenden Bauteile
        _U_W = _DatUnitJ1.Width(Linear.mm)      ' Dicke der Grundplatte
        _U_JDX = _DatUnitJ1.JointDisalignmentX(Linear.mm)    ' horizontaler Versatz der zu verbindenden Bauteile

        '  Schraffurfüllung 
        _HatchBrush = New Drawing2D.HatchBrush(Drawing2D.HatchStyle.BackwardDiagonal, Color.LightGray, Color.Transparent)

        ' --- Schnittfigur A-A für Komponente und Einbindetiefe -----
        m_pos_x = Math.Min(0, _U_JDX)
        m_pos_y = -Math.Max(_Bhight, _Chight + _U_JDY)

        Dim vp_point As Point
        vp_point.X = CInt(m_pos_x)
        vp_point.Y = CInt(m_pos_y)
        Dim vp_point2 As Point
        vp_point2.X = CInt(Math.Max(_Blength, _Clength + _U_JDX))
        vp_point2.Y = CInt(Math.Max(0, -_U_JDY))

        '    Grenzwerte für die Länge und Höhe der Combi
        Dim m_detLength As Double
        ' m_detLength takes the vertical extent and m_detHight the horizontal one. For example,
        ' _U_JDY=-100 with _Bhight=500 and _Chight=550 gives max(600, 550)=600.
        If _U_JDY < 0 Then
            m_detLength = Math.Max(_Bhight - _U_JDY, _Chight)
        Else
            m_detLength = Math.Max(_Chight + _U_JDY, _Bhight)
        End If
        Dim m_detHight As Double
        If _U_JDX < 0 Then
            m_detHight = Math.Max(_Blength - _U_JDX, _Clength)
        Else
            m_detHight = Math.Max(_Clength + _U_JDX, _Blength)
        End If
        ' Bounds is added first and given its extent after; the other elements in this file follow
        ' the same order.
        _locPicture.Add(_Bounds)
        _Bounds.SetValue(vp_point.X, vp_point.Y, vp_point2.X, vp_point2.Y)

        ' Both scale factors grow linearly with the larger extent. _detLength=3000 gives
        ' _FactDimLine=0.8 and _FactComp=1.5.
        _detLength = Math.Max(m_detHight, m_detLength)
        _FactDimLine = _detLength * 0.0002 + 0.2
        _FactComp = _detLength * 0.0005
    End Sub

    Public Sub New()
        MyBase.New()

        ' Initialisierung der Graphikkomponenten mit den Standardwerten
        ' ohne Initialisierung werden alle Linienbreiten := 0 (unsichtbar)
        Me.CreateGraphic()
    End Sub

    ''' <summary>
    ''' Hatches the left offcut from _UJ_startX over the width _UJ_V_AreaLeft and dimensions it
    ''' along y=0. This happens when either the left or the overall offcut is checked.
    ''' </summary>
    Protected Sub VTypeLeftpaint()
        '--- Verschnitt links ---
        If _DatUnitJ1.VTypLeftChecked Or _DatUnitJ1.VTypOverallChecked Then
            _locPicture.Add(_V_AreaLeft)
            _V_AreaLeft.Brush = _HatchBrush
            _V_AreaLeft.SetValue(_UJ_startX, _UJ_endY, _UJ_startX + _UJ_V_AreaLeft, _UJ_startY)
            _V_AreaLeft.LineStyle = Drawing2D.DashStyle.Solid

            _DL = New vp_Dimensional_Line(_locPicture.Viewport)
            _DL.MLFakt = _FactDimLine + 0.7
            _DL.TextPortrayal = vp_DimensionalObject.eTextPortrayal.UnitsFromProperties
            _locPicture.Add(_DL)
            If _DatUnitJ1.VTypLeftChecked Then
                _DL.SetValue(_UJ_startX + _UJ_V_AreaLeft, 0, _UJ_startX, 0, "LVL=")
            End If
            ' Both checks can be set at once. The same _DL is then set again, so "LV=" replaces
            ' "LVL=".
            If _DatUnitJ1.VTypOverallChecked Then
                _DL.SetValue(_UJ_startX + _UJ_V_AreaLeft, 0, _UJ_startX, 0, "LV=")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Mirror of the left case: the area ends at _UJ_endX and extends _UJ_V_AreaRight to the left.
    ''' </summary>
    Protected Sub VTypeRightpaint()
        '--- Verschnitt Rechts ---
        If _DatUnitJ1.VTypRightChecked Then
            _locPicture.Add(_V_AreaRight)
            _V_AreaRight.Brush = _HatchBrush
            _V_AreaRight.SetValue(_UJ_endX - _UJ_V_AreaRight, _UJ_endY, _UJ_endX, _UJ_startY)
            _V_AreaRight.LineStyle = Drawing2D.DashStyle.Solid

            _DL = New vp_Dimensional_Line(_locPicture.Viewport)
            _DL.MLFakt = _FactDimLine + 0.7
            _DL.TextPortrayal = vp_DimensionalObject.eTextPortrayal.UnitsFromProperties
            _locPicture.Add(_DL)
            _DL.SetValue(_UJ_endX, 0, _UJ_endX - _UJ_V_AreaRight, 0, "LVR=")
        End If
    End Sub

    ''' <summary>
    ''' Needs a non-empty calculation list. A first pass draws each thorn with a label numbered from
    ''' 1. A second pass chains horizontal spacing dimensions. Two vertical dimensions are then
    ''' drawn beside component 2.
    ''' </summary>
    Protected Sub Thornpaint()

        '--- Anker----
        If Not _actCalcList Is Nothing AndAlso _actCalcList.CalcList().Count > 0 Then
            'Das vp-Picture zum Zeichnen der Bemassung
            Dim m_pl_y_dir As Double
            Dim m_pl_X_dir As Double
            Dim m_XBase As Double
            Dim m_BData As IThornData
            Dim i As Integer
            For i = 0 To _actCalcList.CalcList.Count - 1
                m_pl_y_dir = _actCalcList.CalcList()(i).th_pl_Y_dir
                m_pl_X_dir = _actCalcList.CalcList()(i).th_pl_X_dir
                Dim vp_list As New List(Of vp_Point)
                Dim vp_pt As New vp_Point
                vp_pt.X = m_pl_X_dir
                ' Plate Y is negated so that positive values lie below the zero line, matching the
                ' negative heights used above.
                vp_pt.Y = -m_pl_y_dir
                vp_pt.XDraw = 3
                vp_pt.YDraw = -4
                vp_list.Add(vp_pt)
                ' Built from the entry and component 2's height (_Chight).
                m_BData = New ThornData(True, _Chight, _actCalcList.CalcList()(i))
                Dim m_Graphic As New ThornGraphic
                _locPicture.Add(m_Graphic)
                m_Graphic.SetValues(m_pl_X_dir, -m_pl_y_dir, m_BData)
                Dim m_ReinfPosText2 As New ReinfPositionText()
                m_ReinfPosText2.GeneralPosDrawingKind = ReinfPositionText.PosDrawingKind.PosRectangle
                _locPicture.Add(m_ReinfPosText2)

                ' i + 1 makes labels start at 1 in list order; _zoomFactor sizes them.
                m_ReinfPosText2.SetValue(_locPicture.Viewport, vp_list, i + 1, _zoomFactor, 0)
            Next
            For i = 0 To _actCalcList.CalcList.Count - 1
                '    Bemassung der Einzeldornabstände
                m_pl_X_dir = _actCalcList.CalcList()(i).th_pl_X_dir
                _DL = New vp_Dimensional_Line(_locPicture.Viewport)
                _DL.MLFakt = _FactDimLine + 0.7
                _locPicture.Add(_DL)
                ' Each segment runs from the previous X to this thorn at height -_YBase. The first
                ' segment starts at _XBase, and advancing _XBase leaves it at the last thorn after
                ' the loop.
                _DL.SetValue(_XBase, -_YBase, m_pl_X_dir, -_YBase, "")
                _XBase = m_pl_X_dir
            Next
            '    Bemassung außen links senkrecht Y-Richtung
            m_XBase = Math.Max(_length2 + _UJ_DX, _length2)
            ' Only the first entry's Y is dimensioned vertically.
            m_pl_y_dir = _actCalcList.CalcList()(0).th_pl_Y_dir
            _DL = New vp_Dimensional_Line(_locPicture.Viewport)
            _DL.MLFakt = _FactDimLine + 0.7
            _locPicture.Add(_DL)
            _DL.SetValue(m_XBase, -_YBase, m_XBase, -m_pl_y_dir, "")
            ' Moves the second vertical line out by twice the first line's height so the two do
            ' not overlap.
            m_XBase += 2 * _DL.Height
            '   Distanzbemaßung außen linkssenkrecht Y-Richtung
            _DL = New vp_Dimensional_Line(_locPicture.Viewport)
            _DL.MLFakt = _FactDimLine + 0.7
            _locPicture.Add(_DL)
            _DL.SetValue(m_XBase, -m_pl_y_dir, m_XBase, 0, "")
        End If


    End Sub
End Class
