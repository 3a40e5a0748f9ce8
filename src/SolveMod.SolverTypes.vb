' Declares the enumerations and structures shared across the solver: wall boundary and node
' numbering, property selector and range codes, solver status codes, pump control states, tee flow
' patterns, run modes and pipe magnitude selectors. It also declares three routines.
' CheckDataConsistency asks every junction to validate itself, gathers the messages into one
' information form, and sets the shared SolverError when any junction fails.
' GetStdOrNormConvFactor picks a transient output file and a junction, then calls
' GetPipeIndexInFileFromJctTag to find that junction's pipe in the file. It then reads the pipe's
' standard or normal density at one time step and converts it to the requested units.
#Region "Imports"
Option Strict Off
Option Explicit On

Imports System.Threading.Thread
Imports System.Numerics
Imports System.Math
Imports EGIS.ShapeFileLib
Imports VB = Microsoft.VisualBasic
Imports DevExpress.XtraCharts
Imports Microsoft.VisualBasic.FileIO
Imports CodeBase.MathTools
Imports CodeBase.Units_Mod
Imports CodeBase.RunCollectionsHelper

#End Region


Partial Friend Module SolveMod

    ''' <summary>
    ''' Boundary values run from 0 to 6 and node values from 1 to 6, so there is one more boundary
    ''' than node, and loops over the two must start at different lower bounds.
    ''' </summary>
    Friend Enum wallBoundaryEnum
        wallBoundaryFluid = 0
        wallBoundaryPipeID = 1
        wallBoundaryPipeOD = 2
        wallBoundaryPipeIns1OD = 3
        wallBoundaryPipeIns2OD = 4
        wallBoundaryPipeIns3OD = 5
        wallBoundaryExternal = 6
    End Enum


    Friend Enum wallNodeEnum
        wallNodeFluid = 1
        wallNodePipe = 2
        wallNodePipeIns1 = 3
        wallNodePipeIns2 = 4
        wallNodePipeIns3 = 5
        wallNodeExternal = 6
    End Enum

    ''' <summary>
    ''' The four codes pair a low and a high limit, temperature first and then pressure.
    ''' </summary>
    Friend Enum ChempakErrorConstants

        CP_LOWTEMPERATURE_ERROR = 1
        CP_HIGHTEMPERATURE_ERROR = 2
        CP_LOWPRESSURE_ERROR = 3
        CP_HIGHPRESSURE_ERROR = 4

    End Enum

    ''' <summary>
    ''' The property selectors are consecutive from 0 to 13, so each one can serve directly as a
    ''' zero-based index into a 14-entry property array.
    ''' </summary>
    Friend Enum ChempakConstants

        CP_PRESSURE = 0
        CP_TEMPERATURE = 1
        CP_DENSITY = 2
        CP_ENTHALPY = 3
        CP_ENTROPY = 4
        CP_SPECHEAT_P = 5
        CP_VISCOSITY = 6
        CP_CONDUCTIVITY = 7
        CP_COMP_FACTOR = 8
        CP_MOLWEIGHT = 9
        CP_SPECHEAT_V = 10
        CP_GAMMA = 11
        CP_BULKMODULUS = 12
        CP_SONIC_VELOCITY = 13

    End Enum


    ''' <summary>
    ''' Zero means success and nearly every failure is negative, grouped by hundreds for related
    ''' failures. The one exception is UpstreamBranchError, the only positive value, so a plain
    ''' "less than zero" test does not catch it.
    ''' </summary>
    Public Enum SolverErrorEnum
        NO_ERRORS = 0
        FLOWRATE_CONVERGENCE_ERROR = -1
        PRESSURE_CONVERGENCE_ERROR = -2
        CANCEL_SOLVER = -3
        TEMPERATURE_CONVERGENCE_ERROR = -4
        GENERAL_ERROR = -5
        TEMPERATURE_FROM_ENTHALPY_ERROR = -6
        HEAT_EXCHANGER_ERROR = -7
        PIPE_fluidVariablePropertiesHeatTransfer_ERROR = -8
        PIPE_HEAT_FLUX_ERROR = -9
        REDLICHKWONG_ERROR = -10
        MACH_NUMBER_ITERATION_ERROR = -11
        GENERALIZED_ENTHALPY_ERROR = -12
        EXPANSIBILITY_FACTOR_CONVERGENCE_ERROR = -13
        LOG_MEAN_TEMP_PROBLEM = -15
        ENTHALPY_INTERPOLATION = -16
        MIXTURE_ENTHALPY_CONVERGENCE_ERROR = -17
        VOL_FLOW_PUMP_ERROR = -18
        VOL_FLOW_CONTROL_VALVE_ERROR = -19
        MATRIX_ERROR = -20
        ENTHALPY_CONVERGENCE_ERROR = -21
        REF_TEMPERATURE_ERROR = -22
        ENTHALPY_TABLE_LOOKUP_ERROR = -23
        COMPRESSIBILITY_FACTOR_ERROR = -24
        ADIABATIC_METHOD_ERROR = -25
        ISOTHERMAL_METHOD_ERROR = -26
        INCONSISTENT_TRANSIENT_ERROR = -27
        DATA_CONSISTENCY_ERROR = -28
        PIPE_COSTS_NOT_ALL_DEFINED = -30
        JCT_COSTS_NOT_ALL_DEFINED = -31
        OPTIMIZATION_SETUP_ERROR = -32
        OPTIMIZATION_SETUP_SIZE = -33
        UNARCHIVE_ERROR = -34
        PIPE_MATERIAL_NOT_IN_DB = -35
        RELIEF_VALVE_ITERATION_ERROR = -36
        TANK_LIQUIDLEVEL_ERROR = -37
        TANK_SURFACEPRESSURE_ERROR = -38
        MULTIFLUID_ERROR = -39
        GSC_SETUP_ERROR = -40
        FORCE_SET_ERROR = -41
        STMCALC_ERROR = -50
        TRANSIENT_ITERATION_ERROR = -51
        BAYER_DLL_ERROR = -52
        DETERMINE_LEG_ERROR = -53
        OUT_FILE_PERMISSIONS_ERROR = -54
        FLUID_PROPERTY_ERROR = -55
        NO_REF_PRESSURE_ERROR = -56
        SOLUTION_CONTROL_ERROR = -57
        FRICTION_FACTOR_CONVERGENCE_ERROR = -58
        PAT_DECOUPLED_STEADY_STATE_ERROR = -59
        AIR_VALVE_TEMPERATURE_ERROR = -60
        PUMP_FOUR_QUAD_ITERATION_ERROR = -61
        ARTIFICIAL_TRANSIENT_ERROR = -62
        PUMP_INERTIA_ERROR = -63
        ACCUMULATOR_ITERATION_ERROR = -64
        PUMP_SPEED_ITERATION_ERROR = -65
        INTERIOR_FLOW_ERROR = -66
        LOCAL_LOSS_ROOT_ERROR = -67
        AIR_VALVE_ITERATION_ERROR = -68
        PIPE_SECTION_ERROR = -69
        TRANSIENT_INPUT_ERROR = -70
        NO_STEADY_SOLUTION_ERROR = -71
        IMPROPER_PARTIAL_PIPE = -72
        VALVE_ITERATION_ERROR = -74
        CAVITATION_ERROR = -75
        WEIR_ITERATION_ERROR = -76
        DUPLICATE_REF_PRESSURES = -77
        PAT_SPEED_ITERATION_ERROR = -78
        PAT_INERTIA_ERROR = -79
        DGCM_VALVE_ITERATION_ERROR = -80
        DGCM_PUMP_ITERATION_ERROR = -81
        DGCM_GENCOMP_ITERATION_ERROR = -82
        DGCM_SPRAY_ERROR = -83
        DGCM_FOURQUAD_ITERATION_ERROR = -84
        DGCM_RELIEFVALVE_ITERATION_ERROR = -85
        CHKVLV_DECELERATION_OUTOFRANGE = -86
        CHKVLV_SWINGCHK_ITERATION_ERROR = -87
        SURGE_TANK_HEIGHT_ERROR = -88
        CHKVLV_SWINGCHKOPENING_ITERATION_ERROR = -89
        MULTI_CONDITION_EVENT_ERROR = -90
        GAS_ACCUMULATOR_GAS_VOLUME_OUT_OF_BOUNDS = -91
        GAS_ACCUMULATOR_INITIAL_LIQUID_HEIGHT_CONVERGENCE_ERROR = -92
        TRANSIENT_JUNCTION_CONNECTOR_ERROR = -93
        TRANSIENT_INVALID_JUNCTION_CONNECTOR_LINKS = -94
        ZERO_FRICTION_SEQUENCE = -95
        CANCEL_SOLVER_KEEP_OUTPUT = -97
        GENERAL_TRANSIENT_ERROR = -98
        PROTECTION_ERROR = -99
        CONTINUOUS_ERROR = -100
        CONTINUOUS_ERROR_WK = -101
        CONTINUOUS_ERROR_BOUND = -102
        CONTINUOUS_ERROR_NCOLA1 = -103
        CONTINUOUS_ERROR_NCOLA2 = -104
        CONTINUOUS_INFEASIBLE_ERROR = -105
        NONPROGRESS_ERROR = -106
        PFADATA_ERROR = -110
        PULSATIONSUMMARYREQUIREMENTSNOTMET_ERROR = -111
        FILLING_DRAINING_CONVERGENCE_ERROR = -120
        FILLING_DRAINING_ATR_NO_RESOLUTION = -121
        FILLING_DRAINING_INVALID_BUBBLE = -122
        FILLING_DRAINING_INVALID_VENT = -123
        FILLING_DRAINING_TWOPHASECONDITION = -124
        DISCRETE_ERROR = -200
        DISCRETE_ERROR_WK = -201
        DISCRETE_ERROR_BOUND = -202
        DISCRETE_ERROR_NCOLA1 = -203
        DISCRETE_ERROR_NCOLA2 = -204
        DISCRETE_INFEASIBLE_ERROR = -205
        REFPROP_FLUID_NOT_FOUND_GENERAL = -300
        REFPROP_FLUID_NOT_FOUND_INTERNAL = -301
        REFPROP_FLUID_NOT_FOUND_EXTERNAL = -302
        REFPROP_MIXTURE_COMPONENT_NOT_FOUND = -303
        REFPROP_MIXTURE_MOLE_PERCENT_WATER = -304
        GASTRAN_BOUNDARY_SONIC_CONVERGENCE = -500
        GASTRAN_BOUNDARY_STAGNATION_INFLOW_CONVERGENCE = -502
        GASTRAN_BOUNDARY_STAGNATION_OUTFLOW_CONVERGENCE = -505
        GASTRAN_BOUNDARY_STATICPRESSURE_KFACTOR_INFLOW_CONVERGENCE = -506
        GASTRAN_BOUNDARY_STATICPRESSURE_KFACTOR_OUTFLOW_CONVERGENCE = -507
        GASTRAN_BOUNDARY_FLOW_INFLOW_CONVERGENCE = -508
        GASTRAN_BRANCH_CONVERGENCE = -511
        GASTRAN_GAS_VOLUME_CONVERGENCE = -512
        GASTRAN_FLOWCOEFF_EXIT_CONVERGENCE = -513
        GASTRAN_FLOWCOEFF_INLINE_SUBSONIC_CONVERGENCE = -519
        GASTRAN_KFACTOR_INLINE_SUBSONIC_CONVERGENCE = -526
        GASTRAN_SECTION_CONDENSATION_VIOLATION = -528
        GASTRAN_SECTION_MACH_ONE_EXCEEDED = -529
        GASTRAN_TRANSIENT_SETUP_INPUT = -531
        GASTRAN_TRANSIENT_SETUP_GRIDSPEED = -532
        GASTRAN_TRANSIENT_SETUP_CHARACTERISTIC_INTERPOLATION_ERROR = -533
        GASTRAN_STEADY_RESULTS_PROBLEM = -534
        GASTRAN_CDA_EXIT_CONVERGENCE = -535
        GASTRAN_CDA_INLINE_CONVERGENCE = -536
        GASTRAN_COMPRESSOR_CURVE_CONVERGENCE = -537
        GASTRAN_COMPRESSOR_FIXED_CONVERGENCE = -538
        GASTRAN_RESISTANCECURVE_CONVERGENCE = -539
        GASTRAN_CV_FROM_FLOW_CONVERGENCE = -540
        GASTRAN_CONTROLVALVE_CONVERGENCE = -541
        GASTRAN_SONICAREAFROMFLOW_CONVERGENCE = -542
        GASTRAN_TRANSIENT_SETUP_EXCESSIVE_STEADYTOTRANS = -543
        GASTRAN_CD_SUBSONIC_CONVERGENCE = -544
        GASTRAN_SUPERSONIC_FLOW_DETECTION = -545
        CHEMPAK_TEMP_ITERATION_ERROR = -600
        RECALC_FLOWGROUPS_ITERATION_ERROR = -601
        MISSING_HEAT_TRANSFER_DATA = -602
        INFINITE_PIPE_ERROR = -700
        DEMO_FILE_ERROR = -900
        IGNORE_LOCAL_ITERATION_ERROR = -999
        SIMULATION_END_ON_EVENT = -1001
        SIMULATION_END_ON_DESIGN_ALERT = -1002
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        UpstreamBranchError = 1
    End Enum

    ''' <summary>
    ''' Zero marks an object that is not a pump. The remaining states describe how a pump's control
    ''' condition currently applies.
    ''' </summary>
    Friend Enum PumpCtrlStateEnum
        PumpCtrlStateNotPump = 0
        PumpCtrlStateNotControlled = 1
        PumpCtrlStateOff = 2
        PumpCtrlStatePressureNotExceeded = 3
        PumpCtrlStateFlow = 4
        PumpCtrlStatePressureExceeded = 5
        PumpCtrlStatePressureAlways = 6
    End Enum

    ''' <summary>
    ''' The counters are integers and the residual magnitudes are Single. Each residual is recorded
    ''' together with the pipe or junction equation where its maximum occurred.
    ''' </summary>
    Public Structure HistoryInfo
        Public HType As String
        Public Flow_Total, TH_Total, TH_Local, P_Total, P_Local, C_Total, C_Local As Integer
        Public MaxResRel As Single      ' Largest relative residual in solution
        Public MaxPipeRel As Integer    '    equation number and type for which
        Public MaxJctRel As Integer     '    maximum occurs
        Public MaxResAbs As Single      ' Largest absolute residual in solution
        Public MaxPipeAbs As Integer     '    equation number and type for which
        Public MaxJctAbs As Integer     '    maximum occurs
    End Structure

    ''' <summary>
    ''' Members declared with Dim inside a Structure are Public, so every field here is as reachable
    ''' from outside as the fields marked Public.
    ''' </summary>
    Public Structure PipeResultsType
        'These variables are set to be used as inputs for calculating gas properties
        Dim X, T, T_o, p, Po, rho, Rho_o As Single
        'Output results
        Dim M, V, H, Ho, ReNum As Single
        Dim Q As Single
        Dim Z As Single
        Dim GAMMA As Single
        Dim A, F As Single
        Public U_Total, HT_coeff, dp_hydro, dp_accel, dp_friction, dp_component, kt, mu, cp As Single
        Public wallTemp As Single
        Public InletPipeOutputType As Integer
        Public OuterSurfTemp As Single
        Public HT_coeff_Ext As Single
        Public TSat As Single
    End Structure

    ''' <summary>
    ''' The value gives the direction of the concentration basis change.
    ''' </summary>
    Friend Enum SwitchConcentrationEnum
        MassToMole = 1
        MoleToMass = 2
    End Enum


    Friend Enum runsolverEnum
        runsolverResume = 0
        runsolverNewRun = 1
        runsolverArchive = 2
        runsolverGraph = 3
        RunSolverTransient = 4
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        runsolverDisplayOutputOnly = 5
        ''' <summary>
        ''' These three values continue the numbering after the named run modes, so they never
        ''' collide with a resume, new run, archive, graph or transient request.
        ''' </summary>
        solverPause = 6
        solverRun = 7
        SILENT_BATCH = 8
    End Enum

    ''' <summary>
    ''' Odd values are diverging and even values are converging. Integer division (v + 1) \ 2 gives
    ''' the branch pair: 1 for right, 2 for left, 3 for branch. For example, TEE_CONV_LEFT = 4 gives
    ''' (4 + 1) \ 2 = 2, which is left, and 4 is even, which is converging.
    ''' </summary>
    Public Enum TeePatterns
        TEE_DIV_RIGHT = 1
        TEE_CONV_RIGHT = 2
        TEE_DIV_LEFT = 3
        TEE_CONV_LEFT = 4
        TEE_DIV_BRANCH = 5
        TEE_CONV_BRANCH = 6
    End Enum

    ''' <summary>
    ''' The selectors distinguish static from stagnation values at the inlet, the outlet and the
    ''' average, plus an overall maximum and minimum.
    ''' </summary>
    Friend Enum pipeMagnitudeEnum
        pipeMagnitudeStaticInlet = 1
        pipeMagnitudeStaticOutlet = 2
        pipeMagnitudeStagInlet = 3
        pipeMagnitudeStagOutlet = 4
        pipeMagnitudeMaximum = 5
        pipeMagnitudeMinimum = 6
        pipeMagnitudeStaticAverage = 7
        pipeMagnitudeStagAverage = 8
    End Enum

    ''' <summary>
    ''' SATURATED is the only negative value, and NO_SPECIAL at zero means no range condition
    ''' applies.
    ''' </summary>
    Friend Enum ChempakSpecialEnum
        SATURATED = -1
        NO_SPECIAL = 0
        HI_TEMP_RANGE = 1
        LO_TEMP_RANGE = 2
        HI_PRES_RANGE = 3
        LO_PRES_RANGE = 4
    End Enum

    ' MODULE DEFINITIONS
    ' ******************

    Sub CheckDataConsistency()
        ' ******************************************************************
        ' This routine checks the junction data for
        ' inconsistencies.  If any inconsistencies are noticed then a
        ' dialog is displayed and an error is returned.

        Dim DataOK As Boolean
        Dim sInfo As String
        ' ErrorCount starts at zero. It counts faulty junctions and also decides when the form
        ' header and separator lines are written.
        Dim ErrorCount As Integer
        ' The form is created before the loop and disposed after it whether or not anything was
        ' shown.
        Dim InfoForm As New General_Info_Form
        Dim i As Integer

        ' Junctions are indexed from 1 to MaxJctIndex. If there are none, the loop is skipped and
        ' no error is raised.
        For i = 1 To MaxJctIndex
            DataOK = True
            ' Clearing sInfo for each junction keeps one junction's messages from showing up under
            ' the next.
            sInfo = ""
            ' The junction's own check decides pass or fail. Its description of the problem is
            ' read from sInfo afterwards, so the DataOK = True set on the line before is always
            ' overwritten.
            DataOK = JctObj(i).CheckDataConsistency(sInfo)
            If Not DataOK Then
                ' The title and header are set only when the first faulty junction is found, so a
                ' clean run leaves the form untouched.
                If ErrorCount = 0 Then
                    InfoForm.Text = "Inconsistent Input"
                    InfoForm.LBL_Header.Text = "The following junctions have input consistency issues:"
                End If
                ErrorCount += 1
                ' A blank line separates entries from the second one onward, so the list never
                ' starts with a blank.
                If ErrorCount > 1 Then InfoForm.LST_Info.RENVEVIAListAdd(" ", -1)
                ' Each entry is the junction's number and name followed by its issue text on the
                ' next line.
                AddStringArrayToListBox(InfoForm.LST_Info, "Junction " & JctObj(i).NumberAndName(False, 1, True) & " - " & vbCrLf & sInfo & vbCrLf, False)
            End If

        Next

        If ErrorCount > 0 Then
            ' Interactive runs show a modal dialog. Batch runs print the form to the batch log and
            ' flag the batch as failed instead.
            If Not BatchMode Then
                InfoForm.ShowData(0, 0, True)
                InfoForm.ShowDialog()
            Else
                InfoForm.PrintFormToBatchLog(True)
                BatchFileError = True
            End If
            ' The status is set in both modes, so the caller sees the failure whether or not a
            ' dialog was shown. When no junction fails, SolverError is left as it was.
            SolverError = SolverErrorEnum.DATA_CONSISTENCY_ERROR
        End If
        InfoForm.Dispose()

    End Sub

    ''' <summary>
    ''' Finds the index, within a transient output file, of a pipe attached to the junction with the
    ''' given tag. TransFileIndex 0 selects TransOutFile and a positive value selects that entry of
    ''' MSOutputTransFile. Location is passed on to choose which connected pipe is returned. The
    ''' only caller shown passes 1 and treats the result as the inlet pipe.
    ''' </summary>
    Friend Function GetPipeIndexInFileFromJctTag(JctTag As Integer, TransFileIndex As Integer, Location As Integer) As Integer

        Dim PipeIndexInFile As Integer
        Dim PipeTag As Integer
        Dim JctIndexInFile As Integer
        Dim ObjType As GlobalDeclarations.TransObjTypeEnum

        Try

            If TransFileIndex = 0 Then
                ObjType = GlobalDeclarations.TransObjTypeEnum.TransObjTypeJct
                JctIndexInFile = TransOutFile.GetObjIndexFromTag(ObjType, JctTag, 0)
                ' An index of 0 means the junction tag is not in the file, so the lookup stops
                ' before asking for a pipe tag.
                If JctIndexInFile = 0 Then Return 0
                PipeTag = TransOutFile.GetJctUpOrDownPipeTag(JctIndexInFile, Location)
                ObjType = GlobalDeclarations.TransObjTypeEnum.TransObjTypePipe
                PipeIndexInFile = TransOutFile.GetObjIndexFromTag(ObjType, PipeTag, 0)
            ElseIf TransFileIndex > 0 Then
                ObjType = GlobalDeclarations.TransObjTypeEnum.TransObjTypeJct
                JctIndexInFile = MSOutputTransFile(TransFileIndex).GetObjIndexFromTag(ObjType, JctTag, 0)
                If JctIndexInFile = 0 Then Return 0
                PipeTag = MSOutputTransFile(TransFileIndex).GetJctUpOrDownPipeTag(JctIndexInFile, Location)
                ObjType = GlobalDeclarations.TransObjTypeEnum.TransObjTypePipe
                PipeIndexInFile = MSOutputTransFile(TransFileIndex).GetObjIndexFromTag(ObjType, PipeTag, 0)
            End If

            ' A negative TransFileIndex skips both branches and returns the default 0, the same
            ' value as "not found".
            Return PipeIndexInFile

        Catch ex As Exception
            ' Any exception also yields 0, so callers cannot tell a failure apart from a missing
            ' junction.
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' The sign of Index selects the mode. A positive value means n indexes JctObj in the current
    ''' scenario, -1 means n is a row of a multi-scenario summary, and any other value uses the
    ''' current scenario's file with a summary row.
    ''' </summary>
    Private Function GetStdOrNormConvFactor(ByVal SummaryType As ComponentData.objtypesEnum, ByVal Index As Integer, ByVal n As Integer, ByVal Units As String, ByVal TimeStep As Integer) As Single

        ' PURPOSE: Returns the standard or normal density conversion factor at the inlet pipe of a junction,
        '           at the selected transient time point.

        Dim Density As Single
        Dim OutParam As GlobalDeclarations.PipeOutputParameters
        ' Starting at -1 lets any branch that never assigns a file be detected by the check below.
        Dim TransFileIndex As Integer = -1
        Dim PipeIndexInFile As Integer

        If Index > 0 Then   ' Data for all objects at a selected object
            TransFileIndex = GetCurrentScenarioTransOutFileIndex()
        ElseIf Index = -1 Then  ' Data for one object at all scenarios
            Select Case SummaryType
                Case ComponentData.objtypesEnum.objtypeJct
                    TransFileIndex = MSOutputTransFileIndex(MSJctOutput.MSOutScenIndex(n))
                Case ComponentData.objtypesEnum.objtypePumpSummary
                    TransFileIndex = MSOutputTransFileIndex(MSPumpSumOutput.MSOutScenIndex(n))
                Case ComponentData.objtypesEnum.objtypeHexSummary
                    TransFileIndex = MSOutputTransFileIndex(MSHexSumOutput.MSOutScenIndex(n))
                Case ComponentData.objtypesEnum.objtypeValveSummary
                    TransFileIndex = MSOutputTransFileIndex(MSValveSumOutput.MSOutScenIndex(n))
                Case ComponentData.objtypesEnum.objtypeTankSummary
                    TransFileIndex = MSOutputTransFileIndex(MSTankSumOutput.MSOutScenIndex(n))
                ' Cost reports and design alerts assign no file, so TransFileIndex stays at -1.
                Case ComponentData.objtypesEnum.objtypeCostReport
                Case rptDesignAlerts
            End Select
        Else    ' multiple scenarios for data at a selected object
            TransFileIndex = GetCurrentScenarioTransOutFileIndex()
        End If

        ' A negative index means there is no transient file to read. This happens for cost reports and
        ' design alerts, which never set an index. Returning 1 leaves the displayed value
        ' unconverted rather than scaling it by a missing density.
        If TransFileIndex < 0 Then Return 1

        If Index > 0 Then
            ' In the selected-object mode, the junction's Number serves as its tag in the file,
            ' and 1 asks for the inlet pipe.
            PipeIndexInFile = GetPipeIndexInFileFromJctTag(JctObj(n).Number, TransFileIndex, 1)
        Else
            ' In the summary modes, the tag comes from the row of the summary matching
            ' SummaryType.
            Select Case SummaryType
                Case ComponentData.objtypesEnum.objtypeJct
                    PipeIndexInFile = GetPipeIndexInFileFromJctTag(MSJctOutput.ObjTag(n), TransFileIndex, 1)
                Case ComponentData.objtypesEnum.objtypePumpSummary
                    PipeIndexInFile = GetPipeIndexInFileFromJctTag(MSPumpSumOutput.ObjTag(n), TransFileIndex, 1)
                Case ComponentData.objtypesEnum.objtypeHexSummary
                    PipeIndexInFile = GetPipeIndexInFileFromJctTag(MSHexSumOutput.ObjTag(n), TransFileIndex, 1)
                Case ComponentData.objtypesEnum.objtypeValveSummary
                    PipeIndexInFile = GetPipeIndexInFileFromJctTag(MSValveSumOutput.ObjTag(n), TransFileIndex, 1)
                Case ComponentData.objtypesEnum.objtypeTankSummary
                    PipeIndexInFile = GetPipeIndexInFileFromJctTag(MSTankSumOutput.ObjTag(n), TransFileIndex, 1)
                ' These cases cannot be reached here, because a missing file already returned 1
                ' above.
                Case ComponentData.objtypesEnum.objtypeCostReport
                Case rptDesignAlerts
            End Select
        End If

        ' Standard mass flow units read the standard-condition density, and all other units read
        ' the normal-condition density.
        If Units_Mod.IsStdMassFlowType(Units) Then
            OutParam = GlobalDeclarations.PipeOutputParameters.OUT_PIPE_STP_DENSITY
        Else
            OutParam = GlobalDeclarations.PipeOutputParameters.OUT_PIPE_NORMAL_DENSITY
        End If

        ' TransFileIndex is known to be zero or positive at this point, so exactly one of these
        ' two reads runs.
        If TransFileIndex = 0 Then  ' Use the current scenario
            Density = TransOutFile.GetStdOrNormalDensityForPipe(PipeIndexInFile, OutParam, 0F, TimeStep)

        ElseIf TransFileIndex > 0 Then
            Density = MSOutputTransFile(TransFileIndex).GetStdOrNormalDensityForPipe(PipeIndexInFile, OutParam, 0F, TimeStep)
        End If

        ' The density read at TimeStep is passed to the unit conversion for the requested Units,
        ' and its result is returned as the factor.
        Return Convert_from_lbm_s(Units, -1, Density, Density)

    End Function

End Module
