Imports System.Text
Imports DevExpress.XtraBars.Navigation
Imports DevExpress.XtraSpreadsheet.Commands
Imports System.IO
Imports System.Environment

Partial Friend Class UserOptions_Form
    Inherits System.Windows.Forms.Form


#Region "Transfer Options to Data Structures Routines"

    ' transfer current values of the sub form to data structures
    Friend Sub TransferOptionsToStructures_General_Other()

        ' transfer all the information from the interface to the data structures

            'General Other
        If Not UCGenOther Is Nothing Then
            With ComponentData.GeneralPref
                .MaxDataPointsInTables = CommonNumbers.CInteger(UCGenOther.TXT_MaxTablePoints.Text)
                    ' The model's own table limit is only ever raised to the new global maximum,
                    ' never lowered. A model value of 200 with a new maximum of 100 stays 200,
                    ' while a model value of 50 becomes 100.
                    If ComponentData.ParameterData.MaxDataPointsInTablesThisModel > .MaxDataPointsInTables Then
                    Else
                        ComponentData.ParameterData.MaxDataPointsInTablesThisModel = .MaxDataPointsInTables
                    End If

                    'added next line 1/26/06 due to customer complaint of flash report flashing too many times
                    If UCGenOther.FRM_Flash.AFTChecked = False Then
                        ' Flashing turned off is stored as zero flashes rather than as a separate
                        ' flag.
                        .NumFlashes = 0
                    Else
                        .NumFlashes = CommonNumbers.CInteger(UCGenOther.TXT_Flash.Text)
                    End If
                    .EnterToCloseForm = UCGenOther.CHK_EnterToCloseForm.Checked

                Dim gmv As Integer
                gmv = CommonNumbers.CInteger(UCGenOther.TXT_MaxGraphPoints.Text)
                ' Values below 10000 are ignored and GraphMaxTotalPoints keeps its previous value.
                ' For example, 5000 changes nothing and 20000 is stored.
                If gmv < 10000 Then Else GraphMaxTotalPoints = gmv

            End With
        End If

    End Sub

        'Workspace Grid
    Friend Sub TransferOptionsToStructures_Workspace_Grid()
        If Not UCWkspGrid Is Nothing Then
            Dim P_GridDrawOpt As ComponentData.PipeDrawModeEnum
            ' Ortho takes precedence, then isometric. Anything else is treated as Line mode.
            If UCWkspGrid.OPT_DrawMode2DOrtho.Checked Then P_GridDrawOpt = ComponentData.PipeDrawModeEnum.Orthogonal Else If UCWkspGrid.OPT_DrawModeIsometric.Checked Then P_GridDrawOpt = ComponentData.PipeDrawModeEnum.Isometric Else P_GridDrawOpt = ComponentData.PipeDrawModeEnum.Line

            With ComponentData.WorkspacePref
                'added this line 10/01/07 due to github request 891
                If UCWkspGrid.OPT_Grid_Fine.Checked Then .GridSizeIndex = 1 Else If UCWkspGrid.OPT_Grid_Medium.Checked Then .GridSizeIndex = 2 Else If UCWkspGrid.OPT_Grid_Coarse.Checked Then .GridSizeIndex = 3

                If UCWkspGrid.CHK_ShowGrid.Checked Then
                    .ShowGrid = True
                    .GridLineStyle = UCWkspGrid.CMB_GridStyle.RENVEVIAListSelectedValue
                Else
                    .ShowGrid = False
                    ' -1 is stored as the line style while the grid is hidden.
                    .GridLineStyle = -1
                End If

                    'added next section 10/6/11 due to github issue 50 so that snaps on, and pipe modes are always consistent with isometric selection
                    If P_GridDrawOpt = ComponentData.PipeDrawModeEnum.Isometric AndAlso ComponentData.WorkspacePref.PipeDrawMode <> ComponentData.PipeDrawModeEnum.Isometric Then
                        ' SuppressSnapping is set before the dialog so that closing it without an
                        ' answer leaves snapping suppressed. Only a Yes clears it.
                        FORMWorkspace.SuppressSnapping = True ' don't let closing message box with no response cause snapping to turn off
                        Dim message As New General_MessageBox_Form("You are changing to isometric drawing mode. Would you like to automatically snap pipes to the isometric grid?",
                     "Snap to Isometric Grid?", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        ' Giving this button DialogResult.Yes makes ShowDialog return Yes when it
                        ' is clicked, which the next line tests.
                        message.BTN_Yes.DialogResult = DialogResult.Yes 'only one button with text of yes
                        Dim doIt As Boolean = message.ShowDialog() = System.Windows.Forms.DialogResult.Yes
                        If doIt Then FORMWorkspace.SuppressSnapping = False

                    Else If ComponentData.WorkspacePref.PipeDrawMode = ComponentData.PipeDrawModeEnum.Isometric Then
                        FORMWorkspace.SuppressSnapping = True ' don't let closing message box with no response cause snapping to turn off
                    End If


                    ' Isometric mode always turns SnapToGrid on, whatever the check box shows.
                    If UCWkspGrid.OPT_DrawModeIsometric.Checked Then .SnapToGrid = True Else .SnapToGrid = CommonControls.IsCheckBoxChecked(UCWkspGrid.CHK_SnapToGrid)

                FORMMDI.ChangePipeDrawMode(P_GridDrawOpt)

                Workspace_Mod.SetShowGrid(.ShowGrid)
                Workspace_Mod.SetSnapToState(.SnapToGrid)

                ' This runs on every apply while SnapToGrid is on, not only when it changes, so
                ' all pipes and junctions are snapped again each time.
                If .SnapToGrid Then Workspace_Mod.SnapAllPipeAndJunctions(True, False, False, False) ' this happens if the iso mode causes snapping to be turned on
            End With
        End If

    End Sub

        'Workspace Pipe
    Friend Sub TransferOptionsToStructures_Workspace_Pipe()
        If Not UCWkspPipe Is Nothing Then
            With ComponentData.WorkspacePref

                .PipeLineThickness = CommonNumbers.CInteger(UCWkspPipe.CMB_PipeThickness.Text)

                ' If none of the three options is checked, VaryThickness keeps its previous value,
                ' and the branches below follow that value.
                If UCWkspPipe.OPT_PipeThickness_AllSame.Checked Then
                    .VaryThickness = 0
                Else If UCWkspPipe.OPT_PipeThickness_VaryWithDia.Checked Then
                    .VaryThickness = 1
                Else If UCWkspPipe.OPT_PipeThickness_VaryUserSpecify.Checked Then
                    .VaryThickness = 2
                End If

                If .VaryThickness = 1 Then
                    FindMaxMinDia()

                Else If .VaryThickness = 2 Then
                    FindMaxMinDia()
                    .DiaThickUnits = UCWkspPipe.CMB_Units.SelectedItem.name
                    ' Diameters are stored in feet after scaling by the factor for the chosen
                    ' unit. Thicknesses are stored as typed.
                    .DiaThickValues(1, 1) = Convert_To_Feet(.DiaThickUnits) * CommonNumbers.CSingle(UCWkspPipe.TXT_MinDia.Text)
                    .DiaThickValues(1, 2) = Convert_To_Feet(.DiaThickUnits) * CommonNumbers.CSingle(UCWkspPipe.TXT_MaxDia.Text)
                    .DiaThickValues(2, 1) = CommonNumbers.CSingle(UCWkspPipe.TXT_MinThick.Text)
                    .DiaThickValues(2, 2) = CommonNumbers.CSingle(UCWkspPipe.TXT_MaxThick.Text)
                    ' A thickness range that is zero or reversed falls back to uniform thickness.
                    ' For example, min 3 and max 3 gives a difference of 0, so VaryThickness
                    ' becomes 0. The diameters just stored are kept.
                    If .DiaThickValues(2, 2) - .DiaThickValues(2, 1) <= 0 Then
                        .VaryThickness = 0
                        .DiaThickUnits = "None"
                    End If

                Else
                    ' Uniform thickness clears the whole diameter/thickness table and its units.
                    .DiaThickValues(1, 1) = 0
                    .DiaThickValues(1, 2) = 0
                    .DiaThickValues(2, 1) = 0
                    .DiaThickValues(2, 2) = 0
                    .DiaThickUnits = "None" 'As string
                End If
                .ClosedPipeStyle = UCWkspPipe.CMB_ClosedStyle.SelectedIndex

                If UCWkspPipe.OPT_PipeArrow_None.Checked Then
                    .ArrowsOnPipes = 0
                Else
                    .ArrowsOnPipes = UCWkspPipe.CMB_PipeArrow.RENVEVIAListSelectedValue
                    ' Arrow values outside 100 to 500 are replaced by 150, so both 600 and 50
                    ' become 150.
                    If .ArrowsOnPipes < 100 Or .ArrowsOnPipes > 500 Then .ArrowsOnPipes = 150
                End If

                ' This stores the tri-state CheckState rather than a Boolean.
                .AutoAdjust = UCWkspPipe.CHK_PipeAdjust.CheckState

            End With
        End If

    End Sub

        'Workspace Junction
    Friend Sub TransferOptionsToStructures_Workspace_Jct()

        'Workspace junction
        If Not UCWkspJcts Is Nothing Then
            With ComponentData.WorkspacePref

                If UCWkspJcts.OPT_TransparentIcons.Checked Then .JctIconStyle = ComponentData.JctIconStyleEnum.jcticonstyleTransparent Else .JctIconStyle = ComponentData.JctIconStyleEnum.jcticonstyleClassic
                .JunctionIconSize = UCWkspJcts.CMB_IconSize.RENVEVIAListSelectedValue

                If UCWkspJcts.OPT_JctLabLoc_Top.Checked Then
                    .JctLabelLoc = 0
                Else If UCWkspJcts.OPT_JctLabLoc_TopRight.Checked Then
                    .JctLabelLoc = 1
                Else If UCWkspJcts.OPT_JctLabLoc_Right.Checked Then
                    .JctLabelLoc = 2
                Else If UCWkspJcts.OPT_JctLabLoc_BottomRight.Checked Then
                    .JctLabelLoc = 3
                Else If UCWkspJcts.OPT_JctLabLoc_Bottom.Checked Then
                    .JctLabelLoc = 4
                Else If UCWkspJcts.OPT_JctLabLoc_BottomLeft.Checked Then
                    .JctLabelLoc = 5
                Else If UCWkspJcts.OPT_JctLabLoc_Left.Checked Then
                    .JctLabelLoc = 6
                Else If UCWkspJcts.OPT_JctLabLoc_TopLeft.Checked Then
                    .JctLabelLoc = 7
                End If

                If UCWkspJcts.CHK_ClosedJctOutline.Checked Then .ShowClosedJctBorder = True Else .ShowClosedJctBorder = False
            End With

            ' I can't do these from the options forms because I don't want to make all the subs public, so do it here
            ArrangeWorkspaceToolbox()
        End If

    End Sub

        'Workspace Labels
    Friend Sub TransferOptionsToStructures_Workspace_Labels()
        'Workspace labels
        If Not UCWkspLabels Is Nothing Then
            With ComponentData.WorkspacePref
                .AutoIncPipeLabel = UCWkspLabels.CMB_PipeAutoInc.RENVEVIAListSelectedValue
                .AutoIncJctLabel = UCWkspLabels.CMB_JctAutoInc.RENVEVIAListSelectedValue

                'added next line 4/23/08
                .UseShiftForLabelDrags = UCWkspLabels.OPT_LabelDrag_ShiftOnly.Checked

            End With
        End If


    End Sub

        'Workspace colors and fonts
    Friend Sub TransferOptionsToStructures_Workspace_ColorsAndFonts()
        'Workspace colors and fonts
        If Not UCWkspColors Is Nothing Then
            UCWkspColors.TransferColorAndFontData(ComponentData.WorkspacePref)
        End If

    End Sub

        'Workspace Other
    Friend Sub TransferOptionsToStructures_Workspace_Other()
        'Workspace Other
        If Not UCWkspOther Is Nothing Then
            With ComponentData.WorkspacePref
                TransferWorkspaceSymbols()
                ' Zero or negative scaling falls back to 1.
                If CommonNumbers.CSingle(UCWkspOther.TXT_BackgroundScaling.Text) > 0 Then .BackgroundPictureScaling = CommonNumbers.CSingle(UCWkspOther.TXT_BackgroundScaling.Text) Else .BackgroundPictureScaling = 1 'to default

                'added next line 3/4/08
                .PerformanceMode = UCWkspOther.CHK_PerformanceMode.Checked

            End With
        End If


    End Sub

        'Parameters pipes and junctions
    Friend Sub TransferOptionsToStructures_Parameters_PipesAndJcts()
        If Not UCParamPipeJct Is Nothing Then

            With ComponentData.ParameterData

                ' parameter specs
                .UseLastPipeAsDefault = UCParamPipeJct.CHK_UseLastPipeData.Checked

                'added if 4/19/08 so that I can type (User Specified) as the material type.  The else triggers putting in
                'custom, and turning off the ability to use material properties.  Otherwise add to the list
                If UCParamPipeJct.CMB_DefaultMaterial.Text <> "(User Specified)" Then
                    .DefaultMaterial = UCParamPipeJct.CMB_DefaultMaterial.Text
                Else
                    .DefaultMaterial = "None"
                End If

                .LossType = UCParamPipeJct.CMB_RoughnessType.RENVEVIAListSelectedValue

                ' The stored numbers do not follow the option order: Unspecified is 0, Specified
                ' is 1 and Use Most Recent is 2. If none is checked the previous value stays.
                If UCParamPipeJct.OPT_ElevationSpecified_Unspecified.Checked Then
                    .ElevationSpecified = 0
                Else If UCParamPipeJct.OPT_ElevationSpecified_UseMostRecent.Checked Then
                    .ElevationSpecified = 2
                Else If UCParamPipeJct.OPT_ElevationSpecified_Specified.Checked Then
                    .ElevationSpecified = 1
                End If

                ' Elevation and its units are kept only for Specified. The other modes reset them
                ' to "None" and 0.
                If .ElevationSpecified = 1 Then
                    .DefaultElevationUnits = UCParamPipeJct.CMB_DefaultElevationUnits.Text
                    .DefaultElevation = CommonNumbers.CSingle(UCParamPipeJct.TXT_DefaultElevation.Text)
                Else
                    .DefaultElevationUnits = "None"
                    .DefaultElevation = 0
                End If

                If UCParamPipeJct.CHK_CVAlwaysContol.Checked Then
                    .ControlValveDefaultAlwaysControl = True
                Else
                    .ControlValveDefaultAlwaysControl = False
                End If

                'added this to allow design factors (renamed 7/8/13 after added more design factors)
                If UCParamPipeJct.TXT_DesignFactorPipe.Text <> vbNullString Then
                    .DesignFactorPipe = CommonNumbers.CSingle(UCParamPipeJct.TXT_DesignFactorPipe.Text)
                Else
                    .DesignFactorPipe = 1
                End If

                If UCParamPipeJct.TXT_DesignFactorPipeLosses.Text <> vbNullString Then
                    .DesignFactorPipeLosses = CommonNumbers.CSingle(UCParamPipeJct.TXT_DesignFactorPipeLosses.Text)
                Else
                    .DesignFactorPipeLosses = 1
                End If

                If UCParamPipeJct.TXT_DesignFactorJct.Text <> vbNullString Then
                    .DesignFactorJct = CommonNumbers.CSingle(UCParamPipeJct.TXT_DesignFactorJct.Text)
                Else
                    .DesignFactorJct = 1
                End If

                If UCParamPipeJct.TXT_DesignFactorPump.Text <> vbNullString Then
                    .DesignFactorPump = CommonNumbers.CSingle(UCParamPipeJct.TXT_DesignFactorPump.Text)
                Else
                    .DesignFactorPump = 1
                End If

                'added this 7/1/13 for design factors
                If UCParamPipeJct.TXT_DesignFactorHeatTransfer.Text <> vbNullString Then
                    .DesignFactorHeatTransfer = CommonNumbers.CSingle(UCParamPipeJct.TXT_DesignFactorHeatTransfer.Text)
                Else
                    .DesignFactorHeatTransfer = 1
                End If

            End With
        End If


    End Sub

        'Parameters Type
    Friend Sub TransferOptionsToStructures_Parameters_ParamTypes()

        'Parameter Types
        If Not UCParamTypes Is Nothing Then

            'we removed the options for aruge types, so there is only one type for pressure and flow. But others (i.e. all except tank) have one for BB and another for external, and this info is stored in the param data for pump type, control valve type, meter type and recirc type (no longer control and no longer condensate pot)
            ' store the type in two places, the param specs, and the database.GlobalDeclarations.dbPrj table
            'added the following lines 10/24/13 for GitHub990 so that the type is always one, and althouygh we could have multiple entries in the database tables, they are always the same, so don't bother.  This avoids calctab issues etc...
            With ComponentData.ParameterData
                ' Both types are forced to 1 whenever this panel exists, regardless of what it
                ' shows.
                .PressureType = 1
                .FlowType = 1
            End With
        End If

    End Sub

        'File locations
    Friend Sub TransferOptionsToStructures_File_Locations()

        'file locations
        If Not UCFileLocation Is Nothing Then
            Dim i As Integer

            With ComponentData.GeneralPref

                'default locations
                .NumDefaultFolders = UCFileLocation.LST_DefaultFileLocations.RENVEVIAList.Count
                ' With nothing selected, a list of exactly one entry supplies the default folder.
                ' An empty list or several entries give "None".
                If UCFileLocation.LST_DefaultFileLocations.SelectedIndex < 0 Then
                    If UCFileLocation.LST_DefaultFileLocations.RENVEVIAList.Count = 1 Then 'use the default if none is selected
                        .DefaultFolder = UCFileLocation.LST_DefaultFileLocations.RENVEVIAList.Item(0).Name
                    Else
                        .DefaultFolder = "None" 'leave no default folder if none is selected
                    End If
                Else
                    .DefaultFolder = UCFileLocation.LST_DefaultFileLocations.Text 'always overwrite the current value with what is on this form if not a blank default
                End If

                If EmptyString(.DefaultFolder) Then
                Else
                    ' CurrentDirectory changes only when the folder exists. Otherwise the process
                    ' keeps its current directory.
                    If Directory.Exists(.DefaultFolder) Then
                        'if it's blank or doesn't exist, don't change the current value
                        CurrentDirectory = .DefaultFolder
                    End If
                End If

                'default folders
                If .NumDefaultFolders = 0 Then
                    .DefaultFolders = Nothing ' only used in setup, which uses local variables
                Else
                    ' These arrays are used from index 1. ReDim (n) gives indices 0 to n, and
                    ' index 0 stays empty. Three list entries fill indices 1 to 3 from list items
                    ' 0 to 2. An empty list stores Nothing.
                    ReDim .DefaultFolders(.NumDefaultFolders)
                    For i = 1 To .NumDefaultFolders
                        .DefaultFolders(i) = UCFileLocation.LST_DefaultFileLocations.RENVEVIAList(i - 1).Name
                    Next
                End If

                'Databases
                .NumDatabaseLocations = UCFileLocation.LST_DatabaseLocations.RENVEVIAList.Count
                ' With no database locations the array is Nothing and the loop below does not run,
                ' because its upper bound is 0.
                If .NumDatabaseLocations > 0 Then
                    ReDim .DatabaseLocations(.NumDatabaseLocations)
                Else
                    .DatabaseLocations = Nothing
                End If
                For i = 1 To .NumDatabaseLocations
                    .DatabaseLocations(i) = UCFileLocation.LST_DatabaseLocations.RENVEVIAList(i - 1).Name
                Next

                'AutoBackup folders
                .NumConfigFileLocations = UCFileLocation.LST_ConfigFileBackupLocations.RENVEVIAList.Count
                If .NumConfigFileLocations > 0 Then
                    ReDim .ConfigFileLocations(.NumConfigFileLocations)
                Else
                    .ConfigFileLocations = Nothing
                End If
                For i = 1 To .NumConfigFileLocations
                    .ConfigFileLocations(i) = UCFileLocation.LST_ConfigFileBackupLocations.RENVEVIAList(i - 1).Name
                Next

            End With
        End If

    End Sub

        'auto-backup
    Friend Sub TransferOptionsToStructures_File_AutoBackup()

        'File Backup
        If Not UCFileBackup Is Nothing Then

            With ComponentData.GeneralPref
                If IsNumeric(UCFileBackup.CMB_NumBackups.Text) Then
                    .NumBackups = CommonNumbers.CInteger(UCFileBackup.CMB_NumBackups.Text)
                    ' Zero backups is accepted. Only a negative or non-numeric entry falls back to
                    ' 3.
                    If .NumBackups < 0 Then .NumBackups = 3
                Else
                    .NumBackups = 3
                End If

                If UCFileBackup.CHK_AutoSave.Checked Then .AutoSave = True Else .AutoSave = False

                If IsNumeric(UCFileBackup.CMB_AutoSaveTime.Text) Then
                    .AutoSaveMinutes = CommonNumbers.CInteger(UCFileBackup.CMB_AutoSaveTime.Text)
                    ' The auto-save interval has a floor of 1 minute. Non-numeric text gives 10.
                    If .AutoSaveMinutes < 1 Then .AutoSaveMinutes = 1
                Else
                    .AutoSaveMinutes = 10
                End If
                ' Auto-save is started or stopped as soon as the options are applied, using the
                ' interval just stored.
                If .AutoSave Then
                    AutoSaveObj.NumMinuesToAutoSave = .AutoSaveMinutes
                    AutoSaveObj.StartAutoSave()
                Else
                    AutoSaveObj.StopAutoSave()
                End If

                If UCFileBackup.OPT_FileEncodingUnicode.Checked Then .FilesInUnicode = True Else .FilesInUnicode = False 'default ascii

                If UCFileBackup.CHK_RecoveryFile.Checked Then .RecoveryFileEnabled = True Else .RecoveryFileEnabled = False

                If IsNumeric(UCFileBackup.CMB_RecoveryMinutes.Text) Then
                    .RecoveryFileMinutes = CommonNumbers.CInteger(UCFileBackup.CMB_RecoveryMinutes.Text)
                    ' The recovery interval has a floor of 1 minute. Non-numeric text gives 5.
                    If .RecoveryFileMinutes < 1 Then .RecoveryFileMinutes = 1
                Else
                    .RecoveryFileMinutes = 5
                End If

                ' The placeholder label text means no custom backup location, which is stored as
                ' "None".
                If UCFileBackup.LBL_FileBackupLocationPath.Text = "**Using Default Folder**" Then
                    .BackupLocation = "None"
                Else
                    .BackupLocation = UCFileBackup.LBL_FileBackupLocationPath.Text
                End If

            End With
        End If


    End Sub

        'waterhammer
    Friend Sub TransferOptionsToStructures_Waterhammer()
        'waterhammer
        If Not UCWaterhammer Is Nothing Then
            With ComponentData.GeneralPref
                .WaterhammerAssistantEachRun = CommonControls.IsCheckBoxChecked(UCWaterhammer.CHK_WaterhammerAssistant)

                ' 0 means use the last data and -1 means extrapolate; -1 is the value of True in
                ' VB. If neither option is checked, ExtrapolateData keeps its previous value.
                If UCWaterhammer.OPT_TransientData_UseLast.Checked Then .ExtrapolateData = 0 Else If UCWaterhammer.OPT_TransientData_Extrapolate.Checked Then .ExtrapolateData = -1
                If UCWaterhammer.OPT_CavitateStatic.Checked Then .CavitationPressureType = GlobalDeclarations.StagStaticTypeEnum.StaticType Else .CavitationPressureType = GlobalDeclarations.StagStaticTypeEnum.StagnationType

            End With
        End If

    End Sub

    ' interface NFPS
    Friend Sub TransferOptionsToStructures_Inteface_NFPSConfig()
        ' the data was all transferred to the structures when the options happened
        ' nothing to do here
    End Sub

        'sizing preferences
    Friend Sub TransferOptionsToStructures_Sizing_Preferences()

        'sizing preferences
        If IsAutomatedSizingUsedAny() Or FORMMDI.APS_ANS_SizingMode = GlobalDeclarations.aps_ans_sizingmodeEnum.aps_ans_sizingmodeNone Then
            ' Colours are copied only when automated sizing is used anywhere or the sizing mode is
            ' None. Otherwise the stored colours stay as they were.
            If UCSizingPrefs IsNot Nothing Then
                With UCSizingPrefs.GRD_SizingColors
                    ' SelectedColors indices 0 to 4 pair with grid rows 1 to 5, in the order
                    ' sized, cost only, not sized, CSG and not in group.
                    .Col = 1
                    .Row = 1
                    ComponentData.SizingPrefs.SizingColors(GlobalDeclarations.sizingColorsEnum.sizingColorSized) = UCSizingPrefs.SelectedColors(0)
                    .Row = 2
                    ComponentData.SizingPrefs.SizingColors(GlobalDeclarations.sizingColorsEnum.sizingColorCostOnly) = UCSizingPrefs.SelectedColors(1)
                    .Row = 3
                    ComponentData.SizingPrefs.SizingColors(GlobalDeclarations.sizingColorsEnum.sizingColorNotSized) = UCSizingPrefs.SelectedColors(2)
                    .Row = 4
                    ComponentData.SizingPrefs.SizingColors(GlobalDeclarations.sizingColorsEnum.sizingColorCSG) = UCSizingPrefs.SelectedColors(3)
                    .Row = 5
                    ComponentData.SizingPrefs.SizingColors(GlobalDeclarations.sizingColorsEnum.sizingColorNotInGroup) = UCSizingPrefs.SelectedColors(4)
                End With

                ComponentData.SizingPrefs.SNPOrientation = UCSizingPrefs.CMB_SNaP_Pos.RENVEVIAListSelectedValue
                ComponentData.SizingPrefs.ShowCandSetContDiscCol = UCSizingPrefs.CHK_CandSetContinuityCol.Checked
            End If
        End If

    End Sub

#End Region


    '************************************************************
    ' next are a bunch of routines to read the options from the ini file
    ' and then to save them to the ini file.  One called for each
    ' subgroup with a uc in the UserOptions form.  In the UserOptions code
    ' each sub form is filled with these routine calls.
    ' Each subgroup has a routine with one load the options from the ini file,
    ' then a set of if statements deciding whether to show that element on the form

#Region "load options from ini file - General Other"
    ' general preferences - other
    Friend Sub LoadUserOptions_General_Show()
        Dim HeadingFound As Integer
        Dim DataFound As Integer
        Dim InputValue As String
        Dim ErrorMessage As String = "Opening " & GlobalDeclarations.INI_FileName
        ' FreeFile returns an unused file number. That number is closed on both the normal and the
        ' error exit.
        Dim InputFile As Integer = FreeFile()
        FileOpen(InputFile, GlobalDeclarations.INI_FileName, OpenMode.Input, , OpenShare.Shared)

        'General Preferences
        LoadHeadingData(InputFile, "[General Preferences]", HeadingFound, False, False)
        ' A missing heading switches to the defaults and reports this message.
        If HeadingFound = 0 Then ErrorMessage = "Can't find [General Preferences] heading" : GoTo ErrorProcessing
        ' ConvertErrors stays False, so a missing key never jumps to ErrorProcessing and just
        ' leaves the current value in place. Only a missing heading takes that path.
        Dim ConvertErrors As Boolean = False
        With ComponentData.GeneralPref

            ' this first one has been used since version 1.0.1
            GetInputLine("ShowStartupWindow", DataFound, InputValue, ErrorMessage) : If DataFound = 0 And ConvertErrors = True Then GoTo ErrorProcessing
            If DataFound > 0 Then .ShowStartUpWindow = CommonNumbers.CBoolean(InputValue)

            GetInputLine("ShowNewVersionWelcomeAtStartup", DataFound, InputValue, ErrorMessage) : If DataFound = 0 And ConvertErrors = True Then GoTo ErrorProcessing
            If DataFound > 0 Then .ShowNewVersionWelcomeAtStartup = CommonNumbers.CInteger(InputValue)

            GetInputLine("ShowVisualReportWindow", DataFound, InputValue, ErrorMessage) : If DataFound = 0 And ConvertErrors = True Then GoTo ErrorProcessing
            If DataFound > 0 Then .ShowVisualReportWindow = False

            GetInputLine("ShowOrthoTips", DataFound, InputValue, ErrorMessage) : If DataFound = 0 And ConvertErrors = True Then GoTo ErrorProcessing
            If DataFound > 0 Then .ShowOrthoTips = CommonNumbers.CBoolean(InputValue)

            GetInputLine("ShowOrthoTips", DataFound, InputValue, ErrorMessage) : If DataFound = 0 And ConvertErrors = True Then GoTo ErrorProcessing
            If DataFound > 0 Then .ShowOrthoTips = CommonNumbers.CBoolean(InputValue)

            GetInputLine("ConfirmClear", DataFound, InputValue, ErrorMessage) : If DataFound = 0 And ConvertErrors = True Then GoTo ErrorProcessing
            If DataFound > 0 Then .ConfirmClearOutput = CommonNumbers.CInteger(InputValue)

            GetInputLine("Highlight", DataFound, InputValue, ErrorMessage) : If DataFound = 0 And ConvertErrors = True Then GoTo ErrorProcessing
            If DataFound > 0 Then .HighlightRequired = CommonNumbers.CBoolean(InputValue)

            GetInputLine("HighlightColor", DataFound, InputValue, ErrorMessage) : If DataFound = 0 And ConvertErrors = True Then GoTo ErrorProcessing
            ' The INI file holds the colour as an OLE integer in BGR order, so 255 reads as red.
            If DataFound > 0 Then .HighlightColor = System.Drawing.ColorTranslator.FromOle(CommonNumbers.CInteger(InputValue))

            GetInputLine("SaveLastScenario", DataFound, InputValue, ErrorMessage) : If DataFound = 0 And ConvertErrors = True Then GoTo ErrorProcessing
            If DataFound > 0 Then .SaveLastScenario = CommonNumbers.CInteger(InputValue)
            ' At ComplexityLevel 100 or above this is forced to 0 whatever the file says.
            ' PromptWhenOpening below follows the same rule.
            If ComplexityLevel < 100 Then Else .SaveLastScenario = 0

            GetInputLine("PromptForScenario", DataFound, InputValue, ErrorMessage) : If DataFound = 0 And ConvertErrors = True Then GoTo ErrorProcessing
            If DataFound > 0 Then .PromptWhenOpening = CommonNumbers.CInteger(InputValue)
            If ComplexityLevel < 100 Then Else .PromptWhenOpening = 0

            GetInputLine("ShowForceSetSummaryMessage", DataFound, InputValue, ErrorMessage) : If DataFound = 0 And ConvertErrors = True Then GoTo ErrorProcessing
            If DataFound > 0 Then .ShowForceSetSummaryMessage = CommonNumbers.CBoolean(InputValue)

        End With

        ' The file is closed before the early exit so that the error path below does not run.
        FileClose(InputFile)
        Exit Sub

ErrorProcessing:
        ' Defaults are loaded before the user is told. ErrorMessage is added to the notice only
        ' when it is not empty.
        LoadDefaultPrefs_General_Show()
        Dim tempstring As String = "Error reading " & INI_FileName & " General Preferences. "
        tempstring = tempstring & GlobalDeclarations.AppName & " default preferences were used."
        If ErrorMessage <> "" Then tempstring = tempstring & vbNewLine & ErrorMessage
        ShowMessage(tempstring)

        FileClose(InputFile)
    End Sub


#End Region

End Class
