#Region "Imports"

Imports System.Management
Imports System.Data.OleDb
Imports System.Math
Imports System.Convert
Imports System.Runtime.InteropServices
Imports EGIS.ShapeFileLib
Imports C1.Win.C1FlexGrid

#End Region


Partial Friend Class Pipe_Cls
    Private mGoPipe As New AFTView_Pipe("")
    ' Actual X, Y, and Z Locations of the Pipe (before translation to origin for
    ' the drawing) and before rotation to make sure that the line is vertical or
    ' horizontal)
    Friend isJctConnector As Boolean = False
    ' Equivalent Lengths of Pipe Pieces
    ''' <summary>
    ''' Declared with 8 slots (0 to 7). Class setup reallocates it at the same size, which clears
    ''' any values.
    ''' </summary>
    Friend PipeEquivLengthTableQuantities(7) As Single
    ' Pipe Raw and Solver Data
    ' ************************************************************************
    ' ************************************************************************
    ' Pipe Data that is Hidden from the User
    ' ************************************************************************
    ' Pipe Display Options; Preferences is Preferred, so options are disregarded
    Friend mvarPipeColor As Drawing.Color = Drawing.Color.Empty
    Friend AmbientFluid As New Fluid()
    ' Resistance Geometry
    ' ************************************************************************
    ''' <summary>
    ''' Both arrays are read from index 1 to 6, and index 0 is left empty. The order array holds
    ''' resistance indices, not objects.
    ''' </summary>
    Private mvarHTResistance(6) As HeatTransferResistance
    Private mvarHTResistanceOrder(6) As Integer ' Specifies the Order of the Resistances in the Heat Transfer Model
    ' Costing Data
    ' ************************************************************************
    ''' <summary>
    ''' Class setup fills indices 1 to NumTransientOutputSectionsUser with -1. With an upper bound
    ''' of 5, that count must not exceed 5.
    ''' </summary>
    Private mvarTransientOutputSectionsUser(5) As Integer

    Private mvarWallConductivityConstantData(5) As Single ' stores constant values assigned to pipe by user
    Private mvarWallDensityConstantData(5) As Single
    Private mvarWallSpecificHeatConstantData(5) As Single

    Private mvarWallConductivityIndex(5) As Integer ' stores index for constant values assigned to pipe by user. Same as in model libraries
    Private mvarWallDensityIndex(5) As Integer ' stores index for constant values assigned to pipe by user. Same as in model libraries
    Private mvarWallSpecificHeatIndex(5) As Integer ' stores index for constant values assigned to pipe by user. Same as in model libraries

    ' Output
    ' ************************************************************************
    Friend TSatInList As New Dictionary(Of Int32, Single)
    Friend TSatOutList As New Dictionary(Of Int32, Single)
    Friend PartPressInList As New Dictionary(Of Int32, Single)
    Friend PartPressOutList As New Dictionary(Of Int32, Single)
    Private mvarDataOrigin(143) As String
    Private mvarDataOriginDisplay(143) As String

    ' Assign/get heat Transfer Order
    Friend Sub UpdateHTResistanceOrder()

        ' The first two are always Ambient then Fluid
        mvarHTResistanceOrder(1) = 1
        ' Slots 1 and 2 start as ambient and fluid. An internal resistance at index 3 swaps into
        ' slot 2 and pushes the fluid term to slot 3.
        mvarHTResistanceOrder(2) = 2

        Dim iPipeWall As Integer = 2 'first two resistance terms are already accounted for
        Dim iRes As Integer = 3 ' start with the first resistance thermal network index resistance
        ' Do...Loop While runs its body before testing, so with the fixed start of 3 it always
        ' makes exactly three passes, for iRes 3, 4 and 5.
        Do
            iPipeWall = iPipeWall + 1
            ' Reads resistances 3 to 5, so those slots must already hold objects; class setup
            ' creates all six. A flag of -1 marks an internal resistance, and any other value is
            ' treated as external.
            If mvarHTResistance(iRes).InternalResistanceFlag = -1 Then
                ' This Resistance is Internal (i.e. Pipe Wall) -- Put in Proper order
                Dim vntTemp As Integer = mvarHTResistanceOrder(iPipeWall - 1)
                mvarHTResistanceOrder(iPipeWall - 1) = iRes
                mvarHTResistanceOrder(iPipeWall) = vntTemp
            Else
                ' This Resistance is External -- Just Put it at the End of the current Order
                mvarHTResistanceOrder(iPipeWall) = iRes
            End If
            iRes = iRes + 1
        Loop While iRes <= 5

        ' Finally Solver Heat Flux Equation
        iPipeWall = iPipeWall + 1
        ' The loop always leaves iPipeWall at 5, so this fills slot 6. Every slot from 1 to 6 of
        ' the order array is then set, and slot 0 is never used.
        mvarHTResistanceOrder(iPipeWall) = 6

    End Sub

    '******** Pipe Costing Data *************************************************

    Friend Sub AddCostDB(ByRef DBDesc As String)
        ' Adds a description only when it is not already listed, so repeated calls leave one copy.
        ' Entries sit at indices 1 to mvarNumCostDBsUsed, and class setup starts the list with
        ' "%ALL%".
        Dim CostDBIndex As Integer = 0
        Dim i As Integer
        For i = 1 To mvarNumCostDBsUsed
            If mvarCostDBDesc(i) = DBDesc Then
                CostDBIndex = i
                Exit For
            End If
        Next
        If CostDBIndex = 0 Then
            mvarNumCostDBsUsed = mvarNumCostDBsUsed + 1
            ' ReDim Preserve also works after ClearAllCostDBs has set the array to Nothing. It
            ' creates a fresh array whose upper bound equals the new count.
            ReDim Preserve mvarCostDBDesc(mvarNumCostDBsUsed)
            mvarCostDBDesc(mvarNumCostDBsUsed) = DBDesc
        End If
    End Sub

    Friend Sub RemoveCostDB(ByRef DBDesc As String)
        Dim CostDBIndex As Integer = 0
        Dim i As Integer
        For i = 1 To mvarNumCostDBsUsed
            If mvarCostDBDesc(i) = DBDesc Then
                CostDBIndex = i
                Exit For
            End If
        Next
        ' Removing a description that is not in the list changes nothing.
        If CostDBIndex > 0 Then
            ' The last entry fills the removed slot, so list order is not kept. Positions can
            ' change after any removal.
            mvarCostDBDesc(CostDBIndex) = mvarCostDBDesc(mvarNumCostDBsUsed)
            mvarNumCostDBsUsed = mvarNumCostDBsUsed - 1
            ' When the last entry goes, the array shrinks to a single unused slot 0.
            ReDim Preserve mvarCostDBDesc(mvarNumCostDBsUsed)
        End If
    End Sub

    Friend Sub ClearAllCostDBs()
        ' The count and the array are reset together, and AddCostDB rebuilds the array from
        ' Nothing on its next call.
        mvarNumCostDBsUsed = 0
        mvarCostDBDesc = Nothing
    End Sub
    '****************************************************************************

    Private Sub Class_Initialize_Renamed()
11:      If EXE_Mode Then On Error Resume Next
12:      LoadFlag = False
13:      PipeIndex = 0
14:      Name = ""

16:      InternalInsulationExists = False
17:      mvarLengthUnits = "None"
18:      mvarElevationUnits = "None"
19:      mvarNumLengthSegments = 0
20:      mvarGeometry = 0
21:      VertexType = 0
22:      ReDim mvarXactual(2)
23:      ReDim mvarYactual(2)
24:      ReDim mvarZactual(2)
25:      ActualXYZUnits = "None"
26:      mvarIDUnits = "None"
27:      NonCylinderDimension1Units = "None"
28:      NonCylinderDimension2Units = "None"

        ' Roughness type and units
30:      RoughnessDB = "None"

        ' Assign if the collection of pipes in the workspace have equivalent lengths
34:      If ShowEquivalentLengths Then
35:         RoughnessType = GlobalDeclarations.roughtypeEnum.roughtypeEqLen
         Else
37:         RoughnessType = ComponentData.ParameterData.LossType
         End If
39:      RoughnessUnits = "None"

        ' Material and size specifications
41:      Material = "None"
42:      Size = "None"
43:      MaterialType = "None" ' Specified by the user
44:      SolverSize = "None" 'Closest available pipe size based on flow
45:      SolverMaterialType = "None" 'closest available material type based on flow

        'Pipe Losses
47:      mvarAddLossObj = New PipeFittingLoss()
48:      PipeLossString = ""
49:      NumberOfEquivLengthTypes = 0
50:      PipeTotalEquivLengthFeet = 0
51:      ReDim PipeEquivLengthTableQuantities(7)

        ' Design and Actual OGD Factor
53:      DesignFactor(GlobalDeclarations.diaChangeEnum.diaInput) = ComponentData.ParameterData.DesignFactorPipe
54:      DesignFactorLosses = ComponentData.ParameterData.DesignFactorPipeLosses
55:      DesignFactorHeatTransfer = ComponentData.ParameterData.DesignFactorHeatTransfer

        ' Parallel Pipes
57:      mvarNumParallelPipes = 1
58:      mvarPartialFullPct = - 1

        ' Fluid inital conditions and units
60:      InitialFlowUnits = "None"
61:      FluidPressureUnits = "None"
62:      FluidTemperatureUnits = "None"
63:      FluidDensityUnits = "None"
64:      FluidViscosityUnits = "None"
65:      FluidBulkModulusUnits = "None"
66:      FluidVaporPressureUnits = "None"

        ' Pipe rigidity and uits
68:      WallThicknessUnits = "None"
69:      ModulusElasticityUnits = "None"
70:      PoissonRatio = 0
71:      RockSoilRigidity = 0
72:      RockSoilRigidityUnits = "None"
73:      BuriedPipePercentWavespeedIncreased = 7
74:      WavespeedUnits = "None"
75:      WavespeedSource = 1
76:      B = 0

        'Number of sections Used at Intialization and during Sectioning
78:      NSections = 0
79:      RestraintType = GlobalDeclarations.RestrainEnum.RestMidClamped
80:      mvarViscosityData = New ViscosityModel()

        ' Not Hidden from the User
82:      PipeClosedBy = "" ' none

        'Model Status
84:      SpecialCondition = 0


        ' Workspace Display
87:      ModelStatus = 0
88:      WorkspaceID = 1
89:      LabelX = - 999999
90:      LabelY = - 999999
91:      VRLabelX = - 999999
92:      VRLabelY = - 999999
93:      ShowNameNum = ComponentData.WorkspacePref.ShowNameNum
94:      ShowOnWorkspace = GlobalDeclarations.layerDisplayEnum.LayerBoth
95:      ShowInModelData = - 1
96:      ShowInOutput = - 1
97:      SetShowOnVRDefault()
98:      PipeColor = System.Drawing.Color.Empty
99:      PipeStyle = - 1
100:      PipeThickness = - 1


        ' Heat Transfer
103:      HeatTransferModel = GlobalDeclarations.HT.Adiabatic
104:      U = 0
105:      U_Units = "None"
106:      Internal_hc = GlobalDeclarations.ConvTypeEnum.ConvTypeNone
107:      AmbientTemperature = 0
108:      AmbientTemperatureUnits = "None"

        'Heat Transfer Area and Rate Units
110:      HTAreaRatio = 1

        ' Wall Temp Units
112:      WallTempUnits = "None"

        ' Heat Flux With Convection Units
114:      HeatFluxWithConvectionUnits = "None"

        'NSL Trace Type and Units
        TraceType = GlobalDeclarations.TraceTypeEnum.Flux
        PowerPerLenUnits = "None"
        NumTurnsPerLenUnits = "None"

        ' Initial Average Wall Temperature
122:      mvarIsothermalTemperatureDegR = - 1

        ' Notification
125:      NumDesignAlerts = 0
126:      Notes = ""

        ' Optimization
128:      ScalingFactor(GlobalDeclarations.diaChangeEnum.diaInput) = 0
129:      NSLResistanceData = New RawDataSet()
130:      WSLabelDefaultLocation = True


133:      mvarOptimizeFlag = 0
134:      PipeSizeRangeName = "None"
135:      mvarLinkData = 0

137:      ClearConstraints()

        ' START Userdefined Subroutine Variables

140:      mvarMaxNumConstParams = 0


        ' END Userdefined Subroutine

        ' Optimize Custom Properties
        ' ************************************
        ' Pipe Installation ZERO Cost Criteria
148:      ZeroCostIfOptIsInitial = 0
149:      StaticBoundaryAngle = - 1
150:      StaticBoundaryAngleDownstream = - 1
151:      MomentumMixingLossUpstream = 0
152:      ResistanceGeometry = 0
153:      For i As Integer = 1 To 6
155:         mvarHTResistance(i) = New HeatTransferResistance
156:         mvarHTResistance(i).ResistanceType = i
157:         mvarHTResistance(i).Conductivity = - 1
         Next i
159:      mvarPipeWallHT = New PipeHeatTransfer
160:      mvarAmbientConvectionCoef = - 1
161:      mvarInternalConvectionCoefUser = - 1
162:      ConductivityUnits = "None"
163:      ThicknessUnits = "None"

        ' Cost Data
        ' *************************************
        ' Pipe Cost Database
166:      PipeCostDBDesc = "NA"

169:      AddLossCostDBDesc = "NA"

172:      FlangeCostDBDesc = "NA"
173:      Dim strTmp As String = "%ALL%"
174:      AddCostDB(strTmp)
175:      mvarNumCostMults = 4
176:      mvarCostMultUnits = ComponentData.ParameterData.PreferredUnits(GlobalDeclarations.unityEnum.UnitCost)
177:      ReDim mvarCostMultType(mvarNumCostMults)
178:      ReDim mvarCostMultValue(mvarNumCostMults)
179:      mvarCostMultType(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial) = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial
180:      mvarCostMultType(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInstallation) = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInstallation
181:      mvarCostMultType(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaintenance) = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaintenance
182:      mvarCostMultType(4) = 0
183:      If mvarCostMultUnits = "Percent" Then
184:         mvarCostMultValue(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial) = 100
185:         mvarCostMultValue(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInstallation) = 100
186:         mvarCostMultValue(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaintenance) = 100
187:         mvarCostMultValue(4) = 100
         Else
189:         mvarCostMultValue(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial) = 1
190:         mvarCostMultValue(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInstallation) = 1
191:         mvarCostMultValue(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaintenance) = 1
192:         mvarCostMultValue(4) = 1
         End If

        ' Service Time
195:      NumService = 2
196:      ServiceUnits = ComponentData.ParameterData.PreferredUnits(GlobalDeclarations.unityEnum.UnitYears)
197:      ServiceStart = - 9999
198:      ServiceEnd = - 9999

        ' Costing and Pipe Physical Property Values set by program
200:      mvarNumCostTypeAmounts = 0
201:      mvarNumAddLossCostTypeAmounts = 0
202:      mvarLengthTotalFeet = 0
203:      mvarIDFeet = 0 'Variables used in solutions
204:      mvarSolverIDFeet = 0
205:      mvarArea = 0
206:      mvarSolverAreaSqFt = 0
207:      mvarDuctWidthFeet = 0
208:      mvarSolverDuctWidthFeet = 0
209:      mvarDuctHeightFeet = 0
210:      mvarSolverDuctHeightFeet = 0
211:      ContinuousDiaFt = 0
212:      ContinuousWidthFt = 0
213:      ContinuousHeightFt = 0
214:      DiaNumDiscreteFromCont = 0
215:      WidthNumDiscreteFromCont = 0
216:      HeightNumDiscreteFromCont = 0
217:      DesignFactorSolver = - 1
218:      epsSolver = - 1
219:      ScalingFactorSolver = - 1
220:      NumThermalPipeSections = 10
221:      FluidIndex = 1
222:      FluidGroup = 0
223:      TransientOutputType = ComponentData.GeneralPref.DefaultPipeStationsSaved
224:      NumTransientOutputSections = 5
225:      NumTransientOutputSectionsUser = 5

        ' Array variables
229:      For i As Integer = 1 To NumTransientOutputSectionsUser
230:         mvarTransientOutputSectionsUser(i) = - 1
         Next i

        ' Downstream Reference Pressure
233:      ReferencePressureType = ComponentData.ParameterData.PressureType
234:      ReferencePressureUnits = "None"
235:      ReferencePressureLocation = GlobalDeclarations.calpointEnum.CalPointwall

        ' User Specificed Include in Sectioning, Dynamic Velocity Sections, Transient Output
237:      IncludeInSectioning = True
238:      SegmentLenghtDisplayType = 0

        ' Ambient Fluid Type for Pipe
240:      AmbientFluidDB = GlobalDeclarations.FluidLiquidDBEnum.FluidDBAirWater
241:      AmbientFluidType = 0
242:      AmbientFluidName = "AIR"
243:      AmbientFluidID = 2810321184
244:      AmbientFluidPhase = Fluid_Mod.phaseEnum.phaseSaturatedVapor
245:      AmbientFluidPressure = 0
246:      AmbientFluidPressureUnits = "None"
247:      AmbientFluidVelocity = 0
248:      AmbientFluidVelocityUnits = "None"

        ' Qualifiers
250:      PipeSoilDepthUnits = "None"
251:      NoSnap = False ' User Placed not unless modified by the placement Grid (For a 'Stragithen Pipe Command)
252:      isJctConnector = False ' Dummy Pipe used for Connecting Pipes
253:      JctConnectorLinkGroup = 0

        'Determine if user has specified temperate override
255:      UseTemperatureOverride = False
256:      TemperatureOverride = 0
257:      TemperatureOverrideUnits = "None"

259:      ShowEquivalentLengths = False
260:      EquivLengthUnits = "None"

        'Filling/Draining
264:      FillingDrainingInitialState = GlobalDeclarations.pipefillingPhaseEnum.pipefillingPhaseLiquid
265:      FillingDrainingInitialInterfaceLocation = - 1
266:      FillingDrainingInitialInterfaceLocationUnits = "None"
267:      FillingDrainingInitialInterfaceLocationType = 0 'location
268:      FillingDrainingGasUsesAmbientPressure = True 'default
269:      FillingDrainingGasUsesLiquidTemperature = True 'default
270:      FillingDrainingGasInitialUserSpecifiedPressure = 0
271:      FillingDrainingGasInitialUserSpecifiedPressureUnits = "None"
272:      FillingDrainingGasInitialUserSpecifiedTemperature = 0
273:      FillingDrainingGasInitialUserSpecifiedTemperatureUnits = "None"
274:      Dictionary_GasBubbleIndexAtSection = New Dictionary(Of Int32, Int32)

277:      List_OffsetGridSectionWithInterface = New List(Of Int32)


    End Sub

    ''' <summary>
    ''' Exceptions from class setup are caught and dropped, so construction completes even when
    ''' setup fails. Fields set before the failing statement keep their defaults, and later ones
    ''' keep the empty value of their type.
    ''' </summary>
    Friend Sub New()
        MyBase.New()
282:      Try
283:         Class_Initialize_Renamed()
        Catch ex As Exception
        End Try

    End Sub
End Class
