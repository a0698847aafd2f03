' Shows a parts list's single positions and their sums in two grids, and lets the user pick a
' country for the print address. Before the wizard index changes, the shared parts list instance
' is cleared; after it changes, both grids are rebound to that instance's lists. The splitter
' position is saved on close and restored on load. On finish, the chosen country ID goes to the
' printing service's address option and is saved under Culture\Address, which FillLanguageComboBox
' reads back to preselect it.
Imports BELNONIA.Interfaces
Imports SellaVia
Imports SellaVia.Contact
Imports SellaVia.Data
Imports SellaVia.Globalization
Imports SellaVia.Windows

Public Class frmPartListTables
    Implements IWizard

    Public Sub AfterIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Implements IWizard.AfterIndexChanged
        ' Clearing DataSource first forces the grid to rebind even when the same list object comes
        ' back, so its refreshed contents are shown.
        Me.PositionDataGridView.DataSource = Nothing
        Me.PositionDataGridView.DataSource = PartsListy.GetInstance.PartsListSinglePositionsList
        Me.SumDataGridView.DataSource = Nothing
        Me.SumDataGridView.DataSource = PartsListy.GetInstance.PartsListSumOfPositionsList
    End Sub

    Public Sub BeforeIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Implements IWizard.BeforeIndexChanged
        PartsListy.GetInstance.Clear()
    End Sub

    Private Sub frmPartListTables_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyClass.FormClosing
        Setting.SetValue("PartsListWizard\Tables", "Splitter_H", Me.SplitContainer1.SplitterDistance.ToString())
    End Sub

    Private Sub frmPartListTables_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyClass.Load
        ' The designer's splitter distance serves as the default when no value has been stored
        ' yet.
        Me.SplitContainer1.SplitterDistance = CInt(Setting.GetValue("PartsListWizard\Tables", "Splitter_H", Me.SplitContainer1.SplitterDistance))
        FillLanguageComboBox()
    End Sub

    Private Sub PositionDataGridView_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles PositionDataGridView.CellContentClick

    End Sub

    Public Sub PartListTables_Finished(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim oPrint As IPrinting = CType(BELNONIA.Project.ApplicationServices.GetInstance.GetService(GetType(IPrinting)), IPrinting)
        ' The item's Tag holds the country ID set in FillLanguageComboBox.
        oPrint.Options.Address = CType(Me.LanguageImageComboBox.SelectedItem, System.Windows.Forms.ImageComboItem).Tag.ToString
        Setting.SetValue("Culture", "Address", oPrint.Options.Address)
    End Sub

    Private Sub FillLanguageComboBox()
        Dim oCLst As List(Of IContactData) = DalnonoContact.CountryContacts.Countries
        Dim oLColl As New LanguageCollector
        Dim oImgList As New System.Windows.Forms.ImageList

        Me.LanguageImageComboBox.ImageList = oImgList

        ' Defaults to the region part of the current culture name, e.g. "de-CH" gives "CH"; a shorter
        ' name gives an empty default.
        Dim sLanguage As String = CStr(Setting.GetValue(Of String)("Culture", "Address", If(Threading.Thread.CurrentThread.CurrentCulture.Name.Length >= 3, Threading.Thread.CurrentThread.CurrentCulture.Name.Substring(3), String.Empty)))
        Dim iIdx As Integer = -1

        For iInd As Integer = 0 To oCLst.Count - 1
            ' Images are added in item order, so each item's image index iInd points at its own
            ' country's flag.
            oImgList.Images.Add(oCLst(iInd).Flag)
            Me.LanguageImageComboBox.Items.Add(New System.Windows.Forms.ImageComboItem(oCLst(iInd).CountryID, iInd, oCLst(iInd).CountryID))

            ' If several entries share the stored ID, the last one wins.
            If sLanguage = oCLst(iInd).CountryID Then iIdx = iInd
        Next

        ' With no match the first country is chosen; an empty country list leaves nothing
        ' selected.
        If iIdx > -1 Then
            Me.LanguageImageComboBox.SelectedIndex = iIdx
        Else
            If Me.LanguageImageComboBox.Items.Count > 0 Then
                Me.LanguageImageComboBox.SelectedIndex = 0
            End If
        End If

    End Sub

End Class
