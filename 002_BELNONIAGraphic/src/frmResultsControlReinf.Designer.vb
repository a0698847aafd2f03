<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmResultsControlReinf
    Inherits System.Windows.Forms.Form

    'Форма переопределяет dispose для очистки списка компонентов.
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
    Friend WithEvents btn_Details As System.Windows.Forms.Button
    Friend WithEvents btn_reinforcement As System.Windows.Forms.Button
    Friend WithEvents btn_thorns As System.Windows.Forms.Button
    Friend WithEvents btn_Graphic As System.Windows.Forms.Button
    Friend WithEvents btn_Table As System.Windows.Forms.Button

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmResultsControlReinf))
        Me.btn_Details = New System.Windows.Forms.Button()
        Me.btn_reinforcement = New System.Windows.Forms.Button()
        Me.btn_thorns = New System.Windows.Forms.Button()
        Me.btn_Graphic = New System.Windows.Forms.Button()
        Me.btn_Table = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btn_Details
        '
        resources.ApplyResources(Me.btn_Details, "btn_Details")
        Me.btn_Details.Name = "btn_Details"
        Me.btn_Details.UseVisualStyleBackColor = True
        '
        'btn_reinforcement
        '
        Me.btn_reinforcement.BackColor = System.Drawing.SystemColors.ActiveCaption
        resources.ApplyResources(Me.btn_reinforcement, "btn_reinforcement")
        Me.btn_reinforcement.Name = "btn_reinforcement"
        Me.btn_reinforcement.UseVisualStyleBackColor = False
        '
        'btn_thorns
        '
        resources.ApplyResources(Me.btn_thorns, "btn_thorns")
        Me.btn_thorns.Name = "btn_thorns"
        Me.btn_thorns.UseVisualStyleBackColor = True
        '
        'btn_Graphic
        '
        resources.ApplyResources(Me.btn_Graphic, "btn_Graphic")
        Me.btn_Graphic.Name = "btn_Graphic"
        Me.btn_Graphic.UseVisualStyleBackColor = True
        '
        'btn_Table
        '
        resources.ApplyResources(Me.btn_Table, "btn_Table")
        Me.btn_Table.Name = "btn_Table"
        Me.btn_Table.UseVisualStyleBackColor = True
        '
        'frmResultsControlReinf
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.btn_Table)
        Me.Controls.Add(Me.btn_Graphic)
        Me.Controls.Add(Me.btn_Details)
        Me.Controls.Add(Me.btn_reinforcement)
        Me.Controls.Add(Me.btn_thorns)
        Me.Name = "frmResultsControlReinf"
        Me.ResumeLayout(False)

    End Sub

End Class
