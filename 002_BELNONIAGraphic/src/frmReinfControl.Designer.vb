<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReinfControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReinfControl))
        Me.btn_Table = New System.Windows.Forms.Button()
        Me.btn_Graphic = New System.Windows.Forms.Button()
        Me.WindowOrientationToolStrip = New System.Windows.Forms.ToolStrip()
        Me.WindowsHorizontalToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.WindowsVerticalToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.WindowOrientationToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_Table
        '
        resources.ApplyResources(Me.btn_Table, "btn_Table")
        Me.btn_Table.Name = "btn_Table"
        Me.btn_Table.UseVisualStyleBackColor = True
        '
        'btn_Graphic
        '
        resources.ApplyResources(Me.btn_Graphic, "btn_Graphic")
        Me.btn_Graphic.Name = "btn_Graphic"
        Me.btn_Graphic.UseVisualStyleBackColor = True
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
        'frmReinfControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.WindowOrientationToolStrip)
        Me.Controls.Add(Me.btn_Table)
        Me.Controls.Add(Me.btn_Graphic)
        Me.Name = "frmReinfControl"
        Me.WindowOrientationToolStrip.ResumeLayout(False)
        Me.WindowOrientationToolStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_Table As System.Windows.Forms.Button
    Friend WithEvents btn_Graphic As System.Windows.Forms.Button
    Friend WithEvents WindowOrientationToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents WindowsHorizontalToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents WindowsVerticalToolStripButton As System.Windows.Forms.ToolStripButton
End Class
