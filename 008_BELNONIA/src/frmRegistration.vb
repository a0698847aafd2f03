' Lets the user view the registration request key and expiry date, and enter an authorisation code
' to unlock the software. The answer key is saved when the form loads. The unlock button checks
' the entered code and saves it only if it is valid. Closing without an OK result restores the
' saved key, so an unconfirmed entry does not stick.
Imports System.ComponentModel
Imports SellaVia.SoftReg

Public Class frmRegistration
    Private _SoftReg As IHDSoftReg = SRFactory.SoftReg()

    Private AnswerKeyBuffer As String = String.Empty
    Private _msgText(1) As String

    Private Sub SetLanguage()
    End Sub

    Private Sub frmRegistration_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            SetLanguage()
            ' The Closing handler uses this snapshot to roll back an unconfirmed key.
            AnswerKeyBuffer = _SoftReg.Answerkey
            Call Me.RefreshValues()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Me.UnLockButton.Enabled = False
        End Try
    End Sub

    Private Sub UnLockButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UnLockButton.Click
        If _SoftReg.Check(Me.AnswerKeyTextBox.Text) Then
            MessageBox.Show(My.Resources.Resources.TheAuthorisationCodeIsValid)
            _SoftReg.Save()
        Else
            MessageBox.Show(My.Resources.Resources.TheAuthorisationCodeIsNotValid)
        End If

        Me.RefreshValues()
    End Sub

    Private Sub RefreshValues()
        RequestKeyTextBox.Text = _SoftReg.Requestkey
        ExpirationDateLabel.Text = _SoftReg.ExpirationDate.ToShortDateString
        RemainingTermLabel.Text = _SoftReg.RemainingTerm.ToString()
    End Sub

    Private Sub frmRegistration_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        If Not (DialogResult = DialogResult.OK) Then
            ' Rolls back only when the key differs, then re-checks so the restored key is
            ' evaluated again.
            If Not (_SoftReg.Answerkey = AnswerKeyBuffer) Then
                _SoftReg.Answerkey = AnswerKeyBuffer
                _SoftReg.Check()
            End If
        End If
    End Sub
End Class
