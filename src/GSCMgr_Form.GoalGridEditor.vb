Imports C1.Win.C1FlexGrid
Imports Arrow.MathUnits
Imports Arrow.ParametricData
Imports Arrow.ParametricData.UnitsMap


Partial Class GSCMgr_Form
    Inherits System.Windows.Forms.Form

    '************************************************************************************************
    '*  Start of declarations for goal definition grid both GUI and engine level.
    '************************************************************************************************

    #Region "Goal Constant Declarations"
    ''' <summary>
    ''' Each value is a column index in GRD_Goals, and SetupEditor matches e.Col against it.
    ''' Reordering members shifts every column after the change.
    ''' </summary>
    Private Enum grdGoalColEnum As Integer
        grdGoalColFixed = 0
        grdGoalColApply
        grdGoalColGoalType
        grdGoalColObjType
        grdGoalColObjParameter
        grdGoalColOperator
        grdGoalColValue
        grdGoalColValueUnits
        ' The following columns are hidden from the GSC manager grid for all cases.
        ' Used to hold data related to the goal and object 1 tag in the form of the object
        ' sorted type and index. Only used for AD_TSNET_PIPEGROUP or AD_TSNET_SENSORGROUP currently.
        grdGoalColObj1Tag
        grdGoalColObj1Location
        ' The following columns are hidden from the GSC manager grid for all cases.
        ' Used to hold data related to the goal and object 2 tag in the form of the object
        ' sorted type and index. Only used for AD_TSNET_PIPEGROUP or AD_TSNET_SENSORGROUP currently.
        grdGoalColObj2Tag
        grdGoalColObj2Location
        grdGoalColTransientTable
        grdGoalColWeightingFactors
        grdGoalColMax = 13      'Must be last constant in enumeration.
    End Enum
    #End Region

#Region "Goal Edit Grid Constants"
#End Region

#Region "Variable Constant Declarations"
    Private Enum grdVarColEnum As Integer
        grdVarColFixed = 0
        grdVarColApply
        grdVarColObjType
        grdVarColObjSpecificType
        grdVarColObjTag
        grdVarColObjParameter
        ' In the GSC form, this ends up being the Link Tag column.
        ' The name is kept grdVarColObjLinkType because this name can apply to
        ' link objects, which are pipes, or Node Group (BE) objects.
        grdVarColObjLinkTag     'Used only by GSCM.
        grdVarColObjLowerBound
        grdVarColObjUpperBound
        grdVarColMax = 8        'Must be last constant in enumeration.
    End Enum
#End Region


#Region "Control: Goal Grid"

    ''' <summary>
    ''' Right-clicking either grid hides the shared tool tip.
    ''' </summary>
    Private Sub GRD_Goals_MouseUp(sender As Object, e As MouseEventArgs) Handles GRD_Goals.MouseUp
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            Call globalToolTip.Hide()
        End If
    End Sub

    Private Sub GRD_Variables_MouseUp(sender As Object, e As MouseEventArgs) Handles GRD_Variables.MouseUp
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            Call globalToolTip.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Every key press is marked handled, so keys are not processed further by the variable combo
    ''' box.
    ''' </summary>
    Private Sub CMB_VariableEditor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CMB_VariableEditor.KeyDown
        e.Handled = True
    End Sub


#End Region

    Private Sub GRD_ScaleTable_KeyDownEdit(sender As Object, e As KeyEditEventArgs) Handles GRD_ScaleTable.KeyDownEdit
        ' Modifiers must equal Control exactly, so Ctrl+Shift+V is not intercepted. Other keys
        ' reach the editor unchanged.
        If e.Modifiers = Keys.Control And e.KeyCode = Keys.V Then
            ' Set the focus to the apply button.
            BTN_EditScaleGrid.Focus()
            SpecWindowPasteMultipliers(GRD_ScaleTable, False)
        End If
    End Sub

    '********************************************************************
    '*  Following Events provide scrolling of the GSC Manager FlexGrids 
    '*  with the mouse wheel.
    '********************************************************************
    Private Sub GRD_Goals_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_Goals.MouseWheel
        'Use mouse wheel scrolling to move one window of values up.
        With GRD_Goals
            ' Each wheel event moves five rows, whatever the size of Delta. Moving up needs TopRow
            ' of at least 1, and moving down needs BottomRow below Rows.
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            End If
        End With
    End Sub

    Private Sub GRD_ScaleTable_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_ScaleTable.MouseWheel
        'Use mouse wheel scrolling to move one window of values up.
        With GRD_ScaleTable
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            End If
        End With
    End Sub

    Private Sub GRD_Variables_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_Variables.MouseWheel
        'Use mouse wheel scrolling to move one window of values up.
        With GRD_Variables
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            End If
        End With
    End Sub

#Region "GSC Manager: Goal Grid Control"

    ''' <summary>
    ''' Fills CMB_GoalEditor with the choices that fit the cell being edited, based on text already
    ''' in other columns of the same row. Setting e.Cancel stops the edit when the row's object has
    ''' no choices for that column.
    ''' </summary>
    Private Sub GRD_Goals_SetupEditor(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Goals.SetupEditor
        ' Do not perform any events when the form is loading.
        If LoadFlag Then Exit Sub
        Dim ReqIndex, objtype, sortedtype As Integer
        Dim g As System.Drawing.Graphics
        Dim ln As Integer
        Dim tmp_save As Cursor
        ' The wait cursor is shown while the lists are built, and the saved cursor is restored at
        ' the end.
        tmp_save = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
        Try
        ' push the cell thats calling change editor to the top of the structure
        FilledGoalRow = e.Row
        FilledGoalCol = e.Col

        ' Important note, we must check the column before filling the combobox object selection.
        ' This is because the number of active goal variables can change as they are selected.
        ' Therefore, if the number of goals changes, the cell location of objects and object parameters also change.
        ' By filling the combobox object at the correct time, we guarantee that the correct combobox values are selected.

        '*******************OBJECT NUMERIC CODING CONVENTION**********************************************
        '*    sorted object type values
        '*       pipe = 0, valve = 1, pump = 2, junction = 3, general junction = 4, Corp = 5
        '*********************************************************************************

        'TAG
        'for constraint goals only, we will begin to use object/tag
        'we assume for now that tag based goals will use scaling tables and MIN/MAX constraints only
        ' no need for LKT or table goals.

        If GRD_Goals.ColumnCollection(e.Col).Editor Is CMB_GoalEditor Then

            ' Cleared first so items from the previously edited cell never carry over.
            CMB_GoalEditor.Items.Clear()
            Select Case FilledGoalCol
                Case grdGoalColEnum.grdGoalColApply
                    Exit Sub
                    ' GOAL type.
                Case grdGoalColEnum.grdGoalColGoalType
                    ' Group is offered only when at least one valid group max/min or group sum
                    ' goal exists.
                    If NumValidGroupMaxMinGoals + NumValidGroupSumGoals > 0 Then
                        CMB_GoalEditor.Items.Add(DifferentialConstant)
                        CMB_GoalEditor.Items.Add(GroupConstant)
                        CMB_GoalEditor.Items.Add(PointConstant)
                    Else
                        CMB_GoalEditor.Items.Add(DifferentialConstant)
                        CMB_GoalEditor.Items.Add(PointConstant)
                    End If
                Case grdGoalColEnum.grdGoalColObjType
                    ' If the goal type text matches none of the three constants, objtype keeps its
                    ' default of 0.
                    Select Case GRD_Goals.TextMatrix(FilledGoalRow, grdGoalColEnum.grdGoalColGoalType)
                        Case DifferentialConstant
                            objtype = ComponentData.objtypesEnum.objtypePipe
                        Case PointConstant
                            objtype = ComponentData.objtypesEnum.objtypeJct
                        Case GroupConstant
                            objtype = ComponentData.objtypesEnum.objtypeGroup
                    End Select
                    ' The builder returns one pipe-delimited string. An empty string still splits
                    ' into one empty item, so Items.Count is then 1.
                    CMB_GoalEditor.Items.AddRange(BuildComboListGoalObjects(objtype).Split("|"))
                Case grdGoalColEnum.grdGoalColObjParameter
                    Select Case GRD_Goals.TextMatrix(FilledGoalRow, grdGoalColEnum.grdGoalColObjType)
                        Case GroupMaxMinConstant
                            ' A group max/min row takes its sorted type from the Obj1Tag cell,
                            ' even when Obj2 columns are edited.
                            sortedtype = GetGroupSortedObjTypeFromName(GRD_Goals.TextMatrix(FilledGoalRow, grdGoalColEnum.grdGoalColObj1Tag))
                            CMB_GoalEditor.Items.AddRange(BuildComboListGoalParameters(ComponentData.objtypesEnum.objtypeGroup, sortedtype).Split("|"))
                        Case GroupSumConstant
                            ' -1 is passed as the sorted type for group sum goals here and in the
                            ' tag and units cases.
                            sortedtype = -1
                            CMB_GoalEditor.Items.AddRange(BuildComboListGoalParameters(ComponentData.objtypesEnum.objtypeGroup, sortedtype).Split("|"))
                        Case PipeConstant   ' PIPE Object.
                            sortedtype = 0
                            CMB_GoalEditor.Items.AddRange(BuildComboListGoalParameters(ComponentData.objtypesEnum.objtypePipe, sortedtype).Split("|"))
                        ' Any object type text that is not a group or pipe constant is treated as
                        ' a junction type name.
                        Case Else
                            sortedtype = ComponentData.GetJctTypeFromName(GRD_Goals.TextMatrix(FilledGoalRow, grdGoalColEnum.grdGoalColObjType))
                            CMB_GoalEditor.Items.AddRange(BuildComboListGoalParameters(ComponentData.objtypesEnum.objtypeJct, sortedtype).Split("|"))
                    End Select
                Case grdGoalColEnum.grdGoalColObj1Tag, grdGoalColEnum.grdGoalColObj2Tag
                    Select Case GRD_Goals.TextMatrix(FilledGoalRow, grdGoalColEnum.grdGoalColObjType)
                        Case GroupMaxMinConstant
                            sortedtype = GetGroupSortedObjTypeFromName(GRD_Goals.TextMatrix(FilledGoalRow, grdGoalColEnum.grdGoalColObj1Tag))
                            CMB_GoalEditor.Items.AddRange(BuildComboListGoalTags(ComponentData.objtypesEnum.objtypeGroup, sortedtype).Split("|"))
                        Case GroupSumConstant
                            sortedtype = -1
                            CMB_GoalEditor.Items.AddRange(BuildComboListGoalTags(ComponentData.objtypesEnum.objtypeGroup, sortedtype).Split("|"))
                        Case PipeConstant   ' PIPE Object.
                            sortedtype = 0
                            CMB_GoalEditor.Items.AddRange(BuildComboListGoalTags(ComponentData.objtypesEnum.objtypePipe, sortedtype).Split("|"))
                        Case Else
                            sortedtype = ComponentData.GetJctTypeFromName(GRD_Goals.TextMatrix(FilledGoalRow, grdGoalColEnum.grdGoalColObjType))
                            CMB_GoalEditor.Items.AddRange(BuildComboListGoalTags(ComponentData.objtypesEnum.objtypeJct, sortedtype).Split("|"))
                    End Select
                Case grdGoalColEnum.grdGoalColObj1Location, grdGoalColEnum.grdGoalColObj2Location
                    Select Case GRD_Goals.TextMatrix(FilledGoalRow, grdGoalColEnum.grdGoalColObjType)
                        Case GroupMaxMinConstant
                            sortedtype = GetGroupSortedObjTypeFromName(GRD_Goals.TextMatrix(FilledGoalRow, grdGoalColEnum.grdGoalColObj1Tag))
                            ' The parameter text is turned into an index, and a location list is
                            ' built only when that parameter has an in/out choice.
                            ReqIndex = GetGSCGoalIndexFromText(sortedtype, GRD_Goals.TextMatrix(FilledGoalRow, grdGoalColEnum.grdGoalColObjParameter))
                            If GetGSCGoalInOutType(sortedtype, ReqIndex) = True Then
                                CMB_GoalEditor.Items.AddRange(BuildComboListGoalInOut(sortedtype, ReqIndex).Split("|"))
                            Else
                                ' Editing is refused when the parameter has no in/out location.
                                e.Cancel = True
                                Exit Sub
                            End If
                        Case GroupSumConstant
                            ' Group sum goals never take a location, so this cell is not editable
                            ' for them.
                            e.Cancel = True
                            Exit Sub
                        Case PipeConstant   ' PIPE Object.
                            sortedtype = 0
                            ReqIndex = GetGSCGoalIndexFromText(sortedtype, GRD_Goals.TextMatrix(FilledGoalRow, grdGoalColEnum.grdGoalColObjParameter))
                            If GetGSCGoalInOutType(sortedtype, ReqIndex) = True Then
                                CMB_GoalEditor.Items.AddRange(BuildComboListGoalInOut(sortedtype, ReqIndex).Split("|"))
                            Else
                                e.Cancel = True
                                Exit Sub
                            End If
                        Case Else
                            sortedtype = ComponentData.GetJctTypeFromName(GRD_Goals.TextMatrix(FilledGoalRow, grdGoalColEnum.grdGoalColObjType))
                            ReqIndex = GetGSCGoalIndexFromText(sortedtype, GRD_Goals.TextMatrix(FilledGoalRow, grdGoalColEnum.grdGoalColObjParameter))
                            If GetGSCGoalInOutType(sortedtype, ReqIndex) = True Then
                                CMB_GoalEditor.Items.AddRange(BuildComboListGoalInOut(sortedtype, ReqIndex).Split("|"))
                            Else
                                e.Cancel = True
                                Exit Sub
                            End If
                    End Select
                Case grdGoalColEnum.grdGoalColOperator
                    ' The operator can be edited only on group max/min rows, where it is one of
                    ' the greater and lesser choices.
                    Select Case GRD_Goals.TextMatrix(FilledGoalRow, grdGoalColEnum.grdGoalColObjType)
                        Case GroupMaxMinConstant
                            CMB_GoalEditor.Items.Add(GreaterConstant)
                            CMB_GoalEditor.Items.Add(LesserConstant)
                        Case Else
                            e.Cancel = True
                            Exit Sub
                    End Select
                Case grdGoalColEnum.grdGoalColValue
                    ' No items are added, so the list stays empty and the width step below is
                    ' skipped.
                    sortedtype = 1 ' Entering a piduceVar.GoalValue.Value value does not depend on the object type.
                Case grdGoalColEnum.grdGoalColValueUnits
                    Select Case GRD_Goals.TextMatrix(FilledGoalRow, grdGoalColEnum.grdGoalColObjType)
                        Case GroupMaxMinConstant
                            sortedtype = GetGroupSortedObjTypeFromName(GRD_Goals.TextMatrix(FilledGoalRow, grdGoalColEnum.grdGoalColObj1Tag))
                            ReqIndex = GetGSCGoalIndexFromText(sortedtype, GRD_Goals.TextMatrix(FilledGoalRow, grdGoalColEnum.grdGoalColObjParameter))
                            ' Group rows always pass False for the differential flag. Only pipe
                            ' and junction rows pass IsDifferentialGoal.
                            CMB_GoalEditor.Items.AddRange(BuildComboListGoalUnits(ComponentData.objtypesEnum.objtypeGroup, sortedtype, ReqIndex, False).Split("|"))
                        Case GroupSumConstant
                            sortedtype = -1
                            ReqIndex = GetGSCGoalIndexFromText(sortedtype, GRD_Goals.TextMatrix(FilledGoalRow, grdGoalColEnum.grdGoalColObjParameter))
                            CMB_GoalEditor.Items.AddRange(BuildComboListGoalUnits(ComponentData.objtypesEnum.objtypeGroup, sortedtype, ReqIndex, False).Split("|"))
                        Case PipeConstant   ' PIPE Object.
                            sortedtype = 0
                            ReqIndex = GetGSCGoalIndexFromText(sortedtype, GRD_Goals.TextMatrix(FilledGoalRow, grdGoalColEnum.grdGoalColObjParameter))
                            CMB_GoalEditor.Items.AddRange(BuildComboListGoalUnits(ComponentData.objtypesEnum.objtypePipe, sortedtype, ReqIndex, IsDifferentialGoal(FilledGoalRow)).Split("|"))
                        Case Else
                            sortedtype = ComponentData.GetJctTypeFromName(GRD_Goals.TextMatrix(FilledGoalRow, grdGoalColEnum.grdGoalColObjType))
                            ReqIndex = GetGSCGoalIndexFromText(sortedtype, GRD_Goals.TextMatrix(FilledGoalRow, grdGoalColEnum.grdGoalColObjParameter))
                            CMB_GoalEditor.Items.AddRange(BuildComboListGoalUnits(ComponentData.objtypesEnum.objtypeJct, sortedtype, ReqIndex, IsDifferentialGoal(FilledGoalRow)).Split("|"))
                    End Select
                Case grdGoalColEnum.grdGoalColTransientTable
                    CMB_GoalEditor.Items.Add(NullConstant)

            End Select

            ' Widens the drop-down to fit the longest item so that no choice is cut off.
            If CMB_GoalEditor.Items.Count > 0 Then
                'Find out if the combo box requires resizing.
                g = CMB_GoalEditor.CreateGraphics()
                ' Starting at 1 lets the widest item set the width. For items measuring 80 and 120
                ' pixels, the width ends at 120.
                CMB_GoalEditor.DropDownWidth = 1
                For Each aString As String In CMB_GoalEditor.Items
                    ' MeasureString returns a Single, and assigning it to an Integer rounds it to
                    ' whole pixels.
                    ln = g.MeasureString(aString, CMB_GoalEditor.Font).Width
                    If CMB_GoalEditor.DropDownWidth < ln Then
                        CMB_GoalEditor.DropDownWidth = ln
                    End If
                Next
                ' When there are more items than MaxDropDownItems, the list shows a scroll
                ' bar. Its width plus 5 pixels is added, for example 120 + 17 + 5 = 142.
                If CMB_GoalEditor.Items.Count > CMB_GoalEditor.MaxDropDownItems Then
                    CMB_GoalEditor.DropDownWidth += SystemInformation.VerticalScrollBarWidth + 5
                End If
                g.Dispose()
            End If
        End If
        Finally
            Cursor.Current = tmp_save
        End Try
    End Sub

#End Region

End Class
