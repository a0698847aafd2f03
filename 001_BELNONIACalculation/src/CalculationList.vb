Imports BELNONIA.Interfaces
Imports SellaVia.Common

''' <summary>
''' Orders by length first and then by String.CompareTo, so "Z9" comes before "A10". Nothing sorts
''' before any string and equals another Nothing.
''' </summary>
Public Class DinoComparer : Implements IComparer(Of String)
    Public Sub New()

    End Sub

    Public Function Compare(x As String, y As String) As Integer Implements IComparer(Of String).Compare
        'war x früher da als y
        '-1 ~ x<y Ordnung=(x, y) (x vor y)
        '1 ~ x>y Ordnung =(y,x) (y vor x)
        '0 ~ x=y Ordnung wird nicht gedreht 
        If x Is Nothing Then
            If y Is Nothing Then
                ' If x is null and y is null, they're
                ' equal. 
                Return 0
            Else
                ' If x is null and y is not null
                ' y is greater. 
                Return -1
            End If
        Else
            ' If x is not null...
            '
            If y Is Nothing Then
                ' ...and y is null, x is greater.
                Return 1
            Else
                ' ...and y is not null, compare the 
                ' lengths of the two strings.
                '
                Dim retval As Integer = x.Length.CompareTo(y.Length)

                ' Equal lengths fall back to String.CompareTo, which is culture-sensitive.
                If retval <> 0 Then
                    ' If the strings are not of equal length,
                    ' the longer string is greater.
                    '
                    Return retval
                Else
                    ' If the strings are of equal length,
                    ' sort them with ordinary string comparison.
                    '
                    Return x.CompareTo(y)
                End If
            End If
        End If
    End Function
End Class

''' <summary>
''' Orders calculation lists in ascending order by one field of ICalculationObject, chosen through
''' CompCalcObject.
''' </summary>
Public Class CalcListComparer : Implements IComparer(Of ICalculationList)
    Private MyCompCalcObject As zuVergleichen

    Public Sub New(ByVal CompCalcObject As zuVergleichen)
        Me.MyCompCalcObject = CompCalcObject
    End Sub

    Public Enum zuVergleichen
        th_name
        th_pl_Y_dir
        th_pl_X_dir
        V_existing
        Vrd_trag
    End Enum
    Public Property CompCalcObject() As zuVergleichen
        Get
            Return MyCompCalcObject
        End Get
        Set(ByVal value As zuVergleichen)
            MyCompCalcObject = value
        End Set
    End Property

    Public Function Compare(x As ICalculationList, y As ICalculationList) As Integer Implements IComparer(Of ICalculationList).Compare
        'wenn ich aufsteigend sortieren will verwende ich x.compareTo(y)
        'wenn ich x Falsch herum sortieren will verwende ich b.compareTo(a)
        If Not (TypeOf (x) Is ICalculationObject) Or Not (TypeOf (y) Is ICalculationObject) Then
            Throw New InvalidCastException(My.Resources.BelnoniaCalculationRessources.CompareClassCalculationListCanOnlyCompareObjectsOfCalculationObjectType)
        Else
            Dim x_locCalObj As ICalculationObject = x
            Dim y_locCalObj As ICalculationObject = y
            Dim retval As Integer
            Select Case MyCompCalcObject
                Case zuVergleichen.th_name
                    retval = x_locCalObj.th_name.CompareTo(y_locCalObj.th_name)
                Case zuVergleichen.th_pl_X_dir
                    retval = x_locCalObj.th_pl_X_dir.CompareTo(y_locCalObj.th_pl_X_dir)
                Case zuVergleichen.th_pl_Y_dir
                    retval = x_locCalObj.th_pl_Y_dir.CompareTo(y_locCalObj.th_pl_Y_dir)
                Case zuVergleichen.V_existing
                    retval = x_locCalObj.V_existing.CompareTo(y_locCalObj.V_existing)
                Case zuVergleichen.Vrd_trag
                    retval = x_locCalObj.Vrd_trag.CompareTo(y_locCalObj.Vrd_trag)
                ' A value cast into zuVergleichen that lies outside the five members lands here.
                Case Else
                    Throw New CalcException(151100, My.Resources.BelnoniaCalculationRessources.SortModusNotFound)
            End Select
            Return retval
        End If
    End Function
End Class
