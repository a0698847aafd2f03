' Holds an on/off flag loaded from the Options/PlusOn setting and writes it back whenever it
' changes. GetInstance builds one shared instance under a mutex. SetPlusOn raises PropertyChanged
' named "PlusOn" when switched on or "PlusOut" when switched off, then saves the value.
' SetFreeOnOff shows a modal dialog.
Imports SellaVia.Common

Public Class HiddenPlusService
    Implements BELNONIA.Interfaces.IHiddenplusService
#Region "Singleton"
    Dim _PlusOn As Boolean = False
    Private Shared _locMutex As New System.Threading.Mutex
    Private Shared _locHiddenPlusService As HiddenPlusService


    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements Global.BELNONIA.Interfaces.IHiddenplusService.PropertyChanged

    Public Sub New()
        _PlusOn = SellaVia.Setting.GetValue(Of Boolean)("Options", "PlusOn", False)
        ' The notify-and-save step runs once at construction. No handler can be attached yet, so
        ' only the setting write has an effect here.
        PlusPropertyChanged()
    End Sub

    Public Shared Function GetInstance() As HiddenPlusService
        ' The mutex makes the null check and the creation one step across threads, so GetInstance
        ' builds at most one instance.
        _locMutex.WaitOne()
        Try
            If _locHiddenPlusService Is Nothing Then
                _locHiddenPlusService = New HiddenPlusService()
            End If
        Finally
            _locMutex.ReleaseMutex()
        End Try

        Return _locHiddenPlusService
    End Function

#End Region

    Friend Sub SetPlusOn(ByVal plusOn As Boolean)
        ' An equal value is ignored, so repeating the current state neither raises the event nor
        ' rewrites the setting.
        If _PlusOn <> plusOn Then
            _PlusOn = plusOn
            PlusPropertyChanged()
        End If
    End Sub

    Private Sub PlusPropertyChanged()
        If _PlusOn Then
            OnPropertyChanged("PlusOn")
        Else
            OnPropertyChanged("PlusOut")
        End If

        SellaVia.Setting.SetValue("Options", "PlusOn", _PlusOn.ToString)
    End Sub

    Public ReadOnly Property HiddenPlusOn As Boolean Implements Global.BELNONIA.Interfaces.IHiddenplusService.HiddenPlusOn
        Get
            Return _PlusOn
        End Get
    End Property

    Public ReadOnly Property Name As String Implements Global.BELNONIA.Interfaces.IHiddenplusService.Name
        Get
            Return Me.GetType().Name
        End Get
    End Property

    Protected Sub OnPropertyChanged(info As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(info))
    End Sub

    Dim locPosition As Project.BELNONIAPosition

    Dim _Key As Byte() = {88, 88, 88, 88, 88, 88, 88, 88}
    Friend ReadOnly Property key As Byte()
        Get
            Return _Key
        End Get
    End Property

    Public Sub SetFreeOnOff() Implements Global.BELNONIA.Interfaces.IHiddenplusService.SetFreeOnOff

        Using locDialog As New frmSetHiddenPlus
            locDialog.ShowDialog()
        End Using

    End Sub
End Class
