' Handles the reinforcement and unit-joint inputs of the form and keeps them in step with the
' position model held in _locPos. Fill routines load combo boxes from the active design code or
' from fixed values and then select the entry that matches the model. Change and Validating
' handlers write each new selection or typed value back into _locPos.Geometry, usually only when
' it differs from the stored value. The general-diameter check box and the two per-component
' user-reinforcement check boxes enable and disable one another, so only one input mode is active
' at a time. Most handlers dereference _locPos without a check, so a position must be assigned
' before the combos are filled or selected.
Option Strict Off
Option Explicit On
Imports SellaVia
Imports SellaVia.Common
Imports SellaVia.Data
Imports SellaVia.DescriptionAttribute
Imports SellaVia.Measurement
Imports BELNONIA.Project
Imports BELNONIA.Guards
Imports SellaVia.Globalization
Imports UtilCsharp


Partial Public Class frmInput
    Inherits System.Windows.Forms.Form
    Implements IDataSelectedElementHandling, IView

    ''' <summary>
    ''' Fills a count combo and a diameter combo for one reinforcement position. The count list
    ''' depends on the country of the design code and on whether the count combo is one of the two
    ''' ASY combos. That is decided by comparing control names. The diameter combo receives
    ''' BarDiameterList in list order, so combo index i and list index i always name the same bar,
    ''' which setUserdefinedReinforcementDiameter relies on.
    ''' </summary>
    Public Overloads Sub FillArmouringComboBox(ByVal NbiComboBox As ComboBox, ByVal DmComboBox As ComboBox, ByVal DCode As Project.DesignCode)
        ' Both lists are cleared first, so repeated calls replace the items rather than appending
        ' to them.
        NbiComboBox.Items.Clear()
        DmComboBox.Items.Clear()

        'Number of items
        Select Case DCode.ContryID
            ' For these countries the ASY combos offer 0 to 10 (11 items) and every other count
            ' combo offers only the even values 2, 4, 6, 8 and 10, because of the i < 5 limit.
            Case "PL", "ITA", "A", "NL"
                For i As Integer = 0 To 10
                    If NbiComboBox.Name = GeoBondReeinfCom1ASYNbIComboBox.Name Then
                        NbiComboBox.Items.Add(i)
                    ElseIf NbiComboBox.Name = GeoBondReeinfCom2ASYNbIComboBox.Name Then
                        NbiComboBox.Items.Add(i)
                    ElseIf i < 5 Then
                        NbiComboBox.Items.Add(2 * (i + 1))
                    End If
                Next
            ' For every other country the ASY combos offer 1 to 11 and the other combos offer 2 to
            ' 22 in steps of 2. For example, an ASX1 combo lists 2, 4, …, 22.
            Case Else
                For i As Integer = 0 To 10
                    If NbiComboBox.Name = GeoBondReeinfCom1ASYNbIComboBox.Name Then
                        NbiComboBox.Items.Add(i + 1)
                    ElseIf NbiComboBox.Name = GeoBondReeinfCom2ASYNbIComboBox.Name Then
                        NbiComboBox.Items.Add(i + 1)
                    Else
                        NbiComboBox.Items.Add(2 * (i + 1))
                    End If
                Next
        End Select

        'Diameter
        For i As Integer = 0 To DCode.BarDiameterList.Count - 1
            DmComboBox.Items.Add(DCode.BarDiameterList(i))
        Next
    End Sub

    ''' <summary>
    ''' Selects the item whose integer value equals the position's NumberOfItems. If nothing
    ''' matches, index 0 is selected. If Comp is Nothing, the selection is left alone. Call it after
    ''' FillArmouringComboBox, because index 0 needs at least one item. For example, a count of 7
    ''' against the list 2, 4, 6, 8, 10 finds no match and selects 2.
    ''' </summary>
    Public Sub setUserdefinedReinforcementBarCount(ByVal Comp As ReinforcementPosition, ByVal NbiComboBox As ComboBox)
        Dim found As Boolean = False
        If Not Comp Is Nothing Then
            Dim count As Integer = Comp.NumberOfItems
            For i As Integer = 0 To NbiComboBox.Items.Count - 1
                If CInt(NbiComboBox.Items(i)) = count Then
                    ' Setting SelectedIndex raises the combo's SelectedIndexChanged handler, which
                    ' stores the value in the matching model position if it differs.
                    NbiComboBox.SelectedIndex = i
                    found = True
                    Exit Sub
                End If
            Next
            If Not found Then
                NbiComboBox.SelectedIndex = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Selects the combo entry whose design-code diameter equals the position's diameter in mm,
    ''' using exact Double equality. Diameters below 6 mm and a missing position both fall through
    ''' to index 0. A missing design code with a diameter of 6 or more returns without changing the
    ''' selection. For example, with a list of 8, 10 and 12, a diameter of 12 selects index 2, while
    ''' 11 matches nothing and selects index 0.
    ''' </summary>
    Public Sub setUserdefinedReinforcementDiameter(ByVal ReinfPos As ReinforcementPosition, ByVal DCode As DesignCode, ByVal DmComboBox As ComboBox)
        Dim found As Boolean = False
        If Not ReinfPos Is Nothing Then
            Dim diameter As Double = ReinfPos.Diameter(Linear.mm)
            If diameter >= 6 Then
                If DCode Is Nothing Then
                    Exit Sub
                End If
                For i As Integer = 0 To DCode.BarDiameterList.Count - 1
                    If DCode.BarDiameterList(i) = diameter Then
                        DmComboBox.SelectedIndex = i
                        found = True
                        Exit Sub
                    End If
                Next
            End If
        End If
        If Not found Then
            DmComboBox.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Copies the two model flags onto the component check boxes. It assigns only when a value
    ''' differs, so CheckedChanged fires only for a real change. That handler then fades the inputs
    ''' in or out and writes the same flag back to the model.
    ''' </summary>
    Public Sub SetUserReinforcementChecked()
        If _locPos.Geometry.Component1.Armouring.UserReinforcementchecked <> ckBx_comp1userdefReinfchecked.Checked Then
            If _locPos.Geometry.Component1.Armouring.UserReinforcementchecked Then
                ckBx_comp1userdefReinfchecked.Checked = True
            Else
                ckBx_comp1userdefReinfchecked.Checked = False
            End If
        End If
        If _locPos.Geometry.Component2.Armouring.UserReinforcementchecked <> ckBx_Comp2UserdefReinfchecked.Checked Then
            If _locPos.Geometry.Component2.Armouring.UserReinforcementchecked Then
                ckBx_Comp2UserdefReinfchecked.Checked = True
            Else
                ckBx_Comp2UserdefReinfchecked.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Makes the general diameter and the per-component inputs mutually exclusive. Checking it
    ''' fades out both component input sets and locks both component check boxes. Unchecking it
    ''' unlocks the check boxes but does not fade the inputs back in. That happens only when a
    ''' component check box is checked. The handler does nothing until _locPos is assigned.
    ''' </summary>
    Private Sub ckBx_generalReinfDiameter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckBx_generalReinfDiameter.CheckedChanged
        If Not _locPos Is Nothing Then
            If ckBx_generalReinfDiameter.Checked Then
                Comp1InputFadeout()
                Comp2InputFadeout()
                _locPos.Geometry.UnitJoint.GeneralReinfChecked = True
                cbBx_generalReinfDiameter.Enabled = True
                generalReinfDiameterImage.Image = My.Resources.DiameterChar
                ckBx_comp1userdefReinfchecked.Enabled = False
                ckBx_Comp2UserdefReinfchecked.Enabled = False
            Else
                _locPos.Geometry.UnitJoint.GeneralReinfChecked = False
                cbBx_generalReinfDiameter.Enabled = False
                generalReinfDiameterImage.Image = My.Resources.DiameterChar_Disebled
                ckBx_comp1userdefReinfchecked.Enabled = True
                ckBx_Comp2UserdefReinfchecked.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores the selected general diameter in mm only when it differs from the model value. There
    ''' is no _locPos check, so the combo must not change selection before a position exists.
    ''' </summary>
    Private Sub cbBx_generalReinfDiameter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbBx_generalReinfDiameter.SelectedIndexChanged
        If _locPos.Geometry.UnitJoint.GeneralReinfDiameter(Linear.mm) <> CInt(cbBx_generalReinfDiameter.SelectedItem) Then
            'Property Value is changed
            _locPos.Geometry.UnitJoint.GeneralReinfDiameter(Linear.mm) = _
            CInt(cbBx_generalReinfDiameter.SelectedItem)
        End If
    End Sub

    ''' <summary>
    ''' Refills the general diameter combo from BarDiameterList in list order, keeping combo and
    ''' list indexes aligned.
    ''' </summary>
    Public Overloads Sub FillArmouringComboBox(ByVal DCode As Project.DesignCode)
        '        Diameter
        cbBx_generalReinfDiameter.Items.Clear()
        For i As Integer = 0 To DCode.BarDiameterList.Count - 1
            cbBx_generalReinfDiameter.Items.Add(DCode.BarDiameterList(i))
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the general diameter combo for the current design code (_DesignCode.Code) and
    ''' selects the model's diameter. CInt rounds to the nearest integer, with ties going to the
    ''' even value. For example, 11.6 becomes 12 and 12.5 becomes 12. Each selection raises the
    ''' change handler, which writes back only when the value differs.
    ''' </summary>
    Private Sub generalAmouringComboBoxSetting()
        Dim DCode As DesignCode = _DesignCode.Code

        Dim d As Integer = CInt(_locPos.Geometry.UnitJoint.GeneralReinfDiameter(Linear.mm))

        FillArmouringComboBox(DCode)
        For i As Integer = 0 To DCode.BarDiameterList.Count - 1
            If DCode.BarDiameterList(i) = d Then
                cbBx_generalReinfDiameter.SelectedIndex = i
                Exit Sub
            End If
        Next
        ' The refill resets the index to -1, so it is still negative here only when no diameter
        ' matched. Picking the first entry then makes the change handler store that first diameter
        ' in the model.
        If cbBx_generalReinfDiameter.SelectedIndex < 0 Then
            cbBx_generalReinfDiameter.SelectedIndex = 0
        End If
    End Sub

#Region "Com1"
    ''' <summary>
    ''' Checking enables the component 1 inputs, sets the model flag and locks the general diameter
    ''' controls. Unchecking re-enables the general check box only if component 2 is also unchecked.
    ''' The general combo stays disabled until the general check box itself is checked again.
    ''' </summary>
    Private Sub ckBx_Comp1UcerdefReinfChecked_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles ckBx_comp1userdefReinfchecked.CheckedChanged
        If Not _locPos Is Nothing Then
            If ckBx_comp1userdefReinfchecked.Checked Then
                Comp1InputFadeIn()
                _locPos.Geometry.Component1.Armouring.UserReinforcementchecked = True
                ckBx_generalReinfDiameter.Enabled = False
                cbBx_generalReinfDiameter.Enabled = False
            Else
                Comp1InputFadeout()
                _locPos.Geometry.Component1.Armouring.UserReinforcementchecked = False
                If ckBx_Comp2UserdefReinfchecked.Checked = False Then ckBx_generalReinfDiameter.Enabled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Besides the component 1 controls, this enables the three shared position labels. The
    ''' fade-out methods never disable those labels, so they stay enabled once either component has
    ''' been faded in.
    ''' </summary>
    Public Sub Comp1InputFadeIn()
        Me.GeoBondReeinfASX1Label.Enabled = True
        Me.GeoBondReeinfASX2Label.Enabled = True
        Me.GeoBondReeinfASYLabel.Enabled = True
        Me.GeoBondReeinfCom1ASX1DmComboBox.Enabled = True
        Me.GeoBondReeinfCom1ASX1DmImage.Image = My.Resources.DiameterChar
        Me.GeoBondReeinfCom1ASX1NbIComboBox1.Enabled = True
        Me.GeoBondReeinfCom1ASX1NbILabel.Enabled = True
        Me.GeoBondReeinfCom1ASX2DmComboBox.Enabled = True
        Me.GeoBondReeinfCom1ASX2DmImage.Image = My.Resources.DiameterChar
        Me.GeoBondReeinfCom1ASX2NbIComboBox.Enabled = True
        Me.GeoBondReeinfCom1ASX2NbILabel.Enabled = True
        Me.GeoBondReeinfCom1ASYDmComboBox.Enabled = True
        Me.GeoBondReeinfCom1ASYDmImage.Image = My.Resources.DiameterChar
        Me.GeoBondReeinfCom1ASYNbIComboBox.Enabled = True
        Me.GeoBondReeinfCom1ASZNbILabel.Enabled = True
    End Sub

    ''' <summary>
    ''' Disables the component 1 combos and labels and swaps the diameter icons to the disabled
    ''' resource. It does not touch the shared labels, the check box or the model flag.
    ''' </summary>
    Public Sub Comp1InputFadeout()
        Me.GeoBondReeinfCom1ASX1DmComboBox.Enabled = False
        Me.GeoBondReeinfCom1ASX1DmImage.Image = My.Resources.DiameterChar_Disebled
        Me.GeoBondReeinfCom1ASX1NbIComboBox1.Enabled = False
        Me.GeoBondReeinfCom1ASX1NbILabel.Enabled = False
        Me.GeoBondReeinfCom1ASX2DmComboBox.Enabled = False
        Me.GeoBondReeinfCom1ASX2DmImage.Image = My.Resources.DiameterChar_Disebled
        Me.GeoBondReeinfCom1ASX2NbIComboBox.Enabled = False
        Me.GeoBondReeinfCom1ASX2NbILabel.Enabled = False
        Me.GeoBondReeinfCom1ASYDmComboBox.Enabled = False
        Me.GeoBondReeinfCom1ASYDmImage.Image = My.Resources.DiameterChar_Disebled
        Me.GeoBondReeinfCom1ASYNbIComboBox.Enabled = False
        Me.GeoBondReeinfCom1ASZNbILabel.Enabled = False
    End Sub

    ''' <summary>
    ''' Writes the selected bar count into the component 1 position looked up by the key "ASX1".
    ''' Nothing is written when the list is empty, when the key is not found, or when the value is
    ''' unchanged. The other eight component handlers below follow this same pattern with their own
    ''' key and property.
    ''' </summary>
    Private Sub GeoBondReeinfCom1ASX1NbIComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeoBondReeinfCom1ASX1NbIComboBox1.SelectedIndexChanged
        Dim UsArmour As UserReinforcementPosList = _locPos.Geometry.Component1.Armouring
        If UsArmour.Count >= 1 Then
            Dim reinfPos As ReinforcementPosition = _
            UsArmour.GetReinforcementPosition("ASX1")
            If Not reinfPos Is Nothing Then
                If Not reinfPos.NumberOfItems = _
                CInt(GeoBondReeinfCom1ASX1NbIComboBox1.SelectedItem) Then
                    reinfPos.NumberOfItems() = _
                    CInt(GeoBondReeinfCom1ASX1NbIComboBox1.SelectedItem)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the component 1 "ASX1" diameter. The model Double is compared with and set
    ''' from the integer selected item, in mm.
    ''' </summary>
    Private Sub GeoBondReeinfCom1ASX1DmComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeoBondReeinfCom1ASX1DmComboBox.SelectedIndexChanged
        Dim UsArmour As UserReinforcementPosList = _locPos.Geometry.Component1.Armouring
        If UsArmour.Count >= 1 Then
            Dim reinfPos As ReinforcementPosition = _
            UsArmour.GetReinforcementPosition("ASX1")
            If Not reinfPos Is Nothing Then
                If Not reinfPos.Diameter(Linear.mm) = _
                CInt(GeoBondReeinfCom1ASX1DmComboBox.SelectedItem) Then
                    reinfPos.Diameter(Linear.mm) = _
                    CInt(GeoBondReeinfCom1ASX1DmComboBox.SelectedItem)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the component 1 "ASY" bar count.
    ''' </summary>
    Private Sub GeoBondReeinfCom1ASYNbIComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeoBondReeinfCom1ASYNbIComboBox.SelectedIndexChanged
        Dim UsArmour As UserReinforcementPosList = _locPos.Geometry.Component1.Armouring
        If UsArmour.Count >= 1 Then
            Dim reinfPos As ReinforcementPosition = _
            UsArmour.GetReinforcementPosition("ASY")
            If Not reinfPos Is Nothing Then
                If Not reinfPos.NumberOfItems = _
                CInt(GeoBondReeinfCom1ASYNbIComboBox.SelectedItem) Then
                    reinfPos.NumberOfItems() = _
                    CInt(GeoBondReeinfCom1ASYNbIComboBox.SelectedItem)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the component 1 "ASY" diameter in mm.
    ''' </summary>
    Private Sub GeoBondReeinfCom1ASYDmComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeoBondReeinfCom1ASYDmComboBox.SelectedIndexChanged
        Dim UsArmour As UserReinforcementPosList = _locPos.Geometry.Component1.Armouring
        If UsArmour.Count >= 1 Then
            Dim reinfPos As ReinforcementPosition = _
            UsArmour.GetReinforcementPosition("ASY")
            If Not reinfPos Is Nothing Then
                If Not reinfPos.Diameter(Linear.mm) = _
                CInt(GeoBondReeinfCom1ASYDmComboBox.SelectedItem) Then
                    reinfPos.Diameter(Linear.mm) = _
                    CInt(GeoBondReeinfCom1ASYDmComboBox.SelectedItem)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the component 1 "ASX2" bar count.
    ''' </summary>
    Private Sub GeoBondReeinfCom1ASX2NbIComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeoBondReeinfCom1ASX2NbIComboBox.SelectedIndexChanged
        Dim UsArmour As UserReinforcementPosList = _locPos.Geometry.Component1.Armouring
        If UsArmour.Count >= 1 Then
            Dim reinfPos As ReinforcementPosition = _
            UsArmour.GetReinforcementPosition("ASX2")
            If Not reinfPos Is Nothing Then
                If Not reinfPos.NumberOfItems = _
                CInt(GeoBondReeinfCom1ASX2NbIComboBox.SelectedItem) Then
                    reinfPos.NumberOfItems() = _
                    CInt(GeoBondReeinfCom1ASX2NbIComboBox.SelectedItem)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the component 1 "ASX2" diameter in mm.
    ''' </summary>
    Private Sub GeoBondReeinfCom1ASX2DmComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeoBondReeinfCom1ASX2DmComboBox.SelectedIndexChanged
        Dim UsArmour As UserReinforcementPosList = _locPos.Geometry.Component1.Armouring
        If UsArmour.Count >= 1 Then
            Dim reinfPos As ReinforcementPosition = _
            UsArmour.GetReinforcementPosition("ASX2")
            If Not reinfPos Is Nothing Then
                If Not reinfPos.Diameter(Linear.mm) = _
                CInt(GeoBondReeinfCom1ASX2DmComboBox.SelectedItem) Then
                    reinfPos.Diameter(Linear.mm) = _
                    CInt(GeoBondReeinfCom1ASX2DmComboBox.SelectedItem)
                End If
            End If
        End If
    End Sub
#End Region

#Region "Com2"
    ''' <summary>
    ''' Mirrors the component 1 check box. The general check box is re-enabled only when component 1
    ''' is unchecked too.
    ''' </summary>
    Private Sub ckBx_Comp2UserdefReinfchecked_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles ckBx_Comp2UserdefReinfchecked.CheckedChanged
        If Not _locPos Is Nothing Then
            If ckBx_Comp2UserdefReinfchecked.Checked Then
                Comp2InputFadeIn()
                _locPos.Geometry.Component2.Armouring.UserReinforcementchecked = True
                ckBx_generalReinfDiameter.Enabled = False
                cbBx_generalReinfDiameter.Enabled = False

            Else
                Comp2InputFadeout()
                _locPos.Geometry.Component2.Armouring.UserReinforcementchecked = False
                If ckBx_comp1userdefReinfchecked.Checked = False Then ckBx_generalReinfDiameter.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enables the component 2 controls and the shared labels, as Comp1InputFadeIn does for
    ''' component 1.
    ''' </summary>
    Public Sub Comp2InputFadeIn()
        Me.GeoBondReeinfASX1Label.Enabled = True
        Me.GeoBondReeinfASX2Label.Enabled = True
        Me.GeoBondReeinfASYLabel.Enabled = True
        Me.GeoBondReeinfCom2ASX1DmComboBox.Enabled = True
        Me.GeoBondReeinfCom2ASX1DmImage.Image = My.Resources.DiameterChar
        Me.GeoBondReeinfCom2ASX1NbIComboBox.Enabled = True
        Me.GeoBondReeinfCom2ASX1NbILabel.Enabled = True
        Me.GeoBondReeinfCom2ASX2DmComboBox.Enabled = True
        Me.GeoBondReeinfCom2ASX2DmImage.Image = My.Resources.DiameterChar
        Me.GeoBondReeinfCom2ASX2NbIComboBox.Enabled = True
        Me.GeoBondReeinfCom2ASX2NbILabel.Enabled = True
        Me.GeoBondReeinfCom2ASYDmComboBox.Enabled = True
        Me.GeoBondReeinfCom2ASYDmImage.Image = My.Resources.DiameterChar
        Me.GeoBondReeinfCom2ASYNbIComboBox.Enabled = True
        Me.GeoBondReeinfCom2ASYNbILabel.Enabled = True
    End Sub

    ''' <summary>
    ''' Disables only the component 2 controls and leaves the shared labels enabled.
    ''' </summary>
    Public Sub Comp2InputFadeout()
        Me.GeoBondReeinfCom2ASX1DmComboBox.Enabled = False
        Me.GeoBondReeinfCom2ASX1DmImage.Image = My.Resources.DiameterChar_Disebled
        Me.GeoBondReeinfCom2ASX1NbIComboBox.Enabled = False
        Me.GeoBondReeinfCom2ASX1NbILabel.Enabled = False
        Me.GeoBondReeinfCom2ASX2DmComboBox.Enabled = False
        Me.GeoBondReeinfCom2ASX2DmImage.Image = My.Resources.DiameterChar_Disebled
        Me.GeoBondReeinfCom2ASX2NbIComboBox.Enabled = False
        Me.GeoBondReeinfCom2ASX2NbILabel.Enabled = False
        Me.GeoBondReeinfCom2ASYDmComboBox.Enabled = False
        Me.GeoBondReeinfCom2ASYDmImage.Image = My.Resources.DiameterChar_Disebled
        Me.GeoBondReeinfCom2ASYNbIComboBox.Enabled = False
        Me.GeoBondReeinfCom2ASYNbILabel.Enabled = False
    End Sub

    ''' <summary>
    ''' Component 2 version of the count and diameter handlers. It reads Component2.Armouring and
    ''' writes only on a changed value.
    ''' </summary>
    Private Sub GeoBondReeinfCom2ASX1NbIComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeoBondReeinfCom2ASX1NbIComboBox.SelectedIndexChanged
        Dim UsArmour As UserReinforcementPosList = _locPos.Geometry.Component2.Armouring
        If UsArmour.Count >= 1 Then
            Dim reinfPos As ReinforcementPosition = _
            UsArmour.GetReinforcementPosition("ASX1")
            If Not reinfPos Is Nothing Then
                If Not reinfPos.NumberOfItems = _
                CInt(GeoBondReeinfCom2ASX1NbIComboBox.SelectedItem) Then
                    reinfPos.NumberOfItems() = _
                    CInt(GeoBondReeinfCom2ASX1NbIComboBox.SelectedItem)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Component 2 "ASX1" diameter in mm.
    ''' </summary>
    Private Sub GeoBondReeinfCom2ASX1DmComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeoBondReeinfCom2ASX1DmComboBox.SelectedIndexChanged
        Dim UsArmour As UserReinforcementPosList = _locPos.Geometry.Component2.Armouring
        If UsArmour.Count >= 1 Then
            Dim reinfPos As ReinforcementPosition = _
            UsArmour.GetReinforcementPosition("ASX1")
            If Not reinfPos Is Nothing Then
                If Not reinfPos.Diameter(Linear.mm) = _
                CInt(GeoBondReeinfCom2ASX1DmComboBox.SelectedItem) Then
                    reinfPos.Diameter(Linear.mm) = _
                    CInt(GeoBondReeinfCom2ASX1DmComboBox.SelectedItem)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Component 2 "ASY" bar count.
    ''' </summary>
    Private Sub GeoBondReeinfCom2ASYNbIComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeoBondReeinfCom2ASYNbIComboBox.SelectedIndexChanged
        Dim UsArmour As UserReinforcementPosList = _locPos.Geometry.Component2.Armouring
        If UsArmour.Count >= 1 Then
            Dim reinfPos As ReinforcementPosition = _
            UsArmour.GetReinforcementPosition("ASY")
            If Not reinfPos Is Nothing Then
                If Not reinfPos.NumberOfItems = _
                CInt(GeoBondReeinfCom2ASYNbIComboBox.SelectedItem) Then
                    reinfPos.NumberOfItems() = _
                    CInt(GeoBondReeinfCom2ASYNbIComboBox.SelectedItem)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Component 2 "ASY" diameter in mm.
    ''' </summary>
    Private Sub GeoBondReeinfCom2ASYDmComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeoBondReeinfCom2ASYDmComboBox.SelectedIndexChanged
        Dim UsArmour As UserReinforcementPosList = _locPos.Geometry.Component2.Armouring
        If UsArmour.Count >= 1 Then
            Dim reinfPos As ReinforcementPosition = _
            UsArmour.GetReinforcementPosition("ASY")
            If Not reinfPos Is Nothing Then
                If Not reinfPos.Diameter(Linear.mm) = _
                CInt(GeoBondReeinfCom2ASYDmComboBox.SelectedItem) Then
                    reinfPos.Diameter(Linear.mm) = _
                    CInt(GeoBondReeinfCom2ASYDmComboBox.SelectedItem)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Component 2 "ASX2" bar count.
    ''' </summary>
    Private Sub GeoBondReeinfCom2ASX2NbIComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeoBondReeinfCom2ASX2NbIComboBox.SelectedIndexChanged
        Dim UsArmour As UserReinforcementPosList = _locPos.Geometry.Component2.Armouring
        If UsArmour.Count >= 1 Then
            Dim reinfPos As ReinforcementPosition = _
            UsArmour.GetReinforcementPosition("ASX2")
            If Not reinfPos Is Nothing Then
                If Not reinfPos.NumberOfItems = _
                CInt(GeoBondReeinfCom2ASX2NbIComboBox.SelectedItem) Then
                    reinfPos.NumberOfItems() = _
                    CInt(GeoBondReeinfCom2ASX2NbIComboBox.SelectedItem)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Component 2 "ASX2" diameter in mm.
    ''' </summary>
    Private Sub GeoBondReeinfCom2ASX2DmComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeoBondReeinfCom2ASX2DmComboBox.SelectedIndexChanged
        Dim UsArmour As UserReinforcementPosList = _locPos.Geometry.Component2.Armouring
        If UsArmour.Count >= 1 Then
            Dim reinfPos As ReinforcementPosition = _
            UsArmour.GetReinforcementPosition("ASX2")
            If Not reinfPos Is Nothing Then
                If Not reinfPos.Diameter(Linear.mm) = _
                CInt(GeoBondReeinfCom2ASX2DmComboBox.SelectedItem) Then
                    reinfPos.Diameter(Linear.mm) = _
                    CInt(GeoBondReeinfCom2ASX2DmComboBox.SelectedItem)
                End If
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Converts the text with CDbl, which follows the current culture, and stores it in the main
    ''' linear unit. If either the conversion or the model setter throws, the message is attached to
    ''' the control and e.Cancel keeps the focus on it.
    ''' </summary>
    Private Sub GeoUniDisXNumEdit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GeoUniDisXNumEdit.Validating
        Try
            _locPos.Geometry.UnitJoint.JointDisalignmentX(_locMeasureUnit.MainLinearUnit) = _
            CDbl(GeoUniDisXNumEdit.Text)
        Catch ex As Exception
            ErrorProvider1.SetError(sender, ex.Message)
            e.Cancel = True
        End Try
    End Sub

    ''' <summary>
    ''' Takes the control's Value instead of converting its Text, so no string conversion happens
    ''' here. Errors are reported the same way as for X.
    ''' </summary>
    Private Sub GeoUniDisYNumEdit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GeoUniDisYNumEdit.Validating
        Try
            _locPos.Geometry.UnitJoint.JointDisalignmentY(_locMeasureUnit.MainLinearUnit) = _
            GeoUniDisYNumEdit.Value
        Catch ex As Exception
            ErrorProvider1.SetError(sender, ex.Message)
            e.Cancel = True
        End Try
    End Sub

    ''' <summary>
    ''' Same as the X disalignment, but for the joint length.
    ''' </summary>
    Private Sub GeoUniLenNumEdit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GeoUniLenNumEdit.Validating
        Try
            _locPos.Geometry.UnitJoint.Length(_locMeasureUnit.MainLinearUnit) = _
            CDbl(GeoUniLenNumEdit.Text)
        Catch ex As Exception
            ErrorProvider1.SetError(sender, ex.Message)
            e.Cancel = True
        End Try
    End Sub

    Private Sub GeoUnitJointWidthComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeoUnitJointWidthComboBox.SelectedIndexChanged
        Dim strValue As String
        Dim valueDouble As Double

        ' The width is taken from the selected item's Value, because the shown text is rounded
        ' with "0.##". Without a selected item the shown text is parsed. If the text does not
        ' parse, the model keeps its old width and no error is shown.
        strValue = GeoUnitJointWidthComboBox.Text

        If TypeOf GeoUnitJointWidthComboBox.SelectedItem Is ValueListItem Then
            _locPos.Geometry.UnitJoint.Width(_locMeasureUnit.MainLinearUnit) = _
            CDbl(DirectCast(GeoUnitJointWidthComboBox.SelectedItem, ValueListItem).Value)
        ElseIf Double.TryParse(strValue, valueDouble) Then
            ' Double.TryParse uses the current culture, so the decimal separator the user must
            ' type depends on the locale.
            _locPos.Geometry.UnitJoint.Width(_locMeasureUnit.MainLinearUnit) = valueDouble
        End If

    End Sub

    ''' <summary>
    ''' Füllt die Joint Width Combobox. Die Defaultwerte für die Combobox sind 20, 30, 40, 50 und 60mm
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FillGeoUnitJointWidthComboBox()
        ' Builds five width items from 2 to 6 cm, each converted to the main linear unit. The
        ' rounded value is shown as text and the full value is kept as the item's value. It then
        ' selects the item that matches the model width. For example, with cm as the main unit the
        ' items are 2 to 6 and a model width of 4 selects index 2.
        Dim ValueListItem As ValueListItem
        Dim selectedIndexFound As Boolean = False
        Dim selectedIndex As Integer = 0
        Dim currentValue As Double

        GeoUnitJointWidthComboBox.Items.Clear()

        For currentValueDouble As Integer = 2 To 6
            currentValue = Measurement.MeasurementBase(Of _
                                                       Measurement.Linear, _
                                                       Measurement.MeasurementUnit(Of _
                                                       Measurement.Linear)).Convert(currentValueDouble, _
                                                       Measurement.Linear.cm, _
                                                       _locMeasureUnit.MainLinearUnit)

            ValueListItem = New ValueListItem
            ValueListItem.Text = currentValue.ToString("0.##")
            ValueListItem.Value = currentValue

            GeoUnitJointWidthComboBox.Items.Add(ValueListItem)

            'Perform selectedIndex Option
            If Math.Abs(_locPos.Geometry.UnitJoint.Width(_locMeasureUnit.MainLinearUnit) - currentValue) < 0.001 Then
                selectedIndexFound = True
                ' The loop variable starts at 2, so subtracting 2 gives the zero-based item index.
                selectedIndex = currentValueDouble - 2
            End If
        Next

        If selectedIndexFound = True Then
            GeoUnitJointWidthComboBox.SelectedIndex = selectedIndex
        Else
            ' With no match the second item (3 cm) is selected, and the change handler writes it
            ' into the model, replacing the unmatched width.
            GeoUnitJointWidthComboBox.SelectedIndex = 1
        End If
    End Sub

    ''' <summary>
    ''' Adds one item per FireResistanceType value, in the order Enum.GetValues returns them, which
    ''' is by underlying value. The text is the resource string found through the value's
    ''' description. The item matching the model is selected, otherwise the first value is. The
    ''' selection raises the change handler.
    ''' </summary>
    Private Sub FillFireResistanceComboBox()
        Dim ValueListItem As ValueListItem
        Dim selectedIndexFound As Boolean = False
        Dim selectedIndex As Integer = 0
        Dim index As Integer = 0

        GeoUniFireResComboBox.Items.Clear()

        For Each resistance As UnitJoint.FireResistanceType In [Enum].GetValues(GetType(UnitJoint.FireResistanceType))
            ValueListItem = New ValueListItem
            ValueListItem.Text = My.Resources.ResourceManager.GetString(GetDescription(resistance))
            ValueListItem.Value = resistance

            GeoUniFireResComboBox.Items.Add(ValueListItem)

            If _locPos.Geometry.UnitJoint.FireResistance = resistance Then
                selectedIndexFound = True
                selectedIndex = index
            End If
            ' index counts the items added so far, so it stays aligned with the combo index of the
            ' current item.
            index += 1
        Next

        If selectedIndexFound = True Then
            GeoUniFireResComboBox.SelectedIndex = selectedIndex
        Else
            GeoUniFireResComboBox.SelectedIndex = 0 'Standardwert
        End If
    End Sub

    Private Sub GeoUniFireResComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GeoUniFireResComboBox.SelectedIndexChanged
        Dim displayText As String
        'Check For Events, that shouldn't occur
        If GeoUniFireResComboBox Is Nothing Then
            Exit Sub
        End If
        ' When there is no selection, for example after Items.Clear, the model is set to ohne.
        If GeoUniFireResComboBox.SelectedItem Is Nothing Then
            _locPos.Geometry.UnitJoint.FireResistance = UnitJoint.FireResistanceType.ohne
            Exit Sub
        End If

        ' The item's ToString result is compared with each value's resource text. The model
        ' changes only on a match, and if two values share a text, the later one in enum order
        ' wins.
        displayText = GeoUniFireResComboBox.Items(GeoUniFireResComboBox.SelectedIndex).ToString
        For Each resistance As UnitJoint.FireResistanceType In [Enum].GetValues(GetType(UnitJoint.FireResistanceType))
            If displayText = My.Resources.ResourceManager.GetString(GetDescription(resistance)) Then
                _locPos.Geometry.UnitJoint.FireResistance = resistance
            End If
        Next
    End Sub

    ''' <summary>
    ''' Switches the active design code using the Tag string of the selected image item, then stores
    ''' the new code ID in the controller's model. Any failure, such as no selected item or a code
    ''' string SetCodeAsString rejects, is shown in a message box. If the switch succeeds but a
    ''' later step fails, _DesignCode already holds the new code while the model keeps the old ID.
    ''' The diameter combos are not refilled here.
    ''' </summary>
    Private Sub DesignCodeComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DesignCodeComboBox.SelectedIndexChanged
        Try
            'Berechnungsnorm wechseln
            _DesignCode.SetCodeAsString(DirectCast(DesignCodeComboBox.SelectedItem, ImageComboItem).Tag.ToString()) 'Change the DesignCode

            'wertzuweisung in locPos
            Dim ctrPos As BELNONIAPosition = CType(Me._ViewContr.Model, BELNONIAPosition)
            ctrPos.GeneralStatements.DesignCode = Me._DesignCode.Code.ID
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
