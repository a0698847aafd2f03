Imports SellaVia.ViewGraphic

''' <summary>
''' View of the carrying component (component 2) on its joint face, placed by the joint offsets
''' (X by JointDisalignmentX, Y down by JointDisalignmentY), with the cut-off areas and the dowels of
''' the selected solution.
''' </summary>
Public Class CarryingCompGraphic
    Inherits ResultGraphicBase

    Private Shared _locGraphic As CarryingCompGraphic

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
    Public Shared Function GetInstance() As CarryingCompGraphic
        _locMutex.WaitOne()
        Try
            If _locGraphic Is Nothing Then
                _locGraphic = New CarryingCompGraphic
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

        Dim left As Double = _U_JDX
        Dim top As Double = -_U_JDY

        _locPicture.Clear()
        _locPicture.Add(_Comp2)
        ' For example, length 1800, height 250 and offsets 300 / 80 give (300,-330) to (2100,-80).
        _Comp2.SetValue(left, top - _Chight, left + _Clength, top)
        _Comp2.FillColor = Color.SteelBlue
        _Comp2.LineStyle = Drawing2D.DashStyle.Solid
        _Comp2.LineWidth.Printer = 0.1

        _ZeroPoint = New SpecialPoint
        _locPicture.Add(_ZeroPoint)
        _ZeroPoint.SetValues(20, 0, 0)

        Dim DL As New vp_Dimensional_Line(_locPicture.Viewport)
        DL.MLFakt = _FactDimLine + 0.7
        _locPicture.Add(DL)
        DL.SetValue(left, top - _Chight - DL.Height, left + _Clength, top - _Chight - DL.Height, My.Resources.BelnoniaGrafic2D.LengthL)
        DL = New vp_Dimensional_Line(_locPicture.Viewport)
        DL.MLFakt = _FactDimLine + 0.7
        _locPicture.Add(DL)
        DL.SetValue(left - DL.Height, top, left - DL.Height, top - _Chight, My.Resources.BelnoniaGrafic2D.HightH)

        VTypeLeftpaint()
        VTypeRightpaint()
        ' The dowel spacings are chained from the top left corner of the component.
        _XBase = left
        _YBase = _U_JDY
        Thornpaint()

        _locPicture.Reset()
    End Sub

End Class
