' Toolbar strip for the loads graphics. It switches between a horizontal and a vertical window
' arrangement by writing a workplace name to the view controller, and it paints a two-band header
' background. The click handlers rely on the workplace reference stored in the constructor.
Imports SellaVia.Common
Imports BELNONIA.Project
Imports BELNONIA.Interfaces
Imports BELNONIA.DetCalcValue
Imports SellaVia.Windows.Contracts

Public Class frmLoadsControl
    Dim _ViewContr As IViewController
    Dim _WorkPlaceManage As IWorkPlace = Nothing

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        _ViewContr = ApplicationServices.GetInstance.GetService(GetType(IViewController))

        ' für IWorkPlace
        _WorkPlaceManage = _ViewContr
    End Sub
    Private Sub WindowsHorizontalToolStripButton_Click(sender As Object, e As EventArgs) Handles WindowsHorizontalToolStripButton.Click
        ' Acting only when the button is unchecked makes the two buttons behave like a radio pair.
        ' Clicking the active one does nothing and resends no workplace name.
        If WindowsHorizontalToolStripButton.Checked = False Then
            WindowsHorizontalToolStripButton.Checked = True
            WindowsVerticalToolStripButton.Checked = False
            _WorkPlaceManage.WorkPlace = "GraphicLoadsWinHorizontal"
        End If
    End Sub

    Private Sub WindowsVerticalToolStripButton_Click(sender As Object, e As EventArgs) Handles WindowsVerticalToolStripButton.Click
        If WindowsVerticalToolStripButton.Checked = False Then
            WindowsHorizontalToolStripButton.Checked = False
            WindowsVerticalToolStripButton.Checked = True
            _WorkPlaceManage.WorkPlace = "GraphicLoadsWinVertical"
        End If
    End Sub

    Private Sub frmGeometryControl_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Paints a 28-pixel InactiveBorder band with a 70-pixel ButtonFace band below it. A shadow
        ' line at y=27 and a highlight line at y=28 draw the edge between them.
        e.Graphics.FillRectangle(SystemBrushes.InactiveBorder, 0, 0, Me.ClientSize.Width, 28)
        e.Graphics.FillRectangle(SystemBrushes.ButtonFace, 0, 28, Me.ClientSize.Width, 70)
        e.Graphics.DrawLine(SystemPens.ButtonShadow, 0, 27, Me.ClientSize.Width, 27)
        e.Graphics.DrawLine(SystemPens.ButtonHighlight, 0, 28, Me.ClientSize.Width, 28)
    End Sub

End Class
