Imports System.Windows.Forms
Imports System.Drawing
Imports SellaVia.Common
Imports BELNONIA.Interfaces
Imports BELNONIA.Project

Public Class frmResultsControl

    'Назначение: Блок кнопок управления в рабочих областях для запуска
    '   ПРВ для подбора арматуры, граф. и табл форм проверок(ТСН и Проф)
    ' Визуальная форма в отличие от frmResultsControlReinf(отл. по наличию)
    'по наличию соотв блоков в контейнере зависимостей
    Private _ViewContr As IViewController
    Private _WorkPlaceManage As IWorkPlace = Nothing


    Public Sub New()
        InitializeComponent()
        _ViewContr = CType(ApplicationServices.GetInstance().GetService(GetType(IViewController)), IViewController)
        ' The view controller itself serves as the work-place switch; each button only sets its
        ' WorkPlace name.
        _WorkPlaceManage = _ViewContr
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


    ''' <summary>
    ''' Top band is 28 px of InactiveBorder, then a 70 px ButtonFace band from y=28 to 97. The lines
    ''' are drawn last so they sit on top: shadow at y=27 and highlight at y=28 make a raised edge
    ''' between the bands.
    ''' </summary>
    Private Sub frmResultsControlReinf_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        e.Graphics.FillRectangle(SystemBrushes.InactiveBorder, 0, 0, Me.ClientSize.Width, 28)
        e.Graphics.FillRectangle(SystemBrushes.ButtonFace, 0, 28, Me.ClientSize.Width, 70)
        e.Graphics.DrawLine(SystemPens.ButtonShadow, 0, 27, Me.ClientSize.Width, 27)
        e.Graphics.DrawLine(SystemPens.ButtonHighlight, 0, 28, Me.ClientSize.Width, 28)

    End Sub

End Class
