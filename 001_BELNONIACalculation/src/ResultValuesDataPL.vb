Imports BELNONIA.Interfaces
Imports SellaVia.Measurement

''' <summary>
''' Container class for all results related to the shear force design
''' </summary>
<Serializable()>
Public Class ResultValuesDataPL
    Implements IResultValuesPL

    ' Results
    Private _V_F_Rd_1 As Double = 0.0
    Private _V_F_Rd_2 As Double = 0.0
    Private _V_F_Rd_c As Double = 0.0
    Private _V_F_Rd_s As Double = 0.0
    Private _Vrd_trag As Double = 0.0
    ''' <summary>
    ''' This field is in millimetres, not in the unit that the a_d_min getter passes to
    ''' Linear.Create.
    ''' </summary>
    Private _V_a_D_min As Double = 0.0
    Private _V_V_Rd_c As Double = 0.0
    Private _Faktor_a_D_min As Double = 0.0
    Private _roh_l As Double = 0.0

    Private _b_max As Linear = Linear.Create(0.0)
    Private _bw As Linear = Linear.Create(0.0)
    Private _bw_left As Linear = Linear.Create(0.0)
    Private _bw_right As Linear = Linear.Create(0.0)
    Private _d_m As Linear = Linear.Create(0.0)
    Private _comp_minHeight As Linear = Linear.Create(0.0)

    ''' <summary>
    ''' The default is Nothing. Callers must allow for this after a merge with missing inputs or
    ''' without a Slab unit.
    ''' </summary>
    Private _status As ICalculationStatus

    Private _Is_aDminUndercut As Boolean = False

    ''' <summary>
    ''' Constructs a new result class from given calculation results
    ''' </summary>
    ''' <param name="resultvalues">result class of a calculation</param>
    Public Sub New(ByVal resultvalues As IResultValuesPL)

        ' Forces are stored as plain Doubles in newtons, and a_d_min in millimetres. The
        ' getters rebuild the typed values from these fields. A Nothing argument throws a
        ' NullReferenceException here, because this constructor has no null check.
        Me._V_F_Rd_1 = resultvalues.F_Rd_1.Value(Pointload.N)
        Me._V_F_Rd_2 = resultvalues.F_Rd_2.Value(Pointload.N)
        Me._V_F_Rd_c = resultvalues.F_Rd_c.Value(Pointload.N)
        Me._V_F_Rd_s = resultvalues.F_Rd_s.Value(Pointload.N)
        Me._Vrd_trag = resultvalues.Resul_F_Rd.Value(Pointload.N)
        Me._V_V_Rd_c = resultvalues.V_Rd_c.Value(Pointload.N)
        Me._V_a_D_min = resultvalues.a_d_min.Value(Linear.mm)

        Me._b_max = resultvalues.b_max
        Me._bw = resultvalues.bw
        Me._bw_left = resultvalues.bw_left
        Me._bw_right = resultvalues.bw_right
        Me._d_m = resultvalues.comp_d_m
        Me._Faktor_a_D_min = resultvalues.Factor_a_D_min
        Me._roh_l = resultvalues.roh_l

        Me._status = resultvalues.status
        Me._Is_aDminUndercut = resultvalues.Is_aDminUndercut

        Me._comp_minHeight = resultvalues.comp_minHeight
    End Sub

    ''' <summary>
    ''' Constructs a new result class from given calculation results
    ''' </summary>
    ''' <param name="resultvalues1">result class of a calculation</param>
    ''' <param name="resultvalues2">result class of a calculation</param>
    Public Sub New(ByVal resultvalues1 As IResultValuesPL, ByVal resultvalues2 As IResultValuesPL, ByVal ConstrUnitKind1 As UnitKind, ByVal ConstrUnitKind2 As UnitKind)
        ' Shear
        ' Ansonsten wird der minimale Wert einfach übernommen.

        If Not ((resultvalues1 Is Nothing) Or (resultvalues2 Is Nothing)) Then

            ' This is reached only when both inputs are set. If either is Nothing, every field
            ' keeps its zero default, _Is_aDminUndercut stays False and _status stays Nothing.
            ' From here on, the smaller resistance governs, and ties take resultvalues1.
            If resultvalues1.F_Rd_1 <= resultvalues2.F_Rd_1 Then
                Me._V_F_Rd_1 = resultvalues1.F_Rd_1.Value(Pointload.N)
            Else
                Me._V_F_Rd_1 = resultvalues2.F_Rd_1.Value(Pointload.N)
            End If

            If resultvalues1.F_Rd_2 <= resultvalues2.F_Rd_2 Then
                Me._V_F_Rd_2 = resultvalues1.F_Rd_2.Value(Pointload.N)
            Else
                Me._V_F_Rd_2 = resultvalues2.F_Rd_2.Value(Pointload.N)
            End If
            If resultvalues1.F_Rd_c <= resultvalues2.F_Rd_c Then
                Me._V_F_Rd_c = resultvalues1.F_Rd_c.Value(Pointload.N)
            Else
                Me._V_F_Rd_c = resultvalues2.F_Rd_c.Value(Pointload.N)
            End If
            If resultvalues1.F_Rd_s <= resultvalues2.F_Rd_s Then
                Me._V_F_Rd_s = resultvalues1.F_Rd_s.Value(Pointload.N)
            Else
                Me._V_F_Rd_s = resultvalues2.F_Rd_s.Value(Pointload.N)
            End If
            If resultvalues1.Resul_F_Rd <= resultvalues2.Resul_F_Rd Then
                Me._Vrd_trag = resultvalues1.Resul_F_Rd.Value(Pointload.N)
            Else
                Me._Vrd_trag = resultvalues2.Resul_F_Rd.Value(Pointload.N)
            End If

            ' Only Slab units supply V_Rd_c, a_D_min, the factor, roh_l, d_m and the
            ' status. If neither kind is Slab, these keep their zero defaults and
            ' _status stays Nothing.
            If ConstrUnitKind1 = UnitKind.Slab And ConstrUnitKind2 = UnitKind.Slab Then

                If resultvalues1.V_Rd_c <= resultvalues2.V_Rd_c Then
                    Me._V_V_Rd_c = resultvalues1.V_Rd_c.Value(Pointload.N)
                Else
                    Me._V_V_Rd_c = resultvalues2.V_Rd_c.Value(Pointload.N)
                End If

                ' This is the only merge that keeps the larger value, because the stricter
                ' minimum bearing depth governs. All the other merges keep the smaller one.
                If resultvalues1.a_d_min >= resultvalues2.a_d_min Then
                    Me._V_a_D_min = resultvalues1.a_d_min.Value(Linear.mm)
                Else
                    Me._V_a_D_min = resultvalues2.a_d_min.Value(Linear.mm)
                End If

                ' The status comes from the same input as the smaller factor, so that the
                ' factor and the status always describe the same member. On a tie, the first
                ' input wins.
                If resultvalues1.Factor_a_D_min <= resultvalues2.Factor_a_D_min Then
                    Me._Faktor_a_D_min = resultvalues1.Factor_a_D_min
                    Me._status = resultvalues1.status
                Else
                    Me._Faktor_a_D_min = resultvalues2.Factor_a_D_min
                    Me._status = resultvalues2.status
                End If

                If resultvalues1.roh_l <= resultvalues2.roh_l Then
                    Me._roh_l = resultvalues1.roh_l
                Else
                    Me._roh_l = resultvalues2.roh_l
                End If

                ' Both units are Slab, so the smaller d_m is kept.
                Me._d_m.Value(Linear.mm) = Math.Min(resultvalues1.comp_d_m.Value(Linear.mm), resultvalues2.comp_d_m.Value(Linear.mm))
            ElseIf ConstrUnitKind1 = UnitKind.Slab Then
                ' a_D_min wird übernommen
                Me._V_V_Rd_c = resultvalues1.V_Rd_c.Value(Pointload.N)
                ' Only the first unit is Slab, so its values are taken without
                ' comparison, even where they are zero.
                Me._V_a_D_min = resultvalues1.a_d_min.Value(Linear.mm)
                Me._Faktor_a_D_min = resultvalues1.Factor_a_D_min
                Me._status = resultvalues1.status
                Me._roh_l = resultvalues1.roh_l
                Me._d_m.Value(Linear.mm) = resultvalues1.comp_d_m.Value(Linear.mm)
            ElseIf ConstrUnitKind2 = UnitKind.Slab Then
                ' Only the second unit is Slab, so its values are taken without
                ' comparison.
                Me._V_V_Rd_c = resultvalues2.V_Rd_c.Value(Pointload.N)
                Me._V_a_D_min = resultvalues2.a_d_min.Value(Linear.mm)
                Me._Faktor_a_D_min = resultvalues2.Factor_a_D_min
                Me._status = resultvalues2.status
                Me._roh_l = resultvalues2.roh_l
                Me._d_m.Value(Linear.mm) = resultvalues2.comp_d_m.Value(Linear.mm)
            End If

            ' The widths take the smaller value whatever the unit kinds are.
            Me._b_max.Value(Linear.mm) = Math.Min(resultvalues1.b_max.Value(Linear.mm), resultvalues2.b_max.Value(Linear.mm))
            Me._bw.Value(Linear.mm) = Math.Min(resultvalues1.bw.Value(Linear.mm), resultvalues2.bw.Value(Linear.mm))
            Me._bw_left.Value(Linear.mm) = Math.Min(resultvalues1.bw_left.Value(Linear.mm), resultvalues2.bw_left.Value(Linear.mm))
            Me._bw_right.Value(Linear.mm) = Math.Min(resultvalues1.bw_right.Value(Linear.mm), resultvalues2.bw_right.Value(Linear.mm))
            ' The merged result counts as undercut if either input is undercut.
            Me._Is_aDminUndercut = resultvalues1.Is_aDminUndercut Or resultvalues2.Is_aDminUndercut

            ' The smaller height is kept, independent of the unit kinds.
            Me._comp_minHeight.Value(Linear.mm) = Math.Min(resultvalues1.comp_minHeight.Value(Linear.mm), resultvalues2.comp_minHeight.Value(Linear.mm))
        End If

    End Sub


#Region " Results "

    ''' <summary>
    ''' Brutto Höhe: Breite der Zugstrebe
    ''' </summary>
    Public ReadOnly Property b_max() As Linear Implements IResultValuesPL.b_max
        Get
            Return Me._b_max
        End Get
    End Property

    Public ReadOnly Property comp_d_m() As Linear Implements IResultValuesPL.comp_d_m
        Get
            Return Me._d_m
        End Get
    End Property

    ''' <summary>
    ''' Netto Breite: keine Übereinstimmung zwischen breite der Zugstrebe und notwendiger Breite zwischen den Schenkeln.
    ''' Unterscheidung zwischen links und rechts, zweite Zugstrebe von rechts greift ein.
    ''' Standard Zugstreben greifen immer An den äußeren kanten an
    ''' </summary>
    Public ReadOnly Property bw() As Linear Implements IResultValuesPL.bw
        Get
            Return Me._bw
        End Get
    End Property
    Public ReadOnly Property bw_left() As Linear Implements IResultValuesPL.bw_left
        Get
            Return Me._bw_left
        End Get
    End Property
    Public ReadOnly Property bw_right() As Linear Implements IResultValuesPL.bw_right
        Get
            Return Me._bw_right
        End Get
    End Property

    ''' <summary>
    ''' Auskragung, elastische auflagertiefe
    ''' </summary>
    Public ReadOnly Property a_d_min() As Linear Implements IResultValuesPL.a_d_min
        Get
            ' The field holds millimetres, so it is divided by 1000 before Linear.Create. For
            ' example, a stored 250 mm becomes Linear.Create(0.25). Changing the unit used
            ' when storing _V_a_D_min also means changing this factor.
            Dim aDmin As Linear = Linear.Create(Me._V_a_D_min / 1000)
            Return aDmin
        End Get
    End Property

    ''' <summary>
    ''' Die elastische Auflagertiefe kann geringer als die Auflagertiefe des Betons sein. 
    ''' Werden gewisse kriterien erfüllt, kann die elastische Auflagertiefe unterschritten werden
    ''' </summary>
    Public ReadOnly Property Is_aDminUndercut() As Boolean Implements IResultValuesPL.Is_aDminUndercut
        Get
            Return Me._Is_aDminUndercut
        End Get
    End Property

    ''' <summary>Die Höhe der gelaschten Zugstrebe muss oberhalb des North-Anchor liegen</summary>
    Public ReadOnly Property comp_minHeight() As Linear Implements IResultValuesPL.comp_minHeight
        Get
            Return Me._comp_minHeight
        End Get
    End Property

    Public ReadOnly Property F_Rd_1() As Pointload Implements IResultValuesPL.F_Rd_1
        Get
            ' The stored newton value is passed on unscaled, unlike a_d_min, which is divided
            ' by 1000.
            Return Pointload.Create(Me._V_F_Rd_1)
        End Get
    End Property

    Public ReadOnly Property F_Rd_2() As Pointload Implements IResultValuesPL.F_Rd_2
        Get
            Return Pointload.Create(Me._V_F_Rd_2)
        End Get
    End Property

    Public ReadOnly Property F_Rd_c() As Pointload Implements IResultValuesPL.F_Rd_c
        Get
            Return Pointload.Create(Me._V_F_Rd_c)
        End Get
    End Property

    Public ReadOnly Property F_Rd_s() As Pointload Implements IResultValuesPL.F_Rd_s
        Get
            Return Pointload.Create(Me._V_F_Rd_s)
        End Get
    End Property


    Public ReadOnly Property Factor_a_D_min() As Double Implements IResultValuesPL.Factor_a_D_min
        Get
            Return Me._Faktor_a_D_min
        End Get
    End Property

    Public ReadOnly Property Resul_F_Rd() As Pointload Implements IResultValuesPL.Resul_F_Rd
        Get
            Return Pointload.Create(Me._Vrd_trag)
        End Get
    End Property

    Public ReadOnly Property roh_l() As Double Implements IResultValuesPL.roh_l
        Get
            Return Me._roh_l
        End Get
    End Property

    Public ReadOnly Property V_Rd_c() As Pointload Implements IResultValuesPL.V_Rd_c
        Get
            Return Pointload.Create(Me._V_V_Rd_c)
        End Get
    End Property

    ''' <summary>
    ''' z.B. zulässige Auflagertiefe unterschritten
    ''' </summary>
    Public ReadOnly Property status() As ICalculationStatus Implements IResultValuesPL.status
        Get
            Return Me._status
        End Get
    End Property

#End Region

End Class
