Imports SellaVia.ViewGraphic

''' <summary>
''' View of the bearing component (component 1) on its joint face: length along X from 0, height
''' downwards from 0, with the cut-off areas and the dowels of the selected solution.
''' </summary>
Public Class BearingCompGraphic
    Inherits ResultGraphicBase

    Private Shared _locGraphic As BearingCompGraphic

    ''' <summary>
    ''' Picture, worauf alle Objecte gezeichnet sind.
    ''' </summary>
    Public ReadOnly Property Picture As vp_Picture
        Get
            Return _locPicture
        End Get
    End Property

    ''' <summary>
    ''' The one shared instance of the results view; printing builds its own with New.
    ''' </summary>
    Public Shared Function GetInstance() As BearingCompGraphic
        _locMutex.WaitOne()
        Try
            If _locGraphic Is Nothing Then
                _locGraphic = New BearingCompGraphic
            End If
        Finally
            _locMutex.ReleaseMutex()
        End Try
        Return _locGraphic
    End Function

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub SetComponentCoordinates()
        MyBase.SetComponentCoordinates()

        _locPicture.Clear()
        _locPicture.Add(_Comp1)
        ' Top left corner at the origin. For example, length 2000 and height 300 give (0,-300)
        ' to (2000,0).
        _Comp1.SetValue(0, -_Bhight, _Blength, 0)
        _Comp1.FillColor = Color.YellowGreen
        _Comp1.LineStyle = Drawing2D.DashStyle.Solid
        _Comp1.LineWidth.Printer = 0.1

        _ZeroPoint = New SpecialPoint
        _locPicture.Add(_ZeroPoint)
        _ZeroPoint.SetValues(20, 0, 0)

        Dim DL As New vp_Dimensional_Line(_locPicture.Viewport)
        DL.MLFakt = _FactDimLine + 0.7
        _locPicture.Add(DL)
        DL.SetValue(0, -_Bhight - DL.Height, _Blength, -_Bhight - DL.Height, My.Resources.BelnoniaGrafic2D.LengthL)
        DL = New vp_Dimensional_Line(_locPicture.Viewport)
        DL.MLFakt = _FactDimLine + 0.7
        _locPicture.Add(DL)
        DL.SetValue(-DL.Height, 0, -DL.Height, -_Bhight, My.Resources.BelnoniaGrafic2D.HightH)

        VTypeLeftpaint()
        VTypeRightpaint()
        ' The dowel spacings are chained from the top left corner of the component.
        _XBase = 0
        _YBase = 0
        Thornpaint()

        _locPicture.Reset()
    End Sub

End Class
