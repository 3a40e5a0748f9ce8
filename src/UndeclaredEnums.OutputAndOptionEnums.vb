''' <summary>
''' More enumerations that the program's code uses by name but that were declared nowhere. Each
''' holds the members the code uses. Where the code gives no evidence of the numbers, members are
''' numbered from 0 in the order they first appear in the code (a guess, marked per enum).
''' </summary>

''' <summary>Output parameter groups named by GetOutputGroupName (Output_Mod.SystemInfoAndOutputLayout.vb). Numbers: guess, in order of use.</summary>
Friend Enum OutputGroupEnum
    Pressure
    Flow
    Temperature
    Enthalpy
    Density
    Entropy
    Transport
    Fluid
    Geometry
    Thermal
    Sizing
    Other
End Enum

''' <summary>Junction output variables graphed in AFTGraphFunctions.SinglePumpSystemCurve.vb. Numbers: guess, in order of use.</summary>
Friend Enum JctOutput
    Flow
    Flow_M
    Gradeline
    Pressure
    GradeOut
    GradeIn
End Enum

''' <summary>Gas flow solution method (SOLVMOD2.LegCalcKnownDP.vb). The lumped methods of SolutionData.SolutionMethod: 6 adiabatic, 7 isothermal.</summary>
Friend Enum FlowSolutionMethodEnum
    ADIABATIC = 6
    ISOTHERMAL = 7
End Enum

''' <summary>Whether CreateCvVsTime_Form works in Cv or Kv. Numbers: guess.</summary>
Friend Enum CvOrKvEnum
    Cv
    Kv
End Enum

''' <summary>External convection mode of a pipe in the global pipe editor. Numbers: guess, in order of use.</summary>
Friend Enum geFluidExternalConvectionMode
    Still_Air
    Natural_Convection
    Wind
End Enum

''' <summary>How a control valve's percent-dependent transient values are timed. Negative values are unset, so Absolute is 0; Relative: guess.</summary>
Friend Enum TransientPctOfTime
    Absolute = 0
    Relative = 1
End Enum

''' <summary>Flow basis of the pump suggestion form. Numbers: guess.</summary>
Friend Enum PumpCapacityType
    VolumeFlow
    MassFlow
End Enum

''' <summary>Valve types read from an EPANET file. Numbers: guess, in order of use.</summary>
Friend Enum ValveTypeSetting
    Prv
    Psv
    Fcv
    Cpdv
End Enum

''' <summary>How a pipe is shown in output (Pipe_Cls.MDParameterValue.vb). ShowInOutput: -1 shown, 0 not shown (Pipe_Cls.FillMDGrid.vb:523-527).</summary>
Friend Enum PipeOutput
    DefineForMLE = 1 ' Guessed: no such value is stored
    ShowPipeInOutput = -1
    ShowPipeZeroFlow = 2 ' Guessed: no such value is stored
    HidePipeInOutput = 0
End Enum

''' <summary>Pipe label texts that can be shown on the workspace (Pipe_Cls.FillPopUp.vb). Numbers: guess, in order of use.</summary>
Friend Enum LabelData
    Number
    Name
    Size
    Schedule
End Enum

''' <summary>What a cost configuration item refers to (DiagramTreeNodeDetailItem.vb). Numbers: guess, in order of use.</summary>
Friend Enum GcfgSubTypeEnum
    SubTypePipe
    SubTypeJunction
    SubTypeFittingLoss
End Enum

''' <summary>Whether a graph annotation shows in all scenarios.</summary>
Friend Enum AllScenarios
    None = 0
    All = -1 ' ShowInAllScenarios -1 shows "All" (AnnotationMgr_Form.vb:170, 419)
End Enum

''' <summary>Pipe link state (Optimization_Mod.SetupConstraintsAndLists.vb).</summary>
Friend Enum PN
    pnLinked = -1 ' LinkData: > 0 the pipe it links to, -1 a link group's own pipe (DuplicateSpecial_Form.vb:303, Workspace_Mod.vb:535)
End Enum

''' <summary>State of a layer node's pencil icon. Numbers: guess.</summary>
Friend Enum PencilIconState
    Normal = 0
    Hovering = 1
End Enum

''' <summary>Where a relief valve's remote pressure is sensed. Numbers: guess.</summary>
Friend Enum RemoteSensingLocationTypeConstants
    Inlet = 0
    Outlet = 1
End Enum

''' <summary>
''' Kind of object a scenario tag register holds: TagRegistry compares 2 for pipes and 1 for
''' junctions (as objtypesEnum).
''' </summary>
Friend Enum RegisterTypeEnum
    Pipe = 2
    Junction = 1
End Enum

''' <summary>Whether a tank's heat data is a temperature or an enthalpy. Numbers: guess.</summary>
Friend Enum HeatTypeConstants
    Temperature = 0
    Enthalpy = 1
End Enum

''' <summary>Kind of object a workspace layer row holds: objtypesEnum's 2 pipe, 1 junction (ScenarioManager.LayersAndRecursiveWrites.vb:138-186).</summary>
Friend Enum LayerObjectTypeOptions
    Pipe = 2
    Junction = 1
End Enum

''' <summary>Pump category (Pump.TransientTextAndConsistency.vb). Number: guess.</summary>
Friend Enum PumpCategories
    PositiveDisplacement = 1
End Enum

''' <summary>Numbers of other applications compared with GetAppNumber. Guess: numbers no appNumbers member uses, so this program never matches them.</summary>
Friend Enum enumApplicationName
    WaterGEMS = 100
    OpenFlowsFlood = 101
End Enum
