<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLoads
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLoads))
        Me.splCt_Loads = New System.Windows.Forms.SplitContainer()
        Me.splCt_Loads.SuspendLayout()
        Me.SuspendLayout()
        '
        'splCt_Loads
        '
        resources.ApplyResources(Me.splCt_Loads, "splCt_Loads")
        Me.splCt_Loads.Name = "splCt_Loads"
        '
        'splCt_Loads.Panel1
        '
        resources.ApplyResources(Me.splCt_Loads.Panel1, "splCt_Loads.Panel1")
        '
        'frmLoads
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.splCt_Loads)
        Me.Name = "frmLoads"
        Me.splCt_Loads.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents splCt_Loads As System.Windows.Forms.SplitContainer
End Class
