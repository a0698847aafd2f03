''' <summary>
''' Edits the caption and comment of the structure component selected in AppData:
''' DataSelectedElementChanged loads them into the text boxes, and DataSelectedElementChanging
''' copies the boxes back onto that component.
''' </summary>
Public Class frmComponent
    Implements SellaVia.Data.IDataSelectedElementHandling

#Region "   Construction / Initialisation"
    Private WithEvents AppData As Project.BELNONIAData = Project.BELNONIAData.GetInstance

#End Region

#Region "   Privees / Publiques"



#End Region


    Public Sub DataSelectedElementChanged(ByVal sender As Object, ByVal e As System.EventArgs) Implements SellaVia.Data.IDataSelectedElementHandling.DataSelectedElementChanged
        ' CType throws if the selected element is another type; with no selection, the next line
        ' fails on Nothing.
        Dim _component As SellaVia.Data.StructureComponent = CType(AppData.SelectedElement, SellaVia.Data.StructureComponent)

        Me.txtCaption.Text = _component.Text
        Me.txtDescription.Text = _component.Comment
    End Sub


    Public Sub DataSelectedElementChanging(ByVal sender As Object, ByVal e As System.EventArgs) Implements SellaVia.Data.IDataSelectedElementHandling.DataSelectedElementChanging
        Dim _component As SellaVia.Data.StructureComponent = CType(AppData.SelectedElement, SellaVia.Data.StructureComponent)

        ' Without this write-back, the next DataSelectedElementChanged call would overwrite the
        ' boxes and lose the typed text.
        _component.Text = Me.txtCaption.Text
        _component.Comment = Me.txtDescription.Text
    End Sub
End Class
