' Handles one part of a joint-input form: it shows and hides geometry controls, steps through tab
' pages, and writes user input into the two components of _locPos.Geometry. Edits are parsed on
' Validating and stored in the main linear unit of _locMeasureUnit. Combo boxes are filled from
' enum values, UnitKindFilter and _DesignCode.Code, and setting their SelectedIndex fires the
' SelectedIndexChanged handlers that push the choice into the model. Concrete covering has an
' equal mode (one shared value) and an unequal mode (separate up/down values), tracked in _Comp1,
' _Comp2 and Geometry.IsConcreteCoveringEqual.
Imports BELNONIA.Interfaces
Imports BELNONIA.Project
Imports SellaVia

Partial Public Class frmInput
    Inherits System.Windows.Forms.Form
    Implements SellaVia.Data.IDataSelectedElementHandling, SellaVia.Common.IView

    ''' <summary>
    ''' Shows component 1's dimension edits and labels, component 2's dimension edits, and the unit
    ''' distance and length fields. The unit length edit is made visible but disabled, so it
    ''' displays a value without accepting input.
    ''' </summary>
    Public Sub SetComUnitJointModeVisibleAut()
        Me.GeoCo1HightNumEdit.Visible = True
        Me.GeoCo1LenNumEdit.Visible = True
        Me.GeoCo1WidthNumEdit.Visible = True

        Me.GeoCom1HightLabel.Visible = True
        Me.GeoCom1LenLabel.Visible = True
        Me.GeoCom1WidthLabel.Visible = True

        Me.GeoCo2LenNumEdit.Visible = True
        Me.GeoCo2WidthNumEdit.Visible = True
        Me.GeoCom2HightNumEdit.Visible = True

        Me.GeoUniDisXIndexLabel.Visible = True
        Me.GeoUniDisXNumEdit.Visible = True
        Me.GeoUniDisYIndexLabel.Visible = True
        Me.GeoUniDisYNumEdit.Visible = True
        Me.GeoUniLenIndexLabel.Visible = True
        Me.GeoUniLenNumEdit.Visible = True
        Me.GeoUniLenNumEdit.Enabled = False

    End Sub
#Region "Phase 2 joint: General information"

#Region "General definitions"
    ''' <summary>
    ''' CheckedChanged fires both when a radio button is checked and when it is unchecked, so each
    ''' handler writes the mode only on its own check. This keeps the button losing its check from
    ''' overwriting the mode the other button just set.
    ''' </summary>
    Private Sub GeoUnitCalcModeManButton_CheckedChanged(sender As Object, e As System.EventArgs) Handles GeoUnitCalcModeManButton.CheckedChanged
        If Me.GeoUnitCalcModeManButton.Checked = True Then _locPos.GeneralStatements.UnitJointCalcMode = BELNONIA.Project.GeneralStatements.UnitJointCalcType.manual

    End Sub
    ''' <summary>
    ''' Mirror of the manual handler: it sets automatic mode only when this button becomes checked.
    ''' </summary>
    Private Sub GeoUnitCalcModAutoButton_CheckedChanged(sender As Object, e As System.EventArgs) Handles GeoUnitCalcModAutoButton.CheckedChanged
        If Me.GeoUnitCalcModAutoButton.Checked = True Then _locPos.GeneralStatements.UnitJointCalcMode = BELNONIA.Project.GeneralStatements.UnitJointCalcType.automatic
    End Sub
#End Region


#Region "Construction Units"
#Region "General functions - User Interface and logic"


    ''' <summary>
    ''' Each navigation button finds the TabControl that hosts its page through Parent and moves one
    ''' tab. The bounds check keeps SelectedIndex within 0..TabCount-1, so Back on the first tab
    ''' does nothing.
    ''' </summary>
    Private Sub OptionBackButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptionBackButton.Click
        Dim tab As TabControl = tp_options.Parent
        If tab.SelectedIndex > 0 Then
            tab.SelectedIndex -= 1
        End If
    End Sub
    Private Sub GeometryBackButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GeometryBackButton.Click
        Dim tab As TabControl = tp_loads.Parent
        If tab.SelectedIndex > 0 Then
            tab.SelectedIndex -= 1
        End If
    End Sub

    ''' <summary>
    ''' This handler is wired to GeometryContinueButton and moves forward in the TabControl holding
    ''' tp_loads. With 5 tabs and index 4 selected, 4 &lt; 4 is false, so Forward on the last tab
    ''' leaves the selection unchanged.
    ''' </summary>
    Private Sub LoadsForwardButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeometryContinueButton.Click
        Dim ctb As TabControl = tp_loads.Parent
        If ctb.SelectedIndex < (ctb.TabCount - 1) Then
            ctb.SelectedIndex += 1
        End If
    End Sub

    Private Sub GeometryForwardButton_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeometryForwardButton.Click
        Dim ctb As TabControl = tp_geometry.Parent
        If ctb.SelectedIndex < (ctb.TabCount - 1) Then
            ctb.SelectedIndex += 1
        End If
    End Sub


    ''' <summary>
    ''' Same back step as the other Back buttons, using the control that hosts tp_geometry.
    ''' </summary>
    Private Sub GeometriesBackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeometriesBackButton.Click
        Dim ctb As TabControl = tp_geometry.Parent
        If ctb.SelectedIndex > 0 Then
            ctb.SelectedIndex -= 1
        End If
    End Sub

    Private Sub GenerallyForwardButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GenerallyForwardButton.Click
        Dim ctb As TabControl = tp_general.Parent
        If ctb.SelectedIndex < (ctb.TabCount - 1) Then
            ctb.SelectedIndex += 1
        End If
    End Sub
#End Region

#Region "Phase 6"
#Region "General functions - User Interface and logic"

    ''' <summary>
    ''' Reinforcement-page navigation follows the same bounded one-step pattern on the TabControl
    ''' hosting tp_armouring.
    ''' </summary>
    Private Sub ReinforcementBackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReinforcementBackButton.Click
        Dim ctb As TabControl = tp_armouring.Parent
        If ctb.SelectedIndex > 0 Then
            ctb.SelectedIndex -= 1
        End If
    End Sub

    Private Sub btn_ReinfContinue_Click(sender As System.Object, e As System.EventArgs) Handles btn_ReinfContinue.Click
        Dim ctb As TabControl = tp_armouring.Parent
        If ctb.SelectedIndex < (ctb.TabCount - 1) Then
            ctb.SelectedIndex += 1
        End If
    End Sub
#End Region
#End Region
#End Region

#Region "Phase 2 joint: join concrete component 1"
    ''' <summary>
    ''' Validating handlers convert the edit text with CDbl, which uses the current culture, and
    ''' assign it through the unit-indexed property in the main linear unit. A parse failure or an
    ''' exception from the setter is shown on the control via ErrorProvider1, and e.Cancel keeps
    ''' focus in the edit. As a result the model only receives values that converted and were
    ''' accepted.
    ''' </summary>
    Private Sub GeoCo1LenNumEdit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GeoCo1LenNumEdit.Validating
        Try
            _locPos.Geometry.Component1.len(_locMeasureUnit.MainLinearUnit) = CDbl(GeoCo1LenNumEdit.Text)
        Catch ex As System.Exception
            Me.ErrorProvider1.SetError(sender, ex.Message)
            e.Cancel = True
        End Try
    End Sub
    Private Sub GeoCo1WidthNumEdit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GeoCo1WidthNumEdit.Validating
        Try
            _locPos.Geometry.Component1.Width(_locMeasureUnit.MainLinearUnit) = CDbl(GeoCo1WidthNumEdit.Text)
        Catch ex As System.Exception
            Me.ErrorProvider1.SetError(sender, ex.Message)
            e.Cancel = True
        End Try
    End Sub

    Private Sub GeoCo1HightNumEdit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GeoCo1HightNumEdit.Validating
        Try
            _locPos.Geometry.Component1.Hight(_locMeasureUnit.MainLinearUnit) = CDbl(GeoCo1HightNumEdit.Text)
        Catch ex As System.Exception
            Me.ErrorProvider1.SetError(sender, ex.Message)
            e.Cancel = True
        End Try
    End Sub

    Private Sub GeoCo1CoCoUpNumEdit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GeoCo1CoCoUpNumEdit.Validating
        Try
            _locPos.Geometry.Component1.ConcreteCoveringUp(_locMeasureUnit.MainLinearUnit) = CDbl(GeoCo1CoCoUpNumEdit.Text)
        Catch ex As System.Exception
            Me.ErrorProvider1.SetError(sender, ex.Message)
            e.Cancel = True
        End Try
    End Sub

    Private Sub GeoCo1CoCoDownNumEdit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GeoCo1CoCoDownNumEdit.Validating
        Try
            _locPos.Geometry.Component1.ConcreteCoveringDown(_locMeasureUnit.MainLinearUnit) = CDbl(GeoCo1CoCoDownNumEdit.Text)
        Catch ex As System.Exception
            Me.ErrorProvider1.SetError(sender, ex.Message)
            e.Cancel = True
        End Try
    End Sub


    ''' <summary>
    ''' The items are the design code's Concrete objects added by FillConcreteComboBox, so the
    ''' selected item is stored as the component's concrete class directly.
    ''' </summary>
    Private Sub GeoCo1ConClassComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GeoCo1ConClassComboBox.SelectedIndexChanged
        _locPos.Geometry.Component1.ConcreteClass = DirectCast(GeoCo1ConClassComboBox.SelectedItem, Concrete)
    End Sub

    Private Sub GeoCom1UnitKindComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GeoCom1UnitKindComboBox.SelectedIndexChanged
        ' Runs only when real sender and event args are passed. The kind is written, and component
        ' 2's list rebuilt, only when the selection differs from the stored kind, which avoids a
        ' refill when the same kind is reselected. The dimension edits are refreshed on every
        ' pass.
        If (Not sender Is Nothing AndAlso Not e Is Nothing) Then
            ' The item's Value holds a UnitKind (see the fill method), so both sides are compared
            ' as Integer values.
            If CInt(_locPos.Geometry.Component1.ConstrUnitKind) <> CInt(DirectCast(GeoCom1UnitKindComboBox.SelectedItem, SellaVia.ValueListItem).Value) Then
                _locPos.Geometry.Component1.ConstrUnitKind = CType(CInt(DirectCast(GeoCom1UnitKindComboBox.SelectedItem, SellaVia.ValueListItem).Value), BELNONIA.Interfaces.UnitKind)
                ' Component 2's choices come from UnitKindFilter, so its list is rebuilt after
                ' component 1's kind changes.
                Call FillGeoCom2UnitKindComboBox()

            End If
            ' Dimensions are read back from the model and formatted with the format string of the
            ' main linear unit. The edits therefore show whatever the model holds after the kind
            ' assignment.
            GeoCo1LenNumEdit.Text = _locPos.Geometry.Component1.len(_locMeasureUnit.MainLinearUnit).ToString(_locMeasureUnit.Format(_locMeasureUnit.MainLinearUnit))
            GeoCo1WidthNumEdit.Text = _locPos.Geometry.Component1.Width(_locMeasureUnit.MainLinearUnit).ToString(_locMeasureUnit.Format(_locMeasureUnit.MainLinearUnit))
            GeoCo1HightNumEdit.Text = _locPos.Geometry.Component1.Hight(_locMeasureUnit.MainLinearUnit).ToString(_locMeasureUnit.Format(_locMeasureUnit.MainLinearUnit))
            CheckUnitJointMode()
        End If
    End Sub
    ''' <summary>
    ''' Lists every UnitKind except Free and selects the component's current kind.
    ''' </summary>
    Private Sub FillGeoCom1UnitKindComboBox()
        Dim myItem As SellaVia.ValueListItem
        GeoCom1UnitKindComboBox.Items.Clear()
        Dim myFound As Boolean = False
        Dim myFoundAt As Integer = 0
        Dim myIndex As Integer
        With GeoCom1UnitKindComboBox
            ' Enum.GetValues returns the kinds in ascending numeric order. Because myIndex starts
            ' at the Integer default 0 and only advances for added items, a stored kind that is
            ' the second non-Free value gets myFoundAt = 1.
            For Each mycode As BELNONIA.Interfaces.UnitKind In System.Enum.GetValues(GetType(UnitKind))
                ' Free is skipped, so myIndex counts only added items and matches the
                ' item's position in the combo box.
                If mycode <> UnitKind.Free Then
                    myItem = New SellaVia.ValueListItem
                    ' Item text is the localized resource string whose key is the kind's
                    ' description attribute.
                    myItem.Text = My.Resources.ResourceManager.GetString(DescriptionAttribute.GetDescription(mycode))
                    myItem.Value = mycode
                    GeoCom1UnitKindComboBox.Items.Add(myItem)
                    If _locPos.Geometry.Component1.ConstrUnitKind = mycode Then
                        myFound = True
                        myFoundAt = myIndex
                    End If
                    myIndex += 1
                End If
            Next

            ' Setting SelectedIndex raises SelectedIndexChanged when the index changes, which runs
            ' the handler above. If the stored kind was not found, index 0 is selected and that
            ' handler then writes the first listed kind into component 1. The list must hold at
            ' least one non-Free kind, since index 0 is set unconditionally.
            If myFound = True Then
                GeoCom1UnitKindComboBox.SelectedIndex = myFoundAt
            Else
                GeoCom1UnitKindComboBox.SelectedIndex = 0
            End If
        End With
        ' The joint-mode check runs here even when the selection did not change and no handler
        ' fired.
        CheckUnitJointMode()
    End Sub
#End Region

#Region "Phase 2 joint: join concrete component 2"
    Private Sub GeoCo2LenNumEdit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GeoCo2LenNumEdit.Validating
        Try
            _locPos.Geometry.Component2.len(_locMeasureUnit.MainLinearUnit) = CDbl(GeoCo2LenNumEdit.Text)
        Catch ex As System.Exception
            Me.ErrorProvider1.SetError(sender, ex.Message)
            e.Cancel = True
        End Try
    End Sub

    Private Sub GeoCo2WidthNumEdit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GeoCo2WidthNumEdit.Validating
        Try
            _locPos.Geometry.Component2.Width(_locMeasureUnit.MainLinearUnit) = CDbl(GeoCo2WidthNumEdit.Text)
        Catch ex As System.Exception
            Me.ErrorProvider1.SetError(sender, ex.Message)
            e.Cancel = True
        End Try
    End Sub

    Private Sub GeoCom2HightNumEdit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GeoCom2HightNumEdit.Validating
        Try
            _locPos.Geometry.Component2.Hight(_locMeasureUnit.MainLinearUnit) = CDbl(GeoCom2HightNumEdit.Text)
        Catch ex As System.Exception
            Me.ErrorProvider1.SetError(sender, ex.Message)
            e.Cancel = True
        End Try
    End Sub

    Private Sub GeoCo2CoCoUpNumEdit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GeoCo2CoCoUpNumEdit.Validating
        Try
            _locPos.Geometry.Component2.ConcreteCoveringUp(_locMeasureUnit.MainLinearUnit) = CDbl(GeoCo2CoCoUpNumEdit.Text)
        Catch ex As System.Exception
            Me.ErrorProvider1.SetError(sender, ex.Message)
            e.Cancel = True
        End Try
    End Sub

    Private Sub GeoCo2CoCoDownNumEdit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GeoCo2CoCoDownNumEdit.Validating
        Try
            _locPos.Geometry.Component2.ConcreteCoveringDown(_locMeasureUnit.MainLinearUnit) = CDbl(GeoCo2CoCoDownNumEdit.Text)
        Catch ex As System.Exception
            Me.ErrorProvider1.SetError(sender, ex.Message)
            e.Cancel = True
        End Try
    End Sub

    Private Sub GeoCo2CoClassComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GeoCo2CoClassComboBox.SelectedIndexChanged
        _locPos.Geometry.Component2.ConcreteClass = DirectCast(GeoCo2CoClassComboBox.SelectedItem, Concrete)
    End Sub


    ''' <summary>
    ''' Same flow as component 1's handler, except that a changed kind does not trigger any list
    ''' refill.
    ''' </summary>
    Private Sub GeoCom2UnitKindComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GeoCom2UnitKindComboBox.SelectedIndexChanged
        If (Not sender Is Nothing AndAlso Not e Is Nothing) Then
            If CInt(_locPos.Geometry.Component2.ConstrUnitKind) <> CInt(DirectCast(GeoCom2UnitKindComboBox.SelectedItem, SellaVia.ValueListItem).Value) Then
                _locPos.Geometry.Component2.ConstrUnitKind = CType(CInt(DirectCast(GeoCom2UnitKindComboBox.SelectedItem, SellaVia.ValueListItem).Value), BELNONIA.Interfaces.UnitKind)
            End If

            GeoCo2LenNumEdit.Text = _locPos.Geometry.Component2.len(_locMeasureUnit.MainLinearUnit).ToString(_locMeasureUnit.Format(_locMeasureUnit.MainLinearUnit))
            GeoCo2WidthNumEdit.Text = _locPos.Geometry.Component2.Width(_locMeasureUnit.MainLinearUnit).ToString(_locMeasureUnit.Format(_locMeasureUnit.MainLinearUnit))
            GeoCom2HightNumEdit.Text = _locPos.Geometry.Component2.Hight(_locMeasureUnit.MainLinearUnit).ToString(_locMeasureUnit.Format(_locMeasureUnit.MainLinearUnit))
            CheckUnitJointMode()
        End If
    End Sub

    ''' <summary>
    ''' Builds component 2's list from UnitKindFilter.GetInstance().GetList instead of all enum
    ''' values, again skipping Free. The index therefore counts only added items.
    ''' </summary>
    Private Sub FillGeoCom2UnitKindComboBox()
        Dim myItem As SellaVia.ValueListItem
        GeoCom2UnitKindComboBox.Items.Clear()
        Dim myFound As Boolean = False
        Dim myFoundAt As Integer = 0
        Dim myIndex As Integer
        Dim unitKindListHandler As UnitKindFilter = UnitKindFilter.GetInstance()
        With GeoCom2UnitKindComboBox
            For Each mycode As BELNONIA.Interfaces.UnitKind In unitKindListHandler.GetList
                If mycode <> UnitKind.Free Then
                    myItem = New SellaVia.ValueListItem
                    myItem.Text = My.Resources.ResourceManager.GetString(DescriptionAttribute.GetDescription(mycode))
                    myItem.Value = mycode
                    GeoCom2UnitKindComboBox.Items.Add(myItem)
                    If _locPos.Geometry.Component2.ConstrUnitKind = mycode Then
                        myFound = True
                        myFoundAt = myIndex
                    End If
                    myIndex += 1
                End If
            Next

            ' The index is assigned only when it differs from the current one. When it is
            ' assigned, the handler writes the listed kind into component 2 only if it differs
            ' from the stored kind. A stored kind missing from the filtered list is replaced by
            ' the first listed kind through the same handler.
            If myFound = True Then
                If GeoCom2UnitKindComboBox.SelectedIndex = myFoundAt Then
                Else
                    GeoCom2UnitKindComboBox.SelectedIndex = myFoundAt
                End If
            Else
                GeoCom2UnitKindComboBox.SelectedIndex = 0
            End If
        End With
        CheckUnitJointMode()
    End Sub
#End Region
#Region "Phase 2 Friendlies ckeck"

    ''' <summary>
    ''' In equal mode this single edit supplies the covering for both components. Component 2 is
    ''' written first, so if its setter throws, component 1 keeps its old value and the error is
    ''' shown on this edit.
    ''' </summary>
    Private Sub GeoCo2CoCoNumEdit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GeoCo2CoCoNumEdit.Validating
        Try
            Dim myvalue As Double = CDbl(GeoCo2CoCoNumEdit.Text)
            _locPos.Geometry.Component2.ConcreteCovering(_locMeasureUnit.MainLinearUnit) = myvalue
            _locPos.Geometry.Component1.ConcreteCovering(_locMeasureUnit.MainLinearUnit) = myvalue
        Catch ex As System.Exception
            Me.ErrorProvider1.SetError(sender, ex.Message)
            e.Cancel = True
        End Try
    End Sub

    ''' <summary>
    ''' Exactly one of the two branches runs. Each branch switches the edit states, then recomputes
    ''' and displays the coverings, and finally records the mode in the model. The model flag is
    ''' only set when _locPos and its Geometry exist, while the Show methods rely on _Comp1 instead.
    ''' </summary>
    Private Sub ckbx_ConcretCovEqual_CheckedChanged(sender As Object, e As System.EventArgs) Handles ckbx_ConcretCovEqual.CheckedChanged
        If Not ckbx_ConcretCovEqual.Checked Then
            EnableCoCoInput()
            ShowUnequalCoCo()
            If Not _locPos Is Nothing AndAlso Not _locPos.Geometry Is Nothing Then
                _locPos.Geometry.IsConcreteCoveringEqual = False
            End If
        End If
        If ckbx_ConcretCovEqual.Checked Then
            DisableCoCoInput()
            ShowEqualCoCo()
            If Not _locPos Is Nothing AndAlso Not _locPos.Geometry Is Nothing Then
                _locPos.Geometry.IsConcreteCoveringEqual = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' In unequal mode the four up/down edits accept input and the single shared edit is hidden.
    ''' DisableCoCoInput does the reverse, leaving the four edits visible but disabled so they
    ''' display the shared value.
    ''' </summary>
    Private Sub EnableCoCoInput()
        GeoCo1CoCoDownNumEdit.Enabled = True
        GeoCo1CoCoUpNumEdit.Enabled = True
        GeoCo2CoCoUpNumEdit.Enabled = True
        GeoCo2CoCoDownNumEdit.Enabled = True
        GeoCo2CoCoNumEdit.Visible = False
    End Sub
    Private Sub DisableCoCoInput()
        GeoCo1CoCoDownNumEdit.Enabled = False
        GeoCo1CoCoUpNumEdit.Enabled = False
        GeoCo2CoCoUpNumEdit.Enabled = False
        GeoCo2CoCoDownNumEdit.Enabled = False

        GeoCo2CoCoNumEdit.Visible = True
    End Sub

    ''' <summary>
    ''' Uses component 1's general ConcreteCovering as the shared value and overwrites up and down
    ''' on both components with it. For example, a covering of 30 makes all four up/down values 30,
    ''' and all five edits then show 30. _Comp2 must be set whenever _Comp1 is.
    ''' </summary>
    Private Sub ShowEqualCoCo()
        If Not _Comp1 Is Nothing Then
            Dim myCoCo As Double = _Comp1.ConcreteCovering(_locMeasureUnit.MainLinearUnit)
            _Comp1.ConcreteCoveringUp(_locMeasureUnit.MainLinearUnit) = myCoCo
            _Comp1.ConcreteCoveringDown(_locMeasureUnit.MainLinearUnit) = myCoCo
            _Comp2.ConcreteCoveringUp(_locMeasureUnit.MainLinearUnit) = myCoCo
            _Comp2.ConcreteCoveringDown(_locMeasureUnit.MainLinearUnit) = myCoCo
            GeoCo1CoCoUpNumEdit.Text = _Comp1.ConcreteCovering(_locMeasureUnit.MainLinearUnit).ToString(_locMeasureUnit.Format(_locMeasureUnit.MainLinearUnit))
            GeoCo1CoCoDownNumEdit.Text = _Comp1.ConcreteCovering(_locMeasureUnit.MainLinearUnit).ToString(_locMeasureUnit.Format(_locMeasureUnit.MainLinearUnit))
            GeoCo2CoCoUpNumEdit.Text = _Comp1.ConcreteCovering(_locMeasureUnit.MainLinearUnit).ToString(_locMeasureUnit.Format(_locMeasureUnit.MainLinearUnit))
            GeoCo2CoCoDownNumEdit.Text = _Comp1.ConcreteCovering(_locMeasureUnit.MainLinearUnit).ToString(_locMeasureUnit.Format(_locMeasureUnit.MainLinearUnit))

            GeoCo2CoCoNumEdit.Text = _Comp1.ConcreteCovering(_locMeasureUnit.MainLinearUnit).ToString(_locMeasureUnit.Format(_locMeasureUnit.MainLinearUnit))
        End If
    End Sub
    ''' <summary>
    ''' Sets both components' general covering to the smallest of the four up/down values. With
    ''' component 1 at up 25/down 35 and component 2 at up 40/down 30, the minima are 25 and 30, so
    ''' both get 25. The edits then show each component's own up/down values, which stay unchanged.
    ''' </summary>
    Private Sub ShowUnequalCoCo()
        If Not _Comp1 Is Nothing Then
            Dim CoCoComp1 As Double = Math.Min(_Comp1.ConcreteCoveringUp(_locMeasureUnit.MainLinearUnit), _Comp1.ConcreteCoveringDown(_locMeasureUnit.MainLinearUnit))
            Dim CoCoComp2 As Double = Math.Min(_Comp2.ConcreteCoveringUp(_locMeasureUnit.MainLinearUnit), _Comp2.ConcreteCoveringDown(_locMeasureUnit.MainLinearUnit))
            Dim myCoCo As Double = Math.Min(CoCoComp1, CoCoComp2)
            _Comp1.ConcreteCovering(_locMeasureUnit.MainLinearUnit) = myCoCo
            _Comp2.ConcreteCovering(_locMeasureUnit.MainLinearUnit) = myCoCo

            GeoCo1CoCoUpNumEdit.Text = _Comp1.ConcreteCoveringUp(_locMeasureUnit.MainLinearUnit).ToString(_locMeasureUnit.Format(_locMeasureUnit.MainLinearUnit))
            GeoCo1CoCoDownNumEdit.Text = _Comp1.ConcreteCoveringDown(_locMeasureUnit.MainLinearUnit).ToString(_locMeasureUnit.Format(_locMeasureUnit.MainLinearUnit))
            GeoCo2CoCoUpNumEdit.Text = _Comp2.ConcreteCoveringUp(_locMeasureUnit.MainLinearUnit).ToString(_locMeasureUnit.Format(_locMeasureUnit.MainLinearUnit))
            GeoCo2CoCoDownNumEdit.Text = _Comp2.ConcreteCoveringDown(_locMeasureUnit.MainLinearUnit).ToString(_locMeasureUnit.Format(_locMeasureUnit.MainLinearUnit))
        End If
    End Sub

#End Region
    ''' <summary>
    ''' Fills both concrete combo boxes in one loop: pass 1 handles component 1 and pass 2 handles
    ''' component 2. Every concrete of the design code is added in order, so a list index equals the
    ''' index into .Concrete.
    ''' </summary>
    Private Sub FillConcreteComboBox()
        Dim myComboBox As ComboBox
        Dim myComp As BELNONIA.Project.Component
        Dim myfound As Boolean = False
        With _DesignCode.Code
            For i As Integer = 1 To 2
                If i = 1 Then
                    myComboBox = GeoCo1ConClassComboBox
                    myComp = _locPos.Geometry.Component1
                Else
                    myComboBox = GeoCo2CoClassComboBox
                    myComp = _locPos.Geometry.Component2
                End If
                myComboBox.Items.Clear()
                ' Reset for each component, so a match found for component 1 does not suppress the
                ' fallback for component 2.
                myfound = False
                For q = 0 To .Concrete.Count - 1
                    myComboBox.Items.Add(.Concrete(q))
                Next
                ' The match is made by Name rather than by reference, and the first concrete with
                ' that name wins. If the component has no class or the name is not listed, index 0
                ' is selected. The design code must hold at least one concrete for that to
                ' succeed, and the change handler then stores that concrete on the component.
                If Not myComp.ConcreteClass Is Nothing Then
                    For q As Integer = 0 To .Concrete.Count - 1
                        If .Concrete(q).Name = myComp.ConcreteClass.Name Then 'secondcomponent could be different
                            myComboBox.SelectedIndex = q
                            myfound = True
                            Exit For
                        End If
                    Next
                End If
                If myfound = False Then
                    myComboBox.SelectedIndex = 0
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Passes 1-3 cover component 1's ASX1, ASY and ASX2 slots, and passes 4-6 cover the same slots
    ''' on component 2. A stored position is read only when the component's list has at least as
    ''' many entries as the slot's ordinal within that component. For example, pass 5 uses i - 3 =
    ''' 2, so component 2 needs two or more positions before ASY is looked up.
    ''' </summary>
    Private Sub ArmouringComboBoxSetting()
        Dim rX1NumberOfBarComboBox As ComboBox
        Dim rX1DiameterComboBox As ComboBox
        Dim dbGeoReinf As BELNONIA.Project.ReinforcementPosition = Nothing

        Dim comp1ReinforcementPosList As UserReinforcementPosList = _locPos.Geometry.Component1.Armouring
        Dim comp2ReinforcementPosList As UserReinforcementPosList = _locPos.Geometry.Component2.Armouring

        Dim comp1ReinforcementPosListCount As Integer = comp1ReinforcementPosList.Count
        Dim comp2ReinforcementPosListCount As Integer = comp2ReinforcementPosList.Count

        Dim doc As BELNONIA.Project.DesignCode = _DesignCode.Code
        For i As Integer = 1 To 6
            ' Cleared on every pass so a position found for one slot is never applied to the next
            ' slot's combo boxes.
            dbGeoReinf = Nothing
            Select Case i
                Case 1
                    rX1NumberOfBarComboBox = GeoBondReeinfCom1ASX1NbIComboBox1
                    rX1DiameterComboBox = GeoBondReeinfCom1ASX1DmComboBox
                    If comp1ReinforcementPosListCount >= i Then
                        dbGeoReinf = comp1ReinforcementPosList.GetReinforcementPosition("ASX1")
                    End If
                Case 2
                    rX1NumberOfBarComboBox = GeoBondReeinfCom1ASYNbIComboBox
                    rX1DiameterComboBox = GeoBondReeinfCom1ASYDmComboBox
                    If comp1ReinforcementPosListCount >= i Then
                        dbGeoReinf = comp1ReinforcementPosList.GetReinforcementPosition("ASY")
                    End If
                Case 3
                    rX1NumberOfBarComboBox = GeoBondReeinfCom1ASX2NbIComboBox
                    rX1DiameterComboBox = GeoBondReeinfCom1ASX2DmComboBox
                    If comp1ReinforcementPosListCount >= i Then
                        ' For country IDs PL, ITA, A and NL, the ASX2 slot gets a fresh position
                        ' with zero items instead of the stored one. Its bar-count combo therefore
                        ' reflects zero bars.
                        Select Case doc.ContryID
                            Case "PL", "ITA", "A", "NL"
                                dbGeoReinf = New BELNONIA.Project.ReinforcementPosition
                                dbGeoReinf.NumberOfItems = 0
                            Case Else
                                dbGeoReinf = comp1ReinforcementPosList.GetReinforcementPosition("ASX2")
                        End Select
                    End If
                Case 4
                    rX1NumberOfBarComboBox = GeoBondReeinfCom2ASX1NbIComboBox
                    rX1DiameterComboBox = GeoBondReeinfCom2ASX1DmComboBox
                    If comp2ReinforcementPosListCount >= (i - 3) Then
                        dbGeoReinf = comp2ReinforcementPosList.GetReinforcementPosition("ASX1")
                    End If
                Case 5
                    rX1NumberOfBarComboBox = GeoBondReeinfCom2ASYNbIComboBox
                    rX1DiameterComboBox = GeoBondReeinfCom2ASYDmComboBox
                    If comp2ReinforcementPosListCount >= (i - 3) Then
                        dbGeoReinf = comp2ReinforcementPosList.GetReinforcementPosition("ASY")
                    End If
                Case Else
                    rX1NumberOfBarComboBox = GeoBondReeinfCom2ASX2NbIComboBox
                    rX1DiameterComboBox = GeoBondReeinfCom2ASX2DmComboBox
                    If comp2ReinforcementPosListCount >= (i - 3) Then
                        Select Case doc.ContryID
                            Case "PL", "ITA", "A", "NL"
                                dbGeoReinf = New BELNONIA.Project.ReinforcementPosition
                                dbGeoReinf.NumberOfItems = 0
                            Case Else
                                dbGeoReinf = comp2ReinforcementPosList.GetReinforcementPosition("ASX2")
                        End Select
                    End If
            End Select

            ' Both combo boxes are filled on every pass, even when no position was obtained, so
            ' each slot always has its choices.
            FillArmouringComboBox(rX1NumberOfBarComboBox, rX1DiameterComboBox, doc)
            ' The stored count and diameter, and the checked state, are applied only when a
            ' position exists for this slot. Otherwise the combo boxes keep whatever
            ' FillArmouringComboBox selected.
            If Not dbGeoReinf Is Nothing Then
                setUserdefinedReinforcementBarCount(dbGeoReinf, rX1NumberOfBarComboBox)
                setUserdefinedReinforcementDiameter(dbGeoReinf, doc, rX1DiameterComboBox)
                SetUserReinforcementChecked()
            End If
        Next
    End Sub

#End Region

End Class
