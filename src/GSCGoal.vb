Option Strict Off
Option Explicit On

''' <summary>
''' One goal of the goal seek and control optimizer. BuildData writes the input fields and ParseData
''' reads them back. SetupSolver, SetObjectIndices and SetGoalValueSolver derive the internal and
''' solution fields, which are not part of that string.
''' </summary>
Friend Class GSCGoal

    'Goal data
    Friend GoalID As Integer 'index to goal in overall collection
    Friend Differential As Boolean 'True if differential goal. False for single ended goal
    ''' <summary>
    ''' The sign carries meaning throughout this class. PIPE_OBJECT is a pipe and is always tested
    ''' before the range cases. Any other positive value is a junction type, -1 is a group sum and
    ''' -2 is a group max/min.
    ''' </summary>
    Friend ObjectType As Integer 'type of first goal object (pipe, junction, or group)
    Friend Object1Tag As String 'Tag to first goal object
    Friend Object2Tag As String 'Tag to second goal object (only if differential)
    Friend Object1Location As Integer 'where in first object to take measurement (index in array of possible locations)
    Friend Object2Location As Integer 'where in second object to take measurement (index in array of possible locations)
    Friend ParameterType As Integer 'index to parameter type (such as pressure, flow, etc.)
    Friend GoalOperator As Integer 'Operator (for <=, etc.)
    Friend GoalValue As Single 'Goal value (numeric value)
    Friend GoalValueUnits As String 'Goal value units (such as psig, gpm, etc.)
    Friend TransientTableName As String 'Name of table with goal values (for dynamic goals)
    Friend GoalWeighting As Single 'Weighting of goal, relative to other goals
    Friend Apply As Boolean 'if goal to be applied

    'Internal data (stored here for performance reasons)
    Friend ObjectIndex1 As Integer 'index of first goal object in workspace
    ''' <summary>
    ''' Only read when Differential is True. SetObjectIndices leaves it unchanged for single ended
    ''' goals, so it can hold an index from an earlier setup.
    ''' </summary>
    Friend ObjectIndex2 As Integer 'index of second goal object in workspace (if differential)
    ''' <summary>
    ''' Set by UpdateGroupObjectType. It is GROUP_UNDEFINED unless ObjectType is -2 and the group
    ''' was found. For a max/min group it is used as the junction type when looking up units and
    ''' output parameters.
    ''' </summary>
    Friend GroupMaxMinJctType As Integer 'Junction type used for group max/min
    ''' <summary>
    ''' Filled by SetupSolver. It does not follow later changes to GoalValue, GoalValueUnits or
    ''' ambient settings until SetupSolver runs again.
    ''' </summary>
    Friend GoalValueSolver As Single 'goal value in solver units
    Friend TransientTable As RawDataSet 'Raw data of goal values (for dynamic goals)

    'Solution info
    Friend SolveGoalInUserUnits As Boolean 'True if solving goal in user units instead of default units
    Private mvarInitialValue As Single 'Initial goal value
    Private mvarGoalSteady As Boolean 'True if this is steady state goal (False if transient)
    ''' <summary>
    ''' Workspace index of the pipe or junction that gave the extreme value in the last group
    ''' max/min evaluation. It is 0 for other goals.
    ''' </summary>
    Private mvarMaxMinObjIndex As Integer 'index of object for group max/min
    Private mvarGoalActualSolver As Single 'Actual goal value in solver units
    Private mvarGoalActualUser As Single 'Actual goal value in user units

    ''' <summary>
    ''' Field order here is the saved format. ParseData reads the same 13 fields in the same order,
    ''' so a field that is added or moved must be changed in both. Apply and all derived fields are
    ''' not written.
    ''' </summary>
    Friend Function BuildData() As String

        'builds string similar to that in the model file with all the input data
        'for the GSC goal

        Dim GoalString As String

        GoalString = CDecimalWrite(ToSTR(GoalID))
        GoalString = GoalString & "," & CBooleanWrite(Differential)
        GoalString = GoalString & "," & CDecimalWrite(ToSTR(ObjectType))
        GoalString = GoalString & "," & Object1Tag
        GoalString = GoalString & "," & Object2Tag
        GoalString = GoalString & "," & CDecimalWrite(ToSTR(Object1Location))
        GoalString = GoalString & "," & CDecimalWrite(ToSTR(Object2Location))
        GoalString = GoalString & "," & CDecimalWrite(ToSTR(ParameterType))
        GoalString = GoalString & "," & CDecimalWrite(ToSTR(GoalOperator))
        GoalString = GoalString & "," & CDecimalWrite(ToSTR(GoalValue))
        GoalString = GoalString & "," & GoalValueUnits
        ' This call is paired with AddFluidComma in ParseData for the same field.
        GoalString = GoalString & "," & RemoveFluidComma(TransientTableName, "", True)
        GoalString = GoalString & "," & CDecimalWrite(ToSTR(GoalWeighting))

        BuildData = GoalString

    End Function

    ''' <summary>
    ''' Each Get call takes the next comma separated field, so the call order must match BuildData.
    ''' Apply is not in the string and keeps the value it had before this call.
    ''' </summary>
    Friend Sub ParseData(ByRef DataString As String)

        'parses the input data for an GSC goal. DataString contains a string
        'similar to that in the model file (but without the cGSCGoal tag at start)

        Dim StartPos, LoopIndex As Integer
        Dim FieldIndex As Integer
        Dim TempString As String

        StartPos = 1
        LoopIndex = 0
        GetIntegerData(DataString, StartPos, LoopIndex, GoalID, FieldIndex)
        GetBooleanData(DataString, StartPos, LoopIndex, Differential, FieldIndex)
        GetIntegerData(DataString, StartPos, LoopIndex, ObjectType, FieldIndex)
        GetStringData(DataString, StartPos, LoopIndex, Object1Tag, FieldIndex, True)
        GetStringData(DataString, StartPos, LoopIndex, Object2Tag, FieldIndex, True)
        GetIntegerData(DataString, StartPos, LoopIndex, Object1Location, FieldIndex)
        GetIntegerData(DataString, StartPos, LoopIndex, Object2Location, FieldIndex)
        GetIntegerData(DataString, StartPos, LoopIndex, ParameterType, FieldIndex)
        GetIntegerData(DataString, StartPos, LoopIndex, GoalOperator, FieldIndex)
        GetSingleData(DataString, StartPos, LoopIndex, GoalValue, FieldIndex)
        GetStringData(DataString, StartPos, LoopIndex, GoalValueUnits, FieldIndex, True)
        GetStringData(DataString, StartPos, LoopIndex, TempString, FieldIndex, True)
        TransientTableName = AddFluidComma(TempString, True)
        GetSingleData(DataString, StartPos, LoopIndex, GoalWeighting, FieldIndex)

        ' A goal with no transient table name is steady, and GetGoalSolverValue returns the fixed
        ' GoalValueSolver. Any other name marks it dynamic, and values then come from
        ' TransientTable.
        If EmptyString(TransientTableName) Then
            mvarGoalSteady = True
        Else
            mvarGoalSteady = False
        End If

        'set flags
        SetObjectIndices()
        ' Must follow SetObjectIndices, because it reads the ObjectIndex1 that call sets.
        UpdateGroupObjectType()

    End Sub

    Private Sub Class_Initialize_Renamed()

        GoalValueUnits = "None"
        TransientTableName = "None"
        GoalWeighting = 1.0#
        SolveGoalInUserUnits = False

    End Sub

    Friend Sub New()

        Class_Initialize_Renamed()

    End Sub

    '************************************************************************************
    'Sets up the goal
    '   At start of optimizer run
    '   After hydraulic solution if groups changed
    '************************************************************************************

    Friend Function SetupSolver(ByRef ErrorString As String) As Boolean

        Dim GroupJctType As Integer
        Dim GoalUnitFamily As Integer
        Dim BaseUnit As String
        Dim UnitConversionFactor As Single
        Dim PAmbient As Single

        ' In EXE_Mode a runtime error continues at the next statement, so the function returns
        ' whatever SetupSolver held at that point.
        If EXE_Mode Then On Error Resume Next

        ' Start from success. Each failed check below sets False and appends to ErrorString, so
        ' every problem is reported in one pass. A goal with Apply False returns True at once,
        ' without updating its indices or GoalValueSolver.
        SetupSolver = True

        'if goal not applied, skip out
        If Not Apply Then Exit Function

        'set internal pointers to object so don't waste time finding them during run
        Call SetObjectIndices()

        'check validity of goal pointers
        Select Case ObjectType

            ' PIPE_OBJECT is listed before the range cases because Select Case takes the first
            ' match.
            Case PIPE_OBJECT

                If ObjectIndex1 = 0 Then
                    SetupSolver = False
                    ' Each message begins with vbCrLf, so the text starts with a line break even
                    ' when ErrorString was empty.
                    ErrorString = ErrorString & vbCrLf & "Pipe " & Object1Tag & " is used as a goal, but doesn't exists in the current scenario. Cannot use goal."
                End If
                If Differential Then
                    If ObjectIndex2 = 0 Then
                        SetupSolver = False
                        ErrorString = ErrorString & vbCrLf & "Pipe " & Object2Tag & " is used as a goal, but doesn't exists in the current scenario. Cannot use goal."
                    End If
                End If

            Case Is > 0

                If ObjectIndex1 = 0 Then
                    SetupSolver = False
                    ErrorString = ErrorString & vbCrLf & "Junction " & Object1Tag & " is used as a goal, but doesn't exists in the current scenario. Cannot use goal."
                End If
                If Differential Then
                    If ObjectIndex2 = 0 Then
                        SetupSolver = False
                        ErrorString = ErrorString & vbCrLf & "Junction " & Object2Tag & " is used as a goal, but doesn't exists in the current scenario. Cannot use goal."
                    End If
                End If

            ' Groups have no second object, so Differential is not checked here.
            Case Is < 0
                If ObjectIndex1 = 0 Then
                    SetupSolver = False
                    ErrorString = ErrorString & vbCrLf & "Group " & Object1Tag & " is used as a goal, but it no longer exists. Cannot use goal."
                End If
                'nothing to do here

            Case Else

                'nothing to do here

        End Select

        'check for goal in user units if solving a dynamic gas mixing to see
        'if conversion of actual output value
        SolveGoalInUserUnits = False
        If UnitsExist(GoalValueUnits) Then
            ' For a group max/min the unit family depends on the junction type the group shares,
            ' so that type is refreshed before the lookup.
            If ObjectType = -2 Then
                Call UpdateGroupObjectType()
                GroupJctType = GroupMaxMinJctType
            Else
                GroupJctType = ObjectType
            End If
            GoalUnitFamily = GetGSCGoalUnitType(GroupJctType, ParameterType, Differential)
            ' Length and pressure specific volume goals are converted to BaseUnit. Every other
            ' family is converted to its SolveUnit.
            If IsLengthFamily(GoalUnitFamily) Or IsPressureSpecificVolFamily(GoalUnitFamily) Then
                'leave solve unit as default for these units
                BaseUnit = UnitFamily(GoalUnitFamily).BaseUnit
            Else
                'use solve unit for other units
                BaseUnit = UnitFamily(GoalUnitFamily).BaseUnit
            End If

            'get unit conversion factor for efficiency of converting goal values to solver units
            If GoalUnitFamily <> UnitFamilyEnum.Temperature And GoalUnitFamily <> UnitFamilyEnum.TemperatureDifference Then
                ' Temperature goals get no factor here, and UnitConversionFactor stays 0 for them.
                ' They are converted below with ConvertTemperature or a difference factor instead.
                UnitConversionFactor = GetConversionFactor(GoalUnitFamily, GoalValueUnits, BaseUnit)
            End If
        Else
            ' With no units the goal is taken as already in solver units. -1 matches no family, so
            ' Case Else multiplies GoalValue by 1.
            GoalUnitFamily = -1
            UnitConversionFactor = 1
        End If

        'calculate goal value in output units for speed in comparisons during run
        If GoalValue > GetSpecialOutputFlags() Then
            Select Case GoalUnitFamily
                Case UnitFamilyEnum.Pressure  'is either pressure or head unit family, need to see which type of parameter is being looked at
                    'pressure differences are insensitive to ambient, so use default conversion
                    If IsPressAbsolute(GoalValueUnits) Or SystemData.AmbientPressureVariation = AmbientPressureVariationEnum.ConstantPressure Then
                        ' Absolute units need no ambient pressure, and with constant ambient
                        ' pressure the default conversion already holds.
                        GoalValueSolver = ConvertPressure(GoalValue, GoalValueUnits, BaseUnit)
                    Else
                        'Need base ambients for this since haven't run solver yet and
                        'ambients not directly input or or look with getPAmbientAt otherwise
                        Select Case ObjectType
                            Case PIPE_OBJECT
                                ' Gauge pressures need the local ambient. For a pipe it is taken
                                ' at the measurement location, and for a junction at the elevation
                                ' of the chosen location.
                                PAmbient = GetPAmbientAt(PressureAmbientLocationEnum.UsePipeIndex, ObjectIndex1, Object1Location)
                            Case Is > 0
                                PAmbient = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, , , JctObj(ObjectIndex1).JctElevation(Object1Location))
                            ' PAmbient stays 0 in this branch.
                            Case Else
                                'group not allowed for pressure or heads so never get here
                        End Select
                        GoalValueSolver = ConvertPressure(GoalValue, GoalValueUnits, BaseUnit, PAmbient)
                    End If
                Case UnitFamilyEnum.Acceleration, UnitFamilyEnum.ValveKV
                    GoalValueSolver = ConvertPressure(GoalValue, GoalValueUnits, BaseUnit)
                Case UnitFamilyEnum.Temperature
                    If Differential Then
                        ' A temperature difference scales with no offset. A 10 deg. C difference
                        ' becomes 18 deg. R, and a 10 deg. F difference stays 10 deg. R.
                        GoalValueSolver = GoalValue * GetConversionFactor(UnitFamilyEnum.TemperatureDifference, GoalValueUnits, "deg. R")
                    Else
                        ' A single temperature needs the offset, so 60 deg. F becomes 519.67 deg.
                        ' R.
                        GoalValueSolver = ConvertTemperature(GoalValue, GoalValueUnits, "deg. R")
                    End If
                Case UnitFamilyEnum.VolumeFlow
                    If (SystemData.DatabaseSource = Databases.DynamicGasMixing Or SystemData.DatabaseSource = Databases.Default) And SolutionData.ConcentrationBalance Then
                        If IsStdNormFlow(GoalValueUnits) Then
                            'leave in user units if gas concentration balance solver and volumetric flow units are normal or standard units
                            'better to find temps now than continually during optimizer
                            UnitConversionFactor = 1.0!
                            ' This flag makes GetPipeSolverValue and GetJctSolverValue fetch
                            ' output in GoalValueUnits, and makes SetGoalValueSolver copy the
                            ' actual value as is.
                            SolveGoalInUserUnits = True
                        End If
                    End If
                    GoalValueSolver = UnitConversionFactor * GoalValue
                Case Else
                    GoalValueSolver = UnitConversionFactor * GoalValue
            End Select
        Else
            ' Values at or below GetSpecialOutputFlags() are kept as entered, so a flag value is
            ' not scaled into a different number.
            GoalValueSolver = GoalValue
        End If

        ' Cleared on every setup, so a max/min index from an earlier run is not reported before
        ' GetCurrentSolverValue runs again.
        mvarMaxMinObjIndex = 0    'default for group type goals without max/min

        'check to see if group converted to singles
        If ObjectType > 0 Then
            ' The junction index is looked up again here. If the junction with this tag now has a
            ' different type, the goal's parameter and location numbers no longer match its type.
            ObjectIndex1 = JctIndexFromTag(CInteger(Object1Tag))
            If ObjectType <> JctObj(ObjectIndex1).JctType Then
                'group changed, don't let use
                SetupSolver = False
                ErrorString = ErrorString & vbCrLf & "Junction " & Object1Tag & " is a " & JunctionTypeText(JctObj(ObjectIndex1).JctType) & " but the Goal Seek & Control Manager has it as a " & JunctionTypeText(ObjectType) & "."
                ErrorString = ErrorString & vbCrLf & "Redefine goal in Goal Seek and Control group in Analysis Setup."
                ' With Apply off, every later SetupSolver call returns True at once for this goal
                ' until it is redefined.
                Apply = False
            End If
            If Differential Then
                ObjectIndex2 = JctIndexFromTag(CInteger(Object2Tag))
                If ObjectType <> JctObj(ObjectIndex2).JctType Then
                    'group changed, don't let use
                    SetupSolver = False
                    ErrorString = ErrorString & vbCrLf & "Junction " & Object2Tag & " is a " & JunctionTypeText(JctObj(ObjectIndex2).JctType) & " but the Goal Seek & Control Manager has it as a " & JunctionTypeText(ObjectType) & "."
                    ErrorString = ErrorString & vbCrLf & "Redefine goal in Goal Seek and Control group in Analysis Setup."
                    Apply = False
                End If
            End If
        End If

        ' Refreshed at the end so GroupMaxMinJctType matches the ObjectIndex1 found by this setup.
        Call UpdateGroupObjectType()

    End Function

    '************************************************************************************
    'Returns current goal value in solver units
    '   To look up value in transient table at given time
    '   With solver units
    'Parameters:
    '   Time[input] - time value (optional) at which to look up dynamic goal values
    'Updates: none
    'Returns:
    '   goal value in solver units
    'Errors: none
    '************************************************************************************

    Friend Function GetGoalSolverValue(Optional ByRef Time As Single = 0) As Single

        ' The fixed GoalValueSolver is used for a steady goal, a steady analysis, or when
        ' XTSEnabled is False. Only a dynamic goal in a transient run reads the table at Time.
        If GoalSteady Or FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Or Not XTSEnabled Then
            GetGoalSolverValue = GoalValueSolver
        Else
            ' Time defaults to 0 when omitted, which reads the table at time 0.
            GetGoalSolverValue = TransientTable.GetInterpolatedValueSolverUnits(Time, 1, True, 0, False, False, False)
        End If

    End Function

    Friend Sub CopyMeFrom_DEAD(ByRef OtherGoal As GSCGoal)

    End Sub
    ''' <summary>
    ''' Copies input, derived and solution fields, including the private ones.
    ''' </summary>
    Friend Sub CopyMeFrom(OtherGoal As GSCGoal)

        Dim Goal As GSCGoal
        Goal = OtherGoal

        GoalID = Goal.GoalID
        Differential = Goal.Differential
        ObjectType = Goal.ObjectType
        Object1Tag = Goal.Object1Tag
        Object2Tag = Goal.Object2Tag
        Object1Location = Goal.Object1Location
        Object2Location = Goal.Object2Location
        ParameterType = Goal.ParameterType
        GoalOperator = Goal.GoalOperator
        GoalValue = Goal.GoalValue
        GoalValueUnits = Goal.GoalValueUnits
        TransientTableName = Goal.TransientTableName
        GoalWeighting = Goal.GoalWeighting
        Apply = Goal.Apply
        ObjectIndex1 = Goal.ObjectIndex1
        ObjectIndex2 = Goal.ObjectIndex2
        GroupMaxMinJctType = Goal.GroupMaxMinJctType
        GoalValueSolver = Goal.GoalValueSolver
        ' The table is copied into this goal's existing table only when both tables exist. If
        ' either is Nothing, this goal's table is left as it was.
        If Not TransientTable Is Nothing And Not Goal.TransientTable Is Nothing Then
            Call TransientTable.CopyMeFrom(Goal.TransientTable)
        End If
        SolveGoalInUserUnits = Goal.SolveGoalInUserUnits
        mvarInitialValue = Goal.mvarInitialValue
        mvarGoalSteady = Goal.mvarGoalSteady
        mvarMaxMinObjIndex = Goal.mvarMaxMinObjIndex
        mvarGoalActualSolver = Goal.mvarGoalActualSolver
        mvarGoalActualUser = Goal.mvarGoalActualUser
        Goal = Nothing

    End Sub

    ''' <summary>
    ''' Compares the input fields, Apply and the transient table. Derived indices and solution
    ''' values are ignored. GoalValue and GoalWeighting are compared exactly as Single values.
    ''' </summary>
    Friend Function IsEquivalentTo(OtherGoal As GSCGoal) As Boolean

        'returns true if OtherGoal has same input data as this goal
        Dim Goal As GSCGoal
        Goal = OtherGoal

        IsEquivalentTo = False
        If GoalID <> Goal.GoalID Then Exit Function
        If Differential <> Goal.Differential Then Exit Function
        If ObjectType <> Goal.ObjectType Then Exit Function
        If Object1Tag <> Goal.Object1Tag Then Exit Function
        If Object2Tag <> Goal.Object2Tag Then Exit Function
        If Object1Location <> Goal.Object1Location Then Exit Function
        If Object2Location <> Goal.Object2Location Then Exit Function
        If ParameterType <> Goal.ParameterType Then Exit Function
        If GoalOperator <> Goal.GoalOperator Then Exit Function
        If GoalValue <> Goal.GoalValue Then Exit Function
        If GoalValueUnits <> Goal.GoalValueUnits Then Exit Function
        If TransientTableName <> Goal.TransientTableName Then Exit Function
        If GoalWeighting <> Goal.GoalWeighting Then Exit Function
        If Apply <> Goal.Apply Then Exit Function
        ' Two goals with no transient table match. A goal with a table never matches one without a
        ' table.
        If TransientTable Is Nothing And Not Goal.TransientTable Is Nothing Then Exit Function
        If Not TransientTable Is Nothing And Not Goal.TransientTable Is Nothing Then
            If Not TransientTable.Equals(Goal.TransientTable) Then Exit Function
        ElseIf Not TransientTable Is Nothing And Goal.TransientTable Is Nothing Then
            Exit Function
        End If

        Goal = Nothing
        IsEquivalentTo = True

    End Function

    '************************************************************************************
    'Returns current goal value in solver units
    '   To look up steady state goal value
    '   After running steady case
    'Parameters:
    '   UseOutputFile[input] - True to use saved output files, False to use those currently in memory
    'Updates: none
    'Returns:
    '   goal value in solver units
    'Errors: none
    '************************************************************************************

    Friend Function GetCurrentSolverValue(Optional ByVal UseOutputFile As Boolean = False) As Single

        Dim JctIndex, PipeIndex, GroupSumParamType, GroupSumOutParam, NumItems, ListIndex As Integer
        Dim MaxMinIndex As Integer
        Dim GroupItemValues() As Double
        Dim GroupItemIndex() As Integer
        Dim JctOutputValues(), PipeOutputValues() As Double

        If EXE_Mode Then On Error Resume Next

        ' A group sum with no group found, and any ObjectType not handled below, returns 0 because
        ' nothing is assigned to the result.
        Select Case ObjectType
            Case PIPE_OBJECT
                'get goal parameter value for this combination of object type, parameter, and location
                GetCurrentSolverValue = GetPipeSolverValue(ObjectIndex1, Object1Location, UseOutputFile)
                'if differential, subtract value for second object with same parameter and location
                If Differential And ObjectIndex2 > 0 Then
                    ' A differential goal is the first value minus the second. If the second
                    ' object was not found, the first value is returned alone.
                    GetCurrentSolverValue = GetCurrentSolverValue - GetPipeSolverValue(ObjectIndex2, Object2Location, UseOutputFile)
                End If
            Case Is > 0
                'get goal parameter value for this combination of object type, parameter, and location
                GetCurrentSolverValue = GetJctSolverValue(ObjectIndex1, Object1Location, UseOutputFile)
                'if differential, subtract value for second object with same parameter and location
                If Differential And ObjectIndex2 > 0 Then
                    GetCurrentSolverValue = GetCurrentSolverValue - GetJctSolverValue(ObjectIndex2, Object2Location, UseOutputFile)
                End If
            Case -2 'group max min
                ' Every member is read at Object1Location with the same parameter.
                With WkspGroups.Group(ObjectIndex1)
                    If .NumJcts > 0 Then
                        NumItems = .NumJcts
                        ' Members fill elements 1 to NumItems in member order.
                        ReDim GroupItemValues(NumItems)
                        ReDim GroupItemIndex(NumItems)
                        For ListIndex = 1 To NumItems
                            JctIndex = .JctIndex(ListIndex)
                            GroupItemValues(ListIndex) = GetJctSolverValue(JctIndex, Object1Location, UseOutputFile)
                            GroupItemIndex(ListIndex) = JctIndex
                        Next ListIndex
                    End If
                    ' ReDim without Preserve discards the junction values, so a group with both
                    ' pipes and junctions would use only its pipes. CheckGoal rejects such groups
                    ' for max/min goals.
                    If .NumPipes > 0 Then
                        NumItems = .NumPipes
                        ReDim GroupItemValues(NumItems)
                        ReDim GroupItemIndex(NumItems)
                        For ListIndex = 1 To NumItems
                            PipeIndex = .PipeIndex(ListIndex)
                            GroupItemValues(ListIndex) = GetPipeSolverValue(PipeIndex, Object1Location, UseOutputFile)
                            GroupItemIndex(ListIndex) = PipeIndex
                        Next ListIndex
                    End If
                End With
                'find max/min item and get it's index
                Select Case GoalOperator
                    ' OpMinEL picks the smallest member and OpMaxGT the largest. Any other
                    ' operator leaves the result 0 and only writes a log entry.
                    Case OpTypeEnum.OpMinEL
                        GetCurrentSolverValue = MaxMinSet(GroupItemValues, MaxMinEnum.MinFlag, MaxMinIndex)
                        ' Converts the position returned by MaxMinSet back into a workspace index
                        ' for MaxMinObjIndex.
                        mvarMaxMinObjIndex = GroupItemIndex(MaxMinIndex)
                    Case OpTypeEnum.OpMaxGT
                        GetCurrentSolverValue = MaxMinSet(GroupItemValues, MaxMinEnum.MaxFlag, MaxMinIndex)
                        mvarMaxMinObjIndex = GroupItemIndex(MaxMinIndex)
                    Case Else
                        'never to happen
                        Call WriteLog()
                End Select
            ' Group sum values are read without the goal's units, whatever SolveGoalInUserUnits
            ' says. CheckGoal rejects at run time the one setup that turns user units on for a
            ' volumetric flow goal.
            Case -1 'group sum
                'check for multiple pipes in group
                If ObjectIndex1 > 0 Then
                    If (WkspGroups.Group(ObjectIndex1).NumJcts + WkspGroups.Group(ObjectIndex1).NumPipes) > 0 Then
                        ' Only pressure, flow, heat and valve Kv are mapped for a group sum. For
                        ' any other parameter both output codes stay 0.
                        Select Case ParameterType
                            Case ParameterTypeEnum.Pressure
                                GroupSumParamType = JRoutputEnum.P
                                GroupSumOutParam = PROutputEnum.Pin
                            Case ParameterTypeEnum.Flow
                                GroupSumParamType = JRoutputEnum.Q
                                GroupSumOutParam = PROutputEnum.m
                            Case ParameterTypeEnum.Heat
                                GroupSumParamType = JRoutputEnum.Qht
                                GroupSumOutParam = PROutputEnum.Qht
                            Case ParameterTypeEnum.ValveKv
                                GroupSumParamType = JRoutputEnum.kv
                                GroupSumOutParam = PROutputEnum.kv
                        End Select

                        'load all junction values into array for using in MaxMinSet later
                        If WkspGroups.Group(ObjectIndex1).NumJcts > 0 Then
                            ' Sized to the whole workspace and indexed by junction workspace
                            ' index, not by member position.
                            ReDim JctOutputValues(MaxJctIndex)
                            With WkspGroups.Group(ObjectIndex1)
                                NumItems = .NumJcts
                                For ListIndex = 1 To NumItems
                                    JctIndex = .JctIndex(ListIndex)
                                    Call GetJctOutputVars(JctOutputValues, GroupSumParamType, "",
                                                          JctIndex, , , UseOutputFile, 3)
                                    'reset special condition values to zero so don't count in sums
                                    If JctOutputValues(JctIndex) < GetSpecialOutputFlags(0, False) Then
                                        ' Special condition values are zeroed so a member's flag
                                        ' value does not count in the sum.
                                        JctOutputValues(JctIndex) = 0
                                        ' For a control valve with a special value, pressure goals
                                        ' request PdropCurrent and flow goals request
                                        ' VCoeffCurrent for that valve.
                                        If JctObj(JctIndex).JctType = JunctionTypeEnum.CONTROL_VALVE Then
                                            'also this stuff gets messy with heat flux control, etc.
                                            Select Case ParameterType
                                                Case ParameterTypeEnum.Pressure
                                                    Call GetJctOutputVars(JctOutputValues, JRoutputEnum.PdropCurrent, "", JctIndex, , , UseOutputFile, 3)
                                                    JctOutputValues(JctIndex) = JctOutputValues(JctIndex)
                                                Case ParameterTypeEnum.Flow
                                                    Call GetJctOutputVars(JctOutputValues, JRoutputEnum.VCoeffCurrent, "", JctIndex, , , UseOutputFile, 3)
                                                    JctOutputValues(JctIndex) = JctOutputValues(JctIndex)
                                            End Select
                                        End If
                                    End If
                                Next ListIndex
                            End With
                        End If

                        'load all pipe values into array for using in MaxMinSet later
                        If WkspGroups.Group(ObjectIndex1).NumPipes > 0 Then
                            ' Sized to the whole workspace and indexed by pipe workspace index,
                            ' not by member position.
                            ReDim PipeOutputValues(GlobalDeclarations.MaxPipeIndex)
                            With WkspGroups.Group(ObjectIndex1)
                                NumItems = .NumPipes
                                For ListIndex = 1 To NumItems
                                    PipeIndex = .PipeIndex(ListIndex)
                                    Call GetPipeOutputVars(PipeOutputValues, GroupSumOutParam, "",
                                                           PipeIndex, , , -1, UseOutputFile)
                                    'reset special condition values to zero so don't count in sums
                                    If PipeOutputValues(PipeIndex) < GetSpecialOutputFlags(0) Then
                                        PipeOutputValues(PipeIndex) = 0
                                    End If
                                Next ListIndex
                            End With
                        End If

                        'start goal value summing up from scratch
                        GetCurrentSolverValue = 0

                        'sum up all junctions in group
                        With WkspGroups.Group(ObjectIndex1)
                            NumItems = .NumJcts
                            For ListIndex = 1 To NumItems
                                JctIndex = .JctIndex(ListIndex)
                                GetCurrentSolverValue = GetCurrentSolverValue + JctOutputValues(JctIndex)
                            Next ListIndex
                        End With

                        'sum up all pipes in group
                        With WkspGroups.Group(ObjectIndex1)
                            NumItems = .NumPipes
                            For ListIndex = 1 To NumItems
                                PipeIndex = .PipeIndex(ListIndex)
                                GetCurrentSolverValue = GetCurrentSolverValue + PipeOutputValues(PipeIndex)
                            Next ListIndex
                        End With

                    End If
                End If

            Case Else
                'no group, so nothing to do here
        End Select

    End Function

    '************************************************************************************
    'Checks goal and adds error message if invalid goal
    'Parameters:
    '   ErrorString [input / output] - string of error messages, appended to if problem with goal
    '   ObjectIndex [input] - index of object associated with goal, passed separately since this
    '      index must translate to the program reference where user works with goal, such as if
    '      junction object TYPE changes, the object array holding the junction changes
    '   ObjectTag [input] - Object tag, passed separately for same reasons as ObjectIndex
    '   IsRunTimeCheck [input] - True during run in case need to skip some checks that are only applicabe to
    '      pre-run setup
    'Updates: none
    'Returns:
    '   Checks goal and adds error message if invalid goal
    'Errors: none at this time
    '************************************************************************************

    Friend Function CheckGoal(ByRef ErrorString As String, ByRef ObjectIndex As Integer, ByRef ObjectTag As String, Optional ByVal IsRunTimeCheck As Boolean = False) As Boolean

        Dim IsValid As Boolean
        Dim ErrorText As String

        'Assume good goal until disprove
        IsValid = True
        ' Set here so each early Exit Function below returns True.
        CheckGoal = IsValid

        'if no object then assume ok at this time (in case edit type to undefined while defining goal, be confusing to identify as an error until get more into defining it)
        If ObjectIndex <= 0 Then Exit Function

        'make sure not out of range
        Select Case ObjectType
            Case PIPE_OBJECT
                ' An index past the workspace arrays is passed as valid here. The main program
                ' setup reports it, and the checks below are not reached.
                If ObjectIndex > MaxPipeIndex Then
                    Exit Function 'object doesn't exist, so let main program setup catch error
                End If
            Case Is > 0
                If ObjectIndex > MaxJctIndex Then
                    Exit Function 'object doesn't exist, so let main program setup catch error
                End If
        End Select

        Select Case ObjectType
            ' Max/min goals read every member with one parameter, location and unit family taken
            ' from GroupMaxMinJctType, so the group must hold one kind of object.
            Case -2 'group max min
                Select Case GetGroupType(ObjectIndex, True)
                    Case GROUP_MULTIPLEJUNCTIONTYPES
                        IsValid = False
                        ErrorText = "is based on a Group which has multiple types of junctions."
                        ErrorText = ErrorText & " This type of goal only works with Groups which have all the same type of junction."
                    Case GROUP_MIXEDPIPESANDJCTS
                        IsValid = False
                        ErrorText = "is based on a Group which has both pipes and junctions."
                        ErrorText = ErrorText & " This type of goal only works with Groups which have either all pipes or all junctions of the same type."
                    Case GROUP_MINMISSING
                        IsValid = False
                        ErrorText = "is based on a group which has missing pipes and/or junctions in this scenario."
                    Case GROUP_NOPIPESORJCTS
                        IsValid = False
                        ErrorText = "does not have any pipes or junctions."
                    Case GROUP_CONTAINSGROUPS
                        IsValid = False
                        ErrorText = "has subgroups, which are not allowed in goal seek and control."
                End Select
            ' A group sum adds members whatever their type, so mixed groups are allowed here.
            Case -1 'group sum
                Select Case GetGroupType(ObjectIndex, True)
                    Case GROUP_MINMISSING
                        IsValid = False
                        ErrorText = "is based on a group which has missing pipes and/or junctions in this scenario."
                    Case GROUP_NOPIPESORJCTS
                        IsValid = False
                        ErrorText = "does not have any pipes or junctions."
                    Case GROUP_CONTAINSGROUPS
                        IsValid = False
                        ErrorText = "has subgroups, which are not allowed in goal seek and control."
                End Select

                ' Checked only at run time, under the database and solver settings in force then.
                ' Group sum values are read in solver units, but these settings would switch the
                ' goal to user units.
                If IsRunTimeCheck Then
                    If (SystemData.DatabaseSource = Databases.DynamicGasMixing Or SystemData.DatabaseSource = Databases.Default) And SolutionData.ConcentrationBalance Then
                        If IsStdNormFlow(GoalValueUnits) Then
                            IsValid = False
                            ErrorText = "is a Group Sum Goal which cannot use dynamic gas mixing with 'Normal' or 'Standard' volumetric flow rate units at the same time."
                        End If
                    End If
                End If

            Case PIPE_OBJECT
                Select Case ParameterType
                    Case 0, 1, 2, 9, 10, 11, 12, 19, 22
                        If PipeObj(ObjectIndex).SpecialCondition = SpecCondEnum.SPECIAL_CLOSED Or Not String.IsNullOrEmpty(PipeObj(ObjectIndex).PipeClosedBy) Then
                            IsValid = False
                            ErrorText = "has a goal for " & GetGSCGoalText(ObjectType, ParameterType) & " but it is closed and has no flow."
                        End If
                    Case 13, 14, 15, 17, 18, 20, 21, 23, 24, 25, 27
                        If Not IsHeatTransferModeled() Then
                            IsValid = False
                            ErrorText = "has a goal for " & GetGSCGoalText(ObjectType, ParameterType) & " but heat transfer is not being modeled."
                        ElseIf PipeObj(ObjectIndex).SpecialCondition = SpecCondEnum.SPECIAL_CLOSED Or Not String.IsNullOrEmpty(PipeObj(ObjectIndex).PipeClosedBy) Then
                            IsValid = False
                            ErrorText = "has a goal for " & GetGSCGoalText(ObjectType, ParameterType) & " but is closed and has no flow."
                        End If
                    Case 16 'heat rate
                        If Not IsHeatTransferModeled() Then
                            IsValid = False
                            ErrorText = "has a goal for " & GetGSCGoalText(ObjectType, ParameterType) & " but heat transfer is not being modeled."
                        ElseIf PipeObj(ObjectIndex).HeatTransferModel <> HT.Convection And PipeObj(ObjectIndex).HeatTransferModel <> HT.Convection_HeatFlux And PipeObj(ObjectIndex).HeatTransferModel <> HT.Convection_HeatTrace And PipeObj(ObjectIndex).HeatTransferModel <> HT.BuriedPipe Then
                            IsValid = False
                            ErrorText = "has a goal for " & GetGSCGoalText(ObjectType, ParameterType) & " and it's heat transfer model must be Convective but it's not."
                        ElseIf PipeObj(ObjectIndex).SpecialCondition = SpecCondEnum.SPECIAL_CLOSED Or Not String.IsNullOrEmpty(PipeObj(ObjectIndex).PipeClosedBy) Then
                            IsValid = False
                            ErrorText = "has a goal for " & GetGSCGoalText(ObjectType, ParameterType) & " but is closed and has no flow."
                        End If
                    Case Else
                        'nothing to check
                End Select

            Case 5, 6, 8, 10, 12, 13, 14, 20, 21
                'nothing for these

            Case MultiLeg
                With JctObj(ObjectIndex).JBranch
                    Select Case ParameterType
                        Case 0, 1
                            If JctObj(ObjectIndex).NumberOfPipes > 2 Then
                                IsValid = False
                                ErrorText = "has more than two pipes."
                            End If
                        Case 2 To 5
                            'nothing
                        Case Else
                            Call WriteLog()
                    End Select
                End With

            Case 9 'control valve
                With JctObj(ObjectIndex).JControlValve
                    Select Case ParameterType
                        Case 0, 1   'flow
                            If JctObj(ObjectIndex).SpecialCondition = SpecCondEnum.SPECIAL_CLOSED Then
                                IsValid = False
                                ErrorText = "has a closed special condition."
                            ElseIf .ValveType = GlobalDeclarations.FCV And JctObj(ObjectIndex).SpecialCondition = SpecCondEnum.SPECIAL_NONE Then    'no more input dP or Q for FCV
                                IsValid = False
                                ErrorText = "has a goal for flow while the valve itself is a flow control valve."
                                ErrorText = ErrorText & " This type of goal only works with pressure control valves."
                            End If
                        Case 2, 3   'input delta P or delta H instead
                            If (.ValveType = GlobalDeclarations.PRV Or .ValveType = GlobalDeclarations.PSV) And JctObj(ObjectIndex).SpecialCondition = SpecCondEnum.SPECIAL_NONE Then
                                IsValid = False
                                ErrorText = "has a goal for pressure/head while the valve itself is a pressure control valve."
                                ErrorText = ErrorText & " This type of goal only works with pressure drop or flow control valves."
                            End If
                        Case 6   'input PDC ValveType instead
                            If .ValveType = PDCV And JctObj(ObjectIndex).SpecialCondition = SpecCondEnum.SPECIAL_NONE Then
                                IsValid = False
                                ErrorText = "has a goal for pressure/head loss while the valve itself is a pressure drop control valve."
                                ErrorText = ErrorText & " This type of goal only works with non-pressure drop control valves."
                            End If
                        Case 8   'valve Cv
                            If JctObj(ObjectIndex).SpecialCondition <> SpecCondEnum.SPECIAL_NONE Then
                                IsValid = False
                                ErrorText = "has a goal for valve Cv but also has a special condition."
                            End If
                        Case 11   'valve Kv
                            If JctObj(ObjectIndex).SpecialCondition <> SpecCondEnum.SPECIAL_NONE Then
                                IsValid = False
                                ErrorText = "has a goal for valve Kv but also has a special condition."
                            End If
                        Case 9   'valve open percent
                            If .OpenPctInfo.NumDataPoints <= 1 Then
                                IsValid = False
                                ErrorText = "has a goal for valve open percent but does not have open percent data."
                            End If
                        Case 10   'heat rate
                            If Not IsHeatTransferModeled() Then
                                IsValid = False
                                ErrorText = "has a goal for " & GetGSCGoalText(ObjectType, ParameterType) & " but heat transfer is not being modeled."
                            ElseIf JctObj(ObjectIndex).SpecialCondition = SpecCondEnum.SPECIAL_CLOSED Or Not String.IsNullOrEmpty(JctObj(ObjectIndex).JctClosedBy) Then
                                IsValid = False
                                ErrorText = "has a goal for " & GetGSCGoalText(ObjectType, ParameterType) & " but is closed and has no flow."
                            End If
                        Case Else
                            Call WriteLog()
                    End Select
                End With

            Case 3
                'nothing for these

            Case JunctionTypeEnum.HEAT_EXCH
                With JctObj(ObjectIndex).JHeatExch
                    Select Case ParameterType
                        Case 0   'heat rate
                            If Not IsHeatTransferModeled() Then
                                IsValid = False
                                ErrorText = "has a goal for " & GetGSCGoalText(ObjectType, ParameterType) & " but heat transfer is not being modeled."
                            ElseIf .HexType = HexEnum.HexHeatInConstant Then
                                IsValid = False
                                ErrorText = "has a goal for heat rate but is an assigned heat rate heat exchanger."
                                ErrorText = ErrorText & " This type of goal only works on non-assigned heat rate heat exchangers."
                            End If
                        Case 5   'temperature
                            If Not IsHeatTransferModeled() Then
                                IsValid = False
                                ErrorText = "has a goal for " & GetGSCGoalText(ObjectType, ParameterType) & " but heat transfer is not being modeled."
                            ElseIf (.HexType = HexEnum.HexControlledDischargeTempStatic Or .HexType = ecHeatExchangerTypeEnum.FiredPipeline) And Object1Location = 2 And Not Differential Then 'outlet temp
                                'no more input of outlet temp as such
                                IsValid = False
                                ErrorText = "has a goal for outlet temperature while the heat exchanger itself is a controlled discharge temperature."
                                ErrorText = ErrorText & " This type of goal only works with heat exchangers that are not controlled discharge temperature."
                            End If
                            ' If the outlet temperature check above also failed, ErrorText now
                            ' holds only the message from this check.
                            If .HexType = HexEnum.HexTemperatureStagRise And Differential Then
                                'only check these if same object involved. If different objects then have to leave
                                'problems for runtime
                                If Object1Tag = Object2Tag And Object1Location <> Object2Location Then
                                    ' Only a differential between two locations of the same heat
                                    ' exchanger is rejected here. Differentials across different
                                    ' objects are left to run time.
                                    IsValid = False
                                    ErrorText = "has a goal for temperature differential while the heat exchanger itself is a fixed temperature rise type."
                                    ErrorText = ErrorText & " This type of goal only works with heat exchangers that are not fixed temperature rise types."
                                End If
                            End If
                            If .HexType = HexEnum.HexEnthalpyStagRise And Differential Then
                                'only check these if same object involved. If different objects then have to leave
                                'problems for runtime
                                If Object1Tag = Object2Tag And Object1Location <> Object2Location Then
                                    IsValid = False
                                    ErrorText = "has a goal for temperature differential while the heat exchanger itself is a fixed enthalpy rise type."
                                    ErrorText = ErrorText & " This type of goal only works with heat exchangers that are not fixed enthalpy rise types."
                                End If
                            End If
                        Case 1, 2, 3, 4
                            'no checks
                        Case Else
                            Call WriteLog()
                    End Select
                End With

            Case 4
                'nothing

            Case JunctionTypeEnum.PUMP
                With JctObj(ObjectIndex).JPump
                    Select Case ParameterType
                        Case 0, 1   'flow
                            If .PumpType = ecPumpTypeEnum.givenQ Or .PumpType = ecPumpTypeEnum.BestEffPt Then        'no more givenQ - use giveHead instead
                                IsValid = False
                                ErrorText = "has a goal for flow but is an assigned flow type pump."
                                ErrorText = ErrorText & " This type of goal only works on non-assigned flow pumps."
                            ElseIf .PumpType = ecPumpTypeEnum.UsePumpCurves And .ControlType <> PumpControlTypeEnum.ConstantFlow Then
                                IsValid = False
                                ErrorText = "has a flow or pressure controller to vary speed."
                                ErrorText = ErrorText & " If there is a pump curve, this type of goal requries a fixed speed pump."
                            End If
                        Case 2, 3, 4, 5   'pressure/head
                            If .PumpType = ecPumpTypeEnum.UsePumpCurves And .ControlType <> PumpControlTypeEnum.ConstantFlow Then
                                IsValid = False
                                ErrorText = "has a goal for pressure/head while the pump itself has a controller."
                                ErrorText = ErrorText & " This type of goal only works with pumps without controllers."
                            End If
                        Case 6, 7   'pressure/head rise
                            If .PumpType = ecPumpTypeEnum.FixedPressureRise Or .PumpType = ecPumpTypeEnum.FixedHeadRise Then
                                IsValid = False
                                ErrorText = "has a goal for pressure/head rise but is already a fixed pressure/head rise type pump."
                                ErrorText = ErrorText & " This type of goal only works with non-fixed pressure/head rise pumps."
                            End If
                        Case 8, 9
                            'nothing
                        Case 12   '% of BEP
                            If .PumpType <> ecPumpTypeEnum.UsePumpCurves Then
                                IsValid = False
                                ErrorText = "has a goal for % of BEP but does not have pump curve data."
                                ErrorText = ErrorText & " This type of goal only works with pump curve analysis type pumps."
                            ElseIf .PumpType = ecPumpTypeEnum.UsePumpCurves And Not .EfficiencyDataExists(0) Then
                                IsValid = False
                                ErrorText = "has a goal for % of BEP but does not have efficiency or power curve data."
                            End If
                        Case 13
                            'nothing
                        Case Else
                            Call WriteLog()
                    End Select
                End With

            Case 2
                'nothing

            Case JunctionTypeEnum.SPRAY
                With JctObj(ObjectIndex).JSpray
                    Select Case ParameterType
                        Case 0, 1   'flow
                            If JctObj(ObjectIndex).SpecialCondition = SpecCondEnum.SPECIAL_CLOSED Then
                                IsValid = False
                                ErrorText = "has a goal for flow but is closed."
                            End If
                        Case Else
                            Call WriteLog()
                    End Select
                End With

            Case JunctionTypeEnum.TEE_AND_WYE
                With JctObj(ObjectIndex).JTeeWye
                    Select Case ParameterType
                        Case 0 To 3
                            'nothing
                        Case Else   '(used to trap dPX here, but not any more)
                            Call WriteLog()
                    End Select
                End With

            Case 27
                'nothing

        End Select

        'check for any problems
        If Not IsValid Then
            ' Only the ErrorText of the last failing check is reported. A line break goes between
            ' messages but not before the first one, giving text like "Pipe 12 has a goal ...
            ' Cannot use as a goal."
            Select Case ObjectType
                Case Is > 0
                    If Not String.IsNullOrEmpty(ErrorString) Then ErrorString = ErrorString & vbCrLf
                    ErrorString = ErrorString & JunctionTypeText(ObjectType) & " junction " & ObjectTag
                    ErrorString = ErrorString & " " & ErrorText
                    ErrorString = ErrorString & " Cannot use as a goal."
                Case PIPE_OBJECT
                    If Not String.IsNullOrEmpty(ErrorString) Then ErrorString = ErrorString & vbCrLf
                    ErrorString = ErrorString & "Pipe " & ObjectTag
                    ErrorString = ErrorString & " " & ErrorText
                    ErrorString = ErrorString & " Cannot use as a goal."
                Case -1, -2
                    If Not String.IsNullOrEmpty(ErrorString) Then ErrorString = ErrorString & vbCrLf
                    ErrorString = ErrorString & "Group " & ObjectTag
                    ErrorString = ErrorString & " " & ErrorText
                    ErrorString = ErrorString & " Cannot use as a goal."
            End Select
        End If

        ' ErrorString is only appended to and never cleared, so the caller resets it.
        CheckGoal = IsValid

    End Function

    '************************************************************************************
    'Initializes GCS goals
    'Parameters: none
    'Updates: 
    '   mvarInitialValue
    'Returns: none
    'Errors: - currently none (don't know if any now)
    '************************************************************************************

    Friend Sub InitializeGoal()
        ' Reads from results in memory, not output files. InitialValue returns this value
        ' unchanged until InitializeGoal is called again.
        mvarInitialValue = GetCurrentSolverValue(False)
    End Sub

    '************************************************************************************
    'Updates the value of a goal from the current solution
    'Parameters:
    '   PipeIndex[input] - index of the pipe in the workspace
    '   Location[input] - location of where to look at in goal object for getting the goal parameter value
    '   UseOutputFile[input] - True to use saved output files, False to use those currently in memory
    '   (optional, default is false)
    'Updates: none
    'Returns: variable of the currently searched for goal parameter type for the pipe in solver units
    'Errors: - currently none (don't know if any now)
    '************************************************************************************

    Private Function GetPipeSolverValue(ByRef PipeIndex As Integer, ByRef Location As Integer, ByVal UseOutputFile As Boolean) As Double

        ' Returns 0 for index 0 or for a special condition value, so a flagged pipe reads as zero
        ' rather than as the flag.
        Dim OutParam As Integer, NumParams As Integer
        Dim PipeOutputValues() As Double

        If PipeIndex = 0 Then Exit Function

        'gets the param number of the goal depending on location but ignoring the pipe type (0=pipe)
        OutParam = GetGSCGoalOutParam(PIPE_OBJECT, ParameterType, Location)

        ' A positive OutParam is a normal pipe output. Zero or negative selects a heat transfer
        ' output numbered by its absolute value.
        If OutParam > 0 Then

            ' Sized just large enough to index PipeIndex.
            ReDim PipeOutputValues(PipeIndex)

            'load current pipe value into array
            If SolveGoalInUserUnits Then
                ' GoalValueUnits is passed only when SolveGoalInUserUnits is True, matching how
                ' SetupSolver left GoalValueSolver.
                Call GetPipeOutputVars(PipeOutputValues, OutParam, GoalValueUnits, PipeIndex, False, True, -1, UseOutputFile)
            Else
                Call GetPipeOutputVars(PipeOutputValues, OutParam, "", PipeIndex, False, False, -1, UseOutputFile)
            End If

            'retrieve goal parameter value, but only if value is a "real" (not special condition) value
            If PipeOutputValues(PipeIndex) > GetSpecialOutputFlags(0, True) Then
                GetPipeSolverValue = PipeOutputValues(PipeIndex)
            Else
                GetPipeSolverValue = 0.0#
            End If
        Else
            ReDim PipeOutputValues(MaxPipeIndex)
            If SolveGoalInUserUnits Then
                NumParams = Math.Abs(OutParam)
                Call GetPipeHTOutputVars(PipeOutputValues, NumParams, GoalValueUnits, PipeIndex, UseOutputFile, True)
            Else
                NumParams = Math.Abs(OutParam)
                Call GetPipeHTOutputVars(PipeOutputValues, NumParams, "", PipeIndex, UseOutputFile, True)
            End If
            'retrieve goal parameter value, but only if value is a "real" (not special condition) value
            If PipeOutputValues(PipeIndex) > GetSpecialOutputFlags(0, True) Then
                GetPipeSolverValue = PipeOutputValues(PipeIndex)
            Else
                GetPipeSolverValue = 0.0#
            End If
        End If

    End Function

    '************************************************************************************
    'Updates the value of a goal from the current solution
    'Parameters:
    '   JctIndex[input] - index of junction in workspace
    '   Location[input] - location of where to look at in goal object for getting the goal parameter value
    '   UseOutputFile[input] - True to use saved output files, False to use those currently in memory
    '      (optional, default is false)
    'Updates: none
    'Returns: variable of the currently searched for goal parameter type for the junction in solver units
    'Errors: - currently none (don't know if any now)
    '************************************************************************************

    Private Function GetJctSolverValue(ByRef JctIndex As Integer, ByRef Location As Integer, ByVal UseOutputFile As Boolean) As Double

        'Use the appropriate subroutine for getting actual output values for direct goals
        'NOTE: Define values in units used for solving goals (not necessarily user set units)

        Dim OutParam As Integer, ObjType As Integer
        Dim JctValues() As Double
        Dim ItemNumbers() As Integer
        Dim JctOutputValues() As Double

        If JctIndex = 0 Then Exit Function

        ' For a group max/min, the member's output parameter is looked up by the group's junction
        ' type, not by ObjectType.
        If ObjectType = -2 Then
            ObjType = GroupMaxMinJctType
        Else
            ObjType = ObjectType
        End If

        OutParam = GetGSCGoalOutParam(ObjType, ParameterType, Location)
        ' A positive OutParam reads the general junction output. Otherwise a type specific summary
        ' output is read, numbered by the absolute value.
        If OutParam > 0 Then

            ReDim JctValues(JctIndex)

            'load current junction value into array
            If SolveGoalInUserUnits Then
                Call GetJctOutputVars(JctValues, OutParam, GoalValueUnits, JctIndex, True, -1, UseOutputFile, 3, True)
            Else
                Call GetJctOutputVars(JctValues, OutParam, "", JctIndex, False, -1, UseOutputFile, 3, True)
            End If

            'retrieve goal parameter value, but only if value is a "real" (not special condition) value
            If JctValues(JctIndex) > GetSpecialOutputFlags(0, True) Then
                GetJctSolverValue = JctValues(JctIndex)
            Else
                GetJctSolverValue = 0.0#
            End If
        Else
            ' The summary readers take a list of items, so a one-item list holding just this
            ' junction is used.
            ReDim JctOutputValues(1)
            ReDim ItemNumbers(1)
            ItemNumbers(1) = JctIndex

            ' A type not listed here leaves JctOutputValues(1) at 0, so the result is 0.
            Select Case ObjType
                Case 8, 9, 10, 21, 27   'valve types
                    If SolveGoalInUserUnits Then
                        Call GetValveSumOutputVars(1, ItemNumbers, JctOutputValues, Math.Abs(OutParam), GoalValueUnits, 1, True, -1, UseOutputFile)
                    Else
                        Call GetValveSumOutputVars(1, ItemNumbers, JctOutputValues, Math.Abs(OutParam), "", 1, False, -1, UseOutputFile)
                    End If
                Case JunctionTypeEnum.PUMP
                    If SolveGoalInUserUnits Then
                        Call GetPumpSumOutputVars(1, ItemNumbers, JctOutputValues, Math.Abs(OutParam), GoalValueUnits, 1, True, True, -1, UseOutputFile)
                    Else
                        Call GetPumpSumOutputVars(1, ItemNumbers, JctOutputValues, Math.Abs(OutParam), "", 1, True, False, -1, UseOutputFile)
                    End If
                Case JunctionTypeEnum.HEAT_EXCH
                    If SolveGoalInUserUnits Then
                        Call GetHexSumOutputVars(1, ItemNumbers, JctOutputValues, Math.Abs(OutParam), GoalValueUnits, 1, True, -1, UseOutputFile)
                    Else
                        Call GetHexSumOutputVars(1, ItemNumbers, JctOutputValues, Math.Abs(OutParam), "", 1, False, -1, UseOutputFile)
                    End If
                Case JunctionTypeEnum.TANK
                    If SolveGoalInUserUnits Then
                        Call GetTankSumOutputVars(1, ItemNumbers, JctOutputValues, Math.Abs(OutParam), GoalValueUnits, 1, True, -1, UseOutputFile)
                    Else
                        Call GetTankSumOutputVars(1, ItemNumbers, JctOutputValues, Math.Abs(OutParam), "", 1, False, -1, UseOutputFile)
                    End If
            End Select

            'retrieve goal parameter value, but only if value is a "real" (not special condition) value
            If JctOutputValues(1) > GetSpecialOutputFlags(0, True) Then
                GetJctSolverValue = JctOutputValues(1)
            Else
                GetJctSolverValue = 0.0#
            End If
        End If

    End Function

    Friend ReadOnly Property InitialValue() As Single
        Get
            InitialValue = mvarInitialValue
        End Get
    End Property

    Friend ReadOnly Property GoalSteady() As Boolean
        Get
            GoalSteady = mvarGoalSteady
        End Get
    End Property

    '************************************************************************************
    'Returns index of junction or pipe for Group max/min goal
    '************************************************************************************

    Friend ReadOnly Property MaxMinObjIndex() As Integer
        Get
            MaxMinObjIndex = mvarMaxMinObjIndex
        End Get
    End Property

    '************************************************************************************
    'Returns goal value in solver units
    '************************************************************************************

    Friend ReadOnly Property GoalActualSolver() As Single
        Get
            GoalActualSolver = mvarGoalActualSolver
        End Get
    End Property

    '************************************************************************************
    'Returns goal value in user units
    '************************************************************************************

    Friend ReadOnly Property GoalActualUser As Single
        Get
            GoalActualUser = mvarGoalActualUser
        End Get
    End Property

    '************************************************************************************
    'Gets or forces current goal value (in solver units)
    'Parameters:
    '   NewVal [input] - forced value (optional, only used if ForceNewVal is True)
    '   ForceNewVal [input] - True to force new value (otherwise just gets current value) (optional)
    '   UseOutputFile[input] - True to use saved output files, False to use those currently in memory
    '      (optional, default is false)
    'Updates:
    '   mvarGoalActualSolver
    '   mvarGoalActualUser
    'Returns: none
    'Errors: none at this time
    '************************************************************************************

    Friend Sub SetGoalValueSolver(Optional ByRef NewVal As Single = 0!, Optional ByRef ForceNewVal As Boolean = False, Optional ByVal UseOutputFile As Boolean = False)

        Dim UnitNum, GoalObjType As Integer
        Dim BaseUnit As String
        Dim PAmbient As Single

        'get current value
        If ForceNewVal Then
            ' A forced value is taken as already in solver units, and it is still converted for
            ' the user value below.
            mvarGoalActualSolver = NewVal
        Else
            mvarGoalActualSolver = GetCurrentSolverValue(UseOutputFile)
        End If

        'get user units version
        If UnitsExist(GoalValueUnits) And Not SolveGoalInUserUnits Then
            ' Uses the same unit family lookup as SetupSolver, so the user value comes out in the
            ' units the goal was entered in.
            If ObjectType = -2 Then
                Call UpdateGroupObjectType()
                GoalObjType = GroupMaxMinJctType
            Else
                GoalObjType = ObjectType
            End If
            UnitNum = GetGSCGoalUnitType(GoalObjType, ParameterType, Differential)
            BaseUnit = UnitFamily(UnitNum).BaseUnit
            Select Case UnitNum
                Case UnitFamilyEnum.Pressure  'is either pressure or head unit family, need to see which type of parameter is being looked at
                    'pressure differences are insensitive to ambient, so use default conversion
                    If IsPressAbsolute(GoalValueUnits) Or SystemData.AmbientPressureVariation = AmbientPressureVariationEnum.ConstantPressure Then
                        mvarGoalActualUser = ConvertPressure(mvarGoalActualSolver, BaseUnit, GoalValueUnits)
                    Else
                        'Need base ambients for this since haven't run solver yet and
                        'ambients not directly input or or look with getPAmbientAt otherwise
                        Select Case ObjectType
                            Case PIPE_OBJECT
                                PAmbient = GetPAmbientAt(PressureAmbientLocationEnum.UsePipeIndex, ObjectIndex1, Object1Location)
                            Case Is > 0
                                PAmbient = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, , , JctObj(ObjectIndex1).JctElevation(Object1Location))
                            Case Else
                                'group not allowed for pressure or heads so never get here
                        End Select
                        mvarGoalActualUser = ConvertPressure(mvarGoalActualSolver, BaseUnit, GoalValueUnits, PAmbient)
                    End If
                Case UnitFamilyEnum.Acceleration, UnitFamilyEnum.ValveKV
                    mvarGoalActualUser = ConvertPressure(mvarGoalActualSolver, BaseUnit, GoalValueUnits)
                Case UnitFamilyEnum.Temperature
                    If Differential Then
                        ' The difference factor has no offset, so 18 deg. R becomes 10 deg. C.
                        mvarGoalActualUser = mvarGoalActualSolver * GetConversionFactor(UnitFamilyEnum.TemperatureDifference, "deg. R", GoalValueUnits)
                    Else
                        mvarGoalActualUser = ConvertTemperature(mvarGoalActualSolver, "deg. R", GoalValueUnits)
                    End If
                Case Else
                    mvarGoalActualUser = mvarGoalActualSolver * GetConversionFactor(UnitNum, BaseUnit, GoalValueUnits)
            End Select
        Else
            'in solver units, so take solver value
            mvarGoalActualUser = mvarGoalActualSolver
        End If

    End Sub

    '************************************************************************************
    'Keeps group type (for group max/min) up to date
    'Parameters: none
    'Updates:
    '   GroupMaxMinJctType
    'Returns: none
    'Errors: none
    '************************************************************************************

    Friend Sub UpdateGroupObjectType()
        ' For a valid max/min group, the result of GetGroupType is used as the junction type. The
        ' other GROUP_ codes it can return are rejected by CheckGoal.
        If ObjectType <> -2 Or ObjectIndex1 = 0 Then
            GroupMaxMinJctType = GROUP_UNDEFINED
        Else
            GroupMaxMinJctType = GetGroupType(ObjectIndex1, True)
        End If
    End Sub

    '************************************************************************************
    'Sets pointers to solver objects for fast lookup
    'Parameters: none
    'Updates:
    '   ObjectIndex1
    '   ObjectIndex2
    'Returns: none
    'Errors: none
    '************************************************************************************

    Friend Sub SetObjectIndices()

        If EXE_Mode Then On Error Resume Next

        Select Case ObjectType
            Case PIPE_OBJECT
                ' Pipe and junction tags are held as text and converted to numbers for lookup.
                ' Group tags are looked up by name among general groups.
                ObjectIndex1 = PipeIndexFromTag(CInteger(Object1Tag))
                If Differential Then
                    ObjectIndex2 = PipeIndexFromTag(CInteger(Object2Tag))
                End If
            Case Is > 0
                ObjectIndex1 = JctIndexFromTag(CInteger(Object1Tag))
                If Differential Then
                    ObjectIndex2 = JctIndexFromTag(CInteger(Object2Tag))
                End If
            Case Is < 0
                ObjectIndex1 = WkspGroups.GetGroupNameIndex(Object1Tag, Group_Cls.grouptypeEnum.grouptypeGeneral)
                'Object2Tag not used
        End Select

    End Sub

    '************************************************************************************
    'Returns summary of calculated output to restore after a run, such as in analysis setup
    'Parameters: none
    'Updates: none
    'Returns: summary of calculated output
    'Errors: none
    '************************************************************************************

    Friend Function ArchiveOutput() As String

        If EXE_Mode Then On Error Resume Next

        ' Field order must match UnarchiveOutput: goal ID, GoalValueSolver, then MaxMinObjIndex.
        ' The second field is the target in solver units, not the actual value.
        ArchiveOutput = CDecimalWrite(ToSTR(GoalID))
        ArchiveOutput = ArchiveOutput & "," & CDecimalWrite(ToSTR(GoalValueSolver))
        ArchiveOutput = ArchiveOutput & "," & CDecimalWrite(ToSTR(mvarMaxMinObjIndex))

    End Function

    '************************************************************************************
    'Places previously archived output (such as in pre-run check) into allocated areas as if
    'the optimizer had just run
    'Parameters:
    '   ArchiveString [input] - archived string of output values
    'Updates:
    '   mvarMaxMinObjIndex [output]
    '   mvarGoalActualSolver [output]
    '   mvarGoalActualUser [output]
    'Returns: none
    'Errors: none
    '************************************************************************************

    Friend Sub UnarchiveOutput(ByRef ArchiveString As String)

        Dim LoopIndex As Integer
        Dim FieldIndex As Integer
        Dim TempGoalID As Integer
        Dim TempGoalValue As Single

        If EXE_Mode Then On Error Resume Next

        LoopIndex = 1
        ' The ID and goal value are read only to move past them. Only the max/min index is kept,
        ' and the actual values are recalculated from current results by SetGoalValueSolver.
        GetIntegerData(ArchiveString, LoopIndex, 0, TempGoalID, FieldIndex)
        GetSingleData(ArchiveString, LoopIndex, 0, TempGoalValue, FieldIndex)
        GetIntegerData(ArchiveString, LoopIndex, 0, mvarMaxMinObjIndex, FieldIndex)

        'recalc goal actuals
        Call SetGoalValueSolver()

    End Sub

    '************************************************************************************
    'Checks goal solution result and sees if goal at limits
    'Parameters: ErrorMessage [output] - error message (if any) from checking goal
    'Updates: none
    'Returns: True if goal value valid
    'Errors: none
    '************************************************************************************

    Friend Function CheckGoalResult(ByRef ErrorMessage As String) As Boolean
        ' Compares the actual value in user units against GoalValue, with a tolerance that depends
        ' on the size of GoalValue. GoalOperator is not read here.
        Dim GoalMessageArgs As New List(Of String)

        Dim IsValid As Boolean

        IsValid = True
        ' Cleared and never set again here. Failures are reported through MessageManager with the
        ' goal text first and the actual text second.
        ErrorMessage = ""

        GoalMessageArgs.Add(ToSTR(GoalValue) & " " & GoalValueUnits)
        GoalMessageArgs.Add(FormatStandard(mvarGoalActualUser) & " " & GoalValueUnits)

        ' Above 0.1 in magnitude the comparison uses NearRealNumbers with 0.995.
        If Math.Abs(GoalValue) > 0.1 Then
            If Not NearRealNumbers(mvarGoalActualUser, GoalValue, 0.995) Then
                IsValid = False
                MessageManager.addMessage(MessageMgr.messageTypeEnum.InvalidGSCGoal, GoalMessageArgs)
            End If
        ElseIf GoalValue = 0 Then
            ' An exact zero goal uses an absolute band of 0.01, so an actual of 0.008 passes and
            ' 0.012 fails.
            If Math.Abs(mvarGoalActualUser - GoalValue) > 0.01 Then
                IsValid = False
                MessageManager.addMessage(MessageMgr.messageTypeEnum.InvalidGSCGoal, GoalMessageArgs)
            End If
        Else
            ' Small nonzero goals use a relative band of 0.1%. For a goal of 0.05, an actual of
            ' 0.05004 is off by 0.08% and passes, while 0.0501 is off by 0.2% and fails.
            If Math.Abs((mvarGoalActualUser - GoalValue) / GoalValue) > 0.001 Then
                IsValid = False
                MessageManager.addMessage(MessageMgr.messageTypeEnum.InvalidGSCGoal, GoalMessageArgs)
            End If
        End If

        CheckGoalResult = IsValid

    End Function

End Class
