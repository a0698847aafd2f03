' GraphicAdapter implements this and returns its one shared graphics-tab window.
Imports System.Windows.Forms

Public Interface ICRETGraphicBindingAdapter
    ReadOnly Property GraphicWindow As Form
End Interface
