Partial Class frmInput
    Inherits System.Windows.Forms.Form

#Region "Clases Aportadas por frmMain_TreeView"

#Region "Componentes"
    Friend WithEvents Line3D2 As SellaVia.Windows.Line3D
    Friend WithEvents ReceivePositionButton As System.Windows.Forms.Button
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
#End Region

#End Region

    Friend WithEvents tc_frmInput As System.Windows.Forms.TabControl
    Friend WithEvents tp_geometry As System.Windows.Forms.TabPage
    Friend WithEvents GeneralGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents tp_loads As System.Windows.Forms.TabPage
    Friend WithEvents CommonContinueButton As System.Windows.Forms.Button
    Friend WithEvents GeometryContinueButton As System.Windows.Forms.Button
    Friend WithEvents GeometryBackButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents tp_options As System.Windows.Forms.TabPage
    Friend WithEvents GeoCo1Label As System.Windows.Forms.Label
    Friend WithEvents Line3D3 As SellaVia.Windows.Line3D
    Friend WithEvents GeoCom1LenLabel As SellaVia.Windows.IndexLabel
    Friend WithEvents GeoCo1LenNumEdit As SellaVia.Windows.NumEditNL
    Friend WithEvents GeoCom1WidthLabel As SellaVia.Windows.IndexLabel
    Friend WithEvents GeoCo1WidthNumEdit As SellaVia.Windows.NumEditNL
    Friend WithEvents GeoCom1HightLabel As SellaVia.Windows.IndexLabel
    Friend WithEvents GeoCo1HightNumEdit As SellaVia.Windows.NumEditNL
    Friend WithEvents GeoCo1CoCoUpNumEdit As SellaVia.Windows.NumEditNL
    Friend WithEvents GeoCo1CoCoDownNumEdit As SellaVia.Windows.NumEditNL
    Friend WithEvents GeoCo1ConClassComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents GeoUniFireResComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents GeoCo2CoClassComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents GeoCo2CoCoUpNumEdit As SellaVia.Windows.NumEditNL
    Friend WithEvents GeoUniLenNumEdit As SellaVia.Windows.NumEditNL
    Friend WithEvents GeoCo2CoCoDownNumEdit As SellaVia.Windows.NumEditNL
    Friend WithEvents GeoUniFireResLabel As System.Windows.Forms.Label
    Friend WithEvents GeoUniDisXNumEdit As SellaVia.Windows.NumEditNL
    Friend WithEvents GeoCo2LenNumEdit As SellaVia.Windows.NumEditNL
    Friend WithEvents GeoUniDisYNumEdit As SellaVia.Windows.NumEditNL
    Friend WithEvents GeoCo2WidthNumEdit As SellaVia.Windows.NumEditNL
    Friend WithEvents GeoUnitJointLabel As System.Windows.Forms.Label
    Friend WithEvents GeoCom2HightNumEdit As SellaVia.Windows.NumEditNL
    Friend WithEvents GeoCo2Label As System.Windows.Forms.Label
    Friend WithEvents GeoComCoCoUpIndexLabel As SellaVia.Windows.IndexLabel
    Friend WithEvents GeoComCoCoDownIndexLabel As SellaVia.Windows.IndexLabel
    Friend WithEvents GeoUniDisYIndexLabel As SellaVia.Windows.IndexLabel
    Friend WithEvents GeoUniWidthIndexLabel As SellaVia.Windows.IndexLabel
    Friend WithEvents GeoUniLenIndexLabel As SellaVia.Windows.IndexLabel
    Friend WithEvents GeoUniDisXIndexLabel As SellaVia.Windows.IndexLabel
    Friend WithEvents GeoComCoCoLabel As System.Windows.Forms.Label
    Friend WithEvents LoadLinDataGridView As System.Windows.Forms.DataGridView
End Class
