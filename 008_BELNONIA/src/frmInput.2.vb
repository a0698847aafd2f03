' Builds the input form: the constructor fetches the measure-unit, view-controller, calculation
' and main-options services and subscribes to their events. The view controller also serves as the
' workplace manager and supplies the model whose geometry components the form keeps. Numeric edit
' controls get their error markers cleared once they validate, and an edit textbox's keystrokes
' are filtered so its text stays a parseable decimal.
Imports SellaVia.Common
Imports SellaVia.Windows
Imports SellaVia.Data
Imports SellaVia.Globalization
Imports BELNONIA.Interfaces
Partial Public Class frmInput
    Inherits System.Windows.Forms.Form
    Implements IDataSelectedElementHandling
    Implements IView

    ''' <summary>
    ''' Both selection handlers are empty, so selection changes cause no action in this form.
    ''' </summary>
    Public Sub DataSelectedElementChanged(ByVal sender As Object, ByVal e As System.EventArgs) Implements IDataSelectedElementHandling.DataSelectedElementChanged
    End Sub

    Public Sub DataSelectedElementChanging(ByVal sender As Object, ByVal e As System.EventArgs) Implements IDataSelectedElementHandling.DataSelectedElementChanging
    End Sub

    ''' <summary>
    ''' Walks the whole control tree depth-first, recursing into every child, so NumEditNL controls
    ''' inside nested containers are reached too. Each call adds another Validated handler, so
    ''' calling it twice on one tree subscribes every control twice.
    ''' </summary>
    Private Sub SetClearErrorProvider(ByVal MainCon As Control)
        For Each item As Control In MainCon.Controls
            If TypeOf item Is SellaVia.Windows.NumEditNL Then
                AddHandler DirectCast(item, SellaVia.Windows.NumEditNL).Validated, AddressOf NumEditNL_Validated
            End If
            SetClearErrorProvider(item)
        Next
    End Sub

    Private Sub NumEditNL_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        ' An empty message removes the error icon that ErrorProvider1 shows beside the control.
        ErrorProvider1.SetError(CType(sender, Control), "")
    End Sub

    Private AppData As BELNONIA.Project.BELNONIAData = BELNONIA.Project.BELNONIAData.GetInstance
    Private _LineLoadBeginEdit As Boolean = False
    Private _PointLoadBeginEdit As Boolean = False

    Private Sub EditControlTextBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Not Char.IsControl(e.KeyChar) Then
            Dim _LocTextEvalue As Decimal

            ' The key is rejected when the current text with it typed at the caret (replacing any
            ' selection) would not parse as a Decimal under the current culture, except for a lone
            ' negative sign. Control keys such as Backspace are always let through.
            Dim _LocText As String = _EditControlTextBox.Text.Remove(_EditControlTextBox.SelectionStart, _EditControlTextBox.SelectionLength).Insert(_EditControlTextBox.SelectionStart, e.KeyChar.ToString())
            ' With text "12" and the caret at the end, typing "a" gives "12a", which fails
            ' TryParse, so the key is swallowed. Typing "-" into an empty box gives the bare
            ' negative sign, which is allowed.
            e.Handled = Not (_LocText = System.Globalization.NumberFormatInfo.CurrentInfo.NegativeSign OrElse Decimal.TryParse(_LocText, _LocTextEvalue))
        End If
    End Sub

    Public Sub New()
        InitializeComponent()

        _locMeasureUnit = Project.ApplicationServices.GetInstance.GetService(GetType(IMeasureUnitService))

        If Not _locMeasureUnit Is Nothing Then
            AddHandler _locMeasureUnit.MeasureUnitChanged, AddressOf locAppMeasureUnit_MeasureUnitChanged
        End If

        ' Attach and Model are called on the result without a null check, unlike the measure-unit
        ' and workplace services.
        _ViewContr = Project.ApplicationServices.GetInstance.GetService(GetType(IViewController))
        _ViewContr.Attach(Me)

        _WorkPlaceManage = _ViewContr
        If Not _WorkPlaceManage Is Nothing Then
            AddHandler _WorkPlaceManage.WorkPlaceChanged, AddressOf WorkPlace_WorkPlaceChanged
        End If
        _locPos = _ViewContr.Model
        ' The position is set to "1" before its geometry components are read and before the model
        ' becomes the specification for new positions.
        _locPos.Position = "1"
        _Comp1 = _locPos.Geometry.Component1 'from AppData copy with Geometry infos
        _Comp2 = _locPos.Geometry.Component2 'from AppData copy with Geometry infos
        StructureComponent.SpecificationForNewPosition = _locPos

        _Calculation = Project.ApplicationServices.GetInstance.GetService(GetType(ICalculation))
        AddHandler _Calculation.Started, AddressOf Calculation_Started
        AddHandler _Calculation.IsCalculated, AddressOf Calculation_Calculated

        _sMainoptions = Project.ApplicationServices.GetInstance.GetService(GetType(IMainOptions))
        AddHandler _sMainoptions.OptionChanged, AddressOf sMainoptions_optionChanges

    End Sub

End Class
