' Keeps a tank's liquid level as a current value and a previous-time value, exposes per-index
' event settings and tank geometry, and applies one junction parameter change at a time. The
' liquid-level properties either treat both stored levels as one, or let a LiqLevelEnum argument
' choose which level is read or written. ChangeJctSpecificParams sets the units, gets a candidate
' value from ChangeSingleValue or ChangeIntegerValue, and validates it. If any check fails, it
' puts the old units back. GetPropertyDefinedString is a stateful iterator over mvarPropDefString
' and mvarPropDefStatus, driven by the PrevLineNumber value the caller passes in and gets back.
' MakeTempJctTypeMDSettings snapshots the mixing parameters into mvarMDStore, and
' ResetJctTypeMDToTempSettings later restores or discards that snapshot, so the snapshot must be
' made first.
Partial Class Tank

    ''' <summary>
    ''' Current and previous-time liquid height; the LiquidHeightFt setter writes both together
    ''' whenever DifferenceMethod or TankType is 0.
    ''' </summary>
    Private mvarLiquidHeightFt As Single
    Private mvarLiquidHeightPreviousTimeFt As Single

    ''' <summary>
    ''' Current and previous-time liquid elevation, kept as Double, with the same pairing rules as
    ''' the height fields.
    ''' </summary>
    Private mvarLiquidElevationFt As Double
    Private mvarLiquidElevationPreviousTimeFt As Double
    ''' <summary>
    ''' ChangeJctSpecificParams accepts only 0 or 1 here, and only in transient XTS analysis with a
    ''' nonzero TankType.
    ''' </summary>
    Public LiquidSurfaceType As Integer

    ''' <summary>
    ''' Changed through prmJctTankBottomElev, which accepts only a strictly positive value.
    ''' </summary>
    Public TankElevationBottom As Single
    Public TankElevationBottomUnits As String
    Private mvarTankVolumeData As RawDataSet

    ''' <summary>
    ''' Changed through prmJctTankArea, which rejects zero and negative values.
    ''' </summary>
    Public TankArea As Single '(ft2)
    Public TankAreaUnits As String

    ''' <summary>
    ''' Snapshot of the mixing parameters built by MakeTempJctTypeMDSettings;
    ''' ResetJctTypeMDToTempSettings(False) iterates it, so it must exist before that call.
    ''' </summary>
    Private mvarMDStore As DynamicArray

    ''' <summary>
    ''' Backing arrays for EventFirstObjectIndex and EventSecondObjectIndex, read and written by
    ''' index with no range check.
    ''' </summary>
    Private mvarEventFirstObjectIndex() As Integer
    Private mvarEventSecondObjectIndex() As Integer

    ''' <summary>
    ''' Indexed by connection position, 1 through NumJctTypePipes, not by pipe number.
    ''' </summary>
    Private mvarPipeDepthFt() As Single ' Used for Jct typically
    ''' <summary>
    ''' Count of used entries in the two parallel arrays below, which start at index 1; a status of
    ''' 0 means undefined and any other status means defined.
    ''' </summary>
    Private mvarNumPropDefs As Integer
    Private mvarPropDefString() As String
    Private mvarPropDefStatus() As Integer


    ''' <summary>
    ''' Two lookup modes. With PipeIndex at or below 0 (the default -1), ConnectionIndex is the
    ''' position itself. Otherwise the parent junction's pipe list is searched for that pipe number.
    ''' A position out of range, no parent junction, or no match leaves the Single default of 0.
    ''' </summary>
    Public ReadOnly Property PipeDepthFt(ByVal ConnectionIndex As Integer, Optional ByVal PipeIndex As Integer = -1) As Single
        Get
            ' In EXE_Mode any runtime error is skipped and the property returns whatever was
            ' assigned so far, which is 0 if nothing was.
            If EXE_Mode Then On Error Resume Next
            If PipeIndex <= 0 Then
                If (ConnectionIndex >= 1 And ConnectionIndex <= NumJctTypePipes) Then _
                    PipeDepthFt = mvarPipeDepthFt(ConnectionIndex)
            Else
                If ParentJctIndex > 0 Then
                    With JctObj(ParentJctIndex)
                        ' ConnectionIndex is reused as the loop counter; it is ByVal, so the
                        ' caller's value is unchanged. Example: if the junction's pipes are 7, 12,
                        ' 5 and PipeIndex is 12, the match is at position 2 and mvarPipeDepthFt(2)
                        ' is returned.
                        For ConnectionIndex = 1 To .NumberOfPipes
                            If .PipeIndex(ConnectionIndex) = PipeIndex Then
                                PipeDepthFt = mvarPipeDepthFt(ConnectionIndex)
                                Exit Property
                            End If
                        Next
                    End With
                End If
            End If
        End Get
    End Property

    Public Property LiquidElevationFt(ByVal LiqLevelType As LiqLevelEnum) As Double
        Get
            ' When DifferenceMethod or TankType is 0, the two stored levels are treated as one and
            ' the argument is ignored. Both operands of Or are always evaluated.
            If ComponentData.TransientControl.DifferenceMethod = 0 Or TankType = 0 Then
                LiquidElevationFt = mvarLiquidElevationFt
            Else
                Select Case LiqLevelType
                    Case LiqLevelEnum.LiqLevelInitial
                        LiquidElevationFt = mvarLiquidElevationPreviousTimeFt
                    Case LiqLevelEnum.LiqLevelHydro
                        LiquidElevationFt = mvarLiquidElevationFt
                    Case LiqLevelEnum.LiqLevelAll
                        ' LiqLevelAll names two values, so a read cannot return one; WriteLog is
                        ' called and the result stays 0.
                        WriteLog()
                End Select
            End If
        End Get
        Set(ByVal Value As Double)
            ' In the single-level case both fields get the value whatever LiqLevelType says, so a
            ' later read of either returns it. In the two-level case, setting LiqLevelInitial to
            ' 100 changes only the previous-time field, and a LiqLevelHydro read still returns the
            ' old current value.
            If ComponentData.TransientControl.DifferenceMethod = 0 Or TankType = 0 Then
                mvarLiquidElevationPreviousTimeFt = Value
                mvarLiquidElevationFt = Value
            Else
                Select Case LiqLevelType
                    Case LiqLevelEnum.LiqLevelInitial
                        mvarLiquidElevationPreviousTimeFt = Value
                    Case LiqLevelEnum.LiqLevelHydro
                        mvarLiquidElevationFt = Value
                    Case LiqLevelEnum.LiqLevelAll
                        mvarLiquidElevationPreviousTimeFt = Value
                        mvarLiquidElevationFt = Value
                End Select
            End If
        End Set
    End Property

    Public Property LiquidHeightFt(ByVal LiqLevelType As LiqLevelEnum) As Single
        Get
            If ComponentData.TransientControl.DifferenceMethod = 0 Or TankType = 0 Then
                LiquidHeightFt = mvarLiquidHeightFt
            Else
                Select Case LiqLevelType
                    Case LiqLevelEnum.LiqLevelInitial
                        LiquidHeightFt = mvarLiquidHeightPreviousTimeFt
                    Case LiqLevelEnum.LiqLevelHydro
                        LiquidHeightFt = mvarLiquidHeightFt
                    Case LiqLevelEnum.LiqLevelAll
                        ' As for elevation, a LiqLevelAll read logs and returns 0.
                        WriteLog()
                End Select
            End If
        End Get
        Set(ByVal Value As Single)
            ' Same pairing as the elevation setter: both fields in the single-level case,
            ' otherwise the selected one, or both for LiqLevelAll.
            If ComponentData.TransientControl.DifferenceMethod = 0 Or TankType = 0 Then
                mvarLiquidHeightPreviousTimeFt = Value
                mvarLiquidHeightFt = Value
            Else
                Select Case LiqLevelType
                    Case LiqLevelEnum.LiqLevelInitial
                        mvarLiquidHeightPreviousTimeFt = Value
                    Case LiqLevelEnum.LiqLevelHydro
                        mvarLiquidHeightFt = Value
                    Case LiqLevelEnum.LiqLevelAll
                        mvarLiquidHeightPreviousTimeFt = Value
                        mvarLiquidHeightFt = Value
                End Select
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each Event* property reads or writes one slot of its backing array with no bounds check. An
    ''' index outside the array's dimensions raises an IndexOutOfRangeException, unless EXE_Mode
    ''' error handling is active in the caller.
    ''' </summary>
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


    ''' <summary>
    ''' Same direct indexed pass-through as the Event* properties.
    ''' </summary>
    Public Property RepeatTransient(ByVal Index As Integer) As Boolean
        Get
            RepeatTransient = mvarRepeatTransient(Index)
        End Get
        Set(ByVal Value As Boolean)
            mvarRepeatTransient(Index) = Value
        End Set
    End Property

    Public Property TankVolumeData() As RawDataSet
        Get
            TankVolumeData = mvarTankVolumeData
        End Get
        Set(ByVal value As RawDataSet)
            mvarTankVolumeData = value
        End Set
    End Property


    ''' <summary>
    ''' Has no body, so calling it has no effect on the tank.
    ''' </summary>
    Public Sub TransientUpdate()

        'If we get this message that indicates that a change has been made. 
        '  because of undo functionality and the way it is set up, an objects changes
        '   apply immediately
    End Sub

    ''' <summary>
    ''' Returns chngerrNone on success. For each parameter, the current value is copied to a
    ''' temporary and passed with ChangeCode and the new value to ChangeSingleValue or
    ''' ChangeIntegerValue. The temporary is read back as the candidate and committed only if it
    ''' passes that case's checks. An unknown PrameterID returns chngerrInvalidParamID.
    ''' </summary>
    Public Function ChangeJctSpecificParams(ByRef PrameterID As ChangeParamsEnum, ByRef ChangeCode As ChangeCodeEnum,
        ByRef NewSingleParam As Single, ByRef NewIntParam As Integer, ByRef NewStringParam As String, Optional ByVal SetInfo As APISetInfo = Nothing,
                                 Optional ByVal NewUnitsParam As String = Nothing) As ChangeObjErrorEnum
        Dim returnval As ChangeObjErrorEnum
        Dim TempSingle As Single
        Dim TempInt As Integer
        ' Under EXE_Mode, runtime errors in the helper calls are skipped rather than raised.
        If EXE_Mode Then On Error Resume Next
        Dim checkvalue As Single
        Dim OldUnits As String
        returnval = ChangeObjErrorEnum.chngerrNone
        Select Case PrameterID
            Case ChangeParamsEnum.prmPipeOptLevel
                ' A flag of -1 blocks any change. Only 0, 2 and 3 are accepted, so a candidate of
                ' 1 or 4 returns chngerrParamValueInvalid and leaves OptimizeFlag unchanged.
                If OptimizeFlag <> -1 Then
                    TempInt = OptimizeFlag
                    ChangeIntegerValue(ChangeCode, NewIntParam, TempInt, returnval)
                    If returnval = ChangeObjErrorEnum.chngerrNone Then
                        Select Case TempInt
                            Case 0, 2, 3
                                OptimizeFlag = TempInt
                            Case Else
                                returnval = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End Select
                    End If
                Else
                    returnval = ChangeObjErrorEnum.chngerrParamValueInvalid
                End If
                ChangeJctSpecificParams = returnval
            Case ChangeParamsEnum.prmJctTankSurfPres
                ' Units are saved and then replaced before the value is checked, because the
                ' conversion below uses SurfacePressureUnits. Nothing or "None" keeps the current
                ' units, falling back to the solver's pressure units if they are not recognised.
                ' The saved units are put back if the change fails.
                OldUnits = SurfacePressureUnits
                If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                    If UnitsExist(SurfacePressureUnits) = False Then _
                        SurfacePressureUnits = SolverUnits(VariableEnum.Pressure)
                Else
                    SurfacePressureUnits = NewUnitsParam
                End If
                checkvalue = SurfacePressure
                ChangeSingleValue(ChangeCode, NewSingleParam, checkvalue, returnval)
                If returnval = ChangeObjErrorEnum.chngerrNone Then
                    ' A positive value is accepted directly. A zero or negative value is kept only
                    ' if ConvertPressure to psia gives a positive number, so 0 entered in psia is
                    ' rejected.
                    If checkvalue > 0 Then
                        SurfacePressure = checkvalue
                        ' Falls back to psia only on this positive-value path.
                        If UnitsExist(SurfacePressureUnits) = False Then _
                            SurfacePressureUnits = "psia"
                    Else
                        TempSingle = ConvertPressure(checkvalue, SurfacePressureUnits, "psia", -1)
                        If TempSingle > 0 Then
                            SurfacePressure = checkvalue
                        Else
                            returnval = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    End If
                End If
                If returnval <> ChangeObjErrorEnum.chngerrNone Then SurfacePressureUnits = OldUnits
                ChangeJctSpecificParams = returnval
            Case ChangeParamsEnum.prmJctTankTemp
                OldUnits = TemperatureUnits
                ' Temperature can be changed only when heat transfer is modeled; otherwise
                ' chngerrParamConflict is returned and the units are left as they were.
                If IsHeatTransferModeled() Then
                    If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                        If UnitsExist(TemperatureUnits) = False Then _
                            TemperatureUnits = SolverUnits(VariableEnum.Temperature)
                    Else
                        TemperatureUnits = NewUnitsParam
                    End If
                    checkvalue = Temperature
                    ChangeSingleValue(ChangeCode, NewSingleParam, checkvalue, returnval)
                    If returnval = ChangeObjErrorEnum.chngerrNone Then
                        ' Same rule as pressure, using Rankine: a nonpositive entry is kept only
                        ' if it converts to a positive deg. R value, so 0 deg. R is rejected.
                        If checkvalue > 0 Then
                            Temperature = checkvalue
                        Else
                            TempSingle = ConvertTemperature(checkvalue, TemperatureUnits, "deg. R")
                            If TempSingle > 0 Then
                                Temperature = checkvalue
                            Else
                                returnval = ChangeObjErrorEnum.chngerrParamValueInvalid
                            End If
                        End If
                    End If
                Else
                    returnval = ChangeObjErrorEnum.chngerrParamConflict
                End If
                If returnval <> ChangeObjErrorEnum.chngerrNone Then TemperatureUnits = OldUnits
                ChangeJctSpecificParams = returnval
            Case ChangeParamsEnum.prmJctTankLiqSurfElev
                ' Same units handling as pressure, using the solver's length units as the
                ' fallback.
                OldUnits = LiquidElevationUnits
                If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                    If UnitsExist(LiquidElevationUnits) = False Then _
                        LiquidElevationUnits = SolverUnits(VariableEnum.Length)
                Else
                    LiquidElevationUnits = NewUnitsParam
                End If
                checkvalue = LiquidElevation
                ChangeSingleValue(ChangeCode, NewSingleParam, checkvalue, returnval)
                If returnval = ChangeObjErrorEnum.chngerrNone Then
                    ' No conversion test here: any zero or negative elevation is rejected,
                    ' whatever the units.
                    If checkvalue > 0 Then
                        LiquidElevation = checkvalue
                    Else
                        returnval = ChangeObjErrorEnum.chngerrParamValueInvalid
                    End If
                End If
                If returnval <> ChangeObjErrorEnum.chngerrNone Then LiquidElevationUnits = OldUnits
                ChangeJctSpecificParams = returnval
            Case ChangeParamsEnum.prmJctTankLiqSurfType
                ' Allowed only in transient XTS analysis with a nonzero TankType; every other
                ' combination returns chngerrParamConflict.
                If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                    If TankType = 0 Then ' only can change specific values if this model is used
                        returnval = ChangeObjErrorEnum.chngerrParamConflict
                    Else
                        TempInt = LiquidSurfaceType
                        ChangeIntegerValue(ChangeCode, NewIntParam, TempInt, returnval)
                        If returnval = ChangeObjErrorEnum.chngerrNone Then
                            If TempInt = 0 Or TempInt = 1 Then
                                LiquidSurfaceType = TempInt
                            Else
                                returnval = ChangeObjErrorEnum.chngerrParamValueInvalid
                            End If
                        End If
                    End If
                Else
                    returnval = ChangeObjErrorEnum.chngerrParamConflict
                End If
                ChangeJctSpecificParams = returnval
            Case ChangeParamsEnum.prmJctTankBottomElev
                OldUnits = TankElevationBottomUnits
                ' Units are changed before the analysis-type check, so a conflict still reaches
                ' the restore at the end of this case.
                If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                    If UnitsExist(TankElevationBottomUnits) = False Then _
                        TankElevationBottomUnits = SolverUnits(VariableEnum.Length)
                Else
                    TankElevationBottomUnits = NewUnitsParam
                End If

                ' Same analysis and TankType gate as the surface type; the value itself must be
                ' strictly positive.
                If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                    If TankType = 0 Then ' only can change specific values if this model is used
                        returnval = ChangeObjErrorEnum.chngerrParamConflict
                    Else
                        checkvalue = TankElevationBottom
                        ChangeSingleValue(ChangeCode, NewSingleParam, checkvalue, returnval)
                        If returnval = ChangeObjErrorEnum.chngerrNone Then
                            If checkvalue > 0 Then
                                TankElevationBottom = checkvalue
                            Else
                                returnval = ChangeObjErrorEnum.chngerrParamValueInvalid
                            End If
                        End If
                    End If
                Else
                    returnval = ChangeObjErrorEnum.chngerrParamConflict
                End If
                If returnval <> ChangeObjErrorEnum.chngerrNone Then TankElevationBottomUnits = OldUnits
                ChangeJctSpecificParams = returnval
            Case ChangeParamsEnum.prmJctTankArea
                OldUnits = TankAreaUnits
                ' Same order as bottom elevation: units first, then the gate, then a strictly
                ' positive value, with units restored on any failure.
                If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                    If UnitsExist(TankAreaUnits) = False Then _
                        TankAreaUnits = SolverUnits(VariableEnum.Area)
                Else
                    TankAreaUnits = NewUnitsParam
                End If
                If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                    If TankType = 0 Then ' only can change specific values if this model is used
                        returnval = ChangeObjErrorEnum.chngerrParamConflict
                    Else
                        checkvalue = TankArea
                        ChangeSingleValue(ChangeCode, NewSingleParam, checkvalue, returnval)
                        If returnval = ChangeObjErrorEnum.chngerrNone Then
                            If checkvalue > 0 Then
                                TankArea = checkvalue
                            Else
                                returnval = ChangeObjErrorEnum.chngerrParamValueInvalid
                            End If
                        End If
                    End If
                Else
                    returnval = ChangeObjErrorEnum.chngerrParamConflict
                End If
                If returnval <> ChangeObjErrorEnum.chngerrNone Then TankAreaUnits = OldUnits
                ChangeJctSpecificParams = returnval
            Case Else
                ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrInvalidParamID
        End Select

    End Function

    ''' <summary>
    ''' Passes the value through NullFieldInString with field number 2 and a comma separator and
    ''' returns its result. The call works on a local copy, so the ByRef InString is not changed by
    ''' it.
    ''' </summary>
    Public Function RemoveNonCustomData(ByRef InString As String) As String
        Dim fieldnum As Integer
        Dim sepType As sepTypeEnum
        Dim workstring As String
        If EXE_Mode Then On Error Resume Next
        workstring = InString
        fieldnum = 2
        sepType = sepTypeEnum.SepTypeComma
        RemoveNonCustomData = NullFieldInString(workstring, fieldnum, sepType)
    End Function

    ''' <summary>
    ''' Driven by PrevLineNumber. -2 resets the store. Any other negative counts the matching
    ''' entries and returns that count in PrevLineNumber. A value of 0 or more returns the next
    ''' match after that index and sets PrevLineNumber to it, or 0 and "" when none remain. Example:
    ''' with statuses 0,1,1 and ReturnStatus 1, a count call gives 2. Steps from 0 then return
    ''' entries 2 and 3, and the call from 3 returns 0.
    ''' </summary>
    Public Sub GetPropertyDefinedString(ByRef PrevLineNumber As Integer,
           ByRef ReturnStatus As Integer, ByRef DefinitionOnly As Boolean, ByRef DefinedString As String)

        Dim lineloop As Integer
        Dim startline As Integer
        Dim equalspos As Integer
        Dim definetests As Integer
        If EXE_Mode Then
            On Error Resume Next
        End If
        If PrevLineNumber = -2 Then
            mvarNumPropDefs = 0
            ' ReDim without Preserve drops earlier entries and leaves slots 0 through 10.
            ReDim mvarPropDefString(10)
            ReDim mvarPropDefStatus(10)
        Else
            If PrevLineNumber < 0 Then
                startline = 1
            Else
                startline = PrevLineNumber + 1
            End If
            ' A start past the last entry ends the iteration at once; 0 works both as a start
            ' value and as the end marker.
            If startline > mvarNumPropDefs Then
                PrevLineNumber = 0
                DefinedString = ""
            Else
                definetests = 0
                For lineloop = startline To mvarNumPropDefs
                    ' A ReturnStatus of 2 matches every entry regardless of its status.
                    If mvarPropDefStatus(lineloop) = ReturnStatus Or ReturnStatus = 2 Then
                        If PrevLineNumber < 0 Then
                            definetests = definetests + 1
                        Else
                            ' With DefinitionOnly, only the stored text is returned. Otherwise " =
                            ' Undefined" is appended for status 0 and " = Defined" for any other
                            ' status.
                            If DefinitionOnly = True Then
                                DefinedString = mvarPropDefString(lineloop)
                            Else
                                If mvarPropDefStatus(lineloop) = 0 Then
                                    DefinedString = mvarPropDefString(lineloop) & " = Undefined"
                                Else
                                    DefinedString = mvarPropDefString(lineloop) & " = Defined"
                                End If
                            End If
                            PrevLineNumber = lineloop
                            Exit Sub
                        End If
                    Else
                        ' A match always exits the sub earlier, so reaching the last entry without
                        ' one means the scan is exhausted; 0 and an empty string signal that to
                        ' the caller.
                        If lineloop = mvarNumPropDefs And PrevLineNumber >= 0 Then
                            PrevLineNumber = 0
                            DefinedString = ""
                        End If
                    End If
                Next lineloop
                ' Counting mode returns the number of matches and an empty string, leaving the
                ' iteration to start again from 0.
                If PrevLineNumber < 0 Then
                    PrevLineNumber = definetests
                    DefinedString = ""
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' True only discards the snapshot and leaves the live mixing parameters alone. Otherwise the
    ''' live parameters are cleared and each snapshot element is added back through
    ''' SetJctTypeMDParam. The snapshot is kept, so it can be restored again.
    ''' </summary>
    Public Sub ResetJctTypeMDToTempSettings(Optional ByRef ClearTempOnly As Boolean = False)
        If EXE_Mode Then On Error Resume Next
        Dim LoopCount As Integer
        ' Clear the existing mixing parameters
        If ClearTempOnly = True Then
            mvarMDStore = Nothing
        Else
            Call ClearAllJctTypeMDParams()
            ' Add them back, using the temp store
            With mvarMDStore
                For LoopCount = 1 To .NumElements
                    SetJctTypeMDParam(.Element(LoopCount), True)
                Next LoopCount
                ' Leave temporary array dimmed
            End With
        End If
    End Sub

    Public Sub MakeTempJctTypeMDSettings()
        If EXE_Mode Then On Error Resume Next
        Dim LoopCount As Integer
        ' Any earlier snapshot is replaced by a new DynamicArray holding mvarMDParameters 1
        ' through mvarNumMDParameters in their current order.
        mvarMDStore = Nothing
        mvarMDStore = New DynamicArray
        ' Loop through mixing parameters and append them to the temp dynamic collection
        With mvarMDStore
            For LoopCount = 1 To mvarNumMDParameters
                .AddElement(mvarMDParameters(LoopCount), -1)
            Next LoopCount
        End With
    End Sub

End Class
