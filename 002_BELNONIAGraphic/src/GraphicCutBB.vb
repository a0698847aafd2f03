' Builds a singleton drawing of two components, the joint between them, a zero point and labelled
' dimension lines. GetInstance creates the only instance under the shared mutex, and the
' constructor calls CreateGraphic. SetComponentCoordinates overrides the base layout. It negates
' local copies of the lengths, of _width1 and of _UJ_DX, so the inherited fields keep their signs.
' It then clears the picture and fills it again. _UJ_DX serves as the vertical offset of the
' second component. Picture exposes the same picture object.
Imports BELNONIA.Interfaces
Imports SellaVia.Common
Imports SellaVia.ViewGraphic


''' <summary>
''' Topcut -Universalscheibe
''' </summary>
Public Class GraphicCutBB
    Inherits GraphicBase
#Region "global"
    ''' <summary>
    ''' Ein instanz dieser Klasse
    ''' </summary>
    Private Shared _locGraphic As GraphicCutBB
#End Region
#Region "Properties"
    ''' <summary>
    ''' Picture, worauf alle Objecte gezeichnet sind.
    ''' </summary>
    Public ReadOnly Property Picture As vp_Picture
        Get
            ' Returns the inherited picture that SetComponentCoordinates rebuilds on each call.
            Return _locPicture
        End Get
    End Property
#End Region
#Region "CheckMethoden"
    ''' <summary>
    ''' Lazy singleton: the shared mutex serialises creation, so every caller receives the same
    ''' instance.
    ''' </summary>
    Public Shared Function GetInstance() As GraphicCutBB
        _locMutex.WaitOne()
        Try
            If _locGraphic Is Nothing Then
                _locGraphic = New GraphicCutBB
            End If
        Finally
            ' The mutex is released in Finally even if construction throws.
            _locMutex.ReleaseMutex()
        End Try
        Return _locGraphic
    End Function
#End Region

    ''' <summary>
    ''' Instanz erzeugen, für die Schleifenscheibe
    ''' </summary>
    Sub New()
        CreateGraphic()
    End Sub

    ''' <summary>
    ''' Komponente läge und Joint läge festlegen
    ''' </summary>
    Protected Overrides Sub SetComponentCoordinates()
        MyBase.SetComponentCoordinates()

        Dim length1 As Double = _length1
        Dim length2 As Double = _length2
        Dim width1 As Double = _width1
        ' _UJ_DX is copied into width2 and used as Comp2's vertical shift, not as a width.
        Dim width2 As Double = _UJ_DX

        length2 *= -1
        width1 *= -1
        length1 *= -1
        width2 *= -1
        ' Clearing first stops repeated calls from adding the components and dimension lines
        ' twice.
        _locPicture.Clear()
        _locPicture.Add(_Comp1)
        ' Comp1 runs from (-_width1, -_length1) to the origin, so it ends at the zero point.
        _Comp1.SetValue(width1, length1, 0, 0)
        _Comp1.FillColor = Color.YellowGreen
        _Comp1.LineStyle = Drawing2D.DashStyle.Solid
        _Comp1.LineWidth.Printer = 0.1
        _locPicture.Add(_Comp2)
        ' Comp2 spans x from _UJ_width to _UJ_width + _width2 and y from length2 + width2 to
        ' width2.
        _Comp2.SetValue(_UJ_width, length2 + width2, _UJ_width + _width2, width2)
        _Comp2.FillColor = Color.SteelBlue
        _Comp2.LineStyle = Drawing2D.DashStyle.Solid
        _Comp2.LineWidth.Printer = 0.1

        _locPicture.Add(_UnitJoint)

        Dim po1, po2 As New PointF
        po1.X = 0
        po2.X = _UJ_width
        ' The joint covers the overlap of both components in y. Example: _length1 10, _length2 8
        ' and _UJ_DX 3 give Max(-10, -11) = -10 and Min(0, -3) = -3.
        po1.Y = Math.Max(length1, length2 + width2)
        po2.Y = Math.Min(0, width2)
        _UnitJoint.SetValue(po1.X, po1.Y, po2.X, po2.Y)
        _UnitJoint.FillColor = Color.SandyBrown
        _UnitJoint.LineStyle = Drawing2D.DashStyle.Solid
        _UnitJoint.LineWidth.Printer = 0.1

        _ZeroPoint = New SpecialPoint
        _locPicture.Add(_ZeroPoint)
        _ZeroPoint.SetValues(20, 0, 0)

        Dim Bemassung As vp_Dimensional_Line
        Dim tmpint As Double = _width2
        Bemassung = New vp_Dimensional_Line(_locPicture.Viewport)
        Bemassung.MLFakt = _FactDimLine + 0.7
        Bemassung.TextPortrayal = vp_DimensionalObject.eTextPortrayal.JustifiedParallel
        _locPicture.Add(Bemassung)
        Bemassung.AllowAutoTextRotation = False
        ' -_width1 equals the local width1. The line is set one line height beyond Comp1's length
        ' edge.
        Bemassung.SetValue(-_width1, length1 - Bemassung.Height, 0, length1 - Bemassung.Height, My.Resources.BelnoniaGrafic2D.WidthW)
        Bemassung = New vp_Dimensional_Line(_locPicture.Viewport)
        Bemassung.MLFakt = _FactDimLine + 0.7
        Bemassung.TextPortrayal = vp_DimensionalObject.eTextPortrayal.JustifiedParallel
        _locPicture.Add(Bemassung)
        Bemassung.AllowAutoTextRotation = False
        ' length2 - _UJ_DX equals Comp2's lower edge length2 + width2, so this line sits one line
        ' height below it.
        Bemassung.SetValue(_UJ_width, length2 - _UJ_DX - Bemassung.Height, _width2 + _UJ_width, length2 - _UJ_DX - Bemassung.Height, My.Resources.BelnoniaGrafic2D.WidthW)
        Bemassung = New vp_Dimensional_Line(_locPicture.Viewport)
        Bemassung.MLFakt = _FactDimLine + 0.7
        Bemassung.TextPortrayal = vp_DimensionalObject.eTextPortrayal.JustifiedParallel
        _locPicture.Add(Bemassung)
        Bemassung.AllowAutoTextRotation = False
        ' F max is placed 100 units above -Min(0, _UJ_DX). For _UJ_DX = 3 that is y = 100, and for
        ' -3 it is 103.
        Bemassung.SetValue(_UJ_width, -Math.Min(0, _UJ_DX) + 100, 0, -Math.Min(0, _UJ_DX) + 100, " F max")
        Bemassung = New vp_Dimensional_Line(_locPicture.Viewport)
        Bemassung.MLFakt = _FactDimLine + 0.7
        Bemassung.TextPortrayal = vp_DimensionalObject.eTextPortrayal.JustifiedParallel
        _locPicture.Add(Bemassung)
        Bemassung.AllowAutoTextRotation = False
        ' The length of Comp1 is measured along its outer edge, from 0 to length1.
        Bemassung.SetValue(-_width1, 0, -_width1, length1, My.Resources.BelnoniaGrafic2D.LengthL)
        _locPicture.Reset()

        Bemassung = New vp_Dimensional_Line(_locPicture.Viewport)
        Bemassung.MLFakt = _FactDimLine + 0.7
        Bemassung.TextPortrayal = vp_DimensionalObject.eTextPortrayal.JustifiedParallel
        _locPicture.Add(Bemassung)
        Bemassung.AllowAutoTextRotation = False
        ' The branch always passes the lower y first. For _UJ_DX = 3 the span is -3 to 0, and for
        ' -3 it is 0 to 3.
        If _UJ_DX > 0 Then
            Bemassung.SetValue(_width2, -_UJ_DX, _width2, 0, "    V  x")
        Else
            Bemassung.SetValue(_width2, 0, _width2, -_UJ_DX, "    V  x")
        End If
        ' This shifts the Comp2 length dimension two line heights right of x = _width2.
        tmpint += 2 * Bemassung.Height

        Bemassung = New vp_Dimensional_Line(_locPicture.Viewport)
        Bemassung.MLFakt = _FactDimLine + 0.7
        Bemassung.TextPortrayal = vp_DimensionalObject.eTextPortrayal.JustifiedParallel
        _locPicture.Add(Bemassung)
        Bemassung.AllowAutoTextRotation = False
        Bemassung.SetValue(tmpint, length2 - _UJ_DX, tmpint, -_UJ_DX, My.Resources.BelnoniaGrafic2D.LengthL)

        ' Uses the Height of the line just placed and puts the joint dimension two line heights to
        ' the outer side of Comp1.
        tmpint = -_width1 - 2 * Bemassung.Height
        Bemassung = New vp_Dimensional_Line(_locPicture.Viewport)
        Bemassung.MLFakt = _FactDimLine + 0.7
        Bemassung.TextPortrayal = vp_DimensionalObject.eTextPortrayal.JustifiedParallel
        _locPicture.Add(Bemassung)
        Bemassung.AllowAutoTextRotation = False
        ' This y range matches the span given to _UnitJoint above.
        Bemassung.SetValue(tmpint, Math.Min(-_UJ_DX, 0), tmpint, Math.Max(length2 - _UJ_DX, length1), My.Resources.BelnoniaGrafic2D.JointLengthLJ)
        _locPicture.Reset()

    End Sub
End Class
