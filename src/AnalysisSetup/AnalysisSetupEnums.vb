Namespace AnalysisSetup

#Region " AnalysisSetup Configuration Support Enumerators "
''' <summary>
''' No explicit values, so members number 0 to 13 in declared order. Inserting or reordering a
''' member shifts the value of every member after it.
''' </summary>
Friend Enum Group

    Modules
    FluidProperties
    PipesJcts
    SolutionUtilities
    Sectioning
    TransientControl
    PFA
    GSC
    Forces
    SolutionControl
    EnvironmentalProperties
    Cost
    ANS
    Misc

End Enum

''' <summary>
''' Numbered 0 to 4 in order, so a Status that was never assigned holds 0 and reads as Defined, not
''' Undefined.
''' </summary>
Friend Enum Status

    Defined
    Undefined
    Blocked
    OptionalDefault
    OptionalUserDefined

End Enum

Friend Enum Section

    ''' <summary>
    ''' 0 stands for every section in a group rather than one section. Real sections use 1 to 39
    ''' with no gaps.
    ''' </summary>
    ALL_SECTIONS_IN_GROUP = 0%

    Modules = 1%

    Fluid = 2%

    ViscosityModel = 3%

    HeatTransfer = 4%

    MultipleFluids = 5%

    LaminarNonNewtonianCorrections = 6%

    SSL_SlurryModel = 7%

    SSL_CarrierFluid = 8%

    SSL_SolidsDefinition = 9%

    SSL_SlurryDefinition = 10%

    PipesJunctions = 11%

    PFA_PulseSetup = 12%

    PipeSectioning = 13%

    OutputStations = 14%

    OutputJunctions = 15%

    SimulationDuration = 16%

    TransientSolverInitiation = 17%

    Cavitation = 18%

    TransientFriction = 19%

    TransientCheckpoint = 20%

    GSC_Variables = 21%

    GSC_Goals = 22%

    GSC_NumericalControls = 23%

    Forces = 24%

    SolutionMethod = 25%

    Tolerance = 26%

    Iterations = 27%

    PressureTemperatureLimits = 28%

    EnvironmentalProperties = 29%

    CostSettings = 30%

    SizingSummary = 31%

    NFPA = 32%

    ArtificialTransientDetection = 33%

    Threading = 34%

    HeatTransferSectioning = 35%

    AdvancedParameters = 36%

    TransientSolverAdvancedParameters = 37%

    ParametricStudy = 38%

    ThermalLink = 39%

    ' Sections the form's Same As Parent handling names that have no page of their own here.
    ' IsAnalysisSetupSectionValidForApp has no case for them, so the section loops skip them.
    TransientControl = 40%

    SolutionControl = 41%

    FluidOptions = 42%

    GasTransientControl = 43%

    SolutionUtilities = 44%

    Solver = 45%

    GeneralScenarioData = 46%

End Enum

''' <summary>
''' Fluid number passed as CopyLevel to Scenario.SetSysPropsSameAsParent_Arrow, where 0 copies the
''' settings of every fluid.
''' </summary>
Friend Enum FluidNumberEnum

    All = 0%

End Enum

''' <summary>
''' CopyLevel passed to Scenario.SetTransientControlSameAsParent. Levels 1 to 5 there are the
''' simulation duration fields (start, stop, time step, frequency, difference method and
''' tolerances) and 0 copies them all. The other sections take the next free levels, which that
''' routine does not copy.
''' </summary>
Friend Enum TransientSection

    SimulationDuration = 0%

    TransientSolverInitiation = 6%

    Cavitation = 7%

    TransientFriction = 8%

End Enum

#End Region ' AnalysisSetup Configuration Support Enumerators

End Namespace
