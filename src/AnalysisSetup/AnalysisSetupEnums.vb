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

End Enum

#End Region ' AnalysisSetup Configuration Support Enumerators

End Namespace
