Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class SizingDesignRequirements_UC
    Inherits System.Windows.Forms.UserControl

#Region "Delete functions"
#Region "Delete Design Requirement"
    ''' <summary>
    ''' Removes pump set DRIndex from every pump that uses it, deletes the set and its application
    ''' grid column. Returns True when deleted and False when the user cancels. Passing
    ''' ConfirmDeletion False skips the dialog.
    ''' </summary>
    Private Function DeletePumpConstraintSet(ByVal DRIndex As Integer, ByVal ConfirmDeletion As Boolean) As Boolean
        ' This function handles the deletion of pump Design Requirement sets.
        ' It asks the user for confirmation before deleting.

        Dim ptr As Integer
        Dim JctCount As Integer
        Dim Index As Integer
        Dim i As Integer
        Dim ark As Integer
        Dim Row As Integer
        Dim col As Integer
        Dim DesignReqName As String
        Dim PrimaryLine() As String
        Dim ConstraintIndex As Integer
        Dim Result As DialogResult
        Dim found As Boolean
        Dim ans As MsgBoxResult
        Dim GridRows As Object
        Dim DesReqLstItems As Object

        ' In EXE_Mode any failing statement is skipped and the function still reaches Return True.
        ' The caller then removes the grid row even if the set or the column was not removed.
        If EXE_Mode Then 'We don't want the program to crash due to some unexpected results.
            On Error Resume Next
        End If


        ' The name is read before anything is deleted because components are searched and cleared
        ' by name. After DeleteConstraintSet the index no longer gives this set.
        DesignReqName = PumpConstraints.ConstraintSet(DRIndex).SetName

        If ConfirmDeletion Then
            'Verify that user wants to delete notes
            JctCount = 0
            ptr = ComponentData.NumberOfComponentTypes(ComponentData.ComponentTypeEnum.PumpComponentType)
            For ark = 1 To ptr
                If (JctPump(ark).JPump.GetConstraintIndexForJunction(DesignReqName) > 0) Then
                    JctCount = JctCount + 1
                    ' PrimaryLine is 1-based and grows by one per match, leaving element 0 unused.
                    ' With no matches it stays unallocated, but it is only passed on when JctCount
                    ' > 0.
                    ReDim Preserve PrimaryLine(JctCount)
                    PrimaryLine(JctCount) = JctPump(ark).NumberAndName
                End If
            Next ark

            With New General_Info_Form
                If .HelpTopic = -1 Then .HelpTopic = HelpSource.HelpEnum.Constraint_Set_Definition
                .Text = "Delete Design Requirement"
                .LBL_Header.Text = "Design Requirement Info:"
                .LBL_Question.Text = "Are you sure you want to delete the design requirement: " & DesignReqName & "?"
                If JctCount > 0 Then
                    If JctCount = 1 Then
                        With .LST_Info
                            .RENVEVIAListAdd("This design requirement is being used by 1 compressor/fan.")
                        End With
                    Else
                        With .LST_Info
                            .RENVEVIAListAdd("This design requirement is being used by " & JctCount & " compressors/fans.")
                        End With
                    End If
                    With .LST_Info
                        .RENVEVIAListAdd("If you delete this design requirement, the compressors/fans listed below will no longer have this design requirement.")
                        .RENVEVIAListAdd("")
                    End With
                    ' The count is passed with the array so only elements 1 to JctCount are
                    ' listed.
                    .ShowOKCancelWithArray(PrimaryLine, JctCount)
                Else
                    .LST_Info.RENVEVIAListAdd("No compressors/fans are using this design requirement.")
                    .ShowOKCancel()
                End If
                Result = .ShowDialog(Me)
                .Dispose()
            End With

            ' Only Cancel stops the deletion, and it returns False so the caller keeps the grid
            ' row. Any other dialog result goes on to delete.
            If Result = Windows.Forms.DialogResult.Cancel Then
                Exit Function
            End If
        End If

        ' Components are cleared before the set itself is deleted, while the name still identifies
        ' a live set.
        ptr = ComponentData.NumberOfComponentTypes(ComponentData.ComponentTypeEnum.PumpComponentType)
        For ark = 1 To ptr
            ConstraintIndex = JctPump(ark).JPump.GetConstraintIndexForJunction(DesignReqName)
            If (ConstraintIndex > 0) Then
                JctPump(ark).JPump.RemoveConstraint(DesignReqName, ConstraintIndex)
                ' Called for its side effect; the return value is not used.
                JctPump(ark).IsJctDefined(False) ' forces junction to reexamine constraint set
            End If
        Next ark

        ' This runs only after every pump has dropped the set, so no pump is left naming a deleted
        ' set.
        PumpConstraints.DeleteConstraintSet(DRIndex)

        With GRD_DesignReqApplication
            ' The grid is hidden while columns change so it is not redrawn between steps. It is
            ' shown again at the end of this block.
            .Visible = False
            .ColumnCollection.RemoveRange(DRIndex, 1)
            'There is no header change and so the header panel is not reset
            For col = 1 To .Cols - 1
                'Set it to its new column index
                CommonControls.SetGridCellDataInteger(GRD_DesignReqApplication, col, 0, col)
            Next col

            .Visible = True

        End With

        Return True

    End Function

    ''' <summary>
    ''' Same steps as DeletePumpConstraintSet, applied to control valves and CVConstraints.
    ''' </summary>
    Private Function DeleteCVConstraintSet(ByVal DRIndex As Integer, ByVal ConfirmDeletion As Boolean) As Boolean
        ' This function handles the deletion of control valve Design Requirement sets.
        ' It asks the user for confirmation before deleting.

        Dim ptr As Integer
        Dim JctCount As Integer
        Dim Index As Integer
        Dim i As Integer
        Dim ark As Integer
        Dim Row As Integer
        Dim col As Integer
        Dim DesignReqName As String
        Dim PrimaryLine() As String
        Dim ConstraintIndex As Integer
        Dim Result As DialogResult
        Dim found As Boolean
        Dim ans As MsgBoxResult
        Dim msg As String
        Dim DesReqLstItems As Object

        If EXE_Mode Then 'We don't want the program to crash due to some unexpected results.
            On Error Resume Next
        End If


        DesignReqName = CVConstraints.ConstraintSet(DRIndex).SetName

        If ConfirmDeletion Then
            'Verify that user wants to delete notes
            JctCount = 0
            ptr = ComponentData.NumberOfComponentTypes(ComponentData.ComponentTypeEnum.ControlValveComponentType)
            For ark = 1 To ptr
                If (JctControlValve(ark).JControlValve.GetConstraintIndexForJunction(DesignReqName) > 0) Then
                    JctCount = JctCount + 1
                    ReDim Preserve PrimaryLine(JctCount)
                    PrimaryLine(JctCount) = JctControlValve(ark).NumberAndName
                End If
            Next ark

            With New General_Info_Form
                If .HelpTopic = -1 Then .HelpTopic = HelpSource.HelpEnum.Constraint_Set_Definition
                .Text = "Delete Design Requirement"
                .LBL_Header.Text = "Design Requirement Info:"
                .LBL_Question.Text = "Are you sure you want to delete the design requirement: " & DesignReqName & "?"
                If JctCount > 0 Then
                    If JctCount = 1 Then
                        With .LST_Info
                            .RENVEVIAListAdd("This design requirement is being used by 1 control valve.")
                        End With
                    Else
                        With .LST_Info
                            .RENVEVIAListAdd("This design requirement is being used by " & JctCount & " control valves.")
                        End With
                    End If
                    With .LST_Info
                        .RENVEVIAListAdd("If you delete this design requirement, the control valves listed below will no longer have this design requirement.")
                        .RENVEVIAListAdd("")
                    End With
                    .ShowOKCancelWithArray(PrimaryLine, JctCount)
                Else
                    .LST_Info.RENVEVIAListAdd("No control valves are using this design requirement.")
                    .ShowOKCancel()
                End If
                Result = .ShowDialog(Me)
                .Dispose()
            End With

            If Result = Windows.Forms.DialogResult.Cancel Then
                Exit Function
            End If
        End If

        ptr = ComponentData.NumberOfComponentTypes(ComponentData.ComponentTypeEnum.ControlValveComponentType)
        For ark = 1 To ptr
            ConstraintIndex = JctControlValve(ark).JControlValve.GetConstraintIndexForJunction(DesignReqName)
            If (ConstraintIndex > 0) Then
                JctControlValve(ark).JControlValve.RemoveConstraint(DesignReqName, ConstraintIndex)
                JctControlValve(ark).IsJctDefined(False) ' forces junction to reexamine constraint sets
            End If
        Next ark

        CVConstraints.DeleteConstraintSet(DRIndex)
        With GRD_DesignReqApplication
            .Visible = False
            .ColumnCollection.RemoveRange(DRIndex, 1)
            'There is no header change and so the header panel is not reset
            For col = 1 To .Cols - 1
                'Set it to its new column index
                CommonControls.SetGridCellDataInteger(GRD_DesignReqApplication, col, 0, col)
            Next col

            .Visible = True
        End With

        Return True

    End Function

    ''' <summary>
    ''' Same steps as DeletePumpConstraintSet, applied to junctions that use general constraints and
    ''' to JctConstraints.
    ''' </summary>
    Private Function DeleteJctConstraintSet(ByVal DRIndex As Integer, ByVal ConfirmDeletion As Boolean) As Boolean
        ' This function handles the deletion of junction Design Requirement sets.
        ' It asks the user for confirmation before deleting.

        Dim junction As Integer
        Dim jctCount As Integer
        Dim Index As Integer
        Dim i As Integer
        Dim ark As Integer
        Dim Row, col, cs As Integer
        Dim DesignReqName As String
        Dim PrimaryLine() As String
        Dim ConstraintIndex As Integer
        Dim Result As DialogResult
        Dim found As Boolean
        Dim ans As MsgBoxResult
        Dim msg As String
        Dim DesReqLstItems As Object

        If EXE_Mode Then 'We don't want the program to crash due to some unexpected results.
            On Error Resume Next
        End If


        DesignReqName = JctConstraints.ConstraintSet(DRIndex).SetName

        If ConfirmDeletion Then
            'Verify that user wants to delete notes
            jctCount = 0
            For ark = 1 To MaxJctIndex
                ' Only junctions with JctUsesGeneralConstraints are counted. The removal loop
                ' below uses the same test, so the count shown in the dialog matches the junctions
                ' that are changed.
                If JctObj(ark).JctUsesGeneralConstraints Then
                    If (JctObj(ark).SpecificJunctionType.GetConstraintIndexForJunction(DesignReqName) > 0) Then
                        jctCount = jctCount + 1
                        ReDim Preserve PrimaryLine(jctCount)
                        PrimaryLine(jctCount) = JctObj(ark).NumberAndName
                    End If
                End If
            Next ark

            With New General_Info_Form
                If .HelpTopic = -1 Then .HelpTopic = HelpSource.HelpEnum.Constraint_Set_Definition
                .Text = "Delete Design Requirement"
                .LBL_Header.Text = "Design Requirement Info:"
                .LBL_Question.Text = "Are you sure you want to delete the design requirement: " & DesignReqName & "?"
                If jctCount > 0 Then
                    If jctCount = 1 Then
                        With .LST_Info
                            .RENVEVIAListAdd("This design requirement is being used by 1 junction.")
                        End With
                    Else
                        With .LST_Info
                            .RENVEVIAListAdd("This design requirement is being used by " & jctCount & " junctions.")
                        End With
                    End If
                    With .LST_Info
                        .RENVEVIAListAdd("If you delete this design requirement, the junctions listed below will no longer have this design requirement.")
                        .RENVEVIAListAdd("")
                    End With
                    .ShowOKCancelWithArray(PrimaryLine, jctCount)
                Else
                    .LST_Info.RENVEVIAListAdd("No junctions are using this design requirement.")
                    .ShowOKCancel()
                End If
                Result = .ShowDialog(Me)
                .Dispose()
            End With

            If Result = Windows.Forms.DialogResult.Cancel Then
                Exit Function
            End If
        End If

        For ark = 1 To MaxJctIndex
            ' The same filter as the counting loop, so only the junctions listed to the user are
            ' changed.
            If JctObj(ark).JctUsesGeneralConstraints Then
                ConstraintIndex = JctObj(ark).SpecificJunctionType.GetConstraintIndexForJunction(DesignReqName)
                If (ConstraintIndex > 0) Then
                    JctObj(ark).SpecificJunctionType.RemoveConstraint(DesignReqName, ConstraintIndex)
                    JctObj(ark).IsJctDefined(False) ' forces junction to reexamine constraint sets
                End If
            End If
        Next ark

        JctConstraints.DeleteConstraintSet(DRIndex)
        With GRD_DesignReqApplication
            .Visible = False
            'The +1 is to compensate for the first column which contains the junction name.
            .ColumnCollection.RemoveRange(If((ActiveDesignReqObjType = constraintTypeEnum.constraintJcts), DRIndex + 1, DRIndex), 1)
            ' The renumbering starts after the junction-name column when junctions are active,
            ' matching the offset used in the removal above.
            cs = If((ActiveDesignReqObjType = constraintTypeEnum.constraintJcts), 2, 1)
            For col = cs To .Cols - 1
                'Set it to its new column index
                CommonControls.SetGridCellDataInteger(GRD_DesignReqApplication, col, 0, col)
            Next col

            .Visible = True
        End With

        Return True

    End Function

    ''' <summary>
    ''' Grid row i is passed as the set index, so row numbers in GRD_DesignRequirements must stay
    ''' equal to set indices.
    ''' </summary>
    Private Sub BTN_DeleteDR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_DeleteDR.Click
        'This function deletes the selected row from the design requirement table if it is not being used by an object.
        Dim i As Integer
        Dim DeleteResult As Boolean
        Dim msg As String

        'Check to see if the deletion can occur.
        With GRD_DesignRequirements
            If RowsAreSelected() Then 'it is selected and may be deleted
                'full check already done
                i = FindSelectedRow()
                ' If no case matches, DeleteResult stays False and nothing is removed.
                Select Case ActiveDesignReqObjType
                    Case constraintTypeEnum.constraintPipes
                        DeleteResult = DeletePipeConstraintSet(i, True)
                    Case constraintTypeEnum.constraintPumps
                        DeleteResult = DeletePumpConstraintSet(i, True)
                    Case constraintTypeEnum.constraintCVs
                        DeleteResult = DeleteCVConstraintSet(i, True)
                    Case constraintTypeEnum.constraintJcts
                        DeleteResult = DeleteJctConstraintSet(i, True)
                End Select
                ' The grid row is removed only after the set was deleted, so rows and sets stay in
                ' step. A cancelled deletion leaves both unchanged.
                If DeleteResult Then 'we must remove the selection of the graph for the deleted item
                    GRD_DesignRequirements.RemoveItem(i)
                    ' Renumbers column 0 so rows keep matching set indices. Deleting row 2 of 4
                    ' makes old rows 3 and 4 read 2 and 3.
                    ResetGridIndices(GRD_DesignRequirements)
                    FORMSizingPanel.SetModelSaveFlag()
                    'Resort the Design requirement arrays.
                    Graphics.VisualOutput.ResizeDRArrays()
                End If
            Else 'Nothing is selected
                msg = "No row is selected for deletion."
                ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            End If
        End With

        ' The button is disabled whatever the outcome, so a row must be selected again before the
        ' next delete.
        BTN_DeleteDR.Enabled = False
        'Set focus after enabling
        BTN_NewDR.Focus()

    End Sub

    ''' <summary>
    ''' Writes 1 to Rows-1 into column 0 of every row below the header, so row number and shown
    ''' index always agree.
    ''' </summary>
    Private Sub ResetGridIndices(ByRef Grid1 As C1FlexGridClassic)
        'This sub resets the grid so that the correct indices are ALWAYS there.

        Dim Row As Integer

        With Grid1
            For Row = 1 To .Rows - 1
                .TextMatrix(Row, 0) = Row.ToString
            Next Row
        End With

    End Sub

#End Region 'Delete Design Requirement
#End Region 'Delete functions

#Region "Copy and Paste functions"
    Private Sub BTN_DuplicateDR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_DuplicateDR.Click
        ' This function handles the duplication of design requirements.
        ' The code, and documentation of some of the code was taken from the DuplicateJunctionData_UC code.

        Dim ConstraintIndex, NewindexCount As Integer
        Dim iCnt As Integer
        Dim Success As Boolean
        Dim NewName As String
        Dim GridPtr As Integer
        Dim DesignReqPtr As DesignRequirementMgr
        Dim Result As DialogResult
        Dim Msg As String
        Dim DesignReqNameFrm As New General_Textbox_Form

        Try
            'Copy Data
            With GRD_DesignRequirements
                ' Row 0 is the header. The selected row number is used directly as the index of
                ' the set to copy.
                If .Row > 0 Then
                    'Get the design requirement index.
                    ConstraintIndex = .Row
                    NewName = .TextMatrix(.Row, .Col)
                Else
                    Msg = "Please select a design requirement to duplicate."
                    ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                    Exit Sub
                End If
            End With

            ' Repeats the name dialog until a unique name is entered or the user cancels. Cancel
            ' exits before anything is created.
            Do
                'This is used to change the name of the new design requirement.
                With DesignReqNameFrm
                    .Text = "New Design Requirement Name"
                    .LBL_Header.Text = "Design Requirement Name:"
                    ' The suggested name uses the smallest n from 1 whose "Design Requirement n"
                    ' is not found. With 1 and 3 present it proposes 2; with 1 and 2 present it
                    ' proposes 3. It is worked out again on every pass, replacing a rejected
                    ' entry.
                    iCnt = 1
                    ' If no case matches, DesignReqPtr stays Nothing. The lookup below then throws
                    ' and the Catch reports it.
                    Select Case ActiveDesignReqObjType
                        Case constraintTypeEnum.constraintPipes
                            DesignReqPtr = PipeConstraints
                        Case constraintTypeEnum.constraintPumps
                            DesignReqPtr = PumpConstraints
                        Case constraintTypeEnum.constraintCVs
                            DesignReqPtr = CVConstraints
                        Case constraintTypeEnum.constraintJcts
                            DesignReqPtr = JctConstraints

                    End Select
                    Do While DesignReqPtr.GetConstraintSetIndex("Design Requirement " & iCnt.ToString) > 0
                        iCnt = iCnt + 1
                    Loop
                    .TXT_Name.Text = "Design Requirement " & iCnt.ToString
                    Result = .ShowDialog(Me)
                End With

                If (Result = Windows.Forms.DialogResult.Cancel) Then
                    Exit Sub
                End If

                ' The trimmed text is what is checked for duplicates and stored as the new name.
                NewName = DesignReqNameFrm.TXT_Name.Text.Trim

                Select Case ActiveDesignReqObjType
                    Case constraintTypeEnum.constraintPipes
                        If (PipeConstraints.CheckDupConstraintSetName(NewName)) Then
                            Msg = "Design Requirement name " & Chr(34) & NewName & Chr(34) & " already exists. Please enter a new name."
                            ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                            Success = False
                        Else
                            Success = True
                            ' The new set is created first and then filled from the selected set,
                            ' so the selected set is left unchanged.
                            NewindexCount = PipeConstraints.CreateConstraintSet(NewName)
                            'The name is set just in case it changes later in the process.
                            PipeConstraints.ConstraintSet(NewindexCount).SetName = NewName
                            'Update new design requirement to be the same as the one selected
                            PipeConstraints.ConstraintSet(NewindexCount).CopyMeFrom(PipeConstraints.ConstraintSet(ConstraintIndex))
                            'popuate the grid for this row with the data
                            AddDRItemToGrid(PipeConstraints, NewindexCount, True, False)
                        End If
                    Case constraintTypeEnum.constraintPumps
                        If (PumpConstraints.CheckDupConstraintSetName(NewName)) Then
                            Msg = "Design Requirement name " & Chr(34) & NewName & Chr(34) & " already exists. Please enter a new name."
                            ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                            Success = False
                        Else
                            Success = True
                            NewindexCount = PumpConstraints.CreateConstraintSet(NewName)
                            'The name is set just in case it changes later in the process.
                            PumpConstraints.ConstraintSet(NewindexCount).SetName = NewName
                            'Update new design requirement to be the same as the one selected
                            PumpConstraints.ConstraintSet(NewindexCount).CopyMeFrom(PumpConstraints.ConstraintSet(ConstraintIndex))
                            'popuate the grid for this row with the data
                            AddDRItemToGrid(PumpConstraints, NewindexCount, True, False)
                        End If
                    Case constraintTypeEnum.constraintCVs
                        If (CVConstraints.CheckDupConstraintSetName(NewName)) Then
                            Msg = "Design Requirement name " & Chr(34) & NewName & Chr(34) & " already exists. Please enter a new name."
                            ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                            Success = False
                        Else
                            Success = True
                            NewindexCount = CVConstraints.CreateConstraintSet(NewName)
                            'The name is set just in case it changes later in the process.
                            CVConstraints.ConstraintSet(NewindexCount).SetName = NewName
                            'Update new design requirement to be the same as the one selected
                            CVConstraints.ConstraintSet(NewindexCount).CopyMeFrom(CVConstraints.ConstraintSet(ConstraintIndex))
                            'popuate the grid for this row with the data
                            AddDRItemToGrid(CVConstraints, NewindexCount, True, False)
                        End If
                    Case constraintTypeEnum.constraintJcts
                        If (JctConstraints.CheckDupConstraintSetName(NewName)) Then
                            Msg = "Design Requirement name " & Chr(34) & NewName & Chr(34) & " already exists. Please enter a new name."
                            ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                            Success = False
                        Else
                            Success = True
                            NewindexCount = JctConstraints.CreateConstraintSet(NewName)
                            'The name is set just in case it changes later in the process.
                            JctConstraints.ConstraintSet(NewindexCount).SetName = NewName
                            'Update new design requirement to be the same as the one selected
                            JctConstraints.ConstraintSet(NewindexCount).CopyMeFrom(JctConstraints.ConstraintSet(ConstraintIndex))
                            'popuate the grid for this row with the data
                            AddDRItemToGrid(JctConstraints, NewindexCount, True, True)
                        End If
                End Select
            Loop While Not Success

            ' Marks the model as changed once a copy has been added.
            FORMSizingPanel.SetModelSaveFlag()

            GRD_DesignRequirements.AutoSizeCol(1)
            GRD_DesignRequirements.AutoSizeCols(2, 6, 20)


            'A column is added on the DR application grid for each DR.
            With GRD_DesignReqApplication
                .Visible = False
                ' The new set gets a new last column in the application grid, and its header cell
                ' data is that column's index.
                .Cols = .Cols + 1
                .RowHeight(0) = 40
                .Cell(CellPropertySettings.flexcpText, 0, .Cols - 1) = NewName
                'Set the cell data to the index of the column
                CommonControls.SetGridCellDataInteger(GRD_DesignReqApplication, .Cols - 1, 0, .Cols - 1)
                .FixedAlignment(.Cols - 1) = AlignmentSettings.flexAlignCenterCenter
                .ColAlignment(.Cols - 1) = AlignmentSettings.flexAlignLeftBottom
                .Cell(CellPropertySettings.flexcpFontBold, 0, .Cols - 1) = True
                For GridPtr = 1 To .Rows - 1
                    .Cell(CellPropertySettings.flexcpFontBold, GridPtr, .Cols - 1) = True
                Next GridPtr
                UpdateDRApplicationGridHeaders()
                'set all the checkboxes invisible
                With GRD_DesignReqApplication
                    ShowHideCheckboxes(.Cols - 1, False)
                    For iCnt = 1 To .Rows - 1
                        ' Rows whose RowData is 0 get header formatting in the new column.
                        If (.RowData(iCnt) = 0) Then
                            CommonControls.SetHeaderRowByColumn(GRD_DesignReqApplication, iCnt, .Cols - 1)
                        End If
                    Next iCnt
                End With
                .AutoSizeCol(.Cols - 1)
                .Visible = True
            End With

        Catch ex As Exception
            ' Errors are shown to the user and not rethrown. Changes made before the failure, such
            ' as a created set, are not undone.
            ShowMessage(ex, Me, "")
        Finally
            DesignReqNameFrm.Dispose()
        End Try

    End Sub

#Region "Paste Constraint Set Methods"

#End Region 'Paste Constraint Set Methods
#End Region 'Copy and Paste functions

End Class
