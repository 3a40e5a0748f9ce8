Option Strict Off
Option Explicit On

Partial Friend Class Spray

    ' Note: The following elements in the structure are not the actual object properties,
    ' they are the copies/working variables used during the solution phase.

    ' Event handling properties - used to test for and handle dynamic events
    ' The following properties are not needed for UI objects

    ' Properties are now being defined that will be used during the Modified Data Input mode.
    ' All MD API set will be defined with the various properties being defined differently
    ' depending upon the mode

    ' Note that ALL MD API component object properties will have the mode type at the start.
    ' The CI object code will look at the current value of the mode and know which property
    ' to set and what value to set it to.

    ' *** APPENDED AFTER 5.0 RELEASE ***
    ' The following information has been requested to get access to properties in
    ' component objects instead of just the list of current properties.

    ''' <summary>
    ''' The setter does no validation. Range rules are applied only in ChangeJctSpecificParams.
    ''' </summary>
    Property OptimizeFlag() As Integer
        Get
            OptimizeFlag = mvarOptimizeFlag
        End Get
        Set(value As Integer)
            ' Errors are suppressed only in EXE_Mode. Elsewhere they propagate to the caller.
            If EXE_Mode Then On Error Resume Next
            mvarOptimizeFlag = value
        End Set
    End Property

    ReadOnly Property NumConstraints() As Integer
        Get
            NumConstraints = mvarNumConstraints
        End Get
    End Property

    ReadOnly Property ConstraintName(ByVal Index As Integer) As String
        Get
            If EXE_Mode Then On Error Resume Next
            ' Constraints are 1-based. Any index outside 1 to NumConstraints returns "" instead of
            ' raising.
            If Index <= 0 Or Index > mvarNumConstraints Then
                ConstraintName = ""
            Else
                ConstraintName = mvarConstraintName(Index)
            End If
        End Get
    End Property

    Public Property LossType() As Integer
        Get
            LossType = mvarLossType
        End Get
        Set(value As Integer)
            mvarLossType = value
        End Set
    End Property

    ReadOnly Property NumMDParams() As Integer
        Get
            NumMDParams = mvarNumMDParameters
        End Get
    End Property
    ReadOnly Property MDParam(ByVal Index As Integer) As Integer
        Get
            If EXE_Mode Then On Error Resume Next
            ' An out-of-range index returns 0.
            If Index > 0 And Index <= mvarNumMDParameters Then
                MDParam = mvarMDParameters(Index)
            End If
        End Get
    End Property


    ' Note - 1 based array
    Property ElevationDelta(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            ' The bound is NumJctTypePipes, not the array length. An out-of-range get returns 0
            ' and an out-of-range set is ignored.
            If Index >= 1 And Index <= NumJctTypePipes Then
                ElevationDelta = mvarElevationDelta(Index)
            End If
        End Get
        Set(value As Single)
            If EXE_Mode Then On Error Resume Next
            If Index >= 1 And Index <= NumJctTypePipes Then
                mvarElevationDelta(Index) = value
            End If
        End Set
    End Property


    ' Pointers and property procedures for curve fit constants
    Public Property CurveFitConstant(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            ' Curve fit constants are 0-based, 0 to NumCurveFitConsts-1, unlike the 1-based pipe
            ' arrays.
            If Index >= 0 And Index < NumCurveFitConsts Then
                CurveFitConstant = mvarCurveFitConstant(Index)
            End If
        End Get
        Set(value As Single)
            If EXE_Mode Then On Error Resume Next
            If Index >= 0 And Index < NumCurveFitConsts Then
                mvarCurveFitConstant(Index) = value
            End If
        End Set
    End Property

    Property K_In(ByVal Index As Integer) As Single 'Note - this is a 1 based array
        Get
            If EXE_Mode Then On Error Resume Next
            If Index >= 1 And Index <= NumJctTypePipes Then
                K_In = mvarK_In(Index)
            End If
        End Get
        Set(value As Single)
            If EXE_Mode Then On Error Resume Next
            If Index >= 1 And Index <= NumJctTypePipes Then
                mvarK_In(Index) = value
            End If
        End Set
    End Property
    Property K_Out(ByVal Index As Integer) As Single 'Note - this is a 1 based array
        Get
            If EXE_Mode Then On Error Resume Next
            If Index >= 1 And Index <= NumJctTypePipes Then
                K_Out = mvarK_Out(Index)
            End If
        End Get
        Set(value As Single)
            If EXE_Mode Then On Error Resume Next
            If Index >= 1 And Index <= NumJctTypePipes Then
                mvarK_Out(Index) = value
            End If
        End Set
    End Property


    ''' <summary>
    ''' Linear search over names 1 to NumConstraints that returns the first exact match, or 0 if
    ''' none. Stored names are trimmed by AddConstraint, so an untrimmed argument will not match.
    ''' </summary>
    ReadOnly Property GetConstraintIndexForJunction(ByVal ConstraintName As String) As Integer
        Get
            If EXE_Mode Then On Error Resume Next
            Dim Index As Integer
            Dim CI As Integer
            CI = 0
            For Index = 1 To mvarNumConstraints
                If (mvarConstraintName(Index) = ConstraintName) Then
                    CI = Index
                    Exit For
                End If
            Next
            GetConstraintIndexForJunction = CI
        End Get
    End Property


    ''' <summary>
    ''' The event properties do no bounds check and set no error handler, so a bad index always
    ''' raises.
    ''' </summary>
    Property EventFirstLocation(ByVal Index As Integer) As Integer
        Get
            EventFirstLocation = mvarEventFirstLocation(Index)
        End Get
        Set(value As Integer)
            mvarEventFirstLocation(Index) = value
        End Set
    End Property
    Property EventFirstObject(ByVal Index As Integer) As Integer
        Get
            EventFirstObject = mvarEventFirstObject(Index)
        End Get
        Set(value As Integer)
            mvarEventFirstObject(Index) = value
        End Set
    End Property
    Property EventFirstObjectIndex(ByVal Index As Integer) As Integer
        Get
            EventFirstObjectIndex = mvarEventFirstObjectIndex(Index)
        End Get
        Set(value As Integer)
            mvarEventFirstObjectIndex(Index) = value
        End Set
    End Property
    Property EventOperator(ByVal Index As Integer) As Integer
        Get
            EventOperator = mvarEventOperator(Index)
        End Get
        Set(value As Integer)
            mvarEventOperator(Index) = value
        End Set
    End Property
    Property EventParameter(ByVal Index As Integer) As Integer
        Get
            EventParameter = mvarEventParameter(Index)
        End Get
        Set(value As Integer)
            mvarEventParameter(Index) = value
        End Set
    End Property
    Property EventSecondLocation(ByVal Index As Integer) As Integer
        Get
            EventSecondLocation = mvarEventSecondLocation(Index)
        End Get
        Set(value As Integer)
            mvarEventSecondLocation(Index) = value
        End Set
    End Property
    Property EventSecondObject(ByVal Index As Integer) As Integer
        Get
            EventSecondObject = mvarEventSecondObject(Index)
        End Get
        Set(value As Integer)
            mvarEventSecondObject(Index) = value
        End Set
    End Property
    Property EventSecondObjectIndex(ByVal Index As Integer) As Integer
        Get
            EventSecondObjectIndex = mvarEventSecondObjectIndex(Index)
        End Get
        Set(value As Integer)
            mvarEventSecondObjectIndex(Index) = value
        End Set
    End Property
    Property EventValue(ByVal Index As Integer) As Single
        Get
            EventValue = mvarEventValue(Index)
        End Get
        Set(value As Single)
            mvarEventValue(Index) = value
        End Set
    End Property
    Property EventValueUnits(ByVal Index As Integer) As String
        Get
            EventValueUnits = mvarEventValueUnits(Index)
        End Get
        Set(value As String)
            mvarEventValueUnits(Index) = value
        End Set
    End Property

    ''' <summary>
    ''' Values are stored in an Integer array, so True is stored as -1 and any non-zero value reads
    ''' back as True.
    ''' </summary>
    Property RepeatTransient(ByVal Index As Integer) As Boolean
        Get
            RepeatTransient = mvarRepeatTransient(Index)
        End Get
        Set(value As Boolean)
            mvarRepeatTransient(Index) = value
        End Set
    End Property

    ReadOnly Property SprinklerCdA() As Single
        Get
            ' Total CdA is LossValue per hole times SpargerHoles. That is scaled by a pressure
            ' term that puts one PressureUnits unit into psid, and by the FlowUnits-to-cfs factor.
            ' For example, LossValue 2 with 5 holes gives 10 times the combined unit factor.
            ' SprayType is not consulted here.
            Return (LossValue * SpargerHoles) * System.Math.Sqrt(0.013463018246059404 / (2.0F * ConvertPressure(1.0F, PressureUnits, "psid"))) * Convert_To_CFS(FlowUnits)
        End Get
    End Property

    ReadOnly Property SprayCdA() As Single
        Get
            ' SprayType 0 treats FlowArea as the whole discharge area. Any other type treats it as
            ' the area of one hole, multiplied by SpargerHoles. For example, LossValue 0.6 and
            ' 0.01 ft² with 20 holes gives 0.12 ft² for a non-zero type, but 0.006 ft² for type 0.
            If SprayType = 0 Then
                Return (LossValue * FlowArea) * Convert_To_Feet_Squared(FlowAreaUnits)
            Else
                Return (LossValue * SpargerHoles * FlowArea) * Convert_To_Feet_Squared(FlowAreaUnits)
            End If
        End Get
    End Property

    ' ************************************************************************************
    ' *  TransientUpdate - transfers solver variables to appropriate private parameters  *
    ' *          called after successful convergence to solution in transient mode       *
    ' ************************************************************************************
    Public Sub TransientUpdate()
    End Sub

    ''' <summary>
    ''' Each case copies the current value to a temporary, applies ChangeCode to it, and validates
    ''' it. The property is written only after the checks pass, so a rejected value leaves it
    ''' unchanged. The first non-zero error code ends the function.
    ''' </summary>
    Public Function ChangeJctSpecificParams(ByRef PrameterID As ChangeParamsEnum, ByRef ChangeCode As ChangeCodeEnum, ByRef NewSingleParam As Single, ByRef NewIntParam As Integer, ByRef NewStringParam As String, Optional ByVal SetInfo As FileIO_Mod.APISetInfo = Nothing, Optional ByVal NewUnitsParam As String = Nothing) As ChangeObjErrorEnum
        ' This function will handle a request to change one of the junction type specific
        ' parameters for this pipe/junction type object
        If EXE_Mode Then On Error Resume Next
        Dim TempSingle As Single
        Dim TempInt As Integer
        Dim TestValue As Single

        ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrNone 'Assume no error
        ' Check for a specific property change request
        Select Case PrameterID
            Case ChangeParamsEnum.prmPipeSpecialCond 'Special condition code
                TempInt = NewIntParam
                ' Only codes 0, 1 and 7 pass. Every other code is reported as invalid.
                If TempInt = 0 Then
                ElseIf TempInt = 1 Then
                ElseIf TempInt = 7 Then
                Else
                    ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                    Exit Function
                End If
            Case ChangeParamsEnum.prmPipeOptLevel 'Optimization level
                ' An OptimizeFlag of -1 locks out optimization, so no level change is accepted.
                If OptimizeFlag = -1 Then
                    ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                    Exit Function
                End If
                TempInt = OptimizeFlag
                ChangeIntegerValue(ChangeCode, NewIntParam, TempInt, ChangeJctSpecificParams)
                If ChangeJctSpecificParams <> ChangeObjErrorEnum.chngerrNone Then Exit Function
                ' Only levels 0, 2 and 3 are valid. Any other value is rejected and OptimizeFlag
                ' is left unchanged.
                If TempInt <> 0 Then
                    If TempInt <> 2 And TempInt <> 3 Then
                        ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                        Exit Function
                    End If
                End If
                OptimizeFlag = TempInt
            Case ChangeParamsEnum.prmJctSprayLossValue 'Loss factor/CdA/CCfm value
                ' LossValue applies only to LossType 0 or 1. Any other type returns a conflict
                ' rather than an invalid value.
                If (LossType <> 0) And (LossType <> 1) Then
                    ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrParamConflict
                    Exit Function
                End If
                TempSingle = LossValue
                ChangeSingleValue(ChangeCode, NewSingleParam, TempSingle, ChangeJctSpecificParams)
                If ChangeJctSpecificParams <> ChangeObjErrorEnum.chngerrNone Then Exit Function
                If TempSingle > 0.0F Then
                    LossValue = TempSingle
                Else
                    ' Zero is allowed only for LossType 1. Negative values are always rejected.
                    If TempSingle = 0.0F And LossType = 1 Then
                        LossValue = TempSingle
                    Else
                        ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                        Exit Function
                    End If
                End If
            Case ChangeParamsEnum.prmJctSprayLossType 'Type of input data for loss factor/CdA/CCfm
                TempInt = LossType
                ChangeSingleValue(ChangeCode, NewSingleParam, TempInt, ChangeJctSpecificParams)
                If ChangeJctSpecificParams <> ChangeObjErrorEnum.chngerrNone Then Exit Function
                LossType = TempInt
            Case ChangeParamsEnum.prmJctSprayGeometry
                TempInt = SprayType
                ChangeSingleValue(ChangeCode, NewSingleParam, TempInt, ChangeJctSpecificParams)
                If ChangeJctSpecificParams <> ChangeObjErrorEnum.chngerrNone Then Exit Function
                SprayType = TempInt
            Case ChangeParamsEnum.prmJctSprayExitType
                TempInt = ExitPressureType
                ChangeSingleValue(ChangeCode, NewSingleParam, TempInt, ChangeJctSpecificParams)
                If ChangeJctSpecificParams <> ChangeObjErrorEnum.chngerrNone Then Exit Function
                ExitPressureType = TempInt
            Case ChangeParamsEnum.prmJctSprayFlowArea
                ' FlowArea is only editable when LossType is 0, and the new area must be positive.
                If LossType = 0 Then
                    ' Check for change of units - probably from API
                    If ((NewUnitsParam Is Nothing) Or (NewUnitsParam = "None")) Then
                        ' Units are assigned before the value is validated, so they stay changed
                        ' even if the area is rejected. Nothing and "None" both mean that no units
                        ' were supplied. In that case existing units are kept if recognised,
                        ' otherwise SolverUnits(1) is used. Or does not short-circuit, but
                        ' comparing Nothing to "None" just yields False.
                        If Not UnitsExist(FlowAreaUnits) Then FlowAreaUnits = SolverUnits(1)
                    Else
                        FlowAreaUnits = NewUnitsParam
                    End If
                    TempSingle = FlowArea
                    ChangeSingleValue(ChangeCode, NewSingleParam, TempSingle, ChangeJctSpecificParams)
                    If ChangeJctSpecificParams <> ChangeObjErrorEnum.chngerrNone Then Exit Function
                    If TempSingle > 0.0F Then
                        FlowArea = TempSingle
                    Else
                        ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                        Exit Function
                    End If
                Else
                    ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrParamConflict
                    Exit Function
                End If
            Case ChangeParamsEnum.prmJctSprayNumHoles
                ' The hole count is editable only where a CdA formula uses it: LossType 1, or
                ' LossType 0 with SprayType 1. It must be at least 1.
                If ((LossType = 0) And (SprayType = 1)) Or (LossType = 1) Then
                    TempInt = SpargerHoles
                    ChangeIntegerValue(ChangeCode, NewIntParam, TempInt, ChangeJctSpecificParams)
                    If ChangeJctSpecificParams <> ChangeObjErrorEnum.chngerrNone Then Exit Function
                    If TempInt > 0 Then
                        SpargerHoles = TempInt
                    Else
                        ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                        Exit Function
                    End If
                Else
                    ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrParamConflict
                    Exit Function
                End If
            Case ChangeParamsEnum.prmJctSprayExitPres 'Exit pressure
                ' Check for change of units - probably from API
                If ((NewUnitsParam Is Nothing) Or (NewUnitsParam = "None")) Then
                    ' No units (Nothing or "None") keeps the current units if recognised,
                    ' otherwise SolverUnits(6) is used. Units are set before the value is
                    ' validated.
                    If Not UnitsExist(ExitPressureUnits) Then ExitPressureUnits = SolverUnits(6)
                Else
                    ExitPressureUnits = NewUnitsParam
                End If
                TempSingle = ExitPressure
                ChangeSingleValue(ChangeCode, NewSingleParam, TempSingle, ChangeJctSpecificParams)
                If ChangeJctSpecificParams <> ChangeObjErrorEnum.chngerrNone Then Exit Function
                If TempSingle > 0.0F Then
                    ExitPressure = TempSingle
                    ' A positive value with unrecognised units is taken as psia.
                    If Not UnitsExist(ExitPressureUnits) Then ExitPressureUnits = "psia"
                Else
                    ' A zero or negative value is still accepted if it converts to a positive
                    ' absolute pressure. For example, 0 psig is about 14.7 psia and passes, while
                    ' 0 psia is rejected.
                    TestValue = ConvertPressure(TempSingle, ExitPressureUnits, "psia")
                    If TestValue > 0.0F Then
                        ExitPressure = TempSingle
                    Else
                        ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                        Exit Function
                    End If
                End If
            Case ChangeParamsEnum.prmJctSprayExitTemp 'Exit temperature
                ' Check for change of units - probably from API
                If ((NewUnitsParam Is Nothing) Or (NewUnitsParam = "None")) Then
                    ' Units are assigned before the heat-transfer check and before value
                    ' validation. They stay changed even when the request returns a conflict or an
                    ' invalid value.
                    If Not UnitsExist(ExitTemperatureUnits) Then ExitTemperatureUnits = SolverUnits(7)
                Else
                    ExitTemperatureUnits = NewUnitsParam
                End If
                ' Exit temperature is only meaningful when heat transfer is modeled. Otherwise the
                ' request is a conflict.
                If IsHeatTransferModeled() Then
                    TempSingle = ExitTemperature
                    ChangeSingleValue(ChangeCode, NewSingleParam, TempSingle, ChangeJctSpecificParams)
                    If ChangeJctSpecificParams <> ChangeObjErrorEnum.chngerrNone Then Exit Function
                    If TempSingle > 0.0F Then
                        ExitTemperature = TempSingle
                    Else
                        ' A zero or negative value is still accepted if it is above absolute zero
                        ' in Rankine. For example, -40 deg. F is 419.67 deg. R and passes.
                        TestValue = ConvertTemperature(TempSingle, ExitTemperatureUnits, "deg. R")
                        If TestValue > 0.0F Then
                            ExitTemperature = TempSingle
                        Else
                            ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                            Exit Function
                        End If
                    End If
                Else
                    ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrParamConflict
                    Exit Function
                End If
            Case ChangeParamsEnum.prmJctSprayCdA
                ' Check for change of units - probably from API
                If ((NewUnitsParam Is Nothing) Or (NewUnitsParam = "None")) Then
                    ' Same units rule as the other cases, using SolverUnits(1) as the fallback.
                    ' The units are kept even if the area is then rejected.
                    If Not UnitsExist(RestrictedAreaUnits) Then RestrictedAreaUnits = SolverUnits(1)
                Else
                    RestrictedAreaUnits = NewUnitsParam
                End If
                TempSingle = RestrictedArea
                ChangeSingleValue(ChangeCode, NewSingleParam, TempSingle, ChangeJctSpecificParams)
                If ChangeJctSpecificParams <> ChangeObjErrorEnum.chngerrNone Then Exit Function
                If TempSingle > 0.0F Then
                    RestrictedArea = TempSingle
                Else
                    ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                    Exit Function
                End If
            Case Else
                ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrInvalidParamID
                Exit Function
        End Select
    End Function

    ''' <summary>
    ''' Nothing happens without a parent junction (index 0 or less). RestrictedAreaSqFt must already
    ''' hold the current area in square feet.
    ''' </summary>
    Public Sub UpdateLossFactor(Optional ByVal diaChangeType As diaChangeEnum = diaChangeEnum.diaInput)
        ' This subroutine will update the LossFactor (if possible) based upon changes to CdA.
        If ParentJctIndex <= 0 Then Exit Sub
        ' Use the parent junction object to set the CdAs
        JctObj(ParentJctIndex).CdASolverSet(RestrictedAreaSqFt)
    End Sub

    '----- Non Custom Associated Functions - Following functions (1) -----
    Public Function RemoveNonCustomData(ByRef InString As String) As String
        ' Remove all data after the CF constants - there can be an arbitrary number of them for
        ' this object. Must place the correct command terminator
        If EXE_Mode Then On Error Resume Next
        Dim StartField As Integer
        RemoveNonCustomData = InString
        ' Field position of the first field to be nulled. It moves with the number of curve fit
        ' constants: 3 constants gives 23, and 0 gives 20.
        StartField = 21 + NumCurveFitConsts - 1
        RemoveNonCustomData = NullFieldInString(RemoveNonCustomData, StartField, sepTypeEnum.SepTypeComma)

    End Function

    '----- Parameter Specific Methods -----
    Public Sub AddConstraint(ByRef Name As String)
        If EXE_Mode Then On Error Resume Next
        ' Null or empty names are ignored. Duplicates are not checked, so the lookup only ever
        ' finds the first copy.
        If String.IsNullOrEmpty(Name) Then Exit Sub

        mvarNumConstraints = mvarNumConstraints + 1
        ' The array grows by one per add and stays 1-based, with element 0 unused.
        ReDim Preserve mvarConstraintName(mvarNumConstraints)
        mvarConstraintName(mvarNumConstraints) = Name.Trim

    End Sub


    Public Sub ClearConstraints()
        mvarNumConstraints = 0
        ' Slot 1 is re-created empty, but the count of 0 keeps ConstraintName returning "" until
        ' the next add.
        ReDim mvarConstraintName(1)
    End Sub

    ''' <summary>
    ''' Paging protocol driven by PrevLineNumber. A value of -2 resets the list. Any other negative
    ''' value counts the lines whose status matches ReturnStatus. A value of 0 or more returns the
    ''' next matching line after that index, and returns it through PrevLineNumber. PrevLineNumber 0
    ''' with an empty string means the list is exhausted.
    ''' </summary>
    Public Sub GetPropertyDefinedString(ByRef PrevLineNumber As Integer, ByRef ReturnStatus As Integer, ByRef DefinitionOnly As Boolean, ByRef DefinedString As String)
        If EXE_Mode Then On Error Resume Next
        Dim i As Integer
        Dim StartLine As Integer
        Dim DefinedLine As Integer
        If PrevLineNumber = -2 Then
            mvarNumPropDefs = 0 ' Initialization flag
            ' Slots 0 to 11 are allocated, but the count starts at zero.
            ReDim mvarPropDefString(11)
            ReDim mvarPropDefStatus(11)
        Else
            If PrevLineNumber < 0 Then
                StartLine = 1
            Else
                StartLine = PrevLineNumber + 1
            End If
            If StartLine > mvarNumPropDefs Then
                PrevLineNumber = 0
                DefinedString = ""
            Else
                ' have already informed user about all defined (or undefined) properties - look for next non-informed property
                DefinedLine = 0
                For i = StartLine To mvarNumPropDefs
                    ' A line matches when its status equals ReturnStatus. A ReturnStatus of 2
                    ' matches every line.
                    If mvarPropDefStatus(i) <> ReturnStatus And ReturnStatus <> 2 Then
                        ' Reaching the last line without a match signals the end of the list.
                        If i = mvarNumPropDefs And PrevLineNumber >= 0 Then
                            PrevLineNumber = 0
                            DefinedString = ""
                        End If
                    Else
                        If PrevLineNumber < 0 Then
                            DefinedLine = DefinedLine + 1
                        Else
                            If DefinitionOnly Then
                                DefinedString = mvarPropDefString(i)
                            Else
                                If mvarPropDefStatus(i) = 0 Then
                                    DefinedString = mvarPropDefString(i) & " = Undefined"
                                Else
                                    DefinedString = mvarPropDefString(i) & " = Defined"
                                End If
                            End If
                            PrevLineNumber = i
                            Exit For
                        End If
                    End If
                Next i
                ' If PrevLineNumber is still negative, the call was a count request and the count
                ' is returned through PrevLineNumber.
                If PrevLineNumber < 0 Then
                    PrevLineNumber = DefinedLine
                    DefinedString = ""
                End If
            End If
        End If
    End Sub

    '----- Modified Data Input Specific Methods -----
    Public Sub ResetJctTypeMDToTempSettings(Optional ByRef ClearTempOnly As Boolean = False)
        ' Move the current temp setings info to active MD params and properties.
        ' This is intended for the start of transient analysis.
        If EXE_Mode Then On Error Resume Next
        Dim i As Integer
        ' If flag was set, then just clear the temp arrays and exit sub
        If ClearTempOnly Then
            mvarMDStore = Nothing
            Exit Sub
        End If
        ' Active parameters must be cleared before the saved ones are re-added, or the old ones
        ' would remain.
        ClearAllJctTypeMDParams()
        ' Now, add the values one by one from the temp arrays
        With mvarMDStore
            For i = 1 To .NumElements
                SetJctTypeMDParam(.Element(i), True)
            Next
        End With
    End Sub
    Public Sub MakeTempJctTypeMDSettings()
        ' Take the currently defined MD settings and transfer values to the temporary itemname/value arrays
        If EXE_Mode Then On Error Resume Next
        Dim L As Integer

        ' A fresh store is created so that repeated calls do not accumulate entries.
        mvarMDStore = Nothing
        ' Create the arrays to hold the temporary settings
        mvarMDStore = New DynamicArray
        ' Now transfer the values
        For L = 1 To mvarNumMDParameters
            ' Only parameters 1 to NumMDParameters are saved, because element 0 is unused.
            mvarMDStore.AddElement(mvarMDParameters(L))
        Next
    End Sub

    Public Sub TransferMDSettings()
        ' Copy the current property values from the shared junction type object.
        If EXE_Mode Then On Error Resume Next
        Dim L As Integer
        Dim tmpJObj As Spray


        ' Set the pointer to the shared component object
        tmpJObj = AllJctTypeObj.JSpray

        ' Now, transfer the values
        mvarNumMDParameters = tmpJObj.NumMDParams
        ' ******* Add 1 to include zero reference array element ********
        ReDim mvarMDParameters(mvarNumMDParameters)
        For L = 1 To mvarNumMDParameters
            ' Reads through MDParam, so an index outside that object's range gives 0.
            mvarMDParameters(L) = tmpJObj.MDParam(L)
        Next

        ' Release the reference
        tmpJObj = Nothing
    End Sub
End Class
