<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSplashRegistration
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents UnLockButton As System.Windows.Forms.Button
    Friend WithEvents AnswerKeyTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RequestKeyTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CancelBtn As System.Windows.Forms.Button
    Friend WithEvents lblRegKey1 As System.Windows.Forms.Label
    Friend WithEvents lblRegKey2 As System.Windows.Forms.Label
    Friend WithEvents lblWeb As System.Windows.Forms.LinkLabel
    Friend WithEvents lblRegKey3 As System.Windows.Forms.Label
    Friend WithEvents EMailLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents lblRegKey5 As System.Windows.Forms.Label
    Friend WithEvents lblRegKey4 As System.Windows.Forms.Label
    Friend WithEvents lblRegDate As System.Windows.Forms.Label
    Friend WithEvents lblRegKey2_1 As System.Windows.Forms.Label
    Friend WithEvents lblRegKey6 As System.Windows.Forms.Label
    Friend WithEvents lblRegKey2_2 As System.Windows.Forms.Label
    Friend WithEvents lblRegKey3_1 As System.Windows.Forms.Label
    Friend WithEvents StartButton As System.Windows.Forms.Button
    Friend WithEvents DownloadPulseButton As SellaVia.PulseButton.PulseButton
    Friend WithEvents WebServerPulseButton As SellaVia.PulseButton.PulseButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblPhone As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSplashRegistration))
        Me.lblRegKey1 = New System.Windows.Forms.Label()
        Me.lblRegKey2 = New System.Windows.Forms.Label()
        Me.lblWeb = New System.Windows.Forms.LinkLabel()
        Me.lblRegKey3 = New System.Windows.Forms.Label()
        Me.EMailLabel = New System.Windows.Forms.LinkLabel()
        Me.UnLockButton = New System.Windows.Forms.Button()
        Me.AnswerKeyTextBox = New System.Windows.Forms.TextBox()
        Me.lblRegKey5 = New System.Windows.Forms.Label()
        Me.RequestKeyTextBox = New System.Windows.Forms.TextBox()
        Me.lblRegKey4 = New System.Windows.Forms.Label()
        Me.CancelBtn = New System.Windows.Forms.Button()
        Me.lblRegDate = New System.Windows.Forms.Label()
        Me.lblRegKey2_1 = New System.Windows.Forms.Label()
        Me.lblRegKey6 = New System.Windows.Forms.Label()
        Me.lblPhone = New System.Windows.Forms.Label()
        Me.lblRegKey2_2 = New System.Windows.Forms.Label()
        Me.lblRegKey3_1 = New System.Windows.Forms.Label()
        Me.StartButton = New System.Windows.Forms.Button()
        Me.DownloadPulseButton = New SellaVia.PulseButton.PulseButton()
        Me.WebServerPulseButton = New SellaVia.PulseButton.PulseButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'lblRegKey1
        '
        Me.lblRegKey1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblRegKey1, "lblRegKey1")
        Me.lblRegKey1.ForeColor = System.Drawing.Color.Red
        Me.lblRegKey1.Name = "lblRegKey1"
        '
        'lblRegKey2
        '
        Me.lblRegKey2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblRegKey2, "lblRegKey2")
        Me.lblRegKey2.Name = "lblRegKey2"
        '
        'lblWeb
        '
        resources.ApplyResources(Me.lblWeb, "lblWeb")
        Me.lblWeb.Name = "lblWeb"
        Me.lblWeb.TabStop = True
        '
        'lblRegKey3
        '
        resources.ApplyResources(Me.lblRegKey3, "lblRegKey3")
        Me.lblRegKey3.BackColor = System.Drawing.Color.Transparent
        Me.lblRegKey3.Name = "lblRegKey3"
        '
        'EMailLabel
        '
        resources.ApplyResources(Me.EMailLabel, "EMailLabel")
        Me.EMailLabel.Name = "EMailLabel"
        Me.EMailLabel.TabStop = True
        '
        'UnLockButton
        '
        resources.ApplyResources(Me.UnLockButton, "UnLockButton")
        Me.UnLockButton.Name = "UnLockButton"
        '
        'AnswerKeyTextBox
        '
        resources.ApplyResources(Me.AnswerKeyTextBox, "AnswerKeyTextBox")
        Me.AnswerKeyTextBox.Name = "AnswerKeyTextBox"
        '
        'lblRegKey5
        '
        resources.ApplyResources(Me.lblRegKey5, "lblRegKey5")
        Me.lblRegKey5.Name = "lblRegKey5"
        '
        'RequestKeyTextBox
        '
        resources.ApplyResources(Me.RequestKeyTextBox, "RequestKeyTextBox")
        Me.RequestKeyTextBox.Name = "RequestKeyTextBox"
        Me.RequestKeyTextBox.ReadOnly = True
        '
        'lblRegKey4
        '
        resources.ApplyResources(Me.lblRegKey4, "lblRegKey4")
        Me.lblRegKey4.Name = "lblRegKey4"
        '
        'CancelBtn
        '
        resources.ApplyResources(Me.CancelBtn, "CancelBtn")
        Me.CancelBtn.Name = "CancelBtn"
        '
        'lblRegDate
        '
        Me.lblRegDate.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblRegDate, "lblRegDate")
        Me.lblRegDate.Name = "lblRegDate"
        '
        'lblRegKey2_1
        '
        resources.ApplyResources(Me.lblRegKey2_1, "lblRegKey2_1")
        Me.lblRegKey2_1.BackColor = System.Drawing.Color.Transparent
        Me.lblRegKey2_1.Name = "lblRegKey2_1"
        '
        'lblRegKey6
        '
        Me.lblRegKey6.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblRegKey6, "lblRegKey6")
        Me.lblRegKey6.Name = "lblRegKey6"
        '
        'lblPhone
        '
        resources.ApplyResources(Me.lblPhone, "lblPhone")
        Me.lblPhone.BackColor = System.Drawing.Color.Transparent
        Me.lblPhone.ForeColor = System.Drawing.Color.Blue
        Me.lblPhone.Name = "lblPhone"
        '
        'lblRegKey2_2
        '
        resources.ApplyResources(Me.lblRegKey2_2, "lblRegKey2_2")
        Me.lblRegKey2_2.BackColor = System.Drawing.Color.Transparent
        Me.lblRegKey2_2.Name = "lblRegKey2_2"
        '
        'lblRegKey3_1
        '
        resources.ApplyResources(Me.lblRegKey3_1, "lblRegKey3_1")
        Me.lblRegKey3_1.BackColor = System.Drawing.Color.Transparent
        Me.lblRegKey3_1.Name = "lblRegKey3_1"
        '
        'StartButton
        '
        resources.ApplyResources(Me.StartButton, "StartButton")
        Me.StartButton.Name = "StartButton"
        '
        'DownloadPulseButton
        '
        resources.ApplyResources(Me.DownloadPulseButton, "DownloadPulseButton")
        Me.DownloadPulseButton.ButtonColorBottom = System.Drawing.SystemColors.Window
        Me.DownloadPulseButton.ButtonColorTop = System.Drawing.SystemColors.Window
        Me.DownloadPulseButton.CornerRadius = 2
        Me.DownloadPulseButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DownloadPulseButton.FocusColor = System.Drawing.Color.Red
        Me.DownloadPulseButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DownloadPulseButton.Name = "DownloadPulseButton"
        Me.DownloadPulseButton.NumberOfPulses = 1
        Me.DownloadPulseButton.PulseColor = System.Drawing.Color.White
        Me.DownloadPulseButton.PulseSpeed = 0.25!
        Me.DownloadPulseButton.ShapeType = SellaVia.PulseButton.PulseButton.Shape.RoundedSquare
        Me.ToolTip1.SetToolTip(Me.DownloadPulseButton, resources.GetString("DownloadPulseButton.ToolTip"))
        Me.DownloadPulseButton.UseVisualStyleBackColor = True
        '
        'WebServerPulseButton
        '
        resources.ApplyResources(Me.WebServerPulseButton, "WebServerPulseButton")
        Me.WebServerPulseButton.ButtonColorBottom = System.Drawing.SystemColors.Window
        Me.WebServerPulseButton.ButtonColorTop = System.Drawing.SystemColors.Window
        Me.WebServerPulseButton.CornerRadius = 2
        Me.WebServerPulseButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.WebServerPulseButton.FocusColor = System.Drawing.Color.Red
        Me.WebServerPulseButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.WebServerPulseButton.Name = "WebServerPulseButton"
        Me.WebServerPulseButton.NumberOfPulses = 1
        Me.WebServerPulseButton.PulseColor = System.Drawing.Color.DimGray
        Me.WebServerPulseButton.PulseSpeed = 0.25!
        Me.WebServerPulseButton.ShapeType = SellaVia.PulseButton.PulseButton.Shape.RoundedSquare
        Me.ToolTip1.SetToolTip(Me.WebServerPulseButton, resources.GetString("WebServerPulseButton.ToolTip"))
        Me.WebServerPulseButton.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'frmSplashRegistration
        '
        resources.ApplyResources(Me, "$this")
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.DownloadPulseButton)
        Me.Controls.Add(Me.WebServerPulseButton)
        Me.Controls.Add(Me.StartButton)
        Me.Controls.Add(Me.lblRegKey3_1)
        Me.Controls.Add(Me.lblRegKey2_2)
        Me.Controls.Add(Me.lblPhone)
        Me.Controls.Add(Me.lblRegKey6)
        Me.Controls.Add(Me.lblRegKey2_1)
        Me.Controls.Add(Me.lblRegKey2)
        Me.Controls.Add(Me.lblRegDate)
        Me.Controls.Add(Me.CancelBtn)
        Me.Controls.Add(Me.UnLockButton)
        Me.Controls.Add(Me.AnswerKeyTextBox)
        Me.Controls.Add(Me.lblRegKey5)
        Me.Controls.Add(Me.RequestKeyTextBox)
        Me.Controls.Add(Me.lblRegKey4)
        Me.Controls.Add(Me.EMailLabel)
        Me.Controls.Add(Me.lblRegKey3)
        Me.Controls.Add(Me.lblWeb)
        Me.Controls.Add(Me.lblRegKey1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmSplashRegistration"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
