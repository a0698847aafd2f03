<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmResults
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmResults))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.splCt_Results = New System.Windows.Forms.SplitContainer()
        Me.splCt_ResultGraphic = New System.Windows.Forms.SplitContainer()
        Me.splCt_CarryUnitJointDetail = New System.Windows.Forms.SplitContainer()
        Me.dgv_simpleSolutions = New ValueSortedDataGridView()
        Me.Index = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.choosed_solution = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.th_number = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.th_type = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Vrd_trag = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.V_existing = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.degreeOfLoad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cost_Index = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.splCt_Results.Panel1.SuspendLayout()
        Me.splCt_Results.Panel2.SuspendLayout()
        Me.splCt_Results.SuspendLayout()
        Me.splCt_ResultGraphic.Panel2.SuspendLayout()
        Me.splCt_ResultGraphic.SuspendLayout()
        Me.splCt_CarryUnitJointDetail.SuspendLayout()
        CType(Me.dgv_simpleSolutions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'splCt_Results
        '
        resources.ApplyResources(Me.splCt_Results, "splCt_Results")
        Me.splCt_Results.Name = "splCt_Results"
        '
        'splCt_Results.Panel1
        '
        Me.splCt_Results.Panel1.Controls.Add(Me.splCt_ResultGraphic)
        '
        'splCt_Results.Panel2
        '
        Me.splCt_Results.Panel2.Controls.Add(Me.dgv_simpleSolutions)
        '
        'splCt_ResultGraphic
        '
        resources.ApplyResources(Me.splCt_ResultGraphic, "splCt_ResultGraphic")
        Me.splCt_ResultGraphic.Name = "splCt_ResultGraphic"
        '
        'splCt_ResultGraphic.Panel2
        '
        Me.splCt_ResultGraphic.Panel2.Controls.Add(Me.splCt_CarryUnitJointDetail)
        '
        'splCt_CarryUnitJointDetail
        '
        resources.ApplyResources(Me.splCt_CarryUnitJointDetail, "splCt_CarryUnitJointDetail")
        Me.splCt_CarryUnitJointDetail.Name = "splCt_CarryUnitJointDetail"
        '
        'dgv_simpleSolutions
        '
        Me.dgv_simpleSolutions.AllowUserToAddRows = False
        Me.dgv_simpleSolutions.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgv_simpleSolutions.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_simpleSolutions.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_simpleSolutions.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Index, Me.choosed_solution, Me.th_number, Me.th_type, Me.Vrd_trag, Me.V_existing, Me.degreeOfLoad, Me.cost_Index})
        resources.ApplyResources(Me.dgv_simpleSolutions, "dgv_simpleSolutions")
        Me.dgv_simpleSolutions.Name = "dgv_simpleSolutions"
        Me.dgv_simpleSolutions.ReadOnly = True
        Me.dgv_simpleSolutions.RowHeadersVisible = False
        '
        'Index
        '
        resources.ApplyResources(Me.Index, "Index")
        Me.Index.Name = "Index"
        Me.Index.ReadOnly = True
        '
        'choosed_solution
        '
        resources.ApplyResources(Me.choosed_solution, "choosed_solution")
        Me.choosed_solution.Name = "choosed_solution"
        Me.choosed_solution.ReadOnly = True
        Me.choosed_solution.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.choosed_solution.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'th_number
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "0 Stück"
        Me.th_number.DefaultCellStyle = DataGridViewCellStyle2
        resources.ApplyResources(Me.th_number, "th_number")
        Me.th_number.Name = "th_number"
        Me.th_number.ReadOnly = True
        '
        'th_type
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.th_type.DefaultCellStyle = DataGridViewCellStyle3
        resources.ApplyResources(Me.th_type, "th_type")
        Me.th_type.Name = "Th_type"
        Me.th_type.ReadOnly = True
        '
        'Vrd_trag
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "0.00 kN"
        Me.Vrd_trag.DefaultCellStyle = DataGridViewCellStyle4
        resources.ApplyResources(Me.Vrd_trag, "Vrd_trag")
        Me.Vrd_trag.Name = "Vrd_trag"
        Me.Vrd_trag.ReadOnly = True
        '
        'V_existing
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "0.00 kN"
        Me.V_existing.DefaultCellStyle = DataGridViewCellStyle5
        resources.ApplyResources(Me.V_existing, "V_existing")
        Me.V_existing.Name = "V_existing"
        Me.V_existing.ReadOnly = True
        '
        'degreeOfLoad
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "0.0 %"
        Me.degreeOfLoad.DefaultCellStyle = DataGridViewCellStyle6
        resources.ApplyResources(Me.degreeOfLoad, "degreeOfLoad")
        Me.degreeOfLoad.Name = "DegreeOfLoad"
        Me.degreeOfLoad.ReadOnly = True
        '
        'cost_Index
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "0.00"
        Me.cost_Index.DefaultCellStyle = DataGridViewCellStyle7
        resources.ApplyResources(Me.cost_Index, "cost_Index")
        Me.cost_Index.Name = "cost_Index"
        Me.cost_Index.ReadOnly = True
        '
        'frmResults
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.splCt_Results)
        Me.Name = "frmResults"
        Me.splCt_Results.Panel1.ResumeLayout(False)
        Me.splCt_Results.Panel2.ResumeLayout(False)
        Me.splCt_Results.ResumeLayout(False)
        Me.splCt_ResultGraphic.Panel2.ResumeLayout(False)
        Me.splCt_ResultGraphic.ResumeLayout(False)
        Me.splCt_CarryUnitJointDetail.ResumeLayout(False)
        CType(Me.dgv_simpleSolutions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents splCt_Results As SplitContainer
    Friend WithEvents dgv_simpleSolutions As DataGridView
    Friend WithEvents splCt_ResultGraphic As SplitContainer
    Friend WithEvents splCt_CarryUnitJointDetail As SplitContainer
    Friend WithEvents Index As DataGridViewTextBoxColumn
    Friend WithEvents choosed_solution As DataGridViewCheckBoxColumn
    Friend WithEvents th_number As DataGridViewTextBoxColumn
    Friend WithEvents th_type As DataGridViewTextBoxColumn
    Friend WithEvents Vrd_trag As DataGridViewTextBoxColumn
    Friend WithEvents V_existing As DataGridViewTextBoxColumn
    Friend WithEvents degreeOfLoad As DataGridViewTextBoxColumn
    Friend WithEvents cost_Index As DataGridViewTextBoxColumn
End Class
