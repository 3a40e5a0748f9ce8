' Partial class members for one pipe: a list of constraint names, the flow area left after
' internal insulation, distance and elevation along the pipe's length segments, and design alert
' lookups for graphing. The constraint methods keep mvarNumConstraints and the 1-based
' mvarConstraintName array in step. The length and elevation functions both walk
' mvarLengthSegmentLengthFeet, so segment lengths must be filled before they are called. The three
' design alert routines each read the set IDs in mvarDesignAlertSetID(1..NumDesignAlerts) and
' resolve them through DesignAlertMgr. They convert each matching limit into the internal US units
' used for plotting (psia, lbm/s, ft3/s, ft/s, ft, deg R).
Option Strict Off
Option Explicit On

Imports ArrowDataMod
Imports System.Math

Partial Friend Class Pipe_Cls

    'State of this pipe

    'Design Alerts

    'Constraints

    'Heat resistance

    'Internal State of this pipe (US units)

    Friend Sub AddConstraint(ByRef Name As String)

        ' When EXE_Mode is set, runtime errors in this routine are skipped instead of raised;
        ' otherwise they reach the caller.
        If EXE_Mode Then On Error Resume Next

        ' Null or empty names are ignored, so the count only grows for real entries. Duplicate
        ' names are not checked and are stored again.
        If String.IsNullOrEmpty(Name) Then
            Exit Sub
        End If

        ' The array is 1-based: after growing, the new name sits at index mvarNumConstraints and
        ' slot 0 stays unused.
        mvarNumConstraints = mvarNumConstraints + 1
        ReDim Preserve mvarConstraintName(mvarNumConstraints)
        ' Only the trimmed text is stored; the caller's string is left unchanged even though it is
        ' passed ByRef.
        mvarConstraintName(mvarNumConstraints) = Name.Trim

    End Sub

    ''' <summary>
    ''' Removes one name by moving the last name into the freed slot, so list order is not kept. For
    ''' example, deleting index 1 from A, B, C leaves C, B.
    ''' </summary>
    Friend Sub DeleteConstraint(ByRef Index As Integer)

        If EXE_Mode Then On Error Resume Next

        ' This copy must happen before the count drops, because mvarNumConstraints still points at
        ' the last filled slot here.
        mvarConstraintName(Index) = mvarConstraintName(mvarNumConstraints)
        mvarNumConstraints = mvarNumConstraints - 1
        If mvarNumConstraints > 0 Then
            ' ReDim Preserve shrinks the array by one slot, dropping the now-duplicated last
            ' entry.
            ReDim Preserve mvarConstraintName(mvarNumConstraints)
        Else
            ' With no names left, the array is reset to the same empty two-slot shape that
            ' ClearConstraints leaves.
            ReDim mvarConstraintName(1)
        End If

    End Sub

    Friend Sub ClearConstraints()
        ' ReDim without Preserve discards every stored name; the count and the array are reset
        ' together.
        mvarNumConstraints = 0
        ReDim mvarConstraintName(1)
    End Sub

    ''' <summary>
    ''' The area comes from one of two stored pairs: input values (mvarArea, mvarIDFeet) or solver
    ''' values (mvarSolverAreaSqFt, mvarSolverIDFeet). Which pair is used depends on diaChangeType.
    ''' The pipe geometry then decides whether and how internal insulation shrinks that area.
    ''' </summary>
    Private Function ReducedAreaForInternalInsulation(Optional ByRef diaChangeType As diaChangeEnum = diaChangeEnum.diaSolver, Optional ByRef ErrorFlag As Boolean = False) As Single

        'Returns the pipe flow area accounting for internal pipe insulation, in Ft^2
        'Error flag is true if the insulation fully blocks the flow area

        Dim ReducedAreaSqFt As Single
        Dim PipeWidth As Single
        Dim DuctWidth As Single
        Dim DuctHeight As Single

        ' ErrorFlag is only ever set to True in this function and never cleared. A caller reusing
        ' a variable should reset it to False first.
        If EXE_Mode Then On Error Resume Next

        ' Both the plain and the reduced variant of each enum value start from the same stored
        ' area. The reduced hydraulic diameter call below also receives diaChangeType to choose
        ' its own basis.
        Select Case diaChangeType

            Case diaChangeEnum.diaInput, diaChangeEnum.diaInputReduced
                ReducedAreaSqFt = mvarArea
                PipeWidth = mvarIDFeet

            Case diaChangeEnum.diaSolver, diaChangeEnum.diaSolverReduced
                ReducedAreaSqFt = mvarSolverAreaSqFt
                PipeWidth = mvarSolverIDFeet

        End Select

        Select Case mvarGeometry
            Case GeometryEnum.geometryCollection,
                 GeometryEnum.geometryCylinder

                ' Slots 3 to 5 of mvarHTResistance are checked for an applied internal resistance
                ' layer. If any of them qualifies, the area becomes a circle whose diameter is the
                ' reduced hydraulic diameter. Several qualifying slots give the same result.
                For InsulationIndex = 3 To 5
                    With mvarHTResistance(InsulationIndex)
                        If .InternalResistanceFlag = -1 And .Applied <> 0 Then
                            ReducedAreaSqFt = (Math.PI / 4) * ReducedHydraulicDiameterForInternalInsulation(diaChangeType) ^ 2
                        End If
                    End With
                Next

                ' A zero or negative area means the insulation closes the bore. cSmall is returned
                ' instead of zero and ErrorFlag is raised.
                If ReducedAreaSqFt <= 0 Then
                    ReducedAreaSqFt = cSmall
                    ErrorFlag = True
                End If

            Case GeometryEnum.geometrySpecifyAreaAndDepth

                ' The duct dimensions are only used when both unit strings are recognised;
                ' otherwise the starting area from the first Select is returned unchanged, with no
                ' error check.
                If UnitsExist(mvarNonCylinderDimension1Units) And UnitsExist(mvarNonCylinderDimension2Units) Then
                    DuctWidth = Convert_To_Feet(mvarNonCylinderDimension1Units) * mvarNonCylinderDimension1
                    ' Insulation thickness is removed twice from dimension 1 because it lines both
                    ' sides. For example, 1.0 ft less 2 x 0.05 ft gives 0.9 ft.
                    DuctWidth = DuctWidth - 2 * InternalInsulationTotalThicknessFt()
                    DuctHeight = Convert_To_Feet(mvarNonCylinderDimension2Units) * mvarNonCylinderDimension2
                    ' The area is the difference of two circle areas, with the reduced dimension 1
                    ' as the outer diameter and dimension 2 as the inner one. If dimension 2
                    ' reaches or exceeds the reduced dimension 1, the area drops to zero or below
                    ' and is flagged.
                    ReducedAreaSqFt = (Math.PI / 4) * (DuctWidth ^ 2 - DuctHeight ^ 2)
                    If ReducedAreaSqFt <= 0 Then
                        ReducedAreaSqFt = cSmall
                        ErrorFlag = True
                    End If
                End If

            ' Free-surface geometry takes no insulation correction, so the starting input or
            ' solver area is returned.
            Case GeometryEnum.geometrySpecifyAreaFreeSurface

            Case GeometryEnum.geometryWindTunnel
                ' Each solver duct side is reduced on its own, and the rectangle area is their
                ' product. These solver dimensions are used whatever diaChangeType was passed.
                DuctWidth = ReducedDuctDimensionForInternalInsulation(mvarSolverDuctWidthFeet)
                DuctHeight = ReducedDuctDimensionForInternalInsulation(mvarSolverDuctHeightFeet)
                ReducedAreaSqFt = DuctWidth * DuctHeight
                If ReducedAreaSqFt <= 0 Then
                    ReducedAreaSqFt = cSmall
                    ErrorFlag = True
                End If

        End Select

        ReducedAreaForInternalInsulation = ReducedAreaSqFt

    End Function

    Friend Function LengthCumulative(ByVal Index As Integer) As Single

        'Return the cumulative length up to segment Index, Ft

        Dim Sum As Single

        If EXE_Mode Then On Error Resume Next

        Sum = 0
        ' At or past the last segment, the stored total length is returned instead of a sum. Index
        ' is ByVal, so setting it here has no effect on the caller.
        If Index >= mvarNumLengthSegments Then
            Index = mvarNumLengthSegments : Sum = LengthTotalFeet
        Else
            ' Segments are 1-based. With lengths 10, 20 and 30 ft, Index 2 returns 30 ft. An Index
            ' of 0 or less skips the loop and returns 0.
            For I = 1 To Index
                Sum = Sum + mvarLengthSegmentLengthFeet(I)
            Next
        End If

        LengthCumulative = Sum

    End Function

    ''' <summary>
    ''' The search is for the first pipe-type design alert parameter whose Min/Max kind and
    ''' parameter match the requested profile graph quantity. The result is True on a match, and the
    ''' limit is returned in internal units through DesignAlertValue.
    ''' </summary>
    Friend Function DesignAlertExists_FathomArrow(ByRef GraphParam As GraphProfileEnum, ByRef MaxMin As MaxMinEnum, ByRef DesignAlertValue As Single, Optional ByRef DesignAlertName As String = "") As Boolean

        'Determine whether a Fathom or Arrow design alert exists for this pipe vs distance.

        Dim DAIndex As Integer
        Dim DAParam As Integer

        ' Resetting the value first means a False result always comes with a value of 0.
        DesignAlertValue = 0

        DesignAlertExists_FathomArrow = False
        ' Sets are searched in the order their IDs are stored on the pipe, and the first match
        ' ends the function. Later sets with the same parameter are never reported.
        For i = 1 To NumDesignAlerts
            DAIndex = DesignAlertMgr.GetDAIndexFromSetID(mvarDesignAlertSetID(i))
            ' Sets whose object type is not pipe are skipped entirely, so their parameters can
            ' never match here.
            If DesignAlertMgr.DesignAlertSet(DAIndex).DASetObjType = objtypesEnum.objtypePipe Then
                ' The name is set as soon as a pipe-type set is entered, before any parameter
                ' matches. When the function returns False, DesignAlertName may still hold the
                ' last set examined.
                DesignAlertName = DesignAlertMgr.DesignAlertSet(DAIndex).DASetName
                For DAParam = 1 To DesignAlertMgr.DesignAlertSet(DAIndex).NumDesignAlertParams
                    With DesignAlertMgr.DesignAlertSet(DAIndex).DesignAlertParam(DAParam)
                        ' MaxMin is compared through its integer value, so .MinMax must use the
                        ' same numbering as MaxMinEnum.
                        If .MinMax = CInt(MaxMin) Then
                            Select Case GraphParam
                                Case GraphProfileEnum.GraphProfilePressureStagnation
                                    If .Parameter = ParameterEnum.parPStag Then
                                        DesignAlertExists_FathomArrow = True
                                        ' Pressures are converted to psia; the trailing -1
                                        ' argument is passed the same way in every pressure
                                        ' conversion in this file.
                                        DesignAlertValue = ConvertPressure(.Value, .Units, "psia", -1)
                                        Exit Function
                                    End If
                                Case GraphProfileEnum.GraphProfilePressureStatic
                                    If .Parameter = ParameterEnum.parPStatic Then
                                        DesignAlertExists_FathomArrow = True
                                        DesignAlertValue = ConvertPressure(.Value, .Units, "psia", -1)
                                        Exit Function
                                    End If
                                Case GraphProfileEnum.GraphProfileMassFlowrate
                                    If .Parameter = ParameterEnum.parWFADArrowMassFlowGPM Then
                                        DesignAlertExists_FathomArrow = True
                                        ' A mass flow limit is turned into lbm/s by multiplying by
                                        ' the factor for its own units; volumetric limits below
                                        ' use ft3/s and velocity limits ft/s.
                                        DesignAlertValue = .Value * Convert_To_lbm_s(.Units, -1, -1)
                                        Exit Function
                                    End If
                                Case GraphProfileEnum.GraphProfileTemperatureStatic
                                    If .Parameter = ParameterEnum.parWFADTemperatureSaturation Then
                                        DesignAlertExists_FathomArrow = True
                                        DesignAlertValue = ConvertTemperature(.Value, .Units, "deg. R")
                                        Exit Function
                                    End If
                                Case GraphProfileEnum.GraphProfileTemperatureStagnation
                                    If .Parameter = ParameterEnum.parWFADTemperatureStag Then
                                        DesignAlertExists_FathomArrow = True
                                        DesignAlertValue = ConvertTemperature(.Value, .Units, "deg. R")
                                        Exit Function
                                    End If
                                Case GraphProfileEnum.GraphProfileVolumetricFlowrate
                                    If .Parameter = ParameterEnum.parWFADArrowVolumetricFlowGPM Then
                                        DesignAlertExists_FathomArrow = True
                                        DesignAlertValue = .Value * Convert_To_CFS(.Units)
                                        Exit Function
                                    End If
                                Case GraphProfileEnum.GraphProfileVelocity
                                    If .Parameter = ParameterEnum.parVelocity Then
                                        DesignAlertExists_FathomArrow = True
                                        DesignAlertValue = .Value * Convert_to_FPS(DesignAlertMgr.DesignAlertSet(DAIndex).DesignAlertParam(DAParam).Units)
                                        Exit Function
                                    End If
                                Case GraphProfileEnum.GraphProfileTemperatureSaturation
                                    If .Parameter = ParameterEnum.parTSaturation Then
                                        DesignAlertExists_FathomArrow = True
                                        DesignAlertValue = ConvertTemperature(.Value, .Units, "deg. R")
                                        Exit Function
                                    End If
                                Case GraphProfileEnum.GraphProfileTemperatureSuperheat
                                    If .Parameter = ParameterEnum.parTSuperheat Then
                                        DesignAlertExists_FathomArrow = True
                                        ' Superheat is a temperature difference, so it is scaled
                                        ' by a delta-Rankine factor instead of an absolute
                                        ' temperature conversion.
                                        DesignAlertValue = .Value * Convert_To_DeltaRankine(.Units)
                                        Exit Function
                                    End If
                            End Select
                        End If
                    End With
                Next
            End If
        Next

    End Function

    ''' <summary>
    ''' This is the transient-file counterpart of the profile lookup. It differs in three ways: no
    ''' object-type filter, distinct HGL, EGL and velocity-ratio cases, and the Up and Down variants
    ''' of flow and velocity sharing one design alert parameter.
    ''' </summary>
    Friend Function DesignAlertExists_Impulse(ByRef GraphParam As transFilePipeEnum, ByRef MaxMin As MaxMinEnum,
                                              ByRef DesignAlertValue As Single, Optional ByRef DesignAlertName As String = "") As Boolean

        'Determine whether an Impulse design alert exists for this pipe vs distance.

        Dim DAIndex As Integer
        Dim DAParam As Integer

        DesignAlertValue = 0

        DesignAlertExists_Impulse = False
        For i = 1 To NumDesignAlerts
            ' Every stored set is searched whatever its object type, unlike the profile version
            ' above.
            DAIndex = DesignAlertMgr.GetDAIndexFromSetID(mvarDesignAlertSetID(i))
            For DAParam = 1 To DesignAlertMgr.DesignAlertSet(DAIndex).NumDesignAlertParams
                ' The name is refreshed for every parameter, so on a False result it holds the
                ' last set that has at least one parameter.
                DesignAlertName = DesignAlertMgr.DesignAlertSet(DAIndex).DASetName
                With DesignAlertMgr.DesignAlertSet(DAIndex).DesignAlertParam(DAParam)
                    If .MinMax = CInt(MaxMin) Then
                        Select Case GraphParam
                            Case transFilePipeEnum.transFilePipePressureStag
                                If .Parameter = ParameterEnum.parPStag Then
                                    DesignAlertExists_Impulse = True
                                    DesignAlertValue = ConvertPressure(.Value, .Units, "psia", -1)
                                    Exit Function
                                End If
                            Case transFilePipeEnum.transFilePipePressureStatic
                                If .Parameter = ParameterEnum.parPStatic Then
                                    DesignAlertExists_Impulse = True
                                    DesignAlertValue = ConvertPressure(.Value, .Units, "psia", -1)
                                    Exit Function
                                End If
                            Case transFilePipeEnum.transFilePipeHGL
                                If .Parameter = ParameterEnum.parHGL Then
                                    DesignAlertExists_Impulse = True
                                    ' HGL and EGL limits are lengths, so they are scaled to feet.
                                    DesignAlertValue = .Value * Convert_To_Feet(.Units)
                                    Exit Function
                                End If
                            Case transFilePipeEnum.transFilePipeEGL
                                If .Parameter = ParameterEnum.parEGL Then
                                    DesignAlertExists_Impulse = True
                                    DesignAlertValue = .Value * Convert_To_Feet(.Units)
                                    Exit Function
                                End If
                            ' Mass flow and its Up and Down variants all match the same mass flow
                            ' design alert, so one limit applies to each of the three graphs.
                            Case transFilePipeEnum.transFilePipeMassFlow, transFilePipeEnum.transFilePipeMassFlowUp, transFilePipeEnum.transFilePipeMassFlowDown
                                If .Parameter = ParameterEnum.parWFADArrowMassFlowGPM Then
                                    DesignAlertExists_Impulse = True
                                    DesignAlertValue = .Value * Convert_To_lbm_s(.Units, -1, -1)
                                    Exit Function
                                End If
                            Case transFilePipeEnum.transFilePipeVolFlow, transFilePipeEnum.transFilePipeVolFlowUp, transFilePipeEnum.transFilePipeVolFlowDown
                                If .Parameter = ParameterEnum.parWFADArrowVolumetricFlowGPM Then
                                    DesignAlertExists_Impulse = True
                                    DesignAlertValue = .Value * Convert_To_CFS(.Units)
                                    Exit Function
                                End If
                            Case transFilePipeEnum.transFilePipeVelocity, transFilePipeEnum.transFilePipeVelocityUp, transFilePipeEnum.transFilePipeVelocityDown
                                If .Parameter = ParameterEnum.parVelocity Then
                                    DesignAlertExists_Impulse = True
                                    DesignAlertValue = .Value * Convert_to_FPS(.Units)
                                    Exit Function
                                End If
                            Case transFilePipeEnum.transFilePipeVmVsm
                                If .Parameter = ParameterEnum.parPipeVmVsm Then
                                    DesignAlertExists_Impulse = True
                                    ' This ratio parameter is stored and returned without any unit
                                    ' conversion.
                                    DesignAlertValue = .Value
                                    Exit Function
                                End If
                        End Select
                    End If
                End With
            Next
        Next

    End Function

    ''' <summary>
    ''' Unlike the two lookups above, this collects every matching parameter across all sets. It
    ''' returns a list of tuples of set name, Min/Max kind and converted value. The list is empty
    ''' when nothing matches or the pipe has no design alerts.
    ''' </summary>
    Friend Function GetAllPipeDesignAlertsMatchingGraphParam(ByRef GraphParam As transFilePipeEnum, Optional ByVal isProfile As Boolean = True) _
            As List(Of Tuple(Of String, MaxMinEnum, Single))

        'Collect the design alerts of this pipe that match the graph parameter.

        Dim DAIndex As Integer
        Dim DAParam As Integer

        ' A new list is built on each call, so callers can keep or change it freely.
        Dim DAVal = New List(Of Tuple(Of String, MaxMinEnum, Single))

        Dim daExists = False
        Dim daName As String
        Dim daValue As Single
        Dim daMinMax As MaxMinEnum

        For i = 1 To NumDesignAlerts
            DAIndex = DesignAlertMgr.GetDAIndexFromSetID(mvarDesignAlertSetID(i))
            For DAParam = 1 To DesignAlertMgr.DesignAlertSet(DAIndex).NumDesignAlertParams
                ' daExists is reset for every parameter. daValue is not reset, but it is only read
                ' when daExists has just been set to True.
                daExists = False
                daName = DesignAlertMgr.DesignAlertSet(DAIndex).DASetName
                With DesignAlertMgr.DesignAlertSet(DAIndex).DesignAlertParam(DAParam)
                    'pressure and elevation waves
                    If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then

                        Select Case GraphParam
                            Case transFilePipeEnum.transFilePipePressureStag
                                If .Parameter = ParameterEnum.parPStag Then
                                    daExists = True
                                    daValue = ConvertPressure(.Value, .Units, "psia", -1)
                                End If
                            Case transFilePipeEnum.transFilePipePressureStatic
                                If .Parameter = ParameterEnum.parPStatic Then
                                    daExists = True
                                    daValue = ConvertPressure(.Value, .Units, "psia", -1)
                                End If
                            Case transFilePipeEnum.transFilePipeHGL
                                If .Parameter = ParameterEnum.parHGL Then
                                    daExists = True
                                    daValue = .Value * Convert_To_Feet(.Units)
                                End If
                            Case transFilePipeEnum.transFilePipeEGL
                                If .Parameter = ParameterEnum.parEGL Then
                                    daExists = True
                                    daValue = .Value * Convert_To_Feet(.Units)
                                End If
                            Case transFilePipeEnum.transFilePipeMassFlow, transFilePipeEnum.transFilePipeMassFlowUp, transFilePipeEnum.transFilePipeMassFlowDown
                                If .Parameter = ParameterEnum.parWFADArrowMassFlowGPM Then
                                    daExists = True
                                    daValue = .Value * Convert_To_lbm_s(.Units, -1, -1)
                                End If
                            Case transFilePipeEnum.transFilePipeVolFlow, transFilePipeEnum.transFilePipeVolFlowUp, transFilePipeEnum.transFilePipeVolFlowDown
                                If .Parameter = ParameterEnum.parWFADArrowVolumetricFlowGPM Then
                                    daExists = True
                                    daValue = .Value * Convert_To_CFS(.Units)
                                End If
                            Case transFilePipeEnum.transFilePipeVelocity, transFilePipeEnum.transFilePipeVelocityUp, transFilePipeEnum.transFilePipeVelocityDown
                                If .Parameter = ParameterEnum.parVelocity Then
                                    daExists = True
                                    daValue = .Value * Convert_to_FPS(.Units)
                                End If
                            Case transFilePipeEnum.transFilePipeVmVsm
                                If .Parameter = ParameterEnum.parPipeVmVsm Then
                                    daExists = True
                                    daValue = .Value
                                End If
                        End Select
                        'xts
                    ElseIf FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS And isProfile = False Then

                        ' In this branch GraphParam values are paired with different parameters
                        ' than in the water hammer branch. For example, VelocityDown selects
                        ' stagnation pressure limits and HGL selects mass flow limits.
                        Select Case GraphParam
                            'min/max at nodes
                            Case transFilePipeEnum.transFilePipeVelocityDown
                                If .Parameter = ParameterEnum.parPStag Then
                                    daExists = True
                                    daValue = ConvertPressure(.Value, .Units, "psia", -1)
                                End If
                            Case transFilePipeEnum.transFilePipeHGL
                                If .Parameter = ParameterEnum.parWFADArrowMassFlowGPM Then
                                    daExists = True
                                    daValue = .Value * Convert_To_lbm_s(.Units, -1, -1)
                                End If
                            Case transFilePipeEnum.transFilePipeEnthalpy
                                If .Parameter = ParameterEnum.parWFADTemperatureSaturation Then
                                    daExists = True
                                    daValue = ConvertTemperature(.Value, .Units, "deg. R")
                                End If
                            Case transFilePipeEnum.transFilePipeTemperatureStag
                                If .Parameter = ParameterEnum.parWFADTemperatureStag Then
                                    daExists = True
                                    daValue = ConvertTemperature(.Value, .Units, "deg. R")
                                End If
                            Case transFilePipeEnum.transFilePipeEGL
                                If .Parameter = ParameterEnum.parWFADArrowVolumetricFlowGPM Then
                                    daExists = True
                                    daValue = .Value * Convert_To_CFS(.Units)
                                End If
                            Case transFilePipeEnum.transFilePipeMassFlowDown
                                If .Parameter = ParameterEnum.parVelocity Then
                                    daExists = True
                                    daValue = .Value * Convert_to_FPS(.Units)
                                End If
                            ' These two cases compare GraphParam with ParameterEnum values; Option
                            ' Strict Off allows this by comparing their underlying integers.
                            Case ParameterEnum.parTSaturation
                                If .Parameter = ParameterEnum.parTSaturation Then
                                    daExists = True
                                    daValue = ConvertTemperature(.Value, .Units, "deg. R")
                                End If
                            Case ParameterEnum.parTSuperheat
                                If .Parameter = ParameterEnum.parTSuperheat Then
                                    daExists = True
                                    daValue = .Value * Convert_To_DeltaRankine(.Units)
                                End If
                        End Select

                    Else
                        ' This mapping pairs another set of GraphParam values with the parameters.
                        ' For example, Velocity selects stagnation pressure limits and CumLength
                        ' selects saturation temperature limits.
                        Select Case GraphParam
                            'line pack/mass inventory
                            Case transFilePipeEnum.transFilePipeVelocity
                                If .Parameter = ParameterEnum.parPStag Then
                                    daExists = True
                                    daValue = ConvertPressure(.Value, .Units, "psia", -1)
                                End If
                            Case transFilePipeEnum.transFilePipeVelocityUp
                                If .Parameter = ParameterEnum.parPStatic Then
                                    daExists = True
                                    daValue = ConvertPressure(.Value, .Units, "psia", -1)
                                End If
                            Case transFilePipeEnum.transFilePipeVolFlowDown
                                If .Parameter = ParameterEnum.parWFADArrowMassFlowGPM Then
                                    daExists = True
                                    daValue = .Value * Convert_To_lbm_s(.Units, -1, -1)
                                End If
                            Case transFilePipeEnum.transFilePipeCumLength
                                If .Parameter = ParameterEnum.parWFADTemperatureSaturation Then
                                    daExists = True
                                    daValue = ConvertTemperature(.Value, .Units, "deg. R")
                                End If
                            Case transFilePipeEnum.transFilePipeElevation
                                If .Parameter = ParameterEnum.parWFADTemperatureStag Then
                                    daExists = True
                                    daValue = ConvertTemperature(.Value, .Units, "deg. R")
                                End If
                            Case transFilePipeEnum.transFilePipeVolFlowUpIntegrated
                                If .Parameter = ParameterEnum.parWFADArrowVolumetricFlowGPM Then
                                    daExists = True
                                    daValue = .Value * Convert_To_CFS(.Units)
                                End If
                            Case transFilePipeEnum.transFilePipeMassFlowUpIntegrated
                                If .Parameter = ParameterEnum.parVelocity Then
                                    daExists = True
                                    daValue = .Value * Convert_to_FPS(.Units)
                                End If
                            Case transFilePipeEnum.transFilePipeLiquidElevation
                                If .Parameter = ParameterEnum.parTSaturation Then
                                    daExists = True
                                    daValue = ConvertTemperature(.Value, .Units, "deg. R")
                                End If
                            Case transFilePipeEnum.transFilePctLiquidFull
                                If .Parameter = ParameterEnum.parTSuperheat Then
                                    daExists = True
                                    daValue = .Value * Convert_To_DeltaRankine(.Units)
                                End If
                        End Select

                    End If

                    If daExists = True Then
                        ' The stored MinMax integer is cast back to MaxMinEnum so callers can tell
                        ' minimum limits from maximum ones.
                        DAVal.Add(Tuple.Create(daName, CType(.MinMax, MaxMinEnum), daValue))
                    End If
                End With

            Next
        Next

        Return DAVal

    End Function

    ''' <summary>
    ''' The unit label is built as the display unit of preferred-unit slot 12, a slash, then the
    ''' display unit of slot 5 in parentheses, giving text of the form "a/(b)".
    ''' </summary>
    Private Function ImpedanceUserUnits() As String

        Dim DensityUnit As String
        Dim FlowUnit As String

        DensityUnit = GetCustomDisplayUnit(12, ParameterData.PreferredUnits(12))
        FlowUnit = GetCustomDisplayUnit(5, ParameterData.PreferredUnits(5))
        ImpedanceUserUnits = DensityUnit & "/(" & FlowUnit & ")"

    End Function

    ''' <summary>
    ''' The two factors are the conversions of one internal unit into the preferred units of slots
    ''' 12 and 5. This keeps the value consistent with the label built by ImpedanceUserUnits.
    ''' </summary>
    Private Function ImpedanceUserValue() As Single

        Dim DensityFactor As Single
        Dim FlowFactor As Single

        ImpedanceUserValue = 0
        ' When B is zero or negative, 0 is returned without doing any unit conversion.
        If B <= 0 Then Exit Function
        DensityFactor = ConvertPressure(1, "", ParameterData.PreferredUnits(12), -1)
        FlowFactor = Convert_from_lbm_s(ParameterData.PreferredUnits(5), -1, -1, -1)
        ImpedanceUserValue = B * DensityFactor / FlowFactor

    End Function

    ''' <summary>
    ''' Elevation is found from the length segments: the segment containing the location is located,
    ''' then a value is interpolated between that segment's start and end elevations.
    ''' </summary>
    Friend Function IntermedElevFt(ByRef LocationFt As Single) As Single
        'Returns the pipe elevation as a function of distance from the inlet. Geometric decription is used.
        'Elevation in feet. 

        Dim CumLength As Single
        Dim PreviousCumLength As Single
        Dim E1 As Single
        Dim E2 As Single
        Dim E As Single
        Dim I As Integer

        ' Locations at or before the inlet, or at or beyond the total length, are clamped to the
        ' inlet or discharge elevation.
        If LocationFt <= 0 Then
            E = PipeElevationFeet(cInlet)
        ElseIf LocationFt >= LengthTotalFeet Then
            E = PipeElevationFeet(cDischarge)
        Else
            CumLength = 0 : PreviousCumLength = 0
            For I = 1 To mvarNumLengthSegments
                CumLength = CumLength + mvarLengthSegmentLengthFeet(I)
                ' The strict less-than puts a location exactly on a segment boundary into the next
                ' segment. For segments of 100 ft each, 150 ft falls in segment 2, which spans 100
                ' to 200 ft.
                If LocationFt < CumLength Then
                    ' The first segment starts at the inlet elevation. Every later segment starts
                    ' at the stored end elevation of the segment before it.
                    If I = 1 Then
                        E1 = PipeElevationFeet(cInlet)
                    Else
                        E1 = mvarLengthSegmentEndElevFeet(I - 1)
                    End If
                    E2 = mvarLengthSegmentEndElevFeet(I)
                    E = Interpolate_Y(LocationFt, PreviousCumLength, CumLength, E1, E2)
                    Exit For
                End If
                PreviousCumLength = CumLength
            Next
            If I = mvarNumLengthSegments + 1 Then
                E = PipeElevationFeet(cDischarge)
            End If
        End If

        IntermedElevFt = E

    End Function

    Friend Function SpecialSymbolsExist() As Boolean

        SpecialSymbolsExist = False

        ' Only a pipe with a positive PipeIndex can report special symbols; otherwise the result
        ' is False.
        If PipeIndex > 0 Then
            If SpecialCondition > 0 Then
                SpecialSymbolsExist = True
            ElseIf (IsGSCGoal And FORMMDI.gscAccess = gscAccessEnum.gscAccessUse) Then
                SpecialSymbolsExist = True
            ElseIf (IsGSCVariable And FORMMDI.gscAccess = gscAccessEnum.gscAccessUse) Then
                SpecialSymbolsExist = True
            End If
        End If

    End Function

End Class
