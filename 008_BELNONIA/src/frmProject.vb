' Keeps the project header text boxes in step with the project held by the shared BELNONIAData
' instance. The changing handler saves the boxes into the project before a selection switch, and
' the changed handler reloads them afterwards. Edits are therefore kept only if both handlers run
' around each switch.
Imports BELNONIA.Interfaces
Imports BELNONIA.Project
Imports SellaVia.Data
Public Class frmProject
    Implements IDataSelectedElementHandling

    Private WithEvents AppData As BELNONIAData = BELNONIAData.GetInstance()

    Public Sub DataSelectedElementChanged(sender As Object, e As EventArgs) Implements IDataSelectedElementHandling.DataSelectedElementChanged
        With AppData.Project
            Project_1.Text = .BP(0)
            Project_2.Text = .BP(1)
            Project_3.Text = .BP(2)
            Designer_1.Text = .Adr(0)
            Designer_2.Text = .Adr(1)
            Project_Num.Text = .PrNr
        End With
    End Sub

    ''' <summary>
    ''' The index order must mirror the load handler, or values land in the wrong fields.
    ''' </summary>
    Public Sub DataSelectedElementChanging(sender As Object, e As EventArgs) Implements IDataSelectedElementHandling.DataSelectedElementChanging
        With AppData.Project
            .BP(0) = Project_1.Text
            .BP(1) = Project_2.Text
            .BP(2) = Project_3.Text
            .Adr(0) = Designer_1.Text
            .Adr(1) = Designer_2.Text
            .PrNr = Project_Num.Text
        End With
    End Sub

    Private Sub lblDesigner_Click(sender As Object, e As EventArgs) Handles lblDesigner.Click
    End Sub

    Private Sub lblPrjectNr_Click(sender As Object, e As EventArgs) Handles lblPrjectNr.Click
    End Sub
End Class
