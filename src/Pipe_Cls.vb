Option Explicit On
Option Strict On

Imports Northwoods.Go

Partial Friend Class Pipe_Cls
    ''' <summary>
    ''' Used as this pipe's key into a junction's PipeElevationFeet when the slopes of the first
    ''' and last segments are worked out.
    ''' </summary>
    Private mvarNumber As Integer
    Private mvarHToP As Single


    ' These are references to class with arrows

    Friend Property VRObject() As AFTView_Pipe
    Friend ReadOnly Property GoPipe() As AFTView_Pipe
        Get
            Return mGoPipe
        End Get
    End Property

    Friend Property NoSnap() As Boolean

    ' Temperature Override
    Friend UseTemperatureOverride As Boolean

    Friend TemperatureOverride As Single
    Friend TemperatureOverrideUnits As String
    Friend TemperatureOverrideRankine As Single


    ' Make an index to the special (mProp) index
    Friend PipeIndex As Integer

    Private mvarName As String = ""
    Private mvarLengthUnits As String
    Private mvarElevationUnits As String
    Private mvarBeginElevation As Single

    ''' <summary>
    ''' Upper bound for the segment numbers accepted by GetPipeAngleValues.
    ''' </summary>
    Private mvarNumLengthSegments As Integer
    Private mvarLengthSegmentLength() As Single
    Private mvarLengthSegmentEndElev() As Single
    Friend VertexType As Integer

    ' CorrectionValue is used for laminar and non-newtonian flows
    Friend LaminarOrNonNewtonianCorrectionValue As Double
    Friend LaminarOrNonNewtonianCorrectionWasApplied As Boolean

    'Use for equivalent lengths!
    Friend ShowEquivalentLengths As Boolean
    Friend EquivLengthUnits As String

    ' The Verts are the user-specified pts in actual distance
    Private mvarXactual() As Single
    Private mvarYactual() As Single
    Private mvarZactual() As Single
    Friend ActualXYZUnits As String

    'Used during conversion and maybe an optimization
    Friend Defined As Boolean
    Friend UpstreamJctLabel As Integer
    Friend DownstreamJctLabel As Integer

    '-------- Geometry ------------
    Private mvarID As Single
    Private mvarIDUnits As String
    Private mvarNonCylinderDimension1 As Single ' Duct width if rectangular
    Private mvarNonCylinderDimension1Units As String
    Private mvarNonCylinderDimension2 As Single ' Duct height if rectangular
    Private mvarNonCylinderDimension2Units As String
    Private mvarRoughnessDB As String
    Private mvarRoughnessType As Integer
    Private mvarRoughness As Single
    Private mvarRoughnessUnits As String
    Private mvarViscosityData As ViscosityModel
    Private mvarGeometry As Integer
    Friend Material As String
    Friend Size As String
    Friend MaterialType As String

    ' Pipe Minor Losses
    Private mvarLosses As Single
    Private mvarPipeLossString As String


    ' Pipe Connector For Joint (Reduced EPS calcs)
    Friend JctConnectorLinkGroup As Integer

    '------- Equivalent Lengths (per restrict.dot) Pipes -----
    Friend PipeTotalEquivLengthFeet As Single
    Friend NumberOfEquivLengthTypes As Integer

    '------- General Physical Data -------
    Private mvarDesignFactor As Single
    Friend DesignFactorLosses As Single
    Friend DesignFactorHeatTransfer As Single

    Private mvarNumParallelPipes As Integer ' # of parallel pipes represented by this segment
    Private mvarPartialFullPct As Single

    'More Pipe Filling/Draining variables
    Friend FillingDrainingInitialState As GlobalDeclarations.pipefillingPhaseEnum
    Friend FillingDrainingInitialInterfaceLocation As Single
    Friend FillingDrainingInitialInterfaceLocationUnits As String
    Friend FillingDrainingInitialInterfaceLocationType As Integer      ' INTERFACE_USER_ELEVATION | INTERFACE_USER_POSITION || INTERFACE_AUTO
    Friend FillingDrainingGasUsesAmbientPressure As Boolean
    Friend FillingDrainingGasInitialUserSpecifiedPressure As Single
    Friend FillingDrainingGasInitialUserSpecifiedPressureUnits As String
    Friend FillingDrainingGasUsesLiquidTemperature As Boolean
    Friend FillingDrainingGasInitialUserSpecifiedTemperature As Single
    Friend FillingDrainingGasInitialUserSpecifiedTemperatureUnits As String

    Friend FillingDrainingInitialInterfaceLocation_LengthFT As Single
    Friend FillingDrainingInitialGasPressure_PSIA As Single
    Friend FillingDrainingInitialGasTemperature_DEGR As Single

    Friend FillingDrainingInitialInterfaceStation As Integer

    Friend Dictionary_GasBubbleIndexAtSection As Dictionary(Of Integer, Integer)
    Friend Dictionary_GasBubbleIndexAtCenteredCellSection As Dictionary(Of Integer, Integer)
    Friend List_OffsetGridSectionWithInterface As List(Of Integer)

    '------- Fluid Info -------
    Friend InitialFlow As Double
    Friend InitialFlowUnits As String
    Friend InitialFlowType As Integer

    Friend FluidType As Integer
    Friend FluidName As String

    Friend FluidPressure As Single
    Friend FluidPressureUnits As String


    Friend FluidTemperature As Single
    Friend FluidTemperatureUnits As String
    Friend FluidDensity As Single
    Friend FluidDensityUnits As String
    Friend FluidViscosity As Single
    Friend FluidViscosityUnits As String

    Friend FluidVaporPressure As Single
    Friend FluidVaporPressureUnits As String

    Friend FluidIndex As Integer
    Friend FluidBulkModulus As Single
    Friend FluidBulkModulusUnits As String

    '------- Transient Data -------
    Private mvarWallThickness As Single
    Private mvarWallThicknessUnits As String
    Private mvarModulusElasticity As Single
    Private mvarModulusElasticityUnits As String
    Private mvarPoissonRatio As Single
    Private mvarWavespeed As Single
    Private mvarWavespeedUnits As String

    Friend B As Single ' Used for restraint, but keep with pipe_cls
    Private mvarNSections As Integer

    ' Use 1 for no restraint
    '     2 for Anchor at Begin (valve)
    '     3 for Anchor at End
    ' >10 == Axial Spring
    Private mvarRestraintType As Integer
    Private mvarRestraintValue As Single

    Friend WavespeedSource As Integer

    ' Use for buried pipes
    Private mvarRockSoilRigidity As Single
    Private mvarRockSoilRigidityUnits As String
    Private mvarBuriedPipePercentWavespeedIncreased As Single

    Private mvarSpecialCondition As Integer
    Private mvarModelStatus As Integer
    Friend PipeClosedBy As String


    '------- Screen Info -------
    Friend WorkspaceID As Integer
    Friend VRIndex As Integer
    Friend VRLabelX As Single
    Friend VRLabelY As Single
    Friend ShowNameNum As Integer ' either 0, ID_DESC, or ID_NAME
    Friend ShowOnWorkspace As Integer
    Friend ShowInModelData As Integer
    Friend ShowInOutput As Integer
    Friend ShowOnVR As Integer

    Friend PipeStyle As Integer
    Private mvarPipeThickness As Integer

    '--------- Heat Transfer Data --------
    ' Use 1 for Constant HT input:U
    '     2 for Variable HT:ambient fluid name, conv coef, wall thickness, cond use list for U
    Private mvarHeatTransferModel As GlobalDeclarations.HT

    Private mvarU As Single
    Private mvarU_Units As String
    Friend Internal_hc As Integer ' To store the program-calculated value of U
    Private mvarAmbientTemperature As Single
    Private mvarAmbientTemperatureUnits As String

    Friend HTAreaRatio As Single ' calculated in the code

    Private mvarHeatFluxWithConvection As Single
    Private mvarHeatFluxWithConvectionUnits As String
    Friend AmbientFluidDB As Integer
    Friend AmbientFluidType As Integer
    Friend AmbientFluidName As String
    Friend AmbientFluidID As Long
    Friend AmbientFluidPhase As Integer
    Friend AmbientFluidPressure As Single
    Friend AmbientFluidPressureUnits As String
    Friend AmbientFluidVelocity As Single
    Friend AmbientFluidVelocityUnits As String
    Friend PipeSoilDepthUnits As String

    Friend Output_hcExtAvg As Single
    Friend Property TraceType() As GlobalDeclarations.TraceTypeEnum
    Friend Property PowerPerLen() As Single
    Friend Property PowerPerLenUnits() As String
    Friend Property NumTurnsPerLen() As Single
    Friend Property NumTurnsPerLenUnits() As String

    Friend FluidComposition() As Double

    ' Design Alert Set
    Friend NumDesignAlerts As Integer
    Private mvarDesignAlertSetID() As Integer
    Private mvarDesignAlertVersion() As Integer


    ' Notes:
    Friend Notes As String

    Friend Property WSLabelDefaultLocation() As Boolean
    Friend Property WSLabelColor() As System.Drawing.Color
    Friend Property WSLabelFont() As Font
    Friend Property WSLabelFontItalic() As Integer
    Friend Property WSLabelFontBold() As Integer
    Friend Property WSLabelFontSize() As Single
    Friend Property WSLabelFontname() As String = ""

    ' Optimize
    Private mvarOptimizeFlag As Integer
    Private mvarPipeSizeRangeName As String

    Private mvarLinkData As Integer
    Private mvarNumConstraints As Integer
    Private mvarConstraintName() As String

    Friend StaticBoundaryAngle As Single
    Friend StaticBoundaryAngleDownstream As Single
    Friend MomentumMixingLossUpstream As Integer

    Friend ConductivityUnits, DensityUnits, SpecificHeatUnits As String

    Private mvarThicknessUnits As String
    Friend ResistanceGeometry As Integer

    '------------------------------------------------------
    ' Name and description of cost data 'per restrict.dot'
    ' -----------------------------------------------------
    Friend PipeCostDBDesc, AddLossCostDBDesc, FlangeCostDBDesc As String

    ' Scaling Factor
    Private mvarScalingFactor As Single

    ' Cost data:
    Private mvarNumCostDBsUsed As Integer
    Private mvarCostDBDesc() As String
    Private mvarNumCostMults As Integer
    Private mvarCostMultUnits As String
    Private mvarCostMultType() As GlobalDeclarations.optobjCostTypeEnum
    Private mvarCostMultValue() As Single
    Friend NumService As Integer ' 0=none; 1=beginning;2=end; 3=both
    Friend ServiceUnits As String
    Friend ServiceStart, ServiceEnd As Single
    Friend ZeroCostIfOptIsInitial As Integer ' 0=false; 1=true

    ' We will have two sets of variables for transient/thermal
    ' One for the popup form values
    ' Second for the ones solver uses and sets
    Friend NumThermalPipeSections As Integer
    Friend TransientOutputType As Integer
    Friend NumTransientOutputSections As Integer
    Friend NumTransientOutputSectionsUser As Integer

    Friend WavespeedSolver As Single
    Friend BSolver As Single
    <Obsolete("No longer needed because of auto-sectioning")>
    Friend SectioningChange As Boolean

    Friend ReferencePressureType As Integer
    Friend ReferencePressure As Single
    Friend ReferencePressureUnits As String
    Friend ReferencePressureLocation As Integer

    ' For a pipe that is part of a network
    Friend IncludeInSectioning As Boolean

    ' Holds the way to display lengths on the workspace
    Friend SegmentLenghtDisplayType As Integer
    Friend WSLabelIndex As Integer

    ' to maintain current selection state in time independent structures
    Friend Selected As Boolean

    ' To hold the index of the Jct in the link collection
    Friend UpstreamJctIndex As Integer
    ''' <summary>
    ''' Like UpstreamJctIndex, 0 means no junction, and GetPipeAngleValues then returns without
    ''' a result.
    ''' </summary>
    Friend DownstreamJctIndex As Integer

    ' Output results
    ' Solver using..
    Friend SolutionStatus As Integer     'NO_ERROR, NODE_ERROR,...
    Friend OutputFlowPipe As Double
    Friend OutputFlowAccPipe As Double
    Friend OutputSolidMassFlowAcc As Double
    Friend OutputSolidVolFlowAcc As Double
    Friend WallTemperature As Single
    Friend WallTempUnits As String
    Private Volume As Single

    ' Converts G.O data save to OUTPUT printout
    Private mvarPipeHeatFlux, mvarPipeHeatRate, mvarPipeHeatFluxWithConvection As Single

    ' Holds OveralHT coeff
    Friend OverallHeatTransferCoefficientSolver As Single
    Friend PipeInWhichLeg As Integer ' The zero'th leg has PipeInWhichLeg = 1, use with LegJctPtr(Pipe.PipeInWhichLeg)
    Friend LegPositionIndex As Integer
    Friend OutputRPipe As Double

    Friend ScenarioName As String
    Friend OutputGridRow, OutputTransGridStartRow As Integer

    Friend mvarAddLossObj As PipeFittingLoss
    Friend SourcePipeNumber As Integer
    Friend WkspLinkPipeColor As Color

    ' A place to hold the current special condition
    Friend SpecialConditionSolver As Integer

    ' Hold steady state flow value to see if worse during transient
    Friend OutputFlowPipeSteady As Double
    '-------------------------------------------------------------------

    'Use this for the GSC routines to make sure we have an internal insulation to use
    'This will be reset if HT type is not linear (it should be 0.set when we first convert, 4.0 incorrectly)
    Private InternalInsulationExists As Boolean
    Friend IsGSCGoal As Boolean
    Friend IsGSCVariable As Boolean
    Private mvarPipeTransientFrictionModel As GlobalDeclarations.transientFrictionModelEnum

    Friend HeatRateSolver As Double
    Private IsPipeUsingSlurry As Boolean

    Public Prandtl_Int_Inlet As Single
    Public Prandtl_Int_Outlet As Single
    Public Nusselt_Int_Inlet As Single
    Public Nusselt_Int_Outlet As Single

    Public Reynolds_Ext_Inlet As Single
    Public Reynolds_Ext_Outlet As Single
    Public Prandtl_Ext_Inlet As Single
    Public Prandtl_Ext_Outlet As Single
    Public Nusselt_Ext_Inlet As Single
    Public Nusselt_Ext_Outlet As Single
    Public Grashof_Ext_Inlet As Single
    Public Grashof_Ext_Outlet As Single

    ' Recent pipe output in MKS
    '   used to calculate ongoing average pressure,temperature,enthalpy,flow for pipes where flow is zero
    Dim mvarRecentOutputFlowPipe As Double
    Dim mvarRecentPipePressureInlet As Double
    Dim mvarRecentPipePressureOutlet As Double
    Dim mvarRecentPipeTempInlet As Double
    Dim mvarRecentPipeTempOutlet As Double

    Friend KbaseComponentType As Integer
    Friend IsKBasePipe As Boolean

    Private mvarPipeWallHT As PipeHeatTransfer

    Friend SolverSize As String
    Friend SolverMaterialType As String
    '-------------------------------------------------------
    ' Specific to solver
    Private mvarSolverIDFeet As Single    ' feet
    Private mvarSolverIDFeetReduced As Single    ' feet

    Private mvarSolverAreaSqFt As Single   ' Sq Ft
    Private mvarSolverAreaSqFtReduced As Single   ' Sq Ft

    ' Specific to rectangular ducts in solver
    Private mvarSolverDuctWidthFeet As Single   ' Ft
    Private mvarSolverDuctHeightFeet As Single   ' Ft
    Private mvarSolverDuctWidthFeetReduced As Single   ' Ft
    Private mvarSolverDuctHeightFeetReduced As Single   ' Ft

    '-------------- Optimization -----------
    ' Specific to solver
    Friend DesignFactorSolver As Single
    Friend epsSolver As Single
    Friend ScalingFactorSolver As Single
    Friend SolverCost As Double

    'GSC updates
    Friend SolverLbs_Mass As Single
    Friend DesignVariableNum As Integer
    Friend DesignVariableNum2 As Integer
    Friend RangeSetOffsetGA As Integer
    Friend RangeSetOffsetGA2 As Integer '** used for rectangular ducts
    Friend RectWidthOptimized As Boolean    '** used for rectangular ducts
    Friend RectHeightOptimized As Boolean   '** used for rectangular ducts

    'Information that the solver will use during optimization
    Friend ContinuousDiaFt As Single
    Friend ContinuousWidthFt As Single
    Friend ContinuousHeightFt As Single
    Friend DiaNumDiscreteFromCont As Integer
    Friend WidthNumDiscreteFromCont As Integer
    Friend HeightNumDiscreteFromCont As Integer

    Private mvarContinousConstraintStatus(,) As Integer
    Private mvarMaxNumConstParams As Integer

    ' Variables for use with popup GSCoptimization because it uses Global Variables 
    ' that get re-initialized in solver after  the popup form is closed and solver runs
    '   Storing variables to see if they changed after solver was run
    Friend GSCDesignVariableDirty As Boolean
    Private mvarStoredDesignFactor As Single
    Private mvarStoredRoughness As Single
    Private mvarStoredScalingFactor As Single
    Private mvarStoredInsulationThickness As Single
    Private OriginalMaterial As String
    Private OriginalSize As String
    Private OriginalType As String
    Friend OriginalTotalCost As Single

    Friend UniquePipeIndex As Integer
    Friend UPipeScale1 As Single
    Friend UPipeScale2 As Single ' Only a rect should need the 2nd sclaing pt
    Friend UPipeIndex1 As Integer ' To link pipes together for optimization
    Friend UPipeIndex2 As Integer ' To link pipes together for optimization

    Private mvarNumCostTypeAmounts As Integer
    Private mvarCostType() As Integer
    Private mvarCostTypeAmount() As Double
    Private mvarCostTypeDBDesc() As String

    ' Add'l cost amts
    Private mvarNumAddLossCostTypeAmounts As Integer
    Private mvarAddLossCostType() As Integer
    Private mvarAddLossCostTypeAmount() As Double
    Private mvarAddLossCostTypeDBDesc() As String
    ' Optimization stuff
    Private mvarIDFeet As Double
    Private mvarDuctWidthFeet As Double
    Private mvarDuctHeightFeet As Double
    Private mvarLengthTotal As Single
    Private mvarLengthTotalFeet As Single
    Private mvarArea As Single
    Private mvarBeginElevationFeet As Single
    ''' <summary>
    ''' GetPipeAngleValues reads this array with 1-based segment numbers, so element n is the
    ''' length of segment n in feet.
    ''' </summary>
    Private mvarLengthSegmentLengthFeet() As Single
    ''' <summary>
    ''' Element n is the elevation in feet where segment n ends. GetPipeAngleValues uses element
    ''' n - 1 as the start of segment n.
    ''' </summary>
    Private mvarLengthSegmentEndElevFeet() As Single
    Private mvarLbs_Mass As Single

    ' Used in pumping options
    Friend FluidGroup As Integer
    Private mvarbulkMod As Single

    'TableHVAC stuff
    'GSC updates
    Private mvarvpInlet As Single
    Private mvarvpOutlet As Single
    Private mvarrho As Single

    Friend NSLResistanceData As RawDataSet
    Private mvarmu As Single

    ' Solver results - English
    Private mvarLengthTotalMeters As Single
    Private mvarPipePressureInlet As Double
    Private mvarPipePressureOutlet As Double
    Private mvarPipeTempInlet As Double
    Private mvarPipeTempOutlet As Double
    Private mvarPipeEnthInlet As Double
    Private mvarPipeEnthOutlet As Double


    'GSC updates
    Private mvarPipeAInlet As Double
    Private mvarPipeAOutlet As Double
    Private mvarPipeGammaInlet As Double
    Private mvarPipeGammaOutlet As Double
    Private mvarPipeMachInlet As Double
    Private mvarPipeMachOutlet As Double
    Private mvarPipeRgInlet As Double
    Private mvarPipeRgOutlet As Double
    Private mvarPipeZInlet As Double
    Private mvarPipeZOutlet As Double
    Private mvarPipeRhoInlet As Double
    Private mvarPipeRhoOutlet As Double

    Private mvarPipePressureInletStatic As Double
    Private mvarPipePressureOutletStatic As Double

    ' mvarOutputConc() holds values for no slurry or a component of slurry
    '      This value is part of the old code with wall factor (which we want to remove)
    ' mvarOutputConcSave() is the new variable to be used for use in tracking slurry components
    Private mvarOutputConc() As Double
    Private mvarOutputConcSave As Double()
    Private mvarNumConcentrations As Integer

    Private mvarIsothermalTemperatureDegR As Single

    'GSC updates
    Private mvareps As Single
    Private mvarCoil_D_Ratio As Single
    ' Other calculation variables
    Friend SinePipe As Single

    ' Heat Tranfer stuff
    Private mvarAmbientConvectionCoef As Single
    Private mvarInternalConvectionCoefUser As Single
    Private mvarAmbientTemperatureDegR As Single

    Private mvarHTSections As Integer

    ' Heat Tranfer stuff
    '=================================================================

    '======= optimization data for roughness ======
    Private mvarSolverRoughnessDB As String
    Private mvarSolverRoughnessType As Integer
    Private mvarSolverRoughness As Single
    Private mvarSolverRoughnessUnits As String

    ' Keep track if pipe is choked inlet or outlet
    Friend ChokeStatus As GlobalDeclarations.ChokeParams

    '=========== compressible pipes ===============
    ' New generic branch element
    Friend PipeDP_Hydro As Double
    Friend NumCompSections As Long
    Friend NumCompSectionsMin As Integer


    ' Output
    Friend OutputSTPDensity As Single
    Friend OutputNormalDensity As Single

    Private mvarPipeTempInletStatic As Double
    Private mvarPipeTempOutletStatic As Double

    Friend PipeOrientation As GlobalDeclarations.pipeorientationEnum

    'Pipe Orientation
    Friend PipeSineValue As Single
    Friend PipeCosineValue As Single
    Friend PipeAngle As Single
    Private mvarNumMDParameters As Integer
    Private mvarMDParameters() As Integer
    Dim mvarMDStore As DynamicArray

    ' Data for Pop Up's
    Friend NumPopUpLines As Integer
    Private ListItemData() As Integer

    Private LoadFlag As Boolean

    ' For error checking and reporting
    Private mvarErrorString As String
    Private mvarErrorArray() As String
    Private mvarNumErrorArray As Integer


    ' A way to mark an object as temporary
    Friend ThisIsATempObj As Boolean


    ' Support pipe stuff
    '-------------------
    Friend SPID As String
    Friend SPRepIndex As Integer
    Friend SPRepID As String
    Friend SPDrawingID As String
    Friend SPReplacedByPipeNumber As Integer
    Friend SPFlowDir As Integer
    Friend SPZeroLength As Boolean

    ' Actual coordinates
    Private mvarSP_X() As Single
    Private mvarSP_Y() As Single

    ' Lumping Helper Flag
    Friend LumpSourcePipeTag As Integer
    Friend LumpSourceJctTag As Integer

    ' Tsat in
    Friend SupportsPartiallyFull As Boolean

    Friend PreviousFfactor As Single
    Friend PreviousKCorrection As Single
    Friend PreviousFlow As Single
    Friend RelativeRoughness As Single
    Friend ReynoldsConstant As Single
    Friend TransLaminar_MassFlow As Single
    Friend TransTurbulent_MassFlow As Single
    Friend SwameeConstant_A As Single
    Friend SwameeConstant_B As Single
    Friend SwameeConstant_C As Single
    Friend HaalandConstant_A As Single
    Friend HaalandConstant_B As Single
    Friend HaalandConstant_C As Single
    Friend ColebrookConstant_A As Single
    Friend ColebrookConstant_B As Single
    Friend ColebrookConstant_C As Single
    Friend Colebrook_Trans_Intercept As Single
    Friend Colebrook_Trans_Slope As Single
    Friend PFAMaxPercentOfAPILimit As Single '% 

    Private mvarNumPropDefs As Integer
    Private mvarPropDefString() As String
    Private mvarPropDefStatus() As Integer

    Private mvarSpecialConditionOptions As Dictionary(Of GlobalDeclarations.SpecCondEnum, String)

    ''' <summary>
    ''' Default indexer, so pipe(i) gives the X of point i on the drawn link. Indexes are
    ''' 1-based here and mapped to the link's 0-based points. Any failure reads as 0, such as no
    ''' link, a link that is not a GoStroke, or an index out of range.
    ''' </summary>
    Default Public Property mvarX(ByVal index As Integer) As Single
        Get
            Dim pointX As Single
            Try
                pointX = CType(mGoPipe.RealLink, GoStroke).GetPoint(index - 1).X
            Catch ex As Exception
                pointX = 0
            End Try
            Return pointX
        End Get
        Set(ByVal value As Single)
            Try
                ' Negative coordinates are raised to 0. The Y is re-read through mvarY, which
                ' itself gives 0 on failure. Errors are swallowed, so a write to a point that
                ' cannot be set does nothing.
                If value < 0 Then value = 0
                CType(mGoPipe.RealLink, GoStroke).SetPoint(index - 1, New PointF(value, mvarY(index)))
            Catch ex As Exception
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Same 1-based mapping and 0-on-failure rule as mvarX.
    ''' </summary>
    Public Property mvarY(ByVal index As Integer) As Single
        Get
            Dim pointY As Single
            Try
                pointY = CType(mGoPipe.RealLink, GoStroke).GetPoint(index - 1).Y
            Catch ex As Exception
                pointY = 0
            End Try
            Return pointY
        End Get
        Set(ByVal value As Single)
            Try
                ' Same clamp at 0 and silent failure as the X setter, with X re-read through
                ' mvarX.
                If value < 0 Then value = 0
                CType(mGoPipe.RealLink, GoStroke).SetPoint(index - 1, New PointF(mvarX(index), value))
            Catch ex As Exception
            End Try
        End Set
    End Property

    ''' <summary>
    ''' The drawn link is flat, so Z always reads 0 and writes are discarded.
    ''' </summary>
    Public Property mvarZ(ByVal index As Integer) As Single
        Get
            Return 0
        End Get
        Set(ByVal value As Single)
        End Set
    End Property

    Friend Property Locked() As Boolean
        Get
            ' Only the pipe object's Movable flag is read back, though the setter changes five
            ' flags.
            Return Not CType(mGoPipe, GoObject).Movable
        End Get
        Set(ByVal value As Boolean)
            ' Locking clears move and resize on the pipe object and its link, and move on its
            ' label. Unlocking sets them all again. The label's Resizable flag is never
            ' changed here.
            CType(mGoPipe, GoObject).Movable = Not value
            mGoPipe.Resizable = Not value
            CType(mGoPipe.RealLink, GoObject).Movable = Not value
            CType(mGoPipe.RealLink, GoObject).Resizable = Not value
            CType(mGoPipe.AFTLabel, GoObject).Movable = Not value
        End Set
    End Property

    Friend Property ModelStatus() As Integer
        Get
            Return mvarModelStatus
        End Get
        Set(ByVal value As Integer)
            mvarModelStatus = value
        End Set
    End Property

    Friend Property LabelX() As Single
        Get
            Dim labelLeft As Single
            Try
                ' A missing label reads as 0, and a failed write is ignored.
                labelLeft = CType(GoPipe.AFTLabel, GoObject).Left
            Catch ex As Exception
                labelLeft = 0
            End Try
            Return labelLeft
        End Get
        Set(ByVal value As Single)
            Try
                CType(GoPipe.AFTLabel, GoObject).Left = value
            Catch ex As Exception
            End Try
        End Set
    End Property

    Friend Property LabelY() As Single
        Get
            ' Unlike LabelX there is no error handling here, so a missing label throws to the
            ' caller on read or write.
            Return CType(GoPipe.AFTLabel, GoObject).Top
        End Get
        Set(ByVal value As Single)
            CType(GoPipe.AFTLabel, GoObject).Top = value
        End Set
    End Property

    Friend Property PipeColor() As Color
        Get
            Return mvarPipeColor
        End Get
        Set(ByVal value As Color)
            mvarPipeColor = value
        End Set
    End Property

    Friend Property PipeThickness() As Integer
        Get
            Return mvarPipeThickness
        End Get
        Set(ByVal value As Integer)
            mvarPipeThickness = value
        End Set
    End Property

    Friend Property DesignAlertSetID(ByVal Index As Integer) As Integer
        Get
            ' The index goes straight into the array, so the array must be allocated and large
            ' enough first. Otherwise an exception is thrown.
            Return mvarDesignAlertSetID(Index)
        End Get
        Set(ByVal value As Integer)
            mvarDesignAlertSetID(Index) = value
        End Set
    End Property

    Friend Property DesignAlertVersion(ByVal Index As Integer) As Integer
        Get
            ' Same rule as DesignAlertSetID: the array must exist and cover the index.
            Return mvarDesignAlertVersion(Index)
        End Get
        Set(ByVal value As Integer)
            mvarDesignAlertVersion(Index) = value
        End Set
    End Property

    Friend Property LabelText() As String
        Get
            ' There is no error handling here either, so a pipe with no drawn object or label
            ' throws on read or write.
            Return mGoPipe.AFTLabel.Text
        End Get
        Set(ByVal value As String)
            mGoPipe.AFTLabel.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Works out the slope of one length segment from its start and end elevations in feet. All
    ''' parameters are ByRef, and only the last three are written.
    ''' </summary>
    Friend Sub GetPipeAngleValues(ByRef LengthSegNumber As Integer, ByRef LocalAngle As Single, ByRef LocalSine As Single, ByRef LocalCosine As Single)
        ' In EXE mode any runtime error in the rest of this routine is skipped and the next
        ' statement runs, so the outputs can be left partly set. Otherwise errors reach the
        ' caller.
        If GlobalDeclarations.EXE_Mode Then
            On Error Resume Next
        End If

        ' Segment numbers are 1-based. A number out of range returns without touching the
        ' outputs, so callers keep whatever values they passed in.
        If LengthSegNumber < 1 Or LengthSegNumber > mvarNumLengthSegments Then
            Exit Sub
        End If
        ' A junction index of 0 counts as unconnected. The end elevations cannot be read then,
        ' so the outputs are again left as passed in.
        If UpstreamJctIndex = 0 Or DownstreamJctIndex = 0 Then
            Exit Sub
        End If

        Dim startElev, endElev As Single
        ' The first segment starts at the upstream junction's elevation for this pipe and the
        ' last ends at the downstream junction's. Inner segments run between stored end
        ' elevations. With only one segment this branch is taken, and its end comes from the
        ' downstream junction.
        If LengthSegNumber = 1 Then
            startElev = GlobalDeclarations.JctObj(UpstreamJctIndex).PipeElevationFeet(mvarNumber)
            If mvarNumLengthSegments = 1 Then
                endElev = GlobalDeclarations.JctObj(DownstreamJctIndex).PipeElevationFeet(mvarNumber)
            Else
                endElev = mvarLengthSegmentEndElevFeet(LengthSegNumber)
            End If
        ElseIf LengthSegNumber = mvarNumLengthSegments Then
            startElev = mvarLengthSegmentEndElevFeet(LengthSegNumber - 1)
            endElev = GlobalDeclarations.JctObj(DownstreamJctIndex).PipeElevationFeet(mvarNumber)
        Else
            startElev = mvarLengthSegmentEndElevFeet(LengthSegNumber - 1)
            endElev = mvarLengthSegmentEndElevFeet(LengthSegNumber)
        End If

        ' A rise larger than the segment length is treated as straight up or down. This keeps
        ' the sine within -1..1 and keeps the square root below from seeing a negative number.
        ' A rise exactly equal to the length is not caught here and goes through the general
        ' branch.
        If Math.Abs(endElev - startElev) > mvarLengthSegmentLengthFeet(LengthSegNumber) Then
            If endElev > startElev Then
                LocalSine = 1
                LocalCosine = 0
                LocalAngle = 90
            Else
                LocalSine = -1
                LocalCosine = 0
                LocalAngle = -90
            End If
        Else
            ' Sine is rise over segment length, both in feet. Example: a 10 ft segment rising
            ' 6 ft gives sine 0.6, cosine sqrt(100 - 36) / 10 = 0.8 and angle atan(0.6 / 0.8),
            ' about 36.87 degrees. A 6 ft drop over the same length gives sine -0.6 and about
            ' -36.87 degrees.
            LocalSine = (endElev - startElev) / mvarLengthSegmentLengthFeet(LengthSegNumber)
            LocalCosine = CSng(CommonNumbers.Sqrt(mvarLengthSegmentLengthFeet(LengthSegNumber) ^ 2 - (endElev - startElev) ^ 2) / mvarLengthSegmentLengthFeet(LengthSegNumber))
            If LocalCosine <> 0 Then
                ' Arctangent of sine over cosine, converted from radians to degrees, so the
                ' angle lies between -90 and 90.
                LocalAngle = CSng(Math.Atan(LocalSine / LocalCosine) * 180 / 3.1415927)
            Else
                ' Reached when the rise equals the length, so the segment is vertical and the
                ' angle is 90 or -90 by the sign of the rise.
                LocalAngle = 90 * Math.Sign(endElev - startElev)
            End If
        End If
    End Sub
End Class
