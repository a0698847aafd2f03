<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ResultsPrintOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ResultsPrintOptions))
        Me.PrintPreviewControl1 = New System.Windows.Forms.PrintPreviewControl()
        Me.CancelBtn = New System.Windows.Forms.Button()
        Me.OkBtn = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LanguageImageComboBox = New System.Windows.Forms.ImageCombo()
        Me.AddressLabel = New System.Windows.Forms.Label()
        Me.ckbxReinforcement = New System.Windows.Forms.CheckBox()
        Me.Line3D1 = New SellaVia.Windows.Line3D()
        Me.ColorBlackWhiteCheckBox = New System.Windows.Forms.CheckBox()
        Me.OptimizedForFaxCheckBox = New System.Windows.Forms.CheckBox()
        Me.ckbxCalcResults = New System.Windows.Forms.CheckBox()
        Me.ckbxLoads = New System.Windows.Forms.CheckBox()
        Me.ckbxGeometry = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PrintPreviewControl1
        '
        resources.ApplyResources(Me.PrintPreviewControl1, "PrintPreviewControl1")
        Me.PrintPreviewControl1.AutoZoom = False
        Me.PrintPreviewControl1.BackColor = System.Drawing.SystemColors.Control
        Me.PrintPreviewControl1.Name = "PrintPreviewControl1"
        Me.PrintPreviewControl1.Zoom = 0.3!
        '
        'CancelBtn
        '
        resources.ApplyResources(Me.CancelBtn, "CancelBtn")
        Me.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBtn.Name = "CancelBtn"
        '
        'OkBtn
        '
        resources.ApplyResources(Me.OkBtn, "OkBtn")
        Me.OkBtn.Name = "OkBtn"
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.LanguageImageComboBox)
        Me.GroupBox1.Controls.Add(Me.AddressLabel)
        Me.GroupBox1.Controls.Add(Me.ckbxReinforcement)
        Me.GroupBox1.Controls.Add(Me.Line3D1)
        Me.GroupBox1.Controls.Add(Me.ColorBlackWhiteCheckBox)
        Me.GroupBox1.Controls.Add(Me.OptimizedForFaxCheckBox)
        Me.GroupBox1.Controls.Add(Me.ckbxCalcResults)
        Me.GroupBox1.Controls.Add(Me.ckbxLoads)
        Me.GroupBox1.Controls.Add(Me.ckbxGeometry)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'LanguageImageComboBox
        '
        Me.LanguageImageComboBox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.LanguageImageComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.LanguageImageComboBox, "LanguageImageComboBox")
        Me.LanguageImageComboBox.Name = "LanguageImageComboBox"
        '
        'AddressLabel
        '
        resources.ApplyResources(Me.AddressLabel, "AddressLabel")
        Me.AddressLabel.Name = "AddressLabel"
        '
        'ckbxReinforcement
        '
        resources.ApplyResources(Me.ckbxReinforcement, "ckbxReinforcement")
        Me.ckbxReinforcement.Name = "ckbxReinforcement"
        '
        'Line3D1
        '
        Me.Line3D1.Color1 = System.Drawing.Color.Gray
        Me.Line3D1.Color2 = System.Drawing.Color.White
        resources.ApplyResources(Me.Line3D1, "Line3D1")
        Me.Line3D1.Name = "Line3D1"
        '
        'ColorBlackWhiteCheckBox
        '
        resources.ApplyResources(Me.ColorBlackWhiteCheckBox, "ColorBlackWhiteCheckBox")
        Me.ColorBlackWhiteCheckBox.Name = "ColorBlackWhiteCheckBox"
        '
        'OptimizedForFaxCheckBox
        '
        resources.ApplyResources(Me.OptimizedForFaxCheckBox, "OptimizedForFaxCheckBox")
        Me.OptimizedForFaxCheckBox.Name = "OptimizedForFaxCheckBox"
        '
        'ckbxCalcResults
        '
        resources.ApplyResources(Me.ckbxCalcResults, "ckbxCalcResults")
        Me.ckbxCalcResults.Name = "ckbxCalcResults"
        '
        'ckbxLoads
        '
        resources.ApplyResources(Me.ckbxLoads, "ckbxLoads")
        Me.ckbxLoads.Name = "ckbxLoads"
        '
        'ckbxGeometry
        '
        resources.ApplyResources(Me.ckbxGeometry, "ckbxGeometry")
        Me.ckbxGeometry.Name = "ckbxGeometry"
        '
        'ResultsPrintOptions
        '
        Me.AcceptButton = Me.OkBtn
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CancelBtn
        Me.Controls.Add(Me.PrintPreviewControl1)
        Me.Controls.Add(Me.CancelBtn)
        Me.Controls.Add(Me.OkBtn)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ResultsPrintOptions"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PrintPreviewControl1 As System.Windows.Forms.PrintPreviewControl
    Friend WithEvents CancelBtn As System.Windows.Forms.Button
    Friend WithEvents OkBtn As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ColorBlackWhiteCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents OptimizedForFaxCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ckbxCalcResults As System.Windows.Forms.CheckBox
    Friend WithEvents ckbxLoads As System.Windows.Forms.CheckBox
    Friend WithEvents ckbxGeometry As System.Windows.Forms.CheckBox
    Friend WithEvents Line3D1 As SellaVia.Windows.Line3D
    Friend WithEvents ckbxReinforcement As System.Windows.Forms.CheckBox
    Friend WithEvents AddressLabel As System.Windows.Forms.Label
    Friend WithEvents LanguageImageComboBox As System.Windows.Forms.ImageCombo
End Class
