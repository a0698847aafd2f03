' Starts the loading-circle busy animation as soon as the window loads.
Imports UtilCSharp

Public Class frmProgressWindow

    Private Sub frmProgressWindow_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadingCircle1.Active = True
    End Sub
End Class
