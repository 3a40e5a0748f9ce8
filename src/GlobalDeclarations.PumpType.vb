' Declares the enums and interfaces that shape the program's model and diagram: object-type codes
' for two file formats, valve subtypes, four-quadrant transformation choices and diagram tree-node
' kinds, plus contracts for highlightable items, transient events, junction-type objects, labels
' and diagram objects. No member here has a body, so every behavior comes from the implementing
' classes. Enum members without explicit values are numbered from 0 in declaration order, so
' inserting or reordering a member changes the integer of every member after it. Option Strict On
' makes conversions between these enums and Integer explicit.
Option Strict On
Option Explicit On

Imports C1.Win.C1FlexGrid.Classic

''' <summary>
''' Members have implicit values 0 to 10, so Pipe is 0 and Other is 10. Pipe through Outlet match
''' PCFObjectTypeEnum by both name and value. Value 10 is Other here but Filter there, so converting
''' between the two through Integer keeps the name only up to Outlet.
''' </summary>
Friend Enum CNFObjectTypeEnum
    Pipe
    Bend
    Valve
    Tee
    Elbow
    Branch
    Reducer
    Instrument
    Coupling
    Outlet
    Other
End Enum

''' <summary>
''' Implicit values run from 0 to 25: for example Outlet is 9, Filter 10, Pump 17 and None 25. An
''' unassigned variable of this type is 0, which is Pipe, not None. Adding a member before None
''' raises None's value.
''' </summary>
Friend Enum PCFObjectTypeEnum
    Pipe
    Bend
    Valve
    Tee
    Elbow
    Branch
    Reducer
    Instrument
    Coupling
    Outlet
    Filter
    ItemCode
    AssignedPressure
    CheckValve
    ControlValve
    DeadEnd
    HeatExch
    Pump
    ReliefValve
    Spray
    Tank
    ControlValvePSV
    ControlValveFCV
    ControlValvePRV
    MessageRound
    None
End Enum

''' <summary>
''' User is 0 and so is the value of an unassigned variable; Ball through Plug are 1 to 4.
''' </summary>
Friend Enum PCFValveSubTypeEnum
    User
    Ball
    Butterfly
    Globe
    Plug
End Enum

''' <summary>
''' Unlike the Friend enums around it, this one is Public, so it can appear in public signatures;
''' fqtBEP is 0 and is the default.
''' </summary>
Public Enum FourQuadTransformationTypeEnum
    fqtBEP
    fqtSSOP
    fqtCustom
End Enum

''' <summary>
''' TreenodeTypeNone is 0, the value of an unassigned variable. The 37 kinds after it take 1 to 37;
''' the six root kinds are 1 to 6 and TreeNodeTypeMaxCostGroup is 37.
''' </summary>
Friend Enum DiagramTreeNodeTypeEnum
    TreenodeTypeNone
    TreeNodeTypeRootSizeCostAssign
    TreeNodeTypeRootCandidateSets
    TreeNodeTypeRootDesignRequirements
    TreeNodeTypeRootPipes
    TreeNodeTypeRootAssignedCostDatabases
    TreeNodeTypeRootGeneralInfo
    TreeNodeTypeCommonSizeGroup
    TreeNodeTypeCommonSizeGroupNotIn
    TreeNodeTypeCommonSizeGroups
    TreeNodeTypeCandidateSet
    TreeNodeTypeCandidateSets
    TreeNodeTypeDesignRequirementsPipes
    TreeNodeTypeDesignRequirementsPumps
    TreeNodeTypeDesignRequirementsControlValves
    TreeNodeTypeDesignRequirementsGeneralJunctions
    TreeNodeTypeDesignRequirementsPipe
    TreeNodeTypeDesignRequirementsPump
    TreeNodeTypeDesignRequirementsControlValve
    TreeNodeTypeDesignRequirementsGeneralJunction
    TreeNodeTypePipe
    TreeNodeTypePump
    TreeNodeTypeControlValve
    TreeNodeTypeGeneralJunction
    TreeNodeTypeDatabases
    TreeNodeTypeDatabase
    TreeNodeTypeDatabaseJunctionCosts
    TreeNodeTypeDatabasePipeCosts
    TreeNodeTypeDatabaseFittingLossCosts
    TreeNodeTypeDatabaseEnergyCosts
    TreeNodeTypeSizeCost
    TreeNodeTypeSizeCostAutoSizeInclude
    TreeNodeTypeSizeCostAutoSizeIncludeWhenChanged
    TreeNodeTypeSizeCostNoSizeInclude
    TreeNodeTypeSizeCostNoSizeExclude
    TreeNodeTypeMaxCostGroupsPump
    TreeNodeTypeMaxCostGroupsControlValve
    TreeNodeTypeMaxCostGroup
End Enum

''' <summary>
''' A single read-write flag, so callers can set highlight state on any implementer without knowing
''' its concrete type.
''' </summary>
Public Interface IHighlit
    Property Highlit As Boolean
End Interface

''' <summary>
''' Both members take no arguments: one reports validity and the other produces a string form.
''' </summary>
Friend Interface ITransientEvent
    Function IsValid() As Boolean
    Function GenerateString() As String
End Interface

''' <summary>
''' Groups what a junction-type object exposes: building and parsing its data string, filling grids
''' and pop-ups, moving values to and from the solver, transient events and warning flags. Most
''' parameters are ByRef, so an implementation can write back into the caller's variable. If a
''' literal or an expression is passed instead, the callee gets a temporary and the write is lost.
''' </summary>
Friend Interface LateBindingForJunctions
#Region " Members Documentation"
	''' <summary>
	''' All three parameters are ByRef, so an implementation can hand the name, the pipe limit and
	''' the special condition back to the caller.
	''' </summary>
	Sub InitializeJctType(ByRef JctName As String, ByRef MaxNumPipes As Integer, ByRef SpcCond As Integer)
	Function BuildJctTypeData(Optional ByRef CustomJctDataOnly As Boolean = False) As String
	Sub UpdateRawDataLink(ByRef OldNumber As Integer, ByRef NewNumber As Integer)
	Function CopyJctTypeDataFromGrid(ByRef SourceJct As JunctionCommon, ByRef GEGrid As C1FlexGridClassic) As Boolean
	Function FillJctTypeGrid(ByRef GEGrid As C1FlexGridClassic, ByRef Parent As JunctionCommon) As Object
	''' <summary>
	''' When GSCParameter or ResetFlag is omitted, the callee receives 0 or False in a temporary,
	''' and nothing is written back.
	''' </summary>
	Sub TransferSolverValuesToUser(ByRef solverValueType As GlobalDeclarations.solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ResetFlag As Boolean = False)
	''' <summary>
	''' ValueToSet defaults to 0 when omitted, so a caller that leaves it out passes a zero value.
	''' </summary>
	Sub TransferXTSAndGSCValuesToSolver(ByRef solverValueType As GlobalDeclarations.solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ValueToSet As Single = 0)
	Function GetSolverValueInUserUnits(ByRef solverValueType As GlobalDeclarations.solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ReturnUnits As String = "", Optional ByRef SolverValue As Single = 0) As Single
	Sub TransientUpdate()
	Function ChangeJctSpecificParams(ByRef PrameterID As ComponentData.ChangeParamsEnum, ByRef ChangeCode As ComponentData.ChangeCodeEnum, ByRef NewSingleParam As Single, ByRef NewIntParam As Integer, ByRef NewStringParam As String) As ComponentData.ChangeObjErrorEnum
	Sub SetupInitialSolverData(ByRef SolverType As GlobalDeclarations.analysisTypeEnum)
	Sub SetupTransientData(Optional ByRef ClearMessagesFlag As Boolean = True)
	Sub ShiftPipeValues(ByRef FromIndex As Integer, ByRef ToIndex As Integer, Optional ByRef OtherJctIndex As Integer = -1)
	Sub TransferMDSettings()
	Sub FillJctTypeMDGrid(ByRef ParentObj As JunctionCommon, ByRef LocalGrid As C1FlexGridClassic, ByRef ParamNum As Integer, ByRef ClipString As String)
	Sub LoadJctTypeMDHeader(ByRef LocalGrid As C1FlexGridClassic, ByRef GridCol As Integer, ByRef ParamNum As Integer)
	Sub CopyJctTypeFrom(ByRef OtherJct As JunctionCommon, Optional ByRef CopyLevel As Integer = 0)
	''' <summary>
	''' IPos and ErrFlag are ByRef, so the caller's read position and error variable can move or
	''' change as parsing proceeds. When omitted, OrigFileAppNum is appNumberCurrent and
	''' ConvertFromVer is 0.
	''' </summary>
	Sub ParseJctTypeData(ByRef DataString As String, ByRef IPos As Integer, ByRef SepType As Integer, ByRef CustomJctDataOnly As Boolean, ByRef DataStringVersion As Integer, ByRef ErrFlag As Integer, Optional ByRef OrigFileAppNum As GlobalDeclarations.appNumbers = GlobalDeclarations.appNumbers.appNumberCurrent, Optional ByRef ConvertFromVer As Single = 0)
	''' <summary>
	''' OrigPipeTags is ByRef but NumOldPipes is ByVal, so the array reference is the only argument
	''' the callee can replace for the caller.
	''' </summary>
	Sub ReorderPipeValues(ByRef OrigPipeTags() As Integer, ByVal NumOldPipes As Integer)
	Function FillJctTypePopUp(ByVal TypeFlag As Integer, ByRef Parent As JunctionCommon) As Object
	Sub GetPropertyDefinedString(ByRef PrevLineNumber As Integer, ByRef ReturnStatus As Integer, ByRef DefinitionOnly As Boolean, ByRef DefinedString As String)
	Function JctConnectionsOK(ByRef Parent As JunctionCommon) As Boolean
	Function JctPropertiesOK(ByRef Parent As JunctionCommon, ByRef AllowExtendedResults As Boolean) As Boolean
	Property JctHasConstraints() As Boolean
	Property NumConstraints() As Integer
	Property JctTypeVerNum() As Integer
	Property LinkData() As Object
	Property ParentJctIndex() As Integer
	Property NumJctTypePipes() As Integer
	Property OptimizeFlag() As GlobalDeclarations.optlevelEnum
	ReadOnly Property JctSupportsTransientData() As Boolean
	''' <summary>
	''' Because this is the Default property, obj(i) on an implementer reads or writes
	''' TransientData(i) without naming the property.
	''' </summary>
	Default Property TransientData(ByVal Index As Integer) As RawDataSet
	Property JctHasPipeValues() As Boolean
	Property K_In(ByVal Index As Integer) As Single
	Property K_Out(ByVal Index As Integer) As Single
	Property JctHasEvents() As Boolean
	Property PCtDependentValues() As Integer
	Property AbsoluteTime() As Integer
	Property EventParameter(ByVal Index As Integer) As Integer
	Property RepeatTransient(ByVal Index As Integer) As Boolean
	Property TransientSpecialCondition() As Integer
	Property EventOperator(ByVal Index As Integer) As Integer
	Property EventFirstLocation(ByVal Index As Integer) As Integer
	Property EventFirstObject(ByVal Index As Integer) As Integer
	Property EventFirstObjectIndex(ByVal Index As Integer) As Integer
	Property EventSecondLocation(ByVal Index As Integer) As Integer
	Property EventSecondObject(ByVal Index As Integer) As Integer
	Property EventSecondObjectIndex(ByVal Index As Integer) As Integer
	Property EventValue(ByVal Index As Integer) As Single
	Property EventValueUnits(ByVal Index As Integer) As String
	Property TransientExists() As Boolean
	Property ValveState() As Integer
	Property PumpState() As Integer
	Property ElevationDeltaUnits() As String
	Property ElevationDelta(ByVal Index As Integer) As Single
	Property ValveFailed() As Boolean
	Property ValveFailureTime() As Single
	Property IsPumpControlling() As Boolean
	Property FourQuadOutsideRangeFlag() As Boolean
	Property FourQuadOutsideRangeTime() As Single
	Property TransWarnFlag_StandPumpCurveReverseFlow() As Boolean
	Property TransWarnFlag_PDPumpAddedNegativeDP() As Boolean
	Property TransWarnFlag_EffOver100Percent() As Boolean
	Property TransWarnFlag_FourQuadForcedToBEP() As Boolean
	Property TransWarnFlag_NegativePower() As Boolean
	Property TransWarnFlag_SPCEndOfCurveExceeded() As Boolean
	Property TransWarnFlag_SPCNegativeHeadRegion() As Boolean
	Property TransWarnFlag_SPCEndOfCurveExceededValue() As Single
	Property TransWarnFlag_SPCEndOfCurveExceededTime() As Single
	Property TransWarnFlag_SPCEndofCurveExceededSpeed() As Single
	Property SurgeTankDrainedFlag() As Boolean
	Property SurgeTankDrainedTime() As Single
	Property StaticKChoked() As Boolean
	Property TransientFlowChoked() As Boolean
	ReadOnly Property NumMDParams() As Integer
	ReadOnly Property MDParam(ByVal Index As Integer) As Integer
	Property JctTypeName() As String
	Property JctCostDBDesc() As String
	Property JctHasCostData() As Boolean
	Property NumJctTypePopUpLines() As Integer
	Property JctSupportsSpecialCondition() As Boolean
	Property BoundaryFlow() As Single
	Property Flow() As Single
	Property Position() As Integer
#End Region

#Region "Unique Methods and properties for individual Junction Types"
	Property BaseAreaType() As Integer
	Property BaseAreaUnits() As String
	Property BaseAreaValue() As Single
	Property BaseAreaSqFt() As Single
	''' <summary>
	''' When called with no argument, diaChangeType is diaInput.
	''' </summary>
	Sub UpdateLossFactor(Optional ByRef diaChangeType As GlobalDeclarations.diaChangeEnum = GlobalDeclarations.diaChangeEnum.diaInput)
#End Region
End Interface

''' <summary>
''' Places a label through a read-only connection point, an offset, a segment number and a
''' percentage along that segment.
''' </summary>
Friend Interface IAFTLabel
#Region "Members Documentation"
	ReadOnly Property LinkLabelConnectionPoint() As System.Drawing.PointF
	Property Offset() As SizeF
	Property Segment() As Integer
	Property SegmentPercentage() As Single

#End Region
End Interface

''' <summary>
''' The eight positions run clockwise from TopCenter (0) to TopLeft (7). Adding 1 modulo 8 moves one
''' step clockwise: BottomLeft 5 becomes Left 6, and TopLeft 7 wraps to TopCenter 0.
''' </summary>
<Serializable()> _
Friend Enum AFTDiagramAlign
    TopCenter
    TopRight
    Right
    BottomRight
    BottomCenter
    BottomLeft
    Left
    TopLeft
End Enum

''' <summary>
''' Implicit values are Pipe 0, Junction 1 and Annotation 2, so an unassigned value reads as Pipe.
''' </summary>
<Serializable()> _
Friend Enum AFTDiagramObjectType
    Pipe
    Junction
    Annotation
End Enum

''' <summary>
''' AFTType is read-only, so the kind of a diagram item cannot be reassigned through this interface,
''' while its label, alignment and linked junction or pipe can.
''' </summary>
Friend Interface AFTDiagramObject
#Region "Members Documentation"
	Property AFTLabel() As AFTDiagramLabel
	Property AFTLabelAlign() As AFTDiagramAlign
	ReadOnly Property AFTType() As AFTDiagramObjectType
	Property AFTJunctionType() As GlobalDeclarations.JunctionTypeEnum
	Property AFTJunction() As JunctionCommon
	Property AFTPipe() As Pipe_Cls
#End Region

#Region "Members Implementation"
	Sub AFTAlignLabel(ByVal alignment As AFTDiagramAlign)
	''' <summary>
	''' When OriginalActionType is omitted, it defaults to actionSetUndefined.
	''' </summary>
	Sub AFTSnapToGrid(ByVal view As AFTDiagram, Optional ByVal OriginalActionType As UndoRedoMgr.ActionSetTypeEnum = UndoRedoMgr.ActionSetTypeEnum.actionSetUndefined)
#End Region

End Interface
