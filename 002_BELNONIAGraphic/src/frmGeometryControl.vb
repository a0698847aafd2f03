' Toolbar form that turns button clicks into workplace strings on the view controller service.
' Each button assigns one fixed string, and frmGeometryGraphic2D and the cut forms compare those
' strings in their WorkPlaceChanged handlers. The two layout buttons act as a radio pair: clicking
' one checks it and unchecks the other.
Imports SellaVia.Common

Public Class frmGeometryControl

    Private _ViewContr As SellaVia.Common.IViewController

    Private _WorkPlaceManage As SellaVia.Common.IWorkPlace = Nothing

    Public Sub New()

        MyBase.New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        _ViewContr = DirectCast(BELNONIA.Project.ApplicationServices.getInstance().GetService(GetType(SellaVia.Common.IViewController)), SellaVia.Common.IViewController)
        ' One service object is used under both interfaces.
        _WorkPlaceManage = _ViewContr

    End Sub

    Private Sub btn_2D_Click(sender As Object, e As EventArgs) Handles btn_2D.Click

        _WorkPlaceManage.WorkPlace = "GraphicGeometry2D_Click"

    End Sub

    Private Sub btn_3d_Click(sender As Object, e As EventArgs) Handles btn_3d.Click

        _WorkPlaceManage.WorkPlace = "GraphicGeometry3D_Click"

    End Sub


    Private Sub WindowsHorizontalToolStripButton_Click(sender As Object, e As EventArgs) Handles WindowsHorizontalToolStripButton.Click

        ' Clicking the layout that is already active does nothing, so an unchanged layout is not
        ' assigned again.
        If WindowsHorizontalToolStripButton.Checked = True Then
        Else
            WindowsHorizontalToolStripButton.Checked = True
            WindowsVerticalToolStripButton.Checked = False
            _WorkPlaceManage.WorkPlace = "GraphicGeometryWinHorizontal"
        End If


    End Sub

    Private Sub WindowsVerticalToolStripButton_Click(sender As Object, e As EventArgs) Handles WindowsVerticalToolStripButton.Click

        If WindowsVerticalToolStripButton.Checked = True Then
        Else
            WindowsHorizontalToolStripButton.Checked = False
            WindowsVerticalToolStripButton.Checked = True
            _WorkPlaceManage.WorkPlace = "GraphicGeometryWinVertical"
        End If

    End Sub


    Private Sub frmGeometryControl_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint

        ' Paints a 28-pixel top band and a 70-pixel band from y 28 to 98. The shadow line at y 27
        ' and the highlight line at y 28 are drawn after the fills so they lie on top.
        e.Graphics.FillRectangle(SystemBrushes.InactiveBorder, 0, 0, Me.ClientSize.Width, 28)
        e.Graphics.FillRectangle(SystemBrushes.ButtonFace, 0, 28, Me.ClientSize.Width, 70)
        e.Graphics.DrawLine(SystemPens.ButtonShadow, 0, 27, Me.ClientSize.Width, 27)
        e.Graphics.DrawLine(SystemPens.ButtonHighlight, 0, 28, Me.ClientSize.Width, 28)

    End Sub


    Private Sub frmGeometryControl_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub


End Class
