<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLoadsControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLoadsControl))
        Me.WindowOrientationToolStrip = New System.Windows.Forms.ToolStrip()
        Me.WindowsHorizontalToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.WindowsVerticalToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.WindowOrientationToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'WindowOrientationToolStrip
        '
        Me.WindowOrientationToolStrip.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WindowOrientationToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.WindowOrientationToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.WindowOrientationToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.WindowsHorizontalToolStripButton, Me.WindowsVerticalToolStripButton})
        Me.WindowOrientationToolStrip.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.WindowOrientationToolStrip.Location = New System.Drawing.Point(734, 3)
        Me.WindowOrientationToolStrip.Name = "WindowOrientationToolStrip"
        Me.WindowOrientationToolStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.WindowOrientationToolStrip.Size = New System.Drawing.Size(80, 25)
        Me.WindowOrientationToolStrip.TabIndex = 3
        Me.WindowOrientationToolStrip.Text = "ToolStrip1"
        '
        'WindowsHorizontalToolStripButton
        '
        Me.WindowsHorizontalToolStripButton.Checked = True
        Me.WindowsHorizontalToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
        Me.WindowsHorizontalToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WindowsHorizontalToolStripButton.Image = CType(resources.GetObject("WindowsHorizontalToolStripButton.Image"), System.Drawing.Image)
        Me.WindowsHorizontalToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WindowsHorizontalToolStripButton.Name = "WindowsHorizontalToolStripButton"
        Me.WindowsHorizontalToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.WindowsHorizontalToolStripButton.Text = "ToolStripButton1"
        '
        'WindowsVerticalToolStripButton
        '
        Me.WindowsVerticalToolStripButton.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.WindowsVerticalToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WindowsVerticalToolStripButton.Image = CType(resources.GetObject("WindowsVerticalToolStripButton.Image"), System.Drawing.Image)
        Me.WindowsVerticalToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WindowsVerticalToolStripButton.Name = "WindowsVerticalToolStripButton"
        Me.WindowsVerticalToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.WindowsVerticalToolStripButton.Text = "ToolStripButton2"
        '
        'frmLoadsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(814, 30)
        Me.Controls.Add(Me.WindowOrientationToolStrip)
        Me.Name = "frmLoadsControl"
        Me.Text = "frmLoadsControl"
        Me.WindowOrientationToolStrip.ResumeLayout(False)
        Me.WindowOrientationToolStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents WindowOrientationToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents WindowsHorizontalToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents WindowsVerticalToolStripButton As System.Windows.Forms.ToolStripButton
End Class
