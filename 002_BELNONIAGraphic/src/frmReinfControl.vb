' Toolbar strip for the reinforcement graphics. Two toggle buttons choose the horizontal or
' vertical window arrangement, and two buttons post graphic and table requests as workplace names.
' The visibility of the graphic and table buttons follows _IsCalculated, which the calculation's
' IsCalculated and Cleared events set. The hidden-plus service's HiddenPlusOn setting also gates
' it. All handlers attached in the constructor are detached on dispose.
Imports SellaVia.Common
Imports BELNONIA.Project
Imports BELNONIA.Interfaces
Imports BELNONIA.DetCalcValue
Imports SellaVia.Windows.Contracts

Public Class frmReinfControl
    Dim _Calculation As ICalculation
    Dim _ViewContr As IViewController
    Dim _WorkPlaceManage As IWorkPlace = Nothing
    ''' <summary>
    ''' This flag is True between an IsCalculated event and the next Cleared event. setWindow copies
    ''' it to the two buttons.
    ''' </summary>
    Dim _IsCalculated As Boolean = False
    Dim _PlusService As IHiddenplusService

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie eine Initialisierung nach dem InitializeComponent()-Aufruf hinzu.
        _ViewContr = ApplicationServices.GetInstance().GetService(GetType(IViewController))

        ' für IWorkPlace
        _WorkPlaceManage = _ViewContr

        ' Calculation bekannt machen 
        _Calculation = ApplicationServices.GetInstance().GetService(GetType(ICalculation))
        AddHandler _Calculation.Cleared, AddressOf Calculation_OnCleared
        AddHandler _Calculation.IsCalculated, AddressOf Calculation_IsCalculated
        ' The plus service is optional. When it is absent, no subscription is made and
        ' Calculation_IsCalculated never shows the buttons.
        _PlusService = ApplicationServices.GetInstance().GetService(GetType(IHiddenplusService))
        If _PlusService IsNot Nothing Then
            AddHandler _PlusService.PropertyChanged, AddressOf PlusService_PropertyChanged
        End If


    End Sub
    ' Tritt ein, wenn in den Extras die Erweiterungsfunktion aktiviert bzw. deaktiviert wird.
    Private Sub PlusService_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        ' Turning the option on restores visibility from the calculation state rather than forcing
        ' the buttons visible. For example, with no result yet, both buttons stay hidden.
        If _PlusService.HiddenPlusOn Then
            setWindow()
        Else
            btn_Graphic.Visible = False
            btn_Table.Visible = False
        End If

    End Sub
    Private Sub btn_Graphic_Click(sender As Object, e As EventArgs) Handles btn_Graphic.Click
        ' The workplace name doubles as a command string that the workplace manager receives for
        ' the graphic view request.
        _WorkPlaceManage.WorkPlace = "ReinfGraphic_Click"
    End Sub
    Private Sub btn_Table_Click(sender As Object, e As EventArgs) Handles btn_Table.Click
        _WorkPlaceManage.WorkPlace = "ReinfTable_Click"
    End Sub
    Private Sub WindowsHorizontalToolStripButton_Click(sender As Object, e As EventArgs) Handles WindowsHorizontalToolStripButton.Click
        ' This works like a radio pair with the vertical button. A click on the already active
        ' arrangement sends nothing.
        If WindowsHorizontalToolStripButton.Checked = False Then
            WindowsHorizontalToolStripButton.Checked = True
            WindowsVerticalToolStripButton.Checked = False
            _WorkPlaceManage.WorkPlace = "GraphicReinfWinHorizontal"
        End If
    End Sub

    Private Sub WindowsVerticalToolStripButton_Click(sender As Object, e As EventArgs) Handles WindowsVerticalToolStripButton.Click
        If WindowsVerticalToolStripButton.Checked = False Then
            WindowsHorizontalToolStripButton.Checked = False
            WindowsVerticalToolStripButton.Checked = True
            _WorkPlaceManage.WorkPlace = "GraphicReinfWinVertical"
        End If
    End Sub

    Private Sub Calculation_IsCalculated(sender As Object, e As EventArgs)
        _IsCalculated = True
        If _PlusService IsNot Nothing Then
            If _PlusService.HiddenPlusOn = True Then
                setWindow()
            End If
        End If
    End Sub
    Private Sub Calculation_OnCleared(sender As Object, e As EventArgs)
        ' Clearing hides both buttons whatever HiddenPlusOn is, because setWindow then copies
        ' False to them.
        _IsCalculated = False
        setWindow()
    End Sub

    Private Sub frmReinfControl_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        RemoveHandler _Calculation.Cleared, AddressOf Calculation_OnCleared
        RemoveHandler _Calculation.IsCalculated, AddressOf Calculation_IsCalculated
        If _PlusService IsNot Nothing Then
            RemoveHandler _PlusService.PropertyChanged, AddressOf PlusService_PropertyChanged
        End If
    End Sub

    Private Sub setWindow()
        btn_Graphic.Visible = _IsCalculated
        btn_Table.Visible = _IsCalculated
    End Sub

    Private Sub frmReinfControl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' alle Buttons unsichtbar
        Dim LocControl As Control
        ' Only direct children of the form are visited. ToolStrip items are not in Me.Controls, so
        ' the two arrangement buttons are unaffected, while every Button child stays hidden until
        ' setWindow runs.
        For Each LocControl In Me.Controls
            If TypeOf LocControl Is Button Then
                LocControl.Visible = False
            End If
        Next

    End Sub
    Private Sub frmReinfControl_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' This draws the same two-band header as the loads toolbar, with the edge lines at y=27
        ' and y=28.
        e.Graphics.FillRectangle(SystemBrushes.InactiveBorder, 0, 0, Me.ClientSize.Width, 28)
        e.Graphics.FillRectangle(SystemBrushes.ButtonFace, 0, 28, Me.ClientSize.Width, 70)
        e.Graphics.DrawLine(SystemPens.ButtonShadow, 0, 27, Me.ClientSize.Width, 27)
        e.Graphics.DrawLine(SystemPens.ButtonHighlight, 0, 28, Me.ClientSize.Width, 28)
    End Sub


End Class
