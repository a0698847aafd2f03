' Parses a concrete class name of the form "C20/25" into cylinder and cube strength and derives
' design values from the cylinder strength. The constructor reports failures through its own
' CalculationStatus instead of throwing. A name without "/" records code 143110, and any exception
' during parsing records code 114400; both set the flag to not OK and leave the remaining fields
' at their defaults. Callers should therefore check ConcrDataStatus.IsOK before using the derived
' values.
Imports System.ComponentModel
Imports BELNONIA.Interfaces
Public Class Concr_Data
    Implements IConcreteData

    Private _F_ck_cube As Double                   'Concrete strength at cube (Feb)
    Private _F_ck_cyl As Double                'Concrete strength at cylinder
    Private _Concrete_Class As String             'Concrete strength class
    Private _ConcrDataErrorList As List(Of CalcException)
    Private _ConcrDataStatus As New CalculationStatus(True)
    Public Sub New(ByVal name As String)
        Try
            ' Aliases the status's error list, so onError and onExpectedError add straight into
            ' the list reported through ConcrDataStatus.
            _ConcrDataErrorList = _ConcrDataStatus.ErrorList
            'read concrete fc
            Dim name_Fc As String = String.Empty
            ' looking for "/"
            Dim indexOfF As Integer = name.IndexOf("/"c)
            If indexOfF < 0 Then
                indexOfF = name.IndexOf("B"c)
                onExpectedError(143110, My.Resources.BELNONIADetCalcValueResx.ConcreteCouldNotBeParsed)
                Exit Sub
            End If

            'read concrete fck_cube
            _F_ck_cube = System.Convert.ToDouble(name.Substring(indexOfF + 1).Trim())
            'read concrete fck (cyl)
            name_Fc = name.Substring(indexOfF - 2, 2).Trim()

            _F_ck_cyl = System.Convert.ToDouble(name_Fc)
            _Concrete_Class = name
        Catch ex As Exception
            onError("New", ex)
        End Try
    End Sub

    <DisplayName("Fcd [N/mm²]")> _
    Public Function F_cd() As Double Implements IConcreteData.F_cd
        ' Design strength as 0.85·fck/1.5; fck = 20 gives about 11.33.
        Return 0.85 * Me.F_ck_cyl / 1.5
    End Function

    Public ReadOnly Property F_ck_cube As Double Implements IConcreteData.F_ck_cube
        Get
            Return _F_ck_cube
        End Get
    End Property
    Public ReadOnly Property F_ck_cyl As Double Implements IConcreteData.F_ck_cyl
        Get
            Return _F_ck_cyl
        End Get
    End Property

    <DisplayName("Fctm [N/mm²]")> _
    Public Function F_ctm() As Double Implements IConcreteData.F_ctm
        ' The exponent 2.5/3.75 equals 2/3; fck = 20 gives 0.3·7.368 ≈ 2.21.
        Return 0.3 * Me.F_ck_cyl ^ (2.5 / 3.75)
    End Function

    <DisplayName("Fctk 0.05 [N/mm²]")> _
    Public Function fctk_0_05() As Double Implements IConcreteData.fctk_0_05
        ' Takes 70 % of F_ctm, so fck = 20 gives about 1.55.
        Return 0.7 * Me.F_ctm()
    End Function

    Public ReadOnly Property E_Modul() As Double Implements IConcreteData.E_Modul
        Get
            ' Cube root of fck + 8; fck = 20 gives 9500·3.037 ≈ 28,850.
            Return 9500 * (_F_ck_cyl + 8) ^ (1 / 3)
        End Get
    End Property
    Public ReadOnly Property Concrete_Class() As String Implements IConcreteData.Concrete_Class
        Get
            Return _Concrete_Class
        End Get
    End Property

    Private Sub onError(ByVal errStr As String, ByVal ex As Exception)
        Dim message As String
        ' errStr is the name of the failing member, placed into the resource format together with
        ' the exception message.
        message = String.Format(My.Resources.BELNONIADetCalcValueResx.UnexpectedErrorInConcrData1, ex.Message, errStr)
        _ConcrDataErrorList.Add( _
         New CalcException(114400, message, ex))
        ' The cast is needed because ICalculationStatus exposes the flag read-only; SetOk exists
        ' only on CalculationStatus.
        CType(ConcrDataStatus, CalculationStatus).SetOk = False
    End Sub
    ''' <summary>
    ''' Records the error under the passed ErrCode.
    ''' </summary>
    Private Sub onExpectedError(ByVal ErrCode As Integer, ByVal errStr As String)
        _ConcrDataErrorList.Add( _
            New CalcException(ErrCode, errStr))
        CType(ConcrDataStatus, CalculationStatus).SetOk = False
    End Sub

    Public ReadOnly Property ConcrDataStatus() As ICalculationStatus Implements IConcreteData.ConcrDataStatus
        Get
            Return _ConcrDataStatus
        End Get
    End Property

End Class
