' Code-behind for a user options dialog. Picking a node in the TVW_Options tree shows one options
' page, a user control, in PNL_UserOptionControlFrame. Three buttons reset every preference from
' application defaults, reload them from the user INI file, or write the current settings to that
' file. Each of these paths rebuilds the shared preference structures (GeneralPref, ParameterData,
' unit families, sizing prefs) and then calls the tree handler again to redraw the current page.
' Other helpers take a snapshot of the unit configuration and restore it, check unit choices
' before the dialog is accepted, and copy page control values back into the preference structures;
' a page that was never opened is left out of that copy.
Partial Friend Class UserOptions_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Maps the Tag of the selected node to an options page. Each page control is created the first
    ''' time it is shown and then kept in its field, so coming back to a page reuses the same
    ''' instance with its edited values. The handler reads TVW_Options.SelectedNode itself and
    ''' ignores sender and e. That is why the default buttons can call it with Nothing for both to
    ''' redraw whatever page is current.
    ''' </summary>
    Private Sub TVW_Options_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TVW_Options.AfterSelect
        'Show the selected option control on the proper panel

        PNL_UserOptionControlFrame.Controls.Clear()

        Select Case CStr(TVW_Options.SelectedNode.Tag)
            Case "GeneralShowKey"
                If UCGenShow Is Nothing Then
                    UCGenShow = New OptionsGenShow_UC
                End If
                UCGenShow.Dock = System.Windows.Forms.DockStyle.Fill
                PNL_UserOptionControlFrame.Controls.Add(UCGenShow)
                BTN_PageAppDefaults.Enabled = True
                BTN_PageUserDefaults.Enabled = True
                BTN_PageSetAsDefault.Enabled = True

            Case "GeneralOtherKey"
                If UCGenOther Is Nothing Then
                    UCGenOther = New OptionsGenOther_UC
                End If
                UCGenOther.Dock = System.Windows.Forms.DockStyle.Fill
                PNL_UserOptionControlFrame.Controls.Add(UCGenOther)
                BTN_PageAppDefaults.Enabled = True
                BTN_PageUserDefaults.Enabled = True
                BTN_PageSetAsDefault.Enabled = True

            Case "UnitsSystemKey"
                If UCUnitSystem Is Nothing Then
                    UCUnitSystem = New OptionsUnitSystem_UC
                End If
                UCUnitSystem.Dock = System.Windows.Forms.DockStyle.Fill
                PNL_UserOptionControlFrame.Controls.Add(UCUnitSystem)
                ' Runs after the control is docked and parented, so it lays out against the
                ' panel's filled size rather than its design size.
                UCUnitSystem.AdjustControlLocationAfterDock()
                BTN_PageAppDefaults.Enabled = True
                BTN_PageUserDefaults.Enabled = True
                BTN_PageSetAsDefault.Enabled = True

            Case "UnitsItemsKey"
                If UCUnitItems Is Nothing Then
                    UCUnitItems = New OptionsUnitItems_UC
                End If
                UCUnitItems.Dock = System.Windows.Forms.DockStyle.Fill
                PNL_UserOptionControlFrame.Controls.Add(UCUnitItems)
                BTN_PageAppDefaults.Enabled = True
                BTN_PageUserDefaults.Enabled = True
                BTN_PageSetAsDefault.Enabled = True

            Case "UnitsCustomKey"
                If UCUnitCustom Is Nothing Then
                    UCUnitCustom = New OptionsUnitCustom_UC
                End If
                UCUnitCustom.Dock = System.Windows.Forms.DockStyle.Fill
                PNL_UserOptionControlFrame.Controls.Add(UCUnitCustom)
                BTN_PageAppDefaults.Enabled = True
                BTN_PageUserDefaults.Enabled = True
                BTN_PageSetAsDefault.Enabled = True

            Case "DisplayVisualKey"
                If UCDispVisual Is Nothing Then
                    UCDispVisual = New OptionsDispVisual_UC
                End If
                UCDispVisual.Dock = System.Windows.Forms.DockStyle.Fill
                PNL_UserOptionControlFrame.Controls.Add(UCDispVisual)
                BTN_PageAppDefaults.Enabled = True
                BTN_PageUserDefaults.Enabled = True
                BTN_PageSetAsDefault.Enabled = True

            Case "WorkspaceGridKey"
                If UCWkspGrid Is Nothing Then
                    UCWkspGrid = New OptionsWkspGrid_UC
                End If
                UCWkspGrid.Dock = System.Windows.Forms.DockStyle.Fill
                PNL_UserOptionControlFrame.Controls.Add(UCWkspGrid)
                BTN_PageAppDefaults.Enabled = True
                BTN_PageUserDefaults.Enabled = True
                BTN_PageSetAsDefault.Enabled = True

            Case "WorkspacePipesKey"
                If UCWkspPipe Is Nothing Then
                    UCWkspPipe = New OptionsWkspPipes_UC
                End If
                UCWkspPipe.Dock = System.Windows.Forms.DockStyle.Fill
                PNL_UserOptionControlFrame.Controls.Add(UCWkspPipe)
                BTN_PageAppDefaults.Enabled = True
                BTN_PageUserDefaults.Enabled = True
                BTN_PageSetAsDefault.Enabled = True

            Case "WorkspaceJunctionsKey"
                If UCWkspJcts Is Nothing Then
                    UCWkspJcts = New OptionsWkspJunctions_UC
                End If
                UCWkspJcts.Dock = System.Windows.Forms.DockStyle.Fill
                PNL_UserOptionControlFrame.Controls.Add(UCWkspJcts)
                BTN_PageAppDefaults.Enabled = True
                BTN_PageUserDefaults.Enabled = True
                BTN_PageSetAsDefault.Enabled = True

            Case "WorkspaceLabelsKey"
                If UCWkspLabels Is Nothing Then
                    UCWkspLabels = New OptionsWkspLabels_UC
                End If
                UCWkspLabels.Dock = System.Windows.Forms.DockStyle.Fill
                PNL_UserOptionControlFrame.Controls.Add(UCWkspLabels)
                BTN_PageAppDefaults.Enabled = True
                BTN_PageUserDefaults.Enabled = True
                BTN_PageSetAsDefault.Enabled = True

            Case "WorkspaceColorFontKey"
                If UCWkspColors Is Nothing Then
                    UCWkspColors = New OptionsWkspColors_UC
                End If
                UCWkspColors.Dock = System.Windows.Forms.DockStyle.Fill
                PNL_UserOptionControlFrame.Controls.Add(UCWkspColors)
                BTN_PageAppDefaults.Enabled = True
                BTN_PageUserDefaults.Enabled = True
                BTN_PageSetAsDefault.Enabled = True

            Case "WorkspaceOtherKey"
                If UCWkspOther Is Nothing Then
                    UCWkspOther = New OptionsWkspOther_UC
                End If
                UCWkspOther.Dock = System.Windows.Forms.DockStyle.Fill
                PNL_UserOptionControlFrame.Controls.Add(UCWkspOther)
                BTN_PageAppDefaults.Enabled = True
                BTN_PageUserDefaults.Enabled = True
                BTN_PageSetAsDefault.Enabled = True

            Case "ParametersPipeJctKey"
                If UCParamPipeJct Is Nothing Then
                    UCParamPipeJct = New OptionsParamPipeJct_UC
                End If
                UCParamPipeJct.Dock = System.Windows.Forms.DockStyle.Fill
                PNL_UserOptionControlFrame.Controls.Add(UCParamPipeJct)
                BTN_PageAppDefaults.Enabled = True
                BTN_PageUserDefaults.Enabled = True
                BTN_PageSetAsDefault.Enabled = True

            Case "ParametersGraphsKey"
                If UCParamGraphs Is Nothing Then
                    UCParamGraphs = New OptionsParamGraphs_UC
                End If
                UCParamGraphs.Dock = System.Windows.Forms.DockStyle.Fill
                PNL_UserOptionControlFrame.Controls.Add(UCParamGraphs)
                BTN_PageAppDefaults.Enabled = True
                BTN_PageUserDefaults.Enabled = True
                BTN_PageSetAsDefault.Enabled = True

            Case "ParametersTypesKey"
                If UCParamTypes Is Nothing Then
                    UCParamTypes = New OptionsParamTypes_UC
                End If
                UCParamTypes.Dock = System.Windows.Forms.DockStyle.Fill
                PNL_UserOptionControlFrame.Controls.Add(UCParamTypes)
                BTN_PageAppDefaults.Enabled = True
                BTN_PageUserDefaults.Enabled = True
                BTN_PageSetAsDefault.Enabled = True

            Case "FilesLocationKey"
                If UCFileLocation Is Nothing Then
                    UCFileLocation = New OptionsFileLocations_UC
                End If
                UCFileLocation.Dock = System.Windows.Forms.DockStyle.Fill
                PNL_UserOptionControlFrame.Controls.Add(UCFileLocation)
                BTN_PageAppDefaults.Enabled = True
                BTN_PageUserDefaults.Enabled = True
                BTN_PageSetAsDefault.Enabled = True

            Case "FilesBackupKey"
                If UCFileBackup Is Nothing Then
                    UCFileBackup = New OptionsFileBackup_UC
                End If
                UCFileBackup.Dock = System.Windows.Forms.DockStyle.Fill
                PNL_UserOptionControlFrame.Controls.Add(UCFileBackup)
                BTN_PageAppDefaults.Enabled = True
                BTN_PageUserDefaults.Enabled = True
                BTN_PageSetAsDefault.Enabled = True

            Case "WaterhammerOptionsKey"
                If UCWaterhammer Is Nothing Then
                    UCWaterhammer = New OptionsWaterhammer_UC
                End If
                UCWaterhammer.Dock = System.Windows.Forms.DockStyle.Fill
                PNL_UserOptionControlFrame.Controls.Add(UCWaterhammer)
                BTN_PageAppDefaults.Enabled = True
                BTN_PageUserDefaults.Enabled = True
                BTN_PageSetAsDefault.Enabled = True

            Case "SizingWindowKey"
                If UCSizingPrefs Is Nothing Then
                    UCSizingPrefs = New OptionsSizingPrefs_UC
                End If
                UCSizingPrefs.Dock = System.Windows.Forms.DockStyle.Fill
                PNL_UserOptionControlFrame.Controls.Add(UCSizingPrefs)
                BTN_PageAppDefaults.Enabled = True
                BTN_PageUserDefaults.Enabled = True
                BTN_PageSetAsDefault.Enabled = True

            ' Any tag not listed above shows an empty panel and disables the three per-page
            ' default buttons.
            Case Else
                BTN_PageAppDefaults.Enabled = False
                BTN_PageUserDefaults.Enabled = False
                BTN_PageSetAsDefault.Enabled = False
        End Select

    End Sub

    ''' <summary>
    ''' Resets all options to application defaults, but only after a Yes/No prompt whose default
    ''' button is No. The order is: clear the page controls, reload each preference group, refresh
    ''' the graph options page if it exists, reapply styles and header colors, reload sizing prefs,
    ''' then redraw the current page from the rebuilt structures.
    ''' </summary>
    Private Sub BTN_AppDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_AppDefaults.Click
        'Sets the options to the app defaults stored in the mdb.
        Dim ans As System.Windows.Forms.DialogResult
        ' Declared without values; SetGridHeaderColorDefaults supplies both colors below before
        ' they are used.
        Dim GridHeaderColorBG, GridHeaderColorFC As System.Drawing.Color
        Dim Message As String

        Message = "This will reset ALL options to " & AFTAppName & " defaults. Do you want to reset all options?"

        ans = ShowMessage(Message, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.NoHelp, MessageBoxDefaultButton.Button2, Nothing, 0)

        If ans = Windows.Forms.DialogResult.Yes Then

            'Reset the form controls that were added for user control of pref/opt visibility
            ResetUserControls()

            'Reload the default preferences from the mdb.
            'NOTE: Do not need to do app defaults for graph params (such as
            'Axis Range Mode, Labels, etc.) because users cannot edit the
            'graph parameter preferences from User Options window. Users must
            'edit them by parameter type by right-clicking on the graph datasets.

            Call LoadGeneralPrefDefaults(False)

            Call LoadWorkspacePrefDefaults()

            Call LoadParamPrefDefaults()

            Call LoadUnitPrefDefaults()

            'to load data and style defaults
            Call CurrentGraphParamPref.LoadAppDefaults(False)

            ' The graph page is refreshed only if it was ever created; a page not yet created will
            ' be populated when it is first selected.
            If UCParamGraphs IsNot Nothing Then
                UCParamGraphs.RepopulateSelectedOptions()
            End If

            'restore the default visual style and grid header colors
            FORMMenus.SetMDIStyleDefaults()
            ' SetMDIStyleDefaults runs first so that SetStyles applies the default style rather
            ' than the current one.
            FORMMenus.SetStyles()

            'Set the default header colors for the summary table reports
            Call SetGridHeaderColorDefaults(GridHeaderColorBG, GridHeaderColorFC)
            ' The same pair of colors goes to both MDPref and OutputData, so the headers of both
            ' summary tables match.
            MDPref.HeaderColor = GridHeaderColorBG
            MDPref.FixedColColor = GridHeaderColorFC
            OutputData.HeaderColor = GridHeaderColorBG
            OutputData.FixedColColor = GridHeaderColorFC

            'reload the default sizing preferences
            If IsAutomatedSizingUsedAny() Or FORMMDI.APS_ANS_SizingMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeNone Then
                ' Sizing preferences are reset only when automated sizing is in use or the sizing
                ' mode is None. The same condition guards the INI read and write in the other two
                ' buttons.
                SizingPrefs.LoadDefaults()
            End If

            'update the display by directing the treeview node selection
            Call TVW_Options_AfterSelect(Nothing, Nothing)

        End If
    End Sub

    ''' <summary>
    ''' Reloads every preference group from the user INI file. Unlike the application-defaults
    ''' button, it asks for no confirmation. It follows the same order: reset the controls, read the
    ''' groups, refresh the graph page, apply the visual style, read sizing prefs, and redraw the
    ''' current page.
    ''' </summary>
    Private Sub BTN_UserDefault_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_UserDefault.Click
        'Reads the user defaults from the ini file and sets the user controls accordingly
        Dim UnitPrefIncomingUnitSystem As Integer = 0

        'Reset the form controls that were added for user control of pref/opt visibility
        ResetUserControls()

        'Read the ini file to get the user preferences.
        'NOTE: Do not need to do user defaults for graph params
        'because users cannot edit the graph parameter preferences from User Options window.
        Call Read_INI_GeneralPref(UnitPrefIncomingUnitSystem)
        ' The general read gets a local variable, while the workspace, parameter and unit reads
        ' get a literal 0.
        Call Read_INI_WorkspacePref(0)
        Call Read_INI_ParameterPref(0)
        Call Read_INI_UnitPref(0)
        'to load graph and style defaults
        Call CurrentGraphParamPref.ReadTransferUserDefaults()

        If UCParamGraphs IsNot Nothing Then
            UCParamGraphs.RepopulateSelectedOptions()
        End If


        'restore the default visual style and grid header colors
        Call Read_INI_VisualStyle()
        ' The visual style is read from the INI file first, so SetStyles applies the user's stored
        ' style.
        FORMMenus.SetStyles()

        'reload the default sizing preferences
        If IsAutomatedSizingUsedAny() Or FORMMDI.APS_ANS_SizingMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeNone Then
            SizingPrefs.Read_INI()
        End If

        'update the display by directing the treeview node selection
        Call TVW_Options_AfterSelect(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Writes the current option values to the user INI file after a Yes/No prompt that defaults to
    ''' No.
    ''' </summary>
    Private Sub BTN_SetAsDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SetAsDefault.Click
        'would write out the values as currently set in the options form controls
        Dim results As System.Windows.Forms.DialogResult
        Dim Message As String

        Message = "Setting all preferences as the default will erase all previous user default settings. Are you sure you want to change the user defaults?"
        results = ShowMessage(Message, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.NoHelp, MessageBoxDefaultButton.Button2, Nothing, 0)

        If results = Windows.Forms.DialogResult.Yes Then
            ' Must run before the writes. It moves the values shown in the page controls into the
            ' preference structures that the Write_INI routines save.
            TransferOptionsToStructures()
            Call Write_INI_GeneralPref()
            Call Write_INI_WorkspacePref()
            Call Write_INI_ParamPref()
            Call Write_INI_GraphParamPref()
            Call Write_INI_UnitPref()
            Call Write_INI_VisualStyle()
            ' Sizing preferences are written under the same condition used when reading and
            ' resetting them.
            If IsAutomatedSizingUsedAny() Or FORMMDI.APS_ANS_SizingMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeNone Then
                SizingPrefs.Write_INI()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads parameter and unit preferences from a data file the user picks. ParameterData is
    ''' copied into a local at entry and assigned back after the file is closed. With both Load
    ''' flags False as set here, the dialog is always shown and the unit section is read as well.
    ''' </summary>
    Private Sub BTN_LoadFromFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_LoadFromFile.Click
        'Get a input filename, read it for preference settings, and update the options screen
        Dim LocalParameterData As ParameterSpecs
        LocalParameterData.Initialize()

        Dim SB As New System.Text.StringBuilder
        Dim ans As System.Windows.Forms.DialogResult
        Dim ModelUnitSystem As String = ""
        Dim InputLine As String = ""
        Dim ModelUnitSystemIndex As Integer
        Dim FileNum, IOCtr, SN As Integer

        Dim InputFileName As String = ""

        Dim LoadForPipeJuncOnly As Boolean = False
        Dim LoadForParamOnly As Boolean = False

        ' Snapshot of ParameterData taken before any section is read; it is assigned back near the
        ' end.
        LocalParameterData = ParameterData

        'set up to get a filename


        If Not LoadForPipeJuncOnly And Not LoadForParamOnly Then

            'Get an input file
            ans = DisplayOpenFileDialog("Recall Parameter Preferences", "Data (*.dat)|*.dat|All (*.*)|*.*", ".dat", "*.dat", Me, Nothing)

            ' A cancelled dialog ends the load before any file is opened or any state is changed.
            If ans = Windows.Forms.DialogResult.Cancel Then Exit Sub

            ' The legacy Err object is checked after the dialog call. A nonzero number is turned
            ' into text by CMDialogErrorCheck, shown indented six spaces, and the load is
            ' abandoned.
            If Err.Number <> 0 Then

                SB.AppendLine("The following error occurred while reading file:")
                SB.AppendLine()
                SB.Append(" "c, 6).AppendLine(CMDialogErrorCheck(Err.Number))

                Call ShowMessage(SB, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.NoHelp, MessageBoxDefaultButton.Button1, Nothing)
                Exit Sub
            End If
            InputFileName = FORMMDI.CMDialogOpen.FileName

        End If

        ' A name that does not resolve to an existing file ends the load quietly. The wait cursor
        ' is set only after this check passes.
        If FileExists(InputFileName) Then

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            FileNum = FreeFile()
            ' The file is opened for sequential input with shared access and record length -1;
            ' FileNum is the handle every later read and the final FileClose use.
            FileOpen(FileNum, InputFileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared, -1)

        Else
            Exit Sub
        End If

        Dim SectionHeader As String
        Dim BinaryFormat As Boolean
        Dim Legacy77Format As Boolean
        Dim PrefCount As Integer

        'read the paramerter preference data, if it was selected
        If Not LoadForParamOnly Then

            ' LoadHeadingData looks for the section header supplied by DatabaseObj(1). It sets
            ' PrefCount to the number of entries that follow.
            SectionHeader = DatabaseObj(1).GetDBSectionHeader(7, False)
            BinaryFormat = False
            Legacy77Format = False
            LoadHeadingData(FileNum, SectionHeader, PrefCount, BinaryFormat, Legacy77Format)

            'if there is no param pref data to read, then advise the file and go on.
            If PrefCount = 0 Then
                SB.Clear()
                SB.AppendLine("The specified file does not contain Parameter Preferences.")
                Call ShowMessage(SB, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.NoHelp, MessageBoxDefaultButton.Button1, Nothing)
                FileClose(FileNum)
                Exit Sub
            End If

            ' SN is set to 0 before each section read.
            SN = 0
            Call ParamPrefRead(SN, InputLine)

        End If

        'read the unit preference data, if selected
        If Not LoadForPipeJuncOnly Then

            SectionHeader = DatabaseObj(1).GetDBSectionHeader(8, False)
            Legacy77Format = False
            BinaryFormat = False
            LoadHeadingData(FileNum, SectionHeader, PrefCount, Legacy77Format, BinaryFormat)

            ' The unit section is optional. When its count is zero it is skipped, and the load
            ' still finishes normally.
            If PrefCount > 0 Then
                SN = 0
                Call UnitPrefRead(SN, InputLine, False)
            End If

        End If

        FileClose(FileNum)

        If Not LoadForPipeJuncOnly And Not LoadForParamOnly Then  'restore the embedded model data that was save on entry
            ' ParameterData is set back to the entry snapshot once both sections have been read.
            ParameterData = LocalParameterData
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        Dim Btn As System.Windows.Forms.Button = BTN_OK
        With Btn
            ' Focus moves to OK only if that button is visible and enabled.
            If .Visible And .Enabled Then .Focus()
        End With

    End Sub

    ''' <summary>
    ''' Saves a copy of the unit configuration, for RestoreUnitConfig and UserChangedPreferredUnits
    ''' to use. Each family gets a new UnitFamily_Cls filled by CopyMeFrom from the live family, so
    ''' the snapshot holds separate objects rather than references to the live ones. In EXE_Mode, On
    ''' Error Resume Next makes any failing statement be skipped.
    ''' </summary>
    Private Sub SaveUnitConifg()
        'This sub-procedure saves the currently setup unit array configuration

        If EXE_Mode Then On Error Resume Next

        ' The array holds one slot per family, indexes 0 to NumberOfUnitFamilies - 1, which is the
        ' range both loops use.
        ReDim mvarSaveUnitFamily(NumberOfUnitFamilies - 1)
        Dim Ctr, I As Integer

        For Ctr = 0 To NumberOfUnitFamilies - 1
            mvarSaveUnitFamily(Ctr) = New UnitFamily_Cls
            mvarSaveUnitFamily(Ctr).CopyMeFrom(UnitFamily(Ctr))
            mvarSavePreferredUnits(Ctr) = ParameterData.PreferredUnits(Ctr)
        Next Ctr

    End Sub
    ''' <summary>
    ''' Copies the snapshot back into the existing UnitFamily objects and preferred units. It
    ''' depends on SaveUnitConifg having run first so that mvarSaveUnitFamily is filled.
    ''' </summary>
    Private Sub RestoreUnitConfig()
        'This sub-procedure restores the unit array configuration

        If EXE_Mode Then On Error Resume Next

        Dim Ctr As Integer

        For Ctr = 0 To NumberOfUnitFamilies - 1
            UnitFamily(Ctr).CopyMeFrom(mvarSaveUnitFamily(Ctr))
            ParameterData.PreferredUnits(Ctr) = mvarSavePreferredUnits(Ctr)
        Next Ctr

    End Sub
    ''' <summary>
    ''' Returns True when a blocking unit problem is found. It then selects the tree node of the
    ''' page to fix, and setting SelectedNode raises AfterSelect, which shows that page. There are
    ''' two blocking checks: a family with no unit selected, and a preferred unit that is not
    ''' available. If neither fires, the function returns False, the default for a Function that
    ''' ends without Return. Added model units and a changed unit system only produce a message or
    ''' refresh the output.
    ''' </summary>
    Private Function CheckForUnitProblems() As Boolean

        Dim FamilyIndex As Integer
        Dim UnitIndex As Integer
        Dim FamilyName As String = ""
        Dim SB As New System.Text.StringBuilder
        Dim Message As String
        Dim Nodes() As System.Windows.Forms.TreeNode

        Dim ans As System.Windows.Forms.DialogResult
        Dim PreferredUnit As String = ""
        Dim ModelUnits As String

        If EXE_Mode Then On Error Resume Next


        ' A non-negative result is taken as the index of a family with no selected unit; a
        ' negative result lets the checks continue.
        FamilyIndex = CheckForAtleastOne(-1)

        If FamilyIndex >= 0 Then

            FamilyName = GetUnitFamilyName(FamilyIndex)

            SB.AppendLine("There must be at least one unit selected for:")
            SB.AppendLine(FamilyName)

            Call ShowMessage(SB, MessageBoxButtons.OK, MessageBoxIcon.Error, Me)

            Nodes = TVW_Options.Nodes.Find("UnitsItemsKey", True)
            If Nodes(0) IsNot Nothing Then
                TVW_Options.SelectedNode = Nodes(0)
            End If

            Return True
        Else

            For FamilyIndex = 0 To NumberOfUnitFamilies - 1

                ' Only families with FamilyStatus 1 have their preferred unit checked. The loop
                ' stops at the first failure, so at most one such message is shown per call.
                If UnitFamily(FamilyIndex).FamilyStatus = 1 Then

                    PreferredUnit = ParameterData.PreferredUnits(FamilyIndex)

                    If Not UnitsExist(PreferredUnit) Then

                        UnitIndex = GetUnitIndex(FamilyIndex, PreferredUnit)

                        SB.Clear()
                        SB.Append("The preferred unit for ").Append(UnitFamily(FamilyIndex).FamilyName).AppendLine(" is not currently available.")
                        SB.AppendLine("Please choose another preferred unit.")
                        Call ShowMessage(SB, MessageBoxButtons.OK, MessageBoxIcon.Error, Me)

                        Nodes = TVW_Options.Nodes.Find("UnitsSystemKey", True)
                        If Nodes IsNot Nothing Then
                            TVW_Options.SelectedNode = Nodes(0)
                        End If

                        Return True
                    End If

                End If

            Next FamilyIndex
        End If

        ' CheckModelUnits fills ModelUnits with a list of components. A non-empty list is
        ' reported, but the function does not return True for it.
        Call CheckModelUnits(ModelUnits)

        If Not String.IsNullOrEmpty(ModelUnits) Then

            SB.Clear()
            SB.AppendLine("The following components had units which were not in your Unit Configuration.")
            SB.AppendLine("The units found were added to your configuration.")
            SB.AppendLine(ModelUnits)

            Call ShowMessage(SB, MessageBoxButtons.OK, MessageBoxIcon.Error, Me)

        End If

        'If the user changed the unit system then it updates the options of the output form
        'That's to update all the time titles (e.g., change hrs to min of secs)
        If UserChangedUnitSystem() Then

            ' Output is refreshed only when ChangeOutputControl returns True and output exists.
            ' Updating the time index, tooltip, format and label size before ViewResults lets the
            ' results redraw with the new time units.
            If ChangeOutputControl() And OutputData.IsThereOutput Then

                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

                'Sets the time index for output
                UpdateTimeIndex()

                UpdateTimeLabelTooltip(SCADAFileTimeType.eSCADA_LastPeriod)
                UpdateTimeFormatting()
                UpdateTimeLabelSize(SCADAFileTimeType.eSCADA_LastPeriod)
                ViewResults(False, False, True, -1)
                ArrangeFormOutput()

                'remove the graphs from the graph form window that are dependent on the output data
                ClearOutputDependentWindows()

                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
            End If

        End If

    End Function

    ''' <summary>
    ''' Compares each preferred unit with the snapshot from SaveUnitConifg. It returns True at the
    ''' first difference, for example when one family's preferred unit changed from one unit to
    ''' another.
    ''' </summary>
    Private Function UserChangedPreferredUnits() As Boolean
        'This function checks if the preferred units differ from the saved ones.

        Dim Changed As Boolean = False
        Dim Ctr As Integer

        If EXE_Mode Then On Error Resume Next

        For Ctr = 0 To NumberOfUnitFamilies - 1
            If ParameterData.PreferredUnits(Ctr) <> mvarSavePreferredUnits(Ctr) Then
                Changed = True
                Exit For
            End If
        Next Ctr

        Return Changed

    End Function

    ''' <summary>
    ''' Returns True if either the unit system or the SIDefault flag in ParameterData differs from
    ''' CurrentParamterPref; both must match for False.
    ''' </summary>
    Private Function UserChangedUnitSystem() As Boolean
        'This function checks if the user changed the unit system
        'so that it can be flagged as to if the unit system in the ParameterData is different
        'than the saved global unit system.

        If EXE_Mode Then On Error Resume Next

        If ParameterData.UnitSystem <> CurrentParamterPref.UnitSystem Or
            ParameterData.SIDefault <> CurrentParamterPref.SIDefault Then

            Return True
        Else
            Return False
        End If

    End Function

    Private Function CalculationDependentOptionChanged() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Copies the general show-page check boxes into GeneralPref. If that page was never opened,
    ''' nothing is copied and GeneralPref keeps its current values.
    ''' </summary>
    Friend Sub TransferOptionsToStructures_General_Show()

        If UCGenShow IsNot Nothing Then
            With GeneralPref
                .ShowStartUpWindow = CommonControls.IsCheckBoxChecked(UCGenShow.CHK_ShowStartup)
                .ShowOrthoTips = CommonControls.IsCheckBoxChecked(UCGenShow.CHK_OrthogonalDrawingTips)
                ' CInt of a Boolean gives -1 for True and 0 for False. That is the same -1/0 pair
                ' the If blocks below set for SaveLastScenario and PromptWhenOpening.
                .ShowNewVersionWelcomeAtStartup = CInt(CommonControls.IsCheckBoxChecked(UCGenShow.CHK_ShowWelcomeScreen))
                .ConfirmClearOutput = CInt(CommonControls.IsCheckBoxChecked(UCGenShow.CHK_Confirm))
                .HighlightRequired = CommonControls.IsCheckBoxChecked(UCGenShow.CHK_Highlight)
                ' Mirrors HighlightRequired, set just above, into ParameterData.Highlight as -1 or
                ' 0, so both structures hold the same setting.
                ParameterData.Highlight = CInt(GeneralPref.HighlightRequired)
                ' The chosen highlight color is stored in the text box's back color, not its text.
                .HighlightColor = UCGenShow.TXT_HighlightColor.BackColor
                If UCGenShow.CHK_SaveLastScenario.Checked Then
                    .SaveLastScenario = -1
                Else
                    .SaveLastScenario = 0
                End If
                If UCGenShow.CHK_ShowOpenPrompt.Checked Then
                    .PromptWhenOpening = -1
                Else
                    .PromptWhenOpening = 0
                End If
                .ShowForceSetSummaryMessage = UCGenShow.CHK_ActionForceSet.Checked

            End With
        End If

    End Sub


    ''' <summary>
    ''' Shows or hides the visual report window each time this runs. Styles are reapplied only if
    ''' the visual display page was created.
    ''' </summary>
    Friend Sub TransferOptionsToStructures_General_VisualOptions()

        FORMMDI.ShowHideVisualReportWindow()

        If UCDispVisual IsNot Nothing Then
            'apply the new colors
            FORMMenus.SetStyles()
        End If

    End Sub

End Class
