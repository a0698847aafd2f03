<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGeometryControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGeometryControl))
        Me.btn_3d = New System.Windows.Forms.Button()
        Me.btn_2D = New System.Windows.Forms.Button()
        Me.WindowOrientationToolStrip = New System.Windows.Forms.ToolStrip()
        Me.WindowsHorizontalToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.WindowsVerticalToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.WindowOrientationToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_3d
        '
        resources.ApplyResources(Me.btn_3d, "btn_3d")
        Me.btn_3d.Name = "btn_3d"
        Me.btn_3d.UseVisualStyleBackColor = True
        '
        'btn_2D
        '
        resources.ApplyResources(Me.btn_2D, "btn_2D")
        Me.btn_2D.Name = "btn_2D"
        Me.btn_2D.UseVisualStyleBackColor = True
        '
        'WindowOrientationToolStrip
        '
        resources.ApplyResources(Me.WindowOrientationToolStrip, "WindowOrientationToolStrip")
        Me.WindowOrientationToolStrip.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.WindowOrientationToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.WindowOrientationToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.WindowsHorizontalToolStripButton, Me.WindowsVerticalToolStripButton})
        Me.WindowOrientationToolStrip.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.WindowOrientationToolStrip.Name = "WindowOrientationToolStrip"
        Me.WindowOrientationToolStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        '
        'WindowsHorizontalToolStripButton
        '
        Me.WindowsHorizontalToolStripButton.Checked = True
        Me.WindowsHorizontalToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
        Me.WindowsHorizontalToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.WindowsHorizontalToolStripButton, "WindowsHorizontalToolStripButton")
        Me.WindowsHorizontalToolStripButton.Name = "WindowsHorizontalToolStripButton"
        '
        'WindowsVerticalToolStripButton
        '
        Me.WindowsVerticalToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.WindowsVerticalToolStripButton, "WindowsVerticalToolStripButton")
        Me.WindowsVerticalToolStripButton.Name = "WindowsVerticalToolStripButton"
        '
        'frmGeometryControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.WindowOrientationToolStrip)
        Me.Controls.Add(Me.btn_3d)
        Me.Controls.Add(Me.btn_2D)
        Me.Name = "frmGeometryControl"
        Me.WindowOrientationToolStrip.ResumeLayout(False)
        Me.WindowOrientationToolStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btn_3d As Button
    Friend WithEvents btn_2D As Button
    Friend WithEvents WindowOrientationToolStrip As ToolStrip
    Friend WithEvents WindowsHorizontalToolStripButton As ToolStripButton
    Friend WithEvents WindowsVerticalToolStripButton As ToolStripButton
End Class
