''' <summary>
''' Hosts the parts-list wizard. On load it restores window geometry from the "PartsListWizard"
''' settings, clears the shared PartsListy, and adds the tree-selection page and then the tables
''' page to a WizardController. It docks and shows both pages inside DockPanel and wires the
''' handlers before calling Run. Continue and Back forward to SetContinue and SetBack. After each
''' index change the current page comes to the front, Back is disabled on page 0, and the Continue
''' caption reads Finish on the last page. Finished reaches the tables page's handler before this
''' form closes with OK. Closing disposes every page and saves settings.
''' </summary>
Public Class frmPartListWizard
    Private _WizardController As WizardController(Of Form) = New WizardController(Of Form)()

    Private Sub frmPartListWizard_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadSettings()

        PartsListy.GetInstance.Clear()


        _WizardController.WizardForms.Add(New frmTreeViewSelection)

        Dim frm As New frmPartListTables()
        _WizardController.WizardForms.Add(frm)

        For i = 0 To _WizardController.WizardForms.Count - 1
            Call SellaVia.HelpFunction.DockWinInControl(_WizardController.WizardForms(i), Me.DockPanel)
            DirectCast(_WizardController.WizardForms(i), Form).Show()
        Next

        AddHandler _WizardController.AfterIndexChanged, AddressOf WizardController_AfterIndexChanged
        AddHandler _WizardController.Finished, AddressOf frm.PartListTables_Finished
        AddHandler _WizardController.Finished, AddressOf WizardController_Finished

        Me.BackButton.Enabled = (_WizardController.Index = 0) = False

        _WizardController.Run()
    End Sub

    Private Sub frmPartListWizard_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        For i = 0 To _WizardController.WizardForms.Count - 1
            Dim frm As Form = _WizardController.WizardForms(i)
            frm.Close()
            frm.Dispose()
        Next
        SaveSettings()
    End Sub

    Private Sub ComtinueButton_Click(sender As Object, e As EventArgs) Handles ComtinueButton.Click
        _WizardController.SetContinue()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles BackButton.Click
        _WizardController.SetBack()
    End Sub

    Private Sub WizardController_AfterIndexChanged(sender As Object, e As EventArgs)
        DirectCast(_WizardController.WizardForms(_WizardController.Index), Form).BringToFront()

        Me.BackButton.Enabled = (_WizardController.Index = 0) = False

        If _WizardController.Index = _WizardController.WizardForms.Count - 1 Then
            Me.ComtinueButton.Text = My.Resources.BELNONIAPartListResx.Finish
        Else
            If Me.ComtinueButton.Text = My.Resources.BELNONIAPartListResx.Finish Then
                Me.ComtinueButton.Text = My.Resources.BELNONIAPartListResx.NextPage
            End If
        End If
    End Sub

    Private Sub WizardController_Finished(sender As Object, e As EventArgs)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub EscButton_Click(sender As Object, e As EventArgs) Handles EscButton.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub LoadSettings()
        Me.Left = SellaVia.Setting.GetValue("PartsListWizard", "Left", Me.Left)
        Me.Top = SellaVia.Setting.GetValue("PartsListWizard", "Top", Me.Top)
        Me.Height = SellaVia.Setting.GetValue("PartsListWizard", "Height", Me.Size.Height)
        Me.Width = SellaVia.Setting.GetValue("PartsListWizard", "Width", Me.Size.Width)
        Me.WindowState = SellaVia.HelpFunction.ParseEnum(Of FormWindowState)(SellaVia.Setting.GetValue("PartsListWizard", "WindowState", FormWindowState.Normal.ToString).ToString)
    End Sub

    Private Sub SaveSettings()
        If Me.WindowState = FormWindowState.Normal Then
            SellaVia.Setting.SetValue("PartsListWizard", "Left", Me.Left.ToString)
            SellaVia.Setting.SetValue("PartsListWizard", "Top", Me.Top.ToString)
            SellaVia.Setting.SetValue("PartsListWizard", "Height", Me.Height.ToString)
            SellaVia.Setting.SetValue("PartsListWizard", "Width", Me.Width.ToString)
        End If

        If Not Me.WindowState = FormWindowState.Minimized Then
            SellaVia.Setting.SetValue("PartsListWizard", "WindowState", Me.WindowState.ToString)
        End If
    End Sub
End Class
