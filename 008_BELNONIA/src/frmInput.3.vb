' Drives an input form for a position made of two components joined by a unit joint. When the form
' loads, it hosts an options panel, lists the available design codes and fills its combo boxes.
' When the model changes, it copies the new values into the controls, and it writes validated
' edits back to the model. ModelPropertyChanged splits a pipe-separated property name and handles
' each key in turn; an "IModel" key rebinds _locPos, _Comp1 and _Comp2 and calls
' RestoreFormValues, which relies on DesignCodeChanged, CheckUnitJointMode and the reinforcement
' combo setup. The receive button copies the selected calculation result into the position, sets
' its status, and adds or replaces it in the structure data by position text.
Imports System.ComponentModel
Imports BELNONIA.Interfaces
Imports BELNONIA.Project
Imports SellaVia.Common
Imports SellaVia.Data
Imports SellaVia.Globalization
Imports SellaVia.Measurement
Imports SellaVia.SoftReg
Imports SellaVia.SoftReg.Auto
Imports SellaVia.Windows
Imports BELNONIA.My.Resources
Imports SellaVia
Imports BELNONIA.Guards

Partial Public Class frmInput
    Inherits System.Windows.Forms.Form
    Implements IDataSelectedElementHandling, IView

#Region " Methods "

#Region " Form element events "
    ''' <summary>
    ''' Load sequence: set the calculate buttons, host the options panel, reset error markers, fill
    ''' and select the design codes, then fill the remaining combo boxes.
    ''' </summary>
    Private Sub frmInput_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim locFrm As frmOptions
        Dim pnlOptions As Panel

        ' The main calculate button follows the main options, while btn_calculateDef is always
        ' hidden and disabled here.
        btn_calculate.Visible = _sMainoptions.ShowCalcButton 'Main-Option einblenden
        btn_calculateDef.Visible = False
        btn_calculateDef.Enabled = False

        ' The options form is never shown itself; only its DockPanel is re-parented into
        ' gBx_Options. The Disposed handler ties the form's lifetime to that panel, so disposing
        ' the panel also disposes the form.
        locFrm = New frmOptions
        pnlOptions = locFrm.DockPanel
        pnlOptions.Parent = gBx_Options
        pnlOptions.Location = New Point(3, 10)
        AddHandler pnlOptions.Disposed, Sub(s As Object, ev As EventArgs) locFrm.Dispose()

        'Setting all Input-Field to Default
        SetClearErrorProvider(Me)

        'checks which DesignCodes are available and
        'adds it to the DesignCodeComboBox
        _DesignCode = DirectCast(BELNONIA.Project.ApplicationServices.GetInstance.GetService(GetType(IDesignCodeService)), IDesignCodeService)
        ' designCodeIndex stays 0 if no available code has the active code's country, so the first
        ' entry is selected in that case.
        Dim designCodeIndex As Integer
        For i As Integer = 0 To _DesignCode.AvailableCodes.Count - 1
            ' Picks the image-list index for each country ID. Unlisted IDs keep index 0, the same
            ' icon as "D".
            Dim iconIndex As Integer = 0
            Select Case _DesignCode.AvailableCodes.Item(i).ContryID
                Case "D"
                    iconIndex = 0
                Case "NL"
                    iconIndex = 1
                Case "PL"
                    iconIndex = 2
                Case "CZ"
                    iconIndex = 3
                Case "A"
                    iconIndex = 4
                Case "CH"
                    iconIndex = 5
                Case "GB"
                    iconIndex = 6
                Case "S"
                    iconIndex = 7
                Case "B"
                    iconIndex = 8
                Case "ITA"
                    iconIndex = 9
            End Select
            ' Items are added in AvailableCodes order, so combo index i stands for AvailableCodes
            ' item i; DesignCodeChanged depends on this match.
            DirectCast(DesignCodeComboBox, ComboBox).Items.Add(New ImageComboItem(
                _DesignCode.AvailableCodes.Item(i).ToString(), iconIndex, _DesignCode.AvailableCodes.Item(i).ID))
            ' Matches by country ID rather than code ID, so if two codes share a country, the
            ' later one's index wins.
            If _DesignCode.AvailableCodes.Item(i).ContryID = _DesignCode.Code.ContryID Then designCodeIndex = i
        Next
        _ViewContr.Model = _locPos

        'Select the active DesignCode in the ComboBox of Form(BELNONIA.vb)
        If DirectCast(DesignCodeComboBox, ComboBox).Items.Count > 0 Then
            ' Setting SelectedIndex on an empty item list would throw, so the selection is skipped
            ' when no code is available.
            DirectCast(DesignCodeComboBox, ComboBox).SelectedIndex = designCodeIndex
        End If

        FillGeoUnitJointWidthComboBox()
        FillFireResistanceComboBox()
        FillGeoCom1UnitKindComboBox()
        FillGeoCom2UnitKindComboBox()
    End Sub

    ''' <summary>
    '''     Observer-Pattern. Update with changed Model-Data
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub ModelPropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs) _
Implements IView.ModelPropertyChanged
        ' e.PropertyName may carry several keys, for example
        ' "UnitJoint.Length|Component.ConcreteCovering", which updates the joint length box and
        ' then the covering display, in that order. Keys with no matching case are ignored.
        Dim locArray As String()

        locArray = e.PropertyName.Split("|"c)
        For i As Integer = 0 To locArray.Length - 1
            Select Case locArray(i)
                Case "IModel"
                    ' "IModel" means the whole model was replaced. The fields are rebound before
                    ' RestoreFormValues, because every later step reads _locPos, _Comp1 or _Comp2.
                    _locPos = CType(_ViewContr.Model, BELNONIAPosition)
                    _Comp1 = _locPos.Geometry.Component1
                    _Comp2 = _locPos.Geometry.Component2

                    RestoreFormValues()
                ' A design code change also rebuilds both reinforcement combo setups, because
                ' their content follows the code.
                Case "GeneralStatements.DesignCode"
                    DesignCodeChanged()
                    ArmouringComboBoxSetting()
                    generalAmouringComboBoxSetting()

                Case "GeneralStatements.UnitJointCalcMode"
                    CheckUnitJointMode()

                Case "UnitJoint.Length"
                    ' The model length is formatted in the main linear unit with that unit's
                    ' format, and the box is written only when this text differs from what is
                    ' shown.
                    If Not CStr(GeoUniLenNumEdit.Text) = CStr(_locPos.Geometry.UnitJoint.Length(_locMeasureUnit.MainLinearUnit).ToString(_locMeasureUnit.Format(_locMeasureUnit.MainLinearUnit))) Then _
                           GeoUniLenNumEdit.Text = CStr(_locPos.Geometry.UnitJoint.Length(_locMeasureUnit.MainLinearUnit).ToString(_locMeasureUnit.Format(_locMeasureUnit.MainLinearUnit)))

                Case "UnitJoint.JointDisalignmentX"
                    If Not CStr(GeoUniDisXNumEdit.Text) = CStr(_locPos.Geometry.UnitJoint.JointDisalignmentX(_locMeasureUnit.MainLinearUnit).ToString(_locMeasureUnit.Format(_locMeasureUnit.MainLinearUnit))) Then _
                        GeoUniDisXNumEdit.Text = CStr(_locPos.Geometry.UnitJoint.JointDisalignmentX(_locMeasureUnit.MainLinearUnit).ToString(_locMeasureUnit.Format(_locMeasureUnit.MainLinearUnit)))

                Case "Component.ConcreteCovering"
                    ' The model's equal-covering flag decides which of the two covering displays
                    ' is refreshed.
                    If _locPos.Geometry.IsConcreteCoveringEqual Then
                        ShowEqualCoCo()
                    Else
                        ShowUnequalCoCo()
                    End If
                ' A component kind change can clear loads and show or hide the line-load controls.
                Case "Component.ConstrUnitKind"
                    PutComponentDependentData()
            End Select
        Next
    End Sub

    Private Sub PutComponentDependentData()
        ' Only the Component2 kind decides what happens to loads. Kinds not listed, such as
        ' WallSide, leave loads and line-load controls as they are.
        Select Case _locPos.Geometry.Component2.ConstrUnitKind
            Case UnitKind.Slab
                ' deleteLoads asks separately about line loads and point loads, so the user can
                ' keep either list.
                deleteLoads()
                enableLineLoads(True)
            Case UnitKind.WallFace
                deleteLoads()
                enableLineLoads(True)
            Case UnitKind.Support
                ' A support carries no line loads, so they are cleared without asking and their
                ' controls are hidden.
                deleteLineLoadsStrictly()
                enableLineLoads(False)
            Case UnitKind.JoistSide, UnitKind.Free
                deleteLoads()
                enableLineLoads(True)
        End Select
    End Sub
    ''' <summary>
    ''' Changes only the visibility of the line-load label, grid and buttons; the load list itself
    ''' is not touched.
    ''' </summary>
    Private Sub enableLineLoads(isVisible As Boolean)
        lbl_lineLoads.Visible = isVisible
        LoadLinDataGridView.Visible = isVisible
        LoadLinAddButton.Visible = isVisible
        LoadLinDeleteButton.Visible = isVisible
    End Sub
    ''' <summary>
    ''' Each list is cleared only when it exists, holds at least one load and the user answers Yes;
    ''' its table is refreshed right after clearing. The work place switches to "Loads" whenever
    ''' Loads exists, even if nothing is cleared.
    ''' </summary>
    Private Sub deleteLoads()
        If Not _locPos.Loads Is Nothing Then
            ' The work place is switched before either question, so the Loads view is active while
            ' the user decides.
            _WorkPlaceManage.WorkPlace = "Loads"
            If Not _locPos.Loads.LinearLoadList Is Nothing Then
                If _locPos.Loads.LinearLoadList.Count > 0 Then
                    If MessageBox.Show("Sollen die vorhandenen Linienlasten gelöscht werden?", "Bauteilart geändert!", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        _locPos.Loads.LinearLoadList.Clear()
                        RefreshLineLoadTable()
                    End If
                End If
            End If
            If Not _locPos.Loads.IndividualLoadList Is Nothing Then
                If _locPos.Loads.IndividualLoadList.Count > 0 Then
                    If MessageBox.Show("Sollen die vorhandenen Einzellasten gelöscht werden?", "Bauteilart geändert!", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        _locPos.Loads.IndividualLoadList.Clear()
                        RefreshPointLoadTable()
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Unlike deleteLoads, this clears the line loads without asking and leaves the individual
    ''' loads untouched.
    ''' </summary>
    Private Sub deleteLineLoadsStrictly()
        If Not _locPos.Loads Is Nothing Then
            _WorkPlaceManage.WorkPlace = "Loads"
            If Not _locPos.Loads.LinearLoadList Is Nothing Then
                If _locPos.Loads.LinearLoadList.Count > 0 Then
                    _locPos.Loads.LinearLoadList.Clear()
                    RefreshLineLoadTable()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Copies every model value into the controls in a fixed order: text fields, design code,
    ''' component 1, component 2, joint, load tables, calculation mode, reinforcement and covering.
    ''' </summary>
    Private Sub RestoreFormValues()
        PositionTextBox.Text = _locPos.Text
        CommentTextBox.Text = _locPos.Comment
        CountNumEdit.Value = _locPos.Count

        'DesignCode not Equal
        If _DesignCode.Code.ID <> _locPos.GeneralStatements.DesignCode Then
            'Set DesignCode 
            _DesignCode.SetCodeAsString(_locPos.GeneralStatements.DesignCode)
            ' When the service's code differs from the model's, the service is switched first, so
            ' DesignCodeChanged then syncs the combo and the concrete list to the model's code.
            DesignCodeChanged()
        End If
        'DesignCode equal
        If GeoCo1ConClassComboBox.Items.Count = 0 Then
            ' Also runs when the concrete class list is still empty, such as a first restore where
            ' the codes already match. When both conditions hold, DesignCodeChanged runs twice.
            DesignCodeChanged()
        End If

        GeoCo1LenNumEdit.Text = _locPos.Geometry.Component1.len(_locMeasureUnit.MainLinearUnit).ToString(
                                 _locMeasureUnit.Format(_locMeasureUnit.MainLinearUnit))
        GeoCo1WidthNumEdit.Text = CStr(_locPos.Geometry.Component1.Width(_locMeasureUnit.MainLinearUnit).ToString(
                                        _locMeasureUnit.Format(_locMeasureUnit.MainLinearUnit)))
        GeoCo1HightNumEdit.Text = CStr(_locPos.Geometry.Component1.Hight(_locMeasureUnit.MainLinearUnit).ToString(
                                        _locMeasureUnit.Format(_locMeasureUnit.MainLinearUnit)))
        GeoCo1ConClassComboBox.Text = _locPos.Geometry.Component1.ConcreteClass.Name
        ' Component1's kind value is used directly as the combo index, so the item order of
        ' GeoCom1UnitKindComboBox must match the UnitKind values.
        GeoCom1UnitKindComboBox.SelectedIndex = _locPos.Geometry.Component1.ConstrUnitKind

        ' Component2's kind list is refilled after Component1's kind is selected. Its selection
        ' below searches the items by value instead of using the kind as an index.
        FillGeoCom2UnitKindComboBox()

        GeoCo2LenNumEdit.Text = _locPos.Geometry.Component2.len(_locMeasureUnit.MainLinearUnit).ToString(
                                 _locMeasureUnit.Format(_locMeasureUnit.MainLinearUnit))
        GeoCo2WidthNumEdit.Text = CStr(_locPos.Geometry.Component2.Width(_locMeasureUnit.MainLinearUnit).ToString(
                                        _locMeasureUnit.Format(_locMeasureUnit.MainLinearUnit)))
        GeoCom2HightNumEdit.Text = CStr(_locPos.Geometry.Component2.Hight(_locMeasureUnit.MainLinearUnit).ToString(
                                        _locMeasureUnit.Format(_locMeasureUnit.MainLinearUnit)))
        GeoCo2CoClassComboBox.Text = _locPos.Geometry.Component2.ConcreteClass.Name

        ' Finds the item whose ValueListItem.Value equals the kind. If no item matches, the
        ' selection is whatever the refill left.
        For i As Integer = 0 To GeoCom2UnitKindComboBox.Items.Count - 1
            If CInt(DirectCast(GeoCom2UnitKindComboBox.Items(i), ValueListItem).Value) = _locPos.Geometry.Component2.ConstrUnitKind Then
                GeoCom2UnitKindComboBox.SelectedIndex = i
                Exit For
            End If
        Next

        GeoUniDisXNumEdit.Text = CStr(_locPos.Geometry.UnitJoint.JointDisalignmentX(_locMeasureUnit.MainLinearUnit).ToString(
                                       _locMeasureUnit.Format(_locMeasureUnit.MainLinearUnit)))
        GeoUniDisYNumEdit.Text = CStr(_locPos.Geometry.UnitJoint.JointDisalignmentY(_locMeasureUnit.MainLinearUnit).ToString(
                                       _locMeasureUnit.Format(_locMeasureUnit.MainLinearUnit)))
        ' The joint width combo is refilled here, between the disalignment boxes and the length
        ' box.
        FillGeoUnitJointWidthComboBox()
        GeoUniLenNumEdit.Text = CStr(_locPos.Geometry.UnitJoint.Length(_locMeasureUnit.MainLinearUnit).ToString(
            _locMeasureUnit.Format(_locMeasureUnit.MainLinearUnit)))
        ' The FireResistance value is used directly as the combo index.
        GeoUniFireResComboBox.SelectedIndex = _locPos.Geometry.UnitJoint.FireResistance

        'Tab Loads
        RefreshLineLoadTable()
        RefreshPointLoadTable()

        ' Selects the radio button for the calculation mode; a value other than manual or
        ' automatic checks neither button.
        Select Case _locPos.GeneralStatements.UnitJointCalcMode
            Case GeneralStatements.UnitJointCalcType.manual
                GeoUnitCalcModeManButton.Checked = True

            Case GeneralStatements.UnitJointCalcType.automatic
                GeoUnitCalcModAutoButton.Checked = True
        End Select
        ' Visibility and reinforcement setup run only after all values are in place, because they
        ' read the restored model.
        CheckUnitJointMode()
        ArmouringComboBoxSetting()
        generalAmouringComboBoxSetting()
        ckBx_generalReinfDiameter.Checked = _locPos.Geometry.UnitJoint.GeneralReinfChecked

        ' The checkbox follows the model. Equal covering disables the separate covering inputs,
        ' and unequal covering enables them; each then refreshes its display.
        ckbx_ConcretCovEqual.Checked = _locPos.Geometry.IsConcreteCoveringEqual
        If _locPos.Geometry.IsConcreteCoveringEqual Then
            'updates form
            DisableCoCoInput()
            ShowEqualCoCo()
        Else
            'updates form
            EnableCoCoInput()
            ShowUnequalCoCo()
        End If

    End Sub
    ''' <summary>
    ''' Changes the homeCountryRegio/DesignCode
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DesignCodeChanged()
        ' Finds the active code in AvailableCodes by ID and selects the same index in the combo,
        ' assigning only when that index is not already selected. If no ID matches, the combo is
        ' left unchanged.
        For i As Integer = 0 To _DesignCode.AvailableCodes.Count - 1
            If _DesignCode.Code.ID = _DesignCode.AvailableCodes.Item(i).ID Then
                If DirectCast(DesignCodeComboBox, ComboBox).SelectedIndex = i Then 'if the new Selected Index = old indexed Item
                    Exit For
                Else
                    DirectCast(DesignCodeComboBox, ComboBox).SelectedIndex = i
                    Exit For
                End If
            End If
        Next
        ' Writes the service's code ID back to the model so both agree, then refills the concrete
        ' classes and sets field visibility for that code.
        _locPos.GeneralStatements.DesignCode = _DesignCode.Code.ID
        FillConcreteComboBox()
        SetItemsVisibility()
    End Sub

    ''' <summary>
    ''' For country IDs "PL", "ITA", "A" and "NL", the second hanger row and the transverse
    ''' reinforcement row are hidden and the first row is labelled "Asx". Every other country shows
    ''' both rows and labels the first one "Asx1". DirectCast throws if the active code is not a
    ''' BELNONIA.Project.DesignCode.
    ''' </summary>
    Private Sub SetItemsVisibility()
        Select Case DirectCast(_DesignCode.Code, BELNONIA.Project.DesignCode).ContryID
            Case "PL", "ITA", "A", "NL"
                GeoBondReeinfCom1ASX2NbIComboBox.Visible = False
                GeoBondReeinfCom1ASX2DmComboBox.Visible = False
                GeoBondReeinfCom2ASX2NbIComboBox.Visible = False
                GeoBondReeinfCom2ASX2DmComboBox.Visible = False
                GeoBondReeinfCom1ASX2NbILabel.Visible = False
                GeoBondReeinfCom1ASX2DmImage.Visible = False
                GeoBondReeinfCom2ASX2NbILabel.Visible = False
                GeoBondReeinfCom2ASX2DmImage.Visible = False
                GeoBondReeinfCom1ASYDmComboBox.Visible = False
                GeoBondReeinfCom1ASYDmImage.Visible = False
                GeoBondReeinfCom1ASYNbIComboBox.Visible = False
                GeoBondReeinfCom1ASZNbILabel.Visible = False
                GeoBondReeinfCom2ASYDmComboBox.Visible = False
                GeoBondReeinfCom2ASYDmImage.Visible = False
                GeoBondReeinfCom2ASYNbIComboBox.Visible = False
                GeoBondReeinfCom2ASYNbILabel.Visible = False
                GeoBondReeinfASYLabel.Visible = False
                GeoBondReeinfASX2Label.Visible = False
                GeoBondReeinfASX1Label.Text = "Asx"

                GeoBondReeinforceASX2TopLabel.Visible = False
                GeoBondReeinforceASX1TopLabel.Text = My.Resources.HangerReinforcement
                GeoBondReeinforceASYTopLabel.Text = My.Resources.TransverseReinforcement
                GeoBondReeinforceASYTopLabel.Visible = False
            Case Else
                GeoBondReeinfCom1ASX2NbIComboBox.Visible = True
                GeoBondReeinfCom1ASX2DmComboBox.Visible = True
                GeoBondReeinfCom2ASX2NbIComboBox.Visible = True
                GeoBondReeinfCom2ASX2DmComboBox.Visible = True
                GeoBondReeinfCom1ASX2NbILabel.Visible = True
                GeoBondReeinfCom1ASX2DmImage.Visible = True
                GeoBondReeinfCom2ASX2NbILabel.Visible = True
                GeoBondReeinfCom2ASX2DmImage.Visible = True
                GeoBondReeinfCom1ASYDmComboBox.Visible = True
                GeoBondReeinfCom1ASYDmImage.Visible = True
                GeoBondReeinfCom1ASYNbIComboBox.Visible = True
                GeoBondReeinfCom1ASZNbILabel.Visible = True
                GeoBondReeinfCom2ASYDmComboBox.Visible = True
                GeoBondReeinfCom2ASYDmImage.Visible = True
                GeoBondReeinfCom2ASYNbIComboBox.Visible = True
                GeoBondReeinfCom2ASYNbILabel.Visible = True
                GeoBondReeinfASYLabel.Visible = True
                GeoBondReeinfASX2Label.Visible = False
                GeoBondReeinfASX2Label.Visible = True
                GeoBondReeinfASX1Label.Text = "Asx1"

                GeoBondReeinforceASX2TopLabel.Visible = True
                GeoBondReeinforceASX1TopLabel.Text = My.Resources.HangerReinforcementAsx1
                GeoBondReeinforceASYTopLabel.Text = My.Resources.TransverseReinforcementAsy
                GeoBondReeinforceASYTopLabel.Visible = True
        End Select
    End Sub

    Private Sub SetCurrentUnits()
    End Sub

    Private Sub locAppMeasureUnit_MeasureUnitChanged(ByVal sender As Object, ByVal e As EventArgs)
        SetCurrentUnits()
    End Sub

    ''' <summary>
    ''' Looks for an existing element with the same position text before accepting results. If none
    ''' exists, the position is added; otherwise the user is asked before the element is replaced.
    ''' Results are copied into _locPos even when the user declines.
    ''' </summary>
    Private Sub ReceivePositionButton_Click(sender As Object, e As EventArgs) Handles ReceivePositionButton.Click
        Dim locPos As StructureElement = CType(AppData, StructureData).CurrentComponentContains(PositionTextBox.Text)
        AcceptResults()
        If locPos Is Nothing Then
            CType(AppData, StructureData).AddElement(_locPos)
        Else
            If System.Windows.Forms.MessageBox.Show(My.Resources.Resources.ShouldThePositionBeOverwritten,
                                                    My.Resources.Resources.Note, MessageBoxButtons.YesNo,
                                                    MessageBoxIcon.Information) = DialogResult.Yes Then _
                 CType(AppData, StructureData).ReplaceElement(locPos, _locPos, True)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds ThrustThornList from the selected calculation result. The joint width is converted
    ''' to whole centimetres by CInt, which rounds halves to even: 12.5 cm becomes 12 and 13.5 cm
    ''' becomes 14.
    ''' </summary>
    Private Sub AcceptResults()
        Dim cntThornThrust As Integer
        Dim locWidth As Integer

        _locPos.Results.ThrustThornList.Clear()
        locWidth = CInt(_locPos.Geometry.UnitJoint.Width(Linear.cm))

        Dim billettIdentInstance As UnitJoint.FireResistanceType
        billettIdentInstance = _locPos.Geometry.UnitJoint.FireResistance

        Dim isPrimary As Boolean
        ' isPrimary is False only for fire resistance "ohne"; every other fire resistance value
        ' gives True.
        If billettIdentInstance = UnitJoint.FireResistanceType.ohne Then
            isPrimary = False
        Else
            isPrimary = True
        End If

        If Not _Calculation Is Nothing Then
            If Not _Calculation.ResultList Is Nothing Then
                ' Copies entries only when selectedIndex lies between 0 and Count - 1; for
                ' example, with three results, index 3 copies nothing.
                If (_Calculation.ResultList.Count > _Calculation.selectedIndex) And
                   (_Calculation.selectedIndex >= 0) Then
                    For cntThornThrust = 0 To _Calculation.ResultList(_Calculation.selectedIndex).CalcList().Count - 1
                        _locPos.Results.ThrustThornList.Add(
                            _Calculation.ResultList(_Calculation.selectedIndex).CalcList()(cntThornThrust), locWidth, isPrimary)
                    Next
                End If
                ' Runs even when no entries were copied, which gives NOTCALCULATED for the
                ' now-empty list. When _Calculation or its ResultList is Nothing, the status stays
                ' as it was.
                setPositionStatus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the status from the results. An empty list means NOTCALCULATED; otherwise a maximum
    ''' load degree below 1 certifies, so 0.98 gives CERTIFIED and 1.0 gives NOTCERTIFIED.
    ''' </summary>
    Private Sub setPositionStatus()
        If (_locPos.Results.ThrustThornList.Count = 0) Then
            _locPos.setStatus = PositionStatus.NOTCALCULATED
        Else
            If _locPos.Results.ThrustThornList.maxLoadDegree < 1 Then
                _locPos.setStatus = PositionStatus.CERTIFIED
            Else
                _locPos.setStatus = PositionStatus.NOTCERTIFIED
            End If
        End If
    End Sub

    ''' <summary>
    ''' The position text is copied to the model without any check once the box has validated.
    ''' </summary>
    Private Sub PositionTextBox_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles PositionTextBox.Validated
        _locPos.Text = PositionTextBox.Text
    End Sub

    Private Sub CommentTextBox_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles CommentTextBox.Validated
        _locPos.Comment = CommentTextBox.Text
    End Sub

    ''' <summary>
    ''' CInt throws on text that is not numeric; the message is shown by ErrorProvider1, and
    ''' cancelling keeps focus in the box. A fractional entry is rounded rather than rejected.
    ''' </summary>
    Private Sub CountNumEdit_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles CountNumEdit.Validating
        Try
            _locPos.Count = CInt(CountNumEdit.Text)
        Catch ex As Exception
            ErrorProvider1.SetError(CType(sender, Control), ex.Message)
            e.Cancel = True
        End Try
    End Sub

#End Region

#Region "BELNONIA special designrequirments: Checking and Setting..."

    ''' <summary>
    '''     in sofre that the Textboxes for Component1 are not disabeled
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CheckUnitJointMode()
        ' Only delegates to the visibility routine; the calculation mode itself is not read here.
        SetComUnitJointModeVisibleMan()
    End Sub

    ''' <summary>
    ''' Sets each component's height, length and width boxes visible or hidden from that component's
    ''' kind, first for Component1 and then for Component2.
    ''' </summary>
    Public Sub SetComUnitJointModeVisibleMan()
        ' Slab and WallSide hide the width, and Support and WallFace hide the height.
        ' Free and any other kind show all three and disable the joint length box.
        Select Case _locPos.Geometry.Component1.ConstrUnitKind
            Case UnitKind.JoistSide
                GeoCo1HightNumEdit.Visible = True
                GeoCo1LenNumEdit.Visible = True
                GeoCo1WidthNumEdit.Visible = True
            Case UnitKind.Slab
                GeoCo1HightNumEdit.Visible = True
                GeoCo1LenNumEdit.Visible = True
                GeoCo1WidthNumEdit.Visible = False
            Case UnitKind.Support
                GeoCo1HightNumEdit.Visible = False
                GeoCo1LenNumEdit.Visible = True
                GeoCo1WidthNumEdit.Visible = True
            Case UnitKind.WallSide
                GeoCo1HightNumEdit.Visible = True
                GeoCo1LenNumEdit.Visible = True
                GeoCo1WidthNumEdit.Visible = False
            Case UnitKind.WallFace
                GeoCo1HightNumEdit.Visible = False
                GeoCo1LenNumEdit.Visible = True
                GeoCo1WidthNumEdit.Visible = True
            ' Only this branch changes the joint length box's Enabled state, setting it to False;
            ' the named kinds leave it as it was.
            Case Else
                GeoCo1HightNumEdit.Visible = True
                GeoCo1LenNumEdit.Visible = True
                GeoCo1WidthNumEdit.Visible = True
                GeoUniLenNumEdit.Visible = True
                GeoUniLenNumEdit.Enabled = False
        End Select

        Select Case _locPos.Geometry.Component2.ConstrUnitKind
            Case UnitKind.JoistSide
                GeoCom2HightNumEdit.Visible = True
                GeoCo2LenNumEdit.Visible = True
                GeoCo2WidthNumEdit.Visible = True
            Case UnitKind.Slab
                GeoCom2HightNumEdit.Visible = True
                GeoCo2LenNumEdit.Visible = True
                GeoCo2WidthNumEdit.Visible = False
            Case UnitKind.Support
                GeoCom2HightNumEdit.Visible = False
                GeoCo2LenNumEdit.Visible = True
                GeoCo2WidthNumEdit.Visible = True
            Case UnitKind.WallSide
                GeoCom2HightNumEdit.Visible = True
                GeoCo2LenNumEdit.Visible = True
                GeoCo2WidthNumEdit.Visible = False
            Case UnitKind.WallFace
                GeoCom2HightNumEdit.Visible = False
                GeoCo2LenNumEdit.Visible = True
                GeoCo2WidthNumEdit.Visible = True
            Case Else
                GeoCom2HightNumEdit.Visible = True
                GeoCo2LenNumEdit.Visible = True
                GeoCo2WidthNumEdit.Visible = True
                GeoUniLenNumEdit.Visible = True
                GeoUniLenNumEdit.Enabled = False
        End Select

        ' The joint length label and box are shown unless both components are Free. When both are
        ' Free, the Case Else branches have already made the box visible but disabled.
        If Not (_locPos.Geometry.Component2.ConstrUnitKind = UnitKind.Free And
           _locPos.Geometry.Component1.ConstrUnitKind = UnitKind.Free) Then
            GeoUniLenIndexLabel.Visible = True
            GeoUniLenNumEdit.Visible = True
        End If
    End Sub

#End Region

#End Region
End Class
