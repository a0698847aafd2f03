' Provides a button strip that switches the active workplace by writing a string key to the view
' controller, which is taken from the application service locator and also used through its
' IWorkPlace interface. The graphic and table buttons are shown only when the optional plus
' service is registered and its HiddenPlusOn flag is true. Their visibility is checked again on
' Load and whenever that service raises PropertyChanged. The handler attached in the constructor
' is removed on Disposed, so the service holds no reference to a closed control.
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports System.Drawing
Imports SellaVia.Common
Imports BELNONIA.Interfaces
Imports BELNONIA.Project

Public Class frmResultsControlReinf
    'Назначение: Блок кнопок управления в рабочих областях для запуска
    '   ПРВ для подбора арматуры, граф. и табл форм проверок(ТСН и Проф)
    '   Визуальная форма в отличие от frmResultsControl по наличию
    '   соотв блоков в контейнере зависимостей

    Private _ViewContr As IViewController

    Private _WorkPlaceManage As IWorkPlace = Nothing

    Private _PlusService As IHiddenplusService

    Public Sub New()
        InitializeComponent()
        _ViewContr = CType(ApplicationServices.GetInstance().GetService(GetType(IViewController)), IViewController)
        ' Every button handler sets WorkPlace through this reference, so the view controller must
        ' be registered before this control is created.
        _WorkPlaceManage = _ViewContr

        _PlusService = CType(ApplicationServices.GetInstance().GetService(GetType(IHiddenplusService)), IHiddenplusService)
        ' The plus service is optional; without it no handler is attached and checkPlus keeps the
        ' extra buttons hidden.
        If _PlusService IsNot Nothing Then
            ' The service must also implement INotifyPropertyChanged, or this cast throws.
            AddHandler CType(_PlusService, System.ComponentModel.INotifyPropertyChanged).PropertyChanged, AddressOf PlusService_PropertyChanged
        End If
    End Sub

    Private Sub PlusService_PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)

        ' A change to any property, whatever its name, triggers a recheck.
        Call checkPlus()
    End Sub

    Private Sub btn_thorns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_thorns.Click

        _WorkPlaceManage.WorkPlace = "ResultGraphic"
    End Sub

    Private Sub btn_reinforcement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_reinforcement.Click

        _WorkPlaceManage.WorkPlace = "ReinforcementGraphic"
    End Sub

    Private Sub btn_Details_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Details.Click

        _WorkPlaceManage.WorkPlace = "ResultDetailGraphic"

    End Sub

    Private Sub btn_Graphic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Graphic.Click

        ' The key is passed as is and must match a name the controller recognises.
        _WorkPlaceManage.WorkPlace = "ReinfGraphic_Click"

    End Sub

    Private Sub btn_Table_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Table.Click

        _WorkPlaceManage.WorkPlace = "ReinfTable_Click"
    End Sub

    Private Sub frmResultsControlReinf_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Rows 0 to 27 get InactiveBorder and a 70-pixel ButtonFace band starts at row 28; the
        ' shadow line at 27 and the highlight at 28 form a raised edge between them.
        e.Graphics.FillRectangle(SystemBrushes.InactiveBorder, 0, 0, Me.ClientSize.Width, 28)
        e.Graphics.FillRectangle(SystemBrushes.ButtonFace, 0, 28, Me.ClientSize.Width, 70)
        e.Graphics.DrawLine(SystemPens.ButtonShadow, 0, 27, Me.ClientSize.Width, 27)
        e.Graphics.DrawLine(SystemPens.ButtonHighlight, 0, 28, Me.ClientSize.Width, 28)
    End Sub

    Private Sub frmResultsControlReinf_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        checkPlus()
    End Sub

    Private Sub frmResultsControlReinf_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        If _PlusService IsNot Nothing Then
            RemoveHandler CType(_PlusService, System.ComponentModel.INotifyPropertyChanged).PropertyChanged, AddressOf PlusService_PropertyChanged
        End If
    End Sub

    ''' <summary>
    ''' Both buttons always get the same visibility.
    ''' </summary>
    Private Sub checkPlus()
        'если сервис есть и выставлена галочка на семерку то покажем кнопки,начинающиеся с семерки, иначе спрячем
        If _PlusService IsNot Nothing AndAlso _PlusService.HiddenPlusOn Then
            btn_Graphic.Visible = True
            btn_Table.Visible = True
        Else
            btn_Graphic.Visible = False
            btn_Table.Visible = False

        End If
    End Sub
End Class
