<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGeometryGraphic2D
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGeometryGraphic2D))
        Me.sc_graphicGeometry = New System.Windows.Forms.SplitContainer()
        Me.SplittContainerPanel = New System.Windows.Forms.Panel()
        Me.sc_graphicGeometry.SuspendLayout()
        Me.SplittContainerPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'sc_graphicGeometry
        '
        resources.ApplyResources(Me.sc_graphicGeometry, "sc_graphicGeometry")
        Me.sc_graphicGeometry.Name = "sc_graphicGeometry"
        '
        'SplittContainerPanel
        '
        Me.SplittContainerPanel.Controls.Add(Me.sc_graphicGeometry)
        resources.ApplyResources(Me.SplittContainerPanel, "SplittContainerPanel")
        Me.SplittContainerPanel.Name = "SplittContainerPanel"
        '
        'frmGeometryGraphic2D
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplittContainerPanel)
        Me.Name = "frmGeometryGraphic2D"
        Me.sc_graphicGeometry.ResumeLayout(False)
        Me.SplittContainerPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents sc_graphicGeometry As System.Windows.Forms.SplitContainer
    Friend WithEvents SplittContainerPanel As System.Windows.Forms.Panel
End Class
