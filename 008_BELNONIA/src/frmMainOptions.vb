' A dialog that edits the calculation-button flag in the shared main options. Load fetches the
' options object from the application service registry and copies the flag into the check box. OK
' writes the box back to the options, while Cancel restores the box from them, so the options
' change only on OK.
Imports BELNONIA.Interfaces
Imports BELNONIA.Project

Public Class frmMainOptions
    Private sMainoptions As MainOptions



    '---------------------------------------------------------------------------------------------------------'
    '--- Subs / Functions ----------------------------------------------------------------------------------'
    '---------------------------------------------------------------------------------------------------------'


    Private Sub frmMainOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        sMainoptions = ApplicationServices.GetInstance().GetService(GetType(IMainOptions))
        ckbx_isCalcButton.Checked = sMainoptions.ShowCalcButton
    End Sub

    Private Sub btn_cancel_Click(sender As Object, e As EventArgs) Handles btn_cancel.Click
        ' Load runs only on the first show of a hidden form, so the box is reset here to show the
        ' stored value when the dialog is reopened.
        ckbx_isCalcButton.Checked = sMainoptions.ShowCalcButton
        Me.Hide()
    End Sub

    Private Sub btn_OK_Click(sender As Object, e As EventArgs) Handles btn_OK.Click
        SetOptions()
        ' Ends the dialog as the Cancel button's DialogResult does: Mono leaves the main window
        ' disabled when a dialog is only hidden.
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub SetOptions()
        sMainoptions.ShowCalcButton = ckbx_isCalcButton.Checked
    End Sub
End Class
