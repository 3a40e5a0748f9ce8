Partial Friend Class SizingDesignRequirements_UC
    Inherits System.Windows.Forms.UserControl

    Private Sub SizingDesignRequirementsUC_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        'Purpose     :These are the settings needed to draw the user interface when called by another class
        Dim NumButtonsNeeded As Integer = 10
        Dim UnusedButtons As Integer = 0
        'Status variable to indicate that the loading process is occurring and suppress event code processing
        LoadFlag = True

        PNL_AssignDR.Visible = False
        PNL_DefineDR.Visible = False

        CommonControls.InitListControls(Me)

        Call CommonControls.SetFonts(Me)

        'Set locked panel status
        If OptimizationData.PanelLockStatus(3) Then
            CHK_Lock.Checked = True
        Else 'Mantis2772
            ' When the lock status is already set, setting Checked raises CheckedChanged. When it
            ' is not set, Checked stays False and no event fires, so the handler is called by hand
            ' to apply the unlocked state.
            CHK_Lock_CheckedChanged(Nothing, Nothing)
        End If
        FORMSizingPanel.SetNavBarLockText(OptimizationData.PanelLockStatus(3))

        ' Set the images for the sets context menu.
        mDeleteSet.Image = My.Resources.aft16_Delete
        mRenameSet.Image = My.Resources.aft16_Label_Rename
        mSaveSet.Image = My.Resources.tl_Common_1004_save
        mSaveAllSets.Image = My.Resources.SaveAs
        mLoadSets.Image = My.Resources.aft16_load2

        With TBS_DesignRequirementType
            ' The designer tabs are removed so that only object types present in the model get a
            ' tab, in a fixed order: pipes, compressors/fans, control valves, general junctions.
            .TabPages.Clear()
            .Appearance = Windows.Forms.TabAppearance.Buttons

            Call SetOptButtonIconImages()
            .ImageList = OptimizationButtonIcons

            'Decide which buttons are needed and unneeded
            If ApplicableObjectsExist(constraintTypeEnum.constraintPipes) Then
                ' The tab strip width is 10 plus a fixed width for each tab that is present. For
                ' example, pipes plus control valves gives 10 + 61 + 106 = 177. CHK_Lock is then
                ' placed at the strip's right edge.
                NumButtonsNeeded += 61
                ' The key passed here becomes the tab's Name. It must match the designer field
                ' names, because SelectedIndexChanged compares SelectedTab.Name with
                ' TAB_Pipes.Name and the others. The last argument is an index into
                ' OptimizationButtonIcons.
                .TabPages.Add("TAB_Pipes", "Pipes", 0)
                .TabPages.Item("TAB_Pipes").ToolTipText = "Pipe Sizing Parameters"
            Else
                If FORMSizingPanel.mostRecentDRObjectType > SizingConfigPanel_Form.sizingpanelObjectTypes.sizingpanelPipes Then
                    UnusedButtons += 1
                End If
            End If
            If ApplicableObjectsExist(constraintTypeEnum.constraintPumps) Then
                NumButtonsNeeded += 98
                .TabPages.Add("TAB_Pumps", "Comp./Fans", 1)
                .TabPages.Item("TAB_Pumps").ToolTipText = "Compressor/Fan Sizing Parameters"
            Else
                If FORMSizingPanel.mostRecentDRObjectType > SizingConfigPanel_Form.sizingpanelObjectTypes.sizingpanelPumps Then
                    UnusedButtons += 1
                End If
            End If

            If ApplicableObjectsExist(constraintTypeEnum.constraintCVs) Then
                NumButtonsNeeded += 106
                .TabPages.Add("TAB_ControlValves", "Control Valves", 2)
                .TabPages.Item("TAB_ControlValves").ToolTipText = "Control Valve Sizing Parameters"
            Else
                If FORMSizingPanel.mostRecentDRObjectType > SizingConfigPanel_Form.sizingpanelObjectTypes.sizingpanelCVs Then
                    UnusedButtons += 1
                End If
            End If

            If ApplicableObjectsExist(constraintTypeEnum.constraintJcts) Then
                NumButtonsNeeded += 122
                .TabPages.Add("TAB_GeneralJunctions", "General Junctions", 3)
                .TabPages.Item("TAB_GeneralJunctions").ToolTipText = "General Junction Sizing Parameters"
            End If

            'Size and layout the tab-style design requirements group
            .Width = NumButtonsNeeded
            CHK_Lock.Left = .Right

            'Set default index
            .SelectedIndex = FORMSizingPanel.mostRecentDRObjectType - UnusedButtons
            ' TabControl raises SelectedIndexChanged only when the index actually changes. Adding
            ' the first tab already selects index 0, so the handler is called directly to make
            ' sure the grids and captions get built.
            Call TBS_DesignRequirementType_SelectedIndexChanged(TBS_DesignRequirementType, Nothing)
        End With
        ' With no tabs there is nothing to define, so only a disabled, collapsed define panel with
        ' a hint is shown. LoadFlag stays True on this path, so later tab changes skip the count
        ' label update.
        If TBS_DesignRequirementType.TabCount = 0 Then
            PNL_DefineDR.Caption = "To start creating design requirements, place an object on the workspace."
            FRM_DefineDR_Buttons.Visible = False
            GRD_DesignRequirements.Visible = False
            CMB_DesignReqEditor.Visible = False
            PNL_AssignDR.Visible = False
            PNL_DefineDR.IsExpanded = False
            PNL_DefineDR.Enabled = False
            PNL_DefineDR.Visible = True
        Else
            'Set Show_Errors flag to True
            GRD_DesignRequirements.ShowErrors = True
            GRD_DesignReqApplication.ShowErrors = True

            PreviouslySelectedRow = 0
            PreviousRowSelection = False

            SetConstraintComboBoxIndices()
            Call RefreshForm()

            PNL_DefineDR.Dock = System.Windows.Forms.DockStyle.Top
            PNL_DefineDR.BackColor = System.Drawing.Color.Bisque
            SPL_DR.Dock = System.Windows.Forms.DockStyle.Top
            PNL_AssignDR.Dock = System.Windows.Forms.DockStyle.Fill
            PNL_AssignDR.BackColor = System.Drawing.Color.Bisque
            FRM_DefineDR_Buttons.BackColor = Me.BackColor
            FRM_AssignDR_Buttons.BackColor = Me.BackColor

            ' The three 22-pixel option buttons sit side by side at x = 4, 26 and 48. The
            ' object-type picture is at x = 79 and the count label starts at x = 100, all inside
            ' the 29-pixel button strip.
            FRM_AssignDR_Buttons.Height = 29
            OPT_DisplayDRApplication_All.Width = 22
            OPT_DisplayDRApplication_All.Height = 22
            OPT_DisplayDRApplication_All.Left = 4
            OPT_DisplayDRApplication_All.Top = 3
            OPT_DisplayDRApplication_Selected.Width = 22
            OPT_DisplayDRApplication_Selected.Height = 22
            OPT_DisplayDRApplication_Selected.Left = 26
            OPT_DisplayDRApplication_Selected.Top = 3
            OPT_DisplayDRApplication_CollapseAll.Width = 22
            OPT_DisplayDRApplication_CollapseAll.Height = 22
            OPT_DisplayDRApplication_CollapseAll.Left = 48
            OPT_DisplayDRApplication_CollapseAll.Top = 3
            LBL_ShownDRCount.Height = 15
            LBL_ShownDRCount.Width = 575
            LBL_ShownDRCount.Left = 100
            LBL_ShownDRCount.Top = 7
            PIC_ObjType.Height = 16
            PIC_ObjType.Width = 16
            PIC_ObjType.Left = 79
            PIC_ObjType.Top = 6
            GRD_DesignReqApplication.BringToFront()
            Call UpdateNumberShownLabel()
            ' The split position is captured only after the panels and splitter are docked, so it
            ' records the laid-out position.
            previousSplitLoc = SPL_DR.SplitPosition
            Me.FRM_DefineDR_Buttons.BackColor = System.Drawing.SystemColors.Control
            Me.PIC_LockMouseIcon.Image = My.Resources.Sizing_16x16_Locked
            TT_DisableInfo.Active = False
            Me.FRM_AssignDR_Buttons.BackColor = System.Drawing.SystemColors.Control
            PNL_AssignDR.Visible = True
            PNL_DefineDR.Visible = True
            PNL_AssignDR.Command.Font = New Font(PNL_AssignDR.Command.Font.Name, PNL_AssignDR.Command.Font.Size, FontStyle.Bold)
            PNL_DefineDR.Command.Font = New Font(PNL_DefineDR.Command.Font.Name, PNL_DefineDR.Command.Font.Size, FontStyle.Bold)
            ' LoadFlag is cleared only after layout and the first UpdateNumberShownLabel call, so
            ' handlers triggered during Load skip their own label update.
            LoadFlag = False
        End If

    End Sub
    Private Function ApplicableObjectsExist(jctType As constraintTypeEnum) As Boolean
        'Purpose     :Determine whether given object type exists

        Select Case jctType
            Case constraintTypeEnum.constraintPipes
                If (PipeObj Is Nothing) Then Return False
                ' Pipes are counted from index 1, so MaxPipeIndex must be at least 1 for the pipes
                ' tab to appear.
                If MaxPipeIndex > 0 Then Return True
            Case constraintTypeEnum.constraintPumps
                If (JctObj Is Nothing) Then Return False
                For Each Jct As JunctionCommon In JctObj
                    If Not Jct Is Nothing Then
                        If Jct.JctType = JunctionTypeEnum.PUMP Then Return True
                    End If
                Next
            Case constraintTypeEnum.constraintCVs
                If (JctObj Is Nothing) Then Return False
                For Each Jct As JunctionCommon In JctObj
                    If Not Jct Is Nothing Then
                        If Jct.JctType = JunctionTypeEnum.CONTROL_VALVE Then Return True
                    End If
                Next
            Case constraintTypeEnum.constraintJcts
                If (JctObj Is Nothing) Then Return False
                If JctObj.Length > 1 Then
                    For j As Integer = 1 To JctObj.Length - 1
                        If Not JctObj(j) Is Nothing Then
                            ' General junctions are every junction whose type is neither 17 nor 9.
                            ' Those two types are the ones claimed by the compressor/fan and
                            ' control valve tabs. Index 0 is skipped and null slots are ignored.
                            If Not (JctObj(j).JctType = JunctionTypeEnum.PUMP) And Not (JctObj(j).JctType = JunctionTypeEnum.CONTROL_VALVE) Then Return True
                        End If
                    Next
                End If
            Case Else
                Return False
        End Select
        Return False
    End Function

    Private Sub UpdateCurrentDesignReq()
        'Purpose     :Update the parameters stored in the object design requirement file

        If EXE_Mode Then On Error Resume Next
        ' Design requirement sets are numbered from 1, and 0 means no set is current, so there is
        ' nothing to clear.
        If CurrentDesignReqIndex <= 0 Then Exit Sub

        'Clear out the parameters for the Design Requirement at index = CurrentDesignReqIndex
        PipeConstraints.ConstraintSet(CurrentDesignReqIndex).ClearConstraintParams()
    End Sub
    Private Sub LoadConstraintSet()
        'Purpose     :Load a new constraint set from a file and write into constraint file structures
        Dim NEWSizingDesignRequirementsFile As String
        Dim FileNum, ReadStatus As Integer
        Dim response As System.Windows.Forms.DialogResult

        FileNum = -1
        Try
            'Open a new file
            response = DisplayOpenFileDialog("Load Design Requirement", "Data Files (*.dat)|*.dat|All Files (*.*)|*.*", ".dat", "*.dat", Me, Nothing)
            If response = Windows.Forms.DialogResult.Cancel Then
                'User must have hit the cancel button from the common dialog control so just exit the sub
                Exit Sub
            Else
                If Err.Number <> 0 Then
                    ' Error attempting to read file (quite possibly wrong file type, but we'll let them try again).
                    Dim message As New System.Text.StringBuilder()
                    message.AppendLine("The following error occurred while opening data file:")
                    message.AppendLine()
                    message.Append(" "c, 6).AppendLine(CMDialogErrorCheck(Err.Number))
                    ShowMessage(message, MessageBoxButtons.OK, MessageBoxIcon.Error, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing)
                    Exit Sub
                End If

                ' The chosen path is read from the shared open dialog on FORMMDI that
                ' DisplayOpenFileDialog uses.
                NEWSizingDesignRequirementsFile = FORMMDI.CMDialogOpen.FileName
            End If

            FileNum = NewFreeFile()
            NewFileOpen(FileNum, NEWSizingDesignRequirementsFile, OpenMode.Input, OpenAccess.Default, OpenShare.Shared, Nothing)

            'Find start of object data block
            Call NEWFindHeading(FileNum, "[DESIGN REQUIREMENTS]", ReadStatus, False, False)
            ' A nonzero status means the heading was not found. The file is closed before
            ' returning because this path skips the normal close.
            If ReadStatus <> 0 Then
                Dim s As String = "This is not a valid Design Requirement file."
                ShowMessage(s, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                NewFileClose(FileNum, Nothing, Nothing, Nothing, Nothing)
                Exit Sub
            End If

            With PipeConstraints
                'Read in Design Requirements data via ReadConstraintSetsFromFile method
                Call .ReadConstraintSetsFromFile(FileNum, ReadStatus)
            End With

            NewFileClose(FileNum, Nothing, Nothing, Nothing, Nothing)
        Catch ex As Exception
            If FileNum >= 0 Then NewFileClose(FileNum, Nothing, Nothing, Nothing, Nothing)
            ShowMessage(ex, Me, "")
        End Try

    End Sub
    Private Sub RenameConstraintSet()
        'Purpose     :rename an existing constraint set and write change to input structure
        Dim EXERenameForm As New General_Textbox_Form()
        Dim PipeIndex, ConstraintIndex As Integer
        Dim OldName, NewName As String

        If EXE_Mode Then On Error Resume Next

        With EXERenameForm
            .Text = "Rename Design Requirement"
            .LBL_Header.Text = "Design Requirement Name:"
            .TXT_Name.Select(0, .TXT_Name.Text.Length)
            Dim response As System.Windows.Forms.DialogResult = .ShowDialog(Me)
            ' Cancel, or a name that is empty or only whitespace, leaves every name unchanged. An
            ' accepted name is stored trimmed.
            If response = Windows.Forms.DialogResult.Cancel Or _
                    String.IsNullOrWhiteSpace(.TXT_Name.Text) Then
                Exit Sub
            End If
            NewName = .TXT_Name.Text.Trim()
        End With

        ConstraintIndex = CurrentDesignReqIndex
        OldName = PipeConstraints.ConstraintSet(ConstraintIndex).SetName
        'Modify name of design requirement for its owner object
        PipeConstraints.ConstraintSet(ConstraintIndex).SetName = NewName
        'Finally update all pipe objects that may reference this design req
        For PipeIndex = 1 To MaxPipeIndex
            With PipeObj(PipeIndex)
                'Rename design requirement if necessary (for all pipes)
                ConstraintIndex = .GetConstraintIndexForPipe(OldName)
                If ConstraintIndex > 0 Then
                    .RenameConstraint(ConstraintIndex, NewName)
                End If
            End With
        Next
    End Sub
    Private Sub SaveConstraintSet(Index As Integer)
        'Purpose     :save constraint set from GRID to sizing design req input structures
        Dim FirstIndex, NumObjectsToCopy As Integer
        Dim response As System.Windows.Forms.DialogResult

        Try
            ' Any pending parameters of the current set are cleared before the file is written.
            If CurrentDesignReqIndex > 0 Then Call UpdateCurrentDesignReq()

            'Open a new file
            response = DisplaySaveFileDialog("Save Design Requirement", _
                "Data Files (*.dat)|*.dat|All Files (*.*)|*.*", ".dat", "*.dat", Me, Nothing, True)

            If response = Windows.Forms.DialogResult.Cancel Then
                'User must have hit the cancel button from the common dialog control so just exit the sub
                Exit Sub
            Else
                If Err.Number <> 0 Then
                    ' Error attempting to read file (quite possibly wrong file type, but we'll let them try again).
                    Dim message As New System.Text.StringBuilder()
                    message.AppendLine("The following error occurred while saving data:")
                    message.AppendLine()
                    message.Append(" "c, 6).Append(CMDialogErrorCheck(Err.Number))
                    ShowMessage(message, MessageBoxButtons.OK, MessageBoxIcon.Error, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing)
                    Exit Sub
                End If
            End If

            'Get column index for first object to be saved
            If Index = 0 Then
                FirstIndex = CurrentDesignReqIndex
                NumObjectsToCopy = FirstIndex
            Else
                FirstIndex = 1
                NumObjectsToCopy = PipeConstraints.NumConstraintSets
            End If

            ' Passing False overwrites any existing file rather than appending. The text is
            ' written in the system default ANSI encoding.
            Dim SizingDesignRequirementsFileWriter As New System.IO.StreamWriter(FORMMDI.CMDialogSave.FileName, False, System.Text.Encoding.Default)
            'Write data to text file
            SizingDesignRequirementsFileWriter.WriteLine(AFTAppNameVer & " Design Requirements")
            ' This heading is what LoadConstraintSet searches for, so it must stay exactly as
            ' written.
            SizingDesignRequirementsFileWriter.WriteLine("[DESIGN REQUIREMENTS]")

            ' The count is the number of sets written. A single save gives 4 - 4 + 1 = 1 when the
            ' current set is 4. Saving all of 5 sets gives 5 - 1 + 1 = 5.
            Dim line As String = "Number Design Requirement =" & NumObjectsToCopy - FirstIndex + 1
            SizingDesignRequirementsFileWriter.WriteLine(line)

            For i As Integer = FirstIndex To NumObjectsToCopy
                With PipeConstraints
                    ' The third argument renumbers sets from 1 inside the file. For example,
                    ' saving only set 4 writes it as set 1.
                    Call .WriteConstraintSet(i, SizingDesignRequirementsFileWriter, i - FirstIndex + 1)
                End With
            Next
            SizingDesignRequirementsFileWriter.Close()
        Catch ex As Exception
            ShowMessage(ex, Me, "")
        End Try

    End Sub
    Private Sub SetConstraintComboBoxIndices()
        'Purpose     :when activation happens using an optimization run on a model, the combobox indices need to be reset
        Exit Sub
    End Sub
    Private Function LoadConstraintFamilyNameList(ConstraintType As constraintTypeEnum) As Boolean
        'PURPOSE: To load the list of family name choices for the given constraint type
        'PARAMETERS: IN: ConstraintType - the object type whose constraint families are listed

        ConstraintFamilyNameList.Clear()
        'Populate the list with the possible constraint families
        Select Case ConstraintType
            Case constraintTypeEnum.constraintPipes
                With ConstraintFamilyNameList
                    For index As Integer = 1 To PipeConstraints.NumConstraintTypes
                        ' Several constraint types can share a family name. SortedList.Add throws
                        ' on a duplicate key, so each name is added once, and the list stays
                        ' ordered by name.
                        If Not .Keys.Contains(PipeConstraints.ConstraintTypeFamilyName(index)) Then _
                            .Add(PipeConstraints.ConstraintTypeFamilyName(index), PipeConstraints.ConstraintTypeFamilyName(index))
                    Next
                End With
            Case constraintTypeEnum.constraintPumps
                With ConstraintFamilyNameList
                    For index As Integer = 1 To PumpConstraints.NumConstraintTypes
                        If Not .Keys.Contains(PumpConstraints.ConstraintTypeFamilyName(index)) Then _
                            .Add(PumpConstraints.ConstraintTypeFamilyName(index), PumpConstraints.ConstraintTypeFamilyName(index))
                    Next
                End With
            Case constraintTypeEnum.constraintCVs
                With ConstraintFamilyNameList
                    For index As Integer = 1 To CVConstraints.NumConstraintTypes
                        If Not .Keys.Contains(CVConstraints.ConstraintTypeFamilyName(index)) Then _
                            .Add(CVConstraints.ConstraintTypeFamilyName(index), CVConstraints.ConstraintTypeFamilyName(index))
                    Next
                End With
            Case constraintTypeEnum.constraintJcts
                With ConstraintFamilyNameList
                    For index As Integer = 1 To JctConstraints.NumConstraintTypes
                        If Not .Keys.Contains(JctConstraints.ConstraintTypeFamilyName(index)) Then _
                            .Add(JctConstraints.ConstraintTypeFamilyName(index), JctConstraints.ConstraintTypeFamilyName(index))
                    Next
                End With
        End Select

    End Function
    Private Sub TBS_DesignRequirementType_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles TBS_DesignRequirementType.SelectedIndexChanged
        'Purpose     :This sub is used to set the icons in the UI when the user clicks on different objects to set up their design requirements
        'It's possible that the chosen object type has no design requirement definitions. In the case that There are no constraints available, disable the constraint definition editing panel
        'The object type values on the icons in this sub are the same as the constraint indices that identify the constraints available for each object type (PipesObj->PipeConstraints, CVsObj()->CVConstraints, ...)
        'When the user chooses a object type, put the object type number in mostRecentDRObjectType to remember which page the user went back to the last time La was opened
        PreviouslySelectedRow = 0
        With TBS_DesignRequirementType
            If .TabPages.Count > 0 Then
                ' Both panels are hidden while the grids and captions are rebuilt and shown again
                ' afterwards, so the rebuild is not drawn step by step.
                PNL_DefineDR.Visible = False
                PNL_AssignDR.Visible = False
                Select Case .SelectedTab.Name
                    Case TAB_Pipes.Name
                        ActiveDesignReqObjType = constraintTypeEnum.constraintPipes
                        ' The selected type is stored on the sizing panel so that the next Load
                        ' can reopen this tab, after adjusting for missing tabs.
                        FORMSizingPanel.mostRecentDRObjectType = SizingConfigPanel_Form.sizingpanelObjectTypes.sizingpanelPipes
                        Call LoadConstraintFamilyNameList(constraintTypeEnum.constraintPipes)
                        Call SetupDRGrid(constraintTypeEnum.constraintPipes)
                        Call LoadObjectsIntoDRApplicationGridAndSelect(constraintTypeEnum.constraintPipes)
                        PIC_ObjType.Image = My.Resources.ti_tb_Optimization_PipeParameters
                        PNL_DefineDR.Caption = ("Define Pipe Design Requirements")
                        PNL_AssignDR.Caption = "Assign Design Requirements to Pipes"
                        OPT_DisplayDRApplication_CollapseAll.Visible = True
                        'Update the No Selected Constraint method
                        TT_DisableInfo.SetToolTip(Me.GRD_DesignReqApplication, "There are no pipes in this group. Design Requirements are not applicable.")
                    Case TAB_Pumps.Name
                        ActiveDesignReqObjType = constraintTypeEnum.constraintPumps
                        FORMSizingPanel.mostRecentDRObjectType = SizingConfigPanel_Form.sizingpanelObjectTypes.sizingpanelPumps
                        Call LoadConstraintFamilyNameList(constraintTypeEnum.constraintPumps)
                        Call SetupDRGrid(constraintTypeEnum.constraintPumps)
                        Call LoadObjectsIntoDRApplicationGridAndSelect(constraintTypeEnum.constraintPumps)
                        PIC_ObjType.Image = My.Resources.ti_tb_Optimization_PumpParameters
                        PNL_DefineDR.Caption = "Define Compressor/Fan Design Requirements"
                        PNL_AssignDR.Caption = "Assign Design Requirements to Compressors/Fans:"
                        ' The collapse-all option is shown only for pipes.
                        OPT_DisplayDRApplication_CollapseAll.Visible = False
                    Case TAB_ControlValves.Name
                        ActiveDesignReqObjType = constraintTypeEnum.constraintCVs
                        FORMSizingPanel.mostRecentDRObjectType = SizingConfigPanel_Form.sizingpanelObjectTypes.sizingpanelCVs
                        Call LoadConstraintFamilyNameList(constraintTypeEnum.constraintCVs)
                        Call SetupDRGrid(constraintTypeEnum.constraintCVs)
                        Call LoadObjectsIntoDRApplicationGridAndSelect(constraintTypeEnum.constraintCVs)
                        PIC_ObjType.Image = My.Resources.ti_tb_Optimization_ControlValveParameters
                        PNL_DefineDR.Caption = "Define Control Valve Design Requirements"
                        PNL_AssignDR.Caption = "Assign Design Requirements to Control Valves"
                        OPT_DisplayDRApplication_CollapseAll.Visible = False
                    Case TAB_GeneralJunctions.Name
                        ActiveDesignReqObjType = constraintTypeEnum.constraintJcts
                        FORMSizingPanel.mostRecentDRObjectType = SizingConfigPanel_Form.sizingpanelObjectTypes.sizingpanelJcts
                        Call LoadConstraintFamilyNameList(constraintTypeEnum.constraintJcts)
                        Call SetupDRGrid(constraintTypeEnum.constraintJcts)
                        Call LoadObjectsIntoDRApplicationGridAndSelect(constraintTypeEnum.constraintJcts)
                        PIC_ObjType.Image = My.Resources.ti_tb_Optimization_GeneralJunctionParameters
                        PNL_DefineDR.Caption = "Define General Junction Design Requirements"
                        PNL_AssignDR.Caption = "Assign Design Requirements to General Junctions"
                        OPT_DisplayDRApplication_CollapseAll.Visible = False
                        'Update the No Selected Constraint method
                        TT_DisableInfo.SetToolTip(Me.GRD_DesignReqApplication, "The chosen design requirement is not applicable for this junction type.")
                End Select
                PNL_DefineDR.Visible = True
                PNL_AssignDR.Visible = True
            End If
        End With
        ' The disabled-info tooltip is always turned off after a tab change.
        TT_DisableInfo.Active = False

        ' During Load the label is updated once the layout is finished instead of here.
        If Not LoadFlag Then Call UpdateNumberShownLabel()
    End Sub
End Class
