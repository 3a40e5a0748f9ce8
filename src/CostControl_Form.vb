' Dialog that edits two shared global records, OptimizationData and CostSettings, in one of three
' modes that ShowOptimization or ShowCST pick before calling ShowDialog. The Load handler
' snapshots both records into OptCtrlBack and CostSettingsBack. Load_OptimizationData or
' Load_CostData push the records onto the controls, and Transfer_OptimizationData or
' Transfer_CostData pull the controls back into the records. OK commits the edits and Cancel
' copies the snapshots back. Option and list handlers enable frames, rebuild the objective and
' method lists and repaint required-field colors through ToggleHighlightTwice. Setup order
' matters: unit combos and lists load before data, and data loads before the dialog shows.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports MatLibArrow11

Friend Class CostControl_Form
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Snapshot of OptimizationData taken in the Load handler. BTN_Cancel_Click copies it back, so
	''' Cancel undoes any Transfer_* call made while the dialog was open, including those made by
	''' the defaults and file buttons.
	''' </summary>
	Private OptCtrlBack As OptimizationInfo
	''' <summary>
	''' Matching snapshot of CostSettings. It is copied with the same False flag that every
	''' CopyMeFrom call on CostSettings in this form passes.
	''' </summary>
	Private CostSettingsBack As CostInfoType
	
	'FormUsage
	'Purpose: Load stuff slightly differently depending on how this form
	'is being used.
	' - Set to 0 (optctrlFormUsageOptimization) when we are going to use
	'   the form for its default purpose: optimization
	' - Set to 1 (optctrlFormUsageCSTModule) when we are coming from direct adjustment of
	'   costs, like via menu system
	' - Set to 2 (optctrlFormUsageEnergyOnly) when only energy costs are adjusted
	Private FormUsage As Integer
	
	''' <summary>
	''' Values stored in FormUsage. Transfer_CostData compares FormUsage with the literal 1 rather
	''' than with optctrlFormUsageCSTModule, so the numbers must stay as they are.
	''' </summary>
	Private Const optctrlFormUsageOptimization As Integer = 0
	Private Const optctrlFormUsageCSTModule As Integer = 1
    Private Const optctrlFormUsageEnergyOnly As Integer = 2
    ''' <summary>
    ''' Pushes the system life, rate, max initial cost and energy cost fields of CostSettings onto
    ''' the controls. Both Load_OptimizationData and Load_CostData call it last. When EnergyOnly is
    ''' True the warning checkbox is left untouched, because ShowCST later forces it unchecked and
    ''' hides it in that mode.
    ''' </summary>
    Private Sub LoadSysLifeAndEnergyData(ByRef EnergyOnly As Boolean)
        'Updates a few fields pertaining to System Life, Life Cycle costing,
        'and Energy Costs using the CostSettings variable currently in
        'memory.
        If EXE_Mode Then
            ' In EXE_Mode any failing control assignment is skipped, so a partly filled window is
            ' possible rather than an exception.
            On Error Resume Next
        End If
        With CostSettings
            'Load up system lifetime data...
            If UnitsExist(.SystemLifeUnits) Then
                ' The life value and its units are shown only when the stored units pass
                ' UnitsExist. Otherwise the text box is blanked and the units combo keeps whatever
                ' selection it already had.
                TXT_Life.Text = ConvertToString(.SystemLife)
                CMB_SystemLifeUnits.RENVEVIAListSetSelectedItem(.SystemLifeUnits, True)
            Else
                TXT_Life.Text = ""
            End If
            TXT_InterestRate.Text = ToSTR(.InterestRate)
            TXT_InflationRate.Text = ToSTR(.InflationRate)
            ' The rate period and the energy unit combos are set by matching the stored text. The
            ' three False flags are passed the same way at every call site in this form.
            Change_ComboBox_ListIndex(CMB_RatePerPeriod, .RatePerPeriod, False, False, False)
            ' A stored MaxInitialCost of 0 or below shows as an empty box. This mirrors the
            ' Transfer routines, which store -1 for any non-positive entry, so -1 round-trips as
            ' blank.
            TXT_MaxInitialCost.Text = ""
            If .MaxInitialCost > 0 Then
                TXT_MaxInitialCost.Text = ToSTR(.MaxInitialCost)
            End If

            'Load up energy costing info...
            ClearOptions(FRM_EnergyCost)
            ' Only source values 0 and 1 are mapped. Any other value leaves both source options
            ' unchecked after ClearOptions, and neither source CheckedChanged handler runs from
            ' this code.
            Select Case .EnergyCostSource
                Case 0
                    'Energy cost libraries
                    OPT_EnergyCostSource_CostDatabases.Checked = True
                Case 1
                    'Energy cost set on this window
                    OPT_EnergyCostSource_ThisInformation.Checked = True
            End Select
            ' A zero or negative energy cost is shown as blank rather than as "0".
            If .EnergyCostValue > 0 Then
                TXT_EnergyCost.Text = ToSTR(.EnergyCostValue)
            Else
                TXT_EnergyCost.Text = ""
            End If
            Change_ComboBox_ListIndex(CMB_EnergyMonetaryUnit, .EnergyCostUnits, False, False, False)
            Change_ComboBox_ListIndex(CMB_EnergyCostPerUnits, .EnergyCostPerUnits, False, False, False)

            ' WarnForNoPipeSubCosts is read as a flag: any nonzero value checks the box.
            ' Transfer_OptimizationData writes True, and Transfer_CostData writes True only in CST
            ' mode.
            If EnergyOnly = False Then
                'Warning for incomplete subcomponent costs
                If .WarnForNoPipeSubCosts <> 0 Then
                    CHK_AlwaysWarn.CheckState = CheckState.Checked
                Else
                    CHK_AlwaysWarn.CheckState = CheckState.Unchecked
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Enables the max initial cost box, label and units combo together. They are on only when
    ''' SystemLifeEnabled finds a life-cycle cost type checked and the system life frame itself is
    ''' enabled. Example: with Operation checked but FRM_SystemLife disabled by category 11, all
    ''' three stay off.
    ''' </summary>
    Private Sub SetMaxInitialCostFields()
        'Handles high-level enable and disable of Max Initial Cost fields

        If EXE_Mode = True Then
            On Error Resume Next
        End If

        ' SystemLifeEnabled reads the check states of LST_Objectives. Every caller therefore runs
        ' after the list has been rebuilt and checked, for example from Activated and from the
        ' list's SelectedIndexChanged.
        If SystemLifeEnabled() And FRM_SystemLife.Enabled Then
            EnableTextBox(TXT_MaxInitialCost, True, False, False)
            LBL_MaxInitialCost.Enabled = True
            CMB_MaxInitialCostUnits.Enabled = True
        Else
            EnableTextBox(TXT_MaxInitialCost, False, False, False)
            LBL_MaxInitialCost.Enabled = False
            CMB_MaxInitialCostUnits.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Entry point for the optimization mode. The order of calls is needed: the usage flag is set
    ''' first, because the load and list handlers consult it; units are loaded before
    ''' Load_OptimizationData, so that stored unit text can be matched in the combos.
    ''' </summary>
    Friend Sub ShowOptimization(ByRef LocalParentForm As System.Windows.Forms.Form)
        'Shows up the control form, and sets it up to optimization view.

        'Set up the screen
        FormUsage = optctrlFormUsageOptimization

        'Save stuff so we can recall it
        OptCtrlBack.Initialize()
        ' Clearing the snapshots here is only a reset. The real copies are taken in the Load
        ' handler, which runs inside ShowDialog after the data has been loaded.
        CostSettingsBack.Initialize()

        'Load a few things
        LoadUnits()
        ' Loading the data also sets CMB_ObjectiveType.SelectedIndex, which can raise its
        ' SelectedIndexChanged handler and rebuild the objective lists before the checks are
        ' applied.
        Load_OptimizationData()

        'Let's go
        ShowDialog()
    End Sub

    ''' <summary>
    ''' Entry point for the cost-settings and energy-only modes. After loading the data it reshapes
    ''' the window: it hides the optimization-only controls, renames the frames, and restacks the
    ''' frames and buttons from top to bottom, then shrinks the form to fit.
    ''' </summary>
    Friend Sub ShowCST(ByRef LocalParentForm As System.Windows.Forms.Form, ByRef EnergyOnly As Boolean)
        'Shows up the control form for cost settings.
        'Set FormUsage to coming in through our friendly costing form
        'This affects what we see on the form.

        If EXE_Mode = True Then
            On Error Resume Next
        End If

        ' EnergyOnly selects mode 2, otherwise mode 1. In mode 2,
        ' CMB_ObjectiveType_SelectedIndexChanged forces the monetary category and pre-checks only
        ' the operation cost type.
        If EnergyOnly Then
            FormUsage = optctrlFormUsageEnergyOnly
        Else
            FormUsage = optctrlFormUsageCSTModule
        End If

        'Save stuff so we can recall it
        OptCtrlBack.Initialize()
        ' Reset before Load_CostData. The Load handler takes the actual snapshot once ShowDialog
        ' starts.
        CostSettingsBack.Initialize()

        'Load a few things
        LoadUnits()
        ' EnergyOnly is passed through so that LoadOptimizationObjectives and
        ' LoadSysLifeAndEnergyData apply the energy-only limits.
        Load_CostData(EnergyOnly)

        'Let's fix what we see
        FRM_Parameters.Visible = False
        ' The parameters frame and the dependent design case box are hidden, not just disabled.
        ' Transfer_CostData never reads them, so their stale state has no effect in this mode.
        CHK_DependentDesignCase.Visible = False

        'Set to cost computation type
        FRM_Optimize.Text = "Cost Calculations"
        OPT_Optimize_DoNotOptimize.Text = "Do &Not Calculate Costs"
        OPT_Optimize_CalculateCosts.Text = "C&alculate Costs"
        OPT_Optimize_Continuous.Visible = False
        OPT_Optimize_Discrete.Visible = False
        ' The pixel heights and offsets below are fixed layout constants. Each frame's Top is
        ' derived from the frame above it, so changing one height moves everything below it.
        FRM_Optimize.Height = 74

        'Set to cost definition stuff
        FRM_Objective.Text = "Cost Definitions"
        OPT_Objective_Minimize.Visible = False
        OPT_Objective_Maximize.Visible = False
        LST_Objectives.Top = 62
        LST_ObjectivesExclusive.Top = 62
        ' The Objective frame is sized to end 10 pixels under the list, after both lists have been
        ' moved up to 62 to fill the space of the hidden minimize and maximize options.
        FRM_Objective.Height = LST_Objectives.Height + LST_Objectives.Top + 10

        'Set to cost time period
        FRM_SystemLife.Text = "Cost Time Period"
        ' The system life frame is cut off just below the inflation rate box, which hides the max
        ' initial cost controls placed lower in the frame. They are also made invisible below.
        FRM_SystemLife.Height = TXT_InflationRate.Top + TXT_InflationRate.Height + 10
        ' The stack order is Objective frame, then System Life frame, then the warning checkbox,
        ' each 5 pixels apart.
        FRM_SystemLife.Top = FRM_Objective.Top + FRM_Objective.Height + 5

        'Maximum initial cost doesn't work in these settings
        CHK_AlwaysWarn.Top = FRM_SystemLife.Top + FRM_SystemLife.Height + 5
        ' Max initial cost is not offered in cost mode. Transfer_CostData still reads the hidden
        ' box, so it stores -1 unless the box holds a positive value from
        ' LoadSysLifeAndEnergyData.
        LBL_MaxInitialCost.Visible = False
        TXT_MaxInitialCost.Visible = False
        CMB_MaxInitialCostUnits.Visible = False

        'Set to energy cost stuff
        FRM_EnergyCost.Top = FRM_Optimize.Top + FRM_Optimize.Height + 5
        ' At complexity 100 or above there is no choice of energy source. The radio buttons are
        ' hidden, and the label, text box and combos are packed into the space where the buttons
        ' were. The stored EnergyCostSource is still loaded and saved as before.
        If ComplexityLevel >= 100 Then
            OPT_EnergyCostSource_CostDatabases.Visible = False
            OPT_EnergyCostSource_ThisInformation.Visible = False

            ' The label takes the position of the first radio button. The text box and the
            ' monetary unit combo follow it to the right with 4-pixel gaps, and the per-unit row
            ' is placed 6 pixels below.
            LBL_EnergyCost.Left = OPT_EnergyCostSource_CostDatabases.Left
            LBL_EnergyCost.Top = OPT_EnergyCostSource_CostDatabases.Top

            TXT_EnergyCost.Left = LBL_EnergyCost.Left + LBL_EnergyCost.Width + 4
            TXT_EnergyCost.Top = LBL_EnergyCost.Top

            CMB_EnergyMonetaryUnit.Left = TXT_EnergyCost.Left + TXT_EnergyCost.Width + 4
            CMB_EnergyMonetaryUnit.Top = TXT_EnergyCost.Top

            CMB_EnergyCostPerUnits.Left = TXT_EnergyCost.Left
            CMB_EnergyCostPerUnits.Top = TXT_EnergyCost.Top + TXT_EnergyCost.Height + 6

            LBL_EnergyPer.Left = LBL_EnergyCost.Left
            LBL_EnergyPer.Top = CMB_EnergyCostPerUnits.Top

            LBL_EnergyExplanation.Visible = False

            ' The frame height is trimmed to 10 pixels below the last packed combo, because the
            ' explanation label that filled that space is hidden.
            FRM_EnergyCost.Height = CMB_EnergyCostPerUnits.Top + CMB_EnergyCostPerUnits.Height + 10
        End If

        'Set where the buttons go
        Dim newTop As Single
        ' TopChange is how far the buttons move up. Example: the buttons were at 400 and the
        ' warning box now ends so that newTop is 300; TopChange is 100, and the client height
        ' shrinks by 100 - 7 = 93.
        Dim TopChange As Single
        newTop = CHK_AlwaysWarn.Top + CHK_AlwaysWarn.Height + 10
        TopChange = BTN_SameAsParent.Top - newTop

        ' All four buttons share one row, so only BTN_SameAsParent's new Top is computed and the
        ' others copy it.
        BTN_SameAsParent.Top = newTop
        BTN_OK.Top = BTN_SameAsParent.Top
        BTN_Cancel.Top = BTN_SameAsParent.Top
        BTN_Help.Top = BTN_SameAsParent.Top

        ' Only the height changes. The width is kept, and 7 pixels of margin are added back under
        ' the button row.
        Me.ClientSize = New System.Drawing.Size(Me.ClientSize.Width, Me.ClientSize.Height - TopChange + 7)
        Me.Text = "Cost Settings"

        LBL_ReadOnly.Top = BTN_OK.Top

        ' In energy-only mode the box is unchecked as well as hidden, so that Transfer_CostData
        ' (which also requires FormUsage 1) stores False.
        If FormUsage = optctrlFormUsageEnergyOnly Then
            'set always warn to unchecked
            CHK_AlwaysWarn.CheckState = CheckState.Unchecked
            CHK_AlwaysWarn.Visible = False
        End If

        'Let's go
        ShowDialog()
    End Sub
    ''' <summary>
    ''' Restores both global records from the snapshots taken on Load. This discards edits already
    ''' committed by Transfer_* calls from the defaults, recall or same-as-parent actions.
    ''' </summary>
    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
        OptimizationData.CopyMeFrom(OptCtrlBack)
        CostSettings.CopyMeFrom(CostSettingsBack, False)
        Me.Close()
    End Sub
    ''' <summary>
    ''' Puts default values on screen while keeping the global records as they were. The only
    ''' exception is the DOT and GA control arrays, which take their default values. The other
    ''' defaults reach the records only if the user presses OK, which transfers the screen contents.
    ''' </summary>
    Private Sub BTN_Default_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Default.Click

        'Handles setting the control parameters of this form to defaults

        If EXE_Mode Then
            On Error Resume Next
        End If

        ' Three local records: the pre-default state of both globals, and a copy of the defaults
        ' after they have been loaded onto the form.
        Dim ctrlback As OptimizationInfo
        ctrlback.Initialize()
        Dim costback As CostInfoType
        costback.Initialize()
        Dim ctrlcurr As OptimizationInfo
        ctrlcurr.Initialize()

        'Save old stuff
        Transfer_OptimizationData()
        ' The transfer first captures the current screen edits, so that the backup reflects what
        ' the user sees and not the state from when the dialog opened.
        ctrlback.CopyMeFrom(OptimizationData)
        costback.CopyMeFrom(CostSettings, False)

        'Set stuff to default
        LoadOptControlDefaults(OptimizationData, True, False, False, True)

        'Save defaults
        Load_OptimizationData()
        ' The snapshot is taken after Load_OptimizationData, so ctrlcurr holds exactly what
        ' LoadOptControlDefaults produced.
        ctrlcurr.CopyMeFrom(OptimizationData)

        'Reset stuff back to last
        OptimizationData.CopyMeFrom(ctrlback)
        ' Both globals are put back. The form still shows the defaults, because restoring the
        ' records does not reload the controls.
        CostSettings.CopyMeFrom(costback, False)

        'Set what we need from defaults
        Dim i As Integer
        ' The arrays are 1-based up to the count held in ctrlcurr. Only the default entries are
        ' copied over; entries of the restored record above that count are left as they were.
        For i = 1 To ctrlcurr.NumDOTCtrlData
            OptimizationData.DOTCtrlData(i) = ctrlcurr.DOTCtrlData(i)
        Next i
        For i = 1 To ctrlcurr.NumGACtrlData
            OptimizationData.GACtrlData(i) = ctrlcurr.GACtrlData(i)
        Next i
    End Sub
    ''' <summary>
    ''' Commits the dialog and closes it. If ClearOutputWindows reports PrevData as True, the
    ''' handler returns before anything is transferred and the dialog stays open.
    ''' </summary>
    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click
        ' The category and the first cost type are captured before and after the transfer. Report
        ' and unit defaults are reset when the category changed, or when it is 11 both times and
        ' the first type differs. Example: category 11 with FlowVolume replaced by another
        ' exclusive type triggers a reset; switching checks within the monetary category does not.
        ' With no cost types, the dummy values stay 0.
        Dim originalone, originaltwo As Integer
        Dim dummyone, dummytwo As optobjCostTypeEnum
        Dim PrevData As Boolean

        'Clear costing info if needed
        ClearOutputWindows(False, True, True, PrevData, False)
        ' This early exit skips ModelSavedFlag and Me.Close, so nothing is saved and the user
        ' stays in the dialog.
        If PrevData = True Then
            Exit Sub
        End If
        ' The model is marked unsaved before the transfer, with the flag value that tells later
        ' code not to erase output.
        ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput

        'Last step...
        Select Case FormUsage
            Case optctrlFormUsageOptimization
                'Optimization...
                originalone = OptimizationData.ObjectiveCategory
                ' Guarded because ObjectiveCostType is read at index 1 only when at least one type
                ' is stored.
                If OptimizationData.NumObjectiveCostTypes > 0 Then
                    dummyone = OptimizationData.ObjectiveCostType(1)
                End If
                Transfer_OptimizationData()
                SetOptControlStatus()
                originaltwo = OptimizationData.ObjectiveCategory
                If OptimizationData.NumObjectiveCostTypes > 0 Then
                    dummytwo = OptimizationData.ObjectiveCostType(1)
                End If
            ' Both cost modes go through Transfer_CostData. OptimizeLevel is zeroed first, so that
            ' optimization is off after the costs are edited from this entry point.
            Case optctrlFormUsageCSTModule, optctrlFormUsageEnergyOnly
                'Cost settings or energy settings...
                'Undo optimization
                OptimizationData.OptimizeLevel = 0
                ' The cost record's CostDataType and CostType play the same role here as
                ' ObjectiveCategory and ObjectiveCostType do in optimization mode.
                originalone = CostSettings.CostDataType
                If CostSettings.NumCostTypes > 0 Then
                    dummyone = CostSettings.CostType(1)
                End If
                ' SetOptControlStatus runs after the transfer in both branches, so it sees the
                ' committed values.
                Transfer_CostData()
                SetOptControlStatus()
                originaltwo = CostSettings.CostDataType
                If CostSettings.NumCostTypes > 0 Then
                    dummytwo = CostSettings.CostType(1)
                End If
        End Select

        'Category changed, or the cost type changed:
        If (originalone <> originaltwo) Or ((originalone = 11) And (dummyone <> dummytwo)) Then
            'Pick the best default reporting specs.
            SetCostReportDefault(ComponentData.OutputData, -1, 0)

            'Input unit setting
            SetOutputCostUnits(-1, 0)
        End If

        'Quit
        Me.Close()
    End Sub
    ''' <summary>
    ''' Loads sizing preferences from a .dat file into OptimizationData and redisplays them. Nothing
    ''' is committed beyond OptimizationData itself; Cancel still restores the snapshot.
    ''' </summary>
    Private Sub BTN_RecallDefault_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_RecallDefault.Click

        'Handles the recall of a defaults file

        Dim FileHandle As Integer
        Dim FileName As String
        Dim Result As DialogResult

        ' The chosen file name is not returned here. It is read afterwards from
        ' FORMMDI.CMDialogOpen.FileName.
        Result = DisplayOpenFileDialog("Recall Sizing Preferences",
                    "Data (*.dat)|*.dat|All (*.*)|*.*",
                    ".dat",
                    "*.dat", Me, Nothing)
        ' Cancel returns before the error check, so a cancelled dialog never reports an error.
        If Result = DialogResult.Cancel Then Exit Sub

        ' Err.Number holds whatever error is pending at this point. A nonzero value is reported
        ' through CMDialogErrorCheck, indented by six spaces, and the file is not opened.
        If Err.Number <> 0 Then
            Dim Msg As New System.Text.StringBuilder()
            Msg.AppendLine("The following error occurred while reading file:")
            Msg.AppendLine()
            Msg.Append(" "c, 6).AppendLine(CMDialogErrorCheck(Err.Number))
            ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Error, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
        Else
            FileName = FORMMDI.CMDialogOpen.FileName
            ' A name that no longer exists ends the handler without a message and without changing
            ' the cursor.
            If FileExists(FileName) Then
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                ' FreeFile supplies an unused file number. The same handle is passed to the reader
                ' and closed after reading.
                FileHandle = FreeFile()
                FileOpen(FileHandle, FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared, -1)
            Else
                Exit Sub
            End If

            'Read it
            Transfer_OptimizationData()
            ' The screen is transferred first, so fields the file does not set keep the user's
            ' current edits rather than the values from when the dialog opened.
            ReadOptimizationControlFromFile(OptimizationData, FileHandle)

            'Close file and drag constraint info onto form
            FileClose(FileHandle)

            ' The reloaded controls show the file's values. The Load_* routines run
            ' LoadSysLifeAndEnergyData, so the cost fields are reloaded from CostSettings as well.
            Load_OptimizationData()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            ' Focus moves to OK only when it is visible and enabled; in the viewer version OK is
            ' hidden.
            With BTN_OK
                If .Visible = True And .Enabled = True Then
                    .Focus()
                End If
            End With
        End If

    End Sub
    ''' <summary>
    ''' Writes the current screen state to a .dat preferences file without leaving those edits in
    ''' OptimizationData.
    ''' </summary>
    Private Sub BTN_SaveAsDefaults_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SaveAsDefaults.Click
        Dim CtrlBack As OptimizationInfo
        CtrlBack.Initialize()
        Dim Result As DialogResult
        Dim FileHandle As Integer

        ' As with the open dialog, the chosen path is read afterwards from
        ' FORMMDI.CMDialogSave.FileName.
        Result = DisplaySaveFileDialog("Save Sizing Preferences As",
                    "Data (*.dat)|*.dat",
                    ".dat",
                    "*.dat", Me, Nothing, True)
        If Result = DialogResult.Cancel Then
            Exit Sub
        End If

        ' A pending error is reported and nothing is written.
        If Err.Number <> 0 Then
            Dim Msg As New System.Text.StringBuilder()
            Msg.AppendLine("The following error occurred while saving to file:")
            Msg.AppendLine()
            Msg.Append(" "c, 6).AppendLine(CMDialogErrorCheck(Err.Number))
            ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Error, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
        Else
            ' OptimizationData is backed up before the transfer, because writing the preferences
            ' requires the screen values to be in the global record.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            'Save current settings
            CtrlBack.CopyMeFrom(OptimizationData)
            ' The transfer also writes CostSettings and calls XferOptCostInfo. Only
            ' OptimizationData is restored afterwards.
            Transfer_OptimizationData()

            'Save to file
            FileHandle = FreeFile()
            ' OpenMode.Output creates or overwrites the file.
            FileOpen(FileHandle, FORMMDI.CMDialogSave.FileName, OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)
            ' A title line with AppNameVer comes first, then the section header, then the body
            ' written by SaveOptimizationPref to the same handle.
            PrintLine(FileHandle, AppNameVer & " Sizing Preferences")
            'Define the first section
            PrintLine(FileHandle, "[Sizing Preferences]")

            SaveOptimizationPref(FileHandle)

            ' The file is closed before OptimizationData is restored, so the restore cannot affect
            ' what was written.
            FileClose(FileHandle)

            'Restore old settings
            OptimizationData.CopyMeFrom(CtrlBack)

            ' Focus moves off the save button onto OK when OK can take it.
            With BTN_OK
                If .Visible = True And .Enabled = True Then
                    .Focus()
                End If
            End With

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the objective lists for the chosen category. The monetary category uses the
    ''' multi-check LST_Objectives; category 11 uses the single-selection LST_ObjectivesExclusive,
    ''' which occupies the same place on the form. Building a list replaces its items, so any stored
    ''' checks must be reapplied after this runs.
    ''' </summary>
    Private Sub CMB_ObjectiveType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_ObjectiveType.SelectedIndexChanged
        'Handles the switch in the optimization constraint category

        'Load preferences constraint stuff depending on the
        'optimization type selected
        If EXE_Mode = True Then
            On Error Resume Next
        End If

        ' The category is read from the value stored with the selected combo item, not from its
        ' index.
        Dim CategoryLevel As Integer
        Dim ThisCostTypeEnum As optobjCostTypeEnum

        'Get opt type
        CategoryLevel = CMB_ObjectiveType.RENVEVIAListSelectedValue()

        'Screen for special cases
        If FormUsage = optctrlFormUsageEnergyOnly And CategoryLevel <> optobjCategoryEnum.optobjCatMonetary Then
            ' Energy-only mode allows only the monetary category. Setting the index back to 0 can
            ' re-enter this handler, and CategoryLevel is also forced locally so that this pass
            ' builds the monetary list.
            CMB_ObjectiveType.SelectedIndex = 0
            CategoryLevel = optobjCategoryEnum.optobjCatMonetary
        End If

        'Get list ready
        Select Case CategoryLevel
            ' The monetary list shows cost types from Material up to 3, then Operation. In
            ' energy-only mode it shows Operation alone.
            Case optobjCategoryEnum.optobjCatMonetary
                LST_ObjectivesExclusive.Visible = False
                With LST_Objectives
                    ' The items are added between BindStart and BindEnd. Items added this way
                    ' carry the enum value that SystemLifeEnabled and the Transfer routines read
                    ' back through RENVEVIAList(i).Value.
                    .BindStart()
                    'Loop through the material costs
                    If FormUsage <> optctrlFormUsageEnergyOnly Then
                        'No material costs if an energy cost only
                        For ThisCostTypeEnum = optobjCostTypeEnum.optobjCostTypeMaterial To 3
                            .RENVEVIAListAdd(GetObjectiveCostTypeName(ThisCostTypeEnum, False), ThisCostTypeEnum)
                        Next
                    End If

                    'Add operational costs
                    .RENVEVIAListAdd(GetObjectiveCostTypeName(optobjCostTypeEnum.optobjCostTypeOperation, False), optobjCostTypeEnum.optobjCostTypeOperation)
                    .BindEnd()

                    'Check something if this is a pure energy situation
                    If FormUsage = optctrlFormUsageEnergyOnly Then
                        ' The check is applied after BindEnd, once the rebuilt list exists. The
                        ' index is looked up by the display name produced by
                        ' GetObjectiveCostTypeName.
                        .SetItemChecked(.RENVEVIAListGetIndex(GetObjectiveCostTypeName(optobjCostTypeEnum.optobjCostTypeOperation, False)), True)
                    End If
                    .Visible = True
                End With

                'Turn on and off other stuff as needed
                If OPT_Optimize_CalculateCosts.Checked = True Or OPT_Optimize_Continuous.Checked = True Or OPT_Optimize_Discrete.Checked = True Then
                    ' The life and energy frames are enabled only when some costing or optimizing
                    ' option is selected. With Do Not Calculate selected they keep their current
                    ' state.
                    EnableControlsInContainer(Me, FRM_SystemLife, True, False, True)
                    EnableControlsInContainer(Me, FRM_EnergyCost, True, False, True)
                End If

                'Handle stuff tied to constraints
                SetMaxInitialCostFields()

            ' Category 11 has no life-cycle inputs, so both the system life and the energy cost
            ' frames are disabled below.
            Case 11
                LST_Objectives.Visible = False
                With LST_ObjectivesExclusive
                    .BindStart()
                    ' The exclusive list holds the cost types from FlowVolume through 13.
                    For ThisCostTypeEnum = optobjCostTypeEnum.optobjCostTypeFlowVolume To 13
                        .RENVEVIAListAdd(GetObjectiveCostTypeName(ThisCostTypeEnum, False), ThisCostTypeEnum)
                    Next
                    .Visible = True
                    ' For this list Visible is set before BindEnd, whereas the monetary list is
                    ' made visible after BindEnd.
                    .BindEnd()
                End With

                'Turn off system lifetime because those don't work
                EnableControlsInContainer(Me, FRM_SystemLife, False, False, True)
                ' SetMaxInitialCostFields is not called in this branch. SystemLifeEnabled returns
                ' False while LST_Objectives is hidden, and the Activated handler reapplies it.
                EnableControlsInContainer(Me, FRM_EnergyCost, False, False, True)
        End Select
    End Sub

    ''' <summary>
    ''' Each activation recomputes the highlight colors and the max initial cost enabling, to catch
    ''' changes made while the form was inactive.
    ''' </summary>
    Private Sub OptimizationControlForm_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        ToggleHighlightTwice()
        SetMaxInitialCostFields()
    End Sub
    ''' <summary>
    ''' Ctrl+K is absorbed with no action. F2 (key code 113) recomputes the back colors of the life
    ''' and energy text boxes; F1 (112) takes no action here.
    ''' </summary>
    Private Sub OptimizationControlForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyAscii As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        Dim LifeColor As System.Drawing.Color

        ' Select Case True runs the first Case whose expression is True, so Ctrl+K is tested
        ' before the bare key codes.
        Select Case True
            Case ((eventArgs.Modifiers = Keys.Control) And (eventArgs.KeyCode = Keys.K))
                'No cost detail here
            Case KeyAscii = 113
                'F2 key
                FORMMDI.MNU_OptionsHighlight(True)
                ' The combo's back color serves as the normal, unhighlighted color.
                LifeColor = CMB_ObjectiveType.BackColor
                ' The life box is highlighted only when highlighting is on in ComponentData and a
                ' life-cycle cost type is checked. Example: Operation checked with highlighting on
                ' gives the highlight color; with no such type checked it gives the normal color.
                If ComponentData.ParameterData.Highlight And SystemLifeEnabled() Then
                    LifeColor = GetHighlightColor()
                End If
                ' A disabled life box keeps its current color.
                If TXT_Life.Enabled Then
                    TXT_Life.BackColor = LifeColor
                End If
                ' The energy box takes the life color only when it is enabled and
                ' EnergyFixedCostRequired holds, that is, Operation is checked and the fixed cost
                ' on this window is selected. Otherwise it is reset to the normal color.
                If TXT_EnergyCost.Enabled And EnergyFixedCostRequired() Then
                    TXT_EnergyCost.BackColor = LifeColor
                Else
                    'As needed
                    TXT_EnergyCost.BackColor = CMB_ObjectiveType.BackColor
                End If
            Case KeyAscii = 112
                'F1 key
                KeyAscii = 0
        End Select
    End Sub

    ''' <summary>
    ''' Runs the F2 path once, so a double-click acts like pressing F2 a single time.
    ''' </summary>
    Private Sub OptimizationControlForm_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.DoubleClick
        OptimizationControlForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(Keys.F2))
    End Sub

    ''' <summary>
    ''' Opens the same-as-parent menu directly below the button. The menu items are shown or hidden
    ''' in the Load handler.
    ''' </summary>
    Private Sub BTN_SameAsParent_Click(Sender As Object, eventArgs As EventArgs) Handles BTN_SameAsParent.Click
        With cmSameAsParent
            .Show(CType(Sender, Control), 0, CType(Sender, Button).Height)
        End With

    End Sub

    ''' <summary>
    ''' Runs the F2 path twice. Each pass recomputes the two text box colors from the current
    ''' enabled state and checks. An even number of passes returns any per-call flip made by
    ''' MNU_OptionsHighlight to its starting state.
    ''' </summary>
    Private Sub ToggleHighlightTwice()
        OptimizationControlForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(Keys.F2))
        OptimizationControlForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(Keys.F2))
    End Sub

    ''' <summary>
    ''' Runs inside ShowDialog, after ShowOptimization or ShowCST has loaded the data. The snapshots
    ''' taken here are therefore of the records before any edit made in this dialog.
    ''' </summary>
    Private Sub OptimizationControlForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        'Set container variables
        If ViewerVersion Then
            ' The viewer build hides OK and shows the read-only label in its place, so the dialog
            ' can only be cancelled.
            BTN_OK.Visible = False
            LBL_ReadOnly.Visible = True
        End If

        'Set location of incompatible list
        LST_ObjectivesExclusive.Left = LST_Objectives.Left

        ' The exclusive list is aligned with the multi-check list, so that switching category
        ' swaps them in place.
        SetFonts(Me)

        ' These snapshots are what BTN_Cancel_Click restores.
        OptCtrlBack.CopyMeFrom(OptimizationData)
        CostSettingsBack.CopyMeFrom(CostSettings, False)

        ' Same-as-parent is hidden at complexity 100 or above. It is disabled for scenario number
        ' 1.
        If ComplexityLevel >= 100 Then
            BTN_SameAsParent.Visible = False
        End If

        If ScenarioMgr.CurrentNumber = 1 Then
            BTN_SameAsParent.Enabled = False
        End If

        ' When automated sizing is used anywhere, the same-as-parent menu uses cost wording and
        ' hides the methods-and-limits and maximum-initial-cost items. Otherwise every item is
        ' shown with sizing wording.
        If IsAutomatedSizingUsedAny() Then
            mOptimizationType.Visible = True
            mOptimizationType.Text = "Cost Calculations"
            mMethodsAndLimits.Visible = False
            mObjectiveData.Visible = True
            mObjectiveData.Text = "Cost Definitions"
            mEnergyCosts.Visible = True

            mSystemLife.Visible = True
            mInterestInflationRate.Visible = True
            mMaximumInitialCost.Visible = False
            mAllData.Visible = True
        Else
            mOptimizationType.Visible = True
            mOptimizationType.Text = "Sizing Type"
            mMethodsAndLimits.Visible = True
            mObjectiveData.Visible = True
            mObjectiveData.Text = "Target Data"
            mEnergyCosts.Visible = True

            mSystemLife.Visible = True
            mInterestInflationRate.Visible = True
            mMaximumInitialCost.Visible = True
            mAllData.Visible = True
        End If

        ' The cursor is reset to the default before the window appears.
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' A change in the checked cost types can turn the life-cycle inputs and their highlights on or
    ''' off, so both are recomputed.
    ''' </summary>
    Private Sub LST_Objectives_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_Objectives.SelectedIndexChanged
        SetMaxInitialCostFields()
        ToggleHighlightTwice()
    End Sub

    ''' <summary>
    ''' Fills every unit combo before any data load, because the Load_* routines select entries in
    ''' these combos by their stored text.
    ''' </summary>
    Private Sub LoadUnits()
        'Load stuff needed for power types

        'System lifetime
        Load_Time_Long_Units(CMB_SystemLifeUnits)
        ' The rate period combo uses the same long time units as the system life.
        Load_Time_Long_Units(CMB_RatePerPeriod)

        'Costing
        Load_Monetary_Units(CMB_EnergyMonetaryUnit)
        Load_Energy_Units(CMB_EnergyCostPerUnits)
        ' The energy cost and the max initial cost share the same monetary unit list.
        Load_Monetary_Units(CMB_MaxInitialCostUnits)
    End Sub

    ''' <summary>
    ''' Pushes OptimizationData onto the option buttons, the method combo, the category combo and
    ''' the objective lists, then the shared cost fields from CostSettings.
    ''' </summary>
    Private Sub Load_OptimizationData()
        'Loads an optimization control into the window

        If EXE_Mode Then
            On Error Resume Next
        End If

        Dim i, j As Integer

        ' ClearOptions runs before each group is set, so that only the stored option ends up
        ' checked. Setting an option raises its CheckedChanged handler, which rebuilds the method
        ' list and the frame enabling.
        With OptimizationData
            'Load up the constraint options
            ClearOptions(FRM_Optimize)
            ' OptimizeLevel values 0, 2, 4 and 5 map to the four options; any other value shows Do
            ' Not Optimize.
            Select Case .OptimizeLevel
                Case 0
                    OPT_Optimize_DoNotOptimize.Checked = True

                Case 2
                    OPT_Optimize_CalculateCosts.Checked = True

                Case 4
                    OPT_Optimize_Continuous.Checked = True

                Case 5
                    OPT_Optimize_Discrete.Checked = True

                ' An unknown level is displayed as 0, and the next transfer stores 0.
                Case Else
                    OPT_Optimize_DoNotOptimize.Checked = True
            End Select

            'Clear both strategy and solution tower methods
            ClearOptions(FRM_Parameters)
            'Strategy
            Select Case .GeneralStrategy
                Case 0
                    OPT_Strategy_GradientBased.Checked = True

                Case 1
                    OPT_Strategy_GeneticAlgorithm.Checked = True

            End Select

            'Solution Tower
            CMB_OptimizationMethod.SelectedIndex = CMB_OptimizationMethod.RENVEVIAListGetIndex(.Method)

            'Load up the optimization direction
            Select Case .MinMaxFlag
                Case 0
                    OPT_Objective_Minimize.Checked = True

                Case 1
                    OPT_Objective_Maximize.Checked = True

            End Select

            'Load up the cost info
            LoadOptimizationObjectives(False)
            ' The category is selected by its stored value. If that value is not in the list, for
            ' example an engineering category when automated sizing is not in use, the first entry
            ' is selected instead.
            CMB_ObjectiveType.SelectedIndex = CMB_ObjectiveType.RENVEVIAListGetIndex(.ObjectiveCategory)
            ' The index assignments can raise CMB_ObjectiveType_SelectedIndexChanged, which
            ' rebuilds the lists. The checking loops below therefore come after this line.
            If CMB_ObjectiveType.SelectedIndex = -1 Then CMB_ObjectiveType.SelectedIndex = 0

            'Check appropriate options
            If .ObjectiveCategory = optobjCategoryEnum.optobjCatMonetary Then
                ' Each list item is compared with every stored cost type (index 1 to
                ' NumObjectiveCostTypes). A stored type not present in the list is silently
                ' ignored, and a repeated type simply re-checks the same item.
                For i = 0 To (LST_Objectives.RENVEVIAList.Count - 1)
                    For j = 1 To .NumObjectiveCostTypes
                        If LST_Objectives.RENVEVIAList(i).Value = .ObjectiveCostType(j) Then
                            LST_Objectives.SetItemChecked(i, True)
                        End If
                    Next j
                Next i
            Else
                For i = 0 To (LST_ObjectivesExclusive.RENVEVIAList.Count - 1)
                    For j = 1 To .NumObjectiveCostTypes
                        If LST_ObjectivesExclusive.RENVEVIAList(i).Value = .ObjectiveCostType(j) Then
                            LST_ObjectivesExclusive.SetSelected(i, True)
                        End If
                    Next j
                Next i
            End If

            'Dependent design case flag
            If .DependentDesignCase <> 0 Then
                ' Any nonzero stored value checks the box. Transfer_OptimizationData writes True
                ' back.
                CHK_DependentDesignCase.CheckState = CheckState.Checked
            Else
                CHK_DependentDesignCase.CheckState = CheckState.Unchecked
            End If

        End With

        'Update other variables
        LoadSysLifeAndEnergyData(False)

    End Sub

    ''' <summary>
    ''' Cost-mode counterpart of Load_OptimizationData, reading CostLevel, CostDataType and CostType
    ''' from CostSettings. There are no strategy, method or direction controls to fill.
    ''' </summary>
    Private Sub Load_CostData(ByRef EnergyOnly As Boolean)
        'Loads the cost settings into the window
        If EXE_Mode Then
            On Error Resume Next
        End If

        Dim i, j As Integer

        ' CostLevel 0 and 2 are shown as they are. Any other level is shown as Do Not Calculate,
        ' the option relabeled by ShowCST.
        With CostSettings
            'Load up the constraint options
            ClearOptions(FRM_Optimize)
            Select Case .CostLevel
                Case 0
                    OPT_Optimize_DoNotOptimize.Checked = True
                Case 2
                    OPT_Optimize_CalculateCosts.Checked = True
                Case Else
                    OPT_Optimize_DoNotOptimize.Checked = True
            End Select

            'Load up the cost info
            LoadOptimizationObjectives(EnergyOnly)
            ' As in the optimization load, an unmatched category falls back to index 0, and a
            ' change of index rebuilds the lists before the loops below apply the checks.
            CMB_ObjectiveType.SelectedIndex = CMB_ObjectiveType.RENVEVIAListGetIndex(.CostDataType)
            If CMB_ObjectiveType.SelectedIndex = -1 Then CMB_ObjectiveType.SelectedIndex = 0

            'Check appropriate options
            If .CostDataType = optobjCategoryEnum.optobjCatMonetary Then
                ' Checks are applied by matching each item's enum value against CostType(1) up to
                ' CostType(NumCostTypes).
                For i = 0 To (LST_Objectives.RENVEVIAList.Count - 1)
                    For j = 1 To .NumCostTypes
                        If LST_Objectives.RENVEVIAList(i).Value = .CostType(j) Then
                            LST_Objectives.SetItemChecked(i, True)
                        End If
                    Next j
                Next i
            Else
                For i = 0 To (LST_ObjectivesExclusive.RENVEVIAList.Count - 1)
                    For j = 1 To .NumCostTypes
                        If LST_ObjectivesExclusive.RENVEVIAList(i).Value = .CostType(j) Then
                            LST_ObjectivesExclusive.SetSelected(i, True)
                        End If
                    Next j
                Next i
            End If
        End With

        'Update other variables
        LoadSysLifeAndEnergyData(EnergyOnly)

    End Sub

    ''' <summary>
    ''' Pulls the whole window into OptimizationData and CostSettings, then calls XferOptCostInfo.
    ''' OK calls it in optimization mode; the defaults, recall and save buttons also call it to
    ''' capture screen edits.
    ''' </summary>
    Private Sub Transfer_OptimizationData()
        'Transfers the window contents into the optimization control and cost settings

        Dim i As Integer

        ' If none of the four options is checked, OptimizeLevel keeps its previous value. The same
        ' holds for the strategy and direction blocks.
        With OptimizationData
            'Load up the constraint options
            If OPT_Optimize_DoNotOptimize.Checked = True Then
                ' The level codes are the same ones Load_OptimizationData decodes: 0, 2, 4 and 5.
                .OptimizeLevel = 0
            ElseIf OPT_Optimize_CalculateCosts.Checked = True Then
                .OptimizeLevel = 2
            ElseIf OPT_Optimize_Continuous.Checked = True Then
                .OptimizeLevel = 4
            ElseIf OPT_Optimize_Discrete.Checked = True Then
                .OptimizeLevel = 5
            End If

            'Save strategy
            If OPT_Strategy_GradientBased.Checked Then
                .GeneralStrategy = 0
            ElseIf OPT_Strategy_GeneticAlgorithm.Checked Then
                .GeneralStrategy = 1
            End If

            'Load up solution tower method
            If CMB_OptimizationMethod.SelectedIndex >= 0 Then
                ' With no method selected, for example when LoadOptMethods left the combo empty,
                ' the stored Method is kept.
                OptimizationData.Method = CMB_OptimizationMethod.RENVEVIAListSelectedValue()
            End If

            'Load up the optimization direction
            If OPT_Objective_Minimize.Checked Then
                .MinMaxFlag = 0
            ElseIf OPT_Objective_Maximize.Checked Then
                .MinMaxFlag = 1
            End If

            'Load up the cost info
            .ObjectiveCategory = CMB_ObjectiveType.RENVEVIAListSelectedValue()
            ' The count is reset and then rebuilt from the visible list's state, so types
            ' unchecked on screen are dropped. Example: Material and Operation checked gives a
            ' count of 2, stored at index 1 and index 2 in list order.
            .NumObjectiveCostTypes = 0
            ' The monetary category reads the check marks; any other category reads the selection
            ' of the exclusive list.
            If .ObjectiveCategory = optobjCategoryEnum.optobjCatMonetary Then
                For i = 0 To (LST_Objectives.RENVEVIAList.Count - 1)
                    If LST_Objectives.GetItemChecked(i) = True Then
                        .NumObjectiveCostTypes = .NumObjectiveCostTypes + 1
                        .ObjectiveCostType(.NumObjectiveCostTypes) = LST_Objectives.RENVEVIAList(i).Value
                    End If
                Next i
            Else
                For i = 0 To (LST_ObjectivesExclusive.RENVEVIAList.Count - 1)
                    If LST_ObjectivesExclusive.GetSelected(i) = True Then
                        .NumObjectiveCostTypes = .NumObjectiveCostTypes + 1
                        .ObjectiveCostType(.NumObjectiveCostTypes) = LST_ObjectivesExclusive.RENVEVIAList(i).Value
                    End If
                Next i
            End If

            'Dependent design case flag
            If CHK_DependentDesignCase.CheckState = CheckState.Checked Then
                'Dependent design cases is enabled
                .DependentDesignCase = True
            Else
                'Dependent design cases not done here
                .DependentDesignCase = False
            End If

        End With

        'Load other variables
        With CostSettings
            ' The life value goes through ConvertToNumber. The rates and max initial cost go
            ' through CSingle with two extra flags, so blank or invalid text is handled by those
            ' helpers.
            .SystemLife = ConvertToNumber(TXT_Life.Text)
            ' With no units selected, the literal "None" is stored rather than an empty string.
            ' LoadSysLifeAndEnergyData then tests the stored units with UnitsExist.
            If CMB_SystemLifeUnits.SelectedIndex = -1 Then
                .SystemLifeUnits = "None"
            Else
                .SystemLifeUnits = CMB_SystemLifeUnits.Text
            End If
            .InterestRate = CSingle(TXT_InterestRate.Text, False, False)
            .InflationRate = CSingle(TXT_InflationRate.Text, False, False)
            .RatePerPeriod = CMB_RatePerPeriod.Text
            ' Max initial cost is normalized so that any value of 0 or below, including a blank
            ' box, is stored as -1. Example: "0" becomes -1, and on reload it shows as blank.
            .MaxInitialCost = CSingle(TXT_MaxInitialCost.Text, False, False)
            If .MaxInitialCost <= 0 Then
                .MaxInitialCost = -1 'Let other logic take care of it
            End If
            .MaxInitialCostUnits = CMB_MaxInitialCostUnits.Text

            'Save energy costing info...
            If OPT_EnergyCostSource_CostDatabases.Checked Then
                .EnergyCostSource = 0
            ElseIf OPT_EnergyCostSource_ThisInformation.Checked Then
                .EnergyCostSource = 1
            End If
            ' The energy cost is stored even when the library source is selected and the box is
            ' disabled.
            .EnergyCostValue = ConvertToNumber(TXT_EnergyCost.Text)
            .EnergyCostUnits = CMB_EnergyMonetaryUnit.Text
            .EnergyCostPerUnits = CMB_EnergyCostPerUnits.Text

            'Save warning info for subcomponent costs
            If CHK_AlwaysWarn.CheckState = CheckState.Checked Then
                ' Unlike Transfer_CostData, this path stores the warning flag in every mode.
                .WarnForNoPipeSubCosts = True
            Else
                .WarnForNoPipeSubCosts = False
            End If
        End With
        'Modify transfer global variables...
        XferOptCostInfo()

    End Sub

    ''' <summary>
    ''' Cost-mode counterpart of Transfer_OptimizationData. It writes only CostSettings, then calls
    ''' XferOptCostInfo. BTN_OK_Click calls it for FormUsage 1 and 2.
    ''' </summary>
    Private Sub Transfer_CostData()
        'Transfers the window contents into the cost settings

        Dim i As Integer

        'Load up the costing options
        With CostSettings
            ' Only the two options visible in cost mode are mapped. If neither is checked,
            ' CostLevel keeps its value.
            If OPT_Optimize_DoNotOptimize.Checked = True Then
                .CostLevel = 0
            ElseIf OPT_Optimize_CalculateCosts.Checked = True Then
                .CostLevel = 2
            End If

            'Load the cost info
            .CostDataType = CMB_ObjectiveType.RENVEVIAListSelectedValue()
            ' The cost types are rebuilt from scratch, in the same way as the objective types in
            ' Transfer_OptimizationData.
            .NumCostTypes = 0
            If .CostDataType = optobjCategoryEnum.optobjCatMonetary Then
                For i = 0 To (LST_Objectives.RENVEVIAList.Count - 1)
                    If LST_Objectives.GetItemChecked(i) = True Then
                        .NumCostTypes = .NumCostTypes + 1
                        .CostType(.NumCostTypes) = LST_Objectives.RENVEVIAList(i).Value
                    End If
                Next i
            Else
                For i = 0 To (LST_ObjectivesExclusive.RENVEVIAList.Count - 1)
                    If LST_ObjectivesExclusive.GetSelected(i) = True Then
                        .NumCostTypes = .NumCostTypes + 1
                        .CostType(.NumCostTypes) = LST_ObjectivesExclusive.RENVEVIAList(i).Value
                    End If
                Next i
            End If

            'Load other variables
            .SystemLife = ConvertToNumber(TXT_Life.Text)
            ' The shared fields below follow the same rules as in Transfer_OptimizationData:
            ' "None" for missing units and -1 for a non-positive max initial cost.
            If CMB_SystemLifeUnits.SelectedIndex = -1 Then
                .SystemLifeUnits = "None"
            Else
                .SystemLifeUnits = CMB_SystemLifeUnits.Text
            End If
            .InterestRate = CSingle(TXT_InterestRate.Text, False, False)
            .InflationRate = CSingle(TXT_InflationRate.Text, False, False)
            .RatePerPeriod = CMB_RatePerPeriod.Text
            ' The max initial cost box is hidden in cost mode, so this normally stores -1 unless a
            ' positive value was loaded into it.
            .MaxInitialCost = CSingle(TXT_MaxInitialCost.Text, False, False)
            If .MaxInitialCost <= 0 Then
                .MaxInitialCost = -1 'Let other logic take care of it
            End If
            .MaxInitialCostUnits = CMB_MaxInitialCostUnits.Text
            'Save energy costing info...
            If OPT_EnergyCostSource_CostDatabases.Checked Then
                .EnergyCostSource = 0
            ElseIf OPT_EnergyCostSource_ThisInformation.Checked Then
                .EnergyCostSource = 1
            End If
            .EnergyCostValue = ConvertToNumber(TXT_EnergyCost.Text)
            .EnergyCostUnits = CMB_EnergyMonetaryUnit.Text
            .EnergyCostPerUnits = CMB_EnergyCostPerUnits.Text

            'Save warning info for subcomponent costs
            If CHK_AlwaysWarn.CheckState = CheckState.Checked And FormUsage = 1 Then
                ' The flag is stored True only in CST mode (FormUsage 1). Energy-only mode always
                ' writes False here.
                .WarnForNoPipeSubCosts = True
            Else
                .WarnForNoPipeSubCosts = False
            End If
        End With
        'Modify transfer global variables...
        XferOptCostInfo()

    End Sub

    ''' <summary>
    ''' Fills the category combo with every category from Monetary up to an upper bound. Categories
    ''' whose name from GetObjectiveCategoryName is null or empty are skipped.
    ''' </summary>
    Private Sub LoadOptimizationObjectives(Optional ByRef EnergyOnly As Boolean = False)
        'Loads the appropriate optimization objective list

        If EXE_Mode = True Then
            On Error Resume Next
        End If

        Dim tempCategoryEnum As optobjCategoryEnum
        Dim supportcategorystring As String
        Dim ObjCostTypeRange As optobjCategoryEnum

        ' With automated sizing, the bound runs up to the engineering category. Otherwise both
        ' branches stop at Monetary, so the combo holds only the monetary category.
        If IsAutomatedSizingUsedAny() Then
            'We need all of the cost types so we can reach a minimum cost.
            ObjCostTypeRange = optobjCategoryEnum.optobjCatEngineering

        Else
            'Modification to control what to display depending
            'on the type of scenario being dealt with

            If EnergyOnly = True Then
                'Don't show none energy related stuff
                ObjCostTypeRange = optobjCategoryEnum.optobjCatMonetary
            Else
                ObjCostTypeRange = optobjCategoryEnum.optobjCatMonetary
            End If

        End If
        ' The combo is rebuilt between BindStart and BindEnd. The Load_* routines select the
        ' stored category right after this call.
        With CMB_ObjectiveType

            .BindStart()
            ' The loop runs over the enum's numeric range. When the bound equals the start, it
            ' adds at most one entry.
            For tempCategoryEnum = optobjCategoryEnum.optobjCatMonetary To ObjCostTypeRange
                supportcategorystring = GetObjectiveCategoryName(tempCategoryEnum)
                If Not String.IsNullOrEmpty(supportcategorystring) Then
                    .RENVEVIAListAdd(supportcategorystring, tempCategoryEnum)
                End If
            Next tempCategoryEnum
            .BindEnd()
        End With
    End Sub

    ''' <summary>
    ''' Returns True only while LST_Objectives is visible and a checked item carries the value 3 or
    ''' Operation. Example: Material alone gives False; Material plus Operation gives True. The
    ''' exclusive list of category 11 always gives False.
    ''' </summary>
    Private Function SystemLifeEnabled() As Boolean
        'Returns True if the system lifetime is required for properly completing
        'the defined problem, False if not.

        Dim i As Integer
        SystemLifeEnabled = False
        With LST_Objectives
            If .Visible Then
                ' The loop does not stop at the first match; the result stays True once it has
                ' been set.
                For i = 0 To (.RENVEVIAList.Count - 1)
                    Select Case LST_Objectives.RENVEVIAList(i).Value
                        Case 3, optobjCostTypeEnum.optobjCostTypeOperation
                            'This is part of an LCC; if checked, turn
                            'life cycle stuff on
                            If .GetItemChecked(i) = True Then SystemLifeEnabled = True
                    End Select
                Next i
            End If
        End With
    End Function

    ''' <summary>
    ''' Returns True only while LST_Objectives is visible, Operation is checked and the fixed-cost
    ''' option on this window is selected. Used by the F2 highlight path to mark the energy cost box
    ''' as required.
    ''' </summary>
    Private Function EnergyFixedCostRequired() As Boolean
        'Returns True if fixed energy costs are required due to the
        'user's optimization settings, False if not.

        Dim i As Integer
        EnergyFixedCostRequired = False

        With LST_Objectives
            If .Visible Then
                For i = 0 To (.RENVEVIAList.Count - 1)
                    Select Case LST_Objectives.RENVEVIAList(i).Value
                        ' Other cost types never require the fixed energy cost.
                        Case optobjCostTypeEnum.optobjCostTypeOperation
                            'This is part of an LCC; if checked and using
                            'predefined costs, turn DESSIZ cost settings
                            'back on because this means that we need to have
                            'life cycle stuff on
                            If .GetItemChecked(i) = True Then
                                If OPT_EnergyCostSource_ThisInformation.Checked = True Then
                                    EnergyFixedCostRequired = True
                                End If
                            End If
                        Case Else
                            'Do nothing
                    End Select
                Next i
            End If
        End With
    End Function

    ''' <summary>
    ''' When focus leaves the box, the life value is checked to be greater than 0 with no upper
    ''' limit, and the label "System Life" is used in its message.
    ''' </summary>
    Private Sub TXT_Life_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_Life.Leave
        CheckParameterMagnitude(TXT_Life, "System Life", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, False, False, True, "")
    End Sub

    ''' <summary>
    ''' Rebuilds the method combo for the current strategy and optimize option, then reselects the
    ''' previous method when it is still offered. Every option handler and both strategy handlers
    ''' call it.
    ''' </summary>
    Private Sub LoadOptMethods()
        'Loads the solution tower optimization (search) methods
        'that are appropriate for the user's choices

        If EXE_Mode = True Then
            On Error Resume Next
        End If

        ' methodlevel holds the previously selected method value, or -1 when none was selected.
        Dim methodlevel, callback As Integer

        With CMB_OptimizationMethod
            'Get current level
            If .SelectedIndex >= 0 Then
                methodlevel = CMB_OptimizationMethod.RENVEVIAListSelectedValue()
            Else
                ' -1 skips the restore step at the end.
                methodlevel = -1
            End If

            'Prepare to re-load
            .BindStart()

            'Gradient-based methods
            If OPT_Strategy_GradientBased.Checked = True Then
                ' Gradient methods are listed only when optimizing, in the order 1, 3, 2, 4. Under
                ' Do Not Optimize or Calculate Costs the combo ends up empty.
                If OPT_Optimize_Continuous.Checked = True Or OPT_Optimize_Discrete.Checked = True Then
                    .RENVEVIAListAdd(GetOptimizationMethodText(1, False), 1)
                    .RENVEVIAListAdd(GetOptimizationMethodText(3, False), 3)
                    .RENVEVIAListAdd(GetOptimizationMethodText(2, False), 2)
                    .RENVEVIAListAdd(GetOptimizationMethodText(4, False), 4)
                End If
                .BindEnd()
                ' Method 1 is the default selection for the gradient strategy. The restore step
                ' below may replace it.
                .RENVEVIAListSetSelectedItem(GetOptimizationMethodText(1, False), True)
            Else
                If OPT_Strategy_GeneticAlgorithm.Checked = True Then
                    ' The genetic algorithm with continuous variables adds no methods. The
                    ' Continuous handler also switches the strategy to gradient and disables the
                    ' genetic option.
                    If OPT_Optimize_Continuous.Checked = True Then
                    ElseIf OPT_Optimize_Discrete.Checked = True Then
                        'GA Discrete methods
                        .RENVEVIAListAdd(GetOptimizationMethodText(5, False), 5)
                        .RENVEVIAListAdd(GetOptimizationMethodText(6, False), 6)
                        .RENVEVIAListAdd(GetOptimizationMethodText(7, False), 7)
                        .RENVEVIAListAdd(GetOptimizationMethodText(8, False), 8)
                        .RENVEVIAListAdd(GetOptimizationMethodText(9, False), 9)
                        .BindEnd()
                        ' Method 6 is the default selection for the discrete genetic algorithm.
                        .RENVEVIAListSetSelectedItem(GetOptimizationMethodText(6, False), True)
                    End If
                End If
            End If
            .BindEnd()

            'Set method info back
            If methodlevel >= 0 Then
                ' The previous method is restored only while optimizing, and only if its value is
                ' still in the rebuilt list. Example: switching from gradient method 3 to the
                ' discrete genetic algorithm finds no 3, so 6 stays selected.
                If (OPT_Optimize_Continuous.Checked = True) Or (OPT_Optimize_Discrete.Checked = True) Then
                    callback = CMB_OptimizationMethod.RENVEVIAListGetIndex(methodlevel)
                    If callback >= 0 Then
                        ' The item is reselected by its displayed Name, after the index has been
                        ' looked up by value.
                        .RENVEVIAListSetSelectedItem(CMB_OptimizationMethod.RENVEVIAList(CMB_OptimizationMethod.RENVEVIAListGetIndex(methodlevel)).Name, True)
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' When focus leaves the box, the max initial cost is checked with a lower bound of 0 and no
    ''' upper limit; poweruptoEnum is passed as the lower-bound type.
    ''' </summary>
    Private Sub TXT_MaxInitialCost_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_MaxInitialCost.Leave
        CheckParameterMagnitude(TXT_MaxInitialCost, "Max Initial Cost", 0, poweruptoEnum, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, False, False, True, "")
    End Sub

    ''' <summary>
    ''' Changing the strategy changes which methods apply, so the method combo is rebuilt.
    ''' </summary>
    Private Sub OPT_Strategy_GeneticAlgorithm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Strategy_GeneticAlgorithm.CheckedChanged
        LoadOptMethods()
    End Sub

    Private Sub OPT_Strategy_GradientBased_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Strategy_GradientBased.CheckedChanged
        LoadOptMethods()
    End Sub

    ''' <summary>
    ''' Library source selected: the fixed cost inputs are disabled and the explanation points to
    ''' the library setup. LoadSysLifeAndEnergyData and the option handlers also call this directly.
    ''' </summary>
    Private Sub OPT_EnergyCostSource_CostDatabases_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_EnergyCostSource_CostDatabases.CheckedChanged

        LBL_EnergyExplanation.Text = "Set costs in 'Energy Cost Libraries' and enable them using the Library Manager."

        'Don't show cost data
        LBL_EnergyCost.Enabled = False
        ' These stay disabled until the other source option is checked. A later
        ' EnableControlsInContainer on FRM_EnergyCost may turn them back on, which is why the
        ' option handlers call this handler again afterwards.
        TXT_EnergyCost.Enabled = False
        CMB_EnergyMonetaryUnit.Enabled = False
        LBL_EnergyPer.Enabled = False
        CMB_EnergyCostPerUnits.Enabled = False

        ' The focus is guarded by Enabled, so after the disabling above no focus change takes
        ' place here.
        With TXT_EnergyCost
            If .Visible = True And .Enabled = True Then
                .Focus()
            End If
        End With

        'Toggle gets all the correct
        ToggleHighlightTwice()
    End Sub

    ''' <summary>
    ''' Fixed-cost source selected: the cost value and unit inputs are enabled and focus moves to
    ''' the value box.
    ''' </summary>
    Private Sub OPT_EnergyCostSource_ThisInformation_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_EnergyCostSource_ThisInformation.CheckedChanged

        LBL_EnergyExplanation.Text = "Only this fixed energy cost set here will be used. All Energy Cost settings in the Library Manager will be ignored."

        'Enable cost data
        LBL_EnergyCost.Enabled = True
        ' Enabling the box also makes EnergyFixedCostRequired possible, so the highlight refresh
        ' below can color it.
        TXT_EnergyCost.Enabled = True
        CMB_EnergyMonetaryUnit.Enabled = True
        LBL_EnergyPer.Enabled = True
        CMB_EnergyCostPerUnits.Enabled = True
        With TXT_EnergyCost
            If .Visible = True And .Enabled = True Then
                .Focus()
            End If
        End With

        'Toggle gets all the correct
        ToggleHighlightTwice()
    End Sub

    ''' <summary>
    ''' Calculate Costs disables the optimization parameters and enables the objective frame. For
    ''' the monetary category it also enables the life and energy frames. The same sequence runs in
    ''' the other three option handlers with different enable values. The handler does not look at
    ''' its own Checked value, so it runs on uncheck as well as on check.
    ''' </summary>
    Private Sub OPT_Optimize_CalculateCosts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Optimize_CalculateCosts.CheckedChanged
        'Handles what to do if the user selects to calculate costs
        Dim EnableHighLights As Boolean

        'Control parameters are not used in this situation
        EnableHighLights = False
        ' The container is touched only when its enabled state actually differs from the target.
        If FRM_Parameters.Enabled <> EnableHighLights Then
            EnableControlsInContainer(Me, FRM_Parameters, EnableHighLights, False, True)
        End If

        'Enable system life and objective stuff, if appropriate
        EnableHighLights = True

        ' The trimmed texts are captured before any container enabling and highlight refresh, and
        ' written back afterwards, so the user's entries survive those calls.
        Dim OldTimeLVL As String
        Dim OldInterestLVL As String
        Dim OldInflationLVL As String
        Dim OldMaxInitialLVL As String
        Dim OldEnergyLVL As String
        Dim ObjCostTypeCategory As Integer

        ' Example: a life of " 15 " is kept as "15".
        OldTimeLVL = TXT_Life.Text.Trim
        OldInterestLVL = TXT_InterestRate.Text.Trim
        OldInflationLVL = TXT_InflationRate.Text.Trim
        OldMaxInitialLVL = TXT_MaxInitialCost.Text.Trim
        OldEnergyLVL = TXT_EnergyCost.Text.Trim

        ' With no category selected, the monetary category is assumed.
        If CMB_ObjectiveType.SelectedIndex >= 0 Then
            ObjCostTypeCategory = CMB_ObjectiveType.RENVEVIAListSelectedValue()
        Else
            ObjCostTypeCategory = optobjCategoryEnum.optobjCatMonetary
        End If

        ' For the monetary category both frames are enabled. The matching source handler is then
        ' rerun, so that the library source disables the fixed-cost inputs again.
        If ObjCostTypeCategory = optobjCategoryEnum.optobjCatMonetary Then
            'Allowed time and interest for LCC stuff
            EnableControlsInContainer(Me, FRM_SystemLife, EnableHighLights, False, True)
            EnableControlsInContainer(Me, FRM_EnergyCost, EnableHighLights, False, True)

            'Here we need to check if we should enable these or not
            If EnableHighLights Then
                ' The rerun is chosen by which source is checked. If neither source is checked,
                ' the fixed-cost handler runs.
                If OPT_EnergyCostSource_CostDatabases.Checked Then
                    OPT_EnergyCostSource_CostDatabases_CheckedChanged(OPT_EnergyCostSource_CostDatabases, New System.EventArgs())
                Else
                    OPT_EnergyCostSource_ThisInformation_CheckedChanged(OPT_EnergyCostSource_ThisInformation, New System.EventArgs())
                End If
            End If
        ElseIf ObjCostTypeCategory = 11 Then
            'No costing.  Draw a line in the sand here and say any lingering
            'constraint stuff is not permissible.
            EnableControlsInContainer(Me, FRM_SystemLife, False, False, True)
            ' Category 11 disables the life and energy frames. Other non-monetary values leave
            ' them as they are.
            EnableControlsInContainer(Me, FRM_EnergyCost, False, False, True)
        End If

        'Allowed objectives
        EnableControlsInContainer(Me, FRM_Objective, EnableHighLights, False, True)

        'Turn highlights on and off as needed
        ToggleHighlightTwice()

        ' Only the monetary category restores the text. An empty box falls back to the positive
        ' CostSettings value, or to "0" for life, interest and inflation.
        If ObjCostTypeCategory = optobjCategoryEnum.optobjCatMonetary Then
            'Re-load old stuff but only if new sys life and energy
            With TXT_Life
                .Text = OldTimeLVL
                If String.IsNullOrEmpty(.Text) Then
                    ' Example: the box was blank and CostSettings.SystemLife is 20, so the box
                    ' shows 20. With a stored life of 0 or below, it shows 0.
                    If CostSettings.SystemLife > 0 Then
                        .Text = ToSTR(CostSettings.SystemLife)
                    Else
                        .Text = ToSTR(0)
                    End If
                End If
            End With
            With TXT_InterestRate
                .Text = OldInterestLVL
                If String.IsNullOrEmpty(.Text) Then
                    If CostSettings.InterestRate > 0 Then
                        .Text = ToSTR(CostSettings.InterestRate)
                    Else
                        .Text = ToSTR(0)
                    End If
                End If
            End With
            With TXT_InflationRate
                .Text = OldInflationLVL
                If String.IsNullOrEmpty(.Text) Then
                    If CostSettings.InflationRate > 0 Then
                        .Text = ToSTR(CostSettings.InflationRate)
                    Else
                        .Text = ToSTR(0)
                    End If
                End If
            End With
            ' The max initial cost and energy boxes have no "0" fallback. They stay blank unless
            ' CostSettings holds a positive value.
            With TXT_MaxInitialCost
                .Text = OldMaxInitialLVL
                If String.IsNullOrEmpty(.Text) Then
                    If CostSettings.MaxInitialCost > 0 Then
                        .Text = ToSTR(CostSettings.MaxInitialCost)
                    End If
                End If
            End With

            'Re-load old stuff but only if new sys life and energy
            With TXT_EnergyCost
                .Text = OldEnergyLVL
                If String.IsNullOrEmpty(.Text) Then
                    If CostSettings.EnergyCostValue > 0 Then
                        .Text = ToSTR(CostSettings.EnergyCostValue)
                    End If
                End If
            End With
        End If

        ' The method list is rebuilt and the max initial cost enabling is reapplied last, after
        ' the frames and text have settled.
        LoadOptMethods()
        SetMaxInitialCostFields()

    End Sub

    ''' <summary>
    ''' Continuous optimization enables the parameters, objective, life and energy frames with the
    ''' same restore sequence as Calculate Costs, then forces the gradient strategy, because no
    ''' genetic algorithm methods exist for continuous variables.
    ''' </summary>
    Private Sub OPT_Optimize_Continuous_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Optimize_Continuous.CheckedChanged
        'Handles what to do if the user selects to optimize with
        'continuous variables.
        Dim EnableHighLights As Boolean

        ' Unlike Calculate Costs, the parameter frame is turned on here.
        EnableHighLights = True

        'Idiot checks
        If FRM_Parameters.Enabled <> EnableHighLights Then
            EnableControlsInContainer(Me, FRM_Parameters, EnableHighLights, False, True)
        End If

        Dim OldTimeLVL As String
        Dim OldInterestLVL As String
        Dim OldInflationLVL As String
        Dim OldMaxInitialLVL As String
        Dim OldEnergyLVL As String
        Dim ObjCostTypeCategory As Integer

        ' The captured texts are restored after the frames are enabled, with the same fallback
        ' rules as in the Calculate Costs handler.
        OldTimeLVL = TXT_Life.Text.Trim
        OldInterestLVL = TXT_InterestRate.Text.Trim
        OldInflationLVL = TXT_InflationRate.Text.Trim
        OldMaxInitialLVL = TXT_MaxInitialCost.Text.Trim
        OldEnergyLVL = TXT_EnergyCost.Text.Trim

        If CMB_ObjectiveType.SelectedIndex >= 0 Then
            ObjCostTypeCategory = CMB_ObjectiveType.RENVEVIAListSelectedValue()
        Else
            ObjCostTypeCategory = optobjCategoryEnum.optobjCatMonetary
        End If

        If ObjCostTypeCategory = optobjCategoryEnum.optobjCatMonetary Then
            'Allowed time and interest for LCC stuff
            EnableControlsInContainer(Me, FRM_SystemLife, EnableHighLights, False, True)
            EnableControlsInContainer(Me, FRM_EnergyCost, EnableHighLights, False, True)

            'Here we need to check if we should enable these or not
            If EnableHighLights Then
                If OPT_EnergyCostSource_CostDatabases.Checked = True Then
                    OPT_EnergyCostSource_CostDatabases_CheckedChanged(OPT_EnergyCostSource_CostDatabases, New System.EventArgs())
                Else
                    OPT_EnergyCostSource_ThisInformation_CheckedChanged(OPT_EnergyCostSource_ThisInformation, New System.EventArgs())
                End If
            End If
        ElseIf ObjCostTypeCategory = 11 Then
            EnableControlsInContainer(Me, FRM_SystemLife, False, False, True)
            EnableControlsInContainer(Me, FRM_EnergyCost, False, False, True)
        End If

        'Allowed objectives
        EnableControlsInContainer(Me, FRM_Objective, EnableHighLights, False, True)

        'Turn highlights on and off as needed
        ToggleHighlightTwice()

        If ObjCostTypeCategory = optobjCategoryEnum.optobjCatMonetary Then
            'Re-load old stuff but only if new sys life and energy
            With TXT_Life
                .Text = OldTimeLVL
                If String.IsNullOrEmpty(.Text) Then
                    If CostSettings.SystemLife > 0 Then
                        .Text = ToSTR(CostSettings.SystemLife)
                    Else
                        .Text = ToSTR(0)
                    End If
                End If
            End With
            With TXT_InterestRate
                .Text = OldInterestLVL
                If String.IsNullOrEmpty(.Text) Then
                    If CostSettings.InterestRate > 0 Then
                        .Text = ToSTR(CostSettings.InterestRate)
                    Else
                        .Text = ToSTR(0)
                    End If
                End If
            End With
            With TXT_InflationRate
                .Text = OldInflationLVL
                If String.IsNullOrEmpty(.Text) Then
                    If CostSettings.InflationRate > 0 Then
                        .Text = ToSTR(CostSettings.InflationRate)
                    Else
                        .Text = ToSTR(0)
                    End If
                End If
            End With
            With TXT_MaxInitialCost
                .Text = OldMaxInitialLVL
                If String.IsNullOrEmpty(.Text) Then
                    If CostSettings.MaxInitialCost > 0 Then
                        .Text = ToSTR(CostSettings.MaxInitialCost)
                    End If
                End If
            End With

            'Re-load old stuff but only if new sys life and energy
            With TXT_EnergyCost
                .Text = OldEnergyLVL
                If String.IsNullOrEmpty(.Text) Then
                    If CostSettings.EnergyCostValue > 0 Then
                        .Text = ToSTR(CostSettings.EnergyCostValue)
                    End If
                End If
            End With

        End If

        ' Checking gradient raises its CheckedChanged, which rebuilds the method list once before
        ' the rebuild at the end of this handler.
        If OPT_Strategy_GeneticAlgorithm.Checked Then OPT_Strategy_GradientBased.Checked = True
        ' The genetic algorithm option stays disabled until the Discrete handler enables it again.
        OPT_Strategy_GeneticAlgorithm.Enabled = False

        'And the best Optimization Method needs to be selected
        LoadOptMethods()
        SetMaxInitialCostFields()
    End Sub

    ''' <summary>
    ''' Discrete optimization follows the Continuous sequence, but leaves the chosen strategy alone
    ''' and allows the genetic algorithm.
    ''' </summary>
    Private Sub OPT_Optimize_Discrete_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Optimize_Discrete.CheckedChanged
        'Handles what to do if the user selects to optimize with
        'discrete variables.
        Dim EnableHighLights As Boolean

        ' The parameter frame is enabled, as in the Continuous handler.
        EnableHighLights = True

        'Idiot checks
        If FRM_Parameters.Enabled <> EnableHighLights Then
            EnableControlsInContainer(Me, FRM_Parameters, EnableHighLights, False, True)
        End If

        Dim OldTimeLVL As String
        Dim OldInterestLVL As String
        Dim OldInflationLVL As String
        Dim OldMaxInitialLVL As String
        Dim OldEnergyLVL As String
        Dim ObjCostTypeCategory As Integer

        OldTimeLVL = TXT_Life.Text.Trim
        OldInterestLVL = TXT_InterestRate.Text.Trim
        OldInflationLVL = TXT_InflationRate.Text.Trim
        OldMaxInitialLVL = TXT_MaxInitialCost.Text.Trim
        OldEnergyLVL = TXT_EnergyCost.Text.Trim

        If CMB_ObjectiveType.SelectedIndex >= 0 Then
            ObjCostTypeCategory = CMB_ObjectiveType.RENVEVIAListSelectedValue()
        Else
            ObjCostTypeCategory = optobjCategoryEnum.optobjCatMonetary
        End If

        If ObjCostTypeCategory = optobjCategoryEnum.optobjCatMonetary Then
            'Allowed time and interest for LCC stuff
            EnableControlsInContainer(Me, FRM_SystemLife, EnableHighLights, False, True)
            EnableControlsInContainer(Me, FRM_EnergyCost, EnableHighLights, False, True)

            'Here we need to check if we should enable these or not
            If EnableHighLights Then
                If OPT_EnergyCostSource_CostDatabases.Checked Then
                    OPT_EnergyCostSource_CostDatabases_CheckedChanged(OPT_EnergyCostSource_CostDatabases, New System.EventArgs())
                Else
                    OPT_EnergyCostSource_ThisInformation_CheckedChanged(OPT_EnergyCostSource_ThisInformation, New System.EventArgs())
                End If
            End If
        ElseIf ObjCostTypeCategory = 11 Then
            EnableControlsInContainer(Me, FRM_SystemLife, False, False, True)
            EnableControlsInContainer(Me, FRM_EnergyCost, False, False, True)
        End If

        'Allowed objectives
        EnableControlsInContainer(Me, FRM_Objective, EnableHighLights, False, True)

        'Turn highlights on and off as needed
        ToggleHighlightTwice()

        If ObjCostTypeCategory = optobjCategoryEnum.optobjCatMonetary Then
            'Re-load old stuff but only if new sys life and energy
            With TXT_Life
                .Text = OldTimeLVL
                If String.IsNullOrEmpty(.Text) Then
                    If CostSettings.SystemLife > 0 Then
                        .Text = ToSTR(CostSettings.SystemLife)
                    Else
                        .Text = ToSTR(0)
                    End If
                End If
            End With
            With TXT_InterestRate
                .Text = OldInterestLVL
                If String.IsNullOrEmpty(.Text) Then
                    If CostSettings.InterestRate > 0 Then
                        .Text = ToSTR(CostSettings.InterestRate)
                    Else
                        .Text = ToSTR(0)
                    End If
                End If
            End With
            With TXT_InflationRate
                .Text = OldInflationLVL
                If String.IsNullOrEmpty(.Text) Then
                    If CostSettings.InflationRate > 0 Then
                        .Text = ToSTR(CostSettings.InflationRate)
                    Else
                        .Text = ToSTR(0)
                    End If
                End If
            End With
            With TXT_MaxInitialCost
                .Text = OldMaxInitialLVL
                If String.IsNullOrEmpty(.Text) Then
                    If CostSettings.MaxInitialCost > 0 Then
                        .Text = ToSTR(CostSettings.MaxInitialCost)
                    End If
                End If
            End With

            'Re-load old stuff but only if new sys life and energy
            With TXT_EnergyCost
                .Text = OldEnergyLVL
                If String.IsNullOrEmpty(.Text) Then
                    If CostSettings.EnergyCostValue > 0 Then
                        .Text = ToSTR(CostSettings.EnergyCostValue)
                    End If
                End If
            End With
        End If

        ' The genetic option is enabled before the method list is rebuilt, so the genetic discrete
        ' methods can be listed when that strategy is checked.
        OPT_Strategy_GeneticAlgorithm.Enabled = True

        'And the best Optimization Method needs to be selected
        LoadOptMethods()
        SetMaxInitialCostFields()
    End Sub

    ''' <summary>
    ''' Do Not Optimize disables the parameters, the objective frame and, for the monetary category,
    ''' the life and energy frames. The typed values are still restored, so they reappear when
    ''' another option is chosen.
    ''' </summary>
    Private Sub OPT_Optimize_DoNotOptimize_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_Optimize_DoNotOptimize.CheckedChanged
        'Handles what to do if the user selects not to optimize.
        Dim EnableHighLights As Boolean

        ' Because EnableHighLights is False, the source handlers are not rerun here; the energy
        ' inputs stay disabled along with their frame.
        EnableHighLights = False

        'Idiot checks
        If FRM_Parameters.Enabled <> EnableHighLights Then
            EnableControlsInContainer(Me, FRM_Parameters, EnableHighLights, False, True)
        End If

        Dim OldTimeLVL As String
        Dim OldInterestLVL As String
        Dim OldInflationLVL As String
        Dim OldMaxInitialLVL As String
        Dim OldEnergyLVL As String
        Dim ObjCostTypeCategory As Integer

        OldTimeLVL = TXT_Life.Text.Trim
        OldInterestLVL = TXT_InterestRate.Text.Trim
        OldInflationLVL = TXT_InflationRate.Text.Trim
        OldMaxInitialLVL = TXT_MaxInitialCost.Text.Trim
        OldEnergyLVL = TXT_EnergyCost.Text.Trim

        If CMB_ObjectiveType.SelectedIndex >= 0 Then
            ObjCostTypeCategory = CMB_ObjectiveType.RENVEVIAListSelectedValue()
        Else
            ObjCostTypeCategory = optobjCategoryEnum.optobjCatMonetary
        End If

        ' The monetary branch passes False to both frames; category 11 does the same, so both
        ' categories end up disabled here.
        If ObjCostTypeCategory = optobjCategoryEnum.optobjCatMonetary Then
            'Allowed time and interest for LCC stuff
            EnableControlsInContainer(Me, FRM_SystemLife, EnableHighLights, False, True)
            EnableControlsInContainer(Me, FRM_EnergyCost, EnableHighLights, False, True)

            'Here we need to check if we should enable these or not
            If EnableHighLights Then
                If OPT_EnergyCostSource_CostDatabases.Checked Then
                    OPT_EnergyCostSource_CostDatabases_CheckedChanged(OPT_EnergyCostSource_CostDatabases, New System.EventArgs())
                Else
                    OPT_EnergyCostSource_ThisInformation_CheckedChanged(OPT_EnergyCostSource_ThisInformation, New System.EventArgs())
                End If
            End If
        ElseIf ObjCostTypeCategory = 11 Then
            EnableControlsInContainer(Me, FRM_SystemLife, False, False, True)
            EnableControlsInContainer(Me, FRM_EnergyCost, False, False, True)
        End If

        'Allowed objectives
        EnableControlsInContainer(Me, FRM_Objective, EnableHighLights, False, True)

        'Turn highlights on and off as needed
        ToggleHighlightTwice()

        If ObjCostTypeCategory = optobjCategoryEnum.optobjCatMonetary Then
            'Re-load old stuff but only if new sys life and energy
            With TXT_Life
                .Text = OldTimeLVL
                If String.IsNullOrEmpty(.Text) Then
                    If CostSettings.SystemLife > 0 Then
                        .Text = ToSTR(CostSettings.SystemLife)
                    Else
                        .Text = ToSTR(0)
                    End If
                End If
            End With
            With TXT_InterestRate
                .Text = OldInterestLVL
                If String.IsNullOrEmpty(.Text) Then
                    If CostSettings.InterestRate > 0 Then
                        .Text = ToSTR(CostSettings.InterestRate)
                    Else
                        .Text = ToSTR(0)
                    End If
                End If
            End With
            With TXT_InflationRate
                .Text = OldInflationLVL
                If String.IsNullOrEmpty(.Text) Then
                    If CostSettings.InflationRate > 0 Then
                        .Text = ToSTR(CostSettings.InflationRate)
                    Else
                        .Text = ToSTR(0)
                    End If
                End If
            End With
            With TXT_MaxInitialCost
                .Text = OldMaxInitialLVL
                If String.IsNullOrEmpty(.Text) Then
                    If CostSettings.MaxInitialCost > 0 Then
                        .Text = ToSTR(CostSettings.MaxInitialCost)
                    End If
                End If
            End With

            'Re-load old stuff but only if new sys life and energy
            With TXT_EnergyCost
                .Text = OldEnergyLVL
                If String.IsNullOrEmpty(.Text) Then
                    If CostSettings.EnergyCostValue > 0 Then
                        .Text = ToSTR(CostSettings.EnergyCostValue)
                    End If
                End If
            End With
        End If

        ' LoadOptMethods leaves the combo empty while not optimizing, and SetMaxInitialCostFields
        ' sees the disabled life frame and turns the max cost inputs off.
        LoadOptMethods()
        SetMaxInitialCostFields()
    End Sub

    ''' <summary>
    ''' Applies the parent scenario's values for the chosen section to the current scenario, then
    ''' reloads the form from OptimizationData. CostSettings is restored from the backup taken on
    ''' entry.
    ''' </summary>
    Private Sub cmSameAsParent_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles cmSameAsParent.ItemClicked
        Dim ctrl_back As OptimizationInfo
        ctrl_back.Initialize()
        Dim cost_back As CostInfoType
        cost_back.Initialize()

        ' Both records are backed up first; only cost_back is used afterwards.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        'Setup backup
        ctrl_back.CopyMeFrom(OptimizationData)
        cost_back.CopyMeFrom(CostSettings, False)

        ' Menu items are matched by control name. Each maps to a section code passed to
        ' SetOptControlSameAsParent: 1 to 6 for the sections in menu order, 8 for energy costs,
        ' and 0 for all data.
        Select Case e.ClickedItem.Name
            Case mOptimizationType.Name
                ' The scenario is looked up by ScenarioMgr.CurrentNumber, which the Load handler
                ' also uses to disable this button for scenario 1.
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetOptControlSameAsParent(1)
            Case mMethodsAndLimits.Name
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetOptControlSameAsParent(2)
            Case mObjectiveData.Name
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetOptControlSameAsParent(3)
            Case mSystemLife.Name
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetOptControlSameAsParent(4)
            Case mInterestInflationRate.Name
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetOptControlSameAsParent(5)
            Case mMaximumInitialCost.Name
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetOptControlSameAsParent(6)
            Case mEnergyCosts.Name
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetOptControlSameAsParent(8)
            Case mAllData.Name
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetOptControlSameAsParent(0)
            Case Else

        End Select

        ' The form is reloaded from OptimizationData. The cost fields are read from CostSettings
        ' at this point, before CostSettings is restored below.
        Load_OptimizationData()

        ' Restoring CostSettings after the reload means the cost fields on screen may show values
        ' that differ from the restored record until the next transfer.
        CostSettings.CopyMeFrom(cost_back, False)
        System.Windows.Forms.Cursor.Current = Cursors.Default

        'Set focus away from weird button
        With BTN_OK
            If .Visible = True And .Enabled = True Then
                .Focus()
            End If
        End With

    End Sub

    ''' <summary>
    ''' Opens the optimization control help when automated sizing is used anywhere, and the cost
    ''' settings help otherwise. This is the same test the Load handler uses to choose the menu
    ''' wording.
    ''' </summary>
    Private Sub BTN_Help_Click(sender As Object, e As EventArgs) Handles BTN_Help.Click
        If IsAutomatedSizingUsedAny() Then
            HelpSource.HelpLinks(HelpSource.HelpEnum.Optimization_Control_Window).OpenHelpFile()
        Else
            HelpSource.HelpLinks(HelpSource.HelpEnum.Cost_Settings_Window).OpenHelpFile()
        End If

    End Sub
End Class
