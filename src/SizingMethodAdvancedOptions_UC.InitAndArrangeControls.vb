' Sets up the advanced sizing-options control by enabling, disabling, hiding and relabelling
' groups of controls according to OptimizationData.Method and OptimizationData.OptimizeLevel, and
' by loading stored DOTCtrlData parameter values into the editors. On load the control collapses
' the advanced group and calls ArrangeAdvancedOptionControls, which runs ArrangeDOT, then
' ArrangeGA_PS, then ArrangeControlValuesAndTags. It then calls InitializeOptimizationData and
' finally picks the show-common or show-all option. OptimizationData is the shared state that
' every routine reads, and LoadFlag is held True across the whole sequence.
Imports DevExpress.XtraEditors
Imports SharedForms

Imports DevExpress.Spreadsheet
Imports RENVEVIAControls

Partial Class SizingMethodAdvancedOptions_UC
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Particle swarm tuning and convergence fields; their enclosing frames are enabled for method
    ''' 10 but always hidden by ArrangeGA_PS.
    ''' </summary>
    Public WithEvents TXT_PSConvConsecIter As System.Windows.Forms.TextBox
    Public WithEvents LBL_PSConvConsecIters As System.Windows.Forms.Label
    Public WithEvents LBL_PSConvMinIters As System.Windows.Forms.Label
    Public WithEvents TXT_PSConvMinIters As System.Windows.Forms.TextBox
    Public WithEvents FRM_PSParameters As System.Windows.Forms.GroupBox
    Public WithEvents TXT_PSTrustInSelf As System.Windows.Forms.TextBox
    Public WithEvents LBL_PSTrustInSelf As System.Windows.Forms.Label
    Public WithEvents TXT_PSTrustInSwarm As System.Windows.Forms.TextBox
    Public WithEvents LBL_PSTrustInSwarm As System.Windows.Forms.Label
    Public WithEvents TXT_PSInertia As System.Windows.Forms.TextBox
    Public WithEvents LBL_PSInertia As System.Windows.Forms.Label
    Public WithEvents LBL_AdvancedDescription As System.Windows.Forms.Label
    Public WithEvents LBL_NumericalInfo As System.Windows.Forms.Label

    ''' <summary>
    ''' LoadFlag is set before any control is changed and cleared only after the last one, so it
    ''' covers every value change made during setup.
    ''' </summary>
    Private Sub SizingMethodAdvancedOptionsUC_Load(sender As Object, e As EventArgs)

        LoadFlag = True
        AdvancedControlParametersGroup.Expanded = False

        ArrangeAdvancedOptionControls()
        ' Called with no argument, so the flag is None and both parameter blocks are filled.
        InitializeOptimizationData()

        If OptimizationData.ShowOnlyCommonSizingMethods Then
            OPT_ShowCommon.Checked = True
        Else
            OPT_ShowAll.Checked = True
        End If

        LoadFlag = False
    End Sub

#Region "Initialization"
    ''' <summary>
    ''' DefaultButtonFlag picks the block to run: None runs both blocks, SizingParameters runs only
    ''' the first and AdvancedParameters runs only the second.
    ''' </summary>
    Private Sub InitializeOptimizationData(Optional ByVal DefaultButtonFlag As SizingParametersDefaultButtonEnum = SizingParametersDefaultButtonEnum.None)

        'Advanced Parameters
        If DefaultButtonFlag = SizingParametersDefaultButtonEnum.None OrElse DefaultButtonFlag = SizingParametersDefaultButtonEnum.SizingParameters Then
            ''sequential unconstrained parameters
            FillComboNumbers(CMB_GANumDiscreteAboveOptimum, 1, 6, 1, "", True)
            FillComboNumbers(CMB_DiscretesAroundPenalty, 1, 6, 1, "", True)
            ' This runs after ArrangeAdvancedOptionControls in the load, so on a full load the
            ' stored DOTCtrlData(20) choice is applied again here; the default button sets Forward.
            If DefaultButtonFlag = SizingParametersDefaultButtonEnum.None AndAlso OptimizationData.DOTCtrlData(20).ParamVal = -1 Then
                OPT_GradientMethodCentral.Checked = True
            Else
                ' Any stored value other than -1, and any call from the sizing-parameters default
                ' button, lands here.
                OPT_GradientMethodForward.Checked = True
            End If

            ''optpk/debug info
            With CMB_DebugSeparator
                ' Each list entry pairs a caption with a key: Tab Separated has key 2 and Comma
                ' Separated has key 0.
                .BindStart()
                .RENVEVIAListAdd("Tab Separated", 2)
                .RENVEVIAListAdd("Comma Separated", 0)
                .BindEnd()
            End With


            ' One OPTDEBUG value holds both settings: any value above zero turns text debug on,
            ' and that value minus one is the separator key.
            If OptimizationData.DOTCtrlData(DOTCtrlEnum.DOTCtrlOPTDEBUG).ParamVal > 0 Then
                CHK_TextDebug.Checked = True

                CMB_DebugSeparator.Enabled = True
                ' Worked example: a stored value that NearLong turns into 3 looks up key 2 and
                ' selects Tab Separated, while 1 looks up key 0 and selects Comma Separated.
                CMB_DebugSeparator.SelectedIndex = CMB_DebugSeparator.RENVEVIAListGetIndex(NearLong(OptimizationData.DOTCtrlData(DOTCtrlEnum.DOTCtrlOPTDEBUG).ParamVal, True) - 1)
            Else
                CHK_TextDebug.Checked = False
                CMB_DebugSeparator.Enabled = False
            End If
            ' Both controls carry the same DOTCtrlEnum entry in Tag, and it is set whether or not
            ' debug is checked.
            CHK_TextDebug.Tag = DOTCtrlEnum.DOTCtrlOPTDEBUG
            CMB_DebugSeparator.Tag = DOTCtrlEnum.DOTCtrlOPTDEBUG
        End If

        If DefaultButtonFlag = SizingParametersDefaultButtonEnum.None OrElse DefaultButtonFlag = SizingParametersDefaultButtonEnum.AdvancedParameters Then
            ' Unlike the debug separator, the print level is used directly as a list position with
            ' no offset.
            FillComboNumbers(CMB_IPRINT, 0, 7, 1, "Level", True)

            Select Case OptimizationData.Method
                ' Methods 5 to 9 only disable the print controls and leave their Checked state and
                ' Tag untouched. Method 10 falls to Case Else and is handled like the other
                ' methods.
                Case 5 To 9
                    CHK_IPRINT.Enabled = False
                    CMB_IPRINT.Enabled = False
                Case Else
                    If OptimizationData.DOTCtrlData(DOTCtrlEnum.DOTCtrlIPRINT).ParamVal > 0 Then
                        CHK_IPRINT.Checked = True
                        ' Worked example: a stored IPRINT value of 3 selects the fourth entry of
                        ' the list built above.
                        CMB_IPRINT.SelectedIndex = NearLong(OptimizationData.DOTCtrlData(DOTCtrlEnum.DOTCtrlIPRINT).ParamVal, True)
                        CHK_IPRINT.Enabled = True
                        CMB_IPRINT.Enabled = True
                    Else
                        ' In this branch the checkbox keeps its current Enabled state and only the
                        ' combo is disabled.
                        CHK_IPRINT.Checked = False
                        CMB_IPRINT.Enabled = False
                    End If

                    CHK_IPRINT.Tag = DOTCtrlEnum.DOTCtrlIPRINT
                    CMB_IPRINT.Tag = DOTCtrlEnum.DOTCtrlIPRINT
            End Select
        End If
    End Sub
#End Region

    ''' <summary>
    ''' A stored DOTCtrlData(20) of -1 selects Central and 0 selects Forward; any other value leaves
    ''' both radio buttons as they were. ArrangeDOT must run before ArrangeGA_PS, because
    ''' ArrangeGA_PS overrides several frames that ArrangeDOT sets for method 9.
    ''' </summary>
    Friend Sub ArrangeAdvancedOptionControls()
        If OptimizationData.DOTCtrlData(20).ParamVal = -1 Then
            OPT_GradientMethodCentral.Checked = True
        ElseIf OptimizationData.DOTCtrlData(20).ParamVal = 0 Then
            OPT_GradientMethodForward.Checked = True
        End If

        ArrangeDOT()
        ArrangeGA_PS()
        ArrangeControlValuesAndTags()
    End Sub

    ''' <summary>
    ''' Works in two passes. The first pass sets the sequential unconstrained frame from
    ''' OptimizeLevel and Method. The second pass sets the gradient, iteration, penalty, constraint
    ''' and scaling frames from Method alone, and its penalty settings overwrite those from the
    ''' first pass.
    ''' </summary>
    Private Sub ArrangeDOT()
        ' At optimize level 4 only method 4 enables the sequential unconstrained frame, with
        ' continuous penalties on and discrete penalties off.
        If OptimizationData.OptimizeLevel = 4 Then
            If OptimizationData.Method = 4 Then
                FRM_SequentialUnconstrainedParameters.Enabled = True
                LBL_MaxBranchAndBoundDesignVars.Enabled = False
                TXT_MaxBranchAndBoundDesignVars.Enabled = False
                LBL_DiscretesAroundPenalty.Enabled = False
                CMB_DiscretesAroundPenalty.Enabled = False
                FRM_SUContinuousPenalties.Enabled = True
                FRM_SUDiscretePenalties.Enabled = False
            Else
                FRM_SequentialUnconstrainedParameters.Enabled = False
            End If
        Else
            Select Case OptimizationData.Method
                Case 1 To 3
                    FRM_SequentialUnconstrainedParameters.Enabled = True
                    LBL_MaxBranchAndBoundDesignVars.Enabled = True
                    TXT_MaxBranchAndBoundDesignVars.Enabled = True
                    LBL_DiscretesAroundPenalty.Enabled = False
                    CMB_DiscretesAroundPenalty.Enabled = False
                    FRM_SUContinuousPenalties.Enabled = False
                    FRM_SUDiscretePenalties.Enabled = False
                Case 4
                    FRM_SequentialUnconstrainedParameters.Enabled = True
                    LBL_MaxBranchAndBoundDesignVars.Enabled = False
                    TXT_MaxBranchAndBoundDesignVars.Enabled = False
                    LBL_DiscretesAroundPenalty.Enabled = True
                    CMB_DiscretesAroundPenalty.Enabled = True
                    FRM_SUContinuousPenalties.Enabled = True
                    FRM_SUDiscretePenalties.Enabled = True
                Case Else
                    ' Method 9 is disabled here, but ArrangeGA_PS enables it again later.
                    FRM_SequentialUnconstrainedParameters.Enabled = False
            End Select
        End If

        ' Methods 5 and 10 skip gradient, convergence and iteration settings. Of the constraint
        ' controls only the violated tolerance stays enabled for them.
        If Not (OptimizationData.Method = 5 Or OptimizationData.Method = 10) Then
            FRM_GradientCalculation.Enabled = True
            FRM_SizingLevelConvergence.Enabled = True

            ' Methods 1 and 6 have the iterations frame disabled.
            If OptimizationData.Method = 1 Or OptimizationData.Method = 6 Then
                FRM_Iterations.Enabled = False
            Else
                FRM_Iterations.Enabled = True
            End If

            ' Method 9 at any level other than 4 gets discrete penalties enabled here, but
            ' ArrangeGA_PS then disables them. Worked example: method 9 therefore ends with
            ' continuous penalties on and discrete penalties off whatever the level.
            If OptimizationData.Method = 4 Or OptimizationData.Method = 9 Then
                If OptimizationData.OptimizeLevel = 4 Then
                    LBL_DiscretesAroundPenalty.Enabled = False
                    CMB_DiscretesAroundPenalty.Enabled = False
                    FRM_SUContinuousPenalties.Enabled = True
                    FRM_SUDiscretePenalties.Enabled = False
                Else
                    LBL_DiscretesAroundPenalty.Enabled = True
                    CMB_DiscretesAroundPenalty.Enabled = True
                    FRM_SUContinuousPenalties.Enabled = True
                    FRM_SUDiscretePenalties.Enabled = True
                End If
            Else
                LBL_DiscretesAroundPenalty.Enabled = False
                CMB_DiscretesAroundPenalty.Enabled = False
                FRM_SUContinuousPenalties.Enabled = False
                FRM_SUDiscretePenalties.Enabled = False
            End If

            FRM_Constraints.Enabled = True
            LBL_ViolatedConstraintTol.Enabled = True
            TXT_ViolatedConstraintTol.Enabled = True
            LBL_ActiveConstraintTol.Enabled = True
            TXT_ActiveConstraintTol.Enabled = True
            FRM_Scaling.Enabled = True
        Else
            FRM_GradientCalculation.Enabled = False
            FRM_SizingLevelConvergence.Enabled = False
            FRM_Iterations.Enabled = False
            FRM_Constraints.Enabled = True
            LBL_ViolatedConstraintTol.Enabled = True
            TXT_ViolatedConstraintTol.Enabled = True
            LBL_ActiveConstraintTol.Enabled = False
            TXT_ActiveConstraintTol.Enabled = False

            ' Method 5 keeps scaling enabled, while method 10 disables it.
            If OptimizationData.Method <> 10 Then
                FRM_Scaling.Enabled = True
            Else
                FRM_Scaling.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Methods 5 to 10 share the population and seed controls. Method 10 relabels them for particle
    ''' swarm and switches from the GA frames to the PS frames, and every other method disables them
    ''' all.
    ''' </summary>
    Private Sub ArrangeGA_PS()
        Select Case OptimizationData.Method
            Case 5 To 10
                FRM_Population.Enabled = True
                LBL_GARandomNumberSeed.Enabled = True
                TXT_GARandomNumberSeed.Enabled = True

                ' Of methods 5 to 10, only method 5 has the discrete-above-optimum choice
                ' disabled.
                If OptimizationData.Method <> 5 Then
                    LBL_GANumDiscreteAboveOptimum.Enabled = True
                    CMB_GANumDiscreteAboveOptimum.Enabled = True
                Else
                    LBL_GANumDiscreteAboveOptimum.Enabled = False
                    CMB_GANumDiscreteAboveOptimum.Enabled = False
                End If

                If OptimizationData.Method = 9 Then
                    FRM_SequentialUnconstrainedParameters.Enabled = True
                    LBL_MaxBranchAndBoundDesignVars.Enabled = False
                    TXT_MaxBranchAndBoundDesignVars.Enabled = False
                    LBL_DiscretesAroundPenalty.Enabled = False
                    CMB_DiscretesAroundPenalty.Enabled = False
                    FRM_SUContinuousPenalties.Enabled = True
                    FRM_SUDiscretePenalties.Enabled = False
                End If

                If OptimizationData.Method <> 10 Then
                    ' When PanelLockStatus(5) is set, three spaces are prefixed to the caption.
                    FRM_Population.Text = If(OptimizationData.PanelLockStatus(5), "   ", "") & "Genetic Algorithm Population Size"
                    LBL_GARandomNumberSeed.Text = "Genetic Algorithm Seed Value:"
                    FRM_GAControl.Enabled = True
                    FRM_GAConvergence.Enabled = True
                    FRM_PSConvergence.Enabled = False
                    FRM_PSParameters.Enabled = False
                Else
                    FRM_Population.Text = If(OptimizationData.PanelLockStatus(5), "   ", "") & "Particle Swarm Population Size"
                    LBL_GARandomNumberSeed.Text = "Particle Swarm Seed Value:"
                    FRM_GAControl.Enabled = False
                    FRM_GAConvergence.Enabled = False
                    FRM_PSConvergence.Enabled = True
                    FRM_PSParameters.Enabled = True
                End If
            Case Else
                FRM_Population.Enabled = False
                FRM_GAControl.Enabled = False
                LBL_GANumDiscreteAboveOptimum.Enabled = False
                CMB_GANumDiscreteAboveOptimum.Enabled = False
                FRM_GAConvergence.Enabled = False
                FRM_PSConvergence.Enabled = False
                LBL_GARandomNumberSeed.Enabled = False
                TXT_GARandomNumberSeed.Enabled = False
                FRM_PSParameters.Enabled = False
        End Select

        ' The PS frames are hidden for every method after their Enabled state is set, so for
        ' method 10 they end up enabled but not visible.
        FRM_PSConvergence.Visible = False
        FRM_PSParameters.Visible = False

        ' For methods 5 to 10 this hides scaling regardless of the Enabled state ArrangeDOT gave
        ' it.
        Select Case OptimizationData.Method
            Case 5 To 10
                FRM_Scaling.Visible = False
            Case Else
                FRM_Scaling.Visible = True
        End Select

        ' The crossover and mutation distribution inputs are hidden for every method.
        LBL_GACrossoverDistribution.Visible = False
        TXT_GACrossoverDistribution.Visible = False
        LBL_GAMutationDistribution.Visible = False
        TXT_GAMutationDistribution.Visible = False
    End Sub

End Class
