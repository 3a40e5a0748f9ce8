' Runs a fixed set of model-health checks against the current solver settings, pipes and junctions
' and, where available, the transient output file, then shows the outcomes in a DevExpress tree of
' groups, results and attached objects. Once the form is shown, a BackgroundWorker calls RunTests,
' which passes each check's Boolean through Run_Diagnostic into DiagnosticGridList, keyed by a
' top-level source group. The same worker then builds the tree, sending every node append to the
' UI thread with Invoke. SetUpTreeView calls BeginInit and FormatTreeView, run on completion,
' calls the matching EndInit, so the two must stay paired and in that order. OpenTransFile opens
' the output file on first need during the checks, and it is closed once at the end of RunTests.
' Option Compare Text makes every string equality test in the file case-insensitive, including the
' comparisons with "None" and with the impact labels.
Option Compare Text
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.ViewInfo
Imports DevExpress.Utils
Imports System.ComponentModel
''' <summary>
''' The form keeps the results of one showing. DiagnosticGridList is filled during the background
''' run and nothing in this class clears it. The worker field is only assigned in the Shown handler,
''' so code that runs before Shown must not use it.
''' </summary>
Public Class ModelDiagnostics_Form

    ''' <summary>
    ''' Only the designer setup runs here; the model check waits for Load and the diagnostic work
    ''' waits for Shown.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Severity attached to each check. Declared order gives NA = 0, None = 1, Unknown = 2, then
    ''' Low through Severe = 3 to 6. Run_Diagnostic uses None for checks that did not trigger and
    ''' Unknown for checks that need output when no output file is open. GetImpactTextFromEnum turns
    ''' each value into the label the tree shows, and NodeCellStyle matches that same label to pick
    ''' a colour.
    ''' </summary>
    Friend Enum ImpactEnum
        NA
        None
        Unknown
        Low
        Medium
        High
        Severe
    End Enum
    ''' <summary>
    ''' Top-level groups of the results tree. Get_ParentNode maps each DiagnosticSourceEnum member
    ''' to one of these. Results are stored in DiagnosticGridList under that key, and
    ''' GetMainSourceTextFromEnum supplies the group row's caption. The AS_ members match the
    ''' DiagnosticSourceEnum members that start with the same prefix.
    ''' </summary>
    Friend Enum MainSourceNodesEnum
        'Automatic Sizing
        AS_Modules
        AS_SimulationMode
        AS_FluidProperties
        AS_PipeSectioning
        AS_TransientControl
        AS_PulsationSetup
        AS_GoalSeekandControl
        AS_Forces
        AS_SteadySolutionControl
        AS_EnvironmentalProperties
        AS_CostSettings
        AS_AutomaticSizing
        AS_Miscellaneous
        UserOptions
        Pipes
        Junctions
        Output 'Note: Pipe and Jct Output specifics will be second level nodes
    End Enum
    ''' <summary>
    ''' Second-level source of a single check, shown in the first column of its row. The prefix of
    ''' each name picks its parent group in Get_ParentNode. A new member must also be added to that
    ''' Select Case and to GetDiagnosticSourceTextFromEnum; otherwise it reaches Case Else, which
    ''' returns AS_Modules (the zero value) as the parent and Nothing as the caption.
    ''' </summary>
    Friend Enum DiagnosticSourceEnum
        'Automatic Sizing
        AS_Modules_Modules
        AS_SimulationMode_SimulationMode
        AS_FluidProperties_Fluid
        AS_FluidProperties_ViscosityModel
        AS_FluidProperties_HeatTransferVariableFluids
        AS_FluidProperties_MultipleFluids
        AS_FluidProperties_LaminarandNonNewtonianCorr
        AS_FluidProperties_SlurryModel
        AS_FluidProperties_CarrierFluid
        AS_FluidProperties_SolidsDefinition
        AS_FluidProperties_SlurryDefinition
        AS_PipeSectioning_PipeSectioning
        AS_PipeSectioning_OutputPipeStations
        AS_PipeSectioning_OutputJunctions
        AS_TransientControl_SimulationDuration
        AS_TransientControl_Cavitation
        AS_TransientControl_TransientFriction
        AS_PulsationSetup_PulseSetup
        AS_PulsationSetup_PDPumpSettings
        AS_GoalSeekandControl_Goals
        AS_GoalSeekandControl_Variables
        AS_GoalSeekandControl_NumericalControls
        AS_Forces_Forces
        AS_SteadySolutionControl_SolutionMethod
        AS_SteadySolutionControl_Tolerance
        AS_SteadySolutionControl_Iterations
        AS_SteadySolutionControl_PressureTemperatureLimits
        AS_SteadySolutionControl_MOCSteady
        AS_EnvironmentalProperties_EnvProperties
        AS_CostSettings_CostSettings
        AS_AutomaticSizing_SizingSummary
        AS_Miscellaneous_NFPA
        AS_Miscellaneous_JunctionLossModel
        AS_Miscellaneous_ArtificalTransientDetection
        AS_Miscellaneous_Threading
        AS_Miscellaneous_HeatTransferSectioning
        AS_Miscellaneous_AdvancedParameters
        AS_Miscellaneous_TransAdvParameters

        'User Options
        UserOptions_General
        UserOptions_Units
        UserOptions_Workspace
        UserOptions_Parameters
        UserOptions_Files

        'Pipes
        Pipes_Model
        Pipes_Fittings
        Pipes_HeatTransfer
        Pipes_FluidProperties
        Pipes_Optional

        'Junctions(General)
        Junctions_General

        'Junctions(By Element)
        Junctions_AirValve
        Junctions_AreaChange
        Junctions_AssignedFlow
        Junctions_AssignedPressure
        Junctions_Bend
        Junctions_Branch
        Junctions_CheckValve
        Junctions_ControlValve
        Junctions_DeadEnd
        Junctions_GasAccumulator
        Junctions_GeneralComponent
        Junctions_HeatExchanger
        Junctions_JetPump
        Junctions_LiquidAccumulator
        Junctions_Orifice
        Junctions_Pump
        Junctions_ReliefValve
        Junctions_Screen
        Junctions_Separator
        Junctions_Spray
        Junctions_SurgeTank
        Junctions_Tank
        Junctions_TeeWye
        Junctions_ThreeWayValve
        Junctions_Turbine
        Junctions_Valve
        Junctions_Venturi
        Junctions_VolumeBalance
        Junctions_Weir

        'Output(Steady vs. Transient)
        Output_Steady
        Output_Transient
    End Enum
    ''' <summary>
    ''' Collects every result Run_Diagnostic produces, keyed by MainSourceNodesEnum group.
    ''' LoadDataIntoTreeView later walks it as pairs of group and list of DiagnosticInfo, and asks
    ''' it for each group's highest impact to label the group row.
    ''' </summary>
    Friend DiagnosticGridList As New SourceList

    ''' <summary>
    ''' Declared WithEvents so that the Handles clauses on the DoWork and RunWorkerCompleted
    ''' handlers attach to whatever instance is assigned. It stays Nothing until the Shown handler
    ''' assigns it, which is why FormClosing tests for Nothing.
    ''' </summary>
    Dim WithEvents RunTestsBackgroundWorker As BackgroundWorker

    ''' <summary>
    ''' OpenTransFile sets this to True whenever it opens the transient output file, and
    ''' CloseTransFile only closes the file while it is True; the initial value is also True.
    ''' </summary>
    Private Property OutFileWasClosed As Boolean = True
    ''' <summary>
    ''' Maps a check's second-level source to its top-level tree group by the shared name prefix.
    ''' For example, AS_FluidProperties_SlurryModel maps to AS_FluidProperties and Junctions_Weir
    ''' maps to Junctions. Every DiagnosticSourceEnum member is listed. A value outside them reaches
    ''' an empty Case Else, so the function returns the enum default, AS_Modules.
    ''' </summary>
    Private Function Get_ParentNode(ByVal DiagEnum As DiagnosticSourceEnum) As MainSourceNodesEnum

        Select Case DiagEnum
            Case DiagnosticSourceEnum.AS_Modules_Modules
                Return MainSourceNodesEnum.AS_Modules
            Case DiagnosticSourceEnum.AS_SimulationMode_SimulationMode
                Return MainSourceNodesEnum.AS_SimulationMode
            Case DiagnosticSourceEnum.AS_FluidProperties_Fluid,
                 DiagnosticSourceEnum.AS_FluidProperties_ViscosityModel,
                 DiagnosticSourceEnum.AS_FluidProperties_HeatTransferVariableFluids,
                 DiagnosticSourceEnum.AS_FluidProperties_MultipleFluids,
                 DiagnosticSourceEnum.AS_FluidProperties_LaminarandNonNewtonianCorr,
                 DiagnosticSourceEnum.AS_FluidProperties_SlurryModel,
                 DiagnosticSourceEnum.AS_FluidProperties_CarrierFluid,
                 DiagnosticSourceEnum.AS_FluidProperties_SolidsDefinition,
                 DiagnosticSourceEnum.AS_FluidProperties_SlurryDefinition
                Return MainSourceNodesEnum.AS_FluidProperties
            Case DiagnosticSourceEnum.AS_PipeSectioning_PipeSectioning,
                 DiagnosticSourceEnum.AS_PipeSectioning_OutputPipeStations,
                 DiagnosticSourceEnum.AS_PipeSectioning_OutputJunctions
                Return MainSourceNodesEnum.AS_PipeSectioning
            Case DiagnosticSourceEnum.AS_TransientControl_SimulationDuration,
                 DiagnosticSourceEnum.AS_TransientControl_Cavitation,
                 DiagnosticSourceEnum.AS_TransientControl_TransientFriction
                Return MainSourceNodesEnum.AS_TransientControl
            Case DiagnosticSourceEnum.AS_PulsationSetup_PulseSetup,
                 DiagnosticSourceEnum.AS_PulsationSetup_PDPumpSettings
                Return MainSourceNodesEnum.AS_PulsationSetup
            Case DiagnosticSourceEnum.AS_GoalSeekandControl_Goals,
                 DiagnosticSourceEnum.AS_GoalSeekandControl_Variables,
                 DiagnosticSourceEnum.AS_GoalSeekandControl_NumericalControls
                Return MainSourceNodesEnum.AS_GoalSeekandControl
            Case DiagnosticSourceEnum.AS_Forces_Forces
                Return MainSourceNodesEnum.AS_Forces
            Case DiagnosticSourceEnum.AS_SteadySolutionControl_SolutionMethod,
                 DiagnosticSourceEnum.AS_SteadySolutionControl_Tolerance,
                 DiagnosticSourceEnum.AS_SteadySolutionControl_Iterations,
                 DiagnosticSourceEnum.AS_SteadySolutionControl_PressureTemperatureLimits,
                 DiagnosticSourceEnum.AS_SteadySolutionControl_MOCSteady
                Return MainSourceNodesEnum.AS_SteadySolutionControl
            Case DiagnosticSourceEnum.AS_EnvironmentalProperties_EnvProperties
                Return MainSourceNodesEnum.AS_EnvironmentalProperties
            Case DiagnosticSourceEnum.AS_CostSettings_CostSettings
                Return MainSourceNodesEnum.AS_CostSettings
            Case DiagnosticSourceEnum.AS_AutomaticSizing_SizingSummary
                Return MainSourceNodesEnum.AS_AutomaticSizing
            Case DiagnosticSourceEnum.AS_Miscellaneous_NFPA,
                 DiagnosticSourceEnum.AS_Miscellaneous_JunctionLossModel,
                 DiagnosticSourceEnum.AS_Miscellaneous_ArtificalTransientDetection,
                 DiagnosticSourceEnum.AS_Miscellaneous_Threading,
                 DiagnosticSourceEnum.AS_Miscellaneous_HeatTransferSectioning,
                 DiagnosticSourceEnum.AS_Miscellaneous_AdvancedParameters,
                 DiagnosticSourceEnum.AS_Miscellaneous_TransAdvParameters
                Return MainSourceNodesEnum.AS_Miscellaneous
            Case DiagnosticSourceEnum.UserOptions_General,
                 DiagnosticSourceEnum.UserOptions_Units,
                 DiagnosticSourceEnum.UserOptions_Workspace,
                 DiagnosticSourceEnum.UserOptions_Parameters,
                 DiagnosticSourceEnum.UserOptions_Files
                Return MainSourceNodesEnum.UserOptions
            Case DiagnosticSourceEnum.Pipes_Model,
                 DiagnosticSourceEnum.Pipes_Fittings,
                 DiagnosticSourceEnum.Pipes_HeatTransfer,
                 DiagnosticSourceEnum.Pipes_FluidProperties,
                 DiagnosticSourceEnum.Pipes_Optional
                Return MainSourceNodesEnum.Pipes
            Case DiagnosticSourceEnum.Junctions_General,
                 DiagnosticSourceEnum.Junctions_AirValve,
                 DiagnosticSourceEnum.Junctions_AreaChange,
                 DiagnosticSourceEnum.Junctions_AssignedFlow,
                 DiagnosticSourceEnum.Junctions_AssignedPressure,
                 DiagnosticSourceEnum.Junctions_Bend,
                 DiagnosticSourceEnum.Junctions_Branch,
                 DiagnosticSourceEnum.Junctions_CheckValve,
                 DiagnosticSourceEnum.Junctions_ControlValve,
                 DiagnosticSourceEnum.Junctions_DeadEnd,
                 DiagnosticSourceEnum.Junctions_GasAccumulator,
                 DiagnosticSourceEnum.Junctions_GeneralComponent,
                 DiagnosticSourceEnum.Junctions_HeatExchanger,
                 DiagnosticSourceEnum.Junctions_JetPump,
                 DiagnosticSourceEnum.Junctions_LiquidAccumulator,
                 DiagnosticSourceEnum.Junctions_Orifice,
                 DiagnosticSourceEnum.Junctions_Pump,
                 DiagnosticSourceEnum.Junctions_ReliefValve,
                 DiagnosticSourceEnum.Junctions_Screen,
                 DiagnosticSourceEnum.Junctions_Separator,
                 DiagnosticSourceEnum.Junctions_Spray,
                 DiagnosticSourceEnum.Junctions_SurgeTank,
                 DiagnosticSourceEnum.Junctions_Tank,
                 DiagnosticSourceEnum.Junctions_TeeWye,
                 DiagnosticSourceEnum.Junctions_ThreeWayValve,
                 DiagnosticSourceEnum.Junctions_Turbine,
                 DiagnosticSourceEnum.Junctions_Valve,
                 DiagnosticSourceEnum.Junctions_Venturi,
                 DiagnosticSourceEnum.Junctions_VolumeBalance,
                 DiagnosticSourceEnum.Junctions_Weir
                Return MainSourceNodesEnum.Junctions
            Case DiagnosticSourceEnum.Output_Steady,
                 DiagnosticSourceEnum.Output_Transient
                Return MainSourceNodesEnum.Output
            Case Else

        End Select

    End Function
    ''' <summary>
    ''' The form stays hidden while Load decides whether to go on. If CheckAllDefined reports the
    ''' model as not fully defined, the user is told and the form disposes itself. Otherwise the
    ''' shared font, style and control-box settings are applied before the form appears.
    ''' </summary>
    Private Sub ModelDiagnostics_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Visible = False
        Dim message As String
        If CheckAllDefined() = True Then
            SetFonts(Me)
            SetFormStyles(Me)
            AddOrRemoveControlBox(Me, True)
        Else
            message = "The model must be defined before running Model Diagnostics."
            ShowMessage(message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            Me.Dispose(True)
        End If
    End Sub
    ''' <summary>
    ''' Starts the diagnostics only once the form is on screen, so the progress panel is visible
    ''' while RunTests works. Each Shown creates a new worker with cancellation enabled so
    ''' FormClosing can stop it. RunWorkerAsync returns at once, and the DoWork and
    ''' RunWorkerCompleted handlers do the rest.
    ''' </summary>
    Private Sub ModelDiagnostics_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        RunTestsBackgroundWorker = New BackgroundWorker
        RunTestsBackgroundWorker.WorkerSupportsCancellation = True
        ProgressPanel1.Show()
        RunTestsBackgroundWorker.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread. RunTests fills DiagnosticGridList completely before any column
    ''' or row is created, so the tree never shows a partial set of checks while tests are still
    ''' running. Controls must not be touched directly on this thread, which is why each UI step
    ''' goes through Me.Invoke.
    ''' </summary>
    Private Sub RunTestsBackgroundWorker_RunWorkerAsync() Handles RunTestsBackgroundWorker.DoWork
        RunTests()
        ' InvokeRequired is True on the worker thread, so this branch is the one that normally
        ' runs. Each Invoke blocks until the UI thread has run the lambda, so the columns exist
        ' before LoadDataIntoTreeView starts appending rows.
        If Me.InvokeRequired Then
            Me.Invoke(Sub()
                          ProgressPanel1.Description = "Loading Test Data..."
                      End Sub)
            Me.Invoke(Sub() 'SetUpTreeView() in original thread
                          SetUpTreeView()
                      End Sub)

        Else 'Should not get here, but left in case either branch is dropped.

            ProgressPanel1.Description = "Loading Test Results..."
            SetUpTreeView()
        End If

        ' LoadDataIntoTreeView stays on the worker thread and sends each node append through
        ' Invoke, so the UI thread only handles the individual appends rather than the whole loop.
        LoadDataIntoTreeView()
    End Sub

    ''' <summary>
    ''' RunWorkerCompleted is raised on the thread that started the worker, here the UI thread, so
    ''' the tree can be formatted directly. FormatTreeView must come after LoadDataIntoTreeView
    ''' because it ends the BeginInit from SetUpTreeView and sizes the columns to the loaded rows.
    ''' This handler also runs when the worker stopped early through cancellation.
    ''' </summary>
    Private Sub RunTestsBackgroundWorkder_RunWorkerCompleted() Handles RunTestsBackgroundWorker.RunWorkerCompleted

        FormatTreeView()
        ProgressPanel1.Hide()

    End Sub
    ''' <summary>
    ''' Returns whether the transient output file is open, opening it first when output exists and
    ''' the file is not already open. Callers therefore use it both to open the file and as a test
    ''' for output being available. When IsThereOutput is 0, nothing is opened and the result is
    ''' whatever FileIsOpen already reports. Later calls skip OpenFile while the file stays open,
    ''' which the per-pipe and per-junction output checks rely on.
    ''' </summary>
    Private Function OpenTransFile() As Boolean
        If ComponentData.OutputData.IsThereOutput <> 0 AndAlso TransOutFile.FileIsOpen = False Then
            TransOutFile.OpenFile()
            OutFileWasClosed = True
        End If
        Return TransOutFile.FileIsOpen

    End Function
    ''' <summary>
    ''' Called once at the end of RunTests, so the file stays open across all the per-object output
    ''' checks instead of being reopened for each pipe or junction.
    ''' </summary>
    Private Sub CloseTransFile()
        If (TransOutFile.FileIsOpen AndAlso OutFileWasClosed = True) Then TransOutFile.CloseFile()
    End Sub
    ''' <summary>
    ''' Records one check as a DiagnosticInfo row under its parent group, provided the running
    ''' application's number is in ValidAppNums. The caller evaluates DiagnosticTestResult before
    ''' this runs, so the DIAG_ function executes even when the row is then discarded. A row is
    ''' added whether or not the check triggered: a triggered check carries its impact and object
    ''' name, and an untriggered one carries result False, impact None and no object name. Both keep
    ''' DiagnosticDetails. Any exception is caught and ignored, so a failing step leaves no row for
    ''' that check.
    ''' </summary>
    Private Sub Run_Diagnostic(ByVal ValidAppNums As Integer(),
                               ByRef DiagnosticTestResult As Boolean,
                               ByVal SecondNode As DiagnosticSourceEnum,
                               ByVal DiagnosticName As String,
                               ByVal DiagnosticDetails As String,
                               ByVal DiagnosticImpact As ImpactEnum,
                               ByVal OutputRequired As Boolean,
                               Optional ByVal ObjNameNumber As String = "")

        ' Checked first, so that once FormClosing has requested cancellation no further rows are
        ' added.
        If RunTestsBackgroundWorker.CancellationPending Then Exit Sub

        Try
            ' The number GetAppNumber returns is looked up in the list the caller passed. Checks
            ' whose list does not contain it are skipped and add no row, which is how the same
            ' test can appear with different impacts or texts in different applications.
            If ValidAppNums.Contains(GetAppNumber("")) Then
                'Gets cleared before each new diagnostic test to reset values.
                Dim TestResult As Boolean
                Dim ImpactOfTest As ImpactEnum
                Dim TestDetails As String
                Dim ObjectNameAndNumber As String


                ' Clearing the locals sets up the untriggered case: False, None, an empty details
                ' string and an empty object name. Only the triggered branch below overrides
                ' these.
                ResetTestResults(TestResult, ImpactOfTest, TestDetails, ObjectNameAndNumber)
                'Sets diagnostic details information - always sent regardless of test result.
                TestDetails = DiagnosticDetails
                'Depending on test result, sets result and impact of test and concatenates object name if passed.
                If DiagnosticTestResult = True Then
                    TestResult = DiagnosticTestResult
                    ImpactOfTest = DiagnosticImpact
                    ObjectNameAndNumber = ObjNameNumber
                End If


                'Opens output file and flags the test when its required output is not available.
                If OutputRequired And Not OpenTransFile() Then
                    ImpactOfTest = ImpactEnum.Unknown
                    TestDetails = "[No output to test.] " & TestDetails
                End If

                ' Get_ParentNode supplies the group key, so the row lands under the group whose
                ' name prefix matches SecondNode.
                DiagnosticGridList.Add(Get_ParentNode(SecondNode), New DiagnosticInfo(SecondNode, DiagnosticName, TestResult, ImpactOfTest, TestDetails, ObjectNameAndNumber))

            End If
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Runs every check in a fixed order: model-wide settings first, then each pipe, then each
    ''' junction. Checks that compare against defaults receive freshly loaded default structures, so
    ''' a True result means the live SolutionData, TransientControl or SystemData differs from those
    ''' defaults. Per-object checks repeat for every index from 1 to MaxPipeIndex or MaxJctIndex.
    ''' Each iteration adds one row per applicable check, whether or not it triggered.
    ''' </summary>
    Private Sub RunTests()

        'Set up variables for diagnostic tests
        Dim SolutionDataDefaults As ComponentData.SolutionInfo
        ' LoadSolutionCtrlPrefDefaults fills the structure passed ByRef, and that one instance is
        ' reused by every SolutionInfo comparison below.
        ComponentData.LoadSolutionCtrlPrefDefaults(SolutionDataDefaults)

        Dim TransientControlDefaults As ComponentData.TransientControlStyle
        ComponentData.LoadTransientControlDefaults(TransientControlDefaults)

        Dim SystemDataDefaults As ComponentData.SystemProperties 'NOTE: this is because data in a structure cannot be initialized in declaration (aka "SystemData = New SystemProperties" is not allowed)
        ComponentData.LoadSysDataDefaults(SystemDataDefaults)


        'Automatic Sizing
        'Modules
        'No Diagnostic Tests exist for this node.

        'Simulation Mode
        'No Diagnostic Tests exist for this node.


        'Fluid Properties
        Run_Diagnostic({AppNumEnum.Automatic_Sizing, AppNumEnum.Model_Definition}, DIAG_Gen_FluidUnusualProperties, DiagnosticSourceEnum.AS_FluidProperties_Fluid, "Fluid with unusual property values?", "A fluid property is outside the typical range. (Density 30 - 100 lbm/ft3)  (Viscosity 0.5 - 250 lbm/hr-ft) (Vapor Pressure > 100 psia) (Bulk Modulus 100-400 kpsia)", ImpactEnum.High, False)
        Run_Diagnostic({AppNumEnum.Automatic_Sizing, AppNumEnum.Model_Definition}, DIAG_Gen_ViscosityModelNotNewtonian, DiagnosticSourceEnum.AS_FluidProperties_ViscosityModel, "Non-Newtonian Viscosity Model?", "The fluid Viscosity Model is anything other than Newtonian.", ImpactEnum.Low, False)
        Run_Diagnostic({AppNumEnum.Automatic_Sizing, AppNumEnum.Model_Definition}, DIAG_Gen_FluidDataNotConstant, DiagnosticSourceEnum.AS_FluidProperties_HeatTransferVariableFluids, "Non-constant fluid properties?", "Fluid Properties is set to Variable or a Heat Transfer mode.", ImpactEnum.Low, False)
        Run_Diagnostic({AppNumEnum.Automatic_Sizing, AppNumEnum.Model_Definition}, DIAG_Gen_LaminarAndNonNewtonianCorrectionsModified(SystemDataDefaults), DiagnosticSourceEnum.AS_FluidProperties_LaminarandNonNewtonianCorr, "Laminar and Non-Newtonian Corrections modified?", "The Laminar and Non-Newtonian Correction method or losses it is applied to has been changed from the defaults.", ImpactEnum.High, False)

        'Pipe Sectioning
        Run_Diagnostic({AppNumEnum.Model_Definition}, DIAG_Gen_SectioningExcessiveInControl, DiagnosticSourceEnum.AS_PipeSectioning_PipeSectioning, "Excessive number of sections in control pipe?", "There are more than 5 sections in the controlling pipe.", ImpactEnum.Medium, False)
        Run_Diagnostic({AppNumEnum.Model_Definition}, DIAG_Gen_SectioningLargeVariance, DiagnosticSourceEnum.AS_PipeSectioning_PipeSectioning, "Large maximum sectioning variance?", "The selected sectioning causes a maximum wavespeed variance greater than 10%", ImpactEnum.High, False)

        'Transient Control
        Run_Diagnostic({AppNumEnum.Model_Definition}, DIAG_Gen_LimitedStepsSavedToOutput, DiagnosticSourceEnum.AS_TransientControl_SimulationDuration, "Limited steps saved to Output?", "Output is not being saved to file every time step.", ImpactEnum.Low, False)
        Run_Diagnostic({AppNumEnum.Model_Definition}, DIAG_Gen_CavitationModelingDisabled, DiagnosticSourceEnum.AS_TransientControl_Cavitation, "Cavitation modeling disabled?", "Cavitation modeling has been disabled.", ImpactEnum.Medium, False)
        ' DIAG_Gen_DGCMParamsModified only fires when the DGCM cavitation model is selected. Under
        ' any other cavitation model this row stays at None, even if the void fraction settings
        ' differ from the defaults.
        Run_Diagnostic({AppNumEnum.Model_Definition}, DIAG_Gen_DGCMParamsModified(TransientControlDefaults), DiagnosticSourceEnum.AS_TransientControl_Cavitation, "DGCM parameters modified?", "DGCM parameters Initial Void Fraction or Void Fraction Reference Pressure have been modified, or PSI is not 0.95.", ImpactEnum.High, False)
        Run_Diagnostic({AppNumEnum.Model_Definition}, DIAG_Gen_TimeVaryingFrictionNotTVSimple, DiagnosticSourceEnum.AS_TransientControl_TransientFriction, "Time Varying friction not TV-Simple?", "Time varying friction is set to anything but TV-Simple.", ImpactEnum.Low, False)

        'Pulsation Setup
        'Goal Seek and Control
        'Forces


        'Steady Solution Control
        Run_Diagnostic({AppNumEnum.Automatic_Sizing, AppNumEnum.Steady_Solver, AppNumEnum.Model_Definition, AppNumEnum.Transient_Solver}, DIAG_Gen_IterationLimitsModified(SolutionDataDefaults), DiagnosticSourceEnum.AS_SteadySolutionControl_Iterations, "Iteration Limits Modified?", "An Iteration Limit has been modified from its default.", ImpactEnum.Low, False)
        Run_Diagnostic({AppNumEnum.Automatic_Sizing, AppNumEnum.Steady_Solver, AppNumEnum.Model_Definition, AppNumEnum.Transient_Solver}, DIAG_Gen_MatrixMethodNotGaussian, DiagnosticSourceEnum.AS_SteadySolutionControl_Iterations, "Matrix Method Modified?", "The selected Matrix Method is anything other than Gaussian Elimination.", ImpactEnum.Low, False)
        Run_Diagnostic({AppNumEnum.Automatic_Sizing, AppNumEnum.Steady_Solver, AppNumEnum.Model_Definition, AppNumEnum.Transient_Solver}, DIAG_Gen_RelaxationModified, DiagnosticSourceEnum.AS_SteadySolutionControl_Iterations, "Relaxation Modified?", "Relaxation is not Automatic.", ImpactEnum.Low, False)
        Run_Diagnostic({AppNumEnum.Automatic_Sizing, AppNumEnum.Steady_Solver, AppNumEnum.Model_Definition, AppNumEnum.Transient_Solver}, DIAG_Gen_RelaxationToleranceSameOrder, DiagnosticSourceEnum.AS_SteadySolutionControl_Iterations, "Relaxation on order of Tolerance?", "Pressure or Flow Relative Tolerance is within one order of magnitude of its associated relaxation.", ImpactEnum.Severe, False)
        Run_Diagnostic({AppNumEnum.Steady_Solver}, DIAG_Gen_PressureLimitsImposed, DiagnosticSourceEnum.AS_SteadySolutionControl_PressureTemperatureLimits, "Pressure Limits Imposed?", "A Pressure Limit has been entered.", ImpactEnum.High, False)
        Run_Diagnostic({AppNumEnum.Automatic_Sizing, AppNumEnum.Steady_Solver, AppNumEnum.Transient_Solver}, DIAG_Gen_TemperatureLimitsImposed, DiagnosticSourceEnum.AS_SteadySolutionControl_PressureTemperatureLimits, "Temperature Limits Imposed?", "A Temperature Limit has been entered.", ImpactEnum.High, False)

        ' Each tolerance check compares the tolerance type and the relative value against the
        ' loaded defaults. The temperature one also requires heat transfer to be modeled before it
        ' can trigger.
        Run_Diagnostic({AppNumEnum.Steady_Solver}, DIAG_Gen_ConcentrationTolerance(SolutionDataDefaults), DiagnosticSourceEnum.AS_SteadySolutionControl_Tolerance, "Concentration Tolerance Modified?", "The Concentration Tolerance is not Relative or the relative tolerance value has been modified from the default.", ImpactEnum.Medium, False)
        Run_Diagnostic({AppNumEnum.Automatic_Sizing, AppNumEnum.Steady_Solver, AppNumEnum.Model_Definition, AppNumEnum.Transient_Solver}, DIAG_Gen_FlowTolerance(SolutionDataDefaults), DiagnosticSourceEnum.AS_SteadySolutionControl_Tolerance, "Flow Tolerance Modified?", "The Flow Tolerance is not Relative or the relative tolerance value has been modified from the default.", ImpactEnum.Medium, False)
        Run_Diagnostic({AppNumEnum.Automatic_Sizing, AppNumEnum.Steady_Solver, AppNumEnum.Model_Definition, AppNumEnum.Transient_Solver}, DIAG_Gen_PressureTolerance(SolutionDataDefaults), DiagnosticSourceEnum.AS_SteadySolutionControl_Tolerance, "Pressure Tolerance Modified?", "The Pressure Tolerance is not Relative or the relative tolerance value has been modified from the default.", ImpactEnum.Medium, False)
        Run_Diagnostic({AppNumEnum.Automatic_Sizing, AppNumEnum.Steady_Solver}, DIAG_Gen_TemperatureTolerance(SolutionDataDefaults), DiagnosticSourceEnum.AS_SteadySolutionControl_Tolerance, "Temperature/Enthalpy Tolerance Modified?", "The Temperature/Enthalpy Tolerance is not Relative or the relative tolerance value has been modified from the default.", ImpactEnum.Medium, False)
        Run_Diagnostic({AppNumEnum.Automatic_Sizing, AppNumEnum.Steady_Solver, AppNumEnum.Model_Definition, AppNumEnum.Transient_Solver}, DIAG_Gen_UnusualToleranceValues, DiagnosticSourceEnum.AS_SteadySolutionControl_Tolerance, "Unusual tolerance values?", "A solution Tolerance has an unusual value - Relative Tolerance >= 0.01 or Absolute Tolerance >= 0.1", ImpactEnum.High, False)

        'Environmental Properties
        Run_Diagnostic({AppNumEnum.Automatic_Sizing, AppNumEnum.Steady_Solver, AppNumEnum.Model_Definition, AppNumEnum.Transient_Solver}, DIAG_Gen_EnvironmentalPropertiesModified(SystemDataDefaults), DiagnosticSourceEnum.AS_EnvironmentalProperties_EnvProperties, "Environmental Properties modified?", "Ambient Pressure, Gravitational Acceleration, or Standard Conditions have been changed from the defaults.", ImpactEnum.Low, False)
        Run_Diagnostic({AppNumEnum.Automatic_Sizing, AppNumEnum.Steady_Solver, AppNumEnum.Model_Definition, AppNumEnum.Transient_Solver}, DIAG_Gen_TransitionReynoldsNumbersModified(SystemDataDefaults), DiagnosticSourceEnum.AS_EnvironmentalProperties_EnvProperties, "Transition Reynolds Numbers modified?", "The laminar and turbulent transition Reynolds numbers have been changed from the defaults.", ImpactEnum.Medium, False)

        'Cost Settings
        'Automatic Sizing
        'Miscellaneous
        Run_Diagnostic({AppNumEnum.Automatic_Sizing}, DIAG_Gen_NFPAEnabled, DiagnosticSourceEnum.AS_Miscellaneous_NFPA, "NFPA enabled?", "NFPA has been enabled.", ImpactEnum.Low, False)
        Run_Diagnostic({AppNumEnum.Model_Definition}, DIAG_Gen_ArtificialTransientDetectionModified(TransientControlDefaults), DiagnosticSourceEnum.AS_Miscellaneous_ArtificalTransientDetection, "Artificial Transient Detection Modified?", "Artificial Transients are allowed, or the detection criteria has been changed.", ImpactEnum.Severe, False)
        ' The two Advanced Parameters rows call overloads of DIAG_Gen_AdvancedParametersModified
        ' chosen by argument type. SolutionInfo is used here for the steady settings, and
        ' TransientControlStyle two lines down, each filed under its own source.
        Run_Diagnostic({AppNumEnum.Automatic_Sizing, AppNumEnum.Steady_Solver}, DIAG_Gen_AdvancedParametersModified(SolutionDataDefaults), DiagnosticSourceEnum.AS_Miscellaneous_AdvancedParameters, "Advanced Parameters Modified?", "Any Advanced Parameter has been modified from the default.", ImpactEnum.Severe, False)
        Run_Diagnostic({AppNumEnum.Automatic_Sizing, AppNumEnum.Steady_Solver}, DIAG_Gen_HeatTransferSectioningModified(SolutionDataDefaults), DiagnosticSourceEnum.AS_Miscellaneous_AdvancedParameters, "Heat Transfer Sectioning modified?", "Heat exchanger or pipe thermal sectioning has been modified from the default.", ImpactEnum.Medium, False)
        Run_Diagnostic({AppNumEnum.Model_Definition}, DIAG_Gen_AdvancedParametersModified(TransientControlDefaults), DiagnosticSourceEnum.AS_Miscellaneous_TransAdvParameters, "Advanced Parameters Modified?", "Any Advanced Parameter has been modified from the default.", ImpactEnum.Severe, False)

        'Pipes
        Dim i As Integer
        Dim ObjNameNumber As String
        ' Pipes are indexed from 1 to MaxPipeIndex. The loop stops early when cancellation is
        ' pending, keeping the rows already added.
        For i = 1 To MaxPipeIndex
            If RunTestsBackgroundWorker.CancellationPending Then Exit For

            With PipeObj(i)
                ' The name and number string is built once per pipe and attached only to the rows
                ' whose check triggered, so the user can see which pipe each flagged row concerns.
                ObjNameNumber = .NumberAndName(True, 1, False)


                Run_Diagnostic({AppNumEnum.Model_Definition}, DIAG_Pipe_ExcessiveSections(i), DiagnosticSourceEnum.Pipes_Model, "Excessive number of sections?", "The following pipes have more than 500 sections.", ImpactEnum.Medium, False, ObjNameNumber)
                Run_Diagnostic({AppNumEnum.Automatic_Sizing, AppNumEnum.Steady_Solver, AppNumEnum.Model_Definition, AppNumEnum.Transient_Solver}, DIAG_Pipe_FrictionModelNotAbsolute(i), DiagnosticSourceEnum.Pipes_Model, "Friction model not Absolute?", "The following pipes have a Friction Model other than Absolute Roughness.", ImpactEnum.Medium, False, ObjNameNumber)
                Run_Diagnostic({AppNumEnum.Model_Definition}, DIAG_Pipe_UsingThinWallCorrelation(i), DiagnosticSourceEnum.Pipes_Model, "Thin Walled correlation?", "The following pipes are using Thin-Walled Pipe Supports. Thick Walled is more accurate in all cases if data is available to support it.", ImpactEnum.Low, False, ObjNameNumber)
                ' These two calls use the same check with disjoint application lists and different
                ' detail text. At most one of them can add a row for a given pipe in any
                ' application.
                Run_Diagnostic({AppNumEnum.Automatic_Sizing, AppNumEnum.Steady_Solver}, DIAG_Pipe_UnusualDimensions(i), DiagnosticSourceEnum.Pipes_Model, "Unusual pipe dimensions?", "The following pipes have an unusual geometry. (Length < 0.5 ft or Diameter < 1"" or Diameter > 50% Length)", ImpactEnum.High, False, ObjNameNumber)
                Run_Diagnostic({AppNumEnum.Model_Definition, AppNumEnum.Transient_Solver}, DIAG_Pipe_UnusualDimensions(i), DiagnosticSourceEnum.Pipes_Model, "Unusual pipe dimensions?", "The following pipes have an unusual geometry. (Length < 10 ft or Diameter < 1"" or Diameter > 50% Length)", ImpactEnum.High, False, ObjNameNumber)
                Run_Diagnostic({AppNumEnum.Model_Definition}, DIAG_Pipe_UnusualWavespeed(i), DiagnosticSourceEnum.Pipes_Model, "Unusual wavespeed?", "The following pipes have a wavespeed less than 2000 ft/sec or greater than 5000 ft/sec.", ImpactEnum.High, False, ObjNameNumber)
                Run_Diagnostic({AppNumEnum.Automatic_Sizing, AppNumEnum.Steady_Solver, AppNumEnum.Model_Definition, AppNumEnum.Transient_Solver}, DIAG_Pipe_UserSpecifiedSizeUsed(i), DiagnosticSourceEnum.Pipes_Model, "User specified size?", "The following pipes use a User Specified Material.", ImpactEnum.Low, False, ObjNameNumber)
                Run_Diagnostic({AppNumEnum.Model_Definition}, DIAG_Pipe_PartiallyFullUsed(i), DiagnosticSourceEnum.Pipes_Optional, "Partially Full used?", "The following pipes are using Partially Full.", ImpactEnum.Severe, False, ObjNameNumber)
                Run_Diagnostic({AppNumEnum.Model_Definition}, DIAG_Pipe_StagnantRegionUsed(i), DiagnosticSourceEnum.Pipes_Optional, "Stagnant Region used?", "The following pipes are using Stagnant Region. ", ImpactEnum.High, False, ObjNameNumber)
                Run_Diagnostic({AppNumEnum.Automatic_Sizing, AppNumEnum.Steady_Solver, AppNumEnum.Model_Definition, AppNumEnum.Transient_Solver}, DIAG_Pipe_UnusualDesignFactors(i), DiagnosticSourceEnum.Pipes_Optional, "Unusual Design Factors?", "The following pipes have Design Factors less than 0.5 or greater than 5.", ImpactEnum.High, False, ObjNameNumber)

                ' The last four pipe calls pass OutputRequired as True, so without an open output
                ' file their rows get impact Unknown whatever the check returns.
                Run_Diagnostic({AppNumEnum.Automatic_Sizing, AppNumEnum.Model_Definition}, DIAG_PipeSteadyOutput_LaminarCorrectionWasApplied(i), DiagnosticSourceEnum.Output_Steady, "Laminar Pipe Correction Applied?", "The following pipes had a Non-Newtonian or Laminar correction applied.", ImpactEnum.High, True, ObjNameNumber)
                Run_Diagnostic({AppNumEnum.Automatic_Sizing, AppNumEnum.Steady_Solver, AppNumEnum.Model_Definition, AppNumEnum.Transient_Solver}, DIAG_PipeSteadyOutput_NegativeAbsolutePressuresExist(i), DiagnosticSourceEnum.Output_Steady, "Negative absolute pressures exist?", "The following pipes have steady pressures below zero absolute.", ImpactEnum.Medium, True, ObjNameNumber)
                Run_Diagnostic({AppNumEnum.Automatic_Sizing, AppNumEnum.Model_Definition}, DIAG_PipeSteadyOutput_NonNewtonianWithHighReynolds(i), DiagnosticSourceEnum.Output_Steady, "Power/Bingham Re > 100,000?", "The following pipes are using Power Law or Bingham Plastic Non-Newtonian fluid models with a large Reynolds number.", ImpactEnum.Low, True, ObjNameNumber)

                Run_Diagnostic({AppNumEnum.Model_Definition}, DIAG_PipeTransOutput_CavitationBelowWarningLevel(i), DiagnosticSourceEnum.Output_Transient, "Cavitation below warning levels?", "The following pipes have non-zero cavitation below warning levels.", ImpactEnum.Low, True, ObjNameNumber)
            End With
        Next


        ' Junctions follow the same pattern as pipes. Rows go under Junctions_General or a
        ' type-specific source, and each type-specific check returns False for junctions of other
        ' types.
        For i = 1 To MaxJctIndex
            If RunTestsBackgroundWorker.CancellationPending Then Exit For

            With JctObj(i)
                ObjNameNumber = .NumberAndName(True, 1, False)


                'Junctions - General
                Run_Diagnostic({AppNumEnum.Automatic_Sizing, AppNumEnum.Steady_Solver, AppNumEnum.Model_Definition, AppNumEnum.Transient_Solver}, DIAG_Jct_ValveCVvsOpenMissingZeroZeroPoint(i), DiagnosticSourceEnum.Junctions_General, "Cv not zero at 0% open?", "The following Valves or Control Valves are using a Cv vs Open % profile and do not have a 0 Cv, 0% Open datapoint.", ImpactEnum.Low, False, ObjNameNumber)
                Run_Diagnostic({AppNumEnum.Automatic_Sizing, AppNumEnum.Steady_Solver, AppNumEnum.Model_Definition, AppNumEnum.Transient_Solver}, DIAG_Jct_CheckValvePositiveCloseVelocity(i), DiagnosticSourceEnum.Junctions_General, "Forward Velocity to close positive?", "The following Check Valves or Combined Check Valve/Pumps have a positive forward velocity to close.", ImpactEnum.Medium, False, ObjNameNumber)
                Run_Diagnostic({AppNumEnum.Model_Definition}, DIAG_Jct_InfinitePipeUsed(i), DiagnosticSourceEnum.Junctions_General, "Infinite Pipe in use?", "The following junctions have Infinite Pipe enabled.", ImpactEnum.High, False, ObjNameNumber)
                Run_Diagnostic({AppNumEnum.Automatic_Sizing, AppNumEnum.Steady_Solver, AppNumEnum.Model_Definition, AppNumEnum.Transient_Solver}, DIAG_Jct_ResistanceCurveLessThanThreePoints(i), DiagnosticSourceEnum.Junctions_General, "Resistance Curve has fewer than 3 points?", "The following junctions have Resistance Curves formed from less than 3 points.", ImpactEnum.Severe, False, ObjNameNumber)
                Run_Diagnostic({AppNumEnum.Automatic_Sizing, AppNumEnum.Steady_Solver, AppNumEnum.Model_Definition, AppNumEnum.Transient_Solver}, DIAG_Jct_ResistanceCurveHasOffset(i), DiagnosticSourceEnum.Junctions_General, "Resistance Curve non-zero loss at zero flow?", "The following Resistance Curves are flat or have zero flow losses greater than 5% of the maximum loss value entered.", ImpactEnum.Severe, False, ObjNameNumber)
                Run_Diagnostic({AppNumEnum.Automatic_Sizing, AppNumEnum.Steady_Solver, AppNumEnum.Model_Definition, AppNumEnum.Transient_Solver}, DIAG_Jct_ResistanceCurvePoorlyFormed(i), DiagnosticSourceEnum.Junctions_General, "Resistance Curve does not increase?", "The following Resistance Curves show decreasing (or flat) loss with increasing flow, for some positive flow range.", ImpactEnum.Severe, False, ObjNameNumber)


                'Junctions specific to particular elements

                Run_Diagnostic({AppNumEnum.Automatic_Sizing, AppNumEnum.Steady_Solver, AppNumEnum.Model_Definition, AppNumEnum.Transient_Solver}, DIAG_Jct_AssignedPressurePipesInAndOut(i), DiagnosticSourceEnum.Junctions_AssignedPressure, "Pipes flowing in and out?", "The following Assigned Pressures have pipes referenced for inflow and outflow.", ImpactEnum.High, False, ObjNameNumber)

                Run_Diagnostic({AppNumEnum.Automatic_Sizing, AppNumEnum.Steady_Solver, AppNumEnum.Model_Definition}, DIAG_Jct_ControlValveDefaultActionsModified(i), DiagnosticSourceEnum.Junctions_ControlValve, "Use Default Actions cleared?", "The following control valves may be using non-default failure actions.", ImpactEnum.High, False, ObjNameNumber)

                Run_Diagnostic({AppNumEnum.Automatic_Sizing, AppNumEnum.Model_Definition}, DIAG_Jct_ImpellerTrimUnreasonable(i), DiagnosticSourceEnum.Junctions_Pump, "Excessive or unreasonable impeller trim?", "The following pumps have an impeller trim outside of a reasonable range. (Reasonable trim 80-100%)", ImpactEnum.High, False, ObjNameNumber)
                Run_Diagnostic({AppNumEnum.Model_Definition}, DIAG_Jct_MultiplePumpsInJunction(i), DiagnosticSourceEnum.Junctions_Pump, "Multiple pumps in parallel or series?", "The following pumps are representing more than one pump in series or parallel.", ImpactEnum.Low, False, ObjNameNumber)
                Run_Diagnostic({AppNumEnum.Automatic_Sizing, AppNumEnum.Model_Definition}, DIAG_Jct_NPSHRAffinityExponentModified(i), DiagnosticSourceEnum.Junctions_Pump, "NPSHR Affinity Exponent modified?", "The following pumps have a NPSHR Affinity Exponent other than 2.", ImpactEnum.Medium, False, ObjNameNumber)
                Run_Diagnostic({AppNumEnum.Automatic_Sizing, AppNumEnum.Model_Definition}, DIAG_Jct_UnusualSubmergedPumpInput(i), DiagnosticSourceEnum.Junctions_Pump, "Unusual submerged pump input?", "The following pumps have unusual submerged pump parameters. (HGL < inlet elevation or Inlet pressure <= Ambient pressure)", ImpactEnum.High, False, ObjNameNumber)

                ' Detailed tees are reported at Low impact in Automatic_Sizing and at High in
                ' Steady_Solver and Model_Definition. The application lists do not overlap, so
                ' each tee gets at most one such row.
                Run_Diagnostic({AppNumEnum.Automatic_Sizing}, DIAG_Jct_DetailedTeesUsed(i), DiagnosticSourceEnum.Junctions_TeeWye, "Detailed Tees in use?", "The following Tees are using the Detailed loss model.", ImpactEnum.Low, False, ObjNameNumber)
                Run_Diagnostic({AppNumEnum.Steady_Solver, AppNumEnum.Model_Definition}, DIAG_Jct_DetailedTeesUsed(i), DiagnosticSourceEnum.Junctions_TeeWye, "Detailed Tees in use?", "The following Tees are using the Detailed loss model.", ImpactEnum.High, False, ObjNameNumber)
                Run_Diagnostic({AppNumEnum.Automatic_Sizing, AppNumEnum.Steady_Solver, AppNumEnum.Model_Definition}, DIAG_Jct_AutoOrientRecognizable(i), DiagnosticSourceEnum.Junctions_TeeWye, "Tee orientation inconsistent to workspace?", "The following Tees have a different automatic orientation than defined on the Workspace.", ImpactEnum.Medium, False, ObjNameNumber)

                Run_Diagnostic({AppNumEnum.Model_Definition}, DIAG_Jct_AirValveExtNotAtmospheric(i), DiagnosticSourceEnum.Junctions_AirValve, "Gas External Pressure not ambient?", "The following Air Valves have an external pressure different than the system ambient pressure.", ImpactEnum.Medium, False, ObjNameNumber)
                Run_Diagnostic({AppNumEnum.Model_Definition}, DIAG_Jct_AirValveInitialGasMass(i), DiagnosticSourceEnum.Junctions_AirValve, "Initial Gas Mass in System > 0?", "The following Air Valves have a non-zero Initial Gas Mass in System defined.", ImpactEnum.Low, False, ObjNameNumber)

                Run_Diagnostic({AppNumEnum.Automatic_Sizing, AppNumEnum.Model_Definition}, DIAG_Jct_VolumeBalanceExists(i), DiagnosticSourceEnum.Junctions_VolumeBalance, "Volume Balance in model?", "The following Volume Balance junctions exist in the model.", ImpactEnum.Medium, False, ObjNameNumber)
                Run_Diagnostic({AppNumEnum.Automatic_Sizing, AppNumEnum.Model_Definition}, DIAG_Jct_WeirExists(i), DiagnosticSourceEnum.Junctions_Weir, "Weir in model?", "The following Weir junctions exist in the model.", ImpactEnum.Medium, False, ObjNameNumber)

                ' The output-dependent junction checks come last in each iteration, after all the
                ' checks that read only the model.
                Run_Diagnostic({AppNumEnum.Automatic_Sizing, AppNumEnum.Model_Definition}, DIAG_JctSteady_LaminarCorrectionWasApplied(i), DiagnosticSourceEnum.Output_Steady, "Laminar Junction Correction Applied?", "The following junctions had a Non-Newtonian or Laminar correction applied.", ImpactEnum.High, True, ObjNameNumber)
                Run_Diagnostic({AppNumEnum.Model_Definition}, DIAG_JctTransOutput_StateChatter(i), DiagnosticSourceEnum.Output_Transient, "Special state chatter?", "The following junctions have special junction states that change within 2 time steps. Event messages must be saved for this check.", ImpactEnum.High, True, ObjNameNumber)

            End With
        Next
        ' Runs after both loops, including when they ended early through cancellation, so a file
        ' this form opened for the output checks is released here.
        CloseTransFile()

    End Sub
    ''' <summary>
    ''' All parameters are ByRef, so the caller's locals are overwritten. Run_Diagnostic relies on
    ''' this to start each check from the untriggered state.
    ''' </summary>
    Private Sub ResetTestResults(ByRef TestResult As Boolean,
                                 ByRef ImpactOfTest As ImpactEnum,
                                 ByRef DiagnosticDetails As String,
                                 Optional ByRef ObjectNameAndNumber As String = "")
        'Sets the data record values
        'Summary of all needed values
        '1. TestResult
        '2. Impact of the test(Low / Medium / High / None)
        '3. Diagnostic details - gives exact results for test failures.
        '4. Obj Number and Name (Optional as more of the object name will need to go in the diagnostic details itself)

        TestResult = False
        ImpactOfTest = ImpactEnum.None
        DiagnosticDetails = ""
        ObjectNameAndNumber = ""

    End Sub

    ''' <summary>
    ''' Must run on the UI thread; the worker invokes it before any row is appended. The BeginInit
    ''' here is only ended by FormatTreeView, so the tree stays in its initialization state while
    ''' LoadDataIntoTreeView appends rows.
    ''' </summary>
    Private Sub SetUpTreeView()
        TREE_Diagnostics.BeginInit()

        'Add visible columns to the tree view form
        TREE_Diagnostics.Columns.AddVisible("Data Source")
        TREE_Diagnostics.Columns.AddVisible("Diagnostic Description")
        TREE_Diagnostics.Columns.AddVisible("Result")
        TREE_Diagnostics.Columns.AddVisible("Potential Impact")
        TREE_Diagnostics.Columns.AddVisible("Diagnostic Details")


        'Set up properties for the tree view form
        TREE_Diagnostics.OptionsSelection.UseIndicatorForSelection = False
        TREE_Diagnostics.OptionsSelection.EnableAppearanceFocusedRow = False
        TREE_Diagnostics.OptionsView.ShowIndicator = False

        'Set the format for each individual column
        For Each col As TreeListColumn In TREE_Diagnostics.Columns
            col.OptionsColumn.AllowSort = False
            col.OptionsColumn.AllowEdit = False
            col.OptionsColumn.AllowFocus = False
            col.OptionsColumn.AllowMove = False
            col.OptionsColumn.AllowMoveToCustomizationForm = False
            col.OptionsFilter.AllowFilter = False

        Next


    End Sub
    ''' <summary>
    ''' Returns the new node so the caller can append children to it. A parent of Nothing appends
    ''' the node at the top level, and NewNodeData fills the columns in the order they were added in
    ''' SetUpTreeView.
    ''' </summary>
    Private Function AppendNodeToTree(ByRef NewNodeData As Object(), ByRef ParentNode As TreeListNode) As TreeListNode
        'Wrapper function that allows for execution of treelist appendnode via Invoke at the form level. 

        Return Me.TREE_Diagnostics.AppendNode(NewNodeData, ParentNode)
    End Function
    ''' <summary>
    ''' Kept as a separate method so the expansion can be handed to Invoke from the worker thread.
    ''' </summary>
    Private Sub ExpandTreeNode(ByRef NodeToExpand As TreeListNode)
        NodeToExpand.Expand()

    End Sub
    ''' <summary>
    ''' AutoWidth is turned off so that BestFitColumns can give each column the width its content
    ''' needs, rather than fitting all columns to the control's width.
    ''' </summary>
    Private Sub FormatTreeView()
        'Resize all the columns based on their contents
        TREE_Diagnostics.OptionsView.AutoWidth = False
        ' EndInit closes the BeginInit from SetUpTreeView. Fitting the columns after it means the
        ' widths reflect every appended row.
        TREE_Diagnostics.EndInit()
        TREE_Diagnostics.BestFitColumns()

    End Sub
    Private Sub LoadDataIntoTreeView()
        'Some code structure taken from Threading_Mod

        'Runs threaded and loops through each FirstNode to load the data from the Diagnostic Grid List
        'For multiple sublists impact is set to the highest individual value
        For Each item In DiagnosticGridList
            ' Each entry pairs a group key with its list of results. The group row shows the group
            ' caption and the highest impact among its results, each child row shows one result,
            ' and any attached objects become a third level.
            Dim firstNode = CType(item, KeyValuePair(Of MainSourceNodesEnum, List(Of DiagnosticInfo)))
            If RunTestsBackgroundWorker.CancellationPending Then Exit For

            ' Groups with no results are skipped, so only groups that received rows in the running
            ' application appear in the tree.
            If firstNode.Value.Count = 0 Then GoTo NextNode


            Dim CurrentFirstLevelNode = firstNode.Key
            Dim CurrentSecondLevelItem = firstNode.Value

            Dim NewNodeData As Object()
            Dim ParentNode As TreeListNode = Nothing
            Dim CurrentParentNode As TreeListNode

            'If CurrentSecondLevelItem Is Nothing then no second level like with AS_SimulationMode and data is pulled from main level

            If CurrentSecondLevelItem IsNot Nothing Then
                ' The parent row fills only the caption and impact columns. Its Result cell is
                ' left empty, so NodeCellStyle never bolds it.
                NewNodeData = {GetMainSourceTextFromEnum(CurrentFirstLevelNode), "", "", GetImpactTextFromEnum(DiagnosticGridList.GetHighestImpact(CurrentFirstLevelNode))}
            End If

            ' Invoke runs AppendNodeToTree on the UI thread and returns its node as an Object,
            ' which is assigned back to a TreeListNode here. Because the call blocks until it
            ' finishes, the lambda reads NewNodeData as it is now, and reassigning the variable
            ' for the next row cannot affect this one.
            CurrentParentNode = Me.Invoke(Function() AppendNodeToTree(NewNodeData, ParentNode)) 'Needed to prevent error when calls come from other threads.

            'If second level Item exists then add data under first level. If Not then data already added.
            If CurrentSecondLevelItem IsNot Nothing Then
                Dim ChildNodeIndex As Integer
                ChildNodeIndex = 1
                For Each p In CurrentSecondLevelItem
                    Dim CurrentChildNode As TreeListNode

                    ' A result whose impact is Unknown, meaning its output was unavailable, shows
                    ' N/A instead of True or False in the Result column. For example, with no
                    ' output file the negative pressure row reads Result N/A and Potential Impact
                    ' Unknown.
                    If p.Impact = ImpactEnum.Unknown Then
                        NewNodeData = {GetDiagnosticSourceTextFromEnum(p.DiagnosticSource), p.DiagnosticTest, "N/A", GetImpactTextFromEnum(p.Impact), p.ResultsDetails}
                    Else
                        NewNodeData = {GetDiagnosticSourceTextFromEnum(p.DiagnosticSource), p.DiagnosticTest, p.DiagnosticResult, GetImpactTextFromEnum(p.Impact), p.ResultsDetails}
                    End If


                    CurrentChildNode = Me.Invoke(Function() AppendNodeToTree(NewNodeData, CurrentParentNode)) 'Needed to prevent error when calls come from other threads.

                    'If AttachedObjects Exist then add them to the tree below the node created for the list of attached objects
                    If p.AttachedObjects IsNot Nothing Then
                        For Each o In p.AttachedObjects
                            NewNodeData = {o}
                            Me.Invoke(Function() AppendNodeToTree(NewNodeData, CurrentChildNode)) 'Needed to prevent error when calls come from other threads.
                            Me.Invoke(Sub() ExpandTreeNode(CurrentChildNode))
                        Next
                    End If
                Next
            End If

            'Invoke the first level node to expand to send back to the parent thread for execution.
            'No need to expand if no errors. 
            If DiagnosticGridList.GetHighestImpact(CurrentFirstLevelNode) <> ImpactEnum.None Then
                Me.Invoke(Sub() ExpandTreeNode(CurrentParentNode)) 'Needed to prevent error when calls come from other threads.
            End If
' The GoTo for empty groups lands here, so a skipped group bypasses both the append and the
' expansion.
NextNode:
        Next

    End Sub

    ''' <summary>
    ''' Caption for a group row; a value not listed reaches the empty Case Else, and the function
    ''' returns Nothing.
    ''' </summary>
    Friend Function GetMainSourceTextFromEnum(ByVal ValueIn As MainSourceNodesEnum) As String
        Select Case ValueIn
            Case MainSourceNodesEnum.AS_Modules
                Return "Modules"
            Case MainSourceNodesEnum.AS_SimulationMode
                Return "Simulation Mode"
            Case MainSourceNodesEnum.AS_FluidProperties
                Return "Fluid Properties"
            Case MainSourceNodesEnum.AS_PipeSectioning
                Return "Pipe Sectioning"
            Case MainSourceNodesEnum.AS_TransientControl
                Return "Transient Control"
            Case MainSourceNodesEnum.AS_PulsationSetup
                Return "Pulsation Setup"
            Case MainSourceNodesEnum.AS_GoalSeekandControl
                Return "Goal Seek and Control"
            Case MainSourceNodesEnum.AS_Forces
                Return "Forces"
            Case MainSourceNodesEnum.AS_SteadySolutionControl
                Return "Steady Solution Control"
            Case MainSourceNodesEnum.AS_EnvironmentalProperties
                Return "Environmental Properties"
            Case MainSourceNodesEnum.AS_CostSettings
                Return "Cost Settings"
            Case MainSourceNodesEnum.AS_AutomaticSizing
                Return "Automatic Sizing"
            Case MainSourceNodesEnum.AS_Miscellaneous
                Return "Miscellaneous"
            Case MainSourceNodesEnum.UserOptions
                Return "User Options"
            Case MainSourceNodesEnum.Pipes
                Return "Pipes"
            Case MainSourceNodesEnum.Junctions
                Return "Junctions"
            Case MainSourceNodesEnum.Output
                Return "Output"
            Case Else
        End Select

    End Function
    ''' <summary>
    ''' The labels returned here are also the keys NodeCellStyle matches against the Potential
    ''' Impact cell, so each must stay distinct. Both sides call this function, so changing a label
    ''' changes the shown text and the colour lookup together.
    ''' </summary>
    Friend Function GetImpactTextFromEnum(ByVal ValueIn As ImpactEnum) As String
        Select Case ValueIn
            Case ImpactEnum.NA
                Return "N/A"
            Case ImpactEnum.None
                Return "None"
            Case ImpactEnum.Low
                Return "Low"
            Case ImpactEnum.Medium
                Return "Medium"
            Case ImpactEnum.High
                Return "High"
            Case ImpactEnum.Severe
                Return "Severe"
            Case ImpactEnum.Unknown
                Return "Unknown"
            Case Else

        End Select

    End Function

    ''' <summary>
    ''' Caption for the first column of a result row. Different values can share a caption;
    ''' UserOptions_General and Junctions_General both return General, and the group row above tells
    ''' them apart.
    ''' </summary>
    Friend Function GetDiagnosticSourceTextFromEnum(ByVal ValueIn As DiagnosticSourceEnum) As String
        Select Case ValueIn
            Case DiagnosticSourceEnum.AS_Modules_Modules
                Return "Modules"
            Case DiagnosticSourceEnum.AS_SimulationMode_SimulationMode
                Return "Simulation Mode"
            Case DiagnosticSourceEnum.AS_FluidProperties_Fluid
                Return "Fluid"
            Case DiagnosticSourceEnum.AS_FluidProperties_ViscosityModel
                Return "Viscosity Model"
            Case DiagnosticSourceEnum.AS_FluidProperties_HeatTransferVariableFluids
                Return "Heat Transfer/Variable Fluids"
            Case DiagnosticSourceEnum.AS_FluidProperties_MultipleFluids
                Return "MultipleFluids"
            Case DiagnosticSourceEnum.AS_FluidProperties_LaminarandNonNewtonianCorr
                Return "Laminar and Non-Newtonian Corrections"
            Case DiagnosticSourceEnum.AS_FluidProperties_SlurryModel
                Return "Slurry Model"
            Case DiagnosticSourceEnum.AS_FluidProperties_CarrierFluid
                Return "Carrier Fluid"
            Case DiagnosticSourceEnum.AS_FluidProperties_SolidsDefinition
                Return "Solids Definition"
            Case DiagnosticSourceEnum.AS_FluidProperties_SlurryDefinition
                Return "Slurry Definition"
            Case DiagnosticSourceEnum.AS_PipeSectioning_PipeSectioning
                Return "Pipe Sectioning"
            Case DiagnosticSourceEnum.AS_PipeSectioning_OutputPipeStations
                Return "Output Pipe Stations"
            Case DiagnosticSourceEnum.AS_PipeSectioning_OutputJunctions
                Return "Output Junctions"
            Case DiagnosticSourceEnum.AS_TransientControl_SimulationDuration
                Return "Simulation Duration"
            Case DiagnosticSourceEnum.AS_TransientControl_Cavitation
                Return "Cavitation"
            Case DiagnosticSourceEnum.AS_TransientControl_TransientFriction
                Return "Transient Friction"
            Case DiagnosticSourceEnum.AS_PulsationSetup_PulseSetup
                Return "Pulsation Frequency Analysis"
            Case DiagnosticSourceEnum.AS_PulsationSetup_PDPumpSettings
                Return "PD Pump Settings"
            Case DiagnosticSourceEnum.AS_GoalSeekandControl_Goals
                Return "Goals"
            Case DiagnosticSourceEnum.AS_GoalSeekandControl_Variables
                Return "Variables"
            Case DiagnosticSourceEnum.AS_GoalSeekandControl_NumericalControls
                Return "Numerical Controls"
            Case DiagnosticSourceEnum.AS_Forces_Forces
                Return "Forces"
            Case DiagnosticSourceEnum.AS_SteadySolutionControl_SolutionMethod
                Return "Solution Method"
            Case DiagnosticSourceEnum.AS_SteadySolutionControl_Tolerance
                Return "Tolerance"
            Case DiagnosticSourceEnum.AS_SteadySolutionControl_Iterations
                Return "Iterations"
            Case DiagnosticSourceEnum.AS_SteadySolutionControl_PressureTemperatureLimits
                Return "Pressure and Temperature Limits"
            Case DiagnosticSourceEnum.AS_SteadySolutionControl_MOCSteady
                Return "MOCSteady"
            Case DiagnosticSourceEnum.AS_EnvironmentalProperties_EnvProperties
                Return "Environmental Properties"
            Case DiagnosticSourceEnum.AS_CostSettings_CostSettings
                Return "Cost Settings"
            Case DiagnosticSourceEnum.AS_AutomaticSizing_SizingSummary
                Return "Sizing Summary"
            Case DiagnosticSourceEnum.AS_Miscellaneous_NFPA
                Return "NFPA"
            Case DiagnosticSourceEnum.AS_Miscellaneous_JunctionLossModel
                Return "Junction Loss Models"
            Case DiagnosticSourceEnum.AS_Miscellaneous_ArtificalTransientDetection
                Return "Artificial Transient Detection"
            Case DiagnosticSourceEnum.AS_Miscellaneous_Threading
                Return "Threading"
            Case DiagnosticSourceEnum.AS_Miscellaneous_HeatTransferSectioning
                Return "Heat Transfer Sectioning"
            Case DiagnosticSourceEnum.AS_Miscellaneous_AdvancedParameters
                Return "Advanced Parameters"
            Case DiagnosticSourceEnum.AS_Miscellaneous_TransAdvParameters
                Return "Transient Solver Advanced Parameters"
            Case DiagnosticSourceEnum.UserOptions_General
                Return "General"
            Case DiagnosticSourceEnum.UserOptions_Units
                Return "Units"
            Case DiagnosticSourceEnum.UserOptions_Workspace
                Return "Workspace"
            Case DiagnosticSourceEnum.UserOptions_Parameters
                Return "Parameters"
            Case DiagnosticSourceEnum.UserOptions_Files
                Return "Files"
            Case DiagnosticSourceEnum.Pipes_Model
                Return "Pipe Model"
            Case DiagnosticSourceEnum.Pipes_Fittings
                Return "Fittings and Losses"
            Case DiagnosticSourceEnum.Pipes_HeatTransfer
                Return "Heat Transfer"
            Case DiagnosticSourceEnum.Pipes_FluidProperties
                Return "Fluid Properties "
            Case DiagnosticSourceEnum.Pipes_Optional
                Return "Optional"
            Case DiagnosticSourceEnum.Junctions_General
                Return "General"
            Case DiagnosticSourceEnum.Junctions_AirValve
                Return "Air Valve"
            Case DiagnosticSourceEnum.Junctions_AreaChange
                Return "Area Change"
            Case DiagnosticSourceEnum.Junctions_AssignedFlow
                Return "Assigned Flow"
            Case DiagnosticSourceEnum.Junctions_AssignedPressure
                Return "Assigned Pressure"
            Case DiagnosticSourceEnum.Junctions_Bend
                Return "Bend"
            Case DiagnosticSourceEnum.Junctions_Branch
                Return "Branch"
            Case DiagnosticSourceEnum.Junctions_CheckValve
                Return "Check Valve"
            Case DiagnosticSourceEnum.Junctions_ControlValve
                Return "Control Valve"
            Case DiagnosticSourceEnum.Junctions_DeadEnd
                Return "Dead End"
            Case DiagnosticSourceEnum.Junctions_GasAccumulator
                Return "Gas Accumulator"
            Case DiagnosticSourceEnum.Junctions_GeneralComponent
                Return "General Component"
            Case DiagnosticSourceEnum.Junctions_HeatExchanger
                Return "Heat Exchanger"
            Case DiagnosticSourceEnum.Junctions_JetPump
                Return "Jet Pump"
            Case DiagnosticSourceEnum.Junctions_LiquidAccumulator
                Return "Liquid Accumulator"
            Case DiagnosticSourceEnum.Junctions_Orifice
                Return "Orifice"
            Case DiagnosticSourceEnum.Junctions_Pump
                Return "Pump"
            Case DiagnosticSourceEnum.Junctions_ReliefValve
                Return "Relief Valve"
            Case DiagnosticSourceEnum.Junctions_Screen
                Return "Screen"
            Case DiagnosticSourceEnum.Junctions_Separator
                Return "Separator"
            Case DiagnosticSourceEnum.Junctions_Spray
                Return "Spray"
            Case DiagnosticSourceEnum.Junctions_SurgeTank
                Return "Surge Tank"
            Case DiagnosticSourceEnum.Junctions_Tank
                Return "Tank"
            Case DiagnosticSourceEnum.Junctions_TeeWye
                Return "Tee/Wye"
            Case DiagnosticSourceEnum.Junctions_ThreeWayValve
                Return "Three Way Valve"
            Case DiagnosticSourceEnum.Junctions_Turbine
                Return "Turbine"
            Case DiagnosticSourceEnum.Junctions_Valve
                Return "Valve"
            Case DiagnosticSourceEnum.Junctions_Venturi
                Return "Venturi"
            Case DiagnosticSourceEnum.Junctions_VolumeBalance
                Return "Volume Balance"
            Case DiagnosticSourceEnum.Junctions_Weir
                Return "Weir"
            Case DiagnosticSourceEnum.Output_Steady
                Return "Steady"
            Case DiagnosticSourceEnum.Output_Transient
                Return "Transient"
            Case Else

        End Select

    End Function
    ''' <summary>
    ''' Runs for every cell as it is painted and colours it by the row's Potential Impact text. The
    ''' Potential Impact cell gets the solid colour, and the other cells of the row get the same
    ''' colour at alpha 48 out of 255. For example, a Medium row paints its impact cell RGB 240,
    ''' 230, 140 and its other cells ARGB 48, 240, 230, 140. Rows whose impact text matches no
    ''' label, such as attached-object rows, only get the black text colour.
    ''' </summary>
    Private Sub TREE_Diagnostics_NodeCellStyle(sender As Object, e As GetCustomNodeCellStyleEventArgs) Handles TREE_Diagnostics.NodeCellStyle
        e.Appearance.ForeColor = Color.Black
        Dim transparencyvalue As Byte = 48


        ' GetValue returns an Object that is compared with each label as text, and Option Compare
        ' Text makes the match ignore case.
        Select Case e.Node.GetValue("Potential Impact")
            ' None rows reset any earlier appearance so that no background is drawn, then set the
            ' black text again.
            Case GetImpactTextFromEnum(ImpactEnum.None)
                e.Appearance.Reset()
                e.Appearance.ForeColor = Color.Black

            Case GetImpactTextFromEnum(ImpactEnum.Low)
                If e.Column.FieldName = "Potential Impact" Then
                    e.Appearance.BackColor = Color.LightSteelBlue
                Else
                    e.Appearance.BackColor = Color.FromArgb(transparencyvalue, 176, 196, 222)
                End If

            Case GetImpactTextFromEnum(ImpactEnum.Medium)
                If e.Column.FieldName = "Potential Impact" Then
                    e.Appearance.BackColor = Color.FromArgb(240, 230, 140)
                Else
                    e.Appearance.BackColor = Color.FromArgb(transparencyvalue, 240, 230, 140)
                End If

            Case GetImpactTextFromEnum(ImpactEnum.High)
                If e.Column.FieldName = "Potential Impact" Then
                    e.Appearance.BackColor = Color.FromArgb(255, 145, 120)
                Else
                    e.Appearance.BackColor = Color.FromArgb(transparencyvalue, 255, 145, 120)
                End If
            Case GetImpactTextFromEnum(ImpactEnum.Severe)
                If e.Column.FieldName = "Potential Impact" Then
                    e.Appearance.BackColor = Color.FromArgb(238, 130, 238)
                Else
                    e.Appearance.BackColor = Color.FromArgb(transparencyvalue, 238, 130, 238)
                End If
            Case GetImpactTextFromEnum(ImpactEnum.Unknown)
                If e.Column.FieldName = "Potential Impact" Then
                    e.Appearance.BackColor = Color.LightGray
                Else
                    e.Appearance.BackColor = Color.FromArgb(transparencyvalue, 211, 211, 211)
                End If

        End Select

        Dim value As Boolean
        ' Every cell of a row is bold only when that row's Result text parses as True. The False,
        ' N/A and empty Result values of untriggered, output-less and group rows give regular
        ' text.
        If Boolean.TryParse(CStr(e.Node.GetValue("Result")), value) AndAlso value Then
            e.Appearance.FontStyleDelta = FontStyle.Bold
        Else
            e.Appearance.FontStyleDelta = FontStyle.Regular
        End If


    End Sub

    ''' <summary>
    ''' A tolerance whose type is not unitsPercent has its absolute value checked against 0.1. A
    ''' tolerance whose type is not unitsAbsolute has its relative value checked against 0.01. A
    ''' type that is neither is checked both ways. For example, a flow type of unitsPercent with
    ''' RelFlow 0.02 triggers because 0.02 &gt;= 0.01, and AbsFlow is not looked at.
    ''' </summary>
    Private Function DIAG_Gen_UnusualToleranceValues() As Boolean
        Return (SolutionData.PressureType <> zUnitsEnum.unitsPercent AndAlso SolutionData.AbsPressure >= 0.1) OrElse
      (SolutionData.FlowType <> zUnitsEnum.unitsPercent AndAlso SolutionData.AbsFlow >= 0.1) OrElse
      (SolutionData.TemperatureEnthalpyType <> zUnitsEnum.unitsPercent AndAlso SolutionData.AbsTemperatureEnthalpy >= 0.1) OrElse
      (SolutionData.ConcentrationType <> zUnitsEnum.unitsPercent AndAlso SolutionData.AbsConcentration >= 0.1) OrElse
      (SolutionData.PressureType <> zUnitsEnum.unitsAbsolute AndAlso SolutionData.RelPressure >= 0.01) OrElse
      (SolutionData.FlowType <> zUnitsEnum.unitsAbsolute AndAlso SolutionData.RelFlow >= 0.01) OrElse
      (SolutionData.TemperatureEnthalpyType <> zUnitsEnum.unitsAbsolute AndAlso SolutionData.RelTemperatureEnthalpy >= 0.01) OrElse
      (SolutionData.ConcentrationType <> zUnitsEnum.unitsAbsolute AndAlso SolutionData.RelConcentration >= 0.01)

    End Function

    ''' <summary>
    ''' Triggers when a flow or pressure relaxation is below 10.1 times its relative tolerance,
    ''' skipping a quantity whose type is unitsAbsolute. For example, RelFlow 0.0001 gives a limit
    ''' of 0.00101, so a FlowRelaxation of 0.001 triggers and 0.002 does not.
    ''' </summary>
    Private Function DIAG_Gen_RelaxationToleranceSameOrder() As Boolean
        Return (SolutionData.FlowType <> zUnitsEnum.unitsAbsolute AndAlso SolutionData.FlowRelaxation < 10.1 * SolutionData.RelFlow) OrElse
               (SolutionData.PressureType <> zUnitsEnum.unitsAbsolute AndAlso SolutionData.PressureRelaxation < 10.1 * SolutionData.RelPressure)
    End Function

    ''' <summary>
    ''' For each pipe, NSections x WavespeedSolver x TimeStepSeconds / LengthTotalFeet is compared
    ''' with 1, and the excess in percent is tested against 10. For example, 10 sections at 4000
    ''' ft/s with a 0.01 s step over 360 ft give 400 / 360 = 1.111, an excess of 11.1 percent, which
    ''' triggers. Only an excess is tested, so a ratio below 1 never triggers. The first pipe over
    ''' the limit ends the search.
    ''' </summary>
    Private Function DIAG_Gen_SectioningLargeVariance() As Boolean
        'this function assumes that the pipes are already sectioned

        Dim PercentWSVariance As Single
        For i = 1 To MaxPipeIndex
            'will compare current wavespeed to the pipe wavespeed once calibrated
            PercentWSVariance = (PipeObj(i).NSections * PipeObj(i).WavespeedSolver * TransientControl.TimeStepSeconds / PipeObj(i).LengthTotalFeet - 1) * 100.0F
            If PercentWSVariance > 10.0 Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Takes the smallest NSections over all pipes, starting from pipe 1, so at least one pipe must
    ''' exist. The check triggers when even that smallest count exceeds 5. For example, pipes with
    ''' 12, 8 and 6 sections give a minimum of 6 and trigger; adding a pipe with 3 sections brings
    ''' the minimum to 3 and clears it.
    ''' </summary>
    Private Function DIAG_Gen_SectioningExcessiveInControl() As Boolean
        '1st. check to see is the controlling pipe has more than 5 sections
        'this function assumes that the pipes are already sectioned

        Dim cpSections As Integer = PipeObj(1).NSections
        For i = 1 To MaxPipeIndex
            If PipeObj(i).NSections < cpSections Then
                cpSections = PipeObj(i).NSections
            End If
        Next
        If cpSections > 5 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Only the tolerance type and the relative value are compared with the defaults here, so a
    ''' change to the absolute value alone does not trigger this check; the flow and concentration
    ''' checks below work the same way.
    ''' </summary>
    Private Function DIAG_Gen_PressureTolerance(ByVal SolutionDataDefaults As SolutionInfo) As Boolean
        Return (SolutionDataDefaults.PressureType <> SolutionData.PressureType) OrElse (SolutionDataDefaults.RelPressure <> SolutionData.RelPressure)
    End Function

    Private Function DIAG_Gen_FlowTolerance(ByVal SolutionDataDefaults As SolutionInfo) As Boolean
        Return (SolutionDataDefaults.FlowType <> SolutionData.FlowType) OrElse (SolutionDataDefaults.RelFlow <> SolutionData.RelFlow)
    End Function

    ''' <summary>
    ''' Returns False whenever IsHeatTransferModeled is False, so a modified temperature or enthalpy
    ''' tolerance is only reported when heat transfer is modeled.
    ''' </summary>
    Private Function DIAG_Gen_TemperatureTolerance(ByVal SolutionDataDefaults As SolutionInfo) As Boolean
        Return (Output_Mod.IsHeatTransferModeled AndAlso ((SolutionDataDefaults.TemperatureEnthalpyType <> SolutionData.TemperatureEnthalpyType) OrElse
               (SolutionDataDefaults.RelTemperatureEnthalpy <> SolutionData.RelTemperatureEnthalpy)))
    End Function

    Private Function DIAG_Gen_ConcentrationTolerance(ByVal SolutionDataDefaults As SolutionInfo) As Boolean
        Return (SolutionDataDefaults.ConcentrationType <> SolutionData.ConcentrationType) OrElse (SolutionDataDefaults.RelConcentration <> SolutionData.RelConcentration)
    End Function

    ''' <summary>
    ''' Any relaxation type other than automatic is reported.
    ''' </summary>
    Private Function DIAG_Gen_RelaxationModified() As Boolean
        Return (SolutionData.RelaxationType <> zRelaxationEnum.relaxationAutomatic)
    End Function

    ''' <summary>
    ''' A change to any one of the three iteration limits triggers.
    ''' </summary>
    Private Function DIAG_Gen_IterationLimitsModified(ByVal SolutionDataDefaults As SolutionInfo) As Boolean

        Return ((SolutionDataDefaults.MaxIterations <> SolutionData.MaxIterations) OrElse (SolutionDataDefaults.MaxIterBetweenFlowChangeLowering <> SolutionData.MaxIterBetweenFlowChangeLowering)) OrElse
               ((SolutionDataDefaults.Max_Local_Iterations <> SolutionData.Max_Local_Iterations))


    End Function

    ''' <summary>
    ''' Any matrix method other than Gaussian is reported.
    ''' </summary>
    Private Function DIAG_Gen_MatrixMethodNotGaussian() As Boolean
        Return (SolutionData.MatrixMethod <> MatrixMethod_ModuleEnum.Gaussian)
    End Function

    ''' <summary>
    ''' A limit units value of None stands for no limit. Thanks to Option Compare Text, any casing
    ''' of None counts as no limit. The temperature check below follows the same rule.
    ''' </summary>
    Private Function DIAG_Gen_PressureLimitsImposed() As Boolean
        Return (SolutionData.MaxMinPressureLimitUnits <> "None")
    End Function

    Private Function DIAG_Gen_TemperatureLimitsImposed() As Boolean
        Return (SolutionData.MaxMinTemperatureLimitUnits <> "None")


    End Function

    ''' <summary>
    ''' Checks three groups of advanced steady settings against their defaults. A difference in any
    ''' single field of any group sets the result to True, and later groups never reset it to False.
    ''' </summary>
    Private Function DIAG_Gen_AdvancedParametersModified(ByVal SolutionDataDefaults As SolutionInfo) As Boolean
        Dim ReturnTest As Boolean = False
        'Advanced Params
        If (SolutionDataDefaults.FlowBalance <> SolutionData.FlowBalance) OrElse (SolutionDataDefaults.EnergyBalance <> SolutionData.EnergyBalance) Then _
            ReturnTest = True

        If (SolutionDataDefaults.CheckRelaxResistance <> SolutionData.CheckRelaxResistance) OrElse
           (SolutionDataDefaults.ResistanceTol <> SolutionData.ResistanceTol) OrElse
           (SolutionDataDefaults.DisableEnthalpyMatchLogic <> SolutionData.DisableEnthalpyMatchLogic) OrElse
           (SolutionDataDefaults.UseImprovedStagStaticMethod <> SolutionData.UseImprovedStagStaticMethod) OrElse
           (SolutionDataDefaults.PressureMinAllowed <> SolutionData.PressureMinAllowed) Then _
            ReturnTest = True


        If (SolutionDataDefaults.KnownCvxTTurbulentTolerance <> SolutionData.KnownCvxTTurbulentTolerance) Then _
            ReturnTest = True

        Return ReturnTest
    End Function

    Private Function DIAG_Gen_AdvancedParametersModified(ByVal TransientControlDefaults As TransientControlStyle) As Boolean
        Dim ReturnTest As Boolean

        Return ReturnTest
    End Function

    Private Function DIAG_Gen_FluidDataNotConstant() As Boolean
        ' Any variable-properties setting other than constant is reported.
        Return (SystemData.VariableProperties <> VariablePropertiesEnum.propertiesConstant)
    End Function

    Private Function DIAG_Gen_FluidUnusualProperties() As Boolean
        Dim ReturnTest As Boolean

        Return ReturnTest
    End Function

    ''' <summary>
    ''' A change to either the heat exchanger or the pipe thermal section count triggers.
    ''' </summary>
    Private Function DIAG_Gen_HeatTransferSectioningModified(ByVal SolutionDataDefaults As SolutionInfo) As Boolean
        Return (SolutionDataDefaults.NumHEXThermSections <> SolutionData.NumHEXThermSections) OrElse
               (SolutionDataDefaults.NumPipeThermSections <> SolutionData.NumPipeThermSections)
    End Function

    Private Function DIAG_Gen_ViscosityModelNotNewtonian() As Boolean
        ' Reads the system-wide viscosity model; a pipe's own viscosity model is tested separately
        ' in the Reynolds output check.
        Return (SystemData.ViscosityData.chb <> zViscosityModel.viscosityNewtonian)
    End Function

    Private Function DIAG_Gen_NFPAEnabled() As Boolean
        ' Any NFPA access mode other than off is reported.
        Return (GeneralPref.NFPAAccessMode <> zNFPAAccessMode.NFPAAccessModeEnum.NFPAOff)
    End Function

    ''' <summary>
    ''' Compares nine fields: ambient pressure and its variation, the gravity source and value, the
    ''' variable gravity flag, and standard temperature and pressure with their units. A change of
    ''' units alone triggers, even when the value describes the same quantity.
    ''' </summary>
    Private Function DIAG_Gen_EnvironmentalPropertiesModified(ByVal SystemDataDefaults As SystemProperties) As Boolean
        Return (SystemDataDefaults.AmbientPressureVariation <> SystemData.AmbientPressureVariation) OrElse
               (SystemDataDefaults.AmbientPressure <> SystemData.AmbientPressure) OrElse
               (SystemDataDefaults.AccelerationSource <> SystemData.AccelerationSource) OrElse
               (SystemDataDefaults.Gravity <> SystemData.Gravity) OrElse
               (SystemDataDefaults.VariableGExists <> SystemData.VariableGExists) OrElse
               (SystemDataDefaults.STPTemperature <> SystemData.STPTemperature) OrElse
               (SystemDataDefaults.STPTemperatureUnits <> SystemData.STPTemperatureUnits) OrElse
               (SystemDataDefaults.STPPressure <> SystemData.STPPressure) OrElse
               (SystemDataDefaults.STPPressureUnits <> SystemData.STPPressureUnits)
    End Function

    Private Function DIAG_Gen_TransitionReynoldsNumbersModified(ByVal SystemDataDefaults As SystemProperties) As Boolean
        ' A change to either the laminar or the turbulent transition Reynolds number triggers.
        Return (SystemDataDefaults.ReTransLam <> SystemData.ReTransLam) OrElse
               (SystemDataDefaults.ReTransTurb <> SystemData.ReTransTurb)
    End Function

    ''' <summary>
    ''' Walks the settings in order and returns True at the first difference. It compares the
    ''' correction method, the turbulent flag and the ATKF method first, then GetBit indices 1 to 4
    ''' of KCorrectForNonnewtonian. Only when all of these match does the junction-usage setting
    ''' decide the result. For example, settings that differ only at index 3 fail that comparison
    ''' and fall through to the final Return True.
    ''' </summary>
    Private Function DIAG_Gen_LaminarAndNonNewtonianCorrectionsModified(ByVal SystemDataDefaults As SystemProperties) As Boolean
        Dim index As Integer

        If SystemDataDefaults.KCorrectForNonnewtonianMethod = SystemData.KCorrectForNonnewtonianMethod AndAlso
           SystemDataDefaults.UseATKFInTurbulent = SystemData.UseATKFInTurbulent AndAlso
              SystemDataDefaults.ATKFMethod = SystemData.ATKFMethod Then
            index = 1
            If GetBit(index, SystemDataDefaults.KCorrectForNonnewtonian) = GetBit(index, SystemData.KCorrectForNonnewtonian) Then
                index = 2
                If GetBit(index, SystemDataDefaults.KCorrectForNonnewtonian) = GetBit(index, SystemData.KCorrectForNonnewtonian) Then
                    index = 3
                    If GetBit(index, SystemDataDefaults.KCorrectForNonnewtonian) = GetBit(index, SystemData.KCorrectForNonnewtonian) Then
                        index = 4
                        If GetBit(index, SystemDataDefaults.KCorrectForNonnewtonian) = GetBit(index, SystemData.KCorrectForNonnewtonian) Then
                            Return (SystemDataDefaults.KCorrectForNonnewtonianJctsUsed <> SystemData.KCorrectForNonnewtonianJctsUsed)
                        End If
                    End If
                End If
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' The stop flags are converted to Boolean before comparing, so any two non-zero values count
    ''' as equal. The two criteria fields are compared directly.
    ''' </summary>
    Private Function DIAG_Gen_ArtificialTransientDetectionModified(ByVal TransientControlDefaults As TransientControlStyle) As Boolean
        Return ((TransientControl.ArtificialTransientCriteria <> TransientControlDefaults.ArtificialTransientCriteria) OrElse
                (TransientControl.ArtificialTransientMinFlowCriteria <> TransientControlDefaults.ArtificialTransientMinFlowCriteria)) OrElse
                (Convert.ToBoolean(TransientControl.StopOnArtificialTransient) <> Convert.ToBoolean(TransientControlDefaults.StopOnArtificialTransient))


    End Function

    Private Function DIAG_Gen_CavitationModelingDisabled() As Boolean
        ' Only the cavitation model set to none is reported; DGCM and every other model pass.
        Return (TransientControl.CavitationModel = cavitationModelEnum.cavitationModelNone)
    End Function

    ''' <summary>
    ''' Returns False for any cavitation model other than DGCM. PSI is compared with the literal
    ''' 0.95 rather than with a default. The void fraction, its reference pressure and that
    ''' pressure's units are compared with TransientControlDefaults.
    ''' </summary>
    Private Function DIAG_Gen_DGCMParamsModified(ByVal TransientControlDefaults As TransientControlStyle) As Boolean
        Return ((TransientControl.CavitationModel = cavitationModelEnum.cavitationModelDGCM) AndAlso
                (((TransientControl.PSI <> 0.95F) OrElse
                  (TransientControl.VoidFraction <> TransientControlDefaults.VoidFraction) OrElse
                  (TransientControl.VoidFractionReferencePressure <> TransientControlDefaults.VoidFractionReferencePressure)) OrElse
                 (TransientControl.VoidFractionReferencePressureUnits <> TransientControlDefaults.VoidFractionReferencePressureUnits)))


    End Function

    Private Function DIAG_Gen_LimitedStepsSavedToOutput() As Boolean
        ' A save frequency of exactly 1 passes; any other value triggers.
        Return (TransientControl.Frequency <> 1)
    End Function

    Private Function DIAG_Gen_TimeVaryingFrictionNotTVSimple() As Boolean
        ' Any transient friction model other than TV_Simple is reported.
        Return (TransientControl.TransientFrictionModel <> transientFrictionModelEnum.TV_Simple)
    End Function

    Private Function DIAG_Pipe_FrictionModelNotAbsolute(PipeIndex As Integer) As Boolean
        Return (PipeObj(PipeIndex).RoughnessType <> 0)
    End Function

    Private Function DIAG_Pipe_UserSpecifiedSizeUsed(PipeIndex As Integer) As Boolean
        ' A material of None is reported as user specified; Option Compare Text makes this match
        ' case-insensitive.
        Return (PipeObj(PipeIndex).Material = "None")
    End Function

    Private Function DIAG_Pipe_ExcessiveSections(PipeIndex As Integer) As Boolean
        Return (PipeObj(PipeIndex).NSections > 500)
    End Function

    Private Function DIAG_PipeTransOutput_CavitationBelowWarningLevel(PipeIndex As Integer) As Boolean
        Dim ReturnTest As Boolean

        Return ReturnTest
    End Function

    ''' <summary>
    ''' IDFeet is multiplied by 12 before the comparisons, and the length is also multiplied by 12
    ''' in the percentage, so the ratio uses both in one scale. The 1.0 limit applies to the
    ''' diameter after multiplying. For example, IDFeet 0.5 and a length of 10 give 6 and 120, a
    ''' ratio of 5 percent, with 6 not below 1.0 and 10 not below 0.5, so nothing triggers; a length
    ''' of 0.4 would trigger.
    ''' </summary>
    Private Function DIAG_Pipe_UnusualDimensions(PipeIndex As Integer) As Boolean
        Dim PipeLengthFeet As Single
        Dim PipeDiameterFeet As Single
        Dim PipeDiameterPercentOfLength As Single
        Dim LengthUnits As String
        Dim DiameterUnits As String

        PipeLengthFeet = PipeObj(PipeIndex).LengthTotalFeet
        PipeDiameterFeet = PipeObj(PipeIndex).IDFeet * 12.0
        PipeDiameterPercentOfLength = (PipeDiameterFeet / (PipeLengthFeet * 12.0)) * 100.0

        LengthUnits = PipeObj(PipeIndex).LengthUnits
        DiameterUnits = PipeObj(PipeIndex).IDUnits

        If (PipeLengthFeet < 0.5) OrElse (PipeDiameterPercentOfLength >= 50) OrElse (PipeDiameterFeet < 1.0) Then
            Return True
        Else
            Return False

        End If


    End Function

    Private Function DIAG_Pipe_UnusualWavespeed(PipeIndex As Integer) As Boolean
        Dim ReturnTest As Boolean

        Return ReturnTest
    End Function

    ''' <summary>
    ''' The inner expression is True only when all three design factors lie within 0.5 to 5
    ''' inclusive, and comparing it with False reports any pipe where one is outside. For example,
    ''' factors 1, 0.4 and 1 trigger because 0.4 &lt; 0.5, while values of exactly 0.5 or 5 do not.
    ''' </summary>
    Private Function DIAG_Pipe_UnusualDesignFactors(PipeIndex As Integer) As Boolean
        Return ((PipeObj(PipeIndex).DesignFactor >= 0.5) AndAlso (PipeObj(PipeIndex).DesignFactor <= 5.0) AndAlso
                (PipeObj(PipeIndex).DesignFactorLosses >= 0.5) AndAlso (PipeObj(PipeIndex).DesignFactorLosses <= 5.0) AndAlso
                (PipeObj(PipeIndex).DesignFactorHeatTransfer >= 0.5) AndAlso (PipeObj(PipeIndex).DesignFactorHeatTransfer <= 5.0)) = False

    End Function

    ''' <summary>
    ''' Any non-zero reference pressure is counted as a stagnant region in use.
    ''' </summary>
    Private Function DIAG_Pipe_StagnantRegionUsed(PipeIndex As Integer) As Boolean
        Return (PipeObj(PipeIndex).ReferencePressure <> 0.0)


    End Function
    ''' <summary>
    ''' Both thin-walled restraint types and the buried restraint are reported under this check.
    ''' </summary>
    Private Function DIAG_Pipe_UsingThinWallCorrelation(PipeIndex As Integer) As Boolean
        Return (PipeObj(PipeIndex).RestraintType = GeometryData.zRestraintEnum.restraintThinWalled1) OrElse
               (PipeObj(PipeIndex).RestraintType = GeometryData.zRestraintEnum.restraintThinwalled2) OrElse
               (PipeObj(PipeIndex).RestraintType = GeometryData.zRestraintEnum.restraintBuried)
    End Function

    Private Function DIAG_Pipe_PartiallyFullUsed(PipeIndex As Integer) As Boolean
        Return (PipeObj(PipeIndex).SupportsPartiallyFull)
    End Function

    ''' <summary>
    ''' Finds the pipe's index in the output file from its number, then reads the pipe's value at
    ''' item index 15. A reading below zero triggers unless it equals the flag value from
    ''' GetSpecialOutputFlags(4), which is not counted. Without an open file the result is False,
    ''' and Run_Diagnostic separately marks the row Unknown.
    ''' </summary>
    Private Function DIAG_PipeSteadyOutput_NegativeAbsolutePressuresExist(PipeIndex As Integer) As Boolean
        Dim SteadyIndex As Integer
        Dim SteadyPres As Single
        Dim ReturnTest As Boolean

        If OpenTransFile() Then
            SteadyIndex = TransOutFile.GetObjIndexFromTag(TransObjTypeEnum.TransObjTypePipe, PipeObj(PipeIndex).Number)

            SteadyPres = TransOutFile.GetSingleValue(TransObjTypeEnum.TransObjTypePipe, SteadyIndex, 15)


            ReturnTest = ((SteadyPres < 0) AndAlso (SteadyPres <> CSng(GetSpecialOutputFlags(4))))

        Else
            ReturnTest = False
        End If

        Return ReturnTest
    End Function

    ''' <summary>
    ''' Only pipes whose viscosity model is Power Law or Bingham are tested. Their reading at item
    ''' index 89 must exceed 100000 to trigger, so exactly 100000 does not.
    ''' </summary>
    Private Function DIAG_PipeSteadyOutput_NonNewtonianWithHighReynolds(PipeIndex As Integer) As Boolean
        Dim SteadyIndex As Integer
        Dim Reynolds As Single
        Dim ReturnTest As Boolean

        If OpenTransFile() Then
            SteadyIndex = TransOutFile.GetObjIndexFromTag(TransObjTypeEnum.TransObjTypePipe, PipeObj(PipeIndex).Number)

            If (PipeObj(PipeIndex).ViscosityData.chb = zViscosityModel.viscosityNonNewtonianPowerLaw) OrElse
               (PipeObj(PipeIndex).ViscosityData.chb = zViscosityModel.viscosityNonNewtonianBingham) Then
                Reynolds = TransOutFile.GetSingleValue(TransObjTypeEnum.TransObjTypePipe, SteadyIndex, 89)
                ReturnTest = (Reynolds > 100000)
            Else
                ReturnTest = False
            End If


        Else
            ReturnTest = False
        End If

        Return ReturnTest
    End Function

    ''' <summary>
    ''' The result comes from the pipe object's LaminarOrNonNewtonianCorrectionWasApplied flag. The
    ''' output file only has to be open; if it is not, the check returns False.
    ''' </summary>
    Private Function DIAG_PipeSteadyOutput_LaminarCorrectionWasApplied(PipeIndex As Integer) As Boolean
        Dim SteadyIndex As Integer

        If OpenTransFile() Then
            SteadyIndex = TransOutFile.GetObjIndexFromTag(TransObjTypeEnum.TransObjTypePipe, (PipeObj(PipeIndex).Number))
            Return PipeObj(PipeIndex).LaminarOrNonNewtonianCorrectionWasApplied
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Compares the sign of each connected pipe's signed index with the sign of the first one; any
    ''' mismatch means pipes are referenced in both directions. For example, signed indices 3 and -7
    ''' differ in sign and trigger, while 3 and 7 do not. A single connected pipe cannot mix
    ''' directions, so it returns False early.
    ''' </summary>
    Private Function DIAG_Jct_AssignedPressurePipesInAndOut(JctIndex As Integer) As Boolean
        'If the jct is not an assigned pressure then no need to test.
        If JctObj(JctIndex).JctType <> zJunctionType.typeAssignedPressure Then
            Return False
        ElseIf JctObj(JctIndex).NumberOfPipes = 1 Then
            Return False
        Else
            For Index As Integer = 2 To JctObj(JctIndex).NumberOfPipes
                If Math.Sign(JctObj(JctIndex).PipeIndexSigned(Index)) <> Math.Sign(JctObj(JctIndex).PipeIndexSigned(1)) Then
                    Return True
                End If
            Next
            Return False
        End If
    End Function

    Private Function DIAG_Jct_ControlValveDefaultActionsModified(JctIndex As Integer) As Boolean
        'If the jct is not a control valve then there is no need to test.
        If JctObj(JctIndex).JctType <> zJunctionType.typeControlValve Then
            Return False
        Else
            Return (JctObj(JctIndex).JControlValve.UseDefaultFailureAction = False)
        End If
    End Function

    ''' <summary>
    ''' Applies only to valves and control valves. Each one's open-percent profile is interpolated
    ''' at 0, and a non-zero value triggers. A profile with no data points, or a valve whose value
    ''' at 0 is 0, reaches the end without an explicit Return and so yields False, the Boolean
    ''' default.
    ''' </summary>
    Private Function DIAG_Jct_ValveCVvsOpenMissingZeroZeroPoint(JctIndex As Integer) As Boolean
        If (JctObj(JctIndex).JctType <> zJunctionType.typeControlValve) And (JctObj(JctIndex).JctType <> zJunctionType.typeValve) Then
            Return False
        Else
            If (JctObj(JctIndex).JctType = zJunctionType.typeValve) Then
                If JctObj(JctIndex).JValve.OpenPctInfo.NumDataPoints > 0 Then
                    If JctObj(JctIndex).JValve.OpenPctInfo.GetInterpolatedValue(0) <> 0 Then
                        Return True
                    Else
                    End If

                End If
            Else
                If JctObj(JctIndex).JControlValve.OpenPctInfo.NumDataPoints > 0 Then
                    If JctObj(JctIndex).JControlValve.OpenPctInfo.GetInterpolatedValue(0, 1) <> 0 Then
                        Return True
                    Else
                    End If
                End If
                Return False
            End If

        End If
    End Function

    Private Function DIAG_Jct_DetailedTeesUsed(JctIndex As Integer) As Boolean
        'If not a Tee or not detailed cases return false.
        If (JctObj(JctIndex).JctType <> zJunctionType.typeTeeWye) OrElse
           (JctObj(JctIndex).JTeeWye.LossType = zTeeLossTypeEnum.SimpleTee) Then
            Return False
        Else
            Return True
        End If
    End Function

    Private Function DIAG_Jct_AutoOrientRecognizable(JctIndex As Integer) As Boolean
        'If not a Tee return false.
        'Get orientation of jct and compare to method of resolution
        'If detailed tee and orintation different from workspace, then true

        'If not detailed tee size 1- Return false
        'If workspace wasthen and jct is isometric, return false because if was Isometric orientation and now is isometric then all set
        'If workspace was pre v7, 
        '     then Get size one tee orientation
        '     If it is reduced, true assuming that in preV7 we decided to set the diameter of the tee
        'If workspace was post v7
        'If it is isometric then isometric tees (the only kind) are fine
        Dim IsWorkSpaceIsometric As Boolean = (FORMWorkspace.DiagramWS.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.Isometric)
        ' Only tees or wyes in automatic layout are compared with the workspace draw style, so a
        ' manual arrangement never triggers.
        Return (JctObj(JctIndex).JctType = zJunctionType.typeTeeWye) AndAlso
                ((JctObj(JctIndex).JTeeWye.DiagramArrangementMode = TeeWyeDiagramArrangementEnum.AutomaticLayout) AndAlso
                 (Graphics.DoesJctTeeWyeOrientationMatchWorkspace(JctIndex, IsWorkSpaceIsometric) = False))
    End Function

    ''' <summary>
    ''' Infinite pipe is detected as an assigned pressure or assigned flow junction whose transient
    ''' special condition is condInputHGLAndResistance. Every other junction type returns False.
    ''' </summary>
    Private Function DIAG_Jct_InfinitePipeUsed(JctIndex As Integer) As Boolean
        Return ((JctObj(JctIndex).JctType = zJunctionType.typeAssignedPressure) AndAlso
                (JctObj(JctIndex).JPresKnown.TransientSpecialCondition = transientSpecialConditionEnum.condInputHGLAndResistance)) OrElse
               ((JctObj(JctIndex).JctType = zJunctionType.typeAssignedFlow) AndAlso
                (JctObj(JctIndex).JFlowKnown.TransientSpecialCondition = transientSpecialConditionEnum.condInputHGLAndResistance))
    End Function

    ''' <summary>
    ''' The long condition is True when the junction is not one of the nine listed types using the
    ''' resistance loss model, and the check then returns False. For a listed type using that model,
    ''' it triggers only when a raw data set is named and that set holds fewer than 3 points. A name
    ''' of None, matched without case, means there is no data set and nothing triggers.
    ''' </summary>
    Private Function DIAG_Jct_ResistanceCurveLessThanThreePoints(JctIndex As Integer) As Boolean
        If (JctObj(JctIndex).JctType <> zJunctionType.typeValve OrElse JctObj(JctIndex).JValve.LossType <> lossModelEnum.lossModelResistance) AndAlso
               (JctObj(JctIndex).JctType <> zJunctionType.typeCheckValve OrElse JctObj(JctIndex).JCheckValve.LossType <> lossModelEnum.lossModelResistance) AndAlso
               (JctObj(JctIndex).JctType <> zJunctionType.typeReliefValve OrElse JctObj(JctIndex).JReliefValve.LossType <> lossModelEnum.lossModelResistance) AndAlso
               (JctObj(JctIndex).JctType <> zJunctionType.typeOrifice OrElse JctObj(JctIndex).JOrifice.LossType <> lossModelEnum.lossModelResistance) AndAlso
               (JctObj(JctIndex).JctType <> zJunctionType.typeVenturi OrElse JctObj(JctIndex).JVenturi.LossType <> lossModelEnum.lossModelResistance) AndAlso
               (JctObj(JctIndex).JctType <> zJunctionType.typeScreen OrElse JctObj(JctIndex).JScreen.LossType <> lossModelEnum.lossModelResistance) AndAlso
               (JctObj(JctIndex).JctType <> zJunctionType.typeHeatExchanger OrElse JctObj(JctIndex).JHeatExch.LossType <> lossModelEnum.lossModelResistance) AndAlso
               (JctObj(JctIndex).JctType <> zJunctionType.typeSpray OrElse JctObj(JctIndex).JSpray.LossType <> lossModelEnum.lossModelResistance) AndAlso
               (JctObj(JctIndex).JctType <> zJunctionType.typeGeneralComponent OrElse JctObj(JctIndex).JGenComp.LossType <> lossModelEnum.lossModelResistance) Then
            Return False
        Else
            If (JctObj(JctIndex).RawDataFileName <> "None") AndAlso (ComponentData.RawDataManager.RawDataSet(ComponentData.RawDataManager.GetDataSetIndex(JctObj(JctIndex).RawDataFileName)).NumDataPoints < 3) Then
                Return True
            Else
                Return False
            End If
        End If

    End Function

    ''' <summary>
    ''' Picks the loss component for the nine supported junction types as a late-bound Object.
    ''' Members such as LossType, CurveFitType and CurveFitConstant are therefore resolved at run
    ''' time and must exist on every listed component type. Only the polynomial loss model is
    ''' examined; every other junction type or loss model returns False.
    ''' </summary>
    Private Function DIAG_Jct_ResistanceCurveHasOffset(Jctindex As Integer) As Boolean
        Dim ValveAsObject As Object

        Select Case JctObj(Jctindex).JctType
            Case zJunctionType.typeValve
                ValveAsObject = JctObj(Jctindex).JValve
            Case zJunctionType.typeCheckValve
                ValveAsObject = JctObj(Jctindex).JCheckValve
            Case zJunctionType.typeReliefValve
                ValveAsObject = JctObj(Jctindex).JReliefValve
            Case zJunctionType.typeOrifice
                ValveAsObject = JctObj(Jctindex).JOrifice
            Case zJunctionType.typeVenturi
                ValveAsObject = JctObj(Jctindex).JVenturi
            Case zJunctionType.typeScreen
                ValveAsObject = JctObj(Jctindex).JScreen
            Case zJunctionType.typeHeatExchanger
                ValveAsObject = JctObj(Jctindex).JHeatExch
            Case zJunctionType.typeSpray
                ValveAsObject = JctObj(Jctindex).JSpray
            Case zJunctionType.typeGeneralComponent
                ValveAsObject = JctObj(Jctindex).JGenComp
            Case Else
                Return False
        End Select
        If Not ValveAsObject.LossType = lossModelEnum.lossModelPolynomial Then
            Return False
        Else
            ' The allowed zero-flow loss is 5 percent of the largest Y value in the junction's raw
            ' data set, or zero when no data set is named. For example, a maximum loss of 20 gives
            ' a tolerance of 1, so a magnitude of 1.5 triggers and 0.8 does not.
            Dim PercentageOfLoss As Double = 0.05
            Dim LossTolerance As Single
            Dim rdsUsed As RawDataSet
            Dim rdsName As String
            Dim MaxLossEntered As Single

            rdsName = JctObj(Jctindex).RawDataFileName
            If rdsName <> "None" Then
                rdsUsed = ComponentData.RawDataManager.RawDataSet(ComponentData.RawDataManager.GetDataSetIndex(rdsName))
                MaxLossEntered = rdsUsed.GetMaxYValue(1)
                LossTolerance = PercentageOfLoss * MaxLossEntered
            Else
                LossTolerance = 0
            End If
            With ValveAsObject
                If .CurveFitType = GlobalDeclarations.curvefittypeEnums.curvefittypePolynomial Then

                    ' The constant term at index 0 is compared by magnitude, so a large negative
                    ' offset triggers just as a positive one does.
                    If Math.Abs(.CurveFitConstant(0)) > LossTolerance Then
                        Return True
                    Else

                    End If
                ElseIf .CurveFitType = GlobalDeclarations.curvefittypeEnums.curvefittypeXYInterpolation Then
                    ' For an XY interpolation fit, the raw data set itself is interpolated at zero
                    ' flow and its magnitude is tested against the same tolerance.
                    If Math.Abs(rdsUsed.GetInterpolatedValue(0)) > LossTolerance Then
                        Return True
                    Else

                    End If
                End If

                Return False
            End With

        End If
    End Function

    ''' <summary>
    ''' Looks for a positive flow at which the polynomial loss stops increasing. For a polynomial
    ''' fit, the coefficients are read from CurveFitConstant(1) upward, the constant term being
    ''' irrelevant to the slope, and the slope's roots are compared with a tolerance of 0.0001. For
    ''' an XY interpolation fit, the Y values must strictly increase. Junction selection and the
    ''' polynomial-only rule are the same as in DIAG_Jct_ResistanceCurveHasOffset.
    ''' </summary>
    Private Function DIAG_Jct_ResistanceCurvePoorlyFormed(JctIndex As Integer) As Boolean
        Dim ValveAsObject As Object
        Dim poly(4) As Double  'holds up to 4th order polynomial just cause and it won't hurt.
        Dim zz As Double
        Dim a As Double
        Dim b As Double
        Dim c As Double         'polynomial coefficient

        Dim root1 As Double
        Dim root2 As Double
        Dim root3 As Double
        Dim numroots As Integer

        Select Case JctObj(JctIndex).JctType
            Case zJunctionType.typeValve
                ValveAsObject = JctObj(JctIndex).JValve
            Case zJunctionType.typeCheckValve
                ValveAsObject = JctObj(JctIndex).JCheckValve
            Case zJunctionType.typeReliefValve
                ValveAsObject = JctObj(JctIndex).JReliefValve
            Case zJunctionType.typeOrifice
                ValveAsObject = JctObj(JctIndex).JOrifice
            Case zJunctionType.typeVenturi
                ValveAsObject = JctObj(JctIndex).JVenturi
            Case zJunctionType.typeScreen
                ValveAsObject = JctObj(JctIndex).JScreen
            Case zJunctionType.typeHeatExchanger
                ValveAsObject = JctObj(JctIndex).JHeatExch
            Case zJunctionType.typeSpray
                ValveAsObject = JctObj(JctIndex).JSpray
            Case zJunctionType.typeGeneralComponent
                ValveAsObject = JctObj(JctIndex).JGenComp
            Case Else
                Return False
        End Select
        If Not ValveAsObject.LossType = lossModelEnum.lossModelPolynomial Then
            Return False
        Else
            Dim tolerance As Single = 0.0001

            With ValveAsObject
                If .CurveFitType = GlobalDeclarations.curvefittypeEnums.curvefittypePolynomial Then
                    ' The count of constants sets the degree. A count of 1 means a constant-only
                    ' curve, which has no slope to test and passes.
                    Select Case .NumCurveFitConsts
                        Case 1

                        ' For a linear loss c x, a coefficient below 0.0001 means a flat or
                        ' falling curve. For example, c = 0 triggers and c = 0.5 does not.
                        Case 2
                            c = .CurveFitConstant(1)
                            If c < tolerance Then
                                Return True
                            End If
                        ' The quadratic b x^2 + c x has slope c + 2 b x, which is zero at -c / (2
                        ' b). That point lies at positive flow exactly when -c / b is positive, so
                        ' only the sign and the tolerance matter. For example, c = -2 and b = 1
                        ' give 2 and trigger, the curve falling until x = 1.
                        Case 3
                            b = .CurveFitConstant(2)
                            c = .CurveFitConstant(1)
                            If (-c / b) > tolerance Then
                                Return True
                            End If
                        ' The cubic a x^3 + b x^2 + c x has slope 3 a x^2 + 2 b x + c. QUADRATIC
                        ' puts its roots in root1 and root2, and a root beyond the tolerance marks
                        ' a turning point at positive flow. For example, a = 1, b = -3 and c = 2
                        ' give the slope 3x^2 - 6x + 2, with roots near 0.42 and 1.58, so the
                        ' check triggers.
                        Case 4
                            a = .CurveFitConstant(3)
                            b = .CurveFitConstant(2)
                            c = .CurveFitConstant(1)
                            poly(2) = 3.0 * a
                            poly(1) = 2.0 * b
                            Call PolynomialRoot_Mod.QUADRATIC(poly(2), poly(1), c, root1, root2, numroots)
                            If root1 > tolerance OrElse root2 > tolerance Then
                                Return True
                            End If

                        ' For the quartic, a non-zero leading coefficient makes the slope a cubic,
                        ' which CUBIC solves; otherwise the quadratic case repeats. After
                        ' QUADRATIC, root3 keeps its initial 0, so it cannot trigger by itself in
                        ' that branch.
                        Case 5
                            zz = .CurveFitConstant(4)
                            a = .CurveFitConstant(3)
                            b = .CurveFitConstant(2)
                            c = .CurveFitConstant(1)

                            If zz <> 0 Then
                                poly(3) = 4.0 * zz
                                poly(2) = 3.0 * a
                                poly(1) = 2.0 * b
                                Call PolynomialRoot_Mod.CUBIC(poly(3), poly(2), poly(1), c, root1, root2, root3, numroots)
                            Else
                                poly(2) = 3.0 * a
                                poly(1) = 2.0 * b
                                Call PolynomialRoot_Mod.QUADRATIC(poly(2), poly(1), c, root1, root2, numroots)
                            End If

                            If (root1 > tolerance) OrElse (root2 > tolerance) OrElse (root3 > tolerance) Then
                                Return True
                            End If
                    End Select
                ' The named raw data set supplies the Y values in order, and each must be strictly
                ' greater than the one before. For example, 1, 3, 3 triggers at the equal pair,
                ' while 1, 2, 4 passes.
                ElseIf .CurveFitType = GlobalDeclarations.curvefittypeEnums.curvefittypeXYInterpolation Then
                    With ComponentData.RawDataManager.RawDataSet(ComponentData.RawDataManager.GetDataSetIndex(JctObj(JctIndex).RawDataFileName))
                        'Needed to implement the check for at least 2 datapoints since must loop from 1 to 0.
                        If .NumValidYDataPoints(1) < 2 Then Return True
                        For i = 1 To (.NumValidYDataPoints(1) - 1)
                            If .YValue(i, 1) >= .YValue(i + 1, 1) Then
                                Return True
                            End If
                        Next
                    End With
                End If

                Return False
            End With

        End If
    End Function

    ''' <summary>
    ''' Expresses the trim as a multiplier: the impeller ratio directly, or the impeller size
    ''' divided by the current configuration's impeller diameter. Variation by rotational speed is
    ''' never flagged. The accepted range is 0.8 to 1.0 inclusive. For example, a size of 9 against
    ''' a diameter of 10 gives 0.9 and passes, 7.5 gives 0.75 and triggers, and 10.5 gives 1.05 and
    ''' also triggers.
    ''' </summary>
    Private Function DIAG_Jct_ImpellerTrimUnreasonable(JctIndex As Integer) As Boolean
        Dim ReturnTest As Boolean
        Dim ImpellerTrimMultiplier As Single
        If JctObj(JctIndex).JctType <> zJunctionType.typePump Then
            Return False
        Else
            ReturnTest = False

            Select Case JctObj(JctIndex).JPump.ImpellerVariationType
                Case zImpellerVariationTypeEnum.ImpellerVariationRotationalSpeed
                    Return False

                Case zImpellerVariationTypeEnum.ImpellerVariationRatio
                    ImpellerTrimMultiplier = JctObj(JctIndex).JPump.ImpellerRatio


                Case zImpellerVariationTypeEnum.ImpellerVariationSize
                    ImpellerTrimMultiplier = JctObj(JctIndex).JPump.ImpellerSize / JctObj(JctIndex).JPump.PumpConfig(JctObj(JctIndex).JPump.CurrentConfig).ImpellerDia


            End Select

            If (ImpellerTrimMultiplier < 0.8) OrElse (ImpellerTrimMultiplier > 1.0) Then ReturnTest = True

            Return ReturnTest

        End If

    End Function

    ''' <summary>
    ''' More than one parallel pump or more than one series pump triggers; counts of 1 and 1 do not.
    ''' </summary>
    Private Function DIAG_Jct_MultiplePumpsInJunction(JctIndex As Integer) As Boolean
        If JctObj(JctIndex).JctType <> zJunctionType.typePump Then
            Return False
        Else
            Return (JctObj(JctIndex).JPump.NumberParallelPumps > 1 OrElse JctObj(JctIndex).JPump.NumberSeriesPumps > 1)
        End If
    End Function

    ''' <summary>
    ''' A current configuration index of 0 returns False without reading PumpConfig. Otherwise the
    ''' current configuration's NPSH affinity exponent must be exactly 2 to pass.
    ''' </summary>
    Private Function DIAG_Jct_NPSHRAffinityExponentModified(JctIndex As Integer) As Boolean
        If JctObj(JctIndex).JctType <> zJunctionType.typePump Then
            Return False
        Else
            If JctObj(JctIndex).JPump.CurrentConfig = 0 Then
                Return False
            Else
                Return (JctObj(JctIndex).JPump.PumpConfig(JctObj(JctIndex).JPump.CurrentConfig).NPSHAffinityExponent <> 2)
            End If
        End If
    End Function

    ''' <summary>
    ''' Only submerged pumps are examined. With a Head surface type, the submerged pressure is
    ''' converted to feet and triggers when it is below the junction's first elevation. Otherwise it
    ''' is converted to psid and triggers unless it exceeds the ambient pressure, also converted to
    ''' psid. For example, 10 psi against an ambient of 14.7 psi gives a negative difference and
    ''' triggers.
    ''' </summary>
    Private Function DIAG_Jct_UnusualSubmergedPumpInput(JctIndex As Integer) As Boolean
        Dim ReturnTest As Boolean

        If JctObj(JctIndex).JctType <> zJunctionType.typePump Then
            Return False
        Else
            If Not JctObj(JctIndex).JPump.SubmergedPump = SubmergedPumpEnum.yesSubmergedPump Then
                Return False
            End If

            ReturnTest = False
            If JctObj(JctIndex).JPump.SubmergedPumpSurfaceType = SubmergedPumpSurfaceTypeEnum.Head Then
                If JctObj(JctIndex).JPump.SubmergedPumpPressure * Convert_To_Feet(JctObj(JctIndex).JPump.SubmergedPumpPressureUnits) < JctObj(JctIndex).JctElevation(1) Then
                    ReturnTest = True
                End If
            Else
                If JctObj(JctIndex).JPump.SubmergedPumpPressure * Convert_To_psid(JctObj(JctIndex).JPump.SubmergedPumpPressureUnits) - ComponentData.SystemData.AmbientPressure * Convert_To_psid(ComponentData.SystemData.AmbientPressureUnits) <= 0 Then
                    ReturnTest = True
                End If
            End If

            Return ReturnTest
        End If
    End Function

    Private Function DIAG_Jct_AirValveExtNotAtmospheric(JctIndex As Integer) As Boolean
        Dim ReturnTest As Boolean

        Return ReturnTest
    End Function

    Private Function DIAG_Jct_AirValveInitialGasMass(JctIndex As Integer) As Boolean
        Dim ReturnTest As Boolean

        Return ReturnTest
    End Function
    Private Function DIAG_Jct_VolumeBalanceExists(JctIndex As Integer) As Boolean
        Return JctObj(JctIndex).JctType = zJunctionType.typeVolumeBalance
    End Function
    Private Function DIAG_Jct_WeirExists(JctIndex As Integer) As Boolean
        Return JctObj(JctIndex).JctType = zJunctionType.typeWeir
    End Function

    ''' <summary>
    ''' Works like the pipe version: the flag stored on the junction decides the result, and the
    ''' output file only has to be open, otherwise the check returns False.
    ''' </summary>
    Private Function DIAG_JctSteady_LaminarCorrectionWasApplied(JctIndex As Integer) As Boolean
        Dim SteadyIndex As Integer

        If OpenTransFile() Then
            SteadyIndex = TransOutFile.GetObjIndexFromTag(TransObjTypeEnum.TransObjTypeJct, (JctObj(JctIndex).Number))
            Return JctObj(JctIndex).LaminarOrNonNewtonianCorrectionWasApplied
        Else
            Return False
        End If
    End Function

    Private Function DIAG_JctTransOutput_StateChatter(JctIndex As Integer) As Boolean
        Dim ReturnTest As Boolean

        Return ReturnTest
    End Function

    ''' <summary>
    ''' Covers check valves and pumps, each with its own close velocity. Any value above zero
    ''' triggers; zero does not.
    ''' </summary>
    Private Function DIAG_Jct_CheckValvePositiveCloseVelocity(JctIndex As Integer) As Boolean


        Return ((JctObj(JctIndex).JctType = zJunctionType.typeCheckValve) AndAlso (JctObj(JctIndex).JCheckValve.CloseVelocity > 0)) OrElse
               ((JctObj(JctIndex).JctType = zJunctionType.typePump) AndAlso (JctObj(JctIndex).JPump.CloseVelocity > 0))

    End Function

    ''' <summary>
    ''' Opens the window's help entry, then sets Cancel so the form's default help-button handling
    ''' does not run after the file has been opened.
    ''' </summary>
    Private Sub ModelDiagnostics_HelpButtonClicked(sender As Object, e As CancelEventArgs) Handles Me.HelpButtonClicked
        HelpSource.HelpLinks.Item(HelpSource.HelpEnum.Model_Diagnostic_Window).OpenHelpFile()
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Only requests cancellation. The worker notices at its next CancellationPending check, in
    ''' Run_Diagnostic, the pipe and junction loops or LoadDataIntoTreeView, and stops adding
    ''' results or rows.
    ''' </summary>
    Private Sub ModelDiagnostics_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If RunTestsBackgroundWorker IsNot Nothing Then RunTestsBackgroundWorker.CancelAsync()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Gives each tree cell a tooltip with its display text, which helps for long details that the
    ''' column width cuts off. It only fills in the info when no other info has been set and the
    ''' pointer is over a cell, not a header or an empty area.
    ''' </summary>
    Private Sub ToolTipController1_GetActiveObjectInfo(sender As Object, e As DevExpress.Utils.ToolTipControllerGetActiveObjectInfoEventArgs) Handles ToolTipController1.GetActiveObjectInfo
        If e.Info Is Nothing AndAlso e.SelectedControl Is TREE_Diagnostics Then
            Dim Tree As TreeList = TryCast(e.SelectedControl, TreeList)
            Dim Info As TreeListHitInfo = Tree.CalcHitInfo(e.ControlMousePosition)
            If Info.HitInfoType = HitInfoType.Cell Then
                Dim objectInfo = New TreeListCellToolTipInfo(Info.Node, Info.Column, Nothing)
                Dim displayText = Tree.GetRowCellDisplayText(Info.Node, Info.Column)
                e.Info = New ToolTipControlInfo(objectInfo, displayText)
            End If
        End If
    End Sub
End Class
