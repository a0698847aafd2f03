<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmResultsReinforcement
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmResultsReinforcement))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.dgv_StirrupList_Comp1 = New System.Windows.Forms.DataGridView()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dgv_BarList_Comp1 = New System.Windows.Forms.DataGridView()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.dgv_StirrupList_Comp2 = New System.Windows.Forms.DataGridView()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.dgv_BarList_Comp2 = New System.Windows.Forms.DataGridView()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SL1Count = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SL1Distance = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SL1Diameter = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BL1Count = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BL1Distance = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BL1Diameter = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SL2Count = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SL2Distance = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SL2Diameter = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BL2Count = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BL2Distance = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BL2Diameter = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.dgv_StirrupList_Comp1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv_BarList_Comp1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        CType(Me.dgv_StirrupList_Comp2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv_BarList_Comp2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer3)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label2)
        '
        'SplitContainer2
        '
        resources.ApplyResources(Me.SplitContainer2, "SplitContainer2")
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.dgv_StirrupList_Comp1)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label3)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.dgv_BarList_Comp1)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Label4)
        '
        'dgv_StirrupList_Comp1
        '
        Me.dgv_StirrupList_Comp1.AllowUserToAddRows = False
        Me.dgv_StirrupList_Comp1.AllowUserToDeleteRows = False
        resources.ApplyResources(Me.dgv_StirrupList_Comp1, "dgv_StirrupList_Comp1")
        Me.dgv_StirrupList_Comp1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgv_StirrupList_Comp1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.SL1Count, Me.SL1Distance, Me.SL1Diameter})
        Me.dgv_StirrupList_Comp1.Name = "dgv_StirrupList_Comp1"
        Me.dgv_StirrupList_Comp1.ReadOnly = True
        Me.dgv_StirrupList_Comp1.RowHeadersVisible = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.ActiveCaption
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Name = "Label3"
        '
        'dgv_BarList_Comp1
        '
        Me.dgv_BarList_Comp1.AllowUserToAddRows = False
        Me.dgv_BarList_Comp1.AllowUserToDeleteRows = False
        resources.ApplyResources(Me.dgv_BarList_Comp1, "dgv_BarList_Comp1")
        Me.dgv_BarList_Comp1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgv_BarList_Comp1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.BL1Count, Me.BL1Distance, Me.BL1Diameter})
        Me.dgv_BarList_Comp1.Name = "dgv_BarList_Comp1"
        Me.dgv_BarList_Comp1.ReadOnly = True
        Me.dgv_BarList_Comp1.RowHeadersVisible = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.ActiveCaption
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Name = "Label4"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.ControlDark
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Name = "Label1"
        '
        'SplitContainer3
        '
        resources.ApplyResources(Me.SplitContainer3, "SplitContainer3")
        Me.SplitContainer3.Name = "SplitContainer3"
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.dgv_StirrupList_Comp2)
        Me.SplitContainer3.Panel1.Controls.Add(Me.Label5)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.dgv_BarList_Comp2)
        Me.SplitContainer3.Panel2.Controls.Add(Me.Label6)
        '
        'dgv_StirrupList_Comp2
        '
        Me.dgv_StirrupList_Comp2.AllowUserToAddRows = False
        Me.dgv_StirrupList_Comp2.AllowUserToDeleteRows = False
        resources.ApplyResources(Me.dgv_StirrupList_Comp2, "dgv_StirrupList_Comp2")
        Me.dgv_StirrupList_Comp2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgv_StirrupList_Comp2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.SL2Count, Me.SL2Distance, Me.SL2Diameter})
        Me.dgv_StirrupList_Comp2.Name = "dgv_StirrupList_Comp2"
        Me.dgv_StirrupList_Comp2.ReadOnly = True
        Me.dgv_StirrupList_Comp2.RowHeadersVisible = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.ActiveCaption
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Name = "Label5"
        '
        'dgv_BarList_Comp2
        '
        Me.dgv_BarList_Comp2.AllowUserToAddRows = False
        Me.dgv_BarList_Comp2.AllowUserToDeleteRows = False
        resources.ApplyResources(Me.dgv_BarList_Comp2, "dgv_BarList_Comp2")
        Me.dgv_BarList_Comp2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgv_BarList_Comp2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.BL2Count, Me.BL2Distance, Me.BL2Diameter})
        Me.dgv_BarList_Comp2.Name = "dgv_BarList_Comp2"
        Me.dgv_BarList_Comp2.ReadOnly = True
        Me.dgv_BarList_Comp2.RowHeadersVisible = False
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.ActiveCaption
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Name = "Label6"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.ControlDark
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Name = "Label2"
        '
        'SL1Count
        '
        resources.ApplyResources(Me.SL1Count, "SL1Count")
        Me.SL1Count.Name = "SL1Count"
        Me.SL1Count.ReadOnly = True
        '
        'SL1Distance
        '
        resources.ApplyResources(Me.SL1Distance, "SL1Distance")
        Me.SL1Distance.Name = "SL1Distance"
        Me.SL1Distance.ReadOnly = True
        '
        'SL1Diameter
        '
        resources.ApplyResources(Me.SL1Diameter, "SL1Diameter")
        Me.SL1Diameter.Name = "SL1Diameter"
        Me.SL1Diameter.ReadOnly = True
        '
        'BL1Count
        '
        resources.ApplyResources(Me.BL1Count, "BL1Count")
        Me.BL1Count.Name = "BL1Count"
        Me.BL1Count.ReadOnly = True
        '
        'BL1Distance
        '
        resources.ApplyResources(Me.BL1Distance, "BL1Distance")
        Me.BL1Distance.Name = "BL1Distance"
        Me.BL1Distance.ReadOnly = True
        '
        'BL1Diameter
        '
        resources.ApplyResources(Me.BL1Diameter, "BL1Diameter")
        Me.BL1Diameter.Name = "BL1Diameter"
        Me.BL1Diameter.ReadOnly = True
        '
        'SL2Count
        '
        resources.ApplyResources(Me.SL2Count, "SL2Count")
        Me.SL2Count.Name = "SL2Count"
        Me.SL2Count.ReadOnly = True
        '
        'SL2Distance
        '
        resources.ApplyResources(Me.SL2Distance, "SL2Distance")
        Me.SL2Distance.Name = "SL2Distance"
        Me.SL2Distance.ReadOnly = True
        '
        'SL2Diameter
        '
        resources.ApplyResources(Me.SL2Diameter, "SL2Diameter")
        Me.SL2Diameter.Name = "SL2Diameter"
        Me.SL2Diameter.ReadOnly = True
        '
        'BL2Count
        '
        resources.ApplyResources(Me.BL2Count, "BL2Count")
        Me.BL2Count.Name = "BL2Count"
        Me.BL2Count.ReadOnly = True
        '
        'BL2Distance
        '
        resources.ApplyResources(Me.BL2Distance, "BL2Distance")
        Me.BL2Distance.Name = "BL2Distance"
        Me.BL2Distance.ReadOnly = True
        '
        'BL2Diameter
        '
        resources.ApplyResources(Me.BL2Diameter, "BL2Diameter")
        Me.BL2Diameter.Name = "BL2Diameter"
        Me.BL2Diameter.ReadOnly = True
        '
        'frmResultsReinforcement
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "frmResultsReinforcement"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.dgv_StirrupList_Comp1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv_BarList_Comp1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        Me.SplitContainer3.ResumeLayout(False)
        CType(Me.dgv_StirrupList_Comp2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv_BarList_Comp2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents SplitContainer2 As SplitContainer
    Friend WithEvents Label4 As Label
    Friend WithEvents SplitContainer3 As SplitContainer
    Friend WithEvents dgv_StirrupList_Comp2 As DataGridView
    Friend WithEvents Label5 As Label
    Friend WithEvents dgv_BarList_Comp1 As DataGridView
    Friend WithEvents dgv_BarList_Comp2 As DataGridView
    Friend WithEvents Label6 As Label
    Friend WithEvents dgv_StirrupList_Comp1 As DataGridView
    Friend WithEvents Label3 As Label
    Friend WithEvents SL1Count As DataGridViewTextBoxColumn
    Friend WithEvents SL1Distance As DataGridViewTextBoxColumn
    Friend WithEvents SL1Diameter As DataGridViewTextBoxColumn
    Friend WithEvents BL1Count As DataGridViewTextBoxColumn
    Friend WithEvents BL1Distance As DataGridViewTextBoxColumn
    Friend WithEvents BL1Diameter As DataGridViewTextBoxColumn
    Friend WithEvents SL2Count As DataGridViewTextBoxColumn
    Friend WithEvents SL2Distance As DataGridViewTextBoxColumn
    Friend WithEvents SL2Diameter As DataGridViewTextBoxColumn
    Friend WithEvents BL2Count As DataGridViewTextBoxColumn
    Friend WithEvents BL2Distance As DataGridViewTextBoxColumn
    Friend WithEvents BL2Diameter As DataGridViewTextBoxColumn
End Class
