' Manages the design-requirement grids of the sizing panel. It fills the shared combo editor when
' a requirement cell starts editing, converts location and max/min enums to and from display text,
' and creates a new requirement from a name dialog. Which manager is used (PipeConstraints,
' PumpConstraints, CVConstraints or JctConstraints) depends on ActiveDesignReqObjType. A set's
' index in its manager is also its row in GRD_DesignRequirements and its column in
' GRD_DesignReqApplication. So a new set is created in the manager before AddDRItemToGrid reads
' it, and deleting a pipe set removes the application column at that same index.
Imports C1.Win.C1FlexGrid.Classic

Friend Partial Class SizingDesignRequirements_UC
    Inherits UserControl

    ''' <summary>
    ''' Runs before a cell editor opens and moves the selection highlight to the edited row. For
    ''' cells whose editor is CMB_DesignReqEditor, it rebuilds that combo's item list by column: 2
    ''' constraint family, 3 location, 4 max/min, 6 value/units. It then preselects the current cell
    ''' text and sizes the dropdown. Nothing happens while LoadFlag is set or while the requirement
    ''' panel is locked.
    ''' </summary>
    Private Sub GRD_DesignRequirements_SetupEditor(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_DesignRequirements.SetupEditor

        ' Returning here keeps grid events raised while the grid is being filled from changing the
        ' selection or opening editors.
        If LoadFlag = True Then Return

        'do not allow editing of design requirement panel is not edittable
        If OptimizationData.PanelLockStatus(3) = True Then Return

        ' The cursor is saved so that each exit path after this point can restore it, including
        ' the early return for unlisted columns.
        Dim CurCursor As Cursor
        CurCursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        FilledRow = e.Row        'used for validating field entries
        FilledCol = e.Col        'used for validating field entries

        With GRD_DesignRequirements
            ' Only one row stays highlighted: the old row is deselected and recolored before the
            ' new one is selected. A PreviouslySelectedRow of 0 means there is no earlier data row
            ' to clear.
            If PreviouslySelectedRow > 0 Then
                .IsSelected(PreviouslySelectedRow) = False
                SetDRGridRowColors(PreviouslySelectedRow)
            End If
            .IsSelected(e.Row) = True
            SetDRGridRowColors(e.Row)

            PreviouslySelectedRow = e.Row
        End With

        ' Columns with other editors only get the selection change above and no list.
        If GRD_DesignRequirements.ColumnCollection(e.Col).Editor() Is CMB_DesignReqEditor Then

            'Initalize the combo box list with default value
            CMB_DesignReqEditor.Items.Clear()

            Select Case FilledCol

                Case 2  'Constraint
                    Dim ConstraintType As Integer
                    Dim ConstraintItem, ConstraintTypeItem As String
                    Dim ValidJunctType As String
                    ' Each family-name key becomes one item. For junctions the name is matched
                    ' against JctConstraints types 1 to NumConstraintTypes, and the first match
                    ' appends its valid junction type, so "Family" becomes "Family (Type)". A name
                    ' with no match stays plain. This is the same text AddDRItemToGrid writes in
                    ' column 2 for junction rows, which lets the Contains check below find the
                    ' current value.
                    For Each ConstraintItem In ConstraintFamilyNameList.Keys
                        'if this item is a junction
                        'This takes by a family name, so if you have Pressure Drop Coefficient It needs a type.  Other constriants don't care about type.
                        'many pick multiple items when designing, however.
                        If ActiveDesignReqObjType = constraintTypeEnum.constraintJcts Then
                            ConstraintTypeItem = ConstraintItem
                            For ConstraintType = 1 To JctConstraints.NumConstraintTypes
                                If ConstraintItem = JctConstraints.ConstraintTypeFamilyName(ConstraintType) Then
                                    ValidJunctType = JctConstraints.ValidJunctionType(JctConstraints.ConstraintType(ConstraintType))
                                    ConstraintTypeItem = ConstraintTypeItem & " (" & ValidJunctType & ")"
                                    Exit For
                                End If
                            Next
                            CMB_DesignReqEditor.Items.Add(ConstraintTypeItem)
                        Else
                            CMB_DesignReqEditor.Items.Add(ConstraintItem)
                        End If
                    Next
                Case 6  'Value/Units
                    SetValueUnitList(FilledRow, False)
                Case 3  'location
                    SetLocationComboList(FilledRow, False)
                Case 4  'Max/Min
                    SetMaxMinComboList(FilledRow, False)
                ' The cursor is restored here because this Return skips the restore at the end of
                ' the method.
                Case Else
                    Cursor.Current = CurCursor
                    Return
            End Select

            'Select item in combo box that matches current cell text
            If CMB_DesignReqEditor.Items.Contains(GRD_DesignRequirements(e.Row, e.Col).ToString) Then
                CMB_DesignReqEditor.SelectedItem = GRD_DesignRequirements(e.Row, e.Col).ToString
            Else
                CMB_DesignReqEditor.SelectedIndex = 0
            End If

            'Expand Combo Box to accomodate widest element
            If CMB_DesignReqEditor.Items.Count > 0 Then
                Dim g As System.Drawing.Graphics
                g = CMB_DesignReqEditor.CreateGraphics
                Dim ItemLength As Integer

                ' The width starts at 1 and grows to the widest item's measured width plus 10
                ' pixels, so a shorter list also shrinks the dropdown. For example, items
                ' measuring 80.4 and 120.6 give 90 and 131 (CInt rounds), so the width ends at
                ' 131.
                CMB_DesignReqEditor.DropDownWidth = 1   'Initialize with minimum width

                For Each Item As String In CMB_DesignReqEditor.Items
                    ItemLength = CInt(g.MeasureString(Item, CMB_DesignReqEditor.Font).Width + 10)
                    If CMB_DesignReqEditor.DropDownWidth < ItemLength Then
                        CMB_DesignReqEditor.DropDownWidth = ItemLength
                    End If
                Next
                ' The Graphics object from CreateGraphics is released once all items are measured.
                g.Dispose()
            End If
        End If
        Cursor.Current = CurCursor
    End Sub

    ''' <summary>
    ''' Maps a max/min enum value to the label shown in the grid. Any other value leaves the result
    ''' Nothing.
    ''' </summary>
    Private Function GetMaxMinText(ByRef MaxMinFlag As ConstraintMinMaxEnum) As String
        Dim paramLocationText As String

        Select Case MaxMinFlag
            Case ConstraintMinMaxEnum.ConstraintMin
                paramLocationText = "Minimun"
            Case ConstraintMinMaxEnum.ConstraintMax
                paramLocationText = "Maximum"
        End Select

        GetMaxMinText = paramLocationText
    End Function

    ''' <summary>
    ''' Reverse lookup for exactly "Maximum" or "Minimum". Any other text returns the enum's zero
    ''' value, because enumValue is never assigned.
    ''' </summary>
    Private Function GetConstraintMaxMinValueFromText(ByRef ParamLocationText As String) As ConstraintMinMaxEnum
        Dim enumValue As ConstraintMinMaxEnum
        Select Case ParamLocationText
            Case "Maximum"
                enumValue = ConstraintMinMaxEnum.ConstraintMax
            Case "Minimum"
                enumValue = ConstraintMinMaxEnum.ConstraintMin
        End Select
        Return enumValue
    End Function

    ''' <summary>
    ''' Gives NAConstant for NA and a fixed word for the other three locations. An unmatched value
    ''' returns Nothing.
    ''' </summary>
    Private Function GetParamLocationText(ByRef ParamLocation As ParamLocationEnum) As String
        Dim paramLocationText As String

        Select Case ParamLocation
            Case ParamLocationEnum.NA
                paramLocationText = NAConstant
            Case ParamLocationEnum.Inlet
                paramLocationText = "Inlet"
            Case ParamLocationEnum.Outlet
                paramLocationText = "Outlet"
            Case ParamLocationEnum.Overall
                paramLocationText = "Overall"
        End Select

        GetParamLocationText = paramLocationText
    End Function

    ''' <summary>
    ''' Inverse of GetParamLocationText. Text outside the four cases returns the enum's zero value.
    ''' </summary>
    Private Function GetConstraintLocationValueFromText(ByRef ParamLocationText As String) As ParamLocationEnum
        Dim enumValue As ParamLocationEnum
        Select Case ParamLocationText

            Case NAConstant
                enumValue = ParamLocationEnum.NA
            Case "Inlet"
                enumValue = ParamLocationEnum.Inlet
            Case "Outlet"
                enumValue = ParamLocationEnum.Outlet
            Case "Overall"
                enumValue = ParamLocationEnum.Overall
        End Select
        Return enumValue
    End Function

    ''' <summary>
    ''' Loops on a name dialog until the user cancels or gives a name not used by the active
    ''' manager. It then creates the set and adds its grid row, and appends a matching column to
    ''' GRD_DesignReqApplication. Finally it focuses the new row's value cell.
    ''' </summary>
    Private Sub BTN_NewDR_Click(sender As Object, e As System.EventArgs) Handles BTN_NewDR.Click
        Dim DRInput As New General_Textbox_Form
        Dim DRInputName, DRNumText As String
        Dim NewDRIndex, for_index As Integer
        Dim DoneFlag As Boolean
        Dim DRResult As DialogResult

        Try
            Do
                With DRInput
                    .Text = "New Design Requirement Name"
                    .LBL_Header.Text = "Design Requirement Name:"
                    ' The default-name search restarts at 1 on every pass. If "Design Requirement
                    ' 1" and "Design Requirement 2" exist, their lookups return indexes of 1 or
                    ' more, so the search stops at 3.
                    Dim DRNum As Integer = 1   'Default index for new design requirement
                    Dim DRMgr As DesignRequirementMgr

                    Select Case ActiveDesignReqObjType
                        Case constraintTypeEnum.constraintPipes
                            DRMgr = PipeConstraints
                        Case constraintTypeEnum.constraintPumps
                            DRMgr = PumpConstraints
                        Case constraintTypeEnum.constraintCVs
                            DRMgr = CVConstraints
                        Case constraintTypeEnum.constraintJcts
                            DRMgr = JctConstraints
                    End Select

                    'Assign default name to names textbox on design requirement form that is not already in use
                    Do Until DRMgr.GetConstraintSetIndex("Design Requirement " & DRNum) < 1
                        DRNum += 1
                    Loop
                    .TXT_Name.Text = "Design Requirement " & DRNum

                    ' The same dialog instance is reused on each retry and disposed only in the
                    ' Finally block.
                    DRResult = .ShowDialog(Me)
                End With

                ' A cancel returns before anything is created; Finally still disposes the dialog.
                If DRResult = DialogResult.Cancel Then Return
                ' The name is trimmed before both the duplicate check and creation, so " A " and
                ' "A" count as the same name.
                DRInputName = DRInput.TXT_Name.Text.Trim

                Select Case ActiveDesignReqObjType
                    Case constraintTypeEnum.constraintPipes
                        'Warning message if design requirement name exists
                        If PipeConstraints.CheckDupConstraintSetName(DRInputName) = True Then
                            DRNumText = "Design Requirement name """ & DRInputName & """ already exists. Please enter a new name."
                            ShowMessage(DRNumText, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.NoHelp, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                            DoneFlag = False

                        Else
                            DoneFlag = True
                            ' CreateConstraintSet returns the index used as the grid row.
                            ' AddNewRow True appends that row before it is filled.
                            NewDRIndex = PipeConstraints.CreateConstraintSet(DRInputName)
                            AddDRItemToGrid(PipeConstraints, NewDRIndex, True, False)
                        End If

                    Case constraintTypeEnum.constraintPumps
                        'Warning message if design requirement name exists
                        If PumpConstraints.CheckDupConstraintSetName(DRInputName) = True Then
                            DRNumText = "Design Requirement name """ & DRInputName & """ already exists. Please enter a new name."
                            ShowMessage(DRNumText, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.NoHelp, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                            DoneFlag = False

                        Else
                            DoneFlag = True
                            NewDRIndex = PumpConstraints.CreateConstraintSet(DRInputName)
                            AddDRItemToGrid(PumpConstraints, NewDRIndex, True, False)
                        End If

                    Case constraintTypeEnum.constraintCVs
                        'Warning message if design requirement name exists
                        If CVConstraints.CheckDupConstraintSetName(DRInputName) = True Then
                            DRNumText = "Design Requirement name """ & DRInputName & """ already exists. Please enter a new name."
                            ShowMessage(DRNumText, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.NoHelp, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                            DoneFlag = False

                        Else
                            DoneFlag = True
                            NewDRIndex = CVConstraints.CreateConstraintSet(DRInputName)
                            AddDRItemToGrid(CVConstraints, NewDRIndex, True, False)
                        End If

                    Case constraintTypeEnum.constraintJcts
                        'Warning message if design requirement name exists
                        If JctConstraints.CheckDupConstraintSetName(DRInputName) = True Then
                            DRNumText = "Design Requirement name """ & DRInputName & """ already exists. Please enter a new name."
                            ShowMessage(DRNumText, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.NoHelp, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                            DoneFlag = False

                        Else
                            DoneFlag = True
                            NewDRIndex = JctConstraints.CreateConstraintSet(DRInputName)
                            ' Only junction sets pass True, so only their column 2 text gets the
                            ' "(junction type)" suffix.
                            AddDRItemToGrid(JctConstraints, NewDRIndex, True, True)
                        End If

                End Select

            Loop Until DoneFlag = True

            ' Reached only after a set was created, so the model is marked changed exactly once
            ' per new requirement.
            FORMSizingPanel.SetModelSaveFlag()
            SetDRGridAlignment()

            With GRD_DesignReqApplication
                ' The grid is hidden while the column is added and formatted, then shown again
                ' after Refresh.
                .Visible = False
                ' The new requirement's column is appended as the last column. Its header text is
                ' the name, and its header cell data is its column index, matching the renumbering
                ' done after a deletion.
                .Cols = .Cols + 1
                .RowHeight(0) = 40
                .Cell(CellPropertySettings.flexcpText, 0, .Cols - 1) = DRInputName

                CommonControls.SetGridCellDataInteger(GRD_DesignReqApplication, .Cols - 1, 0, .Cols - 1)

                .FixedAlignment(.Cols - 1) = AlignmentSettings.flexAlignCenterCenter  'center align
                .ColAlignment(.Cols - 1) = AlignmentSettings.flexAlignLeftBottom  'Left Align

                .Cell(CellPropertySettings.flexcpFontBold, 0, .Cols - 1) = True
                ' Every body row of the new column is set bold, starting from row 1 under the
                ' header.
                For for_index = 1 To .Rows - 1
                    .Cell(CellPropertySettings.flexcpFontBold, for_index, .Cols - 1) = True
                Next

                UpdateDRApplicationGridHeaders()
                ShowHideCheckboxes(GRD_DesignReqApplication.Cols - 1, False)

                ' Header rows get header formatting in the new column after the checkbox
                ' visibility has been set.
                For for_index = 1 To .Rows - 1
                    If .RowData(for_index) = 0 Then  'RowData is used to store headerRow Flag for pipe grid
                        CommonControls.SetHeaderRowByColumn(GRD_DesignReqApplication, for_index, .Cols - 1)
                    End If
                Next for_index

                .AutoSizeCol(.Cols - 1)

                .Refresh()
                .Visible = True
            End With

            Graphics.VisualOutput.ResizeDRArrays()
            ' Selects the newly appended row at column 5, where AddDRItemToGrid writes the
            ' constraint value, and gives the grid focus.
            GRD_DesignRequirements.Row = GRD_DesignRequirements.Rows - 1
            GRD_DesignRequirements.Col = 5
            GRD_DesignRequirements.Focus()

        Catch ex As Exception
            ' Any exception in creation or grid setup is reported in a message box rather than
            ' raised.
            ShowMessage(ex, Me, "")
        Finally
            DRInput.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Colors rows of the application grid. For pipes, only header rows (RowData 0) are colored:
    ''' the "Not in Group" row gets its own color, and other header rows get a lightened group color
    ''' unless column 0's cell data string is "DDC". For other object types, column 0 is made bold,
    ''' and junctions also get column 1 bold.
    ''' </summary>
    Private Sub SetDRApplicationGridColors()
        Dim rowIndex As Integer

        With GRD_DesignReqApplication
            For rowIndex = 1 To .Rows - 1
                If ActiveDesignReqObjType = constraintTypeEnum.constraintPipes Then    'Set pipe colors
                    If .RowData(rowIndex) = 0 Then
                        ' The comparison is on the exact text, including the eight leading spaces.
                        If .TextMatrix(rowIndex, 0) = "        Not in Group" Then
                            .Cell(CellPropertySettings.flexcpBackColor, rowIndex, 0, rowIndex, .Cols - 1) = SizingPrefs.SizingColors(sizingColorsEnum.sizingColorNotInGroup)
                            .Cell(CellPropertySettings.flexcpFontBold, rowIndex, 0, rowIndex, .Cols - 1) = True
                            CommonControls.SetGridCellColor(GRD_DesignReqApplication, SizingPrefs.SizingColors(sizingColorsEnum.sizingColorNotInGroup), rowIndex, 0, rowIndex, .Cols - 1)
                        Else
                            If CommonControls.GetGridCellDataString(GRD_DesignReqApplication, rowIndex, 0) <> "DDC" Then
                                .Cell(CellPropertySettings.flexcpBackColor, rowIndex, 0, rowIndex, .Cols - 1) = ControlPaint.Light(SizingPrefs.SizingColors(sizingColorsEnum.sizingColorCSG))
                                .Cell(CellPropertySettings.flexcpFontBold, rowIndex, 0, rowIndex, .Cols - 1) = True
                                CommonControls.SetGridCellColor(GRD_DesignReqApplication, SizingPrefs.SizingColors(sizingColorsEnum.sizingColorCSG), rowIndex, 0, rowIndex, .Cols - 1)
                            End If
                        End If
                    End If

                Else
                    .Cell(CellPropertySettings.flexcpFontBold, rowIndex, 0) = True

                    If ActiveDesignReqObjType = constraintTypeEnum.constraintJcts Then
                        .Cell(CellPropertySettings.flexcpFontBold, rowIndex, 1) = True
                    End If
                End If
            Next rowIndex
        End With

    End Sub

    ''' <summary>
    ''' Writes set DRIndex into grid row DRIndex, so when AddNewRow is True the caller must pass the
    ''' index of the row being appended. Columns are 0 index, 1 name, 2 family, 3 location, 4
    ''' max/min, 5 value and 6 units, and only the set's first parameter is shown. A set with no
    ''' parameters shows "&lt;select parameter&gt;" with blank cells.
    ''' </summary>
    Private Sub AddDRItemToGrid(ByRef LocalConstraintObj As DesignRequirementMgr, ByVal DRIndex As Integer, ByVal AddNewRow As Boolean, ByVal ThisIsGenJctType As Boolean)
        Dim ConstraintType As String
        Dim ValidJunctType As String

        With GRD_DesignRequirements
            If AddNewRow = True Then
                .AddItem("")
                .InitCellDataStructForRow(DRIndex)
            End If

            .Cell(CellPropertySettings.flexcpText, DRIndex, 0) = DRIndex.ToString
            .Cell(CellPropertySettings.flexcpText, DRIndex, 1) = LocalConstraintObj.ConstraintSet(DRIndex).SetName

            If LocalConstraintObj.ConstraintSet(DRIndex).NumConstraintParams > 0 Then

                If ThisIsGenJctType = True Then
                    ' ConstraintSet(DRIndex)(1) is the first parameter's constraint type. It is
                    ' the key into the manager's family, location and max/min tables.
                    ConstraintType = LocalConstraintObj.ConstraintTypeFamilyName(LocalConstraintObj.ConstraintSet(DRIndex)(1))
                    ValidJunctType = LocalConstraintObj.ValidJunctionType(LocalConstraintObj.ConstraintSet(DRIndex).ConstraintType(1))
                    ConstraintType = ConstraintType & " (" & ValidJunctType & ")"
                    .Cell(CellPropertySettings.flexcpText, DRIndex, 2) = ConstraintType
                Else
                    .Cell(CellPropertySettings.flexcpText, DRIndex, 2) = LocalConstraintObj.ConstraintTypeFamilyName(LocalConstraintObj.ConstraintSet(DRIndex)(1))
                End If

                ' The type number is also stored as the column 2 cell's integer data, alongside
                ' the displayed text.
                CommonControls.SetGridCellDataInteger(GRD_DesignRequirements, LocalConstraintObj.ConstraintSet(DRIndex)(1), DRIndex, 2)

                .Cell(CellPropertySettings.flexcpText, DRIndex, 3) = GetParamLocationText(CType(LocalConstraintObj.ConstraintTypeLocation(LocalConstraintObj.ConstraintSet(DRIndex)(1)), ParamLocationEnum))
                .Cell(CellPropertySettings.flexcpText, DRIndex, 4) = GetConstraintMaxMinText(CType(LocalConstraintObj(LocalConstraintObj.ConstraintSet(DRIndex)(1)), ConstraintMinMaxEnum))

                ' Single.MinValue is the marker for no value and is shown as an empty cell. A
                ' stored 12.5 is shown as "12.5".
                If LocalConstraintObj.ConstraintSet(DRIndex).ConstraintValue(1) <> Single.MinValue Then
                    .Cell(CellPropertySettings.flexcpText, DRIndex, 5) = CStr(LocalConstraintObj.ConstraintSet(DRIndex).ConstraintValue(1))
                Else
                    .Cell(CellPropertySettings.flexcpText, DRIndex, 5) = ""
                End If

                ' Units are shown in the user's display form only when UnitsExist accepts the
                ' stored units; otherwise the cell shows NAConstant.
                If UnitsExist(LocalConstraintObj.ConstraintSet(DRIndex).ConstraintUnits(1)) = True Then
                    .Cell(CellPropertySettings.flexcpText, DRIndex, 6) = GetCustomDisplayUnit(LocalConstraintObj.ConstraintSet(DRIndex).ConstraintUnitType(1), LocalConstraintObj.ConstraintSet(DRIndex).ConstraintUnits(1))
                Else
                    .Cell(CellPropertySettings.flexcpText, DRIndex, 6) = NAConstant
                End If

            Else
                .Cell(CellPropertySettings.flexcpText, DRIndex, 2) = "<select parameter>"
                .Cell(CellPropertySettings.flexcpText, DRIndex, 3) = ""
                .Cell(CellPropertySettings.flexcpText, DRIndex, 4) = ""
                .Cell(CellPropertySettings.flexcpText, DRIndex, 5) = ""
                .Cell(CellPropertySettings.flexcpText, DRIndex, 6) = ""
            End If

            ' Alignment and row colors are reapplied after every write, so a refreshed row keeps
            ' the selection coloring logic.
            SetDRGridAlignment()
            SetDRGridRowColors(DRIndex)

        End With

    End Sub

    ''' <summary>
    ''' Optionally asks for confirmation, listing every pipe that uses the set, and returns False on
    ''' cancel without changing anything. Otherwise it removes the set from each pipe, deletes it
    ''' from PipeConstraints and removes its application-grid column, then returns True.
    ''' </summary>
    Private Function DeletePipeConstraintSet(ByVal DRIndex As Integer, ByVal ConfirmDeletion As Boolean) As Boolean
        'This returns true if something got deleted, and false if not.
        If EXE_Mode = True Then On Error Resume Next

        ' The name is read before deletion because pipes are matched to the set by name, not by
        ' index.
        Dim ConstraintName As String = PipeConstraints.ConstraintSet(DRIndex).SetName
        Dim for_index As Integer
        Dim ConstraintIndex As Integer
        Dim PipeUseListNumPipesWithConstraint As Integer = 0
        Dim PipeUseList() As String
        Dim DeleteResult As DialogResult

        If ConfirmDeletion = True Then
            For for_index = 1 To MaxPipeIndex
                'if this constraint set is being used for a pipe
                If PipeObj(for_index).GetConstraintIndexForPipe(ConstraintName) > 0 Then
                    PipeUseListNumPipesWithConstraint = PipeUseListNumPipesWithConstraint + 1
                    ' The list grows by one entry per matching pipe and uses slots 1 through the
                    ' count, leaving 0 empty. With two pipes the array runs 0 to 2 and the count
                    ' passed to ShowOKCancelWithArray is 2.
                    ReDim Preserve PipeUseList(PipeUseListNumPipesWithConstraint)   'create a new entry in the list of pipes
                    PipeUseList(PipeUseListNumPipesWithConstraint) = PipeObj(for_index).NumberAndName(True, 1, False)
                End If
            Next for_index

            Dim DeleteInfo As General_Info_Form
            DeleteInfo = New General_Info_Form
            With DeleteInfo
                ' A help topic is assigned only when the form has none yet.
                If .HelpTopic = HelpSource.HelpEnum.NoHelp Then .HelpTopic = HelpSource.HelpEnum.Constraint_Set_Definition
                .Text = "Delete Design Requirement"
                .LBL_Header.Text = "Design Requirement Info:"
                .LBL_Question.Text = "Are you sure you want to delete the design requirement: " & ConstraintName & "?"

                If PipeUseListNumPipesWithConstraint > 0 Then
                    With .LST_Info
                        Dim ConstraintOrConstraints As String
                        ' The count picks singular or plural wording, such as "1 pipe" or "3
                        ' pipes".
                        If PipeUseListNumPipesWithConstraint = 1 Then
                            ConstraintOrConstraints = "This design requirement is being used by 1 pipe."
                        Else
                            ConstraintOrConstraints = "This design requirement is being used by " & PipeUseListNumPipesWithConstraint & " pipes."
                        End If
                        .RENVEVIAListAdd(ConstraintOrConstraints)
                        .RENVEVIAListAdd("If you delete this design requirement, the pipes listed below will no longer have this design requirement.")
                        .RENVEVIAListAdd("")
                    End With
                    .ShowOKCancelWithArray(PipeUseList, PipeUseListNumPipesWithConstraint, False, False)
                Else
                    DeleteInfo.LST_Info.RENVEVIAListAdd("No pipes are using this design requirement.")
                    .ShowOKCancel()
                End If
                DeleteResult = .ShowDialog(Me)
            End With
            ' The form is disposed before the result is checked; DeleteResult holds the answer.
            DeleteInfo.Dispose()
            If DeleteResult = DialogResult.Cancel Then
                Return False
            End If
        End If

        ' This removal runs with or without confirmation, so passing ConfirmDeletion False deletes
        ' silently.
        For for_index = 1 To MaxPipeIndex
            ConstraintIndex = PipeObj(for_index).GetConstraintIndexForPipe(ConstraintName)
            If ConstraintIndex > 0 Then
                PipeObj(for_index).RemoveConstraint(ConstraintName, ConstraintIndex)
                ' Each affected pipe's defined state is re-evaluated after it loses the
                ' requirement.
                PipeObj(for_index).IsPipeDefined(True, False)
            End If
        Next for_index

        ' The set is deleted from the manager only after every pipe reference to it has been
        ' removed.
        PipeConstraints.DeleteConstraintSet(DRIndex)

        With GRD_DesignReqApplication
            .Visible = False
            ' The application column at DRIndex belongs to this set, because each set's column is
            ' appended in creation order.
            .ColumnCollection.RemoveRange(DRIndex, 1)
            ' Removing a column shifts later columns left, so every header's cell data is
            ' reset to its new column index.
            For for_index = 1 To .Cols - 1
                CommonControls.SetGridCellDataInteger(GRD_DesignReqApplication, for_index, 0, for_index)
            Next for_index
            .Visible = True
        End With
        Return True
    End Function

End Class
