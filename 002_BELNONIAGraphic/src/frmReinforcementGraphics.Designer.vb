<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReinforcementGraphics
    Inherits System.Windows.Forms.Form

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.sc_reinfGraphic = New System.Windows.Forms.SplitContainer
        Me.sc_Comp1ReinfGraph = New System.Windows.Forms.SplitContainer
        Me.sc_comp2ReinfGraph = New System.Windows.Forms.SplitContainer
        Me.SplittContainerPanel = New System.Windows.Forms.Panel
        Me.sc_reinfGraphic.Panel1.SuspendLayout()
        Me.sc_reinfGraphic.Panel2.SuspendLayout()
        Me.sc_reinfGraphic.SuspendLayout()
        Me.sc_Comp1ReinfGraph.SuspendLayout()
        Me.sc_comp2ReinfGraph.SuspendLayout()
        Me.SplittContainerPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'sc_reinfGraphic
        '
        Me.sc_reinfGraphic.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.sc_reinfGraphic.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sc_reinfGraphic.Location = New System.Drawing.Point(0, 0)
        Me.sc_reinfGraphic.Name = "sc_reinfGraphic"
        '
        'sc_reinfGraphic.Panel1
        '
        Me.sc_reinfGraphic.Panel1.BackColor = System.Drawing.Color.White
        Me.sc_reinfGraphic.Panel1.Controls.Add(Me.sc_Comp1ReinfGraph)
        '
        'sc_reinfGraphic.Panel2
        '
        Me.sc_reinfGraphic.Panel2.BackColor = System.Drawing.Color.White
        Me.sc_reinfGraphic.Panel2.Controls.Add(Me.sc_comp2ReinfGraph)
        Me.sc_reinfGraphic.Size = New System.Drawing.Size(779, 555)
        Me.sc_reinfGraphic.SplitterDistance = 371
        Me.sc_reinfGraphic.TabIndex = 0
        '
        'sc_Comp1ReinfGraph
        '
        Me.sc_Comp1ReinfGraph.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.sc_Comp1ReinfGraph.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sc_Comp1ReinfGraph.Location = New System.Drawing.Point(0, 0)
        Me.sc_Comp1ReinfGraph.Name = "sc_Comp1ReinfGraph"
        Me.sc_Comp1ReinfGraph.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.sc_Comp1ReinfGraph.Size = New System.Drawing.Size(371, 555)
        Me.sc_Comp1ReinfGraph.SplitterDistance = 272
        Me.sc_Comp1ReinfGraph.TabIndex = 0
        '
        'sc_comp2ReinfGraph
        '
        Me.sc_comp2ReinfGraph.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.sc_comp2ReinfGraph.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sc_comp2ReinfGraph.Location = New System.Drawing.Point(0, 0)
        Me.sc_comp2ReinfGraph.Name = "sc_comp2ReinfGraph"
        Me.sc_comp2ReinfGraph.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.sc_comp2ReinfGraph.Size = New System.Drawing.Size(404, 555)
        Me.sc_comp2ReinfGraph.SplitterDistance = 275
        Me.sc_comp2ReinfGraph.TabIndex = 0
        '
        'SplittContainerPanel
        '
        Me.SplittContainerPanel.Controls.Add(Me.sc_reinfGraphic)
        Me.SplittContainerPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplittContainerPanel.Location = New System.Drawing.Point(0, 0)
        Me.SplittContainerPanel.Name = "SplittContainerPanel"
        Me.SplittContainerPanel.Size = New System.Drawing.Size(779, 555)
        Me.SplittContainerPanel.TabIndex = 1
        '
        'frmReinforcementGraphics
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(779, 555)
        Me.Controls.Add(Me.SplittContainerPanel)
        Me.Name = "frmReinforcementGraphics"
        Me.Text = "frmReinforcementGraphics"
        Me.sc_reinfGraphic.Panel1.ResumeLayout(False)
        Me.sc_reinfGraphic.Panel2.ResumeLayout(False)
        Me.sc_reinfGraphic.ResumeLayout(False)
        Me.sc_Comp1ReinfGraph.ResumeLayout(False)
        Me.sc_comp2ReinfGraph.ResumeLayout(False)
        Me.SplittContainerPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents sc_reinfGraphic As System.Windows.Forms.SplitContainer
    Friend WithEvents sc_Comp1ReinfGraph As System.Windows.Forms.SplitContainer
    Friend WithEvents sc_comp2ReinfGraph As System.Windows.Forms.SplitContainer
    Friend WithEvents SplittContainerPanel As System.Windows.Forms.Panel
End Class
