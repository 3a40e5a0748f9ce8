' Edits cost settings and, in sizing mode, the shared OptimizationData record through one form.
' The constructor fills a private CostData from the caller's object. The host then calls
' ShowOptimization or ShowCST. Each sets FormUsage, fills the unit combos and loads the controls
' from OptimizationData or CostData.CostInfo. TransferData later writes the controls back into
' whichever record FormUsage names. The Load handler snapshots both records for BTN_Cancel_Click,
' and the radio-button handlers keep the frames, the method list and the field highlighting
' consistent with the current choices.
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Runtime.InteropServices
Imports CodeBase.AnalysisSetup

Partial Friend Class AS_CostUC
    Inherits System.Windows.Forms.UserControl
    '
    ' This UserControl contains the information about the Cost and Objective functions to be used in optimization.
    '
    Dim OptCtrlBack As Optimization_Mod.OptimizationInfo
    ''' <summary>
    ''' OptCtrlBack and CostSettingsBack hold the snapshot taken in OptimizationControlForm_Load.
    ''' BTN_Cancel_Click copies them back. ShowOptimization and ShowCST only reset them with
    ''' Initialize.
    ''' </summary>
    Dim CostSettingsBack As Optimization_Mod.CostInfoType

    ''' <summary>
    ''' Mode selector read by TransferData, ValidateControlInputs, Transfer_CostData and the
    ''' objective-type handler. It picks the record that is loaded and saved and the controls that
    ''' stay visible. Until ShowOptimization or ShowCST sets it, it holds the Integer default of
    ''' zero, which is the optimization mode.
    ''' </summary>
    Private FormUsage As Integer
    ''' <summary>
    ''' Only these three values are ever assigned to FormUsage. ShowCST picks between the last two
    ''' from its EnergyOnly argument.
    ''' </summary>
    Private Const optctrlFormUsageOptimization As Integer = 0
    Private Const optctrlFormUsageCSTModule As Integer = 1
    Private Const optctrlFormUsageEnergyOnly As Integer = 2

    ''' <summary>
    ''' The instance this control edits. Transfer_CostData and Transfer_OptimizationData write into
    ''' it, and the owner reads it back after TransferData.
    ''' </summary>
    Friend CostData As AnalysisSetup.CostData

    ''' <summary>
    ''' A fresh CostData is created and filled from CostDataIn with every section. The control then
    ''' works on its own instance rather than writing into CostDataIn.
    ''' </summary>
    Friend Sub New(ByVal CostDataIn As AnalysisSetup.CostData)
        InitializeComponent()

        CostData = New AnalysisSetup.CostData()
        CostData.CopyMeFrom(CostDataIn, AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP)

        ' The checked list stays hidden until the objective-type handler picks the monetary
        ' category and makes it visible.
        LST_Objectives.Visible = False

        ' Any cost mode other than full cost or pump energy selects No Calculate. If a Checked
        ' value changes here, OPT_CostNoCalculate_CheckedChanged and ValidateControlInputs already
        ' run during construction. For either calculating mode, that means ShowCST runs before the
        ' constructor returns.
        If CostDataIn.CostMode = costcalcmodeEnum.costcalcFullCost Then
            OPT_CostCalculate.Checked = True
        ElseIf CostDataIn.CostMode = costcalcmodeEnum.costcalcPumpEnergy Then
            OPT_CostPumpEnergy.Checked = True
        Else
            OPT_CostNoCalculate.Checked = True
        End If

        ' These layout tweaks run after the radio selection above, so any ShowCST that ran from
        ' those events used the designer layout. Moving OPT_CostCalculate to 280 and widening the
        ' frame by 30 makes room for the longer pump-energy caption.
        OPT_CostPumpEnergy.Text = "Compressor/Fan Energy Only"
        OPT_CostCalculate.Left = 280
        FRM_Cost.Width += 30
        LBL_Cost.Left += 30
    End Sub

    ''' <summary>
    ''' Copies the life, rate, maximum initial cost and energy cost fields from CostData.CostInfo
    ''' into the controls. Load_OptimizationData and Load_CostData call it last, so the unit combos
    ''' must already be filled by LoadUnits. In EXE_Mode a failing statement is skipped and the rest
    ''' still run.
    ''' </summary>
    Private Sub LoadSysLifeAndEnergyData(ByRef EnergyOnly As Boolean)

        If EXE_Mode Then On Error Resume Next

        Dim rv As Boolean

        With CostData.CostInfo

            ' The life value is shown only when its units are recognised. Otherwise the box is
            ' blanked and the units combo is left as it was.
            If CommonStrings.UnitsExist(.SystemLifeUnits) Then
                TXT_Life.Text = CommonStrings.ConvertToString(.SystemLife)
                CMB_SystemLifeUnits.RENVEVIAListSetSelectedItem(.SystemLifeUnits)
            Else
                TXT_Life.Text = ""
            End If
            TXT_InterestRate.Text = CommonStrings.ToSTR(.InterestRate)
            TXT_InflationRate.Text = CommonStrings.ToSTR(.InflationRate)
            ' Change_ComboBox_ListIndex picks the list entry matching the stored text. Its Boolean
            ' result is kept in rv but never checked, so an unmatched unit simply leaves the
            ' combo's selection unchanged.
            rv = Change_ComboBox_ListIndex(CMB_RatePerPeriod, .RatePerPeriod)

            TXT_MaxInitialCost.Text = ""
            ' A stored value of zero or less shows as an empty box. Both transfer routines store
            ' any non-positive entry back as -1, so a saved -1 round-trips as blank.
            If .MaxInitialCost > 0 Then TXT_MaxInitialCost.Text = CommonStrings.ToSTR(.MaxInitialCost)

            ClearOptions(FRM_EnergyCost)
            ' Only the two known source constants check a button. Any other stored value leaves
            ' the frame as ClearOptions left it.
            Select Case .EnergyCostSource
                Case optenergyCostDatabases
                    OPT_EnergyCostSource_CostDatabases.Checked = True
                Case optenergyCostThis
                    OPT_EnergyCostSource_ThisInformation.Checked = True
            End Select
            ' A zero or negative energy cost also shows as blank. This matches
            ' ValidateControlInputs, which accepts an empty energy cost box without flagging it.
            If .EnergyCostValue > 0 Then
                TXT_EnergyCost.Text = CommonStrings.ToSTR(.EnergyCostValue)
            Else
                TXT_EnergyCost.Text = ""
            End If
            rv = Change_ComboBox_ListIndex(CMB_EnergyMonetaryUnit, .EnergyCostUnits)
            rv = Change_ComboBox_ListIndex(CMB_EnergyCostPerUnits, .EnergyCostPerUnits)

            ' In energy-only mode the warning box is not loaded. ShowCST unchecks and hides it,
            ' and Transfer_CostData stores it as true only in the CST module mode.
            If EnergyOnly = False Then
                If .WarnForNoPipeSubCosts <> 0 Then
                    CHK_AlwaysWarn.CheckState = System.Windows.Forms.CheckState.Checked
                Else
                    CHK_AlwaysWarn.CheckState = System.Windows.Forms.CheckState.Unchecked
                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' Enables the maximum-initial-cost entry only when two conditions hold. SystemLifeEnabled must
    ''' find Maintenance or Operation checked in the visible monetary list, and the system-life
    ''' frame must itself be enabled. The label and units combo follow the text box so the three
    ''' always change together.
    ''' </summary>
    Private Sub SetMaxInitialCostFields()

        If EXE_Mode Then On Error Resume Next


        If SystemLifeEnabled() And FRM_SystemLife.Enabled Then
            Call EnableTextBox(TXT_MaxInitialCost, True, False, False)
            LBL_MaxInitialCost.Enabled = True
            CMB_MaxInitialCostUnits.Enabled = True
        Else
            Call EnableTextBox(TXT_MaxInitialCost, False, False, False)
            LBL_MaxInitialCost.Enabled = False
            CMB_MaxInitialCostUnits.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Optimization mode. LoadUnits must run before Load_OptimizationData, because the loader
    ''' selects combo entries by value or text and needs the lists filled first.
    ''' </summary>
    Friend Sub ShowOptimization(ByRef LocalParentForm As System.Windows.Forms.Form)

        FormUsage = optctrlFormUsageOptimization

        OptCtrlBack.Initialize()
        CostSettingsBack.Initialize()

        LoadUnits()
        Load_OptimizationData()

    End Sub

    ''' <summary>
    ''' Cost-only mode, used by the CST module and by the cost radio-button handler each time a
    ''' calculating cost mode is chosen. It loads CostData.CostInfo, then hides the
    ''' optimization-only controls and restacks the remaining frames vertically.
    ''' </summary>
    Friend Sub ShowCST(ByRef EnergyOnly As Boolean)

        If EXE_Mode Then On Error Resume Next

        If EnergyOnly = True Then
            FormUsage = optctrlFormUsageEnergyOnly
        Else
            FormUsage = optctrlFormUsageCSTModule
        End If

        OptCtrlBack.Initialize()
        CostSettingsBack.Initialize()

        LoadUnits()
        Load_CostData(EnergyOnly)

        FRM_Parameters.Visible = False
        CHK_DependentDesignCase.Visible = False
        FRM_Optimize.Text = "Cost Calculations"
        OPT_Optimize_DoNotOptimize.Text = "Do &Not Calculate Costs"
        OPT_Optimize_CalculateCosts.Text = "C&alculate Costs"

        ' With the continuous and discrete options hidden, only the two cost-calculation buttons
        ' remain. The frame is cut to a fixed 74 to fit them.
        OPT_Optimize_Continuous.Visible = False
        OPT_Optimize_Discrete.Visible = False
        FRM_Optimize.Height = 74

        FRM_Objective.Text = "Cost Definitions"
        OPT_Objective_Minimize.Visible = False
        OPT_Objective_Maximize.Visible = False

        ' Both objective lists share the same top so whichever is visible sits in the same place.
        ' The frame height then wraps the list with 10 to spare; for example a list 100 high gives
        ' 100 + 62 + 10 = 172.
        LST_Objectives.Top = 62
        LST_ObjectivesExclusive.Top = 62
        FRM_Objective.Height = LST_Objectives.Height + LST_Objectives.Top + 10
        FRM_SystemLife.Text = "Cost Time Period"
        FRM_SystemLife.Height = TXT_InflationRate.Top + TXT_InflationRate.Height + 10

        ' Each block is placed 5 below the bottom of the one above. Any change to the frame
        ' heights above therefore shifts the system-life frame and the warning check box too.
        FRM_SystemLife.Top = FRM_Objective.Top + FRM_Objective.Height + 5

        CHK_AlwaysWarn.Top = FRM_SystemLife.Top + FRM_SystemLife.Height + 5

        LBL_MaxInitialCost.Visible = False
        TXT_MaxInitialCost.Visible = False
        CMB_MaxInitialCostUnits.Visible = False

        ' At complexity level 100 or more the energy source choice is hidden. The energy cost row
        ' takes over the space of the first source button, with the monetary unit combo 4 to the
        ' right of the text box. The "per" label and per-unit combo go on a second row, 6 below.
        If ComplexityLevel >= 100 Then
            OPT_EnergyCostSource_CostDatabases.Visible = False
            OPT_EnergyCostSource_ThisInformation.Visible = False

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
            FRM_EnergyCost.Height = CMB_EnergyCostPerUnits.Top + CMB_EnergyCostPerUnits.Height + 10
        End If

        ' The bottom buttons are moved to 10 below the warning check box. htest is how far they
        ' moved up, and the client area shrinks by that amount less 7. For example, buttons at 400
        ' and btnttmp at 300 give htest 100, and the height drops by 93.
        Dim btnttmp As Single
        btnttmp = CHK_AlwaysWarn.Top + CHK_AlwaysWarn.Height + 10

        Dim htest As Single
        htest = BTN_SameAsParent.Top - btnttmp
        BTN_SameAsParent.Top = btnttmp

        BTN_Help.Top = BTN_SameAsParent.Top

        Me.ClientSize = New System.Drawing.Size(Me.ClientSize.Width, Me.ClientSize.Height - htest + 7)
        Me.Text = "Cost Settings"

        ' Energy-only mode has no use for the pipe sub-cost warning, so it is forced off and
        ' hidden before any transfer can read it.
        If FormUsage = optctrlFormUsageEnergyOnly Then
            CHK_AlwaysWarn.CheckState = System.Windows.Forms.CheckState.Unchecked
            CHK_AlwaysWarn.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Puts back the OptimizationData and CostInfo values captured in OptimizationControlForm_Load,
    ''' discarding any transfers made since then.
    ''' </summary>
    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Optimization_Mod.OptimizationData.CopyMeFrom(OptCtrlBack)
        CostData.CostInfo.CopyMeFrom(CostSettingsBack, False)


    End Sub

    ''' <summary>
    ''' Shows the default optimization settings in the controls while keeping OptimizationData and
    ''' CostInfo unchanged. The one exception is the DOT and GA control arrays, which take the
    ''' default entries.
    ''' </summary>
    Private Sub BTN_Default_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Default.Click

        If EXE_Mode Then On Error Resume Next

        Dim OldOptControlData As OptimizationInfo = Nothing
        Dim OldCostSettings As CostInfoType = Nothing
        Dim DefaultOptControlData As OptimizationInfo = Nothing
        OldOptControlData.Initialize()
        OldCostSettings.Initialize()
        DefaultOptControlData.Initialize()

        ' The current screen values are written first so that the snapshot, and the values
        ' restored after the defaults are shown, include unsaved edits. Without this the restore
        ' would bring back the state from the last load instead.
        Transfer_OptimizationData()
        OldOptControlData.CopyMeFrom(OptimizationData)
        OldCostSettings.CopyMeFrom(CostData.CostInfo)

        ' LoadOptControlDefaults overwrites OptimizationData in place. Load_OptimizationData then
        ' pushes those defaults into the controls before the record is restored from the snapshot.
        LoadOptControlDefaults(OptimizationData, _
                True)

        Load_OptimizationData()

        DefaultOptControlData.CopyMeFrom(OptimizationData)

        OptimizationData.CopyMeFrom(OldOptControlData)
        CostData.CostInfo.CopyMeFrom(OldCostSettings)


        Dim i As Integer

        ' Both arrays are 1-based and copied element by element up to the default counts. Entries
        ' beyond those counts keep their previous values, and the Num counters themselves come
        ' from the restored snapshot.
        For i = 1 To DefaultOptControlData.NumDOTCtrlData
            OptimizationData.DOTCtrlData(i) = DefaultOptControlData.DOTCtrlData(i)
        Next i

        For i = 1 To DefaultOptControlData.NumGACtrlData
            OptimizationData.GACtrlData(i) = DefaultOptControlData.GACtrlData(i)
        Next i

    End Sub
    ''' <summary>
    ''' Public write-back called by the owner. It marks the model unsaved, transfers the controls
    ''' into the record for the current FormUsage, and calls SetOptControlStatus. It then compares
    ''' the category and the first cost type from before and after the transfer to decide whether
    ''' the cost report defaults must be reset.
    ''' </summary>
    Friend Sub TransferData()
        Dim BeforeCategory As Integer
        Dim AfterCategory As Integer
        Dim BeforeSingleType As GlobalDeclarations.optobjCostTypeEnum
        Dim AfterSingleType As GlobalDeclarations.optobjCostTypeEnum
        ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
        Select Case FormUsage
            Case optctrlFormUsageOptimization

                BeforeCategory = OptimizationData.ObjectiveCategory
                ' With no cost types the variable keeps its default of zero. Going from none to
                ' one type can therefore count as a change in the engineering comparison below.
                If OptimizationData.NumObjectiveCostTypes > 0 Then BeforeSingleType = OptimizationData.ObjectiveCostType(1)

                Transfer_OptimizationData()
                SetOptControlStatus()

                AfterCategory = OptimizationData.ObjectiveCategory
                If OptimizationData.NumObjectiveCostTypes > 0 Then AfterSingleType = OptimizationData.ObjectiveCostType(1)


            Case optctrlFormUsageEnergyOnly, optctrlFormUsageCSTModule
                ' Both cost-only modes force the shared optimization level to none. Cost
                ' calculation from this form never leaves an optimization run enabled.
                OptimizationData.OptimizeLevel = optlevelEnum.optlevelNone

                BeforeCategory = CostData.CostInfo.CostDataType
                If CostData.CostInfo.NumCostTypes > 0 Then BeforeSingleType = CostData.CostInfo.CostType(1)

                Transfer_CostData()
                SetOptControlStatus()

                AfterCategory = CostData.CostInfo.CostDataType
                If CostData.CostInfo.NumCostTypes > 0 Then AfterSingleType = CostData.CostInfo.CostType(1)

        End Select

        ' A reset happens when the category changes, or when it stays engineering and the first
        ' type differs. For example, monetary to engineering resets; engineering with one type to
        ' engineering with another resets; monetary Material to monetary Operation does not.
        If (BeforeCategory <> AfterCategory) Or
            (BeforeCategory = optobjCategoryEnum.optobjCatEngineering And (BeforeSingleType <> AfterSingleType)) Then
            Call SetCostReportDefault(ComponentData.OutputData, -1, 0)
            Call SetOutputCostUnits(-1, 0)
        End If

    End Sub    

    ''' <summary>
    ''' Reads sizing preferences from a user-chosen .dat file into OptimizationData and refreshes
    ''' the controls. Cancelling the dialog or choosing a missing file leaves everything as it was.
    ''' </summary>
    Private Sub BTN_RecallDefault_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_RecallDefault.Click
        Dim filenum As Integer
        Dim FullPath As String

        Dim dlgrtn As Windows.Forms.DialogResult = Common_Mod.DisplayOpenFileDialog( _
            "Recall Sizing Preferences", _
            "Data (*.dat)|*.dat|All (*.*)|*.*", _
            ".dat", _
            "*.dat", _
            Me, _
            Nothing)

        If dlgrtn = Windows.Forms.DialogResult.Cancel Then Exit Sub

        ' Err.Number is tested here and shown through CMDialogErrorCheck, indented six spaces,
        ' before any file is opened.
        If Err.Number Then
            Dim Msg As New System.Text.StringBuilder
            Msg.AppendLine("The following error occurred while reading file:")
            Msg.AppendLine()
            Msg.Append(" "c, 6).AppendLine(Workspace_Mod.CMDialogErrorCheck(Err.Number))

            Call Common_Mod.ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Error, Me)
            Exit Sub
        End If

        ' The path comes from FORMMDI.CMDialogOpen rather than from the dialog helper's return
        ' value. DisplayOpenFileDialog is relied on to have filled that shared dialog.
        FullPath = FORMMDI.CMDialogOpen.FileName
        If FileExists(FullPath) Then
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            filenum = FreeFile()
            FileOpen(filenum, FullPath, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
        Else
            Exit Sub
        End If

        ' The controls are written into OptimizationData before reading, so the reader starts from
        ' the values now on screen. The Finally block closes the file and restores the cursor even
        ' if the reader throws.
        Try
            Call Transfer_OptimizationData()
            Call ReadOptimizationControlFromFile(OptimizationData, filenum)
        Finally
            FileClose((filenum))
            Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
        Call Load_OptimizationData()

        Cursor.Current = System.Windows.Forms.Cursors.Default


    End Sub

    ''' <summary>
    ''' Writes the current sizing preferences to a .dat file without leaving them in
    ''' OptimizationData. The record is snapshot, filled from the screen, saved, then restored.
    ''' CostData.CostInfo is not restored, so the screen values Transfer_OptimizationData wrote into
    ''' it stay.
    ''' </summary>
    Private Sub BTN_SaveAsDefaults_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SaveAsDefaults.Click
        Dim OldOptControlData As OptimizationInfo = Nothing
        OldOptControlData.Initialize()

        Dim filenum As Integer

        Dim dlgrtn As Windows.Forms.DialogResult = Common_Mod.DisplaySaveFileDialog( _
            "Save Sizing Preferences As", _
            "Data (*.dat)|*.dat", _
            ".dat", _
            "*.dat", _
            Me, _
            Nothing, _
            True)

        If dlgrtn = Windows.Forms.DialogResult.Cancel Then Exit Sub

        If Err.Number Then
            Dim Msg As New System.Text.StringBuilder
            Msg.AppendLine("The following error occurred while saving to file:")
            Msg.AppendLine()
            Msg.Append(" "c, 6).AppendLine(Workspace_Mod.CMDialogErrorCheck(Err.Number))

            Call Common_Mod.ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Error, Me)
            Exit Sub
        End If

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        OldOptControlData.CopyMeFrom(OptimizationData)

        Call Transfer_OptimizationData()
        filenum = FreeFile()
        FileOpen(filenum, FORMMDI.CMDialogSave.FileName, OpenMode.Output)
        ' The file starts with a title line and a section header line, written before
        ' SaveOptimizationPref adds the body. BTN_RecallDefault_Click hands the open file to
        ' ReadOptimizationControlFromFile.
        PrintLine(filenum, AppNameVer & " Sizing Preferences")
        PrintLine(filenum, "[Sizing Preferences]")

        SaveOptimizationPref(filenum)

        FileClose((filenum))

        OptimizationData.CopyMeFrom(OldOptControlData)

        Cursor.Current = System.Windows.Forms.Cursors.Default


    End Sub

    ''' <summary>
    ''' Rebuilds the cost-type list for the chosen category and enables the frames that category
    ''' uses. It also runs whenever a loader sets SelectedIndex, so the lists are rebuilt before the
    ''' loaders check their entries.
    ''' </summary>
    Private Sub CMB_ObjectiveType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_ObjectiveType.SelectedIndexChanged

        If EXE_Mode Then On Error Resume Next

        Dim ObjType As Integer
        ObjType = CMB_ObjectiveType.RENVEVIAListSelectedValue

        ' Energy-only mode allows only the monetary category. Index 0 is used because
        ' LoadOptimizationObjectives adds categories starting from Monetary. Setting SelectedIndex
        ' raises this handler again, and the local ObjType is also forced so this run carries on
        ' as monetary.
        If (FormUsage = optctrlFormUsageEnergyOnly) And Not ObjType = optobjCategoryEnum.optobjCatMonetary Then
            'always force monetary when EO
            CMB_ObjectiveType.SelectedIndex = 0
            ObjType = optobjCategoryEnum.optobjCatMonetary
        End If

        Select Case ObjType
            Case optobjCategoryEnum.optobjCatMonetary
                LST_ObjectivesExclusive.Visible = False
                With LST_Objectives
                    .BindStart()
                    If Not FormUsage = optctrlFormUsageEnergyOnly Then
                        ' Outside energy-only mode every cost type from Material through
                        ' Maintenance is listed, with Operation added after them. Energy-only mode
                        ' lists only Operation and checks it, so its one allowed cost type is
                        ' always selected.
                        For ObjCostType As optobjCostTypeEnum = optobjCostTypeEnum.optobjCostTypeMaterial To optobjCostTypeEnum.optobjCostTypeMaintenance
                            .RENVEVIAListAdd(GetObjectiveCostTypeName(ObjCostType), ObjCostType)
                        Next ObjCostType
                    End If

                    .RENVEVIAListAdd(GetObjectiveCostTypeName(optobjCostTypeEnum.optobjCostTypeOperation), optobjCostTypeEnum.optobjCostTypeOperation)
                    .BindEnd()
                    If FormUsage = optctrlFormUsageEnergyOnly Then
                        .SetItemChecked(.RENVEVIAListGetIndex(GetObjectiveCostTypeName(optobjCostTypeEnum.optobjCostTypeOperation)), True)
                    End If
                    .Visible = True
                End With

                ' The life and energy frames are re-enabled only when some calculating or
                ' optimizing option is on. Under Do Not Optimize they stay disabled even for the
                ' monetary category.
                If OPT_Optimize_CalculateCosts.Checked Or OPT_Optimize_Continuous.Checked Or OPT_Optimize_Discrete.Checked Then
                    EnableControlsInContainer(Nothing, FRM_SystemLife, True, False, True)
                    EnableControlsInContainer(Nothing, FRM_EnergyCost, True, False, True)
                End If


                ' SetMaxInitialCostFields reads the list just rebuilt. It must run after the list
                ' is made visible, because SystemLifeEnabled returns false while LST_Objectives is
                ' hidden.
                Call SetMaxInitialCostFields()

            ' Engineering categories use the exclusive list filled with the range FlowVolume
            ' through System_Removal_Rate. Life and energy costs do not apply, so both frames are
            ' disabled.
            Case optobjCategoryEnum.optobjCatEngineering
                LST_Objectives.Visible = False
                With LST_ObjectivesExclusive
                    .BindStart()
                    For ObjCostType As optobjCostTypeEnum = optobjCostTypeEnum.optobjCostTypeFlowVolume To optobjCostTypeEnum.optobjCostType_System_Removal_Rate
                        .RENVEVIAListAdd(GetObjectiveCostTypeName(ObjCostType), ObjCostType)
                    Next
                    .Visible = True
                    .BindEnd()
                End With

                EnableControlsInContainer(Nothing, FRM_SystemLife, False, False, True)
                EnableControlsInContainer(Nothing, FRM_EnergyCost, False, False, True)

            Case Else
                'do nothing

        End Select


    End Sub

    ''' <summary>
    ''' Ctrl+K is swallowed without action and F1 key presses are suppressed. F2 asks FORMMDI to
    ''' highlight and then sets the back colours of the life and energy cost boxes. Both colours
    ''' here are taken from CMB_ObjectiveType.BackColor.
    ''' </summary>
    Private Sub OptimizationControlForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        If eventArgs.Modifiers = Windows.Forms.Keys.Control And eventArgs.KeyCode = Windows.Forms.Keys.K Then
            'do nothing 
        ElseIf KeyCode = Windows.Forms.Keys.F2 Then
            FORMMDI.MNU_OptionsHighlight(True)
            Dim HColor As Color = CMB_ObjectiveType.BackColor
            Dim BColor As Color = HColor

            If TXT_Life.Enabled Then TXT_Life.BackColor = BColor

            ' The energy cost box is coloured through the first branch only when it is enabled and
            ' EnergyFixedCostRequired holds, meaning Operation is checked and the fixed energy
            ' cost source is selected.
            If TXT_EnergyCost.Enabled And Me.EnergyFixedCostRequired() Then
                TXT_EnergyCost.BackColor = BColor
            Else
                TXT_EnergyCost.BackColor = HColor
            End If
        ElseIf KeyCode = Windows.Forms.Keys.F1 Then
            eventArgs.SuppressKeyPress = True
        End If


    End Sub
    ''' <summary>
    ''' A double-click on the control runs the same path as pressing F2.
    ''' </summary>
    Private Sub OptimizationControlForm_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.DoubleClick
        OptimizationControlForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))

    End Sub

    ''' <summary>
    ''' Opens the same-as-parent menu just under the button, at an offset equal to the button's
    ''' height.
    ''' </summary>
    Private Sub BTN_SameAsParent_Click(ByVal Sender As Object, ByVal eventArgs As System.EventArgs) Handles BTN_SameAsParent.Click

        With cmSameAsParent
            .Show(CType(Sender, Control), 0, (CType(Sender, Button).Height))
        End With

    End Sub

    ''' <summary>
    ''' Runs the F2 path twice in a row. State-change handlers call it so the highlighting is worked
    ''' out again from the fields' current enabled state.
    ''' </summary>
    Private Sub ToggleHighlightTwice()
        OptimizationControlForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))
        OptimizationControlForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))
    End Sub

    ''' <summary>
    ''' Snapshots both records for BTN_Cancel_Click, and sets the same-as-parent button and menu
    ''' items for the current context. The button is hidden at complexity level 100 or more and
    ''' disabled when the current scenario number is 1.
    ''' </summary>
    Private Sub OptimizationControlForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' The exclusive list is placed over the checked list. The objective-type handler keeps
        ' only one of the two visible at a time.
        LST_ObjectivesExclusive.Left = LST_Objectives.Left

        SetFonts(Me)

        OptCtrlBack.CopyMeFrom(OptimizationData)
        CostSettingsBack.CopyMeFrom(CostData.CostInfo, False)

        If ComplexityLevel >= 100 Then BTN_SameAsParent.Visible = False
        If ScenarioMgr.CurrentNumber = 1 Then BTN_SameAsParent.Enabled = False

        'toolstrip changes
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


        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Checking or unchecking a cost type can change whether maximum initial cost applies and
    ''' whether the fixed energy cost is required. Both checks are run again here.
    ''' </summary>
    Private Sub LST_Objectives_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_Objectives.SelectedIndexChanged
        Call SetMaxInitialCostFields()
        Call ToggleHighlightTwice()

    End Sub

    ''' <summary>
    ''' Fills the five unit combos. Both loaders need this done first, so that selecting stored
    ''' units can find matching entries.
    ''' </summary>
    Private Sub LoadUnits()
        Call Load_Time_Long_Units(CMB_SystemLifeUnits)
        Call Load_Time_Long_Units(CMB_RatePerPeriod)

        Call Load_Monetary_Units(CMB_EnergyMonetaryUnit)
        Call Load_Energy_Units(CMB_EnergyCostPerUnits)
        Load_Monetary_Units(CMB_MaxInitialCostUnits)
    End Sub

    ''' <summary>
    ''' Fills the controls from OptimizationData. Any optimization level not listed selects Do Not
    ''' Optimize. The category combo is built before a category is selected, and selecting it
    ''' rebuilds the cost-type list through CMB_ObjectiveType_SelectedIndexChanged before the stored
    ''' types are marked.
    ''' </summary>
    Private Sub Load_OptimizationData()

        If EXE_Mode Then On Error Resume Next


        Dim ObjIndex As Integer
        Dim j As Integer

        With OptimizationData
            ClearOptions(FRM_Optimize)

            Select Case .OptimizeLevel
                Case optlevelEnum.optlevelNone
                    OPT_Optimize_DoNotOptimize.Checked = True

                Case OptControlCalcOutputCostsNoOptimization
                    OPT_Optimize_CalculateCosts.Checked = True

                Case optlevelEnum.optlevelContinous
                    OPT_Optimize_Continuous.Checked = True

                Case optlevelEnum.optlevelDiscrete
                    OPT_Optimize_Discrete.Checked = True

                Case Else
                    OPT_Optimize_DoNotOptimize.Checked = True

            End Select

            ClearOptions(FRM_Parameters)
            Select Case .GeneralStrategy
                Case OptStrategyEnum.OptStrategyGradient
                    OPT_Strategy_GradientBased.Checked = True
                Case OptStrategyEnum.OptStrategyGenetic
                    OPT_Strategy_GeneticAlgorithm.Checked = True
            End Select

            ' The method is matched by stored value. If it is not in the current list,
            ' RENVEVIAListGetIndex's result is assigned unchanged to SelectedIndex.
            CMB_OptimizationMethod.SelectedIndex = CMB_OptimizationMethod.RENVEVIAListGetIndex(.Method)

            Select Case .MinMaxFlag
                Case 0
                    OPT_Objective_Minimize.Checked = True
                Case 1
                    OPT_Objective_Maximize.Checked = True
            End Select

            Call LoadOptimizationObjectives()

            'This is the type of objective (besides nothing)
            CMB_ObjectiveType.SelectedIndex = CMB_ObjectiveType.RENVEVIAListGetIndex(.ObjectiveCategory)
            ' A stored category missing from the combo falls back to the first entry, which is
            ' Monetary, so the form never starts with no category.
            If CMB_ObjectiveType.SelectedIndex = -1 Then CMB_ObjectiveType.SelectedIndex = 0

            ' Every list entry whose value equals any of the stored types 1 to
            ' NumObjectiveCostTypes is checked. For example, stored Material and Operation check
            ' exactly those two rows, whatever their order in the array.
            If .ObjectiveCategory = optobjCategoryEnum.optobjCatMonetary Then
                For ObjIndex = 0 To LST_Objectives.RENVEVIAList.Count - 1
                    For j = 1 To .NumObjectiveCostTypes
                        If LST_Objectives.RENVEVIAList(ObjIndex).Value = .ObjectiveCostType(j) Then
                            LST_Objectives.SetItemChecked(ObjIndex, True)
                        End If
                    Next j
                Next ObjIndex
            Else
                For ObjIndex = 0 To LST_ObjectivesExclusive.RENVEVIAList.Count - 1
                    For j = 1 To .NumObjectiveCostTypes
                        If LST_ObjectivesExclusive.RENVEVIAList(ObjIndex).Value = .ObjectiveCostType(j) Then
                            LST_ObjectivesExclusive.SetSelected(ObjIndex, True)
                        End If
                    Next j
                Next ObjIndex
            End If

            If .DependentDesignCase Then
                CHK_DependentDesignCase.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                CHK_DependentDesignCase.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If

            ' EnergyOnly is passed as False, so in this mode the pipe sub-cost warning box is
            ' always loaded from the record.
            Call LoadSysLifeAndEnergyData(False)
        End With

    End Sub

    ''' <summary>
    ''' Fills the controls from CostData.CostInfo in the same order as Load_OptimizationData. Only
    ''' none and calculate-costs are recognised as cost levels; anything else shows Do Not
    ''' Calculate. EnergyOnly is passed to the category builder and the life/energy loader.
    ''' </summary>
    Private Sub Load_CostData(ByRef EnergyOnly As Boolean)

        If EXE_Mode Then On Error Resume Next


        Dim ObjIndex As Integer
        Dim j As Integer

        With CostData.CostInfo
            ClearOptions(FRM_Optimize)

            Select Case .CostLevel
                Case optlevelEnum.optlevelNone
                    OPT_Optimize_DoNotOptimize.Checked = True

               Case OptControlCalcOutputCostsNoOptimization
                    OPT_Optimize_CalculateCosts.Checked = True

                Case Else
                    OPT_Optimize_DoNotOptimize.Checked = True

            End Select

            Call LoadOptimizationObjectives(EnergyOnly)

            CMB_ObjectiveType.SelectedIndex = CMB_ObjectiveType.RENVEVIAListGetIndex(.CostDataType)
            If CMB_ObjectiveType.SelectedIndex = -1 Then CMB_ObjectiveType.SelectedIndex = 0

            If .CostDataType = optobjCategoryEnum.optobjCatMonetary Then
                For ObjIndex = 0 To LST_Objectives.RENVEVIAList.Count - 1
                    For j = 1 To .NumCostTypes
                        If LST_Objectives.RENVEVIAList(ObjIndex).Value = .CostType(j) Then
                            LST_Objectives.SetItemChecked(ObjIndex, True)
                        End If
                    Next j
                Next ObjIndex
            Else
                For ObjIndex = 0 To LST_ObjectivesExclusive.RENVEVIAList.Count - 1
                    For j = 1 To .NumCostTypes
                        If LST_ObjectivesExclusive.RENVEVIAList(ObjIndex).Value = .CostType(j) Then
                            LST_ObjectivesExclusive.SetSelected(ObjIndex, True)
                        End If
                    Next j
                Next ObjIndex
            End If
            Call LoadSysLifeAndEnergyData(EnergyOnly)

        End With

    End Sub

    ''' <summary>
    ''' Writes every control into OptimizationData and the cost fields of CostData.CostInfo, then
    ''' calls XferOptCostInfo. A radio group with nothing checked leaves its field as it was, and
    ''' the method is written only when the combo has a selection.
    ''' </summary>
    Private Sub Transfer_OptimizationData()

        With OptimizationData


            If OPT_Optimize_DoNotOptimize.Checked Then
                .OptimizeLevel = optlevelEnum.optlevelNone

            ElseIf OPT_Optimize_CalculateCosts.Checked Then
                ' The numeric levels 2, 4 and 5 are stored directly for the three active options.
                .OptimizeLevel = 2

            ElseIf OPT_Optimize_Continuous.Checked Then
                .OptimizeLevel = 4

            ElseIf OPT_Optimize_Discrete.Checked Then
                .OptimizeLevel = 5

            End If

            If OPT_Strategy_GradientBased.Checked Then
                .GeneralStrategy = 0

            ElseIf OPT_Strategy_GeneticAlgorithm.Checked Then
                .GeneralStrategy = 1

            End If

            With CMB_OptimizationMethod
                If .SelectedIndex >= 0 Then
                    OptimizationData.Method = CMB_OptimizationMethod.RENVEVIAListSelectedValue()
                End If
            End With

            If OPT_Objective_Minimize.Checked Then
                .MinMaxFlag = 0
            ElseIf OPT_Objective_Maximize.Checked Then
                .MinMaxFlag = 1
            End If

            .ObjectiveCategory = CMB_ObjectiveType.RENVEVIAListSelectedValue

            ' The type list is rebuilt from zero in list order, 1-based. For example, with
            ' Material and Operation checked, NumObjectiveCostTypes becomes 2, with Material at
            ' index 1 and Operation at index 2. Only the list matching the stored category is
            ' read.
            .NumObjectiveCostTypes = 0
            Dim objindex As Integer
            If .ObjectiveCategory = optobjCategoryEnum.optobjCatMonetary Then
                For objindex = 0 To LST_Objectives.RENVEVIAList.Count - 1
                    If LST_Objectives.GetItemChecked(objindex) Then
                        .NumObjectiveCostTypes = .NumObjectiveCostTypes + 1
                        .ObjectiveCostType(.NumObjectiveCostTypes) = LST_Objectives.RENVEVIAList(objindex).Value
                    End If
                Next
            Else
                For objindex = 0 To LST_ObjectivesExclusive.RENVEVIAList.Count - 1
                    If LST_ObjectivesExclusive.GetSelected(objindex) Then
                        .NumObjectiveCostTypes = .NumObjectiveCostTypes + 1
                        .ObjectiveCostType(.NumObjectiveCostTypes) = LST_ObjectivesExclusive.RENVEVIAList(objindex).Value
                    End If
                Next
            End If

            If CHK_DependentDesignCase.CheckState = System.Windows.Forms.CheckState.Checked Then
                .DependentDesignCase = True
            Else
                .DependentDesignCase = False
            End If
        End With

        With CostData.CostInfo

            ' Life, rates and energy cost are converted without an IsNumeric guard, unlike
            ' Transfer_CostData. Whatever the converters return for unparsable text is stored.
            .SystemLife = CommonStrings.ConvertToNumber(TXT_Life.Text)

            ' No units selection is stored as the text "None" rather than an empty string.
            If CMB_SystemLifeUnits.SelectedIndex = -1 Then
                .SystemLifeUnits = "None"
            Else
                .SystemLifeUnits = CMB_SystemLifeUnits.Text
            End If

            .InterestRate = CommonNumbers.CSingle(TXT_InterestRate.Text, False, False)
            .InflationRate = CommonNumbers.CSingle(TXT_InflationRate.Text, False, False)

            .RatePerPeriod = CMB_RatePerPeriod.Text

            ' Any maximum initial cost of zero or less is stored as -1. LoadSysLifeAndEnergyData
            ' turns that back into an empty box.
            .MaxInitialCost = CommonNumbers.CSingle(TXT_MaxInitialCost.Text, False, False)
            If .MaxInitialCost <= 0 Then
                .MaxInitialCost = -1
            End If
            .MaxInitialCostUnits = CMB_MaxInitialCostUnits.Text

            If OPT_EnergyCostSource_CostDatabases.Checked Then
                .EnergyCostSource = 0
            ElseIf OPT_EnergyCostSource_ThisInformation.Checked Then
                .EnergyCostSource = 1
            End If
            .EnergyCostValue = CommonStrings.ConvertToNumber(TXT_EnergyCost.Text)
            .EnergyCostUnits = CMB_EnergyMonetaryUnit.Text
            .EnergyCostPerUnits = CMB_EnergyCostPerUnits.Text
            If CHK_AlwaysWarn.CheckState = System.Windows.Forms.CheckState.Checked Then
                '  -1 means always warn (Checked)
                .WarnForNoPipeSubCosts = True
            Else
                ' 0 means never warn (unchecked)
                .WarnForNoPipeSubCosts = False
            End If
        End With


        Call XferOptCostInfo()

    End Sub

    ''' <summary>
    ''' Cost-mode counterpart of Transfer_OptimizationData. It writes the cost level, the
    ''' CostData.CostMode radio choice, the category, the cost types and the life and energy fields
    ''' into CostData.CostInfo. It finishes with XferOptCostInfo.
    ''' </summary>
    Private Sub Transfer_CostData()

        With CostData.CostInfo

            If OPT_Optimize_DoNotOptimize.Checked Then
                .CostLevel = optlevelEnum.optlevelNone

            ElseIf OPT_Optimize_CalculateCosts.Checked Then
                ' Only the calculate option sets a level here. With neither button checked,
                ' CostLevel keeps its previous value.
                .CostLevel = 2

            End If

            ' Any state that is neither full cost nor pump energy, including no button checked,
            ' stores DoNotCalc.
            If OPT_CostCalculate.Checked Then
                CostData.CostMode = costcalcmodeEnum.costcalcFullCost

            ElseIf OPT_CostPumpEnergy.Checked Then
                CostData.CostMode = costcalcmodeEnum.costcalcPumpEnergy
            Else
                CostData.CostMode = costcalcmodeEnum.costcalcDoNotCalc
            End If

            .CostDataType = CMB_ObjectiveType.RENVEVIAListSelectedValue
            .NumCostTypes = 0
            Dim objindex As Integer
            If .CostDataType = optobjCategoryEnum.optobjCatMonetary Then
                For objindex = 0 To LST_Objectives.RENVEVIAList.Count - 1
                    If LST_Objectives.GetItemChecked(objindex) Then
                        .NumCostTypes = .NumCostTypes + 1
                        .CostType(.NumCostTypes) = LST_Objectives.RENVEVIAList(objindex).Value
                    End If
                Next
            Else
                For objindex = 0 To LST_ObjectivesExclusive.RENVEVIAList.Count - 1
                    If LST_ObjectivesExclusive.GetSelected(objindex) Then
                        .NumCostTypes = .NumCostTypes + 1
                        .CostType(.NumCostTypes) = LST_ObjectivesExclusive.RENVEVIAList(objindex).Value
                    End If
                Next
            End If
            ' Text that is not numeric leaves the stored value alone. For example, a life box
            ' holding "abc" keeps the previous SystemLife instead of storing a converted value.
            If IsNumeric(TXT_Life.Text) Then .SystemLife = CommonStrings.ConvertToNumber(TXT_Life.Text)
            If CMB_SystemLifeUnits.SelectedIndex = -1 Then
                .SystemLifeUnits = "None"
            Else
                .SystemLifeUnits = CMB_SystemLifeUnits.Text
            End If
            If IsNumeric(TXT_InterestRate.Text) Then .InterestRate = CommonNumbers.CSingle(TXT_InterestRate.Text, False, False)
            If IsNumeric(TXT_InflationRate.Text) Then .InflationRate = CommonNumbers.CSingle(TXT_InflationRate.Text, False, False)
            .RatePerPeriod = CMB_RatePerPeriod.Text
            ' Maximum initial cost has no IsNumeric guard. Anything the converter does not turn
            ' into a positive number ends up as -1.
            .MaxInitialCost = CommonNumbers.CSingle(TXT_MaxInitialCost.Text, False, False)
            If .MaxInitialCost <= 0 Then .MaxInitialCost = -1
            .MaxInitialCostUnits = CMB_MaxInitialCostUnits.Text
            If OPT_EnergyCostSource_CostDatabases.Checked Then
                .EnergyCostSource = 0
            ElseIf OPT_EnergyCostSource_ThisInformation.Checked Then
                .EnergyCostSource = 1
            End If
            If IsNumeric(TXT_EnergyCost.Text) Then .EnergyCostValue = CommonStrings.ConvertToNumber(TXT_EnergyCost.Text)
            .EnergyCostUnits = CMB_EnergyMonetaryUnit.Text
            .EnergyCostPerUnits = CMB_EnergyCostPerUnits.Text
            ' The warning is stored as true only in CST module mode. Energy-only and optimization
            ' use always store false here, whatever the check box shows.
            If CHK_AlwaysWarn.CheckState = System.Windows.Forms.CheckState.Checked And FormUsage = optctrlFormUsageCSTModule Then
                ' -1 means always warn (Checked)
                .WarnForNoPipeSubCosts = True
            Else
                '  0 means never warn (unchecked)
                .WarnForNoPipeSubCosts = False
            End If
        End With


        Call XferOptCostInfo()

    End Sub

    ''' <summary>
    ''' Builds the category combo by walking the enum from Monetary up to an upper bound, skipping
    ''' categories whose name comes back empty. With automated sizing the bound is Engineering.
    ''' Otherwise the loop runs once and offers Monetary only, with or without EnergyOnly.
    ''' </summary>
    Private Sub LoadOptimizationObjectives(Optional ByRef EnergyOnly As Boolean = False)
        Dim txt As String

        If EXE_Mode Then On Error Resume Next

        Dim thisTypeOnly As optobjCategoryEnum
        If IsAutomatedSizingUsedAny Then
            thisTypeOnly = optobjCategoryEnum.optobjCatEngineering
        Else
            If EnergyOnly Then
                thisTypeOnly = optobjCategoryEnum.optobjCatMonetary
            Else
                thisTypeOnly = optobjCategoryEnum.optobjCatMonetary
            End If
        End If

        Dim ObjType As optobjCategoryEnum
        With CMB_ObjectiveType
            .BindStart()
            For ObjType = optobjCategoryEnum.optobjCatMonetary To thisTypeOnly
                txt = GetObjectiveCategoryName(ObjType)
                If Not String.IsNullOrEmpty(txt) Then
                    .RENVEVIAListAdd(txt, ObjType)
                End If
            Next ObjType
            .BindEnd()
        End With

    End Sub

    ''' <summary>
    ''' Returns true only when the monetary list is visible and Maintenance or Operation is checked.
    ''' A hidden list, as in the engineering category, always gives false.
    ''' </summary>
    Private Function SystemLifeEnabled() As Boolean
        Dim objIndex As Integer = 0
        Dim CostListBox As RENVEVIACheckedListBox = LST_Objectives
        SystemLifeEnabled = False
        If CostListBox.Visible = True Then
            For objIndex = 0 To CostListBox.RENVEVIAList.Count - 1
                Select Case LST_Objectives.RENVEVIAList(objIndex).Value
                    Case optobjCostTypeEnum.optobjCostTypeMaintenance _
                        , optobjCostTypeEnum.optobjCostTypeOperation
                        If CostListBox.GetItemChecked(objIndex) Then
                            SystemLifeEnabled = True
                        End If
                End Select
            Next objIndex
        End If
    End Function

    ''' <summary>
    ''' Returns true only when the monetary list is visible, Operation is checked and the fixed
    ''' "this information" energy source is selected. The F2 highlighting uses it to decide whether
    ''' the energy cost box is required.
    ''' </summary>
    Private Function EnergyFixedCostRequired() As Boolean
        Dim objIndex As Integer = 0
        Dim CostListBox As RENVEVIACheckedListBox = LST_Objectives
        EnergyFixedCostRequired = False
        If CostListBox.Visible = True Then
            For objIndex = 0 To CostListBox.RENVEVIAList.Count - 1
                Select Case LST_Objectives.RENVEVIAList(objIndex).Value
                    Case optobjCostTypeEnum.optobjCostTypeOperation
                        If CostListBox.GetItemChecked(objIndex) Then
                            If Me.OPT_EnergyCostSource_ThisInformation.Checked Then EnergyFixedCostRequired = True
                        End If
                End Select
            Next objIndex
        End If
    End Function

    ''' <summary>
    ''' On leaving the box the life is checked to be greater than zero. TXT_MaxInitialCost_Leave
    ''' allows zero for maximum initial cost.
    ''' </summary>
    Private Sub TXT_Life_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_Life.Leave
        Call CheckParameterMagnitude(TXT_Life, "System Life", 0, magnitudeValueTypeEnum.magnitudeGreaterThan)

    End Sub

    ''' <summary>
    ''' Rebuilds the optimization method combo from the strategy and level options, then tries to
    ''' restore the method chosen before. Gradient with continuous or discrete offers the four DOT
    ''' methods and defaults to CONJG. Genetic with discrete offers the five GA methods and defaults
    ''' to Integer. All other combinations leave the list empty.
    ''' </summary>
    Private Sub LoadOptMethods()

        If EXE_Mode Then On Error Resume Next


        Dim CurMethod, CurMethodIndex As Integer
        ' With no selection the remembered method falls back to UNCONST.
        If Not CMB_OptimizationMethod.SelectedIndex < 0 Then
            CurMethod = CMB_OptimizationMethod.RENVEVIAListSelectedValue
        Else
            CurMethod = optctrlMethodUNCONST
        End If

        With CMB_OptimizationMethod
            .BindStart()
            If OPT_Strategy_GradientBased.Checked Then
                If OPT_Optimize_Continuous.Checked Or OPT_Optimize_Discrete.Checked Then
                    .RENVEVIAListAdd(GetOptimizationMethodText(optctrlMethodDOTBox), optctrlMethodDOTBox)
                    .RENVEVIAListAdd(GetOptimizationMethodText(optctrlMethodDOTCONJG), optctrlMethodDOTCONJG)
                    .RENVEVIAListAdd(GetOptimizationMethodText(optctrlMethodDOTSECANT), optctrlMethodDOTSECANT)
                    .RENVEVIAListAdd(GetOptimizationMethodText(optctrlMethodDOTNEWTON), optctrlMethodDOTNEWTON)
                End If
                .BindEnd()
                CMB_OptimizationMethod.RENVEVIAListSetSelectedItem(GetOptimizationMethodText(optctrlMethodDOTCONJG))


            ElseIf OPT_Strategy_GeneticAlgorithm.Checked Then
                If OPT_Optimize_Continuous.Checked Then
                Else    'OPT_Optimize_Discrete
                    If OPT_Optimize_Discrete.Checked Then
                        .RENVEVIAListAdd(GetOptimizationMethodText(optctrlMethodGABinary), optctrlMethodGABinary)
                        .RENVEVIAListAdd(GetOptimizationMethodText(optctrlMethodGAInteger), optctrlMethodGAInteger)
                        .RENVEVIAListAdd(GetOptimizationMethodText(optctrlMethodGANOOPTIMIZE), optctrlMethodGANOOPTIMIZE)
                        .RENVEVIAListAdd(GetOptimizationMethodText(optctrlMethodGAPRUNE), optctrlMethodGAPRUNE)
                        .RENVEVIAListAdd(GetOptimizationMethodText(optctrlMethodGASHUFFLE), optctrlMethodGASHUFFLE)
                        .BindEnd()
                        CMB_OptimizationMethod.RENVEVIAListSetSelectedItem(GetOptimizationMethodText(optctrlMethodGAInteger))
                    End If
                End If
            End If
        End With
        CMB_OptimizationMethod.BindEnd()
        ' The earlier method is re-selected only while continuous or discrete is checked and it
        ' exists in the new list. For example, SECANT survives a switch from discrete to
        ' continuous under gradient. A GA method does not survive a switch to gradient, so CONJG
        ' stays selected.
        If CurMethod >= 0 AndAlso (OPT_Optimize_Continuous.Checked Or OPT_Optimize_Discrete.Checked) Then
            CurMethodIndex = CMB_OptimizationMethod.RENVEVIAListGetIndex(CurMethod)
            If Not CurMethodIndex < 0 Then
                With CMB_OptimizationMethod
                    .RENVEVIAListSetSelectedItem(.RENVEVIAList(CMB_OptimizationMethod.RENVEVIAListGetIndex(CurMethod)).Name)
                End With

            End If
        End If
      

    End Sub

    Private Sub TXT_MaxInitialCost_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_MaxInitialCost.Leave
        Call CheckParameterMagnitude(TXT_MaxInitialCost, "Max Initial Cost", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)
    End Sub

    ''' <summary>
    ''' Both strategy handlers fire when the selection moves between the two buttons, once for the
    ''' button losing its check and once for the one gaining it. LoadOptMethods therefore runs
    ''' twice, with the remembered method carried through each run.
    ''' </summary>
    Private Sub OPT_Strategy_GeneticAlgorithm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Strategy_GeneticAlgorithm.CheckedChanged
        LoadOptMethods()
    End Sub

    Private Sub OPT_Strategy_GradientBased_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Strategy_GradientBased.CheckedChanged
        LoadOptMethods()
    End Sub

    ''' <summary>
    ''' Database energy costs make the fixed-cost fields inapplicable, so all five are disabled and
    ''' the explanation text changes. The highlighting is refreshed because EnergyFixedCostRequired
    ''' now returns false.
    ''' </summary>
    Private Sub OPT_EnergyCostSource_CostDatabases_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_EnergyCostSource_CostDatabases.CheckedChanged
        LBL_EnergyExplanation.Text = "Set costs in 'Energy Cost Libraries' and enable them using the Library Manager."
        LBL_EnergyCost.Enabled = False
        TXT_EnergyCost.Enabled = False
        CMB_EnergyMonetaryUnit.Enabled = False
        LBL_EnergyPer.Enabled = False
        CMB_EnergyCostPerUnits.Enabled = False
        With TXT_EnergyCost
            If .Visible And .Enabled Then .Focus()
        End With
        Call ToggleHighlightTwice()
    End Sub

    ''' <summary>
    ''' The fixed energy cost fields are enabled and the text box takes focus when visible. The
    ''' highlighting is refreshed because the cost may now be required.
    ''' </summary>
    Private Sub OPT_EnergyCostSource_ThisInformation_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_EnergyCostSource_ThisInformation.CheckedChanged
        LBL_EnergyExplanation.Text = "Only this fixed energy cost set here will be used. All Energy Cost settings in the Library Manager will be ignored."
        LBL_EnergyCost.Enabled = True
        TXT_EnergyCost.Enabled = True
        CMB_EnergyMonetaryUnit.Enabled = True
        LBL_EnergyPer.Enabled = True
        CMB_EnergyCostPerUnits.Enabled = True
        With TXT_EnergyCost
            If .Visible And .Enabled Then .Focus()
        End With
        Call ToggleHighlightTwice()
    End Sub

    ''' <summary>
    ''' Calculate-costs-only turns off the strategy and method frame, and enables the objective
    ''' frame and, for monetary, the life and energy frames. The trimmed texts are saved before the
    ''' container calls and written back afterwards, so the boxes end with their earlier values.
    ''' </summary>
    Private Sub OPT_Optimize_CalculateCosts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Optimize_CalculateCosts.CheckedChanged
        Dim EnableControls As Boolean = False
        If Not FRM_Parameters.Enabled = EnableControls Then

            EnableControlsInContainer(Nothing, FRM_Parameters, EnableControls, False, True)
        End If
        EnableControls = True
        Dim currLifeText As String = TXT_Life.Text.Trim
        Dim currInterestText As String = TXT_InterestRate.Text.Trim
        Dim currInflationText As String = TXT_InflationRate.Text.Trim
        Dim currMaxInitalCostText As String = TXT_MaxInitialCost.Text.Trim
        Dim currEnergyCostText As String = TXT_EnergyCost.Text.Trim

        Dim currOType As Integer
        If Not Me.CMB_ObjectiveType.SelectedIndex < 0 Then
            currOType = Me.CMB_ObjectiveType.RENVEVIAListSelectedValue()
        Else
            currOType = optobjCategoryEnum.optobjCatMonetary
        End If

        If currOType = optobjCategoryEnum.optobjCatMonetary Then
            EnableControlsInContainer(Nothing, FRM_SystemLife, EnableControls, False, True)
            EnableControlsInContainer(Nothing, FRM_EnergyCost, EnableControls, False, True)
            If EnableControls Then
                ' Frame-wide enabling also enables the fixed energy fields. Re-running the
                ' selected source's handler puts those fields back in line with the source choice.
                If OPT_EnergyCostSource_CostDatabases.Checked Then
                    Call OPT_EnergyCostSource_CostDatabases_CheckedChanged(OPT_EnergyCostSource_CostDatabases, New EventArgs)
                Else
                    Call OPT_EnergyCostSource_ThisInformation_CheckedChanged(OPT_EnergyCostSource_ThisInformation, New EventArgs)

                End If
            End If
        ElseIf currOType = optobjCategoryEnum.optobjCatEngineering Then
            EnableControlsInContainer(Nothing, FRM_SystemLife, False, False, True)
            EnableControlsInContainer(Nothing, FRM_EnergyCost, False, False, True)
        End If

        EnableControlsInContainer(Nothing, FRM_Objective, EnableControls, False, True)

        Call ToggleHighlightTwice()

        ' Each saved text is restored. A blank life or rate box shows the stored value when it is
        ' positive, or "0" otherwise. Blank maximum initial cost and energy cost boxes stay blank
        ' unless a positive value is stored, which matches how the loader shows them.
        If currOType = optobjCategoryEnum.optobjCatMonetary Then
            With TXT_Life
                .Text = currLifeText

                If String.IsNullOrEmpty(.Text) Then
                    If CostData.CostInfo.SystemLife > 0 Then
                        .Text = CommonStrings.ToSTR(CostData.CostInfo.SystemLife)
                    Else
                        .Text = CommonStrings.ToSTR(0)
                    End If
                End If
            End With

            With TXT_InterestRate
                .Text = currInterestText

                If String.IsNullOrEmpty(.Text) Then
                    If CostData.CostInfo.InterestRate > 0 Then
                        .Text = CommonStrings.ToSTR(CostData.CostInfo.InterestRate)
                    Else
                        .Text = CommonStrings.ToSTR(0)
                    End If
                End If
            End With

            With TXT_InflationRate
                .Text = currInflationText

                If String.IsNullOrEmpty(.Text) Then
                    If CostData.CostInfo.InflationRate > 0 Then
                        .Text = CommonStrings.ToSTR(CostData.CostInfo.InflationRate)
                    Else
                        .Text = CommonStrings.ToSTR(0)
                    End If
                End If
            End With

            With TXT_MaxInitialCost
                .Text = currMaxInitalCostText
                If String.IsNullOrEmpty(.Text) Then
                    If CostData.CostInfo.MaxInitialCost > 0 Then
                        .Text = CommonStrings.ToSTR(CostData.CostInfo.MaxInitialCost)
                    End If
                End If
            End With

            With TXT_EnergyCost
                .Text = currEnergyCostText
                If String.IsNullOrEmpty(.Text) Then
                    If CostData.CostInfo.EnergyCostValue > 0 Then
                        .Text = CommonStrings.ToSTR(CostData.CostInfo.EnergyCostValue)
                    End If
                End If
            End With
        End If

        ' The method list is rebuilt after the level change. Calculate-costs-only matches none of
        ' the method cases, so the combo ends up empty.
        LoadOptMethods()
        Call SetMaxInitialCostFields()

    End Sub

    ''' <summary>
    ''' Same sequence as OPT_Optimize_CalculateCosts_CheckedChanged, with the strategy frame
    ''' enabled.
    ''' </summary>
    Private Sub OPT_Optimize_Continuous_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Optimize_Continuous.CheckedChanged

        Dim EnableControls As Boolean = True
        If Not FRM_Parameters.Enabled = EnableControls Then

            EnableControlsInContainer(Nothing, FRM_Parameters, EnableControls, False, True)
        End If

        Dim currLifeText As String = TXT_Life.Text.Trim
        Dim currInterestText As String = TXT_InterestRate.Text.Trim
        Dim currInflationText As String = TXT_InflationRate.Text.Trim
        Dim currMaxInitalCostText As String = TXT_MaxInitialCost.Text.Trim
        Dim currEnergyCostText As String = TXT_EnergyCost.Text.Trim

        Dim currOType As Integer
        If Not Me.CMB_ObjectiveType.SelectedIndex < 0 Then
            currOType = Me.CMB_ObjectiveType.RENVEVIAListSelectedValue()
        Else
            currOType = optobjCategoryEnum.optobjCatMonetary
        End If
        If currOType = optobjCategoryEnum.optobjCatMonetary Then
            EnableControlsInContainer(Nothing, FRM_SystemLife, EnableControls, False, True)
            EnableControlsInContainer(Nothing, FRM_EnergyCost, EnableControls, False, True)
            If EnableControls Then
                If OPT_EnergyCostSource_CostDatabases.Checked Then
                    Call OPT_EnergyCostSource_CostDatabases_CheckedChanged(OPT_EnergyCostSource_CostDatabases, New EventArgs)
                Else
                    Call OPT_EnergyCostSource_ThisInformation_CheckedChanged(OPT_EnergyCostSource_ThisInformation, New EventArgs)

                End If
            End If

        ElseIf currOType = optobjCategoryEnum.optobjCatEngineering Then
            EnableControlsInContainer(Nothing, FRM_SystemLife, False, False, True)
            EnableControlsInContainer(Nothing, FRM_EnergyCost, False, False, True)

        End If
        EnableControlsInContainer(Nothing, FRM_Objective, EnableControls, False, True)


        Call ToggleHighlightTwice()
        If currOType = optobjCategoryEnum.optobjCatMonetary Then
            With TXT_Life
                .Text = currLifeText

                If String.IsNullOrEmpty(.Text) Then
                    If CostData.CostInfo.SystemLife > 0 Then
                        .Text = CommonStrings.ToSTR(CostData.CostInfo.SystemLife)
                    Else
                        .Text = CommonStrings.ToSTR(0)
                    End If
                End If

            End With

            With TXT_InterestRate
                .Text = currInterestText

                If String.IsNullOrEmpty(.Text) Then
                    If CostData.CostInfo.InterestRate > 0 Then
                        .Text = CommonStrings.ToSTR(CostData.CostInfo.InterestRate)
                    Else
                        .Text = CommonStrings.ToSTR(0)
                    End If
                End If
            End With

            With TXT_InflationRate
                .Text = currInflationText

                If String.IsNullOrEmpty(.Text) Then
                    If CostData.CostInfo.InflationRate > 0 Then
                        .Text = CommonStrings.ToSTR(CostData.CostInfo.InflationRate)
                    Else
                        .Text = CommonStrings.ToSTR(0)
                    End If
                End If
            End With

            With TXT_MaxInitialCost
                .Text = currMaxInitalCostText
                If String.IsNullOrEmpty(.Text) Then
                    If CostData.CostInfo.MaxInitialCost > 0 Then
                        .Text = CommonStrings.ToSTR(CostData.CostInfo.MaxInitialCost)
                    End If
                End If
            End With

            With TXT_EnergyCost
                .Text = currEnergyCostText
                If String.IsNullOrEmpty(.Text) Then
                    If CostData.CostInfo.EnergyCostValue > 0 Then
                        .Text = CommonStrings.ToSTR(CostData.CostInfo.EnergyCostValue)
                    End If
                End If
            End With
        End If

        ' Continuous sizing has no genetic methods in LoadOptMethods. Gradient is forced on and
        ' the genetic button disabled before the method list is rebuilt.
        If OPT_Strategy_GeneticAlgorithm.Checked Then OPT_Strategy_GradientBased.Checked = True
        OPT_Strategy_GeneticAlgorithm.Enabled = False
        LoadOptMethods()
        Call SetMaxInitialCostFields()
      
    End Sub

    ''' <summary>
    ''' Same sequence as for the continuous option. Discrete sizing has methods for both strategies,
    ''' so the genetic button is re-enabled and the current strategy kept.
    ''' </summary>
    Private Sub OPT_Optimize_Discrete_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Optimize_Discrete.CheckedChanged
        Dim EnableControls As Boolean = True
        If Not FRM_Parameters.Enabled = EnableControls Then
            EnableControlsInContainer(Nothing, FRM_Parameters, EnableControls, False, True)
        End If
        Dim currLifeText As String = TXT_Life.Text.Trim
        Dim currInterestText As String = TXT_InterestRate.Text.Trim
        Dim currInflationText As String = TXT_InflationRate.Text.Trim
        Dim currMaxInitalCostText As String = TXT_MaxInitialCost.Text.Trim
        Dim currEnergyCostText As String = TXT_EnergyCost.Text.Trim

        Dim currOType As Integer
        If Not Me.CMB_ObjectiveType.SelectedIndex < 0 Then
            currOType = Me.CMB_ObjectiveType.RENVEVIAListSelectedValue()
        Else
            currOType = optobjCategoryEnum.optobjCatMonetary
        End If
        If currOType = optobjCategoryEnum.optobjCatMonetary Then
            EnableControlsInContainer(Nothing, FRM_SystemLife, EnableControls, False, True)
            EnableControlsInContainer(Nothing, FRM_EnergyCost, EnableControls, False, True)
            If EnableControls Then
                If OPT_EnergyCostSource_CostDatabases.Checked Then
                    Call OPT_EnergyCostSource_CostDatabases_CheckedChanged(OPT_EnergyCostSource_CostDatabases, New EventArgs)
                Else
                    Call OPT_EnergyCostSource_ThisInformation_CheckedChanged(OPT_EnergyCostSource_ThisInformation, New EventArgs)

                End If
            End If
        ElseIf currOType = optobjCategoryEnum.optobjCatEngineering Then
            EnableControlsInContainer(Nothing, FRM_SystemLife, False, False, True)
            EnableControlsInContainer(Nothing, FRM_EnergyCost, False, False, True)

        End If
        EnableControlsInContainer(Nothing, FRM_Objective, EnableControls, False, True)


        Call ToggleHighlightTwice()

        If currOType = optobjCategoryEnum.optobjCatMonetary Then
            With TXT_Life
                .Text = currLifeText

                If String.IsNullOrEmpty(.Text) Then
                    If CostData.CostInfo.SystemLife > 0 Then
                        .Text = CommonStrings.ToSTR(CostData.CostInfo.SystemLife)
                    Else
                        .Text = CommonStrings.ToSTR(0)
                    End If
                End If

            End With

            With TXT_InterestRate
                .Text = currInterestText

                If String.IsNullOrEmpty(.Text) Then
                    If CostData.CostInfo.InterestRate > 0 Then
                        .Text = CommonStrings.ToSTR(CostData.CostInfo.InterestRate)
                    Else
                        .Text = CommonStrings.ToSTR(0)
                    End If
                End If
            End With

            With TXT_InflationRate
                .Text = currInflationText

                If String.IsNullOrEmpty(.Text) Then
                    If CostData.CostInfo.InflationRate > 0 Then
                        .Text = CommonStrings.ToSTR(CostData.CostInfo.InflationRate)
                    Else
                        .Text = CommonStrings.ToSTR(0)
                    End If
                End If
            End With

            With TXT_MaxInitialCost
                .Text = currMaxInitalCostText

                If String.IsNullOrEmpty(.Text) Then
                    If CostData.CostInfo.MaxInitialCost > 0 Then
                        .Text = CommonStrings.ToSTR(CostData.CostInfo.MaxInitialCost)
                    End If
                End If
            End With

            With TXT_EnergyCost
                .Text = currEnergyCostText

                If String.IsNullOrEmpty(.Text) Then
                    If CostData.CostInfo.EnergyCostValue > 0 Then
                        .Text = CommonStrings.ToSTR(CostData.CostInfo.EnergyCostValue)
                    End If
                End If
            End With
        End If
        OPT_Strategy_GeneticAlgorithm.Enabled = True
        LoadOptMethods()
        Call SetMaxInitialCostFields()
    End Sub

    ''' <summary>
    ''' Same sequence with every frame disabled. The life, energy and objective frames are turned
    ''' off for the monetary category too, and the energy source handlers are not re-run.
    ''' </summary>
    Private Sub OPT_Optimize_DoNotOptimize_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Optimize_DoNotOptimize.CheckedChanged
        Dim EnableControls As Boolean = False
        If Not FRM_Parameters.Enabled = EnableControls Then
            EnableControlsInContainer(Nothing, FRM_Parameters, EnableControls, False, True)
        End If

        Dim currLifeText As String = TXT_Life.Text.Trim
        Dim currInterestText As String = TXT_InterestRate.Text.Trim
        Dim currInflationText As String = TXT_InflationRate.Text.Trim
        Dim currMaxInitalCostText As String = TXT_MaxInitialCost.Text.Trim
        Dim currEnergyCostText As String = TXT_EnergyCost.Text.Trim
        Dim currOType As Integer
        If Not Me.CMB_ObjectiveType.SelectedIndex < 0 Then
            currOType = Me.CMB_ObjectiveType.RENVEVIAListSelectedValue()
        Else
            currOType = optobjCategoryEnum.optobjCatMonetary
        End If
        If currOType = optobjCategoryEnum.optobjCatMonetary Then
            EnableControlsInContainer(Nothing, FRM_SystemLife, EnableControls, False, True)
            EnableControlsInContainer(Nothing, FRM_EnergyCost, EnableControls, False, True)
            If EnableControls Then
                If OPT_EnergyCostSource_CostDatabases.Checked Then
                    Call OPT_EnergyCostSource_CostDatabases_CheckedChanged(OPT_EnergyCostSource_CostDatabases, New EventArgs)
                Else
                    Call OPT_EnergyCostSource_ThisInformation_CheckedChanged(OPT_EnergyCostSource_ThisInformation, New EventArgs)

                End If
            End If
        ElseIf currOType = optobjCategoryEnum.optobjCatEngineering Then
            EnableControlsInContainer(Nothing, FRM_SystemLife, False, False, True)
            EnableControlsInContainer(Nothing, FRM_EnergyCost, False, False, True)

        End If
        EnableControlsInContainer(Nothing, FRM_Objective, EnableControls, False, True)

        Call ToggleHighlightTwice()
        If currOType = optobjCategoryEnum.optobjCatMonetary Then
            With TXT_Life
                .Text = currLifeText

                If String.IsNullOrEmpty(.Text) Then
                    If CostData.CostInfo.SystemLife > 0 Then
                        .Text = CommonStrings.ToSTR(CostData.CostInfo.SystemLife)
                    Else
                        .Text = CommonStrings.ToSTR(0)
                    End If
                End If

            End With

            With TXT_InterestRate
                .Text = currInterestText

                If String.IsNullOrEmpty(.Text) Then
                    If CostData.CostInfo.InterestRate > 0 Then
                        .Text = CommonStrings.ToSTR(CostData.CostInfo.InterestRate)
                    Else
                        .Text = CommonStrings.ToSTR(0)
                    End If
                End If
            End With

            With TXT_InflationRate
                .Text = currInflationText

                If String.IsNullOrEmpty(.Text) Then
                    If CostData.CostInfo.InflationRate > 0 Then
                        .Text = CommonStrings.ToSTR(CostData.CostInfo.InflationRate)
                    Else
                        .Text = CommonStrings.ToSTR(0)
                    End If
                End If
            End With

            With TXT_MaxInitialCost
                .Text = currMaxInitalCostText

                If String.IsNullOrEmpty(.Text) Then
                    If CostData.CostInfo.MaxInitialCost > 0 Then
                        .Text = CommonStrings.ToSTR(CostData.CostInfo.MaxInitialCost)
                    End If
                End If
            End With

            With TXT_EnergyCost
                .Text = currEnergyCostText

                If String.IsNullOrEmpty(.Text) Then
                    If CostData.CostInfo.EnergyCostValue > 0 Then
                        .Text = CommonStrings.ToSTR(CostData.CostInfo.EnergyCostValue)
                    End If
                End If
            End With
        End If
        LoadOptMethods()
        Call SetMaxInitialCostFields()
    End Sub

    ''' <summary>
    ''' Each menu item maps to one section constant passed to the current scenario's
    ''' SetOptControlSameAsParent. The controls are then refreshed from OptimizationData, and
    ''' CostData.CostInfo is set back to the snapshot taken before the scenario call.
    ''' </summary>
    Private Sub cmSameAsParent_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmSameAsParent.ItemClicked
        Dim OldOptControlData As OptimizationInfo = Nothing
        Dim OldCostSettings As CostInfoType = Nothing
        OldOptControlData.Initialize()
        OldCostSettings.Initialize()
        Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor


        OldOptControlData.CopyMeFrom(OptimizationData)
        OldCostSettings.CopyMeFrom(CostData.CostInfo)

        Select Case e.ClickedItem.Name
            Case mOptimizationType.Name
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetOptControlSameAsParent(optctrlthiscalc)
            Case mMethodsAndLimits.Name
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetOptControlSameAsParent(optctrloptcontrol)
            Case mObjectiveData.Name
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetOptControlSameAsParent(optctrlobjective)
            Case mSystemLife.Name
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetOptControlSameAsParent(optctrlSystemLife)
            Case mInterestInflationRate.Name
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetOptControlSameAsParent(optctrlInterestInflationRate)
            Case mMaximumInitialCost.Name
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetOptControlSameAsParent(optctrlMaximumInitialCost)
            Case mEnergyCosts.Name
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetOptControlSameAsParent(optctrlEnergyCost)
            Case mAllData.Name
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetOptControlSameAsParent(optctrlAllData)

        End Select

        Load_OptimizationData()

        CostData.CostInfo.CopyMeFrom(OldCostSettings)

        Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' The help topic follows the same automated-sizing test that OptimizationControlForm_Load uses
    ''' to label the menu.
    ''' </summary>
    Private Sub BTN_Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Help.Click

        If IsAutomatedSizingUsedAny() Then
            HelpLinks(HelpEnum.Optimization_Control_Window).OpenHelpFile()
        Else
            HelpLinks(HelpEnum.Cost_Settings_Window).OpenHelpFile()
        End If


    End Sub

    ''' <summary>
    ''' Handles all three cost-mode buttons and reads their current state rather than the sender's,
    ''' so it also runs for the button being unchecked. No Calculate disables the settings panel and
    ''' selects Do Not Optimize. Otherwise ShowCST is run, in energy-only mode for pump energy, and
    ''' calculate-costs is selected, which in turn raises that button's handler.
    ''' </summary>
    Private Sub OPT_CostNoCalculate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_CostCalculate.CheckedChanged, OPT_CostNoCalculate.CheckedChanged, OPT_CostPumpEnergy.CheckedChanged
        If OPT_CostNoCalculate.Checked Then
            PNL_CostSettings.Enabled = False
            Me.OPT_Optimize_DoNotOptimize.Checked = True
        Else
            PNL_CostSettings.Enabled = True
            ShowCST(OPT_CostPumpEnergy.Checked)
            Me.OPT_Optimize_CalculateCosts.Checked = True
        End If

    End Sub

    Private Sub ValidateControlInputs(ByVal Sender As System.Object, ByVal EventArg As System.EventArgs) Handles OPT_EnergyCostSource_CostDatabases.CheckedChanged, OPT_EnergyCostSource_ThisInformation.CheckedChanged _
        , OPT_CostPumpEnergy.CheckedChanged _
        , TXT_EnergyCost.TextChanged _
        , TXT_InflationRate.TextChanged _
        , TXT_InterestRate.TextChanged _
        , TXT_Life.TextChanged _
        , OPT_CostCalculate.CheckedChanged _
        , OPT_CostNoCalculate.CheckedChanged
        ' Radio-button events are ignored for the button being unchecked, so each switch validates
        ' once. Sender.Checked is resolved at run time under Option Strict Off.
        If TypeOf Sender Is System.Windows.Forms.RadioButton AndAlso Not Sender.Checked Then Exit Sub
        If Not OPT_CostNoCalculate.Checked Then

            ' While costs are calculated, life, interest and inflation must each pass ValueOK over
            ' the range from 0 to Single.MaxValue as floats. A failing box gets the
            ' undefined-value icon and a passing one has it removed.
            If CommonNumbers.ValueOK(TXT_Life.Text, 0, True, Single.MaxValue, True, CommonNumbers.ValidationDataType.Float) = False Then
                ShowControlUndefinedIcon(TXT_Life, ArrowDirection.Right, Nothing, "")
            Else
                HideControlUndefinedIcon(TXT_Life)
            End If

            If CommonNumbers.ValueOK(TXT_InterestRate.Text, 0, True, Single.MaxValue, True, CommonNumbers.ValidationDataType.Float) = False Then
                ShowControlUndefinedIcon(TXT_InterestRate, ArrowDirection.Right, Nothing, "")
            Else
                HideControlUndefinedIcon(TXT_InterestRate)
            End If

            If CommonNumbers.ValueOK(TXT_InflationRate.Text, 0, True, Single.MaxValue, True, CommonNumbers.ValidationDataType.Float) = False Then
                ShowControlUndefinedIcon(TXT_InflationRate, ArrowDirection.Right, Nothing, "")
            Else
                HideControlUndefinedIcon(TXT_InflationRate)
            End If

            ' The energy cost box is validated only for the fixed-cost source and only when it
            ' holds text. A blank box never shows the icon, which matches the loader showing an
            ' unset cost as blank.
            If OPT_EnergyCostSource_CostDatabases.Checked Then
                HideControlUndefinedIcon(TXT_EnergyCost)
            Else
                If String.IsNullOrEmpty(TXT_EnergyCost.Text) Then
                    HideControlUndefinedIcon(TXT_EnergyCost)
                ElseIf CommonNumbers.ValueOK(TXT_EnergyCost.Text, 0, False, Single.MaxValue, True, CommonNumbers.ValidationDataType.Float) = False Then
                    ShowControlUndefinedIcon(TXT_EnergyCost, ArrowDirection.Right, Nothing, "")
                Else
                    HideControlUndefinedIcon(TXT_EnergyCost)
                End If

            End If


        Else
            ' With No Calculate selected none of these fields is used, so every icon is removed.
            HideControlUndefinedIcon(TXT_Life)
            HideControlUndefinedIcon(TXT_InterestRate)
            HideControlUndefinedIcon(TXT_InflationRate)
            HideControlUndefinedIcon(TXT_EnergyCost)
        End If


    End Sub

End Class
