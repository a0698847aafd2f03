Imports System.Security.Principal
Imports System.Windows.Forms
Imports BELNONIA.HiddenPlus
Imports BELNONIA.Interfaces
Imports BELNONIA.Project

Public Class HiddenPlusTests

    ''' <summary>
    ''' Opens the dialog as a plug-in does (IHiddenplusService.SetFreeOnOff), types the password,
    ''' chooses "on" and presses OK. Returns whether the "Wrong password" box came up (it is closed).
    ''' </summary>
    Private Shared Function SwitchPlusOn(service As IHiddenplusService, password As String) As Boolean
        Dim refused As Boolean = False
        Dim typed As Boolean = False
        Dim ticks As Integer = 0
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick,
                Sub()
                    ticks += 1
                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                        Dim dialog = TryCast(f, frmSetHiddenPlus)
                        If dialog Is Nothing Then
                            refused = True
                            f.Close()
                        ElseIf ticks > 100 Then
                            dialog.Close() ' still open after 5 s: fail instead of hanging
                        ElseIf Not typed Then
                            typed = True
                            dialog.txb_Password.Text = password
                            dialog.rbt_PlusOn.Checked = True
                            ' Clicked after this tick, so the timer goes on ticking under the message box.
                            dialog.BeginInvoke(New MethodInvoker(AddressOf dialog.btn_OK.PerformClick))
                        End If
                    Next
                End Sub
            timer.Start()
            service.SetFreeOnOff()
        End Using
        Assert.That(typed, Iz.True)
        Return refused
    End Function

    <Test>
    Public Sub PasswordIsAcceptedWhenRightAndRefusedWhenWrongAndTheStateIsKeptInSetting()
        Dim service = CType(ApplicationServices.GetInstance().GetService(GetType(IHiddenplusService)), IHiddenplusService)
        ' The password is the user name, a hyphen and the service's key, put together as the
        ' dialog does; case does not count.
        Dim user As String = WindowsIdentity.GetCurrent.Name
        user = user.Substring(user.IndexOf("\") + 1)
        Dim password As String = user & "-" & New System.Text.ASCIIEncoding().GetString(HiddenPlusService.GetInstance.key)
        Assert.That(service.HiddenPlusOn, Iz.False)

        Assert.That(SwitchPlusOn(service, password & "-"), Iz.True)
        Assert.That(service.HiddenPlusOn, Iz.False)
        Assert.That(SellaVia.Setting.GetValue(Of Boolean)("Options", "PlusOn", True), Iz.False)

        Assert.That(SwitchPlusOn(service, password.ToLower()), Iz.False)
        Assert.That(service.HiddenPlusOn, Iz.True)
        Assert.That(SellaVia.Setting.GetValue(Of Boolean)("Options", "PlusOn", False), Iz.True)
        ' A service made later starts from the kept state.
        Assert.That(New HiddenPlusService().HiddenPlusOn, Iz.True)
    End Sub

End Class
