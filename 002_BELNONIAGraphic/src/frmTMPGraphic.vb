''' <summary>
''' Fills the form with a tiled background image: on load a named bitmap is read from the assembly's
''' resources for the current culture and cached, and each paint wraps it in a texture brush that
''' repeats it across the client rectangle.
''' </summary>
Public Class frmTMPGraphic
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    Private _BKBitmap As Bitmap
    Private Sub frmTMPGraphic_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim obj As Object = New System.Resources.ResourceManager("BELNONIA.GRAPHIC.Resources", GetType(frmTMPGraphic).Assembly).GetObject("Belnonia_116x116_hell", System.Globalization.CultureInfo.CurrentCulture)
        _BKBitmap = obj

    End Sub

    Private Sub frmTMPGraphic_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Using myBrush As New TextureBrush(_BKBitmap)
            e.Graphics.FillRectangle(myBrush, Me.ClientRectangle)
        End Using


    End Sub
End Class
