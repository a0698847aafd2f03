<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMainOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMainOptions))
        Me.btn_cancel = New System.Windows.Forms.Button()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.ckbx_isCalcButton = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'btn_cancel
        '
        Me.btn_cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btn_cancel, "btn_cancel")
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        resources.ApplyResources(Me.btn_OK, "btn_OK")
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'ckbx_isCalcButton
        '
        resources.ApplyResources(Me.ckbx_isCalcButton, "ckbx_isCalcButton")
        Me.ckbx_isCalcButton.Name = "ckbx_isCalcButton"
        Me.ckbx_isCalcButton.UseVisualStyleBackColor = True
        '
        'frmMainOptions
        '
        Me.AcceptButton = Me.btn_OK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_cancel
        Me.Controls.Add(Me.ckbx_isCalcButton)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.btn_cancel)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMainOptions"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btn_cancel As Button
    Friend WithEvents btn_OK As Button
    Friend WithEvents ckbx_isCalcButton As CheckBox
End Class
