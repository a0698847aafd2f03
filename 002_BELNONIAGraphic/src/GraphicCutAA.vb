' Builds a singleton drawing of two rectangular components joined by a joint, with a zero point
' and labelled dimension lines. GetInstance creates the one instance under the shared mutex, and
' the constructor calls CreateGraphic. SetComponentCoordinates overrides the base layout. It first
' runs the base version, then flips the signs of several inherited size fields. It then clears the
' picture and refills it with the components, the joint, the zero point and the dimension lines.
' Picture exposes that same picture object.
Imports BELNONIA.Interfaces
Imports SellaVia.Common
Imports SellaVia.ViewGraphic
''' <summary>
''' Windows -Universalscheibe
''' </summary>
Public Class GraphicCutAA
    Inherits GraphicBaseCutAA
#Region "global"
    ''' <summary>
    ''' Ein instanz dieser Klasse
    ''' </summary>
    Private Shared _locGraphic As GraphicCutAA
#End Region
#Region "Properties"
    ''' <summary>
    ''' Picture, worauf alle Objecte gezeichnet sind.
    ''' </summary>
    Public ReadOnly Property Picture As vp_Picture
        Get
            ' Returns the inherited picture that SetComponentCoordinates clears and refills, so
            ' callers always read the latest layout.
            Return _locPicture
        End Get
    End Property
#End Region
#Region "CheckMethoden"
    ''' <summary>
    ''' Lazy singleton: the shared mutex makes concurrent callers wait, so only the first call runs
    ''' the constructor and all later calls get the same object.
    ''' </summary>
    Public Shared Function GetInstance() As GraphicCutAA
        _locMutex.WaitOne()
        Try
            If _locGraphic Is Nothing Then
                _locGraphic = New GraphicCutAA
            End If
        Finally
            ' Released in Finally so that an exception from the constructor does not leave the
            ' mutex held.
            _locMutex.ReleaseMutex()
        End Try
        Return _locGraphic
    End Function
#End Region
    ''' <summary>
    ''' Komponente läge und Joint läge festlegen
    ''' </summary>
    Protected Overrides Sub SetComponentCoordinates()
        MyBase.SetComponentCoordinates()

        ' The fields are negated in place, not copied, so the rest of this method and any later
        ' reader of these fields see the flipped signs. _width2 and _UJ_width keep theirs.
        _hight2 *= -1
        _width1 *= -1
        _hight1 *= -1
        _UJ_DY *= -1

        ' Without this clear, each call would add the same objects to the picture again.
        _locPicture.Clear()
        _locPicture.Add(_Comp1)
        ' Comp1 runs from (_width1, _hight1) to the origin, so one corner sits on the zero point.
        _Comp1.SetValue(_width1, _hight1, 0, 0)
        _Comp1.FillColor = Color.YellowGreen
        _Comp1.LineStyle = Drawing2D.DashStyle.Solid
        _Comp1.LineWidth.Printer = 0.1
        _locPicture.Add(_Comp2)
        ' Comp2 starts at x = _UJ_width and is moved vertically by _UJ_DY. Its span is _hight2 +
        ' _UJ_DY to _UJ_DY.
        _Comp2.SetValue(_UJ_width, _hight2 + _UJ_DY, _UJ_width + _width2, _UJ_DY)
        _Comp2.FillColor = Color.SteelBlue
        _Comp2.LineStyle = Drawing2D.DashStyle.Solid
        _Comp2.LineWidth.Printer = 0.1

        _locPicture.Add(_UnitJoint)
        Dim po1 As New PointF, po2 As New PointF
        po1.X = 0
        po2.X = CType(_UJ_width, Single)
        ' The joint spans the vertical overlap of both components. Example: heights 10 and 8 with
        ' offset 3 become -10, -8 and -3. Max(-10, -11) = -10 and Min(0, -3) = -3, so the joint
        ' runs from y = -10 to -3.
        po1.Y = CType(Math.Max(_hight1, _hight2 + _UJ_DY), Single)
        po2.Y = CType(Math.Min(0, _UJ_DY), Single)
        _UnitJoint.SetValue(po1.X, po1.Y, po2.X, po2.Y)
        _UnitJoint.FillColor = Color.SandyBrown
        _UnitJoint.LineStyle = Drawing2D.DashStyle.Solid
        _UnitJoint.LineWidth.Printer = 0.1

        _ZeroPoint = New SpecialPoint
        _locPicture.Add(_ZeroPoint)
        _ZeroPoint.SetValues(20, 0, 0)

        Dim Bemassung1, Bemassung2 As vp_Dimensional_Line
        Dim tmpint As Double = _width2
        Bemassung1 = New vp_Dimensional_Line(_locPicture.Viewport)
        Bemassung1.MLFakt = _FactDimLine + 0.7
        Bemassung1.TextPortrayal = vp_DimensionalObject.eTextPortrayal.JustifiedParallel
        _locPicture.Add(Bemassung1)
        Bemassung1.AllowAutoTextRotation = False
        ' The line sits one line height beyond Comp1's _hight1 edge. Height is read before
        ' SetValue, so its value before positioning is what counts.
        Bemassung1.SetValue(_width1, _hight1 - Bemassung1.Height, 0, _hight1 - Bemassung1.Height, My.Resources.BelnoniaGrafic2D.WidthW)
        Bemassung2 = New vp_Dimensional_Line(_locPicture.Viewport)
        Bemassung2.MLFakt = _FactDimLine + 0.7
        Bemassung2.TextPortrayal = vp_DimensionalObject.eTextPortrayal.JustifiedParallel
        _locPicture.Add(Bemassung2)
        Bemassung2.AllowAutoTextRotation = False
        Bemassung2.SetValue(_UJ_width, _hight2 + _UJ_DY - Bemassung2.Height, _width2 + _UJ_width, _hight2 + _UJ_DY - Bemassung2.Height, My.Resources.BelnoniaGrafic2D.WidthW)
        Bemassung1 = New vp_Dimensional_Line(_locPicture.Viewport)
        Bemassung1.MLFakt = _FactDimLine + 0.7
        Bemassung1.TextPortrayal = vp_DimensionalObject.eTextPortrayal.JustifiedParallel
        _locPicture.Add(Bemassung1)
        Bemassung1.AllowAutoTextRotation = False
        ' F max measures the joint width along the joint's edge at Min(0, _UJ_DY).
        Bemassung1.SetValue(_UJ_width, Math.Min(0, _UJ_DY), 0, Math.Min(0, _UJ_DY), " F max")
        Bemassung1 = New vp_Dimensional_Line(_locPicture.Viewport)
        Bemassung1.MLFakt = _FactDimLine + 0.7
        Bemassung1.TextPortrayal = vp_DimensionalObject.eTextPortrayal.JustifiedParallel
        _locPicture.Add(Bemassung1)
        Bemassung1.AllowAutoTextRotation = False
        Bemassung1.SetValue(_width1, 0, _width1, _hight1, My.Resources.BelnoniaGrafic2D.HightH)

        _locPicture.Reset()

        Bemassung1 = New vp_Dimensional_Line(_locPicture.Viewport)
        Bemassung1.MLFakt = _FactDimLine + 0.7
        Bemassung1.TextPortrayal = vp_DimensionalObject.eTextPortrayal.JustifiedParallel
        _locPicture.Add(Bemassung1)
        Bemassung1.AllowAutoTextRotation = False
        ' The branch always passes the lower y first. For _UJ_DY = -3 the span is -3 to 0, and for
        ' 3 it is 0 to 3.
        If _UJ_DY < 0 Then
            Bemassung1.SetValue(_width2, _UJ_DY, _width2, 0, "    V  y")
        Else
            Bemassung1.SetValue(_width2, 0, _width2, _UJ_DY, "    V  y")
        End If
        ' This moves the Comp2 height dimension two line heights to the right of x = _width2.
        tmpint += 2 * Bemassung1.Height

        Bemassung1 = New vp_Dimensional_Line(_locPicture.Viewport)
        Bemassung1.MLFakt = _FactDimLine + 0.7
        Bemassung1.TextPortrayal = vp_DimensionalObject.eTextPortrayal.JustifiedParallel
        _locPicture.Add(Bemassung1)
        Bemassung1.AllowAutoTextRotation = False
        Bemassung1.SetValue(tmpint, _hight2 + _UJ_DY, tmpint, _UJ_DY, My.Resources.BelnoniaGrafic2D.HightH)

        ' This reads Height from the line just placed. Since _width1 is negated, this x lies to
        ' the outer side of Comp1.
        tmpint = _width1 - 2 * Bemassung1.Height
        Bemassung1 = New vp_Dimensional_Line(_locPicture.Viewport)
        Bemassung1.MLFakt = _FactDimLine + 0.7
        Bemassung1.TextPortrayal = vp_DimensionalObject.eTextPortrayal.JustifiedParallel
        _locPicture.Add(Bemassung1)
        Bemassung1.AllowAutoTextRotation = False
        ' The joint height dimension covers the same y range as _UnitJoint above.
        Bemassung1.SetValue(tmpint, Math.Min(_UJ_DY, 0), tmpint, Math.Max(_hight2 + _UJ_DY, _hight1), My.Resources.BelnoniaGrafic2D.JointHightHj)
        _locPicture.Reset()
    End Sub
    ''' <summary>
    ''' Instanz erzeugen, für die Schleifenscheibe
    ''' </summary>
    Sub New()
        CreateGraphic()
    End Sub

End Class
