' Draws a marker point: SetValues clears earlier content, then adds a red circle of radius r at
' (x, y) and its "x,y" coordinate text offset 50 in Y. Calling it again replaces the marker
' instead of adding to it.
Imports System.Drawing
Imports BELNONIA.Interfaces
Imports SellaVia.ViewGraphic

Public Class SpecialPoint
    Inherits vp_PartPicture

    Private _PointCircle As New vp_Circle
    Private _Pointtext As String = String.Empty
    Public Sub SetValues(ByVal r As Double, ByVal x As Double, ByVal y As Double)

        Me.Clear()
        _Pointtext = String.Format("{0},{1}", x, y)
        _PointCircle = New vp_Circle
        MyBase.Add(_PointCircle)
        _PointCircle.SetValue(x, y, r)
        _PointCircle.FillColor = Color.Red

        ' Text für Punktkoordinaten
        Dim m_textXYS As New vp_Text
        MyBase.Add(m_textXYS)
        m_textXYS.SetValue(x, y + 50, _Pointtext, Viewport.Font)
    End Sub
End Class
