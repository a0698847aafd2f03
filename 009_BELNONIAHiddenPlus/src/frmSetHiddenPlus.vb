''' <summary>
''' Shows a password-gated dialog for switching hidden plus mode on or off. On load, the two radio
''' buttons mirror HiddenPlusOn from the service fetched in the constructor. OK checks the typed
''' password, then applies the On button's state through HiddenPlusService.GetInstance.
''' </summary>
Public Class frmSetHiddenPlus

    Private _HiddenPlusService As Interfaces.IHiddenplusService

    Public Sub New()
        InitializeComponent()
        _HiddenPlusService = CType(Project.ApplicationServices.GetInstance.GetService(GetType(Interfaces.IHiddenplusService)), Interfaces.IHiddenplusService)

    End Sub

    Private Sub frmSetHiddenPlus_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call CheckHiddenPlus()
    End Sub

    Private Sub btn_OK_Click(sender As Object, e As EventArgs) Handles btn_OK.Click
        Dim locComputer As String = System.Security.Principal.WindowsIdentity.GetCurrent.Name
        locComputer = locComputer.Substring(locComputer.IndexOf("\") + 1)
        Dim enc As New System.Text.ASCIIEncoding
        ' Both sides are upper-cased, so the check ignores case. Expected input is the user name,
        ' a hyphen, then the key text.
        If txb_Password.Text.ToUpper = locComputer.ToUpper & "-" & enc.GetString(HiddenPlusService.GetInstance.key) Then
            ' Passes the On button's state, so choosing Off with a correct password turns the mode
            ' off.
            HiddenPlusService.GetInstance.SetPlusOn(rbt_PlusOn.Checked)
        Else
            MessageBox.Show("Wrong password", "Note", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        ' The dialog closes whether or not the password matched.
        Me.Close()

    End Sub

    Private Sub btn_Cancel_Click(sender As Object, e As EventArgs) Handles btn_Cancel.Click
        Me.Close()
    End Sub

    Private Sub PlusService_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        Call CheckHiddenPlus()
    End Sub
    ''' <summary>
    ''' Sets both buttons explicitly so the pair always matches the service state.
    ''' </summary>
    Private Sub CheckHiddenPlus()
        If _HiddenPlusService.HiddenPlusOn Then
            rbt_PlusOn.Checked = True
            rbt_PlusOff.Checked = False
        Else
            rbt_PlusOn.Checked = False
            rbt_PlusOff.Checked = True
        End If

    End Sub
End Class
