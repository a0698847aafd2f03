<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGraphicsTab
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGraphicsTab))
        Me.sc_GraphicControl = New System.Windows.Forms.SplitContainer()
        Me.DataCompositionBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.sc_GraphicControl.SuspendLayout()
        CType(Me.DataCompositionBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'sc_GraphicControl
        '
        resources.ApplyResources(Me.sc_GraphicControl, "sc_GraphicControl")
        Me.sc_GraphicControl.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.sc_GraphicControl.Name = "sc_GraphicControl"
        '
        'DataCompositionBindingSource
        '
        Me.DataCompositionBindingSource.DataSource = GetType(BELNONIA.Interfaces.IDataComposition)
        '
        'frmGraphicsTab
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.sc_GraphicControl)
        Me.Name = "frmGraphicsTab"
        Me.sc_GraphicControl.ResumeLayout(False)
        CType(Me.DataCompositionBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DataCompositionBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents sc_GraphicControl As SplitContainer
End Class
