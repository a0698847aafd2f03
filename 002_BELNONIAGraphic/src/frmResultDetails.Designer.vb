<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmResultDetails
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim NumberStyle As New System.Windows.Forms.DataGridViewCellStyle()
        Dim LengthStyle As New System.Windows.Forms.DataGridViewCellStyle()
        Dim LoadStyle As New System.Windows.Forms.DataGridViewCellStyle()
        Dim DegreeStyle As New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgv_Details = New System.Windows.Forms.DataGridView()
        Me.col_Number = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_ThornType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_X = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_Y = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_VEd = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_VRd = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_DegreeOfLoad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgv_Details, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgv_Details
        '
        Me.dgv_Details.AllowUserToAddRows = False
        Me.dgv_Details.AllowUserToDeleteRows = False
        Me.dgv_Details.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Details.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Details.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Details.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_Number, Me.col_ThornType, Me.col_X, Me.col_Y, Me.col_VEd, Me.col_VRd, Me.col_DegreeOfLoad})
        Me.dgv_Details.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Details.Location = New System.Drawing.Point(0, 0)
        Me.dgv_Details.MultiSelect = False
        Me.dgv_Details.Name = "dgv_Details"
        Me.dgv_Details.ReadOnly = True
        Me.dgv_Details.RowHeadersVisible = False
        Me.dgv_Details.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Details.Size = New System.Drawing.Size(600, 400)
        Me.dgv_Details.TabIndex = 0
        '
        'col_Number
        '
        NumberStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.col_Number.DefaultCellStyle = NumberStyle
        Me.col_Number.HeaderText = "Dorn Nr."
        Me.col_Number.Name = "col_Number"
        Me.col_Number.ReadOnly = True
        '
        'col_ThornType
        '
        Me.col_ThornType.HeaderText = "Dorntyp"
        Me.col_ThornType.Name = "col_ThornType"
        Me.col_ThornType.ReadOnly = True
        '
        'col_X
        '
        LengthStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        LengthStyle.Format = "0 mm"
        Me.col_X.DefaultCellStyle = LengthStyle
        Me.col_X.HeaderText = "Lage x"
        Me.col_X.Name = "col_X"
        Me.col_X.ReadOnly = True
        '
        'col_Y
        '
        Me.col_Y.DefaultCellStyle = LengthStyle
        Me.col_Y.HeaderText = "Lage y"
        Me.col_Y.Name = "col_Y"
        Me.col_Y.ReadOnly = True
        '
        'col_VEd
        '
        LoadStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        LoadStyle.Format = "0.00 kN"
        Me.col_VEd.DefaultCellStyle = LoadStyle
        Me.col_VEd.HeaderText = "V Ed"
        Me.col_VEd.Name = "col_VEd"
        Me.col_VEd.ReadOnly = True
        '
        'col_VRd
        '
        Me.col_VRd.DefaultCellStyle = LoadStyle
        Me.col_VRd.HeaderText = "V Rd"
        Me.col_VRd.Name = "col_VRd"
        Me.col_VRd.ReadOnly = True
        '
        'col_DegreeOfLoad
        '
        DegreeStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DegreeStyle.Format = "0.0 %"
        Me.col_DegreeOfLoad.DefaultCellStyle = DegreeStyle
        Me.col_DegreeOfLoad.HeaderText = "Ausnutzung"
        Me.col_DegreeOfLoad.Name = "col_DegreeOfLoad"
        Me.col_DegreeOfLoad.ReadOnly = True
        '
        'frmResultDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(600, 400)
        Me.Controls.Add(Me.dgv_Details)
        Me.Name = "frmResultDetails"
        Me.Text = "Ergebnisdetails"
        CType(Me.dgv_Details, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents dgv_Details As System.Windows.Forms.DataGridView
    Friend WithEvents col_Number As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_ThornType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_X As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_Y As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_VEd As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_VRd As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_DegreeOfLoad As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
