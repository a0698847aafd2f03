' Shows a print-options form for results: check boxes, and a combo of countries with flags, are
' filled from a ResultPrintOption, and OK writes the user's choices back into that option. OK also
' saves the chosen country under the "Culture"/"Address" setting. If a PrintDocument was assigned
' beforehand, OK renders it in the preview control and keeps the form open until the document's
' EndPrint event closes it with OK. Without a document, OK closes the form at once.
Imports System.Windows.Forms
Imports SellaVia.Contact
Imports SellaVia.Windows
Imports SellaVia.Globalization

Public Class ResultsPrintOptions

    ''' <summary>
    ''' Declared WithEvents so that EndPrint reaches the handler below. While it is Nothing, OK
    ''' skips the preview.
    ''' </summary>
    Private WithEvents _PrintDocument As System.Drawing.Printing.PrintDocument = Nothing
    Private _PrintOption As ResultPrintOption

    Protected Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Chains to the protected constructor so the controls exist before the option is stored. The
    ''' OK handler later writes into this stored option.
    ''' </summary>
    Public Sub New(ByVal printOption As ResultPrintOption)
        Me.New()
        _PrintOption = printOption
    End Sub

    Public Property PrintDocument() As System.Drawing.Printing.PrintDocument
        Get
            Return _PrintDocument
        End Get
        Set(ByVal value As System.Drawing.Printing.PrintDocument)
            _PrintDocument = value
        End Set
    End Property

    ''' <summary>
    ''' The option must be set before Load, because Load reads every flag from it.
    ''' </summary>
    Private Sub ResultsPrintOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ckbxGeometry.Checked = _PrintOption.Input
        ckbxLoads.Checked = _PrintOption.loads
        ckbxCalcResults.Checked = _PrintOption.CalcResults
        ckbxReinforcement.Checked = _PrintOption.Reinforcement
        OptimizedForFaxCheckBox.Checked = _PrintOption.OptimizedForFax
        ColorBlackWhiteCheckBox.Checked = _PrintOption.ColorBlackWhite

        FillLanguageComboBox()

    End Sub
    Private Sub OkBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkBtn.Click

        _PrintOption.Input = ckbxGeometry.Checked
        _PrintOption.loads = ckbxLoads.Checked
        _PrintOption.Reinforcement = ckbxReinforcement.Checked
        _PrintOption.CalcResults = ckbxCalcResults.Checked
        _PrintOption.OptimizedForFax = OptimizedForFaxCheckBox.Checked
        _PrintOption.ColorBlackWhite = ColorBlackWhiteCheckBox.Checked
        ' This relies on a selected ImageComboItem. FillLanguageComboBox selects one whenever at
        ' least one country exists.
        _PrintOption.Address = DirectCast(LanguageImageComboBox.SelectedItem, ImageComboItem).Tag.ToString
        SellaVia.Setting.SetValue(Of String)("Culture", "Address", _PrintOption.Address)

        If Not _PrintDocument Is Nothing Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' Assigning the document and invalidating the preview makes the control render it,
            ' which raises the document's print events.
            PrintPreviewControl1.Document = _PrintDocument
            PrintPreviewControl1.Visible = True
            PrintPreviewControl1.InvalidatePreview()
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

    Private Sub CancelBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

    End Sub

    ''' <summary>
    ''' Closing on EndPrint means the dialog returns only once the preview has finished rendering.
    ''' The wait cursor set in OK is reset here.
    ''' </summary>
    Private Sub _PrintDocument_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles _PrintDocument.EndPrint
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub ColorBlackWhiteCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColorBlackWhiteCheckBox.CheckedChanged

    End Sub
    Private Sub FillLanguageComboBox()
        Dim countries = DalnonoContact.CountryContacts.Countries
        Dim langCollector As New SellaVia.Globalization.LanguageCollector

        Dim countryFlags As New ImageList
        LanguageImageComboBox.ImageList = countryFlags

        ' The saved setting takes priority. Otherwise the default is the culture name from index 3
        ' on, so "de-CH" gives "CH". Names shorter than three characters give an empty string.
        Dim defaulLanguage = SellaVia.Setting.GetValue(Of String)("Culture", "Address", If(System.Threading.Thread.CurrentThread.CurrentCulture.Name.Length >= 3, System.Threading.Thread.CurrentThread.CurrentCulture.Name.Substring(3), String.Empty))
        Dim defaulIndex = -1
        '--------------------------------------------------------------------
        For idx As Integer = 0 To countries.Count - 1
            ' Flags are added in the same order as the items, so each item's image index equals
            ' idx.
            countryFlags.Images.Add(countries(idx).Flag)
            LanguageImageComboBox.Items.Add(New ImageComboItem(countries(idx).CountryID, idx, countries(idx).CountryID))
            If defaulLanguage = countries(idx).CountryID Then
                defaulIndex = idx
            End If

        Next
        '--------------------------------------------------------------------
        If defaulIndex > -1 Then
            LanguageImageComboBox.SelectedIndex = defaulIndex
        Else
            If LanguageImageComboBox.Items.Count > 0 Then
                LanguageImageComboBox.SelectedIndex = 0
            End If
        End If
    End Sub
End Class
