' Edits the numerical settings of a goal-seek optimization, which are held in the DOTCtrlData
' entries of NumericCtrlsData.GoalSeekControl, through text boxes, check boxes and combo boxes.
' SetInitialInfo has to run before use: it fills the label constants, backs up the settings and
' Apply flags, builds sorted junction, pipe, group and junction-type lists, and loads the controls
' with LoadGSCOptParameters. Edits stay in the controls, where ValidateInput flags them, until
' TransferData writes them back through TransferGSCOptParameters and refreshes goal-seek status.
' RestoreData returns to the backup. The default buttons briefly swap GoalSeekControl for other
' values, reload the controls from it, then put the stored values back.
Option Explicit On
Imports C1.Win.C1FlexGrid.Classic

Partial Class AS_GSCNumericalCtrlsUC
        Inherits System.Windows.Forms.UserControl

        ''' <summary>
        ''' Column positions for a goal grid, counted from 0 at the fixed column. grdGoalColMax is
        ''' an alias for the last member, so it has to move whenever a column is added at the end.
        ''' </summary>
        Private Enum grdGoalColEnum
        grdGoalColFixed
        grdGoalColApply
        grdGoalColGoalType
        grdGoalColObjType
        grdGoalColObjParameter
        grdGoalColOperator
        grdGoalColValue
        grdGoalColValueUnits
        grdGoalColObj1Tag
        grdGoalColObj1Location
        grdGoalColObj2Tag
        grdGoalColObj2Location
        grdGoalColTransientTable
        grdGoalColWeightingFactors 'Set Me equal to the biggest item above
        grdGoalColMax = grdGoalColWeightingFactors
    End Enum

    ''' <summary>
    ''' Column positions for a variable grid, counted from 0. grdVarColMax aliases the last member
    ''' and must follow any column added after it.
    ''' </summary>
    Private Enum grdVarColEnum
        grdVarColFixed
        grdVarColApply
        grdVarColObjType
        grdVarColObjSpecificType
        grdVarColObjTag
        grdVarColObjParameter
        grdVarColObjLinkTag
        grdVarColObjLowerBound
        grdVarColObjUpperBound 'Set Me equal to the biggest item above
        grdVarColMax = grdVarColObjUpperBound
    End Enum

    '====================================================================================================
    '   This form is used to set up the parameters for the DOT optimization as well as providing
    '   the means to select different potential junctions, pipes, groups, and time tables to load into
    '   the temporary goal seek cache for possible loading back into the workspace.
    '====================================================================================================

#Region "Variable Declaration"
        ''' <summary>
        ''' Working goal-seek data that every load, transfer, backup and restore in this control
        ''' reads or writes. It is Friend so the hosting form can reach it.
        ''' </summary>
        Friend NumericCtrlsData As AnalysisSetup.GoalSeekData

        ''' <summary>
        ''' True only while SetInitialInfo is filling the controls, so control events raised during
        ''' setup can be told apart from user edits.
        ''' </summary>
        Dim LoadFlag As Boolean

        Dim FilledRow As Integer 'Used to track the last row with data
        Dim FilledCol As Integer

        Dim FilledGoalRow As Integer 'This is for the Time Transient Table Grid
        Dim FilledGoalCol As Integer

        'Sorted variables for the 4 tabs.  Note that either multiple objects of the same type are specified
        'in the variable columns (which have slightly different constraints in terms of what can be selected)
        'or the objects can be sorted by type and then by group.  The groups should only be added for object
        'types that are populated.  Note that the group power cannot be specified in a Max-Min context.  Also,
        'Upstream and Downstream group tags are separated out, whereas they are grouped in terms of the end
        'goal calculation (if specified as a Goal optimization).  If they are specified as a Variable optimization,
        'and no single object is specified for a goal, then the user must select groups (if they are available)
        'in a Max-Min format

        Dim NumJctIndices As Integer
        Dim NumPipeIndices As Integer

        Dim NumValidGroupMaxMinGoals As Integer
        Dim NumValidGroupSumGoals As Integer

        ''' <summary>
        ''' Sorted lists are 1-based: element 0 is never filled, and the matching Num count gives
        ''' the last used slot. Positive entries in JctIndicesSorted are read through JctObj and
        ''' negative ones through JctTagRegister, as GetFirstJctIndexOfType shows.
        ''' </summary>
        Dim JctIndicesSorted() As Integer
        Dim PipeIndicesSorted() As Integer
        ''' <summary>
        ''' Group names that may take a Max/Min goal, sorted by name. GroupSortedMaxMinGoalTypes
        ''' holds the type for the same position and is reordered with it, so the two arrays must
        ''' always be changed together.
        ''' </summary>
        Dim GroupsSortedValidMaxMinGoals() As String
        Dim GroupSortedMaxMinGoalTypes() As Integer
        ''' <summary>
        ''' Names of groups allowed in a sum goal, 1-based and sorted by name.
        ''' </summary>
        Dim GroupsSortedValidSumGoals() As String

        Dim NumJctTypesSortedValidVariables As Integer
        ''' <summary>
        ''' Display texts of junction types, at most 29, that have at least one junction in the
        ''' sorted list. The array is trimmed to the count once filled.
        ''' </summary>
        Dim JctTypesSortedValidVariables() As String
        Dim NumJctTypesSortedValidGoals As Integer
        Dim JctTypesSortedValidGoals() As String

        ''' <summary>
        ''' Fixed display strings assigned in SetInitialInfo; they are empty until it runs.
        ''' </summary>
        Dim JunctionConstant As String
        Dim PipeConstant As String
        Dim GroupConstant As String
        Dim GroupMaxMinConstant As String
        Dim GroupSumConstant As String
        Dim NullConstant As String
        Dim PointConstant As String
        Dim DifferentialConstant As String
        Dim InletConstant As String
        Dim OutletConstant As String
        Dim EqualConstant As String
        Dim GreaterConstant As String
        Dim LesserConstant As String
        Dim NAConstant As String

        ''' <summary>
        ''' Snapshot of GoalSeekControl that BackupData takes and RestoreData copies back.
        ''' </summary>
        Dim GSCOptimizationBack As Optimization_Mod.OptimizationInfo

        ''' <summary>
        ''' Apply flags of each variable and goal at backup time, indexed from 1 like the manager's
        ''' lists.
        ''' </summary>
        Dim VarBack() As Boolean
        Dim GoalBack() As Boolean
#End Region

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        CommonControls.InitListControls(Me)

    End Sub

    ''' <summary>
    ''' Builds the control around a new GoalSeekData filled from NumericCtrlsDataIn with all
    ''' sections, so NumericCtrlsData is a different instance from the one passed in.
    ''' </summary>
    Friend Sub New(ByVal NumericCtrlsDataIn As AnalysisSetup.GoalSeekData)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.ForeColor = SystemColors.WindowText
        NumericCtrlsData = New AnalysisSetup.GoalSeekData
        NumericCtrlsData.CopyMeFrom(NumericCtrlsDataIn, AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP)


    End Sub

#Region "Dialog Controls"

    ''' <summary>
    ''' Saves the displayed settings as user defaults without changing the working data. The current
    ''' GoalSeekControl is stashed, the control values are written into it by
    ''' TransferGSCOptParameters, the preferences are written out, and the stash is copied back.
    ''' </summary>
    Private Sub BTN_SetAsDefault_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SetAsDefault.Click
        Dim Dresult As DialogResult
        Dim ControlSettings As Optimization_Mod.OptimizationInfo

        ControlSettings.Initialize()

        Try

            Dresult = ShowMessage("Setting current window solution control preferences as the default will erase all previous user " _
                          & "default settings. Are you sure you want to change the user defaults?", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me,
                          HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))

            If Dresult = DialogResult.Yes Then

                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                ControlSettings.CopyMeFrom(NumericCtrlsData.GoalSeekControl)
                'Filling the structure with the displayed user Control parameters.
                TransferGSCOptParameters()
                FileIO_Mod.Write_INI_GSCPreferences()
                ' Copying the stash back means pressing this button leaves NumericCtrlsData as it
                ' was; only TransferData commits the displayed values.
                NumericCtrlsData.GoalSeekControl.CopyMeFrom(ControlSettings)

                Cursor.Current = System.Windows.Forms.Cursors.Default
            End If

        Catch ex As Exception
            ShowMessage(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the control and must run before it is used. Tags are cleaned up first, so
    ''' BackupData and SetupSortedObjects work on the cleaned registers and manager. BackupData runs
    ''' before any edit so RestoreData can undo back to this point, and the sorted lists are built
    ''' before the controls are loaded.
    ''' </summary>
    Friend Sub SetInitialInfo()
        ' LoadFlag brackets the whole setup and is cleared only at the end, so control events
        ' raised by the loading below all see it as True.
        LoadFlag = True

        CommonControls.SetFormStyles(Me, 0)

        ' Display strings for object kinds, operators and placeholders, set as plain literals.
        JunctionConstant = "Junction"
        PipeConstant = "Pipe"
        GroupConstant = "Group"
        GroupMaxMinConstant = "Group Max/Min"
        GroupSumConstant = "Group Sum"
        NullConstant = "(None)"
        PointConstant = "Point"
        DifferentialConstant = "Differential"
        InletConstant = "Inlet"
        OutletConstant = "Outlet"
        EqualConstant = "="
        GreaterConstant = ">="
        LesserConstant = "<="
        NAConstant = "NA"

        GSCOptimizationBack.Initialize()

        ' The defaults button caption follows the application name, trimmed.
        BTN_Defaults.Text = AppName.Trim & " Default"

        ComponentData.JctTagRegister.CleanUpDeletedTags(False)
        ComponentData.PipeTagRegister.CleanUpDeletedTags(False)
        NumericCtrlsData.GoalSeekManager.ClearAllUnusedTags()

        BackupData()
        SetupSortedObjects()
        LoadGSCOptParameters()

        LoadFlag = False
    End Sub



    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        '======================================================================================
        'This routine cancels changes since the last save and leaves the form.

        RestoreData()

    End Sub

    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click


    End Sub

    ''' <summary>
    ''' Steps run in a fixed order: the DataOK gate, then TransferGSCOptParameters, an optional
    ''' prompt, the manager refresh, the window refresh and the save flag. Nothing is written when
    ''' DataOK returns False.
    ''' </summary>
    Friend Sub TransferData(ByVal ShowMessages As Boolean)
        '======================================================================================
        'This routine is the common save routine for both Apply and OK
        Dim Msg As New System.Text.StringBuilder
        Dim Answer As DialogResult
        Dim NumAppliedGoals As Integer
        Dim NumAppliedVars As Integer


        If Not DataOK() Then Exit Sub

        TransferGSCOptParameters()

        ' The prompt appears only when messages are wanted, goal seeking is not set to use, and at
        ' least one goal and one variable are applied. For example, 2 applied goals with 0 applied
        ' variables ask nothing.
        If ShowMessages Then
            If FORMMDI.gscAccess <> gscAccessEnum.gscAccessUse Then
                NumAppliedGoals = CalcNumAppliedGoals()
                NumAppliedVars = CalcNumAppliedVariables()
                If NumAppliedGoals > 0 And NumAppliedVars > 0 Then
                    Msg.AppendLine("Goal seeking is currently being ignored. Select 'Goal Seek and Control' on the Analysis menu to use goal seeking.")
                    Msg.AppendLine()
                    Msg.AppendLine("Would you like goal seeking to be turned on right now?")
                    Answer = ShowMessage(Msg.ToString, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me,
                                         HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))

                    ' Answering Yes switches access to use and tells the parent form. The
                    ' DirectCast needs the control to sit on an AnalysisSetup_Form, or it throws
                    ' InvalidCastException.
                    If Answer = DialogResult.Yes Then
                        FORMMDI.gscAccess = gscAccessEnum.gscAccessUse
                        With DirectCast(Me.ParentForm, AnalysisSetup_Form)
                            .SetGSCFromIgnoreToUse()
                        End With
                    End If
                End If
            End If
        End If

        'In case the user changed the pipe or junction status, set the group status
        'appropriately
        NumericCtrlsData.GoalSeekManager.SetObjectIndices()
        ' SetObjectIndices runs first so that SetGSCStatus works from the indices just set.
        NumericCtrlsData.GoalSeekManager.SetGSCStatus()

        ' When the model data window is active, its goal-seek view is refilled at once. For any
        ' window other than that one and the workspace, WorkspaceChangeFlag is raised instead. The
        ' workspace window gets neither.
        If FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.MODEL_DATA_WINDOW Then
            ModelData_Mod.FillMDGSC()
        Else
            If FORMMDI.PrimaryWindowActive <> PrimaryWindowEnum.WORKSPACE_WINDOW Then
                WorkspaceChangeFlag = True
            End If
        End If

        ' Marks the model as unsaved, using the flag value named for keeping existing output.
        ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput

    End Sub

    ''' <summary>
    ''' Opens the mEditGrid menu with its top-left corner at the button's bottom-left corner.
    ''' </summary>
    Private Sub BTN_SameAsParent_Click(ByVal Sender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SameAsParent.Click
        mEditGrid.Show(Sender, 0, CType(Sender, Button).Height)
    End Sub

    Private Sub mEditGrid_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mEditGrid.ItemClicked
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim Assoc As Integer

        Select Case e.ClickedItem.Name
            Case Is = mVariables.Name
            Case Is = mGoals.Name
        End Select

        ' Reloading from GoalSeekControl replaces any values shown in the controls that
        ' TransferData has not yet written.
        If Assoc = 3 Or Assoc = 0 Then
            LoadGSCOptParameters()
        End If

        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Selecting an item shows the IGRAD description, because LoadGSCOptParameters sets this
    ''' combo's Tag to DOTCtrlIGRAD.
    ''' </summary>
    Private Sub CMB_GradientMethod_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_GradientMethod.SelectedIndexChanged
        UpdateDescription(eventSender)
    End Sub

    Private Sub CMB_GradientMethod_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_GradientMethod.Enter

        UpdateDescription(eventSender)

    End Sub

    ''' <summary>
    ''' Pressing F1 anywhere on the control runs the help button handler.
    ''' </summary>
    Private Sub GSCForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            BTN_Help_Click(BTN_Help, New System.EventArgs())
        End If

    End Sub


    ''' <summary>
    ''' Shows the program defaults in the controls only. GoalSeekControl is stashed, overwritten by
    ''' LoadOptControlDefaults, used to reload the controls, then restored, so the defaults become
    ''' data only if TransferData runs afterwards.
    ''' </summary>
    Private Sub BTN_Defaults_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Defaults.Click
        Dim ControlSettings As Optimization_Mod.OptimizationInfo
        ControlSettings.Initialize()

        ControlSettings.CopyMeFrom(NumericCtrlsData.GoalSeekControl)

        Optimization_Mod.LoadOptControlDefaults(NumericCtrlsData.GoalSeekControl, True, False, True, True)
        LoadGSCOptParameters()

        LBL_Description.Text = ""

        NumericCtrlsData.GoalSeekControl.CopyMeFrom(ControlSettings)
    End Sub

    ''' <summary>
    ''' Under EXE_Mode, On Error Resume Next makes any error in the rest of this handler skip to the
    ''' next statement.
    ''' </summary>
    Private Sub GSCForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load

        If EXE_Mode Then
            On Error Resume Next
        End If

        Cursor.Current = System.Windows.Forms.Cursors.Default

        SetFonts(Me)

        ' Below complexity level 100 the same-as-parent button is hidden. Otherwise it stays
        ' visible but is disabled while the current scenario number is 1.
        If GlobalDeclarations.ComplexityLevel < 100 Then
            BTN_SameAsParent.Visible = False
        Else
            If ComponentData.ScenarioMgr.CurrentNumber = 1 Then BTN_SameAsParent.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' Copies GoalSeekControl into the controls. TransferGSCOptParameters is its inverse, and the
    ''' two must be changed together. Each control's Tag gets its DOTCtrlEnum member so
    ''' UpdateDescription can find the matching description. Setting values here raises the
    ''' controls' change events, and their handlers run in between these steps.
    ''' </summary>
    Private Sub LoadGSCOptParameters()
        With NumericCtrlsData.GoalSeekControl

            With CMB_SearchMethod
                Dim I As Integer
                ' Each load rebuilds the list after BindStart and BindEnd, pairing display text
                ' with a stored value that is read back through RENVEVIAListSelectedValue.
                .BindStart()
                .BindEnd()

                ' Search methods carry values 1 to 3. The selection is set further down from
                ' DOTCtrlSearchMethod.
                For I = 1 To 3
                    .RENVEVIAListAdd(Optimization_Mod.GetGSCSearchMethodText(I, 0), I)
                Next I

                .SelectedIndex = 0
            End With

            With CMB_GoalSeekingMethod
                Dim I As Integer
                .BindStart()
                .BindEnd()

                ' Below complexity level 100, methods 0 and 1 are offered; at 100 or above only
                ' method 0 is, so a stored 1 has no item to select there.
                If GlobalDeclarations.ComplexityLevel < 100 Then
                    For I = 0 To 1
                        .RENVEVIAListAdd(Optimization_Mod.GetGSCGoalSeekMethodText(I, 0), I)
                    Next I

                Else
                    .RENVEVIAListAdd(Optimization_Mod.GetGSCGoalSeekMethodText(0, 0), 0)

                End If


                .SelectedIndex = 0
            End With


            With CMB_GradientMethod
                Dim I As Integer
                .BindStart()
                .BindEnd()

                ' Gradient items carry the values -1 and 0.
                For I = -1 To 0
                    .RENVEVIAListAdd(Optimization_Mod.GetDerivativeMethodText(I, False), I)
                Next I

                ' The stored IGRAD goes through NearLong. A result of 0 selects the item with
                ' value 0, and any other result selects -1, so TransferGSCOptParameters can only
                ' ever write back -1 or 0.
                If CommonNumbers.NearLong(NumericCtrlsData.GoalSeekControl.DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlIGRAD).ParamVal, True) = 0 Then
                    .SelectedIndex = Me.CMB_GradientMethod.RENVEVIAListGetIndex(0)
                Else
                    .SelectedIndex = Me.CMB_GradientMethod.RENVEVIAListGetIndex(-1)
                End If

                .Tag = Optimization_Mod.DOTCtrlEnum.DOTCtrlIGRAD
            End With

            ' Finite-difference, convergence and design-variable scale values are shown as stored.
            ' Iteration counts and the objective scale value pass through NearLong first.
            TXT_RelativeFiniteDifference.Text = ToSTR(.DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlFDCH).ParamVal)
            TXT_RelativeFiniteDifference.Tag = Optimization_Mod.DOTCtrlEnum.DOTCtrlFDCH
            TXT_AbsoluteFiniteDifference.Text = ToSTR(.DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlFDCHM).ParamVal)
            TXT_AbsoluteFiniteDifference.Tag = Optimization_Mod.DOTCtrlEnum.DOTCtrlFDCHM

            TXT_RelativeObjConvergence.Text = ToSTR(.DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlDELOBJ).ParamVal)
            TXT_RelativeObjConvergence.Tag = Optimization_Mod.DOTCtrlEnum.DOTCtrlDELOBJ
            TXT_AbsoluteObjConvergence.Text = ToSTR(.DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlDABOBJ).ParamVal)
            TXT_AbsoluteObjConvergence.Tag = Optimization_Mod.DOTCtrlEnum.DOTCtrlDABOBJ

            TXT_MaxIterations.Text = ToSTR(CommonNumbers.NearLong(.DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlITMAX).ParamVal, True))
            TXT_MaxIterations.Tag = Optimization_Mod.DOTCtrlEnum.DOTCtrlITMAX
            TXT_ConsecutiveIterations.Text = ToSTR(CommonNumbers.NearLong(.DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlITRMOP).ParamVal, True))
            TXT_ConsecutiveIterations.Tag = Optimization_Mod.DOTCtrlEnum.DOTCtrlITRMOP
            TXT_MaxSubIterations.Text = ToSTR(CommonNumbers.NearLong(.DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlJTMAX).ParamVal, True))
            TXT_MaxSubIterations.Tag = Optimization_Mod.DOTCtrlEnum.DOTCtrlJTMAX
            TXT_ConsecutiveSubIterations.Text = ToSTR(CommonNumbers.NearLong(
                .DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlITRMST).ParamVal, True))
            TXT_ConsecutiveSubIterations.Tag = Optimization_Mod.DOTCtrlEnum.DOTCtrlITRMST

            TXT_ObjScaledValue.Text = ToSTR(CommonNumbers.NearLong(
                .DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlObjScaleValue).ParamVal, True))
            TXT_ObjScaledValue.Tag = Optimization_Mod.DOTCtrlEnum.DOTCtrlObjScaleValue
            TXT_DVScaledValue.Text = ToSTR(.DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlDVScaleValue).ParamVal)
            TXT_DVScaledValue.Tag = Optimization_Mod.DOTCtrlEnum.DOTCtrlDVScaleValue

            ' GoalWeighting packs two choices. A base of 0 or 1 picks normalize or do not
            ' normalize, and adding 2 marks that weight factors are used, so 3 means do not
            ' normalize, with weight factors. Values outside 0 to 3 match no case and leave the
            ' controls as they were.
            Select Case CommonNumbers.NearInteger(.DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlGoalWeighting).ParamVal, True)
                Case 0
                    OPT_GoalWeighting_Normalize.Checked = True
                    CHK_UseWeightFactorsOnGoals.Checked = False
                Case 1
                    OPT_GoalWeighting_DoNotNormalize.Checked = True
                    CHK_UseWeightFactorsOnGoals.Checked = False
                Case 2
                    OPT_GoalWeighting_Normalize.Checked = True
                    CHK_UseWeightFactorsOnGoals.Checked = True
                Case 3
                    OPT_GoalWeighting_DoNotNormalize.Checked = True
                    CHK_UseWeightFactorsOnGoals.Checked = True

            End Select

            ' The handler is called directly because setting Checked to the value it already has
            ' raises no CheckedChanged, and the label's visibility must still match the box.
            CHK_UseWeightFactorsOnGoals_CheckedChanged(Me.CHK_UseWeightFactorsOnGoals, Nothing) 'for enablement purposes
            FRM_GoalWeighting.Tag = Optimization_Mod.DOTCtrlEnum.DOTCtrlGoalWeighting


            ' Levels 0 to 7 fill CMB_IPRINT. Its index is used as the print level both here and in
            ' TransferGSCOptParameters.
            CommonControls.FillComboNumbers(Me.CMB_IPRINT, 0, 7, 1, "Level", True)




            ' Checking the box fires CHK_IPRINT_CheckStateChanged, which moves to index 6 if index
            ' 0 is selected. The next line then sets the stored level, so this order keeps the
            ' stored value. When the stored level is 0 or less, the box is unchecked and the combo
            ' index is left alone.
            If (.DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlIPRINT).ParamVal > 0) Then
                CHK_IPRINT.CheckState = System.Windows.Forms.CheckState.Checked
                CMB_IPRINT.SelectedIndex = CommonNumbers.NearLong(.DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlIPRINT).ParamVal, True)
            Else
                CHK_IPRINT.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If

            CHK_IPRINT.Tag = Optimization_Mod.DOTCtrlEnum.DOTCtrlIPRINT
            CMB_IPRINT.Tag = Optimization_Mod.DOTCtrlEnum.DOTCtrlIPRINT


            With CMB_DebugSeparator
                .BindStart()
                .BindEnd()

                ' Tab is stored as value 2 and comma as value 0. DOTCtrlOPTDEBUG holds the value
                ' plus one, so 3 means tab, 1 means comma, and 0 means debug output is off.
                .RENVEVIAListAdd("Tab Separated", 2)
                .RENVEVIAListAdd("Comma Separated", 0)
                .SelectedIndex = Me.CMB_DebugSeparator.RENVEVIAListGetIndex(2)
                If .SelectedIndex < 0 Then .SelectedIndex = 0
            End With

            If (.DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlOPTDEBUG).ParamVal > 0) Then
                CHK_TextDebug.CheckState = System.Windows.Forms.CheckState.Checked
                ' Subtracting 1 undoes the +1 added in TransferGSCOptParameters; for example, a
                ' stored 3 selects value 2, which is tab.
                CMB_DebugSeparator.SelectedIndex = CMB_DebugSeparator.RENVEVIAListGetIndex( _
                    CommonNumbers.NearLong(.DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlOPTDEBUG).ParamVal, True) - 1)

            Else
                CHK_TextDebug.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
            CHK_TextDebug.Tag = Optimization_Mod.DOTCtrlEnum.DOTCtrlOPTDEBUG
            CMB_DebugSeparator.Tag = Optimization_Mod.DOTCtrlEnum.DOTCtrlOPTDEBUG

            ' The stored method and search values select their items. If nothing ends up selected,
            ' method 0 and the first search method are used instead.
            CMB_GoalSeekingMethod.RENVEVIAListSetSelectedItem( _
                CommonNumbers.NearLong(.DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlGoalSeekMethod).ParamVal, True), True)
            If CMB_GoalSeekingMethod.SelectedIndex < 0 Then
                CMB_GoalSeekingMethod.SelectedIndex = CMB_GoalSeekingMethod.RENVEVIAListGetIndex(0) 'Default to Goal Seek Method
            End If
            CMB_SearchMethod.RENVEVIAListSetSelectedItem( _
                CommonNumbers.NearLong(.DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlSearchMethod).ParamVal, True), True)
            If CMB_SearchMethod.SelectedIndex < 0 Then
                CMB_SearchMethod.SelectedIndex = 0 'Default to Goal Seek Method
            End If


            ' Beta options are set only for method 1. The earlier selection already raised
            ' CMB_GoalSeekingMethod_SelectedIndexChanged, which checks OPT_BetaAuto; the lines
            ' below override that. A negative stored beta selects automatic; otherwise the user
            ' option is checked before Text is set, because OPT_BetaUser_CheckedChanged writes "1"
            ' into the box, which the stored value then replaces.
            If CMB_GoalSeekingMethod.RENVEVIAListSelectedValue = 1 Then
                OPT_BetaAuto.Checked = False
                OPT_BetaUser.Checked = False
                If .DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlBetaInitial).ParamVal < 0 Then
                    OPT_BetaAuto.Checked = True
                Else
                    OPT_BetaUser.Checked = True
                    TXT_BetaInitial.Text = CStr(.DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlBetaInitial).ParamVal)
                End If
            End If

            ' Runs validation once so the error icons match the loaded text.
            ValidateInput(Nothing, Nothing)
        End With

    End Sub

#End Region

    Private Sub TXT_AbsoluteFiniteDifference_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles TXT_AbsoluteFiniteDifference.MouseDown
        UpdateDescription(eventSender)

    End Sub

    Private Sub TXT_AbsoluteObjConvergence_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles TXT_AbsoluteObjConvergence.MouseDown
        UpdateDescription(eventSender)
    End Sub

    Private Sub TXT_ConsecutiveIterations_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles TXT_ConsecutiveIterations.MouseDown
        UpdateDescription(eventSender)
    End Sub

    Private Sub TXT_ConsecutiveSubIterations_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles TXT_ConsecutiveSubIterations.MouseDown
        UpdateDescription(eventSender)
    End Sub

    Private Sub TXT_DVScaledValue_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles TXT_DVScaledValue.MouseDown
        UpdateDescription(eventSender)
    End Sub

    Private Sub TXT_MaxIterations_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles TXT_MaxIterations.MouseDown
        UpdateDescription(eventSender)
    End Sub

    Private Sub TXT_MaxSubIterations_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles TXT_MaxSubIterations.MouseDown
        UpdateDescription(eventSender)
    End Sub

    Private Sub TXT_ObjScaledValue_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles TXT_ObjScaledValue.MouseDown
        UpdateDescription(eventSender)
    End Sub

    Private Sub TXT_RelativeFiniteDifference_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles TXT_RelativeFiniteDifference.MouseDown
        UpdateDescription(eventSender)
    End Sub

    ''' <summary>
    ''' Shows the description of the setting tied to a control's Tag. The Tag's string form is
    ''' converted to an index, and the Tag's enum type picks DOTCtrlData, GACtrlData or PSCtrlData.
    ''' A Tag of Nothing leaves the label unchanged. An index of 0, or a Tag of any other type,
    ''' leaves just "Description: ", and an index of -1 gives the fixed search-method text.
    ''' </summary>
    Private Sub UpdateDescription(ByRef sender As Object)
        Dim ctrl As System.Windows.Forms.Control = CType(sender, Control)
        Dim TagText As String = CStr(ctrl.Tag)
        Dim CtrlIndex As Integer
        Dim DescText As String
        Dim DOTCtrl As Optimization_Mod.DOTCtrlEnum
        Dim GACtrl As Optimization_Mod.GACtrlEnum
        Dim PSCtrl As Optimization_Mod.PSCtrlEnum


        CtrlIndex = CommonNumbers.CInteger(TagText, False)

        If Not ctrl.Tag Is Nothing Then
            DescText = "Description: "
            If CtrlIndex > 0 Then
                If ctrl.Tag.GetType Is GetType(Optimization_Mod.DOTCtrlEnum) Then
                    DescText &= NumericCtrlsData.GoalSeekControl.DOTCtrlData(CtrlIndex).ParamDescription
                ElseIf ctrl.Tag.GetType Is GetType(Optimization_Mod.GACtrlEnum) Then
                    DescText &= NumericCtrlsData.GoalSeekControl.GACtrlData(CtrlIndex).ParamDescription
                ElseIf ctrl.Tag.GetType Is GetType(Optimization_Mod.PSCtrlEnum) Then
                    DescText &= NumericCtrlsData.GoalSeekControl.PSCtrlData(CtrlIndex).ParamDescription
                End If
            ElseIf CtrlIndex = -1 Then
                DescText &= "Numerical search method."
            End If
            Me.LBL_Description.Text = DescText
        End If
    End Sub

    Private Sub TXT_RelativeObjConvergence_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles TXT_RelativeObjConvergence.MouseDown
        UpdateDescription(eventSender)
    End Sub

    ''' <summary>
    ''' Inverse of LoadGSCOptParameters. ValidateInput only marks fields, so what reaches
    ''' DOTCtrlData is whatever CDouble and CLong return for each text.
    ''' </summary>
    Private Sub TransferGSCOptParameters()

        With NumericCtrlsData.GoalSeekControl
            .DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlFDCH).ParamVal = CommonNumbers.CDouble(TXT_RelativeFiniteDifference.Text, False, False)
            .DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlFDCHM).ParamVal = CommonNumbers.CDouble(TXT_AbsoluteFiniteDifference.Text, False, False)

            .DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlDELOBJ).ParamVal = CommonNumbers.CDouble(TXT_RelativeObjConvergence.Text, False, False)
            .DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlDABOBJ).ParamVal = CommonNumbers.CDouble(TXT_AbsoluteObjConvergence.Text, False, False)

            .DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlITMAX).ParamVal = CommonNumbers.CLong(TXT_MaxIterations.Text, False)
            .DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlITRMOP).ParamVal = CommonNumbers.CLong(TXT_ConsecutiveIterations.Text, False)
            .DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlJTMAX).ParamVal = CommonNumbers.CLong(TXT_MaxSubIterations.Text, False)
            .DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlITRMST).ParamVal = CommonNumbers.CLong(TXT_ConsecutiveSubIterations.Text, False)
            ' The combo holds only -1 or 0, so IGRAD is written as one of those two values.
            .DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlIGRAD).ParamVal = CMB_GradientMethod.RENVEVIAListSelectedValue

            .DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlObjScaleValue).ParamVal = CommonNumbers.CDouble(TXT_ObjScaledValue.Text, False, False)
            .DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlDVScaleValue).ParamVal = CommonNumbers.CDouble(TXT_DVScaledValue.Text, False, False)

            ' Rebuilds the packed weighting code: 0 to normalize or 1 not to, plus 2 when weight
            ' factors are on. For example, do not normalize with weight factors stores 1 + 2 = 3,
            ' which LoadGSCOptParameters decodes back to the same two choices.
            If OPT_GoalWeighting_Normalize.Checked Then
                .DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlGoalWeighting).ParamVal = 0
            ElseIf OPT_GoalWeighting_DoNotNormalize.Checked Then
                .DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlGoalWeighting).ParamVal = 1
            End If
            If CommonControls.IsCheckBoxChecked(CHK_UseWeightFactorsOnGoals) Then
                .DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlGoalWeighting).ParamVal = _
                    .DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlGoalWeighting).ParamVal + 2
            End If

            .DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlGoalSeekMethod).ParamVal = CMB_GoalSeekingMethod.RENVEVIAListSelectedValue
            .DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlSearchMethod).ParamVal = CMB_SearchMethod.RENVEVIAListSelectedValue

            'This value is adjusted ONLY if Goal Seeking Method == Gradient Method and User has set Beta
            .DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlBetaInitial).ParamVal = -1
            ' Any combination other than method 1 with a user value keeps -1, which
            ' LoadGSCOptParameters reads back as automatic.
            If CMB_GoalSeekingMethod.RENVEVIAListSelectedValue = 1 Then
                If OPT_BetaUser.Checked Then
                    .DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlBetaInitial).ParamVal = CommonNumbers.CDouble(TXT_BetaInitial.Text, False, False)
                End If
            End If

            ' When unchecked, 0 is stored. When checked, the combo index is stored as the level,
            ' so a checked box at index 0 also stores 0 and reloads as unchecked.
            If CHK_IPRINT.CheckState = System.Windows.Forms.CheckState.Checked Then
                .DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlIPRINT).ParamVal = CMB_IPRINT.SelectedIndex
            Else
                .DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlIPRINT).ParamVal = 0
            End If

            ' The debug value is the separator value plus one: checked tab stores 3, checked comma
            ' stores 1, and unchecked stores 0. The +1 keeps comma distinct from off.
            If CHK_TextDebug.CheckState = System.Windows.Forms.CheckState.Checked Then
                .DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlOPTDEBUG).ParamVal = CMB_DebugSeparator.RENVEVIAListSelectedValue + 1
            Else
                .DOTCtrlData(Optimization_Mod.DOTCtrlEnum.DOTCtrlOPTDEBUG).ParamVal = 0
            End If

        End With

    End Sub

    ''' <summary>
    ''' The junction and pipe lists come from CommonSort.SortedObjects over the tag registry. The
    ''' group and junction-type lists are rebuilt each time from WkspGroups and those junctions.
    ''' </summary>
    Private Sub SetupSortedObjects()
        ' Used to set up the sorted arrays of Points, Pipes, Junctions, Groups, and Time Tables

        Dim I As Integer
        Dim J As Integer
        Dim K As Integer
        Dim L As Integer
        Dim IsValid As Boolean

        CommonSort.SortedObjects(objtypesEnum.objtypeJct, sortsetEnum.sortsetTagRegistry, _
            NumJctIndices, JctIndicesSorted, 0)

        CommonSort.SortedObjects(objtypesEnum.objtypePipe, sortsetEnum.sortsetTagRegistry, _
            NumPipeIndices, PipeIndicesSorted, 0)

        ' When there are no groups, the group arrays and counts keep whatever they held before.
        If WkspGroups.NumGroups > 0 Then
            'Set Up the legal Groups arrays first
            NumValidGroupMaxMinGoals = 0
            ReDim GroupsSortedValidMaxMinGoals(WkspGroups.NumGroups)
            ReDim GroupSortedMaxMinGoalTypes(WkspGroups.NumGroups)
            ' Max/Min goals skip groups with subgroups and groups holding both pipes and
            ' junctions. A pipe-only group gets type 0. A junction-only group is kept only when
            ' GetGroupType returns a value above 0, and that value becomes its type. For example,
            ' 3 pipes and 0 junctions gives type 0, while 2 pipes and 2 junctions is skipped.
            For I = 1 To WkspGroups.NumGroups
                If WkspGroups.Group(I).NumSubGroups > 0 Then Continue For
                If WkspGroups.Group(I).NumPipes > 0 And WkspGroups.Group(I).NumJcts() > 0 Then Continue For

                If WkspGroups.Group(I).NumPipes > 0 Then
                    NumValidGroupMaxMinGoals += 1
                    GroupsSortedValidMaxMinGoals(NumValidGroupMaxMinGoals) = WkspGroups.Group(I).GroupName
                    GroupSortedMaxMinGoalTypes(NumValidGroupMaxMinGoals) = 0
                ElseIf WkspGroups.Group(I).NumJcts() > 0 Then
                    J = GetGroupType(I, True)
                    If J > 0 Then
                        NumValidGroupMaxMinGoals += 1
                        GroupsSortedValidMaxMinGoals(NumValidGroupMaxMinGoals) = WkspGroups.Group(I).GroupName
                        GroupSortedMaxMinGoalTypes(NumValidGroupMaxMinGoals) = J
                    End If
                End If
            Next I
            If NumValidGroupMaxMinGoals > 1 Then CommonSort.Sort_String_Array_With_LongData(GroupsSortedValidMaxMinGoals, GroupSortedMaxMinGoalTypes, NumValidGroupMaxMinGoals)

            NumValidGroupSumGoals = 0
            ReDim GroupsSortedValidSumGoals(WkspGroups.NumGroups)
            ' Sum goals take any group without subgroups that holds at least one pipe or junction,
            ' including mixed groups. An empty group is left out of both lists.
            For I = 1 To WkspGroups.NumGroups
                If WkspGroups.Group(I).NumSubGroups > 0 Then Continue For
                If WkspGroups.Group(I).NumPipes > 0 Or WkspGroups.Group(I).NumJcts() > 0 Then
                    NumValidGroupSumGoals += 1
                    GroupsSortedValidSumGoals(NumValidGroupSumGoals) = WkspGroups.Group(I).GroupName
                End If
            Next I
            If NumValidGroupSumGoals > 1 Then CommonSort.Sort_String_Array(GroupsSortedValidSumGoals, NumValidGroupSumGoals)

        End If

        'Next set up the Junction Type Registry; there is a limit on the number of junction types
        NumJctTypesSortedValidVariables = 0
        ' Type numbers 1 to 29 are checked in turn. A type is listed when the first sorted
        ' junction of that type is found and GetGSCVarMaxIndex gives 0 or more for it. Exit For
        ' stops the scan there, so each type appears at most once.
        ReDim JctTypesSortedValidVariables(29)
        For I = 1 To 29
            If Version.IsJctTypeValidForApp(I) Then
                For J = 1 To NumJctIndices
                    K = JctIndicesSorted(J)
                    L = CommonSort.GetSortedJctType(K)
                    If Optimization_Mod.GetGSCVarMaxIndex(L) >= 0 And L = I Then
                        NumJctTypesSortedValidVariables += 1
                        JctTypesSortedValidVariables(NumJctTypesSortedValidVariables) = JunctionTypeText(I)
                        Exit For
                    End If
                Next J
            End If
        Next I
        ' The list is trimmed to the count, with slot 0 unused, and sorted by display text. With
        ' no match the array keeps 30 empty slots and the count stays 0.
        If NumJctTypesSortedValidVariables > 0 Then
            ReDim Preserve JctTypesSortedValidVariables(NumJctTypesSortedValidVariables)
            CommonSort.Sort_String_Array(JctTypesSortedValidVariables, NumJctTypesSortedValidVariables)
        End If

        ' Same scan as for variables, but the test uses GetGSCGoalMaxIndex.
        NumJctTypesSortedValidGoals = 0
        ReDim JctTypesSortedValidGoals(29)
        For I = 1 To 29
            If Version.IsJctTypeValidForApp(I) Then
                For J = 1 To NumJctIndices
                    K = JctIndicesSorted(J)
                    L = CommonSort.GetSortedJctType(K)
                    If Optimization_Mod.GetGSCGoalMaxIndex(L) >= 0 And L = I Then
                        NumJctTypesSortedValidGoals += 1
                        JctTypesSortedValidGoals(NumJctTypesSortedValidGoals) = JunctionTypeText(I)
                        Exit For
                    End If
                Next J
            End If
        Next I
        If NumJctTypesSortedValidGoals > 0 Then
            ReDim Preserve JctTypesSortedValidGoals(NumJctTypesSortedValidGoals)
            CommonSort.Sort_String_Array(JctTypesSortedValidGoals, NumJctTypesSortedValidGoals)
        End If

    End Sub

    ''' <summary>
    ''' Returns a position in JctIndicesSorted, not a junction index, or 0 when nothing matches.
    ''' Positive entries are checked through JctObj. Negative ones are checked through
    ''' JctTagRegister at the absolute value minus 1, so entry -4 reads register slot 3.
    ''' StartingIndex is updated for the next call to continue the search.
    ''' </summary>
    Private Function GetFirstJctIndexOfType(ByRef JctType As Integer, ByRef ForceExistenceInScenario As Boolean, Optional ByRef StartingIndex As Integer = 1) As Integer
        'Returns the first object in the Workspace or Registry that is of a particular
        'pipe or junction type, starting at StartingIndex and searching forward
        'If ForceExistenceInScenario = True, then the object must exist in the current
        'Scenario (Object tag index > 0); otherwise, an existing tag index (Object tag index < 0) also
        'qualifies

        Dim I As Integer
        Dim J As Integer
        Dim IndexOfClosest As Integer
        Dim TagIndex As Integer

        IndexOfClosest = 0
        For I = StartingIndex To NumJctIndices
            TagIndex = JctIndicesSorted(I)
            If TagIndex > 0 Then
                If JctObj(TagIndex).JctType = JctType Then
                    IndexOfClosest = I
                    Exit For
                End If
            ElseIf TagIndex < 0 And Not ForceExistenceInScenario Then
                J = Math.Abs(TagIndex)
                If JctTagRegister(J - 1).ObjJctType = JctType Then
                    IndexOfClosest = I
                    Exit For
                End If
            End If
        Next I
        GetFirstJctIndexOfType = IndexOfClosest
        ' Example with 5 entries: a match at position 3 returns 3 and sets StartingIndex to 4. A
        ' match at position 5 sets it to 0. No match returns 0 and sets it to 1, since 0 is less
        ' than 5.
        If IndexOfClosest < NumJctIndices Then
            StartingIndex = IndexOfClosest + 1
        Else
            StartingIndex = 0
        End If
    End Function


    ''' <summary>
    ''' Searches by exact name. A result of -1 means not found, while 0 is a valid type for a
    ''' pipe-only group, so callers must test for -1 and not 0.
    ''' </summary>
    Private Function GetGroupSortedObjTypeFromName(ByRef GroupName As String) As Integer
        'Returns the GroupSorted Objtype if it exists; returns -1 if not
        Dim I As Integer

        GetGroupSortedObjTypeFromName = -1
        For I = 1 To NumValidGroupMaxMinGoals
            If GroupsSortedValidMaxMinGoals(I) = GroupName Then
                GetGroupSortedObjTypeFromName = GroupSortedMaxMinGoalTypes(I)
                Exit For
            End If
        Next I

    End Function

    ''' <summary>
    ''' TransferData checks this gate before anything is written; a False result stops the save with
    ''' no changes.
    ''' </summary>
    Private Function DataOK() As Boolean
        Dim Msg As New System.Text.StringBuilder
        Dim DlgAnswer As DialogResult
        Dim I As Short
        Dim Flag As Boolean

        Flag = False
        DataOK = True

    End Function


    ''' <summary>
    ''' The level combo is usable only while the box is checked. Checking it while index 0 is
    ''' selected moves to index 6, so a fresh check does not store level 0.
    ''' </summary>
    Private Sub CHK_IPRINT_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_IPRINT.CheckStateChanged
        CMB_IPRINT.Enabled = (CHK_IPRINT.CheckState = System.Windows.Forms.CheckState.Checked)
        If CHK_IPRINT.CheckState = System.Windows.Forms.CheckState.Checked And CMB_IPRINT.SelectedIndex = 0 Then
            CMB_IPRINT.SelectedIndex = 6
        End If
    End Sub


    Private Sub CHK_IPRINT_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles CHK_IPRINT.MouseDown
        UpdateDescription(eventSender)

    End Sub

    ''' <summary>
    ''' Checking debug output with no separator selected picks tab, whose value is 2.
    ''' </summary>
    Private Sub CHK_TextDebug_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_TextDebug.CheckStateChanged
        CMB_DebugSeparator.Enabled = (CHK_TextDebug.CheckState = System.Windows.Forms.CheckState.Checked)
        If CHK_TextDebug.CheckState = System.Windows.Forms.CheckState.Checked And CMB_DebugSeparator.SelectedIndex = -1 Then
            CMB_DebugSeparator.SelectedIndex = Me.CMB_DebugSeparator.RENVEVIAListGetIndex(2)
        End If
    End Sub

    Private Sub CHK_TextDebug_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles CHK_TextDebug.MouseDown
        UpdateDescription(eventSender)

    End Sub

    Private Sub CMB_DebugSeparator_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_DebugSeparator.SelectedIndexChanged
        UpdateDescription(eventSender)

    End Sub

    Private Sub CMB_DebugSeparator_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_DebugSeparator.Enter
        UpdateDescription(eventSender)

    End Sub

    Private Sub CMB_IPRINT_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_IPRINT.Enter
        UpdateDescription(eventSender)
    End Sub
    ''' <summary>
    ''' Passes False to the manager's count. TransferData uses this together with the variable count
    ''' to decide whether to offer turning goal seeking on.
    ''' </summary>
    Private Function CalcNumAppliedGoals() As Integer

        Return NumericCtrlsData.GoalSeekManager.NumAppliedGoals(False)
    End Function

    Private Function CalcNumAppliedVariables() As Integer

        Return NumericCtrlsData.GoalSeekManager.NumAppliedVariables(False)
    End Function


    ''' <summary>
    ''' Records GoalSeekControl and the Apply flag of every variable and goal. Other goal and
    ''' variable data is not recorded, so RestoreData undoes only these. An array is resized only
    ''' when its count is above 0.
    ''' </summary>
    Private Sub BackupData()

        Dim I As Integer

        GSCOptimizationBack.CopyMeFrom(NumericCtrlsData.GoalSeekControl)

        If NumericCtrlsData.GoalSeekManager.NumVariables > 0 Then
            ReDim VarBack(NumericCtrlsData.GoalSeekManager.NumVariables)
            For I = 1 To NumericCtrlsData.GoalSeekManager.NumVariables
                VarBack(I) = NumericCtrlsData.GoalSeekManager.VariableObj(I).Apply
            Next I
        End If

        If NumericCtrlsData.GoalSeekManager.NumGoals > 0 Then
            ReDim GoalBack(NumericCtrlsData.GoalSeekManager.NumGoals)
            For I = 1 To NumericCtrlsData.GoalSeekManager.NumGoals
                GoalBack(I) = NumericCtrlsData.GoalSeekManager.GoalObj(I).Apply
            Next I
        End If

    End Sub

    Friend Sub RestoreData()

        Dim I As Integer

        NumericCtrlsData.GoalSeekControl.CopyMeFrom(GSCOptimizationBack)

        ' The loops run over the manager's current counts into arrays sized at backup time, so
        ' those counts must not have grown since BackupData.
        If NumericCtrlsData.GoalSeekManager.NumVariables > 0 Then
            For I = 1 To NumericCtrlsData.GoalSeekManager.NumVariables
                NumericCtrlsData.GoalSeekManager.VariableObj(I).Apply = VarBack(I)
            Next I
        End If

        If NumericCtrlsData.GoalSeekManager.NumGoals > 0 Then
            For I = 1 To NumericCtrlsData.GoalSeekManager.NumGoals
                NumericCtrlsData.GoalSeekManager.GoalObj(I).Apply = GoalBack(I)
            Next I
        End If

    End Sub

    ''' <summary>
    ''' Reads a tag from a grid cell: a trailing parenthetical is removed and the text trimmed, then
    ''' RightX and CInteger turn it into a number that JctIndexFromTag maps to an index. A Row of 0
    ''' or below returns -1 without reading the grid.
    ''' </summary>
    Private Function GetJctIndexForRow(ByRef Grid1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef Row As Integer, ByRef ColToCheck As Integer) As Integer
        'Returns the Jct Index or -1
        Dim TestTag As String
        Dim TestLong As Integer

        GetJctIndexForRow = -1
        With Grid1
            If Row > 0 Then
                TestTag = RemoveEndParentheticalString(.TextMatrix(Row, ColToCheck))
                TestTag = RemoveEndParentheticalString(.TextMatrix(Row, ColToCheck)).Trim
                TestTag = RightX(TestTag, 1)
                TestLong = CInteger(TestTag, False)
                GetJctIndexForRow = JctIndexFromTag(TestLong)
            End If
        End With

    End Function

    ''' <summary>
    ''' Works like GetJctIndexForRow, but maps the number through PipeIndexFromTag.
    ''' </summary>
    Private Function GetPipeIndexForRow(ByRef Grid1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef Row As Integer, ByRef ColToCheck As Integer) As Integer
        Dim TestTag As String
        Dim TestLong As Integer

        'Returns the Pipe Index or -1
        GetPipeIndexForRow = -1
        With Grid1
            If Row > 0 Then
                TestTag = RemoveEndParentheticalString(.TextMatrix(Row, ColToCheck))
                TestTag = RemoveEndParentheticalString(.TextMatrix(Row, ColToCheck)).Trim
                TestTag = RightX(TestTag, 1)
                TestLong = CInteger(TestTag, False)
                GetPipeIndexForRow = PipeIndexFromTag(TestLong)
            End If
        End With

    End Function

    ''' <summary>
    ''' Shows the description tied to the radio button's Tag whenever its state changes.
    ''' </summary>
    Private Sub OPT_GoalWeighting_DoNotNormalize_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_GoalWeighting_DoNotNormalize.CheckedChanged
        UpdateDescription(sender)

    End Sub

    ''' <summary>
    ''' Loads user defaults into the controls only. CheckINIFile runs first, and a UCancel of -1
    ''' aborts. GoalSeekControl is then stashed, filled by Read_INI_GSCPreferences, used to reload
    ''' the controls, and restored.
    ''' </summary>
    Private Sub BTN_UserDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_UserDefault.Click
        Dim CurrOptimizationSettings As Optimization_Mod.OptimizationInfo
        Dim UCancel As Integer
        Dim Dresult As DialogResult

        CurrOptimizationSettings.Initialize()

        If EXE_Mode Then
            On Error Resume Next
        End If

        ' The description label is hidden while the preferences are checked and read, and shown
        ' again on both exits.
        LBL_Description.Text = ""
        LBL_Description.Visible = False

        CheckINIFile(UCancel)
        If UCancel = -1 Then
            LBL_Description.Visible = True
            Exit Sub
        End If

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        CurrOptimizationSettings.CopyMeFrom(NumericCtrlsData.GoalSeekControl)

        FileIO_Mod.Read_INI_GSCPreferences(NumericCtrlsData.GoalSeekControl)
        LoadGSCOptParameters()

        LBL_Description.Text = ""
        LBL_Description.Visible = True
        NumericCtrlsData.GoalSeekControl.CopyMeFrom(CurrOptimizationSettings)

        Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' LBL_GoalWeighting is visible exactly while weight factors are used.
    ''' </summary>
    Private Sub CHK_UseWeightFactorsOnGoals_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHK_UseWeightFactorsOnGoals.CheckedChanged

        Select Case CHK_UseWeightFactorsOnGoals.Checked

            Case False
                LBL_GoalWeighting.Visible = False
            Case True
                LBL_GoalWeighting.Visible = True
        End Select

        Me.UpdateDescription(sender)
    End Sub

    ''' <summary>
    ''' Method 0 disables the beta controls and locks the text box. Method 1 enables them and
    ''' selects automatic, which raises OPT_BetaAuto_CheckedChanged and disables the text box again.
    ''' </summary>
    Private Sub CMB_GoalSeekingMethod_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_GoalSeekingMethod.SelectedIndexChanged
        With CMB_GoalSeekingMethod
            Select Case .RENVEVIAListSelectedValue

                Case 0 'Not Set
                    CommonControls.EnableTextBox(Me.TXT_BetaInitial, False, True, True)
                    LBL_BetaInitial.Enabled = False
                    OPT_BetaAuto.Enabled = False
                    OPT_BetaUser.Enabled = False

                Case 1 'Gradient Method
                    LBL_BetaInitial.Enabled = True
                    OPT_BetaAuto.Enabled = True
                    OPT_BetaUser.Enabled = True
                    OPT_BetaAuto.Checked = True
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Choosing a user beta opens the text box and resets it to "1". LoadGSCOptParameters relies on
    ''' this firing before it writes the stored value.
    ''' </summary>
    Private Sub OPT_BetaUser_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_BetaUser.CheckedChanged

        If OPT_BetaUser.Checked Then
            CommonControls.EnableTextBox(Me.TXT_BetaInitial, True, True, False)
            TXT_BetaInitial.Text = "1"
        End If

    End Sub

    ''' <summary>
    ''' Automatic beta disables the text box. Its text is kept, but TransferGSCOptParameters stores
    ''' -1.
    ''' </summary>
    Private Sub OPT_BetaAuto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_BetaAuto.CheckedChanged

        If OPT_BetaAuto.Checked Then
            CommonControls.EnableTextBox(Me.TXT_BetaInitial, False, True, True)
        End If

    End Sub

    ''' <summary>
    ''' Runs on every text change in the numeric fields, on beta option changes, and once from
    ''' LoadGSCOptParameters. Each field is only marked with an undefined icon or cleared; nothing
    ''' is blocked or saved here.
    ''' </summary>
    Private Sub ValidateInput(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXT_RelativeObjConvergence.TextChanged, TXT_RelativeFiniteDifference.TextChanged, TXT_ObjScaledValue.TextChanged, TXT_DVScaledValue.TextChanged, TXT_ConsecutiveSubIterations.TextChanged, TXT_ConsecutiveIterations.TextChanged, TXT_BetaInitial.TextChanged, TXT_AbsoluteObjConvergence.TextChanged, TXT_AbsoluteFiniteDifference.TextChanged, TXT_MaxIterations.TextChanged, TXT_MaxSubIterations.TextChanged, OPT_BetaUser.CheckedChanged, OPT_BetaAuto.CheckedChanged

        ' Finite-difference and convergence fields are checked as floats between 0 and
        ' Single.MaxValue, with True as the third ValueOK argument. The scale fields below pass
        ' False there, as do the integer iteration fields.
        If Not ValueOK(Me.TXT_RelativeFiniteDifference.Text, 0, True, Single.MaxValue, True, ValidationDataType.Float) Then
            ShowControlUndefinedIcon(TXT_RelativeFiniteDifference, System.Windows.Forms.ArrowDirection.Right, Nothing, "")
        Else
            HideControlUndefinedIcon(TXT_RelativeFiniteDifference)
        End If

        If Not ValueOK(Me.TXT_AbsoluteFiniteDifference.Text, 0, True, Single.MaxValue, True, ValidationDataType.Float) Then
            ShowControlUndefinedIcon(TXT_AbsoluteFiniteDifference, System.Windows.Forms.ArrowDirection.Right, Nothing, "")
        Else
            HideControlUndefinedIcon(TXT_AbsoluteFiniteDifference)
        End If

        If Not ValueOK(Me.TXT_RelativeObjConvergence.Text, 0, True, Single.MaxValue, True, ValidationDataType.Float) Then
            ShowControlUndefinedIcon(TXT_RelativeObjConvergence, System.Windows.Forms.ArrowDirection.Right, Nothing, "")
        Else
            HideControlUndefinedIcon(TXT_RelativeObjConvergence)
        End If

        If Not ValueOK(Me.TXT_AbsoluteObjConvergence.Text, 0, True, Single.MaxValue, True, ValidationDataType.Float) Then
            ShowControlUndefinedIcon(TXT_AbsoluteObjConvergence, System.Windows.Forms.ArrowDirection.Right, Nothing, "")
        Else
            HideControlUndefinedIcon(TXT_AbsoluteObjConvergence)
        End If

        If Not ValueOK(Me.TXT_ObjScaledValue.Text, 0, False, Single.MaxValue, True, ValidationDataType.Float) Then
            ShowControlUndefinedIcon(TXT_ObjScaledValue, System.Windows.Forms.ArrowDirection.Right, Nothing, "")
        Else
            HideControlUndefinedIcon(TXT_ObjScaledValue)
        End If

        If Not ValueOK(Me.TXT_DVScaledValue.Text, 0, False, Single.MaxValue, True, ValidationDataType.Float) Then
            ShowControlUndefinedIcon(TXT_DVScaledValue, System.Windows.Forms.ArrowDirection.Right, Nothing, "")
        Else
            HideControlUndefinedIcon(TXT_DVScaledValue)
        End If

        ' Beta is checked only when a user value is chosen. With automatic selected, its icon is
        ' cleared whatever the text.
        If OPT_BetaUser.Checked Then
            If Not ValueOK(Me.TXT_BetaInitial.Text, 0, True, Single.MaxValue, True, ValidationDataType.Float) Then
                ShowControlUndefinedIcon(TXT_BetaInitial, System.Windows.Forms.ArrowDirection.Right, Nothing, "")
            Else
                HideControlUndefinedIcon(TXT_BetaInitial)
            End If
        Else
            HideControlUndefinedIcon(TXT_BetaInitial)
        End If

        ' Iteration fields are checked as integers up to Integer.MaxValue.
        If Not ValueOK(Me.TXT_MaxIterations.Text, 0, False, Integer.MaxValue, True, ValidationDataType.Int) Then
            ShowControlUndefinedIcon(TXT_MaxIterations, System.Windows.Forms.ArrowDirection.Right, Nothing, "")
        Else
            HideControlUndefinedIcon(TXT_MaxIterations)
        End If

        If Not ValueOK(Me.TXT_MaxSubIterations.Text, 0, False, Integer.MaxValue, True, ValidationDataType.Int) Then
            ShowControlUndefinedIcon(TXT_MaxSubIterations, System.Windows.Forms.ArrowDirection.Right, Nothing, "")
        Else
            HideControlUndefinedIcon(TXT_MaxSubIterations)
        End If

        If Not ValueOK(Me.TXT_ConsecutiveIterations.Text, 0, False, Integer.MaxValue, True, ValidationDataType.Int) Then
            ShowControlUndefinedIcon(TXT_ConsecutiveIterations, System.Windows.Forms.ArrowDirection.Right, Nothing, "")
        Else
            HideControlUndefinedIcon(TXT_ConsecutiveIterations)
        End If


        If Not ValueOK(Me.TXT_ConsecutiveSubIterations.Text, 0, False, Integer.MaxValue, True, ValidationDataType.Int) Then
            ShowControlUndefinedIcon(TXT_ConsecutiveSubIterations, System.Windows.Forms.ArrowDirection.Right, Nothing, "")
        Else
            HideControlUndefinedIcon(TXT_ConsecutiveSubIterations)
        End If


    End Sub

End Class
