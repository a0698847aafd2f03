<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPartListWizard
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPartListWizard))
        Me.Line3D1 = New SellaVia.Windows.Line3D()
        Me.EscButton = New System.Windows.Forms.Button()
        Me.ComtinueButton = New System.Windows.Forms.Button()
        Me.DockPanel = New System.Windows.Forms.Panel()
        Me.BackButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Line3D1
        '
        resources.ApplyResources(Me.Line3D1, "Line3D1")
        Me.Line3D1.Color1 = System.Drawing.Color.Gray
        Me.Line3D1.Color2 = System.Drawing.Color.White
        Me.Line3D1.Name = "Line3D1"
        '
        'EscButton
        '
        resources.ApplyResources(Me.EscButton, "EscButton")
        Me.EscButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.EscButton.Name = "EscButton"
        Me.EscButton.UseVisualStyleBackColor = True
        '
        'ComtinueButton
        '
        resources.ApplyResources(Me.ComtinueButton, "ComtinueButton")
        Me.ComtinueButton.Name = "ComtinueButton"
        Me.ComtinueButton.UseVisualStyleBackColor = True
        '
        'DockPanel
        '
        resources.ApplyResources(Me.DockPanel, "DockPanel")
        Me.DockPanel.Name = "DockPanel"
        '
        'BackButton
        '
        resources.ApplyResources(Me.BackButton, "BackButton")
        Me.BackButton.Name = "BackButton"
        Me.BackButton.UseVisualStyleBackColor = True
        '
        'frmPartListWizard
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.BackButton)
        Me.Controls.Add(Me.DockPanel)
        Me.Controls.Add(Me.Line3D1)
        Me.Controls.Add(Me.EscButton)
        Me.Controls.Add(Me.ComtinueButton)
        Me.Name = "frmPartListWizard"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Line3D1 As SellaVia.Windows.Line3D
    Friend WithEvents EscButton As System.Windows.Forms.Button
    Friend WithEvents ComtinueButton As System.Windows.Forms.Button
    Friend WithEvents DockPanel As System.Windows.Forms.Panel
    Friend WithEvents BackButton As System.Windows.Forms.Button
End Class
