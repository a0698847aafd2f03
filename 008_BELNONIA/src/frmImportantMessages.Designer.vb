<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportantMessages
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImportantMessages))
        Me.tc_importantMessages = New System.Windows.Forms.TabControl()
        Me.tp_Input = New System.Windows.Forms.TabPage()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.tp_Calculation = New System.Windows.Forms.TabPage()
        Me.CalculationListView = New System.Windows.Forms.ListView()
        Me.tc_importantMessages.SuspendLayout()
        Me.tp_Input.SuspendLayout()
        Me.tp_Calculation.SuspendLayout()
        Me.SuspendLayout()
        '
        'tc_importantMessages
        '
        resources.ApplyResources(Me.tc_importantMessages, "tc_importantMessages")
        Me.tc_importantMessages.Controls.Add(Me.tp_Input)
        Me.tc_importantMessages.Controls.Add(Me.tp_Calculation)
        Me.tc_importantMessages.ImageList = Me.ImageList1
        Me.tc_importantMessages.Name = "tc_importantMessages"
        Me.tc_importantMessages.SelectedIndex = 0
        '
        'tp_Input
        '
        Me.tp_Input.Controls.Add(Me.ListView1)
        resources.ApplyResources(Me.tp_Input, "tp_Input")
        Me.tp_Input.Name = "tp_Input"
        Me.tp_Input.UseVisualStyleBackColor = True
        '
        'ListView1
        '
        resources.ApplyResources(Me.ListView1, "ListView1")
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.SmallImageList = Me.ImageList1
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.White
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "")
        '
        'tp_Calculation
        '
        Me.tp_Calculation.Controls.Add(Me.CalculationListView)
        resources.ApplyResources(Me.tp_Calculation, "tp_Calculation")
        Me.tp_Calculation.Name = "tp_Calculation"
        Me.tp_Calculation.UseVisualStyleBackColor = True
        '
        'CalculationListView
        '
        resources.ApplyResources(Me.CalculationListView, "CalculationListView")
        Me.CalculationListView.FullRowSelect = True
        Me.CalculationListView.GridLines = True
        Me.CalculationListView.MultiSelect = False
        Me.CalculationListView.Name = "CalculationListView"
        Me.CalculationListView.SmallImageList = Me.ImageList1
        Me.CalculationListView.UseCompatibleStateImageBehavior = False
        Me.CalculationListView.View = System.Windows.Forms.View.Details
        '
        'frmImportantMessages
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tc_importantMessages)
        Me.Name = "frmImportantMessages"
        Me.tc_importantMessages.ResumeLayout(False)
        Me.tp_Input.ResumeLayout(False)
        Me.tp_Calculation.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tc_importantMessages As System.Windows.Forms.TabControl
    Friend WithEvents tp_Input As System.Windows.Forms.TabPage
    Friend WithEvents tp_Calculation As System.Windows.Forms.TabPage
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ListView1 As ListView
    Friend WithEvents CalculationListView As ListView
End Class
