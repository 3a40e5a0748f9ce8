' Holds the junction-type data for a junction whose pressure is specified: pressure and
' temperature with units, per-pipe loss factors and elevation deltas, restricted area and fluid.
' It also holds two transient tables with their start events, periodic-wave settings, fill/drain
' vent settings and a sizing flag. InitializeJctType sizes the per-pipe arrays and sets defaults.
' BuildJctTypeData and ParseJctTypeData write and read one comma-separated field order, and
' BuildJctTypeScenarioData walks that same order. SetupInitialSolverData prepares solver values,
' and the validation methods fill a list that GetPropertyDefinedString reads back.
Imports C1.Win.C1FlexGrid

'==========================================================================================
' Notes:
'
' This class consolidates all properties for pressure known junctions that
' are object specific and single valued. Data that varies with time
' continues to be defined on a per model basis.
'
'==========================================================================================
'
Friend Class AssignedPressure

    Public PInfTMinus1 As Double 'P @ InfinitePipe(t-1)
    Public FlowInfTMinus1 As Double 'Flow @ InfinitePipe(t-1)
    Public PNSec1TMinus2 As Double 'P @ NSec(1)(t-2)
    Public PNSec2TMinus3 As Double 'P @ NSec(2)(t-3)
    Public PNSec2TMinus2 As Double 'P @ NSec(2)(t-2)
    Public FlowNSec1TMinus2 As Double 'Flow @ NSec(1)(t-2)
    Public FlowNSec2TMinus3 As Double 'Flow @ NSec(2)(t-3)
    Public FlowNSec2TMinus2 As Double 'Flow @ NSec(2)(t-2)
    Public VVInfTMinus1 As Double 'velocity * area @ Inf(t-1)
    Public VVNSec1TMinus2 As Double 'velocity * area @ NSec(1) (t-2)
    Public VVNSec2TMinus3 As Double 'velocity * area @ NSec(2) (t-3)
    Public VVNSec2TMinus2 As Double 'velocity * area @ NSec(2) (t-2)
    Public LastPressure As Single 'pressure at previous time (used for stagnation to static conversions)

    'K Factor data
    Private mvarK_In() As Single 'The number of members of K_In, K_Out will be linked to the total
    Private mvarK_Out() As Single 'number of pipes attached to a junction
    Private mvarElevationDelta() As Single 'elevation change between adjacent pipes
    ''' <summary>
    ''' ParseJctTypeData turns any negative value into 1 on load. JctConnectionsOK treats the value
    ''' 1 as invalid when more than one pipe is attached to the parent junction.
    ''' </summary>
    Public Stagnation As Integer ' 0=Stagnation 1=Static
    Public Pressure As Single ' user specified pressure
    Public PressureUnits As String
    Public Temperature As Single
    Public TemperatureUnits As String
    ''' <summary>
    ''' This flag and BalanceConcentration are stored as integers but compared against -1, the value
    ''' Visual Basic uses for True. So -1 displays as On or Yes, and any other value as Off or No.
    ''' </summary>
    Public BalanceEnergy As Integer 'T = pipe temperature at junction (balances flows) F = user specified temperature
    Public BalanceConcentration As Integer 'T = Average concentration F = At least one pipe is outflow only
    ''' <summary>
    ''' Area and its units are kept private so that both setters can recompute RestrictedAreaSqFt
    ''' whenever either one changes.
    ''' </summary>
    Private mvarRestrictedArea As Single
    Private mvarRestrictedAreaUnits As String
    Public FluidName As String
    Public BaseAreaType_Renamed As Integer 'type of base area specified
    Public BaseAreaValue As Single
    Public BaseAreaUnits As String
    Public ElevationDeltaUnits As String

    'Transient data members
    Private mvarTransientData(2) As RawDataSet 'object for transient data set
    ''' <summary>
    ''' With 1, SteadyTransientConsistent requires the initial value to be exactly 100 and skips the
    ''' unit checks. With 0, ParseJctTypeData forces each loaded table's pressure units to
    ''' PressureUnits.
    ''' </summary>
    Public PctDependentValues As Integer '1 if all transient values will be percent of steady, 0 if absolute values
    Private mvarTransientSpecialCondition As Integer 'special transient condition (0=None, 1=Ignore, 2=No Reflections)
    ''' <summary>
    ''' Entry 0 belongs to the first table and entry 1 to the second. Writing True through the
    ''' Boolean RepeatTransient property stores -1, which GetTransientTextData tests for. The
    ''' display code treats any non-zero value as set.
    ''' </summary>
    Private mvarRepeatTransient(1) As Integer 'Array may eventually be expanded to allow repeating on a junction-by-junction basis
    ''' <summary>
    ''' Code compares this against the TRANS_INIT_ constants with &gt;=. Values from single event
    ''' upward mean an event starts the transient, and values from cyclic dual upward bring in a
    ''' second event and a second table.
    ''' </summary>
    Public AbsoluteTime As Integer 'Transient initiation (0=start time, 1=single event, 2=cyclic dual, 3=sequential dual)
    Public HeatType As Integer 'type of heat transfer boundary

    'SIZE
    Private mvarEventParameter(1) As Integer
    Private mvarEventOperator(1) As Integer
    Private mvarEventValue(1) As Single
    Private mvarEventValueUnits(1) As String
    Private mvarEventFirstLocation(1) As Integer
    Private mvarEventFirstObject(1) As Integer
    Private mvarEventSecondLocation(1) As Integer
    Private mvarEventSecondObject(1) As Integer
    ''' <summary>
    ''' Displays read 2 as cost report only, 3 as cost used in sizing and 5 as automatically sized;
    ''' any other value shows as none. ChangeJctSpecificParams accepts only 0, 2 and 3, and refuses
    ''' every request while the flag is -1.
    ''' </summary>
    Private mvarOptimizeFlag As Integer
    Public JctCostDBDesc As String
    Public Periodic As Integer 'True for periodic pressure
    Public ChoppedSine As Integer 'True for chopped sine wave
    ''' <summary>
    ''' InitializeJctType sets -1, and the displays treat any value not above zero as blank or N/A.
    ''' </summary>
    Public Frequency As Single 'Frequency for periodic pressure
    Public Amplitude As Single 'Amplitude for periodic pressure
    Public AmplitudeUnits As String 'Units for Amplitude
    '
    'Model dependent variables
    '
    Private mvarNumMDParameters As Integer 'Number of selected parameters in previous array
    Private mvarMDParameters() As Integer 'Numeric tags indicating locations of User Model 1 data
    ''' <summary>
    ''' Snapshot of the selected parameter codes, filled by MakeTempJctTypeMDSettings and replayed
    ''' by ResetJctTypeMDToTempSettings so that a selection can be undone.
    ''' </summary>
    Private mvarMDStore As DynamicArray 'store to save current MD settings
    '
    'Local Computed Parameters
    '
    Public RestrictedAreaSqFt As Single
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
    Public NumTransientDataTypes As Integer
    Public NumTransientOutput As Integer

    Public JctTypeName As String 'Name of the junction type
    Public JctTypeVerNum As Integer 'Version for model data for this junction type
    Public ParentJctIndex As Integer  'Index of first junction of this junction type that is added  to the model
    ''' <summary>
    ''' Bounds the K_In, K_Out and ElevationDelta properties and the per-pipe loops in build and
    ''' parse. JctConnectionsOK resets it to the parent junction's pipe count.
    ''' </summary>
    Public NumJctTypePipes As Integer 'Number of pipes supported by this junction type
    ''' <summary>
    ''' Sizes the per-pipe arrays in InitializeJctType and sets how many per-pipe columns the
    ''' model-data header and rows produce. The constructor starts it at 25.
    ''' </summary>
    Private mvarMaxNumPipes As Integer 'Maximum number of pipes supported by this junction type

    ''' <summary>
    ''' FillJctTypePopUp sets this to the highest filled index of the line array it returns.
    ''' </summary>
    Public NumJctTypePopUpLines As Integer 'Used to track number of info lines generated by jct type

    'analysis values
    Public TransientExists As Boolean
    ''' <summary>
    ''' The user pressure converted to solver units using the ambient pressure at the junction's
    ''' elevation. It seeds both PressureSolver and LastPressure.
    ''' </summary>
    Public PressureSteady As Single
    Private mvarPipeElevDeltaFt() As Single
    Private mvarResistanceIn() As Single
    Private mvarResistanceOut() As Single
    Public ResistanceDataExists As Boolean
    Public AmplitudeSolver As Single
    Public StaticMultiplier As Single
    Private mvarEventFirstObjectIndex(1) As Integer
    Private mvarEventSecondObjectIndex(1) As Integer
    ''' <summary>
    ''' Pressure in solver units. SetupInitialSolverData and TransferXTSAndGSCValuesToSolver write
    ''' it, and GetSolverValueInUserUnits reads it back in user units.
    ''' </summary>
    Public PressureSolver As Single
    Public TemperatureSolver As Single
    Public TemperatureSteady As Single
    ''' <summary>
    ''' Reset to 0 by SetupInitialSolverData. GetTransientTextData declares a local of the same
    ''' name, so it never changes this field.
    ''' </summary>
    Public StartIndex As Integer
    Public InfinitePipeCavitationReached As Boolean

    Public FillingDrainingVentable As Boolean
    Public FillingDrainingCdArea As Single
    Public FillingDrainingCdAreaUnits As String
    Public FillingDrainingCdASolver As Single
    Public FillingDrainingExternalTemperature As Single
    Public FillingDrainingExternalTemperatureUnits As String
    Public FillingDrainingExternalTemperatureSolver As Single

    'Local Storage
    Private mvarStoredPressure As Single
    Private mvarStoredElevation As Single
    Private mvarStoredTemperature As Single

    ''' <summary>
    ''' Property-definition list. The validation methods append a label and a status (1 defined, 0
    ''' undefined) starting at index 1, and GetPropertyDefinedString walks the list. Calling
    ''' GetPropertyDefinedString with -2 empties it.
    ''' </summary>
    Private mvarNumPropDefs As Integer
    Private mvarPropDefString() As String
    Private mvarPropDefStatus() As Integer

    Private mvarDataOrigin(20) As String
    Private mvarDataOriginDisplay(20) As String

    ''' <summary>
    ''' Created empty on the first read of SpecialConditionOptions.
    ''' </summary>
    Private mvarSpecialConditionOptions As Dictionary(Of SpecCondEnum, String)

    Public Property StaticKChoked As Boolean

    ''' <summary>
    ''' Numeric codes that tag grid rows through RowData and identify model-data parameters.
    ''' FillJctTypeGrid writes the same numbers as literals, CopyJctTypeDataFromGrid reads them
    ''' back, and ConvertI4MDParam maps onto them. A value changed here must change in all three
    ''' places.
    ''' </summary>
    Private Enum jctpresknownlistItems
        jctpresknownSpecialCondition = 101
        jctpresknownPressure = 102
        jctpresknownTemperature = 103
        jctpresknownBalEnergy = 104
        jctpresknownBalConcentration = 105
        jctpresknownKFactors = 106
        jctpresknownFluid = 107
        jctpresknownCdA = 108
        jctpresknownBaseArea = 109
        jctpresknownElevDelta = 110
        jctpresknownlistOptFlag = 111
        jctpresknownlistCostDBDesc = 112
        jctpresknownFirstTransientData = 113
        jctpresknownSecondTransientData = 114
        jctpresknownPctValues = 115
        jctpresknownTransientSpecialCondition = 116
        jctpresknownRepeatTransient = 117
        jctpresknownAbsoluteTime = 118
        jctpresknownFirstEvent = 119
        jctpresknownSecondEvent = 120
        jctpresknownPeriodic = 121
        jctpresknownChoppedSine = 122
        jctpresknownFrequency = 123
        jctpresknownAmplitude = 124
        jctpresknownlistFillDrainVentable = 125
        jctpresknownlistFillDrainCdA = 126
        jctpresknownlistFillDrainTemperature = 127
    End Enum

    ''' <summary>
    ''' Copies the groups a user ticked in the editing grid from another junction's pressure data
    ''' into this one. Each row whose column 1 check box is checked carries a jctpresknownlistItems
    ''' code in RowData, and that code picks which fields move. Returns True when a transient table
    ''' was refused because its units differ from PressureUnits. The reasons go to the parent
    ''' junction's error list, and the other ticked groups are still copied.
    ''' </summary>
    Public Function CopyJctTypeDataFromGrid(ByRef SourceJct As JunctionCommon, ByRef GEGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic) As Boolean

        ' In EXE_Mode runtime errors are skipped, so a bad index in one group does not stop the
        ' remaining grid rows from being applied.
        If EXE_Mode Then On Error Resume Next
        Dim ArrayLocation As Integer
        Dim ii As Integer
        Dim bRetVal As Boolean = False

        Dim SourceJP As AssignedPressure
        Dim ctrlIndex As Integer

        SourceJP = SourceJct.JPresKnown

        For ctrlIndex = 0 To GEGrid.Rows - 1
            If GEGrid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, ctrlIndex, 1) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked Then
                Select Case GEGrid.RowData(ctrlIndex)

                    Case jctpresknownlistItems.jctpresknownFluid
                        FluidName = SourceJP.FluidName

                    Case jctpresknownlistItems.jctpresknownPressure
                        Stagnation = SourceJP.Stagnation
                        Pressure = SourceJP.Pressure
                        PressureUnits = SourceJP.PressureUnits

                    Case jctpresknownlistItems.jctpresknownTemperature
                        Temperature = SourceJP.Temperature
                        TemperatureUnits = SourceJP.TemperatureUnits

                    Case jctpresknownlistItems.jctpresknownBalEnergy
                        BalanceEnergy = SourceJP.BalanceEnergy

                    Case jctpresknownlistItems.jctpresknownBalConcentration
                        BalanceConcentration = SourceJP.BalanceConcentration

                    Case jctpresknownlistItems.jctpresknownKFactors
                        ' When the pipe counts match, pipes copy one to one. Otherwise every local
                        ' pipe takes the source's pipe 1 value. Example: with three local pipes
                        ' and a two-pipe source, K_In(1) to K_In(3) all become the source's
                        ' K_In(1).
                        For ii = 1 To NumJctTypePipes
                            If NumJctTypePipes = SourceJct.NumberOfPipes Then
                                ArrayLocation = ii
                            Else
                                ArrayLocation = 1
                            End If
                            ' This writes the arrays directly, so the NumJctTypePipes check in the
                            ' K_In setter does not apply; the loop bound does that job instead.
                            mvarK_In(ii) = SourceJP.K_In(ArrayLocation)
                            mvarK_Out(ii) = SourceJP.K_Out(ArrayLocation)
                        Next ii

                    Case jctpresknownlistItems.jctpresknownElevDelta
                        For ii = 1 To NumJctTypePipes
                            If NumJctTypePipes = SourceJct.NumberOfPipes Then
                                ArrayLocation = ii
                            Else
                                ArrayLocation = 1
                            End If
                            mvarElevationDelta(ii) = SourceJP.ElevationDelta(ArrayLocation)
                        Next ii
                        ElevationDeltaUnits = SourceJP.ElevationDeltaUnits

                    Case jctpresknownlistItems.jctpresknownCdA
                        RestrictedArea = SourceJP.RestrictedArea
                        RestrictedAreaUnits = SourceJP.RestrictedAreaUnits

                    Case jctpresknownlistItems.jctpresknownBaseArea
                        BaseAreaType_Renamed = SourceJP.BaseAreaType_Renamed
                        BaseAreaValue = SourceJP.BaseAreaValue
                        BaseAreaUnits = SourceJP.BaseAreaUnits

                    Case jctpresknownlistItems.jctpresknownlistOptFlag
                        OptimizeFlag = SourceJP.OptimizeFlag

                    Case jctpresknownlistItems.jctpresknownFirstTransientData

                        Dim nocli As Object
                        Dim AntiTr1 As Integer
                        Dim MXStatus As Boolean

                        ' A table is accepted when its pressure units equal this junction's
                        ' PressureUnits or hold percent values. FillJctTypeGrid places the
                        ' Pressure row earlier in the grid, so a ticked Pressure row has already
                        ' replaced PressureUnits by the time this test runs.
                        If PressureUnits = SourceJP(0).YUnits(1) Or SourceJP(0).YUnits(1) = "Percent" Then
                            AntiTr1 = 0
                            MXStatus = False

                            ' The slot is cleared before CopyMeFrom, so the copy starts from an
                            ' empty table.
                            ClearAllTransientData(AntiTr1, MXStatus)
                            Me(0).CopyMeFrom(SourceJP(0))
                            ' PctDependentValues is shared by both tables, so copying either table
                            ' also changes how the other one is read.
                            PctDependentValues = SourceJP.PctDependentValues

                        Else
                            ' Three lines are queued on the parent junction: the mismatch itself
                            ' and two hints. The Object-typed nocli carries each string in turn.
                            nocli = "Junction J" & ToSTR(JctObj(ParentJctIndex).Number) & " - New transient data units (" & _
                                SourceJP(0).YUnits(1) & ") do not match original Pressure units (" & _
                                PressureUnits & ")."
                            JctObj(ParentJctIndex).AddStringToErrorArray(nocli)
                            nocli = "  -- Set the transient data units for J" & ToSTR(JctObj(ParentJctIndex).Number) & _
                                " by selecting the correct Pressure units"
                            JctObj(ParentJctIndex).AddStringToErrorArray(nocli)
                            nocli = "  -- on the Pressure Model tab, or by applying changes to the J" & _
                                ToSTR(JctObj(ParentJctIndex).Number) & " Pressure."
                            JctObj(ParentJctIndex).AddStringToErrorArray(nocli)
                            ' Reports the mismatch to the caller while the loop goes on applying
                            ' the other ticked rows.
                            bRetVal = True
                        End If

                    Case jctpresknownlistItems.jctpresknownSecondTransientData

                        Dim NoClickError As Object
                        Dim AntiTr1 As Integer
                        Dim MXStatus As Boolean

                        ' Same rule as for the first table, tested against the second table's
                        ' pressure units.
                        If PressureUnits = SourceJP(1).YUnits(1) Or SourceJP(1).YUnits(1) = "Percent" Then
                            AntiTr1 = 1
                            MXStatus = False

                            ClearAllTransientData(AntiTr1, MXStatus)
                            Me(1).CopyMeFrom(SourceJP(1))
                            PctDependentValues = SourceJP.PctDependentValues

                        Else
                            NoClickError = "Junction J" & ToSTR(JctObj(ParentJctIndex).Number) & _
                                " - New transient data units (" & SourceJP(1).YUnits(1) & _
                                 ") do not match original Pressure units (" & PressureUnits & ")."
                            JctObj(ParentJctIndex).AddStringToErrorArray(NoClickError)
                            NoClickError = "  -- Set the transient data units for J" & _
                                ToSTR(JctObj(ParentJctIndex).Number) & " by selecting the correct Pressure units"
                            JctObj(ParentJctIndex).AddStringToErrorArray(NoClickError)
                            NoClickError = "  -- on the Pressure Model tab, or by applying changes to the J" & _
                                ToSTR(JctObj(ParentJctIndex).Number) & " Pressure."
                            JctObj(ParentJctIndex).AddStringToErrorArray(NoClickError)
                            bRetVal = True

                        End If

                    Case jctpresknownlistItems.jctpresknownTransientSpecialCondition

                        ' Assigned through the property so the value is mirrored to the parent
                        ' junction as well.
                        Me.TransientSpecialCondition = SourceJP.TransientSpecialCondition

                    Case jctpresknownlistItems.jctpresknownRepeatTransient

                        Me.RepeatTransient(0) = SourceJP.RepeatTransient(0)
                        Me.RepeatTransient(1) = SourceJP.RepeatTransient(1)

                    Case jctpresknownlistItems.jctpresknownAbsoluteTime

                        Me.AbsoluteTime = SourceJP.AbsoluteTime

                    Case jctpresknownlistItems.jctpresknownFirstEvent

                        ' The event fields for slot 0 are copied as one set, so that parameter,
                        ' operator, value and locations stay consistent with each other.
                        Me.EventParameter(0) = SourceJP.EventParameter(0)
                        Me.EventOperator(0) = SourceJP.EventOperator(0)
                        Me.EventValue(0) = SourceJP.EventValue(0)
                        Me.EventValueUnits(0) = SourceJP.EventValueUnits(0)
                        Me.EventFirstLocation(0) = SourceJP.EventFirstLocation(0)
                        Me.EventFirstObject(0) = SourceJP.EventFirstObject(0)
                        Me.EventSecondLocation(0) = SourceJP.EventSecondLocation(0)
                        Me.EventSecondObject(0) = SourceJP.EventSecondObject(0)

                    Case jctpresknownlistItems.jctpresknownSecondEvent

                        Me.EventParameter(1) = SourceJP.EventParameter(1)
                        Me.EventOperator(1) = SourceJP.EventOperator(1)
                        Me.EventValue(1) = SourceJP.EventValue(1)
                        Me.EventValueUnits(1) = SourceJP.EventValueUnits(1)
                        Me.EventFirstLocation(1) = SourceJP.EventFirstLocation(1)
                        Me.EventFirstObject(1) = SourceJP.EventFirstObject(1)
                        Me.EventSecondLocation(1) = SourceJP.EventSecondLocation(1)
                        Me.EventSecondObject(1) = SourceJP.EventSecondObject(1)

                    Case jctpresknownlistItems.jctpresknownPeriodic

                        Me.Periodic = SourceJP.Periodic

                    Case jctpresknownlistItems.jctpresknownChoppedSine

                        Me.ChoppedSine = SourceJP.ChoppedSine

                    Case jctpresknownlistItems.jctpresknownFrequency

                        Me.Frequency = SourceJP.Frequency

                    Case jctpresknownlistItems.jctpresknownAmplitude

                        Me.Amplitude = SourceJP.Amplitude
                        Me.AmplitudeUnits = SourceJP.AmplitudeUnits

                    Case jctpresknownlistItems.jctpresknownlistFillDrainVentable
                        FillingDrainingVentable = SourceJP.FillingDrainingVentable

                    Case jctpresknownlistItems.jctpresknownlistFillDrainCdA
                        FillingDrainingCdArea = SourceJP.FillingDrainingCdArea
                        FillingDrainingCdAreaUnits = SourceJP.FillingDrainingCdAreaUnits

                    Case jctpresknownlistItems.jctpresknownlistFillDrainTemperature
                        FillingDrainingExternalTemperature = SourceJP.FillingDrainingExternalTemperature
                        FillingDrainingExternalTemperatureUnits = SourceJP.FillingDrainingExternalTemperatureUnits

                End Select
            End If
        Next ctrlIndex
        SourceJP = Nothing
        Return bRetVal
    End Function
    ''' <summary>
    ''' Adds this junction type's rows to the check-box editing grid under section headers. Each row
    ''' shows its current value as text and carries its jctpresknownlistItems code as the tag that
    ''' CopyJctTypeDataFromGrid reads later. Heat-transfer, transient, sizing and cost rows appear
    ''' only when the related feature test passes. The parent adds the common junction rows under
    ''' the Optional header.
    ''' </summary>
    Public Function FillJctTypeGrid(ByRef GEGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef Parent As JunctionCommon) As Object

        ' Text shown for any value whose units are not set.
        Const cUnknownText As String = "Unspecified"

        If EXE_Mode Then On Error Resume Next

        Dim SectLabel As String
        Dim NoneFlag As String = cUnknownText
        Dim DummyFlag As Boolean
        Dim HeaderFlag As Boolean

        With GEGrid
            ' Walks the existing rows from the bottom up, so RemoveItem does not shift rows still
            ' to be visited. The two elevation rows from the common junction data are folded into
            ' a single Elevation row.
            For ctrlIndex As Integer = .Rows - 1 To 0 Step -1
                If .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, ctrlIndex, 3) = "Inlet Elevation" Then
                    .TextMatrix(ctrlIndex, 3) = "Elevation"
                ElseIf .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, ctrlIndex, 3) = "Outlet Elevation" Then
                    .RemoveItem(ctrlIndex)
                End If
            Next ctrlIndex

        End With

        SectLabel = "Pressure Model"
        HeaderFlag = AddCheckBoxGridHeaderSection(GEGrid, SectLabel, 0, 0, False, False)

        If Not EmptyString(FluidName) Then
            ' 107 is jctpresknownFluid. Every literal code passed in this method equals one of the
            ' enum values.
            DummyFlag = AddCheckBoxGridRow(GEGrid, "Fluid", FluidName, 0, 107, "", False, "")
        Else
            DummyFlag = AddCheckBoxGridRow(GEGrid, "Fluid", NoneFlag, 0, 107, "", False, "")
        End If

        If UnitsExist(PressureUnits) Then
            ' Stagnation 0 labels the value as stagnation; any other value labels it as static.
            If Stagnation = 0 Then
                DummyFlag = AddCheckBoxGridRow(GEGrid, "Pressure", ToSTR(Pressure) & " " & _
                        GetCustomDisplayUnit(6, PressureUnits) & " (stagnation)", 0, 102, "", False, "")
            Else
                DummyFlag = AddCheckBoxGridRow(GEGrid, "Pressure", ToSTR(Pressure) & " " & _
                        GetCustomDisplayUnit(6, PressureUnits) & " (static)", 0, 102, "", False, "")
            End If
        Else
            DummyFlag = AddCheckBoxGridRow(GEGrid, "Pressure", NoneFlag, 0, 102, "", False, "")
        End If

        ' Temperature appears with its value when units are set. It appears as Unspecified when
        ' units are missing but heat transfer is modeled, and is omitted otherwise.
        If UnitsExist(TemperatureUnits) Then
            DummyFlag = AddCheckBoxGridRow(GEGrid, "Temperature", ToSTR(Temperature) & " " & _
                    GetCustomDisplayUnit(7, TemperatureUnits), 0, 103, "", False, "")

        ElseIf IsHeatTransferModeled() Then

            DummyFlag = AddCheckBoxGridRow(GEGrid, "Temperature", NoneFlag, 0, 103, "", False, "")
        End If

        If IsHeatTransferModeled() Then
            ' -1 is the stored form of True.
            If BalanceEnergy = -1 Then
                DummyFlag = AddCheckBoxGridRow(GEGrid, "Energy balance", "On", 0, 104, "", False, "")
            Else
                DummyFlag = AddCheckBoxGridRow(GEGrid, "Energy balance", "Off", 0, 104, "", False, "")
            End If
        End If

        SectLabel = "Loss Coefficients"
        HeaderFlag = AddCheckBoxGridHeaderSection(GEGrid, SectLabel, 0, 0, False, False)

        ' K factors and elevation deltas are per pipe, so the grid offers each as a single
        ' apply-all row rather than as a value.
        DummyFlag = AddCheckBoxGridRow(GEGrid, "K Factor Data", "Apply New K Factor Data", 0, 106, "", False, "")

        DummyFlag = AddCheckBoxGridRow(GEGrid, "Pipe Elevation Deltas", "Apply New Pipe Elevation Deltas", 0, 110, "", False, "")

        If ComponentData.ShowTransientFeatures Then

            SectLabel = "Transient Data"
            HeaderFlag = AddCheckBoxGridHeaderSection(GEGrid, SectLabel, 0, 0, False, False)

            ' A negative parameter is the unset marker written by InitializeJctType.
            If mvarEventParameter(0) < 0 Then
                DummyFlag = AddCheckBoxGridRow(GEGrid, "First Event", "Undefined", 0, 119, "", False, "")
            Else
                DummyFlag = AddCheckBoxGridRow(GEGrid, "First Event", GetEventText(EventParameter(0), False), 0, 119, "", False, "")
            End If

            If mvarEventParameter(1) < 0 Then
                DummyFlag = AddCheckBoxGridRow(GEGrid, "Second Event", "Undefined", 0, 120, "", False, "")
            Else
                DummyFlag = AddCheckBoxGridRow(GEGrid, "Second Event", GetEventText(EventParameter(1), False), 0, 120, "", False, "")
            End If

            Select Case AbsoluteTime
                Case TransientEventMod.TRANS_INIT_TIME
                    DummyFlag = AddCheckBoxGridRow(GEGrid, "Transient Initiation", "Start Time", 0, 118, "", False, "")
                Case TransientEventMod.TRANS_INIT_SINGLE_EVENT
                    DummyFlag = AddCheckBoxGridRow(GEGrid, "Transient Initiation", "Single Event", 0, 118, "", False, "")
                Case TransientEventMod.TRANS_INIT_CYCLIC_DUAL
                    DummyFlag = AddCheckBoxGridRow(GEGrid, "Transient Initiation", "Cyclic Dual Events", 0, 118, "", False, "")
                Case TransientEventMod.TRANS_INIT_SEQUENTIAL_DUAL
                    DummyFlag = AddCheckBoxGridRow(GEGrid, "Transient Initiation", "Sequential Dual Events", 0, 118, "", False, "")
            End Select

            ' Y group 1 holds the pressure column. A table counts as present when that column
            ' varies.
            If mvarTransientData(0).YDataVaries(1) Then
                DummyFlag = AddCheckBoxGridRow(GEGrid, "First Transient Data", "Apply New Transient Data", 0, 113, "", False, "")
            Else
                DummyFlag = AddCheckBoxGridRow(GEGrid, "First Transient Data", "None", 0, 113, "", False, "")
            End If

            If mvarTransientData(1).YDataVaries(1) Then
                DummyFlag = AddCheckBoxGridRow(GEGrid, "Second Transient Data", "Apply New Transient Data", 0, 114, "", False, "")
            Else
                DummyFlag = AddCheckBoxGridRow(GEGrid, "Second Transient Data", "None", 0, 114, "", False, "")
            End If

            ' Integer Or of the two flags, so a non-zero entry in either one shows Yes.
            If (mvarRepeatTransient(0) Or mvarRepeatTransient(1)) Then
                DummyFlag = AddCheckBoxGridRow(GEGrid, "Repeat Transient", "Yes", 0, 117, "", False, "")
            Else
                DummyFlag = AddCheckBoxGridRow(GEGrid, "Repeat Transient", "No", 0, 117, "", False, "")
            End If

            Select Case TransientSpecialCondition
                Case 0
                    DummyFlag = AddCheckBoxGridRow(GEGrid, "Transient Special Condition", "None", 0, 116, "", False, "")
                Case 1
                    DummyFlag = AddCheckBoxGridRow(GEGrid, "Transient Special Condition", "Ignore Transient Data", 0, 116, "", False, "")
                Case 2
                    DummyFlag = AddCheckBoxGridRow(GEGrid, "Transient Special Condition", "No Reflections (Infinite Pipe)", 0, 116, "", False, "")
            End Select

        End If

        SectLabel = "Optional"
        HeaderFlag = AddCheckBoxGridHeaderSection(GEGrid, SectLabel, 0, 0, False, False)
        ' The parent junction adds its common rows here, between the Optional header and the CdA
        ' row.
        Parent.FillEditGridJctCommon(GEGrid, Parent, False)

        If UnitsExist(RestrictedAreaUnits) Then
            DummyFlag = AddCheckBoxGridRow(GEGrid, "CdA", ToSTR(RestrictedArea) & " " & _
                    GetCustomDisplayUnit(1, RestrictedAreaUnits), 0, 108, "", False, "")

        Else
            DummyFlag = AddCheckBoxGridRow(GEGrid, "CdA", NoneFlag, 0, 108, "", False, "")
        End If

        'SIZE
        If IsAutomatedSizingUsedAny() Then

            SectLabel = "Sizing"
            HeaderFlag = AddCheckBoxGridHeaderSection(GEGrid, SectLabel, 0, 0, False, False)

            ' Sizing-level text: 3 means cost used in sizing, 2 cost report only, 5 automated
            ' size, and anything else none.
            Select Case mvarOptimizeFlag
                Case 2, 3
                    If mvarOptimizeFlag = 3 Then
                        DummyFlag = AddCheckBoxGridRow(GEGrid, "Sizing Level", "Cost Used in Sizing", 0, 111, "", False, "")
                    Else
                        DummyFlag = AddCheckBoxGridRow(GEGrid, "Sizing Level", "Cost Report Only", 0, 111, "", False, "")
                    End If

                Case 5
                    DummyFlag = AddCheckBoxGridRow(GEGrid, "Sizing Level", "Automated Size", 0, 111, "", False, "")

                Case Else

                    DummyFlag = AddCheckBoxGridRow(GEGrid, "Sizing Level", "None", 0, 111, "", False, "")

            End Select

        Else
            ' Without automated sizing, the same flag becomes a cost-report toggle in which only 2
            ' counts as included.
            If ShowFullCostInfo() Then
                SectLabel = "Cost"
                HeaderFlag = AddCheckBoxGridHeaderSection(GEGrid, SectLabel, 0, 0, False, False)

                Select Case mvarOptimizeFlag
                    Case 2
                        DummyFlag = AddCheckBoxGridRow(GEGrid, "Cost Report", "Included", 0, 111, "", False, "")

                    Case Else
                        DummyFlag = AddCheckBoxGridRow(GEGrid, "Cost Report", "Not Included", 0, 111, "", False, "")
                End Select
            End If
        End If

    End Function
    ''' <summary>
    ''' Puts a GSC value straight into the solver field for pressure or temperature. The value is
    ''' taken as already in solver units, and no conversion is done. Other parameters, including
    ''' elevation, and other value types are ignored.
    ''' </summary>
    Public Sub TransferXTSAndGSCValuesToSolver( _
        ByRef solverValueType As solverValueTypeEnum, _
        Optional ByRef GSCParameter As Integer = 0, _
        Optional ByRef ValueToSet As Single = 0)

        If solverValueType = solverValueTypeEnum.solverValueTypeAll Or _
            solverValueType = solverValueTypeEnum.solverValueTypeGSC Then

            Select Case GSCParameter
                Case GSC_PRESSURE
                    PressureSolver = ValueToSet
                Case GSC_TEMP
                    TemperatureSolver = ValueToSet
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Swaps solver results into the user fields and back again. With ResetFlag False, the current
    ''' user value is saved in a mvarStored field and replaced by the solver value converted to user
    ''' units. With True, the saved value is restored. Calls must pair in that order, because a
    ''' reset without an earlier save writes back whatever the stored field holds, which starts at
    ''' 0.
    ''' </summary>
    Public Sub TransferSolverValuesToUser _
            (ByRef solverValueType As solverValueTypeEnum, _
            Optional ByRef GSCParameter As Integer = 0, _
            Optional ByRef ResetFlag As Boolean = False)


        If solverValueType = solverValueTypeEnum.solverValueTypeAll Or _
            solverValueType = solverValueTypeEnum.solverValueTypeGSC Then

            Select Case GSCParameter
                Case GSC_PRESSURE
                    If Not ResetFlag Then
                        ' Save first, because the conversion below overwrites Pressure.
                        mvarStoredPressure = Pressure
                        Pressure = GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, GSCParameter, "", 0)
                    Else
                        Pressure = mvarStoredPressure
                    End If


                Case GSC_ELEVATION
                    If Not ResetFlag Then
                        ' Elevation lives on the parent junction, so it is saved and replaced
                        ' there rather than on this object.
                        mvarStoredElevation = JctObj(ParentJctIndex).Elevation
                        JctObj(ParentJctIndex).Elevation = GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, GSCParameter, "", 0)
                    Else
                        JctObj(ParentJctIndex).Elevation = mvarStoredElevation
                    End If

                Case GSC_TEMP
                    If Not ResetFlag Then
                        mvarStoredTemperature = Temperature
                        Temperature = GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, GSCParameter, "", 0)
                    Else
                        Temperature = mvarStoredTemperature
                    End If

            End Select
        End If
    End Sub
    ''' <summary>
    ''' Builds a tab-separated text listing of the transient tables for output. It has a header with
    ''' the junction's number and name, notes for ignored or percent data, and the start mode. Each
    ''' table in use then gets its event description and its time, pressure and column 2 rows.
    ''' Returns an empty string when neither table's pressure column varies.
    ''' </summary>
    Public Function GetTransientTextData() As String
        'Purpose:  To generate transient file text for this junction

        Dim tempString As New System.Text.StringBuilder()
        ' The local StartIndex hides the public field of the same name.
        Dim StartIndex, EndIndex, ii, jj As Integer

        If mvarTransientData(0).YDataVaries(1) Or mvarTransientData(1).YDataVaries(1) Then
            tempString.Append(JctObj(ParentJctIndex).NumberAndName(True, 1, False) & " Transient Data:")
            If TransientSpecialCondition = 1 Then
                tempString.Append(vbCrLf & vbTab & "Transient Special Condition set - transient data will be ignored")
            End If
            If PctDependentValues = 1 Then
                tempString.Append(vbCrLf & vbTab & "Dependent values are a percent of steady-state values")
            End If
            StartIndex = 0
            ' Single-table modes list only slot 0. The two dual modes raise EndIndex so that slot
            ' 1 is included.
            EndIndex = 0
            Select Case AbsoluteTime
                Case TransientEventMod.TRANS_INIT_TIME
                    tempString.Append(vbCrLf & vbTab & "Time Data")
                Case TransientEventMod.TRANS_INIT_SINGLE_EVENT
                    tempString.Append(vbCrLf & vbTab & "Single Event Transient Data")
                Case TransientEventMod.TRANS_INIT_CYCLIC_DUAL
                    tempString.Append(vbCrLf & vbTab & "First Event of Cyclic Dual Event Transient Data")
                    EndIndex = 1
                Case TransientEventMod.TRANS_INIT_SEQUENTIAL_DUAL
                    tempString.Append(vbCrLf & vbTab & "First Event of Sequential Dual Event Transient Data")
                    EndIndex = 1
            End Select
            For jj = StartIndex To EndIndex
                ' A slot whose pressure column does not vary is skipped. So a dual-mode junction
                ' with an empty second table prints only the first one.
                If mvarTransientData(jj).YDataVaries(1) Then
                    If jj = 1 Then
                        tempString.Append(vbCrLf)
                        Select Case AbsoluteTime
                            Case TransientEventMod.TRANS_INIT_CYCLIC_DUAL
                                tempString.Append(vbCrLf & vbTab & "Second Event of Cyclic Dual Event Transient Data")
                            Case TransientEventMod.TRANS_INIT_SEQUENTIAL_DUAL
                                tempString.Append(vbCrLf & vbTab & "Second Event of Sequential Dual Event Transient Data")
                        End Select
                    End If
                    ' Events are described only when the start mode is single event or higher.
                    If AbsoluteTime >= TransientEventMod.TRANS_INIT_SINGLE_EVENT Then
                        tempString.Append(vbCrLf & vbTab & "Event Parameter: " & GetEventText(mvarEventParameter(jj), False))
                        ' EventParameterType decides the location text: -1 is one pipe end, -2 is
                        ' two pipe ends, and 1 to 3 is a junction. A location of 1 prints inlet,
                        ' and any other value prints outlet.
                        Select Case Pipe_Mod.EventParameterType(mvarEventParameter(jj))
                            Case -1
                                tempString.Append(vbCrLf & vbTab & "Event Location: Pipe " & ToSTR(mvarEventFirstObject(jj)))
                                If mvarEventFirstLocation(jj) = 1 Then tempString.Append(" inlet") Else tempString.Append(" outlet")
                            Case -2
                                tempString.Append(vbCrLf & vbTab & "Event First Location: Pipe " & ToSTR(mvarEventFirstObject(jj)))
                                If mvarEventFirstLocation(jj) = 1 Then tempString.Append(" inlet") Else tempString.Append(" outlet")
                                tempString.Append(vbCrLf & vbTab & "Event Second Location: Pipe " & ToSTR(mvarEventSecondObject(jj)))
                                If mvarEventSecondLocation(jj) = 1 Then tempString.Append(" inlet") Else tempString.Append(" outlet")
                            Case 1, 2, 3
                                tempString.Append(vbCrLf & vbTab & "Event Location: Junction " & ToSTR(mvarEventFirstObject(jj)))
                        End Select
                        ' Parameter 31 is a multi-condition event, described from
                        ' TransientEventMultiConditionList. Its key is M plus the operator padded
                        ' to three digits; for example, operator 7 gives M007.
                        If mvarEventParameter(jj) <> 31 Then
                            tempString.Append(vbCrLf & vbTab & "Event Criteria: ")
                            ' Numeric parameters print operator, value and units. Parameters 8 and
                            ' 9 print a valve state, and 10 prints a valve state with the second
                            ' flag True. Any other value adds nothing after the label.
                            Select Case mvarEventParameter(jj)
                                Case 0 To 7, 11 To 34
                                    tempString.Append(GetOperatorText(mvarEventOperator(jj)) & " " & _
                                        ToSTR(mvarEventValue(jj)) & " " & _
                                        mvarEventValueUnits(jj))
                                Case 8, 9
                                    tempString.Append(GetValveStateText(mvarEventOperator(jj), False))
                                Case 10
                                    tempString.Append(GetValveStateText(mvarEventOperator(jj), True))
                            End Select
                        Else
                            tempString.Append(GetMultiConditionEventInfo(TransientEventMultiConditionList("M" & Format$(mvarEventOperator(jj), "000")), 5, TransientEventSimpleList, TransientEventMultiConditionList))

                        End If
                    End If
                    tempString.Append(vbCrLf & vbTab & "Time" & _
                        vbTab & "Pressure ")
                    ' The header units follow PctDependentValues: the user pressure units for
                    ' absolute data, and a percent label otherwise.
                    If PctDependentValues = 0 Then
                        tempString.Append(AddParen(PressureUnits, False))
                    Else
                        tempString.Append(AddParen("Percent of Steady Value", False))
                    End If

                    ' Rows are 1-based. Each row holds time, Y group 1, then Y group 2, with two
                    ' extra tabs in percent mode so the values line up under the wider header.
                    For ii = 1 To mvarTransientData(jj).NumDataPoints
                        tempString.Append(vbCrLf & vbTab & _
                            mvarTransientData(jj).XValue(ii).ToString() & vbTab & _
                            mvarTransientData(jj).YValue(ii, 1).ToString() & vbTab & vbTab & _
                            If(PctDependentValues = 1, vbTab & vbTab, "") & _
                            mvarTransientData(jj).YValue(ii, 2).ToString())
                    Next ii
                    ' Only the stored True value -1 adds the repeat note.
                    If mvarRepeatTransient(jj) = -1 Then tempString.Append(vbCrLf & vbTab & "Repeat data at end")
                End If
            Next jj
        End If

        Return tempString.ToString

    End Function
    ''' <summary>
    ''' Converts a solver value to the user's units and reports those units through ReturnUnits;
    ''' SolverValue receives the raw solver-unit figure. The transient branch answers only while
    ''' TransientExists is True. An unmatched type or parameter returns 0 with ReturnUnits empty,
    ''' because nothing assigns the result.
    ''' </summary>
    Public Function GetSolverValueInUserUnits(ByRef solverValueType As solverValueTypeEnum,
                                              Optional ByRef GSCParameter As Integer = 0,
                                              Optional ByRef ReturnUnits As String = "",
                                              Optional ByRef SolverValue As Single = 0) As Single

        'Purpose:  To return the specified solver values in the units specified by the user
        '   rather than the solver units


        ReturnUnits = ""

        Select Case solverValueType
            Case solverValueTypeEnum.solverValueTypeXTS
                If TransientExists Then
                    SolverValue = PressureSolver
                    ' Ambient pressure at the junction's elevation goes to ConvertPressure. The
                    ' empty source-units argument names solver units, as in
                    ' SetupInitialSolverData.
                    Dim ambientPressure As Single = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, 0, 0, JctObj(ParentJctIndex).JctElevation(1), 0)

                    GetSolverValueInUserUnits = ConvertPressure(SolverValue, "", PressureUnits, ambientPressure)

                    ReturnUnits = PressureUnits

                End If

            Case solverValueTypeEnum.solverValueTypeGSC
                Select Case GSCParameter
                    Case GSC_PRESSURE
                        SolverValue = PressureSolver
                        Dim ambientPressure As Single = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, 0, 0, JctObj(ParentJctIndex).JctElevation(1), 0)

                        GetSolverValueInUserUnits = ConvertPressure(SolverValue, "", PressureUnits, ambientPressure)

                        ReturnUnits = PressureUnits

                    Case GSC_ELEVATION
                        SolverValue = JctObj(ParentJctIndex).JctElevation(1)
                        ' JctElevation(1) is in feet, so multiplying by Convert_From_Feet gives
                        ' the value in the parent's elevation units.
                        GetSolverValueInUserUnits = SolverValue * Convert_From_Feet(JctObj(ParentJctIndex).ElevationUnits)
                        ReturnUnits = JctObj(ParentJctIndex).ElevationUnits

                    Case GSC_TEMP
                        SolverValue = TemperatureSolver
                        GetSolverValueInUserUnits = ConvertTemperature(SolverValue, "", TemperatureUnits)
                        ReturnUnits = TemperatureUnits

                End Select
        End Select
    End Function

    'should only be called for transient solutions
    'if a transient issue occurs with just use of this function it will pass through ok
    'the issue will be solved at the converge call
    Public Sub SetupInitialSolverData(ByRef SolverType As analysisTypeEnum)

        ' Steady values are computed for every solver type. Pressure is converted from user units
        ' to solver units using the ambient pressure at the junction's elevation, and then becomes
        ' the starting PressureSolver.
        Dim ambientPressure As Single = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, 0, 0, JctObj(ParentJctIndex).JctElevation(1), 0)

        PressureSteady = ConvertPressure _
            (Pressure, PressureUnits, "", ambientPressure)

        PressureSolver = PressureSteady


        ' The parent index is made positive before CdASolverSet, so a negative ParentJctIndex
        ' still reaches its junction. RestrictedAreaSqFt must already reflect the current area and
        ' units at this point.
        Dim BaseJct As Integer = Math.Abs(ParentJctIndex)
        JctObj(BaseJct).CdASolverSet(RestrictedAreaSqFt)

        ' Temperature is converted only when its units are set. Otherwise TemperatureSteady and
        ' TemperatureSolver keep their earlier values.
        If UnitsExist(TemperatureUnits) Then
            TemperatureSteady = ConvertTemperature(Temperature, TemperatureUnits, "")
            TemperatureSolver = TemperatureSteady
        End If

        If SolverType = analysisTypeEnum.analysisTypeTransientXTS _
            Or SolverType = analysisTypeEnum.analysisTypeTransientWH Then

            ' Only slot 0 decides TransientExists here; the second table does not affect it.
            StartIndex = 0
            'Check to see if transient data exists
            'if transient special condition, ignore transient data,
            'so reset transient existence flag.
            If TransientSpecialCondition < 1 Then
                TransientExists = (mvarTransientData(0).YDataVaries(1) OrElse _
                                    mvarTransientData(0).YDataVaries(2))
            Else
                TransientExists = False
            End If

            ' Seeding with the steady value gives the first transient step a previous pressure
            ' equal to the steady pressure.
            LastPressure = PressureSteady

        End If
    End Sub

    Public Sub SetupTransientData(Optional ByRef ClearMessagesFlag As Boolean = True)
    End Sub
    ''' <summary>
    ''' Returns True without touching ErrorMessage when transient features are hidden or the
    ''' analysis is steady. Otherwise it returns False when problems are found, with ErrorMessage
    ''' holding one bullet line per problem. With ReturnIssuesOnly the heading and the closing
    ''' question are left out, leaving a leading line break and the bullets. ParentObj is not read.
    ''' </summary>
    Public Function SteadyTransientConsistent(ByRef ParentObj As JunctionCommon, ByRef ErrorMessage As String, Optional ReturnIssuesOnly As Boolean = False) As Boolean
        'Purpose:  To verify:
        '   units match (absolute parameters, ref pressures, and non-ref pressures)
        '   initial time pressures = steady (absolute), initial time percent = 100% (percent)
        '   first and last pressures match for repeating transients

        If Not ComponentData.ShowTransientFeatures Then
            Return True
        End If

        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
            Return True
        End If

        ErrorMessage = ""

        Dim ErrorMessageList As New List(Of String)

        ' This local hides the TransientExists field. Here it only asks whether the first table
        ' has any points, whether or not they vary.
        Dim TransientExists As Boolean = Me.TransientData(0).NumDataPoints > 0

        If Me.TransientSpecialCondition = 0 AndAlso TransientExists Then

            Dim PctTransientExists As Boolean = (Me.PctDependentValues = 1)

            Dim RefTransientExists As Boolean = False

            ' The app-number test decides whether column 2 of the tables is checked as well.
            If GetAppNumber("") = 20 OrElse (GetAppNumber("") = 6 AndAlso XTSEnabled) Then
                RefTransientExists = True
            End If

            'Compile initial conditions
            Dim SteadyPressure As Single = Me.Pressure
            Dim SteadyPressureUnits As String = Me.PressureUnits
            Dim SteadyPressureParameterDescription As String = "pressure"
            Dim SteadyTemperature As Single = Me.Temperature
            Dim SteadyTemperatureUnits As String = Me.TemperatureUnits
            Dim SteadyTemperatureParameterDescription As String = "temperature"

            Dim TansientPressureUnits As String = Me.TransientData(0).YUnits(1)
            Dim TransientTemperatureUnits As String = Me.TransientData(0).YUnits(2)

            Dim transinittime As Single
            ' Modes 2 and 3 are the two dual-event modes, which bring in the repeat check on the
            ' second table.
            Dim bCyclicEvent As Boolean = (Me.AbsoluteTime = 2 Or Me.AbsoluteTime = 3)

            Dim TimeUnits As String = ComponentData.ParameterData.PreferredUnits(UnitTypes.tim)

            ' With start-time initiation, the table is evaluated at the simulation start time,
            ' converted from seconds into the preferred time units. Event-started tables are
            ' evaluated at 0.
            If Me.AbsoluteTime = 0 Then
                transinittime = ComponentData.TransientControl.StartTimeSeconds * _
                    Convert_From_seconds(TimeUnits)
            Else
                transinittime = 0
            End If

            Dim txt As String
            Dim TransientPressureFirstTime As Single

            TransientPressureFirstTime = Me.TransientData(0).XValue(1)
            ' When the table's first time is not near the evaluation time, txt gets a note saying
            ' the initial value was extrapolated, and the initial-value messages append it.
            ' Otherwise txt stays Nothing, which concatenates as an empty string.
            If Not NearRealNumbers(TransientPressureFirstTime, transinittime, 0.999) Then
                txt = " Note: Initial value was determined by extrapolation to " _
                                    & transinittime.ToString() & " " & _
                                    TimeUnits
                If Me.AbsoluteTime = 0 Then
                    txt = txt & " (Simulation Start Time)."
                Else
                    txt = txt & "."
                End If
            End If

            Dim firstpres As Single
            firstpres = Me.TransientData(0).YValue(1, 1)
            ' Initial values are interpolated at transinittime. A table whose first point lies
            ' elsewhere is extrapolated to that time, as the note in txt describes.
            Dim TransientPressure As Single = Me.TransientData(0).GetInterpolatedValue(transinittime, 1, True, False, 0)
            Dim lastpres As Single
            lastpres = Me.TransientData(0).YValue(Me.TransientData(0).NumDataPoints, 1)

            Dim reffirstpres As Single
            reffirstpres = Me.TransientData(0).YValue(1, 2)
            Dim RefPressure As Single = Me.TransientData(0).GetInterpolatedValue(transinittime, 2, True, False, 0)
            Dim reflastpres As Single
            reflastpres = Me.TransientData(0).YValue(Me.TransientData(0).NumDataPoints, 2)

            ' Second-table values are read the same way even when that table is empty or unused.
            ' They matter only in the dual-mode repeat check.
            Dim firstantpres As Single
            firstantpres = Me.TransientData(1).YValue(1, 1)
            Dim firstanttemp As Single = Me.TransientData(1).GetInterpolatedValue(transinittime, 1, True, False, 0)
            Dim lastantpres As Single
            lastantpres = Me.TransientData(1).YValue(Me.TransientData(1).NumDataPoints, 1)

            Dim refpantfirst As Single = Me.TransientData(1).YValue(1, 2)
            Dim RefTemperature As Single = Me.TransientData(1).GetInterpolatedValue(transinittime, 2, True, False, 0)
            Dim refpantlast As Single = Me.TransientData(1).YValue(Me.TransientData(1).NumDataPoints, 2)


            If PctTransientExists Then
                ' Percent data must start at exactly 100, with no tolerance.
                If Not TransientPressure = 100 Then
                    ErrorMessageList.Add("The transient is specified as Relative to Steady-State, so the initial transient " & _
                                         SteadyPressureParameterDescription & " (" & _
                                         FormatStandard(TransientPressure, True) & "%) must equal 100%." & txt)
                End If
                If RefTransientExists AndAlso Not RefPressure = 100 Then
                    ErrorMessageList.Add("The transient is specified as Relative to Steady-State, so the initial transient " & _
                                          SteadyTemperatureParameterDescription & " (" & _
                                          FormatStandard(RefPressure, True) & "%) must equal 100%." & txt)
                End If
            Else
                ' Absolute data is compared with the steady Pressure using NearRealNumbers with
                ' 0.999.
                If Not NearRealNumbers(TransientPressure, SteadyPressure, 0.999) Then
                    ErrorMessageList.Add("The initial transient " & SteadyPressureParameterDescription & " (" & _
                        FormatStandard(TransientPressure, True) & " " & TansientPressureUnits & ") must equal the steady " & _
                        SteadyPressureParameterDescription & " (" & _
                        FormatStandard(SteadyPressure, True) & " " & SteadyPressureUnits & ")." & txt)
                End If
                If RefTransientExists AndAlso Not NearRealNumbers(RefPressure, SteadyTemperature, 0.999) Then
                    ErrorMessageList.Add("The initial transient " & SteadyTemperatureParameterDescription & " (" & _
                                          FormatStandard(RefPressure, True) & " " & TransientTemperatureUnits & ") must equal the steady " & _
                                          SteadyTemperatureParameterDescription & " (" & _
                                          FormatStandard(SteadyTemperature, True) & " " & SteadyTemperatureUnits & ")." & txt)
                End If

            End If

            ' Unit mismatches are reported only for absolute data.
            If Not PctTransientExists AndAlso SteadyPressureUnits <> TansientPressureUnits Then
                ErrorMessageList.Add("The transient " & SteadyPressureParameterDescription & " units (" & _
                    TansientPressureUnits & ") are not the same as the steady " & _
                    SteadyPressureParameterDescription & " units (" & SteadyPressureUnits & ").")
            End If

            If Not PctTransientExists Then
                If RefTransientExists AndAlso SteadyTemperatureUnits <> TransientTemperatureUnits Then
                    ErrorMessageList.Add("The transient " & SteadyTemperatureParameterDescription & " units (" & _
                                         TransientTemperatureUnits & ") are not the same as the steady " & _
                                         SteadyTemperatureParameterDescription & " units (" & SteadyTemperatureUnits & ").")
                End If
            End If


            ' A repeating table must end at the value it starts with, so that the wrap from the
            ' last point back to the first is continuous.
            If Me.RepeatTransient(0) Then
                If Not NearRealNumbers(firstpres, lastpres, 0.999) Then
                    ErrorMessageList.Add("The first transient is set to repeat. The first " & _
                        SteadyPressureParameterDescription & " value (" & _
                        FormatStandard(firstpres, True) & " " & TansientPressureUnits & _
                        ") must equal the final " & _
                        SteadyPressureParameterDescription & " value (" & _
                        FormatStandard(lastpres, True) & " " & TansientPressureUnits & ").")
                End If

                If RefTransientExists AndAlso Not NearRealNumbers(reffirstpres, reflastpres, 0.999) Then
                    ErrorMessageList.Add("The first transient is set to repeat. The first " & _
                                          SteadyTemperatureParameterDescription & " value (" & _
                                          FormatStandard(reffirstpres, True) & " " & TransientTemperatureUnits & _
                                          ") must equal the final " & _
                                          SteadyTemperatureParameterDescription & " value (" & _
                                          FormatStandard(reflastpres, True) & " " & TransientTemperatureUnits & ").")
                End If

            End If

            'if Dual Event - 
            'if RepeatTransient(1) don't compare to the end pressure of the first transient
            ' -- instead compare it to the end pressure of the Second transient
            If bCyclicEvent Then
                If Me.RepeatTransient(1) Then

                    If Not NearRealNumbers(firstantpres, lastantpres, 0.999) Then
                        ErrorMessageList.Add("The second transient is set to repeat. The first " & _
                            SteadyPressureParameterDescription & " value (" & _
                            FormatStandard(firstantpres, True) & " " & TansientPressureUnits & _
                            ") must equal the final " & _
                            SteadyPressureParameterDescription & " value (" & _
                            FormatStandard(lastantpres, True) & " " & TansientPressureUnits & ").")
                    End If

                    If RefTransientExists AndAlso Not NearRealNumbers(refpantfirst, refpantlast, 0.999) Then
                        ErrorMessageList.Add("The second transient is set to repeat. The first " & _
                                              SteadyTemperatureParameterDescription & " value (" & _
                                              FormatStandard(refpantfirst, True) & " " & TransientTemperatureUnits & _
                                              ") must equal the final " & _
                                              SteadyTemperatureParameterDescription & " value (" & _
                                              FormatStandard(refpantlast, True) & " " & TransientTemperatureUnits & ").")
                    End If

                End If
            End If

        End If

        If ErrorMessageList.Count = 0 Then 'once GSCValues are set test will be handled under Solve() check
            Return True
        Else
            If Not ReturnIssuesOnly Then
                ErrorMessage = "Transient input has one or more inconsistencies:" & vbCrLf
            End If
            ' A line break comes before the bullets; CheckDataConsistency removes those two
            ' characters with Substring(2).
            ErrorMessage = ErrorMessage & vbCrLf

            For Each er As String In ErrorMessageList
                ' Chr(149) gives a bullet character. Each entry becomes bullet, space, text and a
                ' line break.
                ErrorMessage = ErrorMessage & Chr(149) & " " & er & vbCrLf
            Next

            If Not ReturnIssuesOnly Then
                ErrorMessage = ErrorMessage & vbCrLf & "The transient cannot run until these problems are addressed." & vbCrLf & _
                    "Would you like to return to the property window?"
            End If

            Return False
        End If

    End Function

    ''' <summary>
    ''' This is the default property, so Me(0), SourceJP(1) and similar expressions index straight
    ''' into the table slots. The setter replaces the object held in the slot.
    ''' </summary>
    Default Public Property TransientData(ByVal Index As Integer) As RawDataSet
        Get
            TransientData = mvarTransientData(Index)
        End Get
        Set(value As RawDataSet)
            mvarTransientData(Index) = value
        End Set
    End Property

    ''' <summary>
    ''' Values read as 0 none, 1 ignore transient data and 2 no reflections. The model-data views
    ''' show -1 as N/A.
    ''' </summary>
    Public Property TransientSpecialCondition() As Integer
        Get
            TransientSpecialCondition = mvarTransientSpecialCondition
        End Get
        Set(ByVal Value As Integer)
            mvarTransientSpecialCondition = Value
            'also set value in Parent Junction
            If ParentJctIndex > 0 Then JctObj(ParentJctIndex).TransientSpecialCondition = mvarTransientSpecialCondition
        End Set
    End Property

    ''' <summary>
    ''' Setting either the area or the units recomputes RestrictedAreaSqFt from both, provided
    ''' UnitsExist accepts the units, so the two can be set in either order. For example, changing
    ''' the area while the units are not accepted leaves RestrictedAreaSqFt at its old value until
    ''' valid units are assigned.
    ''' </summary>
    Public Property RestrictedArea() As Single
        Get
            RestrictedArea = mvarRestrictedArea
        End Get
        Set(ByVal Value As Single)
            mvarRestrictedArea = Value
            If UnitsExist((mvarRestrictedAreaUnits)) Then _
                RestrictedAreaSqFt = mvarRestrictedArea * Convert_To_Feet_Squared(mvarRestrictedAreaUnits)
        End Set
    End Property

    Public Property RestrictedAreaUnits() As String
        Get
            RestrictedAreaUnits = mvarRestrictedAreaUnits
        End Get
        Set(ByVal Value As String)
            mvarRestrictedAreaUnits = Value
            If UnitsExist((mvarRestrictedAreaUnits)) Then _
                RestrictedAreaSqFt = mvarRestrictedArea * Convert_To_Feet_Squared(mvarRestrictedAreaUnits)
        End Set
    End Property
    ''' <summary>
    ''' Fixed at 1 for this junction type.
    ''' </summary>
    Public ReadOnly Property CdAMultiplier() As Single
        Get
            CdAMultiplier = 1.0
        End Get
    End Property
    ''' <summary>
    ''' Indexed by pipe position. InitializeJctType sizes the array from 0 to mvarMaxNumPipes, and
    ''' there is no bounds guard here.
    ''' </summary>
    Public ReadOnly Property PipeElevDeltaFt(Index As Integer) As Single
        Get
            Return mvarPipeElevDeltaFt(Index)
        End Get
    End Property

    Public ReadOnly Property NumMDParams() As Integer
        Get
            NumMDParams = mvarNumMDParameters
        End Get
    End Property

    ''' <summary>
    ''' The index is 1-based; an index out of range returns 0.
    ''' </summary>
    Public ReadOnly Property MDParam(ByVal Index As Integer) As Integer
        Get
            If EXE_Mode Then On Error Resume Next
            If (Index > 0 And Index <= mvarNumMDParameters) Then
                MDParam = mvarMDParameters(Index)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Indexes 1 to NumJctTypePipes are honored. Outside that range a read returns 0 and a write is
    ''' dropped, even when the array has room, because the bound is the pipe count rather than the
    ''' array size.
    ''' </summary>
    Public Property K_In(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            If (Index >= 1 And Index <= NumJctTypePipes) Then
                K_In = mvarK_In(Index)
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If (Index >= 1 And Index <= NumJctTypePipes) Then
                mvarK_In(Index) = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same 1 to NumJctTypePipes rule as K_In.
    ''' </summary>
    Public Property K_Out(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            If (Index >= 1 And Index <= NumJctTypePipes) Then
                K_Out = mvarK_Out(Index)
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If (Index >= 1 And Index <= NumJctTypePipes) Then
                mvarK_Out(Index) = Value
            End If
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

    ''' <summary>
    ''' Same 1 to NumJctTypePipes rule as K_In.
    ''' </summary>
    Public Property ElevationDelta(ByVal Index As Integer) As Single

        Get
            If EXE_Mode Then On Error Resume Next
            If (Index >= 1 And Index <= NumJctTypePipes) Then
                ElevationDelta = mvarElevationDelta(Index)
            End If
        End Get

        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If (Index >= 1 And Index <= NumJctTypePipes) Then
                mvarElevationDelta(Index) = Value
            End If
        End Set

    End Property
    ''' <summary>
    ''' The event properties take 0 for the first event and 1 for the second, and read or write the
    ''' backing arrays directly.
    ''' </summary>
    Public Property EventFirstLocation(ByVal Index As Integer) As Integer
        Get
            Return mvarEventFirstLocation(Index)
        End Get
        Set(value As Integer)
            mvarEventFirstLocation(Index) = value
        End Set
    End Property
    Public Property EventFirstObject(ByVal Index As Integer) As Integer
        Get
            Return mvarEventFirstObject(Index)
        End Get
        Set(value As Integer)
            mvarEventFirstObject(Index) = value
        End Set
    End Property

    Public Property EventFirstObjectIndex(ByVal Index As Integer) As Integer
        Get
            Return mvarEventFirstObjectIndex(Index)
        End Get
        Set(ByVal value As Integer)
            mvarEventFirstObjectIndex(Index) = value
        End Set
    End Property

    Public Property EventOperator(ByVal Index As Integer) As Integer
        Get
            Return mvarEventOperator(Index)
        End Get
        Set(value As Integer)
            mvarEventOperator(Index) = value
        End Set
    End Property

    Public Property EventParameter(ByVal Index As Integer) As Integer
        Get
            Return mvarEventParameter(Index)
        End Get
        Set(value As Integer)
            mvarEventParameter(Index) = value
        End Set
    End Property
    Public Property EventSecondLocation(ByVal Index As Integer) As Integer
        Get
            Return mvarEventSecondLocation(Index)
        End Get
        Set(value As Integer)
            mvarEventSecondLocation(Index) = value
        End Set
    End Property
    Public Property EventSecondObject(ByVal Index As Integer) As Integer
        Get
            Return mvarEventSecondObject(Index)
        End Get
        Set(value As Integer)
            mvarEventSecondObject(Index) = value
        End Set
    End Property
    Public Property EventSecondObjectIndex(ByVal Index As Integer) As Integer
        Get
            Return mvarEventSecondObjectIndex(Index)
        End Get
        Set(value As Integer)
            mvarEventSecondObjectIndex(Index) = value
        End Set
    End Property
    Public Property EventValue(ByVal Index As Integer) As Single
        Get
            Return mvarEventValue(Index)
        End Get
        Set(value As Single)
            mvarEventValue(Index) = value
        End Set
    End Property
    Public Property EventValueUnits(ByVal Index As Integer) As String
        Get
            Return mvarEventValueUnits(Index)
        End Get
        Set(value As String)
            mvarEventValueUnits(Index) = value
        End Set
    End Property
    ''' <summary>
    ''' Exposes the integer flag as a Boolean: any non-zero value reads as True, and writing True
    ''' stores -1.
    ''' </summary>
    Public Property RepeatTransient(ByVal Index As Integer) As Boolean
        Get
            Return mvarRepeatTransient(Index)
        End Get
        Set(value As Boolean)
            mvarRepeatTransient(Index) = value
        End Set
    End Property
    Public Sub TransientUpdate()
    End Sub
    ''' <summary>
    ''' Applies one parameter change by ID and returns a ChangeObjErrorEnum. ChangeCode goes to
    ''' ChangeIntegerValue or ChangeSingleValue, which work out the new value from the current one
    ''' and may set the error code themselves. IDs other than special condition, sizing level,
    ''' pressure and temperature return chngerrInvalidParamID.
    ''' </summary>
    Public Function ChangeJctSpecificParams(ByRef PrameterID As ComponentData.ChangeParamsEnum, ByRef ChangeCode As ComponentData.ChangeCodeEnum, _
                                            ByRef NewSingleParam As Single, ByRef NewIntParam As Integer, _
                                            ByRef NewStringParam As String, _
                                            Optional ByVal SetInfo As FileIO_Mod.APISetInfo = Nothing, _
                                            Optional ByVal NewUnitsParam As String = Nothing) _
                                            As ComponentData.ChangeObjErrorEnum
        If EXE_Mode Then On Error Resume Next
        Dim TempS As Single
        Dim TempI As Integer


        ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrNone

        Select Case PrameterID

            ' For the special-condition ID the value is validated here: 0 or 1 pass, and any other
            ' value is reported invalid.
            Case ComponentData.ChangeParamsEnum.prmPipeSpecialCond

                TempI = NewIntParam

                If TempI = 0 Or TempI = 1 Then
                    ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrNone
                Else
                    ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrParamValueInvalid
                End If

            Case ComponentData.ChangeParamsEnum.prmPipeOptLevel

                ' While the flag is -1, every request is refused.
                If Not OptimizeFlag = -1 Then

                    TempI = OptimizeFlag

                    ChangeIntegerValue(ChangeCode, NewIntParam, TempI, ChangeJctSpecificParams)

                    If ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrNone Then

                        ' Only 0, 2 and 3 can be set through this path, so 5 cannot be chosen
                        ' here.
                        Select Case TempI
                            Case 0, 2, 3
                                OptimizeFlag = TempI
                            Case Else
                                ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrParamValueInvalid
                        End Select

                    End If

                Else
                    ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrParamValueInvalid
                End If


            Case ComponentData.ChangeParamsEnum.prmJctPresKnownPressureSet

                TempS = Pressure

                ' Nothing or None keeps the existing units, falling back to SolverUnits(6) when
                ' none are set. Any other string replaces PressureUnits before the value is
                ' applied, and it stays even if the value is then refused.
                If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then

                    If Not UnitsExist(PressureUnits) Then PressureUnits = SolverUnits(6)

                Else
                    PressureUnits = NewUnitsParam
                End If
                ChangeSingleValue(ChangeCode, NewSingleParam, TempS, ChangeJctSpecificParams)
                If ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrNone Then
                    ' Positive values pass directly. A zero or negative value passes only if
                    ' converting it to psia, with -1 as the ambient argument, gives a number above
                    ' zero.
                    If TempS > 0 Then
                        Pressure = TempS
                    Else
                        Dim AbsP As Single = ConvertPressure(TempS, PressureUnits, "psia", -1)
                        If AbsP > 0 Then
                            Pressure = TempS
                        Else
                            ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    End If
                End If


            Case ComponentData.ChangeParamsEnum.prmJctPresKnownTemp
                ' Units are assigned before the heat-transfer check, so they change even when the
                ' result is chngerrParamConflict.
                If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                    If Not UnitsExist(TemperatureUnits) Then TemperatureUnits = SolverUnits(7)
                Else
                    TemperatureUnits = NewUnitsParam
                End If

                If IsHeatTransferModeled() Then
                    TempS = Temperature
                    ChangeSingleValue(ChangeCode, NewSingleParam, TempS, ChangeJctSpecificParams)
                    If ChangeJctSpecificParams = ComponentData.ChangeObjErrorEnum.chngerrNone Then
                        ' Same rule as for pressure, with the absolute check done in deg. R.
                        If TempS > 0 Then
                            Temperature = TempS
                        Else
                            Dim AbsT As Single = ConvertTemperature(TempS, TemperatureUnits, "deg. R")
                            If AbsT > 0 Then
                                Temperature = TempS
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

    End Function
    ''' <summary>
    ''' Returns a copy of InString with comma-separated field 14 emptied by NullFieldInString.
    ''' </summary>
    Public Function RemoveNonCustomData(ByRef InString As String) As String
        If EXE_Mode Then On Error Resume Next
        RemoveNonCustomData = InString
        RemoveNonCustomData = NullFieldInString(RemoveNonCustomData, 14, sepTypeEnum.SepTypeComma)
    End Function

    ''' <summary>
    ''' Reads the property-definition list one entry per call. -2 empties the list with room for 10
    ''' entries. Any other negative value counts entries whose status equals ReturnStatus (2 matches
    ''' any) and returns the count in PrevLineNumber. A value of 0 or more returns the next match
    ''' after that index in DefinedString, as a bare label or with Defined/Undefined, and sets
    ''' PrevLineNumber to its index. A result of 0 with an empty string ends the walk.
    ''' </summary>
    Public Sub GetPropertyDefinedString _
           (ByRef PrevLineNumber As Integer, _
           ByRef ReturnStatus As Integer, _
           ByRef DefinitionOnly As Boolean, _
           ByRef DefinedString As String)

        If EXE_Mode Then On Error Resume Next

        If PrevLineNumber = -2 Then
            mvarNumPropDefs = 0
            ReDim mvarPropDefString(10)
            ReDim mvarPropDefStatus(10)
            Exit Sub
        End If

        Dim StartLine As Integer
        Dim ArrayIndex As Integer
        Dim MatchCount As Integer

        'decode PrevLineNumber argument into packet linenumber from last call
        If PrevLineNumber < 0 Then
            StartLine = 1
        Else
            StartLine = PrevLineNumber + 1
        End If

        If StartLine > mvarNumPropDefs Then
            PrevLineNumber = 0
            DefinedString = ""
            Exit Sub
        End If

        ' Example with statuses 1, 0, 1 and ReturnStatus 0: a call with -1 returns 1. A call with
        ' 0 returns entry 2 and sets PrevLineNumber to 2. A call with 2 misses entry 3, the last
        ' one, and returns 0.
        MatchCount = 0
        For ArrayIndex = StartLine To mvarNumPropDefs
            ' Outside counting mode, a miss on the last entry also ends the walk with
            ' PrevLineNumber 0 and an empty string.
            If mvarPropDefStatus(ArrayIndex) = ReturnStatus Or ReturnStatus = 2 Then
                If PrevLineNumber < 0 Then
                    MatchCount = MatchCount + 1
                Else
                    If DefinitionOnly Then
                        DefinedString = mvarPropDefString(ArrayIndex)
                    Else
                        If mvarPropDefStatus(ArrayIndex) = 0 Then
                            DefinedString = mvarPropDefString(ArrayIndex) & " = Undefined"
                        Else
                            DefinedString = mvarPropDefString(ArrayIndex) & " = Defined"
                        End If
                    End If
                    PrevLineNumber = ArrayIndex
                    Exit For
                End If

            Else
                If ArrayIndex = mvarNumPropDefs And PrevLineNumber >= 0 Then
                    PrevLineNumber = 0
                    DefinedString = ""
                End If
            End If
        Next

        If PrevLineNumber < 0 Then
            PrevLineNumber = MatchCount
            DefinedString = ""
        End If

    End Sub

    ''' <summary>
    ''' With ClearTempOnly the snapshot is discarded. Otherwise the selection is cleared and rebuilt
    ''' from the snapshot in its saved order through SetJctTypeMDParam, which skips duplicates. This
    ''' needs an earlier call to MakeTempJctTypeMDSettings.
    ''' </summary>
    Public Sub ResetJctTypeMDToTempSettings(Optional ByRef ClearTempOnly As Boolean = False)

        If EXE_Mode Then On Error Resume Next

        If ClearTempOnly Then
            mvarMDStore = Nothing
        Else
            ClearAllJctTypeMDParams()
            Dim ArrayI As Integer
            With mvarMDStore
                For ArrayI = 1 To .NumElements
                    SetJctTypeMDParam(.Element(ArrayI), True)
                Next ArrayI
            End With
        End If
    End Sub

    ''' <summary>
    ''' Copies the current selection into a new DynamicArray, replacing any earlier snapshot.
    ''' </summary>
    Public Sub MakeTempJctTypeMDSettings()
        If EXE_Mode Then On Error Resume Next
        mvarMDStore = Nothing
        mvarMDStore = New DynamicArray()

        Dim ArrayI As Integer
        For ArrayI = 1 To mvarNumMDParameters
            mvarMDStore.AddElement(mvarMDParameters(ArrayI), -1)
        Next ArrayI

    End Sub

    ''' <summary>
    ''' Copies the selected parameter list from the shared AllJctTypeObj pressure data into this
    ''' object's own arrays.
    ''' </summary>
    Public Sub TransferMDSettings()
        If EXE_Mode Then On Error Resume Next

        'Copy Liquid Medium model data to arrays so more efficient to use
        Dim ArrayI As Integer

        With AllJctTypeObj.JPresKnown
            mvarNumMDParameters = .NumMDParams
            ReDim mvarMDParameters(mvarNumMDParameters)
            For ArrayI = 1 To mvarNumMDParameters
                mvarMDParameters(ArrayI) = .MDParam(ArrayI)
            Next
        End With
    End Sub

    ''' <summary>
    ''' Appends one parameter's cells, each starting with a tab, to the model-data text for one
    ''' junction. The cell count must match the columns LoadJctTypeMDHeader adds for the same code.
    ''' That is three for pressure; two each for temperature, CdA, amplitude and the fill/drain
    ''' values; mvarMaxNumPipes for K factors; and mvarMaxNumPipes plus a units cell for elevation
    ''' deltas.
    ''' </summary>
    Public Sub FillJctTypeMDGrid _
           (ByRef ParentObj As JunctionCommon, _
           ByRef ParamNum As Integer, _
           ByRef ClipSB As System.Text.StringBuilder)

        If EXE_Mode Then On Error Resume Next

        Dim IstartNum As String
        Dim ctrlIndex As Integer

        Select Case ParamNum

            Case jctpresknownlistItems.jctpresknownFluid

                If Not EmptyString(FluidName) Then
                    ClipSB.Append(vbTab & FluidName.Trim)
                Else
                    ClipSB.Append(vbTab)
                End If

            Case jctpresknownlistItems.jctpresknownPressure

                If UnitsExist(PressureUnits) Then
                    ClipSB.Append(vbTab & ToSTR(Pressure))
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(6, PressureUnits).Trim)
                    If Stagnation = 0 Then
                        ClipSB.Append(vbTab & "Stagnation")
                    Else
                        ClipSB.Append(vbTab & "Static")
                    End If
                Else
                    ' Three empty cells keep the row aligned with the three pressure columns when
                    ' the units are missing.
                    ClipSB.Append(vbTab & vbTab & vbTab)
                End If


            Case jctpresknownlistItems.jctpresknownTemperature

                If UnitsExist(TemperatureUnits) Then
                    ClipSB.Append(vbTab & ToSTR(Temperature))
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(7, TemperatureUnits).Trim)
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If

            Case jctpresknownlistItems.jctpresknownBalEnergy

                If BalanceEnergy = -1 Then
                    ClipSB.Append(vbTab & "Yes")
                Else
                    ClipSB.Append(vbTab & "No")
                End If

            Case jctpresknownlistItems.jctpresknownBalConcentration

                If BalanceConcentration = -1 Then
                    ClipSB.Append(vbTab & "Yes")
                Else
                    ClipSB.Append(vbTab & "No")
                End If

            Case jctpresknownlistItems.jctpresknownCdA

                If UnitsExist(RestrictedAreaUnits) Then
                    ClipSB.Append(vbTab & ToSTR(RestrictedArea))
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(1, RestrictedAreaUnits).Trim)
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If

            Case jctpresknownlistItems.jctpresknownKFactors

                'cell location is random
                For ctrlIndex = 1 To mvarMaxNumPipes
                    ' Pipes up to the parent's count get the absolute pipe number in parentheses
                    ' followed by the values; for example, pipe -4 gives the prefix (P4).
                    ' Positions beyond the parent's count get empty cells.
                    If ctrlIndex <= ParentObj.NumberOfPipes Then
                        IstartNum = "(P" & ToSTR(System.Math.Abs(ParentObj.PipeNumber(ctrlIndex))) & ")"
                        IstartNum = IstartNum & " " & ToSTR(mvarK_In(ctrlIndex))
                        IstartNum = IstartNum & ", " & ToSTR(mvarK_Out(ctrlIndex))
                        ClipSB.Append(vbTab & IstartNum)
                    Else
                        ClipSB.Append(vbTab)
                    End If
                Next ctrlIndex

            Case jctpresknownlistItems.jctpresknownElevDelta

                'cell location is random
                For ctrlIndex = 1 To mvarMaxNumPipes
                    If ctrlIndex <= ParentObj.NumberOfPipes Then
                        IstartNum = "(P" & ToSTR(System.Math.Abs(ParentObj.PipeNumber(ctrlIndex))) & ")"
                        IstartNum = IstartNum & " " & ToSTR(mvarElevationDelta(ctrlIndex))
                        ClipSB.Append(vbTab & IstartNum)
                    Else
                        ClipSB.Append(vbTab)
                    End If
                Next ctrlIndex

                If UnitsExist((ElevationDeltaUnits)) Then
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(0, ElevationDeltaUnits).Trim)
                Else
                    ClipSB.Append(vbTab)
                End If

            Case jctpresknownlistItems.jctpresknownFirstTransientData

                If ComponentData.ShowTransientFeatures Then
                    If mvarTransientData(0).YDataVaries(1) Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                End If

            Case jctpresknownlistItems.jctpresknownSecondTransientData

                If ComponentData.ShowTransientFeatures Then
                    If mvarTransientData(1).YDataVaries(1) Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                End If

            Case jctpresknownlistItems.jctpresknownPctValues

                If ComponentData.ShowTransientFeatures Then
                    ' Yes here means absolute values (PctDependentValues 0), which matches the
                    ' Absolute Transient Data header.
                    If PctDependentValues = 0 Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                End If

            Case jctpresknownlistItems.jctpresknownTransientSpecialCondition

                If ComponentData.ShowTransientFeatures Then
                    Select Case TransientSpecialCondition
                        Case 0
                            ClipSB.Append(vbTab & "None")
                        Case 1
                            ClipSB.Append(vbTab & "Ignore Transient")
                        Case 2
                            ClipSB.Append(vbTab & "Infinite Pipe")
                        Case -1
                            ClipSB.Append(vbTab & "N/A")
                    End Select
                End If

            Case jctpresknownlistItems.jctpresknownRepeatTransient

                If ComponentData.ShowTransientFeatures Then
                    If mvarRepeatTransient(0) Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                End If

            Case jctpresknownlistItems.jctpresknownAbsoluteTime

                If ComponentData.ShowTransientFeatures Then
                    If AbsoluteTime = 0 Then
                        ClipSB.Append(vbTab & "Start Time")
                    Else
                        ClipSB.Append(vbTab & "Event")
                    End If
                End If

            Case jctpresknownlistItems.jctpresknownFirstEvent

                If ComponentData.ShowTransientFeatures Then
                    If mvarEventParameter(0) >= 0 Then
                        ClipSB.Append(vbTab & "Exists")
                    Else
                        ClipSB.Append(vbTab & "Does Not Exist")
                    End If
                End If

            Case jctpresknownlistItems.jctpresknownSecondEvent

                If ComponentData.ShowTransientFeatures Then
                    If mvarEventParameter(1) >= 0 Then
                        ClipSB.Append(vbTab & "Exists")
                    Else
                        ClipSB.Append(vbTab & "Does Not Exist")
                    End If
                End If

            Case jctpresknownlistItems.jctpresknownPeriodic

                If Periodic Then
                    ClipSB.Append(vbTab & "Yes")
                Else
                    ClipSB.Append(vbTab & "No")
                End If


            Case jctpresknownlistItems.jctpresknownChoppedSine

                If ChoppedSine Then
                    ClipSB.Append(vbTab & "Yes")
                Else
                    ClipSB.Append(vbTab & "No")
                End If


            Case jctpresknownlistItems.jctpresknownFrequency

                If Frequency > 0 Then
                    ClipSB.Append(vbTab & ToSTR(Frequency))
                Else
                    ClipSB.Append(vbTab)
                End If


            Case jctpresknownlistItems.jctpresknownAmplitude

                ' The amplitude shows only for a periodic junction whose amplitude units are set.
                If UnitsExist((AmplitudeUnits)) And Periodic Then
                    ClipSB.Append(vbTab & ToSTR(Amplitude))
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(11, AmplitudeUnits).Trim)
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If

            Case jctpresknownlistItems.jctpresknownlistOptFlag   'SIZE

                If mvarOptimizeFlag = 5 Then
                    ClipSB.Append(vbTab & "Sized")
                ElseIf mvarOptimizeFlag = 3 Then
                    ClipSB.Append(vbTab & "Cost in Sizing")
                ElseIf mvarOptimizeFlag = 2 Then
                    ClipSB.Append(vbTab & "Cost Report Only")
                Else
                    ClipSB.Append(vbTab & "None")
                End If

            Case jctpresknownlistItems.jctpresknownlistCostDBDesc
                ClipSB.Append(vbTab & JctCostDBDesc)

            Case jctpresknownlistItems.jctpresknownlistFillDrainVentable

                If FillingDrainingVentable Then
                    ClipSB.Append(vbTab & "Yes")
                Else
                    ClipSB.Append(vbTab & "No")
                End If

            Case jctpresknownlistItems.jctpresknownlistFillDrainCdA
                ' Unless the junction is ventable, the fill/drain area and temperature show N/A in
                ' both of their cells.
                If FillingDrainingVentable Then
                    If UnitsExist(FillingDrainingCdAreaUnits) Then
                        ClipSB.Append(vbTab & ToSTR(FillingDrainingCdArea))
                        ClipSB.Append(vbTab & GetCustomDisplayUnit(1, FillingDrainingCdAreaUnits))
                    Else
                        ClipSB.Append(vbTab & vbTab)
                    End If
                Else
                    ClipSB.Append(vbTab & "N/A")
                    ClipSB.Append(vbTab & "N/A")
                End If

            Case jctpresknownlistItems.jctpresknownlistFillDrainTemperature
                If FillingDrainingVentable Then
                    If UnitsExist(FillingDrainingExternalTemperatureUnits) Then
                        ClipSB.Append(vbTab & ToSTR(FillingDrainingExternalTemperature))
                        ClipSB.Append(vbTab & GetCustomDisplayUnit(7, FillingDrainingExternalTemperatureUnits))
                    Else
                        ClipSB.Append(vbTab & vbTab)
                    End If
                Else
                    ClipSB.Append(vbTab & "N/A")
                    ClipSB.Append(vbTab & "N/A")
                End If


        End Select
    End Sub
    ''' <summary>
    ''' Returns the display value of one model-data parameter as an Object. A transient table with
    ''' data comes back as a Tuple of text and its RawDataSet; other handled codes give a string.
    ''' Nothing is returned for a transient item while transient features are hidden, or for a code
    ''' not handled here.
    ''' </summary>
    Public Function GetMDParameterValue(ParentJct As JunctionCommon, ModelDataID As Integer) As Object

        Dim AMDPipeString As String
        Dim ArrayI As Integer

        Select Case ModelDataID
            Case jctpresknownlistItems.jctpresknownFluid
                If Not EmptyString(FluidName) Then
                    Return FluidName.Trim
                Else
                    Return "N/A"
                End If
            Case jctpresknownlistItems.jctpresknownPressure
                If UnitsExist(PressureUnits) Then
                    Dim TempString As String = ToSTR(Pressure) &
                                " " & GetCustomDisplayUnit(6, PressureUnits).Trim

                    If Stagnation = 0 Then
                        Return TempString & " (Stagnation)"
                    Else
                        Return TempString & " (Static)"
                    End If
                Else
                    Return "Undefined"
                End If
            Case jctpresknownlistItems.jctpresknownTemperature
                If UnitsExist(TemperatureUnits) Then
                    Return ToSTR(Temperature) &
                           " " & GetCustomDisplayUnit(7, TemperatureUnits).Trim
                Else
                    Return "N/A"
                End If
            Case jctpresknownlistItems.jctpresknownBalEnergy
                If BalanceEnergy = -1 Then
                    Return "Yes"
                Else
                    Return "No"
                End If
            Case jctpresknownlistItems.jctpresknownBalConcentration
                If BalanceConcentration = -1 Then
                    Return "Yes"
                Else
                    Return "No"
                End If
            Case jctpresknownlistItems.jctpresknownCdA
                If UnitsExist(RestrictedAreaUnits) Then
                    Return (ToSTR(RestrictedArea) &
                            " " & GetCustomDisplayUnit(1, RestrictedAreaUnits).Trim)
                Else
                    Return "N/A"
                End If
            ' Pipes beyond the parent's count are skipped, and Undefined is returned when no pipe
            ' text was produced.
            Case jctpresknownlistItems.jctpresknownKFactors
                'The convention used is that AMDpipeString can never exceed 19 characters
                '  plus vbnullchar to match MDParamString.
                AMDPipeString = ""
                For ArrayI = 1 To mvarMaxNumPipes
                    If ArrayI <= ParentJct.NumberOfPipes Then
                        AMDPipeString = "(P" & ToSTR(System.Math.Abs(ParentJct.PipeNumber(ArrayI))) & ")"
                        AMDPipeString = AMDPipeString & " " & ToSTR(mvarK_In(ArrayI))
                        AMDPipeString = AMDPipeString & ", " & ToSTR(mvarK_Out(ArrayI))
                    End If
                Next
                If AMDPipeString = "" Then
                    AMDPipeString = "Undefined"
                End If

                Return AMDPipeString

            Case jctpresknownlistItems.jctpresknownElevDelta
                'The convention used is that AMDpipeString can never exceed 19 characters
                '  plus vbnullchar to match MDParamString.
                AMDPipeString = ""
                For ArrayI = 1 To mvarMaxNumPipes
                    If ArrayI <= ParentJct.NumberOfPipes Then
                        AMDPipeString = "(P" & ToSTR(System.Math.Abs(ParentJct.PipeNumber(ArrayI))) & ")"
                        AMDPipeString = AMDPipeString & " " & ToSTR(mvarElevationDelta(ArrayI))
                    End If
                Next
                If UnitsExist((ElevationDeltaUnits)) Then
                    AMDPipeString = AMDPipeString & " " & ElevationDeltaUnits.Trim
                End If
                If AMDPipeString = "" Then AMDPipeString = "Undefined"

                Return AMDPipeString

            Case jctpresknownlistItems.jctpresknownFirstTransientData
                If ComponentData.ShowTransientFeatures Then
                    If mvarTransientData(0).YDataVaries(1) Then
                        ' Column headers and curve type are set on the stored table itself before
                        ' it is returned. The caller therefore gets a three-column table labeled
                        ' for stagnation, static or percent pressure.
                        mvarTransientData(0).HeaderColumnNames.Clear()
                        mvarTransientData(0).HeaderColumnNames.Add("Data" & ControlChars.CrLf & "Point")
                        mvarTransientData(0).HeaderColumnNames.Add("Time")
                        If PctDependentValues = 0 Then
                            mvarTransientData(0).HeaderColumnNames.Add(If(Stagnation = 0, "Stag. Press.", "Static Press."))
                        Else
                            mvarTransientData(0).HeaderColumnNames.Add("% Pressure of " & ControlChars.CrLf & "Steady State")
                        End If
                        mvarTransientData(0).CurveType = GlobalDeclarations.curvefittypeEnums.curvefittypeXYInterpolation
                        Return Tuple.Create("Yes - Table", mvarTransientData(0))
                    Else
                        Return "No"
                    End If
                Else
                    Exit Function
                End If

            Case jctpresknownlistItems.jctpresknownSecondTransientData
                If ComponentData.ShowTransientFeatures Then
                    If mvarTransientData(1).YDataVaries(1) Then
                        mvarTransientData(1).HeaderColumnNames.Clear()
                        mvarTransientData(1).HeaderColumnNames.Add("Data" & ControlChars.CrLf & "Point")
                        mvarTransientData(1).HeaderColumnNames.Add("Time")
                        If PctDependentValues = 0 Then
                            mvarTransientData(1).HeaderColumnNames.Add(If(Stagnation = 0, "Stag. Press.", "Static Press."))
                        Else
                            mvarTransientData(1).HeaderColumnNames.Add("% Pressure of " & ControlChars.CrLf & "Steady State")
                        End If
                        mvarTransientData(1).CurveType = GlobalDeclarations.curvefittypeEnums.curvefittypeXYInterpolation
                        Return Tuple.Create("Yes - Table", Me.mvarTransientData(1))
                    Else
                        Return "No"
                    End If
                Else
                    Exit Function
                End If
            Case jctpresknownlistItems.jctpresknownPctValues
                If ComponentData.ShowTransientFeatures Then
                    If PctDependentValues = 0 Then
                        Return "Yes"
                    Else
                        Return "No"
                    End If
                Else
                    Exit Function
                End If

            Case jctpresknownlistItems.jctpresknownTransientSpecialCondition
                If ComponentData.ShowTransientFeatures Then
                    Select Case TransientSpecialCondition
                        Case 0
                            Return "None"
                        Case 1
                            Return "Ignore Transient"
                        Case 2
                            Return "Infinite Pipe"
                        Case -1
                            Return "N/A"
                    End Select
                End If

            Case jctpresknownlistItems.jctpresknownRepeatTransient
                If ComponentData.ShowTransientFeatures Then
                    If mvarRepeatTransient(0) Then
                        Return "Yes"
                    Else
                        Return "No"
                    End If
                Else
                    Exit Function
                End If

            Case jctpresknownlistItems.jctpresknownAbsoluteTime
                If ComponentData.ShowTransientFeatures Then
                    If AbsoluteTime = 0 Then
                        Return "Start Time"
                    Else
                        Return "Event"
                    End If
                Else
                    Exit Function
                End If

            Case jctpresknownlistItems.jctpresknownFirstEvent
                If ComponentData.ShowTransientFeatures Then
                    If mvarEventParameter(0) >= 0 Then
                        Return "Exists"
                    Else
                        Return "Does Not Exist"
                    End If
                Else
                    Exit Function
                End If

            Case jctpresknownlistItems.jctpresknownSecondEvent
                If ComponentData.ShowTransientFeatures Then
                    If mvarEventParameter(1) >= 0 Then
                        Return "Exists"
                    Else
                        Return "Does Not Exist"
                    End If
                Else
                    Exit Function
                End If

            Case jctpresknownlistItems.jctpresknownPeriodic
                If Periodic Then
                    Return "Yes"
                Else
                    Return "No"
                End If

            Case jctpresknownlistItems.jctpresknownChoppedSine
                If ChoppedSine Then
                    Return "Yes"
                Else
                    Return "No"
                End If

            Case jctpresknownlistItems.jctpresknownFrequency
                If Frequency > 0.0 Then
                    Return ToSTR(Frequency)
                Else
                    Return "N/A"
                End If

            Case jctpresknownlistItems.jctpresknownAmplitude
                If UnitsExist((AmplitudeUnits)) And Periodic Then
                    Return ToSTR(Amplitude) &
                           " " & GetCustomDisplayUnit(11, AmplitudeUnits).Trim
                Else
                    Return "N/A"
                End If

            Case jctpresknownlistItems.jctpresknownlistFillDrainVentable
                If FillingDrainingVentable Then
                    Return "Yes"
                Else
                    Return "No"
                End If

            Case jctpresknownlistItems.jctpresknownlistFillDrainCdA
                If FillingDrainingVentable Then
                    If UnitsExist(FillingDrainingCdAreaUnits) Then
                        Return ToSTR(FillingDrainingCdArea) &
                           " " & GetCustomDisplayUnit(1, FillingDrainingCdAreaUnits)
                    Else
                        Return "Undefined"
                    End If
                Else
                    Return "N/A"
                End If

            Case jctpresknownlistItems.jctpresknownlistFillDrainTemperature
                If FillingDrainingVentable Then
                    If UnitsExist(FillingDrainingExternalTemperatureUnits) Then
                        Return ToSTR(FillingDrainingExternalTemperature) &
                           " " & GetCustomDisplayUnit(7, FillingDrainingExternalTemperatureUnits)
                    Else
                        Return "Undefined"
                    End If
                Else
                    Return "N/A"
                End If

            Case jctpresknownlistItems.jctpresknownlistOptFlag   'SIZE

                If mvarOptimizeFlag = 5 Then
                    Return "Sized"
                ElseIf mvarOptimizeFlag = 3 Then
                    Return "Cost in Sizing"
                ElseIf mvarOptimizeFlag = 2 Then
                    Return "Cost Report Only"
                Else
                    Return "None"
                End If

        End Select
    End Function

    ''' <summary>
    ''' Adds the header columns for one model-data parameter. GridCol moves forward once per column
    ''' and is passed back to the caller, so parameters can be chained. Each header is written into
    ''' the grid's current cell after Col is moved there.
    ''' </summary>
    Public Sub LoadJctTypeMDHeader _
           (ByRef LocalGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, _
           ByRef GridCol As Integer, _
           ByRef ParamNum As Integer)
        If EXE_Mode Then On Error Resume Next
        Dim KK As Integer

        With LocalGrid
            Select Case ParamNum
                Case jctpresknownlistItems.jctpresknownFluid
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Fluid"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case jctpresknownlistItems.jctpresknownPressure
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Pressure"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Pressure" & vbNewLine & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Pressure" & vbNewLine & "Type"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.CenterBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case jctpresknownlistItems.jctpresknownTemperature
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Temperature"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Temperature" & vbNewLine & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case jctpresknownlistItems.jctpresknownBalEnergy
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Balance" & vbNewLine & "Energy"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.CenterBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case jctpresknownlistItems.jctpresknownBalConcentration
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Balance" & vbNewLine & "Concentration"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.CenterBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case jctpresknownlistItems.jctpresknownKFactors

                    ' One column for each possible pipe up to mvarMaxNumPipes, whatever the
                    ' junction's current pipe count, so rows for different junctions line up.
                    For KK = 1 To mvarMaxNumPipes
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "(Pipe #" & ToSTR(KK) & ")" & vbNewLine & "K In, K Out"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    Next

                Case jctpresknownlistItems.jctpresknownElevDelta

                    For KK = 1 To mvarMaxNumPipes
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "(Pipe #" & ToSTR(KK) & ")" & vbNewLine & "Elev. Delta"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    Next
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Elev. Delta" & vbNewLine & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case jctpresknownlistItems.jctpresknownCdA
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "CdA"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "CdA" & vbNewLine & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case jctpresknownlistItems.jctpresknownBaseArea
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Base" & vbNewLine & "Area"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Base Area" & vbNewLine & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case jctpresknownlistItems.jctpresknownFirstTransientData
                    If ComponentData.ShowTransientFeatures Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "First Transient" & vbNewLine & "Data Exists"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    End If

                Case jctpresknownlistItems.jctpresknownSecondTransientData
                    If ComponentData.ShowTransientFeatures Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "Second Transient" & vbNewLine & "Data Exists"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    End If

                Case jctpresknownlistItems.jctpresknownFirstEvent
                    If ComponentData.ShowTransientFeatures Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "First" & vbNewLine & "Event"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    End If

                Case jctpresknownlistItems.jctpresknownSecondEvent
                    If ComponentData.ShowTransientFeatures Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "Second" & vbNewLine & "Event"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    End If

                Case jctpresknownlistItems.jctpresknownPctValues
                    If ComponentData.ShowTransientFeatures Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "Absolute" & vbNewLine & "Transient Data"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    End If

                Case jctpresknownlistItems.jctpresknownTransientSpecialCondition
                    If ComponentData.ShowTransientFeatures Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "Transient" & vbNewLine & "Special Condition"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    End If

                Case jctpresknownlistItems.jctpresknownRepeatTransient
                    If ComponentData.ShowTransientFeatures Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "Repeat" & vbNewLine & "Transient"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    End If

                Case jctpresknownlistItems.jctpresknownAbsoluteTime
                    If ComponentData.ShowTransientFeatures Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "Transient" & vbNewLine & "Start"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    End If
                    'both the new periodic Pressure and chopped sine wave transients are added to the gui at Version 11.3
                Case jctpresknownlistItems.jctpresknownPeriodic
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Periodic" & vbNewLine & "Pressure"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                Case jctpresknownlistItems.jctpresknownChoppedSine
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Chopped" & vbNewLine & "Sine"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case jctpresknownlistItems.jctpresknownFrequency
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Frequency" & vbNewLine & "1/s"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case jctpresknownlistItems.jctpresknownAmplitude
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Periodic" & vbNewLine & "Amplitude"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Periodic" & vbNewLine & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case jctpresknownlistItems.jctpresknownlistOptFlag
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Sizing" & vbNewLine & "Level"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.CenterBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case jctpresknownlistItems.jctpresknownlistCostDBDesc
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Jct. Cost" & vbNewLine & "Library"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)


                Case jctpresknownlistItems.jctpresknownlistFillDrainVentable
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Fill/Drain" & vbNewLine & "Gas Vent Enabled"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)


                Case jctpresknownlistItems.jctpresknownlistFillDrainCdA
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Fill/Drain" & vbNewLine & "Gas CdA"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Fill/Drain" & vbNewLine & "Gas CdA Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case jctpresknownlistItems.jctpresknownlistFillDrainTemperature
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Fill/Drain" & vbNewLine & "External Gas Temperature"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Fill/Drain External" & vbNewLine & "Gas Temperature Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

            End Select
        End With
    End Sub

    ''' <summary>
    ''' Empties the selection while leaving the array with one usable slot.
    ''' </summary>
    Public Sub ClearAllJctTypeMDParams()
        If EXE_Mode Then On Error Resume Next

        mvarNumMDParameters = 0
        ReDim mvarMDParameters(1)

    End Sub

    ''' <summary>
    ''' Adds Param to the end of the selection when Selected and absent, or removes it and closes
    ''' the gap when not Selected and present. Other cases leave the list unchanged. Example: the
    ''' list 102, 106, 110 with 106 deselected becomes 102, 110.
    ''' </summary>
    Public Sub SetJctTypeMDParam(ByRef Param As Integer, ByRef Selected As Boolean)

        If EXE_Mode Then On Error Resume Next

        Dim ArrayIndex As Integer
        Dim ArrayI As Integer

        ArrayIndex = MDParamIndex(Param)

        If Selected And ArrayIndex = 0 Then

            mvarNumMDParameters = mvarNumMDParameters + 1
            ReDim Preserve mvarMDParameters(mvarNumMDParameters)

            mvarMDParameters(mvarNumMDParameters) = Param

        ElseIf (Not Selected) And ArrayIndex > 0 Then
            For ArrayI = ArrayIndex + 1 To mvarNumMDParameters
                mvarMDParameters(ArrayI - 1) = mvarMDParameters(ArrayI)
            Next
            mvarNumMDParameters = mvarNumMDParameters - 1
            ReDim Preserve mvarMDParameters(mvarNumMDParameters)
        End If

    End Sub

    ''' <summary>
    ''' Returns the 1-based position of Param in the selection, or 0 when it is absent.
    ''' </summary>
    Public Function MDParamIndex(ByRef Param As Integer) As Integer
        If EXE_Mode Then On Error Resume Next
        Dim ArrayI As Integer
        MDParamIndex = 0

        For ArrayI = 1 To mvarNumMDParameters
            If mvarMDParameters(ArrayI) = Param Then
                MDParamIndex = ArrayI
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Fills the caller's dictionary with code-to-label pairs for the parameters that can be
    ''' chosen. Transient and sizing entries are included only when those features are active.
    ''' Dictionary.Add throws if a key is already present.
    ''' </summary>
    Friend Sub GetJctTypeMDParamDictionary(ByRef LocalDictionary As Dictionary(Of Integer, String))
        If EXE_Mode Then On Error Resume Next

        With LocalDictionary
            .Add(jctpresknownlistItems.jctpresknownFluid, "Fluid Name")
            .Add(jctpresknownlistItems.jctpresknownPressure, "Pressure")
            .Add(jctpresknownlistItems.jctpresknownTemperature, "Temperature")
            .Add(jctpresknownlistItems.jctpresknownBalEnergy, "Balance Energy")
            .Add(jctpresknownlistItems.jctpresknownBalConcentration, "Balance Concentration")
            .Add(jctpresknownlistItems.jctpresknownKFactors, "Loss Factors")
            .Add(jctpresknownlistItems.jctpresknownElevDelta, "Pipe Elevation Deltas")
            .Add(jctpresknownlistItems.jctpresknownCdA, "CdA")

            If ComponentData.ShowTransientFeatures Then
                .Add(jctpresknownlistItems.jctpresknownFirstTransientData, "First Transient Data Exists")
                .Add(jctpresknownlistItems.jctpresknownSecondTransientData, "Second Transient Data Exists")
                .Add(jctpresknownlistItems.jctpresknownPctValues, "Absolute Transient Data")
                .Add(jctpresknownlistItems.jctpresknownTransientSpecialCondition, "Transient Special Condition")
                .Add(jctpresknownlistItems.jctpresknownRepeatTransient, "Repeat Transient")
                .Add(jctpresknownlistItems.jctpresknownAbsoluteTime, "Transient Start")
                .Add(jctpresknownlistItems.jctpresknownFirstEvent, "First Event")
                .Add(jctpresknownlistItems.jctpresknownSecondEvent, "Second Event")
            End If

            If IsAutomatedSizingUsedAny() Then
                .Add(jctpresknownlistItems.jctpresknownlistOptFlag, "Sizing Level")
                .Add(jctpresknownlistItems.jctpresknownlistCostDBDesc, "Cost Library")
            End If
        End With
    End Sub


    Friend Function JctTypeMDParamIsSelected(ByVal iMDParam As Integer) As Boolean
        JctTypeMDParamIsSelected = MDParamIndex(iMDParam) > 0
    End Function
    ''' <summary>
    ''' Checks each list item whose Value is a selected parameter code and unchecks the rest.
    ''' </summary>
    Friend Sub SelectJctTypeMDParamsInListBox(ByVal LocalList As RENVEVIACheckedListBox)
        With LocalList
            For ListIndex As Integer = 0 To .RENVEVIAList.Count - 1
                .SetItemChecked(ListIndex, JctTypeMDParamIsSelected(LocalList.RENVEVIAList(ListIndex).Value))
            Next
        End With
    End Sub
    Public Function GetCustomHeader() As String
        Return "[Pressure List]"
    End Function
    Public Sub ShiftPipeValues(ByRef FromIndex As Integer, ByRef ToIndex As Integer, _
                               Optional ByRef OtherJctIndex As Integer = -1)

        'Purpose:  To move the pipe data at Fromindex to ToIndex, shifting other
        '           data down or up accordingly.  FromArray and ToArray are listed
        '           in the order local pipe number or jfinfo() array

        If EXE_Mode Then On Error Resume Next
        Dim tempk_in, tempk_out, elevdelta As Single
        Dim ii As Integer

        ' With OtherJctIndex 0 or more, one slot is copied from that junction's pressure data,
        ' with no shifting.
        If OtherJctIndex >= 0 Then
            With JctObj(OtherJctIndex).JPresKnown
                'Move data from OtherJct, if desired
                mvarK_In(ToIndex) = .K_In(FromIndex)
                mvarK_Out(ToIndex) = .K_Out(FromIndex)
                mvarElevationDelta(ToIndex) = .ElevationDelta(FromIndex)
            End With
        ElseIf FromIndex > 0 And ToIndex > 0 Then
            tempk_in = mvarK_In(FromIndex)
            tempk_out = mvarK_Out(FromIndex)
            elevdelta = mvarElevationDelta(FromIndex)
            If FromIndex < ToIndex Then
                For ii = FromIndex To ToIndex - 1
                    mvarK_In(ii) = mvarK_In(ii + 1)
                    mvarK_Out(ii) = mvarK_Out(ii + 1)
                    mvarElevationDelta(ii) = mvarElevationDelta(ii + 1)
                Next ii
            Else
                For ii = FromIndex To ToIndex + 1 Step -1
                    mvarK_In(ii) = mvarK_In(ii - 1)
                    mvarK_Out(ii) = mvarK_Out(ii - 1)
                    mvarElevationDelta(ii) = mvarElevationDelta(ii - 1)
                Next ii
            End If
            mvarK_In(ToIndex) = tempk_in
            mvarK_Out(ToIndex) = tempk_out
            mvarElevationDelta(ToIndex) = elevdelta
        ElseIf ToIndex > 0 Then
            mvarK_In(ToIndex) = 0
            mvarK_Out(ToIndex) = 0
            mvarElevationDelta(ToIndex) = 0
        End If
    End Sub

    Public Sub ParseJctTypeData( _
           ByRef DataString As String, _
           ByRef IPos As Integer, _
           ByRef SepType As Integer, _
           ByRef CustomJctDataOnly As Boolean, _
           ByRef DataStringVersion As Integer, _
           ByRef ErrFlag As Integer, _
           Optional ByRef OrigFileAppNum As [appNumbers] = appNumbers.appNumberCurrent, _
           Optional ByRef ConvertFromVer As Single = 0.0)

        'Purpose: To read the header part of the data string along with the pipe data
        '         Additionally, any special requirements for data conversion from previous
        '         versions is taken car of here

        If EXE_Mode Then On Error Resume Next

        Dim tempstring As String
        Dim ii, kin As Integer
        Dim elevdelta As Single

        ' Fields are read in the order BuildJctTypeData writes them, with IPos moving past each
        ' one. A new field needs the same position in both methods, plus a DataStringVersion test
        ' here for strings written before it existed.
        If Not CustomJctDataOnly Then
            For kin = 1 To NumJctTypePipes
                GetSingleData(DataString, IPos, SepType, mvarK_In(kin), ErrFlag)
                GetSingleData(DataString, IPos, SepType, mvarK_Out(kin), ErrFlag)
                ' For an appNumberArrow file converted from version 2.0, no per-pipe elevation
                ' delta is read, so each delta keeps its previous value.
                If OrigFileAppNum = appNumbers.appNumberArrow And ConvertFromVer = 2.0 Then
                    'Ignore
                Else
                    GetSingleData(DataString, IPos, SepType, mvarElevationDelta(kin), ErrFlag)
                End If

            Next kin
        End If

        GetIntegerData(DataString, IPos, SepType, Stagnation, ErrFlag)
        If Stagnation < 0 Then Stagnation = 1   'if model saved with stagnation = -1(i.e. ignore) then set back to static at Load

        GetSingleData(DataString, IPos, SepType, Pressure, ErrFlag)
        GetStringData(DataString, IPos, SepType, PressureUnits, ErrFlag, True)
        GetSingleData(DataString, IPos, SepType, Temperature, ErrFlag)
        GetStringData(DataString, IPos, SepType, TemperatureUnits, ErrFlag, True)

        GetIntegerData(DataString, IPos, SepType, BalanceEnergy, ErrFlag)
        GetIntegerData(DataString, IPos, SepType, BalanceConcentration, ErrFlag)

        ' elevdelta is reused as scratch space; here it carries the restricted area.
        GetSingleData(DataString, IPos, SepType, elevdelta, ErrFlag) 'New for version 10
        RestrictedArea = elevdelta

        GetStringData(DataString, IPos, SepType, tempstring, ErrFlag, True)
        ' The area is set before the units, and the units setter then recomputes
        ' RestrictedAreaSqFt from both.
        RestrictedAreaUnits = tempstring


        GetStringData(DataString, IPos, SepType, tempstring, ErrFlag, True)
        FluidName = AddFluidComma(tempstring, True)


        'read in Version 6.2 and XTS 5.0 parameters - baseareatype, basearea, base unit, and elevationdelta units
        '   - if not version 6.2 or later, use the default values already set.

        GetIntegerData(DataString, IPos, SepType, BaseAreaType_Renamed, ErrFlag)
        GetSingleData(DataString, IPos, SepType, BaseAreaValue, ErrFlag)
        GetStringData(DataString, IPos, SepType, BaseAreaUnits, ErrFlag, True)
        GetStringData(DataString, IPos, SepType, ElevationDeltaUnits, ErrFlag, True)

        'This section was either added in version 10.0 with the new optimization feature
        '   or it was added as part of the separation of the liquid medium from the pressure
        '   known junction

        If Not CustomJctDataOnly Then

            'SIZE
            GetIntegerData(DataString, IPos, SepType, mvarOptimizeFlag, ErrFlag)

            GetStringData(DataString, IPos, SepType, tempstring, ErrFlag, True)
            JctCostDBDesc = AddFluidComma(tempstring, True)

        End If

        If Not CustomJctDataOnly Then

            GetIntegerData(DataString, IPos, SepType, PctDependentValues, ErrFlag)
            Dim JctNum As Integer

            JctNum = TransientSpecialCondition  'Temp number to read in since property is read-only from outside class
            GetIntegerData(DataString, IPos, SepType, JctNum, ErrFlag)
            TransientSpecialCondition = JctNum

            GetIntegerData(DataString, IPos, SepType, mvarRepeatTransient(0), ErrFlag)
            GetIntegerData(DataString, IPos, SepType, mvarRepeatTransient(1), ErrFlag)

            JctNum = AbsoluteTime   'Temp number to read in since property is read-only from outside class
            GetIntegerData(DataString, IPos, SepType, JctNum, ErrFlag)
            AbsoluteTime = JctNum

            For ii = 0 To 1

                GetIntegerData(DataString, IPos, SepType, mvarEventParameter(ii), ErrFlag)
                GetIntegerData(DataString, IPos, SepType, mvarEventOperator(ii), ErrFlag)
                GetSingleData(DataString, IPos, SepType, mvarEventValue(ii), ErrFlag)
                GetStringData(DataString, IPos, SepType, mvarEventValueUnits(ii), ErrFlag, True)
                GetIntegerData(DataString, IPos, SepType, mvarEventFirstLocation(ii), ErrFlag)
                GetIntegerData(DataString, IPos, SepType, mvarEventFirstObject(ii), ErrFlag)
                GetIntegerData(DataString, IPos, SepType, mvarEventSecondLocation(ii), ErrFlag)
                GetIntegerData(DataString, IPos, SepType, mvarEventSecondObject(ii), ErrFlag)

            Next ii

            ' Each slot is reset to one Y group before its table is parsed from the same string.
            ClearAllTransientData(0, False)
            mvarTransientData(0).ParseDataSetData(DataString, IPos, True)

            ClearAllTransientData(1, False)
            mvarTransientData(1).ParseDataSetData(DataString, IPos, True)

            ' For absolute data, the tables' pressure units are forced to PressureUnits. This
            ' keeps the unit comparisons in CopyJctTypeDataFromGrid and SteadyTransientConsistent
            ' consistent after a load.
            If PctDependentValues = 0 Then
                If mvarTransientData(0).NumDataPoints > 0 Then mvarTransientData(0).YUnits(1) = PressureUnits
                If mvarTransientData(1).NumDataPoints > 0 Then mvarTransientData(1).YUnits(1) = PressureUnits

            End If

        End If

        ' The periodic fields exist only from data version 3, while HeatType is read for any
        ' version. The fill/drain values need version 9 or later, which is the value JctTypeVerNum
        ' is set to.
        If DataStringVersion >= 3 Then

            'all transient input for Pressure or Heat flux is parsed here so that plain pipe pressure/Heatflux and junction pressure/Heatflux log can remain the same for older versions

            'Chopped wave and periodic wave are added at SW 11.3/RTS 9.3 so the only time that arrowXTS will try to read this data is in version 3.0 and higher
            GetIntegerData(DataString, IPos, SepType, Periodic, ErrFlag)
            GetIntegerData(DataString, IPos, SepType, ChoppedSine, ErrFlag)
            GetSingleData(DataString, IPos, SepType, Frequency, ErrFlag)
            GetSingleData(DataString, IPos, SepType, Amplitude, ErrFlag)
            GetStringData(DataString, IPos, SepType, AmplitudeUnits, ErrFlag, True)

        End If
        'Jct Temp data is appended at the end of the list to avoid causing problems
        GetIntegerData(DataString, IPos, SepType, HeatType, ErrFlag)

        If DataStringVersion >= 9 Then
            GetBooleanData(DataString, IPos, SepType, FillingDrainingVentable, ErrFlag)
            GetSingleData(DataString, IPos, SepType, FillingDrainingCdArea, ErrFlag)
            GetStringData(DataString, IPos, SepType, FillingDrainingCdAreaUnits, ErrFlag, True)
            GetSingleData(DataString, IPos, SepType, FillingDrainingExternalTemperature, ErrFlag)
            GetStringData(DataString, IPos, SepType, FillingDrainingExternalTemperatureUnits, ErrFlag, True)
        End If

    End Sub

    ''' <summary>
    ''' Empties a table slot in place, leaving NumYGroups Y groups (1 by default) in units None and
    ''' the X units set to the preferred time units. TerminateObject instead drops the slot's
    ''' object, and the slot then holds Nothing until a new RawDataSet is assigned.
    ''' </summary>
    Public Sub ClearAllTransientData _
        (ByRef Index As Integer, _
        Optional ByRef TerminateObject As Boolean = False, _
        Optional ByVal NumYGroups As Integer = 1)
        If TerminateObject Then
            mvarTransientData(Index) = Nothing
        Else
            With mvarTransientData(Index)
                .ClearAllXYData()
                .ResetNumYGroups(NumYGroups)
                .XUnits = ComponentData.ParameterData.PreferredUnits(UnitTypes.tim)
                For i As Integer = 1 To NumYGroups
                    .YUnits(i) = "None"
                Next

            End With
        End If
    End Sub

    ''' <summary>
    ''' Appends one time-and-value pair to Y group 1 of the chosen table through AddXYData.
    ''' </summary>
    Public Sub AddTransientData _
        (ByRef Index As Integer, _
        ByRef Time As Single, _
        ByRef Trans As Single)
        If EXE_Mode Then On Error Resume Next
        Dim tempI As Integer
        With mvarTransientData(Index)
            tempI = .AddXYData(Time, Trans, 1, -2, False)
        End With
    End Sub
    ''' <summary>
    ''' Sets this type's defaults and sizes the per-pipe arrays. It must run before K factors,
    ''' elevation deltas or transient tables are used, because the constructor only sets the name,
    ''' pipe limit and version. JctName and MaxNumPipes are returned to the caller, and SpcCond is
    ''' always returned as -1.
    ''' </summary>
    Public Sub InitializeJctType _
           (ByRef JctName As String, _
           ByRef MaxNumPipes As Integer, _
           ByRef SpcCond As Integer)

        If EXE_Mode Then On Error Resume Next

        Dim ArrayI As Integer

        JctName = JctTypeName
        MaxNumPipes = mvarMaxNumPipes
        'This is at a hardcoded value; however, if we want to expand the liquid
        '   pressure known junction to handle additional special conditions then
        '   this needs to be expanded
        SpcCond = -1
        mvarMaxNumPipes = MaxNumPipes
        ' The arrays run from 0 to mvarMaxNumPipes and are used from index 1, giving one slot per
        ' possible pipe.
        ReDim mvarK_In(mvarMaxNumPipes)
        ReDim mvarK_Out(mvarMaxNumPipes)
        ReDim mvarElevationDelta(mvarMaxNumPipes)
        ReDim mvarPipeElevDeltaFt(mvarMaxNumPipes)

        Stagnation = 0
        Pressure = 0.0
        PressureUnits = "None"
        TemperatureUnits = "None"
        BalanceEnergy = 0
        BalanceConcentration = 0
        RestrictedArea = 0.0
        RestrictedAreaUnits = "None"
        FluidName = "None"
        BaseAreaType_Renamed = 0
        BaseAreaValue = 0.0
        BaseAreaUnits = "None"
        ElevationDeltaUnits = "None"

        ' Both tables get new objects with two Y groups. All event fields are set to -1 or None,
        ' so the displays read them as undefined.
        For ArrayI = 0 To 1
            mvarTransientData(ArrayI) = New RawDataSet()
            With mvarTransientData(ArrayI)
                .ResetNumYGroups(2)
                .XUnits = ComponentData.ParameterData.PreferredUnits(UnitTypes.tim)
                .YUnits(1) = "None"
                .YUnits(2) = "None"
            End With

            mvarEventParameter(ArrayI) = -1
            mvarEventOperator(ArrayI) = -1
            mvarEventValueUnits(ArrayI) = "None"

            mvarEventFirstLocation(ArrayI) = -1   ' Inlet=1, Outlet=0
            mvarEventFirstObject(ArrayI) = -1
            mvarEventSecondLocation(ArrayI) = -1   ' Inlet=1, Outlet=0
            mvarEventSecondObject(ArrayI) = -1
        Next ArrayI

        PctDependentValues = 0 'if 1 all transient values will be percent of steady, if 0 absolute values
        ' Assigned through the property, which also updates the parent junction when
        ' ParentJctIndex is above 0.
        TransientSpecialCondition = 0 'special transient condition (0=None, 1=Ignore, 2=No Reflections)
        mvarRepeatTransient(0) = 0
        mvarRepeatTransient(1) = 0
        AbsoluteTime = 0  'Transient initiated at start time

        'SIZE
        mvarOptimizeFlag = 0
        JctCostDBDesc = "NA"
        Periodic = 0
        ChoppedSine = 0
        ' -1 marks the frequency as unset.
        Frequency = -1
        AmplitudeUnits = "None"
        HeatType = 0


        'Set use properties
        JctHasPipeValues = True    'Does junction have pipe connectivity and loss data
        JctHasRestrictedArea = True     'Does junction allow input of restricted area
        JctHasConstraints = False  'Does junction use constraints
        JctHasEvents = True        'Does junction respond to events
        JctHasCostData = True  'Does junction have cost data to be optimized
        JctSupportsSpecialCondition = False    'Does junction allow setting of special condition
        JctSupportsTransientData = True    'Does junction have transient data points
        JctSupportsTransientDataInOutfile = False    'Should transient data points be saved in .out file
        JctSupportsReferencePressure = False   'Can this object access reference pressure at the time of the solve
        JctDirectionalType = False 'Is data stored according to local or absolute pipe direction


        NumTransientOutput = 0

        Me.NumTransientDataTypes = 0
        Me.FillingDrainingVentable = False
        Me.FillingDrainingCdArea = 0
        Me.FillingDrainingCdAreaUnits = "None"

        Me.FillingDrainingExternalTemperature = 0
        Me.FillingDrainingExternalTemperatureUnits = "None"

    End Sub

    Public Function BuildJctTypeData(Optional ByRef CustomJctDataOnly As Boolean = False) As String
        Dim oSB As System.Text.StringBuilder = New System.Text.StringBuilder

        'Purpose: To construct the part of the data string for this junction

        'The call to the modelcomponent routine handles the common model data
        'This path handles other data associated with a junction type that is specified
        '   separately from object data

        'This funciton should mirror the similarly named function in the junction object
        '  When changes are made here, they should be made in the junction object as well

        If EXE_Mode Then On Error Resume Next

        oSB.Append("")

        Dim II As Integer

        ' Each field is written with a leading comma, so the result starts with one.
        ' CustomJctDataOnly leaves out the per-pipe values, the sizing pair and the transient
        ' block, matching the same flag in ParseJctTypeData.
        If Not CustomJctDataOnly Then
            For II = 1 To NumJctTypePipes
                oSB.Append("," & CDecimalWrite(ToSTR(mvarK_In(II))))
                oSB.Append("," & CDecimalWrite(ToSTR(mvarK_Out(II))))
                oSB.Append("," & CDecimalWrite(ToSTR(mvarElevationDelta(II))))
            Next II
        End If

        ' From here the order is: Stagnation through ElevationDeltaUnits (14 fields), the sizing
        ' flag and cost description, the transient block, then the periodic fields, HeatType and
        ' the fill/drain fields. BuildJctTypeScenarioData counts the same positions.
        oSB.Append("," & CDecimalWrite(ToSTR(Stagnation)))
        oSB.Append("," & CDecimalWrite(ToSTR(Pressure)))
        oSB.Append("," & PressureUnits.Trim)
        oSB.Append("," & CDecimalWrite(ToSTR(Temperature)))
        oSB.Append("," & TemperatureUnits.Trim)
        oSB.Append("," & CDecimalWrite(ToSTR(BalanceEnergy)))
        oSB.Append("," & CDecimalWrite(ToSTR(BalanceConcentration)))
        oSB.Append("," & CDecimalWrite(ToSTR(RestrictedArea)))
        oSB.Append("," & RestrictedAreaUnits.Trim)   'String with no quotes
        ' RemoveFluidComma handles commas inside the name before it is written into this
        ' comma-separated string. The parse side passes the field through AddFluidComma.
        oSB.Append("," & RemoveFluidComma(FluidName, "", True))
        oSB.Append("," & CDecimalWrite(ToSTR(BaseAreaType_Renamed)))
        oSB.Append("," & CDecimalWrite(ToSTR(BaseAreaValue)))
        oSB.Append("," & BaseAreaUnits.Trim)
        oSB.Append("," & ElevationDeltaUnits.Trim)

        'This section was either added in version 10.0 with the new optimization feature
        '   or it was added as part of the separation of the liquid medium from the pressure
        '   known junction
        If Not CustomJctDataOnly Then
            '===========================================
            'SIZE
            oSB.Append("," & CDecimalWrite(ToSTR(mvarOptimizeFlag)))
            oSB.Append("," & RemoveFluidComma(JctCostDBDesc, "", True))
        End If

        If Not CustomJctDataOnly Then

            oSB.Append("," & CDecimalWrite(ToSTR(PctDependentValues)))
            oSB.Append("," & CDecimalWrite(ToSTR(TransientSpecialCondition)))
            oSB.Append("," & CDecimalWrite(ToSTR(mvarRepeatTransient(0))))
            oSB.Append("," & CDecimalWrite(ToSTR(mvarRepeatTransient(1))))
            oSB.Append("," & CDecimalWrite(ToSTR(AbsoluteTime)))
            For II = 0 To 1
                oSB.Append("," & CDecimalWrite(ToSTR(mvarEventParameter(II))))
                oSB.Append("," & CDecimalWrite(ToSTR(mvarEventOperator(II))))
                oSB.Append("," & CDecimalWrite(ToSTR(mvarEventValue(II))))
                oSB.Append("," & mvarEventValueUnits(II).Trim)
                oSB.Append("," & CDecimalWrite(ToSTR(mvarEventFirstLocation(II))))
                oSB.Append("," & CDecimalWrite(ToSTR(mvarEventFirstObject(II))))
                oSB.Append("," & CDecimalWrite(ToSTR(mvarEventSecondLocation(II))))
                oSB.Append("," & CDecimalWrite(ToSTR(mvarEventSecondObject(II))))
            Next II
            oSB.Append("," & mvarTransientData(0).BuildDataSetData(True))
            oSB.Append("," & mvarTransientData(1).BuildDataSetData(True))

        End If

        oSB.Append("," & CDecimalWrite(ToSTR(Periodic)))
        oSB.Append("," & CDecimalWrite(ToSTR(ChoppedSine)))
        oSB.Append("," & CDecimalWrite(ToSTR(Frequency)))
        oSB.Append("," & CDecimalWrite(ToSTR(Amplitude)))
        oSB.Append("," & AmplitudeUnits.Trim)
        oSB.Append("," & CDecimalWrite(ToSTR(HeatType)))

        ' The Boolean passes through ToSTR and CBool before CBooleanWrite writes it.
        oSB.Append("," & CBooleanWrite(CBool(ToSTR(FillingDrainingVentable))))
        oSB.Append("," & CDecimalWrite(ToSTR(FillingDrainingCdArea)))
        oSB.Append("," & FillingDrainingCdAreaUnits.Trim)

        oSB.Append("," & CDecimalWrite(ToSTR(FillingDrainingExternalTemperature)))
        oSB.Append("," & FillingDrainingExternalTemperatureUnits.Trim)

        Return oSB.ToString
    End Function
    Public Function FillJctTypePopUp _
           (ByVal TypeFlag As Integer, ByRef Parent As JunctionCommon) As Object

        'TypeFlag = 1 - popup
        'TypeFlag = 2 - status bar

        If EXE_Mode Then On Error Resume Next

        Dim UnknownText As String = "Unspecified"

        ' Lines go into MDPOut from index 1 upward, with room for 20, and NumJctTypePopUpLines
        ' reports how many were filled. TypeFlag 2 also lists unspecified items, while the popup
        ' lists mainly values that are set.
        Dim MaxLines As Integer = 20
        Dim LineIndex As Integer
        Dim MDPOut(MaxLines) As String
        Dim EventStringFirst As String
        Dim EventStringSecond As String

        LineIndex = 0

        If Not EmptyString(FluidName) Then
            LineIndex = LineIndex + 1
            MDPOut(LineIndex) = "Fluid= " & FluidName.Trim
        Else
            LineIndex = LineIndex + 1
            MDPOut(LineIndex) = "Fluid= " & UnknownText
        End If

        If UnitsExist((PressureUnits)) Then
            LineIndex = LineIndex + 1
            MDPOut(LineIndex) = "Pressure= " & ToSTR(Pressure) &
                                " " & GetCustomDisplayUnit(6, PressureUnits)
            If Stagnation = 0 Then
                MDPOut(LineIndex) = MDPOut(LineIndex) & " (stagnation)"
            Else
                MDPOut(LineIndex) = MDPOut(LineIndex) & " (static)"
            End If
        Else
            ' A missing pressure is mentioned only in the status bar.
            If TypeFlag = 2 Then
                LineIndex = LineIndex + 1
                MDPOut(LineIndex) = "Pressure= " & UnknownText
            End If
        End If

        If UnitsExist((TemperatureUnits)) Then
            LineIndex = LineIndex + 1
            MDPOut(LineIndex) = "Temperature= " & ToSTR(Temperature) &
                                " " & GetCustomDisplayUnit(7, TemperatureUnits)
        Else
            If TypeFlag = 2 And IsHeatTransferModeled() Then
                LineIndex = LineIndex + 1
                MDPOut(LineIndex) = "Temperature= " & UnknownText
            End If
        End If

        If IsHeatTransferModeled() Or TypeFlag = 2 Then
            LineIndex = LineIndex + 1
            If BalanceEnergy = -1 Then
                MDPOut(LineIndex) = "Energy Balance= ON"
            Else
                MDPOut(LineIndex) = "Energy Balance= OFF"
            End If
        End If

        If TypeFlag = 2 Then
            LineIndex = LineIndex + 1
            If BalanceConcentration = -1 Then
                MDPOut(LineIndex) = "Concentration Balance= ON"
            Else
                MDPOut(LineIndex) = "Concentration Balance= OFF"
            End If
        End If


        If TypeFlag = 2 Then
            LineIndex = LineIndex + 1
            MDPOut(LineIndex) = "K Factor Data"
        End If


        If TypeFlag = 2 Then
            LineIndex = LineIndex + 1
            MDPOut(LineIndex) = "Pipe Elevation Deltas"
        End If


        If UnitsExist((RestrictedAreaUnits)) Then
            LineIndex = LineIndex + 1
            MDPOut(LineIndex) = "CdA= " & ToSTR(RestrictedArea) &
                                " " & GetCustomDisplayUnit(1, RestrictedAreaUnits)
        Else
            If TypeFlag = 2 Then
                LineIndex = LineIndex + 1
                MDPOut(LineIndex) = "CdA= " & UnknownText
            End If
        End If

        ' Both event descriptions are built first and are used only if the event block below is
        ' shown.
        GenerateTransientEventStrings(mvarEventParameter, mvarEventOperator, mvarEventValue, Me.mvarEventValueUnits, Me.mvarEventFirstLocation, Me.mvarEventFirstObject, Me.mvarEventSecondLocation, Me.mvarEventSecondObject, EventStringFirst, EventStringSecond)

        ' The event block appears in the status bar, or in the popup when an event starts the
        ' transient and at least one event is defined. A second event line is added in dual modes
        ' or for the status bar.
        If TypeFlag = 2 Or (AbsoluteTime >= 1 And (mvarEventParameter(0) >= 0 Or mvarEventParameter(1) >= 0)) Then
            LineIndex = LineIndex + 1
            If mvarEventParameter(0) < 0 Then
                If TypeFlag = 2 Then MDPOut(LineIndex) = "First Event = Unspecified"
            Else
                MDPOut(LineIndex) = "First Event = " & EventStringFirst
            End If
            If AbsoluteTime >= 2 Or TypeFlag = 2 Then
                LineIndex = LineIndex + 1
                If mvarEventParameter(1) < 0 Then
                    If TypeFlag = 2 Then MDPOut(LineIndex) = "Second Event = Unspecified"
                Else
                    MDPOut(LineIndex) = "Second Event = " & EventStringSecond
                End If

            End If
        End If

        ' The transient block appears when either table's pressure column varies, or for the
        ' status bar. Otherwise only the no-reflections condition is still listed.
        If mvarTransientData(0).YDataVaries(1) Or mvarTransientData(1).YDataVaries(1) Or TypeFlag = 2 Then
            LineIndex = LineIndex + 1
            Select Case AbsoluteTime
                Case TransientEventMod.TRANS_INIT_TIME
                    MDPOut(LineIndex) = "Transient Initiation: Start Time"
                Case TransientEventMod.TRANS_INIT_SINGLE_EVENT
                    MDPOut(LineIndex) = "Transient Initiation: Single Event"
                Case TransientEventMod.TRANS_INIT_CYCLIC_DUAL
                    MDPOut(LineIndex) = "Transient Initiation: Cyclic Dual Events"
                Case TransientEventMod.TRANS_INIT_SEQUENTIAL_DUAL
                    MDPOut(LineIndex) = "Transient Initiation: Sequential Dual Events"
            End Select
            LineIndex = LineIndex + 1
            MDPOut(LineIndex) = "First Transient Data"
            If mvarTransientData(0).YDataVaries(1) Then
                MDPOut(LineIndex) = MDPOut(LineIndex) & " = Exists"
            Else
                MDPOut(LineIndex) = MDPOut(LineIndex) & " = Unspecified"
            End If
            If AbsoluteTime >= 2 Or TypeFlag = 2 Then
                LineIndex = LineIndex + 1
                MDPOut(LineIndex) = "Second Transient Data"
                If mvarTransientData(1).YDataVaries(1) Then
                    MDPOut(LineIndex) = MDPOut(LineIndex) & " = Exists"
                Else
                    MDPOut(LineIndex) = MDPOut(LineIndex) & " = Unspecified"
                End If
            End If
            If TypeFlag = 2 Then
                LineIndex = LineIndex + 1
                MDPOut(LineIndex) = "Repeat Transient= "
                If (mvarRepeatTransient(0) Or mvarRepeatTransient(1)) Then
                    MDPOut(LineIndex) = MDPOut(LineIndex) & "Yes"
                Else
                    MDPOut(LineIndex) = MDPOut(LineIndex) & "No"
                End If

            End If
            Select Case TransientSpecialCondition
                Case 0
                    If TypeFlag = 2 Then
                        LineIndex = LineIndex + 1
                        MDPOut(LineIndex) = "Transient Special Condition: None"
                    End If
                Case 1
                    LineIndex = LineIndex + 1
                    MDPOut(LineIndex) = "Transient Special Condition: Ignore Data"
                Case 2
                    LineIndex = LineIndex + 1
                    MDPOut(LineIndex) = "Transient Special Condition: No Reflections"
            End Select
        Else
            Select Case TransientSpecialCondition
                Case 2
                    LineIndex = LineIndex + 1
                    MDPOut(LineIndex) = "Transient Special Condition: No Reflections"
            End Select
        End If


        'SIZE
        If IsAutomatedSizingUsedAny() Then
            ' Same sizing and cost wording as the editing grid, except that 5 is shown as Sized.
            Select Case mvarOptimizeFlag
                Case 2, 3
                    LineIndex = LineIndex + 1
                    If mvarOptimizeFlag = 3 Then
                        MDPOut(LineIndex) = "Sizing Level= Cost Used in Sizing"
                    Else
                        MDPOut(LineIndex) = "Sizing Level= Cost Report Only"
                    End If
                Case 5
                    LineIndex = LineIndex + 1
                    MDPOut(LineIndex) = "Sizing Level= Sized"
                Case Else
                    LineIndex = LineIndex + 1
                    MDPOut(LineIndex) = "Sizing Level= None"
            End Select

        ElseIf ShowFullCostInfo() Then
            Select Case mvarOptimizeFlag
                Case 2
                    LineIndex = LineIndex + 1
                    MDPOut(LineIndex) = "Cost Report= Included"
                Case Else
                    LineIndex = LineIndex + 1
                    MDPOut(LineIndex) = "Cost Report= Not Included"
            End Select
        End If

        NumJctTypePopUpLines = LineIndex

        ' Returned as an Object; callers read entries 1 to NumJctTypePopUpLines.
        Return MDPOut

    End Function
    ''' <summary>
    ''' Copies only the sizing flag from the other object.
    ''' </summary>
    Public Sub CopyOptimizationData(ByRef OtherPressureKnown As AssignedPressure)
        If EXE_Mode Then On Error Resume Next
        With OtherPressureKnown
            'SIZE
            mvarOptimizeFlag = .OptimizeFlag
        End With

    End Sub
    Public Sub CopyJctTypeFrom(ByRef OtherJct As JunctionCommon)

        'Purpose: To assign all jctpresknown values from the supplied object

        If EXE_Mode Then On Error Resume Next

        Dim ArrayI As Integer

        ' Returns without any change when the other junction is not a pressure-known type.
        If OtherJct.JctType <> JunctionTypeEnum.PRESSURE_KNOWN Then Exit Sub

        With OtherJct.JPresKnown
            Stagnation = .Stagnation
            Pressure = .Pressure
            PressureUnits = .PressureUnits
            Temperature = .Temperature
            TemperatureUnits = .TemperatureUnits
            BalanceEnergy = .BalanceEnergy
            BalanceConcentration = .BalanceConcentration
            RestrictedArea = .RestrictedArea
            RestrictedAreaUnits = .RestrictedAreaUnits
            FluidName = .FluidName
            BaseAreaType_Renamed = .BaseAreaType_Renamed
            BaseAreaValue = .BaseAreaValue
            BaseAreaUnits = .BaseAreaUnits

            ' Per-pipe values are copied for the other junction's pipe count, written straight
            ' into the arrays.
            For ArrayI = 1 To OtherJct.NumberOfPipes
                mvarK_In(ArrayI) = .K_In(ArrayI)
                mvarK_Out(ArrayI) = .K_Out(ArrayI)
                mvarElevationDelta(ArrayI) = .ElevationDelta(ArrayI)
            Next

            ElevationDeltaUnits = .ElevationDeltaUnits

            CopyOptimizationData(OtherJct.JPresKnown)
            PctDependentValues = .PctDependentValues
            TransientSpecialCondition = .TransientSpecialCondition
            RepeatTransient(0) = .RepeatTransient(0)
            RepeatTransient(1) = .RepeatTransient(1)
            AbsoluteTime = .AbsoluteTime

            For ArrayI = 0 To 1
                mvarEventParameter(ArrayI) = .EventParameter(ArrayI)
                mvarEventOperator(ArrayI) = .EventOperator(ArrayI)
                mvarEventValue(ArrayI) = .EventValue(ArrayI)
                mvarEventValueUnits(ArrayI) = .EventValueUnits(ArrayI)
                mvarEventFirstLocation(ArrayI) = .EventFirstLocation(ArrayI)
                mvarEventFirstObject(ArrayI) = .EventFirstObject(ArrayI)
                mvarEventSecondLocation(ArrayI) = .EventSecondLocation(ArrayI)
                mvarEventSecondObject(ArrayI) = .EventSecondObject(ArrayI)

                ' Each slot is cleared before the other junction's table is copied into it.
                ClearAllTransientData(ArrayI)

                mvarTransientData(ArrayI).CopyMeFrom(.TransientData(ArrayI))

            Next ArrayI

            Periodic = .Periodic
            ChoppedSine = .ChoppedSine
            Frequency = .Frequency
            Amplitude = .Amplitude
            AmplitudeUnits = .AmplitudeUnits

            HeatType = .HeatType

        End With

    End Sub
    ''' <summary>
    ''' Checks the pipe count and records a Pipe Connections entry in the property list. Valid means
    ''' one to mvarMaxNumPipes pipes, and a static pressure (Stagnation 1) allows only one pipe. The
    ''' local named JctConnectionError is True when the connections are valid. NumJctTypePipes is
    ''' reset to the parent's count, which changes the range the per-pipe properties accept.
    ''' </summary>
    Public Function JctConnectionsOK(ByRef Parent As JunctionCommon) As Boolean
        Dim JctConnectionError As Boolean = True

        If Parent.NumberOfPipes < 1 Or Parent.NumberOfPipes > mvarMaxNumPipes Then JctConnectionError = False

        If Stagnation = 1 And Parent.NumberOfPipes > 1 Then JctConnectionError = False

        If Not NumJctTypePipes = Parent.NumberOfPipes Then NumJctTypePipes = Parent.NumberOfPipes

        mvarNumPropDefs = mvarNumPropDefs + 1

        mvarPropDefString(mvarNumPropDefs) = "Pipe Connections"

        If JctConnectionError Then
            mvarPropDefStatus(mvarNumPropDefs) = 1
        Else
            mvarPropDefStatus(mvarNumPropDefs) = 0
        End If

        Return JctConnectionError
    End Function

    ''' <summary>
    ''' Appends entries to the property list for fluid, pressure, temperature (when heat transfer is
    ''' modeled) and the event settings. Returns False if any recorded entry is undefined.
    ''' AllowExtendedResults is not read.
    ''' </summary>
    Public Function JctPropertiesOK(ByRef Parent As JunctionCommon, ByRef AllowExtendedResults As Boolean) As Boolean
        Dim JctPropertiesError As Boolean = True

        mvarNumPropDefs = mvarNumPropDefs + 1

        mvarPropDefString(mvarNumPropDefs) = "Fluid"
        ' A fluid counts as defined only when it is named and SystemData.FluidExists finds it.
        If EmptyString(FluidName) Then
            JctPropertiesError = False
            mvarPropDefStatus(mvarNumPropDefs) = 0
        Else
            If ComponentData.SystemData.FluidExists(FluidName) Then
                mvarPropDefStatus(mvarNumPropDefs) = 1
            Else
                JctPropertiesError = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            End If
        End If

        mvarNumPropDefs = mvarNumPropDefs + 1

        mvarPropDefString(mvarNumPropDefs) = "Pressure"
        ' Pressure is tested against the literal None rather than through UnitsExist.
        If PressureUnits = "None" Then
            JctPropertiesError = False
            mvarPropDefStatus(mvarNumPropDefs) = 0
        Else
            mvarPropDefStatus(mvarNumPropDefs) = 1
        End If

        If IsHeatTransferModeled() Then
            mvarNumPropDefs = mvarNumPropDefs + 1

            mvarPropDefString(mvarNumPropDefs) = "Temperature"

            If Not UnitsExist(TemperatureUnits) Then
                JctPropertiesError = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If

        ' Event value units are required when an event starts the transient and EventParameterType
        ' of the first event is 2 or less. The label depends on whether the mode is single or
        ' dual.
        If AbsoluteTime >= TransientEventMod.TRANS_INIT_SINGLE_EVENT And Pipe_Mod.EventParameterType(EventParameter(0)) <= 2 Then

            If AbsoluteTime = TransientEventMod.TRANS_INIT_SINGLE_EVENT Then
                mvarNumPropDefs = mvarNumPropDefs + 1

                mvarPropDefString(mvarNumPropDefs) = "Event Value"
            Else
                mvarNumPropDefs = mvarNumPropDefs + 1

                mvarPropDefString(mvarNumPropDefs) = "First Event Value"
            End If

            If Not UnitsExist(EventValueUnits(0)) Then
                JctPropertiesError = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If

        If AbsoluteTime >= TransientEventMod.TRANS_INIT_CYCLIC_DUAL And Pipe_Mod.EventParameterType(EventParameter(1)) <= 2 Then
            mvarNumPropDefs = mvarNumPropDefs + 1

            mvarPropDefString(mvarNumPropDefs) = "Second Event Value"
            If Not UnitsExist(EventValueUnits(1)) Then
                JctPropertiesError = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If

        If AbsoluteTime >= TransientEventMod.TRANS_INIT_SINGLE_EVENT Then
            If AbsoluteTime = TransientEventMod.TRANS_INIT_SINGLE_EVENT Then
                mvarNumPropDefs = mvarNumPropDefs + 1

                mvarPropDefString(mvarNumPropDefs) = "Event Operator"
            Else
                mvarNumPropDefs = mvarNumPropDefs + 1

                mvarPropDefString(mvarNumPropDefs) = "First Event Operator"
            End If

            ' Operator 2 or a negative operator counts as undefined, except for the
            ' multi-condition parameter 31, whose operator is a list number instead.
            If (EventOperator(0) = 2 Or EventOperator(0) < 0) _
                    And Not EventParameter(0) = 31 Then
                JctPropertiesError = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If

        If AbsoluteTime >= TransientEventMod.TRANS_INIT_CYCLIC_DUAL Then
            mvarNumPropDefs = mvarNumPropDefs + 1

            mvarPropDefString(mvarNumPropDefs) = "Second Event Operator"
            If (EventOperator(1) = 2 Or EventOperator(1) < 0) _
                    And Not EventParameter(1) = 31 Then
                JctPropertiesError = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If

        If AbsoluteTime >= TransientEventMod.TRANS_INIT_SINGLE_EVENT And EventParameter(0) = 31 Then
            If AbsoluteTime = TransientEventMod.TRANS_INIT_SINGLE_EVENT Then
                mvarNumPropDefs = mvarNumPropDefs + 1

                mvarPropDefString(mvarNumPropDefs) = "Multi-Condition Operator"
            Else
                mvarNumPropDefs = mvarNumPropDefs + 1

                mvarPropDefString(mvarNumPropDefs) = "First Event Multi-Condition Operator"
            End If

            'check to see if all multi-conditions are defined
            If EventOperator(0) > 0 Then
                ' A multi-condition event is undefined if any of its simple events uses
                ' operatorEqualTo; the search stops at the first such event.
                If TransientEventMultiConditionList.ContainsKey("M" & Format$(EventOperator(0), "000")) Then
                    For Each mce As String In TransientEventMultiConditionList("M" & Format$(EventOperator(0), "000")).Events
                        If TransientEventSimpleList(mce).Data.EventOperator = operatorEnum.operatorEqualTo Then
                            JctPropertiesError = False
                            mvarPropDefStatus(mvarNumPropDefs) = 0
                            Exit For
                        Else
                            mvarPropDefStatus(mvarNumPropDefs) = 1
                        End If
                    Next
                End If
            End If

        End If

        If AbsoluteTime >= TransientEventMod.TRANS_INIT_CYCLIC_DUAL And EventParameter(1) = 31 Then
            mvarNumPropDefs = mvarNumPropDefs + 1

            mvarPropDefString(mvarNumPropDefs) = "Second Event Multi-Condition Operator"

            If EventOperator(1) > 0 Then
                If TransientEventMultiConditionList.ContainsKey("M" & Format$(EventOperator(1), "000")) Then
                    For Each mce As String In TransientEventMultiConditionList("M" & Format$(EventOperator(1), "000")).Events
                        If TransientEventSimpleList(mce).Data.EventOperator = operatorEnum.operatorEqualTo Then
                            JctPropertiesError = False
                            mvarPropDefStatus(mvarNumPropDefs) = 0
                            Exit For
                        Else
                            mvarPropDefStatus(mvarNumPropDefs) = 1
                        End If
                    Next
                End If
            End If

        End If

        Return JctPropertiesError
    End Function

    ''' <summary>
    ''' Walks the scenario string and the parent string together, field by field in BuildJctTypeData
    ''' order, passing each pair to CompareDataString to build the merged string. Slot numbers track
    ''' positions: 401 the per-pipe block, 2 to 15 the common fields, 16 and 17 sizing, 18 to 38
    ''' transient settings and events, and 39 and 40 the tables. Then come 41 to 45 periodic data,
    ''' one unnumbered field (HeatType in the build order), and 47 to 51 fill/drain.
    ''' </summary>
    Public Function BuildJctTypeScenarioData _
           (ByRef ActionType As Integer, _
           ByRef IPos As Integer, _
           ByRef ScenarioString As String, _
           ByRef NumScenarioPipes As Integer, _
           ByRef ParentPos As Integer, _
           ByRef ParentString As String, _
     ByRef NumParentPipes As Integer, _
        ByRef SepType As Integer, _
        ByRef JctTypeDataSource As datasourceEnum, _
    Optional ByRef ScenarioName As String = "", _
    Optional ByRef ScenarioAppNum As Integer = -1, _
    Optional ByRef ScenarioDataVer As Integer = 0, _
    Optional ByRef ParentAppNum As Integer = 0, _
    Optional ByRef ParentDataVer As Integer = 0) As String

        If EXE_Mode Then On Error Resume Next
        Dim TempDataString As String = ""

        ' Without a scenario app number, both data versions default to JctTypeVerNum.
        If ScenarioAppNum < 0 Then
            ScenarioDataVer = JctTypeVerNum
            ParentDataVer = JctTypeVerNum
        End If

        Dim compstring, tempstring As String
        Dim ScenarioErr, ParentErr, NumPipes As Integer
        Dim datasrc As datasourceEnum
        Dim DataSlot, jj As Integer

        'This part of the data string is at the junction type level and not the junction level
        '  thus a different TypeDataOrigin() array is used than for the junction data
        'Read and analyze junction type data
        '    The first call to compare is the new data selection identifier for scenario 
        '     actiontype and not compared to parent

        'expect a -1 or a pipe number (pipe number is number of pipes ever allowed by
        '    junction type
        If Not ActionType = 3 Then
            ' ActionType 3 skips the per-pipe block, positions 16 to 40 and both tables; the other
            ' action types process every position.
            DataSlot = 401
            ' A negative scenario pipe count whose absolute value equals the parent's count is
            ' taken as the parent's count.
            If NumScenarioPipes < 0 And System.Math.Abs(NumScenarioPipes) = NumParentPipes Then
                NumPipes = NumParentPipes
            Else
                NumPipes = NumScenarioPipes
            End If
            If ScenarioAppNum = 6 And ScenarioDataVer = 0 Then

                CompareVariableDataString _
                    (ActionType, 1, DataSlot, 2, TempDataString, NumPipes, _
                     IPos, ScenarioString, NumParentPipes, ParentPos, ParentString, SepType, JctTypeDataSource, ScenarioName, 0, False, -999)
            Else
                CompareVariableDataString _
                (ActionType, 1, DataSlot, 3, TempDataString, NumPipes, _
                IPos, ScenarioString, NumParentPipes, ParentPos, ParentString, SepType, JctTypeDataSource, ScenarioName, 0, False, -999)
            End If

        End If

        For jj = 2 To 15
            'advance string and compare only to advance pointer in modeldata file
            GetStringData(ScenarioString, IPos, SepType, compstring, ScenarioErr, True)
            GetStringData(ParentString, ParentPos, SepType, tempstring, ParentErr, True)
            CompareDataString _
                    (ActionType, TempDataString, compstring, tempstring, datasrc, JctTypeDataSource, ScenarioErr, ParentErr, 0)

            ' With ActionType 4, a field taken from the scenario is passed to SetDataOrigin along
            ' with the scenario name.
            If ActionType = 4 And datasrc = datasourceEnum.datasourceScenario Then SetDataOrigin _
                    (jj, ScenarioName)

        Next jj

        If Not ActionType = 3 Then
            For jj = 16 To 17
                'advance string and compare only to advance pointer in modeldata file
                GetStringData(ScenarioString, IPos, SepType, compstring, ScenarioErr, True)
                GetStringData(ParentString, ParentPos, SepType, tempstring, ParentErr, True)
                CompareDataString _
                        (ActionType, TempDataString, compstring, tempstring, datasrc, JctTypeDataSource, ScenarioErr, ParentErr, 0)

                If ActionType = 4 And datasrc = datasourceEnum.datasourceScenario Then SetDataOrigin _
                        (jj, ScenarioName)

            Next jj
        End If

        'Does stuff in junction type so don't process if type = ActionTypeMDParam
        If Not ActionType = 3 Then
            For jj = 18 To 38
                'advance string and compare only to advance pointer in modeldata file
                GetStringData(ScenarioString, IPos, SepType, compstring, ScenarioErr, True)
                GetStringData(ParentString, ParentPos, SepType, tempstring, ParentErr, True)
                CompareDataString _
                        (ActionType, TempDataString, compstring, tempstring, datasrc, JctTypeDataSource, ScenarioErr, ParentErr, 0)

                If ActionType = 4 And datasrc = datasourceEnum.datasourceScenario Then SetDataOrigin _
                        (jj, ScenarioName)

            Next jj
        End If

        If Not ActionType = 3 Then
            DataSlot = 39
            ' The scenario manager merges each transient table as one unit and advances both
            ' string positions past it.
            compstring = ComponentData.ScenarioMgr.BuildRawDataScenarioData _
                (ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, datasrc, JctTypeDataSource, ScenarioName)

            TempDataString = TempDataString & compstring
            If ActionType = 4 And datasrc = datasourceEnum.datasourceScenario Then SetDataOrigin _
                (DataSlot, ScenarioName)
        End If

        If Not ActionType = 3 Then
            DataSlot = 40
            compstring = ComponentData.ScenarioMgr.BuildRawDataScenarioData _
                (ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, datasrc, JctTypeDataSource, ScenarioName)

            TempDataString = TempDataString & compstring
            If ActionType = 4 And datasrc = datasourceEnum.datasourceScenario Then SetDataOrigin _
                (DataSlot, ScenarioName)
        End If
        For jj = 41 To 45

            'advance string and compare only to advance pointer in modeldata file
            GetStringData(ScenarioString, IPos, SepType, compstring, ScenarioErr, True)
            GetStringData(ParentString, ParentPos, SepType, tempstring, ParentErr, True)
            CompareDataString _
                    (ActionType, TempDataString, compstring, tempstring, datasrc, JctTypeDataSource, ScenarioErr, ParentErr, 0)

            If ActionType = 4 And datasrc = datasourceEnum.datasourceScenario Then SetDataOrigin _
                    (jj, ScenarioName)

        Next jj

        'SIZE
        GetStringData(ScenarioString, IPos, SepType, compstring, ScenarioErr, True)
        GetStringData(ParentString, ParentPos, SepType, tempstring, ParentErr, True)
        CompareDataString _
                (ActionType, TempDataString, compstring, tempstring, datasrc, JctTypeDataSource, ScenarioErr, ParentErr, 0)

        For jj = 47 To 51

            'advance string and compare only to advance pointer in modeldata file
            GetStringData(ScenarioString, IPos, SepType, compstring, ScenarioErr, True)
            GetStringData(ParentString, ParentPos, SepType, tempstring, ParentErr, True)
            CompareDataString _
                    (ActionType, TempDataString, compstring, tempstring, datasrc, JctTypeDataSource, ScenarioErr, ParentErr, 0)

            If ActionType = 4 And datasrc = datasourceEnum.datasourceScenario Then SetDataOrigin _
                    (jj, ScenarioName)

        Next jj

        Return TempDataString

    End Function

    Public Sub SetDataOrigin(ByRef SlotNumber As Integer, ByRef ScenarioName As String)
        If EXE_Mode Then On Error Resume Next

        Exit Sub

    End Sub
    ''' <summary>
    ''' Runs from New. It sets the type name from JunctionTypeText, a limit of 25 pipes, an empty
    ''' selection and data version 9. The arrays are not sized until InitializeJctType runs.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()

        JctTypeName = ComponentData.JunctionTypeText(4)
        mvarMaxNumPipes = 25 'This is at a hardcoded value; however, can be set by other objects

        mvarNumMDParameters = 0 'to handle the Add Function
        JctTypeVerNum = 9

    End Sub

    Public Sub New()
        Call Class_Initialize_Renamed()
    End Sub
    ''' <summary>
    ''' Builds the default selection by inserting this type's five parameters between the first
    ''' NumBefore and the next NumAfter entries of CommonArray, read from index 1. Example:
    ''' NumBefore 2 and NumAfter 1 give c1, c2, 102, 103, 104, 105, 106, c3. Here 102 to 106 are
    ''' pressure, temperature, the two balances and the K factors.
    ''' </summary>
    Public Sub SetMDDefaults(ByRef CommonArray() As Integer, ByRef NumBefore As Integer, ByRef NumAfter As Integer)

        If EXE_Mode Then On Error Resume Next

        Dim ArrayI As Integer
        Dim NumNewParams As Integer

        NumNewParams = 5

        mvarNumMDParameters = NumBefore + NumNewParams + NumAfter
        ReDim mvarMDParameters(mvarNumMDParameters)

        'Rearrange parameters in correct sequence
        For ArrayI = 1 To NumBefore
            mvarMDParameters(ArrayI) = CommonArray(ArrayI)
        Next
        mvarMDParameters(NumBefore + 1) = jctpresknownlistItems.jctpresknownPressure
        mvarMDParameters(NumBefore + 2) = jctpresknownlistItems.jctpresknownTemperature
        mvarMDParameters(NumBefore + 3) = jctpresknownlistItems.jctpresknownBalEnergy
        mvarMDParameters(NumBefore + 4) = jctpresknownlistItems.jctpresknownBalConcentration
        mvarMDParameters(NumBefore + 5) = jctpresknownlistItems.jctpresknownKFactors
        For ArrayI = 1 To NumAfter
            mvarMDParameters(NumBefore + NumNewParams + ArrayI) = CommonArray(NumBefore + ArrayI)
        Next

    End Sub

    ''' <summary>
    ''' Maps parameter codes from another numbering onto the current jctpresknownlistItems values.
    ''' Unlisted codes pass through unchanged, such as 102 for pressure. Examples: 103 becomes 106
    ''' (K factors), 111 becomes 121 (periodic) and 115 becomes 119 (first event).
    ''' </summary>
    Public Function ConvertI4MDParam(ByVal OldI4Param As Integer) As Integer
        Select Case OldI4Param
            Case 103
                Return 106
            Case 104
                Return 110
            Case 105
                Return 113
            Case 106
                Return 114
            Case 107
                Return 115
            Case 108
                Return 116
            Case 109
                Return 117
            Case 110
                Return 118
            Case 115
                Return 119
            Case 116
                Return 120
            Case 111
                Return 121
            Case 112
                Return 122
            Case 113
                Return 123
            Case 114
                Return 124

            Case Else
                Return OldI4Param
        End Select

    End Function

    Private Sub Class_Terminate_Renamed()
        mvarMDStore = Nothing
    End Sub

    ''' <summary>
    ''' Moves per-pipe values to follow pipes that were reordered on the parent junction.
    ''' OrigPipeTags lists pipe numbers in their old order, and each old slot's values go to the
    ''' slot where that pipe number now sits, read from a snapshot. Example: old tags 7, 9 with
    ''' current pipes 9, 7 swap the two slots. Nothing happens when the parent is unset or the pipe
    ''' count changed.
    ''' </summary>
    Public Sub ReorderPipeValues(ByRef OrigPipeTags() As Integer, NumOldPipes As Integer)

        If EXE_Mode Then On Error Resume Next

        If ParentJctIndex <= 0 Then Exit Sub
        If Not NumOldPipes = JctObj(ParentJctIndex).NumberOfPipes Then Exit Sub

        Dim k_in(NumOldPipes) As Single
        Dim k_out(NumOldPipes) As Single
        Dim ElevDelta(NumOldPipes) As Single
        Dim Index As Integer
        Dim PipeIndex As Integer

        For PipeIndex = 1 To NumOldPipes
            k_in(PipeIndex) = mvarK_In(PipeIndex)
            k_out(PipeIndex) = mvarK_Out(PipeIndex)
            ElevDelta(PipeIndex) = mvarElevationDelta(PipeIndex)
        Next

        For PipeIndex = 1 To NumOldPipes
            For Index = 1 To NumOldPipes
                If JctObj(ParentJctIndex).PipeNumber(Index) = OrigPipeTags(PipeIndex) Then Exit For
            Next Index
            ' A pipe that kept its slot needs no write. An Index past NumOldPipes means the search
            ' found no match, so that tag is skipped.
            If Not Index = PipeIndex And Index <= NumOldPipes Then
                mvarK_In(Index) = k_in(PipeIndex)
                mvarK_Out(Index) = k_out(PipeIndex)
                mvarElevationDelta(Index) = ElevDelta(PipeIndex)
            End If
        Next PipeIndex

    End Sub
    Public ReadOnly Property SpecialConditionOptions As Dictionary(Of SpecCondEnum, String)
        Get
            If mvarSpecialConditionOptions Is Nothing Then
                mvarSpecialConditionOptions = New Dictionary(Of SpecCondEnum, String)
            End If
            Return mvarSpecialConditionOptions
        End Get
    End Property

    ''' <summary>
    ''' For a junction with transient data, adds steady/transient inconsistencies to ErrorList and
    ''' records each complete line of ErrorList as an undefined property entry. Returns False when
    ''' inconsistencies were found. A fixed-flow system curve suppresses the check. An exception
    ''' ends the method with False.
    ''' </summary>
    Public Function CheckDataConsistency(ByRef Parent As JunctionCommon, ByRef ErrorList As String) As Boolean
        Dim bRetVal As Boolean
        Dim TxtString As String
        Dim bErrFlag As Boolean = True
        Try
            If Parent.TransientDataExists Then
                If Not SteadyTransientConsistent(Parent, TxtString, True) AndAlso Not Parent.SystemCurveIsFixedFlow Then
                    bErrFlag = False
                    ' Substring(2) drops the leading line break that SteadyTransientConsistent
                    ' places before the bullets.
                    TxtString = TxtString.Substring(2)
                    ErrorList = ErrorList & TxtString
                End If
            End If
            If ErrorList.Length > 0 Then
                Dim strCnt As String() = ErrorList.Split(New String() {vbCrLf}, StringSplitOptions.None)
                ' Splitting on line breaks leaves an empty last piece after the final break, so
                ' the loop stops one short, and Mid from position 3 drops the bullet and space.
                ' Example: two bulleted lines A and B split into three pieces and add the entries
                ' A and B.
                For ii As Integer = 0 To strCnt.Count - 2
                    mvarNumPropDefs += 1
                    ' The arrays are grown here to fit each new entry, unlike in the other
                    ' validation methods.
                    ReDim Preserve mvarPropDefString(mvarNumPropDefs)
                    ReDim Preserve mvarPropDefStatus(mvarNumPropDefs)
                    mvarPropDefString(mvarNumPropDefs) = Mid(strCnt(ii), 3)
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Next
            End If
            bRetVal = bErrFlag
        Catch ex As Exception
        End Try
        Return bRetVal
    End Function

End Class
