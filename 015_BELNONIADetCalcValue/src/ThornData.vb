' Turns a designation string and a member height into a fixed set of dimensions, which are read
' through IThornData. Either constructor stores the height first. It then runs a Select Case table
' on the designation with any "HSD " prefix removed. A matching row fills every dimension field.
' An unknown name or a height that is too low instead adds a CalcException through the shared
' status. Only while that status is still OK does the constructor set Th_pl_Y_dir, either from the
' input object or as half the height. The IsDowel flag picks FillRowDowel or FillRowSlidingSocket,
' whose rows currently hold identical values.
Imports BELNONIA.DetCalcValuePL
Imports BELNONIA.Interfaces
Imports System.Collections.Generic

''' <summary>
''' Fields are written only by the constructors, the two fill methods and WriteError, and every
''' public member only reads them, so an instance does not change after construction.
''' </summary>
Public Class ThornData
    Implements IThornData
    ''' <summary>
    ''' Keeps the designation exactly as passed in, including any "HSD " prefix, so Th_name does not
    ''' return the normalized key that was used for the lookup.
    ''' </summary>
    Private _TrusthThorn As String
    ''' <summary>
    ''' Stays 0 unless the lookup succeeded, because each constructor assigns it only after checking
    ''' IsOK.
    ''' </summary>
    Private _Th_pl_Y_dir As Double
    ''' <summary>
    ''' Each matching table row assigns all thirteen dimension fields together (_Th_d_dorn through
    ''' _Th_h_all, then _t, _L_c, _t_l, _A_s and _b_L), so after construction they are either all
    ''' set or all still 0.
    ''' </summary>
    Private _Th_d_dorn As Double
    Private _Th_hef As Double
    Private _Th_h_platte As Double
    Private _Th_b_platte As Double
    ''' <summary>
    ''' This is the member height that every row compares with its minimum, so both constructors
    ''' assign it before calling a fill method; it is stored even when construction then fails.
    ''' </summary>
    Private _comp_h As Double
    Private _Th_l_dorn As Double
    Private _Th_d_body As Double
    Private _Th_d_huelse As Double
    Private _Th_h_all As Double
    Private _t As Double
    Private _L_c As Double


    Private _t_l As Double
    Private _A_s As Double
    Private _b_L As Double

    ''' <summary>
    ''' Holds the most recent CalcException built by a fill method or WriteError; the same object is
    ''' also added to _ThoDatErrorList.
    ''' </summary>
    Private _ThornDataException As CalcException
    ''' <summary>
    ''' Bound in each constructor to _ThoDatStatus.ErrorList before anything else runs, because the
    ''' null check and both fill methods add their errors to it.
    ''' </summary>
    Private _ThoDatErrorList As List(Of CalcException)
    ''' <summary>
    ''' Created with True as a field initializer, which runs before either constructor body; each
    ''' failure path then sets SetOk to False, and IsOK gates the Th_pl_Y_dir assignment.
    ''' </summary>
    Private _ThoDatStatus As New CalculationStatus(True)

    ''' <summary>
    ''' Builds from a calculation object: its th_name selects the table row and, on success, the
    ''' object's own th_pl_Y_dir is copied instead of being derived from the height.
    ''' </summary>
    Sub New(ByVal IsDowel As Boolean, ByVal Comp_h As Double, ByVal Thorn As ICalculationObject)
        _ThoDatErrorList = _ThoDatStatus.ErrorList
        _comp_h = Comp_h
        ' A missing object records code 999999 and returns at once, leaving Th_name as Nothing,
        ' Th_pl_Y_dir at 0 and every dimension at 0.
        If Thorn Is Nothing Then
            _ThoDatErrorList.Add(New CalcException(999999, My.Resources.BELNONIADetCalcValueResx.CalculationObjectIsNothing))
            _ThoDatStatus.SetOk = False
            Exit Sub
        Else
            ' Only the name is taken from the object here; its th_pl_Y_dir is read later, and only
            ' after the lookup has succeeded.
            _TrusthThorn = Thorn.th_name
        End If

        ' IsDowel only chooses which table runs; both tables hold the same rows, so changing a
        ' value in one without the other would make dowel and sliding-sleeve results differ.
        If IsDowel = True Then
            FillRowDowel(Thorn.th_name)
        Else
            FillRowSlidingSocket(Thorn.th_name)
        End If
        ' Guarded by IsOK so that a failed lookup leaves Th_pl_Y_dir at 0, matching the zeroed
        ' dimensions.
        If _ThoDatStatus.IsOK Then _Th_pl_Y_dir = Thorn.th_pl_Y_dir
    End Sub

    ''' <summary>
    ''' Builds from a bare designation string; with no object to read it from, Th_pl_Y_dir is
    ''' derived from the height instead.
    ''' </summary>
    Sub New(ByVal IsDowel As Boolean, ByVal Comp_h As Double, ByVal Thorn As String)
        _ThoDatErrorList = _ThoDatStatus.ErrorList
        _comp_h = Comp_h
        ' Only Nothing is caught here; any other string, including one with unexpected spacing,
        ' reaches the table and, if it matches no Case, ends with code 143616.
        If Thorn Is Nothing Then
            _ThoDatErrorList.Add(New CalcException(999999, My.Resources.BELNONIADetCalcValueResx.CalculationObjectIsNothing))
            _ThoDatStatus.SetOk = False
            Exit Sub
        Else
            _TrusthThorn = Thorn
        End If

        If IsDowel = True Then
            FillRowDowel(_TrusthThorn)
        Else
            FillRowSlidingSocket(_TrusthThorn)
        End If

        ' Half the member height, so a Comp_h of 260 gives 130; it is assigned only after a
        ' successful lookup.
        If _ThoDatStatus.IsOK Then _Th_pl_Y_dir = Comp_h / 2
    End Sub
    ''' <summary>
    ''' Looks up the sliding-sleeve dimensions for a designation. Each size has a minimum member
    ''' height and the check is inclusive, so BELNONIA 122 accepts exactly 180 but not 179.9. A
    ''' height below the minimum records an error through WriteError and assigns nothing. An unknown
    ''' designation records error 143616.
    ''' </summary>
    Private Sub FillRowSlidingSocket(ByVal belnoniaMarking As String)
        ' An "HSD " prefix is stripped before matching, so "HSD BELNONIA 122" and "BELNONIA 122"
        ' give the same row. Replace is case-sensitive and removes every occurrence, not only a
        ' leading one. A designation with extra or missing spaces falls through to Case Else.
        Select Case belnoniaMarking.Replace("HSD ", "")
            ' Each Case label appears in exactly one Case, so the order of Cases does not change
            ' which row a designation gets.
            Case "BELNONIA 122"
                ' In every row the minimum height equals that row's _Th_h_all plus 40, here 140 +
                ' 40 = 180, so editing one of the two values without the other breaks that
                ' pattern.
                If _comp_h >= 180 Then
                    ' In every row _Th_d_dorn is the designation number minus 100; 122 gives 22
                    ' and 140 gives 40.
                    _Th_d_dorn = 22.0 '22.0 #	8.659055
                    _Th_hef = 122.0 ' 122.0 #	4.80315099
                    _Th_h_platte = 80.0 '80.0 # 3.14961
                    _Th_b_platte = 70
                    _Th_l_dorn = 302.0 '302.0 # 11.888765
                    _Th_d_body = 108.0 '108.0 #	4.251965
                    _Th_d_huelse = 181.5
                    _Th_h_all = 140.0 '140.0 # 5.511795
                    _t = 4.0 '4.0 #	0.1574803
                    _t_l = 4.0 '4.0 # 0.1574803
                    _A_s = 58.0 '58.0 #	2.283464
                    _b_L = 25.7
                    _L_c = 100  ' as inserted!
                Else
                    ' After WriteError, control leaves the Select, so the method ends with one
                    ' recorded error and no fields written from this row.
                    WriteError(belnoniaMarking)
                End If
            Case "BELNONIA 124"
                If _comp_h >= 200 Then
                    _Th_d_dorn = 24.0 '24.0 #	9.448819 
                    _Th_hef = 149.0 ' 149.0 #	5.866143
                    _Th_h_platte = 90.0 '90.0 # 3.543307
                    _Th_b_platte = 76
                    _Th_l_dorn = 341.0 '341.0 # 13.4252
                    _Th_d_body = 108.0 '108.0 #	4.251965
                    _Th_d_huelse = 193.5
                    _Th_h_all = 160.0 '160.0 # 6.299257
                    _t = 5.0 '5.0 #	0.1968504
                    _t_l = 5.0 '5.0 # 0.1968504
                    _A_s = 58.0 '58.0 #	2.283464
                    _b_L = 28.3
                    _L_c = 125  ' as inserted!
                Else
                    WriteError(belnoniaMarking)
                End If
            ' Here the V designation shares the plain row, unlike 122, 124, 128, 134 and 140,
            ' which have separate V cases further down.
            Case "BELNONIA 126", "BELNONIA 126 V" ' 1.5
                If _comp_h >= 220 Then
                    _Th_d_dorn = 26.0 '26.0 #	10.23622
                    _Th_hef = 161.0 ' 161.0 #	6.338583
                    _Th_h_platte = 100.0 '100.0 # 3.937008
                    _Th_b_platte = 82
                    _Th_l_dorn = 388.0 '388.0 # 15.27559
                    _Th_d_body = 155.0 '155.0 #	6.102362
                    _Th_d_huelse = 217
                    _Th_h_all = 180.0 '180.0 # 7.086615
                    _t = 5.0 '5.0 #	0.1968504
                    _t_l = 5.0 '5.0 # 0.1968504
                    _A_s = 84.0 '84.0 #	3.307087
                    _b_L = 30.3
                    _L_c = 135  ' as inserted!
                Else
                    WriteError(belnoniaMarking)
                End If
            Case "BELNONIA 128"
                If _comp_h >= 240 Then
                    _Th_d_dorn = 28.0 '28.0 #	11.02362
                    _Th_hef = 173.0 ' 173.0 #	6.811023
                    _Th_h_platte = 110.0 '110.0 # 4.330709
                    _Th_b_platte = 88
                    ' _Th_l_dorn, _Th_d_body and _Th_d_huelse are 388, 155 and 217 for every size
                    ' from 126 to 132, then 450, 180 and 248 from 134 to 138, and 520, 210 and 280
                    ' for 140.
                    _Th_l_dorn = 388.0 '388.0 # 15.27559
                    _Th_d_body = 155.0 '155.0 #	6.102362
                    _Th_d_huelse = 217
                    _Th_h_all = 200.0 '200.0 # 7.874016
                    _t = 5.0 '5.0 #	0.1968504
                    _t_l = 5.0 '5.0 # 0.1968504
                    _A_s = 84.0 '84.0 #	3.307087
                    _b_L = 32.3
                    _L_c = 145  ' as inserted!
                Else
                    WriteError(belnoniaMarking)
                End If
            Case "BELNONIA 130", "BELNONIA 130 V" ' 1.5
                If _comp_h >= 260 Then
                    _Th_d_dorn = 30.0 '30.0 #	11.81102
                    ' The integer literal 180 widens to Double, so _Th_hef holds the same kind of
                    ' value as the 180.0-style literals in the other rows.
                    _Th_hef = 180 ' 180.0 '180 # 7.086614
                    _Th_h_platte = 125.0 '125.0 # 4.921653
                    _Th_b_platte = 94
                    _Th_l_dorn = 388.0 '388.0 # 15.27559
                    _Th_d_body = 155.0 '155.0 #	6.102362
                    _Th_d_huelse = 217
                    _Th_h_all = 220 '220.0 # 8.661417
                    _t = 5.0 '5.0 #	0.1968504
                    _t_l = 5.0 '5.0 # 0.1968504
                    _A_s = 84.0 '84.0 #	3.307087
                    _b_L = 34.3
                    _L_c = 150  ' as inserted!
                Else
                    WriteError(belnoniaMarking)
                End If
            Case "BELNONIA 132", "BELNONIA 132 V" ' 1.5
                If _comp_h >= 280 Then
                    _Th_d_dorn = 32.0 '32.0 #	12.59843
                    _Th_hef = 192.0 ' 192.0 #	7.559055
                    _Th_h_platte = 145.0 '145.0 # 5.708661
                    _Th_b_platte = 100
                    _Th_l_dorn = 388.0 '388.0 # 15.27559
                    _Th_d_body = 155.0 '155.0 #	6.102362
                    _Th_d_huelse = 217
                    _Th_h_all = 240.0 '240.0 # 9.448819
                    _t = 5.0  '5.0 #	0.1968504
                    _t_l = 5.0 '5.0 # 0.1968504
                    _A_s = 115.0 '115.0 #	4.527559
                    _b_L = 36.3
                    _L_c = 160  ' as inserted!
                Else
                    WriteError(belnoniaMarking)
                End If
            Case "BELNONIA 134" ' 1.5
                ' "BELNONIA 134 V" is not an alias in this Case, so it is matched by its own row
                ' further down with a wider _Th_b_platte.
                If _comp_h >= 300 Then
                    _Th_d_dorn = 34.0 '34.0 #	13.38583
                    _Th_hef = 204.0 ' 204.0 #	8.031496
                    _Th_h_platte = 160.0 '160.0 # 6.299213
                    _Th_b_platte = 106
                    _Th_l_dorn = 450.0 '450.0 # 17.71654
                    _Th_d_body = 180.0 '180.0 #	7.086614
                    _Th_d_huelse = 248
                    _Th_h_all = 260.0 '260.0 # 10.23622
                    _t = 5.0 '5.0 #	0.1968504
                    _t_l = 5.0 '5.0 # 0.1968504
                    _A_s = 115.0 '115.0 #	4.527559
                    _b_L = 38.3
                    _L_c = 170  ' as inserted!
                Else
                    WriteError(belnoniaMarking)
                End If
            Case "BELNONIA 136", "BELNONIA 136 V" ' 1.5
                If _comp_h >= 320 Then
                    _Th_d_dorn = 36.0 '36.0 #	14.17323
                    _Th_hef = 216.0 ' 216.0 #	8.503937
                    _Th_h_platte = 175.0 '175.0 # 6.889765
                    _Th_b_platte = 112
                    _Th_l_dorn = 450.0 '450.0 # 17.71654
                    _Th_d_body = 180.0 '180.0 #	7.086614
                    _Th_d_huelse = 248
                    _Th_h_all = 280.0 '280.0 # 11.02362
                    _t = 5.0 '5.0 #	0.1968504
                    _t_l = 5.0 '5.0 # 0.1968504
                    _A_s = 115.0 '115.0 #	4.527559
                    _b_L = 40.3
                    _L_c = 180
                    ' as inserted!
                Else
                    WriteError(belnoniaMarking)
                End If
            ' 138 V shares this row, so unlike 134 V it keeps the plain _Th_b_platte of 118.
            Case "BELNONIA 138", "BELNONIA 138 V" ' 1.5
                If _comp_h >= 340 Then
                    _Th_d_dorn = 38.0 '38.0 #	14.96063
                    _Th_hef = 228.0 ' 228.0 #	8.976378
                    _Th_h_platte = 190.0 '190.0 # 7.480315
                    _Th_b_platte = 118
                    _Th_l_dorn = 450.0 '450.0 # 17.71654
                    _Th_d_body = 180.0 '180.0 #	7.086614
                    _Th_d_huelse = 248
                    _Th_h_all = 300.0 '300.0 # 11.81102
                    _t = 5.0 '5.0 #	0.1968504
                    _t_l = 10.0 '10.0 # 0.3937008
                    _A_s = 157.0 '157.0 #	6.181101
                    _b_L = 42.7
                    _L_c = 190  ' as inserted!
                Else
                    WriteError(belnoniaMarking)
                End If
            Case "BELNONIA 140"
                ' Minimum heights rise by 20 per size up to 340 for 138 but only by 10 here,
                ' because _Th_h_all also rises only from 300 to 310.
                If _comp_h >= 350 Then
                    _Th_d_dorn = 40.0 '40.0 #	15.74803
                    _Th_hef = 240.0 ' 240.0 #	9.448819
                    _Th_h_platte = 200.0 '200.0 # 7.913386
                    _Th_b_platte = 124
                    _Th_l_dorn = 520.0 '520.0 # 20.47244
                    _Th_d_body = 210.0 '210.0 #	8.267717
                    _Th_d_huelse = 280
                    _Th_h_all = 310.0 '310.0 # 12.20472
                    _t = 5.0 '5.0 #	0.1968504
                    _t_l = 10.0 '10.0 # 0.3937008
                    _A_s = 157.0 '157.0 #	6.181101
                    _b_L = 44.8
                    _L_c = 200  ' as inserted!
                Else
                    WriteError(belnoniaMarking)
                End If
            ' The V rows for 122, 124, 128, 134 and 140 differ from their plain size only in
            ' _Th_b_platte, e.g. 95 here instead of 70.
            Case "BELNONIA 122 V"
                If _comp_h >= 180 Then
                    _Th_d_dorn = 22.0 '22.0 #	8.659055
                    _Th_hef = 122.0 ' 122.0 #	4.80315099
                    _Th_h_platte = 80.0 '80.0 # 3.14961
                    _Th_b_platte = 95
                    _Th_l_dorn = 302.0 '302.0 # 11.888765
                    _Th_d_body = 108.0 '108.0 #	4.251965
                    _Th_d_huelse = 181.5
                    _Th_h_all = 140.0 '140.0 # 5.511795
                    _t = 4.0 '4.0 #	0.1574803
                    _t_l = 4.0 '4.0 # 0.1574803
                    _A_s = 58.0 '58.0 #	2.283464
                    _b_L = 25.7
                    _L_c = 100  ' as inserted!
                Else
                    WriteError(belnoniaMarking)
                End If
            Case "BELNONIA 124 V"
                If _comp_h >= 200 Then
                    _Th_d_dorn = 24.0 '24.0 #	9.448819 
                    _Th_hef = 149.0 ' 149.0 #	5.866143
                    _Th_h_platte = 90.0 '90.0 # 3.543307
                    ' Each separate V row's _Th_b_platte is wider than its plain size by 25 to 36:
                    ' 70 to 95, 76 to 103, 88 to 116, 106 to 138 and 124 to 160.
                    _Th_b_platte = 103
                    _Th_l_dorn = 341.0 '341.0 # 13.4252
                    _Th_d_body = 108.0 '108.0 #	4.251965
                    _Th_d_huelse = 193.5
                    _Th_h_all = 160.0 '160.0 # 6.299257
                    _t = 5.0 '5.0 #	0.1968504
                    _t_l = 5.0 '5.0 # 0.1968504
                    _A_s = 58.0 '58.0 #	2.283464
                    _b_L = 28.3
                    _L_c = 125  ' as inserted!
                Else
                    WriteError(belnoniaMarking)
                End If
            Case "BELNONIA 128 V"
                If _comp_h >= 240 Then
                    _Th_d_dorn = 28.0 '28.0 #	11.02362
                    _Th_hef = 173.0 ' 173.0 #	6.811023
                    _Th_h_platte = 110.0 '110.0 # 4.330709
                    _Th_b_platte = 116
                    _Th_l_dorn = 388.0 '388.0 # 15.27559
                    _Th_d_body = 155.0 '155.0 #	6.102362
                    _Th_d_huelse = 217
                    _Th_h_all = 200.0 '200.0 # 7.874016
                    _t = 5.0 '5.0 #	0.1968504
                    _t_l = 5.0 '5.0 # 0.1968504
                    _A_s = 84.0 '84.0 #	3.307087
                    _b_L = 32.3
                    _L_c = 145  ' as inserted!
                Else
                    WriteError(belnoniaMarking)
                End If
            Case "BELNONIA 134 V"
                If _comp_h >= 300 Then
                    _Th_d_dorn = 34.0 '34.0 #	13.38583
                    _Th_hef = 204.0 ' 204.0 #	8.031496
                    _Th_h_platte = 160.0 '160.0 # 6.299213
                    _Th_b_platte = 138
                    _Th_l_dorn = 450.0 '450.0 # 17.71654
                    _Th_d_body = 180.0 '180.0 #	7.086614
                    _Th_d_huelse = 248
                    _Th_h_all = 260.0 '260.0 # 10.23622
                    _t = 5.0 '5.0 #	0.1968504
                    _t_l = 5.0 '5.0 # 0.1968504
                    _A_s = 115.0 '115.0 #	4.527559
                    _b_L = 38.3
                    _L_c = 170  ' as inserted!
                Else
                    WriteError(belnoniaMarking)
                End If
            ' This is the largest V row, with _Th_b_platte 160 against 124 for plain 140.
            Case "BELNONIA 140 V"
                If _comp_h >= 350 Then
                    _Th_d_dorn = 40.0 '40.0 #	15.74803
                    _Th_hef = 240.0 ' 240.0 #	9.448819
                    _Th_h_platte = 200.0 '200.0 # 7.913386
                    _Th_b_platte = 160
                    _Th_l_dorn = 520.0 '520.0 # 20.47244
                    _Th_d_body = 210.0 '210.0 #	8.267717
                    _Th_d_huelse = 280
                    _Th_h_all = 310.0 '310.0 # 12.20472
                    _t = 5.0 '5.0 #	0.1968504
                    _t_l = 10.0 '10.0 # 0.3937008
                    _A_s = 157.0 '157.0 #	6.181101
                    _b_L = 44.8
                    _L_c = 200  ' as inserted!
                Else
                    WriteError(belnoniaMarking)
                End If
            Case Else
                ' Any normalized name not listed, such as "BELNONIA 142", lands here; the message
                ' is formatted with the raw input, so a prefix like "HSD " stays visible in it.
                _ThornDataException = New CalcException(143616, String.Format(My.Resources.BELNONIADetCalcValueResx.UnknownThrustthorn0, belnoniaMarking))
                _ThoDatErrorList.Add(_ThornDataException)
                _ThoDatStatus.SetOk = False
                Exit Sub
        End Select
    End Sub
    ''' <summary>
    ''' Performs the same lookup as FillRowSlidingSocket, with the same "HSD " normalization,
    ''' minimum heights, error codes and row values; only the constructor's IsDowel flag decides
    ''' which of the two runs.
    ''' </summary>
    Private Sub FillRowDowel(ByVal belnoniaMarking As String)
        Select Case belnoniaMarking.Replace("HSD ", "")
            Case "BELNONIA 122"
                ' Every check is a Double comparison, so a NaN height fails it and ends in
                ' WriteError, and so does any height of zero or below, since the smallest minimum
                ' is 180.
                If _comp_h >= 180 Then
                    _Th_d_dorn = 22.0 '22.0 #	8.659055
                    _Th_hef = 122.0 ' 122.0 #	4.80315099
                    _Th_h_platte = 80.0 '80.0 # 3.14961
                    _Th_b_platte = 70
                    _Th_l_dorn = 302.0 '302.0 # 11.888765
                    _Th_d_body = 108.0 '108.0 #	4.251965
                    _Th_d_huelse = 181.5
                    _Th_h_all = 140.0 '140.0 # 5.511795
                    _t = 4.0 '4.0 #	0.1574803
                    _t_l = 4.0 '4.0 # 0.1574803
                    _A_s = 58.0 '58.0 #	2.283464
                    _b_L = 25.7
                    _L_c = 100  ' as inserted!
                Else
                    ' As in the other table, the error text names the raw designation, so an input
                    ' of "HSD BELNONIA 122" appears in the message with its prefix.
                    WriteError(belnoniaMarking)
                End If
            Case "BELNONIA 124"
                If _comp_h >= 200 Then
                    _Th_d_dorn = 24.0 '24.0 #	9.448819 
                    _Th_hef = 149.0 ' 149.0 #	5.866143
                    _Th_h_platte = 90.0 '90.0 # 3.543307
                    _Th_b_platte = 76
                    _Th_l_dorn = 341.0 '341.0 # 13.4252
                    _Th_d_body = 108.0 '108.0 #	4.251965
                    _Th_d_huelse = 193.5
                    _Th_h_all = 160.0 '160.0 # 6.299257
                    _t = 5.0 '5.0 #	0.1968504
                    _t_l = 5.0 '5.0 # 0.1968504
                    _A_s = 58.0 '58.0 #	2.283464
                    _b_L = 28.3
                    _L_c = 125  ' as inserted!
                Else
                    WriteError(belnoniaMarking)
                End If
            ' 126 V, 130 V, 132 V, 136 V and 138 V reuse the plain row here too, so their
            ' _Th_b_platte equals that of the plain size.
            Case "BELNONIA 126", "BELNONIA 126 V" ' 1.5
                If _comp_h >= 220 Then
                    _Th_d_dorn = 26.0 '26.0 #	10.23622
                    _Th_hef = 161.0 ' 161.0 #	6.338583
                    _Th_h_platte = 100.0 '100.0 # 3.937008
                    _Th_b_platte = 82
                    _Th_l_dorn = 388.0 '388.0 # 15.27559
                    _Th_d_body = 155.0 '155.0 #	6.102362
                    _Th_d_huelse = 217
                    _Th_h_all = 180.0 '180.0 # 7.086615
                    _t = 5.0 '5.0 #	0.1968504
                    _t_l = 5.0 '5.0 # 0.1968504
                    _A_s = 84.0 '84.0 #	3.307087
                    _b_L = 30.3
                    _L_c = 135  ' as inserted!
                Else
                    WriteError(belnoniaMarking)
                End If
            Case "BELNONIA 128"
                If _comp_h >= 240 Then
                    _Th_d_dorn = 28.0 '28.0 #	11.02362
                    _Th_hef = 173.0 ' 173.0 #	6.811023
                    _Th_h_platte = 110.0 '110.0 # 4.330709
                    _Th_b_platte = 88
                    _Th_l_dorn = 388.0 '388.0 # 15.27559
                    _Th_d_body = 155.0 '155.0 #	6.102362
                    _Th_d_huelse = 217
                    _Th_h_all = 200.0 '200.0 # 7.874016
                    _t = 5.0 '5.0 #	0.1968504
                    _t_l = 5.0 '5.0 # 0.1968504
                    _A_s = 84.0 '84.0 #	3.307087
                    _b_L = 32.3
                    _L_c = 145  ' as inserted!
                Else
                    WriteError(belnoniaMarking)
                End If
            Case "BELNONIA 130", "BELNONIA 130 V" ' 1.5
                If _comp_h >= 260 Then
                    _Th_d_dorn = 30.0 '30.0 #	11.81102
                    _Th_hef = 180 ' 180.0 '180 # 7.086614
                    _Th_h_platte = 125.0 '125.0 # 4.921653
                    _Th_b_platte = 94
                    _Th_l_dorn = 388.0 '388.0 # 15.27559
                    _Th_d_body = 155.0 '155.0 #	6.102362
                    _Th_d_huelse = 217
                    _Th_h_all = 220 '220.0 # 8.661417
                    _t = 5.0 '5.0 #	0.1968504
                    _t_l = 5.0 '5.0 # 0.1968504
                    _A_s = 84.0 '84.0 #	3.307087
                    _b_L = 34.3
                    _L_c = 150  ' as inserted!
                Else
                    WriteError(belnoniaMarking)
                End If
            Case "BELNONIA 132", "BELNONIA 132 V" ' 1.5
                If _comp_h >= 280 Then
                    _Th_d_dorn = 32.0 '32.0 #	12.59843
                    _Th_hef = 192.0 ' 192.0 #	7.559055
                    _Th_h_platte = 145.0 '145.0 # 5.708661
                    _Th_b_platte = 100
                    _Th_l_dorn = 388.0 '388.0 # 15.27559
                    _Th_d_body = 155.0 '155.0 #	6.102362
                    _Th_d_huelse = 217
                    _Th_h_all = 240.0 '240.0 # 9.448819
                    _t = 5.0  '5.0 #	0.1968504
                    _t_l = 5.0 '5.0 # 0.1968504
                    _A_s = 115.0 '115.0 #	4.527559
                    _b_L = 36.3
                    _L_c = 160  ' as inserted!
                Else
                    WriteError(belnoniaMarking)
                End If
            Case "BELNONIA 134" ' 1.5
                If _comp_h >= 300 Then
                    _Th_d_dorn = 34.0 '34.0 #	13.38583
                    _Th_hef = 204.0 ' 204.0 #	8.031496
                    _Th_h_platte = 160.0 '160.0 # 6.299213
                    _Th_b_platte = 106
                    _Th_l_dorn = 450.0 '450.0 # 17.71654
                    _Th_d_body = 180.0 '180.0 #	7.086614
                    _Th_d_huelse = 248
                    _Th_h_all = 260.0 '260.0 # 10.23622
                    _t = 5.0 '5.0 #	0.1968504
                    _t_l = 5.0 '5.0 # 0.1968504
                    _A_s = 115.0 '115.0 #	4.527559
                    _b_L = 38.3
                    _L_c = 170  ' as inserted!
                Else
                    WriteError(belnoniaMarking)
                End If
            Case "BELNONIA 136", "BELNONIA 136 V" ' 1.5
                If _comp_h >= 320 Then
                    _Th_d_dorn = 36.0 '36.0 #	14.17323
                    _Th_hef = 216.0 ' 216.0 #	8.503937
                    _Th_h_platte = 175.0 '175.0 # 6.889765
                    _Th_b_platte = 112
                    _Th_l_dorn = 450.0 '450.0 # 17.71654
                    _Th_d_body = 180.0 '180.0 #	7.086614
                    _Th_d_huelse = 248
                    _Th_h_all = 280.0 '280.0 # 11.02362
                    _t = 5.0 '5.0 #	0.1968504
                    _t_l = 5.0 '5.0 # 0.1968504
                    _A_s = 115.0 '115.0 #	4.527559
                    _b_L = 40.3
                    _L_c = 180
                    ' as inserted!
                Else
                    WriteError(belnoniaMarking)
                End If
            Case "BELNONIA 138", "BELNONIA 138 V" ' 1.5
                If _comp_h >= 340 Then
                    _Th_d_dorn = 38.0 '38.0 #	14.96063
                    _Th_hef = 228.0 ' 228.0 #	8.976378
                    _Th_h_platte = 190.0 '190.0 # 7.480315
                    _Th_b_platte = 118
                    _Th_l_dorn = 450.0 '450.0 # 17.71654
                    _Th_d_body = 180.0 '180.0 #	7.086614
                    _Th_d_huelse = 248
                    _Th_h_all = 300.0 '300.0 # 11.81102
                    _t = 5.0 '5.0 #	0.1968504
                    _t_l = 10.0 '10.0 # 0.3937008
                    _A_s = 157.0 '157.0 #	6.181101
                    _b_L = 42.7
                    _L_c = 190  ' as inserted!
                Else
                    WriteError(belnoniaMarking)
                End If
            ' 140 is the largest size listed; a member height of 340 up to just under 350 passes
            ' the 138 check but fails this one with code 111100.
            Case "BELNONIA 140"
                If _comp_h >= 350 Then
                    _Th_d_dorn = 40.0 '40.0 #	15.74803
                    _Th_hef = 240.0 ' 240.0 #	9.448819
                    _Th_h_platte = 200.0 '200.0 # 7.913386
                    _Th_b_platte = 124
                    _Th_l_dorn = 520.0 '520.0 # 20.47244
                    _Th_d_body = 210.0 '210.0 #	8.267717
                    _Th_d_huelse = 280
                    _Th_h_all = 310.0 '310.0 # 12.20472
                    _t = 5.0 '5.0 #	0.1968504
                    _t_l = 10.0 '10.0 # 0.3937008
                    _A_s = 157.0 '157.0 #	6.181101
                    _b_L = 44.8
                    _L_c = 200  ' as inserted!
                Else
                    WriteError(belnoniaMarking)
                End If
            ' The separate V cases in this table give the same wider _Th_b_platte values as in the
            ' sliding-sleeve table, here 95 against 70.
            Case "BELNONIA 122 V"
                If _comp_h >= 180 Then
                    _Th_d_dorn = 22.0 '22.0 #	8.659055
                    _Th_hef = 122.0 ' 122.0 #	4.80315099
                    _Th_h_platte = 80.0 '80.0 # 3.14961
                    _Th_b_platte = 95
                    _Th_l_dorn = 302.0 '302.0 # 11.888765
                    _Th_d_body = 108.0 '108.0 #	4.251965
                    _Th_d_huelse = 181.5
                    _Th_h_all = 140.0 '140.0 # 5.511795
                    _t = 4.0 '4.0 #	0.1574803
                    _t_l = 4.0 '4.0 # 0.1574803
                    _A_s = 58.0 '58.0 #	2.283464
                    _b_L = 25.7
                    _L_c = 100  ' as inserted!
                Else
                    WriteError(belnoniaMarking)
                End If
            Case "BELNONIA 124 V"
                If _comp_h >= 200 Then
                    _Th_d_dorn = 24.0 '24.0 #	9.448819 
                    _Th_hef = 149.0 ' 149.0 #	5.866143
                    _Th_h_platte = 90.0 '90.0 # 3.543307
                    _Th_b_platte = 103
                    _Th_l_dorn = 341.0 '341.0 # 13.4252
                    _Th_d_body = 108.0 '108.0 #	4.251965
                    _Th_d_huelse = 193.5
                    _Th_h_all = 160.0 '160.0 # 6.299257
                    _t = 5.0 '5.0 #	0.1968504
                    _t_l = 5.0 '5.0 # 0.1968504
                    _A_s = 58.0 '58.0 #	2.283464
                    _b_L = 28.3
                    _L_c = 125  ' as inserted!
                Else
                    WriteError(belnoniaMarking)
                End If
            Case "BELNONIA 128 V"
                If _comp_h >= 240 Then
                    _Th_d_dorn = 28.0 '28.0 #	11.02362
                    _Th_hef = 173.0 ' 173.0 #	6.811023
                    _Th_h_platte = 110.0 '110.0 # 4.330709
                    _Th_b_platte = 116
                    _Th_l_dorn = 388.0 '388.0 # 15.27559
                    _Th_d_body = 155.0 '155.0 #	6.102362
                    _Th_d_huelse = 217
                    _Th_h_all = 200.0 '200.0 # 7.874016
                    _t = 5.0 '5.0 #	0.1968504
                    _t_l = 5.0 '5.0 # 0.1968504
                    _A_s = 84.0 '84.0 #	3.307087
                    _b_L = 32.3
                    _L_c = 145  ' as inserted!
                Else
                    WriteError(belnoniaMarking)
                End If
            Case "BELNONIA 134 V"
                If _comp_h >= 300 Then
                    _Th_d_dorn = 34.0 '34.0 #	13.38583
                    _Th_hef = 204.0 ' 204.0 #	8.031496
                    _Th_h_platte = 160.0 '160.0 # 6.299213
                    _Th_b_platte = 138
                    _Th_l_dorn = 450.0 '450.0 # 17.71654
                    _Th_d_body = 180.0 '180.0 #	7.086614
                    _Th_d_huelse = 248
                    _Th_h_all = 260.0 '260.0 # 10.23622
                    _t = 5.0 '5.0 #	0.1968504
                    _t_l = 5.0 '5.0 # 0.1968504
                    _A_s = 115.0 '115.0 #	4.527559
                    _b_L = 38.3
                    _L_c = 170  ' as inserted!
                Else
                    WriteError(belnoniaMarking)
                End If
            Case "BELNONIA 140 V"
                If _comp_h >= 350 Then
                    _Th_d_dorn = 40.0 '40.0 #	15.74803
                    _Th_hef = 240.0 ' 240.0 #	9.448819
                    _Th_h_platte = 200.0 '200.0 # 7.913386
                    _Th_b_platte = 160
                    _Th_l_dorn = 520.0 '520.0 # 20.47244
                    _Th_d_body = 210.0 '210.0 #	8.267717
                    _Th_d_huelse = 280
                    _Th_h_all = 310.0 '310.0 # 12.20472
                    _t = 5.0 '5.0 #	0.1968504
                    _t_l = 10.0 '10.0 # 0.3937008
                    _A_s = 157.0 '157.0 #	6.181101
                    _b_L = 44.8
                    _L_c = 200  ' as inserted!
                Else
                    WriteError(belnoniaMarking)
                End If
            Case Else
                ' Code 143616 differs from the 111100 used by WriteError, so the code alone lets a
                ' caller tell an unknown designation from a member that is too low.
                _ThornDataException = New CalcException(143616, String.Format(My.Resources.BELNONIADetCalcValueResx.UnknownThrustthorn0, belnoniaMarking))
                _ThoDatErrorList.Add(_ThornDataException)
                _ThoDatStatus.SetOk = False
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' Both tables call this for a height below a row's minimum. It records code 111100 with the
    ''' raw designation in the message and marks the status as failed. It does not throw, so the
    ''' constructor still returns normally.
    ''' </summary>
    Private Sub WriteError(ByVal belnoniaMarking As String)
        _ThornDataException = New CalcException(111100, String.Format(My.Resources.BELNONIADetCalcValueResx.ComponentHightTooSmallFor0, belnoniaMarking))
        _ThoDatErrorList.Add(_ThornDataException)
        _ThoDatStatus.SetOk = False
        Exit Sub
    End Sub

    ''' <summary>
    ''' Every row sets at least 22, so a value of 0 here can only come from a failed construction.
    ''' </summary>
    Public ReadOnly Property Th_d_dorn As Double Implements IThornData.Th_d_dorn
        Get
            Return _Th_d_dorn
        End Get
    End Property

    ''' <summary>
    ''' Runs from 80 for 122 up to 200 for 140 and is the same in each plain row and its V row.
    ''' </summary>
    Public ReadOnly Property Th_h_platte As Double Implements IThornData.Th_h_platte
        Get
            Return _Th_h_platte
        End Get
    End Property

    ''' <summary>
    ''' The values per size from 122 to 140 are 122, 149, 161, 173, 180, 192, 204, 216, 228 and 240,
    ''' and the V rows copy them.
    ''' </summary>
    Public ReadOnly Property Th_hef As Double Implements IThornData.Th_hef
        Get
            Return _Th_hef
        End Get
    End Property

    ''' <summary>
    ''' Returns the designation as given, not the normalized key; it is set even when the lookup
    ''' then fails, and it is Nothing after the null-input path.
    ''' </summary>
    Public ReadOnly Property Th_name As String Implements IThornData.Th_name
        Get
            Return _TrusthThorn
        End Get
    End Property

    ''' <summary>
    ''' This is the only property whose value differs between a plain row and its separate V row.
    ''' </summary>
    Public ReadOnly Property Th_b_platte As Double Implements IThornData.Th_b_platte
        Get
            Return _Th_b_platte
        End Get
    End Property

    ''' <summary>
    ''' Its source depends on which constructor ran: the object's own value, or half the height, so
    ''' a string build with Comp_h 300 yields 150.
    ''' </summary>
    Public ReadOnly Property Th_pl_Y_dir As Double Implements IThornData.Th_pl_Y_dir
        Get
            Return _Th_pl_Y_dir
        End Get
    End Property

    ''' <summary>
    ''' Check it before reading the other properties, since a failed lookup leaves them at 0.
    ''' </summary>
    Public ReadOnly Property status As ICalculationStatus Implements IThornData.status
        Get
            ' At most one error is added per instance, because the null path exits straight away
            ' and each table path adds one error and then leaves the Select.
            Return _ThoDatStatus
        End Get
    End Property

    ''' <summary>
    ''' Shares its size groups with Th_l_dorn and Th_d_huelse from 126 upward; 122 and 124 both use
    ''' 108.
    ''' </summary>
    Public ReadOnly Property Th_d_body As Double Implements IThornData.Th_d_body
        Get
            Return _Th_d_body
        End Get
    End Property

    ''' <summary>
    ''' 181.5 for 122 and 193.5 for 124 are the only fractional values; from 126 on it follows the
    ''' same groups as Th_d_body.
    ''' </summary>
    Public ReadOnly Property Th_d_huelse As Double Implements IThornData.Th_d_huelse
        Get
            Return _Th_d_huelse
        End Get
    End Property

    ''' <summary>
    ''' Sizes 126 to 132 all share 388, so Th_l_dorn alone cannot tell those sizes apart.
    ''' </summary>
    Public ReadOnly Property Th_l_dorn As Double Implements IThornData.Th_l_dorn
        Get
            Return _Th_l_dorn
        End Get
    End Property

    ''' <summary>
    ''' It is 0 after a failure; after a success, Th_H_all + 40 is the minimum height the row
    ''' required, for example 310 + 40 = 350 for 140.
    ''' </summary>
    Public ReadOnly Property Th_H_all As Double Implements IThornData.Th_H_all
        Get
            Return _Th_h_all
        End Get
    End Property

    ''' <summary>
    ''' Read alongside Th_t, the pair is (4, 4) for 122, (5, 10) for 138 and 140, and (5, 5) for
    ''' every other size.
    ''' </summary>
    Public ReadOnly Property Th_t_l As Double Implements IThornData.Th_t_l
        Get
            Return _t_l
        End Get
    End Property

    ''' <summary>
    ''' Takes one of four values: 58 for 122 and 124, 84 for 126 to 130, 115 for 132 to 136, and 157
    ''' for 138 and 140.
    ''' </summary>
    Public ReadOnly Property Th_A_s As Double Implements IThornData.Th_A_s
        Get
            Return _A_s
        End Get
    End Property

    ''' <summary>
    ''' Runs from 25.7 for 122 to 44.8 for 140 and is the same in each plain row and its V row.
    ''' </summary>
    Public ReadOnly Property Th_b_L As Double Implements IThornData.Th_b_L
        Get
            Return _b_L
        End Get
    End Property

    ''' <summary>
    ''' It is 4.0 for both 122 rows and 5.0 for every other size.
    ''' </summary>
    Public ReadOnly Property Th_t As Double Implements IThornData.Th_t
        Get
            Return _t
        End Get
    End Property

    ''' <summary>
    ''' By size from 122 to 140 the values are 100, 125, 135, 145, 150, 160, 170, 180, 190 and 200,
    ''' and each V row matches its plain size.
    ''' </summary>
    Public ReadOnly Property Th_L_c As Double Implements IThornData.Th_L_c
        Get
            Return _L_c
        End Get
    End Property
End Class
