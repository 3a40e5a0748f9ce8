''' <summary>
''' Lets the user pick, for each unit family, which units are enabled, and marks the preferred unit.
''' It also creates, edits and deletes custom units. Loading fills the family list. Choosing a
''' family fills LST_UnitsUsed, stars the preferred unit and refreshes the description label.
''' Checking or unchecking a unit enables or disables it in the model. The bulk buttons and the
''' custom-unit menu change the model, then rebuild the list the same way: every refill is followed
''' by StarPreferredUnit. The shared LoadFlag, set around refills, makes the unit handlers and
''' UpdateUnitDescription return early, so events raised while rebuilding change nothing.
''' </summary>
Friend Class OptionsUnitItems_UC
    ''' <summary>
    ''' True only while a list is being rebuilt. While it is set, LST_UnitsUsed_SelectedIndexChanged
    ''' and UpdateUnitDescription exit at once. This stops selection events raised by a fill from
    ''' enabling or disabling units or writing the label.
    ''' </summary>
    Private LoadFlag As Boolean

    Private Sub OptionsUnitItems_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        SetFonts(Me)
        LoadOptionsUnitItems()
    End Sub

    Private Sub LoadOptionsUnitItems()

        LoadFlag = True 'not really sure we need this, since we do not need to do additional computation
        'load subforms,controls etc.
        Call FillFamilyTypes(LST_UnitFamily, False, False)
        LoadFlag = False

    End Sub
    Private Sub LST_UnitFamily_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles LST_UnitFamily.SelectedIndexChanged
        Dim iFamilyType As Integer

        ' In EXE_Mode a failing statement is skipped and the following ones still run, so a failed
        ' fill can still leave the list visible.
        If EXE_Mode Then On Error Resume Next

        If LST_UnitFamily.SelectedIndex = -1 Then 'exit here because SelectedIndex is -1 if item is deleted.
            LST_UnitsUsed.BindStart() 'this clears the list....
            LST_UnitsUsed.BindEnd()
            Exit Sub
        End If

        ' The selected value, not the list position, is the family type used to index UnitFamily
        ' and ParameterData.PreferredUnits.
        iFamilyType = LST_UnitFamily.RENVEVIAListSelectedValue


        ' Hiding the list matters: the unit handler only enables or disables units when the list
        ' is Visible, so selection changes during the refill are ignored.
        LST_UnitsUsed.Visible = False
        Call FillAndSelectUnits(LST_UnitsUsed, iFamilyType)
        Call StarPreferredUnit(iFamilyType)
        LST_UnitsUsed.Visible = True

        UpdateUnitDescription(False)

        ' The custom-units menu button is usable only for the Custom family.
        If iFamilyType = eUnitFamily.Custom Then
            BTN_CustomUnits.Enabled = True
        Else
            BTN_CustomUnits.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' Looks up the display name of the family's preferred unit and appends " (*)" to the first
    ''' list item with that name. For example, an item "ft" becomes "ft (*)". If the preferred unit
    ''' has no display name, nothing is starred.
    ''' </summary>
    Private Sub StarPreferredUnit(ByRef FamilyType As Integer)
        'star the preferred unit in the unit list
        Dim sUnitName As String, i As Integer

        sUnitName = ""
        sUnitName = GetCustomDisplayUnit(FamilyType, ParameterData.PreferredUnits(FamilyType))

        If String.IsNullOrEmpty(sUnitName) Then Exit Sub

        With Me.LST_UnitsUsed
            For i = 0 To .RENVEVIAList.Count - 1
                If Me.LST_UnitsUsed.RENVEVIAList.Item(i).Name = sUnitName Then
                    Me.LST_UnitsUsed.RENVEVIAList.Item(i).Name = Me.LST_UnitsUsed.RENVEVIAList.Item(i).Name & " (*)"
                    ' Clearing the selection means that the UpdateUnitDescription call that
                    ' follows in the callers finds no unit and blanks the label.
                    .SelectedIndex = -1

                    Exit For
                End If
            Next
        End With
    End Sub
    ''' <summary>
    ''' Writes the selected unit's description in blue, or blanks the label when ClearList is True,
    ''' no family is selected or no unit is selected. The unit is found by list value, not position:
    ''' family value 3 with unit value 5 shows UnitFamily(3).UnitType(5).Description.
    ''' </summary>
    Private Sub UpdateUnitDescription(ByRef ClearList As Boolean)

        Dim iFamilyType As Integer, iUnitIndex As Integer, Bad As Boolean
        If EXE_Mode Then On Error Resume Next
        If LoadFlag = True Then Exit Sub

        If ClearList = True Then
            Bad = True
        Else
            If LST_UnitFamily.SelectedIndex >= 0 Then
                iFamilyType = LST_UnitFamily.RENVEVIAListSelectedValue
            Else
                iFamilyType = -1
                Bad = True
            End If

            ' With no family, the unit lookup is skipped; Bad is already set.
            If iFamilyType >= 0 Then
                If LST_UnitsUsed.SelectedIndex >= 0 Then
                    iUnitIndex = LST_UnitsUsed.RENVEVIAListSelectedValue
                Else
                    iUnitIndex = -1
                    Bad = True
                End If
            End If
        End If

        If Bad = True Then
            LBL_UnitDescription.Text = ""
        Else
            With LBL_UnitDescription
                .ForeColor = System.Drawing.Color.Blue
                .Text = UnitFamily(iFamilyType).UnitType(iUnitIndex).Description
            End With
        End If

    End Sub
    Private Sub LST_UnitsUsed_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles LST_UnitsUsed.SelectedIndexChanged
        Dim iFamilyType As Integer, iUnitIndex As Integer
        If EXE_Mode Then On Error Resume Next
        If LoadFlag = True Then Exit Sub
        If LST_UnitFamily.SelectedIndex = -1 Then Exit Sub

        iFamilyType = LST_UnitFamily.RENVEVIAListSelectedValue

        With Me.LST_UnitsUsed
            ' VB's And evaluates both sides. The Visible test skips changes raised while the list
            ' is hidden for a refill.
            If .SelectedIndex >= 0 And .Visible Then
                iUnitIndex = LST_UnitsUsed.RENVEVIAListSelectedValue

                'enable the unit index
                If .GetItemChecked(.SelectedIndex) Then
                    ' The checked state of the selected item decides whether the unit is enabled
                    ' or disabled in the model.
                    Call EnableUnits(iFamilyType, iUnitIndex)
                Else
                    Call DisableUnits(iFamilyType, iUnitIndex)
                End If
            End If
        End With

        'update the Unit Description
        UpdateUnitDescription(False)

    End Sub
    ''' <summary>
    ''' Marks the family's English units as selected, then refills and stars the list with LoadFlag
    ''' set, so events from the fill are ignored. The description label is not refreshed here.
    ''' </summary>
    Private Sub BTN_AddAllUS_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_AddAllUS.Click
        Dim iFamilyType As Integer
        If EXE_Mode Then On Error Resume Next
        If LST_UnitFamily.SelectedIndex < 0 Then Exit Sub

        iFamilyType = LST_UnitFamily.RENVEVIAListSelectedValue
        LoadFlag = True
        Call SelectEnglishUnits(iFamilyType)
        Call FillAndSelectUnits(LST_UnitsUsed, iFamilyType)
        Call StarPreferredUnit(iFamilyType)
        LoadFlag = False

    End Sub
    ''' <summary>
    ''' Same sequence as the English button, but selects the SI units.
    ''' </summary>
    Private Sub BTN_AddAllMetric_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_AddAllMetric.Click
        Dim iFamilyType As Integer
        If EXE_Mode Then On Error Resume Next
        If LST_UnitFamily.SelectedIndex < 0 Then Exit Sub

        iFamilyType = LST_UnitFamily.RENVEVIAListSelectedValue
        LoadFlag = True
        Call SelectSIUnits(iFamilyType)
        Call FillAndSelectUnits(LST_UnitsUsed, iFamilyType)
        Call StarPreferredUnit(iFamilyType)
        LoadFlag = False

    End Sub
    ''' <summary>
    ''' Same sequence, but deselects every unit of the family before refilling.
    ''' </summary>
    Private Sub BTN_ClearAll_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_ClearAll.Click
        Dim iFamilyType As Integer
        If EXE_Mode Then On Error Resume Next
        If LST_UnitFamily.SelectedIndex < 0 Then Exit Sub

        iFamilyType = LST_UnitFamily.RENVEVIAListSelectedValue
        LoadFlag = True
        Call DeselectAllUnits(iFamilyType)
        Call FillAndSelectUnits(LST_UnitsUsed, iFamilyType)
        Call StarPreferredUnit(iFamilyType)
        LoadFlag = False

    End Sub


#Region "custom units"
    ''' <summary>
    ''' Dispatches on the clicked item's Name. Items that match none of the three menu names do
    ''' nothing.
    ''' </summary>
    Private Sub mCustomUnit_ItemClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs) Handles mCustomUnit.ItemClicked
        Dim MenuName As String

        MenuName = e.ClickedItem.Name

        If MenuName = Me.mCustomUnitEdit.Name Then
            EditCustomUnit(False)
        ElseIf MenuName = Me.mCustomUnitNew.Name Then
            EditCustomUnit(True)
        ElseIf MenuName = Me.mCustomUnitDelete.Name Then
            DeleteCustomUnit()
        End If
    End Sub
    '
    Private Sub EditCustomUnit(ByVal CreateNewCustom As Boolean)

        ' Edits the selected unit, or creates one when CreateNewCustom is True, in a modal
        ' CustomUnit_Form. Editing accepts only units whose Source is compiledUnit; any other
        ' source is reported as read-only.
        Dim FamilyType As Integer, UnitFm As CustomUnit_Form
        Dim UnitIndex As Integer

        If EXE_Mode Then On Error Resume Next
        If Me.LST_UnitFamily.SelectedIndex = -1 Then
            Call ShowMessage("No unit type/family selected.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            Exit Sub
        End If

        FamilyType = Me.LST_UnitFamily.RENVEVIAListSelectedValue

        If Not CreateNewCustom Then
            With Me.LST_UnitsUsed

                If .SelectedIndex = -1 Then
                    Call ShowMessage("No unit selected.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                    Exit Sub
                End If
                UnitIndex = .RENVEVIAListSelectedValue

                If UnitFamily(FamilyType).UnitType(UnitIndex).Source <> eUnitSource.compiledUnit Then
                    Call ShowMessage("Cannot edit an internal, read-only unit.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                    Exit Sub
                End If
            End With
        Else
            ' A new unit passes UnitIndex 0 to the form together with the selected family.
            UnitIndex = 0
        End If

        UnitFm = New CustomUnit_Form

        With UnitFm
            .FamilyType = FamilyType
            .UnitIndex = UnitIndex
            .ShowDialog()
            ' Any result other than Cancel counts as a change and triggers the refill, star and
            ' description refresh.
            If .DialogResult <> System.Windows.Forms.DialogResult.Cancel Then
                Me.LST_UnitsUsed.Visible = False
                Call FillAndSelectUnits(Me.LST_UnitsUsed, FamilyType)
                Call StarPreferredUnit(FamilyType)
                Me.LST_UnitsUsed.Visible = True
                UpdateUnitDescription(False)
            End If
        End With
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        UnitFm.Dispose()


    End Sub
    ''' <summary>
    ''' Deletes the selected custom unit after a Yes/No confirmation that names its AlternateUnit.
    ''' It uses the same family, unit and compiledUnit checks as EditCustomUnit.
    ''' </summary>
    Private Sub DeleteCustomUnit()
        Dim FamilyType As Integer, UnitIndex As Integer, Ans As DialogResult
        Dim sb As New Text.StringBuilder

        If EXE_Mode Then On Error Resume Next
        If Me.LST_UnitFamily.SelectedIndex = -1 Then
            Call ShowMessage("No unit type/family selected.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            Exit Sub
        End If

        FamilyType = Me.LST_UnitFamily.RENVEVIAListSelectedValue

        With Me.LST_UnitsUsed
            If .SelectedIndex = -1 Then
                Call ShowMessage("No unit selected.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                Exit Sub
            End If
            UnitIndex = .RENVEVIAListSelectedValue

            If UnitFamily(FamilyType).UnitType(UnitIndex).Source <> eUnitSource.compiledUnit Then
                Call ShowMessage("Cannot delete an internal, read-only unit.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                Exit Sub
            End If
        End With

        sb.Append("If you delete this custom unit from the model and it is used in this or other scenarios, error messages ").
         Append("will be generated and the results may not be correct. Do you want to delete '").
         Append(UnitFamily(FamilyType).UnitType(UnitIndex).AlternateUnit).AppendLine("'?")

        Ans = ShowMessage(sb, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me)
        If Ans = System.Windows.Forms.DialogResult.Yes Then
            ' The unit is removed by its Name. The list is then rebuilt and restarred so the
            ' removed unit no longer appears.
            UnitFamily(FamilyType).DeleteUnitType(UnitFamily(FamilyType).UnitType(UnitIndex).Name)
            Me.LST_UnitsUsed.Visible = False
            Call FillAndSelectUnits(Me.LST_UnitsUsed, FamilyType)
            Call StarPreferredUnit(FamilyType)
            Me.LST_UnitsUsed.Visible = True
            UpdateUnitDescription(False)
        End If


    End Sub

    Private Sub BTN_CustomUnits_Click(sender As Object, e As EventArgs) Handles BTN_CustomUnits.Click
        ' Opens the custom-unit menu at the button's left edge, just below it (offset 0, button
        ' Height).
        Me.mCustomUnit.Show(CType(sender, Control), 0, CType(sender, Button).Height)
    End Sub

#End Region

End Class
