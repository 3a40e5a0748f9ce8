Imports AFT
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class SizingDesignRequirements_UC
    Inherits System.Windows.Forms.UserControl

#Region " GLOBAL Defs Region "

    Private Enum constraintTypeEnum
        constraintPipes = 0
        constraintPumps = 1
        constraintCVs = 2
        constraintJcts = 3
    End Enum

    ''' <summary>
    ''' This enumeration defined the columns in the GRD_DesignRequirements grid.
    ''' NOTE: There are fixed columns in this grid.
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum grdDRColEnum
        grdDRColFixed = 0
        grdDRColName = 1
        grdDRColParameter = 2
        grdDRParamLocation = 3
        grdDRParamMaxMin = 4
        grdDRColValue = 5
        grdDRColValueUnits = 6
        ''' <summary>
        ''' Alias for the last column, the units column, for use as an upper bound.
        ''' </summary>
        grdDRColMax = grdDRColValueUnits
        ' Second set of names used by the cell-edit handler in SizingDesignRequirements_UC.ApplicationMatrixAndEditor.vb,
        ' matched by what each of its cases does: colLoc reloads the location and max/min lists
        ' (a new parameter), colMinVal/colMaxVal re-derive the type from the combo (as
        ' DetermineNewParameterTypeIndex does for Location and Max/Min), colParam does nothing (values
        ' are handled elsewhere), and colType is the parameter cell whose cell data holds the type.
        colLoc = grdDRColParameter
        colType = grdDRColParameter
        colMinVal = grdDRParamLocation
        colMaxVal = grdDRParamMaxMin
        colParam = grdDRColValue
        colUnits = grdDRColValueUnits
    End Enum

    ''' <summary>
    ''' This enumeration defined the columns in the GRD_AssignDR grid.
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum grdDRAColEnum
        grdDRAColItem = 0
        grdDRAColApply = 1
    End Enum

    Private Enum gridTypeEnum
        gridRequirements = 0
        gridApplication = 1
    End Enum

    Private Enum ActionEnum
        ActionDelete = 1
        ActionRename = 2
        ActionSave = 3
        ActionSaveAll = 4
        ActionLoad = 5
    End Enum

    Private Enum ApplyGridParentRowTypeEnum
        ParentRowCSG = 0
        ParentRowDDC = 1
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        ParentRowPipe = 2
    End Enum

    ''' <summary>
    ''' -1 means no design requirement is current.
    ''' </summary>
    Private CurrentDesignReqIndex As Integer = -1
    Private ConstraintFamilyNameList As New SortedList(Of String, String)
    Private pnlClickFlag As Boolean = False

    Private mouseX_Apply As Integer = 0
    Private mouseY_Apply As Integer = 0
    Private mouseX_Req As Integer = 0
    Private mouseY_Req As Integer = 0
    Private RightMouseClick As Boolean = False

    ''' <summary>
    ''' This enumeration defined the sections of the GRD_DesignReqApplication grid.
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum sizegroupEnum
        sizegroupPipes = 0
        sizegroupBasis = 1
        sizegroupNone = 2
        sizegroupRegular = 3
        sizegroupDependent = 4
        sizegroupGroup = 5
        sizegroupErr = 6
    End Enum

    Private NAConstant As String = "N/A"

    Private Enum optbuttonIconsEnum
        optbuttonNothing = -1
        optbuttonPipeParameters = 0
        optbuttonPumpParameters = 1
        optbuttonControlValveParameters = 2
        optbuttonGeneralJctParameters = 3
    End Enum

    Private OptimizationButtonIcons As ImageList = New ImageList

#End Region 'GLOBAL Defs Region

    Friend Sub New()
        InitializeComponent()
    End Sub

#Region " DesignReq Tab Functions"

    Private Function DetermineNewParameterTypeIndex(ByRef LocalConstraintObject As DesignRequirementMgr, ByRef SelectedColumn As grdDRColEnum) As Integer

        Dim NewParameterTypeIndex As Integer = -1
        Dim CurrentFamilyName As String
        Dim CurrentConstraintType As String

        ' Whichever column is being edited takes its value from the combo box. The other two
        ' columns are read from the grid row, so the lookup uses the pending choice together with
        ' the current ones.
        If SelectedColumn = grdDRColEnum.grdDRColParameter Then
            'New value will be determined by combo list selection.
            CurrentFamilyName = CMB_DesignReqEditor.SelectedItem.ToString()
        Else 'Value will be determined by grid table value.
            CurrentFamilyName = GRD_DesignRequirements.TextMatrix(FilledRow, grdDRColEnum.grdDRColParameter)
        End If

        'Truncate the (...) portion from the name for Nodal 'UnitVolFracDiff' parameter.
        If CurrentFamilyName.Contains("(") And CurrentFamilyName <> "Gradeline Hydraulic (HGL)" And
           CurrentFamilyName <> "Gradeline Energy (EGL)" Then
            ' Cuts the name at the space before the first "(", so "Name (suffix)" becomes "Name".
            ' The HGL and EGL names are left whole because the bracketed part belongs to their
            ' family name.
            CurrentFamilyName = CurrentFamilyName.Remove(CurrentFamilyName.IndexOf("(") - 1)
        End If

        'Define the maxmin value and the param location for constraint type determination
        Dim ConstraintMaxMinValue As ConstraintMinMaxEnum
        Dim ParamLocationValue As ParamLocationEnum

        If SelectedColumn = grdDRColEnum.grdDRParamMaxMin Then
            'New value will be determined by combo list selection.
            ConstraintMaxMinValue = GetConstraintMaxMinValueFromText(CMB_DesignReqEditor.SelectedItem)
        Else
            CurrentConstraintType = GRD_DesignRequirements.TextMatrix(FilledRow, grdDRColEnum.grdDRParamMaxMin)
            ConstraintMaxMinValue = GetConstraintMaxMinValueFromText(CurrentConstraintType)
        End If

        If SelectedColumn = grdDRColEnum.grdDRParamLocation Then
            'New value will be determined by combo list selection.
            ParamLocationValue = GetConstraintLocationValueFromText(CMB_DesignReqEditor.SelectedItem)
        Else
            CurrentConstraintType = GRD_DesignRequirements.TextMatrix(FilledRow, grdDRColEnum.grdDRParamLocation)
            ParamLocationValue = GetConstraintLocationValueFromText(CurrentConstraintType)
        End If

        'Determine the Design Requirement constraint type for the parameter type and maxmin choices specified.
        With LocalConstraintObject
            ' Constraint types are numbered from 1. The index is set only when family name,
            ' location and max/min all match. Otherwise it stays -1.
            For ConsTypeLoop As Integer = 1 To .NumConstraintTypes
                If .ConstraintTypeFamilyName(ConsTypeLoop) = CurrentFamilyName Then
                    If .ConstraintTypeLocation(ConsTypeLoop) = ParamLocationValue Then
                        If .ConstraintMinMax(ConsTypeLoop) = ConstraintMaxMinValue Then
                            NewParameterTypeIndex = ConsTypeLoop
                            Exit For
                        End If
                    End If
                End If
            Next

        End With

        ' The result is stored in the parameter cell's data even when it is -1, so that cell's
        ' data can hold an invalid type index.
        Call CommonControls.SetGridCellDataInteger(GRD_DesignRequirements, NewParameterTypeIndex, FilledRow, grdDRColEnum.grdDRColParameter)

        Return NewParameterTypeIndex
    End Function

    Private Sub UpdateConstraintData(ByRef LocalConstraintObject As DesignRequirementMgr, ByRef LocalDRIndex As Integer, ByRef LocalDRTypeIndex As Integer, ByRef SelectedColumn As grdDRColEnum)
        With LocalConstraintObject
            ' Only family index 1 is written; each set is handled here as holding a single
            ' constraint.
            .ConstraintSet(LocalDRIndex).ConstraintIndex(1) = LocalDRTypeIndex
            ' A negative unit type means the parameter has no units, so "None" is stored and no
            ' unit conversion is attempted.
            If .ConstraintSet(LocalDRIndex).ConstraintUnitType(1) < 0 Then
                .ConstraintSet(LocalDRIndex).ConstraintUnits(1) = "None"
            Else
                Select Case SelectedColumn
                    Case grdDRColEnum.grdDRColValueUnits
                        .ConstraintSet(LocalDRIndex).ConstraintUnits(1) = GetRENVEVIAInternalUnit(.ConstraintSet(LocalDRIndex).ConstraintUnitType(1), CMB_DesignReqEditor.SelectedItem)
                    Case Else 'SelectedColumn = grdDRColEnum.grdDRColParameter
                        ' The units text is read from grid row LocalDRIndex, so the requirement
                        ' set index and its grid row must line up.
                        .ConstraintSet(LocalDRIndex).ConstraintUnits(1) = GetRENVEVIAInternalUnit(.ConstraintSet(LocalDRIndex).ConstraintUnitType(1), GRD_DesignRequirements.TextMatrix(LocalDRIndex, grdDRColEnum.grdDRColValueUnits))
                End Select
            End If
        End With
    End Sub

    ''' <summary>
    ''' The grid's current cell is moved back to the edited cell before the drop-down close handling
    ''' runs, so that handling acts on the right row and column.
    ''' </summary>
    Private Sub CMB_DesignReqEditor_SelectionChangeCommitted(sender As Object, e As System.EventArgs) Handles CMB_DesignReqEditor.SelectionChangeCommitted
        With GRD_DesignRequirements
            .Row = FilledRow
            .Col = FilledCol
            'Wordwrap and fit the column to all columns to fit the editor.
            .AutoSizeCol(FilledCol)
            .Focus()
        End With

        CMB_DesignReqEditor_DropDownClosed(sender, e)

    End Sub

    ''' <summary>
    ''' Only the value column is checked and the header row is skipped. Empty text passes, so a
    ''' value can be cleared. The text is parsed with the current culture, so "1e3" and "-2.5" are
    ''' accepted and "abc" is rejected.
    ''' </summary>
    Private Sub GRD_DesignRequirements_ValidateEdit(sender As Object, e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles GRD_DesignRequirements.ValidateEdit
        Dim ErrorMessage As String
        Dim row As Integer = e.Row
        Dim Col As Integer = e.Col

        If row = 0 Then Exit Sub
        If Col <> grdDRColEnum.grdDRColValue Then Exit Sub

        With GRD_DesignRequirements
            If Not String.IsNullOrEmpty(.EditText) Then
                Dim NewValue As String = .EditText
                Dim NumericValue As Double = 0.0
                If Not Double.TryParse(NewValue, NumericValue) Then
                    ErrorMessage = "Only real numbers are allowed for Design Requirement values. Please enter a new value."
                    Call ShowMessage(ErrorMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                    ' The edit text is cleared and the edit cancelled, so the rejected text never
                    ' reaches the cell.
                    .EditText = ""
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End With

        e.Cancel = False

    End Sub

    Private Sub GRD_DesignReqApplication_MouseEnter(sender As Object, e As System.EventArgs) Handles GRD_DesignReqApplication.MouseEnter
        'Set focus on the grid since the component can not. Needed to stop scroll to top issue.
        If Not GRD_DesignReqApplication.Focused Then GRD_DesignReqApplication.Focus()
    End Sub

    Private Sub GRD_DesignReqApplication_MouseEnterCell(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_DesignReqApplication.MouseEnterCell

        DRA_MouseRow = e.Row
        DRA_MouseCol = e.Col

        Dim count, filled As Integer

        If ActiveDesignReqObjType = constraintTypeEnum.constraintPipes Then
            ' Row data -1 marks a pipe name row. Any other value is a pipe row under it.
            If GRD_DesignReqApplication.RowData(DRA_MouseRow) = -1 Then
                'Mouse is over a Pipe name row. Turn off the disable info tooltip.
                TT_DisableInfo.Active = False
                Exit Sub
            Else
                'Mouse is over a pipe. Check the checkbox setting.
                If GRD_DesignReqApplication.Cols > 1 And DRA_MouseCol > 0 And DRA_MouseRow > 0 Then
                    'In table cells ie not fixed cells.
                    If GRD_DesignReqApplication.GetCellCheck(e.Row, 1) = 0 Then
                        'Turn on the disable info tooltip.
                        TT_DisableInfo.Active = True
                    Else
                        TT_DisableInfo.Active = False
                    End If
                    'Turn off Disable tooltip.
                Else
                    TT_DisableInfo.Active = False
                End If
            End If

        ElseIf ActiveDesignReqObjType = constraintTypeEnum.constraintJcts Then
            If GRD_DesignReqApplication.Cols <= 1 Then
                TT_DisableInfo.Active = False
            Else
                Dim RowType As Integer
                RowType = GRD_DesignReqApplication.RowData(e.Row)
                ' Row data of ParentRowDDC or above is used as an index into JctObj. Lower values
                ' are parent rows, which get no tooltip.
                If RowType >= ApplyGridParentRowTypeEnum.ParentRowDDC And e.Col > 1 Then
                    ' Grid column n maps to requirement set n - 1.
                    Dim Column As Integer = e.Col - 1  ' the column 0 is fixed column
                    If Not JctConstraints.IsValidConstraint(JctObj(RowType).JctType, JctConstraints.ConstraintSet(Column).ConstraintType(1)) Then
                        TT_DisableInfo.Active = True
                    Else
                        TT_DisableInfo.Active = False
                    End If
                Else
                    TT_DisableInfo.Active = False
                End If
            End If
        Else
            TT_DisableInfo.Active = False
        End If

        With GRD_DesignReqApplication

            ' Cells without a checkbox end here, so SectionCheckBoxSetting keeps the value from
            ' the last checkbox cell.
            If .Cell(CellPropertySettings.flexcpChecked, DRA_MouseRow, DRA_MouseCol) = CellCheckedSettings.flexNoCheckbox Then
                Exit Sub
            End If

            'Mouse is over a checkbox. Find the first checked checkbox above this one.
            'No checkbox likely to be present in Row 0, header.
            'Find beginning of section.
            Dim Index As Integer
            For Index = DRA_MouseRow To 1 Step -1
                count = .RowData(Index)
                If count = 0 Then
                    filled = Index
                    Exit For
                End If
            Next Index

            SectionCheckBoxSetting = .Cell(CellPropertySettings.flexcpChecked, filled, DRA_MouseCol)

        End With

    End Sub

    Private Sub Panel1_MouseEnter(sender As Object, e As EventArgs) Handles Panel1.MouseEnter
        GRD_DesignRequirements.FinishEditing()
    End Sub

    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint

    End Sub

    Private Sub SPL_DR_SplitterMoved(sender As Object, e As System.Windows.Forms.SplitterEventArgs) Handles SPL_DR.SplitterMoved
        'If pnlClickFlag = False and splitter moves. assign the actual location of the splitter to the previous location. This is the expanded setting for the splitter
        'to correctly get the setting of previousSplitLoc as the last splitter location before collapsing the panel but if the panel has not collapsed then the splitter
        'has been moved from the default setting and make a new default setting.
        'For instance, collapse the panel. then move the splitter. collapse the panel. The previousSplitLoc is not the same as the collapsed splitter location. 
        'but become the same whenever the splitter moves.

        If pnlClickFlag = False Then
            ' SplitterMoved also fires when the panel handlers below set SplitPosition. The flag
            ' keeps those moves from overwriting the position the user chose.
            previousSplitLoc = SPL_DR.SplitPosition
        End If

    End Sub

    Private Sub PNL_AssignDR_PanelContracted(ByVal p As AFTPanelXpand) Handles PNL_AssignDR.PanelContracted
        'Make boolean(btclikflag) if it true then the click the contract arrow otherwise it is false. therefore  when the splitter moves due
        'to the contract change the splitter property is false. When yes, the boolean flag is necessary.

        pnlClickFlag = True
        If PNL_DefineDR.IsExpanded Then
            ' While the define panel is open, the splitter is pushed to a fixed 900 when the
            ' assign panel collapses. previousSplitLoc keeps the user's last position.
            SPL_DR.SplitPosition = 900
        End If
        pnlClickFlag = False
    End Sub

    Private Sub PNL_AssignDR_PanelExpanded(ByVal p As AFTPanelXpand) Handles PNL_AssignDR.PanelExpanded
        pnlClickFlag = True

        'This statement is true if the splitter becomes collapse that means the panel is collapse then it makes a new default setting to the splitting location.
        If PNL_DefineDR.IsExpanded Then
            ' The position saved before collapsing is put back, but only if the define panel is
            ' open.
            SPL_DR.SplitPosition = previousSplitLoc
        End If
        pnlClickFlag = False
    End Sub

    Private Sub CHK_Lock_CheckedChanged(sender As Object, e As System.EventArgs) Handles CHK_Lock.CheckedChanged
        ' The lock state is read back from OptimizationData rather than from the check box, so the
        ' buttons follow the stored status.
        FORMSizingPanel.SetLockStatus(Optimization_Mod.objSizePanel.DesignReqDefinePanel, CHK_Lock.Checked)

        If OptimizationData.PanelLockStatus(Optimization_Mod.objSizePanel.DesignReqDefinePanel) Then
            CHK_Lock.Image = My.Resources.Sizing_16x16_Locked
            CHK_Lock.BackColor = ControlPaint.Light(SystemColors.Info)
            ' Locking disables all five buttons. Unlocking re-enables only New and Delete All.
            ' Duplicate, Rename and Delete are left disabled here.
            BTN_NewDR.Enabled = False
            BTN_DuplicateDR.Enabled = False
            BTN_RenameDR.Enabled = False
            BTN_DeleteDR.Enabled = False
            BTN_DeleteAllDR.Enabled = False
        Else
            CHK_Lock.Image = My.Resources.Sizing_16x16_Unlocked
            CHK_Lock.BackColor = SystemColors.ControlLight
            BTN_NewDR.Enabled = True
            BTN_DeleteAllDR.Enabled = True
        End If

        Call SetOptControlStatus()

    End Sub

    ''' <summary>
    ''' Called externally from within the OptimizationData module function when the 
    ''' data lock status changed due to some other action within the program to set
    ''' this panel's lock status.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub LockStatusChanged()
        'Clear any current selections and colors in the requirements grid when panel is locked.
        If OptimizationData.PanelLockStatus(Optimization_Mod.objSizePanel.DesignReqDefinePanel) = True Then
            Call HideLockNearMouse()

            ' A value of 0 or below means no data row was selected.
            If PreviouslySelectedRow > 0 Then
                GRD_DesignRequirements.IsSelected(PreviouslySelectedRow) = False
                ' Row colours are reapplied after deselecting so the highlight does not stay on a
                ' locked grid.
                Call SetDRGridRowColors(PreviouslySelectedRow)
            End If

            BTN_NewDR.Enabled = False
            BTN_DuplicateDR.Enabled = False
            BTN_RenameDR.Enabled = False
            BTN_DeleteDR.Enabled = False
            BTN_DeleteAllDR.Enabled = False

        Else
            BTN_NewDR.Enabled = True
            BTN_DeleteAllDR.Enabled = True
        End If
        Call SetOptControlStatus()
    End Sub

    ''' <summary>
    ''' LockShowDelay counts down the remaining fade ticks. LockDelayMax is the divisor for the
    ''' opacity, so it must not be zero.
    ''' </summary>
    Private LockShowDelay As Integer = 20
    Private LockDelayMax As Integer = 20

    Private Sub ShowLockNearMouse(ByVal grid As gridTypeEnum)
        ' Resetting the counter restarts the fade each time the icon is shown, even if a fade is
        ' already running.
        LockShowDelay = 20
        PIC_LockMouseIcon.Image = My.Resources.Sizing_16x16_Locked

        If grid = gridTypeEnum.gridApplication Then
            ' Adding the picture box to the grid's Controls makes the grid its parent. Its
            ' location is then measured from the grid's corner, and it moves away from any earlier
            ' parent.
            GRD_DesignReqApplication.Controls.Add(PIC_LockMouseIcon)
            PIC_LockMouseIcon.Location = New Point(mouseX_Apply, mouseY_Apply)
        ElseIf grid = gridTypeEnum.gridRequirements Then
            GRD_DesignRequirements.Controls.Add(PIC_LockMouseIcon)
            PIC_LockMouseIcon.Location = New Point(mouseX_Req, mouseY_Req)
        End If

        PIC_LockMouseIcon.Visible = True
        TIM_ShowLock.Start()
    End Sub

    Private Sub HideLockNearMouse()
        PIC_LockMouseIcon.Visible = False
    End Sub

    Private Sub timer_tick() Handles TIM_ShowLock.Tick

        ' Opacity runs from full to faint as the counter falls. With the max at 20, 20/20 gives
        ' 255, 10/20 gives 127 and 1/20 gives 12.
        PIC_LockMouseIcon.Image = GetTranslucentImageFromBitmap(My.Resources.Sizing_16x16_Locked, CInt(Math.Floor(LockShowDelay / LockDelayMax * 255)))
        LockShowDelay -= 1

        ' The icon is hidden after 20 ticks. Because of this equality test, the counter must start
        ' above zero.
        If LockShowDelay = 0 Then
            TIM_ShowLock.Stop()
            HideLockNearMouse()
        End If

    End Sub

#End Region

    Private Sub mColorDRPipes_Click(sender As Object, e As EventArgs) Handles mColorDRPipes.Click

    End Sub

    Private Sub mColorPipes_Click(sender As Object, e As EventArgs) Handles mColorPipes.Click
        'Call Pipe color change define flash or freeze based on radibuuton state.
        Call SetPipeColorsOnWorkspaceByDR(mColorPipes.Tag)
    End Sub
End Class
