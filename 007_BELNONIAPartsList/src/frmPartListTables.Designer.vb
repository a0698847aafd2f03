<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPartListTables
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPartListTables))
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.PositionDataGridView = New System.Windows.Forms.DataGridView()
        Me.PositionDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ElementsCountDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DescriptionDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StockNoDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NumberOfUnitJointsDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IPartsListSinglePositionsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PositionsHeaderLabel = New System.Windows.Forms.Label()
        Me.SumDataGridView = New System.Windows.Forms.DataGridView()
        Me.DescriptionDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.QuantitySumDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StockNoDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NoDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IPartsListSumOfPositionsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.SumHeaderLabel = New System.Windows.Forms.Label()
        Me.PrintSideNotationPanel = New System.Windows.Forms.Panel()
        Me.AddressLabel = New System.Windows.Forms.Label()
        Me.LanguageImageComboBox = New System.Windows.Forms.ImageCombo()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.PositionDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IPartsListSinglePositionsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.SumDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IPartsListSumOfPositionsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.PrintSideNotationPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.PositionDataGridView)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SumDataGridView)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel2)
        '
        'PositionDataGridView
        '
        Me.PositionDataGridView.AllowUserToAddRows = False
        Me.PositionDataGridView.AllowUserToDeleteRows = False
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.LemonChiffon
        Me.PositionDataGridView.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
        Me.PositionDataGridView.AutoGenerateColumns = False
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.PositionDataGridView.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.PositionDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.PositionDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.PositionDataGridViewTextBoxColumn, Me.ElementsCountDataGridViewTextBoxColumn, Me.DescriptionDataGridViewTextBoxColumn, Me.StockNoDataGridViewTextBoxColumn, Me.NumberOfUnitJointsDataGridViewTextBoxColumn})
        Me.PositionDataGridView.DataSource = Me.IPartsListSinglePositionsBindingSource
        resources.ApplyResources(Me.PositionDataGridView, "PositionDataGridView")
        Me.PositionDataGridView.Name = "PositionDataGridView"
        Me.PositionDataGridView.ReadOnly = True
        Me.PositionDataGridView.RowHeadersVisible = False
        '
        'PositionDataGridViewTextBoxColumn
        '
        Me.PositionDataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.PositionDataGridViewTextBoxColumn.DataPropertyName = "Position"
        resources.ApplyResources(Me.PositionDataGridViewTextBoxColumn, "PositionDataGridViewTextBoxColumn")
        Me.PositionDataGridViewTextBoxColumn.Name = "PositionDataGridViewTextBoxColumn"
        Me.PositionDataGridViewTextBoxColumn.ReadOnly = True
        '
        'ElementsCountDataGridViewTextBoxColumn
        '
        Me.ElementsCountDataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ElementsCountDataGridViewTextBoxColumn.DataPropertyName = "ElementsCount"
        resources.ApplyResources(Me.ElementsCountDataGridViewTextBoxColumn, "ElementsCountDataGridViewTextBoxColumn")
        Me.ElementsCountDataGridViewTextBoxColumn.Name = "ElementsCountDataGridViewTextBoxColumn"
        Me.ElementsCountDataGridViewTextBoxColumn.ReadOnly = True
        '
        'DescriptionDataGridViewTextBoxColumn
        '
        Me.DescriptionDataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DescriptionDataGridViewTextBoxColumn.DataPropertyName = "Description"
        resources.ApplyResources(Me.DescriptionDataGridViewTextBoxColumn, "DescriptionDataGridViewTextBoxColumn")
        Me.DescriptionDataGridViewTextBoxColumn.Name = "DescriptionDataGridViewTextBoxColumn"
        Me.DescriptionDataGridViewTextBoxColumn.ReadOnly = True
        '
        'StockNoDataGridViewTextBoxColumn
        '
        Me.StockNoDataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.StockNoDataGridViewTextBoxColumn.DataPropertyName = "StockNo"
        resources.ApplyResources(Me.StockNoDataGridViewTextBoxColumn, "StockNoDataGridViewTextBoxColumn")
        Me.StockNoDataGridViewTextBoxColumn.Name = "StockNoDataGridViewTextBoxColumn"
        Me.StockNoDataGridViewTextBoxColumn.ReadOnly = True
        '
        'NumberOfUnitJointsDataGridViewTextBoxColumn
        '
        Me.NumberOfUnitJointsDataGridViewTextBoxColumn.DataPropertyName = "NumberOfUnitJoints"
        resources.ApplyResources(Me.NumberOfUnitJointsDataGridViewTextBoxColumn, "NumberOfUnitJointsDataGridViewTextBoxColumn")
        Me.NumberOfUnitJointsDataGridViewTextBoxColumn.Name = "NumberOfUnitJointsDataGridViewTextBoxColumn"
        Me.NumberOfUnitJointsDataGridViewTextBoxColumn.ReadOnly = True
        '
        'IPartsListSinglePositionsBindingSource
        '
        Me.IPartsListSinglePositionsBindingSource.DataSource = GetType(BELNONIA.Interfaces.IPartsListSinglePositions)
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.PositionsHeaderLabel)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'PositionsHeaderLabel
        '
        resources.ApplyResources(Me.PositionsHeaderLabel, "PositionsHeaderLabel")
        Me.PositionsHeaderLabel.ForeColor = System.Drawing.Color.White
        Me.PositionsHeaderLabel.Name = "PositionsHeaderLabel"
        '
        'SumDataGridView
        '
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.LemonChiffon
        Me.SumDataGridView.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle6
        Me.SumDataGridView.AutoGenerateColumns = False
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.SumDataGridView.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.SumDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.SumDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DescriptionDataGridViewTextBoxColumn1, Me.QuantitySumDataGridViewTextBoxColumn, Me.StockNoDataGridViewTextBoxColumn1, Me.NoDataGridViewTextBoxColumn1})
        Me.SumDataGridView.DataSource = Me.IPartsListSumOfPositionsBindingSource
        resources.ApplyResources(Me.SumDataGridView, "SumDataGridView")
        Me.SumDataGridView.Name = "SumDataGridView"
        Me.SumDataGridView.RowHeadersVisible = False
        '
        'DescriptionDataGridViewTextBoxColumn1
        '
        Me.DescriptionDataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DescriptionDataGridViewTextBoxColumn1.DataPropertyName = "Description"
        resources.ApplyResources(Me.DescriptionDataGridViewTextBoxColumn1, "DescriptionDataGridViewTextBoxColumn1")
        Me.DescriptionDataGridViewTextBoxColumn1.Name = "DescriptionDataGridViewTextBoxColumn1"
        Me.DescriptionDataGridViewTextBoxColumn1.ReadOnly = True
        '
        'QuantitySumDataGridViewTextBoxColumn
        '
        Me.QuantitySumDataGridViewTextBoxColumn.DataPropertyName = "QuantitySum"
        resources.ApplyResources(Me.QuantitySumDataGridViewTextBoxColumn, "QuantitySumDataGridViewTextBoxColumn")
        Me.QuantitySumDataGridViewTextBoxColumn.Name = "QuantitySumDataGridViewTextBoxColumn"
        Me.QuantitySumDataGridViewTextBoxColumn.ReadOnly = True
        '
        'StockNoDataGridViewTextBoxColumn1
        '
        Me.StockNoDataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.StockNoDataGridViewTextBoxColumn1.DataPropertyName = "StockNo"
        resources.ApplyResources(Me.StockNoDataGridViewTextBoxColumn1, "StockNoDataGridViewTextBoxColumn1")
        Me.StockNoDataGridViewTextBoxColumn1.Name = "StockNoDataGridViewTextBoxColumn1"
        Me.StockNoDataGridViewTextBoxColumn1.ReadOnly = True
        '
        'NoDataGridViewTextBoxColumn1
        '
        Me.NoDataGridViewTextBoxColumn1.DataPropertyName = "No"
        resources.ApplyResources(Me.NoDataGridViewTextBoxColumn1, "NoDataGridViewTextBoxColumn1")
        Me.NoDataGridViewTextBoxColumn1.Name = "NoDataGridViewTextBoxColumn1"
        Me.NoDataGridViewTextBoxColumn1.ReadOnly = True
        '
        'IPartsListSumOfPositionsBindingSource
        '
        Me.IPartsListSumOfPositionsBindingSource.DataSource = GetType(BELNONIA.Interfaces.IPartsListSumOfPositions)
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.SumHeaderLabel)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'SumHeaderLabel
        '
        resources.ApplyResources(Me.SumHeaderLabel, "SumHeaderLabel")
        Me.SumHeaderLabel.ForeColor = System.Drawing.Color.White
        Me.SumHeaderLabel.Name = "SumHeaderLabel"
        '
        'PrintSideNotationPanel
        '
        Me.PrintSideNotationPanel.Controls.Add(Me.AddressLabel)
        Me.PrintSideNotationPanel.Controls.Add(Me.LanguageImageComboBox)
        resources.ApplyResources(Me.PrintSideNotationPanel, "PrintSideNotationPanel")
        Me.PrintSideNotationPanel.Name = "PrintSideNotationPanel"
        '
        'AddressLabel
        '
        resources.ApplyResources(Me.AddressLabel, "AddressLabel")
        Me.AddressLabel.Name = "AddressLabel"
        '
        'LanguageImageComboBox
        '
        Me.LanguageImageComboBox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.LanguageImageComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.LanguageImageComboBox, "LanguageImageComboBox")
        Me.LanguageImageComboBox.Name = "LanguageImageComboBox"
        '
        'frmPartListTables
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.PrintSideNotationPanel)
        Me.Name = "frmPartListTables"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.PositionDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IPartsListSinglePositionsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.SumDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IPartsListSumOfPositionsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.PrintSideNotationPanel.ResumeLayout(False)
        Me.PrintSideNotationPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents PositionDataGridView As DataGridView
    Friend WithEvents Panel1 As Panel
    Protected WithEvents PositionsHeaderLabel As Label
    Friend WithEvents SumDataGridView As DataGridView
    Friend WithEvents Panel2 As Panel
    Protected WithEvents SumHeaderLabel As Label
    Friend WithEvents NumberOfBalconiesDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents NumberOfPositionDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents IPartsListSinglePositionsBindingSource As BindingSource
    Friend WithEvents IPartsListSumOfPositionsBindingSource As BindingSource
    Friend WithEvents NoDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents PositionDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents ElementsCountDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents DescriptionDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents StockNoDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents NumberOfUnitJointsDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents DescriptionDataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents QuantitySumDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents StockNoDataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents NoDataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents PrintSideNotationPanel As Panel
    Friend WithEvents AddressLabel As Label
    Friend WithEvents LanguageImageComboBox As ImageCombo
End Class
