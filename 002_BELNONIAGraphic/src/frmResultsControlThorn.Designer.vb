<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmResultsControlThorn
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmResultsControlThorn))
        Me.WindowOrientationToolStrip = New System.Windows.Forms.ToolStrip()
        Me.WindowsHorizontalToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.WindowsVerticalToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.btn_Details = New System.Windows.Forms.Button()
        Me.btn_reinforcement = New System.Windows.Forms.Button()
        Me.btn_thorns = New System.Windows.Forms.Button()
        Me.btn_bearingComp = New System.Windows.Forms.Button()
        Me.btn_carryComp = New System.Windows.Forms.Button()
        Me.btn_Cut = New System.Windows.Forms.Button()
        Me.WindowOrientationToolStrip.SuspendLayout()
        Me.SuspendLayout()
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
        'btn_Details
        '
        resources.ApplyResources(Me.btn_Details, "btn_Details")
        Me.btn_Details.Name = "btn_Details"
        Me.btn_Details.UseVisualStyleBackColor = True
        '
        'btn_reinforcement
        '
        resources.ApplyResources(Me.btn_reinforcement, "btn_reinforcement")
        Me.btn_reinforcement.Name = "btn_reinforcement"
        Me.btn_reinforcement.UseVisualStyleBackColor = True
        '
        'btn_thorns
        '
        Me.btn_thorns.BackColor = System.Drawing.SystemColors.ActiveCaption
        resources.ApplyResources(Me.btn_thorns, "btn_thorns")
        Me.btn_thorns.Name = "btn_thorns"
        Me.btn_thorns.UseVisualStyleBackColor = False
        '
        'btn_bearingComp
        '
        Me.btn_bearingComp.BackColor = System.Drawing.Color.YellowGreen
        resources.ApplyResources(Me.btn_bearingComp, "btn_bearingComp")
        Me.btn_bearingComp.Name = "btn_bearingComp"
        Me.btn_bearingComp.UseVisualStyleBackColor = False
        '
        'btn_carryComp
        '
        Me.btn_carryComp.BackColor = System.Drawing.Color.SteelBlue
        resources.ApplyResources(Me.btn_carryComp, "btn_carryComp")
        Me.btn_carryComp.Name = "btn_carryComp"
        Me.btn_carryComp.UseVisualStyleBackColor = False
        '
        'btn_Cut
        '
        resources.ApplyResources(Me.btn_Cut, "btn_Cut")
        Me.btn_Cut.Name = "btn_Cut"
        Me.btn_Cut.UseVisualStyleBackColor = True
        '
        'frmResultsControlThorn
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.btn_Cut)
        Me.Controls.Add(Me.btn_carryComp)
        Me.Controls.Add(Me.btn_bearingComp)
        Me.Controls.Add(Me.btn_Details)
        Me.Controls.Add(Me.btn_reinforcement)
        Me.Controls.Add(Me.btn_thorns)
        Me.Controls.Add(Me.WindowOrientationToolStrip)
        Me.Name = "frmResultsControlThorn"
        Me.WindowOrientationToolStrip.ResumeLayout(False)
        Me.WindowOrientationToolStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents WindowOrientationToolStrip As ToolStrip
    Friend WithEvents WindowsHorizontalToolStripButton As ToolStripButton
    Friend WithEvents WindowsVerticalToolStripButton As ToolStripButton
    Friend WithEvents btn_Details As Button
    Friend WithEvents btn_reinforcement As Button
    Friend WithEvents btn_thorns As Button
    Friend WithEvents btn_bearingComp As Button
    Friend WithEvents btn_carryComp As Button
    Friend WithEvents btn_Cut As Button
End Class
