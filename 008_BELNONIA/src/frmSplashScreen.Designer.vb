<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSplashScreen
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSplashScreen))
        Me.StartButton = New System.Windows.Forms.Button()
        Me.Logo = New System.Windows.Forms.PictureBox()
        Me.LanguageImageComboBox = New System.Windows.Forms.ImageCombo()
        Me.RegistrationPanel = New System.Windows.Forms.Panel()
        CType(Me.Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StartButton
        '
        resources.ApplyResources(Me.StartButton, "StartButton")
        Me.StartButton.Name = "StartButton"
        Me.StartButton.UseVisualStyleBackColor = True
        '
        'Logo
        '
        Me.Logo.BackColor = System.Drawing.Color.Transparent
        Me.Logo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Logo.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.Logo, "Logo")
        Me.Logo.Name = "Logo"
        Me.Logo.TabStop = False
        '
        'LanguageImageComboBox
        '
        Me.LanguageImageComboBox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.LanguageImageComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.LanguageImageComboBox, "LanguageImageComboBox")
        Me.LanguageImageComboBox.Name = "LanguageImageComboBox"
        '
        'RegistrationPanel
        '
        resources.ApplyResources(Me.RegistrationPanel, "RegistrationPanel")
        Me.RegistrationPanel.Name = "RegistrationPanel"
        '
        'frmSplashScreen
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.RegistrationPanel)
        Me.Controls.Add(Me.StartButton)
        Me.Controls.Add(Me.Logo)
        Me.Controls.Add(Me.LanguageImageComboBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSplashScreen"
        CType(Me.Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents StartButton As System.Windows.Forms.Button
    Friend WithEvents Logo As System.Windows.Forms.PictureBox
    Friend WithEvents LanguageImageComboBox As System.Windows.Forms.ImageCombo
    Friend WithEvents RegistrationPanel As System.Windows.Forms.Panel
End Class
