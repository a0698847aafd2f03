' Shows a language picker and, when registration is needed, a registration control before the
' application starts, drawing two scaled logos and a shadowed header onto the form. Load draws the
' logos, then runs CheckVersionLimit and FillLanguageComboBox; filling the combo sets its selected
' index, which runs RefreshText to load the localized header and button text and repaint. Choosing
' a language, or a culture change raised by the registration control, sets the thread's culture.
' Only StartButton_Click, reached from the button or the registration control's OkStart event,
' clears the Aborted flag that Program.Main checks before creating the main window.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Resources
Imports System.Threading
Imports BELNONIA.Interfaces
Imports SellaVia
Imports SellaVia.SoftReg
Imports SellaVia.Globalization
Imports System.Text

Public Class frmSplashScreen

    Private _headerText As String = String.Empty

    ''' <summary>
    ''' Starts as True so that closing the form any way other than StartButton_Click reports an
    ''' abort to the caller.
    ''' </summary>
    Private _Aborted As Boolean = True

    ''' <summary>
    ''' Created once per form; CheckVersionLimit skips the registration check entirely when the
    ''' factory returns Nothing.
    ''' </summary>
    Private _SoftReg As IHDSoftReg = SRFactory.SoftReg("YOUR_PRODUCT_ID", "YOUR_REGISTRATION_KEY")

    Public ReadOnly Property Aborted() As Boolean
        Get
            Return _Aborted
        End Get
    End Property

    ''' <summary>
    ''' The form takes its size from the background image, and the logos are drawn into that image
    ''' itself rather than painted on each repaint.
    ''' </summary>
    Private Sub SplashScreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' adjust client size to screen size
        Me.ClientSize = Me.BackgroundImage.Size()
        Me.DoubleBuffered = True

        Me.Text = " " & BELNONIAGlobal.ProductName()

        ' Draw logos

        Dim bm As Bitmap
        Dim g As Graphics
        Dim dest As Rectangle
        Dim scale_factor As Double


        g = Graphics.FromImage(Me.BackgroundImage)
        bm = New Bitmap(My.Resources.DALNONO_logo)
        scale_factor = 0.332
        ' Bottom-left placement, 20 pixels from the left and bottom edges; for example a 300x150
        ' logo at 0.332 becomes CInt(99.6) by CInt(49.8), so 100x50.
        dest = New Rectangle(20, CInt(BackgroundImage.Height - bm.Height * scale_factor - 20), _
            CInt(bm.Width * scale_factor), CInt(bm.Height * scale_factor))
        g.DrawImage(bm, dest, 0, 0, bm.Width, bm.Height, GraphicsUnit.Pixel)

        bm = New Bitmap(My.Resources.Meldator_logo)
        scale_factor = 0.332
        ' Bottom-right placement, 20 pixels from the right edge and 32 from the bottom, using the
        ' same scale factor.
        dest = New Rectangle(CInt(BackgroundImage.Width - bm.Width * scale_factor - 20), _
             CInt(BackgroundImage.Height - bm.Height * scale_factor - 32), CInt(bm.Width * scale_factor), _
            CInt(bm.Height * scale_factor))
        g.DrawImage(bm, dest, 0, 0, bm.Width, bm.Height, GraphicsUnit.Pixel)

        g.Dispose()

        ' Logo position
        Logo.Location = New Point(Logo.Location.X, 100)

        ' Runs before the combo is filled, so the registration control exists before the first
        ' RefreshText.
        CheckVersionLimit()
        FillLanguageComboBox()
    End Sub

    Private Sub CheckVersionLimit()
        ' Either an unsuccessful stored check or fewer than 30 remaining term units hides Start
        ' and makes the registration control the only way forward.
        If _SoftReg IsNot Nothing AndAlso ((Not _SoftReg.CheckFromSettings()) Or _SoftReg.RemainingTerm < 30) Then
            StartButton.Visible = False

            ' The registration control is hosted in an ElementHost filling the panel, so a WPF
            ' element can sit on this Windows Forms form.
            Dim regcontrolhost As System.Windows.Forms.Integration.ElementHost = New System.Windows.Forms.Integration.ElementHost()
            regcontrolhost.Dock = DockStyle.Fill
            Me.RegistrationPanel.Controls.Add(regcontrolhost)

            Dim regcontrol As SellaVia.SoftReg.Auto.RegistrationControl = 
                New SellaVia.SoftReg.Auto.RegistrationControl(_SoftReg, True, False, True, False, "")
            regcontrol.InitializeComponent()
            regcontrolhost.Child = regcontrol
            RegistrationPanel.Visible = True

            ' OkStart reuses StartButton_Click, so confirming registration also saves the culture
            ' and clears the abort flag.
            AddHandler regcontrol.OkStart, AddressOf StartButton_Click
            AddHandler regcontrol.Canceling, AddressOf Cancel_Click
            AddHandler regcontrol.CurrentCultureChanged, AddressOf CurrentCultureChanged

        End If
    End Sub

    ''' <summary>
    ''' The header is drawn four times, each one pixel further up and left, from dark gray through
    ''' gray and black to white on top, giving a layered shadow.
    ''' </summary>
    Private Sub SplashScreen_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Using font As New Font("Arial", 24, FontStyle.Bold)
            Dim text_locaton As New Point(10, 27)
            Dim shadow_offset As Integer = -3

            ' draw the shadow layers
            e.Graphics.DrawString(_headerText, font, Brushes.DarkGray, text_locaton)

            e.Graphics.DrawString(_headerText, font, Brushes.Gray, text_locaton.X - 1, text_locaton.Y - 1)

            e.Graphics.DrawString(_headerText, font, Brushes.Black, text_locaton.X - 2, text_locaton.Y - 2)

            ' Draw in white
            e.Graphics.DrawString(_headerText, font, Brushes.White, text_locaton.X + shadow_offset, text_locaton.Y + shadow_offset)
        End Using
    End Sub

    ''' <summary>
    ''' Applies the chosen culture to this thread and stores its name, which FillLanguageComboBox
    ''' reads as the preferred entry on the next start.
    ''' </summary>
    Private Sub StartButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartButton.Click

#Region " Set selected culture "

        ' Set actual culture 
        Dim selected_culture As CultureInfo
        If Not Me.LanguageImageComboBox.SelectedItem Is Nothing Then
            selected_culture = CType(CType(Me.LanguageImageComboBox.SelectedItem, _
            ImageComboItem).Tag, CultureInfo)
            If Not selected_culture Is Nothing Then
                Thread.CurrentThread.CurrentCulture = selected_culture
                Thread.CurrentThread.CurrentUICulture = selected_culture

                ' SET PERSISTENT
                Setting.SetValue("Culture", "CurrentCulture", selected_culture.ToString)
            End If
        End If

#End Region

        _Aborted = False
        Close()
    End Sub

    Private Sub LanguageImageComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LanguageImageComboBox.SelectedIndexChanged
        RefreshText()
    End Sub

#Region " Language handling methods "

    ''' <summary>
    ''' Fills a language combobox with the actually available cultures.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FillLanguageComboBox()
        ' Image indices in this list must match the index passed to each ImageComboItem, so every
        ' listed culture adds exactly one image.
        Dim tmp_ImageList As New ImageList
        Me.LanguageImageComboBox.ImageList = tmp_ImageList

        With New SellaVia.Globalization.LanguageCollector
            Dim tmpNumberOfUnknown As Integer
            Dim tmp_cultures() As CultureInfoDisplayItem = .GetLanguages(LanguageCollector.LanguageNameDisplay.NativeName, tmpNumberOfUnknown)

            Dim theCurrentCulture As String = Application.CurrentCulture.Name
            Dim currentSelectedIndex As Integer = -1

            Dim theSavedCulture As String = Setting.GetValue(Of String)("Culture", "CurrentCulture", "")

            If tmp_cultures.Length > 0 Then
                Dim index As Integer = -1
                For i As Integer = 0 To tmp_cultures.Length - 1
                    ' Only culture names containing a hyphen are listed, and index counts only
                    ' those entries, keeping it aligned with the image list.
                    If tmp_cultures(i).CultureInfo.Name.IndexOf("-") > -1 Then
                        index += 1
                        Dim tmp_image As Image = .GetNationalFlag(tmp_cultures(i).CultureInfo)
                        If Not tmp_image Is Nothing Then
                            tmp_ImageList.Images.Add(tmp_image)
                        Else
                            ' A blank 16x16 white image stands in for a missing flag so later
                            ' images keep their indices.
                            Dim tmpBMP As New Bitmap(16, 16)
                            Using tmpGraphics As Graphics = Graphics.FromImage(tmpBMP)
                                tmpGraphics.Clear(Color.White)
                            End Using
                            tmp_ImageList.Images.Add(tmpBMP)
                        End If
                        Me.LanguageImageComboBox.Items.Add(New ImageComboItem(tmp_cultures(i).DisplayName, index, tmp_cultures(i).CultureInfo))

                        ' A saved culture takes priority; the current application culture is
                        ' matched only when nothing was saved.
                        If theSavedCulture.Length > 0 Then
                            If tmp_cultures(i).CultureInfo.Name = theSavedCulture Then
                                currentSelectedIndex = index
                            End If
                        ElseIf tmp_cultures(i).CultureInfo.Name = theCurrentCulture Then
                            currentSelectedIndex = index
                        End If
                    End If
                Next
            Else
                ' With no cultures returned, the current application culture becomes the single
                ' selected entry.
                Dim tmp_image As Image = .GetNationalFlag(Application.CurrentCulture)
                If Not tmp_image Is Nothing Then
                    tmp_ImageList.Images.Add(tmp_image)
                Else
                    Dim tmpBMP As New Bitmap(16, 16)
                    Using tmpGraphics As Graphics = Graphics.FromImage(tmpBMP)
                        tmpGraphics.Clear(Color.White)
                    End Using
                    tmp_ImageList.Images.Add(tmpBMP)
                End If
                Me.LanguageImageComboBox.Items.Add(New ImageComboItem(Application.CurrentCulture.NativeName, 0, Application.CurrentCulture))
                currentSelectedIndex = 0
            End If

            ' A saved culture not found in the list falls back to the first entry; setting
            ' SelectedIndex raises SelectedIndexChanged and so loads the localized text.
            If currentSelectedIndex > -1 Then
                Me.LanguageImageComboBox.SelectedIndex = currentSelectedIndex
            Else
                If Me.LanguageImageComboBox.Items.Count > 0 Then
                    Me.LanguageImageComboBox.SelectedIndex = 0
                End If
            End If
        End With
    End Sub

#End Region

    Private Sub RefreshText()
        ' Set actual language dependent resources
        If Not Me.LanguageImageComboBox.SelectedItem Is Nothing Then
            ' Strings come from the splash screen resource set of this assembly for the selected
            ' culture.
            Dim resource_manager As New System.Resources.ResourceManager( _
                "BELNONIA.splashscreen", GetType(frmSplashScreen).Assembly)

            Dim selected_culture As CultureInfo
            selected_culture = CType(CType(Me.LanguageImageComboBox.SelectedItem, ImageComboItem).Tag, CultureInfo)
            If Not selected_culture Is Nothing Then
                Thread.CurrentThread.CurrentCulture = selected_culture
                Thread.CurrentThread.CurrentUICulture = selected_culture

                ' A missing resource leaves the previous header and button text in place instead
                ' of failing the form.
                Try
                    ' Set the branding first    
                    _headerText = resource_manager.GetString("Text", selected_culture)
                    ' Set the actual property states
                    Me.StartButton.Text = resource_manager.GetString("StartButton", selected_culture)

                Catch ex As Exception
                    ' > Don't change anything if something is wrong
                End Try
                ' Forces SplashScreen_Paint to redraw the header with the new text.
                Invalidate()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Follows a culture change made by the registration control by selecting the matching combo
    ''' entry, which in turn runs RefreshText; with no match the selection stays as it is.
    ''' </summary>
    Private Sub CurrentCultureChanged(ByVal sender As Object, ByVal e As EventArgs)

        For i As Integer = 0 To Me.LanguageImageComboBox.Items.Count - 1
            With CType(CType(Me.LanguageImageComboBox.Items(i), ImageComboItem).Tag, CultureInfo)
                If .Name = System.Threading.Thread.CurrentThread.CurrentUICulture.Name Then
                    Me.LanguageImageComboBox.SelectedIndex = i
                    Exit Sub
                End If
            End With
        Next
    End Sub

    ''' <summary>
    ''' Leaves the abort flag set and also ends the message loop, so the application stops without a
    ''' main window.
    ''' </summary>
    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.Close
        Application.Exit()
    End Sub

    ''' <summary>
    ''' The about dialog is modal and disposed as soon as it closes.
    ''' </summary>
    Private Sub Logo_Click(sender As Object, e As EventArgs) Handles Logo.Click
        Using about_dialog As frmAbout = New frmAbout()
            about_dialog.ShowDialog()
        End Using
    End Sub


End Class
