' Runs the registration and trial splash form. On load, it shows the request key from the shared
' registration object. RefreshText loads localized captions and the message about the remaining
' term. The user can enter an authorisation code, ask for one by web page or mail, download an
' update, start, or quit. A valid code is saved, raises UnLock and closes the form. StartButton
' raises Start and is only visible when the registration reports OK. StartWebServer reads
' _culture, which only RefreshText sets.
Imports System.Globalization
Imports System.Resources
Imports SellaVia
Imports SellaVia.SoftReg
Imports SellaVia.Update
Imports SellaVia.Globalization
Public Class frmSplashRegistration
    Inherits Form
    Public Event Start As EventHandler
    Private _SoftReg As IHDSoftReg = SRFactory.SoftReg
    Public Shadows Event UnLock(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Private _culture As CultureInfo
    Private _LandID As String = String.Empty
    Public Sub RefreshText(ByVal culture As CultureInfo)
        Dim resources As ResourceManager = New ResourceManager("BELNONIA.frmSplashRegistration", GetType(frmSplashRegistration).Assembly)
        _culture = culture
        For Each c As Control In Me.Controls
            ' TextBoxes are skipped so the request key and the code the user typed are not
            ' replaced by resource text.
            If Not TypeOf (c) Is TextBox Then
                c.Text = resources.GetString(String.Format("{0}.Text", c.Name), culture)
            End If
            If TypeOf (c) Is PulseButton.PulseButton Then
                ToolTip1.SetToolTip(c, resources.GetString(String.Format("{0}.ToolTip", c.Name), culture))
            End If
        Next
        ' Runs after the captions are reloaded, so the link sits against the current right edge of
        ' lblRegKey2_1.
        lblWeb.Left = lblRegKey2_1.Left + lblRegKey2_1.Width
        'Trial
        resources = New ResourceManager("BELNONIA.splashscreen", GetType(frmSplashRegistration).Assembly)

        ' Valid keys with a term below 1 (for example 0) show the expired message and return
        ' before either term format is used. Otherwise a term such as 12 is inserted into the demo
        ' or normal format string.
        If _SoftReg.IsKeysOk AndAlso _SoftReg.RemainingTerm < 1 Then
            'trial abgelaufen
            lblRegKey1.Text = resources.GetString("TheValidationPeriodOfTheProgramHasExpiredYouNeedANewValidAuthorisationCode", culture)
            Return
        End If
        If _SoftReg.IsDemoVersion Then
            lblRegKey1.Text = String.Format(resources.GetString("TheProgramExpireFormatStringDEMO", culture), _SoftReg.RemainingTerm)
        Else
            lblRegKey1.Text = String.Format(resources.GetString("TheProgramExpireFormatString", culture), _SoftReg.RemainingTerm)
        End If

    End Sub

    Private Sub frmSplashRegistration_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        'Draw red border
        Dim aPen As New System.Drawing.Pen(Drawing.Color.Red, 2)
        Dim sz As System.Drawing.Size = Me.ClientSize

        ' The 2-pixel pen is drawn from (1,1) with width and height reduced by 2 so the border
        ' stays inside the client area. For a 400x300 client, this draws a 398x298 rectangle.
        e.Graphics.DrawRectangle(aPen, New Rectangle(1, 1, sz.Width - 2, sz.Height - 2))
        aPen.Dispose()
    End Sub

    Private Sub frmSplashRegistration_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        RequestKeyTextBox.Text = _SoftReg.Requestkey
        ' lblRegDate takes lblRegKey1's position but stays hidden, so only the term message shows.
        lblRegDate.Location = lblRegKey1.Location
        lblRegKey1.Visible = True
        lblRegDate.Visible = False
        StartButton.Visible = _SoftReg.IsOk
        StartButton.Enabled = _SoftReg.IsOk
    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        Application.Exit()
        ' Ends the process with exit code 0 even if other forms or threads are still running.
        Environment.Exit(0)
    End Sub

    Private Sub UnLockButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnLockButton.Click
        ' On a failed check, nothing is saved, no event is raised and the form stays open for
        ' another try.
        If _SoftReg.Check(AnswerKeyTextBox.Text) Then
            _SoftReg.Save()
            OnUnLock()
            Me.Close()
            Exit Sub
        Else
            MessageBox.Show(My.Resources.Resources.TheAuthorisationCodeIsNotValid)
        End If
    End Sub

    Protected Sub OnUnLock()
        RaiseEvent UnLock(Me, EventArgs.Empty)
    End Sub


    Private Sub lblWeb_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblWeb.LinkClicked
        System.Diagnostics.Process.Start("http://registration.vendor.example/?id_lc=" & _
            (49).ToString() & "&reqcode=" & RequestKeyTextBox.Text)


    End Sub


    Private Sub EMailLabel_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles EMailLabel.LinkClicked
        Try
            ' A failure to open mail is shown with the exception text, and the form stays open.
            EMail.Start(EMailLabel.Text, Application.ProductName, RequestKeyTextBox.Text)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "VELROLIX BELNONIA", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub StartButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartButton.Click
        RaiseEvent Start(Me, EventArgs.Empty)
    End Sub

    Private Sub StartWebServer()
        ' Any exception here is caught and reported by WebServerPulseButton_Click.
        System.Diagnostics.Process.Start("http://registration.vendor.example/?id_lc=" & _
            CultureUtils.GetSoftRegCountryID(_culture) & "&reqcode=" & RequestKeyTextBox.Text)
    End Sub

    Private Sub WebServerPulseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WebServerPulseButton.Click
        Try
            StartWebServer()
        Catch ex As Exception
            MessageBox.Show(My.Resources.Resources.TheRequestedSiteCouldNotBeOpened, "VELROLIX BELNONIA", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub


    Private Sub DownloadPulseButton_Click(sender As Object, e As EventArgs) Handles DownloadPulseButton.Click
        ' The running program's entry assembly version is passed to the modal update dialog.
        Dim v As Version = Reflection.Assembly.GetEntryAssembly.GetName.Version
        Dim dlg As New Update.WpfDialog.UpdateWindow
        dlg.ShowDialog(v)
    End Sub
End Class
