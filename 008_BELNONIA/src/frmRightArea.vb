' On load, fills the form's split container with the graphic adapter's window in the first panel
' and a new important-messages form in the second, docking each before showing it.
Imports SellaVia
Imports BELNONIA.Interfaces
Imports BELNONIA.Graphic
Imports BELNONIA.Graphic.Adapter
Public Class frmRightArea

    Private Sub frmRightArea_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim adapter = GraphicAdapter.GetInstance()

        ' CType throws if the adapter does not implement ICRETGraphicBindingAdapter.
        HelpFunction.DockWinInControl(CType(adapter, ICRETGraphicBindingAdapter).GraphicWindow, SplitContainer1.Panel1)
        CType(adapter, ICRETGraphicBindingAdapter).GraphicWindow.Show()

        Dim frmMessage = New frmImportantMessages()
        HelpFunction.DockWinInControl(frmMessage, SplitContainer1.Panel2)
        frmMessage.Show()
    End Sub

End Class
