<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSetHiddenPlus
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSetHiddenPlus))
        Me.rbt_PlusOn = New System.Windows.Forms.RadioButton()
        Me.rbt_PlusOff = New System.Windows.Forms.RadioButton()
        Me.txb_Password = New System.Windows.Forms.TextBox()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'rbt_PlusOn
        '
        resources.ApplyResources(Me.rbt_PlusOn, "rbt_PlusOn")
        Me.rbt_PlusOn.Name = "rbt_PlusOn"
        Me.rbt_PlusOn.TabStop = True
        Me.rbt_PlusOn.UseVisualStyleBackColor = True
        '
        'rbt_PlusOff
        '
        resources.ApplyResources(Me.rbt_PlusOff, "rbt_PlusOff")
        Me.rbt_PlusOff.Name = "rbt_PlusOff"
        Me.rbt_PlusOff.TabStop = True
        Me.rbt_PlusOff.UseVisualStyleBackColor = True
        '
        'txb_Password
        '
        resources.ApplyResources(Me.txb_Password, "txb_Password")
        Me.txb_Password.Name = "txb_Password"
        Me.txb_Password.UseSystemPasswordChar = True
        '
        'btn_OK
        '
        resources.ApplyResources(Me.btn_OK, "btn_OK")
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btn_Cancel, "btn_Cancel")
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'frmSetHiddenPlus
        '
        Me.AcceptButton = Me.btn_OK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Cancel
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.txb_Password)
        Me.Controls.Add(Me.rbt_PlusOff)
        Me.Controls.Add(Me.rbt_PlusOn)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSetHiddenPlus"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents rbt_PlusOn As RadioButton
    Friend WithEvents rbt_PlusOff As RadioButton
    Friend WithEvents txb_Password As TextBox
    Friend WithEvents btn_OK As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents btn_Cancel As Button
End Class
