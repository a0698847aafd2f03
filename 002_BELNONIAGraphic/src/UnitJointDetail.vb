' Builds the joint detail section. After the base coordinates, it negates heights, _width1 and
' _UJ_DY, clears the shared picture and redraws everything. That includes the left component, the
' cover plate, the base plate, a zero-point marker, the selected thorn with arrows, and the height
' and offset dimensions. GetInstance returns one shared instance created under a mutex. Picture
' exposes the drawn _locPicture.
Imports System.Drawing
Imports BELNONIA.Interfaces
Imports BELNONIA.DetCalcValue
Imports SellaVia.ViewGraphic

Public Class UnitJointDetail
    Inherits GraphicBaseCutAA
    Private Shared locGraphic As UnitJointDetail ' locGraphic Instanz
    Private Shared locMutex As New Threading.Mutex  ' Mutex zum Schutz der Instanz

    Public Sub New()
        MyBase.New()
        Me.CreateGraphic()
    End Sub

    Public Shared Function GetInstance() As UnitJointDetail
        ' The mutex guards only the lazy creation; callers use the returned instance without
        ' holding it.
        locMutex.WaitOne()
        Try

            If locGraphic Is Nothing Then locGraphic = New UnitJointDetail()
        Finally
            ' Freigeben des Mutex
            locMutex.ReleaseMutex()
        End Try
        ' und zurückliefern
        Return locGraphic
    End Function

    ''' <summary>
    ''' Zugriff auf das Bild
    ''' </summary>
    Public ReadOnly Property Picture() As vp_Picture
        Get
            Return _locPicture
        End Get
    End Property
    ''' <summary>
    ''' Festlegung der Koordinaten der Schnittgrafik A-A, der Komponenten und der Einbundtiefen
    ''' </summary>
    ''' <remarks>die Einbundtiefen der einzelnen Ringe werden noch API-Aufrufen ermittelt</remarks>
    Protected Overrides Sub SetComponentCoordinates()
        MyBase.SetComponentCoordinates()

        ' Negating in place puts component 1 left of x=0 and both components below y=0. For
        ' example, _hight1=500 and _width1=300 make component 1 span (-300, -500) to (0, 0). Every
        ' step below depends on the negated values.
        _hight2 *= -1
        _width1 *= -1
        _hight1 *= -1
        _UJ_DY *= -1


        ' Clearing first keeps repeated calls from piling up elements.
        _locPicture.Clear()
        ' Linke Komponente mit Ringen = Komponente
        _locPicture.Add(_Comp1)
        _Comp1.SetValue(_width1, _hight1, 0, 0)
        _Comp1.FillColor = Color.YellowGreen
        _Comp1.LineStyle = Drawing2D.DashStyle.Solid
        _Comp1.LineWidth.Printer = 0.1

        ' rechte Komponente = Deckblech
        _locPicture.Add(_Comp2)
        _Comp2.SetValue(_UJ_width, _hight2 + _UJ_DY, _UJ_width + _width2, _UJ_DY)
        _Comp2.FillColor = Color.SteelBlue
        _Comp2.LineStyle = Drawing2D.DashStyle.Solid
        _Comp2.LineWidth.Printer = 0.1

        ' zentrale Grundplatte der Stoßlasche
        _locPicture.Add(_UnitJoint)
        Dim m_pt0, m_pt1 As PointF
        m_pt0.X = 0
        m_pt1.X = _UJ_width
        ' The base plate covers the shallower of the two depths down to the upper edge. With
        ' _hight1=-500, _hight2=-400 and _UJ_DY=-200, it spans Y from max(-500, -600)=-500 to
        ' -200.
        m_pt0.Y = Math.Max(_hight1, _hight2 + _UJ_DY)
        m_pt1.Y = Math.Min(0, _UJ_DY)
        _UnitJoint.SetValue(m_pt0.X, m_pt0.Y, m_pt1.X, m_pt1.Y)
        _UnitJoint.FillColor = Color.SandyBrown
        _UnitJoint.LineStyle = Drawing2D.DashStyle.Solid
        _UnitJoint.LineWidth.Printer = 0.1

        'Der Punkt für die Kugelstrahlung
        _ZeroPoint = New SpecialPoint
        _locPicture.Add(_ZeroPoint)
        ' A marker of radius 20 at the origin.
        _ZeroPoint.SetValues(20, 0, 0)

        'Die Anker die in diesem Schnitt liegen
        Dim m_BData As IThornData
        ' Draws only if selectedThorn is a valid index. Count=3 allows indices 0 to 2.
        If Not _actCalcList Is Nothing AndAlso _actCalcList.CalcList().Count - 1 >= _Calculation.selectedThorn Then
            m_BData = New ThornData(True, _UJ_Hight, _actCalcList.CalcList()(_Calculation.selectedThorn))
            Dim m_ThornGraphicSide As New ThornGraphicSide
            _locPicture.Add(m_ThornGraphicSide)
            ' Negated Y as in the other views, so the thorn sits below zero.
            m_ThornGraphicSide.SetValues(_UJ_width, -_actCalcList.CalcList()(_Calculation.selectedThorn).th_pl_Y_dir, m_BData)

            Dim m_PolygonArrow As vp_PolygonArrow
            'Bemaßung der Dornelänge links
            m_PolygonArrow = New vp_PolygonArrow(_locPicture.Viewport)
            _locPicture.Add(m_PolygonArrow)
            ' Both arrows have length 100*_FactComp+200, which is 350 when _FactComp=1.5. The left
            ' one is at x=-100 at angle 90, and the right one at _UJ_width+100 at angle 270,
            ' offset 400 each way from the thorn's Y.
            m_PolygonArrow.SetValue(-100, -(_actCalcList.CalcList()(_Calculation.selectedThorn).th_pl_Y_dir + 400) - (100 * _FactComp + 200), 100 * _FactComp + 200, 90)

            'Bemaßung der Dornelänge rechts
            m_PolygonArrow = New vp_PolygonArrow(_locPicture.Viewport)
            _locPicture.Add(m_PolygonArrow)
            m_PolygonArrow.SetValue(_UJ_width + 100, -(_actCalcList.CalcList()(_Calculation.selectedThorn).th_pl_Y_dir - 400) + (100 * _FactComp + 200), 100 * _FactComp + 200, 270)

        End If

        ' A negative _UJ_DY is dimensioned at the cover plate's outer edge, anything else at
        ' component 1's outer edge. Both cases measure from _UJ_DY to 0.
        If _UJ_DY < 0 Then
            Dim m_DL As vp_Dimensional_Line
            m_DL = New vp_Dimensional_Line(_locPicture.Viewport)
            m_DL.MLFakt = _FactDimLine + 0.7
            _locPicture.Add(m_DL)
            m_DL.SetValue(_UJ_width + _width2, _UJ_DY, _UJ_width + _width2, 0, "")
            _locPicture.Reset()
        Else
            Dim m_DL As vp_Dimensional_Line
            m_DL = New vp_Dimensional_Line(_locPicture.Viewport)
            m_DL.MLFakt = _FactDimLine + 0.7
            _locPicture.Add(m_DL)
            m_DL.SetValue(_width1, _UJ_DY, _width1, 0, "")
        End If

        Dim DL As vp_Dimensional_Line
        DL = New vp_Dimensional_Line(_locPicture.Viewport)
        DL.MLFakt = _FactDimLine + 0.7
        _locPicture.Add(DL)
        ' The height of component 1 at its outer edge, followed by the height of the cover plate
        ' at its outer edge.
        DL.SetValue(_width1, 0, _width1, _hight1, "")

        DL = New vp_Dimensional_Line(_locPicture.Viewport)
        DL.MLFakt = _FactDimLine + 0.7
        _locPicture.Add(DL)
        DL.SetValue(_UJ_width + _width2, _hight2 + _UJ_DY, _UJ_width + _width2, _UJ_DY, "")


        _locPicture.Reset()

    End Sub

End Class
