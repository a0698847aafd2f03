' Draws a thorn in cut view through the joint. Two beige body rectangles of depth Th_d_body sit on
' either side of the plate, one ending at 0 and one starting at UJ_Width. A black bar between them
' represents the thorn. ThornGraphicScetchCut takes the body height from Th_b_platte and positions
' it by X. ThornGraphicSide uses Th_h_platte and positions it by y. Both clear first, and a
' Nothing thornData leaves them empty.
Imports System.Drawing
Imports BELNONIA.Interfaces
Imports SellaVia.ViewGraphic

Public Class ThornGraphicScetchCut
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
    Private _ThornThorn As vp_Rectangle
    Public Sub SetValues(UJ_Width As Double, X As Double, thornData As IThornData)

        Me.Clear()
        If Not thornData Is Nothing Then
            Dim m_b As Double = thornData.Th_d_body
            Dim m_h As Double = thornData.Th_b_platte

            'Die Darstellung des Dorns bei zwei Bauteilen
            _ThornBody = New vp_Rectangle
            MyBase.Add(_ThornBody)
            ' The first body lies left of the plate, from -m_b to 0, centred on X across its
            ' height.
            _ThornBody.SetValueC(-m_b, X - m_h / 2.0, 0, m_b, m_h, 0)
            _ThornBody.FillColor = Color.Beige
            _ThornBody.LineStyle = Drawing2D.DashStyle.Solid

            'Die Darstellung des Dorns bei zwei Bauteilen -Teil 2 auf der anderen Seite 
            _ThornBody = New vp_Rectangle
            MyBase.Add(_ThornBody)
            _ThornBody.SetValueC(UJ_Width, X - m_h / 2.0, 0, m_b, m_h, 0)
            _ThornBody.FillColor = Color.Beige
            _ThornBody.LineStyle = Drawing2D.DashStyle.Solid

            _ThornThorn = New vp_Rectangle
            MyBase.Add(_ThornThorn)
            ' The bar starts Th_hef left of the plate edge and ends at Th_l_dorn - Th_hef.
            ' Th_hef=100 with Th_l_dorn=300 gives -100 to 200, with width Th_d_dorn centred on X.
            _ThornThorn.SetValue(-thornData.Th_hef, X - thornData.Th_d_dorn / 2.0, thornData.Th_l_dorn - thornData.Th_hef, X + thornData.Th_d_dorn / 2.0)
            _ThornThorn.LineColor = Color.Black
            _ThornThorn.FillColor = Color.Black
        End If
    End Sub

End Class




Public Class ThornGraphicSide
    Inherits vp_PartPicture

    Private _ThornBody As vp_Rectangle
    Private _ThornThorn As vp_Rectangle
    ''' <summary>
    ''' Same layout as ThornGraphicScetchCut, positioned by y.
    ''' </summary>
    Public Sub SetValues(UJ_Width As Double, y As Double, thornData As IThornData)

        Me.Clear()
        If Not thornData Is Nothing Then
            Dim m_b As Double = thornData.Th_d_body
            ' Uses the plate height Th_h_platte here, where ThornGraphicScetchCut uses
            ' Th_b_platte.
            Dim m_h As Double = thornData.Th_h_platte

            'Die Darstellung des Dorns bei zwei Bauteilen
            _ThornBody = New vp_Rectangle
            MyBase.Add(_ThornBody)
            _ThornBody.SetValueC(-m_b, y - m_h / 2.0, 0, m_b, m_h, 0)
            _ThornBody.FillColor = Color.Beige
            _ThornBody.LineStyle = Drawing2D.DashStyle.Solid

            'Die Darstellung des Dorns bei zwei Bauteilen - Teil 2 
            _ThornBody = New vp_Rectangle
            MyBase.Add(_ThornBody)
            _ThornBody.SetValueC(UJ_Width, y - m_h / 2.0, 0, m_b, m_h, 0)
            _ThornBody.FillColor = Color.Beige
            _ThornBody.LineStyle = Drawing2D.DashStyle.Solid

            _ThornThorn = New vp_Rectangle
            MyBase.Add(_ThornThorn)
            _ThornThorn.SetValue(-thornData.Th_hef, y - thornData.Th_d_dorn / 2.0, thornData.Th_l_dorn - thornData.Th_hef, y + thornData.Th_d_dorn / 2.0)
            _ThornThorn.LineColor = Color.Black
            _ThornThorn.FillColor = Color.Black
        End If
    End Sub

End Class
