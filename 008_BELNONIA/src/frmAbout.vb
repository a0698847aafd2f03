''' <summary>
''' Info box (Help menu, splash logo): the product name and the program version, which is the entry
''' assembly's description (BELNONIAGlobal.Version).
''' </summary>
Public Class frmAbout

    Private Sub frmAbout_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ProductNameLabel.Text = BELNONIAGlobal.ProductName()
        VersionLabel.Text = "Version " & BELNONIAGlobal.Version
    End Sub
End Class
