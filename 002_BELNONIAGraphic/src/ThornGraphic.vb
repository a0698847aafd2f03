' Draws one thorn in plan view. After clearing, SetValues adds a beige plate rectangle of
' Th_b_platte by Th_h_platte centred on (x, y) and a black circle of diameter Th_d_dorn at the
' same centre.
Imports System.Drawing
Imports BELNONIA.Interfaces
Imports SellaVia.ViewGraphic

Public Class ThornGraphic
    Inherits vp_PartPicture

    Private _InsertPoint As New vp_Point
    Public Property InsertPoint() As vp_Point
        Get
            Return _InsertPoint
        End Get
        Set(ByVal value As vp_Point)
            _InsertPoint = value
        End Set
    End Property
    Private _ThornBody As vp_Rectangle
    Private _ThornThorn As vp_Circle
    Public Sub SetValues(x As Double, y As Double, thornData As IThornData)

        Me.Clear()
        Dim m_b As Double = thornData.Th_b_platte
        Dim m_h As Double = thornData.Th_h_platte
        ' Corner of the centred plate: x=500 with Th_b_platte=200 gives m_x0=400.
        Dim m_x0 As Double = x - m_b / 2.0
        Dim m_y0 As Double = y - m_h / 2.0

        _ThornBody = New vp_Rectangle
        MyBase.Add(_ThornBody)
        _ThornBody.SetValueC(m_x0, m_y0, 0, m_b, m_h, 0)
        _ThornBody.FillColor = Color.Beige
        _ThornBody.LineStyle = Drawing2D.DashStyle.Solid

        _ThornThorn = New vp_Circle
        MyBase.Add(_ThornThorn)
        _ThornThorn.SetValue(x, y, thornData.Th_d_dorn / 2.0)
        _ThornThorn.FillColor = Color.Black
    End Sub


End Class
