' Copies tank settings from another junction's tank, checks pipe connections and tank properties,
' reads or compares scenario data records, builds the MD parameter list, remaps old parameter
' numbers and reorders per-pipe values when the parent junction's pipe order changes.
' JctConnectionsOK and JctPropertiesOK share the counter mvarNumPropDefs with the arrays
' mvarPropDefString and mvarPropDefStatus. Each check raises the counter and then writes its label
' and a status of 1 or 0 at the new index. Neither method resets the counter, so entries from
' successive calls follow one another. BuildJctTypeScenarioData walks a scenario string and a
' parent string in lockstep through ByRef cursors, so the number and order of reads must match the
' record layout. The constructor gives the event arrays indices 0 and 1, which the copy and
' validation code rely on.
Option Strict Off
Option Explicit On

Imports System.Collections.Generic
Imports System.Linq
Imports DevExpress.XtraCharts

Imports EGIS.ShapeFileLib
Imports Arrow.GlobalDeclarations
Imports ParametricDataDotNetStandard

Partial Friend Class Tank

    ''' <summary>
    ''' Copies only the optimize flag from the other tank into the backing field; CopyJctTypeFrom
    ''' calls it after the per-pipe data.
    ''' </summary>
    Public Sub CopyOptimizationData(ByRef OtherTank As Tank)
        ' In EXE_Mode, On Error Resume Next skips a failing statement and carries on with the next
        ' one; outside that mode errors reach the caller.
        If EXE_Mode Then On Error Resume Next
        With OtherTank
            mvarOptimizeFlag = .OptimizeFlag
        End With

    End Sub
    ''' <summary>
    ''' Copies only when the other junction's type is TANK; for any other type this tank is left
    ''' unchanged. Scalar settings go through the properties, while per-pipe and event arrays are
    ''' written straight to the backing fields.
    ''' </summary>
    Public Sub CopyJctTypeFrom(ByRef OtherJct As JunctionCommon)
        'DESCRIPTION: This subroutine copies the data from another junction
        If EXE_Mode Then On Error Resume Next
        If OtherJct.JctType = JunctionTypeEnum.TANK Then
            Dim I As Integer
            ' All reads come from the other junction's JTank object, not from the junction itself.
            With OtherJct.JTank
                DepthUnits = .DepthUnits
                SurfacePressure = .SurfacePressure
                SurfacePressureUnits = .SurfacePressureUnits
                Density = .Density
                DensityUnits = .DensityUnits
                Temperature = .Temperature
                TemperatureUnits = .TemperatureUnits
                BalanceEnergy = .BalanceEnergy
                BalanceConcentration = .BalanceConcentration
                TankType = .TankType
                LiquidSurfaceType = .LiquidSurfaceType
                LiquidElevation = .LiquidElevation
                LiquidElevationUnits = .LiquidElevationUnits
                KnownParametersInitially = .KnownParametersInitially
                TankElevationBottom = .TankElevationBottom
                TankElevationBottomUnits = .TankElevationBottomUnits
                TankHeight = .TankHeight
                TankHeightUnits = .TankHeightUnits
                UseTankVolumeData = .UseTankVolumeData
                PolytropicConstant = .PolytropicConstant
                PressureMax = .PressureMax
                PressureMaxUnits = .PressureMaxUnits
                PressureMin = .PressureMin
                PressureMinUnits = .PressureMinUnits
                TankArea = .TankArea
                TankAreaUnits = .TankAreaUnits
                ' The volume data is cleared before CopyMeFrom, so the copy starts from an empty
                ' collection and leaves no stale rows behind.
                ClearAllTankVolumeData(False)
                TankVolumeData.CopyMeFrom(.TankVolumeData)
                UsePipeElevation = .UsePipeElevation
                ' The per-pipe arrays are 1-based up to the other junction's pipe count. For
                ' example, a source with 3 pipes copies indices 1 to 3, and any higher indices in
                ' this tank keep their old values. With 0 pipes the loop does not run.
                For I = 1 To OtherJct.NumberOfPipes
                    mvarK_In(I) = .K_In(I)
                    mvarK_Out(I) = .K_Out(I)
                    mvarLossType(I) = .LossType(I)
                    mvarR_D(I) = .R_D(I)
                    mvarPipeDepthElev(I) = .PipeDepthElev(I)
                Next I
                ' Passes the source tank, so its optimize flag is copied as well.
                CopyOptimizationData(OtherJct.JTank)

                FluidName = .FluidName
                PctDependentValues = .PctDependentValues
                TransientSpecialCondition = .TransientSpecialCondition
                ' Only slots 0 and 1 are copied, which matches the upper bound of 1 set in New.
                RepeatTransient(0) = .RepeatTransient(0)
                RepeatTransient(1) = .RepeatTransient(1)
                AbsoluteTime = .AbsoluteTime
                ' Slots 0 and 1 hold the first and second event. Each slot's transient data is
                ' cleared before CopyMeFrom, for the same reason as the volume data.
                For I = 0 To 1
                    mvarEventParameter(I) = .EventParameter(I)
                    mvarEventOperator(I) = .EventOperator(I)
                    mvarEventValue(I) = .EventValue(I)
                    mvarEventValueUnits(I) = .EventValueUnits(I)
                    mvarEventFirstLocation(I) = .EventFirstLocation(I)
                    mvarEventFirstObject(I) = .EventFirstObject(I)
                    mvarEventSecondLocation(I) = .EventSecondLocation(I)
                    mvarEventSecondObject(I) = .EventSecondObject(I)
                    ClearAllTransientData(I, False, 1)
                    mvarTransientData(I).CopyMeFrom(.TransientData(I))
                Next I
                TransientModel = .TransientModel
                HeatType = .HeatType
                InitialTankVolume = .InitialTankVolume
                InitialTankVolume_Units = .InitialTankVolume_Units
                FiniteTankThermodynamics = .FiniteTankThermodynamics
                FiniteTankHeat_Units = .FiniteTankHeat_Units
                UpdateDensityWithTemperature = .UpdateDensityWithTemperature
                KnownInitialConditions = .KnownInitialConditions
                UseHighAccuracyTransientMethod = .UseHighAccuracyTransientMethod
            End With
        End If

    End Sub
    ''' <summary>
    ''' Passes when the parent has 1 to mvarMaxNumPipes pipes (25 from Class_Initialize_Renamed).
    ''' For example, 0 or 26 pipes fails and 25 passes. Either way, one "Pipe Connections" entry is
    ''' appended.
    ''' </summary>
    Public Function JctConnectionsOK(ByRef Parent As JunctionCommon) As Boolean
        Dim ConnectionsOK As Boolean

        ConnectionsOK = True
        If Parent.NumberOfPipes < 1 Or Parent.NumberOfPipes > mvarMaxNumPipes Then
            ConnectionsOK = False
        End If
        ' The local pipe count is synced to the parent even when the range check failed.
        If NumJctTypePipes <> Parent.NumberOfPipes Then NumJctTypePipes = Parent.NumberOfPipes

        ' The counter is raised before the write, so the first entry in a run lands at the old
        ' count plus one.
        mvarNumPropDefs = mvarNumPropDefs + 1
        mvarPropDefString(mvarNumPropDefs) = "Pipe Connections"
        If ConnectionsOK = True Then
            mvarPropDefStatus(mvarNumPropDefs) = 1 ' CompDefined
        Else
            mvarPropDefStatus(mvarNumPropDefs) = 0 ' CompNotDefined
        End If
        JctConnectionsOK = ConnectionsOK

    End Function
    ''' <summary>
    ''' Every check that applies appends its own entry. A failure sets the result to False but does
    ''' not stop later checks, so all failing entries are recorded.
    ''' </summary>
    Public Function JctPropertiesOK(ByRef Parent As JunctionCommon, ByRef AllowExtendedResults As Boolean) As Boolean
        Dim PropertiesOK As Boolean
        'DESCRIPTION: This subroutine makes sure that Tank properties are ok

        PropertiesOK = True
        ' The pressure and fluid checks apply only when the initial conditions are known.
        If KnownInitialConditions = True Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Pressure"
            If UnitsExist(SurfacePressureUnits) = False Then
                PropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = 0 ' CompNotDefined
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1 ' CompDefined
            End If
        End If

        If KnownInitialConditions = True Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Fluid Name"
            ' The fluid fails when its name is empty or when the system data has no fluid by that
            ' name. The lookup runs only for a non-empty name.
            If EmptyString(FluidName) Then
                PropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = 0  ' CompNotDefined
            Else
                If ComponentData.SystemData.FluidExists(FluidName) Then
                    mvarPropDefStatus(mvarNumPropDefs) = 1  ' CompDefined
                Else
                    PropertiesOK = False
                    mvarPropDefStatus(mvarNumPropDefs) = 0  ' CompNotDefined
                End If
            End If
        End If

        ' The first branch is empty, so the volume checks run only under the ElseIf. AndAlso binds
        ' tighter than OrElse, so the app test reads as 20, or 6 with XTSEnabled. For example, app
        ' 6 without XTS skips the block even when TankType is 2.
        If Not (GetAppNumber("") = 20 OrElse GetAppNumber("") = 6 AndAlso XTSEnabled = True) Then
        ElseIf TankType = 2 Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Volume"
            If UnitsExist(InitialTankVolume_Units) = False Then
                PropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = 0 ' CompNotDefined
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1 ' CompDefined
            End If

            ' Heat units are checked only for the KnownHeatAndVolume thermodynamic choice.
            If FiniteTankThermodynamics = FiniteTankThermodynamicType.KnownHeatAndVolume Then
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Heat Units"
                If UnitsExist(FiniteTankHeat_Units) = False Then
                    PropertiesOK = False
                    mvarPropDefStatus(mvarNumPropDefs) = 0 ' CompNotDefined
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = 1 ' CompDefined
                End If
            End If
        End If

        ' Temperature units matter only when the initial conditions are known and heat transfer is
        ' modeled.
        If KnownInitialConditions AndAlso Output_Mod.IsHeatTransferModeled() Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Temperature"
            If UnitsExist(TemperatureUnits) = False Then
                PropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = 0 ' CompNotDefined
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1 ' CompDefined
            End If
        End If

        ' When KnownParametersInitially is 1 and UsePipeElevation is 0, the label is replaced by a
        ' message that describes the problem, and the entry fails.
        If KnownParametersInitially = 1 Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Pipe Depth/Elevation Data"
            If UsePipeElevation = 0 Then
                mvarPropDefString(mvarNumPropDefs) = "Pipe Depth Not Defined When Liquid Surface Level is Unknown"
                PropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = 0 ' CompNotDefined
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1 ' CompDefined
            End If
        End If


        ' AbsoluteTime works as an event count here. At 1 the labels read "Event ...", and at 2 or
        ' more they read "First"/"Second". Value units are checked only when EventParameterType of
        ' the parameter is 2 or less. Because And does not short-circuit, EventParameterType is
        ' called even when AbsoluteTime is 0.
        If AbsoluteTime >= 1 And EventParameterType(EventParameter(0)) <= 2 Then
            If AbsoluteTime = 1 Then
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Event Value"
            Else
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "First Event Value"
            End If
            If UnitsExist(EventValueUnits(0)) = False Then
                PropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = 0 ' CompNotDefined
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1 ' CompDefined
            End If
        End If
        ' Same units check for the second event slot, whose label carries no single-event variant.
        If AbsoluteTime >= 2 And EventParameterType(EventParameter(1)) <= 2 Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Second Event Value"
            If UnitsExist(EventValueUnits(1)) = False Then
                PropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = 0 ' CompNotDefined
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If
        ' The operator fails when it is 2 or negative, unless the parameter is 31. For example,
        ' operator 2 with parameter 5 fails, while operator 2 with parameter 31 passes here and is
        ' judged by the multi-condition check below.
        If AbsoluteTime >= 1 Then
            If AbsoluteTime = 1 Then
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Event Operator"
            Else
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "First Event Operator"
            End If
            'Fix to comply with .Net version (VB6 Evaluates equal sign differently than .Net
            If (EventOperator(0) = 2 Or EventOperator(0) < 0) And EventParameter(0) <> 31 Then
                PropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = 0 ' CompNotDefined
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1 ' CompDefined
            End If
        End If
        ' Same operator rule applied to the second event slot.
        If AbsoluteTime >= 2 Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Second Event Operator"
            'Fix to comply with .Net version
            If (EventOperator(1) = 2 Or EventOperator(1) < 0) And EventParameter(1) <> 31 Then
                PropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = 0 ' CompNotDefined
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If
        ' For parameter 31, the operator is an index into the multi-condition list, keyed by "M"
        ' plus a three-digit zero-padded number; for example, 7 gives "M007". Status is written
        ' only when the operator is positive and the key exists. Then the first listed simple
        ' event whose operator is operatorEqualTo fails the entry and ends the loop.
        If AbsoluteTime >= 1 And (EventParameter(0) = 31) Then
            If AbsoluteTime = 1 Then
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Multi-Condition Operator"
            Else
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "First Event Multi-Condition Operator"
            End If
            If EventOperator(0) > 0 Then
                If TransientEventMod.TransientEventMultiConditionList.ContainsKey("M" & Format(EventOperator(0), "000")) Then
                    With TransientEventMod.TransientEventMultiConditionList("M" & Format(EventOperator(0), "000"))
                        For Each indicatorString As String In .Events
                            If TransientEventMod.TransientEventSimpleList(indicatorString).Data.EventOperator = operatorEnum.operatorEqualTo Then
                                PropertiesOK = False
                                mvarPropDefStatus(mvarNumPropDefs) = 0  ' CompNotDefined
                                Exit For
                            Else
                                mvarPropDefStatus(mvarNumPropDefs) = 1  ' CompDefined
                            End If
                        Next
                    End With
                End If
            End If
        End If
        ' Same multi-condition rule applied to the second event slot, using EventOperator(1) for
        ' the key.
        If AbsoluteTime >= 2 And (EventParameter(1) = 31) Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Second Event Multi-Condition Operator"
            If EventOperator(1) > 0 Then
                If TransientEventMod.TransientEventMultiConditionList.ContainsKey("M" & Format(EventOperator(1), "000")) Then
                    With TransientEventMod.TransientEventMultiConditionList("M" & Format(EventOperator(1), "000"))
                        For Each indicatorString As String In .Events
                            If TransientEventMod.TransientEventSimpleList(indicatorString).Data.EventOperator = operatorEnum.operatorEqualTo Then
                                PropertiesOK = False
                                mvarPropDefStatus(mvarNumPropDefs) = 0  ' CompNotDefined
                                Exit For
                            Else
                                mvarPropDefStatus(mvarNumPropDefs) = 1  ' CompDefined
                            End If
                        Next
                    End With
                End If
            End If
        End If

        JctPropertiesOK = PropertiesOK

    End Function
    ''' <summary>
    ''' Each GetStringData call reads one field and advances its ByRef cursor, IPos or ParentPos.
    ''' CompareDataString then combines the pair into TReturnString according to ActionType.
    ''' ActionType 3 skips the pipe-number record and every block guarded by ActionType &lt;&gt; 3,
    ''' so its strings must lack those fields or the cursors drift. For ActionType 4, any record
    ''' whose data came from the scenario is passed to SetDataOrigin with its record index.
    ''' </summary>
    Public Function BuildJctTypeScenarioData(ByRef ActionType As Integer, ByRef IPos As Integer, ByRef ScenarioString As String, ByRef NumScenarioPipes As Integer, ByRef ParentPos As Integer, ByRef ParentString As String, ByRef NumParentPipes As Integer, ByRef SepType As Integer, ByRef JctTypeDataSource As datasourceEnum, Optional ByRef ScenarioName As String = "", Optional ByRef ScenarioAppNum As Integer = -1, Optional ByRef ScenarioDataVer As Integer = 0, Optional ByRef ParentAppNum As Integer = 0, Optional ByRef ParentDataVer As Integer = 0) As String
        Dim TReturnString As String
        Dim RecordNumber As Integer
        Dim RecordIndex As Integer
        Dim NumPipes As Integer
        If EXE_Mode Then On Error Resume Next
        TReturnString = ""

        ' A negative ScenarioAppNum (the default of -1) sets both data versions to JctTypeVerNum
        ' (8 from Class_Initialize_Renamed), so the app 6 version 0 layout is not chosen.
        If ScenarioAppNum < 0 Then
            ScenarioDataVer = JctTypeVerNum
            ParentDataVer = JctTypeVerNum
        End If

        Dim Result As String, ParentResult As String, Position As Integer, ParentPosition As Integer
        Dim DataChanged As datasourceEnum

        If ActionType <> 3 Then
            RecordNumber = 201 'Record 201
            'Negative Number of Pipes is legacy from trying to detect if Pipe Numbers where in the scenario file ( < 3.41.3.5), now they are always present
            If (NumScenarioPipes < 0) And (Math.Abs(NumScenarioPipes) = NumParentPipes) Then
                NumPipes = NumParentPipes
            Else
                NumPipes = NumScenarioPipes
            End If
            ' App 6 at data version 0 passes 2 instead of 5 as the fourth argument for the
            ' pipe-number record, and it uses the shorter layout below.
            If ScenarioAppNum = 6 And ScenarioDataVer = 0 Then
                CompareVariableDataString(ActionType, 1, RecordNumber, 2, TReturnString, NumPipes, IPos, ScenarioString, NumParentPipes, ParentPos, ParentString, SepType, JctTypeDataSource, ScenarioName, 0, False, -999) 'Pipe Number
                'This was put immediately upon creation.  It is needed so the dropdown boxes and controls can be removed when called back in on Compare
            Else
                CompareVariableDataString(ActionType, 1, RecordNumber, 5, TReturnString, NumPipes, IPos, ScenarioString, NumParentPipes, ParentPos, ParentString, SepType, JctTypeDataSource, ScenarioName, 0, False, -999) 'Pipe Number
                'This was put immediately upon creation.  It is needed so the dropdown boxes and controls can be removed when called back in on Compare
            End If
        End If

        ' The app 6 version 0 layout holds only fields 2 to 8. Every other layout continues in
        ' blocks up to field 65.
        If ScenarioAppNum = 6 And ScenarioDataVer = 0 Then
            For RecordIndex = 2 To 8
                GetStringData(ScenarioString, IPos, SepType, Result, Position, True)
                GetStringData(ParentString, ParentPos, SepType, ParentResult, ParentPosition, True)
                CompareDataString(ActionType, TReturnString, Result, ParentResult, DataChanged, JctTypeDataSource, Position, ParentPosition, 0)
                If ActionType = 4 And DataChanged = datasourceEnum.datasourceScenario Then
                    SetDataOrigin(RecordIndex, ScenarioName)
                End If
            Next RecordIndex
        Else
            For RecordIndex = 2 To 12 'Title12
                GetStringData(ScenarioString, IPos, SepType, Result, Position, True)
                GetStringData(ParentString, ParentPos, SepType, ParentResult, ParentPosition, True)
                CompareDataString(ActionType, TReturnString, Result, ParentResult, DataChanged, JctTypeDataSource, Position, ParentPosition, 0)
                If ActionType = 4 And DataChanged = datasourceEnum.datasourceScenario Then
                    SetDataOrigin(RecordIndex, ScenarioName)
                End If
            Next RecordIndex
            ' Fields 13 and 14 are read only when ActionType is not 3, so in that action fields 12
            ' and 15 sit next to each other in the string.
            If ActionType <> 3 Then
                For RecordIndex = 13 To 14 'Title14  Check active data flag
                    GetStringData(ScenarioString, IPos, SepType, Result, Position, True)
                    GetStringData(ParentString, ParentPos, SepType, ParentResult, ParentPosition, True)
                    CompareDataString(ActionType, TReturnString, Result, ParentResult, DataChanged, JctTypeDataSource, Position, ParentPosition, 0)
                    If ActionType = 4 And DataChanged = datasourceEnum.datasourceScenario Then
                        SetDataOrigin(RecordIndex, ScenarioName)
                    End If
                Next RecordIndex
            End If
            For RecordIndex = 15 To 28 'Title15-28
                GetStringData(ScenarioString, IPos, SepType, Result, Position, True)
                GetStringData(ParentString, ParentPos, SepType, ParentResult, ParentPosition, True)
                CompareDataString(ActionType, TReturnString, Result, ParentResult, DataChanged, JctTypeDataSource, Position, ParentPosition, 0)
                If ActionType = 4 And DataChanged = datasourceEnum.datasourceScenario Then
                    SetDataOrigin(RecordIndex, ScenarioName)
                End If
            Next RecordIndex

            ' The scenario manager reads record 29 from the same cursors and sets DataChanged,
            ' which the origin check below uses.
            RecordNumber = 29 'Record 29
            ' Record 29 is handled by the scenario manager rather than compared field by field.
            ' Its result is appended as returned.
            Result = ComponentData.ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, DataChanged, JctTypeDataSource, ScenarioName)
            TReturnString = TReturnString & Result
            If ActionType = 4 And DataChanged = datasourceEnum.datasourceScenario Then
                SetDataOrigin(RecordNumber, ScenarioName)
            End If

            ' For ActionType 3, reading ends after record 29, and none of the remaining blocks (30
            ' to 65) run.
            If ActionType <> 3 Then
                For RecordIndex = 30 To 51 'Title 51
                    GetStringData(ScenarioString, IPos, SepType, Result, Position, True)
                    GetStringData(ParentString, ParentPos, SepType, ParentResult, ParentPosition, True)
                    CompareDataString(ActionType, TReturnString, Result, ParentResult, DataChanged, JctTypeDataSource, Position, ParentPosition, 0)
                    If ActionType = 4 And DataChanged = datasourceEnum.datasourceScenario Then
                        SetDataOrigin(RecordIndex, ScenarioName)
                    End If
                Next RecordIndex
            End If

            If ActionType <> 3 Then
                RecordNumber = 52 'Record 52
                ' Records 52 and 53 are read like record 29, through the scenario manager and the
                ' shared cursors.
                Result = ComponentData.ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, DataChanged, JctTypeDataSource, ScenarioName)
                TReturnString = TReturnString & Result
                If ActionType = 4 And DataChanged = datasourceEnum.datasourceScenario Then
                    SetDataOrigin(RecordNumber, ScenarioName)
                End If
            End If

            If ActionType <> 3 Then
                RecordNumber = 53 'Record 53
                Result = ComponentData.ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, DataChanged, JctTypeDataSource, ScenarioName)
                TReturnString = TReturnString & Result
                If ActionType = 4 And DataChanged = datasourceEnum.datasourceScenario Then
                    SetDataOrigin(RecordNumber, ScenarioName)
                End If
            End If
            If ActionType <> 3 Then
                For RecordIndex = 54 To 57 'Title 54-57
                    GetStringData(ScenarioString, IPos, SepType, Result, Position, True)
                    GetStringData(ParentString, ParentPos, SepType, ParentResult, ParentPosition, True)
                    CompareDataString(ActionType, TReturnString, Result, ParentResult, DataChanged, JctTypeDataSource, Position, ParentPosition, 0)
                    If ActionType = 4 And DataChanged = datasourceEnum.datasourceScenario Then
                        SetDataOrigin(RecordIndex, ScenarioName)
                    End If
                Next RecordIndex
            End If
            If ActionType <> 3 Then
                For RecordIndex = 58 To 65 'Title 58-65
                    GetStringData(ScenarioString, IPos, SepType, Result, Position, True)
                    GetStringData(ParentString, ParentPos, SepType, ParentResult, ParentPosition, True)
                    CompareDataString(ActionType, TReturnString, Result, ParentResult, DataChanged, JctTypeDataSource, Position, ParentPosition, 0)
                    If ActionType = 4 And DataChanged = datasourceEnum.datasourceScenario Then
                        SetDataOrigin(RecordIndex, ScenarioName)
                    End If
                Next RecordIndex
            End If
        End If

        BuildJctTypeScenarioData = TReturnString
    End Function
    Public Sub SetDataOrigin(ByRef SlotNumber As Integer, ByRef ScenarioName As String)
        If EXE_Mode Then On Error Resume Next
        Exit Sub
    End Sub
    ''' <summary>
    ''' Rebuilds the 1-based MD parameter list with five fixed codes placed between the first
    ''' NumBefore and the next NumAfter entries of CommonArray. For example, with NumBefore 2,
    ''' NumAfter 1 and CommonArray(1..3) = a, b, c, the list becomes a, b, 103, 105, 106, 107, 108,
    ''' c. Index 0 is left unused.
    ''' </summary>
    Public Sub SetMDDefaults(ByRef CommonArray() As Integer, ByRef NumBefore As Integer, ByRef NumAfter As Integer)
        If EXE_Mode Then On Error Resume Next
        Const NumNew As Integer = 5
        Dim I As Integer

        mvarNumMDParameters = NumBefore + NumNew + NumAfter

        ' ReDim discards the old list, so any earlier MD parameters are replaced, not extended.
        ReDim mvarMDParameters(mvarNumMDParameters)

        For I = 1 To NumBefore
            mvarMDParameters(I) = CommonArray(I)
        Next I
        mvarMDParameters(NumBefore + 1) = 103
        mvarMDParameters(NumBefore + 2) = 105
        mvarMDParameters(NumBefore + 3) = 106
        mvarMDParameters(NumBefore + 4) = 107
        mvarMDParameters(NumBefore + 5) = 108
        For I = 1 To NumAfter
            mvarMDParameters(NumBefore + NumNew + I) = CommonArray(NumBefore + I)
        Next I

    End Sub
    ''' <summary>
    ''' Codes 112 to 119 map to 122 to 129 (plus 10), and every other value is returned unchanged.
    ''' For example, 115 gives 125, and 120 gives 120.
    ''' </summary>
    Public Function ConvertI4MDParam(ByVal OldI4Param As Integer) As Integer
        Select Case OldI4Param
            Case 112
                ConvertI4MDParam = 122
            Case 113
                ConvertI4MDParam = 123
            Case 114
                ConvertI4MDParam = 124
            Case 115
                ConvertI4MDParam = 125
            Case 116
                ConvertI4MDParam = 126
            Case 117
                ConvertI4MDParam = 127
            Case 118
                ConvertI4MDParam = 128
            Case 119
                ConvertI4MDParam = 129
            Case Else
                ConvertI4MDParam = OldI4Param
        End Select
    End Function
    ''' <summary>
    ''' Sets the pipe limit used by JctConnectionsOK and the data version that
    ''' BuildJctTypeScenarioData uses by default.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        JctTypeName = ComponentData.JunctionTypeText(2)
        mvarMaxNumPipes = 25
        mvarNumMDParameters = 0
        JctTypeVerNum = 8
    End Sub
    ''' <summary>
    ''' An upper bound of 1 gives each event array the two slots, 0 and 1, that CopyJctTypeFrom and
    ''' JctPropertiesOK index. The sizing runs before Class_Initialize_Renamed.
    ''' </summary>
    Public Sub New()
        ReDim mvarTransientData(1)
        ReDim mvarRepeatTransient(1)
        ReDim mvarEventParameter(1)
        ReDim mvarEventOperator(1)
        ReDim mvarEventValue(1)
        ReDim mvarEventValueUnits(1)
        ReDim mvarEventFirstLocation(1)
        ReDim mvarEventFirstObject(1)
        ReDim mvarEventSecondLocation(1)
        ReDim mvarEventSecondObject(1)
        ReDim mvarEventFirstObjectIndex(1)
        ReDim mvarEventSecondObjectIndex(1)
        ReDim mvarDataOrigin(34)
        ReDim mvarDataOriginDisplay(34)
        Class_Initialize_Renamed()
    End Sub
    ''' <summary>
    ''' Drops the reference to the MD store.
    ''' </summary>
    Private Sub Class_Terminate_Renamed()
        mvarMDStore = Nothing
    End Sub
    ''' <summary>
    ''' Moves per-pipe values so that each stays with its pipe tag after the parent junction's pipes
    ''' are reordered. OrigPipeTags gives the tags in the old order. For example, old tags (10, 20,
    ''' 30) with a new parent order of (30, 10, 20) move old slots 1, 2 and 3 to new slots 2, 3 and
    ''' 1.
    ''' </summary>
    Public Sub ReorderPipeValues(ByRef OrigPipeTags() As Integer, ByVal NumOldPipes As Integer)

        Dim OrigK_In() As Single
        Dim OrigK_Out() As Single
        Dim OrigLossType() As Single
        Dim OrigR_D() As Single
        Dim OrigPipeDepth() As Single
        Dim NewPipeNumber As Integer, OldPipeNumber As Integer
        If EXE_Mode Then On Error Resume Next

        ' Nothing moves without a parent junction, or when the old pipe count differs from the
        ' parent's current count.
        If ParentJctIndex <= 0 Then Exit Sub
        If NumOldPipes <> JctObj(ParentJctIndex).NumberOfPipes Then Exit Sub


        ' The snapshot is needed because the moves overwrite the live arrays in place. Reading
        ' from the copies keeps a slot already overwritten earlier in the loop from being moved
        ' again.
        ReDim OrigK_In(NumOldPipes)
        ReDim OrigK_Out(NumOldPipes)
        ReDim OrigLossType(NumOldPipes)
        ReDim OrigR_D(NumOldPipes)
        ReDim OrigPipeDepth(NumOldPipes)


        'Retrieve original data
        For NewPipeNumber = 1 To NumOldPipes
            OrigK_In(NewPipeNumber) = mvarK_In(NewPipeNumber)
            OrigK_Out(NewPipeNumber) = mvarK_Out(NewPipeNumber)
            OrigLossType(NewPipeNumber) = mvarLossType(NewPipeNumber)
            OrigR_D(NewPipeNumber) = mvarR_D(NewPipeNumber)
            OrigPipeDepth(NewPipeNumber) = mvarPipeDepthElev(NewPipeNumber)
        Next NewPipeNumber

        For OldPipeNumber = 1 To NumOldPipes
            For NewPipeNumber = 1 To NumOldPipes
                ' When no pipe matches the tag, the loop ends with NewPipeNumber at NumOldPipes +
                ' 1, and the guard below skips the move. A value whose slot is unchanged is left
                ' as it is.
                If JctObj(ParentJctIndex).PipeNumber(NewPipeNumber) = OrigPipeTags(OldPipeNumber) Then Exit For
            Next NewPipeNumber

            'If New Array Position <> Old Array Position then move
            If NewPipeNumber <> OldPipeNumber And NewPipeNumber <= NumOldPipes Then
                mvarK_In(NewPipeNumber) = OrigK_In(OldPipeNumber)
                mvarK_Out(NewPipeNumber) = OrigK_Out(OldPipeNumber)
                ' The loss type was staged as Single in the snapshot, so it is converted back to
                ' an integer here.
                mvarLossType(NewPipeNumber) = CInt(OrigLossType(OldPipeNumber))
                mvarR_D(NewPipeNumber) = OrigR_D(OldPipeNumber)
                mvarPipeDepthElev(NewPipeNumber) = OrigPipeDepth(OldPipeNumber)
            End If
        Next OldPipeNumber
    End Sub

    ''' <summary>
    ''' Creates an empty dictionary on first access and returns that same instance on every later
    ''' access.
    ''' </summary>
    Public ReadOnly Property SpecialConditionOptions As Dictionary(Of SpecCondEnum, String)
        Get
            If mvarSpecialConditionOptions Is Nothing Then
                mvarSpecialConditionOptions = New Dictionary(Of SpecCondEnum, String)
            End If
            Return mvarSpecialConditionOptions
        End Get
    End Property

End Class
