' Keeps the inputs of a junction whose flow rate is assigned rather than solved: flow value and
' units, direction, temperature, fluid, loss factor, sizing level, and two transient tables, each
' with its own triggering event. The same fields move along several paths. BuildJctTypeData and
' ParseJctTypeData write and read them as one comma-separated record, and BuildJctTypeScenarioData
' walks that record for scenarios. FillJctTypeGrid and CopyJctTypeDataFromGrid fill and apply an
' edit grid, and SetupInitialSolverData and GetSolverValueInUserUnits convert to and from solver
' units. JctConnectionsOK, JctPropertiesOK and CheckDataConsistency append status entries that
' GetPropertyDefinedString pages through, after a reset call with -2. InitializeJctType creates
' both transient tables and must run before any method that reads them.
Option Strict Off
Option Explicit On

''' <summary>
''' Each instance hangs off a parent junction; ParentJctIndex points back into JctObj, and several
''' members read or write that parent, so an instance is not self-contained.
''' </summary>
Friend Class AssignedFlow

    'for this flow known object

    Public PInfTMinus1 As Double
    Public FlowInfTMinus1 As Double

    Public PNSec1TMinus2 As Double
    Public PNSec2TMinus3 As Double
    Public PNSec2TMinus2 As Double

    Public FlowNSec1TMinus2 As Double
    Public FlowNSec2TMinus3 As Double
    Public FlowNSec2TMinus2 As Double

    Public VVInfTMinus1 As Double
    Public VVNSec1TMinus2 As Double
    Public VVNSec2TMinus3 As Double
    Public VVNSec2TMinus2 As Double

    ''' <summary>
    ''' Flow handed to the solver. SetupInitialSolverData sets it to SteadyFlow, already in lbm/s
    ''' for mass flow, times SlurryFlowMultiplier. TransferXTSAndGSCValuesToSolver may overwrite it,
    ''' and GetSolverValueInUserUnits converts it back out of lbm/s.
    ''' </summary>
    Public FlowSolver As Double
    ''' <summary>
    ''' ParseJctTypeData and BuildJctTypeScenarioData both turn a stored 0 into mass flow with units
    ''' "None", so loaded data carries 1 here. GetFlowUnitFamily picks the display unit family from
    ''' this value.
    ''' </summary>
    Public FlowType As Integer '0-Vol; 1-Mass
    Public Flow As Single
    Public FlowUnits As String
    ''' <summary>
    ''' JctConnectionsOK keeps this in step with the sign of the single connected pipe number:
    ''' negative means inflow (0), positive outflow (1). Outflow also flips the sign of XTS results
    ''' in GetSolverValueInUserUnits, and only inflow junctions list or require a temperature.
    ''' </summary>
    Public Position As Integer '0-Inflow; 1-Outflow
    Public Temperature As Single
    Public TemperatureUnits As String
    ''' <summary>
    ''' Displays show any value of zero or below as 0.
    ''' </summary>
    Public LossValue As Single
    Public FluidName As String
    Public SlurryFlowType As Integer
    ''' <summary>
    ''' Sizing level code. ChangeJctSpecificParams accepts only 0, 2 or 3 and refuses any change
    ''' while it is -1. The displays read 5 as sized, 3 as cost used in sizing, 2 as cost report
    ''' only and anything else as none.
    ''' </summary>
    Private mvarOptimizeFlag As Integer '0-rprt only/for jct chooser
    Public JctCostDBDesc As String
    ''' <summary>
    ''' Two tables: index 0 for the first transient, 1 for the second. InitializeJctType creates
    ''' both with two Y groups, group 1 holding flow and group 2 temperature (or enthalpy when
    ''' HeatType is not 0), and X as time in the preferred time units. Most methods dereference both
    ''' without a Nothing check.
    ''' </summary>
    Private mvarTransientData(1) As RawDataSet
    ''' <summary>
    ''' When 1, transient Y values are percentages of the steady values. This changes the report and
    ''' table headers and the checks in SteadyTransientConsistent, where the initial value must then
    ''' be exactly 100.
    ''' </summary>
    Public PctDependentValues As Integer '0-absolute; 1-percent
    ''' <summary>
    ''' Besides the values listed, 2 (no reflections) is used by the grid and pop-up. The setter
    ''' mirrors every change onto the parent junction. SetupInitialSolverData treats any value of 1
    ''' or more as no transient, and SteadyTransientConsistent only checks data when it is 0.
    ''' </summary>
    Private mvarTransientSpecialCondition As Integer '-1-Undefined/SDSCurrent default/0-Ignore data/1-no reflection
    ''' <summary>
    ''' Holds the integer form of a Boolean: CInt(True) is -1. It is serialized as -1 or 0, while
    ''' the RepeatTransient property hands out Booleans.
    ''' </summary>
    Private mvarRepeatTransient(1) As Integer '0-Don't repeat; -1-Repeat
    ''' <summary>
    ''' Modes 0 and 1 use only the first table and event; modes 2 and 3 also use the second. That is
    ''' why the report, pop-up and property checks test for a value of 2 or more before touching
    ''' index 1.
    ''' </summary>
    Public AbsoluteTime As Integer '0-Time; 1-single event; 2-cyclic event; 3-seq. event

    ''' <summary>
    ''' Each event field is a two-slot array, 0 for the first event and 1 for the second.
    ''' InitializeJctType sets the integer fields to -1. Everywhere in this class a negative
    ''' EventParameter is read as "no event defined".
    ''' </summary>
    Private mvarEventParameter(1) As Integer
    Private mvarEventOperator(1) As Integer
    Private mvarEventValue(1) As Single
    Private mvarEventValueUnits(1) As String
    Private mvarEventFirstLocation(1) As Integer '0-inlet pipe lim.; 1-outlet pipe lim.; -1-undefined
    Private mvarEventFirstObject(1) As Integer 'junction index; < 0 indicates pipe
    Private mvarEventSecondLocation(1) As Integer
    Private mvarEventSecondObject(1) As Integer

    ''' <summary>
    ''' Integer flags set from Booleans; InitializeJctType clears them by assigning False, which is
    ''' stored as 0.
    ''' </summary>
    Public Periodic As Integer
    Public ChoppedSine As Integer

    Public Frequency As Single
    Public Amplitude As Single
    Public AmplitudeUnits As String

    ''' <summary>
    ''' Nonzero means a reference pressure is used. JctPropertiesOK then fails the junction if
    ''' ReferencePressureUnits is not a known unit, without adding a status entry for it.
    ''' </summary>
    Public UseReferencePressure As Integer
    Public ReferencePressureType As Integer 'pressureType*
    Public ReferencePressure As Single
    Public ReferencePressureUnits As String


    'additional variables
    Private mvarNumMDParameters As Integer
    ''' <summary>
    ''' 1-based list of the parameter IDs chosen for the model data table. Slot 0 is unused,
    ''' mvarNumMDParameters gives the count, and SetJctTypeMDParam keeps the list free of
    ''' duplicates.
    ''' </summary>
    Private mvarMDParameters() As Integer
    ''' <summary>
    ''' Snapshot made by MakeTempJctTypeMDSettings so that ResetJctTypeMDToTempSettings can roll the
    ''' list back; Nothing when no snapshot is held.
    ''' </summary>
    Private mvarMDStore As DynamicArray

    Public ReferencePressurePSIA As Single

    '----------------------------------------------

    Public JctHasPipeValues As Boolean
    Public JctHasRestrictedArea As Boolean
    Public JctHasConstraints As Boolean
    Public JctHasEvents As Boolean
    Public JctHasCostData As Boolean
    Public JctSupportsSpecialCondition As Boolean
    Public JctSupportsTransientData As Boolean
    Public JctSupportsTransientDataInOutfile As Boolean
    Public JctSupportsReferencePressure As Boolean
    Public JctDirectionalType As Boolean

    'variables containing typical junction type info

    Public NumTransientDataTypes As Integer '2= (temp and vel (head included in press))

    'since we need to write this to file - it needs to be 'public'

    Public NumTransientOutput As Integer
    Public JctTypeName As String
    Public JctTypeVerNum As Integer
    Public ParentJctIndex As Integer

    ''' <summary>
    ''' JctConnectionsOK overwrites this with the parent's actual pipe count on every check.
    ''' </summary>
    Public NumJctTypePipes As Integer
    Private mvarMaxNumPipes As Integer

    '----------------------------------------------------------
    'variables for grid and popup
    Public NumJctTypePopUpLines As Integer
    ''' <summary>
    ''' These hold the user's Flow and Temperature while TransferSolverValuesToUser shows solver
    ''' results in their place, so a later call with ResetFlag can restore them.
    ''' </summary>
    Private mvarStoredFlow As Single
    Private mvarStoredElevation As Single
    Private mvarStoredTemperature As Single

    ''' <summary>
    ''' 1-based list of property checks. GetPropertyDefinedString with -2 resets it, then
    ''' JctConnectionsOK, JctPropertiesOK and CheckDataConsistency append to it. Status 1 means
    ''' defined, 0 undefined.
    ''' </summary>
    Private mvarNumPropDefs As Integer
    Private mvarPropDefString() As String
    Private mvarPropDefStatus() As Integer

    '---------------------------------------------------------
    'miscellaneous other variables

    Public TransientExists As Boolean
    Public Property TransientFlowChoked As Boolean
    ''' <summary>
    ''' Steady flow in lbm/s before the slurry multiplier; forced to 0 when the parent junction's
    ''' special condition is 1.
    ''' </summary>
    Public SteadyFlow As Single
    ''' <summary>
    ''' InitializeJctType sets this to 1. SetupInitialSolverData replaces it with the value for the
    ''' junction's first pipe before computing FlowSolver.
    ''' </summary>
    Public SlurryFlowMultiplier As Single
    Public AmplitudeSolver As Single
    Public ResistanceDataExists As Boolean
    Private mvarResistance As Single 'CCSOL!

    Private mvarEventFirstObjectIndex(1) As Integer
    Private mvarEventSecondObjectIndex(1) As Integer

    ''' <summary>
    ''' These IDs serve both as grid row data (FillJctTypeGrid and CopyJctTypeDataFromGrid) and as
    ''' model data parameter IDs. Several methods switch on the bare numbers 101 to 121, and saved
    ''' selections hold them. Renumbering an item therefore breaks those switches and stored lists.
    ''' ConvertI4MDParam maps an older numbering onto these values.
    ''' </summary>
    Private Enum jctflowknownlistItems
        jctflowknownlistSpecialCondition = 101
        jctflowknownlistPosition = 102
        jctflowknownlistFlow = 103
        jctflowknownlistTemperature = 104
        jctflowknownlistLossValue = 105
        jctflowknownlistFluid = 106
        jctflowknownlistOptFlag = 107
        jctflowknownlistCostDBDesc = 108
        jctflowknownlistFirstTransientData = 109
        jctflowknownlistSecondTransientData = 110
        jctflowknownlistPctValues = 111
        jctflowknownlistTransientSpecialCondition = 112
        jctflowknownlistRepeatTransient = 113
        jctflowknownlistAbsoluteTime = 114
        jctflowknownlistFirstEvent = 115
        jctflowknownlistSecondEvent = 116
        jctflowknownlistPeriodic = 117
        jctflowknownlidtChoppedSine = 118
        jctflowknownlistFrequency = 119
        jctflowknownlistAmplitude = 120
        jctflowknownlistReferencePressure = 121
    End Enum

    ''' <summary>
    ''' Temperature in solver units, from ConvertTemperature with an empty target unit string, set
    ''' in SetupInitialSolverData. TemperatureSteady keeps that starting copy while
    ''' TemperatureSolver may later be replaced.
    ''' </summary>
    Public TemperatureSolver As Double
    Public TemperatureSteady As Double
    ''' <summary>
    ''' Reset to 0 for transient analyses in SetupInitialSolverData. GetTransientTextData declares a
    ''' local of the same name that hides this field.
    ''' </summary>
    Public StartIndex As Integer
    Public InfinitePipeCavitationReached As Boolean

    Public HeatType As Integer

    Private mvarDataOrigin(20) As String
    Private mvarDataOriginDisplay(20) As String

    Public ReadOnly Property Resistance() As Single
        Get
            Resistance = mvarResistance
        End Get
    End Property

    Public ReadOnly Property NumMDParams() As Integer
        Get
            NumMDParams = mvarNumMDParameters
        End Get
    End Property

    ''' <summary>
    ''' Default property returning the Index-th selected parameter ID, counting from 1. For an Index
    ''' outside 1 to NumMDParams the getter assigns nothing and returns 0, the Integer default,
    ''' instead of failing. TransferMDSettings reads another instance through it.
    ''' </summary>
    Default Public ReadOnly Property MDParam(ByVal Index As Integer) As Integer
        Get
            If EXE_Mode Then On Error Resume Next

            If Index > 0 And Index <= mvarNumMDParameters Then
                MDParam = mvarMDParameters(Index)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Index must be 0 or 1, the bounds of the backing array.
    ''' </summary>
    Public Property TransientData(ByVal Index As Integer) As RawDataSet
        Get
            TransientData = mvarTransientData(Index)
        End Get
        Set(ByVal Value As RawDataSet)
            mvarTransientData(Index) = Value
        End Set
    End Property

    Public Property TransientSpecialCondition() As Integer
        Get
            TransientSpecialCondition = mvarTransientSpecialCondition
        End Get
        Set(ByVal Value As Integer)
            mvarTransientSpecialCondition = Value
            ' A ParentJctIndex of 0 or less means no parent is linked, so the value stays local.
            ' Otherwise the parent junction gets the same value. As a result, ParseJctTypeData,
            ' InitializeJctType and the copy methods, which all assign through this property,
            ' update the parent as well.
            If ParentJctIndex > 0 Then JctObj(ParentJctIndex).TransientSpecialCondition = mvarTransientSpecialCondition
        End Set
    End Property

    Public Property OptimizeFlag() As Integer
        Get
            OptimizeFlag = mvarOptimizeFlag
        End Get
        Set(ByVal Value As Integer)
            If EXE_Mode Then On Error Resume Next

            mvarOptimizeFlag = Value
        End Set
    End Property

    Public Property EventFirstLocation(ByVal Index As Integer) As Integer
        Get
            EventFirstLocation = mvarEventFirstLocation(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventFirstLocation(Index) = Value
        End Set
    End Property

    Public Property EventFirstObject(ByVal Index As Integer) As Integer
        Get
            EventFirstObject = mvarEventFirstObject(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventFirstObject(Index) = Value
        End Set
    End Property

    Public Property EventFirstObjectIndex(ByVal Index As Integer) As Integer
        Get
            EventFirstObjectIndex = mvarEventFirstObjectIndex(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventFirstObjectIndex(Index) = Value
        End Set
    End Property

    Public Property EventOperator(ByVal Index As Integer) As Integer
        Get
            EventOperator = mvarEventOperator(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventOperator(Index) = Value
        End Set
    End Property

    Public Property EventParameter(ByVal Index As Integer) As Integer
        Get
            EventParameter = mvarEventParameter(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventParameter(Index) = Value
        End Set
    End Property

    Public Property EventSecondLocation(ByVal Index As Integer) As Integer
        Get
            EventSecondLocation = mvarEventSecondLocation(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventSecondLocation(Index) = Value
        End Set
    End Property

    Public Property EventSecondObject(ByVal Index As Integer) As Integer
        Get
            EventSecondObject = mvarEventSecondObject(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventSecondObject(Index) = Value
        End Set
    End Property

    Public Property EventSecondObjectIndex(ByVal Index As Integer) As Integer
        Get
            EventSecondObjectIndex = mvarEventSecondObjectIndex(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventSecondObjectIndex(Index) = Value
        End Set
    End Property

    Public Property EventValue(ByVal Index As Integer) As Single
        Get
            EventValue = mvarEventValue(Index)
        End Get
        Set(ByVal Value As Single)
            mvarEventValue(Index) = Value
        End Set
    End Property

    Public Property EventValueUnits(ByVal Index As Integer) As String
        Get
            EventValueUnits = mvarEventValueUnits(Index)
        End Get
        Set(ByVal Value As String)
            mvarEventValueUnits(Index) = Value
        End Set
    End Property

    Public Property RepeatTransient(ByVal Index As Integer) As Boolean
        Get
            ' Any nonzero stored value reads back as True; True is written back as -1.
            RepeatTransient = CBool(mvarRepeatTransient(Index))
        End Get
        Set(ByVal Value As Boolean)
            mvarRepeatTransient(Index) = CInt(Value)
        End Set
    End Property

    ''' <summary>
    ''' Copies from the source junction's flow-known data only the groups whose row is checked in
    ''' column 1 of a grid built by FillJctTypeGrid. Each row's RowData is matched against the enum
    ''' IDs. Returns True when a transient table was refused for mismatched flow units, after
    ''' writing three explanatory lines to the parent junction's error list. All other checked
    ''' groups are still copied in that case.
    ''' </summary>
    Public Function CopyJctTypeDataFromGrid(ByRef SourceJct As JunctionCommon, ByRef GEGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic) As Boolean
        If EXE_Mode Then On Error GoTo ErrorHandler

        Dim I As Integer
        Dim OtherFlowKnown As AssignedFlow
        Dim ErrorMessage As String
        Dim ErrorFound As Boolean

        ErrorFound = False

        OtherFlowKnown = SourceJct.JFlowKnown

        'NB - This does not store the flowknown that is in scenario manager
        'The master is updated using 'other code' when changes are made to the scenario manager

        'first transfer all parameters
        With GEGrid
            ' Rows are visited top to bottom. Header rows and unchecked rows are passed over, and
            ' a RowData value with no matching Case is ignored.
            For I = 0 To .Rows - 1
                'if the displayed check box is checked - then update value - else use original
                If .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, I, 1) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked Then

                    Select Case .RowData(I)

                        Case AssignedFlow.jctflowknownlistItems.jctflowknownlistPosition
                            Position = OtherFlowKnown.Position

                        Case AssignedFlow.jctflowknownlistItems.jctflowknownlistFluid
                            FluidName = OtherFlowKnown.FluidName

                        Case AssignedFlow.jctflowknownlistItems.jctflowknownlistFlow
                            ' Type, value, units and slurry flow type are copied as one group, so
                            ' a flow number always travels with its own units and type.
                            FlowType = OtherFlowKnown.FlowType
                            Flow = OtherFlowKnown.Flow
                            FlowUnits = OtherFlowKnown.FlowUnits
                            SlurryFlowType = OtherFlowKnown.SlurryFlowType

                        Case AssignedFlow.jctflowknownlistItems.jctflowknownlistTemperature
                            Temperature = OtherFlowKnown.Temperature
                            TemperatureUnits = OtherFlowKnown.TemperatureUnits

                        Case AssignedFlow.jctflowknownlistItems.jctflowknownlistLossValue
                            LossValue = OtherFlowKnown.LossValue

                        Case AssignedFlow.jctflowknownlistItems.jctflowknownlistOptFlag
                            OptimizeFlag = OtherFlowKnown.OptimizeFlag

                        Case AssignedFlow.jctflowknownlistItems.jctflowknownlistFirstTransientData
                            ' A table is accepted when its flow column is in percent or its units
                            ' equal this junction's current FlowUnits. FillJctTypeGrid adds the
                            ' Flow row before the transient rows, so a checked Flow row has
                            ' already copied the source's units by the time this comparison runs.
                            If FlowUnits <> OtherFlowKnown.TransientData(0).YUnits(1) And OtherFlowKnown.TransientData(0).YUnits(1) <> "Percent" Then
                                ErrorMessage = "Junction J" & ToSTR(JctObj(ParentJctIndex).Number) & " - New transient data units (" & OtherFlowKnown.TransientData(0).YUnits(1) & ") do not match original Flow Specification units (" & FlowUnits & ")."
                                JctObj(ParentJctIndex).AddStringToErrorArray(ErrorMessage)
                                ErrorMessage = "  -- Set the transient data units for J" & ToSTR(JctObj(ParentJctIndex).Number) & " by selecting the correct Flow Specification units"
                                JctObj(ParentJctIndex).AddStringToErrorArray(ErrorMessage)
                                ErrorMessage = "  -- on the Flow Model tab, or by applying changes to the J" & ToSTR(JctObj(ParentJctIndex).Number) & " Flow Specification."
                                JctObj(ParentJctIndex).AddStringToErrorArray(ErrorMessage)
                                ErrorFound = True
                            Else
                                'transient flow data will clear all flow settings
                                Call ClearAllTransientData(0, False, 1)
                                ' The table is cleared and reset to one Y group with "None" units
                                ' just before CopyMeFrom fills it from the source.
                                TransientData(0).CopyMeFrom(OtherFlowKnown.TransientData(0))
                                ' The percent flag is taken along with the table, since the
                                ' table's Y values only have meaning together with it.
                                PctDependentValues = OtherFlowKnown.PctDependentValues
                            End If

                        Case AssignedFlow.jctflowknownlistItems.jctflowknownlistSecondTransientData
                            If FlowUnits <> OtherFlowKnown.TransientData(1).YUnits(1) And OtherFlowKnown.TransientData(1).YUnits(1) <> "Percent" Then
                                ErrorMessage = "Junction J" & ToSTR(JctObj(ParentJctIndex).Number) & " - New transient data units (" & OtherFlowKnown.TransientData(1).YUnits(1) & ") do not match original Flow Specification units (" & FlowUnits & ")."
                                JctObj(ParentJctIndex).AddStringToErrorArray(ErrorMessage)
                                ErrorMessage = "  -- Set the transient data units for J" & ToSTR(JctObj(ParentJctIndex).Number) & " by selecting the correct Flow Specification units"
                                JctObj(ParentJctIndex).AddStringToErrorArray(ErrorMessage)
                                ErrorMessage = "  -- on the Flow Model tab, or by applying changes to the J" & ToSTR(JctObj(ParentJctIndex).Number) & " Flow Specification."
                                JctObj(ParentJctIndex).AddStringToErrorArray(ErrorMessage)
                                ErrorFound = True
                            Else
                                'transient flow data will clear all flow settings
                                Call ClearAllTransientData(1, False, 1)
                                TransientData(1).CopyMeFrom(OtherFlowKnown.TransientData(1))
                                PctDependentValues = OtherFlowKnown.PctDependentValues
                            End If

                        Case AssignedFlow.jctflowknownlistItems.jctflowknownlistTransientSpecialCondition
                            ' Assigned through the property, so this junction's parent receives
                            ' the copied condition too.
                            TransientSpecialCondition = OtherFlowKnown.TransientSpecialCondition

                        Case AssignedFlow.jctflowknownlistItems.jctflowknownlistRepeatTransient
                            RepeatTransient(0) = OtherFlowKnown.RepeatTransient(0)
                            RepeatTransient(1) = OtherFlowKnown.RepeatTransient(1)

                        Case AssignedFlow.jctflowknownlistItems.jctflowknownlistAbsoluteTime
                            AbsoluteTime = OtherFlowKnown.AbsoluteTime

                        Case AssignedFlow.jctflowknownlistItems.jctflowknownlistFirstEvent
                            EventParameter(0) = OtherFlowKnown.EventParameter(0)
                            EventOperator(0) = OtherFlowKnown.EventOperator(0)
                            EventValue(0) = OtherFlowKnown.EventValue(0)
                            EventValueUnits(0) = OtherFlowKnown.EventValueUnits(0)
                            EventFirstLocation(0) = OtherFlowKnown.EventFirstLocation(0)
                            EventFirstObject(0) = OtherFlowKnown.EventFirstObject(0)
                            EventSecondLocation(0) = OtherFlowKnown.EventSecondLocation(0)
                            EventSecondObject(0) = OtherFlowKnown.EventSecondObject(0)

                        Case AssignedFlow.jctflowknownlistItems.jctflowknownlistSecondEvent
                            EventParameter(1) = OtherFlowKnown.EventParameter(1)
                            EventOperator(1) = OtherFlowKnown.EventOperator(1)
                            EventValue(1) = OtherFlowKnown.EventValue(1)
                            EventValueUnits(1) = OtherFlowKnown.EventValueUnits(1)
                            EventFirstLocation(1) = OtherFlowKnown.EventFirstLocation(1)
                            EventFirstObject(1) = OtherFlowKnown.EventFirstObject(1)
                            EventSecondLocation(1) = OtherFlowKnown.EventSecondLocation(1)
                            EventSecondObject(1) = OtherFlowKnown.EventSecondObject(1)

                        Case AssignedFlow.jctflowknownlistItems.jctflowknownlistPeriodic
                            Periodic = OtherFlowKnown.Periodic

                        Case AssignedFlow.jctflowknownlistItems.jctflowknownlidtChoppedSine
                            ChoppedSine = OtherFlowKnown.ChoppedSine

                        Case AssignedFlow.jctflowknownlistItems.jctflowknownlistFrequency
                            Frequency = OtherFlowKnown.Frequency

                        Case AssignedFlow.jctflowknownlistItems.jctflowknownlistAmplitude
                            Amplitude = OtherFlowKnown.Amplitude
                            AmplitudeUnits = OtherFlowKnown.AmplitudeUnits

                        Case AssignedFlow.jctflowknownlistItems.jctflowknownlistReferencePressure
                            UseReferencePressure = OtherFlowKnown.UseReferencePressure
                            ReferencePressureType = OtherFlowKnown.ReferencePressureType
                            ReferencePressure = OtherFlowKnown.ReferencePressure
                            ReferencePressureUnits = OtherFlowKnown.ReferencePressureUnits

                    End Select

                End If
            Next
        End With

        OtherFlowKnown = Nothing

        Return ErrorFound
ErrorHandler:
        Resume Next
    End Function

    ''' <summary>
    ''' Selects the unit family used to display FlowUnits: 0 gives the non-mass flow family, 1 the
    ''' mass flow family. Any other FlowType returns 0, because no branch assigns the result.
    ''' </summary>
    Private Function GetFlowUnitFamily() As Integer
        If FlowType = 0 Then
            GetFlowUnitFamily = UnitsFamilyEnum.flowNoMassFamily
        ElseIf FlowType = 1 Then
            GetFlowUnitFamily = UnitsFamilyEnum.flowWithMassFamily
        End If
    End Function

    ''' <summary>
    ''' Appends this junction's rows to an edit grid whose earlier rows come from the caller. Rows
    ''' fall under Flow Model, Transient Data (only when transient features are shown), Optional,
    ''' and Cost (only with full cost info). Each row carries its jctflowknownlistItems ID, which
    ''' CopyJctTypeDataFromGrid compares against RowData to map a checked row back to the fields it
    ''' copies. The value text is for display only.
    ''' </summary>
    Public Function FillJctTypeGrid(ByRef GEGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef Parent As JunctionCommon)
        If EXE_Mode Then On Error GoTo ErrorHandler

        Dim UnknownString As String
        Dim TempIndex As Integer
        Dim J As Integer
        UnknownString = "Unspecified"

        Dim FlagBoolean As Boolean
        Dim FlagInteger As Integer
        Dim InitialWidth As Integer
        Dim MaxWidth As Integer
        Dim KeyString As String
        Dim ValueString As String


        With GEGrid

            ' Walks rows from the bottom up so that RemoveItem does not shift rows still to be
            ' visited. A column-3 "Inlet Elevation" row is renamed "Elevation" and an "Outlet
            ' Elevation" row is dropped, leaving one elevation row for this single-pipe type.
            For J = .Rows - 1 To 0 Step -1
                If .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, J, 3) = "Inlet Elevation" Then
                    .TextMatrix(J, 3) = "Elevation"
                ElseIf .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, J, 3) = "Outlet Elevation" Then
                    .RemoveItem(J)
                End If
            Next
            FlagBoolean = CommonControls.AddCheckBoxGridHeaderSection(GEGrid, "Flow Model", 0, 0, False, False)


            ' A Position other than 0 or 1 adds no Flow Type row at all.
            If Position = 0 Then
                FlagBoolean = CommonControls.AddCheckBoxGridRow(GEGrid, "Flow Type", "Inflow", 0, jctflowknownlistItems.jctflowknownlistPosition, "", False, "")
            ElseIf Position = 1 Then
                FlagBoolean = CommonControls.AddCheckBoxGridRow(GEGrid, "Flow Type", "Outflow", 0, jctflowknownlistItems.jctflowknownlistPosition, "", False, "")
            End If

            If EmptyString(FluidName) = False Then
                FlagBoolean = CommonControls.AddCheckBoxGridRow(GEGrid, "Fluid", FluidName, 0, jctflowknownlistItems.jctflowknownlistFluid, "", False, "")
            Else
                FlagBoolean = CommonControls.AddCheckBoxGridRow(GEGrid, "Fluid", UnknownString, 0, jctflowknownlistItems.jctflowknownlistFluid, "", False, "")
            End If

            If UnitsExist(FlowUnits) Then
                ' In settling slurry mode the label also names the slurry flow type, so the grid
                ' states which part of the flow the value refers to.
                If SlurryMode() = slurrymodeEnum.slurrymodeSettling Then
                    FlagBoolean = CommonControls.AddCheckBoxGridRow(GEGrid, "Flow Rate " & SlurryFlowText(SlurryFlowType), ToSTR(Flow) & " " & GetCustomDisplayUnit(Me.GetFlowUnitFamily(), FlowUnits), 0, jctflowknownlistItems.jctflowknownlistFlow, "", False, "")
                Else
                    FlagBoolean = CommonControls.AddCheckBoxGridRow(GEGrid, "Flow Rate", ToSTR(Flow) & " " & GetCustomDisplayUnit(Me.GetFlowUnitFamily(), FlowUnits), 0, jctflowknownlistItems.jctflowknownlistFlow, "", False, "")
                End If
            Else
                FlagBoolean = CommonControls.AddCheckBoxGridRow(GEGrid, "Flow Rate", UnknownString, 0, jctflowknownlistItems.jctflowknownlistFlow, "", False, "")
            End If

            ' The temperature row shows its value when units are set. Without units it appears as
            ' Unspecified only when heat transfer is modelled; otherwise it is left out.
            If UnitsExist(TemperatureUnits) Then
                FlagBoolean = CommonControls.AddCheckBoxGridRow(GEGrid, "Flow Temperature", ToSTR(Temperature) & " " & GetCustomDisplayUnit(UnitsFamilyEnum.temperatureFamily, TemperatureUnits), 0, jctflowknownlistItems.jctflowknownlistTemperature, "", False, "")
            ElseIf IsHeatTransferModeled() Then
                FlagBoolean = CommonControls.AddCheckBoxGridRow(GEGrid, "Flow Temperature", UnknownString, 0, jctflowknownlistItems.jctflowknownlistTemperature, "", False, "")
            End If

            If ShowTransientFeatures() Then
                FlagBoolean = CommonControls.AddCheckBoxGridHeaderSection(GEGrid, "Transient Data", 0, 0, False, False)

                ' A negative parameter means the event was never defined; InitializeJctType uses
                ' -1.
                If mvarEventParameter(0) < 0 Then
                    FlagBoolean = CommonControls.AddCheckBoxGridRow(GEGrid, "First Event", "Undefined", 0, jctflowknownlistItems.jctflowknownlistFirstEvent, "", False, "")
                Else
                    FlagBoolean = CommonControls.AddCheckBoxGridRow(GEGrid, "First Event", GetEventText(EventParameter(0), False), 0, jctflowknownlistItems.jctflowknownlistFirstEvent, "", False, "")
                End If
                If mvarEventParameter(1) < 0 Then
                    FlagBoolean = CommonControls.AddCheckBoxGridRow(GEGrid, "Second Event", "Undefined", 0, jctflowknownlistItems.jctflowknownlistSecondEvent, "", False, "")
                Else
                    FlagBoolean = CommonControls.AddCheckBoxGridRow(GEGrid, "Second Event", GetEventText(EventParameter(1), False), 0, jctflowknownlistItems.jctflowknownlistSecondEvent, "", False, "")
                End If

                Select Case AbsoluteTime
                    Case 0 : FlagBoolean = CommonControls.AddCheckBoxGridRow(GEGrid, "Transient Initiation", "Start Time", 0, jctflowknownlistItems.jctflowknownlistAbsoluteTime, "", False, "")
                    Case 1 : FlagBoolean = CommonControls.AddCheckBoxGridRow(GEGrid, "Transient Initiation", "Single Event", 0, jctflowknownlistItems.jctflowknownlistAbsoluteTime, "", False, "")
                    Case 2 : FlagBoolean = CommonControls.AddCheckBoxGridRow(GEGrid, "Transient Initiation", "Cyclic Dual Events", 0, jctflowknownlistItems.jctflowknownlistAbsoluteTime, "", False, "")
                    Case 3 : FlagBoolean = CommonControls.AddCheckBoxGridRow(GEGrid, "Transient Initiation", "Sequential Dual Events", 0, jctflowknownlistItems.jctflowknownlistAbsoluteTime, "", False, "")
                End Select

                ' Only group 1 (flow) decides whether a table counts as present here; a table
                ' whose flow column does not vary shows as None.
                If TransientData(0).YDataVaries(1) Then
                    FlagBoolean = CommonControls.AddCheckBoxGridRow(GEGrid, "First Transient Data", "Apply New Transient Data", 0, jctflowknownlistItems.jctflowknownlistFirstTransientData, "", False, "")
                Else
                    FlagBoolean = CommonControls.AddCheckBoxGridRow(GEGrid, "First Transient Data", "None", 0, jctflowknownlistItems.jctflowknownlistFirstTransientData, "", False, "")
                End If
                If TransientData(1).YDataVaries(1) Then
                    FlagBoolean = CommonControls.AddCheckBoxGridRow(GEGrid, "Second Transient Data", "Apply New Transient Data", 0, jctflowknownlistItems.jctflowknownlistSecondTransientData, "", False, "")
                Else
                    FlagBoolean = CommonControls.AddCheckBoxGridRow(GEGrid, "Second Transient Data", "None", 0, jctflowknownlistItems.jctflowknownlistSecondTransientData, "", False, "")
                End If

                ' One row stands for both tables and reads Yes if either of them repeats.
                If (RepeatTransient(0) Or RepeatTransient(1)) Then
                    FlagBoolean = CommonControls.AddCheckBoxGridRow(GEGrid, "Repeat Transient", "Yes", 0, jctflowknownlistItems.jctflowknownlistRepeatTransient, "", False, "")
                Else
                    FlagBoolean = CommonControls.AddCheckBoxGridRow(GEGrid, "Repeat Transient", "No", 0, jctflowknownlistItems.jctflowknownlistRepeatTransient, "", False, "")
                End If

                Select Case TransientSpecialCondition
                    Case 0 : FlagBoolean = CommonControls.AddCheckBoxGridRow(GEGrid, "Transient Special Condition", "None", 0, jctflowknownlistItems.jctflowknownlistTransientSpecialCondition, "", False, "")
                    Case 1 : FlagBoolean = CommonControls.AddCheckBoxGridRow(GEGrid, "Transient Special Condition", "Ignore Transient Data", 0, jctflowknownlistItems.jctflowknownlistTransientSpecialCondition, "", False, "")
                    Case 2 : FlagBoolean = CommonControls.AddCheckBoxGridRow(GEGrid, "Transient Special Condition", "No Reflections (Infinite Pipe)", 0, jctflowknownlistItems.jctflowknownlistTransientSpecialCondition, "", False, "")
                End Select

            End If

            FlagBoolean = CommonControls.AddCheckBoxGridHeaderSection(GEGrid, "Optional", 0, 0, False, False)

            ' The parent's common rows go between the Optional header and the special condition
            ' row, so the grid's row order follows the order of these calls.
            Call Parent.FillEditGridJctCommon(GEGrid, Parent, False)

            Select Case Parent.SpecialCondition
                Case 0 : FlagBoolean = CommonControls.AddCheckBoxGridRow(GEGrid, "Special Condition", "None", 0, jctflowknownlistItems.jctflowknownlistSpecialCondition, "", False, "")
                Case 1 : FlagBoolean = CommonControls.AddCheckBoxGridRow(GEGrid, "Special Condition", "Flow Off", 0, jctflowknownlistItems.jctflowknownlistSpecialCondition, "", False, "")
            End Select

            If LossValue > 0 Then
                FlagBoolean = CommonControls.AddCheckBoxGridRow(GEGrid, "Loss Factor", ToSTR(LossValue), 0, jctflowknownlistItems.jctflowknownlistLossValue, "", False, "")
            Else
                FlagBoolean = CommonControls.AddCheckBoxGridRow(GEGrid, "Loss Factor", "0", 0, jctflowknownlistItems.jctflowknownlistLossValue, "", False, "")
            End If

            If ShowFullCostInfo() Then
                FlagBoolean = CommonControls.AddCheckBoxGridHeaderSection(GEGrid, "Cost", 0, 0, False, False)

                ' Only 2 counts as included in the cost report; every other value, including 3 and
                ' 5, shows Not Included.
                Select Case mvarOptimizeFlag
                    Case 2 : FlagBoolean = CommonControls.AddCheckBoxGridRow(GEGrid, "Cost Report", "Included", 0, jctflowknownlistItems.jctflowknownlistOptFlag, "", False, "")
                    Case Else : FlagBoolean = CommonControls.AddCheckBoxGridRow(GEGrid, "Cost Report", "Not Included", 0, jctflowknownlistItems.jctflowknownlistOptFlag, "", False, "")
                End Select

            End If


        End With


        Exit Function
ErrorHandler:
        Resume Next
    End Function

    ''' <summary>
    ''' Writes an externally supplied value into a solver-side field for GSC or All requests.
    ''' GSCParameter 0 targets FlowSolver, 2 targets TemperatureSolver, and any other number does
    ''' nothing. No conversion happens here, so ValueToSet is stored exactly as given, in the same
    ''' units GetSolverValueInUserUnits later converts from.
    ''' </summary>
    Public Sub TransferXTSAndGSCValuesToSolver(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ValueToSet As Single = 0)
        If solverValueType = solverValueTypeEnum.solverValueTypeAll Or (solverValueType = solverValueTypeEnum.solverValueTypeGSC) Then
            Select Case GSCParameter
                Case 0 : FlowSolver = ValueToSet
                Case 2 : TemperatureSolver = ValueToSet
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Converts a solver value back to the user's units and reports those units through
    ''' ReturnUnits. SolverValue is ByRef and receives the raw solver number that was converted. For
    ''' XTS, Position 1 negates both outputs: with a conversion factor k for FlowUnits, a FlowSolver
    ''' of 2 lbm/s on an outflow junction returns -2k and sets SolverValue to -2.
    ''' </summary>
    Public Function GetSolverValueInUserUnits(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ReturnUnits As String = "", Optional ByRef SolverValue As Single = 0) As Single
        ReturnUnits = ""

        Select Case solverValueType
            ' XTS results are only produced when SetupInitialSolverData flagged transient data;
            ' otherwise the function returns 0 and ReturnUnits stays empty.
            Case solverValueTypeEnum.solverValueTypeXTS
                If TransientExists Then
                    If FlowType = 1 Then 'mass flow
                        SolverValue = FlowSolver
                        GetSolverValueInUserUnits = SolverValue * Convert_from_lbm_s(FlowUnits, -1, -1, -1)
                    End If
                    If Position = 1 Then
                        GetSolverValueInUserUnits = -GetSolverValueInUserUnits
                        SolverValue = -SolverValue
                    End If
                    ReturnUnits = FlowUnits
                End If
            Case solverValueTypeEnum.solverValueTypeGSC
                Select Case GSCParameter
                    Case 0
                        If FlowType = 1 Then 'mass flow
                            SolverValue = FlowSolver
                            GetSolverValueInUserUnits = SolverValue * Convert_from_lbm_s(FlowUnits, -1, -1, -1)
                        End If
                        ReturnUnits = FlowUnits
                    Case 2
                        ' Reverses the conversion in SetupInitialSolverData, which went from
                        ' TemperatureUnits to the empty unit string.
                        SolverValue = TemperatureSolver
                        GetSolverValueInUserUnits = ConvertTemperature(SolverValue, "", TemperatureUnits)
                        ReturnUnits = TemperatureUnits
                End Select
        End Select

    End Function

    ''' <summary>
    ''' Prepares solver starting values from the user inputs. For transient analyses it first
    ''' decides TransientExists. Then, for every analysis, it converts mass flow to lbm/s, zeroes it
    ''' when the junction's special condition is 1, applies the slurry multiplier for the junction's
    ''' first pipe and converts the temperature. Example: Flow 10 with a units-to-lbm/s factor c and
    ''' a multiplier of 1.2 gives SteadyFlow 10c and FlowSolver 12c.
    ''' </summary>
    Public Sub SetupInitialSolverData(ByRef SolverType As analysisTypeEnum)
        If SolverType = analysisTypeEnum.analysisTypeTransientXTS Or SolverType = analysisTypeEnum.analysisTypeTransientWH Then
            'set startindex = 0 since it will find the matching step in setuptransientdata
            StartIndex = 0

            ' Special conditions 1 and 2 both suppress transient input even when a table holds
            ' data. Otherwise a varying flow (group 1) or temperature (group 2) column in the
            ' first table sets TransientExists; the second table is not consulted here.
            If TransientSpecialCondition >= 1 Then
                TransientExists = False
            Else
                TransientExists = (TransientData(0).YDataVaries(1) OrElse TransientData(0).YDataVaries(2))
            End If
        End If

        FlowSolver = 0

        If UnitsExist(FlowUnits) Then
            Select Case FlowType
                Case 1 'mass flow
                    SteadyFlow = Flow * Convert_To_lbm_s(FlowUnits, -1, -1)
            End Select
        End If

        'then set flow to zero for special condition
        If JctObj(ParentJctIndex).SpecialCondition = 1 Then
            ' SteadyFlow is zeroed before the multiplier is applied, so FlowSolver ends at 0
            ' whatever the multiplier is.
            SteadyFlow = 0
        End If

        SlurryFlowMultiplier = GetSlurryFlowMultiplier(ParentJctIndex, JctObj(ParentJctIndex).PipeIndex(1), SlurryFlowType, FlowType)
        'finally add it to the solver solution
        FlowSolver = SteadyFlow * SlurryFlowMultiplier

        ' TemperatureSteady keeps this starting value, because TemperatureSolver can later be
        ' replaced through TransferXTSAndGSCValuesToSolver.
        If UnitsExist(TemperatureUnits) Then
            TemperatureSolver = ConvertTemperature(Temperature, TemperatureUnits, "")
            TemperatureSteady = TemperatureSolver
        End If

    End Sub

    Public Sub SetupTransientData(Optional ByRef ClearMessagesFlag As Boolean = True)

    End Sub

    ''' <summary>
    ''' Checks that the first transient table starts from the steady inputs and that repeating
    ''' tables end where they start. Issues are gathered in a list and, if there are any, formatted
    ''' into ErrorMessage as bullet lines. The result is True only when the list is empty. With
    ''' ReturnIssuesOnly the message has no heading and no closing question and begins with one line
    ''' break, which CheckDataConsistency relies on when it strips the first two characters.
    ''' </summary>
    Public Function SteadyTransientConsistent(ByRef ParentObj As JunctionCommon, ByRef ErrorMessage As String, Optional ByVal ReturnIssuesOnly As Boolean = False) As Boolean
        ' Steady runs, and installs without transient features, always pass this check;
        ' ErrorMessage is left exactly as the caller passed it in that case.
        If Not ShowTransientFeatures() OrElse FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then Return True

        Dim PercentageFlag As Boolean
        Dim S As String
        Dim DummyString As String
        Dim FirstOutsideCavitationFlag As Boolean
        Dim TransientErrorList As Generic.List(Of String)

        ErrorMessage = ""

        TransientErrorList = New Generic.List(Of String)

        Dim FirstTransientExists As Boolean = TransientData(0).NumDataPoints > 0

        ' Only a first table with points and no transient special condition is examined. A table
        ' with data under special condition 1 or 2 skips every check and the function returns
        ' True.
        If TransientSpecialCondition = 0 AndAlso FirstTransientExists Then

            PercentageFlag = (PctDependentValues = 1)

            'This function asks if transient values are similar to steady values
            DummyString = ""
            ' FirstOutsideCavitationFlag decides whether the temperature column (group 2) is
            ' checked along with flow. It is set for one application number, and for another only
            ' when XTSEnabled is on and the junction is an inflow. Without it, all temperature
            ' value and unit checks are skipped.
            If GetAppNumber(DummyString) = GlobalDeclarations.appNumbers.appNumberXStean Then  'SDSII uses absolute values
                FirstOutsideCavitationFlag = True
            Else
                DummyString = ""
                If XTSEnabled AndAlso GetAppNumber(DummyString) = GlobalDeclarations.appNumbers.appNumberResource AndAlso Position = 0 Then
                    FirstOutsideCavitationFlag = True
                End If
            End If

            Dim CheckFlowValue As Single = Flow
            Dim CheckFlowUnits As String = FlowUnits
            Dim CheckFlowParam As String = "flow"

            Dim CheckTemperatureValue As Single = Temperature
            Dim CheckTemperatureUnits As String = TemperatureUnits
            Dim CheckTemperatureParam As String = "temperature"

            Dim FirstTransFlowUnits As String = TransientData(0).YUnits(1)
            Dim SecondTransFlowUnits As String = TransientData(0).YUnits(2)

            ' Dual-event modes 2 and 3 are the only ones in which the second table's repeat flag
            ' is checked.
            Dim CyclicOrSeqEvents As Boolean = (AbsoluteTime = 2 Or AbsoluteTime = 3)


            Dim PreferredTimeUnits As String = ComponentData.ParameterData.PreferredUnits(UnitsFamilyEnum.timeFamily)

            Dim DefaultSteadyStateStartTime As Single

            ' For time-based transients the reference time is the simulation start time converted
            ' from seconds into the preferred time unit; with minutes preferred, 120 s becomes 2.
            ' Event modes measure from the event, so the reference is 0.
            If AbsoluteTime = 0 Then
                DefaultSteadyStateStartTime = ComponentData.TransientControl.StartTimeSeconds * Convert_From_seconds(PreferredTimeUnits)
            Else
                DefaultSteadyStateStartTime = 0
            End If

            Dim TransientStartTime As Single = TransientData(0).XValue(1)

            ' When the first table does not start near the reference time, the initial values
            ' below come from interpolation at that time. S then holds a note that is appended to
            ' each initial-value message. Otherwise S stays Nothing, which VB concatenates as an
            ' empty string.
            If Not NearRealNumbers(TransientStartTime, DefaultSteadyStateStartTime, 0.999) Then
                S = " Note: Initial value was determined by extrapolation to " & DefaultSteadyStateStartTime.ToString & " " & PreferredTimeUnits
                If AbsoluteTime = 0 Then
                    S += " (Simulation Start Time)."
                Else
                    S += "."
                End If
            End If

            ' The raw first and last rows feed the repeat checks; the values interpolated at the
            ' reference time feed the comparison with the steady inputs.
            Dim CheckFlowTransStartValFirstTable As Single = TransientData(0).YValue(1, 1)

            ' Group 1 gives flow and group 2 temperature at the reference time.
            Dim CheckFlowTransStart0 As Single = TransientData(0).GetInterpolatedValue(DefaultSteadyStateStartTime, 1, True, False, 0)

            Dim CheckFlowTransFinishValFirstTable As Single = TransientData(0).YValue(TransientData(0).NumDataPoints, 1)

            Dim CheckTempTransStartValFirstTable As Single = TransientData(0).YValue(1, 2)

            ' Temperature entries below the threshold from GetSpecialOutputFlags(0, True) are
            ' treated as 0 before any comparison.
            If CheckTempTransStartValFirstTable < GetSpecialOutputFlags(0, True) Then CheckTempTransStartValFirstTable = 0

            Dim CheckTempTransStart0 As Single = TransientData(0).GetInterpolatedValue(DefaultSteadyStateStartTime, 2, True, False, 0)

            If CheckTempTransStart0 < GetSpecialOutputFlags(0, True) Then CheckTempTransStart0 = 0

            Dim CheckTempTransFinishValFirstTable As Single = TransientData(0).YValue(TransientData(0).NumDataPoints, 2)

            If CheckTempTransFinishValFirstTable < GetSpecialOutputFlags(0, True) Then CheckTempTransFinishValFirstTable = 0

            ' The second table's first and last rows read here are used by the repeat check for
            ' modes 2 and 3.
            Dim CheckFlowTransStartValSecondTable As Single = TransientData(1).YValue(1, 1)

            Dim CheckFlowTransStart1 As Single = TransientData(1).GetInterpolatedValue(DefaultSteadyStateStartTime, 1, True, False, 0)

            Dim CheckFlowTransFinishValSecondTable As Single = TransientData(1).YValue(TransientData(1).NumDataPoints, 1)

            Dim CheckTempTransStartValSecondTable As Single = TransientData(1).YValue(1, 2)

            If CheckTempTransStartValSecondTable < GetSpecialOutputFlags(0, True) Then CheckTempTransStartValSecondTable = 0

            Dim CheckTempTransStart1 As Single = TransientData(1).GetInterpolatedValue(DefaultSteadyStateStartTime, 2, True, False, 0)

            If CheckTempTransStart1 < GetSpecialOutputFlags(0, True) Then CheckTempTransStart1 = 0

            Dim CheckTempTransFinishValSecondTable As Single = TransientData(1).YValue(TransientData(1).NumDataPoints, 2)

            If CheckTempTransFinishValSecondTable < GetSpecialOutputFlags(0, True) Then CheckTempTransFinishValSecondTable = 0

            ' With the special condition Flow Off, percent-of-steady data is always reported as an
            ' issue, and absolute data must start at exactly 0.
            If ParentObj.SpecialCondition = 1 Then
                'compact flow off check for now
                If PercentageFlag Then
                    TransientErrorList.Add("The transient is specified as Relative to Steady-State, but the special condition is set to Flow Off.")
                Else
                    If CheckFlowTransStart0 <> 0 Then
                        TransientErrorList.Add("The special condition is set to Flow Off, but the initial transient " & CheckFlowParam & " (" & FormatStandard(CheckFlowTransStart0, True) & " " & FirstTransFlowUnits & ") is not zero." & S)
                    End If

                    If FirstOutsideCavitationFlag Then
                        If Not NearRealNumbers(CheckTempTransStart0, CheckTemperatureValue, 0.999) Then
                            TransientErrorList.Add("The initial transient " & CheckTemperatureParam & " (" & FormatStandard(CheckTempTransStart0, True) & " " & SecondTransFlowUnits & ") must equal the steady " & CheckTemperatureParam & " (" & FormatStandard(CheckTemperatureValue, True) & " " & CheckTemperatureUnits & ")." & S)
                        End If
                    End If

                End If
            Else
                If PercentageFlag Then
                    ' Percent data is compared exactly rather than through NearRealNumbers, so an
                    ' initial 99.99 is reported.
                    If CheckFlowTransStart0 <> 100 Then
                        TransientErrorList.Add("The transient is specified as Relative to Steady-State, so the initial transient " & CheckFlowParam & " (" & FormatStandard(CheckFlowTransStart0, True) & "%) must equal 100%." & S)
                    End If

                    If FirstOutsideCavitationFlag Then

                        If CheckTempTransStart0 <> 100 Then
                            TransientErrorList.Add("The transient is specified as Relative to Steady-State, so the initial transient " & CheckTemperatureParam & " (" & FormatStandard(CheckTempTransStart0, True) & "%) must equal 100%." & S)
                        End If
                    End If
                Else

                    ' Absolute data must start near the steady Flow by NearRealNumbers with 0.999.
                    ' Equal numbers in different units still pass this test, which is why the
                    ' separate units check below exists.
                    If Not NearRealNumbers(CheckFlowTransStart0, CheckFlowValue, 0.999) Then
                        TransientErrorList.Add("The initial transient " & CheckFlowParam & " (" & FormatStandard(CheckFlowTransStart0, True) & " " & FirstTransFlowUnits & ") must equal the steady " & CheckFlowParam & " (" & FormatStandard(CheckFlowValue, True) & " " & CheckFlowUnits & ")." & S)
                    End If

                    If FirstOutsideCavitationFlag Then
                        If Not NearRealNumbers(CheckTempTransStart0, CheckTemperatureValue, 0.999) Then
                            TransientErrorList.Add("The initial transient " & CheckTemperatureParam & " (" & FormatStandard(CheckTempTransStart0, True) & " " & SecondTransFlowUnits & ") must equal the steady " & CheckTemperatureParam & " (" & FormatStandard(CheckTemperatureValue, True) & " " & CheckTemperatureUnits & ")." & S)
                        End If
                    End If

                End If
            End If 'if not flow off as special condition

            ' Unit strings are compared literally, and only for absolute data; percent data has no
            ' units to match.
            If PercentageFlag = False Then
                If CheckFlowUnits <> FirstTransFlowUnits Then
                    TransientErrorList.Add("The transient " & CheckFlowParam & " units (" & FirstTransFlowUnits & ") are not the same as the steady " & CheckFlowParam & " units (" & CheckFlowUnits & ").")
                End If
            End If

            If PercentageFlag = False Then
                If FirstOutsideCavitationFlag Then
                    If CheckTemperatureUnits <> SecondTransFlowUnits Then
                        TransientErrorList.Add("The transient " & CheckTemperatureParam & " units (" & SecondTransFlowUnits & ") are not the same as the steady " & CheckTemperatureParam & " units (" & CheckTemperatureUnits & ").")
                    End If
                End If
            End If

            ' With repeat on, a table's first and last rows must match. For example, flow rows 5,
            ' 8, 5 pass, while 5, 8, 6 are reported.
            If RepeatTransient(0) = True Then
                If Not NearRealNumbers(CheckFlowTransStartValFirstTable, CheckFlowTransFinishValFirstTable, 0.999) Then
                    TransientErrorList.Add("The first transient is set to repeat. The first " & CheckFlowParam & " value (" & FormatStandard(CheckFlowTransStartValFirstTable, True) & " " & FirstTransFlowUnits & ") must equal the final " & CheckFlowParam & " value (" & FormatStandard(CheckFlowTransFinishValFirstTable, True) & " " & FirstTransFlowUnits & ").")
                End If

                If FirstOutsideCavitationFlag Then
                    If Not NearRealNumbers(CheckTempTransStartValFirstTable, CheckTempTransFinishValFirstTable, 0.999) Then
                        TransientErrorList.Add("The first transient is set to repeat. The first " & CheckTemperatureParam & " value (" & FormatStandard(CheckTempTransStartValFirstTable, True) & " " & SecondTransFlowUnits & ") must equal the final " & CheckTemperatureParam & " value (" & FormatStandard(CheckTempTransFinishValFirstTable, True) & " " & SecondTransFlowUnits & ").")
                    End If
                End If
            End If

            If CyclicOrSeqEvents = True Then
                If RepeatTransient(1) = True Then
                    If Not NearRealNumbers(CheckFlowTransStartValSecondTable, CheckFlowTransFinishValSecondTable, 0.999) Then
                        TransientErrorList.Add("The second transient is set to repeat. The first " & CheckFlowParam & " value (" & FormatStandard(CheckFlowTransStartValSecondTable, True) & " " & FirstTransFlowUnits & ") must equal the final " & CheckFlowParam & " value (" & FormatStandard(CheckFlowTransFinishValSecondTable, True) & " " & FirstTransFlowUnits & ").")
                    End If

                    If FirstOutsideCavitationFlag Then
                        If Not NearRealNumbers(CheckTempTransStartValSecondTable, CheckTempTransFinishValSecondTable, 0.999) Then
                            TransientErrorList.Add("The second transient is set to repeat. The first " & CheckTemperatureParam & " value (" & FormatStandard(CheckTempTransStartValSecondTable, True) & " " & SecondTransFlowUnits & ") must equal the final " & CheckTemperatureParam & " value (" & FormatStandard(CheckTempTransFinishValSecondTable, True) & " " & SecondTransFlowUnits & ").")
                        End If
                    End If
                End If
            End If

        End If

        ' An empty list returns True with ErrorMessage left as the empty string set above.
        If TransientErrorList.Count = 0 Then Return True

        If ReturnIssuesOnly = False Then
            ErrorMessage = "Transient input has one or more inconsistencies:" & vbNewLine
        End If

        ErrorMessage &= vbNewLine

        ' Each issue becomes one line: bullet character, space, text, line break.
        ' CheckDataConsistency later splits on vbCrLf and drops the first two characters of each
        ' line.
        For Each errorLine In TransientErrorList
            ErrorMessage &= Chr(149) & " " & errorLine & vbNewLine
        Next

        If ReturnIssuesOnly = False Then
            ErrorMessage &= vbNewLine & "The transient cannot run until these problems are addressed." & vbNewLine & "Would you like to return to the property window?"
        End If

        Return False

    End Function

    ''' <summary>
    ''' Swaps solver results into the user fields and back. With ResetFlag False, the current Flow
    ''' or Temperature is saved and replaced by the GSC result in user units; with ResetFlag True,
    ''' the saved value is put back. Calls must pair up in that order. A reset without a prior swap
    ''' restores whatever the stored field held, and two swaps in a row save the solver value over
    ''' the original.
    ''' </summary>
    Public Sub TransferSolverValuesToUser(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ResetFlag As Boolean = False)
        If solverValueType = solverValueTypeEnum.solverValueTypeAll Or (solverValueType = solverValueTypeEnum.solverValueTypeGSC) Then
            Select Case GSCParameter
                Case 0
                    If ResetFlag = False Then
                        mvarStoredFlow = Flow
                        ' Literals passed to the ByRef units and raw-value parameters mean those
                        ' extra outputs are discarded.
                        Flow = GetSolverValueInUserUnits((solverValueTypeEnum.solverValueTypeGSC), GSCParameter, "", 0)
                    Else
                        Flow = mvarStoredFlow
                    End If
                Case 2
                    If ResetFlag = False Then
                        mvarStoredTemperature = Temperature
                        Temperature = GetSolverValueInUserUnits((solverValueTypeEnum.solverValueTypeGSC), GSCParameter, "", 0)
                    Else
                        Temperature = mvarStoredTemperature
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Builds plain report text listing the transient settings and each table's rows, tab
    ''' separated. If neither table's flow column varies, an empty string is returned. Inside the
    ''' loop, a table whose flow column does not vary is skipped as well.
    ''' </summary>
    Public Function GetTransientTextData() As String
        If EXE_Mode Then On Error GoTo ErrorHandler

        Dim TransientString As Text.StringBuilder = New Text.StringBuilder
        Dim TransientDataString As Text.StringBuilder = New Text.StringBuilder

        Dim PositionIndex As Integer
        Dim DataIndex As Integer
        Dim StartIndex As Integer
        Dim FinishIndex As Integer

        If mvarTransientData(0).YDataVaries(1) Or mvarTransientData(1).YDataVaries(1) Then
            TransientString.Append(JctObj(ParentJctIndex).NumberAndName(True, 1, False)).Append(" Transient Data:")

            If TransientSpecialCondition = 1 Then
                TransientString.Append(vbNewLine).Append(vbTab).Append("Transient Special Condition set - transient data will be ignored")
            End If

            If PctDependentValues = 1 Then
                TransientString.Append(vbNewLine).Append(vbTab).Append("Dependent values are a percent of steady-state values")
            End If


            StartIndex = 0
            FinishIndex = 0

            ' Modes 2 and 3 widen the loop to both tables; modes 0 and 1 print only the first.
            Select Case AbsoluteTime
                Case 0
                    TransientString.Append(vbNewLine).Append(vbTab).Append("Time Data")
                Case 1
                    TransientString.Append(vbNewLine).Append(vbTab).Append("Single Event Transient Data")
                Case 2
                    TransientString.Append(vbNewLine).Append(vbTab).Append("First Event of Cyclic Dual Event Transient Data")
                    FinishIndex = 1
                Case 3
                    TransientString.Append(vbNewLine).Append(vbTab).Append("First Event of Sequential Dual Event Transient Data")
                    FinishIndex = 1
            End Select

            ' Table 1 gets a blank line and its own second-event heading before its details.
            For PositionIndex = StartIndex To FinishIndex
                If mvarTransientData(PositionIndex).YDataVaries(1) Then
                    If PositionIndex = 1 Then
                        TransientString.Append(vbNewLine)
                        Select Case AbsoluteTime
                            Case 2
                                TransientString.Append(vbNewLine).Append(vbTab).Append("Second Event of Cyclic Dual Event Transient Data")
                            Case 3
                                TransientString.Append(vbNewLine).Append(vbTab).Append("Second Event of Sequential Dual Event Transient Data")
                        End Select
                    End If

                    ' Event details are printed only for event-triggered modes.
                    If AbsoluteTime >= 1 Then
                        TransientString.Append(vbNewLine).Append(vbTab).Append("Event Parameter: ").Append(GetEventText(mvarEventParameter(PositionIndex), False))

                        ' EventParameterType classifies the event: -1 is tied to one pipe end, -2
                        ' to two pipe ends, and 1 to 3 to a junction. A location of 1 prints as
                        ' inlet and any other value as outlet.
                        Select Case EventParameterType(mvarEventParameter(PositionIndex))
                            Case -1
                                TransientString.Append(vbNewLine).Append(vbTab).Append("Event Location: Pipe ").Append(ToSTR(mvarEventFirstObject(PositionIndex)))
                                If mvarEventFirstLocation(PositionIndex) = 1 Then
                                    TransientString.Append(" inlet")
                                Else
                                    TransientString.Append(" outlet")
                                End If
                            Case -2
                                TransientString.Append(vbNewLine).Append(vbTab).Append("Event First Location: Pipe ").Append(ToSTR(mvarEventFirstObject(PositionIndex)))
                                If mvarEventFirstLocation(PositionIndex) = 1 Then
                                    TransientString.Append(" inlet")
                                Else
                                    TransientString.Append(" outlet")
                                End If
                                TransientString.Append(vbNewLine).Append(vbTab).Append("Event Second Location: Pipe ").Append(ToSTR(mvarEventSecondObject(PositionIndex)))
                                If mvarEventSecondLocation(PositionIndex) = 1 Then
                                    TransientString.Append(" inlet")
                                Else
                                    TransientString.Append(" outlet")
                                End If
                            Case 1, 2, 3
                                TransientString.Append(vbNewLine).Append(vbTab).Append("Event Location: Junction ").Append(ToSTR(mvarEventFirstObject(PositionIndex)))
                        End Select

                        ' Parameter 31 is the multi-condition event (see JctPropertiesOK) and gets
                        ' no criteria line. Parameters 0 to 7 and 11 to 34 print operator, value
                        ' and units; 8 and 9 print a valve state from the operator, and 10 the
                        ' variant selected by passing True.
                        If mvarEventParameter(PositionIndex) <> 31 Then
                            TransientString.Append(vbNewLine).Append(vbTab).Append("Event Criteria: ")

                            Select Case mvarEventParameter(PositionIndex)
                                Case 0 To 7, 11 To 34
                                    TransientString.Append(GetOperatorText(mvarEventOperator(PositionIndex))).Append(" ").Append(ToSTR(mvarEventValue(PositionIndex))).Append(" ").Append(mvarEventValueUnits(PositionIndex))
                                Case 8, 9
                                    TransientString.Append(GetValveStateText(mvarEventOperator(PositionIndex), False))
                                Case 10
                                    TransientString.Append(GetValveStateText(mvarEventOperator(PositionIndex), True))
                            End Select

                        End If
                    End If


                    If Me.FlowType = 0 Then
                        TransientString.Append(vbNewLine).Append(vbTab).Append("Time").Append(vbTab).Append("Vol. Flow Rate ")
                    ElseIf Me.FlowType = 1 Then
                        TransientString.Append(vbNewLine).Append(vbTab).Append("Time").Append(vbTab).Append("Mass Flow Rate ")
                    End If

                    ' Absolute tables show the flow units; percent tables show that values are
                    ' relative to steady state.
                    If PctDependentValues = 0 Then
                        TransientString.Append(AddParen((FlowUnits), False))
                    Else
                        TransientString.Append(AddParen(("Percent of Steady Value"), False))
                    End If

                    ' The second header reads Temperature when HeatType is 0 and Enthalpy
                    ' otherwise, with TemperatureUnits in either case.
                    TransientString.Append(vbTab).Append("Static ").Append(If(Me.HeatType = 0, "Temperature", "Enthalpy")).Append(" ").Append(AddParen(TemperatureUnits, False))

                    TransientDataString.Clear()

                    For DataIndex = 1 To mvarTransientData(PositionIndex).NumDataPoints
                        ' In percent mode two extra tabs are inserted before the second Y value so
                        ' that it sits under the longer percent header.
                        TransientDataString.Append(vbNewLine).Append(vbTab).Append(mvarTransientData(PositionIndex).XValue(DataIndex).ToString).Append(vbTab).Append(mvarTransientData(PositionIndex).YValue(DataIndex, 1).ToString).Append(vbTab).Append(vbTab).Append(vbTab).Append(If(PctDependentValues = 1, vbTab & vbTab, "")).Append(mvarTransientData(PositionIndex).YValue(DataIndex, 2).ToString)
                    Next

                    TransientString.Append(TransientDataString.ToString)

                    ' -1 is the stored form of True (see RepeatTransient).
                    If mvarRepeatTransient(PositionIndex) = -1 Then
                        TransientString.Append(vbNewLine).Append(vbTab).Append("Repeat data at end")
                    End If
                End If
            Next

        End If

        Return TransientString.ToString()
ErrorHandler:
        Resume Next
    End Function

    ''' <summary>
    ''' Applies one parameter change requested by ID and returns an error code instead of raising.
    ''' Values are changed on a temporary copy through ChangeIntegerValue or ChangeSingleValue. They
    ''' are stored only when that helper reports no error and the result passes this type's range
    ''' rule. Unknown IDs return chngerrInvalidParamID without touching anything.
    ''' </summary>
    Public Function ChangeJctSpecificParams(ByRef PrameterID As ComponentData.ChangeParamsEnum, ByRef ChangeCode As ComponentData.ChangeCodeEnum, ByRef NewSingleParam As Single, ByRef NewIntParam As Integer, ByRef NewStringParam As String, Optional ByVal SetInfo As FileIO_Mod.APISetInfo = Nothing, Optional ByVal NewUnitsParam As String = Nothing) As ComponentData.ChangeObjErrorEnum
        If EXE_Mode Then On Error GoTo ErrorHandler

        Dim TempSingle As Single
        Dim TempInteger As Integer

        ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrNone
        Select Case PrameterID
            ' The special condition is only validated here: 0 and 1 return no error, anything else
            ' is reported invalid, and no field of this class changes.
            Case ComponentData.ChangeParamsEnum.prmPipeSpecialCond
                TempInteger = NewIntParam
                If TempInteger = 0 Or TempInteger = 1 Then
                    ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrNone
                Else
                    ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrParamValueInvalid
                End If
            Case ComponentData.ChangeParamsEnum.prmPipeOptLevel
                ' An OptimizeFlag of -1 locks the sizing level and every change is refused.
                ' Otherwise only 0, 2 and 3 are accepted; a result of 5 is rejected even though
                ' the displays know 5 as Sized.
                If OptimizeFlag <> -1 Then
                    TempInteger = OptimizeFlag
                    Call ChangeIntegerValue(ChangeCode, NewIntParam, TempInteger, ChangeJctSpecificParams)
                    If ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrNone Then
                        If TempInteger = 0 Or TempInteger = 2 Or TempInteger = 3 Then
                            OptimizeFlag = TempInteger
                        Else
                            ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    End If
                Else
                    ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrParamValueInvalid
                End If
            Case ComponentData.ChangeParamsEnum.prmJctFlowKnownFlowSet
                ' Nothing and "None" both mean keep the current units, falling back to the
                ' solver's mass-flow units when none exist. VB's = treats Nothing as an empty
                ' string, so the non-short-circuit Or does not fail on Nothing.
                If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                    If UnitsExist(FlowUnits) = False Then
                        FlowUnits = SolverUnits(UnitsFamilyEnum.flowWithMassFamily)
                    End If
                Else
                    FlowUnits = NewUnitsParam
                End If
                TempSingle = Flow
                Call ChangeSingleValue(ChangeCode, NewSingleParam, TempSingle, ChangeJctSpecificParams)
                If ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrNone Then
                    ' Flow must be strictly positive; 0 or a negative result returns
                    ' chngerrParamValueInvalid and Flow keeps its old value.
                    If TempSingle > 0 Then
                        Flow = TempSingle
                    Else
                        ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrParamValueInvalid
                    End If
                End If
            Case ComponentData.ChangeParamsEnum.prmJctFlowKnownFlowTemp
                If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                    If UnitsExist(TemperatureUnits) = False Then
                        TemperatureUnits = SolverUnits(UnitsFamilyEnum.temperatureFamily)
                    End If
                Else
                    TemperatureUnits = NewUnitsParam
                End If
                ' Temperature changes require heat transfer modelling; otherwise
                ' chngerrParamConflict is returned and nothing is stored.
                If IsHeatTransferModeled() Then
                    TempSingle = Temperature
                    Call ChangeSingleValue(ChangeCode, NewSingleParam, TempSingle, ChangeJctSpecificParams)
                    If ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrNone Then
                        ' Positive readings are accepted in any scale. A zero or negative reading
                        ' is converted to deg. R and kept only if it lies above absolute zero: -10
                        ' deg. F is about 449.67 R and passes, while -500 deg. F is about -40.33 R
                        ' and fails.
                        If TempSingle > 0 Then
                            Temperature = TempSingle
                        Else
                            Dim converted_temp As Single = ConvertTemperature(TempSingle, TemperatureUnits, "deg. R")
                            If converted_temp > 0 Then
                                Temperature = TempSingle
                            Else
                                ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrParamValueInvalid
                            End If
                        End If
                    End If
                Else
                    ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrParamConflict
                End If
            Case Else
                ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrInvalidParamID
        End Select

        Exit Function
ErrorHandler:
        Resume Next
    End Function

    ''' <summary>
    ''' Returns InString unchanged; this type strips nothing.
    ''' </summary>
    Public Function RemoveNonCustomData(ByRef InString As String) As String
        If EXE_Mode Then On Error GoTo ErrorHandler

        RemoveNonCustomData = InString

        Exit Function
ErrorHandler:
        Resume Next
    End Function

    ''' <summary>
    ''' Pages through the property check list. PrevLineNumber -2 empties the list so that the checks
    ''' can refill it. Any other negative value counts the entries whose status equals ReturnStatus
    ''' (2 matches every status) and returns that count in PrevLineNumber. A value of 0 or more
    ''' returns the next matching entry after that index and sets PrevLineNumber to it, or returns 0
    ''' with an empty string when none is left.
    ''' </summary>
    Public Sub GetPropertyDefinedString(ByRef PrevLineNumber As Integer, ByRef ReturnStatus As Integer, ByRef DefinitionOnly As Boolean, ByRef DefinedString As String)
        If EXE_Mode Then On Error GoTo ErrorHandler

        Dim FilterCounter As Integer
        Dim StartIndex As Integer

        Dim I As Integer

        If PrevLineNumber = -2 Then
            mvarNumPropDefs = 0
            ' Eleven slots, 0 to 10; entries start at index 1.
            ReDim mvarPropDefString(10)
            ReDim mvarPropDefStatus(10)
        Else
            If PrevLineNumber < 0 Then
                StartIndex = 1
            Else
                StartIndex = PrevLineNumber + 1
            End If

            If StartIndex > mvarNumPropDefs Then
                PrevLineNumber = 0
                DefinedString = ""
            Else
                FilterCounter = 0
                ' Example with entries 1 "Flow Rate" (status 1) and 2 "Fluid" (status 0), and
                ' ReturnStatus 0. A call with -1 returns 1. A call with 0 passes entry 1 and
                ' returns "Fluid = Undefined" with PrevLineNumber 2. A call with 2 starts past the
                ' end and returns 0.
                For I = StartIndex To mvarNumPropDefs
                    If mvarPropDefStatus(I) = ReturnStatus Or ReturnStatus = 2 Then
                        If PrevLineNumber < 0 Then
                            FilterCounter = FilterCounter + 1
                        Else
                            If DefinitionOnly = True Then
                                DefinedString = mvarPropDefString(I)
                            Else
                                If mvarPropDefStatus(I) = 0 Then
                                    DefinedString = mvarPropDefString(I) & " = Undefined"
                                Else
                                    DefinedString = mvarPropDefString(I) & " = Defined"
                                End If
                            End If
                            PrevLineNumber = I
                            Exit For
                        End If
                    Else
                        ' Reaching the last entry without a match ends the paging with 0 and an
                        ' empty string.
                        If I = mvarNumPropDefs And PrevLineNumber >= 0 Then
                            PrevLineNumber = 0
                            DefinedString = ""
                        End If
                    End If
                Next
                If PrevLineNumber < 0 Then
                    PrevLineNumber = FilterCounter
                    DefinedString = ""

                End If
            End If
        End If

        Exit Sub
ErrorHandler:
        Resume Next
    End Sub

    ''' <summary>
    ''' With ClearTempOnly the snapshot is dropped and the current list is kept. Otherwise the list
    ''' is emptied and rebuilt from the snapshot, so MakeTempJctTypeMDSettings must have run first.
    ''' The snapshot stays in place for further resets.
    ''' </summary>
    Public Sub ResetJctTypeMDToTempSettings(Optional ByRef ClearTempOnly As Boolean = False)
        If EXE_Mode Then On Error GoTo ErrorHandler

        Dim I As Integer

        If ClearTempOnly Then
            mvarMDStore = Nothing
        Else
            Call ClearAllJctTypeMDParams()
            With mvarMDStore
                For I = 1 To .NumElements
                    ' Rebuilding through SetJctTypeMDParam keeps the snapshot's order and skips
                    ' any ID that appears twice.
                    Call SetJctTypeMDParam(.Element(I), True)
                Next
            End With
        End If

        Exit Sub
ErrorHandler:
        Resume Next
    End Sub

    ''' <summary>
    ''' Copies the current selection into a new DynamicArray, replacing any earlier snapshot.
    ''' </summary>
    Public Sub MakeTempJctTypeMDSettings()
        If EXE_Mode Then On Error GoTo ErrorHandler

        Dim I As Integer

        mvarMDStore = Nothing
        mvarMDStore = New DynamicArray

        With mvarMDStore
            For I = 1 To mvarNumMDParameters
                Call .AddElement(mvarMDParameters(I), -1)
            Next
        End With

        Exit Sub
ErrorHandler:
        Resume Next
    End Sub

    ''' <summary>
    ''' Replaces this instance's selection with the one held by AllJctTypeObj.JFlowKnown, copied
    ''' element by element into a freshly sized array.
    ''' </summary>
    Public Sub TransferMDSettings()
        If EXE_Mode Then On Error GoTo ErrorHandler

        Dim I As Integer

        With AllJctTypeObj.JFlowKnown
            mvarNumMDParameters = .NumMDParams
            ReDim mvarMDParameters(mvarNumMDParameters)
            For I = 1 To mvarNumMDParameters
                mvarMDParameters(I) = .MDParam(I)
            Next
        End With

        Exit Sub
ErrorHandler:
        Resume Next
    End Sub

    ''' <summary>
    ''' Appends one row's cells for parameter ParamNum to a tab-separated clipboard buffer, each
    ''' cell prefixed with a tab. The number of cells for an ID must equal the columns
    ''' LoadJctTypeMDHeader adds for it: two for flow (three in settling slurry mode), two for
    ''' temperature, one for the others. When a value is absent, empty tabs are still written so
    ''' that later columns stay aligned.
    ''' </summary>
    Public Sub FillJctTypeMDGrid(ByRef ParentObj As JunctionCommon, ByRef ParamNum As Integer, ByRef ClipSB As Text.StringBuilder)
        If EXE_Mode Then On Error GoTo ErrorHandler

        Dim FirstTransientData() As Integer
        Dim SecondTransientData() As Integer
        Dim FirstEvent() As Integer
        Dim SecondEvent() As Integer
        Dim ListString As String

        Select Case ParamNum
            Case 102
                If Position = 0 Then
                    ClipSB.Append(vbTab & "Inflow")
                ElseIf Position = 1 Then
                    ClipSB.Append(vbTab & "Outflow")
                End If
            Case 103
                If UnitsExist(FlowUnits) Then
                    ClipSB.Append(vbTab & ToSTR(Flow))
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(Me.GetFlowUnitFamily(), FlowUnits).Trim)
                    If SlurryMode() = slurrymodeEnum.slurrymodeSettling Then
                        ClipSB.Append(vbTab & SlurryFlowText(SlurryFlowType))
                    End If
                Else
                    ClipSB.Append(vbTab & vbTab)
                    If SlurryMode() = slurrymodeEnum.slurrymodeSettling Then
                        ClipSB.Append(vbTab)
                    End If
                End If

            Case 104
                If UnitsExist(TemperatureUnits) Then
                    ClipSB.Append(vbTab & ToSTR(Temperature))
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(UnitsFamilyEnum.temperatureFamily, TemperatureUnits).Trim)

                Else
                    ClipSB.Append(vbTab & vbTab)
                End If
            Case 106
                If EmptyString(FluidName) = False Then
                    ClipSB.Append(vbTab & FluidName.Trim)
                Else
                    ClipSB.Append(vbTab)
                End If
            Case 105
                ClipSB.Append(vbTab & ToSTR(LossValue))
            Case 109
                If ShowTransientFeatures() Then
                    ' The first table counts as present when it has any points (a nonzero count
                    ' converts to True). The second table is judged by whether its flow column
                    ' varies.
                    If mvarTransientData(0).NumDataPoints Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                End If
            Case 110
                If ShowTransientFeatures() Then
                    If mvarTransientData(1).YDataVaries(1) Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                End If
            Case 111
                If ShowTransientFeatures() Then
                    ' Yes means absolute values, matching the "Absolute Transient Data" header.
                    If PctDependentValues = 0 Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                End If
            Case 112
                If ShowTransientFeatures() Then
                    Select Case TransientSpecialCondition
                        Case 0 : ClipSB.Append(vbTab & "None")
                        Case 1 : ClipSB.Append(vbTab & "Ignore Transient")
                        Case 2 : ClipSB.Append(vbTab & "No Reflections")
                    End Select
                End If
            Case 113
                If ShowTransientFeatures() Then
                    If RepeatTransient(0) Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                End If
            Case 114
                If ShowTransientFeatures() Then
                    If AbsoluteTime = 0 Then
                        ClipSB.Append(vbTab & "Start Time")
                    Else
                        ClipSB.Append(vbTab & "Event")
                    End If
                End If
            Case 115
                If ShowTransientFeatures() Then
                    If mvarEventParameter(0) >= 0 Then
                        ClipSB.Append(vbTab & "Exists")
                    Else
                        ClipSB.Append(vbTab & "Does Not Exist")
                    End If
                End If
            Case 116
                If ShowTransientFeatures() Then
                    If mvarEventParameter(1) >= 0 Then
                        ClipSB.Append(vbTab & "Exists")
                    Else
                        ClipSB.Append(vbTab & "Does Not Exist")
                    End If
                End If
            Case 107
                If Me.mvarOptimizeFlag = 5 Then
                    ClipSB.Append(vbTab & "Sized")
                Else
                    If Me.mvarOptimizeFlag = 3 Then
                        ClipSB.Append(vbTab & "Cost in Sizing")
                    Else
                        If Me.mvarOptimizeFlag = 2 Then
                            ClipSB.Append(vbTab & "Cost Report Only")
                        Else
                            ClipSB.Append(vbTab & "None")
                        End If
                    End If
                End If
            Case 108
                ClipSB.Append(vbTab & JctCostDBDesc)
        End Select


        Exit Sub
ErrorHandler:
        Resume Next
    End Sub

    ''' <summary>
    ''' Returns a display value for one parameter ID as an Object. This is usually a string, Nothing
    ''' when the item is hidden or unknown, and, for a present transient table, a Tuple of "Yes -
    ''' Table" and the table itself. Before returning a table it rewrites that table's header names
    ''' and curve type, so the stored RawDataSet is changed by this call.
    ''' </summary>
    Public Function GetMDParameterValue(ParentJct As JunctionCommon, ModelDataID As Integer) As Object
        Select Case ModelDataID
            Case 102
                If Position = 0 Then
                    Return "Inflow"
                ElseIf Position = 1 Then
                    Return "Outflow"
                End If
            Case 103
                If UnitsExist(FlowUnits) Then
                    Return ToSTR(Flow) & " " & GetCustomDisplayUnit(Me.GetFlowUnitFamily(), FlowUnits).Trim & If(SlurryMode() = slurrymodeEnum.slurrymodeSettling, SlurryFlowText(SlurryFlowType), "")
                Else
                    Return "Undefined"
                End If
            Case 104
                If UnitsExist(TemperatureUnits) Then
                    Return ToSTR(Temperature) & " " & GetCustomDisplayUnit(UnitsFamilyEnum.temperatureFamily, TemperatureUnits).Trim
                Else
                    Return "N/A"
                End If
            Case 106
                If EmptyString(FluidName) = False Then
                    Return FluidName.Trim
                Else
                    Return "N/A"
                End If
            Case 105
                Return ToSTR(LossValue)
            Case 109
                If ShowTransientFeatures() Then
                    If mvarTransientData(0).YDataVaries(1) Then
                        With mvarTransientData(0)
                            .HeaderColumnNames.Clear()
                            .HeaderColumnNames.Add("Data" & vbCrLf & "Point")
                            .HeaderColumnNames.Add("Time")
                            ' Column captions follow the percent flag and the flow type, the same
                            ' rules as the text report.
                            If PctDependentValues = 0 Then
                                .HeaderColumnNames.Add(If(FlowType = 0, "Vol. Flow", "Mass Flow"))
                            Else
                                .HeaderColumnNames.Add("% Flow of " & vbCrLf & "Steady State")
                            End If
                            .CurveType = curvefittypeEnums.curvefittypeXYInterpolation
                            Return Tuple.Create(Of String, RawDataSet)("Yes - Table", mvarTransientData(0))
                        End With
                    Else
                        Return "No"
                    End If
                Else
                    Return Nothing
                End If
            Case 110
                If ShowTransientFeatures() Then
                    If mvarTransientData(1).YDataVaries(1) Then
                        With mvarTransientData(1)
                            .HeaderColumnNames.Clear()
                            .HeaderColumnNames.Add("Data" & vbCrLf & "Point")
                            .HeaderColumnNames.Add("Time")
                            If PctDependentValues = 0 Then
                                .HeaderColumnNames.Add(If(FlowType = 0, "Vol. Flow", "Mass Flow"))
                            Else
                                .HeaderColumnNames.Add("% Flow of " & vbCrLf & "Steady State")
                            End If
                            .CurveType = curvefittypeEnums.curvefittypeXYInterpolation
                            Return Tuple.Create(Of String, RawDataSet)("Yes - Table", mvarTransientData(1))
                        End With
                    Else
                        Return "No"
                    End If
                Else
                    Return Nothing
                End If
            Case 111
                If ShowTransientFeatures() Then
                    If PctDependentValues = 0 Then
                        Return "Yes"
                    Else
                        Return "No"
                    End If
                Else
                    Return Nothing
                End If
            Case 112
                If ShowTransientFeatures() Then
                    ' -1 shows N/A. Other unlisted values, and a hidden transient feature, fall
                    ' through to the final Return Nothing.
                    Select Case TransientSpecialCondition
                        Case 0 : Return "None"
                        Case 1 : Return "Ignore Transient"
                        Case 2 : Return "Infinite Pipe"
                        Case -1 : Return "N/A"
                    End Select
                End If
            Case 113
                If ShowTransientFeatures() Then
                    If RepeatTransient(0) Then
                        Return "Yes"
                    Else
                        Return "No"
                    End If
                Else
                    Return Nothing
                End If
            Case 114
                If ShowTransientFeatures() Then
                    If AbsoluteTime = 0 Then
                        Return "Start Time"
                    Else
                        Return "Event"
                    End If
                Else
                    Return Nothing
                End If
            Case 115
                If ShowTransientFeatures() Then
                    If mvarEventParameter(0) >= 0 Then
                        Return "Exists"
                    Else
                        Return "Does Not Exist"
                    End If
                Else
                    Return Nothing
                End If
            Case 116
                If ShowTransientFeatures() Then
                    If mvarEventParameter(1) >= 0 Then
                        Return "Exists"
                    Else
                        Return "Does Not Exist"
                    End If
                Else
                    Return Nothing
                End If
            Case 107
                If Me.mvarOptimizeFlag = 5 Then
                    Return "Sized"
                ElseIf Me.mvarOptimizeFlag = 3 Then
                    Return "Cost in Sizing"
                ElseIf Me.mvarOptimizeFlag = 2 Then
                    Return "Cost Report Only"
                Else
                    Return "None"
                End If
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Adds header columns for one parameter ID. GridCol is ByRef and advanced before each column
    ''' is written, so the caller passes the last used column and gets back the last one this call
    ''' filled. For example, GridCol 4 with ID 103 in settling slurry mode returns 7.
    ''' </summary>
    Public Sub LoadJctTypeMDHeader(ByRef LocalGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef GridCol As Integer, ByRef ParamNum As Integer)
        If EXE_Mode Then On Error GoTo ErrorHandler

        With LocalGrid

            Select Case ParamNum
                Case 102
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Type"
                    SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                Case 103
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Flow"
                    SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Flow" & vbCrLf & "Units"
                    SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    If SlurryMode() = slurrymodeEnum.slurrymodeSettling Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "Flow" & vbCrLf & "Type"
                        SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    End If
                Case 104
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Temperature"
                    SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Temperature" & vbCrLf & "Units"
                    SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                Case 106
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Fluid"
                    SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                Case 105
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Loss" & vbCrLf & "Factor"
                    SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                Case 109
                    If ShowTransientFeatures() Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "First Transient" & vbCrLf & "Data"
                        SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    End If
                Case 110
                    If ShowTransientFeatures() Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "Second Transient" & vbCrLf & "Data"
                        SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    End If
                Case 115
                    If ShowTransientFeatures() Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "First" & vbCrLf & "Event"
                        SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    End If
                Case 116
                    If ShowTransientFeatures() Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "Second" & vbCrLf & "Event"
                        SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    End If
                Case 111
                    If ShowTransientFeatures() Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "Absolute" & vbCrLf & "Transient Data"
                        SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    End If
                Case 112
                    If ShowTransientFeatures() Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "Transient" & vbCrLf & "Special Condition"
                        SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    End If
                Case 113
                    If ShowTransientFeatures() Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "Repeat" & vbCrLf & "Transient"
                        SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    End If
                Case 114
                    If ShowTransientFeatures() Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "Transient" & vbCrLf & "Start"
                        SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    End If

                Case 117
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Periodic" & vbCrLf & "Flow"
                    SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

                Case 118
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Chopped" & vbCrLf & "Sine"
                    SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

                Case 119
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Frequency" & vbCrLf & "1/s"
                    SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

                Case 120
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Periodic" & vbCrLf & "Amplitude"
                    SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Periodic" & vbCrLf & "Units"
                    SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

                Case 121
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Reference" & vbCrLf & "Pressure"
                    SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Reference" & vbCrLf & "Pressure Units"
                    SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)


                Case 107
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Sizing" & vbCrLf & "Level"
                    SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                Case 108
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Jct. Cost" & vbCrLf & "Library"
                    SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
            End Select

        End With

        Exit Sub
ErrorHandler:
        Resume Next
    End Sub

    ''' <summary>
    ''' Linear search for Param in the 1-based list. A result of 0 means not selected, which
    ''' JctTypeMDParamIsSelected and SetJctTypeMDParam rely on.
    ''' </summary>
    Public Function MDParamIndex(ByRef Param As Integer) As Integer
        If EXE_Mode Then On Error GoTo ErrorHandler

        Dim I As Integer

        MDParamIndex = 0
        For I = 1 To mvarNumMDParameters
            If mvarMDParameters(I) = Param Then
                MDParamIndex = I
                Exit For
            End If
        Next

        Exit Function
ErrorHandler:
        Resume Next
    End Function

    ''' <summary>
    ''' Adds or removes one ID. Adding appends at the end and ignores an ID already present;
    ''' removing shifts later entries down one slot. Example: removing 102 from 101, 102, 103 gives
    ''' J 2, moves 103 into slot 2, drops the count to 2 and shrinks the array. Adding a present ID
    ''' or removing an absent one changes nothing.
    ''' </summary>
    Public Sub SetJctTypeMDParam(ByRef Param As Integer, ByRef Selected As Boolean)
        If EXE_Mode Then On Error GoTo ErrorHandler

        Dim J As Integer
        Dim I As Integer

        J = MDParamIndex(Param)

        If Selected = True And J = 0 Then
            mvarNumMDParameters = mvarNumMDParameters + 1
            ReDim Preserve mvarMDParameters(mvarNumMDParameters)
            mvarMDParameters(mvarNumMDParameters) = Param
        ElseIf Selected = False And J > 0 Then
            'remove it from the list
            For I = J + 1 To mvarNumMDParameters
                mvarMDParameters(I - 1) = mvarMDParameters(I)
            Next
            mvarNumMDParameters = mvarNumMDParameters - 1
            ReDim Preserve mvarMDParameters(mvarNumMDParameters)
        End If

        Exit Sub
ErrorHandler:
        Resume Next
    End Sub

    ''' <summary>
    ''' Fills the caller's dictionary with the IDs a user may choose, and their labels.
    ''' Dictionary.Add throws on a key already present, so the dictionary should arrive without
    ''' these IDs. In EXE_Mode such an error is passed over and the remaining adds continue.
    ''' </summary>
    Friend Sub GetJctTypeMDParamDictionary(ByRef LocalDictionary As Generic.Dictionary(Of Integer, String))
        If EXE_Mode Then On Error GoTo ErrorHandler

        With LocalDictionary
            .Add(101, "Special Condition")
            .Add(102, "Flow Type")
            .Add(103, "Flow")
            ' Temperature is offered only below complexity level 100.
            If ComplexityLevel < 100 Then .Add(104, "Temperature")
            .Add(106, "Fluid Name")
            .Add(105, "Loss factors")
            If ShowTransientFeatures() Then
                .Add(109, "First Transient Data")
                .Add(110, "Second Transient Data")
                .Add(111, "Absolute Transient Data")
                .Add(112, "Transient Special Condition")
                .Add(113, "Repeat Transient")
                .Add(114, "Transient Start")
                .Add(115, "First Event")
                .Add(116, "Second Event")
            End If
            ' Sizing level and cost library are offered only when automated sizing is used
            ' somewhere.
            If IsAutomatedSizingUsedAny() Then
                .Add(107, "Sizing Level")
                .Add(108, "Cost Library")
            End If
        End With

        Exit Sub
ErrorHandler:
        Resume Next
    End Sub

    Friend Function JctTypeMDParamIsSelected(ByVal iMDParam As Integer) As Boolean
        Return (MDParamIndex(iMDParam) > 0) 'data not selected if return value of searching dynamic array is zero
    End Function

    ''' <summary>
    ''' Ticks each list item whose Value is in the current selection and unticks every other item.
    ''' </summary>
    Friend Sub SelectJctTypeMDParamsInListBox(ByVal LocalList As RENVEVIACheckedListBox)
        With LocalList
            For i = 0 To .RENVEVIAList.Count - 1
                .SetItemChecked(i, JctTypeMDParamIsSelected(.RENVEVIAList(i).Value))
            Next
        End With

    End Sub

    Public Function GetCustomHeader() As String
        GetCustomHeader = "[Flow List]"
    End Function


    ''' <summary>
    ''' Reads fields in the order BuildJctTypeData writes them, advancing IPos past each one and
    ''' reporting failures through ErrFlag. CustomJctDataOnly must match the flag used when writing,
    ''' because it removes both the cost pair and the whole transient block; a mismatch shifts every
    ''' later field. Periodic and reference pressure fields are read only for DataStringVersion 3 or
    ''' later, and HeatType is always read last.
    ''' </summary>
    Public Sub ParseJctTypeData(ByRef DataString As String, ByRef IPos As Integer, ByRef SepType As Integer, ByRef CustomJctDataOnly As Boolean, ByRef DataStringVersion As Integer, ByRef ErrFlag As Integer, Optional ByRef OrigFileAppNum As appNumbers = appNumbers.appNumberCurrent, Optional ByRef ConvertFromVer As Single = 0)
        If EXE_Mode Then On Error GoTo ErrorHandler

        Dim IntegerDummy As Integer
        Dim SingleDummy As Single
        Dim StringDummy As String

        Dim I As Integer

        Call GetIntegerData(DataString, IPos, SepType, FlowType, ErrFlag)
        Call GetSingleData(DataString, IPos, SepType, Flow, ErrFlag)
        Call GetStringData(DataString, IPos, SepType, FlowUnits, ErrFlag, True)
        ' A stored FlowType 0 becomes mass flow with units "None". BuildJctTypeScenarioData
        ' applies the matching rule to scenario slots 2 and 3.
        If FlowType = 0 Then
            FlowType = 1
            FlowUnits = "None"
        End If
        Call GetIntegerData(DataString, IPos, SepType, Position, ErrFlag)
        Call GetSingleData(DataString, IPos, SepType, Temperature, ErrFlag)
        Call GetStringData(DataString, IPos, SepType, TemperatureUnits, ErrFlag, True)
        Call GetSingleData(DataString, IPos, SepType, LossValue, ErrFlag)
        Call GetStringData(DataString, IPos, SepType, StringDummy, ErrFlag, True)

        ' Fluid and cost names pass through AddFluidComma, the reading side of the
        ' RemoveFluidComma call used when writing, since the names sit inside a comma-separated
        ' record.
        FluidName = AddFluidComma(StringDummy, True)
        If CustomJctDataOnly = False Then
            Call GetIntegerData(DataString, IPos, SepType, mvarOptimizeFlag, ErrFlag)
            Call GetStringData(DataString, IPos, SepType, StringDummy, ErrFlag, True)

            JctCostDBDesc = AddFluidComma(StringDummy, True)
        End If

        If CustomJctDataOnly = False Then

            Call GetIntegerData(DataString, IPos, SepType, PctDependentValues, ErrFlag)

            Call GetIntegerData(DataString, IPos, SepType, IntegerDummy, ErrFlag)
            ' Assigned through the property, so loading also updates the parent junction when it
            ' is linked.
            TransientSpecialCondition = IntegerDummy

            Call GetIntegerData(DataString, IPos, SepType, mvarRepeatTransient(0), ErrFlag)
            Call GetIntegerData(DataString, IPos, SepType, mvarRepeatTransient(1), ErrFlag)

            Call GetIntegerData(DataString, IPos, SepType, IntegerDummy, ErrFlag)
            AbsoluteTime = IntegerDummy

            ' Two events, eight fields each, in the same order BuildJctTypeData writes them.
            For I = 0 To 1
                Call GetIntegerData(DataString, IPos, SepType, mvarEventParameter(I), ErrFlag)
                Call GetIntegerData(DataString, IPos, SepType, mvarEventOperator(I), ErrFlag)
                Call GetSingleData(DataString, IPos, SepType, mvarEventValue(I), ErrFlag)
                Call GetStringData(DataString, IPos, SepType, mvarEventValueUnits(I), ErrFlag, True)
                Call GetIntegerData(DataString, IPos, SepType, mvarEventFirstLocation(I), ErrFlag)
                Call GetIntegerData(DataString, IPos, SepType, mvarEventFirstObject(I), ErrFlag)
                Call GetIntegerData(DataString, IPos, SepType, mvarEventSecondLocation(I), ErrFlag)
                Call GetIntegerData(DataString, IPos, SepType, mvarEventSecondObject(I), ErrFlag)
            Next

            ' Tables are read in order 0 then 1, each reset to one Y group first, matching the
            ' order in which BuildJctTypeData appends them.
            Call ClearAllTransientData(0, False, 1)
            mvarTransientData(0).ParseDataSetData(DataString, IPos, (True))

            Call ClearAllTransientData(1, False, 1)
            mvarTransientData(1).ParseDataSetData(DataString, IPos, (True))

        End If

        Call GetIntegerData(DataString, IPos, SepType, SlurryFlowType, ErrFlag)
        'note these fields only apply to slurry mode, so if not slurry mode(older files/scenarios), then no slurry data
        If Not SlurryMode() = slurrymodeEnum.slurrymodeSettling Then SlurryFlowType = 0

        If DataStringVersion >= 3 Then
            Call GetIntegerData(DataString, IPos, SepType, Periodic, ErrFlag)
            Call GetIntegerData(DataString, IPos, SepType, ChoppedSine, ErrFlag)
            Call GetSingleData(DataString, IPos, SepType, Frequency, ErrFlag)
            Call GetSingleData(DataString, IPos, SepType, Amplitude, ErrFlag)
            Call GetStringData(DataString, IPos, SepType, AmplitudeUnits, ErrFlag, True)

            Call GetIntegerData(DataString, IPos, SepType, UseReferencePressure, ErrFlag)
            Call GetIntegerData(DataString, IPos, SepType, ReferencePressureType, ErrFlag)
            Call GetSingleData(DataString, IPos, SepType, ReferencePressure, ErrFlag)
            Call GetStringData(DataString, IPos, SepType, ReferencePressureUnits, ErrFlag, True)

        End If

        Call GetIntegerData(DataString, IPos, SepType, HeatType, ErrFlag)


        Exit Sub

ErrorHandler:
        Resume Next
    End Sub

    ''' <summary>
    ''' Either drops the table (TerminateObject) or empties it in place. In the second case it is
    ''' reset to NumYGroups Y groups, with X in the preferred time unit and every Y unit set to
    ''' "None". After a drop the slot is Nothing, and code that reads that table raises until
    ''' InitializeJctType creates a new one.
    ''' </summary>
    Public Sub ClearAllTransientData(ByRef Index As Integer, Optional ByRef TerminateObject As Boolean = False, Optional ByVal NumYGroups As Integer = 1)
        If TerminateObject Then
            mvarTransientData(Index) = Nothing
        Else
            With mvarTransientData(Index)
                Call .ClearAllXYData()
                Call .ResetNumYGroups(NumYGroups)
                .XUnits = ComponentData.ParameterData.PreferredUnits(UnitsFamilyEnum.timeFamily)
                For I = 1 To NumYGroups
                    .YUnits(I) = "None"
                Next
            End With
        End If

    End Sub

    ''' <summary>
    ''' Resets this object to an empty flow-known junction and reports its type name, pipe limit and
    ''' special condition (0) through the ByRef arguments. Only here does this class create new
    ''' transient tables, each with two Y groups for flow and temperature. Every integer event field
    ''' gets -1, which marks the events as undefined.
    ''' </summary>
    Public Sub InitializeJctType(ByRef JctName As String, ByRef MaxNumPipes As Integer, ByRef SpcCond As Integer)
        If EXE_Mode Then On Error GoTo ErrorHandler

        Dim I As Integer

        JctName = JctTypeName
        MaxNumPipes = mvarMaxNumPipes
        SpcCond = 0

        'not the variable number of pipes
        FlowType = 1
        Flow = 0
        FlowUnits = "None"
        Position = 0
        TemperatureUnits = "None"
        LossValue = 0
        FluidName = "None"
        SlurryFlowType = 0
        SlurryFlowMultiplier = 1
        HeatType = 0

        For I = 0 To 1
            mvarTransientData(I) = New RawDataSet
            With mvarTransientData(I)
                .ResetNumYGroups(2)
                .XUnits = ComponentData.ParameterData.PreferredUnits(UnitsFamilyEnum.timeFamily)
                .YUnits(1) = "None"
                .YUnits(2) = "None" 'TEMPERATURE OR HEAT TRANSFER
            End With

            mvarEventParameter(I) = -1
            mvarEventOperator(I) = -1
            mvarEventValueUnits(I) = "None"
            mvarEventFirstLocation(I) = -1
            mvarEventFirstObject(I) = -1
            mvarEventSecondLocation(I) = -1
            mvarEventSecondObject(I) = -1
        Next

        PctDependentValues = 0
        ' Set through the property, so a linked parent junction is reset as well.
        TransientSpecialCondition = 0

        ' False assigned to an Integer becomes 0 under Option Strict Off; the same holds for
        ' Periodic, ChoppedSine and UseReferencePressure below.
        mvarRepeatTransient(0) = False
        mvarRepeatTransient(1) = False
        AbsoluteTime = 0

        mvarOptimizeFlag = 0
        JctCostDBDesc = "NA"

        Periodic = False
        ChoppedSine = False
        Frequency = -1
        AmplitudeUnits = "None"

        UseReferencePressure = False
        ReferencePressureType = ComponentData.ParameterData.PressureType
        ReferencePressureUnits = "None"


        JctHasPipeValues = False
        JctHasRestrictedArea = False
        JctHasConstraints = False
        JctHasEvents = True
        JctHasCostData = True

        JctSupportsSpecialCondition = True
        JctSupportsTransientData = True
        JctSupportsTransientDataInOutfile = False
        JctSupportsReferencePressure = False

        JctDirectionalType = False

        NumTransientOutput = 0
        NumTransientDataTypes = 0

        Exit Sub
ErrorHandler:
        Resume Next
    End Sub

    ''' <summary>
    ''' Appends one time/value point to Y group 1 (flow) of table Index; the index returned by
    ''' AddXYData is discarded.
    ''' </summary>
    Public Sub AddTransientData(ByRef Index As Integer, ByRef Time As Single, ByRef Trans As Single)
        If EXE_Mode Then On Error GoTo ErrorHandler

        Dim IntegerDummy As Integer

        With mvarTransientData(Index)
            IntegerDummy = .AddXYData(Time, Trans, 1, -2, False)
        End With

        Exit Sub
ErrorHandler:
        Resume Next
    End Sub

    Public Sub TransientUpdate()

    End Sub

    ''' <summary>
    ''' Writes the settings as fields, each preceded by a comma, so the result starts with a comma.
    ''' Order: flow type, flow, flow units, position, temperature, temperature units, loss, fluid.
    ''' Unless CustomJctDataOnly is set, next come sizing level and cost library, percent flag,
    ''' transient special condition, two repeat flags, start mode, eight fields for each of two
    ''' events, then both tables. Last come slurry flow type, five periodic fields, four reference
    ''' pressure fields and heat type.
    ''' </summary>
    Public Function BuildJctTypeData(Optional ByRef CustomJctDataOnly As Boolean = False) As String
        Dim OutString As Text.StringBuilder = New Text.StringBuilder

        Dim I As Integer
        If EXE_Mode Then On Error GoTo ErrorHandler

        OutString.Append("")

        OutString.Append("," & CDecimalWrite(ToSTR(FlowType)))
        OutString.Append("," & CDecimalWrite(ToSTR(Flow)))
        OutString.Append("," & FlowUnits.Trim)

        OutString.Append("," & CDecimalWrite(ToSTR(Position)))
        OutString.Append("," & CDecimalWrite(ToSTR(Temperature)))
        OutString.Append("," & TemperatureUnits.Trim)
        OutString.Append("," & CDecimalWrite(ToSTR(LossValue)))
        ' Commas inside the fluid name are removed so they cannot be read back as field
        ' separators.
        OutString.Append("," & RemoveFluidComma(FluidName, "", True))

        If CustomJctDataOnly = False Then
            OutString.Append("," & CDecimalWrite(ToSTR(mvarOptimizeFlag)))
            OutString.Append("," & RemoveFluidComma(JctCostDBDesc, "", True))

        End If
        If CustomJctDataOnly = False Then
            OutString.Append("," & CDecimalWrite(ToSTR(PctDependentValues)))
            OutString.Append("," & CDecimalWrite(ToSTR(TransientSpecialCondition)))
            ' Repeat flags are written as their stored -1 or 0.
            OutString.Append("," & CDecimalWrite(ToSTR(mvarRepeatTransient(0))))
            OutString.Append("," & CDecimalWrite(ToSTR(mvarRepeatTransient(1))))

            OutString.Append("," & CDecimalWrite(ToSTR(AbsoluteTime)))

            For I = 0 To 1
                OutString.Append("," & CDecimalWrite(ToSTR(mvarEventParameter(I))))
                OutString.Append("," & CDecimalWrite(ToSTR(mvarEventOperator(I))))
                OutString.Append("," & CDecimalWrite(ToSTR(mvarEventValue(I))))
                OutString.Append("," & mvarEventValueUnits(I).Trim)
                OutString.Append("," & CDecimalWrite(ToSTR(mvarEventFirstLocation(I))))
                OutString.Append("," & CDecimalWrite(ToSTR(mvarEventFirstObject(I))))
                OutString.Append("," & CDecimalWrite(ToSTR(mvarEventSecondLocation(I))))
                OutString.Append("," & CDecimalWrite(ToSTR(mvarEventSecondObject(I))))
            Next

            OutString.Append("," & mvarTransientData(0).BuildDataSetData(True))
            OutString.Append("," & mvarTransientData(1).BuildDataSetData(True))
        End If


        OutString.Append("," & ToSTR(SlurryFlowType).Trim)

        OutString.Append("," & CDecimalWrite(ToSTR(Periodic)))
        OutString.Append("," & CDecimalWrite(ToSTR(ChoppedSine)))
        OutString.Append("," & CDecimalWrite(ToSTR(Frequency)))
        OutString.Append("," & CDecimalWrite(ToSTR(Amplitude)))
        OutString.Append("," & AmplitudeUnits.Trim)


        OutString.Append("," & CDecimalWrite(ToSTR(UseReferencePressure)))
        OutString.Append("," & CDecimalWrite(ToSTR(ReferencePressureType)))
        OutString.Append("," & CDecimalWrite(ToSTR(ReferencePressure)))
        OutString.Append("," & ReferencePressureUnits.Trim)

        OutString.Append("," & CDecimalWrite(ToSTR(HeatType)))

        Return OutString.ToString()

ErrorHandler:
        Resume Next
    End Function

    ''' <summary>
    ''' Builds hover text lines in a 1-based array of 21 slots and stores the number used in
    ''' NumJctTypePopUpLines; slot 0 is unused. TypeFlag 2 asks for the full list, including
    ''' Unspecified and default entries; other values show only what is set.
    ''' </summary>
    Public Function FillJctTypePopUp(ByVal TypeFlag As Integer, ByRef Parent As JunctionCommon)
        If EXE_Mode Then On Error GoTo ErrorHandler

        Dim UnknownString As String
        UnknownString = "Unspecified"

        Dim MaxSize As Integer
        MaxSize = 20
        Dim PopUpLine() As String
        ReDim PopUpLine(MaxSize)
        Dim TempIndex As Integer

        Dim I As Integer

        TempIndex = 0

        Select Case Parent.SpecialCondition
            ' In a one-line If, every colon-separated statement after Then is conditional, so when
            ' TypeFlag is not 2 neither the increment nor the assignment happens.
            Case 0 : If TypeFlag = 2 Then TempIndex = TempIndex + 1 : PopUpLine(TempIndex) = "Special Condition: None"
            Case 1 : TempIndex = TempIndex + 1 : PopUpLine(TempIndex) = "Special Condition: Closed"
        End Select

        If Position = 0 Then
            TempIndex = TempIndex + 1 : PopUpLine(TempIndex) = "Flow Type: Inflow"
        ElseIf Position = 1 Then
            TempIndex = TempIndex + 1 : PopUpLine(TempIndex) = "Flow Type: Outflow"
        End If

        If UnitsExist(FlowUnits) Then
            TempIndex = TempIndex + 1
            PopUpLine(TempIndex) = "Flow Rate: " & ToSTR(Flow) & " " & GetCustomDisplayUnit(Me.GetFlowUnitFamily(), FlowUnits)
            If SlurryMode() = slurrymodeEnum.slurrymodeSettling Then
                PopUpLine(TempIndex) = PopUpLine(TempIndex) & " " & AddParen(SlurryFlowText(SlurryFlowType), False)
            End If
        Else
            If TypeFlag = 2 Then TempIndex = TempIndex + 1 : PopUpLine(TempIndex) = "Flow Rate: " & UnknownString
        End If

        ' Temperature is listed with its value only for inflow junctions. An outflow one shows it
        ' only as Unspecified, under TypeFlag 2 with heat transfer modelled.
        If UnitsExist(TemperatureUnits) And Position = 0 Then

            TempIndex = TempIndex + 1
            PopUpLine(TempIndex) = "Flow Temperature: " & ToSTR(Temperature) & " " & GetCustomDisplayUnit(UnitsFamilyEnum.temperatureFamily, TemperatureUnits)

        ElseIf TypeFlag = 2 And IsHeatTransferModeled() Then
            TempIndex = TempIndex + 1 : PopUpLine(TempIndex) = "Flow Temperature: " & UnknownString
        End If

        If EmptyString(FluidName) = False Then
            TempIndex = TempIndex + 1 : PopUpLine(TempIndex) = "Fluid= " & FluidName.Trim
        Else
            TempIndex = TempIndex + 1 : PopUpLine(TempIndex) = "Fluid= " & UnknownString
        End If

        If LossValue > 0 Then
            TempIndex = TempIndex + 1 : PopUpLine(TempIndex) = "Loss Factor= " & ToSTR(LossValue)
        Else
            If TypeFlag = 2 Then TempIndex = TempIndex + 1 : PopUpLine(TempIndex) = "Loss Factor= " & "0"
        End If

        Dim FirstEventString As String
        Dim SecondEventString As String
        ' Both event descriptions are built from the raw arrays before it is known whether they
        ' will be shown.
        Call TransientEventMod.GenerateTransientEventStrings(mvarEventParameter, mvarEventOperator, mvarEventValue,
                                                             mvarEventValueUnits, mvarEventFirstLocation,
                                                             mvarEventFirstObject, mvarEventSecondLocation, mvarEventSecondObject,
                                                             FirstEventString, SecondEventString)

        If ShowTransientFeatures() Then
            ' Event lines appear for TypeFlag 2, or when an event mode is set and at least one
            ' event is defined. The second event line also needs a dual-event mode (2 or 3) or
            ' TypeFlag 2.
            If TypeFlag = 2 Or (AbsoluteTime >= 1 And (mvarEventParameter(0) >= 0 Or mvarEventParameter(1) >= 0)) Then
                TempIndex = TempIndex + 1

                If mvarEventParameter(0) < 0 Then
                    If TypeFlag = 2 Then PopUpLine(TempIndex) = "First Event = Unspecified"
                Else
                    PopUpLine(TempIndex) = "First Event = " & FirstEventString
                End If
                If AbsoluteTime >= 2 Or TypeFlag = 2 Then
                    TempIndex = TempIndex + 1
                    If mvarEventParameter(1) < 0 Then
                        If TypeFlag = 2 Then PopUpLine(TempIndex) = "Second Event = Unspecified"
                    Else
                        PopUpLine(TempIndex) = "Second Event = " & SecondEventString
                    End If
                End If
            End If

            If mvarTransientData(0).YDataVaries(1) Or mvarTransientData(1).YDataVaries(1) Or TypeFlag = 2 Then
                TempIndex = TempIndex + 1
                Select Case AbsoluteTime
                    Case 0 : PopUpLine(TempIndex) = "Transient Initiation: Start Time"
                    Case 1 : PopUpLine(TempIndex) = "Transient Initiation: Single Event"
                    Case 2 : PopUpLine(TempIndex) = "Transient Initiation: Cyclic Dual Events"
                    Case 3 : PopUpLine(TempIndex) = "Transient Initiation: Sequential Dual Events"
                End Select

                TempIndex = TempIndex + 1 : PopUpLine(TempIndex) = "First Transient Data"
                If mvarTransientData(0).YDataVaries(1) Then
                    PopUpLine(TempIndex) = PopUpLine(TempIndex) & " = Exists"
                Else
                    PopUpLine(TempIndex) = PopUpLine(TempIndex) & " = Unspecified"
                End If

                If AbsoluteTime >= 2 Or TypeFlag = 2 Then
                    TempIndex = TempIndex + 1 : PopUpLine(TempIndex) = "Second Transient Data"
                    If mvarTransientData(1).YDataVaries(1) Then
                        PopUpLine(TempIndex) = PopUpLine(TempIndex) & " = Exists"
                    Else
                        PopUpLine(TempIndex) = PopUpLine(TempIndex) & " = Unspecified"
                    End If
                End If

                If TypeFlag = 2 Then
                    TempIndex = TempIndex + 1 : PopUpLine(TempIndex) = "Repeat Transient= "
                    If mvarRepeatTransient(0) Or mvarRepeatTransient(1) Then
                        PopUpLine(TempIndex) = PopUpLine(TempIndex) & "Yes"
                    Else
                        PopUpLine(TempIndex) = PopUpLine(TempIndex) & "No"
                    End If
                End If

                Select Case TransientSpecialCondition
                    Case 0 : If TypeFlag = 2 Then TempIndex = TempIndex + 1 : PopUpLine(TempIndex) = "Transient Special Condition: None"
                    Case 1 : TempIndex = TempIndex + 1 : PopUpLine(TempIndex) = "Transient Special Condition: Ignore Data"
                    Case 2 : TempIndex = TempIndex + 1 : PopUpLine(TempIndex) = "Transient Special Condition: No Reflections"
                End Select
            Else
                ' Without table data, only special condition 2 is still listed.
                Select Case TransientSpecialCondition
                    Case 2 : TempIndex = TempIndex + 1 : PopUpLine(TempIndex) = "Transient Special Condition: No Reflections"
                End Select
            End If
        End If

        ' When automated sizing is in use, the four sizing levels are named. Otherwise, with full
        ' cost info, only the cost report flag is shown, where 2 means included.
        If IsAutomatedSizingUsedAny() Then
            Select Case mvarOptimizeFlag
                Case 5 : TempIndex = TempIndex + 1 : PopUpLine(TempIndex) = "Sizing Level= Sized"
                Case 3 : TempIndex = TempIndex + 1 : PopUpLine(TempIndex) = "Sizing Level= Cost Used in Sizing"
                Case 2 : TempIndex = TempIndex + 1 : PopUpLine(TempIndex) = "Sizing Level= Cost Report Only"
                Case Else : TempIndex = TempIndex + 1 : PopUpLine(TempIndex) = "Sizing Level= None"
            End Select
        Else
            If ShowFullCostInfo() Then
                Select Case mvarOptimizeFlag
                    Case 2 : TempIndex = TempIndex + 1 : PopUpLine(TempIndex) = "Cost Report= Included"
                    Case Else : TempIndex = TempIndex + 1 : PopUpLine(TempIndex) = "Cost Report= Not Included"
                End Select
            End If
        End If

        NumJctTypePopUpLines = TempIndex

        Return PopUpLine

ErrorHandler:
        Resume Next
    End Function

    Public Sub CopyOptimizationData(ByRef OtherFlowKnown As AssignedFlow)
        If EXE_Mode Then On Error GoTo ErrorHandler

        With OtherFlowKnown
            mvarOptimizeFlag = .OptimizeFlag
        End With

        Exit Sub
ErrorHandler:
        Resume Next
    End Sub

    ''' <summary>
    ''' Copies every user setting from another junction, but only when that junction is of the
    ''' flow-known type; any other type leaves this object unchanged. Transient tables are cleared
    ''' and then filled by CopyMeFrom. The transient special condition goes through its property, so
    ''' this junction's parent receives it too.
    ''' </summary>
    Public Sub CopyJctTypeFrom(ByRef OtherJct As JunctionCommon)
        If EXE_Mode Then On Error GoTo ErrorHandler

        Dim I As Integer

        If OtherJct.JctType = nodeTypes.nodeFlowKnown Then
            With OtherJct.JFlowKnown
                FlowType = .FlowType
                Flow = .Flow
                FlowUnits = .FlowUnits
                Position = .Position
                Temperature = .Temperature
                TemperatureUnits = .TemperatureUnits
                LossValue = .LossValue
                FluidName = .FluidName
                SlurryFlowType = .SlurryFlowType

                CopyOptimizationData(OtherJct.JFlowKnown)

                PctDependentValues = .PctDependentValues

                TransientSpecialCondition = .TransientSpecialCondition

                RepeatTransient(0) = .RepeatTransient(0)
                RepeatTransient(1) = .RepeatTransient(1)
                AbsoluteTime = .AbsoluteTime

                For I = 0 To 1

                    mvarEventParameter(I) = .EventParameter(I)
                    mvarEventOperator(I) = .EventOperator(I)
                    mvarEventValue(I) = .EventValue(I)
                    mvarEventValueUnits(I) = .EventValueUnits(I)
                    mvarEventFirstLocation(I) = .EventFirstLocation(I)
                    mvarEventFirstObject(I) = .EventFirstObject(I)
                    mvarEventSecondLocation(I) = .EventSecondLocation(I)
                    mvarEventSecondObject(I) = .EventSecondObject(I)

                    Call ClearAllTransientData(I, False, 1)
                    TransientData(I).CopyMeFrom(.TransientData(I))
                Next

                Periodic = .Periodic
                ChoppedSine = .ChoppedSine
                Frequency = .Frequency
                Amplitude = .Amplitude
                AmplitudeUnits = .AmplitudeUnits

                UseReferencePressure = .UseReferencePressure
                ReferencePressureType = .ReferencePressureType
                ReferencePressure = .ReferencePressure
                ReferencePressureUnits = .ReferencePressureUnits

                HeatType = .HeatType

            End With
        End If

        Exit Sub
ErrorHandler:
        Resume Next
    End Sub

    ''' <summary>
    ''' Checks that exactly one pipe is attached and that Position agrees with that pipe's sign,
    ''' recording the result as the "Pipe Connections" entry in the property check list. With one
    ''' pipe, Position is first forced to match: a positive pipe number makes it outflow (1) and a
    ''' negative one inflow (0). Example: pipe number 5 with Position 0 sets Position to 1 and
    ''' passes; with two pipes the result is False and Position is left alone.
    ''' </summary>
    Public Function JctConnectionsOK(ByRef Parent As JunctionCommon) As Boolean
        JctConnectionsOK = True
        If Not Parent.NumberOfPipes = 1 Then JctConnectionsOK = False

        'dialog has its own set of position indices
        'here we look at the actual pipe numbers
        If Parent.NumberOfPipes = 1 Then
            If Parent.PipeNumber(1) > 0 And Position = 0 Then
                Position = 1
            ElseIf Parent.PipeNumber(1) < 0 And Position = 1 Then
                Position = 0
            End If
        End If

        If Position = 0 Then
            If Not Math.Sign(Parent.PipeNumber(1)) < 0 Then JctConnectionsOK = False
        Else
            If Not Math.Sign(Parent.PipeNumber(1)) > 0 Then JctConnectionsOK = False
        End If

        If Not NumJctTypePipes = Parent.NumberOfPipes Then
            NumJctTypePipes = Parent.NumberOfPipes
        End If

        ' The entry goes in the next free slot after earlier checks, so the list must first have
        ' been reset through GetPropertyDefinedString with -2.
        mvarNumPropDefs = mvarNumPropDefs + 1
        mvarPropDefString(mvarNumPropDefs) = "Pipe Connections"
        If JctConnectionsOK Then
            mvarPropDefStatus(mvarNumPropDefs) = 1
        Else
            mvarPropDefStatus(mvarNumPropDefs) = 0
        End If
    End Function

    ''' <summary>
    ''' Checks required inputs and appends one status entry per check. The entries cover flow rate
    ''' units, flow temperature (heat transfer only), fluid, event values, event operators and
    ''' multi-condition operators. The result is False if any check fails; the reference pressure
    ''' units check changes the result but adds no entry.
    ''' </summary>
    Public Function JctPropertiesOK(ByRef Parent As JunctionCommon, ByRef AllowExtendedResults As Boolean) As Boolean
        JctPropertiesOK = True

        Dim CheckString As String

        mvarNumPropDefs = mvarNumPropDefs + 1
        mvarPropDefString(mvarNumPropDefs) = "Flow Rate"
        If UnitsExist(FlowUnits) = False Then
            JctPropertiesOK = False
            mvarPropDefStatus(mvarNumPropDefs) = 0
        Else
            mvarPropDefStatus(mvarNumPropDefs) = 1
        End If

        If IsHeatTransferModeled() Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Flow Temperature"
            ' Absent temperature units fail only for inflow; an outflow junction is marked defined
            ' regardless.
            If UnitsExist(TemperatureUnits) = False And Position = 0 Then
                JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If

        mvarNumPropDefs = mvarNumPropDefs + 1
        mvarPropDefString(mvarNumPropDefs) = "Fluid"
        If EmptyString(FluidName) Then
            JctPropertiesOK = False
            mvarPropDefStatus(mvarNumPropDefs) = 0
        Else
            ' A named fluid must also exist in the system's fluid list.
            If SystemData.FluidExists(FluidName) Then
                mvarPropDefStatus(mvarNumPropDefs) = 1
            Else
                JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            End If
        End If

        ' Event value units are checked only for parameters whose EventParameterType is 2 or less.
        ' With a single-event mode the entry is labelled without "First".
        If AbsoluteTime >= 1 And EventParameterType(EventParameter(0)) <= 2 Then
            If AbsoluteTime = 1 Then
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Event Value"
            Else
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "First Event Value"
            End If

            If UnitsExist(EventValueUnits(0)) = False Then
                JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If

        If AbsoluteTime >= 2 And EventParameterType(EventParameter(1)) <= 2 Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Second Event Value"

            If UnitsExist(EventValueUnits(1)) = False Then
                JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If

        If AbsoluteTime >= 1 Then
            If AbsoluteTime = 1 Then
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Event Operator"
            Else
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "First Event Operator"
            End If
            ' An operator of 2, or any negative operator, is refused, except for parameter 31,
            ' whose operator field holds a multi-condition list number.
            If (EventOperator(0) = 2 Or EventOperator(0) < 0) And Not EventParameter(0) = 31 Then
                JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If

        If AbsoluteTime >= 2 Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Second Event Operator"
            If (EventOperator(1) = 2 Or EventOperator(1) < 0) And Not EventParameter(1) = 31 Then
                JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If

        If AbsoluteTime >= 1 And EventParameter(0) = 31 Then
            If AbsoluteTime = 1 Then
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Multi-Condition Operator"
            Else
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "First Event Multi-Condition Operator"
            End If

            If EventOperator(0) > 0 Then
                ' Operator 7 gives the key "M007". Every simple event in that multi-condition
                ' entry is checked, and the first one using the equal-to operator marks the entry
                ' undefined and fails the check.
                If TransientEventMod.TransientEventMultiConditionList.ContainsKey("M" & Format(EventOperator(0), "000")) = True Then
                    For Each J In TransientEventMod.TransientEventMultiConditionList("M" & Format(EventOperator(0), "000")).Events
                        If TransientEventMod.TransientEventSimpleList(J).Data.EventOperator = operatorEnum.operatorEqualTo Then
                            JctPropertiesOK = False
                            mvarPropDefStatus(mvarNumPropDefs) = 0
                            Exit For
                        Else
                            mvarPropDefStatus(mvarNumPropDefs) = 1
                        End If
                    Next
                End If
            End If
        End If


        If AbsoluteTime >= 2 And EventParameter(1) = 31 Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Second Event Multi-Condition Operator"

            If EventOperator(1) > 0 Then
                If TransientEventMod.TransientEventMultiConditionList.ContainsKey("M" & Format(EventOperator(1), "000")) = True Then
                    For Each J In TransientEventMod.TransientEventMultiConditionList("M" & Format(EventOperator(1), "000")).Events
                        If TransientEventMod.TransientEventSimpleList(J).Data.EventOperator = operatorEnum.operatorEqualTo Then
                            JctPropertiesOK = False
                            mvarPropDefStatus(mvarNumPropDefs) = 0
                            Exit For
                        Else
                            mvarPropDefStatus(mvarNumPropDefs) = 1
                        End If
                    Next
                End If
            End If
        End If

        If UseReferencePressure And UnitsExist(ReferencePressureUnits) = False Then
            JctPropertiesOK = False
        End If

    End Function

    ''' <summary>
    ''' Walks the scenario and parent strings field by field in step. CompareDataString decides for
    ''' each slot which value to use and appends it to the result. For ActionType 4, slots taken
    ''' from the scenario are recorded through SetDataOrigin. The slot counts follow
    ''' BuildJctTypeData's order: 8 basic fields, 2 cost fields, 21 transient setting and event
    ''' fields, two tables via ScenarioMgr.BuildRawDataScenarioData, then 10 slurry, periodic and
    ''' reference pressure fields. ActionType 3 stops after the first 8.
    ''' </summary>
    Public Function BuildJctTypeScenarioData(ByRef ActionType As Integer, ByRef IPos As Integer, ByRef ScenarioString As String, ByRef NumScenarioPipes As Integer, ByRef ParentPos As Integer, ByRef ParentString As String, ByRef NumParentPipes As Integer, ByRef SepType As Integer, ByRef JctTypeDataSource As datasourceEnum, Optional ByRef ScenarioName As String = "", Optional ByRef ScenarioAppNum As Integer = -1, Optional ByRef ScenarioDataVer As Integer = 0, Optional ByRef ParentAppNum As Integer = 0, Optional ByRef ParentDataVer As Integer = 0) As String
        If EXE_Mode Then On Error GoTo ErrorHandler

        Dim MatchFlags As Boolean
        Dim MatchFlag As Boolean

        Dim DataSource As datasourceEnum
        Dim ScScenarioData As String
        Dim ScParentData As String
        Dim ScStatusScenario As Integer
        Dim ScStatusParent As Integer

        Dim DummyString As String
        Dim I As Integer

        BuildJctTypeScenarioData = ""

        ' A negative ScenarioAppNum sets both ByRef version outputs to this type's own version
        ' number.
        If ScenarioAppNum < 0 Then
            ScenarioDataVer = JctTypeVerNum
            ParentDataVer = JctTypeVerNum
        End If

        For I = 1 To 8
            Call GetStringData(ScenarioString, IPos, SepType, ScScenarioData, ScStatusScenario, True)
            Call GetStringData(ParentString, ParentPos, SepType, ScParentData, ScStatusParent, True)

            ' Slot 1 is the flow type. A 0 in the scenario, or in the parent when the scenario
            ' slot is empty, triggers the rule for slots 2 and 3.
            If I = 1 Then
                MatchFlag = False
                If Not String.IsNullOrEmpty(ScScenarioData) Then
                    If CInteger(ScScenarioData, False) = 0 Then MatchFlag = True
                ElseIf Not String.IsNullOrEmpty(ScParentData) Then
                    If CInteger(ScParentData, False) = 0 Then MatchFlag = True
                End If
            Else
                ' With that flow type, a non-empty scenario flow becomes "0" and its units "None",
                ' both with status 0, mirroring ParseJctTypeData's handling of FlowType 0.
                If I = 2 And MatchFlag = True And Not String.IsNullOrEmpty(ScScenarioData) Then
                    ScStatusScenario = 0
                    ScScenarioData = "0"
                ElseIf I = 3 And MatchFlag = True And Not String.IsNullOrEmpty(ScScenarioData) Then
                    ScStatusScenario = 0
                    ScScenarioData = "None"
                End If
            End If

            Call CompareDataString(ActionType, BuildJctTypeScenarioData, ScScenarioData, ScParentData, DataSource, JctTypeDataSource, ScStatusScenario, ScStatusParent, 0)

            If ActionType = 4 Then
                If DataSource = datasourceEnum.datasourceScenario Then Call SetDataOrigin(I, ScenarioName)
            End If

        Next
        If ActionType = 3 Then GoTo ExitHandler

        'flags for transients on/off
        For I = 9 To 10
            Call GetStringData(ScenarioString, IPos, SepType, ScScenarioData, ScStatusScenario, True)
            Call GetStringData(ParentString, ParentPos, SepType, ScParentData, ScStatusParent, True)

            Call CompareDataString(ActionType, BuildJctTypeScenarioData, ScScenarioData, ScParentData, DataSource, JctTypeDataSource, ScStatusScenario, ScStatusParent, 0)

            If ActionType = 4 Then
                If DataSource = datasourceEnum.datasourceScenario Then Call SetDataOrigin(I, ScenarioName)
            End If

        Next

        'units for transients on/off
        For I = 11 To 31
            If ActionType = 3 Then Exit For

            Call GetStringData(ScenarioString, IPos, SepType, ScScenarioData, ScStatusScenario, True)
            Call GetStringData(ParentString, ParentPos, SepType, ScParentData, ScStatusParent, True)

            Call CompareDataString(ActionType, BuildJctTypeScenarioData, ScScenarioData, ScParentData, DataSource, JctTypeDataSource, ScStatusScenario, ScStatusParent, 0)

            If ActionType = 4 Then
                If DataSource = datasourceEnum.datasourceScenario Then Call SetDataOrigin(I, ScenarioName)
            End If

        Next

        'transients on/off
        If ActionType <> 3 Then
            I = 32
            ' Each table is a variable-length block, so it is compared by the raw data helper,
            ' which also advances both read positions.
            ScScenarioData = ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, DataSource, JctTypeDataSource, ScenarioName)
            BuildJctTypeScenarioData = BuildJctTypeScenarioData & ScScenarioData
            If ActionType = 4 Then
                If DataSource = datasourceEnum.datasourceScenario Then Call SetDataOrigin(I, ScenarioName)
            End If
        End If

        'steady state event tables
        If ActionType <> 3 Then
            I = 33
            ScScenarioData = ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, DataSource, JctTypeDataSource, ScenarioName)
            BuildJctTypeScenarioData = BuildJctTypeScenarioData & ScScenarioData
            If ActionType = 4 Then
                If DataSource = datasourceEnum.datasourceScenario Then Call SetDataOrigin(I, ScenarioName)
            End If
        End If


        'transient event tables
        For I = 34 To 43
            Call GetStringData(ScenarioString, IPos, SepType, ScScenarioData, ScStatusScenario, True)
            Call GetStringData(ParentString, ParentPos, SepType, ScParentData, ScStatusParent, True)

            Call CompareDataString(ActionType, BuildJctTypeScenarioData, ScScenarioData, ScParentData, DataSource, JctTypeDataSource, ScStatusScenario, ScStatusParent, 0)

            If ActionType = 4 Then
                If DataSource = datasourceEnum.datasourceScenario Then Call SetDataOrigin(I, ScenarioName)
            End If

        Next

ExitHandler:

        Exit Function
ErrorHandler:
        Resume Next
    End Function

    Public Sub SetDataOrigin(ByRef SlotNumber As Integer, ByRef ScenarioName As String)
        If EXE_Mode Then On Error GoTo ErrorHandler

        Exit Sub
ErrorHandler:
        Resume Next
    End Sub

    ''' <summary>
    ''' The version number 8 is what BuildJctTypeScenarioData assumes for data without an
    ''' application number; the pipe limit of 1 is what InitializeJctType reports.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        'junction type variables
        JctTypeName = JunctionTypeText(nodeTypes.nodeFlowKnown)
        mvarMaxNumPipes = 1

        mvarNumMDParameters = 0

        JctTypeVerNum = 8
    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
    ' class initialize takes care of variables that can change with
    ' different versions of the solver; it exists because
    ' Visual Basic is sloppy about initializing variables (as is C)
    '(also true of public variables in a structure)
    Public Sub SetMDDefaults(ByRef CommonArray() As Integer, ByRef NumBefore As Integer, ByRef NumAfter As Integer)
        ' Builds the default selection: NumBefore common IDs from CommonArray, then this type's
        ' four (special condition, flow type, flow, loss factor), then NumAfter more common IDs.
        ' CommonArray is read from index 1 through NumBefore + NumAfter. Example: NumBefore 2 and
        ' NumAfter 1 give seven entries: common 1, common 2, 101, 102, 103, 105, common 3.
        If EXE_Mode Then On Error GoTo ErrorHandler

        Dim TotalParamAdd As Integer
        Dim I As Integer

        TotalParamAdd = 4

        mvarNumMDParameters = NumBefore + TotalParamAdd + NumAfter

        ReDim mvarMDParameters(mvarNumMDParameters)
        For I = 1 To NumBefore
            mvarMDParameters(I) = CommonArray(I)
        Next

        mvarMDParameters(NumBefore + 1) = jctflowknownlistItems.jctflowknownlistSpecialCondition
        mvarMDParameters(NumBefore + 2) = jctflowknownlistItems.jctflowknownlistPosition
        mvarMDParameters(NumBefore + 3) = jctflowknownlistItems.jctflowknownlistFlow
        mvarMDParameters(NumBefore + 4) = jctflowknownlistItems.jctflowknownlistLossValue

        For I = 1 To NumAfter
            mvarMDParameters(NumBefore + TotalParamAdd + I) = CommonArray(NumBefore + I)
        Next

        Exit Sub
ErrorHandler:
        Resume Next
    End Sub

    ''' <summary>
    ''' Leaves a count of 0 with a two-slot array, so the ReDim Preserve calls in SetJctTypeMDParam
    ''' always start from an existing array.
    ''' </summary>
    Public Sub ClearAllJctTypeMDParams()
        If EXE_Mode Then On Error GoTo ErrorHandler

        mvarNumMDParameters = 0
        ReDim mvarMDParameters(1)

        Exit Sub
ErrorHandler:
        Resume Next
    End Sub

    ''' <summary>
    ''' Maps an ID from an older numbering onto the current enum: 104 to 118 shift, and anything
    ''' else passes through. Apply it only once per stored ID, because the mapping is not
    ''' idempotent. For example, 104 becomes 105, and converting that 105 again gives 106.
    ''' </summary>
    Public Function ConvertI4MDParam(ByVal OldI4Param As Integer) As Integer
        Select Case OldI4Param
            Case 104 : Return jctflowknownlistItems.jctflowknownlistLossValue
            Case 105 : Return jctflowknownlistItems.jctflowknownlistFluid
            Case 106 : Return jctflowknownlistItems.jctflowknownlistFirstTransientData
            Case 107 : Return jctflowknownlistItems.jctflowknownlistSecondTransientData
            Case 108 : Return jctflowknownlistItems.jctflowknownlistPctValues
            Case 109 : Return jctflowknownlistItems.jctflowknownlistTransientSpecialCondition
            Case 110 : Return jctflowknownlistItems.jctflowknownlistRepeatTransient
            Case 111 : Return jctflowknownlistItems.jctflowknownlistAbsoluteTime
            Case 112 : Return jctflowknownlistItems.jctflowknownlistPeriodic
            Case 113 : Return jctflowknownlistItems.jctflowknownlidtChoppedSine
            Case 114 : Return jctflowknownlistItems.jctflowknownlistFrequency
            Case 115 : Return jctflowknownlistItems.jctflowknownlistAmplitude
            Case 116 : Return jctflowknownlistItems.jctflowknownlistFirstEvent
            Case 117 : Return jctflowknownlistItems.jctflowknownlistSecondEvent
            Case 118 : Return jctflowknownlistItems.jctflowknownlistReferencePressure
            Case Else : Return OldI4Param
        End Select
    End Function


    ' clean up public object references
    Private Sub Class_Terminate_Renamed()
        mvarMDStore = Nothing
    End Sub

    Private mvarSpecialConditionOptions As Generic.Dictionary(Of SpecCondEnum, String)
    ''' <summary>
    ''' Built on first use and then cached; it holds the two special conditions this type offers,
    ''' None and Flow Off (the closed condition).
    ''' </summary>
    Public ReadOnly Property SpecialConditionOptions() As Generic.Dictionary(Of GlobalDeclarations.SpecCondEnum, String)
        Get
            If mvarSpecialConditionOptions Is Nothing Then
                mvarSpecialConditionOptions = New Generic.Dictionary(Of GlobalDeclarations.SpecCondEnum, String)
                mvarSpecialConditionOptions.Add(SpecCondEnum.SPECIAL_NONE, "None")
                mvarSpecialConditionOptions.Add(SpecCondEnum.SPECIAL_CLOSED, "Flow Off")
            End If
            Return mvarSpecialConditionOptions
        End Get
    End Property

    ''' <summary>
    ''' Runs the transient check with ReturnIssuesOnly. When it fails and the parent's system curve
    ''' is not fixed flow, the issue lines are appended to ErrorList. Every line of ErrorList,
    ''' including lines the caller put there, is then added to the property check list with status
    ''' 0. Any exception is swallowed and the function ends without a Return, which yields False.
    ''' </summary>
    Public Function CheckDataConsistency(ByRef Parent As JunctionCommon, ByRef ErrorList As String) As Boolean
        Dim TransientOK As Boolean = True
        Dim ErrorMessage As String
        Try

            If Parent.TransientDataExists Then
                If Not SteadyTransientConsistent(Parent, ErrorMessage, True) Then
                    If Not Parent.SystemCurveIsFixedFlow Then
                        TransientOK = False
                        ' Removes the leading line break that SteadyTransientConsistent writes in
                        ' issues-only mode.
                        ErrorMessage = ErrorMessage.Substring(2)
                        ErrorList &= ErrorMessage
                    End If
                End If
            End If

            If ErrorList.Length > 0 Then
                ' Trace: issues "CRLF, bullet A, CRLF, bullet B, CRLF" become "bullet A, CRLF,
                ' bullet B, CRLF" after Substring(2). Splitting gives three parts, the last one
                ' empty, which the loop to Count - 2 skips. Mid from position 3 drops the bullet
                ' and the space, leaving "A" and "B".
                Dim ErrorList_Array = ErrorList.Split(New String() {vbCrLf}, StringSplitOptions.None)
                For i = 0 To ErrorList_Array.Count - 2
                    mvarNumPropDefs = mvarNumPropDefs + 1
                    ' Both arrays grow by one slot for each line added here.
                    ReDim Preserve mvarPropDefString(mvarNumPropDefs)
                    ReDim Preserve mvarPropDefStatus(mvarNumPropDefs)
                    mvarPropDefString(mvarNumPropDefs) = Mid(ErrorList_Array(i), 3)
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Next
            End If

            Return TransientOK
        Catch ex As Exception

        End Try

    End Function

End Class
